' Lets the user choose how many features are turned on by picking an expertise level with radio
' buttons, then applies that choice. A caller runs DisplayEx, which stores whether the Custom
' choice is offered, shows the form modally and disposes it, and returns whether OK saved. When
' the form is shown, the edition decides which buttons can be used and which level starts checked.
' On OK, Save either hands Custom to the Manager form or enables each feature by level and
' availability. It writes to company parameters when no Features collection was supplied;
' otherwise it edits the supplied collection and ExpertiseMode.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Runtime.InteropServices
Imports Tordezo.Accounting.Foundation
Imports Tordezo.Foundation

''' <summary>
''' Represents a form that enables a user to select the general feature mode.
''' </summary>
<ComClass("9A09E0AE-E70D-4A44-8A32-A5679DA75180", "B53FA61A-534B-434E-9137-358EF5438349", "05D40AC0-7AF4-40AF-9CF8-0028CA680885"), ProgId("Tordezo.Accounting.MorePower.DidYouKnow.10")> _
Public Class FeaturesMode

    ''' <summary>
    ''' Set only when Save succeeds from the OK button; DisplayEx returns it after the dialog
    ''' closes, so closing any other way yields False.
    ''' </summary>
    Private _saved As Boolean
    Private _features As Features
    Private _expertiseMode As FeatureExpertiseLevel
    Private _allowCustomizeOption As Boolean

    ''' <summary>
    ''' When set before display, Save edits these Feature objects in memory and skips company
    ''' parameters; when Nothing, Save loads its own set and persists each state.
    ''' </summary>
    Friend Property Features() As Features
        Get
            Return _features
        End Get

        Set(ByVal value As Features)
            _features = value
        End Set

    End Property

    ''' <summary>
    ''' Holds -1 until set; a caller may preset it to choose the level checked at start, and after
    ''' Save with a supplied Features it carries the chosen level back.
    ''' </summary>
    Friend Property ExpertiseMode() As FeatureExpertiseLevel
        Get
            Return _expertiseMode
        End Get

        Set(ByVal value As FeatureExpertiseLevel)
            _expertiseMode = value
        End Set

    End Property

    Public Function Display(Optional ByVal allowCustomizeOption As Boolean = True) As Boolean
        Return DisplayEx(allowCustomizeOption)
    End Function

    ''' <summary>
    ''' The flag must be stored before ShowDialog because the Shown handler reads it through
    ''' LoadEditionsSpecific; the form is disposed afterwards, so each instance can be displayed
    ''' only once.
    ''' </summary>
    Public Function DisplayEx(Optional ByVal allowCustomizeOption As Boolean = True, Optional ByVal owner As System.Windows.Forms.IWin32Window = Nothing) As Boolean
        _allowCustomizeOption = allowCustomizeOption
        If owner Is Nothing Then
            ShowDialog()
        Else
            ShowDialog(owner)
        End If
        Dispose()
        Return _saved
    End Function

    ''' <summary>
    ''' Returning False keeps the dialog open. Example with Standard selected: a Free Minimum
    ''' feature is enabled, a non-Free Minimum feature is disabled, and any Advanced feature is
    ''' disabled, since enabling needs both a level at or below the selection and Free availability.
    ''' </summary>
    Private Function Save() As Boolean
        Dim selectedLevel As FeatureExpertiseLevel = GetSelectedExpertiseLevel()
        If selectedLevel = FeatureExpertiseLevel.Custom Then
            ' Custom hands feature selection to the Manager form; cancelling it aborts the save so
            ' the mode stays unchanged.
            Dim managerForm As New Manager
            If managerForm.DisplayEx("", "", "", Nothing, False) = False Then
                Return False
            End If
        Else
            Dim allFeatures As Features = New Features
            If _features Is Nothing Then
                ' Availabilities are refreshed after loading because the loop below tests each
                ' feature's Availability.
                allFeatures.Load()
                allFeatures.RefreshAvailabilities()
            Else
                allFeatures = _features
            End If

            For Each item As Feature In allFeatures
                If item.ExpertiseLevel <= selectedLevel Then
                    If item.Availability = FeatureAvailability.Free Then
                        If _features Is Nothing Then
                            SetFeatureEnabledState(item.ID, True)
                        Else
                            item.Enabled = True
                        End If
                    Else
                        If _features Is Nothing Then
                            SetFeatureEnabledState(item.ID, False)
                        Else
                            item.Enabled = False
                        End If
                    End If
                Else
                    If _features Is Nothing Then
                        SetFeatureEnabledState(item.ID, False)
                    Else
                        item.Enabled = False
                    End If
                End If
            Next item
        End If
        ' Custom also reaches this step, so the chosen level itself is recorded as the string of
        ' its integer value.
        If _features Is Nothing Then
            Application.AppObject.Company.SetParam("FeaturesMode", CStr(CInt(selectedLevel)))
        Else
            _expertiseMode = selectedLevel
        End If
        Return True
    End Function

    ''' <summary>
    ''' Maps the checked radio button to a level; Select Case True takes the first checked button in
    ''' this order.
    ''' </summary>
    Private Function GetSelectedExpertiseLevel() As FeatureExpertiseLevel
        Select Case True
            Case MinRadioButton.Checked
                Return FeatureExpertiseLevel.Minimum
            Case DefaultRadioButton.Checked
                Return FeatureExpertiseLevel.Standard
            Case MaxRadioButton.Checked
                Return FeatureExpertiseLevel.Advanced
            Case CustomRadioButton.Checked
                Return FeatureExpertiseLevel.Custom
        End Select
    End Function

    Private Sub SetDefaultExpertiseMode()
        ' -1 means no caller preset, so the stored company parameter is read, falling back to -1
        ' when absent.
        If _expertiseMode = CType(-1, FeatureExpertiseLevel) Then
            _expertiseMode = CType(CInt(Application.AppObject.Company.GetParam("FeaturesMode", CStr(-1), Nothing, True)), FeatureExpertiseLevel)
        End If

        ' Still -1 means nothing was stored, so Standard is checked.
        If _expertiseMode = CType(-1, FeatureExpertiseLevel) Then
            DefaultRadioButton.Checked = True
        Else
            ' A stored Custom value is checked only where Custom is offered. Otherwise
            ' Intermediate stays checked from the designer.
            Select Case _expertiseMode
                Case FeatureExpertiseLevel.Minimum
                    MinRadioButton.Checked = True

                Case FeatureExpertiseLevel.Standard
                    DefaultRadioButton.Checked = True

                Case FeatureExpertiseLevel.Advanced
                    MaxRadioButton.Checked = True

                Case FeatureExpertiseLevel.Custom
                    CustomRadioButton.Checked = _allowCustomizeOption

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Stores the state as a company parameter named after the numeric ID, e.g. Feature_12 for ID
    ''' 12, with -1 (the integer value of True in VB) for enabled and 0 for disabled.
    ''' </summary>
    Private Sub SetFeatureEnabledState(ByVal featureId As FeatureID, ByVal Enabled As Boolean)
        If Enabled Then
            Application.AppObject.Company.SetParam("Feature_" & CStr(CInt(featureId)), "-1")
        Else
            Application.AppObject.Company.SetParam("Feature_" & CStr(CInt(featureId)), "0")
        End If
    End Sub

    Private Sub LoadEditionsSpecific()
        ' Office edition pins the level at Minimum and disables every choice; other editions offer
        ' Custom only when allowed and restore the previous level.
        Select Case Application.AppObject.Edition
            Case DynaPhoenixILib.PhoenixEditionEnum.phOfficeEdition
                MinRadioButton.Checked = True
                MinRadioButton.Enabled = False
                DefaultRadioButton.Enabled = False
                CustomRadioButton.Enabled = False
                MaxRadioButton.Enabled = False
                Label5.Visible = False

            Case Else
                CustomRadioButton.Enabled = _allowCustomizeOption
                SetDefaultExpertiseMode()
        End Select
    End Sub

    ''' <summary>
    ''' Owner painting with double buffering and redraw on resize lets OnPaintBackground restretch
    ''' the image without flicker whenever the size changes.
    ''' </summary>
    Private Sub LoadBackgroundStretching()
        SetStyle(ControlStyles.UserPaint, True)
        SetStyle(ControlStyles.ResizeRedraw, True)
        SetStyle(ControlStyles.DoubleBuffer, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
    End Sub

    Private Sub OKUIButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OKUIButton.Click
        If Save() Then
            _saved = True
            Close()
        End If
    End Sub

    Private Sub FeaturesMode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                ' F1 opens the help section for this form.
                Application.AppObject.Utils.ShowHelpSection(3500)
        End Select
    End Sub

    Private Sub FeaturesMode_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Tordezo.Foundation.Instances.Application.Utils.InitializeForm(Me, Lang.Project)
    End Sub


    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        With pevent.Graphics
            .Clear(BackColor)

            If BackgroundImage IsNot Nothing Then
                ' Each axis scales client size by image pixels, divided by device DPI over image
                ' resolution, because DrawImage at a point renders at the image's physical size.
                ' Example: 400 px at 72 dpi on a 96 dpi screen draws 533.3 px; the factor
                ' 800/400/(96/72)=1.5 fills an 800 px client.
                .ScaleTransform(CSng(ClientSize.Width / BackgroundImage.Width / (.DpiX / BackgroundImage.HorizontalResolution)), CSng(ClientSize.Height / BackgroundImage.Height / (.DpiY / BackgroundImage.VerticalResolution)))
                .DrawImage(BackgroundImage, New Point(0, 0))
            End If
        End With
    End Sub

#Region "Constructor"

    Public Sub New()
        InitializeComponent()
        ' -1 is the not-set marker tested by SetDefaultExpertiseMode.
        _expertiseMode = CType(-1, FeatureExpertiseLevel)
    End Sub

#End Region

    ''' <summary>
    ''' Edition handling runs on Shown, after DisplayEx has set the Custom flag, rather than in the
    ''' constructor.
    ''' </summary>
    Private Sub FeaturesMode_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        LoadEditionsSpecific()
    End Sub
End Class
