' Stand-in for Janus.Windows.EditControls.UIButton of the third-party Janus controls: a WinForms
' Button (so IButtonControl, DialogResult, AcceptButton and Click work as usual) with a VisualStyle.
Public Class UIButton
    Inherits Button

    Public Property VisualStyle As Janus.Windows.UI.VisualStyle
End Class
