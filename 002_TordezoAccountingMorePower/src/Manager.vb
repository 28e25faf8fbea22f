' Presents a modal dialog, also exposed to COM, in which the user ticks optional features in a
' grid, sees which are free, included or still to verify, and commits the selection. DisplayEx
' records the caller's form, version and last-save baseline, can first auto-enable free features
' from an older version, shows the form and returns whether Save ran. On load the grid is
' configured and the feature list is loaded once into _features and bound. A tick then goes
' through CellValueChanged into RefreshAvailabilities and RefreshPriceAvailability, which decides
' whether the shown price is stale. Internet checks, purchases and optional-edition choices are
' delegated to the host through events, and OK chooses between a plain save, a free-only save, a
' purchase or a trial setup.
Imports Microsoft.Win32
Imports Tordezo.Interop.COM
Imports Tordezo.Foundation
Imports Tordezo.Accounting.Foundation
Imports Tordezo.Accounting.Graphics
Imports System.Xml
Imports System.IO
Imports System.Reflection
Imports System.Drawing
Imports DynaUtils
Imports DynaDataLib
Imports DynaFoundation
Imports DynaPhoenixILib

''' <summary>
''' Form registered for COM, so a COM host creates it, subscribes to the events below and calls
''' Display or DisplayEx; the dialog disposes itself once it closes.
''' </summary>
<ComClass("60CC5D31-4D34-409F-BFA3-1AD82E2C8A5A", "7D12D0B3-6D53-4359-BF62-DDD37BE327A5", "ED195313-8F0E-47E5-9BCC-EFAF315C6881"), _
 System.Runtime.InteropServices.ProgId("Tordezo.Accounting.MorePower.Manager.10")> _
Public Class Manager
    Inherits System.Windows.Forms.Form

#Region "Events"
    ''' <summary>
    ''' Raised when the user picks Purchase; the handler performs the purchase for the given edition
    ''' and sets success, and nothing is saved unless it comes back True.
    ''' </summary>
    Public Event Buy( _
                                    ByVal edition As FeatureEdition, _
                                    ByVal specializedEdition As PhoenixSpecializedEditionEnum, _
                                    ByRef success As Boolean)


    ''' <summary>
    ''' The handler answers through the ByRef value; with no handler attached the value stays False,
    ''' so every web action is skipped.
    ''' </summary>
    Public Event RequestIsInternetConnectionAvailable(ByVal displayWarning As Boolean, ByRef value As Boolean)

    Public Event ShowNoInternetConnectionPublicity()

    ''' <summary>
    ''' Asked for each enabled feature that has an edition option; the handler decides through
    ''' useOptionalEdition whether that option edition applies, and can return comma-separated
    ''' parameter names and a specialized edition.
    ''' </summary>
    Public Event RequestUseOptionalEdition( _
                                                    ByVal featureID As FeatureID, _
                                                    ByRef useOptionalEdition As Boolean, _
                                                    ByRef paramToSet As String, _
                                                    ByRef specializedEdition As PhoenixSpecializedEditionEnum)
#End Region

#Region "Display Interface Methods"
    ''' <summary>
    ''' The manifest resource name is the given name prefixed with the assembly's root namespace and
    ''' a dot, so only the short file name is passed in.
    ''' </summary>
    Private Shared Function GetImageFromResource(ByVal name As String) As Image
        Return Image.FromStream(Assembly.GetExecutingAssembly().GetManifestResourceStream("Tordezo.Accounting.MorePower." & name))
    End Function

    ''' <summary>
    ''' Affiche l'écran principal de "P.L.U.S".
    ''' </summary>
    Public Overloads Function Display(ByVal formID As String, ByVal version As String) As Boolean
        ' An empty updateFromVersion means no features are auto-activated before the dialog opens.
        Return DisplayEx(formID, version, "")
    End Function

    ''' <summary>
    ''' Affiche l'écran principal de "P.L.U.S".
    ''' </summary>
    ''' <param name="formID">Identificateur du formulaire à partir duquel l'appel est effectué</param>
    ''' <param name="version">Version à afficher</param>
    ''' <param name="owner">Fenêtre mère de P.L.U.S</param>
    ''' <param name="showMorePowerModeLink">Indique si le lien de changement de mode doit être affiché</param>
    Public Overloads Function DisplayEx( _
                                    ByVal formID As String, _
                                    ByVal version As String, _
                                    ByVal updateFromVersion As String, _
                                    Optional ByVal owner As System.Windows.Forms.IWin32Window = Nothing, _
                                    Optional ByVal showMorePowerModeLink As Boolean = True) As Boolean
        ' These fields must be set before ShowDialog, because Manager_Load and LoadFeatures read
        ' them while the form loads.
        _formID = formID
        _version = version
        _showMorePowerModeLink = showMorePowerModeLink
        ' Baseline from the previous save, read from the DynaParams parameters; both
        ' AutoActivateFeature and Save hand it to SaveEnabledState.
        _lastSave = Instances.Application.Database.GetParam("LastMorePowerSave", "", "DynaParams")

        ' Set after an update: free features from the version being updated from are switched on
        ' before the user sees the grid.
        If updateFromVersion <> "" Then
            AutoActivateFeature(updateFromVersion)
        End If

        ' ShowDialog blocks until the form closes, so everything after it runs only once the
        ' dialog is finished.
        If owner Is Nothing Then
            Me.ShowDialog()
        Else
            Me.ShowDialog(owner)
        End If

        ' The form disposes itself here, so an instance can be shown only once; _save is a plain
        ' field and can still be read after Dispose.
        Dispose()

        ' True only when Save actually persisted the state during this showing of the dialog.
        Return _save
    End Function
#End Region

#Region "Fields"
    ''' <summary>
    ''' Loads the features of versions lower than or equal to updateFromVersion, with no form
    ''' filter, into a separate list, enables each one whose availability is Free, saves that state
    ''' and switches the company to the Advanced expertise level.
    ''' </summary>
    Private Sub AutoActivateFeature(ByVal updateFromVersion As String)
        Dim updateFeatures As New Features
        Dim featureItem As Feature

        updateFeatures.Load("", updateFromVersion, Features.VersionMode.LowerOrEqual)
        ' Availabilities must be computed before the loop, since the Free test below reads them.
        updateFeatures.RefreshAvailabilities()

        For Each featureItem In updateFeatures
            If featureItem.Availability = FeatureAvailability.Free Then
                featureItem.Enabled = True
            End If
        Next

        ' Saves against the same _lastSave baseline that the later Save in this dialog uses.
        updateFeatures.SaveEnabledState(_lastSave)

        Application.AppObject.Company.SetParam("FeaturesMode", CInt(FeatureExpertiseLevel.Advanced))
    End Sub
#End Region

#Region "Init Form"
    ''' <summary>
    ''' Initialise la "grid" de gestion de fonctionnalité.
    ''' </summary>
    Private Sub InitGrid()
        ' Grid limited to one selected row with no add, delete or column removal; only the Enabled
        ' check box is meant to change, and only when editing is allowed below.
        With FeaturesGrid
            .AcceptsEscape = False
            .GroupByBoxVisible = False
            .VisualStyle = Janus.Windows.GridEX.VisualStyle.Office2003
            .AllowRemoveColumns = Janus.Windows.GridEX.InheritableBoolean.False
            .AllowDelete = Janus.Windows.GridEX.InheritableBoolean.False
            .AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.False
            .RowHeaders = Janus.Windows.GridEX.InheritableBoolean.False
            .ColumnHeaders = Janus.Windows.GridEX.InheritableBoolean.False
            .GridLines = Janus.Windows.GridEX.GridLines.Horizontal
            .SelectionMode = Janus.Windows.GridEX.SelectionMode.One
            .HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
            .UpdateMode = Janus.Windows.GridEX.UpdateMode.Legacy
            ' Editing is allowed when no user is logged on or the user is a power user;
            ' FeaturesGrid_Click reads this AllowEdit value to explain a refused click.
            If Instances.Application.Security.CurrentUser Is Nothing OrElse Instances.Application.Security.CurrentUser.PowerUser = True Then
                .AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
            Else
                .AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
            End If
        End With
    End Sub

    ''' <summary>
    ''' Créer les colonnes et le "layout" de la "grid".
    ''' </summary>
    Private Sub CreateGridColumns()
        Dim col As Janus.Windows.GridEX.GridEXColumn
        Dim nameCol As Janus.Windows.GridEX.GridEXColumn

        With FeaturesGrid
            .RootTable = New Janus.Windows.GridEX.GridEXTable
            .RootTable.ColumnSetHeaders = Janus.Windows.GridEX.InheritableBoolean.False
            .HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
            .SelectedFormatStyle.Blend = 0.5
            .SelectedFormatStyle.ForeColor = System.Drawing.SystemColors.WindowText
            .FocusStyle = Janus.Windows.GridEX.FocusStyle.ValueList
        End With

        ' Hidden Category column that serves only as the grouping key, so the features show under
        ' category group rows with no prefix text.
        col = FeaturesGrid.RootTable.Columns.Add("Category", Janus.Windows.GridEX.ColumnType.Text)
        col.Visible = False

        Dim Group As New Janus.Windows.GridEX.GridEXGroup(col)
        Group.GroupPrefix = ""
        FeaturesGrid.RootTable.Groups.Add(Group)

        col = FeaturesGrid.RootTable.Columns.Add("Enabled", Janus.Windows.GridEX.ColumnType.CheckBox)
        col.Key = "Enabled"
        col.CheckBoxAlignment = Janus.Windows.GridEX.CheckBoxAlignment.Center
        ' Same power-user rule as InitGrid, applied to the check box column itself.
        If Instances.Application.Security.CurrentUser Is Nothing OrElse Instances.Application.Security.CurrentUser.PowerUser = True Then
            col.EditType = Janus.Windows.GridEX.EditType.CheckBox
        Else
            col.EditType = Janus.Windows.GridEX.EditType.NoEdit
        End If
        col.Width = 50
        col.Selectable = True

        nameCol = FeaturesGrid.RootTable.Columns.Add("Name", Janus.Windows.GridEX.ColumnType.Text)
        With nameCol
            .Key = "Name"
            .EditType = Janus.Windows.GridEX.EditType.NoEdit
            .Width = 300
            .Selectable = False
        End With

        ' Ajout de la colonne "Availability"
        col = FeaturesGrid.RootTable.Columns.Add("Availability", Janus.Windows.GridEX.ColumnType.Text)
        ' Read-only availability column in red; its value list maps each FeatureAvailability value
        ' to localized text, with Unavailable shown as the text to verify.
        With col

            .EditType = Janus.Windows.GridEX.EditType.NoEdit
            .CellStyle.ForeColor = Color.Red
            .Width = 80
            .Selectable = False

            .HasValueList = True
            .ValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem(FeatureAvailability.Free, Instances.Resources.GetText(Lang.Free, Lang.Project)))
            .ValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem(FeatureAvailability.Include, Instances.Resources.GetText(Lang.Include, Lang.Project)))
            .ValueList.Add(New Janus.Windows.GridEX.GridEXValueListItem(FeatureAvailability.Unavailable, Instances.Resources.GetText(Lang.ToVerify, Lang.Project)))
        End With
        ' On ajoute ces colonnes pour faire fonctionner l"image"
        col = FeaturesGrid.RootTable.Columns.Add
        ' Image-only columns with no data member; FeaturesGrid_Click and FeaturesGrid_MouseMove
        ' find them by the keys "Photo" and "Info".
        With col
            .Key = "Photo"
            .ColumnType = Janus.Windows.GridEX.ColumnType.Image
            .Image = Glyphs.Photo
            .Width = 20
            .Selectable = False
        End With

        col = FeaturesGrid.RootTable.Columns.Add
        With col
            .Key = "Info"
            .ColumnType = Janus.Windows.GridEX.ColumnType.Image
            .Image = Glyphs.Info
            .Width = 20
            .Selectable = False
        End With

        With FeaturesGrid.RootTable
            ' A preview row under each record shows the feature's Description member.
            .PreviewRow = True
            .PreviewRowMember = "Description"
            .PreviewRowLeftMargin = 51
        End With


        ' Records are sorted by name within each category group.
        FeaturesGrid.RootTable.SortKeys.Add(New Janus.Windows.GridEX.GridEXSortKey(nameCol))
    End Sub

    ''' <summary>
    ''' Charge les fonctionnalits.
    ''' </summary>
    Private Sub LoadFeatures()
        ' Features are loaded and their saved state read only the first time; later calls, after a
        ' version change or mode change, only rebind and refresh the controls.
        If _features Is Nothing Then
            _features = New Features
            ' Loads the features of the calling form for versions greater than or equal to the
            ' given one, with no version given.
            _features.Load(_formID, "", Features.VersionMode.OverOrEqual)
            _features.RetrieveEnabledState()
            _features.RefreshAvailabilities()

            ' -1 is the default when the company has no FeaturesMode parameter; Save treats -1 as
            ' no mode to write.
            _expertiseMode = CType(Application.AppObject.Company.GetParam("FeaturesMode", -1), FeatureExpertiseLevel)
        End If

        ' Rebinds on every call, so a changed _version or a _features list replaced by the mode
        ' dialog shows in the grid.
        BindDataGrid()

        'Détermine les versions disponibles
        Dim version As String
        ' Clearing and refilling the items raises SelectedIndexChanged, which is why
        ' VersionUiComboBox_SelectedIndexChanged guards against re-entry.
        VersionUiComboBox.Items.Clear()
        For Each version In _features.VersionList
            VersionUiComboBox.Items.Add(New Janus.Windows.EditControls.UIComboBoxItem(">= " & version, version))
        Next

        Dim selectedVersion As String
        selectedVersion = CStr(Application.AppObject.Settings.GetCustomSetting("System", "MorePowerLastVersion", False, , ""))
        ' The last version saved in the user's settings wins over the version passed to DisplayEx;
        ' the version passed in is used only when nothing was saved.
        If selectedVersion <> "" Then
            VersionUiComboBox.SelectedValue = selectedVersion
        ElseIf _version <> "" Then
            VersionUiComboBox.SelectedValue = _version
        End If

        ' Resets the price baseline to the current edition with no options, so
        ' RefreshPriceAvailability asks for a new price only when the selection needs more than
        ' what is already owned.
        _lastPriceEdition = GetCurrentEdition()
        _lastPriceEditionOptions = ""
        RefreshPriceAvailability()
        SetChangeExpertiseModeLink()
    End Sub

    ''' <summary>
    ''' Charge l'image de fond qui s'étire de façon transparante.
    ''' </summary>
    Private Sub LoadBackgroundStretching()
        ' User painting with double buffering and a repaint on resize lets OnPaintBackground
        ' stretch the background image to the whole client area without flicker.
        SetStyle(System.Windows.Forms.ControlStyles.UserPaint, True)
        SetStyle(System.Windows.Forms.ControlStyles.ResizeRedraw, True)
        SetStyle(System.Windows.Forms.ControlStyles.DoubleBuffer, True)
        SetStyle(System.Windows.Forms.ControlStyles.AllPaintingInWmPaint, True)
    End Sub
#End Region

#Region "Private Methods and Functions"

    Private WithEvents _features As Features

    Private Sub BindDataGrid()
        ' Populate grid
        FeaturesGrid.DataSource = _features.GetFeaturesFiltered(_version)
        ' Expands the first group and selects the first row when the list is not empty, so a row
        ' is selected when the list is shown.
        FeaturesGrid.RootTable.Groups(0).Expand()
        If _features.Count > 0 Then
            FeaturesGrid.Row = 0
        End If
    End Sub

    Private _lastPriceEdition As FeatureEdition
    Private _expertiseMode As FeatureExpertiseLevel
    Private _lastPriceEditionOptions As String

    ''' <summary>
    ''' Vérifie si le prix affiché est à jour.
    ''' </summary>
    Private Sub RefreshPriceAvailability()
        ' Three cases: all enabled features free gives a price of zero and disables the button; a
        ' higher edition or different options than the last priced state clears the price and
        ' requires an update; otherwise the shown price stays valid.
        If IsAllFeaturesFree() Then
            UpdatePriceUIButton.Enabled = False
            PriceTextBox.Text = FormatCurrency(0)
            _lastPriceEdition = GetCurrentEdition()
            _lastPriceEditionOptions = ""
            _priceAvailable = True
        ElseIf CompareEdition(GetHigherEdition(_features, True), _lastPriceEdition) > 0 OrElse _
               _lastPriceEditionOptions <> GetEditionOptions(_features, _lastPriceEdition).IDs Then
            ' Example: if the last price was computed for edition A and a newly ticked feature
            ' needs a higher edition, CompareEdition returns more than zero and the price must be
            ' fetched again.
            PriceTextBox.Text = ""
            UpdatePriceUIButton.Enabled = True
            _priceAvailable = False
        End If
    End Sub

    ''' <summary>
    ''' Ajuste la visibilité du lien de changement de niveau de fonctionnalités
    ''' </summary>
    Private Sub SetChangeExpertiseModeLink()
        ' The link is hidden for the neDynaMoney edition whatever the flags; otherwise it needs
        ' the DisplayEx flag and power-user rights.
        If Application.AppObject.Edition = PhoenixEditionEnum.neDynaMoney Then
            ChangeLevelLinkLabel.Visible = False
        ElseIf _showMorePowerModeLink AndAlso (Instances.Application.Security.CurrentUser Is Nothing OrElse Instances.Application.Security.CurrentUser.PowerUser = True) Then
            ChangeLevelLinkLabel.Visible = True
        Else
            ChangeLevelLinkLabel.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Retourne indiquant si toutes les fonctionnalités sélectionnées sont gratuites.
    ''' </summary>
    Private Function IsAllFeaturesFree() As Boolean
        Dim featureItem As Feature

        ' An empty list, or one with no enabled non-free feature, returns True.
        For Each featureItem In _features
            If featureItem.Enabled AndAlso featureItem.Availability <> FeatureAvailability.Free Then
                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Returns False as soon as one enabled feature that is not yet activated is free; the result
    ''' is passed to the activation options dialog.
    ''' </summary>
    Private Function IsAllBuyingFeatures() As Boolean
        Dim featureItem As Feature

        For Each featureItem In _features
            If featureItem.Enabled AndAlso Not featureItem.IsActivate AndAlso featureItem.Availability = FeatureAvailability.Free Then
                Return False
            End If
        Next

        Return True
    End Function


    ''' <summary>
    ''' Met à jour le prix affiché en contactant le service Web.
    ''' </summary>
    ''' <returns>Indique si l'opération a réussie</returns>
    Private Function UpdatePrice() As Boolean
        ' Returns True once the web service has answered, whether it sent a price or a message;
        ' with no connection the function ends without a Return and yields False, which stops the
        ' OK flow.
        If IsInternetConnectionAvailable() Then
            Dim doc As XmlDocument
            Dim upgradeInfos As String
            Dim upgradableFeatures As New com.tordezo.www.UpgradableFeatures

            ' Sends the customer number and the XML request built from the current selection; the
            ' reply is an XML string.
            upgradeInfos = upgradableFeatures.GetUpgradeInfos(Instances.Application.Licensing.ProductInfo.Customer.ToString, GetUpdatePriceInputData())

            doc = New XmlDocument
            ' No resolver, so the reply cannot make the parser fetch external entities or DTDs.
            doc.XmlResolver = Nothing
            doc.LoadXml(upgradeInfos)

            Dim price As Decimal
            ' A reply whose root has no "text" attribute carries a price; the priced edition and
            ' options become the new baseline for RefreshPriceAvailability.
            If doc.FirstChild.Attributes.GetNamedItem("text") Is Nothing Then
                price = GetPriceFromDoc(doc)
                _lastPriceEdition = GetHigherEdition(_features, True)
                _lastPriceEditionOptions = GetEditionOptions(_features, _lastPriceEdition).IDs
                PriceTextBox.Text = FormatCurrency(price)
                UpdatePriceUIButton.Enabled = False
                _priceAvailable = True
            Else
                ' Otherwise the root carries a message for the user and a "url" attribute, which
                ' is opened only when the user answers Yes and the address passes IsWebUrl.
                If Instances.Application.ShowMessage(doc.FirstChild.Attributes.GetNamedItem("text").Value, , System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                    Dim targetUrl As String = doc.FirstChild.Attributes.GetNamedItem("url").Value
                    If IsWebUrl(targetUrl) Then
                        Process.Start(targetUrl)
                    End If
                End If
            End If

            Return True
        End If
    End Function

    ''' <summary>
    ''' Retourne indiquant si l'adresse est une adresse Web absolue (http ou https).
    ''' </summary>
    Private Shared Function IsWebUrl(ByVal url As String) As Boolean
        ' Only an absolute URI with the http or https scheme passes; a relative path, file URI or
        ' malformed text returns False.
        Dim target As System.Uri = Nothing

        Return System.Uri.TryCreate(url, System.UriKind.Absolute, target) AndAlso _
               (target.Scheme = System.Uri.UriSchemeHttp OrElse target.Scheme = System.Uri.UriSchemeHttps)
    End Function

    ''' <summary>
    ''' Retourne indiquant si Internet est accessible
    ''' </summary>
    Private Function IsInternetConnectionAvailable() As Boolean
        Dim value As Boolean

        ' True asks the host to warn the user if no connection is found.
        RaiseEvent RequestIsInternetConnectionAvailable(True, value)
        Return value
    End Function

    ''' <summary>
    ''' Retourne le contenu du recalcul du prix.
    ''' </summary>
    ''' <remarks>Le document doit être sous la forme suivante:
    ''' <code lang="XML">
    '''   <Features TargetEdition="2" VersionID="3.3" LCID="1033">
    '''       <AdditionalFeatures>
    '''           <AdditionalFeature ID="1" />
    '''           <AdditionalFeature ID="13" />
    '''           <AdditionalFeature ID="47" />
    '''       </AdditionalFeatures>
    '''       <IncludedFeatures>
    '''           <IncludedFeature ID="2"/>
    '''           <IncludedFeature ID="7"/>
    '''           <IncludedFeature ID="51"/>
    '''       </IncludedFeatures>
    '''   </Features>
    ''' </code>
    ''' </remarks>
    Private Function GetUpdatePriceInputData() As String
        Dim requestDoc As New XmlDocument
        Dim additionalFeaturesElt As XmlElement
        Dim includeFeaturesElt As XmlElement
        Dim featureItem As Feature
        Dim targetEdition As FeatureEdition
        Dim includedFeatures As Features
        Dim editionOptions As Features

        ' The target edition is the highest edition needed by the enabled features, as computed by
        ' GetHigherEdition with True.
        targetEdition = GetHigherEdition(_features, True)
        ' The root element is created and appended first, so requestDoc.FirstChild below is this
        ' Features element.
        With CType(requestDoc.AppendChild(requestDoc.CreateElement("Features")), XmlElement)
            .SetAttribute("TargetEdition", targetEdition)
            .SetAttribute("VersionID", _features.VersionID)
            .SetAttribute("LCID", Instances.Application.Languages.LCID)
        End With

        ' Processing edition options
        editionOptions = GetEditionOptions(_features, targetEdition)
        ' Each section is written only when its list is not Nothing and not empty, so a request
        ' may hold only the root element.
        If Not editionOptions Is Nothing AndAlso editionOptions.Count > 0 Then
            additionalFeaturesElt = requestDoc.CreateElement("AdditionalFeatures")
            For Each featureItem In editionOptions
                Dim featureElt As XmlElement

                featureElt = CType(additionalFeaturesElt.AppendChild(requestDoc.CreateElement("AdditionalFeature")), XmlElement)
                featureElt.SetAttribute("ID", featureItem.ID)
            Next

            requestDoc.FirstChild.AppendChild(additionalFeaturesElt)
        End If

        ' Processing inclded features
        includedFeatures = GetIncludedFeatures(_features)
        If Not includedFeatures Is Nothing AndAlso includedFeatures.Count > 0 Then
            includeFeaturesElt = requestDoc.CreateElement("IncludedFeatures")
            For Each featureItem In includedFeatures
                Dim featureElt As XmlElement

                featureElt = CType(includeFeaturesElt.AppendChild(requestDoc.CreateElement("IncludedFeature")), XmlElement)
                featureElt.SetAttribute("ID", featureItem.ID)
            Next

            requestDoc.FirstChild.AppendChild(includeFeaturesElt)
        End If

        ' InnerXml gives the markup with no XML declaration, as the web service receives it.
        Return requestDoc.InnerXml
    End Function

    ''' <summary>
    ''' Retourne le prix contenu dans un document.
    ''' </summary>
    Private Function GetPriceFromDoc(ByVal doc As XmlDocument) As Decimal
        Dim localeInfo As CLocaleInfo
        Dim price As Decimal
        Dim featureElt As XmlElement

        localeInfo = New CLocaleInfoClass

        ' Base price from the "baseprice" attribute of the first child of the root, then the
        ' "price" of each AdditionalFeature element anywhere in the reply is added; for example a
        ' base of 100 with options of 20 and 5 gives 125, as parsed by GetAmountFromString.
        price = GetAmountFromString(doc.FirstChild.FirstChild.Attributes.GetNamedItem("baseprice").Value)
        For Each featureElt In doc.GetElementsByTagName("AdditionalFeature")
            price += GetAmountFromString(featureElt.GetAttribute("price"))
        Next

        Return price
    End Function

    ''' <summary>
    ''' Enregistre l'état des fonctionnalités.
    ''' </summary>
    Private Function Save() As Boolean
        Dim expertMode As FeatureExpertiseLevel

        ' Users without power-user rights cannot change anything, so Save returns True without
        ' writing and the dialog still closes.
        If Instances.Application.Security.CurrentUser Is Nothing OrElse Instances.Application.Security.CurrentUser.PowerUser = True Then
            ' When the state save fails, nothing else is written, _save stays False and the caller
            ' keeps the dialog open.
            If _features.SaveEnabledState(_lastSave) Then
                ' Sauvegarde la valeur de l'expertise de la compagnie.
                If _expertiseMode <> -1 Then
                    ' Writes FeaturesMode only when the chosen mode differs from the stored one.
                    expertMode = CType(Application.AppObject.Company.GetParam("FeaturesMode", -1), FeatureExpertiseLevel)
                    If _expertiseMode <> expertMode Then
                        Application.AppObject.Company.SetParam("FeaturesMode", _expertiseMode)
                    End If
                End If

                ' Remembers the chosen version, which LoadFeatures selects first the next time the
                ' dialog opens.
                Application.AppObject.Settings.LetCustomSetting("System", "MorePowerLastVersion", False, , _version)
                _save = True
                Return True
            Else
                Return False
            End If
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Prepares a trial for the highest edition the enabled features need: the company creates the
    ''' trial data through PrepareTrial, the Feature_ parameters are copied into it,
    ''' optional-edition parameters are applied and the application restart is prepared; it ends
    ''' without a Return and yields False when PrepareTrial fails.
    ''' </summary>
    Private Function PrepareTrial() As Boolean
        Dim connection As CConnection = Nothing
        Dim blockedEdition As FeatureEdition
        Dim trialHigherEdition As FeatureEdition
        Dim specializedEdition As PhoenixSpecializedEditionEnum
        Dim paramsToSet As String = ""
        Dim overrideEdition As PhoenixEditionOverrideEnum

        ' blockedEdition ignores edition options, while trialHigherEdition takes them into
        ' account, so comparing the two at the end tells which message to show.
        blockedEdition = GetHigherEdition(_features, True)
        trialHigherEdition = GetTrialHigherEdition(_features, paramsToSet, specializedEdition)
        overrideEdition = GetOverrideEdition(trialHigherEdition)

        ' PrepareTrial can hand back a connection to the trial data through the ByRef argument;
        ' the parameter copy is done only when one came back connected.
        If Application.AppObject.Company.PrepareTrial(overrideEdition, connection, Nothing, specializedEdition) = True Then
            Dim command As System.Data.IDbCommand
            Dim reader As System.Data.IDataReader

            If Not connection Is Nothing Then
                If connection.Connected Then
                    ' Clears the Feature_ parameters in the trial data first, so the copy below
                    ' leaves exactly the rows of the current database.
                    connection.Execute("DELETE FROM DynaPhoenixParams WHERE ParamName LIKE 'Feature_%'")

                    ' Reads from the current database and writes each row into the trial
                    ' connection with named parameters, so the feature state just saved is carried
                    ' over.
                    command = Instances.Application.Database.GetNewCommandObject("SELECT ParamName, ParamValue FROM DynaPhoenixParams WHERE ParamName LIKE 'Feature_%'")
                    Using command
                        reader = command.ExecuteReader
                        Using reader
                            While reader.Read()
                                connection.Execute("INSERT INTO DynaPhoenixParams(ParamName, ParamValue) VALUES(@Name, @Value)", , , , New Object() {reader.GetString(0), reader.GetString(1)})
                            End While
                            reader.Close()
                        End Using
                    End Using

                    ' Optional-edition parameters go in after the copy, so they replace any copied
                    ' row with the same name.
                    If paramsToSet.Length > 0 Then
                        ApplyOptionalEditionParams(connection, paramsToSet)
                    End If
                    connection.CloseConnection()
                    connection = Nothing
                End If
            End If

            Application.AppObject.Company.PrepareTrialAppRestart(False, "")

            ' One message when the trial unlocks a higher edition than the one computed without
            ' options, another otherwise.
            If CompareEdition(trialHigherEdition, blockedEdition) = CompareEditionResult.Higher Then
                Instances.Application.ShowMessage(Instances.Resources.GetText("509", "Accounting"), Nothing, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information, System.Windows.Forms.MessageBoxDefaultButton.Button1)
            Else
                Instances.Application.ShowMessage(Instances.Resources.GetText("508", "Accounting"), Nothing, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information, System.Windows.Forms.MessageBoxDefaultButton.Button1)
            End If

            Return True
        End If
    End Function

    ''' <summary>
    ''' Retourne l'édition la plus haute lors de l'utilisation d'une version d'essai
    ''' </summary>
    Private Function GetTrialHigherEdition(ByVal featureList As Features, ByRef paramsToSet As String, ByRef specialzedEdition As PhoenixSpecializedEditionEnum) As FeatureEdition
        ' Finds the highest edition among enabled features, letting the host choose for each
        ' feature with an edition option, and collects the parameter names per chosen edition;
        ' only the list of the winning edition is returned through paramsToSet.
        Dim higherEdition As FeatureEdition
        Dim edition As FeatureEdition
        Dim featureItem As Feature
        Dim featureOptionParamsToSet As String
        Dim col As New Microsoft.VisualBasic.Collection
        Dim paramsAdded As Boolean

        ' Starts from Nothing so the first enabled feature's edition becomes the highest.
        higherEdition = Nothing

        For Each featureItem In featureList
            ' Vérifie si on utilise la fonctionnalité
            If featureItem.Enabled Then
                featureOptionParamsToSet = ""
                paramsAdded = False
                ' Récupère l'édition
                If featureItem.EditionOption = Nothing Then
                    edition = featureItem.Edition
                Else
                    ' Vérifier quelle edition utiliser
                    RaiseEvent RequestUseOptionalEdition(featureItem.ID, paramsAdded, featureOptionParamsToSet, specialzedEdition)
                    If paramsAdded = True Then
                        edition = featureItem.EditionOption
                        If featureOptionParamsToSet <> "" Then
                            ' Lists for the same edition are merged with commas: features asking
                            ' for "P1" then "P2" for edition E leave "P1,P2" under key E.
                            If col.Contains(edition.ToString()) Then
                                featureOptionParamsToSet = col.Item(edition.ToString()).ToString & "," & featureOptionParamsToSet
                                col.Remove(edition.ToString())
                                col.Add(featureOptionParamsToSet, edition.ToString())
                            Else
                                col.Add(featureOptionParamsToSet, edition.ToString())
                            End If
                        End If
                    Else
                        edition = featureItem.Edition
                    End If
                End If
                ' Only a strictly higher edition replaces the current one, so an equal edition
                ' keeps the first one found.
                If CompareEdition(edition, higherEdition) = CompareEditionResult.Higher Then
                    higherEdition = edition
                End If
            End If
        Next

        ' When the winning edition has no collected parameters, paramsToSet keeps the value passed
        ' in.
        If col.Contains(higherEdition.ToString()) Then
            paramsToSet = col.Item(higherEdition.ToString()).ToString
        End If

        Return higherEdition
    End Function

    ''' <summary>
    ''' Applique les paramètres approprié à l'utilisation d'une édition supplémentaire.
    ''' </summary>
    Private Sub ApplyOptionalEditionParams(ByVal connection As CConnection, ByVal paramsToSet As String)
        ' Builds a quoted IN list with each single quote doubled, so "P1,O'X" becomes 'P1','O''X';
        ' the matching rows are deleted and each name is then inserted with the value -1.
        Dim paramList As String = ""
        Dim params() As String = CStr(paramsToSet).Split(",".ToCharArray)
        Dim i As Integer

        For i = 0 To params.Length - 1
            If paramList <> "" Then
                paramList &= ","
            End If
            paramList &= "'" & params(i).Replace("'", "''") & "'"
        Next

        connection.Execute("DELETE FROM DynaPhoenixParams WHERE ParamName IN (" & paramList & ")")

        For i = 0 To params.Length - 1
            connection.Execute("INSERT INTO DynaPhoenixParams(ParamName, ParamValue) VALUES(@Name, @Value)", , , , New Object() {params(i), -1})
        Next
    End Sub

    ''' <summary>
    ''' Like GetTrialHigherEdition, but at most one specialized edition is allowed for the purchase;
    ''' on a conflict it falls back to the edition computed without options and a specialized
    ''' edition of 0.
    ''' </summary>
    Private Function GetBuyHigherEdition(ByVal featureList As Features, ByRef SpecializedEdition As PhoenixSpecializedEditionEnum) As FeatureEdition
        Dim requestedEdition As PhoenixSpecializedEditionEnum
        Dim higherEdition, edition As FeatureEdition
        Dim selectedEdition As PhoenixSpecializedEditionEnum
        Dim featureItem As Feature
        Dim paramsToSet As String
        Dim paramAdded, SEConflict As Boolean


        ' selectedEdition 0 means no specialized edition chosen yet.
        higherEdition = Nothing
        selectedEdition = 0
        paramsToSet = ""

        For Each featureItem In featureList
            ' Vérifie si on utilise la fonctionnalité
            If featureItem.Enabled Then
                paramAdded = False
                ' Récupère l'édition
                If featureItem.EditionOption = Nothing Then
                    edition = featureItem.Edition
                Else
                    ' Vérifier quelle edition utiliser
                    RaiseEvent RequestUseOptionalEdition(featureItem.ID, paramAdded, paramsToSet, requestedEdition)
                    If paramAdded = True Then

                        ' Conflict when the host accepts the option without naming a specialized
                        ' edition, or when two features ask for different specialized editions,
                        ' such as 3 for one feature and 5 for another.
                        SEConflict = requestedEdition = 0 Or _
                                            (selectedEdition <> 0 AndAlso requestedEdition <> 0 AndAlso selectedEdition <> requestedEdition)
                        If (SEConflict = True) Then
                            SpecializedEdition = 0
                            Return GetHigherEdition(featureList, False)
                        Else
                            selectedEdition = requestedEdition
                            edition = featureItem.EditionOption
                        End If

                    Else
                        edition = featureItem.Edition
                    End If
                End If
                If CompareEdition(edition, higherEdition) = CompareEditionResult.Higher Then
                    higherEdition = edition
                End If
            End If
        Next
        ' Reached only with no conflict; the specialized edition last accepted, or 0, goes back to
        ' the caller.
        SpecializedEdition = selectedEdition

        Return higherEdition
    End Function
#End Region

#Region "Events"
    Private Sub Manager_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Order matters: the grid needs its settings before the columns are created, and the
        ' columns must exist before LoadFeatures binds data and sets the selected version.
        Instances.Application.Utils.InitializeForm(Me, Lang.Project)
        InitGrid()
        CreateGridColumns()
        LoadFeatures()
        LoadBackgroundStretching()
        ' Runs after LoadFeatures and keeps SetChangeExpertiseModeLink's edition check.
        ChangeLevelLinkLabel.Visible = _showMorePowerModeLink AndAlso _
                                            Application.AppObject.Edition <> PhoenixEditionEnum.neDynaMoney AndAlso _
                                            (Instances.Application.Security.CurrentUser Is Nothing OrElse _
                                            Instances.Application.Security.CurrentUser.PowerUser = True)
    End Sub

    Protected Overloads Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        Dim g As System.Drawing.Graphics = pevent.Graphics

        ' Clears to BackColor first, so the area is filled even without an image.
        g.Clear(BackColor)

        If Me.BackgroundImage IsNot Nothing Then
            ' Scale factor: client size over image size, divided by the ratio of screen DPI to
            ' image resolution, because DrawImage at a point draws at the image's physical size;
            ' an 800-pixel-wide client and a 400-pixel image at 96 DPI on a 96 DPI screen give a
            ' factor of 2.
            g.ScaleTransform( _
               Me.ClientSize.Width / Me.BackgroundImage.Width / (g.DpiX / Me.BackgroundImage.HorizontalResolution), _
               Me.ClientSize.Height / Me.BackgroundImage.Height / (g.DpiY / Me.BackgroundImage.VerticalResolution))


            g.DrawImage(Me.BackgroundImage, New Point(0, 0))
        End If
    End Sub

    Private _formID As String
    Private _version As String
    Private _lastSave As String
    Private _save As Boolean
    Private _showMorePowerModeLink As Boolean

    Private _priceAvailable As Boolean

    Private Sub Manager_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape closes, F1 opens the same help section as the help link, and Space toggles the
        ' current row's Enabled box when the cursor is on another column.
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Escape
                Me.Close()
            Case System.Windows.Forms.Keys.Space
                ' Space acts only while the grid is in in-cell edit mode with one selected record
                ' row, not a group row.
                If FeaturesGrid.EditMode = Janus.Windows.GridEX.EditMode.InCell AndAlso FeaturesGrid.SelectedItems.Count = 1 Then
                    If FeaturesGrid.SelectedItems(0).RowType = Janus.Windows.GridEX.RowType.Record Then
                        ' On the Enabled column itself the check box handles Space, so the toggle
                        ' here would flip it twice.
                        If FeaturesGrid.CurrentColumn Is Nothing OrElse FeaturesGrid.CurrentColumn.Key <> "Enabled" Then
                            If Instances.Application.Security.CurrentUser Is Nothing OrElse Instances.Application.Security.CurrentUser.PowerUser = True Then
                                With FeaturesGrid.SelectedItems(0).GetRow.Cells("Enabled")
                                    ' Runs the EditingCell check by hand, so a feature that cannot
                                    ' be deactivated is not unticked from the keyboard.
                                    Dim editing As New Janus.Windows.GridEX.EditingCellEventArgs(.Column, .Value)
                                    FeaturesGrid_EditingCell(FeaturesGrid, editing)
                                    If Not editing.Cancel Then
                                        .Row.BeginEdit()
                                        ' BeginEdit and EndEdit push the inverted value to the
                                        ' bound Feature.
                                        .Value = Not CBool(.Value)
                                        .Row.EndEdit()
                                    End If
                                End With
                                ' Called directly with Nothing because the toggle is made in code;
                                ' the handler does not read its arguments and refreshes
                                ' availabilities and price.
                                FeaturesGrid_CellValueChanged(FeaturesGrid, Nothing)
                            End If
                        End If
                    End If
                End If
            Case System.Windows.Forms.Keys.F1
                Application.AppObject.Utils.ShowHelpSection(3500)
        End Select
    End Sub

    Private Sub OKUIButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKUIButton.Click
        ' With only free features ticked, OK saves and closes with no pricing or activation
        ' choice.
        If IsAllFeaturesFree() Then
            If Save() Then
                Me.Close()
            End If
        Else
            ' A non-free selection needs a current price first; refusing, or an UpdatePrice that
            ' returns False, keeps the dialog open.
            If Not _priceAvailable Then
                If Instances.Application.ShowMessage(Instances.Resources.GetText(Lang.MustCalculatePrice, Lang.Project), , System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Information, System.Windows.Forms.MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.Yes Then
                    If Not UpdatePrice() Then
                        Exit Sub
                    End If
                Else
                    Exit Sub
                End If
            End If

            Dim dlg As New ActivationOptions

            ' The activation dialog offers a free-only save, a purchase or a trial.
            Select Case dlg.Display(IsAllBuyingFeatures())
                Case ActivationOptions.ActivationOption.FreeOnly
                    Dim featureItem As Feature

                    ' Free only: unticks each feature whose availability is not Free before
                    ' saving, so only free features are kept.
                    For Each featureItem In _features
                        If featureItem.Availability <> FeatureAvailability.Free Then
                            featureItem.Enabled = False
                        End If
                    Next

                    If Not Save() Then
                        Exit Sub
                    End If
                    Me.Close()

                Case ActivationOptions.ActivationOption.Purchase
                    Dim higherEdition As FeatureEdition
                    Dim success As Boolean
                    Dim SpecializedEdition As PhoenixSpecializedEditionEnum

                    ' The purchase edition and specialized edition come from the enabled features
                    ' and the host's answers for optional editions.
                    higherEdition = GetBuyHigherEdition(_features, SpecializedEdition)
                    RaiseEvent Buy(higherEdition, SpecializedEdition, success)
                    If Not success Then
                        Exit Sub
                    End If

                    If Save() Then
                        Me.Close()
                    End If

                Case ActivationOptions.ActivationOption.Trial
                    ' AndAlso makes the trial setup run only after a successful save, so the
                    ' copied Feature_ parameters hold the new state.
                    If Save() AndAlso PrepareTrial() Then
                        Me.Close()
                    End If
            End Select
        End If
    End Sub

    Private Sub FeaturesGrid_CellValueChanged(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles FeaturesGrid.CellValueChanged
        ' Remet à jour la grid car la sélection/déselection d'une fonctionalité peut modifier la visibilité de celle-ci.
        FeaturesGrid.UpdateData()
        ' Rafraichie la disponibilité et le prix des fonctionnalités.
        _features.RefreshAvailabilities()
        RefreshPriceAvailability()

        ' Repaints the grid so the new availabilities show.
        FeaturesGrid.Refresh()
    End Sub

    Private Sub FeaturesGrid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FeaturesGrid.Click
        Dim columnKey As String

        ' Clicks act only on a cell; the column key picks the action.
        If FeaturesGrid.HitTest() = Janus.Windows.GridEX.GridArea.Cell Then
            Dim languageSuffix As String
            Dim filePath As String
            Dim fileName As String
            Dim shellUtils As CUtils

            columnKey = FeaturesGrid.ColumnFromPoint.Key

            If columnKey = "Enabled" Then
                ' A click on the check box when editing is off explains why: an accountant copy,
                ' or a user without power-user rights.
                If FeaturesGrid.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False Then
                    If Application.AppObject.AccountantCopyHelper.IsAccountantCopy Then
                        System.Windows.Forms.MessageBox.Show(Instances.Resources.GetText(Lang.CannotToggleFeatureAccountantCopy, Lang.Project), Instances.Application.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                    Else
                        System.Windows.Forms.MessageBox.Show(Instances.Resources.GetText(Lang.CannotToggleFeatureNotPowerUser, Lang.Project), Instances.Application.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                    End If
                End If
            ElseIf columnKey = "Photo" Then
                If Instances.Application.Languages.LanguageID = LanguageIDEnum.neFrench Then
                    languageSuffix = Instances.Application.Languages.GetLCIDFromLangID(LanguageIDEnum.neFrench)
                Else
                    languageSuffix = Instances.Application.Languages.GetLCIDFromLangID(LanguageIDEnum.neEnglish)
                End If

                filePath = Instances.Application.Path + "MorePowerScreens\"
                ' Screen image name is the feature ID, an underscore, the LCID for French or, for
                ' any other language, English, and ".jpg".
                fileName = CStr(CType(FeaturesGrid.GetRow.DataRow, Feature).ID) + "_" + languageSuffix + ".jpg"

                ' A local image under the MorePowerScreens folder is opened maximized; otherwise,
                ' if the host reports a connection, the web copy is opened.
                If File.Exists(filePath + fileName) = True Then
                    shellUtils = New CUtils
                    shellUtils.ShellExec(Me.Handle.ToInt32, ShellVerbEnum.neShellVerbDefault, _
                                            "iexplore", filePath + fileName, "", Win.ESW.SW_MAXIMIZE, False)
                ElseIf IsInternetConnectionAvailable() Then
                    Process.Start("http://www.tordezo.example/ste_images/MorePowerScreens/" + fileName)
                End If
            ElseIf columnKey = "Info" Then
                ' Opens the help section whose context ID the feature holds.
                Application.AppObject.Utils.ShowHelpSection(CType(FeaturesGrid.GetRow.DataRow, Feature).HelpContextID)
            End If
        End If
    End Sub

    Private Sub FeaturesGrid_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FeaturesGrid.MouseMove
        Dim col As Janus.Windows.GridEX.GridEXColumn

        ' Hand cursor over the Photo and Info columns, which react to clicks; default cursor
        ' everywhere else.
        If FeaturesGrid.HitTest() = Janus.Windows.GridEX.GridArea.Cell Then
            col = FeaturesGrid.ColumnFromPoint

            If col Is Nothing Then
                FeaturesGrid.Cursor = System.Windows.Forms.Cursors.Default
            Else
                Select Case col.Key
                    Case "Photo", "Info"
                        FeaturesGrid.Cursor = System.Windows.Forms.Cursors.Hand

                    Case Else
                        FeaturesGrid.Cursor = System.Windows.Forms.Cursors.Default
                End Select
            End If
        Else
            FeaturesGrid.Cursor = System.Windows.Forms.Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' The return value is ignored; the price fields are updated inside UpdatePrice.
    ''' </summary>
    Private Sub UpdatePriceUIButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdatePriceUIButton.Click
        UpdatePrice()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim password As String
        Dim dynaNCID As String

        password = Application.AppObject.ServiceSubscription.CustomerInformations.MemberSectionPassword
        ' The customer number is zero-padded to six digits, so 1234 becomes "001234", and the
        ' password is escaped for the query string.
        dynaNCID = Format(Instances.Application.Licensing.ProductInfo.Customer, "000000")

        OpenTordezoRedirectLink("memberslogin.asp", _
                        "CustId=" + dynaNCID + _
                        "&password=" + Uri.EscapeDataString(password) + _
                        "&ReturnUrl=%2fmembers%2finvitationstotender%2fadd.aspx", False)
    End Sub

    ''' <summary>
    ''' Opens the suggestions page through the same redirect helper.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        OpenTordezoRedirectLink("suggestions.asp", "", False)
    End Sub

    ''' <summary>
    ''' Hands the current list and mode to the mode dialog; on acceptance the returned list replaces
    ''' _features, which LoadFeatures then only rebinds since it is no longer Nothing.
    ''' </summary>
    Private Sub ChangeLevelLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ChangeLevelLinkLabel.LinkClicked
        Dim modeDialog As New FeaturesMode

        modeDialog.ExpertiseMode = _expertiseMode
        modeDialog.Features = _features
        If modeDialog.Display(False) Then
            _features = modeDialog.Features
            _features.RefreshAvailabilities()
            _expertiseMode = modeDialog.ExpertiseMode
            LoadFeatures()
        End If
    End Sub

    ''' <summary>
    ''' Re-entry guard for VersionUiComboBox_SelectedIndexChanged while LoadFeatures refills the
    ''' combo box.
    ''' </summary>
    Private _skipVersionComboChange As Boolean

    Private Sub VersionUiComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VersionUiComboBox.SelectedIndexChanged
        ' LoadFeatures clears and refills the items and sets SelectedValue, which raises this
        ' event again; the flag ignores those nested calls.
        If _skipVersionComboChange Then
            Exit Sub
        End If

        _skipVersionComboChange = True

        ' The item value is the bare version, without the ">= " shown in the text.
        _version = VersionUiComboBox.SelectedItem.Value
        LoadFeatures()
        ' Reselects the chosen version, because LoadFeatures may have selected the version saved
        ' in the settings instead.
        VersionUiComboBox.SelectedValue = _version

        _skipVersionComboChange = False
    End Sub

    Private Sub FeaturesGrid_EditingCell(ByVal sender As System.Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles FeaturesGrid.EditingCell
        Dim featureItem As Feature

        ' Only the Enabled column is checked: unticking an enabled feature marked CantDeactivate
        ' is cancelled with a message, and ticking stays allowed.
        If e.Column.Key = "Enabled" Then
            featureItem = CType(FeaturesGrid.GetRow.DataRow, Feature)
            If featureItem.CantDeactivate AndAlso featureItem.Enabled Then
                e.Cancel = True
                System.Windows.Forms.MessageBox.Show(Instances.Resources.GetText(Lang.CannotDeactivateFeature, Lang.Project), Instances.Application.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
            End If
        End If
    End Sub

#End Region

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Same help section as F1 in Manager_KeyDown.
    ''' </summary>
    Private Sub LnkHelp_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LnkHelp.LinkClicked
        Application.AppObject.Utils.ShowHelpSection(3500)
    End Sub
End Class
