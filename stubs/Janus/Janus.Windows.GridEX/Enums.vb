' Stand-in for the enumerations of the third-party Janus GridEX grid (Janus.Windows.GridEX), with
' the members the MorePower manager names.
Public Enum InheritableBoolean
    [Default]
    [True]
    [False]
End Enum

Public Enum VisualStyle
    Standard
    Office2003
    Office2007
End Enum

Public Enum GridLines
    None
    Horizontal
    Vertical
    Both
End Enum

Public Enum SelectionMode
    One
    Multiple
End Enum

Public Enum HideSelection
    Highlight
    Hide
End Enum

Public Enum UpdateMode
    Legacy
    CellUpdate
End Enum

Public Enum FocusStyle
    None
    Solid
    ValueList
End Enum

Public Enum EditMode
    InCell
    EditOff
End Enum

''' <summary>What lies under the mouse pointer (GridEX.HitTest).</summary>
Public Enum GridArea
    Other
    Cell
    PreviewRow
    GroupRow
End Enum

Public Enum BorderStyle
    None
    Flat
    Sunken
End Enum

Public Enum RowType
    Record
    GroupHeader
End Enum

Public Enum ColumnType
    Text
    CheckBox
    Image
End Enum

Public Enum CheckBoxAlignment
    Near
    Center
    Far
End Enum

Public Enum EditType
    NoEdit
    TextBox
    CheckBox
End Enum

Public Enum SortOrder
    Ascending
    Descending
End Enum
