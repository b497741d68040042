' Requests license keys from a remote SOAP service: a trial key for a machine string, or a
' purchase key for a machine string plus an invoice number. LicenseIssuer sends each request
' through SoapHttpClientProtocol, either blocking with Invoke or in the background with
' InvokeAsync. Background completions pass through a cached SendOrPostCallback, which wraps the
' raw results in a typed event-args object and raises the matching Completed event. Each
' event-args class exposes the returned string through Result, which throws first if the call
' failed or was cancelled. The constructor and the shadowed Url and UseDefaultCredentials
' properties share one flag that decides whether default credentials are switched off when the
' endpoint moves away from localhost.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Web.Services.WebServiceBindingAttribute(Name:="LicenseIssuerSoap", [Namespace]:="http://garvavio.com/")>  _
Public Class LicenseIssuer
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    ''' <summary>
    ''' Created on the first background trial request and reused by every later one, so each call
    ''' does not build a new delegate.
    ''' </summary>
    Private IssueTrialKeyOperationCompleted As System.Threading.SendOrPostCallback
    
    Private IssuePurchaseKeyOperationCompleted As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' While False, the Url setter may turn default credentials off by itself. It becomes True when
    ''' a caller assigns UseDefaultCredentials, or when the constructor finds the configured
    ''' endpoint is not local.
    ''' </summary>
    Private useDefaultCredentialsSetExplicitly As Boolean
    
    Public Sub New()
        MyBase.New
        ' The address comes from application settings and is assigned through the shadowed Url
        ' setter, so it passes the same localhost check as later changes.
        Me.Url = My.MySettings.Default.Licensor_com_garvavio_www2_LicenseIssuer
        ' For a localhost endpoint on port 1024 or above, the current user's default credentials
        ' are sent. The flag stays False so that a later switch to a remote address drops them
        ' again.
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
            ' The old address is tested before it is overwritten. Example: a proxy built for
            ' localhost on port 8080 got credentials automatically, so setting a remote Url clears
            ' them. If the caller had set UseDefaultCredentials, or the new address is also local,
            ' the setting is kept.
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
            ' Any assignment, even of an unchanged value, marks the choice as the caller's, so
            ' later Url changes no longer override it.
            Me.useDefaultCredentialsSetExplicitly = true
        End Set
    End Property
    
    Public Event IssueTrialKeyCompleted As IssueTrialKeyCompletedEventHandler
    
    Public Event IssuePurchaseKeyCompleted As IssuePurchaseKeyCompletedEventHandler
    
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://garvavio.com/IssueTrialKey", RequestNamespace:="http://garvavio.com/", ResponseNamespace:="http://garvavio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function IssueTrialKey(ByVal MachineString As String) As String
        ' Invoke blocks until the service replies; element 0 of the returned array holds the key
        ' string.
        Dim results() As Object = Me.Invoke("IssueTrialKey", New Object() {MachineString})
        Return CType(results(0),String)
    End Function
    
    Public Overloads Sub IssueTrialKeyAsync(ByVal MachineString As String)
        Me.IssueTrialKeyAsync(MachineString, Nothing)
    End Sub
    
    Public Overloads Sub IssueTrialKeyAsync(ByVal MachineString As String, ByVal userState As Object)
        If (Me.IssueTrialKeyOperationCompleted Is Nothing) Then
            Me.IssueTrialKeyOperationCompleted = AddressOf Me.OnIssueTrialKeyOperationCompleted
        End If
        ' userState reaches the completion event unchanged and is the handle that CancelAsync uses
        ' to find this pending call.
        Me.InvokeAsync("IssueTrialKey", New Object() {MachineString}, Me.IssueTrialKeyOperationCompleted, userState)
    End Sub
    
    Private Sub OnIssueTrialKeyOperationCompleted(ByVal arg As Object)
        ' With no subscribers, the result, any error and any cancellation of the call are all
        ' discarded.
        If (Not (Me.IssueTrialKeyCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent IssueTrialKeyCompleted(Me, New IssueTrialKeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://garvavio.com/IssuePurchaseKey", RequestNamespace:="http://garvavio.com/", ResponseNamespace:="http://garvavio.com/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function IssuePurchaseKey(ByVal MachineString As String, ByVal invoicenum As String) As String
        ' The arguments are sent in the order the service declares them: machine string, then
        ' invoice number.
        Dim results() As Object = Me.Invoke("IssuePurchaseKey", New Object() {MachineString, invoicenum})
        Return CType(results(0),String)
    End Function
    
    Public Overloads Sub IssuePurchaseKeyAsync(ByVal MachineString As String, ByVal invoicenum As String)
        Me.IssuePurchaseKeyAsync(MachineString, invoicenum, Nothing)
    End Sub
    
    Public Overloads Sub IssuePurchaseKeyAsync(ByVal MachineString As String, ByVal invoicenum As String, ByVal userState As Object)
        If (Me.IssuePurchaseKeyOperationCompleted Is Nothing) Then
            Me.IssuePurchaseKeyOperationCompleted = AddressOf Me.OnIssuePurchaseKeyOperationCompleted
        End If
        ' The purchase callback is cached separately from the trial one, so the two operations
        ' raise their own events.
        Me.InvokeAsync("IssuePurchaseKey", New Object() {MachineString, invoicenum}, Me.IssuePurchaseKeyOperationCompleted, userState)
    End Sub
    
    Private Sub OnIssuePurchaseKeyOperationCompleted(ByVal arg As Object)
        If (Not (Me.IssuePurchaseKeyCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent IssuePurchaseKeyCompleted(Me, New IssuePurchaseKeyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Cancels the pending background call started with the same userState; its Completed event
    ''' then reports Cancelled.
    ''' </summary>
    Public Shadows Sub CancelAsync(ByVal userState As Object)
        MyBase.CancelAsync(userState)
    End Sub
    
    ''' <summary>
    ''' A null or empty string counts as not local before any parsing; other text is parsed as an
    ''' absolute URI.
    ''' </summary>
    Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
        If ((url Is Nothing)  _
                    OrElse (url Is String.Empty)) Then
            Return false
        End If
        Dim wsUri As System.Uri = New System.Uri(url)
        ' Both tests are needed: host localhost in any letter case with port 8080 counts as local,
        ' but localhost on the default HTTP port 80 does not.
        If ((wsUri.Port >= 1024)  _
                    AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
            Return true
        End If
        Return false
    End Function
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class IssueTrialKeyCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' The response parts from the service, kept until Result reads the first one.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As String
        Get
            ' Throws the call's error, or signals cancellation, before the array is indexed, so a
            ' failed call never returns a stale or missing key.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class IssuePurchaseKeyCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Same layout as the trial version; element 0 is the purchase key.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As String
        Get
            ' As with the trial result, a failed or cancelled call throws here instead of
            ' returning a value.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Handlers receive the proxy as sender plus the typed trial result.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
Public Delegate Sub IssueTrialKeyCompletedEventHandler(ByVal sender As Object, ByVal e As IssueTrialKeyCompletedEventArgs)

''' <summary>
''' Handlers receive the proxy as sender plus the typed purchase result.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42")>  _
Public Delegate Sub IssuePurchaseKeyCompletedEventHandler(ByVal sender As Object, ByVal e As IssuePurchaseKeyCompletedEventArgs)
