Imports System.Drawing
Imports System.ComponentModel
Imports System.Reflection

''' <summary>
''' Use this class to retrieve the embedded icons used in the system.
''' </summary>
Public Class Glyphs
    Shared _executingAssembly As Assembly = System.Reflection.Assembly.GetExecutingAssembly
    ''' <summary>
    ''' Each call returns a new Image, so callers own it and should dispose it. The name is appended
    ''' to "Tordezo.Accounting.Graphics." and must match the embedded file name exactly. The stream
    ''' stays open because the Image needs it.
    ''' </summary>
    Private Shared Function GetImageFromResource(ByVal name As String) As Image
        Return Image.FromStream(_executingAssembly.GetManifestResourceStream("Tordezo.Accounting.Graphics." + name))
    End Function
    ''' <summary>
    ''' Every property read builds a separate copy of the image.
    ''' </summary>
    Public Shared ReadOnly Property CustomForm() As Image
        Get
            Return GetImageFromResource("customform.png")
        End Get
    End Property
    Public Shared ReadOnly Property CustomReport() As Image
        Get
            Return GetImageFromResource("customreport.png")
        End Get
    End Property
    Public Shared ReadOnly Property Designer() As Image
        Get
            Return GetImageFromResource("designer.png")
        End Get
    End Property
    Public Shared ReadOnly Property Photo() As Image
        Get
            Return GetImageFromResource("photo.png")
        End Get
    End Property
    Public Shared ReadOnly Property Info() As Image
        Get
            Return GetImageFromResource("info.png")
        End Get
    End Property
End Class
