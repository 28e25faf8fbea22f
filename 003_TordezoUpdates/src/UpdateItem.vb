Option Strict On
Imports System.IO
Imports System.Xml
Imports System.Diagnostics

Partial Public Class UpdateItem

    Private Const UPDATER_PRODUCTID As String = "{27A034EE-A47F-4280-A320-93265C5E4B4E}"

#Region "Private Members"

    Private m_ID As Guid = Guid.Empty
    Private m_ProductID As Guid = Guid.Empty
    Private m_MSIExeComponentCode As Guid = Guid.Empty
    Private m_MSIProductCode As Guid = Guid.Empty
    Private m_MSIPatchCode As Guid = Guid.Empty
    Private m_Version As Version
    Private m_Description As String = String.Empty
    Private m_Location As String = String.Empty
    Private m_Properties As String = String.Empty
    Private m_Processes As String = String.Empty
    Private m_Details As String = String.Empty
    Private m_DownloadID As Guid = Guid.Empty
    Private m_DependencyVersion As String
    Private m_Kind As UpdateKind
    Private m_LastDownloadState As DownloadManager.JobStateEnum = DownloadManager.JobStateEnum.NotFound

#End Region

    Public Enum UpdateKind
        None = 0
        NewInstallation = 1
        Upgrade = 2
        Patch = 3
    End Enum

#Region "Public Properties"

    Public Property ID() As Guid
        Get
            Return m_ID
        End Get
        Set(ByVal Value As Guid)
            m_ID = Value
        End Set
    End Property

    Public Property ProductID() As Guid
        Get
            Return m_ProductID
        End Get
        Set(ByVal Value As Guid)
            m_ProductID = Value
        End Set
    End Property

    Public Property MSIExeComponentCode() As Guid
        Get
            Return m_MSIExeComponentCode
        End Get
        Set(ByVal Value As Guid)
            m_MSIExeComponentCode = Value
        End Set
    End Property

    Public Property MSIProductCode() As Guid
        Get
            Return m_MSIProductCode
        End Get
        Set(ByVal Value As Guid)
            m_MSIProductCode = Value
        End Set
    End Property

    Public Property MSIPatchCode() As Guid
        Get
            Return m_MSIPatchCode
        End Get
        Set(ByVal Value As Guid)
            m_MSIPatchCode = Value
        End Set
    End Property

    Public Property Version() As Version
        Get
            Return m_Version
        End Get
        Set(ByVal Value As Version)
            m_Version = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return m_Description
        End Get
        Set(ByVal Value As String)
            m_Description = Value
        End Set
    End Property

    Public Property Location() As String
        Get
            Return m_Location
        End Get
        Set(ByVal Value As String)
            m_Location = Value
        End Set
    End Property

    Public Property Properties() As String
        Get
            Return m_Properties
        End Get
        Set(ByVal Value As String)
            m_Properties = Value
        End Set
    End Property

    Public Property Processes() As String
        Get
            Return m_Processes
        End Get
        Set(ByVal Value As String)
            m_Processes = Value
        End Set
    End Property

    Public Property Details() As String
        Get
            Return m_Details
        End Get
        Set(ByVal Value As String)
            m_Details = Value
        End Set
    End Property

    Public Property DependencyVersion() As String
        Get
            Return m_DependencyVersion
        End Get
        Set(ByVal Value As String)
            m_DependencyVersion = Value
        End Set
    End Property

    Public Property DownloadID() As Guid
        Get
            Return m_DownloadID
        End Get
        Set(ByVal Value As Guid)
            m_DownloadID = Value
        End Set
    End Property

    Public ReadOnly Property Kind() As UpdateKind
        Get
            Return m_Kind
        End Get
    End Property

    Public ReadOnly Property LocalFile() As String
        Get
            ' The file name is whatever follows the last "/" in Location. LastIndexOf gives -1
            ' when there is no slash, so Index is 0 and the whole Location is used. For example,
            ' Location "pkg/app.rar" with Description "App" gives DataPath\App\app.rar.
            Dim Index As Integer = m_Location.LastIndexOf("/") + 1
            Dim FileName As String = m_Location.Substring(Index, m_Location.Length - Index)
            Return System.IO.Path.Combine(Updates.Manager.DataPath, m_Description + "\" + FileName)
        End Get
    End Property

    Public ReadOnly Property LastDownloadState() As DownloadManager.JobStateEnum
        Get
            Return m_LastDownloadState
        End Get
    End Property

    Public ReadOnly Property IsUpdaterUpdate() As Boolean
        Get
            ' Formats ProductID in the "B" form (braces), the same form as UPDATER_PRODUCTID, and
            ' compares the two without regard to case. LaunchApplication repeats the same test
            ' inline.
            Return String.Compare(m_ProductID.ToString("B"), UPDATER_PRODUCTID, True, System.Globalization.CultureInfo.InvariantCulture) = 0
        End Get
    End Property

#End Region

#Region "New method"

    ''' <summary>
    ''' All parsing of the element happens in Initialize.
    ''' </summary>
    Public Sub New(ByVal Element As XmlElement)
        Initialize(Element)
    End Sub

    ''' <summary>
    ''' If the file is absent or fails to load, Initialize never runs. The item then keeps its
    ''' declared defaults: empty Guids, empty strings, and no Version. Load errors are traced, not
    ''' thrown.
    ''' </summary>
    Public Sub New(ByVal FileName As String)
        If File.Exists(FileName) Then
            Dim Document As New Xml.XmlDocument()
            Try
                Document.Load(FileName)
            Catch ex As Exception
                Updates.Manager.Trace(ex.ToString(), "UpdateItem.New", False, False)
                Exit Sub
            End Try
            Initialize(Document.DocumentElement)
        End If
    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' The Description folder is created first because LocalFile points inside it and both download
    ''' routes write there. CreateDirectory does nothing if the folder already exists.
    ''' </summary>
    Public Sub Download()

        'Make sure we have an Description directory
        System.IO.Directory.CreateDirectory(System.IO.Path.Combine(Updates.Manager.DataPath, m_Description))

        If Updates.Manager.UseBackgroundTransfer Then
            'Add the job to BITS for downloading
            Dim bm As New DownloadManager()
            ' Only a non-empty job id is persisted. SaveDownloadID writes it to an {ID}.xml file
            ' in DataPath, and ClearDownloadID deletes that file once the job ends.
            m_DownloadID = bm.Download(m_Location, LocalFile)

            If m_DownloadID.CompareTo(Guid.Empty) <> 0 Then
                SaveDownloadID()
            End If

        Else
            'We do no use BITS, so revert to http asyncronous download
            Dim ProgressForm As New UpdatesDownloadProgress()
            ' This route never sets m_DownloadID, so IsDownloaded will judge the item only by
            ' whether LocalFile exists.
            ProgressForm.Display(Me)
        End If
    End Sub

    ''' <summary>
    ''' Dispatches on m_Kind as last set by RefreshUpdateKind; before that call it is None and
    ''' nothing is installed. Reboot is passed by reference to the installer calls. Any failed
    ''' extraction returns False, and once an install has run, RemovePackage runs whatever the
    ''' result was.
    ''' </summary>
    Public Function Install(ByRef Reboot As Boolean) As Boolean
        Dim im As InstallManager
        Dim MSIFile As String

        Select Case m_Kind
            Case UpdateKind.None
                Return False

            Case UpdateKind.Patch
                MSIFile = ExtractPackage(String.Empty)
                If MSIFile.Length > 0 Then
                    Install = InstallManager.InstallPatch(MSIFile, Reboot, m_Properties)
                    ' Only the extracted folder is removed; the downloaded archive stays in place.
                    RemovePackage()
                    Return Install
                End If
                Return False

            Case UpdateKind.NewInstallation
                MSIFile = ExtractPackage(String.Empty)
                If MSIFile.Length > 0 Then
                    Install = InstallManager.InstallProduct(MSIFile, Reboot, m_Properties)
                    RemovePackage()
                    Return Install
                End If
                Return False

            Case UpdateKind.Upgrade
                Dim InstallSource As String = ""
                im = New InstallManager()
                'The package is first extracted beside the download, so that one that does not
                'extract leaves the installed version in place; it is extracted again only into
                'an install source that the uninstall names
                MSIFile = ExtractPackage(String.Empty)
                ' AndAlso makes the uninstall happen only after the first extraction has
                ' succeeded. UnInstallProduct may fill InstallSource and set Reboot.
                If MSIFile.Length > 0 AndAlso im.UnInstallProduct(m_MSIProductCode.ToString("B"), InstallSource, Reboot) Then
                    ' This second extraction writes into the install source without -ad. If it
                    ' fails, MSIFile becomes empty and False is returned after the product has
                    ' already been removed.
                    If InstallSource <> "" Then MSIFile = ExtractPackage(InstallSource)
                    If MSIFile.Length > 0 Then
                        Install = InstallManager.InstallProduct(MSIFile, Reboot, m_Properties)
                        ' RemovePackage deletes the folder beside the download, not the copy
                        ' placed in InstallSource.
                        RemovePackage()
                        Return Install
                    End If
                    Return False
                End If
                Return False
        End Select
    End Function

    Public Function IsDownloaded() As Boolean

        ' The checks run in this order so that a file already on disk counts as downloaded, even
        ' when a job id is still held.
        If System.IO.File.Exists(LocalFile) Then
            m_LastDownloadState = DownloadManager.JobStateEnum.Downloaded
            'The file is already downloaded. Nothing more to do.
            Return True
        End If

        'We need to check if there is a pending job for this guy

        'If DownloadID = Guid.Empty then this is not under a pending job,
        'so nothing more to do
        If m_DownloadID.CompareTo(Guid.Empty) = 0 Then
            m_LastDownloadState = DownloadManager.JobStateEnum.NotFound
            Return False
        End If

        'We have have a m_DownloadID. This means that the item is still 
        'in the downloading process, so we need to check the download status
        Dim State As DownloadManager.JobStateEnum
        Dim bm As New DownloadManager()
        ' CompleteJob reports success and fills State by reference. On success the persisted id is
        ' cleared and the manager is told the download has finished.
        If bm.CompleteJob(m_DownloadID, State) Then
            'We have a succesful completion, so delete the xml file
            ClearDownloadID()
            m_LastDownloadState = DownloadManager.JobStateEnum.Downloaded
            Updates.Manager.CompleteDownload(Me)
            Return True
        Else
            ' A job that is still downloading keeps its id so the next call polls it again. Any
            ' other state drops the id, so later calls report NotFound unless the file has
            ' appeared.
            If State = DownloadManager.JobStateEnum.Downloading Then
                m_LastDownloadState = DownloadManager.JobStateEnum.Downloading
            Else
                'We have an error caused by any other reason.
                ClearDownloadID()
                m_LastDownloadState = DownloadManager.JobStateEnum.DownloadError
            End If
            Return False
        End If
    End Function

    ''' <summary>
    ''' For example, with 3.2.0 installed, an item of 3.2.1 with no patch code becomes Upgrade. If
    ''' the list also holds 3.3.0 for the same ProductID, it becomes None. A patch whose product is
    ''' not installed is always None.
    ''' </summary>
    Public Function RefreshUpdateKind() As UpdateKind
        Dim im As New InstallManager()
        If im.IsProductInstalled(m_MSIProductCode) Then
            If m_MSIPatchCode.CompareTo(Guid.Empty) = 0 Then
                ' ----- PRODUCT UPGRADES ----- 
                Dim BaseVersion As Version = im.GetProductVersion(m_MSIProductCode)
                'Check to see if a newer versions (ie 3.2.1 when 3.2.0 exists) exists
                'and if so no need to check for upgrades, simply return
                If m_Version.CompareTo(BaseVersion) > 0 Then
                    If IsNewerVersionAvailable() Then
                        m_Kind = UpdateKind.None
                    Else
                        m_Kind = UpdateKind.Upgrade
                    End If
                Else
                    m_Kind = UpdateKind.None
                End If
            Else
                ' ----- PATCHES ----- 
                'Check to see if this is a newer version
                'is not already installed and if it depends on the Base Version
                If im.IsPatchInstalled(m_MSIProductCode, m_MSIPatchCode) Then
                    m_Kind = UpdateKind.None
                Else
                    Dim BaseVersion As Version = im.GetProductVersion(m_MSIProductCode)
                    ' New Version throws when m_DependencyVersion is Nothing or cannot be parsed,
                    ' so patch items need at least "major.minor" here. Only Major and Minor are
                    ' compared: a dependency of "3.2" matches 3.2.5.
                    Dim DependencyVersion As New Version(m_DependencyVersion)
                    If BaseVersion.Major = DependencyVersion.Major AndAlso _
                        BaseVersion.Minor = DependencyVersion.Minor Then
                        m_Kind = UpdateKind.Patch
                    Else
                        m_Kind = UpdateKind.None
                    End If
                End If
            End If
        ElseIf m_MSIPatchCode.CompareTo(Guid.Empty) = 0 Then
            ' ----- NEW INSTALLATION
            If IsNewerVersionAvailable() Then
                m_Kind = UpdateKind.None
            Else
                m_Kind = UpdateKind.NewInstallation
            End If
        Else
            m_Kind = UpdateKind.None
        End If
        Return m_Kind
    End Function


    Public Function GetRunningProcesses(ByRef Processes As ArrayList) As Boolean
        ' The caller's list is always replaced, even when m_Processes is empty.
        Processes = New ArrayList()
        If m_Processes <> String.Empty Then
            Dim ProcessList As Process()
            Dim ProcessNames As String()
            Dim ProcessName As String
            Dim pr As Process

            'Find all the processes that match each application name
            ProcessNames = m_Processes.Split(";"c)
            For Each ProcessName In ProcessNames
                ' m_Processes is a ";"-separated list, and each entry is used as a process name as
                ' it stands. Every matching process of every name is collected.
                ProcessList = Process.GetProcessesByName(ProcessName)
                If ProcessList.Length > 0 Then
                    For Each pr In ProcessList
                        Processes.Add(pr)
                    Next
                End If
            Next
        End If
        Return Processes.Count > 0
    End Function

    Public Sub LaunchApplication()

        Dim Arguments As String
        Dim FileName As String
        Dim im As New InstallManager()
        Arguments = ""
        ' When the item is the updater itself, the running manager is flagged to shut down. The
        ' new instance receives the current arguments plus /force /config.
        If String.Compare(m_ProductID.ToString("B"), UPDATER_PRODUCTID, True, System.Globalization.CultureInfo.InvariantCulture) = 0 Then
            Updates.Manager.ShutDown = True
            Arguments = Updates.Manager.GetArguments & " /force /config"
        End If

        ' The executable path comes from the installer, using the product and component codes.
        ' Nothing is launched when that file is absent, and start failures are traced.
        FileName = im.GetFilePath(m_MSIProductCode, m_MSIExeComponentCode)
        If File.Exists(FileName) Then
            'Call will be fire failed, so we need to guard against failing
            Try
                Process.Start(FileName, Arguments)
            Catch ex As Exception
                Updates.Manager.Trace(ex.ToString(), "UpdateItem.LaunchApplication", False, False)
            End Try
        End If

    End Sub

#End Region

#Region "Private functions"

    '*** IsNewerVersionAvailable ***
    'This method is to check if a newer version of the current item is available
    'in the xml list.
    'This makes passible to run older version of our Products (ej 3.2 after 3.4)
    'if that suits us.
    Private Function IsNewerVersionAvailable() As Boolean
        ' Scans the whole update list, including this item. The item cannot match itself because
        ' the version must be strictly greater. Patches and items with no Version are skipped.
        For Each ItemToCheck As UpdateItem In Updates.Manager.Updates
            'Tow conditions, The same product and the item is no a patch
            'then: check VERSION
            If ItemToCheck.ProductID.CompareTo(m_ProductID) = 0 AndAlso _
                ItemToCheck.m_MSIPatchCode.CompareTo(Guid.Empty) = 0 AndAlso _
                ItemToCheck.Version IsNot Nothing AndAlso _
                ItemToCheck.Version.CompareTo(m_Version) > 0 Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub SaveDownloadID()
        Dim Document As New XmlDocument()
        Dim XmlElement As XmlElement

        ' The file name is built from the item ID in braces, the same name ClearDownloadID
        ' deletes.
        Dim ItemFile As String = System.IO.Path.Combine(Updates.Manager.DataPath, m_ID.ToString("B") + ".xml")
        XmlElement = Document.CreateElement("DownloadItem")
        XmlElement.SetAttribute("DownloadID", m_DownloadID.ToString("B"))
        Document.AppendChild(XmlElement)
        Document.Save(ItemFile)
    End Sub

    Private Sub ClearDownloadID()
        Dim ItemFile As String = System.IO.Path.Combine(Updates.Manager.DataPath, m_ID.ToString("B") + ".xml")
        m_DownloadID = Guid.Empty
        ' File.Delete raises no error when the file is already gone.
        System.IO.File.Delete(ItemFile)
    End Sub

    ''' <summary>
    ''' Returns the path of setup.msi, or an empty string when unrar cannot be started or exits with
    ''' a non-zero code. With no InstallSource, -ad extracts into a folder named after the archive
    ''' beside the download. -o+ overwrites existing files and -inul suppresses messages.
    ''' </summary>
    Private Function ExtractPackage(ByVal InstallSource As String) As String
        Dim rp As New System.Diagnostics.Process()
        Dim rarfile As String
        Dim rardir As String
        Dim MsiFile As String
        Dim Parameters As String

        'Prepare to extract the Rar Patch file
        'If the file is an msi file (when we want to remove the installed
        'version, the path to the msi file will still there
        rarfile = LocalFile
        rardir = System.IO.Path.GetDirectoryName(rarfile)

        ' A download that is already an .msi is returned untouched. RemovePackage then finds no
        ' folder to delete and traces the error.
        If String.Compare(System.IO.Path.GetExtension(rarfile), ".msi", True, System.Globalization.CultureInfo.InvariantCulture) = 0 Then
            Return rarfile
        End If

        If InstallSource = "" Then
            Parameters = String.Format("x -ad -o+ -inul ""{0}"" ""{1}""", rarfile, rardir)
        Else
            Parameters = String.Format("x -o+ -inul ""{0}"" ""{1}""", rarfile, InstallSource)
        End If
        ' unrar.exe is expected in the same folder as the running executable.
        rp.StartInfo.FileName = System.IO.Path.Combine( _
                            System.IO.Path.GetDirectoryName(Application.ExecutablePath), "unrar.exe")
        rp.StartInfo.Arguments = Parameters
        rp.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
        If rp.Start() Then
            rp.WaitForExit()
            'unrar exits with 0 only when the whole archive was extracted
            Dim ExitCode As Integer = rp.ExitCode
            rp.Close()
            If ExitCode <> 0 Then
                Return String.Empty
            ElseIf InstallSource = "" Then
                ' For example, DataPath\App\app.rar yields DataPath\App\app\setup.msi, so the
                ' archive must hold setup.msi at its root.
                Dim Directory As String = System.IO.Path.Combine(rardir, System.IO.Path.GetFileNameWithoutExtension(rarfile))
                MsiFile = System.IO.Path.Combine(Directory, "setup.msi")
            Else
                MsiFile = System.IO.Path.Combine(InstallSource, "setup.msi")
            End If
            Return MsiFile
        Else
            Return String.Empty
        End If
    End Function

    Private Sub RemovePackage()
        Dim rarfile As String = LocalFile
        Dim rardir As String = System.IO.Path.GetDirectoryName(rarfile)
        Dim Directory As String = System.IO.Path.Combine(rardir, System.IO.Path.GetFileNameWithoutExtension(rarfile))
        Try
            ' Deletes recursively; failures are traced rather than thrown.
            System.IO.Directory.Delete(Directory, True)
        Catch ex As Exception
            Updates.Manager.Trace(ex.ToString(), "UpdateItem.RemovePackage", False, False)
        End Try

    End Sub

#End Region

End Class
