' Defines the web service's XML message types and the result wrappers passed to asynchronous
' completion handlers. FERequest is the outbound shape: one FECabeceraRequest header plus an array
' of FEDetalleRequest rows, each a flat set of integer, long, double and string fields. Each
' response class pairs a payload (a header and detail array, a wrapped number, a count, or three
' strings) with an RError member of type vError. Every message class is a plain set of get/set
' properties over private fields, which XmlSerializer maps to elements in the namespace named by
' XmlTypeAttribute. The CompletedEventArgs classes hold the raw results array from a finished call
' and return its first element, cast to the matching response type, after rethrowing any stored
' error or cancellation.
Imports BusinessObjects.Enter.EG.BusinessObjects
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Global.BusinessObjects.Wsfe
	
    ''' <summary>
    ''' One row of an FERequest, carried in the Fedr array. It holds four Integer or Long
    ''' identifiers, the Long pair cbt_desde and cbt_hasta, six Double amounts and four String
    ''' dates. Each is stored exactly as assigned: no setter validates, converts or cross-checks a
    ''' value, so range and consistency rules must be applied before the object is filled in.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.facturaelectronica/")>  _
    Public Class FEDetalleRequest
		
		''' <summary>
		''' Value-type fields start at 0 and XmlSerializer always writes them, so a field that is
		''' never assigned is sent as 0 rather than left out of the XML.
		''' </summary>
		Private tipo_docField As Integer
		
		Private nro_docField As Long
		
		Private tipo_cbteField As Integer
		
		Private punto_vtaField As Integer
		
		''' <summary>
		''' The two bounds are stored independently, and any ordering between them is for the caller
		''' to keep.
		''' </summary>
		Private cbt_desdeField As Long
		
		Private cbt_hastaField As Long
		
		''' <summary>
		''' Amounts are binary Doubles, so decimal values are not exact: 0.1 + 0.2 stores
		''' 0.30000000000000004, and XmlSerializer writes that full round-trip text, so round to the
		''' intended precision before assigning.
		''' </summary>
		Private imp_totalField As Double
		
		Private imp_tot_concField As Double
		
		Private imp_netoField As Double
		
		Private impto_liqField As Double
		
		Private impto_liq_rniField As Double
		
		Private imp_op_exField As Double
		
		''' <summary>
		''' Dates are plain Strings with no format check; the text goes out verbatim, and a date
		''' left as Nothing produces no element at all in the serialized request.
		''' </summary>
		Private fecha_cbteField As String
		
		Private fecha_serv_desdeField As String
		
		Private fecha_serv_hastaField As String
		
		Private fecha_venc_pagoField As String
		
		''' <summary>
		''' Every read/write property in this file follows this pattern: Get returns the private
		''' backing field and Set overwrites it with no side effects, so the property and its field
		''' always hold the same value.
		''' </summary>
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
		
		Public Property fecha_cbte() As String
			Get
				Return Me.fecha_cbteField
			End Get
			Set
				Me.fecha_cbteField = value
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
	
    ''' <summary>
    ''' Header of an FERequest, serialized once beside the Fedr rows; id is a Long and the other two
    ''' fields are Integers, all 0 until set.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.facturaelectronica/")>  _
    Public Class FECabeceraRequest
		
		Private idField As Long
		
		''' <summary>
		''' cantidadreg is a separate value: nothing here derives it from Fedr.Length, so a request
		''' with three rows keeps cantidadreg = 0 unless the caller sets it to 3.
		''' </summary>
		Private cantidadregField As Integer
		
		Private presta_servField As Integer
		
		Public Property id() As Long
			Get
				Return Me.idField
			End Get
			Set
				Me.idField = value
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
		
		Public Property presta_serv() As Integer
			Get
				Return Me.presta_servField
			End Get
			Set
				Me.presta_servField = value
			End Set
		End Property
	End Class
	
    ''' <summary>
    ''' The complete outbound message: Fecr holds the header and Fedr the detail rows, and both
    ''' start as Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.facturaelectronica/")>  _
    Public Class FERequest
		
		Private fecrField As FECabeceraRequest
		
		''' <summary>
		''' Arrays are reference types, so Fedr stores and returns the caller's own array, and
		''' changing an element after assignment changes the request. Left as Nothing, the Fedr
		''' element is omitted from the XML, while an empty array still writes an empty Fedr
		''' element.
		''' </summary>
		Private fedrField() As FEDetalleRequest
		
		Public Property Fecr() As FECabeceraRequest
			Get
				Return Me.fecrField
			End Get
			Set
				Me.fecrField = value
			End Set
		End Property
		
		Public Property Fedr() As FEDetalleRequest()
			Get
				Return Me.fedrField
			End Get
			Set
				Me.fedrField = value
			End Set
		End Property
	End Class
	
    ''' <summary>
    ''' Holds a header in FecResp, per-row results in FedResp, and RError; each stays Nothing when
    ''' its element is absent from the received XML.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.facturaelectronica/")>  _
    Public Class FEResponse
		
		Private fecRespField As FECabeceraResponse
		
		Private fedRespField() As FEDetalleResponse
		
		''' <summary>
		''' No code in this file reads RError; a caller checks it alongside the data members, which
		''' may be Nothing or 0 when the reply did not fill them.
		''' </summary>
		Private rErrorField As vError
		
		Public Property FecResp() As FECabeceraResponse
			Get
				Return Me.fecRespField
			End Get
			Set
				Me.fecRespField = value
			End Set
		End Property
		
		Public Property FedResp() As FEDetalleResponse()
			Get
				Return Me.fedRespField
			End Get
			Set
				Me.fedRespField = value
			End Set
		End Property
		
		Public Property RError() As vError
			Get
				Return Me.rErrorField
			End Get
			Set
				Me.rErrorField = value
			End Set
		End Property
	End Class
	
    ''' <summary>
    ''' Wraps a single Long in its own element, so the number sits one level below
    ''' FEUltNroResponse.nro.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.facturaelectronica/")>  _
    Public Class UltNroResponse
		
		Private valueField As Long
		
		''' <summary>
		''' Inside Set, value names the implicit setter parameter rather than this property, so the
		''' assignment stores the new number and does not call the property again.
		''' </summary>
		Public Property value() As Long
			Get
				Return Me.valueField
			End Get
			Set
				Me.valueField = value
			End Set
		End Property
	End Class
	
    ''' <summary>
    ''' Pairs the wrapped number with RError. When the nro element is missing, nro stays Nothing and
    ''' reading nro.value throws NullReferenceException, so test nro first.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.facturaelectronica/")>  _
    Public Class FEUltNroResponse
		
		Private nroField As UltNroResponse
		
		Private rErrorField As vError
		
		Public Property nro() As UltNroResponse
			Get
				Return Me.nroField
			End Get
			Set
				Me.nroField = value
			End Set
		End Property
		
		Public Property RError() As vError
			Get
				Return Me.rErrorField
			End Get
			Set
				Me.rErrorField = value
			End Set
		End Property
	End Class
	
    ''' <summary>
    ''' Unlike UltNroResponse, the number here is an Integer placed directly on the response; an
    ''' absent cbte_nro element leaves it at 0, which cannot be told apart from a returned 0.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.facturaelectronica/")>  _
    Public Class FERecuperaLastCMPResponse
		
		Private cbte_nroField As Integer
		
		Private rErrorField As vError
		
		Public Property cbte_nro() As Integer
			Get
				Return Me.cbte_nroField
			End Get
			Set
				Me.cbte_nroField = value
			End Set
		End Property
		
		Public Property RError() As vError
			Get
				Return Me.rErrorField
			End Get
			Set
				Me.rErrorField = value
			End Set
		End Property
	End Class
	
    ''' <summary>
    ''' Without XmlElementAttribute, XmlSerializer names elements after the properties, and XML
    ''' names are case-sensitive, so PtoVta and TipoCbte are written and read with exactly this
    ''' casing, unlike the lower-case punto_vta and tipo_cbte in FEDetalleRequest.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.facturaelectronica/")>  _
    Public Class FELastCMPtype
		
		Private ptoVtaField As Integer
		
		Private tipoCbteField As Integer
		
		Public Property PtoVta() As Integer
			Get
				Return Me.ptoVtaField
			End Get
			Set
				Me.ptoVtaField = value
			End Set
		End Property
		
		Public Property TipoCbte() As Integer
			Get
				Return Me.tipoCbteField
			End Get
			Set
				Me.tipoCbteField = value
			End Set
		End Property
	End Class
	
    ''' <summary>
    ''' Three String properties filled from the reply as-is; any element missing from the reply
    ''' leaves its property Nothing rather than an empty string.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.facturaelectronica/")>  _
    Public Class DummyResponse
		
		Private appserverField As String
		
		Private dbserverField As String
		
		Private authserverField As String
		
		Public Property appserver() As String
			Get
				Return Me.appserverField
			End Get
			Set
				Me.appserverField = value
			End Set
		End Property
		
		Public Property dbserver() As String
			Get
				Return Me.dbserverField
			End Get
			Set
				Me.dbserverField = value
			End Set
		End Property
		
		Public Property authserver() As String
			Get
				Return Me.authserverField
			End Get
			Set
				Me.authserverField = value
			End Set
		End Property
	End Class
	
    ''' <summary>
    ''' Wraps a single Integer, like UltNroResponse but narrower; its value setter resolves value
    ''' the same way.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.facturaelectronica/")>  _
    Public Class FERecuperaQTY
		
		Private valueField As Integer
		
		Public Property value() As Integer
			Get
				Return Me.valueField
			End Get
			Set
				Me.valueField = value
			End Set
		End Property
	End Class
	
    ''' <summary>
    ''' Pairs the wrapped count in qty with RError; qty is Nothing when its element is absent, so
    ''' check it before reading qty.value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.832"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ar.gov.afip.dif.facturaelectronica/")>  _
    Public Class FERecuperaQTYResponse
		
		Private qtyField As FERecuperaQTY
		
		Private rErrorField As vError
		
		Public Property qty() As FERecuperaQTY
			Get
				Return Me.qtyField
			End Get
			Set
				Me.qtyField = value
			End Set
		End Property
		
		Public Property RError() As vError
			Get
				Return Me.rErrorField
			End Get
			Set
				Me.rErrorField = value
			End Set
		End Property
	End Class
	
    ''' <summary>
    ''' Each CompletedEventArgs class in this file has the same shape: the AsyncCompletedEventArgs
    ''' base keeps Error, Cancelled and UserState, the class keeps the raw results array, and Result
    ''' casts the first element to the call's response type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class FERecuperaQTYRequestCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		''' <summary>
		''' Raw return values of the finished call; only index 0 is ever read.
		''' </summary>
		Private results() As Object
		
		''' <summary>
		''' Friend limits construction to this assembly; the base constructor stores exception,
		''' cancelled and userState so that RaiseExceptionIfNecessary can consult them later.
		''' </summary>
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		Public ReadOnly Property Result() As FERecuperaQTYResponse
			Get
				' This runs before results is touched: if the call failed it throws a
				' TargetInvocationException wrapping Error, and if it was cancelled it throws
				' InvalidOperationException, so the cast is reached only for calls that completed
				' without either.
				Me.RaiseExceptionIfNecessary
				' CType passes a Nothing element through as Nothing and throws
				' InvalidCastException if element 0 holds another type.
				Return CType(Me.results(0),FERecuperaQTYResponse)
			End Get
		End Property
	End Class
	
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class FEDummyCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		''' <summary>
		''' Uses the same guard and cast as FERecuperaQTYRequestCompletedEventArgs.Result and yields
		''' the DummyResponse with its three strings.
		''' </summary>
		Public ReadOnly Property Result() As DummyResponse
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),DummyResponse)
			End Get
		End Property
	End Class
	
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class FERecuperaLastCMPRequestCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		''' <summary>
		''' Returns the response whose cbte_nro and RError the handler reads; a cancelled call
		''' throws here instead of returning.
		''' </summary>
		Public ReadOnly Property Result() As FERecuperaLastCMPResponse
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),FERecuperaLastCMPResponse)
			End Get
		End Property
	End Class
	
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class FEUltNroRequestCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		''' <summary>
		''' Only Result throws on failure; a handler can check the base class's Error and Cancelled
		''' first to avoid the exception.
		''' </summary>
		Public ReadOnly Property Result() As FEUltNroResponse
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),FEUltNroResponse)
			End Get
		End Property
	End Class
	
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class FEAutRequestCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		''' <summary>
		''' Yields the FEResponse, but its FecResp header and FedResp array still need Nothing
		''' checks even when this getter succeeds.
		''' </summary>
		Public ReadOnly Property Result() As FEResponse
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),FEResponse)
			End Get
		End Property
	End Class
	
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class FEConsultaCAERequestCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
		
		Private results() As Object
		
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub
		
		''' <summary>
		''' Uses the same guard-then-cast order as the other Result getters; element 0 must hold an
		''' FEConsultaCAEResponse or Nothing, or the cast throws.
		''' </summary>
		Public ReadOnly Property Result() As FEConsultaCAEResponse
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),FEConsultaCAEResponse)
			End Get
		End Property
	End Class
End Namespace
