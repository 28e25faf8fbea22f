Imports Janus.Windows.EditControls
Imports Tordezo.Accounting.Foundation
Imports Tordezo.Foundation

''' <summary>
''' Each dialog test registers its steps with WhenShown before calling DisplayEx, which is what
''' opens the dialog, and each set of steps ends by clicking OK or Cancel to close it.
''' </summary>
Public Class ManagerTests
    Inherits HostTest

    <Fact>
    Public Sub LoadsFeaturesByFormAndVersionAndFiltersTheGrid()
        Dim features As New Features
        Assert.True(features.Load(FormA, "", Features.VersionMode.OverOrEqual))
        ' With FormA and no version, four IDs come back. The later loads place them: OverOrEqual
        ' 3.2 keeps 65;62;120 and LowerOrEqual 3.2 keeps 56;57;65;62. So 65 and 62 sit at 3.2, 56
        ' and 57 below it, and 120 above it.
        Assert.Equal("56;65;62;120;", features.IDs())
        features.Load("", "3.2", Features.VersionMode.OverOrEqual)
        Assert.Equal("65;62;120;", features.IDs())
        features.Load("", "3.2", Features.VersionMode.LowerOrEqual)
        Assert.Equal("56;57;65;62;", features.IDs())
        Assert.Equal({"3.1", "3.2", "3.3"}, features.VersionList.Cast(Of String)())
        ' VersionID stays 3.3, the last entry of VersionList, although the last load asked for
        ' 3.2.
        Assert.Equal("3.3", features.VersionID)

        Dim manager As New Manager
        Dim seen As New List(Of String)
        WhenShown(manager, Sub()
                               seen.Add(Shown(manager))
                               Find(Of UIComboBox)(manager, "VersionUiComboBox").SelectedValue = "3.2"
                               seen.Add(Shown(manager))
                               Click(manager, "CancelUIButton")
                           End Sub)
        manager.DisplayEx("", "3.3", "")
        ' The grid first shows only 120 for 3.3, then 65;62;120 once the combo picks 3.2, which
        ' matches the OverOrEqual load above.
        Assert.Equal({"120", "65;62;120"}, seen)
    End Sub

    <Fact>
    Public Sub AvailabilityFollowsEditionTargetAndLicence()
        Dim features As New Features
        features.Load()
        features.RetrieveEnabledState()
        Dim availability = Function() String.Join(",", features.Cast(Of Feature)().Select(Function(f) f.ID & ":" & f.Availability.ToString()))

        features.GetFeatureByKey(62).Enabled = True
        ' Availability only changes after RefreshAvailabilities. With 62 enabled and no licence it
        ' is Include, while 120, not enabled, is Unavailable and 56, 57 and 65 are Free.
        features.RefreshAvailabilities()
        Assert.Equal("56:Free,57:Free,65:Free,62:Include,120:Unavailable", availability())

        features.GetFeatureByKey(120).Enabled = True
        features.RefreshAvailabilities()
        Assert.Equal("56:Free,57:Free,65:Free,62:Include,120:Include", availability())

        ' The handler approves only ID 62 through its ByRef argument, which turns 62 from Include
        ' to Free and leaves 120 at Include.
        AddHandler Application.AppObject.Events.RequestIsFeatureLicensed, Sub(id As Integer, ByRef approved As Boolean) approved = (id = 62)
        features.RefreshAvailabilities()
        Assert.Equal("56:Free,57:Free,65:Free,62:Free,120:Include", availability())

        ' The Gold edition makes 120 Free as well, with the licence handler still attached.
        Application.AppObject.Edition = DynaPhoenixILib.PhoenixEditionEnum.phxGoldEdition
        features.RefreshAvailabilities()
        Assert.Equal("56:Free,57:Free,65:Free,62:Free,120:Free", availability())
    End Sub

    <Fact>
    Public Sub SavesEnabledStateAndRefusesAStaleSave()
        Dim mine As New Features, other As New Features
        mine.Load()
        mine.RetrieveEnabledState()
        other.Load()
        other.RetrieveEnabledState()
        ' Both instances start from the same stored save token; the copy keeps the value that
        ' other loaded with, while lastSave goes with mine through its saves.
        Dim lastSave As String = Instances.Application.Database.GetParam("LastMorePowerSave", "", "DynaParams")
        Dim otherLastSave As String = lastSave

        mine.GetFeatureByKey(57).Enabled = True
        mine.GetFeatureByKey(65).Enabled = True
        Assert.True(mine.SaveEnabledState(lastSave))
        mine.GetFeatureByKey(65).Enabled = False
        ' The second save reuses lastSave and still succeeds. The final check expects lastSave to
        ' equal the stored token, so a successful save is expected to leave the new token in it.
        Assert.True(mine.SaveEnabledState(lastSave))
        ' Clearing 65 removes its parameter rather than storing 0; -1 is the integer form of True.
        Assert.Equal({"Feature_57=-1"}, Params())

        Dim reread As New Features
        reread.Load()
        reread.RetrieveEnabledState()
        ' A fresh load sees only 57 as both enabled and activated.
        Assert.Equal("57;", String.Concat(reread.Cast(Of Feature)().Where(Function(f) f.Enabled AndAlso f.IsActivate).Select(Function(f) CInt(f.ID) & ";")))

        other.GetFeatureByKey(56).Enabled = True
        ' other still holds the token from before mine's saves, so its save is refused with
        ' message 538, and neither the feature parameters nor the stored token change.
        Assert.False(other.SaveEnabledState(otherLastSave))
        Assert.Equal({Text("538")}, Messages)
        Assert.Equal({"Feature_57=-1"}, Params())
        Assert.Equal(lastSave, Instances.Application.Database.GetParam("LastMorePowerSave", "", "DynaParams"))
    End Sub

    <Fact>
    Public Sub DisplayExAfterAnUpgradeEnablesTheFreeFeaturesUpToTheOldVersion()
        Dim manager As New Manager
        WhenShown(manager, Sub() Click(manager, "CancelUIButton"))
        ' The third argument names the version upgraded from. Cancel still makes DisplayEx return
        ' False, yet 56, 57 and 65, the Free features up to 3.2, are written with FeaturesMode=2,
        ' while 62, also at 3.2 but Include, is left out.
        Assert.False(manager.DisplayEx("", "", "3.2"))
        Assert.Equal({"Feature_56=-1", "Feature_57=-1", "Feature_65=-1", "FeaturesMode=2"}, Params())
    End Sub

    <Fact>
    Public Sub OkOnFreeFeaturesSavesThem()
        Dim manager As New Manager
        WhenShown(manager, Sub()
                               Tick(manager, 57)
                               Tick(manager, 65)
                               Click(manager, "OKUIButton")
                           End Sub)
        Assert.True(manager.DisplayEx(FormB, "", ""))
        ' OK with only Free features ticked saves them and shows no message.
        Assert.Equal({"Feature_57=-1", "Feature_65=-1"}, Params())
        Assert.Empty(Messages)
    End Sub

    <Fact>
    Public Sub CancelSavesNothing()
        Dim manager As New Manager
        WhenShown(manager, Sub()
                               Tick(manager, 57)
                               Click(manager, "CancelUIButton")
                           End Sub)
        ' Cancel returns False and writes no parameter even though 57 was ticked.
        Assert.False(manager.DisplayEx("", "", ""))
        Assert.Empty(Params())
    End Sub

    <Fact>
    Public Sub ModeLinkStaysHiddenWhereTheCallerOrTheEditionHidesIt()
        Dim linkShown = Function(showLink As Boolean) As String
                            Dim manager As New Manager
                            Dim seen As New List(Of String)
                            WhenShown(manager, Sub()
                                                   seen.Add(CStr(Find(Of LinkLabel)(manager, "ChangeLevelLinkLabel").Visible))
                                                   Find(Of UIComboBox)(manager, "VersionUiComboBox").SelectedValue = "3.2"
                                                   seen.Add(CStr(Find(Of LinkLabel)(manager, "ChangeLevelLinkLabel").Visible))
                                                   Click(manager, "CancelUIButton")
                                               End Sub)
                            ' The fifth argument asks for the mode link; it is read before and
                            ' after switching the version, so the pair shows whether the version
                            ' change alters it.
                            manager.DisplayEx("", "", "", Nothing, showLink)
                            Return String.Join(",", seen)
                        End Function
        Assert.Equal("True,True", linkShown(True))
        Assert.Equal("False,False", linkShown(False))
        ' Under DynaMoney the link stays hidden even when the caller asks for it.
        Application.AppObject.Edition = DynaPhoenixILib.PhoenixEditionEnum.neDynaMoney
        Assert.Equal("False,False", linkShown(True))
    End Sub

    <Fact>
    Public Sub SpaceOnAFeatureTicksItAndAsksForANewPrice()
        Dim manager As New Manager
        Dim seen As New List(Of String)
        WhenShown(manager, Sub()
                               Tick(manager, 57)
                               ' Ticking a Free feature leaves the price button disabled.
                               seen.Add(CStr(Find(Of Button)(manager, "UpdatePriceUIButton").Enabled))
                               Dim grid As DataGridView = [Select](manager, 62)
                               grid.CurrentCell = grid.CurrentRow.Cells("Name")
                               ' OnKeyDown is protected, so it is reached through reflection;
                               ' Space on 62, an Include feature, enables the price button.
                               GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(manager, {New KeyEventArgs(Keys.Space)})
                               seen.Add(CStr(Find(Of Button)(manager, "UpdatePriceUIButton").Enabled))
                               ' A feature that cannot be deactivated stays on, after the message.
                               Tick(manager, 56)
                               grid = [Select](manager, 56)
                               grid.CurrentCell = grid.CurrentRow.Cells("Name")
                               ' The message raised for 56 would hold up these steps, so a 100 ms
                               ' timer closes every visible form other than the manager.
                               Using closer As New Timer With {.Interval = 100}
                                   AddHandler closer.Tick, Sub()
                                                               For Each box As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot manager AndAlso f.Visible).ToList()
                                                                   box.Close()
                                                               Next
                                                           End Sub
                                   closer.Start()
                                   GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(manager, {New KeyEventArgs(Keys.Space)})
                               End Using
                               seen.Add(CStr(grid.CurrentRow.Cells("Enabled").Value))
                               Click(manager, "CancelUIButton")
                           End Sub)
        manager.DisplayEx("", "", "")
        Assert.Equal({"False", "True", "True"}, seen)
    End Sub
End Class
