' Stand-in for the Background Intelligent Transfer Service interop (IBackgroundCopyManager,
' BackgroundCopyManager, IBackgroundCopyJob and their enums and structure): download jobs that transfer
' over HTTP on a background thread into a temporary file, made visible under the local name by Complete.
' Jobs are kept as XML files in the folder named by TORDEZO_BITS_JOBS (default "<ApplicationData>/BITS"),
' so that a later process finds them, and an unfinished job whose process has ended is resumed there.

Public Enum BG_JOB_TYPE
    BG_JOB_TYPE_DOWNLOAD = 0
    BG_JOB_TYPE_UPLOAD = 1
    BG_JOB_TYPE_UPLOAD_REPLY = 2
End Enum

Public Enum BG_JOB_STATE
    BG_JOB_STATE_QUEUED = 0
    BG_JOB_STATE_CONNECTING = 1
    BG_JOB_STATE_TRANSFERRING = 2
    BG_JOB_STATE_SUSPENDED = 3
    BG_JOB_STATE_ERROR = 4
    BG_JOB_STATE_TRANSIENT_ERROR = 5
    BG_JOB_STATE_TRANSFERRED = 6
    BG_JOB_STATE_ACKNOWLEDGED = 7
    BG_JOB_STATE_CANCELLED = 8
End Enum

<StructLayout(LayoutKind.Sequential)>
Public Structure _BG_JOB_PROGRESS
    Public BytesTotal As ULong
    Public BytesTransferred As ULong
    Public FilesTotal As UInteger
    Public FilesTransferred As UInteger
End Structure

Public Interface IBackgroundCopyManager
    Sub CreateJob(ByVal DisplayName As String, ByVal Type As BG_JOB_TYPE, ByRef pJobId As Guid, ByRef ppJob As IBackgroundCopyJob)
    Sub GetJob(ByRef jobID As Guid, ByRef ppJob As IBackgroundCopyJob)
End Interface

<ComImport(), Guid("5777A5AB-C26D-4DBF-A56A-73493F373D19"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
Public Interface IBackgroundCopyJob
    Sub AddFile(ByVal RemoteUrl As String, ByVal LocalName As String)
    Sub [Resume]()
    Sub Cancel()
    Sub Complete()
    Sub GetProgress(ByRef pVal As _BG_JOB_PROGRESS)
    Sub GetState(ByRef pVal As BG_JOB_STATE)
    Sub SetDescription(ByVal Val As String)
End Interface

Public Class BackgroundCopyManager
    Implements IBackgroundCopyManager

    Friend Const BG_E_NOT_FOUND As Integer = &H80200001

    Private Shared ReadOnly s_Jobs As New Dictionary(Of Guid, CopyJob)

    ''' <summary>
    ''' The Type argument is ignored, so every job here acts as a download job, unlike BITS, which
    ''' also creates upload and upload-reply jobs.
    ''' </summary>
    Public Sub CreateJob(ByVal DisplayName As String, ByVal Type As BG_JOB_TYPE, ByRef pJobId As Guid, ByRef ppJob As IBackgroundCopyJob) Implements IBackgroundCopyManager.CreateJob
        Dim Job As New CopyJob(Guid.NewGuid(), DisplayName)
        SyncLock s_Jobs
            s_Jobs.Add(Job.ID, Job)
        End SyncLock
        Job.Save()
        pJobId = Job.ID
        ppJob = Wrap(Job)
    End Sub

    Public Sub GetJob(ByRef jobID As Guid, ByRef ppJob As IBackgroundCopyJob) Implements IBackgroundCopyManager.GetJob
        Dim Job As CopyJob = Nothing
        SyncLock s_Jobs
            If Not s_Jobs.TryGetValue(jobID, Job) OrElse Not Job.IsLocal Then
                s_Jobs.Remove(jobID)
                Job = CopyJob.Load(jobID)
                If Job Is Nothing Then
                    Throw New COMException("The requested job was not found.", BG_E_NOT_FOUND)
                End If
                s_Jobs.Add(jobID, Job)
            End If
        End SyncLock
        ppJob = Wrap(Job)
    End Sub

    Friend Shared Sub Forget(ByVal ID As Guid)
        SyncLock s_Jobs
            s_Jobs.Remove(ID)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Hands the job out as a COM wrapper around its own COM callable wrapper, as the interop does.
    ''' </summary>
    Private Shared Function Wrap(ByVal Job As CopyJob) As IBackgroundCopyJob
        Dim Unknown As IntPtr = Marshal.GetComInterfaceForObject(Job, GetType(IBackgroundCopyJob))
        Try
            Return CType(Marshal.GetTypedObjectForIUnknown(Unknown, GetType(ComObject)), IBackgroundCopyJob)
        Finally
            Marshal.Release(Unknown)
        End Try
    End Function

End Class

<ComImport(), Guid("99865011-C28C-4C4F-9C66-A626919E24AC")>
Friend Class ComObject
End Class

<ComVisible(True), ClassInterface(ClassInterfaceType.None)>
Public Class CopyJob
    Implements IBackgroundCopyJob

    Private Const BG_E_INVALID_STATE As Integer = &H8020000E
    Private Const BG_E_TOO_MANY_FILES As Integer = &H80200009

    Private Shared s_Exiting As Boolean

    Private ReadOnly m_ID As Guid
    Private m_DisplayName As String
    Private m_Description As String = ""
    Private m_RemoteUrl As String = ""
    Private m_LocalName As String = ""
    Private m_State As BG_JOB_STATE = BG_JOB_STATE.BG_JOB_STATE_SUSPENDED
    Private m_BytesTotal As ULong = ULong.MaxValue
    Private m_BytesTransferred As ULong
    Private m_Owner As Integer
    Private m_Worker As Threading.Thread

    Friend Sub New(ByVal ID As Guid, ByVal DisplayName As String)
        m_ID = ID
        m_DisplayName = DisplayName
        m_Owner = Process.GetCurrentProcess().Id
    End Sub

    Friend ReadOnly Property ID() As Guid
        Get
            Return m_ID
        End Get
    End Property

    ''' <summary>
    ''' True when this process transfers the job or made it; else its saved state is read again.
    ''' </summary>
    Friend ReadOnly Property IsLocal() As Boolean
        Get
            Return m_Worker IsNot Nothing OrElse m_Owner = Process.GetCurrentProcess().Id
        End Get
    End Property

    Private Shared ReadOnly Property Folder() As String
        Get
            Dim Value As String = Environment.GetEnvironmentVariable("TORDEZO_BITS_JOBS")
            If String.IsNullOrEmpty(Value) Then
                Value = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "BITS")
            End If
            Return Value
        End Get
    End Property

    Private Shared Function JobFile(ByVal ID As Guid) As String
        Return Path.Combine(Folder, ID.ToString("B") & ".xml")
    End Function

    Private ReadOnly Property TempFile() As String
        Get
            Return m_LocalName & "." & m_ID.ToString("N") & ".tmp"
        End Get
    End Property

    Public Sub AddFile(ByVal RemoteUrl As String, ByVal LocalName As String) Implements IBackgroundCopyJob.AddFile
        SyncLock Me
            ' A second file is refused with BG_E_TOO_MANY_FILES, whereas a BITS download job can
            ' hold many files and only upload jobs are limited to one.
            If m_RemoteUrl.Length > 0 Then
                Throw New COMException("A download job holds one file here.", BG_E_TOO_MANY_FILES)
            End If
            m_RemoteUrl = RemoteUrl
            m_LocalName = LocalName
            Save()
        End SyncLock
    End Sub

    ''' <summary>
    ''' A description of any length is stored here, while BITS rejects one longer than 1,024
    ''' characters.
    ''' </summary>
    Public Sub SetDescription(ByVal Val As String) Implements IBackgroundCopyJob.SetDescription
        SyncLock Me
            m_Description = Val
            Save()
        End SyncLock
    End Sub

    Public Sub [Resume]() Implements IBackgroundCopyJob.Resume
        SyncLock Me
            Select Case m_State
                Case BG_JOB_STATE.BG_JOB_STATE_SUSPENDED, BG_JOB_STATE.BG_JOB_STATE_ERROR, BG_JOB_STATE.BG_JOB_STATE_TRANSIENT_ERROR
                    ' A job with no file fails here with BG_E_INVALID_STATE, while BITS reports
                    ' BG_E_EMPTY for it.
                    If m_RemoteUrl.Length = 0 Then
                        Throw New COMException("The job holds no file.", BG_E_INVALID_STATE)
                    End If
                    Start()
                Case BG_JOB_STATE.BG_JOB_STATE_ACKNOWLEDGED, BG_JOB_STATE.BG_JOB_STATE_CANCELLED
                    Throw New COMException("The job is no longer active.", BG_E_INVALID_STATE)
            End Select
        End SyncLock
    End Sub

    Public Sub GetState(ByRef pVal As BG_JOB_STATE) Implements IBackgroundCopyJob.GetState
        SyncLock Me
            pVal = m_State
        End SyncLock
    End Sub

    Public Sub GetProgress(ByRef pVal As _BG_JOB_PROGRESS) Implements IBackgroundCopyJob.GetProgress
        SyncLock Me
            pVal.BytesTotal = m_BytesTotal
            pVal.BytesTransferred = m_BytesTransferred
            pVal.FilesTotal = If(m_RemoteUrl.Length > 0, 1UI, 0UI)
            pVal.FilesTransferred = If(m_State = BG_JOB_STATE.BG_JOB_STATE_TRANSFERRED, 1UI, 0UI)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Ends the job and drops its partial file.
    ''' </summary>
    Public Sub Cancel() Implements IBackgroundCopyJob.Cancel
        ' There is no state check here, so cancelling an acknowledged or already cancelled job
        ' succeeds quietly, while BITS fails with BG_E_INVALID_STATE.
        SyncLock Me
            m_State = BG_JOB_STATE.BG_JOB_STATE_CANCELLED
            If m_LocalName.Length > 0 AndAlso File.Exists(TempFile) Then
                File.Delete(TempFile)
            End If
            File.Delete(JobFile(m_ID))
            BackgroundCopyManager.Forget(m_ID)
        End SyncLock
    End Sub

    ''' <summary>
    ''' A transferred job gets its file under the local name; an unfinished or failed one is dropped
    ''' with its partial file. Either way the job ends.
    ''' </summary>
    Public Sub Complete() Implements IBackgroundCopyJob.Complete
        SyncLock Me
            If m_State = BG_JOB_STATE.BG_JOB_STATE_TRANSFERRED Then
                If File.Exists(m_LocalName) Then
                    File.Delete(m_LocalName)
                End If
                File.Move(TempFile, m_LocalName)
                m_State = BG_JOB_STATE.BG_JOB_STATE_ACKNOWLEDGED
                File.Delete(JobFile(m_ID))
                BackgroundCopyManager.Forget(m_ID)
            Else
                ' An unfinished job ends cancelled here, while BITS marks it acknowledged and
                ' keeps whatever files did finish.
                Cancel()
            End If
        End SyncLock
    End Sub

    Shared Sub New()
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() s_Exiting = True
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() s_Exiting = True
    End Sub

    Private Sub Start()
        m_State = BG_JOB_STATE.BG_JOB_STATE_QUEUED
        m_Owner = Process.GetCurrentProcess().Id
        Save()
        ' The transfer runs on a thread of the calling process rather than in a system service, so
        ' it stops when the process ends and goes on only after another process calls GetJob for
        ' it.
        m_Worker = New Threading.Thread(AddressOf Transfer)
        m_Worker.IsBackground = True
        m_Worker.Start()
    End Sub

    Private Sub Transfer()
        Try
            SetState(BG_JOB_STATE.BG_JOB_STATE_CONNECTING)
            Dim Request As Net.HttpWebRequest = CType(Net.WebRequest.Create(m_RemoteUrl), Net.HttpWebRequest)
            Using Response As Net.HttpWebResponse = CType(Request.GetResponse(), Net.HttpWebResponse)
                SyncLock Me
                    If Response.ContentLength >= 0 Then
                        m_BytesTotal = CULng(Response.ContentLength)
                    End If
                    m_BytesTransferred = 0
                    m_State = BG_JOB_STATE.BG_JOB_STATE_TRANSFERRING
                    Save()
                End SyncLock
                Directory.CreateDirectory(Path.GetDirectoryName(m_LocalName))
                Using Source As Stream = Response.GetResponseStream(), Target As New FileStream(TempFile, FileMode.Create, FileAccess.Write)
                    Dim Buffer(65535) As Byte
                    Dim Count As Integer = Source.Read(Buffer, 0, Buffer.Length)
                    While Count > 0
                        Target.Write(Buffer, 0, Count)
                        SyncLock Me
                            m_BytesTransferred += CULng(Count)
                        End SyncLock
                        Count = Source.Read(Buffer, 0, Buffer.Length)
                    End While
                End Using
            End Using
            SyncLock Me
                If m_BytesTotal = ULong.MaxValue Then
                    m_BytesTotal = m_BytesTransferred
                End If
                If m_BytesTransferred = m_BytesTotal Then
                    m_State = BG_JOB_STATE.BG_JOB_STATE_TRANSFERRED
                Else
                    m_State = BG_JOB_STATE.BG_JOB_STATE_ERROR
                End If
                Save()
            End SyncLock
        Catch ex As Exception
            ' When the process is ending, the job stays as saved, for the next process to resume.
            If Not s_Exiting Then
                ' Any failure ends in BG_JOB_STATE_ERROR with no retry, whereas BITS puts network
                ' failures in BG_JOB_STATE_TRANSIENT_ERROR and retries them itself.
                SetState(BG_JOB_STATE.BG_JOB_STATE_ERROR)
            End If
        End Try
    End Sub

    Private Sub SetState(ByVal State As BG_JOB_STATE)
        SyncLock Me
            If m_State <> BG_JOB_STATE.BG_JOB_STATE_CANCELLED AndAlso m_State <> BG_JOB_STATE.BG_JOB_STATE_ACKNOWLEDGED Then
                m_State = State
                Save()
            End If
        End SyncLock
    End Sub

    Friend Sub Save()
        If m_State = BG_JOB_STATE.BG_JOB_STATE_CANCELLED OrElse m_State = BG_JOB_STATE.BG_JOB_STATE_ACKNOWLEDGED Then
            Return
        End If
        Dim Document As New XmlDocument()
        Dim Job As XmlElement = Document.CreateElement("Job")
        Job.SetAttribute("ID", m_ID.ToString("B"))
        Job.SetAttribute("DisplayName", m_DisplayName)
        Job.SetAttribute("Description", m_Description)
        Job.SetAttribute("RemoteUrl", m_RemoteUrl)
        Job.SetAttribute("LocalName", m_LocalName)
        Job.SetAttribute("State", m_State.ToString())
        Job.SetAttribute("BytesTotal", m_BytesTotal.ToString())
        Job.SetAttribute("BytesTransferred", m_BytesTransferred.ToString())
        Job.SetAttribute("Owner", m_Owner.ToString())
        Document.AppendChild(Job)
        Directory.CreateDirectory(Folder)
        Document.Save(JobFile(m_ID))
    End Sub

    ''' <summary>
    ''' Reads a job that another process made. One that was still transferring when its process ended
    ''' starts again here.
    ''' </summary>
    Friend Shared Function Load(ByVal ID As Guid) As CopyJob
        If Not File.Exists(JobFile(ID)) Then
            Return Nothing
        End If
        Dim Document As New XmlDocument()
        Document.Load(JobFile(ID))
        Dim E As XmlElement = Document.DocumentElement
        Dim Job As New CopyJob(ID, E.GetAttribute("DisplayName"))
        Job.m_Description = E.GetAttribute("Description")
        Job.m_RemoteUrl = E.GetAttribute("RemoteUrl")
        Job.m_LocalName = E.GetAttribute("LocalName")
        Job.m_State = CType([Enum].Parse(GetType(BG_JOB_STATE), E.GetAttribute("State")), BG_JOB_STATE)
        Job.m_BytesTotal = ULong.Parse(E.GetAttribute("BytesTotal"))
        Job.m_BytesTransferred = ULong.Parse(E.GetAttribute("BytesTransferred"))
        Job.m_Owner = Integer.Parse(E.GetAttribute("Owner"))
        Select Case Job.m_State
            Case BG_JOB_STATE.BG_JOB_STATE_QUEUED, BG_JOB_STATE.BG_JOB_STATE_CONNECTING, BG_JOB_STATE.BG_JOB_STATE_TRANSFERRING
                If Not IsRunning(Job.m_Owner) Then
                    SyncLock Job
                        Job.Start()
                    End SyncLock
                End If
        End Select
        Return Job
    End Function

    Private Shared Function IsRunning(ByVal ProcessId As Integer) As Boolean
        Try
            Return Not Process.GetProcessById(ProcessId).HasExited
        Catch ex As ArgumentException
            Return False
        End Try
    End Function

End Class
