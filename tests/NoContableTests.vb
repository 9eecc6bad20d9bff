''' <summary>
''' NoContable sobre tests/comprobantes.sql: copia, eliminacion y anulacion, y la modificacion de
''' un comprobante ya copiado.
''' </summary>
Public Class NoContableTests

    <Fact>
    Public Sub GetMovNoContable_SaveMovNoContables_y_ModificoTran()
        Dim en As Entorno = ConComprobantes("NOC_ORIGEN")
        Dim destino As Entorno = Conectar(CrearBase("NOC_DESTINO", "db/ejemplo.sql"))
        Dim ds As DataSet = Nothing
        ' The dataset carries the header, the article lines and the serials of movement 1.
        Call New NoContable(en).GetMovNoContable(1, ds)
        Assert.Equal(1, ds.Tables("DETMOVNOCONART").Rows.Count)
        ' The return value is the numint assigned in the destination, and it is used later to find
        ' the copy.
        Dim nuevo As Integer = New NoContable(en).SaveMovNoContables(ds, destino)
        Assert.Equal(1, nuevo)
        Assert.Equal(1, destino.GetNumber("select numori from movnocontables where numint = 1"))
        Assert.Equal("A1", destino.Query("select codart from detmovnoconart where numero = 1").Rows(0)(0))
        ' The serial is copied into the destination's seriales table and linked to the copied
        ' movement.
        Assert.Equal("SN-3", destino.Query("select s.serial from seriales s join movserialesnocon m on m.nroser = s.numint").Rows(0)(0))

        ' El origen cambia la cantidad y agrega un item: ModificoTran los lleva al destino.
        en.Query("update detmovnoconart set cantid = 5 where numint = 1")
        en.Query("insert into detmovnoconart (numint, numero, orden, cantid, codart, ctrcom, cencos) values (2, 1, 2, 1, 'A2', 2, 1)")
        Call New NoContable(en).GetMovNoContable(1, ds)
        ' ModificoTran rewrites the copy identified by nuevo: the quantity becomes 5 and the added
        ' item shows up as a second line.
        Assert.True(New NoContable(en).ModificoTran(ds, destino, nuevo))
        Assert.Equal(5D, destino.Query("select cantid from detmovnoconart where codart = 'A1'").Rows(0)(0))
        Assert.Equal(2, destino.GetNumber("select count(*) from detmovnoconart where numero = 1"))

        ' Sin lista de precios, vendedor ni responsable conocidos tambien se copia.
        en.Query("update movnocontables set lispre = 0, vended = 0, respon = 99 where numint = 1")
        Call New NoContable(en).GetMovNoContable(1, ds)
        ' With the price list, seller and responsible unknown, the copy still succeeds and becomes
        ' numint 2.
        Assert.Equal(2, New NoContable(en).SaveMovNoContables(ds, destino))
    End Sub

    <Fact>
    Public Sub Elimino_borra_o_solo_anula()
        Dim en As Entorno = ConComprobantes("NOC_ELIMINO")
        Dim noc As New NoContable(en)
        ' With a date and both flags True, the movement is only cancelled: it keeps its row, gets
        ' the date and loses its serial movements.
        Assert.True(noc.Elimino(1, New Date(2026, 12, 10), True, True))
        Assert.Equal(New Date(2026, 12, 10), en.Query("select fecanu from movnocontables where numint = 1").Rows(0)(0))
        Assert.Equal(0, en.GetNumber("select count(*) from movserialesnocon"))
        ' Called with the number alone, Elimino deletes the movement and its lines.
        Assert.True(noc.Elimino(1))
        Assert.Equal(0, en.GetNumber("select count(*) from movnocontables"))
        Assert.Equal(0, en.GetNumber("select count(*) from detmovnoconart"))
        ' Deleting a movement that no longer exists throws with Source "CANCELAR".
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Sub() noc.Elimino(1))
        Assert.Equal("CANCELAR", ex.Source)
    End Sub
End Class
