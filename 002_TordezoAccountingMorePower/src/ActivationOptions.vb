' Shows a modal dialog where the user picks how to activate (buy, trial or free features only) and
' returns that choice as an ActivationOption value. Display shows the form and reads the checked
' radio button only if the OK handler set _save; any other way of closing gives Cancel. Display
' disposes the form, so each instance serves one call. On load the form turns on user painting so
' OnPaintBackground can stretch the background image over the client area.
Option Explicit On
Option Strict On

Imports Tordezo.Foundation

''' <summary>
''' Represents an Activation Option Dialog GUI
''' </summary>
Public Class ActivationOptions

#Region " Enumeration "

    Public Enum ActivationOption
        Cancel = 0
        Trial = 1
        FreeOnly = 2
        Purchase = 3
    End Enum

#End Region

#Region " Members "

    ''' <summary>
    ''' Set only by the OK button; if the dialog closes any other way it stays False and Display
    ''' returns Cancel.
    ''' </summary>
    Private _save As Boolean

#End Region

#Region " Methods "

    ''' <summary>
    ''' Shows The Activation Option Dialog.
    ''' </summary>
    Public Function Display( Optional ByVal allBuyingOption As Boolean = False ) As ActivationOption
        ' When allBuyingOption is True, the free-only choice cannot be selected.
        Me.UseFreeOnlyRadioButton.Enabled = Not allBuyingOption
        Me.ShowDialog()
        Dim opt As ActivationOption = ActivationOption.Cancel
        If Me._save Then
            ' The first checked button in this order wins; if none is checked the result is
            ' Cancel.
            Select Case True
                Case Me.BuyNowRadioButton.Checked
                    opt = ActivationOption.Purchase
                Case Me.TrialRadioButton.Checked
                    opt = ActivationOption.Trial
                Case Me.UseFreeOnlyRadioButton.Checked
                    opt = ActivationOption.FreeOnly
                Case Else
                    opt = ActivationOption.Cancel
            End Select
        Else
            opt = ActivationOption.Cancel
        End If
        ' The form is disposed here, so this instance cannot be shown again.
        Me.Dispose()

        Return opt
    End Function


#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' OK Clicked
    ''' </summary>
    Private Sub OKUIButton_Click( ByVal sender As System.Object, ByVal e As System.EventArgs ) Handles OKUIButton.Click
        Me._save = True
        Me.Close()
    End Sub

    Private Sub ActivationOptions_Load( ByVal sender As Object, ByVal e As System.EventArgs ) Handles Me.Load
        Instances.Application.Utils.InitializeForm( Me, Lang.Project )

        Me.LoadBackgroundStretching()
    End Sub

    ''' <summary>
    ''' Responsible for drawing the background image as stretched.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground( ByVal pevent As System.Windows.Forms.PaintEventArgs )

        Dim g As System.Drawing.Graphics = pevent.Graphics
        g.Clear( Me.BackColor )

        If ( Not Me.BackgroundImage Is Nothing ) Then
            ' Drawing at a Point uses the image's physical size, so the DPI ratio is divided out:
            ' a 400 px, 96 DPI image on a 96 DPI screen in an 800 px wide client gets a scale of 2
            ' and fills the width.
            g.ScaleTransform( CSng( Me.ClientSize.Width / Me.BackgroundImage.Width / ( g.DpiX / Me.BackgroundImage.HorizontalResolution ) ), CSng( Me.ClientSize.Height / Me.BackgroundImage.Height / ( g.DpiY / Me.BackgroundImage.VerticalResolution ) ) )
            g.DrawImage( Me.BackgroundImage, New Point( 0, 0 ) )
        End If

    End Sub

    ''' <summary>
    ''' Loads the stretching options.
    ''' </summary>
    Private Sub LoadBackgroundStretching()

        ' UserPaint and ResizeRedraw make the stretched background repaint on every resize; double
        ' buffering keeps it from flickering.
        Me.SetStyle( ControlStyles.UserPaint, True )
        Me.SetStyle( ControlStyles.ResizeRedraw, True )
        Me.SetStyle( ControlStyles.DoubleBuffer, True )
        Me.SetStyle( ControlStyles.AllPaintingInWmPaint, True )

    End Sub


#End Region

End Class
