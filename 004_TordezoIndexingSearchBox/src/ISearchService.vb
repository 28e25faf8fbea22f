Imports System.ServiceModel

<ServiceContract(Namespace:="http://Tordezo.Indexing.SearchBox")> _
Public Interface ISearchService
    ''' <summary>
    ''' The reply is a raw stream; the search window loads it as XML, with StartIndex counting from
    ''' 1.
    ''' </summary>
    <OperationContract()> _
    Function Search(ByVal Query As String, ByVal StartIndex As Integer) As IO.Stream
End Interface
