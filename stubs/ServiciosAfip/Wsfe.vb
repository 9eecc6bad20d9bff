' STAND-IN del WSFE (FEAutRequest): no es el servicio real. Exige un token y sign que haya dado
' el WSAA de este programa y autoriza o rechaza cada comprobante por sus propios datos:
' numeracion correlativa por CUIT, punto de venta y tipo, CUIT del emisor y del comprador, clase A
' con documento 80 y fecha dentro de los cinco dias. El CAE sale de un contador propio.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports BusinessObjects.Wsfe

Public Class Wsfe

    Private Const Ns As String = "http://ar.gov.afip.dif.facturaelectronica/"
    ''' <summary>Ultimo numero autorizado por "cuit-punto de venta-tipo".</summary>
    Private Shared ReadOnly Ultimos As New Dictionary(Of String, Long)
    ''' <summary>
    ''' Ultimos and NumeroCae live only in memory and start empty and at 0 on each run, so the first
    ''' accepted number for any key is 1, whatever the real service already has on record.
    ''' </summary>
    Private Shared NumeroCae As Long = 0

    Public Shared Function FEAutRequest(ByVal operacion As XmlElement) As String
        Dim auth As FEAuthRequest = Leer(Of FEAuthRequest)(operacion, "argAuth")
        Dim fer As FERequest = Leer(Of FERequest)(operacion, "Fer")
        Dim res As New FEResponse
        res.RError = New vError
        res.FecResp = New FECabeceraResponse
        res.FecResp.id = fer.Fecr.id
        res.FecResp.cuit = auth.cuit
        res.FecResp.fecha_cae = DateTime.Now.ToString("yyyyMMdd")
        res.FecResp.cantidadreg = fer.Fecr.cantidadreg
        res.FecResp.presta_serv = fer.Fecr.presta_serv

        Dim sign As String = Nothing
        ' Only the token's presence and a matching sign are checked, so a token is accepted
        ' however old it is, unlike the real WSFE, which rejects an expired ticket.
        If Not Wsaa.Credenciales.TryGetValue(If(auth.Token, ""), sign) OrElse sign <> auth.Sign Then
            res.RError.percode = 1000
            res.RError.perrmsg = "Token o firma invalidos."
        ElseIf Not CuitValido(auth.cuit) Then
            res.RError.percode = 1001
            res.RError.perrmsg = "CUIT del emisor invalida."
        Else
            Dim detalles As New List(Of FEDetalleResponse)
            Dim aprobados As Integer = 0
            For Each d As FEDetalleRequest In fer.Fedr
                Dim r As FEDetalleResponse = Autorizar(auth.cuit, d)
                If r.resultado = "A" Then aprobados += 1
                detalles.Add(r)
            Next
            res.FedResp = detalles.ToArray()
            res.FecResp.resultado = If(aprobados = detalles.Count, "A", If(aprobados = 0, "R", "P"))
            res.FecResp.motivo = If(aprobados = detalles.Count, "00", detalles.First(Function(x) x.resultado = "R").motivo)
        End If
        Return Escribir(res)
    End Function

    Private Shared Function Autorizar(ByVal cuit As Long, ByVal d As FEDetalleRequest) As FEDetalleResponse
        Dim r As New FEDetalleResponse
        r.tipo_doc = d.tipo_doc : r.nro_doc = d.nro_doc : r.tipo_cbte = d.tipo_cbte : r.punto_vta = d.punto_vta
        r.cbt_desde = d.cbt_desde : r.cbt_hasta = d.cbt_hasta : r.imp_total = d.imp_total : r.imp_neto = d.imp_neto
        r.impto_liq = d.impto_liq : r.fecha_cbte = d.fecha_cbte
        Dim clave As String = cuit & "-" & d.punto_vta & "-" & d.tipo_cbte
        Dim ultimo As Long = 0
        SyncLock Ultimos
            Ultimos.TryGetValue(clave, ultimo)
            Dim fecha As DateTime = DateTime.ParseExact(d.fecha_cbte, "yyyyMMdd", Nothing)
            If d.punto_vta <= 0 Then
                r.motivo = "04"
            ElseIf Math.Abs((fecha - DateTime.Today).TotalDays) > 5 Then
                r.motivo = "05"
            ElseIf d.tipo_cbte >= 1 AndAlso d.tipo_cbte <= 5 AndAlso d.tipo_doc <> 80 Then
                r.motivo = "07"
            ElseIf d.tipo_doc = 80 AndAlso Not CuitValido(d.nro_doc) Then
                r.motivo = "08"
            ElseIf d.cbt_desde <> ultimo + 1 OrElse d.cbt_hasta <> d.cbt_desde Then
                r.motivo = "11"
            Else
                Ultimos(clave) = d.cbt_hasta
                NumeroCae += 1
                r.resultado = "A"
                r.motivo = "00"
                ' The CAE here is today's date as yyMMdd followed by the in-process counter, so
                ' the numbering restarts with each run; the real service assigns the CAE itself.
                r.cae = DateTime.Today.ToString("yyMMdd") & NumeroCae.ToString("00000000")
                r.fecha_vto = fecha.AddDays(10).ToString("yyyyMMdd")
                Return r
            End If
        End SyncLock
        r.resultado = "R"
        Return r
    End Function

    ''' <summary>Digito verificador de la CUIT (11 digitos, pesos 5432765432).</summary>
    Public Shared Function CuitValido(ByVal cuit As Long) As Boolean
        Dim s As String = cuit.ToString()
        If s.Length <> 11 Then Return False
        Dim pesos() As Integer = {5, 4, 3, 2, 7, 6, 5, 4, 3, 2}
        Dim suma As Integer = 0
        For i As Integer = 0 To 9
            suma += CInt(s(i).ToString()) * pesos(i)
        Next
        Dim dv As Integer = 11 - (suma Mod 11)
        If dv = 11 Then dv = 0
        If dv = 10 Then dv = 9
        Return dv = CInt(s(10).ToString())
    End Function

    Private Shared Function Leer(Of T)(ByVal operacion As XmlElement, ByVal nombre As String) As T
        Dim nodo As XmlNode = operacion.GetElementsByTagName(nombre, Ns)(0)
        Dim ser As New XmlSerializer(GetType(T), New XmlRootAttribute(nombre) With {.Namespace = Ns})
        Return CType(ser.Deserialize(New XmlNodeReader(nodo)), T)
    End Function

    Private Shared Function Escribir(ByVal res As FEResponse) As String
        Dim ser As New XmlSerializer(GetType(FEResponse), New XmlRootAttribute("FEAutRequestResult") With {.Namespace = Ns})
        Dim sw As New StringWriter
        Using xw As XmlWriter = XmlWriter.Create(sw, New XmlWriterSettings With {.OmitXmlDeclaration = True})
            ser.Serialize(xw, res)
        End Using
        Return "<FEAutRequestResponse xmlns=""" & Ns & """>" & sw.ToString() & "</FEAutRequestResponse>"
    End Function
End Class
