''' <summary>
''' This form is displayed to the user if the user chooses to Cancel the updating process.
''' </summary>
Public Class UpdatesCompleteCancel

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' This boolean determines if the user has selected to restart the system or not.
    ''' </summary>
    Public ReadOnly Property RestartSystem() As Boolean
        Get
            ' Callers read this after the dialog closes, getting the checkbox state as the user
            ' left it.
            Return chkRestart.Checked
        End Get
    End Property

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    Private Sub UpdatesCompleteCancel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Manager.PushForm(Me)
    End Sub
    ''' <summary>
    ''' Undoes the PushForm in Load, so each shown dialog leaves the manager as it found it; keep
    ''' the two calls paired.
    ''' </summary>
    Private Sub UpdatesCompleteCancel_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Manager.PopForm()
    End Sub
End Class
