' A modal dialog that edits three update settings: whether to copy updates to a folder, which
' folder, and whether to use background transfer. Display copies the caller's values into the
' fields, and Load moves them into the controls. OK validates the controls and writes them back
' into the fields. Only after a successful OK does Display hand them back through its ByRef
' arguments. Load and Closed pair a Manager.PushForm call with a PopForm call.
Option Explicit On 
Option Strict On

Imports System.IO
Imports System.Windows.Forms

Public Class UpdatesAdvancedOptions
    Inherits System.Windows.Forms.Form

    Private m_CopyUpdates As Boolean
    Private m_Location As String
    Private m_UseBackgroundTransfer As Boolean

    ''' <summary>
    ''' Stays False unless OK passes validation, so Cancel or closing from the title bar leaves the
    ''' caller's variables untouched.
    ''' </summary>
    Private m_Result As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Public Function Display(ByRef CopyUpdates As Boolean, ByRef Location As String, ByRef UseBackgroundTransfer As Boolean) As Boolean

        m_CopyUpdates = CopyUpdates
        m_Location = Location
        m_UseBackgroundTransfer = UseBackgroundTransfer

        ' ShowDialog blocks until the form closes, so the fields set above are what Load reads and
        ' what OK has rewritten by the next line.
        Me.ShowDialog()

        If m_Result = True Then
            CopyUpdates = m_CopyUpdates
            Location = m_Location
            ' Reports True only when background transfer is both supported and chosen; chosen but
            ' unsupported yields False.
            UseBackgroundTransfer = Manager.IsBITSSupported AndAlso m_UseBackgroundTransfer
        End If

        Return m_Result

    End Function

    Private Function ValidateData() As Boolean

        ' The folder is checked only when copying is enabled, so any path, even an empty one,
        ' passes while copying is off.
        If chkCopy.Checked = True AndAlso Directory.Exists(txtLocation.Text) = False Then
            MessageBox.Show(Manager.Message("FolderDoesNotExist"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            Return False
        Else
            Return True
        End If

    End Function

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click

        Dim FolderBrowse As FolderBrowserDialog = New FolderBrowserDialog

        'set properties
        FolderBrowse.Description = Manager("FileBrowserDialogDescription")
        FolderBrowse.ShowNewFolderButton = True

        ' A missing folder is not preselected, so the browser opens at its default location.
        If Directory.Exists(txtLocation.Text) = True Then
            FolderBrowse.SelectedPath = txtLocation.Text
        End If

        If FolderBrowse.ShowDialog(Me) = DialogResult.OK Then
            txtLocation.Text = FolderBrowse.SelectedPath
        End If

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        If ValidateData() = True Then
            m_CopyUpdates = chkCopy.Checked

            If m_CopyUpdates = True Then
                m_Location = txtLocation.Text
            Else
                ' When copying is off, the caller receives an empty location rather than whatever
                ' text remains in the box.
                m_Location = String.Empty
            End If

            m_UseBackgroundTransfer = chkUseBackgroundTransfer.Checked

            m_Result = True

            Me.Close()
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        m_Result = False
        Me.Close()

    End Sub

    Private Sub chkCopy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCopy.CheckedChanged

        txtLocation.ReadOnly = Not chkCopy.Checked
        btnBrowse.Enabled = chkCopy.Checked
        lnkView.Enabled = chkCopy.Checked

    End Sub

    Private Sub lnkView_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkView.LinkClicked

        If Directory.Exists(txtLocation.Text) = True Then
            Diagnostics.Process.Start(txtLocation.Text)
        Else
            MessageBox.Show(Manager.Message("FolderDoesNotExist"), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
        End If

    End Sub

    Private Sub UpdatesAdvancedOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Manager.PushForm(Me)

        chkCopy.Checked = m_CopyUpdates
        txtLocation.Text = m_Location

        ' When unsupported, the box is cleared and disabled so the user cannot select it.
        If Manager.IsBITSSupported = True Then
            chkUseBackgroundTransfer.Checked = m_UseBackgroundTransfer
        Else
            chkUseBackgroundTransfer.Checked = False
            chkUseBackgroundTransfer.Enabled = False
        End If

    End Sub

    Private Sub UpdatesAdvancedOptions_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        Manager.PopForm()

    End Sub

End Class
