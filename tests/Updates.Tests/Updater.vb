Imports System.Configuration
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Xml
Imports Tordezo.Stubs.UpdateServer

''' <summary>
''' The updater started as Updates.Main starts it, for "/cust C1 /prod &lt;a product of its own&gt;" (a test
''' host cannot carry that command line), against an update server on a free 127.0.0.1 port, answering
''' from a copy of the sample update folder, and an installed-products store of its own.
''' </summary>
Friend NotInheritable Class Updater
    Implements IDisposable

    Public Const EditorUpgradeCode As String = "{63A87F24-919A-4652-91D7-7C836EEC27FE}"
    Public Const Editor1Code As String = "{09379034-9540-473C-ACE3-5A676C26786B}"
    Public Const Editor2Code As String = "{B60F5EBF-C5CA-4E6D-83EE-C9FB8EF5D58A}"
    Public Const HotfixCode As String = "{9D595F61-EC77-4B8E-B98E-B7B12947E9A1}"

    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "updates-tests-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Product As String = "TordezoSample" & Guid.NewGuid().ToString("N").Substring(0, 8)
    Public ReadOnly Server As UpdateServer
    Public ReadOnly Manager As UpdatesManager

    Public Sub New(Optional ByVal StartServer As Boolean = True)
        Dim Descriptions As String = Path.Combine(Root, "updates", Product)
        Directory.CreateDirectory(Descriptions)
        For Each FileName As String In Directory.GetFiles(Path.Combine(RepositoryRoot, "stubs", "Updates", "sample", "TordezoSample"), "*.xml")
            File.Copy(FileName, Path.Combine(Descriptions, Path.GetFileName(FileName)))
        Next
        Environment.SetEnvironmentVariable("TORDEZO_MSI_STORE", Path.Combine(Root, "msi"))
        Environment.SetEnvironmentVariable("TORDEZO_EXITWINDOWS_LOG", Path.Combine(Root, "exitwindows.log"))
        ' msiexec.exe is started without a path: under Mono it is found in the current directory.
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory

        Dim Port As Integer = FreePort()
        If StartServer Then
            Server = New UpdateServer(Port, Path.Combine(Root, "updates"), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample-packages"))
            Server.Start()
        End If

        SetServiceUrl(String.Format("http://127.0.0.1:{0}/DynaUpdaterService/UpdateService.asmx", Port))

        Manager = New UpdatesManager()
        SetField(GetType(Updates), Nothing, "m_UpdatesManager", Manager)
        SetField(GetType(UpdatesManager), Manager, "m_Customer", "C1")
        SetField(GetType(UpdatesManager), Manager, "m_Product", Product)
        If Not Manager.Initialize() Then
            Throw New InvalidOperationException("Initialize failed")
        End If
        ' The tray icon that UpdatesManager_Load makes before any dialog shows.
        GetType(UpdatesManager).GetProperty("m_NotifyIcon", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Manager, New SystemTrayIcon(Manager.Handle, "Tordezo.Updates.SmallIconXP.ico", False))
    End Sub

    Public ReadOnly Property CacheFile() As String
        Get
            Return Path.Combine(Manager.DataPath, "updates.xml")
        End Get
    End Property

    ''' <summary>The first step of every timer tick (ProcessUpdates).</summary>
    Public Function RetrieveUpdates() As Boolean
        Return CBool(GetType(UpdatesManager).GetMethod("RetrieveUpdates", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Manager, Nothing))
    End Function

    ''' <summary>Records a product as installed, as the msiexec stand-in does.</summary>
    Public Sub SetInstalled(ByVal Code As String, ByVal Version As String, ParamArray Patches As String())
        Dim Store As New XmlDocument()
        Store.LoadXml("<Installer />")
        Dim Installed As XmlElement = Store.CreateElement("Product")
        Installed.SetAttribute("Code", Code)
        Installed.SetAttribute("UpgradeCode", EditorUpgradeCode)
        Installed.SetAttribute("Version", Version)
        Installed.SetAttribute("Name", "Tordezo Sample Editor")
        For Each PatchCode As String In Patches
            Installed.AppendChild(Store.CreateElement("Patch")).Attributes.Append(Store.CreateAttribute("Code")).Value = PatchCode
        Next
        Store.DocumentElement.AppendChild(Installed)
        Directory.CreateDirectory(Path.Combine(Root, "msi"))
        Store.Save(Path.Combine(Root, "msi", "products.xml"))
    End Sub

    ''' <summary>Copies a sample package to where the update's download puts it.</summary>
    Public Shared Sub PlaceDownloaded(ByVal Update As UpdateItem)
        Directory.CreateDirectory(Path.GetDirectoryName(Update.LocalFile))
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample-packages", Path.GetFileName(Update.LocalFile)), Update.LocalFile, True)
    End Sub

    ''' <summary>
    ''' Runs Show while the dialog it opens is answered by Answer (called on the dialog's first tick);
    ''' a dialog still open after 30 seconds is closed, so a test never hangs.
    ''' </summary>
    Public Shared Sub Answering(ByVal Answer As Action(Of Windows.Forms.Form), ByVal Show As Action)
        Dim Started As DateTime = DateTime.Now
        Dim Answered As Boolean
        Using Ticker As New Windows.Forms.Timer()
            AddHandler Ticker.Tick, Sub()
                                        Dim Open As Windows.Forms.Form() = Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().Where(Function(f) f.Visible AndAlso f.GetType().Assembly Is GetType(UpdatesManager).Assembly AndAlso Not TypeOf f Is UpdatesManager).ToArray()
                                        If Open.Length = 0 Then Return
                                        If Not Answered Then
                                            Answered = True
                                            Answer(Open(Open.Length - 1))
                                        ElseIf DateTime.Now - Started > TimeSpan.FromSeconds(30) Then
                                            Open(Open.Length - 1).Close()
                                        End If
                                    End Sub
            Ticker.Interval = 300
            Ticker.Start()
            Show()
        End Using
    End Sub

    ''' <summary>
    ''' Serves every request with a package of 20 blocks of 64 KB, one block every 100 ms; returns its URL.
    ''' </summary>
    Public Shared Function ServeSlowly(ByVal Listener As HttpListener) As String
        Listener.Prefixes.Add(String.Format("http://127.0.0.1:{0}/", FreePort()))
        Listener.Start()
        Threading.Tasks.Task.Run(Sub()
                                     Do
                                         Dim Context As HttpListenerContext = Listener.GetContext()
                                         Threading.Tasks.Task.Run(Sub()
                                                                      Try
                                                                          Context.Response.ContentLength64 = 20 * 65536
                                                                          For Block As Integer = 1 To 20
                                                                              Context.Response.OutputStream.Write(New Byte(65535) {}, 0, 65536)
                                                                              Threading.Thread.Sleep(100)
                                                                          Next
                                                                          Context.Response.Close()
                                                                      Catch ex As Exception
                                                                      End Try
                                                                  End Sub)
                                     Loop
                                 End Sub)
        Return Listener.Prefixes.First() & "packages/slow.msi"
    End Function

    Public Shared Function Find(Of T As Windows.Forms.Control)(ByVal Form As Windows.Forms.Form, ByVal Name As String) As T
        Return CType(Form.Controls.Find(Name, True)(0), T)
    End Function

    Public Shared ReadOnly Property RepositoryRoot() As String
        Get
            Dim Folder As String = AppDomain.CurrentDomain.BaseDirectory
            Do Until Directory.Exists(Path.Combine(Folder, "stubs", "Updates"))
                Folder = Path.GetDirectoryName(Folder.TrimEnd(Path.DirectorySeparatorChar))
            Loop
            Return Folder
        End Get
    End Property

    Private Shared Function FreePort() As Integer
        Dim Listener As New TcpListener(IPAddress.Loopback, 0)
        Listener.Start()
        FreePort = CType(Listener.LocalEndpoint, IPEndPoint).Port
        Listener.Stop()
    End Function

    ''' <summary>
    ''' Points the App.config setting that UpdatesManager reads at this test's server. Under Mono the first
    ''' web service proxy of a process hands the configuration over to System.Web, whose AppSettings in a
    ''' test host is one cached, empty collection: the value is set in it.
    ''' </summary>
    Private Shared Sub SetServiceUrl(ByVal Url As String)
        Using Proxy As New DynaUpdaterService.UpdateService()
        End Using
        Dim Settings As Specialized.NameValueCollection = ConfigurationManager.AppSettings
        GetType(Specialized.NameObjectCollectionBase).GetProperty("IsReadOnly", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Settings, False)
        Settings("UpdateServiceUrl") = Url
    End Sub

    Private Shared Sub SetField(ByVal Type As Type, ByVal Target As Object, ByVal Name As String, ByVal Value As Object)
        Type.GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static).SetValue(Target, Value)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Server IsNot Nothing Then
            Server.Stop()
        End If
        For Each Listener As TraceListener In Trace.Listeners.OfType(Of TextWriterTraceListener)().ToArray()
            Trace.Listeners.Remove(Listener)
            Listener.Close()
        Next
        Manager.Dispose()
        Directory.Delete(Path.GetDirectoryName(Path.GetDirectoryName(Manager.DataPath)), True)
        Directory.Delete(Root, True)
    End Sub

End Class
