''' <summary>
''' Shows a modal notice that downloaded updates are ready and hands the caller the list of updates
''' to install. Display runs the dialog, then copies m_SelectedUpdates out only if a button handler
''' set m_Result to True before closing. Details hides this form and lets UpdatesInstallList make
''' the choice. Close takes every downloaded update whose Kind is not None. Load calls
''' Manager.PushForm and Closed calls Manager.PopForm, so the two calls come in pairs.
''' </summary>
Public Class UpdatesReady
    Inherits System.Windows.Forms.Form

    Private m_Result As Boolean
    Private m_SelectedUpdates As ArrayList

    Private m_InstallList As UpdatesInstallList

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Function Display(ByRef SelectedUpdates As ArrayList) As Boolean
        Me.ShowDialog()

        ' If m_Result is False, the function ends without a Return, so VB gives back False and the
        ' caller's list is left as it was.
        If m_Result Then
            SelectedUpdates = m_SelectedUpdates
            Return True
        End If
    End Function

    Private Shared Function GetDownloadedUpdates() As ArrayList
        Dim slResult As New ArrayList

        For Each update As UpdateItem In Manager.Updates
            If update.IsDownloaded AndAlso update.Kind <> UpdateItem.UpdateKind.None Then
                slResult.Add(update)
            End If
        Next

        Return slResult
    End Function

    Private Sub ShowForm()
        ' While the install list is open, this form stays hidden, so that list is the form brought
        ' to the front.
        If m_InstallList Is Nothing Then
            Show()
            Activate()
        Else
            m_InstallList.Show()
            m_InstallList.Activate()
        End If
    End Sub

    Private Sub btnDetails_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDetails.Click
        Dim SelectedUpdates As ArrayList = Nothing

        ' This form is hidden while the install list runs as its own dialog. Its result is copied
        ' across, and then this form is closed.
        Hide()
        m_InstallList = New UpdatesInstallList
        If m_InstallList.Display(SelectedUpdates) Then
            m_Result = True
            m_SelectedUpdates = SelectedUpdates
        Else
            m_Result = False
        End If
        Close()
        ' The field is cleared so that ShowForm goes back to showing this form.
        m_InstallList = Nothing
    End Sub

    Private Sub btnLater_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLater.Click
        Dim dialog As New UpdatesLater

        ' The form closes only when UpdatesLater confirms. Otherwise it stays open and m_Result
        ' keeps its value.
        If dialog.Display() Then
            m_Result = False
            Close()
        End If
    End Sub

    Protected Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        m_Result = True
        m_SelectedUpdates = GetDownloadedUpdates()
        Close()
    End Sub

    Private Sub UpdatesReady_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape only hides the form. It does not close it, so m_Result is not changed.
        If e.KeyCode = System.Windows.Forms.Keys.Escape Then Hide()
    End Sub

    Private Sub UpdatesReady_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Manager.PushForm(Me)
        Manager.ShowBalloon(Manager.Message("UpdatesReadyToInstall"), Manager("UpdatesReadyToInstall"))
    End Sub

    Private Sub UpdatesReady_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Manager.PopForm()
    End Sub

    Private Sub UpdatesReady_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' The designer starts this form at zero opacity, so the first activation restores full
        ' opacity.
        If Opacity = 0.0 Then
            Opacity = 100.0
        End If
    End Sub

End Class
