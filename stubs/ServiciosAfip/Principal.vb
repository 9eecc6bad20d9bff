' STAND-IN: no es el servicio real de la agencia tributaria. Atiende en 127.0.0.1 los dos
' servicios que usa Servicios.DoCAE: WSAA (loginCms, en /ws/services/LoginCms) y WSFE
' (FEAutRequest, en /wsfe/service.asmx), para probar y correr la tarea aqui.
' Uso: mono ServiciosAfip.exe PUERTO CERTIFICADO   (CERTIFICADO: el .pem o .cer cuya firma acepta el WSAA)
Imports System.IO
Imports System.Net
Imports System.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Xml

Module Principal

    Public Const SoapNs As String = "http://schemas.xmlsoap.org/soap/envelope/"

    Sub Main(ByVal args() As String)
        Dim puerto As Integer = CInt(args(0))
        Wsaa.Certificado = New X509Certificate2(args(1))
        Dim http As New HttpListener
        http.Prefixes.Add("http://127.0.0.1:" & puerto & "/")
        http.Start()
        Console.WriteLine("WSAA en http://127.0.0.1:" & puerto & "/ws/services/LoginCms, WSFE en http://127.0.0.1:" & puerto & "/wsfe/service.asmx")
        Do
            Dim ctx As HttpListenerContext = http.GetContext()
            Dim respuesta As String
            Try
                Dim pedido As New XmlDocument
                Using lector As New StreamReader(ctx.Request.InputStream, Encoding.UTF8)
                    pedido.LoadXml(lector.ReadToEnd())
                End Using
                Dim operacion As XmlElement = CType(pedido.GetElementsByTagName("Body", SoapNs)(0).FirstChild, XmlElement)
                Select Case ctx.Request.Url.AbsolutePath
                    Case "/ws/services/LoginCms"
                        respuesta = Wsaa.LoginCms(operacion)
                    Case "/wsfe/service.asmx"
                        respuesta = Wsfe.FEAutRequest(operacion)
                    Case Else
                        Throw New Exception("No existe " & ctx.Request.Url.AbsolutePath)
                End Select
                ctx.Response.StatusCode = 200
            Catch ex As Exception
                respuesta = "<soap:Fault xmlns:soap=""" & SoapNs & """><faultcode>soap:Server</faultcode><faultstring>" & SecurityElement.Escape(ex.Message) & "</faultstring></soap:Fault>"
                ctx.Response.StatusCode = 500
            End Try
            Dim cuerpo As Byte() = Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""" & SoapNs & """><soap:Body>" & respuesta & "</soap:Body></soap:Envelope>")
            ctx.Response.ContentType = "text/xml; charset=utf-8"
            ctx.Response.OutputStream.Write(cuerpo, 0, cuerpo.Length)
            ctx.Response.Close()
        Loop
    End Sub
End Module
