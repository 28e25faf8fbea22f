' Describes one feature as a COM-visible object: its ID, edition and edition option, localized
' name, category and description, help context, GUID, version, expertise level and activation
' flags. Load fills these fields from the attributes of a single XML element. It matches attribute
' names without regard to case and ignores any attribute it does not know. Name, Category and
' Description pass through the application's language lookup before they are stored. Most loaded
' values are read-only, while Enabled, Availability, IsActivate, ExpertiseLevel and CantDeactivate
' also have setters for callers.
Imports Tordezo.Foundation

''' <summary>
''' ComClass takes the three constants as the class, interface and events GUIDs, and ProgId is the
''' name COM clients use to create the object, so changing any of them gives COM clients a different
''' identity.
''' </summary>
<ComClass( Feature.ClassId, Feature.InterfaceId, Feature.EventsId )> _
<System.Runtime.InteropServices.ProgId("Tordezo.Accounting.MorePower.Feature.10")> _
Public Class Feature

#Region "COM GUIDs"

    Public Const ClassId As String = "66EB3445-6F7F-4B9C-9E05-87140F00A552"
    Public Const InterfaceId As String = "B0467647-17CF-4918-B603-A9F475F4368D"
    Public Const EventsId As String = "425089CB-301A-4353-84FB-A2F553A6715B"

#End Region

#Region "Private Members"

    Private _featureID As FeatureID
    Private _edition As FeatureEdition
    ''' <summary>
    ''' Read from its own EditionOption attribute, separate from Edition.
    ''' </summary>
    Private _editionOption As FeatureEdition

    ''' <summary>
    ''' Load never sets Enabled, Availability or IsActivate, so these keep their default values
    ''' until a caller assigns them.
    ''' </summary>
    Private _enabled As Boolean
    Private _name As String
    Private _description As String
    Private _category As String
    Private _helpContextID As String
    Private _version As String
    Private _featureGUID As String
    Private _featureAvailability As FeatureAvailability
    Private _expertiseLevel As FeatureExpertiseLevel
    Private _cantDeactivate As Boolean
    Private _IsActivate As Boolean
#End Region

#Region "Public Properties"

    Public ReadOnly Property ID() As FeatureID
        Get
            Return Me._featureID
        End Get
    End Property

    Public ReadOnly Property FeatureGUID() As String
        Get
            Return Me._featureGUID
        End Get
    End Property

    Public ReadOnly Property Edition() As FeatureEdition
        Get
            Return Me._edition
        End Get
    End Property

    Public ReadOnly Property EditionOption() As FeatureEdition
        Get
            Return Me._editionOption
        End Get
    End Property

    Public Property Enabled() As Boolean
        Get
            Return Me._enabled
        End Get
        Set(ByVal value As Boolean)
            Me._enabled = value
        End Set
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return Me._name
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return Me._description
        End Get
    End Property

    Public ReadOnly Property Version() As String
        Get
            Return Me._version
        End Get
    End Property

    Public ReadOnly Property Category() As String
        Get
            Return Me._category
        End Get
    End Property

    Public ReadOnly Property HelpContextID() As String
        Get
            Return Me._helpContextID
        End Get
    End Property

    Public Property Availability() As FeatureAvailability
        Get
            Return Me._featureAvailability
        End Get
        Set(ByVal value As FeatureAvailability)
            Me._featureAvailability = value
        End Set
    End Property

    Public Property IsActivate() As Boolean
        Get
            Return Me._IsActivate
        End Get
        Set(ByVal value As Boolean)
            Me._IsActivate = value
        End Set
    End Property

    Public Property ExpertiseLevel() As FeatureExpertiseLevel
        Get
            Return Me._expertiseLevel
        End Get
        Set(ByVal value As FeatureExpertiseLevel)
            Me._expertiseLevel = value
        End Set
    End Property

    Public Property CantDeactivate() As Boolean
        Get
            Return Me._cantDeactivate
        End Get
        Set(ByVal value As Boolean)
            Me._cantDeactivate = value
        End Set
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Only attributes present on the element are assigned; fields for absent attributes keep their
    ''' current values, so calling Load again on the same instance merges the new values with the
    ''' old ones rather than resetting them.
    ''' </summary>
    Friend Sub Load(ByVal element As Xml.XmlElement)

        Dim attribute As Xml.XmlAttribute
        For Each attribute In element.Attributes
            Select Case True
                ' The third argument True makes each name match without regard to case, so "id"
                ' and "ID" are treated alike.
                Case string.Compare(attribute.Name, "ID", True) = 0
                    ' Sets the Feature Ident.
                    Me._featureID = CType(attribute.Value, FeatureID)

                Case string.Compare(attribute.Name, "Edition", True) = 0
                    ' Sets the Feature Edition.
                    Me._edition = CType(attribute.Value, FeatureEdition)

                Case string.Compare(attribute.Name, "EditionOption", True) = 0
                    ' Sets the Feature Edition Option.
                    Me._editionOption = CType(attribute.Value, FeatureEdition)

                ' The stored name is the text returned by the language lookup, not the raw
                ' attribute value; Category and Description are handled the same way.
                Case string.Compare(attribute.Name, "Name", True) = 0
                    ' Sets the Feature Name.
                    Me._name = Instances.Application.Languages.GetLangFromXML(attribute.Value, True, Nothing)

                Case String.Compare(attribute.Name, "Category", True) = 0
                    ' Sets the Feature Category.
                    Me._category = Instances.Application.Languages.GetLangFromXML(attribute.Value, True, Nothing)

                Case String.Compare(attribute.Name, "Description", True) = 0
                    ' Sets the Feature Descritpion.
                    Me._description = Instances.Application.Languages.GetLangFromXML(attribute.Value, True, Nothing)

                ' HelpContextID, FeatureGUID and Version are stored exactly as written, with no
                ' conversion or check.
                Case string.Compare(attribute.Name, "HelpContextID", True) = 0
                    ' Sets the Feature Help Context ID.
                    Me._helpContextID = attribute.Value

                Case string.Compare(attribute.Name, "FeatureGUID", True) = 0
                    ' Sets the Feature GUID.
                    Me._featureGUID = attribute.Value

                Case string.Compare(attribute.Name, "Version", True) = 0
                    ' Sets the Version.
                    Me._version = attribute.Value

                Case string.Compare(attribute.Name, "ExpertiseLevel", True) = 0
                    ' Sets the Expertise Level
                    Me._expertiseLevel = CType(attribute.Value, FeatureExpertiseLevel)

                ' The text is converted to an integer, and any non-zero value becomes True: "1"
                ' and "-1" give True, "0" gives False.
                Case string.Compare(attribute.Name, "CantDeactivate", True) = 0
                    ' Sets if the Feature can not be deactivated,
                    Me._cantDeactivate = CBool(Math.Abs(CInt(attribute.Value)))

            End Select
        Next attribute
    End Sub

#End Region

End Class
