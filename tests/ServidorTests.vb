Imports System.Runtime.Remoting
Imports IBusinessObjects
Imports Comunes

''' <summary>
''' El servidor de remoting (EGServer) arrancado en un puerto libre de 127.0.0.1, con un
''' Bases.ini propio, y los clientes Servidor y CacheDataPage de Comunes.
''' </summary>
Public Class ServidorFixture
    Implements IDisposable

    Public ReadOnly Url As String
    Private ReadOnly proceso As Process

    Public Sub New()
        Dim ruta As String = CrearBase("REMOTO", "db/ejemplo.sql")
        Dim en As Entorno = Conectar(ruta)
        ' 150 articulos: dos paginas de 100 para CacheDataPage.
        For i As Integer = 1 To 150
            en.Query("insert into articulos (codigo, subrub, descri, tipmov, presen, prelis) values ('A" & i.ToString("000") & "', 1, 'ARTICULO " & i & "', 1, 1, " & i & ")")
        Next
        en.DesConectar()

        Dim puerto As Integer = PuertoLibre()
        Url = "tcp://127.0.0.1:" & puerto & "/"

        Dim carpeta As String = Path.Combine(Path.GetTempPath(), "egserver" & Guid.NewGuid.ToString)
        Directory.CreateDirectory(carpeta)
        For Each f As String In Directory.GetFiles(Path.Combine(Raiz(), "EGServer", "bin"))
            File.Copy(f, Path.Combine(carpeta, Path.GetFileName(f)))
        Next
        File.WriteAllText(Path.Combine(carpeta, "EGServer.exe.config"), "<configuration><appSettings><add key=""Puerto"" value=""" & puerto & """ /></appSettings></configuration>")
        File.WriteAllLines(Path.Combine(carpeta, "Bases.ini"), {"[REMOTO]", "Server=localhost", "Base=" & ruta, "User=EGSERVER", "[ROTA]", "Server=localhost", "Base=" & CarpetaBases & "NO_EXISTE.FDB", "User=EGSERVER"})

        proceso = Arrancar("mono", "EGServer.exe", carpeta)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        proceso.Kill()
        proceso.WaitForExit()
    End Sub
End Class

Public Class ServidorTests
    Implements IClassFixture(Of ServidorFixture)

    Private ReadOnly s As Servidor = Servidor.CurrentServer
    Private ReadOnly url As String

    Public Sub New(ByVal f As ServidorFixture)
        url = f.Url
        s.NuevoServer()
        s.Url = url
    End Sub

    Private Sub Entrar(ByVal seccion As String)
        s.BaseActual = seccion
        s.UserLogin = "ADMIN"
        s.UserPass = "x"
    End Sub

    <Fact>
    Public Sub Estado_OnLine_con_el_servidor_y_OffLine_sin_el()
        Assert.Equal(Servidor.eEstadosDeConexion.OnLine, s.Estado)
        s.Url = "tcp://127.0.0.1:1/"
        Assert.Equal(Servidor.eEstadosDeConexion.OffLine, s.Estado)
    End Sub

    <Fact>
    Public Sub GetEntornos_lista_las_secciones_del_Bases_ini_del_servidor()
        Dim dt As DataTable = s.BM.GetEntornos(Nothing)
        Assert.Equal({"REMOTO", "ROTA"}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("NOMBRE").ToString))
    End Sub

    <Fact>
    Public Sub EN_abre_una_sesion_que_consulta_la_base_y_NuevaBase_vuelve_a_empezar()
        Entrar("REMOTO")
        Dim en As IEntorno = s.EN
        Assert.NotNull(en)
        Assert.Equal(3, en.GetNumber("select count(*) from localidades"))
        Assert.Equal("EMPRESA DE EJEMPLO", en.Query("select nombre from empresas").Rows(0)(0))
        Assert.Equal({"CODIGO", "DESCRI"}, en.QueryFillSchema("select first 1 codigo, descri from articulos").Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        Assert.Same(en, s.EN)
        s.NuevaBase()
        Assert.Equal("", s.BaseActual)
        Entrar("REMOTO")
        Assert.NotSame(en, s.EN)
    End Sub

    <Fact>
    Public Sub Una_seccion_cuya_base_no_abre_no_da_sesion()
        Entrar("ROTA")
        Assert.Null(s.EN)
        Assert.Equal("", s.UserLogin)
    End Sub

    <Fact>
    Public Sub MakeSistema_publica_un_Sistema_remoto()
        Entrar("REMOTO")
        Dim sis As ISistema = CType(RemotingServices.Connect(GetType(ISistema), url & s.BM.MakeSistema(s.UserTabla())), ISistema)
        Dim dt As DataTable = sis.GetIncrementalFind("Localidades", "c", 10)
        Assert.Equal(2, dt.Rows.Count)
        Assert.Equal(4, sis.EstadisticaVentasContables().Rows.Count)
    End Sub

    <Fact>
    Public Sub CacheDataPage_pagina_las_filas_de_la_sesion_remota()
        Entrar("REMOTO")
        Dim sis As ISistema = CType(RemotingServices.Connect(GetType(ISistema), url & s.BM.MakeSistema(s.UserTabla())), ISistema)
        Dim c As New CacheDataPage
        c.EN = s.EN
        For Each r As DataRow In sis.EstadisticaVentasContables().Rows
            Select Case r("NOMBRE").ToString
                Case "FIELDSQUERY" : c.FieldsQuery = r("VALOR").ToString
                Case "BASEFROMQUERY" : c.BaseFromQuery = r("VALOR").ToString
                Case "ORDERQUERY" : c.OrderQuery = r("VALOR").ToString
                Case "ROWSPERPAGE" : c.RowsPerPage = CInt(r("VALOR"))
            End Select
        Next
        Assert.Equal(150, c.RowCount)
        Assert.Equal({"CODIGO", "DESCRI", "PRELIS"}, c.Columns.Columns.Cast(Of DataColumn).Select(Function(col) col.ColumnName))
        Assert.Equal("A005", c.RetrieveRow(4).Rows(0)("CODIGO"))
        Assert.Equal("A121", c.RetrieveRow(120).Rows(0)("CODIGO"))
        Assert.Equal(120D, c.RetrieveRow(119).Rows(0)("PRELIS"))
    End Sub
End Class
