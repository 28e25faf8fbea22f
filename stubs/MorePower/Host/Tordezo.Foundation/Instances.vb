' Stands in for the host's Tordezo.Foundation library: the running application (path, languages, company
' database, messages, security, form texts, licensing) as MorePower reaches it through Instances.
Imports Mono.Data.Sqlite

Public Class Instances
    Public Shared Property Application() As CApplication
    Public Shared Property Resources() As New CResources
End Class

Public Enum LanguageIDEnum
    neEnglish = 0
    neFrench = 1
End Enum

''' <summary>The application object the host program sets up on its data folder.</summary>
Public Class CApplication
    Public Sub New(ByVal folder As String)
        Path = IO.Path.GetFullPath(folder).TrimEnd(IO.Path.DirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
        Database = New CDatabase(Path & "Company.db")
    End Sub

    ''' <summary>The program folder, ending with a separator.</summary>
    Public ReadOnly Property Path() As String
    Public ReadOnly Property Database() As CDatabase
    Public ReadOnly Property Languages() As New CLanguages
    Public ReadOnly Property Security() As New CSecurity
    Public ReadOnly Property Utils() As New CFormUtils
    Public ReadOnly Property Licensing() As New CLicensing
    Public Property Title() As String = "Tordezo Accounting"
    Public Property AppObject() As CAppObject

    ''' <summary>Answers ShowMessage in place of the message box when set (text, buttons → answer).</summary>
    Public Property MessageHandler() As Func(Of String, MessageBoxButtons, DialogResult)

    Public Function ShowMessage(ByVal text As String, Optional ByVal caption As String = Nothing, Optional ByVal buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional ByVal icon As MessageBoxIcon = MessageBoxIcon.None, Optional ByVal defaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1) As DialogResult
        If MessageHandler IsNot Nothing Then
            Return MessageHandler(text, buttons)
        End If
        Return MessageBox.Show(text, If(caption, Title), buttons, icon, defaultButton)
    End Function
End Class

Public Class CAppObject
    ''' <summary>The program's version, "major.minor.build".</summary>
    Public Property Version() As String = "3.3.0"
End Class

Public Class CSecurity
    ''' <summary>The signed-in user; Nothing when security is off.</summary>
    Public Property CurrentUser() As CUser
End Class

Public Class CUser
    Public Property PowerUser() As Boolean
End Class

Public Class CLicensing
    Public ReadOnly Property ProductInfo() As New CProductInfo
End Class

Public Class CProductInfo
    ''' <summary>The customer number of this installation.</summary>
    Public Property Customer() As Integer
End Class

Public Class CLanguages
    Public Property LanguageID() As LanguageIDEnum = LanguageIDEnum.neEnglish

    Public Function GetLCIDFromLangID(ByVal languageID As LanguageIDEnum) As String
        Return If(languageID = LanguageIDEnum.neFrench, "1036", "1033")
    End Function

    Public ReadOnly Property LCID() As String
        Get
            Return GetLCIDFromLangID(LanguageID)
        End Get
    End Property

    ''' <summary>
    ''' Text kept in a data file for both languages, "English|Français", gives the part of the current
    ''' language; text with one part is the same in both.
    ''' </summary>
    Public Function GetLangFromXML(ByVal text As String, ByVal trimText As Boolean, ByVal defaultText As Object) As String
        Dim parts() As String = text.Split("|"c)
        Dim result As String = parts(Math.Min(CInt(LanguageID), parts.Length - 1))
        Return If(trimText, result.Trim(), result)
    End Function
End Class

''' <summary>The company database: parameter tables in an SQLite file.</summary>
Public Class CDatabase
    Private ReadOnly _connection As SqliteConnection

    Public Sub New(ByVal fileName As String)
        Me.FileName = fileName
        _connection = New SqliteConnection("Data Source=" & fileName)
        _connection.Open()
        For Each table As String In New String() {"DynaPhoenixParams", "DynaParams", "CustomSettings"}
            GetNewCommandObject("CREATE TABLE IF NOT EXISTS " & table & " (ParamName TEXT PRIMARY KEY, ParamValue TEXT)").ExecuteNonQuery()
        Next
    End Sub

    Public ReadOnly Property FileName() As String

    Public Function GetNewCommandObject(ByVal sql As String) As Data.IDbCommand
        Dim command As SqliteCommand = _connection.CreateCommand()
        command.CommandText = sql
        Return command
    End Function

    Public Function GetParam(ByVal name As String, ByVal defaultValue As String, ByVal table As String) As String
        Using command As Data.IDbCommand = GetNewCommandObject("SELECT ParamValue FROM " & table & " WHERE ParamName = @Name")
            command.Parameters.Add(New SqliteParameter("@Name", name))
            Dim value As Object = command.ExecuteScalar()
            Return If(value Is Nothing OrElse IsDBNull(value), defaultValue, CStr(value))
        End Using
    End Function

    Public Sub SetParam(ByVal name As String, ByVal value As String, ByVal table As String)
        Using command As Data.IDbCommand = GetNewCommandObject("INSERT OR REPLACE INTO " & table & " (ParamName, ParamValue) VALUES (@Name, @Value)")
            command.Parameters.Add(New SqliteParameter("@Name", name))
            command.Parameters.Add(New SqliteParameter("@Value", value))
            command.ExecuteNonQuery()
        End Using
    End Sub
End Class

''' <summary>Texts of the host's language table, by id, per project (an embedded "id=text" file).</summary>
Public Class CResources
    Private ReadOnly _texts As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)

    Public Function GetText(ByVal id As String, ByVal project As String) As String
        If Not _texts.ContainsKey(project) Then
            Dim table As New Dictionary(Of String, String)
            Using stream As IO.Stream = GetType(CResources).Assembly.GetManifestResourceStream("Tordezo.Foundation." & project & ".txt"), reader As New IO.StreamReader(stream)
                Do While reader.Peek() >= 0
                    Dim line As String = reader.ReadLine()
                    Dim mark As Integer = line.IndexOf("="c)
                    If mark > 0 Then table(line.Substring(0, mark)) = line.Substring(mark + 1).Replace("\n", vbCrLf)
                Loop
            End Using
            _texts(project) = table
        End If
        Dim text As String = Nothing
        If _texts(project).TryGetValue(id, text) Then Return text
        Return "#" & id
    End Function
End Class

Public Class CFormUtils
    ''' <summary>Gives every control tagged "Lng=N" the text N of the project's language table.</summary>
    Public Sub InitializeForm(ByVal form As Control, ByVal project As String)
        Dim tag As String = TryCast(form.Tag, String)
        If tag IsNot Nothing AndAlso tag.StartsWith("Lng=", StringComparison.OrdinalIgnoreCase) Then
            form.Text = Instances.Resources.GetText(tag.Substring(4), project)
        End If
        For Each child As Control In form.Controls
            InitializeForm(child, project)
        Next
    End Sub
End Class
