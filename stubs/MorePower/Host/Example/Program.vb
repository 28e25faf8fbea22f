' The example host program: stands in for the accounting program's part in opening MorePower. It sets up
' the host stand-in on a data folder holding MorePowerFeatures.xml, opens the feature manager or the
' expertise levels as its arguments say, answers the host's events, then prints what the dialog returned
' and the company parameters it stored.
'   MorePowerHost.exe [manager [formID [version [updateFromVersion]]] | mode] [--data folder]
Imports Tordezo.Accounting.Foundation
Imports Tordezo.Accounting.MorePower
Imports Tordezo.Foundation

Module Program
    Private WithEvents _manager As Manager

    Function Main(ByVal args() As String) As Integer
        Dim words As New List(Of String)(args)
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        Dim at As Integer = words.IndexOf("--data")
        If at >= 0 Then
            folder = words(at + 1)
            words.RemoveRange(at, 2)
        End If
        While words.Count < 4
            words.Add("")
        End While

        Application.Open(folder)
        AddHandler System.Windows.Forms.Application.ThreadException, Sub(sender, e) Console.WriteLine("Error: " & e.Exception.Message)
        Dim result As Boolean
        If words(0) = "mode" Then
            Dim levels As Object = CreateObject("Tordezo.Accounting.MorePower.DidYouKnow.10")
            result = levels.Display()
        Else
            _manager = CType(CreateObject("Tordezo.Accounting.MorePower.Manager.10"), Manager)
            result = _manager.DisplayEx(words(1), words(2), words(3))
        End If

        Console.WriteLine("Display returned " & result)
        Using command As Data.IDbCommand = Instances.Application.Database.GetNewCommandObject("SELECT ParamName, ParamValue FROM DynaPhoenixParams ORDER BY ParamName")
            Using reader As Data.IDataReader = command.ExecuteReader()
                While reader.Read()
                    Console.WriteLine(reader.GetString(0) & " = " & reader.GetString(1))
                End While
            End Using
        End Using
        For Each section As String In Application.AppObject.Utils.HelpSections
            Console.WriteLine("Help asked: " & section)
        Next
        For Each asked As String() In DynaUtils.CUtils.ShellExecCalls
            Console.WriteLine("Shell asked: " & String.Join(" ", asked))
        Next
        Return 0
    End Function

    Private Sub Manager_RequestIsInternetConnectionAvailable(ByVal displayWarning As Boolean, ByRef value As Boolean) Handles _manager.RequestIsInternetConnectionAvailable
        value = True
    End Sub

    Private Sub Manager_Buy(ByVal edition As FeatureEdition, ByVal specializedEdition As DynaPhoenixILib.PhoenixSpecializedEditionEnum, ByRef success As Boolean) Handles _manager.Buy
        success = Billing.Buy(edition, specializedEdition)
    End Sub
End Module
