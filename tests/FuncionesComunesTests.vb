''' <summary>
''' Funciones de archivos INI sobre las que se arma la lista de bases del Asistente, y el
''' importe en letras.
''' </summary>
Public Class FuncionesComunesTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own temp INI, which
    ''' Dispose deletes.
    ''' </summary>
    Private ReadOnly ini As String = Path.GetTempFileName()

    Public Sub New()
        File.WriteAllLines(ini, {"[EMPRESA1]", "Server=localhost", "Base=/datos/E1.FDB", "[EMPRESA2]", "Server=otro", "Base=/datos/E2.FDB"})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(ini)
    End Sub

    <Fact>
    Public Sub LeerSecciones_y_DataTable_listan_las_secciones()
        Assert.Equal({"EMPRESA1", "EMPRESA2"}, FuncionesComunes.LeerSecciones(ini))
        Dim dt As DataTable = FuncionesComunes.LeerSeccionesEnDataTable(ini)
        Assert.Equal(2, dt.Rows.Count)
        ' Sections keep their file order, and the name is stored in the NOMBRE column.
        Assert.Equal("EMPRESA2", dt.Rows(1)("NOMBRE"))
    End Sub

    <Fact>
    Public Sub LeerSecciones_de_un_archivo_que_no_existe_devuelve_el_error()
        ' On failure the function does not throw; it returns one element holding "Error:", the
        ' path, and the message.
        Dim s() As String = FuncionesComunes.LeerSecciones(ini & ".no")
        Assert.Single(s)
        Assert.StartsWith("Error:" & ini & ".no -> ", s(0))
    End Sub

    <Fact>
    Public Sub LeerValor_lee_la_clave_de_su_seccion_o_devuelve_el_defecto()
        Assert.Equal("otro", FuncionesComunes.LeerValor(ini, "EMPRESA2", "Server", ""))
        Assert.Equal("/datos/E1.FDB", FuncionesComunes.LeerValor(ini, "EMPRESA1", "Base", ""))
        ' The default comes back both for a key missing from its section and for a file that does
        ' not exist.
        Assert.Equal("SYSDBA", FuncionesComunes.LeerValor(ini, "EMPRESA1", "User", "SYSDBA"))
        Assert.Equal("x", FuncionesComunes.LeerValor(ini & ".no", "EMPRESA1", "Server", "x"))
    End Sub

    <Fact>
    Public Sub GrabarValor_cambia_agrega_claves_y_secciones()
        Assert.True(FuncionesComunes.GrabarValor(ini, "EMPRESA1", "Server", "nuevo"))
        Assert.True(FuncionesComunes.GrabarValor(ini, "EMPRESA1", "Port", "3051"))
        Assert.True(FuncionesComunes.GrabarValor(ini, "EMPRESA3", "Base", "/datos/E3.FDB"))
        ' An existing key is replaced where it stands, a new key goes at the end of its section,
        ' and a new section goes at the end of the file.
        Assert.Equal({"[EMPRESA1]", "Server=nuevo", "Base=/datos/E1.FDB", "Port=3051", "[EMPRESA2]", "Server=otro", "Base=/datos/E2.FDB", "[EMPRESA3]", "Base=/datos/E3.FDB"}, File.ReadAllLines(ini))
        Assert.Equal("/datos/E3.FDB", FuncionesComunes.LeerValor(ini, "EMPRESA3", "Base", ""))
    End Sub

    <Fact>
    Public Sub GrabarValor_sin_archivo_devuelve_False_y_no_lo_crea()
        ' A missing file returns False and is not created.
        Assert.False(FuncionesComunes.GrabarValor(ini & ".no", "EMPRESA1", "Server", "x"))
        Assert.False(File.Exists(ini & ".no"))
    End Sub

    <Fact>
    Public Sub ImporteEnLetras_escribe_el_importe_en_castellano()
        ' Cents always use two digits, so 7.05 gives "05/100", and thousands are written as "un
        ' mil".
        Assert.Equal("un mil doscientos treinta y cuatro con 56/100.-", FuncionesComunes.ImporteEnLetras(1234.56))
        Assert.Equal("cero con 50/100.-", FuncionesComunes.ImporteEnLetras(0.5))
        Assert.Equal("siete con 05/100.-", FuncionesComunes.ImporteEnLetras(7.05))
        Assert.Equal("veintiuno con 00/100.-", FuncionesComunes.ImporteEnLetras(21))
    End Sub
End Class
