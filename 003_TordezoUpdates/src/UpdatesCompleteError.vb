''' <summary>
''' Closing form that reports through RestartSystem whether the user ticked chkRestart, pushing
''' itself onto Manager's form stack on load and popping it on close, so each shown instance adds
''' exactly one entry that it later removes.
''' </summary>
Public Class UpdatesCompleteError
    Inherits System.Windows.Forms.Form

    Public ReadOnly Property RestartSystem() As Boolean
        Get
            Return chkRestart.Checked
        End Get
    End Property

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub UpdatesCompleteError_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Manager.PushForm(Me)
    End Sub

    Private Sub UpdatesCompleteError_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Manager.PopForm()
    End Sub
End Class
