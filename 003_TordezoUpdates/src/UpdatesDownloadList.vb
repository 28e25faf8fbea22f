Public Class UpdatesDownloadList

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub

	Private m_Result As Boolean
	Private m_UpdaterUpdate As UpdateItem
	Private m_MajorUpdates As New List(Of UpdateItem)

	''' <summary>
	''' Returns False and leaves SelectedUpdates untouched when the dialog closes without Download.
	''' </summary>
	Public Function Display(ByRef SelectedUpdates As ArrayList) As Boolean
		Me.ShowDialog()

		If m_Result Then
			SelectedUpdates = GetSelectedUpdates()
			Return True
		End If
	End Function

	Protected Sub ListUpdates()
		Dim oSelectedItem As ListViewItem = Nothing

		lvwUpdates.SuspendLayout()
		' Only one item starts checked if there is any major update. The updater update overrides
		' an upgrade even when it is listed later. With several updater updates, the last one
		' wins. Among upgrades, the first one wins.
		For Each oUpdate As UpdateItem In Manager.Updates
			If AllowUpdate(oUpdate) Then
				Dim oItem As ListViewItem = lvwUpdates.Items.Add(oUpdate.Description)
				oItem.Tag = oUpdate

				If oUpdate.IsUpdaterUpdate Then
					'this is an update of the update mechanism. It takes precedence.
					oSelectedItem = oItem
					m_UpdaterUpdate = oUpdate
				ElseIf oUpdate.Kind = UpdateItem.UpdateKind.Upgrade Then
					m_MajorUpdates.Add(oUpdate)

					If oSelectedItem Is Nothing Then
						oSelectedItem = oItem
					End If
				End If
			End If
		Next

		' With no major update, every listed patch starts checked.
		If oSelectedItem Is Nothing Then
			For Each i As ListViewItem In lvwUpdates.Items
				i.Checked = True
			Next
		Else
			oSelectedItem.Checked = True
		End If
		lvwUpdates.ResumeLayout()
	End Sub

	Private Function GetSelectedUpdates() As ArrayList
		Dim oList As New ArrayList

		For Each o As ListViewItem In lvwUpdates.CheckedItems
			oList.Add(o.Tag)
		Next

		Return oList
	End Function

	''' <summary>
	''' Updates of kind None and updates already downloaded are never listed.
	''' </summary>
	Private Shared Function AllowUpdate(ByVal Update As UpdateItem) As Boolean
		If Update.Kind = UpdateItem.UpdateKind.None Then
			Return False
		End If
		If Update.IsDownloaded Then
			Return False
		End If
		Return True
	End Function

	Private Function HasMajorUpdates() As Boolean
		Return m_UpdaterUpdate IsNot Nothing OrElse m_MajorUpdates.Count > 0
	End Function

	Private Function IsMajorUpdate(ByVal update As UpdateItem) As Boolean
		Return (update Is m_UpdaterUpdate OrElse m_MajorUpdates.Contains(update))
	End Function

	''' <summary>
	''' Returns False and leaves update unchanged when no major update is checked.
	''' </summary>
	Private Function IsMajorUpdateChecked(ByRef update As UpdateItem) As Boolean
		For Each i As ListViewItem In lvwUpdates.Items
			If i.Checked AndAlso IsMajorUpdate(CType(i.Tag, UpdateItem)) Then
				update = CType(i.Tag, UpdateItem)
				Return True
			End If
		Next
	End Function

	Private Sub UncheckMajorUpdates()
		For Each i As ListViewItem In lvwUpdates.Items
			If i.Checked AndAlso IsMajorUpdate(CType(i.Tag, UpdateItem)) Then
				i.Checked = False
			End If
		Next
	End Sub

	Private Sub btnSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettings.Click
		Dim oSettingsForm As New UpdatesSettings
		oSettingsForm.Display(False)
		' The settings form may request shutdown. The dialog then closes with no selection.
		If Manager.ShutDown Then
			m_Result = False
			Me.Close()
		End If
	End Sub

	Private Sub btnLater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLater.Click
		Dim oLaterForm As New UpdatesLater

		If oLaterForm.Display() Then
			m_Result = False
			Me.Close()
		End If
	End Sub

	Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click
		m_Result = True
		Me.Close()
	End Sub

	''' <summary>
	''' Flag set to enable / disable the event handler. Avoids endless recursions of VB
	''' throwing the ItemCheck event when it is processed.
	''' </summary>
	''' <remarks></remarks>
	Private m_Nested As Boolean

	Private Sub lvwUpdates_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lvwUpdates.ItemCheck
		If m_Nested Then
			Return
		End If

		Dim oItem As ListViewItem
		If HasMajorUpdates() AndAlso e.NewValue = CheckState.Checked Then
			'there are major updates, we works in "single choice" mode
			Dim oCheckedUpdate As UpdateItem

			oItem = lvwUpdates.Items(e.Index)
			oCheckedUpdate = CType(oItem.Tag, UpdateItem)

			If IsMajorUpdate(oCheckedUpdate) Then
				'the one that user checks is a major update (upgrade, update of the updater.)
				If lvwUpdates.CheckedItems.Count > 0 Then
					'another item is checked. We ask user if it is ok to uncheck it or if 
					'he wants to cancel its last check
					If MessageBox.Show(String.Format( _
					Manager.Message("SelectMajorUpdate"), _
					oCheckedUpdate.Description, Environment.NewLine), Me.Text, _
					MessageBoxButtons.OKCancel, MessageBoxIcon.Information, _
					MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly) = DialogResult.OK Then
						' Unchecking the other items raises ItemCheck again for each one. m_Nested
						' makes those nested calls return at once.
						m_Nested = True
						For Each x As ListViewItem In lvwUpdates.Items
							x.Checked = False
						Next
						m_Nested = False
					Else
						m_Nested = True
						' Cancelling turns the user's click into no change. Returning here also
						' leaves the download button as it was.
						e.NewValue = CheckState.Unchecked
						m_Nested = False
						Return
					End If
				End If
			Else
				'the one that user checks IS NOT a major update but one of the patches
				'make sure there is no upgrade checked already.
				Dim oMajorUpdate As UpdateItem = Nothing
				If IsMajorUpdateChecked(oMajorUpdate) Then
					'there is a major update checked already. We ask the user if he wants
					'to uncheck the check since both a major update and a patch can not be
					'downloaded together
					If MessageBox.Show(String.Format( _
					Manager.Message("SelectPatch"), _
					oMajorUpdate.Description, Environment.NewLine, oCheckedUpdate.Description), Me.Text, _
					MessageBoxButtons.OKCancel, MessageBoxIcon.Information, _
					MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly) = DialogResult.OK Then
						m_Nested = True
						UncheckMajorUpdates()
						m_Nested = False
					Else
						m_Nested = True
						e.NewValue = CheckState.Unchecked
						m_Nested = False
						Return
					End If
				End If
			End If
		End If

		If e.CurrentValue <> e.NewValue Then
			'user tries to change the check state of an item
			If e.NewValue = CheckState.Checked Then
				'he checks it, ok now one download is possible
				btnDownload.Enabled = True
			Else
				' ItemCheck fires before the state changes, so CheckedItems still counts the item
				' being unchecked. With 2 checked, unchecking one gives a count of 2, so the
				' button stays enabled. With 1 checked, the count is 1 and the button is disabled.
				btnDownload.Enabled = lvwUpdates.CheckedItems.Count > 1
			End If
		End If
	End Sub

	Private Sub UpdatesDownloadList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Every PushForm here is paired with the PopForm in Closed.
		Manager.PushForm(Me)

		ListUpdates()

		Manager.ShowBalloon(Manager.Message("UpdatesReadyToDownload"), Manager("UpdatesReadyToDownload"))
	End Sub

	Private Sub UpdatesDownloadList_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
		Manager.PopForm()
	End Sub

	Private Sub UpdatesDownloadList_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
		' The form is created with Opacity 0. This branch runs only on the first activation,
		' because Opacity is nonzero afterwards.
		If Me.Opacity = 0 Then
			Me.Opacity = 100.0
		End If
	End Sub

End Class
