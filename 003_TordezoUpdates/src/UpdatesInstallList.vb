Public Class UpdatesInstallList

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private m_Result As Boolean

    Private m_MajorUpdate As UpdateItem
    Private m_MajorUpdateIndex As Integer

    ''' <summary>
    ''' If Install was not clicked, this returns False and SelectedUpdates is left as passed in.
    ''' </summary>
    Public Function Display(ByRef SelectedUpdates As ArrayList) As Boolean

        Me.ShowDialog()

        If m_Result Then
            'Get all updates ticked
            SelectedUpdates = GetSelectedUpdates()

            Return True
        End If

    End Function

    ''' <summary>
    ''' Only one major update is offered. When one exists, only it starts ticked, so it is
    ''' not preselected together with patches.
    ''' </summary>
    Protected Sub ListUpdates()

        'Find which update is the major
        For Each controlUpdate As UpdateItem In Updates.Manager.Updates
            If AllowUpdate(controlUpdate) Then
                If controlUpdate.Kind = UpdateItem.UpdateKind.Upgrade Then
                    m_MajorUpdate = controlUpdate
                    Exit For
                End If
            End If
        Next

        Me.lvwUpdates.SuspendLayout()

        'Add any updates that need to be displayed for selection
        For Each updateItemValue As UpdateItem In Updates.Manager.Updates
            If AllowUpdate(updateItemValue) Then
                With Me.lvwUpdates.Items.Add(updateItemValue.Description)
                    ' GetSelectedUpdates reads the UpdateItem back from Tag.
                    .Tag = updateItemValue
                    If m_MajorUpdate Is Nothing Then
                        'No major update, tick everything
                        .Checked = True
                    Else
                        'Tick only the major update
                        If updateItemValue Is m_MajorUpdate Then
                            .Checked = True
                            ' m_MajorUpdateIndex is set only when a major update exists. It is
                            ' read only when m_MajorUpdate is not Nothing.
                            m_MajorUpdateIndex = .Index
                        End If
                    End If
                End With
            End If
        Next

        Me.lvwUpdates.ResumeLayout()

    End Sub

    Private Function GetSelectedUpdates() As ArrayList
        'Make a collection of the updates to install
        Dim selectedUpdates As New ArrayList

        'Get all updates ticked
        Dim tickedUpdate As ListViewItem
        For Each tickedUpdate In Me.lvwUpdates.CheckedItems
            selectedUpdates.Add(tickedUpdate.Tag)
        Next

        Return selectedUpdates

    End Function

    ''' <summary>
    ''' Updates not yet downloaded, or with Kind None, are never listed.
    ''' </summary>
    Private Shared Function AllowUpdate(ByVal Update As UpdateItem) As Boolean
        'Only allow updates that are present, and that have actual instructions

        Return Update.IsDownloaded() AndAlso (Not Update.Kind = UpdateItem.UpdateKind.None)

    End Function

    Private Sub btnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettings.Click

        Dim updatesSettingsDialog As New UpdatesSettings
        updatesSettingsDialog.Display(False)

        'Shutdown check
        If Updates.Manager.ShutDown Then
            m_Result = False
            Me.Close()
        End If

    End Sub

    Private Sub btnLater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLater.Click
        'Ask user when to do the update
        Dim updatesLaterDialog As New UpdatesLater

        ' If the Later dialog returns False, this list stays open.
        If updatesLaterDialog.Display() Then
            'Close and do nothing
            m_Result = False
            Me.Close()
        End If

    End Sub

    Private Sub btnInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInstall.Click
        m_Result = True
        Me.Close()
    End Sub

    Private ignoreItemCheck As Boolean
    ''' <summary>
    ''' ItemCheck fires before the new state is applied, so CheckedItems still shows the old
    ''' state here, and setting Checked on another item raises this event again. The
    ''' ignoreItemCheck flag stops those nested calls from re-running the rules below.
    ''' </summary>
    Private Sub lvwUpdates_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lvwUpdates.ItemCheck
        Dim CheckedItem, MajorItem As ListViewItem
        Dim UpdateChecked As UpdateItem
        Dim controlItem As ListViewItem

        If ignoreItemCheck = True Then
            Exit Sub
        End If

        If m_MajorUpdate IsNot Nothing AndAlso e.NewValue = CheckState.Checked Then
            CheckedItem = Me.lvwUpdates.Items(e.Index)
            MajorItem = Me.lvwUpdates.Items(m_MajorUpdateIndex)
            UpdateChecked = CType(CheckedItem.Tag, UpdateItem)

            If CheckedItem.Tag Is m_MajorUpdate Then
                'Major update being ticked ask the user if he want to abort other updates
                If Me.lvwUpdates.CheckedItems.Count > 0 Then
                    If MessageBox.Show(String.Format(Updates.Manager.Message("SelectMajorUpdate"), m_MajorUpdate.Description, Environment.NewLine), Me.Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly) = System.Windows.Forms.DialogResult.OK Then
                        'Remove checks from other updates
                        ignoreItemCheck = True
                        ' This clears every item, the major one included; the major is then
                        ' ticked by e.NewValue once this handler returns.
                        For Each controlItem In Me.lvwUpdates.Items
                            controlItem.Checked = False
                        Next
                        ignoreItemCheck = False
                    Else
                        'Don't check this update
                        ignoreItemCheck = True
                        ' Setting e.NewValue here cancels the tick the user just made.
                        e.NewValue = CheckState.Unchecked
                        ignoreItemCheck = False
                    End If
                End If
            Else
                'Patch is beeing ticked ask the user if he want to abort the major update
                If MajorItem.Checked Then
                    ' The message string receives the major description, a newline and the
                    ' patch description as {0}, {1} and {2}.
                    If MessageBox.Show(String.Format(Updates.Manager.Message("SelectPatch"), m_MajorUpdate.Description, Environment.NewLine, UpdateChecked.Description), Me.Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly) = System.Windows.Forms.DialogResult.OK Then
                        'Uncheck the major update
                        ignoreItemCheck = True
                        MajorItem.Checked = False
                        ignoreItemCheck = False
                    Else
                        'Don't check this update
                        ignoreItemCheck = True
                        e.NewValue = CheckState.Unchecked
                        ignoreItemCheck = False
                    End If
                End If
            End If
        End If

        'Enable/Disable install button
        If e.CurrentValue <> e.NewValue Then
            If e.NewValue = CheckState.Checked Then
                'Checking items always enables
                Me.btnInstall.Enabled = True
            Else
                'Unchecking items needs 2 items at least.
                Me.btnInstall.Enabled = (Me.lvwUpdates.CheckedItems.Count > 1)
            End If
        End If

    End Sub

    Private Sub UpdatesInstallList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' This is paired with PopForm in the Closed handler.
        Updates.Manager.PushForm(Me)

        ListUpdates()

    End Sub

    Private Sub UpdatesInstallList_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        Updates.Manager.PopForm()

    End Sub

End Class
