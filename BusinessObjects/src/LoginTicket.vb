Imports System.Security.Cryptography.Pkcs
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Xml

''' <summary>
''' Ticket de acceso del WSAA. ObtenerLoginTicketResponse arma el loginTicketRequest, lo firma como
''' CMS con el certificado, lo manda por loginCms y deja en los campos lo que trae el
''' loginTicketResponse.
''' </summary>
Public Class LoginTicket

    Public UniqueId As UInt32
    Public GenerationTime As DateTime
    Public ExpirationTime As DateTime
    Public Service As String
    Public Sign As String
    Public Token As String

    ''' <summary>
    ''' Devuelve el loginTicketResponse tal como llega. El pedido vale de 10 minutos antes a 10
    ''' minutos despues de ahora; el certificado es un .pfx sin clave.
    ''' </summary>
    Public Function ObtenerLoginTicketResponse(ByVal strIdServicioNegocio As String, ByVal strUrlWsaaWsdl As String, ByVal strRutaCertSigner As String, ByVal blnVerboseMode As Boolean) As String
        Dim ahora As DateTime = DateTime.Now
        Dim pedido As New XmlDocument
        pedido.LoadXml("<loginTicketRequest version=""1.0""><header><uniqueId/><generationTime/><expirationTime/></header><service/></loginTicketRequest>")
        pedido.SelectSingleNode("//uniqueId").InnerText = CUInt(ahora.Subtract(New DateTime(2000, 1, 1)).TotalSeconds).ToString
        pedido.SelectSingleNode("//generationTime").InnerText = ahora.AddMinutes(-10).ToString("s")
        pedido.SelectSingleNode("//expirationTime").InnerText = ahora.AddMinutes(10).ToString("s")
        pedido.SelectSingleNode("//service").InnerText = strIdServicioNegocio
        If blnVerboseMode Then Console.WriteLine("***loginTicketRequest: {0}", pedido.OuterXml)

        ' Firma CMS del pedido con el certificado, que va dentro del mensaje.
        Dim cert As New X509Certificate2(strRutaCertSigner, "", X509KeyStorageFlags.Exportable)
        Dim cms As New SignedCms(New ContentInfo(Encoding.UTF8.GetBytes(pedido.OuterXml)))
        Dim firmante As New CmsSigner(cert)
        firmante.IncludeOption = X509IncludeOption.EndCertOnly
        cms.ComputeSignature(firmante)

        Dim wsaa As New Global.BusinessObjects.Wsaa.LoginCMSService
        wsaa.Url = strUrlWsaaWsdl
        Dim respuesta As String = wsaa.loginCms(Convert.ToBase64String(cms.Encode()))
        If blnVerboseMode Then Console.WriteLine("***loginTicketResponse: {0}", respuesta)

        Dim ticket As New XmlDocument
        ticket.LoadXml(respuesta)
        UniqueId = UInt32.Parse(ticket.SelectSingleNode("//header/uniqueId").InnerText)
        GenerationTime = DateTime.Parse(ticket.SelectSingleNode("//header/generationTime").InnerText)
        ExpirationTime = DateTime.Parse(ticket.SelectSingleNode("//header/expirationTime").InnerText)
        Service = strIdServicioNegocio
        Sign = ticket.SelectSingleNode("//credentials/sign").InnerText
        Token = ticket.SelectSingleNode("//credentials/token").InnerText
        Return respuesta
    End Function
End Class
