Imports BITSLib
Imports System.Runtime.InteropServices

''' <summary>
''' Manage all BITS download operations
''' </summary>
''' <remarks></remarks>
Public Class DownloadManager

    ''' <summary>
    ''' NotFound is 0. The others take 1, 2 and 3 in declaration order.
    ''' </summary>
    Public Enum JobStateEnum
        NotFound = 0
        DownloadError
        Downloading
        Downloaded
    End Enum

    ''' <summary>
    ''' A single BITS manager is reused for every job lookup and creation by this instance.
    ''' </summary>
    Private m_Manager As IBackgroundCopyManager

    ''' <summary>
    ''' Create a new Download Manager Instance
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        Me.m_Manager = New BackgroundCopyManager()
    End Sub

    ''' <summary>
    ''' Create new BITS Job To Download The Specified FIle    
    ''' </summary>
    ''' <param name="RemoteURL"></param>
    ''' <param name="LocalName"></param>
    ''' <remarks></remarks>
    ''' <returns>Job GUID</returns>
    Public Function Download(ByVal RemoteURL As String, ByVal LocalName As String) As Guid
        Dim Job As IBackgroundCopyJob = Nothing
        Try
            Dim Id As Guid
            ' BITS fills in the new job's id through the ByRef Id argument.
            m_Manager.CreateJob("Tordezo Update", BG_JOB_TYPE.BG_JOB_TYPE_DOWNLOAD, Id, Job)
            Job.SetDescription("Downloading update " & System.IO.Path.GetFileName(LocalName))
            Job.AddFile(RemoteURL, LocalName)
            ' BITS jobs are created suspended, so the transfer only starts after Resume.
            Job.Resume()
            Return Id
        Catch ex As Exception
            Manager.Trace(ex.ToString, "DownloadManager.Download", False, False)
            If Job IsNot Nothing Then
                ' A job that was created but failed to set up is cancelled so it does not stay
                ' queued in BITS.
                Job.Cancel()
            End If
            Throw
        Finally
            If Job IsNot Nothing Then
                ' Only the managed wrapper is released here. The BITS job itself keeps running and
                ' is found again later by its GUID.
                Marshal.ReleaseComObject(Job)
                Job = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Meant to be polled. It returns True only when the transfer has finished and the job was
    ''' completed, and JobState tells callers why a False result occurred.
    ''' </summary>
    Public Function CompleteJob(ByVal JobGUID As Guid, ByRef JobState As JobStateEnum) As Boolean
        Dim Job As IBackgroundCopyJob = Me.GetJob(JobGUID.ToString("B"))
        If Job Is Nothing Then
            JobState = DownloadManager.JobStateEnum.NotFound
            Return False
        End If
        Try
            Dim State As BG_JOB_STATE
            Job.GetState(State)
            Select Case State
                Case BG_JOB_STATE.BG_JOB_STATE_ERROR
                    JobState = JobStateEnum.DownloadError
                    ' Completing ends the job even on error, so a later call for the same GUID
                    ' reports NotFound.
                    Job.Complete()
                    Return False
                Case BG_JOB_STATE.BG_JOB_STATE_TRANSFERRED
                    JobState = JobStateEnum.Downloaded
                    ' Complete makes BITS hand the transferred file over to the local name given
                    ' in Download.
                    Job.Complete()
                    Return True
                Case Else
                    ' Any other BITS state, such as queued or transferring, counts as still
                    ' downloading and leaves the job untouched.
                    JobState = JobStateEnum.Downloading
                    Return False
            End Select
        Catch ex As Exception
            Manager.Trace(ex.ToString, "DownloadManager.CompleteJob", False, False)
            Throw
        Finally
            If Job IsNot Nothing Then
                Marshal.ReleaseComObject(Job)
                Job = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Return The Download Progress For the Specified Job
    ''' </summary>
    ''' <param name="JobGUID"></param>
    ''' <returns>Human readable progress string</returns>
    ''' <remarks>You can limit the frequency of the requests to this function as the progress string is static in the BITS job until the job is completed</remarks>
    Public Function GetJobProgress(ByVal JobGUID As Guid) As String
        Dim Job As IBackgroundCopyJob = Me.GetJob(JobGUID.ToString("B"))
        If Job Is Nothing Then
            ' An empty string means no job exists for this GUID.
            Return ""
        End If
        Dim Progress As _BG_JOB_PROGRESS
        Try
            Job.GetProgress(Progress)
        Catch ex As Exception
            Manager.Trace(ex.ToString, "DownloadManager.GetJobProgress", False, False)
            Throw
        Finally
            If Job IsNot Nothing Then
                Marshal.ReleaseComObject(Job)
                Job = Nothing
            End If
        End Try
        ' BytesTotal may still be unknown early in the transfer.
        Return String.Format("{0}/{1} bytes transferred", Progress.BytesTransferred, Progress.BytesTotal)
    End Function

    ''' <summary>
    ''' Takes the braced "B" string form of a GUID and returns Nothing for an empty id or for a job
    ''' BITS does not know.
    ''' </summary>
    Private Function GetJob(ByVal JobID As String) As BITSLib.IBackgroundCopyJob
        If JobID.Length > 0 Then
            Dim Job As IBackgroundCopyJob = Nothing
            Dim Id As New System.Guid(JobID)
            Try
                m_Manager.GetJob(Id, Job)
                Return Job
            Catch COMExc As System.Runtime.InteropServices.COMException
                Try
                    ' Only this specific COM error code is treated as "no such job". Every other
                    ' COM failure is traced and rethrown.
                    If COMExc.ErrorCode = -2145386495 Then
                        Return Nothing
                    Else
                        Updates.Manager.Trace(COMExc.ToString, "DownloadManager.GetJob", False, False)
                        Throw
                    End If
                Catch OfExc As OverflowException
                    Updates.Manager.Trace(OfExc.ToString, "DownloadManager.GetJob", False, False)
                    Throw
                End Try
            End Try
        Else
            Return Nothing
        End If
    End Function

End Class
