Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Xml
Imports Microsoft.Win32
Imports Tordezo.Indexing.SearchBox
Imports DesktopSearchStandIn
Imports Xunit

' Starts the desktop search stand-in on a free port over a folder with twelve "ledger" matches (eleven
' by text in another case, one by file name alone), points search_url at it before SearchService is
' first touched (it reads the value once per process), and hosts SearchServer at the config's
' ServerAddress; stops both and restores search_url at the end.
Public Class SearchFixture : Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "SearchBoxTests-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly SearchUrl As String
    Private ReadOnly _oldSearchUrl As Object = Registry.GetValue("HKEY_CURRENT_USER\" & DesktopSearch.RegistryPath, "search_url", Nothing)
    Private ReadOnly _standIn As HttpListener
    Private ReadOnly _server As New SearchServer

    Public Sub New()
        Directory.CreateDirectory(Folder)
        For i As Integer = 1 To 11
            File.WriteAllText(Path.Combine(Folder, "note" & i.ToString("00") & ".txt"), "Tordezo Ledger entry " & i)
        Next
        File.WriteAllText(Path.Combine(Folder, "LEDGER-summary.bin"), "x")
        File.WriteAllText(Path.Combine(Folder, "other.txt"), "nothing here")
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        _standIn = DesktopSearch.Start(port, Folder)
        SearchUrl = DesktopSearch.SearchUrl(port)
        DesktopSearch.Register(SearchUrl)
        _server.StartService()
    End Sub

    Public Function UrlOf(ByVal name As String) As String
        Return New Uri(Path.Combine(Folder, name)).AbsoluteUri
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _server.StopService()
        _standIn.Close()
        If _oldSearchUrl IsNot Nothing Then DesktopSearch.Register(_oldSearchUrl)
        Directory.Delete(Folder, True)
    End Sub
End Class

Public Class SearchTests : Implements IClassFixture(Of SearchFixture)

    Private ReadOnly _fixture As SearchFixture

    Public Sub New(ByVal fixture As SearchFixture)
        _fixture = fixture
    End Sub

    ' The count attribute and the urls, as the search window reads them.
    Private Shared Function Urls(ByVal results As Stream, ByRef count As Integer) As List(Of String)
        Dim document As New XmlDocument
        Using results
            document.Load(results)
        End Using
        count = CInt(document.SelectSingleNode("//results").Attributes.GetNamedItem("count").Value)
        Dim found As New List(Of String)
        For Each node As XmlNode In document.SelectNodes("//result")
            found.Add(node.SelectSingleNode("url").InnerText)
        Next
        Return found
    End Function

    <Fact>
    Public Sub SearchesThroughTheServer()
        Dim client As New SearchClient
        Dim count As Integer
        Dim found As List(Of String) = Urls(client.Search("LEDGER entry", 11), count)
        client.Close()
        Assert.Equal(11, count)
        Assert.Equal({_fixture.UrlOf("note11.txt")}, found)
    End Sub

    <Fact>
    Public Sub SearchesLocallyTenFromStart()
        Dim count As Integer
        Dim found As List(Of String) = Urls(New SearchService().Search("ledger", 1), count)
        Assert.Equal(12, count)
        Assert.Equal(10, found.Count)
        Assert.Equal(_fixture.UrlOf("LEDGER-summary.bin"), found(0))
        Assert.Equal(_fixture.UrlOf("note09.txt"), found(9))
    End Sub

    <Fact>
    Public Sub GetSearchUriEscapesQueryAndAppendsStart()
        Assert.Equal(_fixture.SearchUrl & "a%20b%26c&format=xml&start=11", SearchService.GetSearchUri("a b&c", 11).AbsoluteUri)
    End Sub
End Class

Public Class HotKeyTests

    ' Here the atom cannot be created (Mono has no kernel32 GlobalAddAtom), so registration fails.
    <Fact>
    Public Sub RegisterGlobalHotKeyReportsFailure()
        Using form As New Windows.Forms.Form
            Assert.False(New HotKey().RegisterGlobalHotKey(form, Windows.Forms.Keys.S, HotKey.MOD_WIN))
        End Using
    End Sub
End Class
