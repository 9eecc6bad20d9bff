''' <summary>
''' Stock sobre tests/comprobantes.sql: el movimiento de stock y la copia del catalogo entre
''' bases.
''' </summary>
Public Class StockTests

    <Fact>
    Public Sub GetMovStock_y_SaveMovStock_copian_el_movimiento_con_su_serial()
        Dim en As Entorno = ConComprobantes("STK_ORIGEN")
        Dim destino As Entorno = Conectar(CrearBase("STK_DESTINO", "db/ejemplo.sql"))
        Dim ds As DataSet = Nothing
        Call New Stock(en).GetMovStock(1, ds)
        Assert.Equal(1, ds.Tables("DET_MOV_ARTICULOS").Rows.Count)
        Dim nuevo As Integer = New Stock().SaveMovStock(ds, destino)
        Assert.Equal(1, nuevo)
        Assert.Equal(1, destino.GetNumber("select intdep from mov_articulos where nroint = 1"))
        Assert.Equal("A1", destino.Query("select articu from det_mov_articulos where nroint = 1").Rows(0)(0))
        Assert.Equal("SN-2", destino.Query("select s.serial from seriales s join movserialesart m on m.nroser = s.numint").Rows(0)(0))
        Assert.Equal(1, destino.GetNumber("select count(*) from usuarios where login = 'ADMIN'"))

        ' Otro deposito con los mismos numeros de origen y sin responsable: su item se enlaza a si
        ' mismo, no al del primer movimiento.
        en.Query("update mov_articulos set nrodep = 2, respon = 99 where nroint = 1")
        Call New Stock(en).GetMovStock(1, ds)
        Assert.Equal(2, New Stock().SaveMovStock(ds, destino))
        Assert.Equal(2, destino.GetNumber("select ctrcom from det_mov_articulos where nroint = 2"))
    End Sub

    <Fact>
    Public Sub Elimino_borra_el_movimiento_y_sus_seriales_o_lanza_CANCELAR()
        Dim en As Entorno = ConComprobantes("STK_ELIMINO")
        Dim stk As New Stock(en)
        Assert.True(stk.Elimino(1))
        Assert.Equal(0, en.GetNumber("select count(*) from mov_articulos"))
        Assert.Equal(0, en.GetNumber("select count(*) from det_mov_articulos"))
        Assert.Equal(0, en.GetNumber("select count(*) from movserialesart"))
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() stk.Elimino(1))
        Assert.Equal("CANCELAR", ex.Source)
    End Sub

    <Fact>
    Public Sub El_catalogo_modificado_pasa_de_la_central_a_la_sucursal()
        Dim central As Entorno = ConComprobantes("STK_CENTRAL")
        Dim sucursal As Entorno = Conectar(CrearBase("STK_SUCURSAL", "db/ejemplo.sql"))
        Dim stk As New Stock(sucursal)
        Dim desde As New Date(2026, 11, 30)

        Dim arts As DataTable = stk.GetArticulosModificados(central, desde, "")
        Assert.Equal(1, arts.Rows.Count)
        Assert.Equal(0, stk.GetArticulosModificados(central, New Date(2026, 12, 2), "").Rows.Count)
        stk.GraboArticulosModificados(arts)
        Assert.Equal("ARTICULO UNO", sucursal.Query("select descri from articulos where codigo = 'A1'").Rows(0)(0))
        Assert.Equal("MARCA", sucursal.Query("select nombre from marca where numero = 1").Rows(0)(0))

        stk.ActualizarListasDePrecios(central)
        Assert.Equal("LISTA GENERAL", sucursal.Query("select descri from listaprecios where numero = 1").Rows(0)(0))
        Assert.Equal(1, sucursal.GetNumber("select count(*) from categorias"))

        stk.GraboPreciosDeArticulosModificados(stk.GetPreciosDeArticulosModificados(central, desde))
        Assert.Equal(110D, sucursal.Query("select precio from precios_x_listapre where codart = 'A1'").Rows(0)(0))

        stk.GraboGruposDeArticulosModificados(stk.GetGruposDeArticulosModificados(central, desde))
        Assert.Equal("A2", sucursal.Query("select hijo from grupo_art where padre = 'A1'").Rows(0)(0))
    End Sub
End Class
