' Registers one system-wide hotkey for a form's window and releases it again. RegisterGlobalHotKey
' derives an ID by adding a global atom built from the current thread ID and the form name, then
' passes that ID with the form's handle to RegisterHotKey. UnregisterGlobalHotKey undoes both
' steps using the stored ID and handle. Because these two fields are shared between the calls, an
' instance holds one registration at a time, and a second registration overwrites the stored ID.
Imports System.Windows.Forms
Imports System.Runtime.InteropServices

Public Class HotKey
    Private Declare Function RegisterHotKey Lib "user32" (ByVal hwnd As IntPtr, _
            ByVal id As Integer, ByVal fsModifiers As Integer, ByVal vk As Integer) As Integer
    Private Declare Function UnregisterHotKey Lib "user32" (ByVal hwnd As IntPtr, _
            ByVal id As Integer) As Integer

    Private Declare Function GlobalAddAtom Lib "kernel32" Alias "GlobalAddAtomA" (ByVal lpString As String) As Short
    Private Declare Function GlobalDeleteAtom Lib "kernel32" (ByVal nAtom As Short) As Short

    ''' <summary>
    ''' Flags combine with Or, e.g. MOD_CONTROL Or MOD_SHIFT gives 6.
    ''' </summary>
    Public Const MOD_ALT As Integer = 1
    Public Const MOD_CONTROL As Integer = 2
    Public Const MOD_SHIFT As Integer = 4
    Public Const MOD_WIN As Integer = 8
    Public Const WM_HOTKEY As Integer = &H312

    Private _hotkeyID As Short
    Private _handle As IntPtr

    Public Function RegisterGlobalHotKey(ByVal form As Form, _
            ByVal hotKey As Keys, ByVal modifiers As Integer) As Boolean
        Dim hotkeyName As String
        Try
            ' Eight hex digits of the thread ID plus the form name, e.g. thread 10 and form "Main"
            ' give "0000000AMain", so the atom text differs per thread and form.
            hotkeyName = Threading.Thread.CurrentThread.ManagedThreadId.ToString("X8") & form.Name
            _hotkeyID = GlobalAddAtom(hotkeyName)
            _handle = form.Handle

            If _hotkeyID = 0 Then
                Throw New Exception("Unable to generate unique hotkey ID. Error code: " & Marshal.GetLastWin32Error().ToString)
            End If

            If RegisterHotKey(_handle, _hotkeyID, modifiers, hotKey) = 0 Then
                Throw New Exception( _
                   "Unable to register hotkey. Error code: " & _
                   Marshal.GetLastWin32Error().ToString())
            End If
            Return True
        Catch ex As Exception
            ' Releases the atom if it was allocated before the failure. The exception is not
            ' rethrown; the caller gets False.
            UnregisterGlobalHotKey()
            Return False
        End Try
    End Function

    Public Sub UnregisterGlobalHotKey()
        ' A zero ID means nothing is held, so a repeated call, or a call after a failed
        ' registration, does nothing.
        If _hotkeyID <> 0 Then
            UnregisterHotKey(_handle, _hotkeyID)
            GlobalDeleteAtom(_hotkeyID)
            _hotkeyID = 0
        End If
    End Sub

End Class
