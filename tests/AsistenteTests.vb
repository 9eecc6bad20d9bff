Imports System.Text

''' <summary>
''' Lo que hacen los botones del Asistente, por las mismas llamadas y con los mismos argumentos
''' que sus manejadores, contra bases reales.
''' </summary>
Public Class AsistenteTests

    ''' <summary>
    ''' Writes the given lines to a new temp file in the default encoding and opens a
    ''' TextFieldParser over it with that same encoding, so accented descriptions survive the round
    ''' trip and ImportPlan gets a reader instead of a path.
    ''' </summary>
    Private Shared Function Plan(ByVal ParamArray lineas() As String) As FileIO.TextFieldParser
        Dim f As String = Path.GetTempFileName()
        File.WriteAllLines(f, lineas, Encoding.Default)
        Return New FileIO.TextFieldParser(f, Encoding.Default)
    End Function

    <Fact>
    Public Sub Probar_conecta_a_una_base_y_no_a_una_que_no_existe()
        Dim ruta As String = CrearBase("PROBAR")
        Dim en As New Entorno
        ' Probar returns True for the freshly created base on localhost, and False for a missing
        ' file on the same server or for another loopback address.
        Assert.True(en.Probar("localhost", ruta, "SYSDBA", ClaveSysdba))
        Assert.False(en.Probar("localhost", CarpetaBases & "NO_EXISTE.FDB", "SYSDBA", ClaveSysdba))
        Assert.False(en.Probar("127.0.0.2", ruta, "SYSDBA", ClaveSysdba))
    End Sub

    <Fact>
    Public Sub Copia_por_respaldo_restaura_el_destino_desde_el_origen()
        Dim origen As String = CrearBase("RESP_ORIGEN", "db/ejemplo.sql")
        Dim destino As String = CarpetaBases & "TEST_RESP_DESTINO.FDB"
        Dim en As New Entorno
        Dim log As New StringBuilder
        ' The handler collects every progress message, so the asserts below can check that both
        ' the backup start and the restore end were reported.
        AddHandler en.BackupOutput, Sub(m) log.AppendLine(m)
        ' The copy flag is off, the cleanup collection is empty and no INI file or section is
        ' given, so this is a plain backup and restore with no cleanup or registration.
        Assert.True(en.Backup("localhost", origen, "SYSDBA", ClaveSysdba, "localhost", destino, "SYSDBA", ClaveSysdba, False, New Collection, "", ""))
        Assert.Contains("Inicio Backup", log.ToString)
        Assert.Contains("Fin Restore", log.ToString)
        ' A separate connection to the restored destination reads the company name copied from the
        ' example data.
        Assert.Equal("EMPRESA DE EJEMPLO", Conectar(destino).Query("select nombre from empresas").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub Copia_por_nueva_empresa_limpia_el_destino_y_lo_anota_en_el_INI()
        Dim origen As String = CrearBase("NUEVA_ORIGEN", "db/ejemplo.sql")
        Dim en0 As Entorno = Conectar(origen)
        ' Each row below goes into a table that the chosen cleanup must empty, so a count of zero
        ' afterwards shows the cleanup ran.
        en0.Query("insert into articulos (codigo, subrub, descri, tipmov, presen) values ('A1', 1, 'ARTICULO', 1, 1)")
        en0.Query("insert into cuentas (numint, tipo, numero, nombre, locali, zona, activi, identi, regiva, regibr, reggan, catego, congan, vended, cuenta, moneda) values (1, 1, 1, 'CLIENTE', 1, 1, 1, 1, 1, 1, 1, 1, 0, 1, '100000000000', 1)")
        ' detasientos is checked empty afterwards even though only the articles and clients
        ' options are chosen.
        en0.Query("insert into detasientos (numero, reglon, cuenta, tipo, monto, cencos) values (1, 1, '100000000000', 'D', 10, 1)")
        en0.DesConectar()
        Dim destino As String = CarpetaBases & "TEST_NUEVA_DESTINO.FDB"
        Dim ini As String = Path.GetTempFileName()
        ' The INI starts with a single ORIGEN section, so the asserts below can see the new
        ' section appended after it.
        File.WriteAllLines(ini, {"[ORIGEN]", "Server=localhost", "Base=" & origen})
        Dim limpiar As New Collection
        ' The options are passed to Backup as plain texts, the same way the wizard handler passes
        ' them.
        limpiar.Add("Eliminar Artículos.")
        limpiar.Add("Eliminar Clientes/Proveedores.")
        Dim antes As String = Environment.CurrentDirectory
        ' The Limpieza_*.sql scripts live in the Asistente folder, and Backup is run from there so
        ' it can find them.
        Environment.CurrentDirectory = Path.Combine(Raiz(), "Asistente")
        Try
            Assert.True(New Entorno().Backup("localhost", origen, "SYSDBA", ClaveSysdba, "localhost", destino, "SYSDBA", ClaveSysdba, True, limpiar, ini, "NUEVA"))
        Finally
            ' The current directory is process-wide, so it is restored even if Backup throws;
            ' otherwise later tests would run from the wrong folder.
            Environment.CurrentDirectory = antes
        End Try
        Dim en As Entorno = Conectar(destino)
        For Each t As String In {"articulos", "cuentas", "detasientos"}
            Assert.Equal(0, en.GetNumber("select count(*) from " & t))
        Next
        ' The cleanup leaves the single company row in place.
        Assert.Equal(1, en.GetNumber("select count(*) from empresas"))
        ' The new company is written as a section named by the last argument, after the existing
        ' one.
        Assert.Equal({"ORIGEN", "NUEVA"}, FuncionesComunes.LeerSecciones(ini))
        Assert.Equal(destino, FuncionesComunes.LeerValor(ini, "NUEVA", "Base", ""))
        ' Backup leaves no working file named destination plus _Temp.FDB behind.
        Assert.False(File.Exists(destino & "_Temp.FDB"))
    End Sub

    <Fact>
    Public Sub Modelo_verificar_actualizar_y_cancelar_estructura()
        Dim modelo As String = CrearBase("MODELO")
        Dim otra As String = CrearBase("OTRA")
        ' Dropping a table and a column gives the comparison two known differences to report.
        Conectar(otra).Query("drop table ZONAS")
        Conectar(otra).Query("alter table EMPRESAS drop CAUSA")
        Dim antes As String = Environment.CurrentDirectory
        ' A new folder with a unique name ensures no schema.xml exists yet, since both GetXML and
        ' VerEstructura use schema.xml in the current directory.
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "modelo" & Guid.NewGuid.ToString)).FullName
        Try
            Dim log As New StringBuilder
            Dim en As New Entorno
            AddHandler en.EstructuraOutput, Sub(m) log.AppendLine(m)
            ' Sin schema.xml no hay con que comparar.
            Assert.False(en.VerEstructura("localhost", otra, "SYSDBA", ClaveSysdba, True))
            Assert.Contains("Error:", log.ToString)

            ' GetXML writes schema.xml from the untouched model base, and that file becomes the
            ' reference for the comparisons below.
            Assert.True(New Entorno().GetXML("localhost", modelo, "SYSDBA", ClaveSysdba))
            Assert.True(File.Exists("schema.xml"))
            log.Clear()
            en = New Entorno
            AddHandler en.EstructuraOutput, Sub(m) log.AppendLine(m)
            ' With the last argument True the differences are only reported; each missing table
            ' and each missing field gets its own message.
            Assert.True(en.VerEstructura("localhost", otra, "SYSDBA", ClaveSysdba, True))
            Assert.Contains("No se encontró la tabla ZONAS", log.ToString)
            Assert.Contains("Tabla: EMPRESAS No se encontró el campo CAUSA", log.ToString)

            ' With False the differences are applied, so the next report-only run finds nothing
            ' missing.
            Assert.True(en.VerEstructura("localhost", otra, "SYSDBA", ClaveSysdba, False))
            log.Clear()
            Assert.True(en.VerEstructura("localhost", otra, "SYSDBA", ClaveSysdba, True))
            Assert.DoesNotContain("No se encontró", log.ToString)
            Dim en2 As Entorno = Conectar(otra)
            ' The query runs only if ZONAS was recreated.
            Assert.Equal(0, en2.GetNumber("select count(*) from zonas where nombre is null"))
            ' This select throws unless the CAUSA column was added back to EMPRESAS.
            en2.Query("select causa from empresas")

            ' Cancelar a mitad del trabajo lo corta en el siguiente control.
            log.Clear()
            en = New Entorno
            ' The handler cancels the run as soon as the model is being read, which is before any
            ' table is analysed.
            AddHandler en.EstructuraOutput, Sub(m)
                                                log.AppendLine(m)
                                                If m.StartsWith("Leyendo la estructura modelo") Then en.CancelarHilo()
                                            End Sub
            ' A cancelled run returns False and reports the cancellation as an error.
            Assert.False(en.VerEstructura("localhost", otra, "SYSDBA", ClaveSysdba, True))
            Assert.Contains("Error: Cancelado !", log.ToString)
            Assert.DoesNotContain("Analizando", log.ToString)
        Finally
            Environment.CurrentDirectory = antes
        End Try
    End Sub

    <Fact>
    Public Sub Importar_y_grabar_el_plan_de_cuentas()
        Dim en As Entorno = Conectar(CrearBase("PLAN", "db/ejemplo.sql"))
        Dim ctb As New Contable(en)
        ' Five lines: a root account, a well-formed account, a badly formed twelve-digit code, a
        ' code that is too short, and a line with an unclosed quote.
        Dim dt As DataTable = ctb.ImportPlan(Plan("100000000000;activo", "110101010001;caja chica", "110100000001;mal armada", "123;corta", """sin cerrar;x"), ";")
        Assert.Equal(5, dt.Rows.Count)
        ' Only the first two lines pass the checks, so two rows have estaok = 1.
        Assert.Equal(2, CInt(dt.Compute("count(cuenta)", "estaok=1")))
        ' For the second line, the imported description is title-cased and prefixed with twelve
        ' spaces.
        Assert.Equal(Space(12) & "Caja Chica", dt.Rows(1)("DESCRI"))
        ' Una linea que el lector no entiende queda como cuenta 0 con el error.
        Assert.Equal("0", dt.Rows(4)("CUENTA"))
        Assert.Equal(0S, dt.Rows(4)("ESTAOK"))

        ' The rejected rows are deleted and then AcceptChanges drops them from the table, so
        ' GrabarPlan receives only the two valid accounts.
        For Each r As DataRow In dt.Select("estaok=0")
            r.Delete()
        Next
        dt.AcceptChanges()
        ctb.GrabarPlan(dt)
        Assert.Equal(2, en.GetNumber("select count(*) from plancuentas"))
        ' After the plan is saved, autoasiento imputation 5 holds the root account.
        Assert.Equal("100000000000", en.Query("select cuenta from autoasiento where codimp = 5").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub GrabarPlan_se_niega_si_hay_lineas_de_asientos()
        Dim en As Entorno = Conectar(CrearBase("PLAN_ASIENTOS", "db/ejemplo.sql"))
        ' A single entry line is enough to block GrabarPlan.
        en.Query("insert into detasientos (numero, reglon, cuenta, tipo, monto, cencos) values (1, 1, '110101010001', 'D', 10, 1)")
        ' ImportPlan succeeds; the exception comes from GrabarPlan.
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() Call New Contable(en).GrabarPlan(New Contable(en).ImportPlan(Plan("110101010001;caja"), ";")))
        ' The error message reports how many entry lines were found.
        Assert.Contains("Existen 1 líneas de asientos", ex.Message)
        ' The example plan keeps its 14 accounts, so nothing was replaced before the refusal.
        Assert.Equal(14, en.GetNumber("select count(*) from plancuentas"))
    End Sub

    <Fact>
    Public Sub Imputaciones_buscar_cuentas_y_grabar()
        Dim en As Entorno = Conectar(CrearBase("IMPUTACIONES", "db/ejemplo.sql"))
        Dim ctb As New Contable(en)
        Dim dt As DataTable = ctb.GetImputaciones()
        ' The example data yields 34 imputation rows.
        Assert.Equal(34, dt.Rows.Count)
        Dim iva As DataRow = dt.Select("numero=2")(0)
        Assert.Equal("110103010001", iva("CUENTA"))

        ' Dos busquedas seguidas sobre la misma conexion, como frmBuscar.
        Dim res As DataTable = Nothing
        ' The same result table is passed ByRef on every search and refilled each time, the same
        ' way the search form reuses it.
        Assert.Equal(3, ctb.BuscadorPlan("caja", res).Rows.Count)
        Assert.Equal(1, ctb.BuscadorPlan("proveed", res).Rows.Count)
        ' A term joined with "+" narrows the search to a single account.
        Assert.Equal(1, ctb.BuscadorPlan("110101+principal", res).Rows.Count)

        ' Only imputation 6 changes, so the asserts below show it was written while imputation 2
        ' kept its earlier account.
        dt.Select("numero=6")(0)("CUENTA") = "110102010001"
        ctb.PutImputaciones(dt)
        Assert.Equal("110102010001", en.Query("select cuenta from autoasiento where codimp = 6").Rows(0)(0))
        Assert.Equal("110103010001", en.Query("select cuenta from autoasiento where codimp = 2").Rows(0)(0))
        ' Los titulos quedan en la cuenta raiz.
        Assert.Equal("100000000000", en.Query("select cuenta from autoasiento where codimp = 1").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub Empresa_se_carga_y_se_graba()
        Dim en As Entorno = Conectar(CrearBase("EMPRESA", "db/ejemplo.sql"))
        Dim emp As New EMPRESAS(en)
        ' Validar looks up the row by the NUMERO key set here and fills the other properties from
        ' it.
        emp.NUMERO_ = 1
        Assert.True(emp.Validar())
        Assert.Equal("EMPRESA DE EJEMPLO", emp.NOMBRE_)
        emp.BARRIO_ = "GUEMES"
        emp.LOCALI_ = 2
        emp.MAIL_ = "info@ejemplo.com.ar"
        Assert.True(emp.Modificar())
        ' A second Entorno on the same base reads the row back over a separate connection, which
        ' shows Modificar committed.
        Dim otra As New EMPRESAS(Conectar(en.Base))
        otra.NUMERO_ = 1
        Assert.True(otra.Validar())
        Assert.Equal("GUEMES", otra.BARRIO_)
        Assert.Equal(2, otra.LOCALI_)
        Assert.Equal("info@ejemplo.com.ar", otra.MAIL_)
        ' A field that was not set keeps its stored value after Modificar.
        Assert.Equal("30-71234567-9", otra.CUIT_)
    End Sub

    <Fact>
    Public Sub Busqueda_incremental_empieza_con_y_luego_contiene()
        Dim en As Entorno = Conectar(CrearBase("INCREMENTAL", "db/ejemplo.sql"))
        ' Sistema is built with Nothing, and its EN is set directly to the test connection.
        Dim sis As New Sistema(Nothing)
        sis.EN = en
        ' With "c", only names starting with that letter match.
        Dim dt As DataTable = sis.GetIncrementalFind("Localidades", "c", 10)
        Assert.Equal({"CARLOS PAZ", "CORDOBA"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("NOMBRE").ToString.Trim))
        dt = sis.GetIncrementalFind("Localidades", "o", 10)
        ' Here the matches include names that merely contain "o"; the list is sorted before the
        ' comparison because the result order is not fixed.
        Assert.Equal({"CARLOS PAZ", "CORDOBA", "ROSARIO"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("NOMBRE").ToString.Trim).OrderBy(Function(s) s))
        ' "+" joins two fragments that must match a single tax-regime row.
        dt = sis.GetIncrementalFind("REGIVA", "resp+insc", 10)
        Assert.Equal(1, dt.Rows.Count)
        ' A table name containing ";" is rejected with ArgumentException before any query runs.
        Assert.Throws(Of ArgumentException)(Sub() sis.GetIncrementalFind("Localidades;drop", "c", 10))
    End Sub
End Class
