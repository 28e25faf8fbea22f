' Stands in for the host's Tordezo.Accounting.Foundation library: the accounting application object
' (edition, company parameters and trial, host events, custom settings, help) that MorePower calls, set
' up by the host program on its data folder.
Imports DynaPhoenixFoundation
Imports DynaPhoenixILib
Imports Tordezo.Foundation

Public Class Application
    Public Shared Property AppObject() As PhoenixApp

    ''' <summary>Sets up the host's application objects on a data folder (MorePowerFeatures.xml, Company.db).</summary>
    Public Shared Sub Open(ByVal folder As String)
        AppObject = New PhoenixApp
        Instances.Application = New CApplication(folder)
        Instances.Application.AppObject = AppObject
    End Sub
End Class

Public Class PhoenixApp
    Inherits CAppObject
    Implements _CPhoenixApp

    Public Property Edition() As PhoenixEditionEnum = PhoenixEditionEnum.phxBaseEdition
    Public Property IsPlatinum() As Boolean
    Public Property IsEnterpriseSQL() As Boolean
    Public ReadOnly Property Company() As New Company
    Public ReadOnly Property Events() As New AppEvents
    Public ReadOnly Property Settings() As New CustomSettings
    Public ReadOnly Property Utils() As New AppUtils
    Public ReadOnly Property AccountantCopyHelper() As New AccountantCopy
    Public ReadOnly Property ServiceSubscription() As New Subscription

    Private ReadOnly Property PhoenixCompany() As _CCompany Implements _CPhoenixApp.Company
        Get
            Return Company
        End Get
    End Property

    Private ReadOnly Property PhoenixEvents() As _CPhoenixAppEvents Implements _CPhoenixApp.Events
        Get
            Return Events
        End Get
    End Property
End Class

''' <summary>The open company: its parameters are the DynaPhoenixParams table of the company database.</summary>
Public Class Company
    Implements _CCompany

    Private Const ParamsTable As String = "DynaPhoenixParams"

    ''' <summary>The host's trial is refused unless a test's own call sets this.</summary>
    Public Property TrialAllowed() As Boolean
    ''' <summary>The edition the last prepared trial overrides to.</summary>
    Public Property TrialEdition() As PhoenixEditionOverrideEnum
    ''' <summary>Set when MorePower asked for the restart that starts the trial.</summary>
    Public Property TrialRestartRequested() As Boolean

    ''' <summary>The trial company database that PrepareTrial makes beside the company's.</summary>
    Public ReadOnly Property TrialFileName() As String
        Get
            Return Instances.Application.Path & "Trial.db"
        End Get
    End Property

    Public Function GetParam(ByVal name As String, ByVal defaultValue As Object, Optional ByVal connection As Object = Nothing, Optional ByVal refresh As Boolean = False) As Object Implements _CCompany.GetParam
        Dim value As String = Instances.Application.Database.GetParam(name, Nothing, ParamsTable)
        Return If(value Is Nothing, defaultValue, value)
    End Function

    Public Sub SetParam(ByVal name As String, ByVal value As Object) Implements _CCompany.SetParam
        Instances.Application.Database.SetParam(name, CStr(value), ParamsTable)
    End Sub

    Public Sub RemoveParam(ByVal name As String) Implements _CCompany.RemoveParam
        Using command As Data.IDbCommand = Instances.Application.Database.GetNewCommandObject("DELETE FROM DynaPhoenixParams WHERE ParamName = @Name")
            Dim parameter As Data.IDbDataParameter = command.CreateParameter()
            parameter.ParameterName = "@Name"
            parameter.Value = name
            command.Parameters.Add(parameter)
            command.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Copies the company database to a trial database and hands back a connection to it.</summary>
    Public Function PrepareTrial(ByVal edition As PhoenixEditionOverrideEnum, ByRef connection As DynaDataLib.CConnection, ByVal options As Object, ByVal specializedEdition As PhoenixSpecializedEditionEnum) As Boolean
        If Not TrialAllowed Then
            Return False
        End If
        IO.File.Copy(Instances.Application.Database.FileName, TrialFileName, True)
        connection = New DynaDataLib.CConnection(TrialFileName)
        TrialEdition = edition
        Return True
    End Function

    Public Sub PrepareTrialAppRestart(ByVal silent As Boolean, ByVal arguments As String)
        TrialRestartRequested = True
    End Sub
End Class

''' <summary>Events the host answers; a licence question stays "not licensed" unless a handler approves it.</summary>
Public Class AppEvents
    Implements _CPhoenixAppEvents

    Public Event RequestIsFeatureLicensed(ByVal featureID As Integer, ByRef approved As Boolean)

    Public Sub RaiseRequestIsFeatureLicensed(ByVal featureID As Integer, ByRef approved As Boolean) Implements _CPhoenixAppEvents.RaiseRequestIsFeatureLicensed
        RaiseEvent RequestIsFeatureLicensed(featureID, approved)
    End Sub
End Class

''' <summary>The user's custom settings, kept in the CustomSettings table of the company database.</summary>
Public Class CustomSettings
    Public Function GetCustomSetting(ByVal section As String, ByVal key As String, ByVal perUser As Boolean, Optional ByVal subKey As Object = Nothing, Optional ByVal defaultValue As Object = Nothing) As Object
        Dim value As String = Instances.Application.Database.GetParam(section & "\" & key, Nothing, "CustomSettings")
        Return If(value Is Nothing, defaultValue, value)
    End Function

    Public Sub LetCustomSetting(ByVal section As String, ByVal key As String, ByVal perUser As Boolean, Optional ByVal subKey As Object = Nothing, Optional ByVal value As Object = Nothing)
        Instances.Application.Database.SetParam(section & "\" & key, CStr(value), "CustomSettings")
    End Sub
End Class

Public Class AppUtils
    ''' <summary>The help topics asked for, oldest first (this machine has no help viewer).</summary>
    Public ReadOnly Property HelpSections() As New List(Of String)

    Public Sub ShowHelpSection(ByVal contextID As Object)
        HelpSections.Add(CStr(contextID))
    End Sub
End Class

Public Class AccountantCopy
    Public Property IsAccountantCopy() As Boolean
End Class

Public Class Subscription
    Public ReadOnly Property CustomerInformations() As New CustomerInformation
End Class

Public Class CustomerInformation
    Public Property MemberSectionPassword() As String = ""
End Class

''' <summary>
''' Stands in for the host's billing service (the store that takes payment for an edition): it answers
''' unpaid; only a test's own call may set Paid.
''' </summary>
Public Class Billing
    Public Shared Property Paid() As Boolean

    Public Shared Function Buy(ByVal edition As Integer, ByVal specializedEdition As PhoenixSpecializedEditionEnum) As Boolean
        Return Paid
    End Function
End Class
