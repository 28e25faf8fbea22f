Imports System.Reflection
Imports System.Resources

Imports System.Security.Principal


''' <summary>
''' The updates manager assembly. It works like a service assembly, by periodically checking 
''' the Tordezo Server for new updates and shows new releases to the user. Then the user can
''' decide whether o download and install the new update.
''' </summary>
''' <remarks>
''' 1. Service dispatches, checks Tordezo Server for updates.
''' 2. Service stores updates in a file for caching Tordezo Server call results.
''' 3. Service sends updates to Updates form to ask for downloading.
''' 4. Use has the option to download, displaying current update details.
''' 5. User has the option to install updates displaying current update details.
''' 6. User is asked to restart, optionally to restart.
''' </remarks>
Public Class UpdatesManager
    Inherits System.Windows.Forms.Form

#Region "Win 32 API constructs"

    <Runtime.InteropServices.StructLayout( _
        Runtime.InteropServices.LayoutKind.Sequential, CharSet:=Runtime.InteropServices.CharSet.Ansi)> _
        Private Structure OSVERSIONINFO
        Dim dwOSVersionInfoSize As Integer
        Dim dwMajorVersion As Integer
        Dim dwMinorVersion As Integer
        Dim dwBuildNumber As Integer
        Dim dwPlatformId As Integer
        <Runtime.InteropServices.MarshalAs( _
            Runtime.InteropServices.UnmanagedType.ByValTStr, _
            SizeConst:=128)> Public szCSDVersion As String
    End Structure
    Private Declare Function GetVersionExA Lib "kernel32" (ByRef lpVersionInformation As OSVERSIONINFO) As Short

#End Region

#Region "Constants"

    Private Const UPDATES_FILE_NAME As String = "updates.xml"
    Private Const CONFIG_FILE_NAME As String = "updater.xml"
    Private Const TRACE_FILE_NAME As String = "trace.log"
    Private Const INSTALL_LOG_FILE_NAME As String = "install.log"

    ' Default time period between updates check.
    Private Const DEFAULT_PERIOD As Integer = 600000

    ' Number of days, after which the server is checked for updates.
    Private Const UPDATES_LIST_RETRIEVAL_WAIT_PERIOD As Integer = 30

    ' This is only used as a last ditch attempt. 
    Private Const PROCESS_CALLBACK_WINDOW_NAME As String = "Tordezo Updater Process Callback"

#End Region

#Region "Properties"

    Private m_IsBITSSupported As Boolean

    ' Determines if this is being run within Windows XP or higher
    Private m_IsWindowsXPOrHigher As Boolean

    Private m_DataPath As String

    Private m_Customer As String
    Private m_Product As String
    Private m_Language As Integer = 1
    Private m_LCID As String = "0409"
    Private m_Version As String = "1.0"

    ''' <summary>
    ''' This stays Nothing until the first Deserialize, and the Updates property returns it as
    ''' it is.
    ''' </summary>
    Private m_Updates As ArrayList

    ' This value is set to True only when the application is to be
    ' terminated - this will happen mostly for immediate executions
    ' of the assembly or when auto-update is false.
    Private m_ShutDown As Boolean

    Private m_LastServerCheck As DateTime
    ' This value determines when next the updates check will activate (in milliseconds)
    Private m_NextDelay As Integer = DEFAULT_PERIOD
    Private m_NotifyBeforeDownload As Boolean
    Private m_CopyUpdates As Boolean
    Private m_CopyLocation As String
    Private m_UseBackgroundTransfer As Boolean = True

    ' Stores the last installed update (if any).
    Private m_LastInstalledUpdate As UpdateItem

    ' Resource Manager for Captions and Messages.
    Private m_Messages As ResourceManager
    Private m_Captions As ResourceManager

    ''' <summary>
    ''' The switch value comes from the application configuration file. When it is off, Trace
    ''' writes nothing.
    ''' </summary>
    Private m_TraceEnabled As New Diagnostics.BooleanSwitch("TraceEnabled", "Is error tracing enabled?")

    ' Handle configuration UI popup here
    Private m_ShowConfig As Boolean

    Private m_ForceExecute As Boolean
    Private m_Advertise As Boolean
#End Region

#Region "Arguments to Re-deploy"

    Private m_ReceivedArguments As String

#End Region

#Region "Railroads for UIs"

    Private m_LoadedForms As New Stack(15)
    Private m_LastBalloonMessage As String
    Private m_LastBalloonTitle As String

    Private WithEvents m_NotifyIcon As SystemTrayIcon

#End Region

#Region "Read-Write Properties"

    ''' <summary>
    ''' Gets the path where Updates data file will be stored.
    ''' </summary>
    ''' <value></value>
    ''' <returns>A string containing the path where Updates data file will be stored.</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DataPath() As String
        Get
            Return Me.m_DataPath
        End Get
    End Property
    Public ReadOnly Property ConfigFileName() As String
        Get
            Return IO.Path.Combine(Me.m_DataPath, CONFIG_FILE_NAME)
        End Get
    End Property
    Public ReadOnly Property IsBITSSupported() As Boolean
        Get
            Return Me.m_IsBITSSupported
        End Get
    End Property
    Public ReadOnly Property Updates() As ArrayList
        Get
            Return Me.m_Updates
        End Get
    End Property

    ''' <summary>
    ''' Set or retrieves the ShutDown property
    ''' </summary>
    Public Property ShutDown() As Boolean
        Get
            Return Me.m_ShutDown
        End Get
        Set(ByVal value As Boolean)
            Me.m_ShutDown = value
        End Set
    End Property

    Public Property NextDelay() As Integer
        Get
            Return Me.m_NextDelay
        End Get
        Set(ByVal Value As Integer)
            Me.m_NextDelay = Value
        End Set
    End Property

    Public Property CopyUpdates() As Boolean
        Get
            Return Me.m_CopyUpdates
        End Get
        Set(ByVal Value As Boolean)
            Me.m_CopyUpdates = Value
        End Set
    End Property

    Public Property CopyLocation() As String
        Get
            Return Me.m_CopyLocation
        End Get
        Set(ByVal Value As String)
            Me.m_CopyLocation = Value
        End Set
    End Property

    Public Property UseBackgroundTransfer() As Boolean
        Get
            ' Background transfer is reported only when it is both configured and supported.
            ' Setting it to True on a machine without BITS still reads back False.
            Return Me.m_UseBackgroundTransfer And Me.m_IsBITSSupported
        End Get
        Set(ByVal Value As Boolean)
            Me.m_UseBackgroundTransfer = Value
        End Set
    End Property

    Public ReadOnly Property InstallLogFilePath() As String
        Get
            Return System.IO.Path.Combine(Me.m_DataPath, INSTALL_LOG_FILE_NAME)
        End Get
    End Property

    Public ReadOnly Property GetArguments() As String
        Get

            ' Add service arguments here.
            Dim Customer As String = "/cust " & Me.m_Customer
            Dim Product As String = "/prod " & Me.m_Product
            Dim Language As String = "/lang " & Me.m_Language
            Dim lcid As String = "/lcid " & Me.m_LCID
            Dim Version As String = "/version " & Me.m_Version
            ' Example result: "/cust X /prod Y /lang 1 /lcid 0409 /version 1.0".
            ' ParseArguments splits on spaces, so a value containing a space would not survive
            ' the round trip.
            Return String.Format("{0} {1} {2} {3} {4}", Customer, Product, Language, lcid, Version)

        End Get
    End Property

#End Region

#Region "Custom Properties"

    ''' <summary>
    ''' Default property, so Me("Name") returns a caption. Calling it before Initialize has
    ''' loaded the resources fails, because m_Captions is still Nothing.
    ''' </summary>
    Default Public ReadOnly Property Caption(ByVal Name As String) As String
        Get
            Return Me.m_Captions.GetString(Name)
        End Get
    End Property
    Public ReadOnly Property Message(ByVal Name As String) As String
        Get
            Return Me.m_Messages.GetString(Name)
        End Get
    End Property

#End Region

#Region "Imported code v1.0.5 - New"

    Public Sub Trace(ByVal Message As String, ByVal Category As String, Optional ByVal Indent As Boolean = False, Optional ByVal Unindent As Boolean = False)

        ' Indent and Unindent run only when tracing is on, so the indent level changes only
        ' when lines are actually written. Indent applies before the message and Unindent
        ' after it.
        If Indent AndAlso Me.m_TraceEnabled.Enabled Then
            System.Diagnostics.Trace.Indent()
        End If

        If Me.m_TraceEnabled.Enabled Then
            System.Diagnostics.Trace.WriteLine(Message, Category)
        End If

        If Unindent AndAlso Me.m_TraceEnabled.Enabled Then
            System.Diagnostics.Trace.Unindent()
        End If

    End Sub

    Public Sub CompleteDownload(ByVal Update As UpdateItem)
        ' This is the point to decide whether we can copy the downloaded update.
        If Me.m_CopyUpdates Then

            ' The copy is skipped silently when either the downloaded file or the copy
            ' location is missing.
            If IO.File.Exists(Update.LocalFile) AndAlso IO.Directory.Exists(Me.m_CopyLocation) Then

                Try
                    Dim FilePath As String = IO.Path.Combine(Me.m_CopyLocation, Update.Description & "\" & IO.Path.GetFileName(Update.LocalFile))
                    If IsInsideFolder(Me.m_CopyLocation, FilePath) Then
                        If IO.File.Exists(FilePath) Then
                            IO.File.Delete(FilePath)
                        End If
                        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(FilePath))
                        IO.File.Copy(Update.LocalFile, FilePath, True)
                    Else
                        Trace("Copy target is outside the copy location: " & FilePath, "Updates.Manager.CompleteDownload")
                    End If
                Catch ex As Exception
                    Trace(ex.ToString, "Updates.Manager.CompleteInstallation")
                End Try

            End If
        End If
    End Sub
    Public Sub CompleteInstallation(ByVal Update As UpdateItem)
        m_LastInstalledUpdate = Update
    End Sub

    Private Shared Function IsInsideFolder(ByVal BasePath As String, ByVal FilePath As String) As Boolean
        Dim baseFull As String = IO.Path.GetFullPath(BasePath)
        ' The trailing separator keeps sibling folders with a shared prefix out. Example:
        ' "C:\Share2\a.exe" must not count as inside "C:\Share".
        If Not baseFull.EndsWith(IO.Path.DirectorySeparatorChar.ToString()) Then
            baseFull &= IO.Path.DirectorySeparatorChar
        End If
        ' Both paths are fully resolved first, so ".." segments in the update description
        ' cannot escape the base. The comparison ignores case, as Windows paths do.
        Return IO.Path.GetFullPath(FilePath).StartsWith(baseFull, StringComparison.OrdinalIgnoreCase)
    End Function


#End Region

#Region "Special Event Handlers"

    Public Sub ShowBalloon(ByVal Text As String, ByVal Title As String)
        ' Kept so that a later /config or /force from a second instance can show the same
        ' balloon again while a form is open.
        Me.m_LastBalloonMessage = Text
        Me.m_LastBalloonTitle = Title
        ' Balloons need a visible tray icon, so it is shown even when no form is on the stack.
        Me.m_NotifyIcon.Visible = True
        Me.m_NotifyIcon.ShowBalloon(SystemTrayIcon.EBalloonIcon.Info, Text, Title)
    End Sub
    Public Sub PushForm(ByVal f As System.Windows.Forms.Form)
        m_LoadedForms.Push(f)
        m_NotifyIcon.Visible = True
    End Sub
    Public Sub PopForm()
        m_LoadedForms.Pop()
        ' Pop throws on an empty stack, so each PopForm must follow a PushForm. The tray icon
        ' is hidden once the last form is gone.
        If m_LoadedForms.Count = 0 AndAlso m_NotifyIcon IsNot Nothing Then
            m_NotifyIcon.Visible = False
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Sets the <c>CurrentThread.CurrentUICulture</c> property based on the LCID. 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SetCurrentThreadUICulture()
        If Me.m_LCID <> String.Empty Then
            ' m_LCID is hexadecimal text. Example: "0409" is 0x409, which is 1033, en-US. An
            ' invalid value falls back to the invariant culture.
            Try
                ' First convert to base 10 the hex representation.
                ' Now create new culture based on the lcid and set it as the currentthread.
                System.Threading.Thread.CurrentThread.CurrentUICulture = _
                    New System.Globalization.CultureInfo(System.Convert.ToInt32(Me.m_LCID, 16))
            Catch ex As Exception
                Me.Trace(ex.ToString, "SetCurrentThreadUICulture")

                ' Something went wrong, reset it back to default, just in case.
                System.Threading.Thread.CurrentThread.CurrentUICulture = _
                    Globalization.CultureInfo.InvariantCulture
            End Try
        End If
    End Sub

#Region "Configuration"

    ''' <summary>
    ''' Call this method to apply configuration settings into the form object.
    ''' </summary>
    ''' <param name="ShowSettings">
    ''' Determines whether the UpdatesSettings window should be shown to the user.
    ''' </param>
    ''' <param name="forceAdvertise">
    ''' Allows the UpdatesSettings window to display in Advertising mode if run with forceAdvertise=True
    '''  and it is a major upgrade
    ''' </param>
    ''' <remarks>This needs to be called everytime the xml file changes.</remarks>
    Private Sub LoadConfig(Optional ByVal ShowSettings As Boolean = False, Optional ByVal forceAdvertise As Boolean = False)
        Dim document As New Xml.XmlDocument
        Dim fIsNewConfig As Boolean = Not IO.File.Exists(ConfigFileName)
        ' AndAlso binds tighter than OrElse, so this reads ShowSettings OrElse (fIsNewConfig
        ' AndAlso Not m_Advertise). In advertise mode a missing file skips the settings form
        ' and falls to the next branch.
        If ShowSettings OrElse fIsNewConfig AndAlso Not Me.m_Advertise Then
            Dim settingsForm As New UpdatesSettings
            If settingsForm.Display(forceAdvertise) Then
                ' If the settings file has been altered or created, reload in this short of recursive way.
                LoadConfig()
            Else
                ' User cancelled settings display, we have to close.
                Me.m_ShutDown = True
            End If
        ElseIf fIsNewConfig Then
            ' In order not to take recursion any further, first call UpdatesSettings.InitializeSettings
            ' shared method to re-initialize Installation defaults. Then proceed to LoadConfig without
            ' looking back to this clause.
            ' The next call only leaves this branch if InitializeSettings writes the config
            ' file. If the file is still missing while m_Advertise is set, LoadConfig comes
            ' back here again.
            UpdatesSettings.InitializeSettings()
            LoadConfig(False, False)
        Else
            ' Load the config file that already exists.
            ' First try to load the configuration file available.
            Try
                document.Load(Me.ConfigFileName)
                Dim root As Xml.XmlElement = document.DocumentElement()
                If root.HasAttribute("UseAutoUpdate") Then
                    ' Attribute state is specifying an non-automatic update, so don't let the service
                    ' check for updates automatically. If this conflicts with the /force parameter, 
                    ' then let the application go on, since the user specifically executed it.
                    Me.m_ShutDown = Not (root.GetAttribute("UseAutoUpdate") Or Me.m_ForceExecute)
                End If
                If root.HasAttribute("NotifyBeforeDownload") Then
                    Me.m_NotifyBeforeDownload = root.GetAttribute("NotifyBeforeDownload")
                End If
                If root.HasAttribute("CopyUpdates") Then
                    Me.m_CopyUpdates = root.GetAttribute("CopyUpdates")
                End If
                If root.HasAttribute("Location") Then
                    Me.m_CopyLocation = root.GetAttribute("Location")
                End If
                If root.HasAttribute("UseBackgroundTransfer") Then
                    Me.m_UseBackgroundTransfer = root.GetAttribute("UseBackgroundTransfer")
                End If
                root = Nothing
            Catch ex As Exception
                Trace(ex.ToString, "Updates.Manager.LoadConfig")
                ' File is corrupted, so delete it and create it again.
                IO.File.Delete(Me.ConfigFileName)
                LoadConfig()
            End Try
        End If
    End Sub
    Private Sub ProcessUpdates()
        ' A failed retrieval from both file and server sets m_ShutDown, so the timer handler
        ' closes the form.
        If Not RetrieveUpdates() Then
            ' We couldn't retrieve either from server, nor from file, so we 
            ' will try again to connect in the next call
            Me.m_ShutDown = True
            Exit Sub
        End If
        ' Now that we have the list of updates, we are start processing them.
        Dim Update As UpdateItem
        Dim HasOneReadyToInstall As Boolean
        Dim HasOneDownloading As Boolean
        Dim HasOneReadyToDownload As Boolean
        For Each Update In Me.m_Updates
            Select Case Update.RefreshUpdateKind
                Case UpdateItem.UpdateKind.None
                    ' Do nothing, the update has lapsed and is closed.
                Case Else
                    If Update.IsDownloaded Then
                        HasOneReadyToInstall = True
                    ElseIf Update.LastDownloadState = DownloadManager.JobStateEnum.Downloading Then
                        HasOneDownloading = True
                    Else
                        HasOneReadyToDownload = True
                    End If
            End Select
        Next Update

        ' Select Case True takes the first flag that is set. A running download therefore wins
        ' over installing an already downloaded update, and installing wins over starting new
        ' downloads.
        Select Case True
            Case HasOneDownloading
                If Me.m_Advertise Then
                    ' Show balloon message here.
                    Me.m_NotifyIcon.ShowBalloon(SystemTrayIcon.EBalloonIcon.Info, _
                        m_Messages.GetString("UpdateDownloading"), m_Captions.GetString("TordezoUpdates"))
                End If
            Case HasOneReadyToInstall
                InstallUpdates()
            Case HasOneReadyToDownload
                DownloadUpdates()
            Case Else
                ' There are no updates, so there is nothing of interest immediately
                ' with the updates unless the user started this assembly.
                If Me.m_Advertise Then
                    Dim ConfigScreen As New UpdatesSettings
                    ConfigScreen.Display(True)
                End If
                ' With nothing pending the process ends, even after showing the settings
                ' screen in advertise mode.
                Me.m_ShutDown = True
        End Select
        ' Advertise mode applies to one processing pass only. Later timer ticks run silently.
        Me.m_Advertise = False
    End Sub

    Private Function RetrieveUpdates() As Boolean
        If RetrieveUpdatesFromFile() Then
            ' First see whether the file is obsolete, and in that case, get
            ' updates from the wire again.
            If Me.m_LastServerCheck.AddDays(UPDATES_LIST_RETRIEVAL_WAIT_PERIOD).CompareTo(DateTime.Now) < 0 Then
                If RetrieveUpdatesFromServer() Then
                    ' Update the file here.
                    Dim document As New Xml.XmlDocument
                    document.Load(IO.Path.Combine(Me.m_DataPath, UPDATES_FILE_NAME))
                    ' The stamp is written with InvariantCulture, the same culture Deserialize
                    ' uses to read it back. A culture-specific format could fail to parse on
                    ' another locale.
                    document.DocumentElement.SetAttribute("LastServerCheck", _
                        DateTime.Now.ToString(System.Globalization.CultureInfo.InvariantCulture))
                    document.Save(IO.Path.Combine(Me.m_DataPath, UPDATES_FILE_NAME))
                    Return True
                Else
                    Return False
                End If
            Else
                ' The cached updates file is recent enough, so just continue...
                Return True
            End If
        Else
            ' The file does not exist, either because of corruption, or
            ' because it never actually existed. 
            If RetrieveUpdatesFromServer() Then
                ' We just need to retrieve updates from Tordezo Server.
                Return True
            Else
                ' We needed to retrieve updates (for First time or from corruption
                ' but something went wrong while getting them from the wire.
                Return False
            End If
        End If
    End Function

    Private Function RetrieveUpdatesFromServer() As Boolean
        Try
            Dim server As New DynaUpdaterService.UpdateService
            server.Url = Configuration.ConfigurationManager.AppSettings("UpdateServiceUrl")
            Dim result As String = server.GetUpdates(Me.m_Customer, Me.m_Product, Me.m_Language)

            ' Get result and then deserialize updates list.
            Dim document As New Xml.XmlDocument()
            document.LoadXml(result)
            document.Save(IO.Path.Combine(Me.m_DataPath, UPDATES_FILE_NAME))

            Deserialize(document)
            Return True
        Catch ex As Exception
            MessageBox.Show(m_Messages.GetString("ServiceNotAvailable"), _
                m_Captions.GetString("TordezoUpdates"), _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            Trace(ex.ToString, "Updates.Manager.RetrieveUpdatesFromServer")
            Return False
        End Try
    End Function
    Private Function RetrieveUpdatesFromFile() As Boolean
        Try
            If IO.File.Exists(IO.Path.Combine(Me.m_DataPath, UPDATES_FILE_NAME)) Then
                Dim document As New Xml.XmlDocument()
                document.Load(IO.Path.Combine(Me.m_DataPath, UPDATES_FILE_NAME))
                Deserialize(document)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Trace(ex.ToString, "Updates.Manager.RetrieveUpdateFromFile")
            Return False
        End Try
    End Function
    Private Sub Deserialize(ByVal document As Xml.XmlDocument)
        ' The same list instance is reused and cleared first. Entries from an earlier load
        ' therefore never survive, and references taken through the Updates property see the
        ' new contents.
        If Me.m_Updates Is Nothing Then
            Me.m_Updates = New ArrayList
        Else
            Me.m_Updates.Clear()
        End If
        If Not document Is Nothing Then
            ' A file without LastServerCheck is treated as checked just now, which postpones
            ' the next server call by the full 30 days.
            If document.DocumentElement.Attributes("LastServerCheck") Is Nothing Then
                m_LastServerCheck = DateTime.Now
            Else
                m_LastServerCheck = _
                    Convert.ToDateTime(document.DocumentElement.GetAttribute("LastServerCheck"), _
                    System.Globalization.CultureInfo.InvariantCulture)
            End If

            Dim element As Xml.XmlElement
            ' Every child of the root must be an XmlElement. A comment or text node fails the
            ' cast, and the exception reaches the caller's catch, so the load counts as
            ' failed.
            For Each element In document.DocumentElement.ChildNodes
                Me.m_Updates.Add(New UpdateItem(element))

            Next element
        End If
    End Sub

#End Region

#Region "Daemon Service Functions"

    ''' <summary>
    ''' Parses command line arguments into the given values.
    ''' </summary>
    ''' <remarks>The first argument is skipped.</remarks>
    Private Sub ParseArguments(ByVal Arguments() As String, ByRef Config As Boolean, ByRef ForceExecute As Boolean, ByRef Advertise As Boolean, _
                               ByRef Customer As String, ByRef Product As String, ByRef Version As String, ByRef Language As Integer, ByRef LCID As String)
        ' Index 0 is the executable path. Tokens that match no switch are skipped, so the
        ' extra pieces a path with spaces splits into fall through, unless one of them equals
        ' a switch.
        For index As Integer = 1 To Arguments.Length - 1
            Select Case Arguments(index).ToLower(Globalization.CultureInfo.InvariantCulture)
                Case "/config"
                    Config = True
                Case "/force"
                    ForceExecute = True
                Case "/advertise"
                    Advertise = True
                Case "/cust"
                    Try
                        ' A value switch takes the next token, and that token is also checked
                        ' as a switch on the following pass. Example: "/cust /force" sets
                        ' Customer to "/force" and also sets ForceExecute. A switch given as
                        ' the last token throws IndexOutOfRange, which is traced and the value
                        ' is set to empty.
                        Customer = Arguments(index + 1)
                    Catch ex As Exception
                        Trace(ex.ToString, "Updates.Manager.ParseArguments (Invalid Customer)")
                        Customer = String.Empty
                    End Try
                Case "/prod"
                    Try
                        Product = Arguments(index + 1)
                    Catch ex As Exception
                        Trace(ex.ToString, "Updates.Manager.ParseArguments (Invalid Product)")
                        Product = String.Empty
                    End Try
                Case "/version"
                    Try
                        Version = Arguments(index + 1)
                    Catch ex As Exception
                        Trace(ex.ToString, "Updates.Manager.ParseArguments (Invalid Version)")
                        Version = String.Empty
                    End Try
                Case "/lang"
                    Try
                        ' A non-numeric or missing value gives language 0.
                        Language = CInt(Arguments(index + 1))
                    Catch ex As Exception
                        Trace(ex.ToString, "Updates.Manager.ParseArguments (Invalid Language)")
                        Language = 0
                    End Try
                Case "/lcid"
                    Try
                        LCID = Arguments(index + 1)
                    Catch ex As Exception
                        Trace(ex.ToString, "Updates.Manager.ParseArguments (Invalid LCID)")
                        LCID = String.Empty
                    End Try
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Processes command line arguments.
    ''' </summary>
    ''' <param name="Arguments">The arguments.</param>
    Private Sub ProcessArguments(ByVal Arguments As String)

        ' The first parmaeter is *always* startup directory ("C:\Program Files\Tordezo Enterprise...")
        ' so ignore it.

        Dim Advertise As Boolean = False
        Dim Config As Boolean = False
        Dim ForceExecute As Boolean = False

        Dim Customer As String = ""
        Dim Product As String = ""
        Dim Version As String = ""
        Dim LCID As String = ""

        ' m_Language is passed ByRef, so a /lang in the forwarded text overwrites the running
        ' instance's language at once. The other values are parsed into locals that are
        ' dropped when this method returns.
        Me.ParseArguments(Arguments.Split(" "c), Config, ForceExecute, Advertise, Customer, Product, Version, Me.m_Language, LCID)

        ' If any of the commands (config, force or advertise) values are set to true, then
        ' we should first see whether any forms are loaded up, or whether any are pending for 
        ' direct user interaction.
        If Config Or ForceExecute Or Advertise Then
            If Me.m_LoadedForms.Count > 0 Then
                ShowBalloon(Me.m_LastBalloonMessage, Me.m_LastBalloonTitle)
            ElseIf Config Then
                ' /config is honoured only while the timer is waiting between checks. During a
                ' check the timer is disabled by ProcessTimer_Elapsed, so a /config arriving
                ' then is ignored.
                If Me.ProcessTimer.Enabled Then
                    Me.ProcessTimer.Stop()
                    ' Show dialog immediately in the case /config has been passed.
                    Me.LoadConfig(True)
                    If Me.m_ShutDown Then
                        Me.Close()
                    Else
                        Me.ProcessTimer.Start()
                    End If
                End If
            ElseIf Advertise Then
                Me.m_Advertise = True
                Me.ProcessTimer.Stop()
                Me.ProcessTimer.Interval = 1
                Me.ProcessTimer.Enabled = True
                Me.ProcessTimer.Start()
            End If
        End If
    End Sub

    Private Sub DownloadUpdates()
        ' Only download available updates if the user agrees on downloading,
        ' or if the user does not need to be asked.

        Dim UpdateList As New UpdatesDownloadList
        Dim fHasDownloaded As Boolean
        Dim updatesList As ArrayList = Me.m_Updates
        If Not Me.m_NotifyBeforeDownload OrElse UpdateList.Display(updatesList) Then
            ' Only if the user does not need prompting for updates, or prompted and 
            ' accepts the decision to download the update, will the process proceed.
            Dim Update As UpdateItem

            For Each Update In updatesList
                ' Updates with kind None and updates already downloaded are left out of this
                ' round.
                If Update.Kind <> UpdateItem.UpdateKind.None And Not Update.IsDownloaded Then
                    Update.Download()

                    If Update.IsDownloaded Then
                        fHasDownloaded = True
                    End If
                End If
            Next Update

            ' One downloaded update is enough to offer installation, even if other downloads
            ' failed.
            If fHasDownloaded Then
                ' One file has been downloaded. This means that whether it was the full or partial
                ' set of updates to be downloaded, is not an issue - as long as some update has been
                ' downloaded it means the user can install them.
                InstallUpdates()
            End If
        End If
    End Sub
    Private Sub InstallUpdates()
        ' Create new instance of updates install screen.
        ' Show updates install screen *dialog* modial so that the user does not
        ' attempt to download any other updates.
        Dim UpdateList As New UpdatesReady
        Dim updatesList As ArrayList = Nothing
        ' Retrieve result and close UpdatesList screen. Next actions depend on result given.
        If UpdateList.Display(updatesList) Then

            Dim UpdateInstallScreen As New UpdatesInstall
            ' Only if the user really accepted the install will the form return true
            ' indicating success.
            Select Case UpdateInstallScreen.Display(updatesList)
                Case UpdatesInstall.InstallationResult.Success
                    Dim UpdateInstallComplete As New UpdatesComplete
                    UpdateInstallComplete.ShowDialog()

                    ' Launch the application if an update has been installed and the user has checked the option to
                    ' launch the app.
                    If UpdateInstallComplete.LaunchApplication AndAlso m_LastInstalledUpdate IsNot Nothing Then
                        m_LastInstalledUpdate.LaunchApplication()
                    End If

                    UpdateInstallComplete.Dispose()
                Case UpdatesInstall.InstallationResult.Reboot
                    Dim UpdateInstallCompleteReboot As New UpdatesCompleteReboot
                    UpdateInstallCompleteReboot.ShowDialog()

                    If UpdateInstallCompleteReboot.RestartSystem Then
                        ' User will have to restart system.
                        Me.m_ShutDown = True
                        Global.Tordezo.Updates.Updates.Reboot = True
                    End If

                    UpdateInstallCompleteReboot.Dispose()
                Case UpdatesInstall.InstallationResult.Cancelled
                    Me.m_ShutDown = True

                    Dim UpdateInstallCompleteCancel As New UpdatesCompleteCancel
                    UpdateInstallCompleteCancel.ShowDialog()
                    If UpdateInstallCompleteCancel.RestartSystem Then
                        Me.m_ShutDown = True
                        Global.Tordezo.Updates.Updates.Reboot = True
                    End If
                    UpdateInstallCompleteCancel.Dispose()
                Case UpdatesInstall.InstallationResult.Error
                    Me.m_ShutDown = True

                    Dim UpdateInstallCompleteError As New UpdatesCompleteError
                    UpdateInstallCompleteError.ShowDialog()
                    If UpdateInstallCompleteError.RestartSystem Then
                        Me.m_ShutDown = True
                        Global.Tordezo.Updates.Updates.Reboot = True
                    End If
                    UpdateInstallCompleteError.Dispose()
            End Select
        End If
    End Sub

#End Region

#Region "Initializations"

    ''' <summary>
    ''' Determines if BITS is supported in the current target machine.
    ''' </summary>
    ''' <remarks>
    ''' If BITS is not supported then we will have to use BasicTransfer.
    ''' BITS is supported in NT 5.0 SP3 or higher and all versions of XP.
    ''' </remarks>
    Private Sub CheckBITSSupport()

        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            ' Check version now. XP and higher 5.1
            If Environment.OSVersion.Version.CompareTo(New Version(5, 1)) >= 0 Then
                Me.m_IsWindowsXPOrHigher = True
                Me.m_IsBITSSupported = True
            ElseIf Environment.OSVersion.Version.CompareTo(New Version(5, 0)) >= 0 Then
                ' These are Win2k systems, which *may* have an install SP. If SP3 is here 
                ' then BITS is already installed for us.
                If UpdatesManager.ServicePackVersion >= 3 Then
                    Me.m_IsBITSSupported = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gets the Service Pack version for the current machine.
    ''' </summary>
    ''' <remarks>
    ''' Service pack number information is retrieved through <c>GetVersionEx</c>,
    ''' and then converted from "Service Pack <i>n</i>" into number format.
    ''' </remarks>
    Private Shared ReadOnly Property ServicePackVersion() As Integer
        Get

            Dim info As New OSVERSIONINFO
            ' The size must match the marshalled structure: five 4-byte integers (20 bytes)
            ' plus the 128-byte ANSI service pack buffer give 148. GetVersionExA checks this
            ' field against the size it expects.
            info.dwOSVersionInfoSize = 148
            GetVersionExA(info)
            ' szCSDVersion holds text such as "Service Pack 3", which becomes "3" and then 3.
            ' An empty string or any other wording fails to parse and counts as 0.
            Dim servicePackVersionString As String = info.szCSDVersion.Replace("Service Pack ", String.Empty)
            Try
                Return Integer.Parse(servicePackVersionString)
            Catch ex As Exception
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Initializes all required services during startup.
    ''' </summary>
    ''' <returns>A boolean value indicating success or failure.</returns>
    ''' <remarks>Initializations include:
    ''' <ul><li>Resource Management</li>
    ''' <li>Arguments Parsing</li>
    ''' <li>Data Path Creation</li>
    ''' <li>Tracing Subsystems</li></ul>
    ''' </remarks>
    Public Function Initialize() As Boolean

        CheckBITSSupport()

        Me.ParseArguments(Environment.GetCommandLineArgs, _
                     Me.m_ShowConfig, Me.m_ForceExecute, Me.m_Advertise, _
                     Me.m_Customer, Me.m_Product, Me.m_Version, Me.m_Language, Me.m_LCID)

        ' Customer and product must come from the command line. Without them no data path can
        ' be built, so the process stops before anything else is set up.
        If Me.m_Customer = String.Empty OrElse Me.m_Product = String.Empty Then
            ' Customer and product are required.
            Me.m_ShutDown = True
            Return False
        End If

        Try

            Me.SetCurrentThreadUICulture()

            ' Load up resourcemanager and data paths.
            Me.m_Captions = New ResourceManager("Tordezo.Updates.Captions", Assembly.GetExecutingAssembly)
            Me.m_Messages = New ResourceManager("Tordezo.Updates.Messages", Assembly.GetExecutingAssembly)

            Me.m_DataPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
            ' Data is kept per product and version, for example
            ' CommonApplicationData\Tordezo\Tordezo Enterprise\<product>\<version>\Updates. A
            ' changed /version starts with an empty cache and config.
            Me.m_DataPath = IO.Path.Combine(Me.m_DataPath, "Tordezo\Tordezo Enterprise\" & Me.m_Product & "\" & Me.m_Version & "\Updates")
            IO.Directory.CreateDirectory(m_DataPath)

            If Me.m_TraceEnabled.Enabled Then
                ' The trace file listener is added only after the data folder exists. Trace
                ' output before this point goes only to listeners that already exist.
                System.Diagnostics.Trace.Listeners.Add(New TextWriterTraceListener(System.IO.Path.Combine(Me.m_DataPath, TRACE_FILE_NAME)))
            End If

            Return True
        Catch ex As Exception
            Trace(ex.ToString, "Updates.Manager.Initialize")
            Me.m_ShutDown = True
            Return False
        End Try
    End Function

#End Region

#Region "Run Validations"

    ''' <summary>
    ''' Determines whether the application can run.
    ''' </summary>
    ''' <returns><b>True</b> if the application can run, <b>False</b> otherwise.</returns>
    ''' <remarks>If any other instances of Tordezo Updates are running, they must be 
    ''' closed before any other Updates can be executed.</remarks>
    Public Function CanExecute() As Boolean

        Dim instances() As System.Diagnostics.Process

        ' Get all processes whose name is the current AssemblyName
        instances = Diagnostics.Process.GetProcessesByName(Application.ProductName)
        ' At least one instance should be running - the current instance.
        Select Case instances.Length
            Case 0
                ' Should not happen
                Me.Trace("Could not retrieve the actual running instance of Tordezo.Updates (the one that actually logged this error). There is a problem with the Product Name.", "Process Not Found")
                Return False
            Case 1
                If Environment.OSVersion.Platform = PlatformID.Win32Windows Then
                    ' On the Win9x platform only version 4.10 and later are accepted, so
                    ' Windows 95 (4.0) is refused.
                    If Environment.OSVersion.Version.Major = 4 AndAlso Environment.OSVersion.Version.Minor >= 10 Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    ' Windows NT and above - require administrator privileges.
                    Return Me.IsAdministrator()
                End If
            ' Any second instance always shuts down and returns False. It forwards its command
            ' line only when it runs as administrator and no other user's instance blocks it.
            Case Else
                Me.m_ShutDown = True
                If IsAdministrator() AndAlso HandleRunningInstances(instances) Then
                    ' Posts a copy of the command line information 
                    ' to previous process so that it can be reanalyzed and serviced.
                    Me.SendArguments()
                End If
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Checks whether user has administrator privileges.
    ''' </summary>
    ''' <returns><b>True</b> if the user is administrator, <b>False</b> otherwise.</returns>
    ''' <remarks></remarks>
    Private Function IsAdministrator() As Boolean
        ' Logic: Check if the current user has administrator privileges.

        Dim CurrentUserPrincipal As New WindowsPrincipal(WindowsIdentity.GetCurrent())
        Try
            If CurrentUserPrincipal.IsInRole(WindowsBuiltInRole.Administrator) Then
                Return True
            Else
                Trace(Me.m_Messages.GetString("AdministratorPrivilegesRequired"), "User not admin")
                If (Me.m_ShowConfig Or Me.m_Advertise) Then
                    MessageBox.Show(Me.m_Messages.GetString("AdministratorPrivilegesRequired"), _
                        Me.m_Captions.GetString("TordezoUpdates"), _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                        MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                End If
                Return False
            End If
        Catch ex As Exception
            Trace(ex.ToString, "Updates.Manager.CanExecute")
            Return False
        End Try
    End Function

    Private Function HandleRunningInstances(ByVal instances() As Process) As Boolean
        ' Logic: if some other instances of Updates are running under
        ' different user accounts, warn the user.

        Dim currentProcess As System.Diagnostics.Process = Process.GetCurrentProcess
        Dim currentProcessUser As String

        ' Enumerate sessions.
        Dim sessions() As Tordezo.Updates.API.WTS.WTS_PROCESS_INFO = _
            Tordezo.Updates.API.WTS.GetProcesses()

        currentProcessUser = ""
        Dim usersRunning As New List(Of String)
        ' User checks are made only for the interactive switches. A plain start of a second
        ' instance returns True without looking at sessions.
        If Me.m_Advertise Or Me.m_ForceExecute Or Me.m_ShowConfig Then
            ' Get user name of the current process.
            Dim session As Tordezo.Updates.API.WTS.WTS_PROCESS_INFO
            For Each session In sessions
                If session.ProcessId = currentProcess.Id Then
                    currentProcessUser = _
                        Tordezo.Updates.API.Security.RetrieveUserAccountFromSid(session.pUserSid)
                End If
            Next session

            Dim Process As System.Diagnostics.Process
            For Each Process In instances
                If Process.Id <> currentProcess.Id Then
                    ' Now search current process in these instances.
                    Dim processSession As Tordezo.Updates.API.WTS.WTS_PROCESS_INFO
                    For Each processSession In sessions
                        ' WTS reports process IDs as unsigned, so the managed Id is converted
                        ' before comparing.
                        If processSession.ProcessId = CUInt(Process.Id) Then
                            Dim userName As String = _
                                Tordezo.Updates.API.Security.RetrieveUserAccountFromSid(processSession.pUserSid)

                            ' Compare and check for privileges.
                            If String.Compare(currentProcessUser, userName, True, Globalization.CultureInfo.InvariantCulture) <> 0 AndAlso Not usersRunning.Contains(userName) Then
                                usersRunning.Add(userName)
                            End If
                        End If
                    Next processSession
                End If
            Next Process

            If usersRunning.Count > 0 Then
                ' Just warn the user about one of the enabled flags
                ' being started from a different user session.
                MessageBox.Show(String.Format(Me.m_Messages.GetString("RunningInstances"), Me.m_Captions.GetString("TordezoUpdates"), String.Join(", ", usersRunning.ToArray)), _
                                Me.m_Captions.GetString("TordezoUpdates"), _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                    MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)

                Return False
            Else
                Return True
            End If
        End If

        Return True
    End Function

#End Region

#Region "Supporting Custom Parameter Re-Deployment"

    ''' <summary>
    ''' Re-sends current arguments to the first process in order to re-deploy
    ''' and let the operating system continue only with the one application.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SendArguments()
        ' The first instance is found by window title. The designer sets this form's Text to
        ' PROCESS_CALLBACK_WINDOW_NAME, so the two must stay equal.
        Dim hWnd As IntPtr = APIUtils.FindWindow(PROCESS_CALLBACK_WINDOW_NAME)
        If hWnd.Equals(IntPtr.Zero) Then
            Dim LastError As Integer = System.Runtime.InteropServices.Marshal.GetLastWin32Error
            Dim APIException As New APIException(LastError)
            Me.Trace(APIException.Message, "SendArguments Error")

            APIException = Nothing
        Else
            ' The whole command line is forwarded, including the executable path as the first
            ' token. That is why ParseArguments starts at index 1 for both startup and
            ' forwarded arguments.
            APIUtils.SendCopyDataMessage(hWnd, IntPtr.Zero, String.Join(" ", Environment.GetCommandLineArgs))
        End If
    End Sub

#End Region

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Select Case m.Msg
            ' WM_COPYDATA from a second instance. The text is only stored here, and
            ' WM_PROCESS_CALLBACK (WM_USER + 2) is posted to this window. Parsing then runs
            ' after the sender's SendMessage has returned. A second WM_COPYDATA that arrives
            ' before the post is handled overwrites the stored text.
            Case APIUtils.WM_COPYDATA
                ' Read message and keep it in a member until the arguments get parsed.
                m_ReceivedArguments = APIUtils.ReceiveCopyDataMessage(m)
                APIUtils.PostMessage(Me.Handle, APIUtils.WM_PROCESS_CALLBACK, New IntPtr(0), New IntPtr(0))
            Case APIUtils.WM_PROCESS_CALLBACK ' Set arguments
                ' Handle arguments.
                If m_ReceivedArguments <> "" Then
                    ProcessArguments(m_ReceivedArguments)

                    m_ReceivedArguments = ""
                End If
            ' Tray icon callback messages reach the icon only after the base form has
            ' processed them.
            Case Else
                MyBase.WndProc(m)

                ' Handle Tray Icon events!
                If Not m_NotifyIcon Is Nothing Then
                    m_NotifyIcon.OnMessage(m)
                End If

        End Select
    End Sub

#Region "Event Handlers"

    Private Sub UpdatesManager_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' The form only serves as a message window and stays hidden whenever it is activated.
        Me.Hide()
    End Sub

    Private Sub UpdatesManager_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.m_IsWindowsXPOrHigher Then
            Me.m_NotifyIcon = New SystemTrayIcon(Me.Handle, "Tordezo.Updates.SmallIconXP.ico", False)
        Else
            Me.m_NotifyIcon = New SystemTrayIcon(Me.Handle, "Tordezo.Updates.SmallIcon256.ico", False)
        End If
        Me.LoadConfig(Me.m_ShowConfig)
        ' An interval of 1 ms makes the first check run almost as soon as loading finishes.
        ' LoadConfig must run first so that m_ShutDown and the settings are in place.
        Me.ProcessTimer.Interval = 1
        Me.ProcessTimer.Enabled = True
        Me.ProcessTimer.Start()
    End Sub

    Private Sub UpdatesManager_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The icon is hidden before release so that it does not remain in the tray after exit.
        Me.m_NotifyIcon.Visible = False
        Me.m_NotifyIcon = Nothing
    End Sub

    Private Sub ProcessTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs) Handles ProcessTimer.Elapsed
        ' AutoReset is False and the timer is disabled here, so a new tick cannot begin while
        ' the modal dialogs of ProcessUpdates are open. SynchronizingObject = Me makes this
        ' handler run on the form's thread.
        Me.ProcessTimer.Enabled = False
        If Me.m_ShutDown Then
            Me.Close()
        Else
            Me.ProcessUpdates()
            If Me.m_ShutDown Then
                Me.Close()
            Else
                ' After the first immediate tick, checks repeat every m_NextDelay
                ' milliseconds. The default of 600000 ms is 10 minutes.
                Me.ProcessTimer.Interval = Me.m_NextDelay
                Me.ProcessTimer.Enabled = True
                Me.ProcessTimer.Start()
            End If
        End If
    End Sub

    Private Sub m_NotifyIcon_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_NotifyIcon.DoubleClick
        If Me.m_LoadedForms.Count > 0 Then
            ' Peek gives the most recently pushed form, which is the dialog currently in front
            ' of the user.
            Dim topForm As System.Windows.Forms.Form = CType(Me.m_LoadedForms.Peek(), System.Windows.Forms.Form)
            topForm.Show()
            topForm.Activate()
        End If
    End Sub

    Private Sub m_NotifyIcon_BalloonClick(ByVal sender As Object) Handles m_NotifyIcon.BalloonClick
        If Me.m_LoadedForms.Count > 0 Then
            Dim topForm As System.Windows.Forms.Form = CType(Me.m_LoadedForms.Peek(), System.Windows.Forms.Form)
            topForm.Show()
            topForm.Activate()
        End If
    End Sub

#End Region

End Class
