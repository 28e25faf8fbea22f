''' <summary>
''' Dialog that reports finished updates and lets the user choose a restart; it registers with
''' Manager while loaded and exposes the restart checkbox through RestartSystem.
''' </summary>
Public Class UpdatesCompleteReboot

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Reads the checkbox live, so it reflects its state at the moment of reading.
    ''' </summary>
    Public ReadOnly Property RestartSystem() As Boolean
        Get
            Return Me.chkRestart.Checked
        End Get
    End Property
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub UpdatesCompleteReboot_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Manager.PushForm(Me)
    End Sub

    Private Sub UpdatesCompleteReboot_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Balances the PushForm call made in the Load handler.
        Manager.PopForm()
    End Sub


End Class
