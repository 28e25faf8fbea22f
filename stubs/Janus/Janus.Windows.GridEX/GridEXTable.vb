' Stand-in for the layout classes of the third-party Janus GridEX grid (Janus.Windows.GridEX):
' GridEXTable with its columns, groups, sort keys and preview row, GridEXColumn with its value list
' and image, GridEXGroup, GridEXSortKey, GridEXValueListItem and GridEXFormatStyle.
Imports System.Collections.ObjectModel

Public Class GridEXFormatStyle
    Public Property ForeColor As Color = Color.Empty
    ''' <summary>How much of the style's colour is blended over the cell (0 to 1).</summary>
    Public Property Blend As Single = 1
End Class

Public Class GridEXValueListItem
    Public Sub New(ByVal value As Object, ByVal text As String)
        Me.Value = value
        Me.Text = text
    End Sub

    Public Property Value As Object
    Public Property Text As String
End Class

Public Class GridEXValueListItemCollection
    Inherits Collection(Of GridEXValueListItem)

    ''' <summary>The text of the first item holding value; a value not in the list shows no text.</summary>
    Friend Function TextOf(ByVal value As Object) As String
        For Each item As GridEXValueListItem In Me
            If Object.Equals(item.Value, value) Then Return item.Text
        Next
        Return ""
    End Function
End Class

''' <summary>A column, bound by its Key to the property of that name of each bound object.</summary>
Public Class GridEXColumn
    Public Sub New()
    End Sub

    Public Sub New(ByVal key As String, ByVal columnType As ColumnType)
        Me.Key = key
        Me.ColumnType = columnType
    End Sub

    Public Property Key As String = ""
    Public Property Visible As Boolean = True
    Public Property ColumnType As ColumnType = ColumnType.Text
    Public Property EditType As EditType = EditType.TextBox
    Public Property CheckBoxAlignment As CheckBoxAlignment = CheckBoxAlignment.Near
    Public Property Width As Integer = 100
    Public Property Selectable As Boolean = True
    Public ReadOnly Property CellStyle As New GridEXFormatStyle
    Public Property HasValueList As Boolean
    Public ReadOnly Property ValueList As New GridEXValueListItemCollection
    ''' <summary>Shown in every cell of an Image column.</summary>
    Public Property Image As Image
End Class

Public Class GridEXColumnCollection
    Inherits Collection(Of GridEXColumn)

    Public Overloads Function Add() As GridEXColumn
        Return Add("", ColumnType.Text)
    End Function

    Public Overloads Function Add(ByVal key As String, ByVal columnType As ColumnType) As GridEXColumn
        Dim column As New GridEXColumn(key, columnType)
        Add(column)
        Return column
    End Function

    Default Public Overloads ReadOnly Property Item(ByVal key As String) As GridEXColumn
        Get
            For Each column As GridEXColumn In Me
                If String.Equals(column.Key, key, StringComparison.OrdinalIgnoreCase) Then Return column
            Next
            Return Nothing
        End Get
    End Property
End Class

''' <summary>Records are grouped by the column's value, each group under a header row.</summary>
Public Class GridEXGroup
    Public Sub New(ByVal column As GridEXColumn)
        Me.Column = column
        GroupPrefix = column.Key & ": "
    End Sub

    Public ReadOnly Property Column As GridEXColumn
    ''' <summary>Written before the group's value in its header row.</summary>
    Public Property GroupPrefix As String

    ''' <summary>Groups are always shown expanded by this stand-in, so there is nothing to open.</summary>
    Public Sub Expand()
    End Sub
End Class

Public Class GridEXGroupCollection
    Inherits Collection(Of GridEXGroup)
End Class

Public Class GridEXSortKey
    Public Sub New(ByVal column As GridEXColumn, Optional ByVal sortOrder As SortOrder = SortOrder.Ascending)
        Me.Column = column
        Me.SortOrder = sortOrder
    End Sub

    Public ReadOnly Property Column As GridEXColumn
    Public ReadOnly Property SortOrder As SortOrder
End Class

Public Class GridEXSortKeyCollection
    Inherits Collection(Of GridEXSortKey)
End Class

Public Class GridEXTable
    Public ReadOnly Property Columns As New GridEXColumnCollection
    Public ReadOnly Property Groups As New GridEXGroupCollection
    Public ReadOnly Property SortKeys As New GridEXSortKeyCollection
    Public Property ColumnSetHeaders As InheritableBoolean
    ''' <summary>Shows, under each record, the text of its PreviewRowMember property.</summary>
    Public Property PreviewRow As Boolean
    Public Property PreviewRowMember As String = ""
    Public Property PreviewRowLeftMargin As Integer
End Class
