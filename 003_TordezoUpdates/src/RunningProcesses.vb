''' <summary>
''' Shows the processes passed to it in a modal dialog and returns the user's Retry or Cancel
''' choice. Display stores the list and opens the form. Load registers the form with Manager and
''' fills the list, and Closed unregisters it.
''' </summary>
Public Class RunningProcesses
    Dim m_Processes As ArrayList

    Public Function Display(ByVal Processes As ArrayList) As DialogResult
        ' Must be set before ShowDialog, because the Load handler reads it.
        m_Processes = Processes

        Return ShowDialog()
    End Function

    Private Sub ListProcesses()
        lvwProcesses.Items.Clear()
        For Each proc As Process In m_Processes
            ' Processes without a window title are listed by process name instead.
            If proc.MainWindowTitle = String.Empty Then
                lvwProcesses.Items.Add(proc.ProcessName)
            Else
                lvwProcesses.Items.Add(proc.MainWindowTitle)
            End If
        Next
    End Sub

    Private Sub RunningProcesses_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Manager.PushForm(Me)

        ListProcesses()
    End Sub

    Private Sub RunningProcesses_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        Manager.PopForm()
    End Sub

    Private Sub btnRetry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRetry.Click

        ' Setting DialogResult closes the modal form, and Display returns this value.
        Me.DialogResult = DialogResult.Retry
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
