' Stand-in for Janus.Windows.UI.VisualStyle of the third-party Janus controls: the look the
' designers choose. The WinForms controls these stand-ins are built on draw themselves, so the
' value is kept but not used.
Public Enum VisualStyle
    Standard
    Office2003
    Office2007
End Enum
