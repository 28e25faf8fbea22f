Imports System.IO
Imports System.Xml
Imports Xunit

''' <summary>Checking for updates (RetrieveUpdates, then each update's kind, as ProcessUpdates does).</summary>
<Collection("Updater")>
Public Class CheckForUpdatesTests

    ''' <summary>
    ''' RefreshUpdateKind is called on each update in list order, so Kinds can be called again after
    ''' SetInstalled without retrieving the list anew.
    ''' </summary>
    Private Shared Function Kinds(ByVal u As Updater) As UpdateItem.UpdateKind()
        Return u.Manager.Updates.Cast(Of UpdateItem)().Select(Function(x) x.RefreshUpdateKind()).ToArray()
    End Function

    <Fact>
    Public Sub ReadsTheUpdateListFromTheServerAndCachesIt()
        Using u As New Updater()
            Assert.True(u.RetrieveUpdates())

            Dim List As UpdateItem() = u.Manager.Updates.Cast(Of UpdateItem)().ToArray()
            Assert.Equal({"Tordezo Sample Editor 2.0", "Tordezo Sample Editor 1.0 Hotfix 1", "Tordezo Sample Viewer 1.0"}, List.Select(Function(x) x.Description))
            Assert.Equal(New Version(2, 0, 0), List(0).Version)
            Assert.Equal(New Guid(Updater.HotfixCode), List(1).MSIPatchCode)
            ' The third update's Location lies under the server's packages folder, found by
            ' swapping the service path in the server URL.
            Assert.StartsWith(u.Server.Url.Replace("DynaUpdaterService/UpdateService.asmx", "packages/"), List(2).Location)

            Dim Cache As New XmlDocument()
            Cache.Load(u.CacheFile)
            ' The cache holds one child per update plus a LastServerCheck stamp.
            Assert.Equal(3, Cache.DocumentElement.ChildNodes.Count)
            Assert.True(Cache.DocumentElement.HasAttribute("LastServerCheck"))
        End Using
    End Sub

    <Fact>
    Public Sub WorksOutEachUpdateKindAgainstTheInstalledProducts()
        Using u As New Updater()
            u.SetInstalled(Updater.Editor1Code, "1.0.0")
            Assert.True(u.RetrieveUpdates())
            ' With Editor 1.0.0 installed, 2.0 is an Upgrade, the hotfix a Patch, and the Viewer,
            ' which is not installed, a NewInstallation.
            Assert.Equal({UpdateItem.UpdateKind.Upgrade, UpdateItem.UpdateKind.Patch, UpdateItem.UpdateKind.NewInstallation}, Kinds(u))

            u.SetInstalled(Updater.Editor1Code, "1.0.0", Updater.HotfixCode)
            ' Once the hotfix is recorded as applied, its kind drops to None without a new
            ' retrieval.
            Assert.Equal({UpdateItem.UpdateKind.Upgrade, UpdateItem.UpdateKind.None, UpdateItem.UpdateKind.NewInstallation}, Kinds(u))

            u.SetInstalled(Updater.Editor2Code, "2.0.0")
            ' With Editor 2.0.0 installed, the 2.0 update itself is None.
            Assert.Equal(UpdateItem.UpdateKind.None, Kinds(u)(0))
        End Using
    End Sub

    <Fact>
    Public Sub UsesTheCachedListWithin30DaysAndAsksTheServerAfter()
        Using u As New Updater()
            Directory.CreateDirectory(u.Manager.DataPath)
            Dim Cache As New XmlDocument()
            Cache.LoadXml("<Updates><Update ID=""{2B4D6F80-9A1C-4E3B-8D5F-7A9C1E3B5D70}"" Description=""Cached"" Location=""http://127.0.0.1/packages/a.msi"" /></Updates>")
            ' The stamp is written in invariant culture, as the final check reads it back; a stamp
            ' 29 days old keeps the cached list.
            Cache.DocumentElement.SetAttribute("LastServerCheck", DateTime.Now.AddDays(-29).ToString(Globalization.CultureInfo.InvariantCulture))
            Cache.Save(u.CacheFile)

            Assert.True(u.RetrieveUpdates())
            Assert.Equal({"Cached"}, u.Manager.Updates.Cast(Of UpdateItem)().Select(Function(x) x.Description))

            Cache.DocumentElement.SetAttribute("LastServerCheck", DateTime.Now.AddDays(-31).ToString(Globalization.CultureInfo.InvariantCulture))
            Cache.Save(u.CacheFile)

            ' At 31 days the server is asked again: the three server updates replace the cached
            ' one and the stamp is renewed to today.
            Assert.True(u.RetrieveUpdates())
            Assert.Equal(3, u.Manager.Updates.Count)
            Cache.Load(u.CacheFile)
            Assert.Equal(3, Cache.DocumentElement.ChildNodes.Count)
            Assert.Equal(DateTime.Today, Convert.ToDateTime(Cache.DocumentElement.GetAttribute("LastServerCheck"), Globalization.CultureInfo.InvariantCulture).Date)
        End Using
    End Sub

    <Fact>
    Public Sub ServerUnreachableReportsServiceNotAvailable()
        Using u As New Updater(StartServer:=False)
            Dim Shown As String = Nothing
            ' With no server a form opens; every 200 ms the timer closes each open form and keeps
            ' the last title seen.
            Using Closer As New Windows.Forms.Timer()
                AddHandler Closer.Tick, Sub()
                                            For Each Box As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().ToArray()
                                                Shown = Box.Text
                                                Box.Close()
                                            Next
                                        End Sub
                Closer.Interval = 200
                Closer.Start()
                Assert.False(u.RetrieveUpdates())
            End Using
            Assert.Equal(u.Manager("TordezoUpdates"), Shown)
            ' A failed retrieval writes no cache.
            Assert.False(File.Exists(u.CacheFile))
            ' Trace.Flush pushes pending trace output to trace.log before it is read.
            Trace.Flush()
            Assert.Contains("RetrieveUpdatesFromServer", File.ReadAllText(Path.Combine(u.Manager.DataPath, "trace.log")))
        End Using
    End Sub

End Class
