''' <summary>
''' El esquema de db/schema.sql, las clases de tabla sobre Tabla con sus dos clases de clave y
''' los scripts de limpieza del Asistente.
''' </summary>
Public Class BaseDeDatosTests

    <Fact>
    Public Sub El_esquema_carga_todas_las_tablas_generadores_y_rutinas()
        Dim en As Entorno = Conectar(CrearBase("ESQUEMA"))
        ' These counts hold for a base built only from db/schema.sql: 227 user tables without
        ' views, 40 generators and 3 procedures.
        Assert.Equal(227, en.GetNumber("select count(*) from rdb$relations where rdb$system_flag = 0 and rdb$view_blr is null"))
        Assert.Equal(40, en.GetNumber("select count(*) from rdb$generators where rdb$system_flag = 0"))
        Assert.Equal(3, en.GetNumber("select count(*) from rdb$procedures"))
        ' substr takes start and end positions, not a length: positions 2 to 4 of 'abcdef' give
        ' 'bcd'.
        Assert.Equal("bcd", en.Query("select substr('abcdef', 2, 4) from rdb$database").Rows(0)(0))
        ' Cada clase de tabla consulta todas sus columnas sin error.
        For Each t As DataRow In en.Query("select trim(rdb$relation_name) from rdb$relations where rdb$system_flag = 0 and rdb$view_blr is null").Rows
            ' Sistema.DT maps a table name to its Tabla class, and NotNull requires a class for
            ' every table in the schema.
            Dim tabla As Tabla = Sistema.DT(t(0).ToString, en)
            Assert.NotNull(tabla)
            ' The condition 1=2 returns no rows, so only the column list of each class is checked
            ' against the base.
            tabla.Consultar(Nothing, "1=2")
        Next
    End Sub

    <Fact>
    Public Sub Clave_por_generador_Agregar_Validar_Consultar_Modificar_Eliminar()
        Dim en As Entorno = Conectar(CrearBase("GENERADOR"))
        Dim s As New SERIALES(en)
        s.SERIAL_ = "SN-001"
        s.CODART_ = "ART1"
        ' Agregar draws NUMINT from GEN_SERIALES: 1 for the first serial and 2 for the second,
        ' leaving the generator at 2.
        Assert.True(s.Agregar())
        Assert.Equal(1, CInt(s.Rows(0)("NUMINT")))
        Dim otra As New SERIALES(en)
        otra.SERIAL_ = "SN-002"
        Assert.True(otra.Agregar())
        Assert.Equal(2, CInt(otra.Rows(0)("NUMINT")))
        Assert.Equal(2, en.GetNumber("select gen_id(GEN_SERIALES, 0) from rdb$database"))

        Dim v As New SERIALES(en)
        ' Validar loads by the key alone and returns False once the row is gone.
        v.NUMINT_ = 1
        Assert.True(v.Validar())
        Assert.Equal("SN-001", v.SERIAL_)
        v.SERIAL_ = "SN-001B"
        Assert.True(v.Modificar())
        Dim dt As New DataTable
        ' Consultar fills the given table with the rows that match the where clause.
        v.Consultar(dt, "SERIAL starting with 'SN-001'")
        Assert.Equal("SN-001B", dt.Rows(0)("SERIAL"))
        Assert.True(v.Eliminar())
        Assert.False(v.Validar())
        ' Only SN-002 remains after the first serial is deleted.
        Assert.Equal(1, en.GetNumber("select count(*) from seriales"))

        ' Una imagen se guarda y se lee entera.
        Dim img As New IMAGENES(en)
        img.TIPO_ = 1
        ' The bytes include 0 and 255, so a blob that was truncated or converted as text would
        ' fail the comparison.
        img.IMAGEN_ = {137, 80, 78, 71, 0, 255}
        Assert.True(img.Agregar())
        Dim leida As New IMAGENES(en)
        leida.NUMERO_ = CInt(img.Rows(0)("NUMERO"))
        Assert.True(leida.Validar())
        Assert.Equal(New Byte() {137, 80, 78, 71, 0, 255}, leida.IMAGEN_)
    End Sub

    <Fact>
    Public Sub Clave_por_proximo_numero_Agregar_Validar_Modificar_Eliminar()
        Dim en As Entorno = Conectar(CrearBase("PROXIMO", "db/ejemplo.sql"))
        Dim l As New LOCALIDADES(en)
        l.NOMBRE_ = "VILLA MARIA"
        l.PROVIN_ = 1
        l.PAIS_ = 1
        ' Here the key is not taken from a generator but from the next number after the ones
        ' already in the table.
        Assert.True(l.Agregar())
        ' El ejemplo trae las localidades 1 a 3: la nueva toma la 4.
        Assert.Equal(4, CInt(l.Rows(0)("NUMERO")))
        Dim v As New LOCALIDADES(en)
        v.NUMERO_ = 4
        Assert.True(v.Validar())
        Assert.Equal("VILLA MARIA", v.NOMBRE_)
        ' CODPOS is the only field changed, and it is read back straight from the table.
        v.CODPOS_ = "5900"
        Assert.True(v.Modificar())
        Assert.Equal("5900", en.Query("select codpos from localidades where numero = 4").Rows(0)(0))
        Assert.True(v.Eliminar())
        Assert.Equal(0, en.GetNumber("select count(*) from localidades where numero = 4"))
    End Sub

    <Fact>
    Public Sub Los_scripts_de_limpieza_corren_sin_errores_en_una_base_nueva()
        Dim ruta As String = CrearBase("LIMPIEZA", "db/ejemplo.sql")
        Dim en As Entorno = Conectar(ruta)
        ' Como Entorno.EjecutarLimpieza: una sentencia por linea, ejecutada sola.
        Using cn As New FirebirdSql.Data.FirebirdClient.FbConnection(New UtilData.Enter.Util.Data.SQL().GetConnectionString("localhost", ruta, "SYSDBA", ClaveSysdba))
            cn.Open()
            For Each script As String In {"Limpieza_General.sql", "Limpieza_Articulos.sql", "Limpieza_Cuentas.sql"}
                For Each linea As String In File.ReadAllLines(Path.Combine(Raiz(), "Asistente", script))
                    ' Each line is run as one statement, so a blank line would be sent as an empty
                    ' command.
                    Assert.NotEqual("", linea)
                    Using cmd As New FirebirdSql.Data.FirebirdClient.FbCommand(linea, cn)
                        cmd.ExecuteNonQuery()
                    End Using
                Next
            Next
        End Using
        ' La limpieza no toca los datos de la empresa ni el plan de cuentas.
        Assert.Equal(1, en.GetNumber("select count(*) from empresas"))
    End Sub
End Class
