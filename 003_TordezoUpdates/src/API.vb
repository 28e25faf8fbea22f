Imports System.Runtime.InteropServices
Imports System.Text

Namespace API

    ''' <summary>
    ''' Terminal Services: the processes running on this machine, with the SID of each owner.
    ''' </summary>
    Public NotInheritable Class WTS

        <StructLayout(LayoutKind.Sequential)> _
        Public Structure WTS_PROCESS_INFO
            Dim SessionId As UInteger
            Dim ProcessId As UInteger
            Dim pProcessName As IntPtr
            Dim pUserSid As IntPtr
        End Structure

        Private Declare Unicode Function WTSEnumerateProcesses Lib "wtsapi32" Alias "WTSEnumerateProcessesW" (ByVal hServer As IntPtr, ByVal Reserved As Integer, ByVal Version As Integer, ByRef ppProcessInfo As IntPtr, ByRef pCount As Integer) As Boolean

        Private Const WTS_CURRENT_SERVER_HANDLE As Integer = 0

        ''' <summary>
        ''' The SIDs point into the buffer that WTSEnumerateProcesses returns, so the buffer is kept
        ''' for the life of the process.
        ''' </summary>
        Public Shared Function GetProcesses() As WTS_PROCESS_INFO()
            Dim Buffer As IntPtr = IntPtr.Zero
            Dim Count As Integer
            If Not WTSEnumerateProcesses(New IntPtr(WTS_CURRENT_SERVER_HANDLE), 0, 1, Buffer, Count) Then
                Throw New APIException("WTSEnumerateProcesses")
            End If
            Dim Processes(Count - 1) As WTS_PROCESS_INFO
            Dim Size As Integer = Marshal.SizeOf(GetType(WTS_PROCESS_INFO))
            For Index As Integer = 0 To Count - 1
                Processes(Index) = CType(Marshal.PtrToStructure(New IntPtr(Buffer.ToInt64 + Index * Size), GetType(WTS_PROCESS_INFO)), WTS_PROCESS_INFO)
            Next
            Return Processes
        End Function

        Private Sub New()
        End Sub

    End Class

    ''' <summary>
    ''' Account names of security identifiers.
    ''' </summary>
    Public NotInheritable Class Security

        Private Declare Unicode Function LookupAccountSid Lib "advapi32" Alias "LookupAccountSidW" (<MarshalAs(UnmanagedType.LPWStr)> ByVal lpSystemName As String, ByVal Sid As IntPtr, ByVal Name As StringBuilder, ByRef cchName As Integer, ByVal ReferencedDomainName As StringBuilder, ByRef cchReferencedDomainName As Integer, ByRef peUse As Integer) As Boolean

        ''' <summary>
        ''' Returns DOMAIN\user for the SID, or an empty string when it has no account.
        ''' </summary>
        Public Shared Function RetrieveUserAccountFromSid(ByVal Sid As IntPtr) As String
            If Sid.Equals(IntPtr.Zero) Then
                Return String.Empty
            End If
            Dim Name As New StringBuilder(256)
            Dim Domain As New StringBuilder(256)
            Dim NameLength As Integer = Name.Capacity
            Dim DomainLength As Integer = Domain.Capacity
            Dim Use As Integer
            If Not LookupAccountSid(Nothing, Sid, Name, NameLength, Domain, DomainLength, Use) Then
                Return String.Empty
            End If
            Return Domain.ToString() & "\" & Name.ToString()
        End Function

        Private Sub New()
        End Sub

    End Class

End Namespace
