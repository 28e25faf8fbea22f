Imports System.Runtime.InteropServices
Imports System.Security
Imports System.Security.Permissions
''' <summary>
''' A Windows Forms form that hides itself and hosts the tray icon. It shows the search window from
''' an icon click, the balloon, the menu, or the Windows+S hot key, and it unregisters that hot key
''' when the form closes.
''' </summary>
Public Class SystemTrayWindow
    Private _hotKey As New HotKey
    Private WithEvents _searchWindow As System.Windows.Window
    ''' <summary>
    ''' Limits the reminder balloon to a single appearance, and suppresses it entirely once Exit has
    ''' been chosen.
    ''' </summary>
    Private _balloonTipShown As Boolean

    Public Sub New(ByVal searchWindow As System.Windows.Window)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _searchWindow = searchWindow
    End Sub


    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Set before Shutdown so that the search window closing during shutdown does not pop up
        ' the balloon.
        _balloonTipShown = True
        System.Windows.Application.Current.Shutdown()
    End Sub

    Private Sub SearchTordezoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchTordezoToolStripMenuItem.Click
        _searchWindow.Show()
    End Sub

    Private Sub SystemTrayWindow_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Do not allow this window in the foreground
        Hide()
    End Sub

    Private Sub NotifyIcon_BalloonTipClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotifyIcon.BalloonTipClicked
        _searchWindow.Show()
    End Sub

    Private Sub NotifyIcon_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon.MouseClick
        ' A right click is left to the context menu; any other button shows the search window.
        If e.Button <> Windows.Forms.MouseButtons.Right Then
            _searchWindow.Show()
        End If
    End Sub

    Private Sub _searchWindow_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _searchWindow.Closing
        If _balloonTipShown = False Then
            ' The 2000 ms timeout only applies the first time, because the flag is set right
            ' after.
            NotifyIcon.ShowBalloonTip(2000, "Tordezo Search Box is still running.", "Click here to show the search window or press Windows-S.", Windows.Forms.ToolTipIcon.Info)
            _balloonTipShown = True
        End If
    End Sub

    Private Sub SystemTrayWindow_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        _hotKey.UnregisterGlobalHotKey()
    End Sub

    Private Sub SystemTrayWindow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Registers Windows+S for this form, so WM_HOTKEY messages arrive in WndProc.
        _hotKey.RegisterGlobalHotKey(Me, System.Windows.Forms.Keys.S, HotKey.MOD_WIN)
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

        ' Base handling runs first so that ordinary messages are processed as usual.
        MyBase.WndProc(m)

        ' check if we got a hot key pressed.
        If m.Msg = HotKey.WM_HOTKEY Then
            _searchWindow.Show()
        End If
    End Sub
End Class
