' Stands in for the host's DynaDataLib library: a connection to a company database (here an SQLite file
' through Mono.Data.Sqlite) that runs SQL with positional parameters.
Imports Mono.Data.Sqlite

Public Class CConnection
    Private _connection As SqliteConnection

    Public Sub New(ByVal fileName As String)
        _connection = New SqliteConnection("Data Source=" & fileName)
        _connection.Open()
    End Sub

    Public ReadOnly Property Connected() As Boolean
        Get
            Return _connection IsNot Nothing AndAlso _connection.State = Data.ConnectionState.Open
        End Get
    End Property

    ''' <summary>Runs sql; parameters bind in order to its @placeholders. Returns the rows affected.</summary>
    Public Function Execute(ByVal sql As String, Optional ByVal recordsAffected As Object = Nothing, Optional ByVal options As Object = Nothing, Optional ByVal timeout As Object = Nothing, Optional ByVal parameters As Object() = Nothing) As Integer
        Using command As SqliteCommand = _connection.CreateCommand()
            command.CommandText = sql
            If parameters IsNot Nothing Then
                Dim placeholders As Text.RegularExpressions.MatchCollection = Text.RegularExpressions.Regex.Matches(sql, "@\w+")
                For i As Integer = 0 To parameters.Length - 1
                    command.Parameters.Add(New SqliteParameter(placeholders(i).Value, parameters(i)))
                Next
            End If
            Return command.ExecuteNonQuery()
        End Using
    End Function

    Public Sub CloseConnection()
        _connection.Close()
        _connection = Nothing
    End Sub
End Class
