' Stand-in for Janus.Windows.GridEX.GridEX, the third-party Janus grid, built on a WinForms
' DataGridView. It shows the objects of its DataSource (any IEnumerable) as records, one column per
' visible RootTable column bound by the column's Key, grouped under a header row per value of the
' RootTable's groups, sorted by its sort keys, with a preview line under each record. A check box
' column is edited by a click or Space: EditingCell (cancellable) is raised first, then the cell's
' new value is kept in the row, CellValueChanged is raised, and the value is written to the bound
' object (by UpdateData, or when the edit ends).
Imports System.Windows.Forms

Public Class GridEX
    Inherits DataGridView

    Private Const RecordHeight As Integer = 22

    Private _rootTable As GridEXTable
    Private _dataSource As Object
    Private _borderStyle As BorderStyle = BorderStyle.Sunken
    Private _gridLines As GridLines = GridLines.Both
    Private _selectionMode As SelectionMode = SelectionMode.One
    Private _rowHeaders As InheritableBoolean = InheritableBoolean.Default
    Private _columnHeaders As InheritableBoolean = InheritableBoolean.Default

    ''' <summary>Raised before a cell is edited; setting e.Cancel stops the edit.</summary>
    Public Event EditingCell As EditingCellEventHandler
    ''' <summary>Raised after a cell's value was changed by the user, before it is written to the bound object.</summary>
    Public Shadows Event CellValueChanged As ColumnActionEventHandler

    Public Sub New()
        AllowUserToAddRows = False
        AllowUserToDeleteRows = False
        AllowUserToResizeRows = False
        AllowUserToOrderColumns = False
        MultiSelect = False
        MyBase.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        MyBase.EditMode = DataGridViewEditMode.EditProgrammatically
        BackgroundColor = SystemColors.Window
        RowTemplate.Height = RecordHeight
    End Sub

#Region "Settings"
    ''' <summary>
    ''' AcceptsEscape, GroupByBoxVisible, VisualStyle, AllowRemoveColumns, AllowDelete, AllowAddNew,
    ''' HideSelection, UpdateMode, FocusStyle, CardBorders and EditMode are only stored, and nothing
    ''' in this stub reads them. Unlike the Janus grid, setting VisualStyle here leaves the grid's
    ''' look unchanged.
    ''' </summary>
    Public Property AcceptsEscape As Boolean = True
    Public Property GroupByBoxVisible As Boolean = True
    Public Property VisualStyle As VisualStyle
    Public Property AllowRemoveColumns As InheritableBoolean
    Public Property AllowDelete As InheritableBoolean
    Public Property AllowAddNew As InheritableBoolean
    ''' <summary>Check box cells can be edited unless this is False.</summary>
    Public Property AllowEdit As InheritableBoolean = InheritableBoolean.True
    Public Property HideSelection As HideSelection
    Public Property UpdateMode As UpdateMode
    Public Property FocusStyle As FocusStyle
    Public Property CardBorders As Boolean = True
    Public Shadows Property EditMode As EditMode = EditMode.InCell
    Public ReadOnly Property SelectedFormatStyle As New GridEXFormatStyle

    Public Property RowHeaders As InheritableBoolean
        Get
            Return _rowHeaders
        End Get
        Set(ByVal value As InheritableBoolean)
            _rowHeaders = value
            RowHeadersVisible = value <> InheritableBoolean.False
        End Set
    End Property

    Public Property ColumnHeaders As InheritableBoolean
        Get
            Return _columnHeaders
        End Get
        Set(ByVal value As InheritableBoolean)
            _columnHeaders = value
            ColumnHeadersVisible = value <> InheritableBoolean.False
        End Set
    End Property

    Public Property GridLines As GridLines
        Get
            Return _gridLines
        End Get
        Set(ByVal value As GridLines)
            _gridLines = value
            Select Case value
                Case GridLines.None : CellBorderStyle = DataGridViewCellBorderStyle.None
                Case GridLines.Horizontal : CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
                Case GridLines.Vertical : CellBorderStyle = DataGridViewCellBorderStyle.SingleVertical
                Case Else : CellBorderStyle = DataGridViewCellBorderStyle.Single
            End Select
        End Set
    End Property

    Public Shadows Property SelectionMode As SelectionMode
        Get
            Return _selectionMode
        End Get
        Set(ByVal value As SelectionMode)
            _selectionMode = value
            MultiSelect = value = SelectionMode.Multiple
        End Set
    End Property

    Public Shadows Property BorderStyle As BorderStyle
        Get
            Return _borderStyle
        End Get
        Set(ByVal value As BorderStyle)
            _borderStyle = value
            Select Case value
                Case BorderStyle.None : MyBase.BorderStyle = System.Windows.Forms.BorderStyle.None
                Case BorderStyle.Flat : MyBase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
                Case Else : MyBase.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            End Select
        End Set
    End Property

    ''' <summary>The layout: columns, groups, sort keys and preview row. Applied when DataSource is set.</summary>
    Public Property RootTable As GridEXTable
        Get
            Return _rootTable
        End Get
        Set(ByVal value As GridEXTable)
            _rootTable = value
            If _dataSource IsNot Nothing Then Rebind()
        End Set
    End Property

    ''' <summary>The objects shown, one record each (any IEnumerable). Setting it rebuilds the rows.</summary>
    Public Shadows Property DataSource As Object
        Get
            Return _dataSource
        End Get
        Set(ByVal value As Object)
            _dataSource = value
            Rebind()
        End Set
    End Property
#End Region

#Region "Rows and columns"
    ''' <summary>The position of the current row among all rows, group headers included (-1 for none).</summary>
    Public Property Row As Integer
        Get
            If CurrentCell Is Nothing Then Return -1
            Return CurrentCell.RowIndex
        End Get
        Set(ByVal value As Integer)
            If value < 0 OrElse value >= MyBase.Rows.Count OrElse MyBase.Columns.Count = 0 Then
                CurrentCell = Nothing
            Else
                CurrentCell = MyBase.Rows(value).Cells(0)
            End If
        End Set
    End Property

    Public ReadOnly Property SelectedItems As GridEXSelectedItemCollection
        Get
            Dim items As New GridEXSelectedItemCollection
            If CurrentRow IsNot Nothing AndAlso CurrentRow.Selected Then
                items.Add(New GridEXSelectedItem(CType(CurrentRow.Tag, GridEXRow)))
            End If
            For Each gridRow As DataGridViewRow In MyBase.SelectedRows
                If gridRow IsNot CurrentRow Then items.Add(New GridEXSelectedItem(CType(gridRow.Tag, GridEXRow)))
            Next
            Return items
        End Get
    End Property

    Public ReadOnly Property CurrentColumn As GridEXColumn
        Get
            If CurrentCell Is Nothing Then Return Nothing
            Return CType(MyBase.Columns(CurrentCell.ColumnIndex).Tag, GridEXColumn)
        End Get
    End Property

    ''' <summary>The current row (Nothing when there is none).</summary>
    Public Function GetRow() As GridEXRow
        If CurrentRow Is Nothing Then Return Nothing
        Return CType(CurrentRow.Tag, GridEXRow)
    End Function

    ''' <summary>What lies under the mouse pointer.</summary>
    Public Overloads Function HitTest() As GridArea
        Dim point As Point = PointToClient(Control.MousePosition)
        Dim info As HitTestInfo = MyBase.HitTest(point.X, point.Y)

        If info.Type <> DataGridViewHitTestType.Cell Then Return GridArea.Other
        If CType(MyBase.Rows(info.RowIndex).Tag, GridEXRow).RowType = RowType.GroupHeader Then Return GridArea.GroupRow
        If point.Y >= GetRowDisplayRectangle(info.RowIndex, False).Top + RecordHeight Then Return GridArea.PreviewRow
        Return GridArea.Cell
    End Function

    ''' <summary>The column under the mouse pointer (Nothing when none).</summary>
    Public Function ColumnFromPoint() As GridEXColumn
        Dim point As Point = PointToClient(Control.MousePosition)
        Dim info As HitTestInfo = MyBase.HitTest(point.X, point.Y)

        If info.ColumnIndex < 0 Then Return Nothing
        Return CType(MyBase.Columns(info.ColumnIndex).Tag, GridEXColumn)
    End Function

    ''' <summary>Writes every row's pending cell values to the bound objects.</summary>
    Public Sub UpdateData()
        For Each gridRow As DataGridViewRow In MyBase.Rows
            CType(gridRow.Tag, GridEXRow).EndEdit()
        Next
    End Sub

    ''' <summary>Shows again the bound objects' current values, then repaints.</summary>
    Public Overrides Sub Refresh()
        For Each gridRow As DataGridViewRow In MyBase.Rows
            FillRow(CType(gridRow.Tag, GridEXRow))
        Next
        MyBase.Refresh()
    End Sub

    Private ReadOnly Property PreviewHeight As Integer
        Get
            If _rootTable Is Nothing OrElse Not _rootTable.PreviewRow Then Return 0
            Return Font.Height + 4
        End Get
    End Property

    Private Sub Rebind()
        MyBase.Rows.Clear()
        MyBase.Columns.Clear()
        If _rootTable Is Nothing Then Return

        For Each column As GridEXColumn In _rootTable.Columns
            If Not column.Visible Then Continue For

            Dim gridColumn As DataGridViewColumn
            Select Case column.ColumnType
                Case ColumnType.CheckBox
                    gridColumn = New DataGridViewCheckBoxColumn
                Case ColumnType.Image
                    gridColumn = New DataGridViewImageColumn
                    gridColumn.DefaultCellStyle.NullValue = Nothing
                Case Else
                    gridColumn = New DataGridViewTextBoxColumn
            End Select
            gridColumn.Name = column.Key
            gridColumn.Width = column.Width
            gridColumn.ReadOnly = True
            gridColumn.SortMode = DataGridViewColumnSortMode.NotSortable
            gridColumn.Tag = column
            If Not column.CellStyle.ForeColor.IsEmpty Then gridColumn.DefaultCellStyle.ForeColor = column.CellStyle.ForeColor
            Select Case column.CheckBoxAlignment
                Case CheckBoxAlignment.Center : gridColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
                Case CheckBoxAlignment.Far : gridColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight
                Case Else : gridColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
            End Select
            MyBase.Columns.Add(gridColumn)
        Next

        If Not SelectedFormatStyle.ForeColor.IsEmpty Then DefaultCellStyle.SelectionForeColor = SelectedFormatStyle.ForeColor
        DefaultCellStyle.SelectionBackColor = BlendColor(SystemColors.Highlight, SystemColors.Window, SelectedFormatStyle.Blend)
        DefaultCellStyle.Padding = New Padding(0, 3, 0, 0)

        Dim records As New List(Of Object)
        If TypeOf _dataSource Is IEnumerable Then
            For Each item As Object In CType(_dataSource, IEnumerable)
                records.Add(item)
            Next
        End If
        ' Stable sort: by each group's value, then by each sort key, then in the source's order.
        Dim order As New Dictionary(Of Object, Integer)
        For i As Integer = 0 To records.Count - 1
            order(records(i)) = i
        Next
        records.Sort(Function(a, b) CompareRecords(a, b, order))

        Dim previous As Object = Nothing
        For Each item As Object In records
            For level As Integer = 0 To _rootTable.Groups.Count - 1
                If previous Is Nothing OrElse CompareGroups(previous, item, level + 1) <> 0 Then
                    Dim group As GridEXGroup = _rootTable.Groups(level)
                    AddGridRow(New GridEXRow(Me, Nothing, RowType.GroupHeader, group.GroupPrefix & CStr(GridEXRow.ReadMember(item, group.Column.Key))), RecordHeight)
                    previous = Nothing
                End If
            Next
            AddGridRow(New GridEXRow(Me, item, RowType.Record, Nothing), RecordHeight + PreviewHeight)
            previous = item
        Next
    End Sub

    Private Sub AddGridRow(ByVal row As GridEXRow, ByVal height As Integer)
        Dim gridRow As DataGridViewRow = MyBase.Rows(MyBase.Rows.Add())
        gridRow.Height = height
        gridRow.Tag = row
        row.GridRow = gridRow
        FillRow(row)
    End Sub

    Private Function CompareGroups(ByVal a As Object, ByVal b As Object, ByVal levels As Integer) As Integer
        For level As Integer = 0 To levels - 1
            Dim key As String = _rootTable.Groups(level).Column.Key
            Dim result As Integer = Comparer.Default.Compare(GridEXRow.ReadMember(a, key), GridEXRow.ReadMember(b, key))
            If result <> 0 Then Return result
        Next
        Return 0
    End Function

    Private Function CompareRecords(ByVal a As Object, ByVal b As Object, ByVal order As Dictionary(Of Object, Integer)) As Integer
        Dim result As Integer = CompareGroups(a, b, _rootTable.Groups.Count)
        If result <> 0 Then Return result
        For Each sortKey As GridEXSortKey In _rootTable.SortKeys
            result = Comparer.Default.Compare(GridEXRow.ReadMember(a, sortKey.Column.Key), GridEXRow.ReadMember(b, sortKey.Column.Key))
            If sortKey.SortOrder = Janus.Windows.GridEX.SortOrder.Descending Then result = -result
            If result <> 0 Then Return result
        Next
        Return order(a).CompareTo(order(b))
    End Function

    Private Shared Function BlendColor(ByVal front As Color, ByVal back As Color, ByVal blend As Single) As Color
        blend = Math.Max(0, Math.Min(1, blend))
        Return Color.FromArgb(CInt(front.R * blend + back.R * (1 - blend)), _
                              CInt(front.G * blend + back.G * (1 - blend)), _
                              CInt(front.B * blend + back.B * (1 - blend)))
    End Function

    ''' <summary>Puts the row's values (pending ones first) into its cells.</summary>
    Friend Sub FillRow(ByVal row As GridEXRow)
        If row.RowType <> RowType.Record Then Return
        For Each gridColumn As DataGridViewColumn In MyBase.Columns
            Dim column As GridEXColumn = CType(gridColumn.Tag, GridEXColumn)
            Dim value As Object
            Select Case column.ColumnType
                Case ColumnType.Image
                    value = column.Image
                Case ColumnType.CheckBox
                    value = CBool(If(row.GetValue(column), False))
                Case Else
                    value = row.GetValue(column)
                    If column.HasValueList Then value = column.ValueList.TextOf(value)
            End Select
            row.GridRow.Cells(gridColumn.Index).Value = value
        Next
    End Sub
#End Region

#Region "Editing"
    Protected Overrides Sub OnCellMouseClick(ByVal e As DataGridViewCellMouseEventArgs)
        MyBase.OnCellMouseClick(e)
        If e.Button = MouseButtons.Left AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            EditCheckBox(e.RowIndex, e.ColumnIndex)
        End If
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.Space AndAlso CurrentCell IsNot Nothing Then
            If EditCheckBox(CurrentCell.RowIndex, CurrentCell.ColumnIndex) Then
                e.Handled = True
                Return
            End If
        End If
        MyBase.OnKeyDown(e)
    End Sub

    ''' <summary>Toggles a record's editable check box cell; False when the cell is not one.</summary>
    Private Function EditCheckBox(ByVal rowIndex As Integer, ByVal columnIndex As Integer) As Boolean
        Dim row As GridEXRow = CType(MyBase.Rows(rowIndex).Tag, GridEXRow)
        Dim column As GridEXColumn = CType(MyBase.Columns(columnIndex).Tag, GridEXColumn)

        If row.RowType <> RowType.Record OrElse column.ColumnType <> ColumnType.CheckBox _
            OrElse column.EditType = EditType.NoEdit OrElse AllowEdit = InheritableBoolean.False Then
            Return False
        End If

        Dim args As New EditingCellEventArgs(column, row.GetValue(column))
        RaiseEvent EditingCell(Me, args)
        If Not args.Cancel Then
            row.BeginEdit()
            row.Cells(column.Key).Value = Not CBool(If(args.Value, False))
            RaiseEvent CellValueChanged(Me, New ColumnActionEventArgs(column))
            row.EndEdit()
        End If
        Return True
    End Function
#End Region

#Region "Painting"
    ''' <summary>A group header row is painted as one band holding its text; a record's preview text under it.</summary>
    Protected Overrides Sub OnCellPainting(ByVal e As DataGridViewCellPaintingEventArgs)
        If e.RowIndex >= 0 AndAlso CType(MyBase.Rows(e.RowIndex).Tag, GridEXRow).RowType = RowType.GroupHeader Then
            Using brush As New SolidBrush(SystemColors.Control)
                e.Graphics.FillRectangle(brush, e.CellBounds)
            End Using
            e.Handled = True
            Return
        End If
        MyBase.OnCellPainting(e)
    End Sub

    Protected Overrides Sub OnRowPostPaint(ByVal e As DataGridViewRowPostPaintEventArgs)
        MyBase.OnRowPostPaint(e)
        Dim row As GridEXRow = CType(MyBase.Rows(e.RowIndex).Tag, GridEXRow)

        If row.RowType = RowType.GroupHeader Then
            Using bold As New Font(Font, FontStyle.Bold)
                TextRenderer.DrawText(e.Graphics, row.GroupText, bold, e.RowBounds, SystemColors.ControlText, _
                                      TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
            End Using
        ElseIf PreviewHeight > 0 Then
            Dim text As String = CStr(GridEXRow.ReadMember(row.DataRow, _rootTable.PreviewRowMember))
            Dim bounds As New Rectangle(e.RowBounds.Left + _rootTable.PreviewRowLeftMargin, e.RowBounds.Top + RecordHeight, _
                                        e.RowBounds.Width - _rootTable.PreviewRowLeftMargin, PreviewHeight)
            Dim color As Color = If((e.State And DataGridViewElementStates.Selected) <> 0, DefaultCellStyle.SelectionForeColor, SystemColors.GrayText)
            TextRenderer.DrawText(e.Graphics, text, Font, bounds, color, TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
        End If
    End Sub
#End Region
End Class
