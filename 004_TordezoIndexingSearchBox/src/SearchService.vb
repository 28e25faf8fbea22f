' Answers search queries by building a URL from a base value read from the current user's registry
' and returning the raw HTTP response stream of XML results.
Imports System.IO
Imports System.Net
Imports System.ServiceModel
Imports Microsoft.Win32

Public Class SearchService : Implements ISearchService

    ''' <summary>
    ''' Read once, when the class is first used, so later registry changes are not picked up.
    ''' </summary>
    Private Shared _searchUrl As String = _
        CStr(Registry.GetValue("HKEY_CURRENT_USER\Software\Google\Google Desktop\" & _
        "API", "search_url", ""))

    Public Shared Function GetSearchUri(ByVal query As String, _
            ByVal startIndex As Integer) As Uri

        ' The escaped query is appended straight to the base, e.g. query "a b" at start 10 appends
        ' "a%20b&format=xml&start=10".
        Return New Uri(_searchUrl & Uri.EscapeDataString(query) & _
            "&format=xml&start=" & startIndex)

    End Function

    Public Function Search(ByVal Query As String, ByVal StartIndex As Integer) _
            As Stream Implements ISearchService.Search

        Dim searchUri As Uri = GetSearchUri(Query, StartIndex)

        Dim req As HttpWebRequest
        Dim resp As HttpWebResponse

        req = CType(WebRequest.Create(searchUri), HttpWebRequest)
        resp = CType(req.GetResponse(), HttpWebResponse)

        ' The caller receives the open response stream and must close it to release the response.
        Return resp.GetResponseStream()

    End Function


End Class
