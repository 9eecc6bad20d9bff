Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports BusinessObjects.Enter.EG.BusinessObjects

''' <summary>
''' Servidor de remoting: publica BusinessMaker como "BusinessMaker" en un canal TCP, en el puerto
''' de la clave Puerto del .config, y corre hasta que se lo detiene. BusinessMaker lee Bases.ini y
''' escribe EGServer.log en la carpeta del programa.
''' </summary>
Module EGServer

    Sub Main()
        Dim puerto As Integer = CInt(Configuration.ConfigurationManager.AppSettings("Puerto"))
        ChannelServices.RegisterChannel(New TcpChannel(puerto), False)
        RemotingServices.Marshal(New BusinessMaker, "BusinessMaker")
        Console.WriteLine("BusinessMaker escucha en tcp://" & Environment.MachineName & ":" & puerto & "/BusinessMaker")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
