''' <summary>
''' Contable sobre la base de tests/contable.sql: copia de comprobantes entre bases, eliminacion
''' y anulacion con sus ramas (aplicaciones DETALL 4, cheques de terceros, cupones, seriales,
''' contracomprobante ARTSOBREFA) y los pendientes de CAE.
''' </summary>
Public Class ContableTests

    <Fact>
    Public Sub GetMovContable_y_SaveMovContables_copian_el_comprobante_a_otra_base()
        Dim en As Entorno = ConComprobantes("CTB_ORIGEN")
        Dim destino As Entorno = Conectar(CrearBase("CTB_DESTINO", "db/ejemplo.sql"))
        Dim ds As DataSet = Nothing
        Dim ctb As New Contable(en)

        ' With False the dataset leaves out the article tables; True adds the articles and serials
        ' the voucher uses.
        ctb.GetMovContable(1, ds, False)
        Assert.False(ds.Tables.Contains("ARTICULOS"))
        ' The dataset is cleared so that the checks after the True call see only what that call
        ' loaded.
        ds = Nothing
        ctb.GetMovContable(1, ds, True)
        Assert.Equal(1, ds.Tables("DETMOVCONTABLES").Rows.Count)
        Assert.Equal(1, ds.Tables("ARTICULOS").Rows.Count)
        Assert.Equal(1, ds.Tables("SERIALES").Rows.Count)

        ' SaveMovContables returns the asiento number assigned in the destination, which is 1 in a
        ' fresh base.
        Dim nuevo As Integer = ctb.SaveMovContables(ds, destino)
        Assert.Equal(1, nuevo)
        Assert.Equal("FAC", destino.Query("select compro from movcontables where asient = 1").Rows(0)(0))
        Assert.Equal(1, destino.GetNumber("select asinum from asientos where numero = 1"))
        Assert.Equal(2, destino.GetNumber("select count(*) from detasientos where numero = 1"))
        Assert.Equal("A1", destino.Query("select codart from detmovcontables where asient = 1").Rows(0)(0))
        Assert.Equal("ARTICULO UNO", destino.Query("select descri from articulos where codigo = 'A1'").Rows(0)(0))
        ' The client is copied along with its tax id and linked to the copied voucher.
        Assert.Equal("20-12345678-6", destino.Query("select c.cuit from cuentas c join movcontables m on m.ctacte = c.numint").Rows(0)(0))
        Assert.Equal(1, destino.GetNumber("select count(*) from movserialescontables where asient = 1"))

        ' Sin lista de precios ni responsable conocido tambien se copia.
        en.Query("update movcontables set lispre = 0 where asient = 1")
        en.Query("update asientos set respon = 99 where numero = 1")
        ctb.GetMovContable(1, ds, True)
        Assert.Equal(2, ctb.SaveMovContables(ds, destino))
    End Sub

    <Fact>
    Public Sub SaveMovContables_que_falla_a_mitad_no_deja_nada()
        Dim en As Entorno = ConComprobantes("CTB_ORIGEN2")
        Dim destino As Entorno = Conectar(CrearBase("CTB_DESTINO2", "db/ejemplo.sql"))
        ' Dropping detmovcontables makes the save fail after the header rows have been written.
        destino.Query("drop table detmovcontables")
        Dim ds As DataSet = Nothing
        Dim ctb As New Contable(en)
        ctb.GetMovContable(1, ds, True)
        Assert.ThrowsAny(Of Exception)(Sub() ctb.SaveMovContables(ds, destino))
        ' The headers are rolled back, and gen_asi still reads 0; generators sit outside
        ' transactions, so no asiento number was drawn.
        Assert.Equal(0, destino.GetNumber("select count(*) from asientos"))
        Assert.Equal(0, destino.GetNumber("select count(*) from movcontables"))
        Assert.Equal(0, destino.GetNumber("select gen_id(gen_asi, 0) from rdb$database"))
    End Sub

    <Fact>
    Public Sub Eliminar_un_recibo_quita_cheques_cupones_y_aplicaciones()
        Dim en As Entorno = ConComprobantes("CTB_ELIMINAR")
        ' Asiento 2 is the receipt, and deleting it removes its third-party cheques, coupons,
        ' applications and cash link.
        Assert.True(New Contable(en).Eliminar(2))
        For Each t As String In {"cheques3", "movcheques3", "cupones", "movcupones", "detaplicaciones", "asixcaja"}
            Assert.Equal(0, en.GetNumber("select count(*) from " & t))
        Next
        Assert.Equal(0, en.GetNumber("select count(*) from asientos where numero = 2"))
        Assert.Equal(0, en.GetNumber("select count(*) from detasientos where numero = 2"))
        ' La factura que el recibo cancelaba vuelve a cuenta corriente.
        Assert.Equal(2, en.GetNumber("select forpag from movcontables where asient = 1"))
    End Sub

    <Fact>
    Public Sub Eliminar_una_factura_borra_su_contracomprobante_y_libera_el_serial()
        Dim en As Entorno = ConComprobantes("CTB_SOBREFA")
        ' Deleting invoice 1 also removes asiento 3, its counter-voucher, and frees the serial so
        ' its physical stock becomes 0.
        Assert.True(New Contable(en).Eliminar(1))
        Assert.Equal(0, en.GetNumber("select count(*) from movcontables where asient in (1, 3)"))
        Assert.Equal(0, en.GetNumber("select count(*) from movserialescontables"))
        Assert.Equal(0, en.GetNumber("select stkfis from v_art_2 where nroser = 1"))
        Assert.Equal(1, en.GetNumber("select count(*) from movcontables"))
    End Sub

    <Fact>
    Public Sub Eliminar_un_comprobante_que_no_existe_lanza_CANCELAR()
        Dim en As Entorno = ConComprobantes("CTB_NOEXISTE")
        ' A missing voucher throws with Source set to "CANCELAR", and the three existing vouchers
        ' are left untouched.
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() Call New Contable(en).Eliminar(99))
        Assert.Equal("CANCELAR", ex.Source)
        Assert.Equal(3, en.GetNumber("select count(*) from movcontables"))
    End Sub

    <Fact>
    Public Sub Anular_un_recibo_lo_marca_y_quita_cheques_y_aplicaciones()
        Dim en As Entorno = ConComprobantes("CTB_ANULAR")
        ' Anular keeps the voucher row, stamps the given cancellation date on it and removes its
        ' cheques, coupons and applications.
        Assert.True(New Contable(en).Anular(2, New Date(2026, 12, 10)))
        Assert.Equal(New Date(2026, 12, 10), en.Query("select fecanu from movcontables where asient = 2").Rows(0)(0))
        For Each t As String In {"cheques3", "movcheques3", "cupones", "movcupones", "detaplicaciones"}
            Assert.Equal(0, en.GetNumber("select count(*) from " & t))
        Next
        Assert.Equal(2, en.GetNumber("select forpag from movcontables where asient = 1"))
    End Sub

    <Fact>
    Public Sub GetCAEPendientes_lista_los_comprobantes_pendientes_no_anulados()
        Dim en As Entorno = ConComprobantes("CTB_CAE")
        Dim dt As DataTable = New Contable(en).GetCAEPendientes()
        ' Of the vouchers pending a CAE, only asiento 1 is not cancelled.
        Assert.Equal(1, dt.Rows.Count)
        Assert.Equal(1, CInt(dt.Rows(0)("ASIENT")))
    End Sub

    <Fact>
    Public Sub SetearParametro_carga_el_parametro_de_la_empresa()
        Dim en As Entorno = ConComprobantes("CTB_PARAMETRO")
        ' SetearParametro loads the company parameter into en.Parametro and returns False for a
        ' name that does not exist.
        Assert.True(en.SetearParametro("ARTSOBREFA"))
        Assert.Equal("NCS", en.Parametro.MEMO1_)
        Assert.False(en.SetearParametro("NOEXISTE"))
    End Sub
End Class
