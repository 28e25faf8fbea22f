' Displays a string of simple HTML as WPF text. Setting HtmlText runs a change callback that
' splits the string with a regex into tags and text runs, builds a new TextBlock from the runs and
' sets it as the control's content. Only <b> and </b> change formatting; any other tag adds no
' text.
Imports System.Windows.Controls
Imports System.Windows
Imports System.Windows.Documents
Imports System.Text.RegularExpressions
Imports System.Web

Public Class HtmlTextBlock : Inherits ContentControl

#Region "HTML Conversion and HtmlText dependency property"

    Private _htmlText As String

    ''' <summary>
    ''' Each match is either one whole tag, with optional attributes and a closing slash, or a run
    ''' of characters up to the next '&lt;'; the second branch can also match empty, which adds
    ''' empty text.
    ''' </summary>
    Private Shared _htmlRegExp As New Regex("(</?\w+((\s+\w+(\s*=\s*(?:"".*?""|'.*?'|[^'"">\s]+))?)+\s*|\s*)/?>)|[^<]*", (RegexOptions.Compiled Or RegexOptions.Singleline Or RegexOptions.IgnoreCase))

    Public Shared ReadOnly HtmlTextProperty As DependencyProperty = DependencyProperty.Register("HtmlText", GetType(String), GetType(HtmlTextBlock), New FrameworkPropertyMetadata(String.Empty, FrameworkPropertyMetadataOptions.Journal Or FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, New PropertyChangedCallback(AddressOf OnHtmlTextPropertyChanged)))

    Private Shared Sub OnHtmlTextPropertyChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)

        Dim tb As New TextBlock()
        ' Bold state is a single flag, not a nesting count, so "<b><b>x</b>y" renders x bold and y
        ' plain.
        Dim isBold As Boolean

        ' A Nothing value is treated as empty and yields an empty TextBlock.
        Dim matches As MatchCollection = _htmlRegExp.Matches(If(CStr(e.NewValue), String.Empty))
        For Each m As Match In matches
            Select Case m.Value
                Case "<b>", "<B>"
                    isBold = True
                Case "</b>", "</B>"
                    isBold = False
                Case Else
                    If m.Value Like "<*>" Then
                        Debug.Assert(False, _
                            "Unhandled HTML tag encountered.")
                    Else
                        ' Text is decoded after splitting on tags, so an entity such as &lt;
                        ' displays as "<" and is never read as a tag.
                        If isBold Then
                            tb.Inlines.Add(New Bold(New Run( _
                                HttpUtility.HtmlDecode(m.Value))))
                        Else
                            tb.Inlines.Add(HttpUtility.HtmlDecode(m.Value))
                        End If
                    End If
            End Select
        Next

        ' The whole content is replaced on every change rather than updated in place.
        CType(d, HtmlTextBlock).Content = tb
    End Sub

    Public Property HtmlText() As String
        Get
            Return CStr(GetValue(HtmlTextProperty))
        End Get
        Set(ByVal value As String)
            SetValue(HtmlTextProperty, value)
        End Set
    End Property

#End Region

End Class
