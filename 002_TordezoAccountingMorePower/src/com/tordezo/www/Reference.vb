' Client proxy for the GetUpgradeInfos SOAP operation, which sends a customer ID and a data string
' and returns a string. The endpoint comes from application settings. Calls go either through the
' blocking GetUpgradeInfos or through GetUpgradeInfosAsync, whose completion callback wraps the
' base class's results in GetUpgradeInfosCompletedEventArgs and raises GetUpgradeInfosCompleted.
' Url and UseDefaultCredentials shadow the base properties. When the endpoint is on localhost,
' default credentials are switched on automatically, and they are switched off again if the URL
' moves elsewhere, unless the caller set them explicitly.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace com.tordezo.www
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="UpgradableFeaturesSoap", [Namespace]:="http://tempuri.org/")>  _
    Public Class UpgradableFeatures
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Private GetUpgradeInfosOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once a caller sets UseDefaultCredentials, or when the constructor's URL is not
        ''' local; while False, moving the URL away from localhost clears default credentials.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            Me.Url = Global.Tordezo.Accounting.MorePower.My.MySettings.Default.Tordezo_Accounting_MorePower_com_tordezo_www_UpgradableFeatures
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Reset to False after the line above, because the shadowed UseDefaultCredentials
                ' setter marks the choice as explicit.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Reads MyBase.Url before it is replaced, and writes MyBase.UseDefaultCredentials
                ' directly so the explicit flag stays unset.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event GetUpgradeInfosCompleted As GetUpgradeInfosCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUpgradeInfos", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUpgradeInfos(ByVal CustID As String, ByVal data As String) As String
            ' Blocks until the response arrives; the first element of the returned array holds the
            ' operation's string result.
            Dim results() As Object = Me.Invoke("GetUpgradeInfos", New Object() {CustID, data})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUpgradeInfosAsync(ByVal CustID As String, ByVal data As String)
            Me.GetUpgradeInfosAsync(CustID, data, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUpgradeInfosAsync(ByVal CustID As String, ByVal data As String, ByVal userState As Object)
            ' The callback delegate is created on first use and reused by every later call.
            If (Me.GetUpgradeInfosOperationCompleted Is Nothing) Then
                Me.GetUpgradeInfosOperationCompleted = AddressOf Me.OnGetUpgradeInfosOperationCompleted
            End If
            Me.InvokeAsync("GetUpgradeInfos", New Object() {CustID, data}, Me.GetUpgradeInfosOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUpgradeInfosOperationCompleted(ByVal arg As Object)
            ' GetUpgradeInfosCompletedEvent is the event's hidden backing field, so nothing is
            ' raised when no handler is attached.
            If (Not (Me.GetUpgradeInfosCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUpgradeInfosCompleted(Me, New GetUpgradeInfosCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Null or empty URLs count as non-local; any other string must parse as a Uri or the
            ' constructor throws.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Local means host "localhost" in any letter case on port 1024 or higher; e.g. port
            ' 8080 qualifies and port 80 does not.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub GetUpgradeInfosCompletedEventHandler(ByVal sender As Object, ByVal e As GetUpgradeInfosCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetUpgradeInfosCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws for a stored error or a cancellation before the result is read, so Result
                ' never returns a string after a failed or cancelled call.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
End Namespace
