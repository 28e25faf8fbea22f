''' <summary>
''' The price service stand-in, started as a child process on a free port of 127.0.0.1. The plug-in's URL
''' setting is pointed at it in memory: the test runner's exe is not the host's, so no .config of ours is read.
''' </summary>
Public Class PriceServer
    Implements IDisposable

    Friend Shared ReadOnly PriceList As String = Path.Combine(Path.GetTempPath(), "morepower-prices-" & Guid.NewGuid().ToString("N") & ".xml")
    Private ReadOnly _process As Process

    Public Sub New()
        Prices("<Edition ID=""4"" baseprice=""100.25"" />")
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Dim settings As Configuration.ApplicationSettingsBase = CType(GetType(Manager).Assembly.GetType("Tordezo.Accounting.MorePower.My.MySettings").GetProperty("Default").GetValue(Nothing), Configuration.ApplicationSettingsBase)
        settings("Tordezo_Accounting_MorePower_com_tordezo_www_UpgradableFeatures") = "http://127.0.0.1:" & port & "/webservices/UpgradableFeatures/UpgradableFeatures.asmx"
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PriceService.exe") & """ " & port & " """ & PriceList & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        _process = Process.Start(start)
        Dim ready As Threading.Tasks.Task(Of String) = _process.StandardOutput.ReadLineAsync()
        If Not ready.Wait(20000) OrElse Not ready.Result.StartsWith("Price service listening") Then
            Throw New InvalidOperationException("the price service did not start")
        End If
    End Sub

    ''' <summary>Writes the price list the service reads on every request.</summary>
    Friend Shared Sub Prices(ByVal editions As String)
        File.WriteAllText(PriceList, "<PriceList featureprice=""10.00"" text=""Call our sales team?"" url=""http://www.tordezo.example/sales.asp"">" & editions & "</PriceList>")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _process.Kill()
        _process.WaitForExit(5000)
        _process.Dispose()
        File.Delete(PriceList)
    End Sub
End Class
