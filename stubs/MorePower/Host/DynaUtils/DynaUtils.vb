' Stands in for the host's DynaUtils library: the synchronised-action runner, the shell launcher and the
' user locale reader that MorePower calls.

''' <summary>Progress sink handed to a synchronised action.</summary>
Public Interface IProgress
End Interface

''' <summary>Work that CUtils.ExecuteExclusiveTransactional runs while no other such work runs.</summary>
Public Interface ISyncAction
    Function Execute(ByRef Progress As IProgress) As Boolean
End Interface

Public Enum ShellVerbEnum
    neShellVerbDefault = 0
End Enum

Public Class Win
    ''' <summary>ShowWindow commands.</summary>
    Public Enum ESW
        SW_SHOWNORMAL = 1
        SW_MAXIMIZE = 3
    End Enum
End Class

Public Enum LocaleInfoTypeEnum
    phxDecimal = 14
End Enum

Public Class CUtils
    Private Shared ReadOnly _exclusive As New Object

    ''' <summary>What ShellExec was asked to open, oldest first (program, file, parameters).</summary>
    Public Shared ReadOnly ShellExecCalls As New List(Of String())

    ''' <summary>Runs the action alone (one at a time in this process) and returns its result.</summary>
    Public Function ExecuteExclusiveTransactional(ByVal action As ISyncAction) As Boolean
        Dim progress As IProgress = Nothing
        SyncLock _exclusive
            Return action.Execute(progress)
        End SyncLock
    End Function

    ''' <summary>Records the request; this machine has no shell to hand a document to.</summary>
    Public Function ShellExec(ByVal hwnd As Integer, ByVal verb As ShellVerbEnum, ByVal program As String, ByVal file As String, ByVal parameters As String, ByVal showCmd As Win.ESW, ByVal wait As Boolean) As Boolean
        ShellExecCalls.Add(New String() {program, file, parameters})
        Return True
    End Function
End Class

''' <summary>Reads the current user's locale settings.</summary>
Public Class CLocaleInfo
    Public Function GetUserLocaleInfo(ByVal infoType As LocaleInfoTypeEnum) As Object
        Select Case infoType
            Case LocaleInfoTypeEnum.phxDecimal
                Return Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        End Select
        Return Nothing
    End Function
End Class

Public Class CLocaleInfoClass
    Inherits CLocaleInfo
End Class
