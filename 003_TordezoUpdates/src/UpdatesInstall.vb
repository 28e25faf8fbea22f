' Installs a list of update items on a background thread while this modal dialog shows progress,
' and returns how the run ended. Display stores the list and blocks in ShowDialog; the first
' Activated event starts InstallUpdates through a delegate's BeginInvoke. The worker sends
' progress to the UI thread with BeginInvoke, and uses Invoke to show a blocking RunningProcesses
' dialog when an update reports running processes. The form refuses to close until UpdateProgress
' receives the final position, so Display returns only after the worker has recorded m_Result.
Option Strict On
Option Explicit On 

Imports Tordezo.Updates.API
Imports System.Threading

Public Class UpdatesInstall

#Region " Enumerations "

    Public Enum InstallationResult
        Success = 0
        Reboot = 1
        Cancelled = 2
        [Error] = 3
    End Enum

#End Region

#Region " Private Delegates "

    Private Delegate Sub InstallUpdatesDelegate()
    Private Delegate Sub UpdateProgressDelegate(ByVal Text As String, ByVal Position As Integer)
    Private Delegate Function DisplayProgressListDelegate(ByVal processList As ArrayList) As DialogResult

#End Region

#Region " Constructor "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region " Private class data "

    Private m_Updates As ArrayList
    ''' <summary>
    ''' Activated fires each time the form regains focus, so this flag lets the installation start
    ''' only once.
    ''' </summary>
    Private m_Process As Boolean = True
    ''' <summary>
    ''' Stays Success unless an update asks for a reboot, fails, throws or is cancelled.
    ''' </summary>
    Private m_Result As InstallationResult = InstallationResult.Success
    ''' <summary>
    ''' While True, the Closing handler cancels every close attempt, including Alt+F4.
    ''' </summary>
    Private m_CancelUnload As Boolean = True

#End Region

#Region " Public methods "

    Public Function Display(ByVal Updates As ArrayList) As InstallationResult

        Me.m_Updates = Updates
        Me.ShowDialog()
        Return Me.m_Result

    End Function

#End Region

#Region " Form Event handlers "

    Private Sub UpdatesInstall_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Push the form on the instance stack
        Updates.Manager.PushForm(Me)

        'Disable the close button
        APIUtils.DisableCloseButton(Me.Handle)
        Me.prgProgress.Minimum = 0
        ' The bar advances one step per finished update. With 3 updates it runs 0 to 3, and
        ' reaching 3 closes the form.
        Me.prgProgress.Maximum = Me.m_Updates.Count
        Me.prgProgress.Value = 0

    End Sub

    Private Sub UpdatesInstall_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        If Me.m_Process Then
            Me.m_Process = False
            Dim d As InstallUpdatesDelegate = New InstallUpdatesDelegate(AddressOf InstallUpdates)
            d.BeginInvoke(Nothing, Nothing)
        End If

    End Sub

    Private Sub InstallUpdates()

        Dim progressDisplay As UpdateProgressDelegate = New UpdateProgressDelegate(AddressOf UpdateProgress)
        Dim displayInfo As DialogResult
        Dim delayDisplay As DisplayProgressListDelegate = New DisplayProgressListDelegate(AddressOf DisplayProgressList)
        Dim Params(1) As Object
        Dim Position As Integer
        Dim runningApps As ArrayList = Nothing

        ' Retry makes the first update check for running processes. The value carries across
        ' updates, so once the dialog returns anything other than Retry, later updates skip the
        ' check.
        displayInfo = System.Windows.Forms.DialogResult.Retry

        'Loop on the updates to install and install them
        For Each upd As UpdateItem In Me.m_Updates

            'Display which update is starting, in an array of its own, which the pending call keeps
            ReDim Params(1)
            ' Position is the number of updates already installed, shown before this one starts.
            Params(0) = String.Format(Updates.Manager("InstallingUpdate"), upd.Description)
            Params(1) = Position
            MyBase.BeginInvoke(progressDisplay, Params)

            Try

                'First, check if we should idle the user
                While (displayInfo = System.Windows.Forms.DialogResult.Retry) AndAlso upd.GetRunningProcesses(runningApps)
                    ' Invoke runs the dialog on the UI thread and blocks this worker until the
                    ' user answers. The loop repeats while the user picks Retry and processes are
                    ' still running.
                    displayInfo = DirectCast(MyBase.Invoke(delayDisplay, New Object() {runningApps}), DialogResult)
                End While

                'If the user depressed cancel, we must stop the process
                If displayInfo = DialogResult.Cancel Then
                    Me.m_Result = InstallationResult.Cancelled
                    Exit For
                End If

                'The user has let us proceed with the installation
                Dim Reboot As Boolean
                ' Install reports through the ByRef Reboot argument. A False return stops the
                ' remaining updates.
                If upd.Install(Reboot) Then
                    Updates.Manager.CompleteInstallation(upd)

                    'Did this update request to reboot ?
                    If Reboot Then
                        ' Once set, Reboot is kept even if later updates need no restart, though a
                        ' later error replaces it.
                        Me.m_Result = InstallationResult.Reboot
                    End If

                Else
                    Me.m_Result = InstallationResult.Error
                    Exit For
                End If

            Catch ex As Exception
                ' Any exception is logged and ends the run as Error.
                Updates.Manager.Trace(ex.ToString, "UpdatesInstall.InstallUpdates", False, False)
                Me.m_Result = InstallationResult.Error
                Exit For
            End Try

            Position += 1
        Next

        'Inform that the installation has finished
        ReDim Params(1)
        ' Sent even after Cancel or Error, with Count as position, so UpdateProgress always
        ' reaches Maximum and closes the form.
        Params(0) = Updates.Manager("UpdatesComplete")
        Params(1) = Me.m_Updates.Count
        MyBase.BeginInvoke(progressDisplay, Params)

    End Sub

    Private Function DisplayProgressList(ByVal processList As ArrayList) As DialogResult

        Dim processesForm As RunningProcesses = New RunningProcesses()
        ' The user's choice decides whether InstallUpdates retries, cancels or proceeds.
        Dim Result As DialogResult = processesForm.Display(processList)
        processesForm.Close()
        processesForm.Dispose()
        Return Result

    End Function

    Private Sub UpdateProgress(ByVal Text As String, ByVal Position As Integer)

        Me.lblInstalling.Text = Text
        Me.prgProgress.Value = Position

        If Position = Me.prgProgress.Maximum Then
            ' Blocks the UI thread for 500 ms before closing.
            Thread.Sleep(500)
            ' Clearing the guard lets the Closing handler allow this close, which ends ShowDialog
            ' in Display.
            Me.m_CancelUnload = False
            Me.Close()
        End If

    End Sub

    Private Sub UpdatesInstall_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        e.Cancel = Me.m_CancelUnload
    End Sub

    Private Sub UpdatesInstall_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Pairs with the PushForm call in the Load handler.
        Updates.Manager.PopForm()
    End Sub

#End Region

End Class
