' Stand-in for the update service (the SOAP 1.1 web service DynaUpdaterService/UpdateService.asmx that
' 003 Updates calls through its UpdateService proxy). It answers GetUpdates(CustomerID, ProductID, LangID)
' from a folder of update descriptions and serves the packages they name over HTTP, on 127.0.0.1 only.
'
' Folder layout: <folder>\<ProductID>\*.xml, each file holding one update element (attributes ID, ProductID,
' MSIProductCode, MSIPatchCode, MSIExeComponentCode, Version, DependencyVersion, Description, Location,
' Properties, Processes, Details). "{server}" in a Location becomes this server's host:port. Packages are
' served from the packages folder (default <folder>\packages) under /packages/<file name>.

Imports System.Globalization
Imports System.Text

Public Class UpdateServer

    Private Const ServiceNamespace As String = "http://updates.example/DynaUpdater"
    Private Const SoapNamespace As String = "http://schemas.xmlsoap.org/soap/envelope/"

    Private ReadOnly m_Folder As String
    Private ReadOnly m_Packages As String
    Private ReadOnly m_Port As Integer
    Private ReadOnly m_Listener As New HttpListener()

    Public Sub New(ByVal Port As Integer, ByVal Folder As String, Optional ByVal Packages As String = Nothing)
        m_Port = Port
        m_Folder = Path.GetFullPath(Folder)
        m_Packages = Path.GetFullPath(If(Packages, Path.Combine(Folder, "packages")))
        m_Listener.Prefixes.Add(String.Format("http://127.0.0.1:{0}/", Port))
    End Sub

    ''' <summary>The address the updater's UpdateServiceUrl setting points at.</summary>
    Public ReadOnly Property Url() As String
        Get
            Return String.Format("http://127.0.0.1:{0}/DynaUpdaterService/UpdateService.asmx", m_Port)
        End Get
    End Property

    Public Sub Start()
        m_Listener.Start()
        m_Listener.BeginGetContext(AddressOf OnContext, Nothing)
    End Sub

    Public Sub [Stop]()
        m_Listener.Close()
    End Sub

    Private Sub OnContext(ByVal Result As IAsyncResult)
        Dim Context As HttpListenerContext
        Try
            Context = m_Listener.EndGetContext(Result)
            m_Listener.BeginGetContext(AddressOf OnContext, Nothing)
        Catch ex As Exception
            Return ' listener closed
        End Try
        Try
            If Context.Request.HttpMethod = "POST" Then
                AnswerSoap(Context)
            Else
                ServePackage(Context)
            End If
        Catch ex As Exception
            Console.Error.WriteLine(ex.ToString())
            Try
                Context.Response.StatusCode = 500
            Catch
            End Try
        Finally
            Context.Response.Close()
        End Try
    End Sub

    Private Sub AnswerSoap(ByVal Context As HttpListenerContext)
        Dim Request As New XmlDocument()
        Request.Load(Context.Request.InputStream)
        Dim Names As New XmlNamespaceManager(Request.NameTable)
        Names.AddNamespace("s", SoapNamespace)
        Names.AddNamespace("u", ServiceNamespace)
        Dim Operation As XmlNode = Request.SelectSingleNode("/s:Envelope/s:Body/u:GetUpdates", Names)
        If Operation Is Nothing Then
            Send(Context, 500, "text/xml; charset=utf-8", Envelope(String.Format( _
                "<soap:Fault><faultcode>soap:Client</faultcode><faultstring>Unknown operation {0}</faultstring></soap:Fault>", _
                SecurityElementEscape(Context.Request.Headers("SOAPAction")))))
            Return
        End If
        Dim Product As String = Operation.SelectSingleNode("u:ProductID", Names).InnerText
        Dim Result As String = GetUpdates(Product)
        Send(Context, 200, "text/xml; charset=utf-8", Envelope(String.Format( _
            "<GetUpdatesResponse xmlns=""{0}""><GetUpdatesResult>{1}</GetUpdatesResult></GetUpdatesResponse>", _
            ServiceNamespace, SecurityElementEscape(Result))))
    End Sub

    ''' <summary>
    ''' The updates offered to a product: every description in its folder, stamped with this check's time.
    ''' </summary>
    Public Function GetUpdates(ByVal Product As String) As String
        Dim Document As New XmlDocument()
        Dim Root As XmlElement = Document.CreateElement("Updates")
        Root.SetAttribute("LastServerCheck", DateTime.Now.ToString(CultureInfo.InvariantCulture))
        Document.AppendChild(Root)
        Dim ProductFolder As String = Path.Combine(m_Folder, Product)
        If Product.IndexOfAny(Path.GetInvalidFileNameChars()) < 0 AndAlso Directory.Exists(ProductFolder) Then
            Dim Files As String() = Directory.GetFiles(ProductFolder, "*.xml")
            Array.Sort(Files, StringComparer.Ordinal)
            For Each FileName As String In Files
                Dim Description As New XmlDocument()
                Description.Load(FileName)
                Dim Update As XmlElement = CType(Document.ImportNode(Description.DocumentElement, True), XmlElement)
                Update.SetAttribute("Location", Update.GetAttribute("Location").Replace("{server}", "127.0.0.1:" & m_Port))
                Root.AppendChild(Update)
            Next
        End If
        Return Document.OuterXml
    End Function

    Private Sub ServePackage(ByVal Context As HttpListenerContext)
        Dim Local As String = Context.Request.Url.AbsolutePath
        Dim Name As String = Path.GetFileName(Uri.UnescapeDataString(Local))
        Dim FileName As String = Path.Combine(m_Packages, Name)
        If Not Local.StartsWith("/packages/") OrElse Name = String.Empty OrElse Not File.Exists(FileName) Then
            Send(Context, 404, "text/plain", "Not found")
            Return
        End If
        Context.Response.StatusCode = 200
        Context.Response.ContentType = "application/octet-stream"
        Using Package As FileStream = File.OpenRead(FileName)
            Context.Response.ContentLength64 = Package.Length
            If Context.Request.HttpMethod <> "HEAD" Then
                Package.CopyTo(Context.Response.OutputStream)
            End If
        End Using
    End Sub

    Private Shared Function Envelope(ByVal Body As String) As String
        Return "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""" & SoapNamespace & """><soap:Body>" & Body & "</soap:Body></soap:Envelope>"
    End Function

    Private Shared Function SecurityElementEscape(ByVal Text As String) As String
        Return Security.SecurityElement.Escape(If(Text, String.Empty))
    End Function

    Private Shared Sub Send(ByVal Context As HttpListenerContext, ByVal Status As Integer, ByVal ContentType As String, ByVal Text As String)
        Dim Bytes As Byte() = Encoding.UTF8.GetBytes(Text)
        Context.Response.StatusCode = Status
        Context.Response.ContentType = ContentType
        Context.Response.ContentLength64 = Bytes.Length
        Context.Response.OutputStream.Write(Bytes, 0, Bytes.Length)
    End Sub

End Class

Public Module Program

    ''' <summary>UpdateServer.exe port folder [packages-folder]: serves until stopped.</summary>
    Public Sub Main(ByVal Args As String())
        If Args.Length < 2 Then
            Console.Error.WriteLine("usage: UpdateServer.exe <port> <update-descriptions-folder> [<packages-folder>]")
            Environment.Exit(2)
        End If
        Dim Server As New UpdateServer(Integer.Parse(Args(0)), Args(1), If(Args.Length > 2, Args(2), Nothing))
        Server.Start()
        Console.WriteLine("Update service on {0}", Server.Url)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

End Module
