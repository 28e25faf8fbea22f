' Hosts SearchService at the base address read from the ServerAddress app setting. StartService
' must run before StopService, which closes the host StartService opened.
Imports System.ServiceModel
Imports System.Configuration

Public Class SearchServer

    Private _serviceHost As ServiceHost

    Public Sub StartService()
        Dim baseAddress As New Uri( _
            ConfigurationManager.AppSettings("ServerAddress").ToString())
        _serviceHost = New ServiceHost(GetType(SearchService), _
            New Uri() {baseAddress})
        _serviceHost.Open()
    End Sub

    Public Sub StopService()
        _serviceHost.Close()
    End Sub

End Class
