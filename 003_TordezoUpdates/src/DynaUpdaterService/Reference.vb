' A SOAP client proxy for one remote operation, GetUpdates, which takes a customer ID, a product
' ID and a language ID and returns a string. There are three ways to call it. Invoke blocks for
' the result. BeginInvoke and EndInvoke form an IAsyncResult pair. InvokeAsync raises
' GetUpdatesCompleted, whose argument object holds the result and rethrows any failure. Url and
' UseDefaultCredentials hide the base members so the class can record whether credentials were set
' by the caller. Default credentials switch on automatically only for a localhost service on a
' high port, and switch off again when Url moves away from it.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace DynaUpdaterService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="UpdateServiceSoap", [Namespace]:="http://updates.example/DynaUpdater")>  _
    Partial Public Class UpdateService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created on the first GetUpdatesAsync call and reused by every later call, so each call
        ''' routes to the same completion handler.
        ''' </summary>
        Private GetUpdatesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only when the constructor itself turned default credentials on for a local
        ''' service. Setting UseDefaultCredentials makes it true, and it never goes back to false.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            Me.Url = "http://updates.example/DynaUpdaterService/UpdateService.asmx"
            ' For example, a Url with host localhost and port 8080 gives true here, so default
            ' credentials are enabled without the caller asking.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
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
                ' MyBase.Url still holds the old address at this point. Going from localhost:8080
                ' to a remote host drops the automatic default credentials, unless the caller set
                ' UseDefaultCredentials explicitly.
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
                ' From now on, Url changes leave the credential setting alone.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event GetUpdatesCompleted As GetUpdatesCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://updates.example/DynaUpdater/GetUpdates", RequestNamespace:="http://updates.example/DynaUpdater", ResponseNamespace:="http://updates.example/DynaUpdater", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUpdates(ByVal CustomerID As String, ByVal ProductID As String, ByVal LangID As Integer) As String
            ' Invoke returns the response parts in order, and element 0 is the operation's return
            ' value.
            Dim results() As Object = Me.Invoke("GetUpdates", New Object() {CustomerID, ProductID, LangID})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Function BeginGetUpdates(ByVal CustomerID As String, ByVal ProductID As String, ByVal LangID As Integer, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("GetUpdates", New Object() {CustomerID, ProductID, LangID}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndGetUpdates(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUpdatesAsync(ByVal CustomerID As String, ByVal ProductID As String, ByVal LangID As Integer)
            Me.GetUpdatesAsync(CustomerID, ProductID, LangID, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUpdatesAsync(ByVal CustomerID As String, ByVal ProductID As String, ByVal LangID As Integer, ByVal userState As Object)
            If (Me.GetUpdatesOperationCompleted Is Nothing) Then
                Me.GetUpdatesOperationCompleted = AddressOf Me.OnGetUpdatesOperationCompleted
            End If
            ' The completion callback receives an InvokeCompletedEventArgs. userState lets the
            ' caller match a completion to its call, and is the same key CancelAsync takes.
            Me.InvokeAsync("GetUpdates", New Object() {CustomerID, ProductID, LangID}, Me.GetUpdatesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUpdatesOperationCompleted(ByVal arg As Object)
            ' The event's backing field is Nothing when no handler is attached, so no argument
            ' object is built in that case.
            If (Not (Me.GetUpdatesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUpdatesCompleted(Me, New GetUpdatesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending asynchronous call started with the matching userState.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing, or the String.Empty reference, counts as not local before any Uri is built.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The Uri constructor throws on a relative or malformed address, and that exception
            ' reaches the Url setter or the constructor.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' The host comparison ignores case, and the port must be 1024 or above. So
            ' localhost:80 is not treated as local, but LOCALHOST:8080 is.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class GetUpdatesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The raw response parts. Result reads element 0.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' Throws when the call failed or was cancelled, before the result array is
                ' touched.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
    Public Delegate Sub GetUpdatesCompletedEventHandler(ByVal sender As Object, ByVal e As GetUpdatesCompletedEventArgs)
    
End Namespace
