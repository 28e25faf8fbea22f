Imports System.IO

Public Class UpdatesDownloadProgress

    Inherits System.Windows.Forms.Form

    'Stores the update to download
    Dim m_Update As UpdateItem
    'Temporary file used for downloading
    Dim m_TempFile As String
    'Result: were we successful?
    Dim m_Result As Boolean
    'Used to start the download
    Dim m_StartDownload As Boolean = True
    'Download object
    Dim m_Download As New Download

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add event handlers for download
        AddHandler m_Download.ProgressChanged, AddressOf Me.ProgressChangedHandler
        AddHandler m_Download.DownloadComplete, AddressOf Me.DownloadCompleteHandler

    End Sub

    Public Function Display(ByVal update As UpdateItem) As Boolean
        'Stores the item to download
        Me.m_Update = update
        'Display the dialog
        Me.ShowDialog()
        'Return whether we successfully downloaded the update
        Return Me.m_Result
    End Function

    Private Sub DownloadUpdate()
        'Set the status text
        Me.lblDownloadingUpdate.Text = String.Format(Updates.Manager.Message("DownloadingUpdate"), m_Update.Description)
        Me.lblPercentComplete.Text = String.Format(Updates.Manager.Message("PercentComplete"), 0)
        'Determine the temporary filename
        Me.m_TempFile = Path.Combine(Path.GetDirectoryName(m_Update.LocalFile), _
            String.Concat(Guid.NewGuid.ToString("B"), ".tmp"))
        'Set the source/target file
        Me.m_Download.SourceFile = m_Update.Location
        Me.m_Download.TargetFile = m_TempFile
        'Start the download
        Me.m_Download.BeginDownload()
    End Sub

    Private Sub ProgressChangedHandler(ByVal sender As Object, ByVal e As Tordezo.Updates.DownloadEventArgs)
        'Updates progress; completion comes from DownloadCompleteHandler once the file is closed
        If e.PercentDone < 100 Then
            Me.BeginInvoke(New UpdateProgressDelegate(AddressOf UpdateProgress), e.PercentDone, True)
        End If
    End Sub

    Private Sub DownloadCompleteHandler(ByVal sender As Object, ByVal e As Tordezo.Updates.DownloadResultEventArgs)
        'Updates download complete; a cancelled download's dialog is already closed
        If Not m_Download.HasUserCancelled Then
            Me.Invoke(New UpdateProgressDelegate(AddressOf UpdateProgress), 100, e.Success)
        End If
    End Sub

    Private Sub UpdateProgress(ByVal percentDone As Integer, ByVal result As Boolean)
        If percentDone = 100 Then
            'Download complete
            If result Then
                Me.prgDownload.Value = percentDone
                Me.lblPercentComplete.Text = Updates.Manager.Message("DownloadComplete")
            Else
                Me.prgDownload.Value = 0
                Me.lblPercentComplete.Text = Updates.Manager.Message("DownloadFailed")
            End If
            'Set the result
            m_Result = result
            If result Then
                'We were successful, move the temp file to the local file
                File.Move(Me.m_TempFile, Me.m_Update.LocalFile)
                Updates.Manager.CompleteDownload(Me.m_Update)
            End If
            'Close this dialog
            Me.Close()
        Else
            Me.lblPercentComplete.Text = String.Format(Updates.Manager.Message("PercentComplete"), percentDone)
            Me.prgDownload.Value = percentDone
        End If
    End Sub

    Private Delegate Sub UpdateProgressDelegate(ByVal percentDone As Integer, ByVal result As Boolean)

    Private Sub UpdatesDownloadProgress_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        'Start download
        If m_StartDownload Then
            m_StartDownload = False
            Me.DownloadUpdate()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        'Cancel the update
        m_Download.HasUserCancelled = True
    End Sub

    Private Sub UpdatesDownloadProgress_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Add form to manager
        Updates.Manager.PushForm(Me)
    End Sub

    Private Sub UpdatesDownloadProgress_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        'Cancel a download still running, as the Cancel button does
        m_Download.HasUserCancelled = True
        'Remove form from manager
        Updates.Manager.PopForm()
    End Sub
End Class
