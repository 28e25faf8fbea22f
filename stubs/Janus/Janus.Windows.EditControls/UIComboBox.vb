' Stand-in for Janus.Windows.EditControls.UIComboBox, UIComboBoxItem and ComboStyle of the
' third-party Janus controls: a WinForms ComboBox holding UIComboBoxItem (text shown, value kept),
' selected by value through SelectedValue.
Public Enum ComboStyle
    Combo
    DropDownList
End Enum

Public Class UIComboBoxItem
    Public Sub New(ByVal text As String, ByVal value As Object)
        Me.Text = text
        Me.Value = value
    End Sub

    Public Property Text As String
    Public Property Value As Object

    Public Overrides Function ToString() As String
        Return Text
    End Function
End Class

Public Class UIComboBox
    Inherits ComboBox

    Public Property VisualStyle As Janus.Windows.UI.VisualStyle

    Public Property ComboStyle As ComboStyle
        Get
            Return If(DropDownStyle = ComboBoxStyle.DropDownList, ComboStyle.DropDownList, ComboStyle.Combo)
        End Get
        Set(ByVal value As ComboStyle)
            DropDownStyle = If(value = ComboStyle.DropDownList, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
        End Set
    End Property

    Public Shadows ReadOnly Property SelectedItem As UIComboBoxItem
        Get
            Return TryCast(MyBase.SelectedItem, UIComboBoxItem)
        End Get
    End Property

    ''' <summary>
    ''' The value of the selected item. Setting it selects the first item holding an equal value, or
    ''' none when no item holds it.
    ''' </summary>
    Public Shadows Property SelectedValue As Object
        Get
            If SelectedItem Is Nothing Then Return Nothing
            Return SelectedItem.Value
        End Get
        Set(ByVal value As Object)
            Dim i As Integer
            For i = 0 To Items.Count - 1
                Dim item As UIComboBoxItem = TryCast(Items(i), UIComboBoxItem)
                If item IsNot Nothing AndAlso Object.Equals(item.Value, value) Then
                    SelectedIndex = i
                    Exit Property
                End If
            Next
            SelectedIndex = -1
        End Set
    End Property
End Class
