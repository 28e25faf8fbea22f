Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Public Class FormPane

    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        'Required by the Windows Form Designer
        MyClass.New()
        ' Registering with the container lets the designer's container dispose this control along
        ' with the form.
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        'Required by the Windows Form Designer
        InitializeComponent()

    End Sub

    Private m_BorderStyle As Border3DStyle = Border3DStyle.RaisedOuter
    <Category("Appearance")> Public Property BorderStyle() As Border3DStyle
        Get
            Return m_BorderStyle
        End Get
        Set(ByVal Value As Border3DStyle)
            m_BorderStyle = Value
            ' Setters repaint immediately so the new border shows without waiting for another
            ' invalidation.
            Refresh()
        End Set
    End Property

    Private m_BorderSide As Border3DSide = Border3DSide.Bottom
    <Category("Appearance")> Public Property BorderSide() As Border3DSide
        Get
            Return m_BorderSide
        End Get
        Set(ByVal Value As Border3DSide)
            m_BorderSide = Value
            Refresh()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' Draws only the 3D border, on the chosen side of the current client area.
        ControlPaint.DrawBorder3D(e.Graphics, ClientRectangle, m_BorderStyle, m_BorderSide)
    End Sub

    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        ' Repaints on every resize because the border position depends on ClientRectangle.
        Refresh()
    End Sub

End Class
