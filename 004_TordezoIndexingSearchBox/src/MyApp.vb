' Runs the application as a single instance guarded by a named mutex. The first instance creates
' the search window with its tray window and, when the command line contains "/server", also hosts
' the search service; any later instance shuts down at once. On exit, whatever startup created is
' closed.
Imports System.Windows
Imports System.Threading
Imports System.Configuration

Public Class MyApp : Inherits Application

    Private _trayWindow As SystemTrayWindow

    Private _applicationMutex As Mutex
    Private _searchServer As SearchServer

    Private Sub MyApp_Exit(ByVal sender As Object, _
            ByVal e As ExitEventArgs) Handles Me.Exit
        ' The tray exists only when this process was the first instance.
        If _trayWindow IsNot Nothing Then _trayWindow.Close()
        _applicationMutex.Close()
        If _searchServer IsNot Nothing Then _searchServer.StopService()
    End Sub

    Private Sub MyApp_Startup(ByVal sender As Object, _
            ByVal e As StartupEventArgs) Handles Me.Startup

        Dim newMutex As Boolean
        Const mutexName As String = "Tordezo.Indexing.SearchBox"
        ' Asks for initial ownership; newMutex is True only when this call created the mutex,
        ' which marks the first instance.
        _applicationMutex = New Mutex(True, mutexName, newMutex)

        If newMutex Then

            Dim mainWindow As New SearchWindow
            _trayWindow = New SystemTrayWindow(mainWindow)
            _trayWindow.Show()

            ' A plain substring test, so any occurrence of "/server" in the command line enables
            ' hosting.
            If Environment.CommandLine.Contains("/server") Then
                Debug.Assert(CBool(ConfigurationManager.AppSettings("LocalSearch")), _
                    "Instances of this application that are started as servers must " & _
                    "search locally and not through the server.")
                _searchServer = New SearchServer
                _searchServer.StartService()
            End If
        Else
            Application.Current.Shutdown()
        End If

    End Sub

    <STAThread()> _
    Public Shared Sub Main()
        Dim app As New MyApp
        app.Run()
    End Sub

End Class
