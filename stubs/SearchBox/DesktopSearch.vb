' Stands in for the desktop search engine that SearchBox's SearchService queries at the address in
' HKCU\Software\Google\Google Desktop\API, value search_url: a small HTTP server on 127.0.0.1 that
' searches one folder (file names and text, case-insensitive) and answers ?q=...&format=xml&start=N
' with <results count="N"><result><url>...</url></result>...</results>, ten results from start (1 = first).
Imports System.IO
Imports System.Net
Imports System.Xml
Imports Microsoft.Win32

Public Module DesktopSearch

    Public Const RegistryPath As String = "Software\Google\Google Desktop\API"

    ' Usage: DesktopSearchStandIn.exe <port> <folder> [/register]
    ' /register points search_url (HKCU) at this server.
    Public Sub Main(ByVal args() As String)
        Dim port As Integer = CInt(args(0))
        Start(port, args(1))
        If Array.IndexOf(args, "/register") >= 0 Then Register(SearchUrl(port))
        Console.WriteLine("Searching " & Path.GetFullPath(args(1)) & " at " & SearchUrl(port))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>The value for search_url: the escaped query is appended to it.</summary>
    Public Function SearchUrl(ByVal port As Integer) As String
        Return "http://127.0.0.1:" & port & "/search?q="
    End Function

    ''' <summary>Sets search_url in HKCU now (Mono writes the registry files later unless flushed).</summary>
    Public Sub Register(ByVal url As Object)
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(RegistryPath)
            key.SetValue("search_url", url)
            key.Flush()
        End Using
    End Sub

    ''' <summary>Serves searches of folder on 127.0.0.1:port until the listener is stopped.</summary>
    Public Function Start(ByVal port As Integer, ByVal folder As String) As HttpListener
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Dim root As String = Path.GetFullPath(folder)
        Dim worker As New Threading.Thread(Sub() Serve(listener, root))
        worker.IsBackground = True
        worker.Start()
        Return listener
    End Function

    Private Sub Serve(ByVal listener As HttpListener, ByVal root As String)
        Do While listener.IsListening
            Dim context As HttpListenerContext
            Try
                context = listener.GetContext()
            Catch ex As HttpListenerException
                Exit Do
            Catch ex As ObjectDisposedException
                Exit Do
            End Try
            Dim query As String = If(context.Request.QueryString("q"), "")
            Dim start As Integer
            Integer.TryParse(context.Request.QueryString("start"), start)
            Answer(context.Response, Search(root, query), Math.Max(start, 1))
        Loop
    End Sub

    ''' <summary>Files under root whose name or text holds every word of query, in path order.</summary>
    Public Function Search(ByVal root As String, ByVal query As String) As List(Of String)
        Dim words() As String = query.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
        Dim found As New List(Of String)
        If words.Length = 0 Then Return found
        For Each file As String In Directory.GetFiles(root, "*", SearchOption.AllDirectories)
            Dim text As String = Path.GetFileName(file)
            Try
                text &= ControlChars.Lf & IO.File.ReadAllText(file)
            Catch ex As IOException
            Catch ex As UnauthorizedAccessException
            End Try
            If Array.TrueForAll(words, Function(w) text.IndexOf(w, StringComparison.OrdinalIgnoreCase) >= 0) Then
                found.Add(file)
            End If
        Next
        found.Sort(StringComparer.Ordinal)
        Return found
    End Function

    Private Sub Answer(ByVal response As HttpListenerResponse, ByVal found As List(Of String), ByVal start As Integer)
        response.ContentType = "text/xml; charset=utf-8"
        Using writer As XmlWriter = XmlWriter.Create(response.OutputStream, New XmlWriterSettings With {.Encoding = New Text.UTF8Encoding(False)})
            writer.WriteStartElement("results")
            writer.WriteAttributeString("count", found.Count.ToString())
            For i As Integer = start - 1 To Math.Min(found.Count, start + 9) - 1
                writer.WriteStartElement("result")
                writer.WriteElementString("url", New Uri(found(i)).AbsoluteUri)
                writer.WriteEndElement()
            Next
            writer.WriteEndElement()
        End Using
        response.Close()
    End Sub

End Module
