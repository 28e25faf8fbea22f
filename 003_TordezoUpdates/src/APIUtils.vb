' Wraps the Win32 calls this program uses to restart or shut down Windows, remove a form's close
' menu item, find a top-level window by its title, and pass strings between windows with
' WM_COPYDATA. ShutDownSystem enables the shutdown privilege in the process token before it calls
' ExitWindowsEx. The send and receive helpers form a pair: the sender gives a byte count, and the
' receiver turns that count back into characters. Every member is shared.
Imports Tordezo.Updates.API
Imports System.Runtime.InteropServices

Public NotInheritable Class APIUtils

    <Flags()> _
    Enum ExitWindowsFlags
        EWX_LOGOFF = 0
        EWX_SHUTDOWN = 1
        EWX_REBOOT = 2
        EWX_FORCE = 4
        EWX_POWEROFF = 8
        EWX_FORCEIFHUNG = &H10
        EWX_RESET = EWX_REBOOT Or EWX_FORCE
    End Enum

    ''' <summary>
    ''' Flag bits sit in the top byte, major reasons in bits 16 to 23 and minor reasons in the low
    ''' byte, so one of each is combined with Or. SHTDN_REASON_LEGACY_API equals the planned flag Or
    ''' the legacy major reason.
    ''' </summary>
    <Flags()> _
    Enum ShutDownReasons As Integer
        SHTDN_REASON_FLAG_COMMENT_REQUIRED = &H1000000
        SHTDN_REASON_FLAG_DIRTY_PROBLEM_ID_REQUIRED = &H2000000
        SHTDN_REASON_FLAG_CLEAN_UI = &H4000000
        SHTDN_REASON_FLAG_DIRTY_UI = &H8000000
        SHTDN_REASON_FLAG_USER_DEFINED = &H40000000
        SHTDN_REASON_FLAG_PLANNED = &H80000000
        SHTDN_REASON_MAJOR_OTHER = &H0
        SHTDN_REASON_MAJOR_NONE = &H0
        SHTDN_REASON_MAJOR_HARDWARE = &H10000
        SHTDN_REASON_MAJOR_OPERATINGSYSTEM = &H20000
        SHTDN_REASON_MAJOR_SOFTWARE = &H30000
        SHTDN_REASON_MAJOR_APPLICATION = &H40000
        SHTDN_REASON_MAJOR_SYSTEM = &H50000
        SHTDN_REASON_MAJOR_POWER = &H60000
        SHTDN_REASON_MAJOR_LEGACY_API = &H70000
        SHTDN_REASON_MINOR_OTHER = &H0
        SHTDN_REASON_MINOR_NONE = &HFF
        SHTDN_REASON_MINOR_MAINTENANCE = &H1
        SHTDN_REASON_MINOR_INSTALLATION = &H2
        SHTDN_REASON_MINOR_UPGRADE = &H3
        SHTDN_REASON_MINOR_RECONFIG = &H4
        SHTDN_REASON_MINOR_HUNG = &H5
        SHTDN_REASON_MINOR_UNSTABLE = &H6
        SHTDN_REASON_MINOR_DISK = &H7
        SHTDN_REASON_MINOR_PROCESSOR = &H8
        SHTDN_REASON_MINOR_NETWORKCARD = &H9
        SHTDN_REASON_MINOR_POWER_SUPPLY = &HA
        SHTDN_REASON_MINOR_CORDUNPLUGGED = &HB
        SHTDN_REASON_MINOR_ENVIRONMENT = &HC
        SHTDN_REASON_MINOR_HARDWARE_DRIVER = &HD
        SHTDN_REASON_MINOR_OTHERDRIVER = &HE
        SHTDN_REASON_MINOR_BLUESCREEN = &HF
        SHTDN_REASON_MINOR_SERVICEPACK = &H10
        SHTDN_REASON_MINOR_HOTFIX = &H11
        SHTDN_REASON_MINOR_SECURITYFIX = &H12
        SHTDN_REASON_MINOR_SECURITY = &H13
        SHTDN_REASON_MINOR_NETWORK_CONNECTIVITY = &H14
        SHTDN_REASON_MINOR_WMI = &H15
        SHTDN_REASON_MINOR_SERVICEPACK_UNINSTALL = &H16
        SHTDN_REASON_MINOR_HOTFIX_UNINSTALL = &H17
        SHTDN_REASON_MINOR_SECURITYFIX_UNINSTALL = &H18
        SHTDN_REASON_MINOR_MMC = &H19
        SHTDN_REASON_MINOR_TERMSRV = &H20
        SHTDN_REASON_UNKNOWN = &HFF
        SHTDN_REASON_LEGACY_API = &H80070000
    End Enum

    ''' <summary>
    ''' This holds exactly one privilege entry, with the LUID as a Long. Pack 1 puts Luid at offset
    ''' 4, straight after Count, instead of padding it to offset 8.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
    Private Structure TOKEN_PRIVILEGES
        Dim Count As Integer
        Dim Luid As Long
        Dim Attr As Integer
    End Structure

    ''' <summary>
    ''' The layout is sequential, matching COPYDATASTRUCT. cbData is a length in bytes, not in
    ''' characters.
    ''' </summary>
    Private Structure CopyData
        Dim dwData As IntPtr
        Dim cbData As Integer
        Dim lpData As IntPtr
    End Structure

    Private Const SE_PRIVILEGE_ENABLED As Integer = 2
    Private Const TOKEN_QUERY As Integer = 8
    Private Const TOKEN_ADJUST_PRIVILEGES As Integer = 32
    Private Const SE_SHUTDOWN_NAME As String = "SeShutdownPrivilege"
    Public Const WM_COPYDATA As Integer = &H4A
    Public Const WM_USER As Integer = &H400
    Public Const WM_PROCESS_CALLBACK As Integer = WM_USER + 2

    ''' <summary>
    ''' Both enums are marshalled as unsigned 32-bit values, so a reason with the high planned bit
    ''' set, which is negative as an Integer, reaches the API bit for bit.
    ''' </summary>
    Private Declare Function ExitWindowsEx Lib "user32" (<MarshalAs(UnmanagedType.U4)> ByVal uFlags As ExitWindowsFlags, <MarshalAs(UnmanagedType.U4)> ByVal dwReason As ShutDownReasons) As Boolean
    Public Declare Auto Function PostMessage Lib "user32" Alias "PostMessage" _
                (ByVal hWnd As IntPtr, _
                ByVal Msg As Int32, _
                ByVal wParam As IntPtr, _
                ByRef lParam As IntPtr) As Boolean

    Private Declare Auto Function GetCurrentProcess Lib "kernel32.dll" () As IntPtr
    Private Declare Auto Function OpenProcessToken Lib "advapi32.dll" (ByVal h As IntPtr, ByVal acc As Int32, ByRef phtok As IntPtr) As Boolean
    Private Declare Auto Function LookupPrivilegeValue Lib "advapi32.dll" (<MarshalAs(UnmanagedType.LPTStr)> ByVal host As String, <MarshalAs(UnmanagedType.LPTStr)> ByVal name As String, ByRef pluid As Long) As Boolean
    Private Declare Auto Function AdjustTokenPrivileges Lib "advapi32.dll" (ByVal htok As IntPtr, ByVal disall As Boolean, ByRef newst As TOKEN_PRIVILEGES, ByVal len As Int32, ByVal prev As IntPtr, ByVal relen As IntPtr) As Boolean
    Private Declare Auto Function SendDataMessage Lib "user32" Alias "SendMessage" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByRef lParam As CopyData) As Boolean
    Private Declare Auto Function PostDataMessage Lib "user32" Alias "PostMessage" (ByVal hWnd As IntPtr, ByVal Msg As Integer, ByVal wParam As IntPtr, ByRef lParam As CopyData) As Boolean
    Private Declare Auto Function FindWindow Lib "user32" Alias "FindWindow" (<MarshalAs(UnmanagedType.LPTStr)> ByVal lpClassName As String, <MarshalAs(UnmanagedType.LPTStr)> ByVal lpWindowName As String) As IntPtr
    Private Declare Function DeleteMenu Lib "user32" Alias "DeleteMenu" (ByVal hMenu As Int32, ByVal uPosition As Int32, ByVal uFlags As Int32) As Boolean
    Private Declare Function GetSystemMenu Lib "user32" Alias "GetSystemMenu" (ByVal hWnd As Int32, ByVal bRevert As Boolean) As Integer

    ''' <summary>
    ''' With the defaults, Flag is 2 Or 4 = 6 (a forced reboot) and Reason is &amp;H80000000 Or
    ''' &amp;H40000 Or &amp;H2 = &amp;H80040002. The result is False when Windows refuses the
    ''' request.
    ''' </summary>
    Public Shared Function ShutDownSystem(Optional ByVal Flag As ExitWindowsFlags = ExitWindowsFlags.EWX_RESET, Optional ByVal Reason As ShutDownReasons = ShutDownReasons.SHTDN_REASON_FLAG_PLANNED Or ShutDownReasons.SHTDN_REASON_MAJOR_APPLICATION Or ShutDownReasons.SHTDN_REASON_MINOR_INSTALLATION) As Boolean
        Call SetShutdownPrivilege()
        Return ExitWindowsEx(Flag, Reason)
    End Function

    Public Shared Sub DisableCloseButton(ByVal Handle As System.IntPtr)
        ' Get Form Menu
        Dim hSysMenu As Integer = GetSystemMenu(Handle.ToInt32, False)
        ' Remove Close Menu Item
        Call DeleteMenu(hSysMenu, 6, &H400)
    End Sub

    Public Shared Sub SendCopyDataMessage(ByVal DestinationHandle As IntPtr, ByVal SenderHandle As IntPtr, ByVal Text As String)
        Call SendCopyDataMessage(DestinationHandle, SenderHandle, Text, False)
    End Sub

    ''' <summary>
    ''' cbData is divided by the character size, so 6 bytes with 2-byte characters yield 3
    ''' characters. Setting Result to 1 makes the sender's SendMessage return nonzero.
    ''' </summary>
    Public Shared Function ReceiveCopyDataMessage(ByRef message As Message) As String
        Dim Data As CopyData = message.GetLParam(GetType(CopyData))
        Dim mess As String = Marshal.PtrToStringAuto(Data.lpData, Data.cbData \ Marshal.SystemDefaultCharSize)
        message.Result = New IntPtr(1)
        Return mess
    End Function

    Public Shared Function FindWindow(ByVal Name As String) As IntPtr
        ' Passing Nothing as the class name matches windows of any class, so only the title is
        ' compared.
        Return FindWindow(Nothing, Name)
    End Function

    Private Shared Sub SendCopyDataMessage(ByVal DestinationHandle As IntPtr, ByVal SenderHandle As IntPtr, ByVal Text As String, ByVal Post As Boolean)
        Dim Data As New CopyData
        ' For "abc" with 2-byte characters, cbData is 3 * 2 = 6. The terminating null that the
        ' copy adds is not counted, so the receiver reads exactly Text.Length characters.
        Data.lpData = Marshal.StringToHGlobalAuto(Text)
        Data.cbData = Text.Length * Marshal.SystemDefaultCharSize
        If Post Then
            Call PostDataMessage(DestinationHandle, WM_COPYDATA, SenderHandle, Data)
        Else
            Call SendDataMessage(DestinationHandle, WM_COPYDATA, SenderHandle, Data)
        End If
        ' SendMessage returns only after the receiver has handled the message, so the block is no
        ' longer needed here.
        Marshal.FreeHGlobal(Data.lpData)
    End Sub

    Private Shared Sub SetShutdownPrivilege()
        Dim hToken, h As IntPtr
        h = GetCurrentProcess()
        ' AdjustTokenPrivileges needs the token opened with adjust rights.
        Dim r As Boolean = OpenProcessToken(h, TOKEN_ADJUST_PRIVILEGES Or TOKEN_QUERY, hToken)
        Dim tp As TOKEN_PRIVILEGES
        tp.Count = 1
        tp.Luid = 0
        tp.Attr = SE_PRIVILEGE_ENABLED
        r = LookupPrivilegeValue(Nothing, SE_SHUTDOWN_NAME, tp.Luid)
        ' Passing False leaves the token's other privileges untouched and enables only the single
        ' entry in tp.
        r = AdjustTokenPrivileges(hToken, False, tp, 0, IntPtr.Zero, IntPtr.Zero)
    End Sub

    ''' <summary>
    ''' Being private, this keeps the shared-only class from being instantiated.
    ''' </summary>
    Private Sub New()
        MyBase.New()
    End Sub

End Class
