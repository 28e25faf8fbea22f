' Stand-in for the row classes and event arguments of the third-party Janus GridEX grid
' (Janus.Windows.GridEX): GridEXRow and its cells (edits kept until EndEdit and then written to the
' bound object), GridEXSelectedItem, ColumnActionEventArgs and EditingCellEventArgs.
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Public Class GridEXRow
    Private ReadOnly _grid As GridEX
    Private ReadOnly _pending As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    Private _editing As Boolean

    Friend Sub New(ByVal grid As GridEX, ByVal dataRow As Object, ByVal rowType As RowType, ByVal groupText As String)
        _grid = grid
        Me.DataRow = dataRow
        Me.RowType = rowType
        Me.GroupText = groupText
    End Sub

    ''' <summary>The bound object shown by this row (Nothing for a group header).</summary>
    Public ReadOnly Property DataRow As Object
    Public ReadOnly Property RowType As RowType
    Friend ReadOnly Property GroupText As String
    Friend Property GridRow As System.Windows.Forms.DataGridViewRow

    Public ReadOnly Property Position As Integer
        Get
            Return GridRow.Index
        End Get
    End Property

    Public ReadOnly Property Cells(ByVal key As String) As GridEXCell
        Get
            Dim column As GridEXColumn = _grid.RootTable.Columns(key)
            If column Is Nothing Then Throw New ArgumentException("No column has the key " & key, NameOf(key))
            Return New GridEXCell(Me, column)
        End Get
    End Property

    ''' <summary>Cell values set from now on are kept until EndEdit.</summary>
    Public Sub BeginEdit()
        _editing = True
    End Sub

    ''' <summary>Writes the values set since BeginEdit to the bound object.</summary>
    Public Sub EndEdit()
        _editing = False
        For Each pair As KeyValuePair(Of String, Object) In _pending
            Dim prop As PropertyDescriptor = FindProperty(DataRow, pair.Key)
            If prop IsNot Nothing Then prop.SetValue(DataRow, pair.Value)
        Next
        _pending.Clear()
    End Sub

    Public Sub CancelEdit()
        _editing = False
        _pending.Clear()
        _grid.FillRow(Me)
    End Sub

    Friend Function GetValue(ByVal column As GridEXColumn) As Object
        If _pending.ContainsKey(column.Key) Then Return _pending(column.Key)
        Return ReadMember(DataRow, column.Key)
    End Function

    Friend Sub SetValue(ByVal column As GridEXColumn, ByVal value As Object)
        _pending(column.Key) = value
        If Not _editing Then EndEdit()
        _grid.FillRow(Me)
    End Sub

    Private Shared Function FindProperty(ByVal item As Object, ByVal member As String) As PropertyDescriptor
        If item Is Nothing OrElse String.IsNullOrEmpty(member) Then Return Nothing
        Return TypeDescriptor.GetProperties(item).Find(member, True)
    End Function

    Friend Shared Function ReadMember(ByVal item As Object, ByVal member As String) As Object
        Dim prop As PropertyDescriptor = FindProperty(item, member)
        If prop Is Nothing Then Return Nothing
        Return prop.GetValue(item)
    End Function
End Class

Public Class GridEXCell
    Friend Sub New(ByVal row As GridEXRow, ByVal column As GridEXColumn)
        Me.Row = row
        Me.Column = column
    End Sub

    Public ReadOnly Property Row As GridEXRow
    Public ReadOnly Property Column As GridEXColumn

    Public Property Value As Object
        Get
            Return Row.GetValue(Column)
        End Get
        Set(ByVal value As Object)
            Row.SetValue(Column, value)
        End Set
    End Property
End Class

Public Class GridEXSelectedItem
    Private ReadOnly _row As GridEXRow

    Friend Sub New(ByVal row As GridEXRow)
        _row = row
    End Sub

    Public ReadOnly Property RowType As RowType
        Get
            Return _row.RowType
        End Get
    End Property

    Public ReadOnly Property Position As Integer
        Get
            Return _row.Position
        End Get
    End Property

    Public Function GetRow() As GridEXRow
        Return _row
    End Function
End Class

Public Class GridEXSelectedItemCollection
    Inherits Collection(Of GridEXSelectedItem)
End Class

Public Class ColumnActionEventArgs
    Inherits EventArgs

    Public Sub New(ByVal column As GridEXColumn)
        Me.Column = column
    End Sub

    Public ReadOnly Property Column As GridEXColumn
End Class

Public Delegate Sub ColumnActionEventHandler(ByVal sender As Object, ByVal e As ColumnActionEventArgs)

''' <summary>Raised before a cell is edited; setting Cancel leaves the cell as it is.</summary>
Public Class EditingCellEventArgs
    Inherits CancelEventArgs

    Public Sub New(ByVal column As GridEXColumn, ByVal value As Object)
        Me.Column = column
        Me.Value = value
    End Sub

    Public ReadOnly Property Column As GridEXColumn
    Public ReadOnly Property Value As Object
End Class

Public Delegate Sub EditingCellEventHandler(ByVal sender As Object, ByVal e As EditingCellEventArgs)
