' Acts as a SOAP-over-HTTP client for six remote operations and defines the XML-serialized types
' those operations carry. Each call passes an argument array through the base class's Invoke or
' InvokeAsync and casts the first returned element to the operation's response type. For
' asynchronous calls, each operation creates a completion delegate once and reuses it. The private
' handler then turns the base class's InvokeCompletedEventArgs into a per-operation event, which
' is raised only when someone has subscribed. The Url and UseDefaultCredentials overrides share a
' flag so that default credentials switched on for a localhost endpoint are switched off again
' when the client is pointed elsewhere. The data classes are plain field-backed property bags that
' the XML serializer reads and writes in the service namespace.
Option Strict Off
Option Explicit On

Imports BusinessObjects.Enter.EG.BusinessObjects
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Global.BusinessObjects.Wsfe
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ServiceSoap", [Namespace]:="http://ar.gov.afip.dif.facturaelectronica/")>  _
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callbacks are cached per operation and stay Nothing until the first
        ''' asynchronous call of that operation. From then on, every later call reuses the same
        ''' delegate instead of allocating a new one.
        ''' </summary>
        Private FERecuperaQTYRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FEDummyOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FERecuperaLastCMPRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FEUltNroRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FEAutRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private FEConsultaCAERequestOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Records whether UseDefaultCredentials was assigned through the public property. While it
        ''' is False, a default that the constructor chose for a local endpoint may be undone by the
        ''' Url setter.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Takes the endpoint from application settings, so the target can change without
        ''' rebuilding. It then decides the initial credential policy from that endpoint.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' This assignment goes through the shadowed Url setter. That setter only clears
            ' credentials when the old base URL is local, so a base URL that is still Nothing or
            ' empty makes it just store the value.
            Me.Url = My.MySettings.Default.BusinessObjects_Wsfe_Service
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This goes through the shadowed setter, which sets the flag to True. That is why
                ' the next line must run afterwards to put the flag back to False.
                Me.UseDefaultCredentials = true
                ' Leaving the flag False marks the credential choice as automatic. A later move to
                ' a non-local Url can then reset it.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint, the flag is marked explicit so the Url setter never
                ' touches UseDefaultCredentials on later URL changes.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that changing the endpoint can also withdraw automatically
        ''' enabled default credentials.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writing MyBase directly instead of Me leaves the flag False. Because of
                    ' that, the reset stays automatic and does not count as an explicit user
                    ' choice.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new URL is stored only after the check, because the check must inspect the
                ' previous value in MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that any caller assignment, True or False, is remembered as
        ''' explicit and then survives later Url changes.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Once this is True, the Url setter's reset condition can never be met again for
                ' this instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' The completion events are raised from the private On...OperationCompleted handlers, on
        ''' whatever context the base class uses to invoke the callback. A call made while no
        ''' handler is attached produces no notification at all.
        ''' </summary>
        Public Event FERecuperaQTYRequestCompleted As FERecuperaQTYRequestCompletedEventHandler
        
        Public Event FEDummyCompleted As FEDummyCompletedEventHandler
        
        Public Event FERecuperaLastCMPRequestCompleted As FERecuperaLastCMPRequestCompletedEventHandler
        
        Public Event FEUltNroRequestCompleted As FEUltNroRequestCompletedEventHandler
        
        Public Event FEAutRequestCompleted As FEAutRequestCompletedEventHandler
        
        Public Event FEConsultaCAERequestCompleted As FEConsultaCAERequestCompletedEventHandler
        
        ''' <summary>
        ''' The SOAP action and namespaces in this attribute must match the service contract.
        ''' Document/literal wrapped style means the parameter names become child elements of a
        ''' wrapper element named after the operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ar.gov.afip.dif.facturaelectronica/FERecuperaQTYRequest", RequestNamespace:="http://ar.gov.afip.dif.facturaelectronica/", ResponseNamespace:="http://ar.gov.afip.dif.facturaelectronica/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FERecuperaQTYRequest(ByVal argAuth As FEAuthRequest) As FERecuperaQTYResponse
            ' Invoke blocks until the response arrives and throws if the call fails, for example
            ' on a SOAP fault or a transport error. The argument array order must match the
            ' method's parameters.
            Dim results() As Object = Me.Invoke("FERecuperaQTYRequest", New Object() {argAuth})
            ' The wrapped response has a single return value at index 0. The cast yields Nothing
            ' if that element was absent and throws if it has another type.
            Return CType(results(0),FERecuperaQTYResponse)
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState. Callers that need to tell several
        ''' pending calls apart or cancel one should use the two-argument form.
        ''' </summary>
        Public Overloads Sub FERecuperaQTYRequestAsync(ByVal argAuth As FEAuthRequest)
            Me.FERecuperaQTYRequestAsync(argAuth, Nothing)
        End Sub
        
        Public Overloads Sub FERecuperaQTYRequestAsync(ByVal argAuth As FEAuthRequest, ByVal userState As Object)
            ' The delegate is created lazily and kept in the field, so repeated asynchronous calls
            ' share one callback instance.
            If (Me.FERecuperaQTYRequestOperationCompleted Is Nothing) Then
                Me.FERecuperaQTYRequestOperationCompleted = AddressOf Me.OnFERecuperaQTYRequestOperationCompleted
            End If
            ' InvokeAsync returns at once. userState comes back in the completed event args and is
            ' the key that CancelAsync uses to find this call.
            Me.InvokeAsync("FERecuperaQTYRequest", New Object() {argAuth}, Me.FERecuperaQTYRequestOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the asynchronous call ends, whether it succeeded, failed or was cancelled. arg
        ''' is the InvokeCompletedEventArgs the base class supplies.
        ''' </summary>
        Private Sub OnFERecuperaQTYRequestOperationCompleted(ByVal arg As Object)
            ' FERecuperaQTYRequestCompletedEvent is the hidden backing field VB creates for the
            ' event. When it is Nothing, the outcome, including any Error, is silently dropped.
            If (Not (Me.FERecuperaQTYRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the four values unchanged. Subscribers must check Error and Cancelled
                ' before reading a result from Results.
                RaiseEvent FERecuperaQTYRequestCompleted(Me, New FERecuperaQTYRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The service exposes an operation with no inputs, so it needs neither an authentication
        ''' object nor any request data.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ar.gov.afip.dif.facturaelectronica/FEDummy", RequestNamespace:="http://ar.gov.afip.dif.facturaelectronica/", ResponseNamespace:="http://ar.gov.afip.dif.facturaelectronica/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FEDummy() As DummyResponse
            ' New Object(-1) {} is an empty array, meaning the wrapper element is sent with no
            ' child parameters.
            Dim results() As Object = Me.Invoke("FEDummy", New Object(-1) {})
            Return CType(results(0),DummyResponse)
        End Function
        
        ''' <summary>
        ''' Same pattern as the other asynchronous entry points, with Nothing as the user state.
        ''' </summary>
        Public Overloads Sub FEDummyAsync()
            Me.FEDummyAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Because no arguments are sent, an empty array is passed here as well.
        ''' </summary>
        Public Overloads Sub FEDummyAsync(ByVal userState As Object)
            If (Me.FEDummyOperationCompleted Is Nothing) Then
                Me.FEDummyOperationCompleted = AddressOf Me.OnFEDummyOperationCompleted
            End If
            Me.InvokeAsync("FEDummy", New Object(-1) {}, Me.FEDummyOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Same dispatch as the other handlers: it raises the event only when FEDummyCompletedEvent
        ''' has a subscriber.
        ''' </summary>
        Private Sub OnFEDummyOperationCompleted(ByVal arg As Object)
            If (Not (Me.FEDummyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FEDummyCompleted(Me, New FEDummyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes an authentication object and a second request object. Both are serialized as
        ''' sibling elements named argAuth and argTCMP inside the wrapper.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ar.gov.afip.dif.facturaelectronica/FERecuperaLastCMPRequest", RequestNamespace:="http://ar.gov.afip.dif.facturaelectronica/", ResponseNamespace:="http://ar.gov.afip.dif.facturaelectronica/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FERecuperaLastCMPRequest(ByVal argAuth As FEAuthRequest, ByVal argTCMP As FELastCMPtype) As FERecuperaLastCMPResponse
            ' Argument order here defines element order in the request, so it must match the
            ' parameter order declared in the method signature.
            Dim results() As Object = Me.Invoke("FERecuperaLastCMPRequest", New Object() {argAuth, argTCMP})
            Return CType(results(0),FERecuperaLastCMPResponse)
        End Function
        
        Public Overloads Sub FERecuperaLastCMPRequestAsync(ByVal argAuth As FEAuthRequest, ByVal argTCMP As FELastCMPtype)
            Me.FERecuperaLastCMPRequestAsync(argAuth, argTCMP, Nothing)
        End Sub
        
        ''' <summary>
        ''' The delegate is cached here too, and userState travels untouched to the completion
        ''' event.
        ''' </summary>
        Public Overloads Sub FERecuperaLastCMPRequestAsync(ByVal argAuth As FEAuthRequest, ByVal argTCMP As FELastCMPtype, ByVal userState As Object)
            If (Me.FERecuperaLastCMPRequestOperationCompleted Is Nothing) Then
                Me.FERecuperaLastCMPRequestOperationCompleted = AddressOf Me.OnFERecuperaLastCMPRequestOperationCompleted
            End If
            Me.InvokeAsync("FERecuperaLastCMPRequest", New Object() {argAuth, argTCMP}, Me.FERecuperaLastCMPRequestOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Repackages the base completion data into this operation's event args. The event is
        ''' raised only if someone listens.
        ''' </summary>
        Private Sub OnFERecuperaLastCMPRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.FERecuperaLastCMPRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FERecuperaLastCMPRequestCompleted(Me, New FERecuperaLastCMPRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends only the authentication object and returns the deserialized FEUltNroResponse
        ''' as-is.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ar.gov.afip.dif.facturaelectronica/FEUltNroRequest", RequestNamespace:="http://ar.gov.afip.dif.facturaelectronica/", ResponseNamespace:="http://ar.gov.afip.dif.facturaelectronica/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FEUltNroRequest(ByVal argAuth As FEAuthRequest) As FEUltNroResponse
            ' Single-element argument array. A Nothing argAuth is still placed in the array and
            ' handed to the serializer.
            Dim results() As Object = Me.Invoke("FEUltNroRequest", New Object() {argAuth})
            Return CType(results(0),FEUltNroResponse)
        End Function
        
        Public Overloads Sub FEUltNroRequestAsync(ByVal argAuth As FEAuthRequest)
            Me.FEUltNroRequestAsync(argAuth, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy-delegate pattern as the operations above, keyed to
        ''' FEUltNroRequestOperationCompleted.
        ''' </summary>
        Public Overloads Sub FEUltNroRequestAsync(ByVal argAuth As FEAuthRequest, ByVal userState As Object)
            If (Me.FEUltNroRequestOperationCompleted Is Nothing) Then
                Me.FEUltNroRequestOperationCompleted = AddressOf Me.OnFEUltNroRequestOperationCompleted
            End If
            Me.InvokeAsync("FEUltNroRequest", New Object() {argAuth}, Me.FEUltNroRequestOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Drops the result when FEUltNroRequestCompletedEvent has no handler attached.
        ''' </summary>
        Private Sub OnFEUltNroRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.FEUltNroRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FEUltNroRequestCompleted(Me, New FEUltNroRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The operation that submits a request object, Fer, together with the authentication
        ''' object. Its response is cast to FEResponse.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ar.gov.afip.dif.facturaelectronica/FEAutRequest", RequestNamespace:="http://ar.gov.afip.dif.facturaelectronica/", ResponseNamespace:="http://ar.gov.afip.dif.facturaelectronica/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FEAutRequest(ByVal argAuth As FEAuthRequest, ByVal Fer As FERequest) As FEResponse
            ' Blocks until the remote side answers. A failure surfaces as an exception from
            ' Invoke, not as a special return value.
            Dim results() As Object = Me.Invoke("FEAutRequest", New Object() {argAuth, Fer})
            Return CType(results(0),FEResponse)
        End Function
        
        Public Overloads Sub FEAutRequestAsync(ByVal argAuth As FEAuthRequest, ByVal Fer As FERequest)
            Me.FEAutRequestAsync(argAuth, Fer, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is the only way for a handler of FEAutRequestCompleted to know which of
        ''' several pending submissions finished.
        ''' </summary>
        Public Overloads Sub FEAutRequestAsync(ByVal argAuth As FEAuthRequest, ByVal Fer As FERequest, ByVal userState As Object)
            If (Me.FEAutRequestOperationCompleted Is Nothing) Then
                Me.FEAutRequestOperationCompleted = AddressOf Me.OnFEAutRequestOperationCompleted
            End If
            Me.InvokeAsync("FEAutRequest", New Object() {argAuth, Fer}, Me.FEAutRequestOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises FEAutRequestCompleted with the raw Results array wrapped in the operation's event
        ''' args.
        ''' </summary>
        Private Sub OnFEAutRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.FEAutRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FEAutRequestCompleted(Me, New FEAutRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends an FEConsultaCAEReq alongside the authentication object. The reply type,
        ''' FEConsultaCAEResponse, carries an integer Resultado and an optional vError.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://ar.gov.afip.dif.facturaelectronica/FEConsultaCAERequest", RequestNamespace:="http://ar.gov.afip.dif.facturaelectronica/", ResponseNamespace:="http://ar.gov.afip.dif.facturaelectronica/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FEConsultaCAERequest(ByVal argAuth As FEAuthRequest, ByVal argCAERequest As FEConsultaCAEReq) As FEConsultaCAEResponse
            ' The two arguments are serialized in this order as argAuth and argCAERequest.
            Dim results() As Object = Me.Invoke("FEConsultaCAERequest", New Object() {argAuth, argCAERequest})
            Return CType(results(0),FEConsultaCAEResponse)
        End Function
        
        Public Overloads Sub FEConsultaCAERequestAsync(ByVal argAuth As FEAuthRequest, ByVal argCAERequest As FEConsultaCAEReq)
            Me.FEConsultaCAERequestAsync(argAuth, argCAERequest, Nothing)
        End Sub
        
        ''' <summary>
        ''' Identical asynchronous wiring, using the FEConsultaCAERequestOperationCompleted delegate
        ''' cache.
        ''' </summary>
        Public Overloads Sub FEConsultaCAERequestAsync(ByVal argAuth As FEAuthRequest, ByVal argCAERequest As FEConsultaCAEReq, ByVal userState As Object)
            If (Me.FEConsultaCAERequestOperationCompleted Is Nothing) Then
                Me.FEConsultaCAERequestOperationCompleted = AddressOf Me.OnFEConsultaCAERequestOperationCompleted
            End If
            Me.InvokeAsync("FEConsultaCAERequest", New Object() {argAuth, argCAERequest}, Me.FEConsultaCAERequestOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completes the FEConsultaCAERequest asynchronous path by raising its event when a handler
        ''' exists.
        ''' </summary>
        Private Sub OnFEConsultaCAERequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.FEConsultaCAERequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FEConsultaCAERequestCompleted(Me, New FEConsultaCAERequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Passes straight through to the base class. userState must be the same object given to
        ''' the ...Async call being cancelled.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether a URL points at a local development server. Both the constructor and the
        ''' Url setter rely on it for the credential policy.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A Nothing URL, or the String.Empty instance, returns False before any parsing
            ' happens.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Constructing a Uri throws UriFormatException for relative or malformed text, so a
            ' bad settings value fails in the constructor.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.facturaelectronica/")>  _
    Partial Public Class FEAuthRequest
        
        ''' <summary>
        ''' Authentication data sent with every operation except FEDummy. The serializer writes each
        ''' public property as an element named exactly after the property, so Token, Sign and cuit
        ''' keep their casing on the wire.
        ''' </summary>
        Private tokenField As String
        
        Private signField As String
        
        ''' <summary>
        ''' Long, so this value is always serialized, with 0 when unset. The two strings are omitted
        ''' from the XML when Nothing.
        ''' </summary>
        Private cuitField As Long
        
        Public Property Token() As String
            Get
                Return Me.tokenField
            End Get
            Set
                Me.tokenField = value
            End Set
        End Property
        
        Public Property Sign() As String
            Get
                Return Me.signField
            End Get
            Set
                Me.signField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The lower-case property name is also the XML element name. Renaming it would change the
        ''' element the serializer produces.
        ''' </summary>
        Public Property cuit() As Long
            Get
                Return Me.cuitField
            End Get
            Set
                Me.cuitField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.facturaelectronica/")>  _
    Partial Public Class FEConsultaCAEResponse
        
        ''' <summary>
        ''' Reply to FEConsultaCAERequest. Resultado is an Integer, so a missing element
        ''' deserializes to 0.
        ''' </summary>
        Private resultadoField As Integer
        
        ''' <summary>
        ''' Holds error details, and is Nothing when the reply carries no RError element.
        ''' </summary>
        Private rErrorField As vError
        
        Public Property Resultado() As Integer
            Get
                Return Me.resultadoField
            End Get
            Set
                Me.resultadoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Callers should test for Nothing before reading percode or perrmsg.
        ''' </summary>
        Public Property RError() As vError
            Get
                Return Me.rErrorField
            End Get
            Set
                Me.rErrorField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.facturaelectronica/")>  _
    Partial Public Class vError
        
        ''' <summary>
        ''' Error details nested in FEConsultaCAEResponse: a numeric code plus a message string.
        ''' </summary>
        Private percodeField As Integer
        
        ''' <summary>
        ''' Stays Nothing if the reply omits the message element.
        ''' </summary>
        Private perrmsgField As String
        
        Public Property percode() As Integer
            Get
                Return Me.percodeField
            End Get
            Set
                Me.percodeField = value
            End Set
        End Property
        
        Public Property perrmsg() As String
            Get
                Return Me.perrmsgField
            End Get
            Set
                Me.perrmsgField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.facturaelectronica/")>  _
    Partial Public Class FEConsultaCAEReq
        
        ''' <summary>
        ''' Request body for FEConsultaCAERequest. Numeric identifiers use Integer or Long and are
        ''' always written, even when left at 0.
        ''' </summary>
        Private cuit_emisorField As Long
        
        Private tipo_cbteField As Integer
        
        Private punto_vtaField As Integer
        
        Private cbt_nroField As Long
        
        ''' <summary>
        ''' Double, so the amount is serialized in the XML serializer's invariant numeric format and
        ''' is subject to binary floating-point rounding.
        ''' </summary>
        Private imp_totalField As Double
        
        Private caeField As String
        
        ''' <summary>
        ''' The date is a plain String. Nothing here checks its format, so the caller must supply
        ''' whatever layout the service expects.
        ''' </summary>
        Private fecha_cbteField As String
        
        Public Property cuit_emisor() As Long
            Get
                Return Me.cuit_emisorField
            End Get
            Set
                Me.cuit_emisorField = value
            End Set
        End Property
        
        Public Property tipo_cbte() As Integer
            Get
                Return Me.tipo_cbteField
            End Get
            Set
                Me.tipo_cbteField = value
            End Set
        End Property
        
        Public Property punto_vta() As Integer
            Get
                Return Me.punto_vtaField
            End Get
            Set
                Me.punto_vtaField = value
            End Set
        End Property
        
        Public Property cbt_nro() As Long
            Get
                Return Me.cbt_nroField
            End Get
            Set
                Me.cbt_nroField = value
            End Set
        End Property
        
        Public Property imp_total() As Double
            Get
                Return Me.imp_totalField
            End Get
            Set
                Me.imp_totalField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Also a String that is sent as-is; it is omitted from the request when Nothing.
        ''' </summary>
        Public Property cae() As String
            Get
                Return Me.caeField
            End Get
            Set
                Me.caeField = value
            End Set
        End Property
        
        Public Property fecha_cbte() As String
            Get
                Return Me.fecha_cbteField
            End Get
            Set
                Me.fecha_cbteField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.facturaelectronica/")>  _
    Partial Public Class FEDetalleResponse
        
        ''' <summary>
        ''' Detail record returned by the service, with one property per element of the reply.
        ''' Value-type fields default to 0 when an element is absent, and string fields default to
        ''' Nothing.
        ''' </summary>
        Private tipo_docField As Integer
        
        Private nro_docField As Long
        
        Private tipo_cbteField As Integer
        
        Private punto_vtaField As Integer
        
        ''' <summary>
        ''' cbt_desde and cbt_hasta are Long, so each holds its own bound as received. Nothing in
        ''' this class checks that the lower value is not greater than the upper.
        ''' </summary>
        Private cbt_desdeField As Long
        
        Private cbt_hastaField As Long
        
        ''' <summary>
        ''' The monetary fields here are Double and are passed through unchanged from the XML.
        ''' </summary>
        Private imp_totalField As Double
        
        Private imp_tot_concField As Double
        
        Private imp_netoField As Double
        
        Private impto_liqField As Double
        
        Private impto_liq_rniField As Double
        
        Private imp_op_exField As Double
        
        ''' <summary>
        ''' resultado is a String in this class but an Integer in FEConsultaCAEResponse, so the two
        ''' cannot be compared directly.
        ''' </summary>
        Private resultadoField As String
        
        Private caeField As String
        
        Private fecha_cbteField As String
        
        ''' <summary>
        ''' All date-like fields are kept as strings exactly as they arrive; no parsing happens in
        ''' this class.
        ''' </summary>
        Private fecha_vtoField As String
        
        Private motivoField As String
        
        Private fecha_serv_desdeField As String
        
        Private fecha_serv_hastaField As String
        
        Private fecha_venc_pagoField As String
        
        Public Property tipo_doc() As Integer
            Get
                Return Me.tipo_docField
            End Get
            Set
                Me.tipo_docField = value
            End Set
        End Property
        
        Public Property nro_doc() As Long
            Get
                Return Me.nro_docField
            End Get
            Set
                Me.nro_docField = value
            End Set
        End Property
        
        Public Property tipo_cbte() As Integer
            Get
                Return Me.tipo_cbteField
            End Get
            Set
                Me.tipo_cbteField = value
            End Set
        End Property
        
        Public Property punto_vta() As Integer
            Get
                Return Me.punto_vtaField
            End Get
            Set
                Me.punto_vtaField = value
            End Set
        End Property
        
        Public Property cbt_desde() As Long
            Get
                Return Me.cbt_desdeField
            End Get
            Set
                Me.cbt_desdeField = value
            End Set
        End Property
        
        Public Property cbt_hasta() As Long
            Get
                Return Me.cbt_hastaField
            End Get
            Set
                Me.cbt_hastaField = value
            End Set
        End Property
        
        Public Property imp_total() As Double
            Get
                Return Me.imp_totalField
            End Get
            Set
                Me.imp_totalField = value
            End Set
        End Property
        
        Public Property imp_tot_conc() As Double
            Get
                Return Me.imp_tot_concField
            End Get
            Set
                Me.imp_tot_concField = value
            End Set
        End Property
        
        Public Property imp_neto() As Double
            Get
                Return Me.imp_netoField
            End Get
            Set
                Me.imp_netoField = value
            End Set
        End Property
        
        Public Property impto_liq() As Double
            Get
                Return Me.impto_liqField
            End Get
            Set
                Me.impto_liqField = value
            End Set
        End Property
        
        Public Property impto_liq_rni() As Double
            Get
                Return Me.impto_liq_rniField
            End Get
            Set
                Me.impto_liq_rniField = value
            End Set
        End Property
        
        Public Property imp_op_ex() As Double
            Get
                Return Me.imp_op_exField
            End Get
            Set
                Me.imp_op_exField = value
            End Set
        End Property
        
        Public Property resultado() As String
            Get
                Return Me.resultadoField
            End Get
            Set
                Me.resultadoField = value
            End Set
        End Property
        
        Public Property cae() As String
            Get
                Return Me.caeField
            End Get
            Set
                Me.caeField = value
            End Set
        End Property
        
        Public Property fecha_cbte() As String
            Get
                Return Me.fecha_cbteField
            End Get
            Set
                Me.fecha_cbteField = value
            End Set
        End Property
        
        Public Property fecha_vto() As String
            Get
                Return Me.fecha_vtoField
            End Get
            Set
                Me.fecha_vtoField = value
            End Set
        End Property
        
        Public Property motivo() As String
            Get
                Return Me.motivoField
            End Get
            Set
                Me.motivoField = value
            End Set
        End Property
        
        Public Property fecha_serv_desde() As String
            Get
                Return Me.fecha_serv_desdeField
            End Get
            Set
                Me.fecha_serv_desdeField = value
            End Set
        End Property
        
        Public Property fecha_serv_hasta() As String
            Get
                Return Me.fecha_serv_hastaField
            End Get
            Set
                Me.fecha_serv_hastaField = value
            End Set
        End Property
        
        Public Property fecha_venc_pago() As String
            Get
                Return Me.fecha_venc_pagoField
            End Get
            Set
                Me.fecha_venc_pagoField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.facturaelectronica/")>  _
    Partial Public Class FECabeceraResponse
        
        ''' <summary>
        ''' Header record returned by the service. The numeric fields are value types that read as 0
        ''' when absent, and the text fields read as Nothing.
        ''' </summary>
        Private idField As Long
        
        Private cuitField As Long
        
        Private fecha_caeField As String
        
        ''' <summary>
        ''' cantidadreg is an Integer as received. This class does not tie it to the number of any
        ''' detail records.
        ''' </summary>
        Private cantidadregField As Integer
        
        Private resultadoField As String
        
        Private motivoField As String
        
        Private reprocesoField As String
        
        ''' <summary>
        ''' presta_serv is an Integer, so its meaning as a flag or code is defined by the service,
        ''' not checked here.
        ''' </summary>
        Private presta_servField As Integer
        
        Public Property id() As Long
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property cuit() As Long
            Get
                Return Me.cuitField
            End Get
            Set
                Me.cuitField = value
            End Set
        End Property
        
        Public Property fecha_cae() As String
            Get
                Return Me.fecha_caeField
            End Get
            Set
                Me.fecha_caeField = value
            End Set
        End Property
        
        Public Property cantidadreg() As Integer
            Get
                Return Me.cantidadregField
            End Get
            Set
                Me.cantidadregField = value
            End Set
        End Property
        
        Public Property resultado() As String
            Get
                Return Me.resultadoField
            End Get
            Set
                Me.resultadoField = value
            End Set
        End Property
        
        Public Property motivo() As String
            Get
                Return Me.motivoField
            End Get
            Set
                Me.motivoField = value
            End Set
        End Property
        
        Public Property reproceso() As String
            Get
                Return Me.reprocesoField
            End Get
            Set
                Me.reprocesoField = value
            End Set
        End Property
        
        Public Property presta_serv() As Integer
            Get
                Return Me.presta_servField
            End Get
            Set
                Me.presta_servField = value
            End Set
        End Property
    End Class
    
End Namespace
