''' <summary>
''' Maps the running application's edition onto a ranked edition scale, then uses that scale to
''' pick, filter and convert feature sets. The numeric values of the edition enum are its ranks:
''' CompareEdition compares them as integers, and GetHigherEdition and GetEditionOptions depend on
''' that comparison. GetCurrentEdition reads the application object to find the current edition, and
''' GetOverrideEdition maps an edition to the edition library's override enum.
''' OpenTordezoRedirectLink builds and opens a redirect web address tagged with the major.minor
''' version, and GetAmountFromString parses an amount using the user's decimal separator.
''' </summary>
Public Enum FeatureEdition
    None
    ''' <summary>
    ''' Startup starts at 2, so the ranks run None=0, Startup=2, Base=3, Deluxe=4, Gold=5,
    ''' Platinium=6, EnterpriseSQL=7; reordering or renumbering these members changes every
    ''' CompareEdition result.
    ''' </summary>
    Startup = 2
    Base
    Deluxe
    Gold
    Platinium
    EnterpriseSQL
End Enum

Public Enum CompareEditionResult
    ''' <summary>
    ''' These values follow the -1/0/1 comparison convention, which lets GetEditionOptions test
    ''' "&gt;= 0" to mean Equal or Higher.
    ''' </summary>
    Equal = 0
    Higher = 1
    Lower = -1
End Enum

Public Enum FeatureAvailability
    Unknown
    Free
    Include
    Unavailable
End Enum

Public Enum FeatureExpertiseLevel
    Minimum
    Standard
    Advanced
    Custom
End Enum

Public Enum FeatureID
    ''' <summary>
    ''' Values are explicit and not in declaration order, so each feature is identified by its
    ''' number, not its position.
    ''' </summary>
    ProjectManagement = 55
    Letters = 56
    Envelopes = 57
    Timesheet = 59
    OutlookIntegration = 61
    PriceLevels = 62
    PersonalizedFields = 63
    Useacode = 64
    Terms = 65
    RecurringTransactions = 66
    Emailing = 67
    DefaultPrinters = 68
    InvoiceBatchPrinting = 69
    PaymentMethodsAndBankAccounts = 70
    NotesAndAttachments = 71
    OnlineServices = 72
    AdvancedSecurity = 73
    Customization = 74
    DashboardStandard = 75
    InactivityManagement = 54
    Labels = 58
    AutomatedTask = 76
    AccountantCopy = 77
    T5018Form = 82
    ConnectwithSQLDatabases = 81
    Messenger = 79
    TodoList = 78
    PurchaseInvoiceBatchPrinting = 83
    ProcessDebitOrCreditCardTransactions = 84
    CloneRecord = 85
    LanguageBySupplier = 86
    BankDirectDebit = 87
    SettingupAnExpenseAccount = 89
    ExpensesEntriesComments = 91
    AuditReport = 93
    ManualPayment = 100
    PayCodeGroup = 106
    PayrollGroupWizard = 107
    CCQmonthlyReport = 108
    OtherRemittances = 109
    CalculationMethod = 110
    Accumulators = 111
    GeneralLedgerEntry = 113
    GroupWithNonDepositedFunds = 115
    GIFIcode = 116
    UseHierarchyOfAccountsInTheGeneralLedger = 117
    Budgets = 118
    AccountSegmentation = 119
    MultiCurrency = 120
    FinancialStatementGenerator = 121
    SetupMyFiscalYears = 122
    TaxPayment = 123
    TaxReimbursement = 124
    ExcludeAnEmployeeFromTheListOfSalesReps = 125
    ExcludeAnEmployeeFromTheListOfBuyers = 126
    DirectDeposit = 127
    SickDaysAndVacations = 128
    SetupTheFederalAndProvincialExemptions = 129
    SetupTheCommissionRate = 130
    SetupaFixedWeeklySalary = 131
    CommentYourRemittancePayments = 132
    SelectaLanguageForDocumentDelivery = 133
    Assignasalesrep = 134
    Defineshippingaddresses = 135
    SetupTheDocumentDeliveryMethod = 136
    SetupAnIncomeAccount = 137
    ChargeAdministrationFees = 138
    SimplifiedTerms = 139
    AdvancedTerms = 140
    ManageaCreditFile = 141
    BarcodePrinting = 142
    DefinitionOfSuppliers = 143
    SubstituteItems = 144
    Kits = 145
    Assemblies = 146
    ServiceTypeItems = 147
    CriticalMinimalQuantities = 148
    CriticalMaximalQuantities = 149
    GeneralLedgerAccounts = 150
    UnitsOfPurchaseSaleStock = 151
    SetupOfPurchasingAndSalesFactors = 152
    TaxSetup = 153
    Photo = 154
    CategorySubcategory = 155
    BatchupDateOfSalesPrices = 156
    LongDescription = 157
    WarehouseSetup = 158
    AdjustFinancialStatementsInFunctionOfInventoryValue = 159
    InvoicingTemplatesAllowYouToAddNewColumns = 160
    IntegrationOfTimeAndBilling = 161
    PointOfSale = 162
    EnterACommentSales = 164
    CalculateTheQuantityBasedOnAnAmount = 165
    AutomaticBackorder = 166
    CommentByDetailLine = 168
    ManualPaymentHandling = 169
    Receivedepositsonorders = 170
    Budgeting = 171
    ManagementOfHours = 172
    GetStatementsByPlaceIntimeOrByUnpaidBalance = 173
    SelectThePeriodForWhichToPrintTheCustomerStatement = 174
    PrintOneOrAllCustomerStatements = 175
    PrintTheInvoicesAssociatedWithTheCustomerStatement = 176
    PrintStatementsByBalance = 177
    TaxGroups = 179
    AdvancedSecurityByField = 182
    UseAggregateFunctionsForPrecisionCalculations = 185
    AddFieldsToTheGrid = 186
    GlobalSearch = 187
    ShowOnlyWhatCorrespondsToTheSearch = 188
    AcceleratedSearch = 189
    GroupYourResults = 190
    PrintTheResults = 191
    CreateFavorites = 192
    ExportToExcel = 193
    AddRecords = 194
    FollowupOfTheTransactionStatus = 195
    FollowupOfPurchaseorderStatus = 196
    HandWrittenChecks = 90
    DashboardPro = 197
    UseProjectBudgetBySegment = 200
    UseGLAcctBudgetBySegment = 201
    SQLCapable = 202
End Enum

Public Class Utils

    Public Shared Function GetCurrentEdition() As FeatureEdition
        ' Cases are tested top to bottom and the first true one wins, so the EnterpriseSQL and
        ' Platinum flags take precedence over the Edition value; if nothing matches, the function
        ' ends without a Return and yields the default, FeatureEdition.None.
        Select Case True
            Case Tordezo.Accounting.Foundation.Application.AppObject.IsEnterpriseSQL
                Return FeatureEdition.EnterpriseSQL
            Case Tordezo.Accounting.Foundation.Application.AppObject.IsPlatinum
                Return FeatureEdition.Platinium
            Case Tordezo.Accounting.Foundation.Application.AppObject.Edition = DynaPhoenixILib.PhoenixEditionEnum.phxGoldEdition
                Return FeatureEdition.Gold
            Case Tordezo.Accounting.Foundation.Application.AppObject.Edition = DynaPhoenixILib.PhoenixEditionEnum.phxDeluxeEdition
                Return FeatureEdition.Deluxe
            Case Tordezo.Accounting.Foundation.Application.AppObject.Edition = DynaPhoenixILib.PhoenixEditionEnum.phxBaseEdition
                Return FeatureEdition.Base
            Case Tordezo.Accounting.Foundation.Application.AppObject.Edition = DynaPhoenixILib.PhoenixEditionEnum.phxStartupEdition
                Return FeatureEdition.Startup
        End Select
    End Function

    Public Shared Function CompareEdition(ByVal editionA As FeatureEdition, ByVal editionB As FeatureEdition) As CompareEditionResult
        ' The three cases cover every pair, so a result is always returned; e.g. Gold (5) against
        ' Base (3) gives Higher.
        Select Case True
            Case editionA = editionB
                Return CompareEditionResult.Equal
            Case CInt(editionA) > CInt(editionB)
                Return CompareEditionResult.Higher
            Case CInt(editionA) < CInt(editionB)
                Return CompareEditionResult.Lower
        End Select
    End Function

    Public Shared Function GetHigherEdition(ByVal features As Features, Optional ByVal useEditionOptions As Boolean = True) As FeatureEdition
        ' Starting from None (0) makes an empty or fully disabled list return None, and any real
        ' edition outranks it.
        Dim higher As FeatureEdition = FeatureEdition.None
        For Each feature As Feature In features
            If feature.Enabled Then
                Dim edition As FeatureEdition
                ' The edition option wins unless it is None or the caller turns options off; e.g.
                ' a feature with Edition Base and EditionOption Gold counts as Gold by default and
                ' as Base when useEditionOptions is False.
                If feature.EditionOption = FeatureEdition.None OrElse Not useEditionOptions Then
                    edition = feature.Edition
                Else
                    edition = feature.EditionOption
                End If
                ' Only a strictly higher rank replaces the running value, so the result is the
                ' highest rank among enabled features.
                If CompareEdition(edition, higher) = CompareEditionResult.Higher Then higher = edition
            End If
        Next
        Return higher
    End Function

    Public Shared Function GetEditionOptions(ByVal features As Features, ByVal edition As FeatureEdition) As Features
        Dim editionOptions As New Features
        For Each feature As Feature In features
            ' With edition Deluxe (4), a feature whose option is Gold (5) or Deluxe is kept and
            ' one whose option is Base (3) is dropped.
            If feature.Enabled AndAlso feature.EditionOption <> FeatureEdition.None AndAlso CompareEdition(feature.EditionOption, edition) >= 0 Then
                editionOptions.Add(feature)
            End If
        Next
        Return editionOptions
    End Function

    Public Shared Function GetIncludedFeatures(ByVal Features As Features) As Features
        Dim includedFeatures As New Features
        For Each feature As Feature In Features
            ' Keeps enabled features marked Include that are not yet activated; And evaluates all
            ' three operands instead of stopping at the first False.
            If feature.Enabled And feature.Availability = FeatureAvailability.Include And Not feature.IsActivate Then
                includedFeatures.Add(feature)
            End If
        Next
        Return includedFeatures
    End Function

    Public Shared Function GetOverrideEdition(ByVal edition As FeatureEdition) As DynaPhoenixILib.PhoenixEditionOverrideEnum
        Dim editionOverride As DynaPhoenixILib.PhoenixEditionOverrideEnum
        ' None and any unlisted value assign nothing, so the variable keeps its zero default and
        ' that is returned.
        Select Case edition
            Case FeatureEdition.Base
                editionOverride = DynaPhoenixILib.PhoenixEditionOverrideEnum.phxBaseEditionOverride
            Case FeatureEdition.Deluxe
                editionOverride = DynaPhoenixILib.PhoenixEditionOverrideEnum.phxDeluxeEditionOverride
            Case FeatureEdition.EnterpriseSQL
                editionOverride = DynaPhoenixILib.PhoenixEditionOverrideEnum.phxEnterpriseSQLEditionOverride
            Case FeatureEdition.Gold
                editionOverride = DynaPhoenixILib.PhoenixEditionOverrideEnum.phxGoldEditionOverride
            Case FeatureEdition.Platinium
                editionOverride = DynaPhoenixILib.PhoenixEditionOverrideEnum.phxPlatinumEditionOverride
            Case FeatureEdition.Startup
                editionOverride = DynaPhoenixILib.PhoenixEditionOverrideEnum.phxStartupEditionOverride
        End Select
        Return editionOverride
    End Function

    ''' <summary>
    ''' Open redirects page (01/2012)
    ''' </summary>
    ''' <param name="pageName">Page name in the Assets folder</param>
    Public Shared Sub OpenTordezoRedirectLink(ByVal pageName As String, ByVal parameters As String, ByVal UseSSL As Boolean)
        Dim sSplit() As String, sLink As String, sVersion As String
        Dim procInfo As ProcessStartInfo
        ' Runs only when pageName is non-empty and contains ".asp" in any letter case; comparing a
        ' String with Nothing in VB treats Nothing as the empty string.
        If pageName <> Nothing AndAlso InStr(UCase(pageName), ".ASP") > 0 Then
            'No page, Non .ASP page, can't accept wildcard parameters because IIS output an error page for some wildcard ex:%20
            'Add & for separation with the last parameter
            Select Case parameters
                ' Empty or a lone "&" is left as is; anything else gets a leading "&" so it can
                ' follow the version parameter.
                Case "", "&"
                Case Else
                    If Left(parameters, 1) <> "&" Then parameters = "&" & parameters
            End Select

            'Retrieve the ? in case we move it this way in order to avoid double ? because it is done automatically
            Dim sPage As String
            ' A query already on pageName is cut off and appended to parameters, keeping one "?"
            ' before version; e.g. "order.asp?id=5" with parameters "&x=1" gives page "order.asp"
            ' and parameters "&x=1&id=5".
            If InStr(pageName, "?") > 0 Then
                sPage = Left(pageName, InStr(pageName, "?") - 1)
                parameters = parameters & "&" & Mid(pageName, InStr(pageName, "?") + 1)
            Else
                sPage = pageName
            End If

            ' Only the first two dot-separated parts of the version are used, e.g. "12.3.4" gives
            ' version=12.3; a version with no dot leaves sSplit(1) out of range and the index
            ' throws.
            sSplit = Split(Tordezo.Foundation.Instances.Application.AppObject.Version, ".")
            sLink = "www.tordezo.com/redirects/" & sPage & "?version=" & sSplit(0) & "." & sSplit(1) & parameters

            If UseSSL Then
                sLink = "https://" & sLink
            Else
                sLink = "http://" & sLink
            End If

            procInfo = New ProcessStartInfo
            ' Shell execution hands the address to the system, which opens it with the default
            ' handler for its scheme rather than starting an executable.
            procInfo.UseShellExecute = True
            procInfo.FileName = sLink
            System.Diagnostics.Process.Start(procInfo)
        Else
            'No page
        End If
    End Sub

    ''' <summary>
    ''' 20160229 copied from Foundation
    ''' </summary>
    Public Shared Function GetAmountFromString(ByVal amount As String) As Decimal
        Dim localeInfo As DynaUtils.CLocaleInfo = New DynaUtils.CLocaleInfo

        ' Every "." in the input is replaced with the user's decimal separator before CDec parses
        ' it with the current culture; e.g. with "," as separator, "12.50" becomes "12,50" and
        ' gives 12.5, while a "." separator passes the string through unchanged.
        If CStr(localeInfo.GetUserLocaleInfo(DynaUtils.LocaleInfoTypeEnum.phxDecimal)) <> "." Then
            Return CDec(Replace(amount, ".", CStr(localeInfo.GetUserLocaleInfo(DynaUtils.LocaleInfoTypeEnum.phxDecimal))))
        Else
            Return CDec(amount)
        End If

    End Function


End Class
