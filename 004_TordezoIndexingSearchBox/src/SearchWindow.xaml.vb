Imports System.Windows
Imports System.Windows.Data

''' <summary>
''' Each search fetches a page of up to ten results, either by pointing the XML data provider at a
''' search URI or by loading a document returned by the search service. The provider's DataChanged
''' handler then writes the result summary and shows the paging links.
''' </summary>
Public Class SearchWindow
    Private _startTime As DateTime
    Private _searchDuration As Double
    ''' <summary>
    ''' Position of the first result on the current page, counting from 1; it only changes by 1 on a
    ''' new search or by steps of 10 when paging.
    ''' </summary>
    Private _searchStartIndex As Integer
    ''' <summary>
    ''' WithEvents is needed so that DataChanged reaches the handler below; the field is set in the
    ''' constructor from the window resources.
    ''' </summary>
    Private WithEvents _searchResults As XmlDataProvider

    Public Sub New()
        InitializeComponent()
        _searchResults = DirectCast(Resources("SearchResults"), XmlDataProvider)
    End Sub


    Private Sub ResultsListView_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles ResultsListView.MouseDoubleClick
        If ResultsListView.SelectedItem IsNot Nothing Then
            Dim selectedItem As Xml.XmlElement = DirectCast(ResultsListView.SelectedItem, Xml.XmlElement)
            ' Hands the text of the result's url element to the shell, which opens it with the
            ' default handler.
            Process.Start(selectedItem.SelectSingleNode("url").InnerText)
        End If
    End Sub

    Private Sub SearchWindow_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        QueryTextBox.Focus()
        QueryTextBox.SelectAll()
        Activate()
    End Sub

    Private Sub SearchWindow_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Cancelling keeps the window alive so that the tray icon and the hot key can show it
        ' again; Escape and minimizing end up here too.
        e.Cancel = True
        Hide()
    End Sub

    Private Sub SearchWindow_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.KeyUp

        If e.Key = Input.Key.Escape Then
            Close()
        End If
    End Sub

    Private Sub SearchWindow_StateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.StateChanged
        If Me.WindowState = Windows.WindowState.Minimized Then
            Close()
        End If
    End Sub

    Private Sub SearchButton_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles SearchButton.Click
        ' Empty queries are ignored, and a new query always restarts at result 1.
        If QueryTextBox.Text.Length > 0 Then
            _searchStartIndex = 1
            StartSearch()
        End If
    End Sub

    Private Sub StartSearch()
        ResultsMessage.Text = "Searching..."
        PreviousPageTextBlock.Visibility = Windows.Visibility.Collapsed
        NextPageTextBlock.Visibility = Windows.Visibility.Collapsed

        ' DataChanged reads this timestamp to work out how long the search took.
        _startTime = DateTime.Now

        Try
            ' The setting is a string that is converted to Boolean here. When it is true, the
            ' provider fetches the URI itself; otherwise the document is read from the service,
            ' and errors from that call land in the Catch below.
            If Configuration.ConfigurationManager.AppSettings("LocalSearch") Then
                _searchResults.Source = SearchService.GetSearchUri(QueryTextBox.Text, _searchStartIndex)
            Else
                _searchResults.Document = GetResultsFromService()
            End If
        Catch ex As Exception
            ' No search engine is registered, or the search server failed or did not answer XML.
            ResultsMessage.Text = "Search failed."
        End Try
    End Sub

    Private Function GetResultsFromService() As Xml.XmlDocument
        Dim searchClient As New SearchClient()
        Dim reader As Xml.XmlTextReader = Nothing
        Dim document As New Xml.XmlDocument
        Try
            ' The Finally block closes both the reader and the client even when Load throws; the
            ' exception still propagates to StartSearch.
            reader = New Xml.XmlTextReader(searchClient.Search(QueryTextBox.Text, _searchStartIndex))
            document.Load(reader)
        Finally
            If reader IsNot Nothing Then reader.Close()
            searchClient.Close()
        End Try

        Return document
    End Function

    Private Sub _searchResults_DataChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _searchResults.DataChanged
        _searchDuration = (DateTime.Now - _startTime).TotalSeconds

        ' The provider has no document when the search request failed or its reply was not XML.
        If _searchResults.Document Is Nothing Then
            ResultsMessage.Text = "Search failed."
            Return
        End If
        Dim resultCount As Integer = CInt(_searchResults.Document.SelectSingleNode("//results").Attributes.GetNamedItem("count").Value)
        ' Example: start 11 with a count of 15 gives "Results 11 - 15 of 15"; a count of 0 with
        ' start 1 gives "0 - 0 of 0".
        Dim firstResultIndex As Integer = Math.Min(_searchStartIndex, resultCount)
        Dim lastResultIndex As Integer = Math.Min(resultCount, _searchStartIndex + 9)
        ResultsMessage.Text = String.Format("Results {0} - {1} of {2} ({3} seconds)", firstResultIndex, lastResultIndex, resultCount, _searchDuration)
        If _searchStartIndex > 1 Then
            PreviousPageTextBlock.Visibility = Windows.Visibility.Visible
        Else
            PreviousPageTextBlock.Visibility = Windows.Visibility.Collapsed
        End If
        ' The Next link appears only when results lie past this page. For example, start 1 with a
        ' count of 25 gives a last index of 10, which is below 25.
        If lastResultIndex < resultCount Then
            NextPageTextBlock.Visibility = Windows.Visibility.Visible
        Else
            NextPageTextBlock.Visibility = Windows.Visibility.Collapsed
        End If
    End Sub

    Private Sub NextPageHyperlink_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles NextPageHyperlink.Click
        ' This runs only while the Next link is visible, which means further results exist.
        _searchStartIndex += 10
        StartSearch()
    End Sub

    Private Sub PreviousPageHyperlink_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles PreviousPageHyperlink.Click
        ' The Previous link shows only when the start is above 1, so stepping back by 10 from 11,
        ' 21 and so on never drops below 1.
        _searchStartIndex -= 10
        StartSearch()
    End Sub
End Class
