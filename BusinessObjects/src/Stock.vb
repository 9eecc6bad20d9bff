' Copies stock movements and article master data from one database to another through Entorno
' connections. A movement is read into a DataSet with its header, responsible user, items, serials
' and every catalog row its items reference. That DataSet is then replayed into a target database,
' where numbers are regenerated and source numbers are kept in INTDEP and TRANID so that later
' movements can be linked to earlier ones. The synchronization methods query a given Entorno for
' rows changed since a date and write them through the instance's EN, either inserting missing
' rows and updating existing ones, or replacing whole groups per key. Methods that use the
' instance's EN need it set through the constructor first.
Imports UtilData.Enter
Imports UtilData
Imports Comunes.Enter.Util
Imports Comunes.Enter.Util.Comunes
Public Class Stock
    ''' <summary>
    ''' Connection context used by GetMovStock, Elimino, ActualizarListasDePrecios and all Grabo
    ''' methods; SaveMovStock and the Get methods read from the Entorno they are given.
    ''' </summary>
    Public EN As Entorno
    Public Sub New(Optional ByRef valEN As Entorno = Nothing)
        EN = valEN
    End Sub
    ''' <summary>
    ''' Fills ds with one table per entity for movement nInt; an existing DataSet is emptied first
    ''' and a Nothing one replaced, which is why ds is ByRef. The header must exist or a CANCELAR
    ''' error is raised before anything else is added, while a missing user is simply left out.
    ''' Catalog queries select only rows reached from this movement's items, which gives
    ''' SaveMovStock what it needs to recreate missing articles elsewhere.
    ''' </summary>
    Public Sub GetMovStock(ByVal nInt As Int32, ByRef ds As DataSet)
        If ds Is Nothing Then
            ds = New DataSet
        Else
            ds.Tables.Clear()
        End If
        Dim movart As MOV_ARTICULOS
        movart = New MOV_ARTICULOS(EN)
        movart.NROINT_ = nInt
        If movart.Validar Then
            ds.Tables.Add(movart.dt)
        Else
            Err.Raise(1, "CANCELAR", "Movimiento no encontrado: " & nInt.ToString)
        End If
        Dim usu As USUARIOS
        usu = New USUARIOS(EN)
        usu.NUMERO_ = movart.RESPON_
        If usu.Validar Then
            ds.Tables.Add(usu.dt)
        End If
        Dim det As DET_MOV_ARTICULOS
        det = New DET_MOV_ARTICULOS(EN)
        ' Items are read by header number; every later query walks from these item rows out to the
        ' catalog tables through subqueries.
        EN.db.AddParameter("@1", movart.NROINT_)
        det.Consultar(det.dt, "nroint=@1")
        ds.Tables.Add(det.dt)
        Dim art As ARTICULOS
        art = New ARTICULOS(EN)
        EN.db.AddParameter("@asi", movart.NROINT_)
        art.Consultar(art.dt, "codigo in (select articu from det_mov_articulos where nroint=@asi)")
        ds.Tables.Add(art.dt)
        Dim su As SUBRUBROS_ART
        su = New SUBRUBROS_ART(EN)
        EN.db.AddParameter("@asi", movart.NROINT_)
        ' Subrubros, rubros, modelos and marcas follow the chains item, article, subrubro, rubro
        ' and item, article, modelo, marca, the same parent chains SaveMovStock relies on when it
        ' recreates them.
        su.Consultar(su.dt, "numero in (select a.subrub from det_mov_articulos d inner join articulos a on d.articu=a.codigo where d.nroint=@asi)")
        ds.Tables.Add(su.dt)
        Dim ru As RUBROS_ART
        ru = New RUBROS_ART(EN)
        EN.db.AddParameter("@asi", movart.NROINT_)
        ru.Consultar(ru.dt, "numero in (select s.rubro from det_mov_articulos d inner join articulos a on d.articu=a.codigo inner join subrubros_art s on a.subrub=s.numero where d.nroint=@asi)")
        ds.Tables.Add(ru.dt)
        Dim mo As MODELO
        mo = New MODELO(EN)
        EN.db.AddParameter("@asi", movart.NROINT_)
        mo.Consultar(mo.dt, "numero in (select a.modelo from det_mov_articulos d inner join articulos a on d.articu=a.codigo where d.nroint=@asi)")
        ds.Tables.Add(mo.dt)
        Dim ma As MARCA
        ma = New MARCA(EN)
        EN.db.AddParameter("@asi", movart.NROINT_)
        ma.Consultar(ma.dt, "numero in (select m.marca from det_mov_articulos d inner join articulos a on d.articu=a.codigo inner join modelo m on a.modelo=m.numero where d.nroint=@asi)")
        ds.Tables.Add(ma.dt)
        Dim u As UBICACIONES_ART
        u = New UBICACIONES_ART(EN)
        EN.db.AddParameter("@asi", movart.NROINT_)
        u.Consultar(u.dt, "numero in (select a.ubicac from det_mov_articulos d inner join articulos a on d.articu=a.codigo where d.nroint=@asi)")
        ds.Tables.Add(u.dt)
        Dim p As PRESENTACIONES
        p = New PRESENTACIONES(EN)
        EN.db.AddParameter("@asi", movart.NROINT_)
        p.Consultar(p.dt, "numero in (select a.presen from det_mov_articulos d inner join articulos a on d.articu=a.codigo where d.nroint=@asi)")
        ds.Tables.Add(p.dt)
        Dim un As UNIDADES
        un = New UNIDADES(EN)
        EN.db.AddParameter("@asi", movart.NROINT_)
        un.Consultar(un.dt, "numero in (select a.unidad from det_mov_articulos d inner join articulos a on d.articu=a.codigo where d.nroint=@asi)")
        ds.Tables.Add(un.dt)
        Dim ser As MOVSERIALESART
        ser = New MOVSERIALESART(EN)
        EN.db.AddParameter("@1", movart.NROINT_)
        ' Serial links are found through this movement's item numbers, and the serials through
        ' those links, so only serials used by this movement are returned.
        ser.Consultar(ser.dt, "movart in (select numero from det_mov_articulos where nroint=@1)")
        ds.Tables.Add(ser.dt)
        Dim se As SERIALES
        se = New SERIALES(EN)
        EN.db.AddParameter("@1", movart.NROINT_)
        se.Consultar(se.dt, "numint in (select ms.nroser from movserialesart ms inner join det_mov_articulos d on ms.movart=d.numero where d.nroint=@1)")
        ds.Tables.Add(se.dt)

    End Sub
    ''' <summary>
    ''' Replays a movement DataSet into ENr's database in one transaction and returns the new header
    ''' number. The header gets a fresh NROINT with the old one kept in INTDEP, each item gets a
    ''' fresh NUMERO with the old one kept in TRANID, and users and serials are matched by login and
    ''' serial text. On failure the transaction is rolled back, generators are stepped back when
    ''' possible, and the exception is rethrown.
    ''' </summary>
    Public Function SaveMovStock(ByRef ds As System.Data.DataSet, ByRef ENr As Entorno) As Integer
        Dim idMov As Int64
        ' Generator values read before any number is drawn; the Catch compares against them to
        ' tell how many numbers this call consumed.
        idMov = ENr.db.Gen_ID("GEN_NUM_MOV_ARTICULOS", 0)
        Dim idDetMov As Int64
        idDetMov = ENr.db.Gen_ID("GEN_NUM_DET_MOV_ARTICULOS", 0)
        ' Counts item numbers drawn from GEN_NUM_DET_MOV_ARTICULOS, so the Catch can give back
        ' exactly that many.
        Dim nregs As Integer
        nregs = 0
        Try
            ENr.db.InicioTransaccion()
            Dim u As USUARIOS
            u = New USUARIOS(ENr)
            ' The user table is optional; when present, its first row is matched by login and
            ' added only if no local user has that login, so the header points to a local user
            ' number.
            If ds.Tables.Contains("USUARIOS") Then
                u.SetProperty(ds.Tables("USUARIOS").Rows(0))
                ENr.db.AddParameter("@1", u.LOGIN_)
                u.NUMERO_ = ENr.db.GetNumber("select numero from usuarios where login=@1")
                If u.NUMERO_ = 0 Then
                    If Not u.Agregar() Then
                        Err.Raise(1, "DLL", "No se pudo agregar el usuario responsable: " & u.NOMBRE_)
                    End If
                End If
            End If
            Dim mov As MOV_ARTICULOS
            mov = New MOV_ARTICULOS(ENr)
            mov.SetProperty(ds.Tables("MOV_ARTICULOS").Rows(0))
            ' The source header number moves to INTDEP before NROINT is replaced, keeping the link
            ' back to the source movement.
            mov.INTDEP_ = mov.NROINT_
            mov.NROINT_ = ENr.db.Gen_ID("GEN_NUM_MOV_ARTICULOS", 1)
            mov.RESPON_ = u.NUMERO_
            ' A NROCON below the source NROINT refers to an earlier movement, so it is translated
            ' to the local copy of that movement from the same deposit. Example: source header 120
            ' with NROCON 95 and NRODEP 3 looks up the local header with INTDEP 95 and NRODEP 3,
            ' say 40, and NROCON becomes 40; with no such copy, or when NROCON is not below 120,
            ' the header points to itself.
            If mov.INTDEP_ > mov.NROCON_ Then
                ENr.db.ClearAllParameters()
                ENr.db.AddParameter("@1", mov.NROCON_)
                ENr.db.AddParameter("@2", mov.NRODEP_)
                mov.NROCON_ = ENr.db.GetNumber("select m.nroint from mov_articulos m where m.intdep=@1 and m.nrodep=@2 ")
                If mov.NROCON_ = 0 Then
                    mov.NROCON_ = mov.NROINT_
                End If
            Else
                mov.NROCON_ = mov.NROINT_
            End If
            If Not mov.Agregar() Then
                Err.Raise(1, "", "Error al agregar la cabecera del comprobante: " & mov.COMPRO_ & "-" & mov.NROCOM_)
            End If
            Dim det As DET_MOV_ARTICULOS
            det = New DET_MOV_ARTICULOS(ENr)
            Dim ser As MOVSERIALESART
            ser = New MOVSERIALESART(ENr)
            Dim se As SERIALES
            se = New SERIALES(ENr)
            ' Each source item is written under the new header; det, ser and se are reused across
            ' rows and reloaded by SetProperty for each one.
            For Each dr As System.Data.DataRow In ds.Tables("DET_MOV_ARTICULOS").Rows
                det.SetProperty(dr)
                If ds.Tables.Contains("ARTICULOS") Then
                    Dim art As ARTICULOS
                    art = New ARTICULOS(ENr)
                    ' Finds the item's article in the DataSet; Item(0) throws when the filter
                    ' matches nothing, which ends in the Catch and rolls everything back.
                    ds.Tables("ARTICULOS").DefaultView.RowFilter = "CODIGO='" & det.ARTICU_ & "'"
                    art.SetProperty(ds.Tables("ARTICULOS").DefaultView.Item(0).Row)
                    ' Catalog rows are only recreated for articles missing locally; an article
                    ' that already exists is used as it is, and its related rows are not checked.
                    If Not art.Validar() Then
                        Dim su As SUBRUBROS_ART
                        su = New SUBRUBROS_ART(ENr)
                        Dim ru As RUBROS_ART
                        ru = New RUBROS_ART(ENr)
                        Dim mo As MODELO
                        mo = New MODELO(ENr)
                        Dim ma As MARCA
                        ma = New MARCA(ENr)
                        Dim u1 As UBICACIONES_ART
                        u1 = New UBICACIONES_ART(ENr)
                        Dim p As PRESENTACIONES
                        p = New PRESENTACIONES(ENr)
                        Dim un As UNIDADES
                        un = New UNIDADES(ENr)
                        ' Each related row is picked from its DataSet table by the number stored
                        ' in the article, or in the subrubro and modelo for rubro and marca.
                        ds.Tables("SUBRUBROS_ART").DefaultView.RowFilter = "NUMERO=" & art.SUBRUB_.ToString
                        su.SetProperty(ds.Tables("SUBRUBROS_ART").DefaultView.Item(0).Row)
                        ds.Tables("RUBROS_ART").DefaultView.RowFilter = "NUMERO=" & su.RUBRO_.ToString
                        ru.SetProperty(ds.Tables("RUBROS_ART").DefaultView.Item(0).Row)
                        ds.Tables("MODELO").DefaultView.RowFilter = "NUMERO=" & art.MODELO_.ToString
                        mo.SetProperty(ds.Tables("MODELO").DefaultView.Item(0).Row)
                        ds.Tables("MARCA").DefaultView.RowFilter = "NUMERO=" & mo.MARCA_.ToString
                        ma.SetProperty(ds.Tables("MARCA").DefaultView.Item(0).Row)
                        ds.Tables("UBICACIONES_ART").DefaultView.RowFilter = "NUMERO=" & art.UBICAC_.ToString
                        u1.SetProperty(ds.Tables("UBICACIONES_ART").DefaultView.Item(0).Row)
                        ds.Tables("PRESENTACIONES").DefaultView.RowFilter = "NUMERO=" & art.PRESEN_.ToString
                        p.SetProperty(ds.Tables("PRESENTACIONES").DefaultView.Item(0).Row)
                        ds.Tables("UNIDADES").DefaultView.RowFilter = "NUMERO=" & art.UNIDAD_.ToString
                        un.SetProperty(ds.Tables("UNIDADES").DefaultView.Item(0).Row)
                        ' Rubro is added before subrubro and marca before modelo, so each parent
                        ' exists before the row that points to it, and all of them before the
                        ' article.
                        If Not ru.Validar() Then
                            If Not ru.Agregar() Then
                                Err.Raise(1, "", "Error al agregar el rubro " & ru.NOMBRE_)
                            End If
                        End If
                        If Not su.Validar() Then
                            If Not su.Agregar() Then
                                Err.Raise(1, "", "Error al agregar el subrubro " & su.NOMBRE_)
                            End If
                        End If
                        If Not ma.Validar() Then
                            If Not ma.Agregar() Then
                                Err.Raise(1, "", "Error al agregar la marca " & ma.NOMBRE_)
                            End If
                        End If
                        If Not mo.Validar() Then
                            If Not mo.Agregar() Then
                                Err.Raise(1, "", "Error al agregar el modelo " & mo.NOMBRE_)
                            End If
                        End If
                        If Not u1.Validar() Then
                            If Not u1.Agregar() Then
                                Err.Raise(1, "", "Error al agregar la ubicacion " & u1.NOMBRE_)
                            End If
                        End If
                        If Not p.Validar() Then
                            If Not p.Agregar() Then
                                Err.Raise(1, "", "Error al agregar la presentacion " & p.NOMBRE_)
                            End If
                        End If
                        If Not un.Validar() Then
                            If Not un.Agregar() Then
                                Err.Raise(1, "", "Error al agregar la unidad " & un.NOMBRE_)
                            End If
                        End If
                        If Not art.Agregar() Then
                            Err.Raise(1, "", "Error al agregar el articulo " & art.CODIGO_ & "-" & art.DESCRI_)
                        End If
                    End If
                End If
                ' The serial filter must use the source item number, so it is set before NUMERO is
                ' replaced; TRANID keeps that source number for the CTRCOM lookup below.
                ds.Tables("MOVSERIALESART").DefaultView.RowFilter = "MOVART=" & det.NUMERO_.ToString
                det.TRANID_ = det.NUMERO_
                det.NUMERO_ = ENr.db.Gen_ID("GEN_NUM_DET_MOV_ARTICULOS", 1)
                ' Counted right after drawing, so a failure later in this row still gives this
                ' number back in the Catch.
                nregs = nregs + 1
                det.NROINT_ = mov.NROINT_
                ENr.db.AddParameter("@1", det.CTRCOM_)
                ENr.db.AddParameter("@2", mov.INTDEP_)
                ENr.db.AddParameter("@3", mov.NRODEP_)
                ' This resolves CTRCOM to a local item number. It looks for an item already
                ' saved under a header whose INTDEP and NRODEP identify this same source movement and whose
                ' TRANID equals the source CTRCOM. Items inserted earlier in this loop are
                ' found this way. When there is no match, the item points to itself.
                det.CTRCOM_ = ENr.db.GetNumber("select d.numero from det_mov_articulos d inner join mov_articulos m on d.nroint=m.nroint where m.intdep=@2 and m.nrodep=@3 and coalesce(d.tranid,0)=@1")
                If det.CTRCOM_ = 0 Then
                    det.CTRCOM_ = det.NUMERO_
                End If
                If Not det.Agregar() Then
                    Err.Raise(1, "", "Error al agregar el item: " & det.ARTICU_)
                End If
                ' Walks the serial links of the source item selected by the filter set above.
                For Each drv As System.Data.DataRowView In ds.Tables("MOVSERIALESART").DefaultView
                    ser.SetProperty(drv.Row)
                    ds.Tables("SERIALES").DefaultView.RowFilter = "NUMINT=" & ser.NROSER_.ToString
                    ' Serials are matched by their text, not by number: an existing local serial
                    ' is reused, otherwise the one from the DataSet is added.
                    se.SetProperty(ds.Tables("SERIALES").DefaultView.Item(0).Row)
                    ENr.db.AddParameter("@1", se.SERIAL_)
                    se.NUMINT_ = ENr.db.GetNumber("select numint from seriales where serial=@1")
                    If se.NUMINT_ = 0 Then
                        If Not se.Agregar() Then
                            Err.Raise(1, "DLL", "No se pudo agregar el serial: " & se.SERIAL_)
                        End If
                    End If
                    ' The link is rewritten to the local serial and the new item number before it
                    ' is stored.
                    ser.NROSER_ = se.NUMINT_
                    ser.MOVART_ = det.NUMERO_
                    If Not ser.Agregar() Then
                        Err.Raise(1, "DLL", "No se pudo agregar la relacion con el serial: " & se.SERIAL_)
                    End If

                Next

            Next
            ENr.db.FinTransaccion()
            SaveMovStock = mov.NROINT_
        Catch ex As Exception
            ENr.db.RollbackTransaccion()
            SaveMovStock = 0
            ' Each generator is stepped back only when nobody else drew from it meanwhile.
            ' Example: idMov 500 and one header number drawn leaves the generator at 501, 501 - 1
            ' = 500 matches and it goes back to 500; if another session had taken 502, nothing
            ' changes. A failure before the header number is drawn leaves it at 500, so no step
            ' back happens.
            If idMov = ENr.db.Gen_ID("GEN_NUM_MOV_ARTICULOS", 0) - 1 Then ENr.db.Gen_ID("GEN_NUM_MOV_ARTICULOS", -1)
            If idDetMov = ENr.db.Gen_ID("GEN_NUM_DET_MOV_ARTICULOS", 0) - nregs Then ENr.db.Gen_ID("GEN_NUM_DET_MOV_ARTICULOS", -1 * nregs)
            ' Rethrown after rollback, so callers see the failure rather than a return value.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Deletes movement NInt through EN inside a transaction and returns True on success; a missing
    ''' movement raises CANCELAR, and any failure is rolled back and rethrown.
    ''' </summary>
    Public Function Elimino(ByVal NInt As Int32) As Boolean
        Try
            EN.db.InicioTransaccion()
            Dim mov As MOV_ARTICULOS
            mov = New MOV_ARTICULOS(EN)
            mov.NROINT_ = NInt
            If Not mov.Validar() Then
                Err.Raise(1, "CANCELAR", "Movimiento no existente: " & mov.NROINT_.ToString)
            End If
            EN.db.AddParameter("@1", mov.NROINT_)
            ' Runs before the header is removed, because the subquery reaches the serial links
            ' through this movement's item rows.
            If Not EN.db.Execute("delete from movserialesart where movart in (select d.numero from det_mov_articulos d where d.nroint=@1)") Then
                Err.Raise(1, "DLL", "No se pudo eliminar los seriales relacionados.")
            End If
            If Not mov.Eliminar() Then
                Err.Raise(1, "DLL", "Error al eliminar la cabecera del movimiento de stock: " & mov.COMPRO_ & "-" & mov.NROCOM_)
            End If
            EN.db.FinTransaccion()
            Elimino = True
        Catch ex As Exception
            EN.db.RollbackTransaccion()
            Elimino = False
            Throw
        End Try
    End Function
    '------------sincronizacion--------------------------
    Public Function GetArticulosModificados(ByVal ENr As Entorno, ByVal fDesde As Date, ByVal sCod As String) As System.Data.DataTable
        ' Returns articles of ENr modified on or after fDesde, optionally only the one with code
        ' sCod, with the names and numbers GraboArticulosModificados needs for modelo, marca,
        ' subrubro, rubro and ubicacion. The inner joins drop articles lacking any of these
        ' related rows; rows come ordered by modification date.
        Dim sql As String
        sql = "select a.*, mo.nombre as nommod, " & _
                "   ma.numero as nummar, ma.nombre as nommar, " & _
                "   su.nombre as nomsub, su.factor as subfac, " & _
                "   ru.numero as numrub, ru.nombre as nomrub, ru.unineg as rubuni, " & _
                "   u.nombre as nomubi from articulos a " & _
                "   inner join modelo mo on a.modelo=mo.numero " & _
                "   inner join marca ma on mo.marca=ma.numero " & _
                "   inner join subrubros_art su on a.subrub=su.numero " & _
                "   inner join rubros_art ru on su.rubro=ru.numero " & _
                "   inner join ubicaciones_art u on a.ubicac=u.numero" & _
                " where a.fecmod is not null and a.fecmod >= @1 " & IIf(sCod = "", "", " and a.codigo=@2 ").ToString & _
                "order by a.fecmod "
        ENr.db.ClearAllParameters()
        ENr.db.AddParameter("@1", fDesde)
        ' @2 is added even when sCod is empty and the condition that uses it is left out.
        ENr.db.AddParameter("@2", sCod)
        Dim dt As New DataTable
        ENr.db.Query(sql, dt)
        Return dt
    End Function
    ''' <summary>
    ''' Writes rows from GetArticulosModificados into EN's database one row at a time, with no
    ''' transaction. For each row, marca, modelo, rubro, subrubro and ubicacion are written before
    ''' the article, parents before the rows pointing to them, and Validar chooses between Modificar
    ''' and Agregar.
    ''' </summary>
    Public Sub GraboArticulosModificados(ByVal dt As System.Data.DataTable)
        Dim art As ARTICULOS
        art = New ARTICULOS(EN)
        For Each dr As System.Data.DataRow In dt.Rows
            Dim ma As MARCA
            ma = New MARCA(EN)
            ma.NUMERO_ = FuncionesComunes.NNInt16(dr("nummar"))
            If Not ma.Validar Then
                ma.NOMBRE_ = FuncionesComunes.NNString(dr("nommar"))
                ma.Agregar()
            Else
                ma.NOMBRE_ = FuncionesComunes.NNString(dr("nommar"))
                ma.Modificar()
            End If
            Dim mo As MODELO
            mo = New MODELO(EN)
            mo.NUMERO_ = FuncionesComunes.NNInt16(dr("modelo"))
            If Not mo.Validar Then
                mo.NOMBRE_ = FuncionesComunes.NNString(dr("nommod"))
                mo.MARCA_ = ma.NUMERO_

                mo.Agregar()
            Else
                mo.NOMBRE_ = FuncionesComunes.NNString(dr("nommod"))
                mo.MARCA_ = ma.NUMERO_
                mo.Modificar()
            End If
            Dim ru As RUBROS_ART
            ru = New RUBROS_ART(EN)
            ru.NUMERO_ = FuncionesComunes.NNInt16(dr("numrub"))
            If Not ru.Validar Then
                ru.NOMBRE_ = FuncionesComunes.NNString(dr("nomrub"))
                ru.UNINEG_ = FuncionesComunes.NNInt16(dr("rubuni"))
                ru.Agregar()
            Else
                ru.NOMBRE_ = FuncionesComunes.NNString(dr("nomrub"))
                ru.UNINEG_ = FuncionesComunes.NNInt16(dr("rubuni"))
                ru.Modificar()
            End If
            Dim su As SUBRUBROS_ART
            su = New SUBRUBROS_ART(EN)
            su.NUMERO_ = FuncionesComunes.NNInt16(dr("subrub"))
            If Not su.Validar Then
                su.NOMBRE_ = FuncionesComunes.NNString(dr("nomsub"))
                su.RUBRO_ = ru.NUMERO_
                su.FACTOR_ = FuncionesComunes.NNDecimal(dr("subfac"))
                su.Agregar()
            Else
                su.NOMBRE_ = FuncionesComunes.NNString(dr("nomsub"))
                su.RUBRO_ = ru.NUMERO_
                su.FACTOR_ = FuncionesComunes.NNDecimal(dr("subfac"))
                su.Modificar()
            End If
            Dim ubi As UBICACIONES_ART
            ubi = New UBICACIONES_ART(EN)
            ubi.NUMERO_ = FuncionesComunes.NNInt16(dr("ubicac"))
            If Not ubi.Validar Then
                ubi.NOMBRE_ = FuncionesComunes.NNString(dr("nomubi"))
                ubi.Agregar()
            Else
                ubi.NOMBRE_ = FuncionesComunes.NNString(dr("nomubi"))
                ubi.Modificar()
            End If
            ' art is shared across rows; the code is set first so Validar can check whether the
            ' article exists, then every column of the row is applied.
            art.CODIGO_ = FuncionesComunes.NNString(dr("codigo"))
            If art.Validar Then
                art.SetProperty(dr)
                art.Modificar()
            Else
                art.SetProperty(dr)
                art.Agregar()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Copies all price lists and their categories from ENr into EN's database, updating existing
    ''' rows and adding missing ones; each category is written before its list. Lists without a
    ''' matching category are dropped by the inner join.
    ''' </summary>
    Public Sub ActualizarListasDePrecios(ByVal ENr As Entorno)
        Dim lp As LISTAPRECIOS
        lp = New LISTAPRECIOS(EN)
        Dim cat As CATEGORIAS
        cat = New CATEGORIAS(EN)
        Dim dt As DataTable
        dt = New DataTable
        ENr.db.Query("select l.*,c.nombre as nomcat from listaprecios l " & _
                   "       inner join categorias c on l.catego=c.numero ", dt)
        For Each dr As DataRow In dt.Rows
            cat.NUMERO_ = FuncionesComunes.NNInt16(dr("catego"))
            If cat.Validar Then
                cat.NOMBRE_ = FuncionesComunes.NNString(dr("nomcat"))
                cat.Modificar()
            Else
                cat.NOMBRE_ = FuncionesComunes.NNString(dr("nomcat"))
                cat.Agregar()
            End If
            lp.NUMERO_ = FuncionesComunes.NNInt16(dr("numero"))
            If lp.Validar Then
                lp.SetProperty(dr)
                lp.Modificar()
            Else
                lp.SetProperty(dr)
                lp.Agregar()
            End If
        Next

    End Sub
    ''' <summary>
    ''' Returns every list price of articles in ENr modified since fDesde, ordered by article code
    ''' so the rows of one article are adjacent.
    ''' </summary>
    Public Function GetPreciosDeArticulosModificados(ByVal ENr As Entorno, ByVal fDesde As Date) As System.Data.DataTable
        Dim sql As String
        sql = "select p.* from articulos a " & _
                "      inner join PRECIOS_X_LISTAPRE p on a.codigo=p.codart" & _
                " where a.fecmod is not null and a.fecmod >= @1 " & _
                "order by p.codart "
        ENr.db.ClearAllParameters()
        ENr.db.AddParameter("@1", fDesde)
        Dim dt As New DataTable
        ENr.db.Query(sql, dt)
        Return dt
    End Function
    ''' <summary>
    ''' Replaces the stored prices of each article in the table. At each new code, the previous
    ''' transaction is committed, a new one is begun and all prices of that code are deleted before
    ''' its rows are inserted. Each article is therefore replaced in its own transaction: a failure
    ''' rolls back only the current article, while earlier ones stay committed.
    ''' </summary>
    Public Sub GraboPreciosDeArticulosModificados(ByVal dt As DataTable)
        Dim p As PRECIOS_X_LISTAPRE
        p = New PRECIOS_X_LISTAPRE(EN)
        Dim cod As String
        ' Starts empty, so the first row with a non-empty code triggers a delete; rows with an
        ' empty code are inserted without one.
        cod = ""
        ' Sorting keeps each code's rows together; with unsorted rows A, B, A, the second A would
        ' delete the A prices just inserted.
        dt.DefaultView.Sort = "CODART"
        Try
            EN.db.InicioTransaccion()
            For Each drv As DataRowView In dt.DefaultView
                p.SetProperty(drv.Row)
                If p.CODART_ <> cod Then
                    ' On the first row this commits the transaction opened before the loop, which
                    ' holds no work yet.
                    EN.db.FinTransaccion()
                    EN.db.InicioTransaccion()
                    cod = p.CODART_
                    EN.db.ClearAllParameters()
                    EN.db.AddParameter("@1", cod)
                    EN.db.Execute("delete from PRECIOS_X_LISTAPRE where CODART=@1")
                End If
                p.Agregar()
            Next
            EN.db.FinTransaccion()
        Catch ex As Exception
            EN.db.RollbackTransaccion()
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Returns group rows whose parent article in ENr was modified since fDesde, ordered by parent.
    ''' </summary>
    Public Function GetGruposDeArticulosModificados(ByVal ENr As Entorno, ByVal fDesde As Date) As System.Data.DataTable
        Dim sql As String
        sql = "select g.* from GRUPO_ART g inner join articulos p on g.padre=p.codigo where p.fecmod is not null and p.fecmod >= @1 order by g.padre "
        ENr.db.ClearAllParameters()
        ENr.db.AddParameter("@1", fDesde)
        Dim dt As New DataTable
        ENr.db.Query(sql, dt)
        Return dt
    End Function
    ''' <summary>
    ''' Same replacement scheme as GraboPreciosDeArticulosModificados, keyed on PADRE: all group
    ''' rows of a parent are deleted and reinserted within one transaction per parent, after sorting
    ''' so each parent's rows stay adjacent.
    ''' </summary>
    Public Sub GraboGruposDeArticulosModificados(ByVal dt As System.Data.DataTable)
        Dim g As GRUPO_ART
        g = New GRUPO_ART(EN)
        Dim cod As String
        cod = ""
        dt.DefaultView.Sort = "PADRE"
        Try
            EN.db.InicioTransaccion()
            For Each drv As DataRowView In dt.DefaultView
                g.SetProperty(drv.Row)
                If g.PADRE_ <> cod Then
                    EN.db.FinTransaccion()
                    EN.db.InicioTransaccion()
                    cod = g.PADRE_
                    EN.db.ClearAllParameters()
                    EN.db.AddParameter("@1", cod)
                    EN.db.Execute("delete from GRUPO_ART where padre=@1")
                End If
                g.Agregar()
            Next
            EN.db.FinTransaccion()
        Catch ex As Exception
            EN.db.RollbackTransaccion()
            Throw
        End Try
    End Sub
End Class
