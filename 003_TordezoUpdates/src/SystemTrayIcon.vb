Imports System.Reflection

''' <summary>
''' The updater's icon in the notification area, with its balloon, over the WinForms NotifyIcon.
''' The icon comes from the manifest resource named.
''' </summary>
Public Class SystemTrayIcon

    Public Enum EBalloonIcon
        Info = 1
    End Enum

    Public Event DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
    Public Event BalloonClick(ByVal sender As Object)

    Private WithEvents m_Icon As NotifyIcon

    Public Sub New(ByVal hWnd As IntPtr, ByVal iconResourceName As String, ByVal visible As Boolean)
        m_Icon = New NotifyIcon()
        Using Stream As IO.Stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(iconResourceName)
            m_Icon.Icon = New Icon(Stream)
        End Using
        m_Icon.Visible = visible
    End Sub

    Public Property Visible() As Boolean
        Get
            Return m_Icon.Visible
        End Get
        Set(ByVal value As Boolean)
            m_Icon.Visible = value
        End Set
    End Property

    Public Sub ShowBalloon(ByVal Icon As EBalloonIcon, ByVal Text As String, ByVal Title As String)
        m_Icon.Text = Left(Title, 63)
        m_Icon.ShowBalloonTip(10000, Title, Text, CType(Icon, ToolTipIcon))
    End Sub

    ''' <summary>
    ''' The owner window's messages. NotifyIcon keeps its own window, so there is nothing to do.
    ''' </summary>
    Public Sub OnMessage(ByVal m As Message)
    End Sub

    Private Sub m_Icon_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Icon.DoubleClick
        RaiseEvent DoubleClick(Me, e)
    End Sub

    Private Sub m_Icon_BalloonTipClicked(ByVal sender As Object, ByVal e As EventArgs) Handles m_Icon.BalloonTipClicked
        RaiseEvent BalloonClick(Me)
    End Sub

End Class
