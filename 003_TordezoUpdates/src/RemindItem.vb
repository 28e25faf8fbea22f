''' <summary>
''' One choice of UpdatesLater's "remind me" list: the text shown and the delay in milliseconds.
''' </summary>
Public Class RemindItem

    Private m_Text As String
    Private m_Value As Integer

    Public Sub New(ByVal Text As String, ByVal Value As Integer)
        m_Text = Text
        m_Value = Value
    End Sub

    Public ReadOnly Property Value() As Integer
        Get
            Return m_Value
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return m_Text
    End Function

End Class
