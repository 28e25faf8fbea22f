' Stand-in for Janus.Windows.EditControls.UIRadioButton of the third-party Janus controls: a WinForms
' RadioButton with a VisualStyle.
Public Class UIRadioButton
    Inherits RadioButton

    Public Property VisualStyle As Janus.Windows.UI.VisualStyle
End Class
