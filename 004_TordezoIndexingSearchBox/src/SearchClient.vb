''' <summary>
''' Client proxy for ISearchService that forwards each Search call over its configured channel and
''' returns the result stream.
''' </summary>
Public Class SearchClient : Inherits ServiceModel.ClientBase(Of ISearchService)
    Implements ISearchService

    Public Function Search(ByVal Query As String, ByVal StartIndex As Integer) As IO.Stream Implements ISearchService.Search
        Return Channel.Search(Query, StartIndex)
    End Function
End Class
