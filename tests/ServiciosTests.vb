''' <summary>
''' Las tareas de Servicios, cada una desde su seccion del INI como las escribe un usuario:
''' transferencias entre bases, novedades de la central, CAE contra los stand-ins del WSAA y WSFE
''' (stubs/ServiciosAfip) con un certificado hecho al probar, y exportacion por FTP a un servidor
''' pyftpdlib en 127.0.0.1.
''' </summary>
Public Class ServiciosTests
    Implements IDisposable

    Private ReadOnly carpeta As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "servicios" & Guid.NewGuid.ToString)).FullName
    Private ReadOnly ini As String = Path.Combine(carpeta, "Tareas.ini")
    Private ReadOnly srv As New Servicios
    Private ReadOnly procesos As New List(Of Process)

    Public Sub New()
        srv.ArchLog = Path.Combine(carpeta, "Servicios.log")
        File.WriteAllText(srv.ArchLog, "")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p As Process In procesos
            p.Kill()
            p.WaitForExit()
        Next
    End Sub

    Private Sub Seccion(ByVal nombre As String, ByVal ParamArray claves() As String)
        File.AppendAllLines(ini, {"[" & nombre & "]"}.Concat(claves))
    End Sub

    Private Shared Sub AltaDestino(ByVal en As Entorno, ByVal numero As Integer, ByVal base As String)
        en.Query("insert into destinos_tran (numero, nombre, server, base, puerto, usuari, passwd) values (" & numero & ", 'DESTINO', 'localhost', '" & base & "', 3050, 'EGSERVER', '<DB_PASSWORD>')")
    End Sub

    <Fact>
    Public Sub DoTransacciones_lleva_altas_y_anulaciones_y_marca_cada_transaccion()
        Dim origen As String = CrearBase("SRV_TRAN_ORIGEN", "db/ejemplo.sql", "tests/comprobantes.sql")
        Dim destino As String = CrearBase("SRV_TRAN_DESTINO", "db/ejemplo.sql")
        Dim en As Entorno = Conectar(origen)
        AltaDestino(en, 1, destino)
        AltaDestino(en, 2, CarpetaBases & "NO_EXISTE.FDB")
        en.Query("insert into plantran (numero, tabla, destin, forane) values (1, 'MOVCONTABLES', 1, 1)")
        en.Query("insert into plantran (numero, tabla, destin) values (2, 'MOVNOCONTABLES', 1)")
        en.Query("insert into plantran (numero, tabla, destin) values (3, 'MOV_ARTICULOS', 1)")
        en.Query("insert into plantran (numero, tabla, destin) values (4, 'MOVCONTABLES', 2)")
        Dim filas(,) As Object = {{1, 1, "INSERT", 1}, {2, 2, "INSERT", 1}, {3, 3, "INSERT", 1}, {4, 2, "ANULAR", 1}, {5, 1, "INSERT", 99}, {6, 4, "INSERT", 2}}
        For i As Integer = 0 To filas.GetUpperBound(0)
            en.Query("insert into transacciones (numero, numpla, accion, pknume, estado, evento, fecha) values (" & filas(i, 0) & ", " & filas(i, 1) & ", '" & filas(i, 2) & "', " & filas(i, 3) & ", 1, 0, current_date)")
        Next
        ' La 5 ya habia fallado (estado 3): cancelada ahora, pasa a 4 igual que una nueva.
        en.Query("update transacciones set estado = 3 where numero = 5")
        en.Query("update movnocontables set fecanu = '2026-12-05' where numint = 1")
        Seccion("TRANSFERENCIAS", "Server=localhost", "Base=" & origen, "User=EGSERVER", "Dias=3")

        srv.DoTransacciones(ini, "TRANSFERENCIAS")

        Dim t As DataTable = en.Query("select numero, estado, pkdest, evento, observ from transacciones order by numero")
        Assert.Equal({2, 2, 2, 2, 4, 3}, t.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("ESTADO"))))
        Assert.Equal({1, 1, 1, 1}, t.Rows.Cast(Of DataRow).Take(4).Select(Function(r) CInt(r("PKDEST"))))
        Assert.Contains("Se realizo la transaccion: MOVCONTABLES-INSERT", t.Rows(0)("OBSERV").ToString)
        Assert.Equal(1, CInt(t.Rows(5)("EVENTO")))
        Dim dest As Entorno = Conectar(destino)
        Assert.Equal("FAC", dest.Query("select compro from movcontables").Rows(0)(0))
        Assert.Equal(New Date(2026, 12, 5), dest.Query("select fecanu from movnocontables where numint = 1").Rows(0)(0))
        Assert.Equal(1, dest.GetNumber("select count(*) from mov_articulos"))
        Dim log As String = File.ReadAllText(srv.ArchLog)
        Assert.Contains("Fallo el envio de la transaccion: MOVCONTABLES-INSERT-6", log)
        Assert.Contains("No se encontró el asiento: 99", t.Rows(4)("OBSERV").ToString)
    End Sub

    <Fact>
    Public Sub Una_seccion_sin_claves_usa_los_valores_por_defecto()
        Seccion("VACIA")
        srv.DoTransacciones(ini, "VACIA")
        srv.DoNovedades(ini, "VACIA")
        ' Sin Base, la tarea prueba BASE.FDB en localhost: falla y lo anota.
        Assert.Equal(2, File.ReadAllLines(srv.ArchLog).Count(Function(l) l.Contains("-Error: ")))
    End Sub

    <Fact>
    Public Sub DoNovedades_trae_articulos_precios_y_grupos_de_la_central()
        Dim central As String = CrearBase("SRV_NOV_CENTRAL", "db/ejemplo.sql", "tests/comprobantes.sql")
        Dim sucursal As String = CrearBase("SRV_NOV_SUCURSAL", "db/ejemplo.sql")
        Dim enc As Entorno = Conectar(central)
        enc.Query("insert into plantran (numero, tabla, accion, ptovta, fecnov) values (1, 'NOVEDAD_A_ENVIAR', 'PRECIOS', 7, '2026-11-30')")
        Dim ens As Entorno = Conectar(sucursal)
        AltaDestino(ens, 1, central)
        ens.Query("insert into plantran (numero, tabla, accion, destin, ptovta) values (1, 'NOVEDAD_A_RECIBIR', 'PRECIOS', 1, 7)")
        Seccion("NOVEDADES", "Base=" & sucursal, "User=EGSERVER")

        srv.DoNovedades(ini, "NOVEDADES")

        Assert.Equal("ARTICULO UNO", ens.Query("select descri from articulos where codigo = 'A1'").Rows(0)(0))
        Assert.Equal(110D, ens.Query("select precio from precios_x_listapre where codart = 'A1'").Rows(0)(0))
        Assert.Equal(1, ens.GetNumber("select count(*) from grupo_art"))
        Assert.False(IsDBNull(ens.Query("select fecnov from plantran where numero = 1").Rows(0)(0)))
        Dim pub As DataRow = enc.Query("select parado, observ from plantran where numero = 1").Rows(0)
        Assert.Equal(1, CInt(pub("PARADO")))
        Assert.StartsWith("1 Art. Actualizados", pub("OBSERV").ToString)
    End Sub

    <Fact>
    Public Sub DoCAE_autoriza_o_deja_pendiente_con_el_motivo()
        ' Certificado de prueba: .pem para el WSAA, .pfx sin clave para firmar.
        Dim sh As Process = Process.Start(New ProcessStartInfo("bash", "-c ""openssl req -x509 -newkey rsa:2048 -nodes -keyout k.pem -out c.pem -days 2 -subj /CN=prueba 2>/dev/null && openssl pkcs12 -export -in c.pem -inkey k.pem -out c.pfx -passout pass: -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1""") With {.WorkingDirectory = carpeta, .UseShellExecute = False})
        sh.WaitForExit()
        Assert.Equal(0, sh.ExitCode)
        Dim puerto As Integer = PuertoLibre()
        procesos.Add(Arrancar("mono", Path.Combine(Raiz(), "stubs", "ServiciosAfip", "bin", "ServiciosAfip.exe") & " " & puerto & " c.pem", carpeta))

        Dim ruta As String = CrearBase("SRV_CAE", "db/ejemplo.sql", "tests/comprobantes.sql")
        Dim en As Entorno = Conectar(ruta)
        ' Otra factura, salteando la numeracion: se rechaza.
        en.Query("insert into movcontables (asient, unineg, fecha, fecven, compro, nrocom, ctacte, cuit, forpag, neto1, iva1, total, numtit, moneda, lispre, nrocae) values (4, 1, current_date, current_date, 'FAC', '000100000005A', 1, '20-12345678-6', 1, 10, 2.1, 12.1, 1, 1, 1, 'Pendiente')")
        Seccion("CAE", "Base=" & ruta, "User=EGSERVER", "URL-WSAA=http://127.0.0.1:" & puerto & "/ws/services/LoginCms", "URL-WSFE=http://127.0.0.1:" & puerto & "/wsfe/service.asmx", "Certificado=" & Path.Combine(carpeta, "c.pfx"), "CUIT=20111111112")

        srv.DoCAE(ini, "CAE")

        Assert.DoesNotContain("Error", File.ReadAllText(srv.ArchLog))
        Dim ok As DataRow = en.Query("select nrocae, feccae, cae_id from movcontables where asient = 1").Rows(0)
        Assert.Matches("^\d{14}$", ok("NROCAE").ToString)
        Assert.Equal(Date.Today.AddDays(10), ok("FECCAE"))
        Assert.Equal(1, CInt(ok("CAE_ID")))
        Assert.StartsWith("Pendiente. (11) EL N° DE COMPROBANTE DESDE INFORMADO NO ES CORRELATIVO", en.Query("select nrocae from movcontables where asient = 4").Rows(0)(0).ToString)
        Assert.Equal(0, New Contable(en).GetCAEPendientes().Rows.Cast(Of DataRow).Count(Function(r) CInt(r(0)) = 1))
    End Sub

    <Fact>
    Public Sub DoExport_sube_el_XML_de_la_consulta_por_FTP()
        Dim ftp As String = Directory.CreateDirectory(Path.Combine(carpeta, "ftp")).FullName
        Dim puerto As Integer = PuertoLibre()
        procesos.Add(Arrancar("/usr/bin/python3", "-u -c ""import sys; from pyftpdlib import servers, handlers, authorizers; a = authorizers.DummyAuthorizer(); a.add_user('exporta', 'clave', sys.argv[1], perm='elradfmw'); h = handlers.FTPHandler; h.authorizer = a; s = servers.FTPServer(('127.0.0.1', int(sys.argv[2])), h); print('listo', flush=True); s.serve_forever()"" " & ftp & " " & puerto, carpeta))
        Dim ruta As String = CrearBase("SRV_EXPORT", "db/ejemplo.sql")
        Seccion("LOCALIDADES", "Base=" & ruta, "User=EGSERVER", "ArchivoXML=" & Path.Combine(carpeta, "loc.xml"), "SQL=select numero, nombre from localidades order by numero", "FtpURL=ftp://exporta:clave@127.0.0.1:" & puerto & "/loc.xml")

        srv.DoExport(ini, "LOCALIDADES")

        Assert.Equal("", File.ReadAllText(srv.ArchLog))
        Dim ds As New DataSet
        ds.ReadXml(Path.Combine(ftp, "loc.xml"), XmlReadMode.ReadSchema)
        Assert.Equal(3, ds.Tables("LOCALIDADES").Rows.Count)
        Assert.Equal("ROSARIO", ds.Tables("LOCALIDADES").Rows(2)("NOMBRE"))
        Assert.Equal(GetType(Integer), ds.Tables("LOCALIDADES").Columns("NUMERO").DataType)
    End Sub
End Class
