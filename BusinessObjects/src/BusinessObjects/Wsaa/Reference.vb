' Wraps a SOAP endpoint with a single login operation that takes one string request and returns
' one string reply. The reply comes back either synchronously through loginCms or asynchronously
' through loginCmsAsync. The asynchronous path goes from InvokeAsync to
' OnloginCmsOperationCompleted, which raises loginCmsCompleted with event args whose Result
' rethrows any failure of the call. The constructor loads the endpoint URL from application
' settings. The shadowed Url and UseDefaultCredentials properties share the
' useDefaultCredentialsSetExplicitly flag, so default credentials that were switched on for a
' local endpoint are switched off again when the URL moves away, unless the caller set them.
Option Strict Off
Option Explicit On

Imports BusinessObjects.Enter.EG.BusinessObjects
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Global.BusinessObjects.Wsaa
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="LoginCmsSoapBinding", [Namespace]:="https://wsaahomo.afip.gov.ar/ws/services/LoginCms")>  _
    Public Class LoginCMSService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The completion callback is created on the first asynchronous call and reused for every
        ''' later call.
        ''' </summary>
        Private loginCmsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the caller sets UseDefaultCredentials, or when the constructor's URL is not
        ''' local; while it is true, the Url setter never changes credentials.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            Me.Url = Global.BusinessObjects.Enter.EG.BusinessObjects.My.MySettings.Default.BusinessObjects_ar_gov_afip_wsaahomo_LoginCMSService
            ' A localhost endpoint on a port of 1024 or above gets default credentials
            ' automatically, and the flag stays false so a later move to a remote URL can clear
            ' them.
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
                ' Credentials are cleared only when all three hold: the current URL is local, the
                ' credentials were set automatically, and the new URL is not local. For example,
                ' moving from localhost on port 8080 to a remote host turns UseDefaultCredentials
                ' off.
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
                ' Marking the value as explicit keeps the Url setter from ever overriding the
                ' caller's choice.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event loginCmsCompleted As loginCmsCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", RequestNamespace:="http://wsaa.view.sua.dvadac.desein.afip.gov", ResponseNamespace:="http://wsaa.view.sua.dvadac.desein.afip.gov", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function loginCms(ByVal request As String) As <System.Xml.Serialization.XmlElementAttribute("loginCmsReturn")> String
            ' Invoke sends the request as a wrapped literal SOAP body and returns the response
            ' parts, where element 0 is the loginCmsReturn string; a SOAP fault surfaces as an
            ' exception from this call.
            Dim results() As Object = Me.Invoke("loginCms", New Object() {request})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub loginCmsAsync(ByVal request As String)
            Me.loginCmsAsync(request, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub loginCmsAsync(ByVal request As String, ByVal userState As Object)
            If (Me.loginCmsOperationCompleted Is Nothing) Then
                Me.loginCmsOperationCompleted = AddressOf Me.OnloginCmsOperationCompleted
            End If
            ' The userState value is handed back in the event args and is the key CancelAsync uses
            ' to cancel this call.
            Me.InvokeAsync("loginCms", New Object() {request}, Me.loginCmsOperationCompleted, userState)
        End Sub
        
        Private Sub OnloginCmsOperationCompleted(ByVal arg As Object)
            ' loginCmsCompletedEvent is the backing delegate of the event; when nobody is
            ' subscribed, the completed result is simply dropped.
            If (Not (Me.loginCmsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent loginCmsCompleted(Me, New loginCmsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' The userState must be the same object that was passed to loginCmsAsync, or nothing
            ' is cancelled.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A missing or empty URL counts as not local, so it never turns on default
            ' credentials.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The Uri constructor throws on a relative or malformed URL, so a bad setting fails
            ' here.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Both conditions must hold: localhost on port 8080 is local, localhost on port 80 is
            ' not, and any other host is not.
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
    Public Class loginCmsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the response parts from the asynchronous call; they are exposed only through
        ''' Result.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As String
            Get
                ' If the call failed or was cancelled, this throws instead of returning, so a
                ' handler must check Error or Cancelled first or be ready to catch.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
End Namespace
