Imports System.IO
Imports System.Windows.Forms
Imports System.Xml
Imports Xunit

''' <summary>Download, install, restart, Later, Settings and arguments from a second start.</summary>
<Collection("Updater")>
Public Class UpdatesManagerTests

    ''' <summary>
    ''' Casts the manager's Updates collection to an array and calls RefreshUpdateKind on each item,
    ''' so a Kind read afterwards is computed against the products installed at that moment. The
    ''' tests treat index 0 as the editor, 1 as the hotfix and 2 as the viewer.
    ''' </summary>
    Private Shared Function Items(ByVal u As Updater) As UpdateItem()
        Dim List As UpdateItem() = u.Manager.Updates.Cast(Of UpdateItem)().ToArray()
        For Each Item As UpdateItem In List
            Item.RefreshUpdateKind()
        Next
        Return List
    End Function

    <Fact>
    Public Sub DownloadsOverHttpWithTheProgressForm()
        Using u As New Updater()
            Assert.True(u.RetrieveUpdates())
            Dim Viewer As UpdateItem = Items(u)(2)
            ' Background transfer is checked to be off, so the download takes the foreground path
            ' that shows the progress form this test expects.
            Assert.False(u.Manager.UseBackgroundTransfer)
            ' With CopyUpdates on, a finished download is also copied under CopyLocation into a
            ' subfolder for the item, as the last assertion checks.
            u.Manager.CopyUpdates = True
            u.Manager.CopyLocation = Directory.CreateDirectory(Path.Combine(u.Root, "share")).FullName

            ' The first argument receives the form that appears while the second argument runs.
            ' Here it only checks the form's type, so the download runs to its end.
            Updater.Answering(Sub(f) Assert.IsType(Of UpdatesDownloadProgress)(f), AddressOf Viewer.Download)

            Assert.True(Viewer.IsDownloaded())
            ' The downloaded file must match the served package byte for byte.
            Assert.Equal(File.ReadAllBytes(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample-packages", "viewer-1.0.msi")), File.ReadAllBytes(Viewer.LocalFile))
            ' No *.tmp file may be left beside LocalFile once the download is complete.
            Assert.Empty(Directory.GetFiles(Path.GetDirectoryName(Viewer.LocalFile), "*.tmp"))
            Assert.True(File.Exists(Path.Combine(u.Manager.CopyLocation, "Tordezo Sample Viewer 1.0", "viewer-1.0.msi")))
        End Using
    End Sub

    <Fact>
    Public Sub ClosingTheProgressFormCancelsTheDownload()
        ' StartServer is off because this package comes from the separate Slow listener.
        ' ServeSlowly supplies the Location URL, so the transfer is still running when the form is
        ' closed.
        Using u As New Updater(StartServer:=False), Slow As New Net.HttpListener()
            Dim Package As New XmlDocument()
            Package.LoadXml("<Update ID=""{5A1E3C7D-2B4F-4A60-8E9C-1D3F5B7A9C20}"" Description=""Slow"" Location=""" & Updater.ServeSlowly(Slow) & """ />")
            ' An element with only ID, Description and Location is enough to build an item that
            ' can be downloaded.
            Dim Slowly As New UpdateItem(Package.DocumentElement)

            Dim Ended As New Threading.ManualResetEvent(False)
            Updater.Answering(Sub(f)
                                  ' m_Download is private, so reflection reads it from the form to
                                  ' hook DownloadComplete before the form is closed. Ended is then
                                  ' set once the cancelled download reports completion.
                                  AddHandler CType(GetType(UpdatesDownloadProgress).GetField("m_Download", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), Download).DownloadComplete, Sub() Ended.Set()
                                  f.Close()
                              End Sub, AddressOf Slowly.Download)

            ' A timeout after 10 seconds means closing the form never ended the download.
            Assert.True(Ended.WaitOne(10000))
            Assert.Empty(Directory.GetFiles(Path.GetDirectoryName(Slowly.LocalFile), "*.tmp"))
            ' After a cancel, the item must not count as downloaded.
            Assert.False(Slowly.IsDownloaded())
        End Using
    End Sub

    <Fact>
    Public Sub BackgroundDownloadIsFoundAgainOnTheNextCheck()
        Using u As New Updater()
            ' BITS as on Windows XP or later (under Mono CheckBITSSupport finds a Unix platform).
            GetType(UpdatesManager).GetField("m_IsBITSSupported", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(u.Manager, True)
            ' Pointing this variable at a folder under u.Root keeps whatever reads it inside the
            ' test's own directory.
            Environment.SetEnvironmentVariable("TORDEZO_BITS_JOBS", Path.Combine(u.Root, "bits"))
            Assert.True(u.RetrieveUpdates())
            Items(u)(2).Download()
            ' A non-empty DownloadID shows that a background job was started rather than a direct
            ' download.
            Assert.NotEqual(Guid.Empty, Items(u)(2).DownloadID)

            ' The next check builds new items, which read the job back and complete it.
            Assert.True(u.RetrieveUpdates())
            ' Items builds fresh objects here, so this Viewer is not the instance that started the
            ' job.
            Dim Viewer As UpdateItem = Items(u)(2)
            Assert.NotEqual(Guid.Empty, Viewer.DownloadID)
            Assert.True(Threading.SpinWait.SpinUntil(Function() Viewer.IsDownloaded(), 10000))
            ' Completion clears DownloadID back to Guid.Empty.
            Assert.Equal(Guid.Empty, Viewer.DownloadID)
            Assert.Equal(File.ReadAllBytes(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample-packages", "viewer-1.0.msi")), File.ReadAllBytes(Viewer.LocalFile))
        End Using
    End Sub

    <Fact>
    Public Sub InstallsEachKindWithItsResult()
        Using u As New Updater()
            Dim Reboot As Boolean
            ' Editor 1.0 is installed first, so the checked list holds a patch and an upgrade for
            ' it.
            Assert.True(InstallManager.InstallProduct(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample-packages", "editor-1.0.msi"), Reboot))
            Assert.True(u.RetrieveUpdates())
            Dim List As UpdateItem() = Items(u)
            ' PlaceDownloaded puts each package where the item looks for it, so Install can run
            ' without a download.
            Updater.PlaceDownloaded(List(1))
            Updater.PlaceDownloaded(List(2))
            Dim Installer As New InstallManager()

            ' Patch: msiexec /p, the package asks for a restart (3010).
            Assert.Equal(UpdateItem.UpdateKind.Patch, List(1).Kind)
            Assert.True(List(1).Install(Reboot))
            Assert.True(Reboot)
            ' The patch is checked against the editor 1.0 product code, not against the hotfix
            ' alone.
            Assert.True(Installer.IsPatchInstalled(New Guid(Updater.Editor1Code), New Guid(Updater.HotfixCode)))

            ' Upgrade: msiexec /x of 1.0, msiexec /i of 2.0 (given unpacked: the test host is not the exe
            ' whose folder holds unrar.exe).
            Reboot = False
            List(0).Location = "http://127.0.0.1/packages/setup.msi"
            ' LocalFile is read after Location was changed, so the copied package lands where the
            ' item now expects it.
            Directory.CreateDirectory(Path.GetDirectoryName(List(0).LocalFile))
            File.Copy(Path.Combine(Updater.RepositoryRoot, "stubs", "Updates", "Windows", "sample-packages", "editor-2.0", "setup.msi"), List(0).LocalFile)
            Assert.Equal(UpdateItem.UpdateKind.Upgrade, List(0).Kind)
            Assert.True(List(0).Install(Reboot))
            ' Unlike the patch, the upgrade must not ask for a restart.
            Assert.False(Reboot)
            ' The product is found by its upgrade code at version 2.0.0. The 1.0 product code must
            ' be gone, which proves the uninstall step ran.
            Assert.Equal(New Version(2, 0, 0), Installer.GetProductVersion(New Guid(Updater.EditorUpgradeCode)))
            Assert.False(Installer.IsProductInstalled(New Guid(Updater.Editor1Code)))

            ' New installation, then launched through the installed component's path.
            Assert.Equal(UpdateItem.UpdateKind.NewInstallation, List(2).Kind)
            Assert.True(List(2).Install(Reboot))
            List(2).LaunchApplication()
            ' The executable's folder comes from the product and component codes. The test waits
            ' for launch.log to appear there, which shows the launched program ran.
            Dim Launched As String = Path.Combine(Path.GetDirectoryName(Installer.GetFilePath(List(2).MSIProductCode, List(2).MSIExeComponentCode)), "launch.log")
            Assert.True(Threading.SpinWait.SpinUntil(Function() File.Exists(Launched), 10000))

            ' A failing package: Error, nothing installed.
            Dim Failing As New XmlDocument()
            Failing.LoadXml("<Update ID=""{0D4A7C21-3B5E-4F60-9A81-2C3D4E5F6A7B}"" MSIProductCode=""{A3538F08-9268-4C19-A9BA-FFBF5A212981}"" Version=""1.0.0"" Description=""Reports"" Location=""http://127.0.0.1/packages/reports-1.0.msi"" />")
            Dim Reports As New UpdateItem(Failing.DocumentElement)
            ' RefreshUpdateKind returns the kind it computes, so it can be checked without reading
            ' Kind.
            Assert.Equal(UpdateItem.UpdateKind.NewInstallation, Reports.RefreshUpdateKind())
            Updater.PlaceDownloaded(Reports)
            ' A failing package makes Install return False and leaves no product behind.
            Assert.False(Reports.Install(Reboot))
            Assert.False(Installer.IsProductInstalled(Reports.MSIProductCode))
        End Using
    End Sub

    <Fact>
    Public Sub UpgradeWhosePackageDoesNotExtractKeepsTheInstalledVersion()
        Using u As New Updater()
            Dim Reboot As Boolean
            Assert.True(InstallManager.InstallProduct(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample-packages", "editor-1.0.msi"), Reboot))
            Assert.True(u.RetrieveUpdates())
            Dim Editor As UpdateItem = Items(u)(0)
            Updater.PlaceDownloaded(Editor)
            ' unrar.exe is looked for beside the test host, where there is none: the extraction fails.
            Assert.ThrowsAny(Of Exception)(Function() Editor.Install(Reboot))
            Assert.True(New InstallManager().IsProductInstalled(New Guid(Updater.Editor1Code)))
        End Using
    End Sub

    <Fact>
    Public Sub InstallFormRunsTheWorkerToItsResult()
        Using u As New Updater()
            Assert.True(u.RetrieveUpdates())
            Dim Viewer As UpdateItem = Items(u)(2)
            Updater.PlaceDownloaded(Viewer)
            ' Result starts as Cancelled, so Success can only come from Display.
            Dim Result As UpdatesInstall.InstallationResult = UpdatesInstall.InstallationResult.Cancelled
            ' Display takes an ArrayList of items and returns the result of the install it runs.
            Updater.Answering(Sub(f) Assert.IsType(Of UpdatesInstall)(f), Sub() Result = New UpdatesInstall().Display(New ArrayList({Viewer})))
            Assert.Equal(UpdatesInstall.InstallationResult.Success, Result)
            Assert.True(New InstallManager().IsProductInstalled(Viewer.MSIProductCode))
        End Using
    End Sub

    <Fact>
    Public Sub RestartRequestReachesExitWindowsEx()
        Using u As New Updater(StartServer:=False)
            ' The flags that reach ExitWindowsEx are read back from exitwindows.log in the test
            ' root.
            Assert.True(APIUtils.ShutDownSystem(APIUtils.ExitWindowsFlags.EWX_RESET, APIUtils.ShutDownReasons.SHTDN_REASON_MINOR_INSTALLATION Or APIUtils.ShutDownReasons.SHTDN_REASON_FLAG_PLANNED Or APIUtils.ShutDownReasons.SHTDN_REASON_MAJOR_APPLICATION))
            Assert.Contains("ExitWindowsEx flags=0x6", File.ReadAllText(Path.Combine(u.Root, "exitwindows.log")))
        End Using
    End Sub

    <Fact>
    Public Sub ForceIfHungReachesExitWindowsExAsItsFlag()
        Using u As New Updater(StartServer:=False)
            ' Both flags must arrive combined in a single flags value.
            Assert.True(APIUtils.ShutDownSystem(APIUtils.ExitWindowsFlags.EWX_REBOOT Or APIUtils.ExitWindowsFlags.EWX_FORCEIFHUNG))
            Assert.Contains("ExitWindowsEx flags=0x12", File.ReadAllText(Path.Combine(u.Root, "exitwindows.log")))
        End Using
    End Sub

    <Fact>
    Public Sub ArgumentsForwardedToTheRunningInstance()
        Using u As New Updater(StartServer:=False)
            ' The window is found by its title, and it must be the manager's own handle, the one a
            ' second start sends its arguments to.
            Dim Window As IntPtr = APIUtils.FindWindow("Tordezo Updater Process Callback")
            Assert.Equal(u.Manager.Handle, Window)
            ' The command line travels as a copy-data message, and the manager keeps its arguments
            ' for GetArguments.
            APIUtils.SendCopyDataMessage(Window, IntPtr.Zero, "Tordezo.Updates.exe /lang 7")
            Assert.True(Threading.SpinWait.SpinUntil(Function()
                                                       ' Messages are pumped on each spin so the window can
                                                       ' process what was sent to it.
                                                       Application.DoEvents()
                                                       Return u.Manager.GetArguments.Contains("/lang 7")
                                                   End Function, 10000))
        End Using
    End Sub

    <Fact>
    Public Sub AdvertiseForwardedToTheRunningInstanceStartsACheck()
        Using u As New Updater(StartServer:=False)
            ' The check it starts only closes the manager.
            u.Manager.ShutDown = True
            APIUtils.SendCopyDataMessage(APIUtils.FindWindow("Tordezo Updater Process Callback"), IntPtr.Zero, "Tordezo.Updates.exe /advertise")
            Assert.True(Threading.SpinWait.SpinUntil(Function()
                                                       Application.DoEvents()
                                                       ' The check started by /advertise ends with the
                                                       ' manager disposing itself, because ShutDown was
                                                       ' set.
                                                       Return u.Manager.IsDisposed
                                                   End Function, 10000))
        End Using
    End Sub

    <Fact>
    Public Sub LaterSetsTheNextCheck()
        Using u As New Updater(StartServer:=False)
            Dim Later As New UpdatesLater()
            Dim Result As Boolean
            Updater.Answering(Sub(f)
                                  ' Picking the second choice and confirming must make Display
                                  ' return True.
                                  Updater.Find(Of ComboBox)(f, "cboRemindMe").SelectedIndex = 1
                                  Updater.Find(Of Button)(f, "btnOK").PerformClick()
                              End Sub, Sub() Result = Later.Display())
            Assert.True(Result)
            ' 3600000 milliseconds is one hour.
            Assert.Equal(3600000, u.Manager.NextDelay)
        End Using
    End Sub

    <Fact>
    Public Sub SettingsAreSavedAndReadBack()
        Using u As New Updater(StartServer:=False)
            Dim Settings As New UpdatesSettings()
            Updater.Answering(Sub(f)
                                  ' Choosing manual mode must be written to the config file as
                                  ' UseAutoUpdate="0".
                                  Updater.Find(Of RadioButton)(f, "rdbManual").Checked = True
                                  Updater.Find(Of Button)(f, "btnOK").PerformClick()
                              End Sub, Sub() Settings.Display(False))
            Dim Saved As New XmlDocument()
            Saved.Load(u.Manager.ConfigFileName)
            Assert.Equal("0", Saved.DocumentElement.GetAttribute("UseAutoUpdate"))

            ' ShutDown is cleared first, so only reading the saved manual setting through the
            ' private LoadConfig can set it again.
            u.Manager.ShutDown = False
            GetType(UpdatesManager).GetMethod("LoadConfig", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(u.Manager, New Object() {False, False})
            Assert.True(u.Manager.ShutDown)
        End Using
    End Sub

End Class
