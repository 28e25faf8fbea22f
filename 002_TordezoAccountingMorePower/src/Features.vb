Imports Tordezo.Accounting.Foundation
Imports DynaPhoenixFoundation
Imports DynaUtils
Imports DynaDotNetHelper
Imports Tordezo.Foundation

''' <summary>
''' Collection of Features and related functionalities
''' </summary>
<System.Runtime.InteropServices.ProgId("Tordezo.Accounting.MorePower.Features.10")> _
<ComClass(Features.ClassId, Features.InterfaceId, Features.EventsId)> _
Public Class Features
    Inherits CollectionBase
    Implements ISyncAction

#Region "COM GUIDs"
    Public Const ClassId As String = "D7D8A15D-3F50-46C3-89EA-C243B450671D"
    Public Const InterfaceId As String = "114DCE86-6237-41C8-A6EE-A82985F9BBDB"
    Public Const EventsId As String = "1337E60E-736E-4DF0-B9CA-FB3F5FFB55A9"
#End Region


    Public Enum VersionMode
        OverOrEqual = 0
        LowerOrEqual = 1
    End Enum
    Private _versionID As String
    Private _versions As New ArrayList
    Private _versionMode As VersionMode
    Private _lastSave As String
    ''' <summary>
    ''' Get VersionID of xml file
    ''' </summary>
    Public ReadOnly Property VersionID() As String
        Get
            Return _versionID
        End Get
    End Property
    ''' <summary>
    ''' List of all versions from all features
    ''' </summary>
    Public ReadOnly Property VersionList() As ArrayList
        Get
            Return _versions
        End Get
    End Property
    ''' <summary>
    ''' Add feature to collection
    ''' </summary>
    Public Sub Add(ByVal feature As Feature)
        InnerList.Add(feature)
    End Sub
    ''' <summary>
    ''' Get feature (by index)
    ''' </summary>
    Public ReadOnly Property Item(ByVal index As Integer) As Feature
        Get
            Return DirectCast(InnerList.Item(index), Feature)
        End Get
    End Property
    ''' <summary>
    ''' Load all features
    ''' </summary>
    Public Function Load() As Boolean
        Return Load("", "", VersionMode.OverOrEqual)
    End Function
    ''' <summary>
    ''' Load features
    ''' </summary>
    ''' <param name="formID">GUID of form you want to restrict features to</param>
    ''' <param name="version">The version of features you want to include</param>
    ''' <param name="versionMode">OverOrEqual includes all features with version number greater or equal to 'version'; LowerOrEqual includes those with version number lower or equal to it</param>
    Public Function Load(ByVal formID As String, ByVal version As String, ByVal versionMode As VersionMode) As Boolean
        Dim fileName As String = FeaturesFileName()
        Dim xmlDoc As System.Xml.XmlDocument
        Dim xmlAttr As System.Xml.XmlAttribute
        Dim xmlFeature As System.Xml.XmlElement
        Dim featureVersion As String
        Dim feature As Feature

        ' IsFeatureFormAvailable and GetFeaturesFiltered read the mode, so it must be set before
        ' the loop and stays in force until the next Load.
        _versionMode = versionMode
        ' The collection is emptied even when the file is missing, in which case Load returns
        ' False and the collection stays empty.
        InnerList.Clear()
        _versions.Clear()

        If IO.File.Exists(fileName) = True Then
            xmlDoc = New System.Xml.XmlDocument
            xmlDoc.Load(fileName)

            'Version ID
            For Each xmlAttr In xmlDoc.FirstChild.Attributes
                ' Attribute names match case-insensitively. If no VersionID attribute exists, the
                ' value from an earlier Load is kept.
                Select Case String.Compare(xmlAttr.Name, "VersionID", True)
                    Case 0
                        _versionID = xmlAttr.Value
                End Select
            Next

            'Build features collection
            For Each xmlFeature In xmlDoc.FirstChild
                ' Versions are gathered before filtering, so VersionList also holds the versions
                ' of features that were filtered out.
                featureVersion = xmlFeature.GetAttribute("version")
                If _versions.Contains(featureVersion) = False Then
                    _versions.Add(featureVersion)
                End If
                ' With only a version given, IsFeatureFormAvailable treats the empty formID as a
                ' match and applies just the version test.
                If formID = "" AndAlso version = "" Then
                    'No filters are applied so... continue
                ElseIf IsFeatureFormAvailable(xmlFeature, formID, version) = False Then
                    'Feature not available for this form or feature version
                    Continue For
                End If

                feature = New Feature
                feature.Load(xmlFeature)
                InnerList.Add(feature)
            Next

            Load = True
        End If
    End Function

    ''' <summary>
    ''' Refreshes availabilities for all feature, based on the highest edition unicked by user
    ''' </summary>
    Public Sub RefreshAvailabilities()
        Dim targetEdition As FeatureEdition

        targetEdition = Utils.GetHigherEdition(Me, True)
        ' The target is never lower than the installed edition.
        If Utils.CompareEdition(targetEdition, Utils.GetCurrentEdition) = CompareEditionResult.Lower Then
            targetEdition = Utils.GetCurrentEdition()
        End If

        RefreshAvailabilities(targetEdition)
    End Sub
    ''' <summary>
    ''' Refreshes availabilities for all feature, based on the target edition
    ''' </summary>
    ''' <param name="targetEdition">Target edition</param>
    Public Sub RefreshAvailabilities(ByVal targetEdition As FeatureEdition)
        Dim feature As Feature

        For Each feature In Me
            ' Features at or below the installed edition are always free. Those above it are free
            ' only with a non-empty FeatureGUID and a licence, otherwise Include when the target
            ' edition covers them and Unavailable when it does not.
            Select Case Utils.CompareEdition(feature.Edition, Utils.GetCurrentEdition())
                Case CompareEditionResult.Lower, CompareEditionResult.Equal
                    'Feature is available for free or is same as installed version
                    feature.Availability = FeatureAvailability.Free
                Case CompareEditionResult.Higher
                    'Feature is available when a license for it is installed
                    If feature.FeatureGUID <> "" AndAlso IsFeatureLicensed(feature) = True Then
                        feature.Availability = FeatureAvailability.Free
                    Else
                        'Feature is not available for free
                        Select Case Utils.CompareEdition(feature.Edition, targetEdition)
                            Case CompareEditionResult.Lower, CompareEditionResult.Equal
                                'target edition option is greater or equal to feature edition, so include
                                feature.Availability = FeatureAvailability.Include
                            Case CompareEditionResult.Higher
                                'target edition option is lower than feature edition: MorePower target is currently not availbale for this feature
                                feature.Availability = FeatureAvailability.Unavailable
                        End Select
                    End If
            End Select
        Next

    End Sub
    ''' <summary>
    ''' Check if the installation holds a license for a specific feature
    ''' </summary>
    Public Function IsFeatureLicensed(ByVal feature As Feature) As Boolean
        Dim approvals As Boolean
        ' The result is whatever the raised request leaves in approvals, which starts as False.
        CType(CType(Tordezo.Accounting.Foundation.Application.AppObject, _CPhoenixApp).Events, _CPhoenixAppEvents).RaiseRequestIsFeatureLicensed(feature.ID, approvals)
        Return approvals
    End Function
    ''' <summary>
    ''' Gets feature based on its ID key
    ''' </summary>
    Public Function GetFeatureByKey(ByVal Key As Integer) As Feature
        Dim feature As Feature

        For Each feature In Me
            ' With duplicate IDs the first match is returned, and Nothing is returned when no
            ' feature matches.
            If feature.ID = Key Then
                GetFeatureByKey = feature
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' Reads enabled state for features
    ''' </summary>
    Public Function RetrieveEnabledState() As Boolean
        Dim enabled As Boolean
        Dim feature As Feature

        'Loads enabled state for features of company
        For Each feature In Me
            ' The default is passed as the string "False" and the stored "-1" converts to True, so
            ' only an enabled save reads back as enabled. Enabled and IsActivate start equal.
            enabled = CType(CType(CType(Tordezo.Accounting.Foundation.Application.AppObject, _CPhoenixApp).Company, _CCompany).GetParam("Feature_" & feature.ID, CType(False, String), Nothing, True), Boolean)
            feature.Enabled = enabled
            feature.IsActivate = enabled
        Next

        'did everything went OK?
        RetrieveEnabledState = True
    End Function
    ''' <summary>
    ''' Saves enabled state for features
    ''' </summary>
    Public Function SaveEnabledState(ByRef lastSave As String) As Boolean
        Dim utils As New CUtils
        ' Execute reads _lastSave inside the exclusive transaction, so it must be set before the
        ' call and copied back after it.
        _lastSave = lastSave
        SaveEnabledState = utils.ExecuteExclusiveTransactional(Me)
        lastSave = _lastSave
    End Function
    ''' <summary>
    ''' Checks when the feature is available for the specific form and feature version
    ''' </summary>
    ''' <param name="formID">GUID of form</param>
    ''' <param name="version">feature version</param>
    Private Function IsFeatureFormAvailable(ByVal featureElement As System.Xml.XmlElement, ByVal formID As String, ByVal version As String) As Boolean
        Dim formsElement As System.Xml.XmlElement
        Dim formElement As System.Xml.XmlElement
        Dim formAttribute As System.Xml.XmlAttribute

        ' A feature with no child elements is offered on every form.
        If featureElement.ChildNodes.Count = 0 Then
            IsFeatureFormAvailable = True
        ElseIf formID = "" Then
            IsFeatureFormAvailable = True
        Else
            'Examine if the xmlFeature has a form with formId as FormGUID
            For Each formsElement In featureElement
                For Each formElement In formsElement
                    Select Case String.Compare(formElement.Name, "Form", True)
                        Case 0
                            For Each formAttribute In formElement.Attributes
                                Select Case String.Compare(formAttribute.Name, "GUID", True)
                                    Case 0
                                        'The Name attribute is the correct one, compare the value
                                        Select Case String.Compare(formAttribute.Value, formID, True)
                                            Case 0
                                                'The form is found, Break
                                                IsFeatureFormAvailable = True
                                                Exit For
                                        End Select
                                End Select
                            Next
                            ' Exit For leaves only the innermost loop, so the flag is rechecked to
                            ' stop the outer loops.
                            If IsFeatureFormAvailable Then
                                Exit For
                            End If
                    End Select
                Next
                If IsFeatureFormAvailable Then
                    Exit For
                End If
            Next
        End If

        If IsFeatureFormAvailable AndAlso version <> "" Then
            If _versionMode = VersionMode.OverOrEqual Then
                ' Versions compare as invariant-culture numbers, so "1.10" equals "1.1" and "2.5"
                ' passes a "2" minimum. A missing or non-numeric version attribute throws.
                IsFeatureFormAvailable = Double.Parse(featureElement.GetAttribute("version"), System.Globalization.CultureInfo.InvariantCulture) >= Double.Parse(version, System.Globalization.CultureInfo.InvariantCulture)
            Else
                IsFeatureFormAvailable = Double.Parse(featureElement.GetAttribute("version"), System.Globalization.CultureInfo.InvariantCulture) <= Double.Parse(version, System.Globalization.CultureInfo.InvariantCulture)
            End If
        End If
    End Function
    ''' <summary>
    ''' Name of configuration file
    ''' </summary>
    Private Function FeaturesFileName() As String
        ' The path is joined with no separator, so Application.Path must end with one.
        FeaturesFileName = Instances.Application.Path & "MorePowerFeatures.xml"
    End Function
    ''' <summary>
    ''' Returns features collections
    ''' </summary>
    ''' <param name="version">The only features which are avalaible for a version higher than this will be selected</param>
    ''' <returns>A collection ofcdFeatures</returns>
    Friend Function GetFeaturesFiltered(ByVal version As String) As Microsoft.VisualBasic.Collection
        Dim filteredFeatures As New Microsoft.VisualBasic.Collection
        Dim feature As Feature
        Dim matchesVersion As Boolean

        For Each feature In Me
            ' An empty version selects every feature. In LowerOrEqual mode features at or below
            ' the version are selected.
            If version = "" Then
                matchesVersion = True
            ElseIf _versionMode = VersionMode.OverOrEqual Then
                matchesVersion = Double.Parse(feature.Version, System.Globalization.CultureInfo.InvariantCulture) >= Double.Parse(version, System.Globalization.CultureInfo.InvariantCulture)
            Else
                matchesVersion = Double.Parse(feature.Version, System.Globalization.CultureInfo.InvariantCulture) <= Double.Parse(version, System.Globalization.CultureInfo.InvariantCulture)
            End If

            If matchesVersion Then
                filteredFeatures.Add(feature)
            End If
        Next

        Return filteredFeatures
    End Function
    ''' <summary>
    ''' List of all feature IDs
    ''' </summary>
    Public Function IDs() As String
        Dim feature As Feature

        IDs = ""
        For Each feature In Me
            ' Every ID is followed by ";", so IDs 3 and 7 give "3;7;" and an empty collection
            ' gives "".
            IDs = IDs & feature.ID & ";"
        Next
    End Function
#Region "Save Feature XML options"
    ''' <summary>
    ''' Saves the enabled state of the features for the company
    ''' </summary>
    Public Function Execute(ByRef Progress As DynaUtils.IProgress) As Boolean Implements DynaUtils.ISyncAction.Execute
        Dim dbLastSave As String
        Dim feature As Feature

        'check if the very latest version is about to be saved, to avoid older versions changing the state
        dbLastSave = Instances.Application.Database.GetParam("LastMorePowerSave", "", "DynaParams")
        ' The save goes ahead only when the caller's token equals the one stored by the last save,
        ' so a caller holding settings read before another save cannot overwrite them.
        If dbLastSave = _lastSave Then
            ' The new token is written to the database only after every feature parameter below
            ' has been written, and is handed back to the caller through SaveEnabledState's
            ' lastSave.
            _lastSave = System.Guid.NewGuid.ToString
        Else
            ' On mismatch nothing is written and the function returns False, with _lastSave left
            ' unchanged, so the caller's token is not replaced.
            Instances.Application.ShowMessage(Instances.Resources.GetText(Lang.SaveConflict, Lang.Project), Nothing, MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
            Exit Function
        End If

        'Save enabled state for features of company
        For Each feature In Me
            ' Enabled features are stored as "-1" and disabled ones have their parameter removed,
            ' so on reading back a missing parameter falls to the False default.
            If feature.Enabled Then
                'SetParam is done just for spreading value, no actual check for matching is done
                CType(CType(Tordezo.Accounting.Foundation.Application.AppObject, _CPhoenixApp).Company, _CCompany).SetParam("Feature_" & feature.ID, "-1")
            Else
                'Remove parameter if exists
                CType(CType(Tordezo.Accounting.Foundation.Application.AppObject, _CPhoenixApp).Company, _CCompany).RemoveParam("Feature_" & feature.ID)
            End If
        Next

        'Set the system's parameter to prevent older versions changing the state
        Instances.Application.Database.SetParam("LastMorePowerSave", _lastSave, "DynaParams")

        'saving the features enabled state for the features of this company completed successfully
        Return True
    End Function
#End Region

End Class
