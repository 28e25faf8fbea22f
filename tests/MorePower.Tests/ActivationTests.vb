Imports System.Globalization
Imports Tordezo.Accounting.Foundation
Imports Tordezo.Foundation

''' <summary>Price, the activation options after OK, the expertise levels and the links.</summary>
Public Class ActivationTests
    Inherits HostTest
    Implements IClassFixture(Of PriceServer)

    ''' <summary>
    ''' This runs after HostTest has opened a fresh host, so each test starts with edition 4 priced
    ''' at 100.25; feature 62 is the only Edition 4 feature in the host's sample, and the price test
    ''' expects this amount back after ticking it.
    ''' </summary>
    Public Sub New(ByVal server As PriceServer)
        PriceServer.Prices("<Edition ID=""4"" baseprice=""100.25"" />")
    End Sub

    ''' <summary>A manager as the host opens it: connected, and a purchase goes to the billing stand-in.</summary>
    Private Shared Function NewManager() As Manager
        Dim manager As New Manager
        AddHandler manager.RequestIsInternetConnectionAvailable, Sub(warn As Boolean, ByRef value As Boolean) value = True
        ' Every connection check answers connected, and the purchase's success flag is whatever
        ' Billing.Buy returns; Host.Open resets Billing.Paid to False, and the purchase test sets
        ' it to True between its two OK clicks.
        AddHandler manager.Buy, Sub(edition As FeatureEdition, special As DynaPhoenixILib.PhoenixSpecializedEditionEnum, ByRef success As Boolean) success = Billing.Buy(edition, special)
        Return manager
    End Function

    Private Shared Function Choosing(ByVal radio As String) As IDisposable
        ' While the returned handle is alive, each ActivationOptions form that becomes visible is
        ' answered once: the named radio button is checked and OK is clicked. Disposing the handle
        ' stops the polling timer.
        Return Answering(Of ActivationOptions)(Sub(options)
                                                   Find(Of RadioButton)(options, radio).Checked = True
                                                   Click(options, "OKUIButton")
                                               End Sub)
    End Function

    <Fact>
    Public Sub UpdatePriceShowsTheServicesPriceOrItsMessage()
        Dim connected As Boolean
        Dim manager As New Manager
        ' The lambda reads the local connected on every request, so setting it to True inside the
        ' user step changes the answer for the later clicks.
        AddHandler manager.RequestIsInternetConnectionAvailable, Sub(warn As Boolean, ByRef value As Boolean) value = connected
        Dim prices As New List(Of String)
        Answer = DialogResult.No
        ' Trace of the expected prices: the first Update price runs while disconnected and leaves
        ' the box empty; once connected is set, the second shows edition 4's 100.25 for the ticked
        ' feature 62; ticking 120 then empties the box again. Across the whole step only one
        ' message, the sales question, is expected, and Answer No declines it.
        WhenShown(manager, Sub()
                               Dim price As TextBox = Find(Of TextBox)(manager, "PriceTextBox")
                               Tick(manager, 62)
                               Click(manager, "UpdatePriceUIButton")
                               prices.Add(price.Text)
                               connected = True
                               Click(manager, "UpdatePriceUIButton")
                               prices.Add(price.Text)
                               Tick(manager, 120)
                               prices.Add(price.Text)
                               Click(manager, "UpdatePriceUIButton")
                               Click(manager, "CancelUIButton")
                           End Sub)
        manager.DisplayEx("", "", "")
        Assert.Equal({"", FormatCurrency(100.25D), ""}, prices)
        Assert.Equal({"Call our sales team?"}, Messages)
    End Sub

    <Fact>
    Public Sub FreeOnlySwitchesOffThePaidFeaturesAndSavesTheRest()
        Dim manager As Manager = NewManager()
        Answer = DialogResult.Yes
        ' Feature 57 is free in the installed Base edition and 62 is not; choosing free only is
        ' expected to keep 57 on, store nothing for 62 and show one message, text 507, which is
        ' answered Yes.
        WhenShown(manager, Sub()
                               Tick(manager, 57)
                               Tick(manager, 62)
                               Click(manager, "OKUIButton")
                           End Sub)
        Using Choosing("UseFreeOnlyRadioButton")
            Assert.True(manager.DisplayEx("", "", ""))
        End Using
        Assert.Equal({Text("507")}, Messages)
        ' Params returns the whole table, so this also checks that no other parameter was written;
        ' -1 marks a feature on and 0 marks it off, as the levels test shows.
        Assert.Equal({"Feature_57=-1"}, Params())
    End Sub

    <Fact>
    Public Sub PurchaseSavesOnlyOncePaid()
        Dim manager As Manager = NewManager()
        Dim unpaid As String() = Nothing
        Answer = DialogResult.Yes
        WhenShown(manager, Sub()
                               Tick(manager, 62)
                               Click(manager, "OKUIButton")
                               ' This is read inside the step, between the two clicks, so it
                               ' captures the store after the unpaid attempt, while Billing.Paid
                               ' is still False from Host.Open.
                               unpaid = Params()
                               Billing.Paid = True
                               Click(manager, "OKUIButton")
                           End Sub)
        Using Choosing("BuyNowRadioButton")
            Assert.True(manager.DisplayEx("", "", ""))
        End Using
        Assert.Empty(unpaid)
        Assert.Equal({"Feature_62=-1"}, Params())
    End Sub

    <Fact>
    Public Sub TrialRunsOnlyWhenTheHostAllowsIt()
        ' Price levels may use the Gold edition as an option; the host answers with the parameter it needs.
        Dim features As String = Instances.Application.Path & "MorePowerFeatures.xml"
        ' In the host's sample only feature 62 has Edition 4, so this replace gives just that
        ' feature EditionOption 5. That is the edition of sample feature 120 (Gold), hence the
        ' Gold override expected below, and edition 5 then gets its own price.
        File.WriteAllText(features, File.ReadAllText(features).Replace("Edition=""4"" EditionOption=""0""", "Edition=""4"" EditionOption=""5"""))
        PriceServer.Prices("<Edition ID=""5"" baseprice=""200.00"" />")
        Dim manager As Manager = NewManager()
        ' The host accepts the optional edition and names the parameter SegmentedBudgets, which
        ' the test expects stored as -1 in the trial database next to Feature_62.
        AddHandler manager.RequestUseOptionalEdition, Sub(id As FeatureID, ByRef use As Boolean, ByRef params As String, ByRef special As DynaPhoenixILib.PhoenixSpecializedEditionEnum)
                                                          use = True
                                                          params = "SegmentedBudgets"
                                                      End Sub
        Dim company As Company = Application.AppObject.Company
        Dim refused As Boolean
        Answer = DialogResult.Yes
        WhenShown(manager, Sub()
                               Tick(manager, 62)
                               Click(manager, "OKUIButton")
                               ' After the first OK, with TrialAllowed not yet set, refusal means
                               ' no trial file, no restart request and the manager still open; the
                               ' second OK, once the trial is allowed, must request the restart.
                               refused = Not File.Exists(company.TrialFileName) AndAlso Not company.TrialRestartRequested AndAlso manager.Visible
                               company.TrialAllowed = True
                               Click(manager, "OKUIButton")
                           End Sub)
        Using Choosing("TrialRadioButton")
            manager.DisplayEx("", "", "")
        End Using
        Assert.True(refused)
        Assert.True(company.TrialRestartRequested)
        Assert.Equal(DynaPhoenixILib.PhoenixEditionOverrideEnum.phxGoldEditionOverride, company.TrialEdition)
        Assert.Equal(Text("508"), Messages.Last())
        ' The trial database is opened from the file name the company reports, and its
        ' DynaPhoenixParams table is read directly.
        Dim trial As New CDatabase(company.TrialFileName)
        Assert.Equal("-1", trial.GetParam("Feature_62", Nothing, "DynaPhoenixParams"))
        Assert.Equal("-1", trial.GetParam("SegmentedBudgets", Nothing, "DynaPhoenixParams"))
    End Sub

    <Fact>
    Public Sub FeaturesModeSavesTheFreeFeaturesOfEachLevel()
        ' Worked example from the host's sample: Min keeps only 56 on, the expertise-0 feature
        ' that cannot be switched off. Max also switches on 57 and 65, the free Base features of
        ' expertise 1, while 62 and 120, outside the installed edition, stay 0. Custom rows carry
        ' only features that are on.
        Dim levels As New Dictionary(Of String, String()) From {
            {"MinRadioButton", {"Feature_120=0", "Feature_56=-1", "Feature_57=0", "Feature_62=0", "Feature_65=0", "FeaturesMode=0"}},
            {"MaxRadioButton", {"Feature_120=0", "Feature_56=-1", "Feature_57=-1", "Feature_62=0", "Feature_65=-1", "FeaturesMode=2"}},
            {"CustomRadioButton", {"Feature_56=-1", "Feature_57=-1", "Feature_65=-1", "FeaturesMode=3"}}}
        ' All levels run one after another on the same database with no reset, so each expected
        ' list is the whole table after that level; the Feature_62 and Feature_120 rows written by
        ' the other levels are expected gone once Custom has run.
        For Each level As KeyValuePair(Of String, String()) In levels
            Dim mode As New FeaturesMode
            WhenShown(mode, Sub()
                                Find(Of RadioButton)(mode, level.Key).Checked = True
                                Click(mode, "OKUIButton")
                            End Sub)
            ' A Manager form opened by the level's OK is confirmed with OK while this handle
            ' lives, so Display can finish.
            Using Answering(Of Manager)(Sub(manager) Click(manager, "OKUIButton"))
                Assert.True(mode.Display())
            End Using
            Assert.Equal(level.Value, Params())
        Next

        ' Reopened on a stored Custom level, OK keeps the features as the user set them one by one.
        Application.AppObject.Company.SetParam("Feature_65", "0")
        Dim reopened As New FeaturesMode
        ' No radio button is touched, so OK keeps the stored Custom level, FeaturesMode=3.
        WhenShown(reopened, Sub() Click(reopened, "OKUIButton"))
        Using Answering(Of Manager)(Sub(manager) Click(manager, "OKUIButton"))
            Assert.True(reopened.Display())
        End Using
        Assert.Equal({"Feature_56=-1", "Feature_57=-1", "FeaturesMode=3"}, Params())
    End Sub

    <Fact>
    Public Sub RedirectLinkOpensTheVersionedUrl()
        ' Mono 6.8 starts a URL given to the shell as a program path under the working directory (its
        ' xdg-open fallback is never reached), so a recording program stands at the path each URL spells.
        Const url As String = "https://www.tordezo.com/redirects/memberslogin.asp?version=3.3&CustId=000042&ReturnUrl=x"
        ' The members link sends the password as one encoded value.
        Const membersUrl As String = "http://www.tordezo.com/redirects/memberslogin.asp?version=3.3&CustId=000042&password=a%26b&ReturnUrl=%2fmembers%2finvitationstotender%2fadd.aspx"
        Dim folder As String = Path.GetDirectoryName(Instances.Application.Database.FileName)
        Dim opened As String = Path.Combine(folder, "opened.txt")
        For Each link As String In {url, membersUrl}
            Dim program As String = Path.Combine(folder, link.Replace("//", "/"))
            Directory.CreateDirectory(Path.GetDirectoryName(program))
            ' The script appends its own invoked path, $0, to opened.txt; a doubled slash names
            ' the same folder on Unix, so the path the script is started with keeps the URL as
            ' spelled.
            File.WriteAllText(program, "#!/bin/sh" & vbLf & "echo ""$0"" >> """ & opened & """" & vbLf)
            Process.Start("chmod", "+x """ & program & """").WaitForExit()
        Next
        Instances.Application.Licensing.ProductInfo.Customer = 42
        Application.AppObject.ServiceSubscription.CustomerInformations.MemberSectionPassword = "a&b"
        Dim current As String = Environment.CurrentDirectory
        ' The working directory points at folder so that the relative paths resolve to the
        ' scripts; the Finally block restores it for later tests.
        Environment.CurrentDirectory = folder
        Try
            Utils.OpenTordezoRedirectLink("memberslogin.asp?ReturnUrl=x", "CustId=000042", True)
            Dim manager As New Manager
            WhenShown(manager, Sub()
                                   ' OnLinkClicked is protected, so it is invoked through
                                   ' reflection to raise LinkClicked as a user's click would.
                                   GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Find(Of LinkLabel)(manager, "LinkLabel1"), {New LinkLabelLinkClickedEventArgs(Nothing)})
                                   Click(manager, "CancelUIButton")
                               End Sub)
            manager.DisplayEx("", "", "")
            ' The scripts run as separate processes, so the test polls up to 100 times at 50 ms,
            ' about five seconds, until both lines are written.
            For i As Integer = 1 To 100
                If File.Exists(opened) AndAlso File.ReadAllLines(opened).Length = 2 Then Exit For
                Threading.Thread.Sleep(50)
            Next
        Finally
            Environment.CurrentDirectory = current
        End Try
        ' Cutting each line at its first http drops whatever folder prefix $0 carries, so both
        ' URLs must match exactly and in this order, including the password a&b encoded as a%26b.
        Assert.Equal({url, membersUrl}, File.ReadAllLines(opened).Select(Function(line) line.Substring(line.IndexOf("http"))))
    End Sub

    <Fact>
    Public Sub GetAmountFromStringReadsTheServicesDotUnderACommaLocale()
        Dim culture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Try
            ' fr-FR writes decimals with a comma, so 1234.56 read through that culture's rules
            ' would not give 1234.56; the test expects the dot to be read regardless, and the
            ' Finally block restores the thread's culture.
            Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("fr-FR")
            Assert.Equal(1234.56D, Utils.GetAmountFromString("1234.56"))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub
End Class
