' A dialog that places itself on Manager's form stack when loaded, removes itself when closed, and
' lets callers read whether its launch checkbox is ticked.
#Region " Imports "

Imports Microsoft.Win32
Imports Tordezo.Updates.API

#End Region

Public Class UpdatesComplete
    Inherits System.Windows.Forms.Form

#Region " Constructor "

    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region " Instance Fields "

    ''' <summary>
    ''' Reads the checkbox each time it is called rather than keeping a copy.
    ''' </summary>
    Public ReadOnly Property LaunchApplication() As Boolean
        Get
            Return Me.chkLaunch.Checked
        End Get
    End Property

#End Region

#Region " Event Procedures "

    Protected Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub UpdatesComplete_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Paired with the PopForm call in the Closed handler.
        Manager.PushForm(Me)
    End Sub

    Private Sub UpdatesComplete_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' PopForm takes no argument, so this relies on each push being matched by one pop.
        Manager.PopForm()
    End Sub

#End Region

End Class
