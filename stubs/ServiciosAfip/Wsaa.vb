' STAND-IN del WSAA (loginCms): no es el servicio real. Verifica la firma CMS del
' loginTicketRequest contra el certificado que se le dio al arrancar, controla servicio y
' vigencia, y entrega un token y un sign nuevos que el WSFE de este mismo programa acepta.
Imports System.Security
Imports System.Security.Cryptography
Imports System.Security.Cryptography.Pkcs
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Xml

Public Class Wsaa

    Public Shared Certificado As X509Certificate2
    ''' <summary>token -> sign vigentes.</summary>
    Public Shared ReadOnly Credenciales As New Dictionary(Of String, String)

    Public Shared Function LoginCms(ByVal operacion As XmlElement) As String
        Dim cms As New SignedCms
        cms.Decode(Convert.FromBase64String(operacion.InnerText.Trim()))
        cms.CheckSignature(True)
        If cms.SignerInfos(0).Certificate.Thumbprint <> Certificado.Thumbprint Then Throw New Exception("El certificado firmante no esta autorizado.")
        Dim pedido As New XmlDocument
        pedido.LoadXml(Encoding.UTF8.GetString(cms.ContentInfo.Content))
        Dim servicio As String = pedido.SelectSingleNode("//service").InnerText
        ' Only "wsfe" is accepted, whereas the real WSAA also issues tickets for other services.
        If servicio <> "wsfe" Then Throw New Exception("Servicio desconocido: " & servicio)
        Dim desde As DateTime = DateTime.Parse(pedido.SelectSingleNode("//generationTime").InnerText)
        Dim hasta As DateTime = DateTime.Parse(pedido.SelectSingleNode("//expirationTime").InnerText)
        If desde > DateTime.Now OrElse hasta < DateTime.Now Then Throw New Exception("El pedido esta fuera de su vigencia.")

        Dim token As String = Aleatorio(48)
        Dim sign As String = Aleatorio(24)
        SyncLock Credenciales
            ' Entries here are never removed or expired, while the real WSAA's credentials stop
            ' being valid at the ticket's expirationTime.
            Credenciales(token) = sign
        End SyncLock
        Dim ticket As String = "<?xml version=""1.0"" encoding=""UTF-8""?><loginTicketResponse version=""1.0""><header>" &
            "<source>CN=wsaa stand-in</source><destination>" & SecurityElement.Escape(Certificado.Subject) & "</destination>" &
            "<uniqueId>" & pedido.SelectSingleNode("//uniqueId").InnerText & "</uniqueId>" &
            "<generationTime>" & DateTime.Now.ToString("s") & "</generationTime><expirationTime>" & DateTime.Now.AddHours(12).ToString("s") & "</expirationTime>" &
            "</header><credentials><token>" & token & "</token><sign>" & sign & "</sign></credentials></loginTicketResponse>"
        Return "<loginCmsResponse xmlns=""http://wsaa.view.sua.dvadac.desein.afip.gov""><loginCmsReturn>" & SecurityElement.Escape(ticket) & "</loginCmsReturn></loginCmsResponse>"
    End Function

    Private Shared Function Aleatorio(ByVal bytes As Integer) As String
        Dim b(bytes - 1) As Byte
        Using r As RandomNumberGenerator = RandomNumberGenerator.Create()
            r.GetBytes(b)
        End Using
        Return Convert.ToBase64String(b)
    End Function
End Class
