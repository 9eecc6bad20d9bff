' Copies a non-accounting movement, with the records it refers to, from the database of one
' Entorno into another's. GetMovNoContable reads a movement through EN into a DataSet whose tables
' are named after each entity. SaveMovNoContables writes such a DataSet through ENr, matching or
' creating each referenced record on that side. ModificoTran applies a later copy onto a header
' that was already imported, and Elimino deletes or annuls a movement through EN. NUMORI_ on the
' header and TRANID_ on each line keep the source ids, and the CTRCOM links are translated through
' them.
Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class NoContable
    ''' <summary>
    ''' Environment used by GetMovNoContable and Elimino; the constructor allows it to be omitted,
    ''' so it must be set before either method is called.
    ''' </summary>
    Public EN As Entorno
    Public Sub New(Optional ByRef valEN As Entorno = Nothing)
        EN = valEN
    End Sub

#Region "Metodos publicos"
#Region "NoContable"
    ''' <summary>
    ''' Builds the export DataSet for movement nInt. Every table keeps its entity's name, because
    ''' SaveMovNoContables finds them by those names. Parent records are fetched with subqueries
    ''' over the movement's detail lines, so each table holds only the rows that this movement uses.
    ''' </summary>
    Public Sub GetMovNoContable(ByVal nInt As Integer, ByRef ds As System.Data.DataSet)
        ' A reused DataSet is emptied first, since adding a table whose name already exists in the
        ' DataSet would throw.
        If ds Is Nothing Then ds = New DataSet Else ds.Tables.Clear()
        Dim o As New MOVNOCONTABLES(EN)
        o.NUMINT_ = nInt
        If o.Validar Then
            ds.Tables.Add(o.dt)
        Else
            ' A missing header stops the export with source "CANCELAR" before any other table is
            ' added.
            Err.Raise(1, "CANCELAR", "Movimiento no encontrado: " + nInt.ToString)
        End If

        Dim oUS As New USUARIOS(EN)
        oUS.NUMERO_ = o.RESPON_
        ' CUENTAS is added only when found, yet the import reads its Rows(0)
        ' unchecked, so a missing one makes the import throw.
        If oUS.Validar Then ds.Tables.Add(oUS.dt)

        Dim oCC As New CENTROS_COSTO(EN)
        EN.db.AddParameter("@1", o.NUMINT_)
        ' EN.db.AddParameter is called again before every query that uses @1, so each query is
        ' given its own parameter value.
        oCC.Consultar(oCC.dt, "numero in (select d.cencos from detmovnoconart d where d.numero=@1)")
        ds.Tables.Add(oCC.dt)

        Dim oLP As New LISTAPRECIOS(EN)
        oLP.NUMERO_ = o.LISPRE_
        If oLP.Validar Then ds.Tables.Add(oLP.dt)

        Dim oDM As New DETMOVNOCONART(EN)
        EN.db.AddParameter("@1", o.NUMINT_)
        oDM.Consultar(oDM.dt, "numero=@1")
        ds.Tables.Add(oDM.dt)

        ' The account's activity, category, locality, seller and zone are read from the CUENTAS
        ' record. The save side inserts these only when the account has to be created on the
        ' target.
        Dim oCT As New CUENTAS(EN)
        oCT.NUMINT_ = o.CTACTE_
        If oCT.Validar Then ds.Tables.Add(oCT.dt)
        Dim oAC As New ACTIVIDADES(EN)
        oAC.NUMERO_ = oCT.ACTIVI_
        If oAC.Validar Then ds.Tables.Add(oAC.dt)
        Dim oCA As New CATEGORIAS(EN)
        oCA.NUMERO_ = oCT.CATEGO_
        If oCA.Validar Then ds.Tables.Add(oCA.dt)
        Dim oLO As New LOCALIDADES(EN)
        oLO.NUMERO_ = oCT.LOCALI_
        If oLO.Validar Then ds.Tables.Add(oLO.dt)
        Dim oVE As New VENDEDORES(EN)
        oVE.NUMERO_ = oCT.VENDED_
        If oVE.Validar Then
            ' Renamed because the movement's own seller is added later under the name VENDEDORES,
            ' and two tables with the same name cannot coexist in one DataSet. The save side reads
            ' this table as VENPER.
            oVE.dt.TableName = "VENPER"
            ds.Tables.Add(oVE.dt)
        End If
        Dim oZO As New ZONAS(EN)
        oZO.NUMERO_ = oCT.ZONA_
        If oZO.Validar Then ds.Tables.Add(oZO.dt)

        Dim oMS As New MOVSERIALESNOCON(EN)
        EN.db.AddParameter("@1", o.NUMINT_)
        oMS.Consultar(oMS.dt, "nocont in (select numint from detmovnoconart where numero=@1)")
        ds.Tables.Add(oMS.dt)

        Dim oSE As New SERIALES(EN)
        EN.db.AddParameter("@1", o.NUMINT_)
        ' Serials are reached through the serial-link rows of this movement's lines, so only
        ' serials used by the movement are exported.
        oSE.Consultar(oSE.dt, "numint in (select ms.nroser from movserialesnocon ms inner join detmovnoconart d on ms.nocont=d.numint where d.numero=@1)")
        ds.Tables.Add(oSE.dt)

        Dim oVEN As New VENDEDORES(EN)
        oVEN.NUMERO_ = o.VENDED_
        If oVEN.Validar Then ds.Tables.Add(oVEN.dt)

        Dim oDC As New DETCONXNOCONXART(EN)
        EN.db.AddParameter("@1", o.NUMINT_)
        oDC.Consultar(oDC.dt, "numint in (select numint from detmovnoconart where numero=@1)")
        ds.Tables.Add(oDC.dt)

        Dim oMT As New MOVTRANSPORTE(EN)
        EN.db.AddParameter("@1", o.NUMINT_)
        oMT.Consultar(oMT.dt, "nummov=@1")
        ds.Tables.Add(oMT.dt)

        ' The company, vehicle and driver tables are added only when a transport row exists.
        ' SaveMovNoContables reads them only under the same condition.
        If oMT.dt.Rows.Count > 0 Then
            Dim oEmpT As New TRANSPORTES(EN)
            EN.db.AddParameter("@1", o.NUMINT_)
            oEmpT.Consultar(oEmpT.dt, "cuenta in (select numtra from movtransporte where nummov=@1)")
            ds.Tables.Add(oEmpT.dt)

            Dim oVehT As New VEHICULOS(EN)
            EN.db.AddParameter("@1", o.NUMINT_)
            oVehT.Consultar(oVehT.dt, "numero in (select numveh from movtransporte where nummov=@1)")
            ds.Tables.Add(oVehT.dt)

            Dim oMovT As New CHOFERES(EN)
            EN.db.AddParameter("@1", o.NUMINT_)
            oMovT.Consultar(oMovT.dt, "numero in (select numcho from movtransporte where nummov=@1)")
            ds.Tables.Add(oMovT.dt)
        End If

        Dim oMO As New MOVOBRAS(EN)
        EN.db.AddParameter("@1", o.NUMINT_)
        oMO.Consultar(oMO.dt, "nummov=@1")
        ds.Tables.Add(oMO.dt)

        Dim oObr As New OBRAS(EN)
        EN.db.AddParameter("@1", o.NUMINT_)
        oObr.Consultar(oObr.dt, "numint in (select numobr from movobras where nummov=@1)")
        ds.Tables.Add(oObr.dt)

        ' The article tables cover only the articles on the detail lines. The rubro and marca
        ' queries go one join further, through subrubros_art and modelo, to reach their parents.
        Dim oART As New ARTICULOS(EN)
        EN.db.AddParameter("@1", o.NUMINT_)
        oART.Consultar(oART.dt, "codigo in (select codart from detmovnoconart where numero=@1)")
        ds.Tables.Add(oART.dt)

        Dim oSR As New SUBRUBROS_ART(EN)
        EN.db.AddParameter("@1", o.NUMINT_)
        oSR.Consultar(oSR.dt, "numero in (select a.subrub from detmovnoconart d inner join articulos a on d.codart=a.codigo where d.numero=@1)")
        ds.Tables.Add(oSR.dt)

        Dim oRU As New RUBROS_ART(EN)
        EN.db.AddParameter("@1", o.NUMINT_)
        oRU.Consultar(oRU.dt, "numero in (select s.rubro from detmovnoconart d inner join articulos a on d.codart=a.codigo inner join subrubros_art s on a.subrub=s.numero where d.numero=@1)")
        ds.Tables.Add(oRU.dt)

        Dim oMOD As New MODELO(EN)
        EN.db.AddParameter("@1", o.NUMINT_)
        oMOD.Consultar(oMOD.dt, "numero in (select a.modelo from detmovnoconart d inner join articulos a on d.codart=a.codigo where d.numero=@1)")
        ds.Tables.Add(oMOD.dt)

        Dim oMar As New MARCA(EN)
        EN.db.AddParameter("@1", o.NUMINT_)
        oMar.Consultar(oMar.dt, "numero in (select m.marca from detmovnoconart d inner join articulos a on d.codart=a.codigo inner join modelo m on a.modelo=m.numero where d.numero=@1)")
        ds.Tables.Add(oMar.dt)

        Dim oUbc As New UBICACIONES_ART(EN)
        EN.db.AddParameter("@1", o.NUMINT_)
        oUbc.Consultar(oUbc.dt, "numero in (select a.ubicac from detmovnoconart d inner join articulos a on d.codart=a.codigo where d.numero=@1)")
        ds.Tables.Add(oUbc.dt)

        Dim oPres As New PRESENTACIONES(EN)
        EN.db.AddParameter("@1", o.NUMINT_)
        oPres.Consultar(oPres.dt, "numero in (select a.presen from detmovnoconart d inner join articulos a on d.codart=a.codigo where d.numero=@1)")
        ds.Tables.Add(oPres.dt)

        Dim oUnid As New UNIDADES(EN)
        EN.db.AddParameter("@1", o.NUMINT_)
        oUnid.Consultar(oUnid.dt, "numero in (select a.unidad from detmovnoconart d inner join articulos a on d.codart=a.codigo where d.numero=@1)")
        ds.Tables.Add(oUnid.dt)
    End Sub
    ''' <summary>
    ''' Imports the DataSet built by GetMovNoContable into ENr and returns the new header id.
    ''' Lookups and parents run first, then the header, then each detail line with its serials and
    ''' entry links, then the seller and transport. Everything happens in one transaction.
    ''' </summary>
    Public Function SaveMovNoContables(ByRef ds As System.Data.DataSet, ByRef ENr As Entorno) As Integer
        ' Gen_ID with an increment of 0 reads the generator's current value without advancing it.
        ' These readings let the Catch block undo the ids this call consumed, because the rollback
        ' does not undo them.
        Dim UltGen_ID_MovNoContables As Int64 = ENr.db.Gen_ID("GEN_NOCON", 0)
        Dim UltGen_ID_Det As Int64 = ENr.db.Gen_ID("GEN_DETMOVNOCONART", 0)
        ' Counts the detail ids drawn from GEN_DETMOVNOCONART, so that the Catch block can rewind
        ' the generator by exactly that many.
        Dim regene As Integer = 0
        Try
            ENr.db.InicioTransaccion()

            Dim Usua As New USUARIOS(ENr)
            ' The responsible user is matched by login, not by number. If no user with that login
            ' exists, it is added.
            If ds.Tables.Contains("USUARIOS") Then
                Usua.SetProperty(ds.Tables("USUARIOS").Rows(0))
                ENr.db.AddParameter("@1", Usua.LOGIN_)
                Usua.NUMERO_ = ENr.db.GetNumber("select numero from usuarios where login=@1")
                If Usua.NUMERO_ = 0 Then
                    If Not Usua.Agregar() Then Err.Raise(1, "DLL", "No se pudo agregar el usuario responsable: " & Usua.NOMBRE_)
                End If
            End If

            Dim oCC As New CENTROS_COSTO(ENr)
            ' Cost centres are checked by their own number and inserted only when absent, so they
            ' keep the numbers they had on the source side.
            For Each RowCab As DataRow In ds.Tables("CENTROS_COSTO").Rows
                oCC.SetProperty(RowCab)
                If Not oCC.Validar() Then
                    If Not oCC.Agregar() Then Err.Raise(1, "DLL", "Error al agregar el centro de costo: " & RowCab("nombre").ToString())
                End If
            Next
            Dim olp As New LISTAPRECIOS(ENr)
            If ds.Tables.Contains("LISTAPRECIOS") Then
                olp.SetProperty(ds.Tables("LISTAPRECIOS").Rows(0))
                If Not olp.Validar Then
                    If Not olp.Agregar Then Err.Raise(1, "DLL", "Error al agregar la lista de precio: " & olp.DESCRI_)
                End If
            End If
            Dim oCTa As New CUENTAS(ENr)
            oCTa.SetProperty(ds.Tables("CUENTAS").Rows(0))
            ENr.db.AddParameter("@1", oCTa.TIPO_)
            ' Identification type 1 with a non-empty CUIT is matched by tipo, regiva and cuit. Any
            ' other account is matched by tipo, name, address and phone. The coalesce calls let a
            ' null address or phone on the target match an empty value.
            If oCTa.IDENTI_ = 1 And oCTa.CUIT_.Length > 0 Then
                ENr.db.AddParameter("@2", oCTa.REGIVA_)
                ENr.db.AddParameter("@3", oCTa.CUIT_)
                oCTa.NUMINT_ = ENr.db.GetNumber("select first 1 numint from cuentas where tipo=@1 and regiva=@2 and cuit=@3 ")
            Else
                ENr.db.AddParameter("@4", oCTa.NOMBRE_)
                ENr.db.AddParameter("@5", oCTa.DOMICI_)
                ENr.db.AddParameter("@6", oCTa.TELEFO_)
                oCTa.NUMINT_ = ENr.db.GetNumber("select first 1 numint from cuentas where tipo=@1 and nombre=@4 and coalesce(domici,'')=@5 and coalesce(telefo,'')=@6 ")
            End If
            ' No matching account exists, so its lookups are created from the exported tables
            ' (only those missing by number) before the account itself is added.
            If oCTa.NUMINT_ = 0 Then
                Dim oACT As New ACTIVIDADES(ENr)
                oACT.NUMERO_ = oCTa.ACTIVI_
                If Not oACT.Validar Then
                    oACT.SetProperty(ds.Tables("ACTIVIDADES").Rows(0))
                    If Not oACT.Agregar Then Err.Raise(1, "DLL", "No se pudo agregar la actividad: " & oACT.NOMBRE_)
                End If
                Dim oCAT As New CATEGORIAS(ENr)
                oCAT.NUMERO_ = oCTa.CATEGO_
                If Not oCAT.Validar Then
                    oCAT.SetProperty(ds.Tables("CATEGORIAS").Rows(0))
                    If Not oCAT.Agregar Then Err.Raise(1, "DLL", "No se pudo agregar la categoria: " & oCAT.NOMBRE_)
                End If
                Dim oLOC As New LOCALIDADES(ENr)
                oLOC.NUMERO_ = oCTa.LOCALI_
                If Not oLOC.Validar Then
                    oLOC.SetProperty(ds.Tables("LOCALIDADES").Rows(0))
                    If Not oLOC.Agregar Then Err.Raise(1, "DLL", "No se pudo agregar la localidad: " & oLOC.NOMBRE_)
                End If
                Dim oVEN As New VENDEDORES(ENr)
                oVEN.NUMERO_ = oCTa.VENDED_
                If Not oVEN.Validar Then
                    oVEN.SetProperty(ds.Tables("VENPER").Rows(0))
                    If Not oVEN.Agregar Then Err.Raise(1, "DLL", "No se pudo agregar el vendedor: " & oVEN.NOMBRE_)
                End If
                Dim oZON As New ZONAS(ENr)
                oZON.NUMERO_ = oCTa.ZONA_
                If Not oZON.Validar Then
                    oZON.SetProperty(ds.Tables("ZONAS").Rows(0))
                    If Not oZON.Agregar Then Err.Raise(1, "DLL", "No se pudo agregar la zona: " & oZON.NOMBRE_)
                End If
                ENr.db.AddParameter("@1", oCTa.TIPO_)
                ' The new account takes the next number within its tipo: with a current maximum of
                ' 120, it becomes 121.
                oCTa.NUMERO_ = ENr.db.GetNumber("select max(numero) from cuentas where tipo=@1 ") + 1
                If Not oCTa.Agregar Then Err.Raise(1, "DLL", "No se pudo agregar la cta.cte.: " & oCTa.NOMBRE_)
            End If
            Dim Oc As New MOVNOCONTABLES(ENr)
            Oc.SetProperty(ds.Tables("MOVNOCONTABLES").Rows(0))
            ' The source id is kept in NUMORI_, and NUMINT_ is cleared so that Agregar gives the
            ' header a new id. The account and responsible user are then switched to their ids on
            ' the target side.
            Oc.NUMORI_ = Oc.NUMINT_
            Oc.NUMINT_ = 0
            Oc.CTACTE_ = oCTa.NUMINT_
            Oc.RESPON_ = Usua.NUMERO_
            If Not Oc.Agregar Then Err.Raise(1, "", "Error al agregar la cabecera del comprobante: " & Oc.COMPRO_ & "-" & Oc.NROCOM_)

            ' The voucher's type is loaded here only to decide, further down, whether newly
            ' created serials record the account as their supplier.
            Dim ocp As New COMPROBANTES(EN)
            ocp.CODIGO_ = Oc.COMPRO_
            ocp.Validar()

            Dim Odm As New DETMOVNOCONART(ENr)
            Dim oMs As New MOVSERIALESNOCON(ENr)
            Dim oSR As New SERIALES(ENr)
            Dim oDcxn As New DETCONXNOCONXART(ENr)
            ' For each exported line, the article is made sure to exist, the line is given a new
            ' id, and its CTRCOM link is translated. After that its serial links and entry links
            ' are copied.
            For Each dt1 As System.Data.DataRow In ds.Tables("DETMOVNOCONART").Rows
                Odm.SetProperty(dt1)
                If ds.Tables.Contains("ARTICULOS") Then
                    Dim oA As New ARTICULOS(ENr)
                    ' Takes the first row that matches the line's article code. Every article and
                    ' parent row referenced must be present in the DataSet, otherwise
                    ' DefaultView(0) throws.
                    ds.Tables("ARTICULOS").DefaultView.RowFilter = "CODIGO='" & Odm.CODART_ & "'"
                    oA.SetProperty(ds.Tables("ARTICULOS").DefaultView(0).Row)
                    ' For an article that is missing on the target, all of its parent rows are
                    ' read from the DataSet first. They are then inserted parents before children:
                    ' rubro before subrubro, marca before modelo, and all of them before the
                    ' article.
                    If Not oA.Validar Then
                        Dim oSub As New SUBRUBROS_ART(ENr)
                        Dim oRub As New RUBROS_ART(ENr)
                        Dim oMod As New MODELO(ENr)
                        Dim oMar As New MARCA(ENr)
                        Dim oUbic As New UBICACIONES_ART(ENr)
                        Dim oPres As New PRESENTACIONES(ENr)
                        Dim oUnid As New UNIDADES(ENr)
                        ds.Tables("SUBRUBROS_ART").DefaultView.RowFilter = "NUMERO=" & oA.SUBRUB_.ToString
                        oSub.SetProperty(ds.Tables("SUBRUBROS_ART").DefaultView(0).Row)
                        ds.Tables("RUBROS_ART").DefaultView.RowFilter = "NUMERO=" & oSub.RUBRO_.ToString
                        oRub.SetProperty(ds.Tables("RUBROS_ART").DefaultView(0).Row)
                        ds.Tables("MODELO").DefaultView.RowFilter = "NUMERO=" & oA.MODELO_.ToString
                        oMod.SetProperty(ds.Tables("MODELO").DefaultView(0).Row)
                        ds.Tables("MARCA").DefaultView.RowFilter = "NUMERO=" & oMod.MARCA_.ToString
                        oMar.SetProperty(ds.Tables("MARCA").DefaultView(0).Row)
                        ds.Tables("UBICACIONES_ART").DefaultView.RowFilter = "NUMERO=" & oA.UBICAC_.ToString
                        oUbic.SetProperty(ds.Tables("UBICACIONES_ART").DefaultView(0).Row)
                        ds.Tables("PRESENTACIONES").DefaultView.RowFilter = "NUMERO=" & oA.PRESEN_.ToString
                        oPres.SetProperty(ds.Tables("PRESENTACIONES").DefaultView(0).Row)
                        ds.Tables("UNIDADES").DefaultView.RowFilter = "NUMERO=" & oA.UNIDAD_.ToString
                        oUnid.SetProperty(ds.Tables("UNIDADES").DefaultView(0).Row)

                        If Not oRub.Validar Then
                            If Not oRub.Agregar Then Err.Raise(1, "", "Error al agregar el rubro " & oRub.NOMBRE_)
                        End If
                        If Not oSub.Validar() Then
                            If Not oSub.Agregar Then Err.Raise(1, "", "Error al agregar el subrubro " & oSub.NOMBRE_)
                        End If
                        If Not oMar.Validar() Then
                            If Not oMar.Agregar Then Err.Raise(1, "", "Error al agregar la marca " & oMar.NOMBRE_)
                        End If
                        If Not oMod.Validar() Then
                            If Not oMod.Agregar Then Err.Raise(1, "", "Error al agregar el modelo " & oMod.NOMBRE_)
                        End If
                        If Not oUbic.Validar() Then
                            If Not oUbic.Agregar Then Err.Raise(1, "", "Error al agregar la ubicacion " & oUbic.NOMBRE_)
                        End If
                        If Not oPres.Validar() Then
                            If Not oPres.Agregar Then Err.Raise(1, "", "Error al agregar la presentacion " & oPres.NOMBRE_)
                        End If
                        If Not oUnid.Validar() Then
                            If Not oUnid.Agregar Then Err.Raise(1, "", "Error al agregar la unidad " & oUnid.NOMBRE_)
                        End If
                        If Not oA.Agregar Then Err.Raise(1, "", "Error al agregar el articulo " & oA.CODIGO_ & "-" & oA.DESCRI_)
                    End If
                End If
                ' These filters must be set while Odm.NUMINT_ still holds the source id, since the
                ' links in the DataSet point to that id and it is replaced just below.
                ds.Tables("MOVSERIALESNOCON").DefaultView.RowFilter = "NOCONT=" & Odm.NUMINT_.ToString
                ds.Tables("DETCONXNOCONXART").DefaultView.RowFilter = "NUMINT=" & Odm.NUMINT_.ToString

                ' TRANID_ keeps the source line id. Later imports and ModificoTran use it to find
                ' this line again.
                Odm.TRANID_ = Odm.NUMINT_
                Odm.NUMINT_ = ENr.db.Gen_ID("GEN_DETMOVNOCONART", 1)
                regene += 1
                Odm.NUMERO_ = Oc.NUMINT_

                ENr.db.AddParameter("@1", Odm.CTRCOM_)
                ENr.db.AddParameter("@2", Oc.DEPORI_)
                Odm.CTRCOM_ = ENr.db.GetNumber("select d.numint from detmovnoconart d inner join movnocontables m on d.numero=m.numint where m.depori=@2 and coalesce(d.tranid,0)=@1")
                If Odm.CTRCOM_ = 0 Then Odm.CTRCOM_ = Odm.NUMINT_

                If Not Odm.Agregar Then Err.Raise(1, "", "Error al agregar el item: " & Odm.CODART_ & "-" & Odm.DESCRI_)
                For Each ROM As DataRowView In ds.Tables("MOVSERIALESNOCON").DefaultView
                    oMs.SetProperty(ROM.Row)
                    ds.Tables("SERIALES").DefaultView.RowFilter = "NUMINT=" & oMs.NROSER_.ToString
                    oSR.SetProperty(ds.Tables("SERIALES").DefaultView(0).Row)
                    ENr.db.AddParameter("@1", oSR.SERIAL_)
                    ' Serials are matched by their serial text. A serial that is not found is
                    ' inserted, with the account as supplier when the voucher type is 2.
                    oSR.NUMINT_ = ENr.db.GetNumber("select numint from seriales where serial=@1")
                    If oSR.NUMINT_ = 0 Then
                        If ocp.TIPO_ = 2 Then oSR.PROVEE_ = oCTa.NUMINT_
                        If Not oSR.Agregar Then Err.Raise(1, "DLL", "No se pudo agregar el serial: " & oSR.SERIAL_)
                    End If
                    oMs.NROSER_ = oSR.NUMINT_
                    ' The link is rewritten to point at the target serial and the new line id.
                    oMs.NOCONT_ = Odm.NUMINT_
                    If Not oMs.Agregar Then Err.Raise(1, "DLL", "No se pudo agregar la relacion con el serial: " & oSR.SERIAL_)
                Next
                For Each ROW1 As DataRowView In ds.Tables("DETCONXNOCONXART").DefaultView
                    oDcxn.SetProperty(ROW1.Row)
                    ENr.db.AddParameter("@1", Oc.DEPORI_)
                    ENr.db.AddParameter("@2", oDcxn.ASIENT_)
                    ' ASIENT_ arrives as an entry number within the source depot. It is replaced
                    ' by the target entry's numero, found by asidep and asinum. Links whose entry
                    ' is not found are left out without an error.
                    oDcxn.ASIENT_ = ENr.db.GetNumber("select a.numero from asientos a where a.asidep=@1 and a.asinum=@2")
                    If oDcxn.ASIENT_ > 0 Then
                        oDcxn.NUMINT_ = Odm.NUMINT_
                        If Not oDcxn.Agregar Then Err.Raise(1, "DLL", "No se pudo agregar la regla de comprobante: " & oDcxn.NUMINT_.ToString)
                    End If

                Next
            Next
            Dim oven2 As New VENDEDORES(ENr)
            If ds.Tables.Contains("VENDEDORES") Then
                ' The movement's own seller is inserted only when its number is missing on the
                ' target.
                oven2.NUMERO_ = NNInt16(ds.Tables("VENDEDORES").Rows(0).Item("numero"))
                If Not oven2.Validar Then
                    oven2.SetProperty(ds.Tables("VENDEDORES").Rows(0))
                    If Not oven2.Agregar Then Err.Raise(1, "DLL", "No se pudo agregar el vendedor: " & oven2.NOMBRE_)
                End If
            End If

            ' Only the first row of each transport table is imported. Company, vehicle and driver
            ' are matched by CUIT, license plate and DNI before new ones are created.
            If ds.Tables("MOVTRANSPORTE").Rows.Count > 0 Then
                Dim oMovT As New MOVTRANSPORTE(ENr)
                oMovT.SetProperty(ds.Tables("MOVTRANSPORTE").Rows(0))
                Dim oEmpT As New TRANSPORTES(ENr)
                oEmpT.SetProperty(ds.Tables("TRANSPORTES").Rows(0))
                ' Clears any parameters left over from earlier queries, so this query gets only
                ' the one added next.
                ENr.db.ClearAllParameters()
                ENr.db.AddParameter("@1", oEmpT.CUIT_)
                oEmpT.CUENTA_ = ENr.db.GetNumber("select t.cuenta from transportes t where t.cuit=@1")
                If oEmpT.CUENTA_ = 0 Then
                    If Not oEmpT.Agregar Then Err.Raise(1, "DLL", "No se pudo crear la empresa de transporte.")
                End If
                Dim oVehi As New VEHICULOS(ENr)
                oVehi.SetProperty(ds.Tables("VEHICULOS").Rows(0))
                ENr.db.ClearAllParameters()
                ENr.db.AddParameter("@1", oVehi.PATCHA_)
                oVehi.NUMERO_ = NNInt16(ENr.db.GetNumber("select v.numero from vehiculos v where v.patcha=@1"))
                If oVehi.NUMERO_ = 0 Then
                    If Not oVehi.Agregar Then Err.Raise(1, "DLL", "No se pudo crear el vehiculo de transporte.")
                End If
                Dim oCho As New CHOFERES(ENr)
                oCho.SetProperty(ds.Tables("CHOFERES").Rows(0))
                ENr.db.ClearAllParameters()
                ENr.db.AddParameter("@1", oCho.DNI_)
                oCho.NUMERO_ = NNInt16(ENr.db.GetNumber("select c.numero from choferes c where c.dni=@1"))
                If oCho.NUMERO_ = 0 Then
                    If Not oCho.Agregar Then Err.Raise(1, "DLL", "No se pudo crear el chofer de transporte.")
                End If
                ' NUMINT_ is cleared so that the transport row is added as a new record. It is
                ' then linked to the new header and to the company, vehicle and driver ids
                ' resolved on the target.
                oMovT.NUMINT_ = 0
                oMovT.NUMMOV_ = Oc.NUMINT_
                oMovT.NUMTRA_ = oEmpT.CUENTA_
                oMovT.NUMVEH_ = oVehi.NUMERO_
                oMovT.NUMCHO_ = oCho.NUMERO_
                If Not oMovT.Agregar Then Err.Raise(1, "DLL", "No se pudo agregar el mov. de transporte. ")
            End If
            ENr.db.FinTransaccion()

            Return Oc.NUMINT_
        Catch exc As Exception
            ' The rollback does not undo generator values, so each generator is rewound by hand.
            ENr.db.RollbackTransaccion()
            ' The header generator is rewound only if it advanced by exactly one since the start
            ' of the call. If another session took ids in the meantime, the equality fails and the
            ' generator is left alone.
            If UltGen_ID_MovNoContables = ENr.db.Gen_ID("GEN_NOCON", 0) - 1 Then ENr.db.Gen_ID("GEN_NOCON", -1)
            ' For example, with a start of 500 and three lines generated, the current value is 503
            ' and regene is 3. Since 500 equals 503 - 3, the generator is moved back by 3. When
            ' regene is 0, the call changes nothing.
            If UltGen_ID_Det = ENr.db.Gen_ID("GEN_DETMOVNOCONART", 0) - regene Then ENr.db.Gen_ID("GEN_DETMOVNOCONART", -1 * regene)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Works in EN. It removes the movement's entry links and line links, and its serial links when
    ''' ConSeriales is set. Then it deletes the header, or only stamps FECANU_ when SoloAnular is
    ''' set. It returns True or throws after rolling back.
    ''' </summary>
    Public Function Elimino(ByVal NInt As Integer, Optional ByVal FecAnu As Date = Nothing, Optional ByVal SoloAnular As Boolean = False, Optional ByVal ConSeriales As Boolean = False) As Boolean
        Try
            EN.db.InicioTransaccion()
            Dim Mov As New MOVNOCONTABLES(EN)
            Mov.NUMINT_ = NInt
            ' A missing movement stops the call with source "CANCELAR" before anything is changed.
            If Not Mov.Validar Then Err.Raise(1, "CANCELAR", "Movimiento no existente: " & Mov.NUMINT_.ToString)
            Dim sSql As String
            EN.db.AddParameter("@1", Mov.NUMINT_)
            ' Entry links whose oricon is 1 are kept, and all other links of the movement's lines
            ' are deleted.
            sSql = "Delete From DETCONXNOCONXART Where numint in (select numint from detmovnoconart where numero=@1) " & _
                   " and coalesce(oricon,0)<>1 "
            If Not EN.db.Execute(sSql) Then Err.Raise(1, "DLL", "No se pudo eliminar el detalle de las aplicaciones por artículos !")
            EN.db.AddParameter("@1", Mov.NUMINT_)
            ' Each line is made to control itself again, which releases any link it had to another
            ' line.
            sSql = "update DETMOVNOCONART set ctrcom=numint Where numero=@1 "
            If Not EN.db.Execute(sSql) Then Err.Raise(1, "DLL", "No se pudo eliminar la aplicacion del detalle no contable !")

            If ConSeriales Then
                EN.db.AddParameter("@1", Mov.NUMINT_)
                sSql = "Delete From MOVSERIALESNOCON Where nocont in (select numint from detmovnoconart where numero=@1) "
                If Not EN.db.Execute(sSql) Then Err.Raise(1, "DLL", "No se pudo eliminar los seriales del detalle !")
            End If

            If Not SoloAnular Then
                If Not Mov.Eliminar Then Err.Raise(1, "DLL", "Error al eliminar la cabecera del movimiento no contable.")
            Else
                ' If FecAnu is not given, it holds Date's default value, and that value is what
                ' gets stored.
                Mov.FECANU_ = FecAnu
                If Not Mov.Modificar Then Err.Raise(1, "DLL", "Error al anular la cabecera del movimiento no contable.")
            End If
            EN.db.FinTransaccion()
            Return True
        Catch ex As Exception
            EN.db.RollbackTransaccion()
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Applies a newer copy of the DataSet onto the target header pkDest, which was already
    ''' imported, inside one ENr transaction. Lines missing from the DataSet are left as they are on
    ''' the target.
    ''' </summary>
    Public Function ModificoTran(ByRef ds As System.Data.DataSet, ByRef ENr As Entorno, ByVal pkDest As Integer) As Boolean
        Try
            ENr.db.InicioTransaccion()
            Dim Om As New MOVNOCONTABLES(ENr)
            Om.SetProperty(ds.Tables("MOVNOCONTABLES").Rows(0))
            Om.NUMORI_ = Om.NUMINT_
            ' The header takes pkDest as its id. CTACTE_ and RESPON_ are then reread from the
            ' stored target header, so the source ids from the DataSet never replace them.
            Om.NUMINT_ = pkDest

            ENr.db.AddParameter("@1", pkDest)
            Om.CTACTE_ = ENr.db.GetNumber("select m.ctacte from movnocontables m where m.numint=@1")
            Om.RESPON_ = NNInt16(ENr.db.GetNumber("select m.respon from movnocontables m where m.numint=@1"))
            If Not Om.Modificar Then Err.Raise(1, "DLL", "No se pudo modificar el comprobante: " & Om.COMPRO_ & "-" & Om.NROCOM_)

            Dim oDet As New DETMOVNOCONART(ENr)
            For Each RowDet As DataRow In ds.Tables("DETMOVNOCONART").Rows
                oDet.SetProperty(RowDet)
                ' The source line id is kept in TRANID_, then used to look up the matching target
                ' line across all headers that share this DEPORI_.
                oDet.TRANID_ = oDet.NUMINT_
                ENr.db.AddParameter("@1", oDet.NUMINT_)
                ENr.db.AddParameter("@2", Om.DEPORI_)
                oDet.NUMINT_ = ENr.db.GetNumber("select d.numint from detmovnoconart d inner join movnocontables m on d.numero=m.numint where m.depori=@2 and coalesce(d.tranid,0)=@1")
                ' For a line that was found, NUMERO_ attaches it to pkDest. Its CTRCOM is
                ' translated the same way as in SaveMovNoContables, falling back to the line's own
                ' id.
                If oDet.NUMINT_ > 0 Then
                    oDet.NUMERO_ = Om.NUMINT_
                    ENr.db.AddParameter("@1", oDet.CTRCOM_)
                    ENr.db.AddParameter("@2", Om.DEPORI_)
                    oDet.CTRCOM_ = ENr.db.GetNumber("select d.numint from detmovnoconart d inner join movnocontables m on d.numero=m.numint where m.depori=@2 and coalesce(d.tranid,0)=@1")
                    If oDet.CTRCOM_ = 0 Then oDet.CTRCOM_ = oDet.NUMINT_
                    If Not oDet.Modificar Then Err.Raise(1, "DLL", "No se pudo modificar el detalle: " & oDet.NUMINT_.ToString & " -> " & oDet.CODART_)
                Else
                    ' A line not seen before gets a new id that controls itself. This generator
                    ' call is not counted or rewound when a later step fails.
                    oDet.NUMINT_ = ENr.db.Gen_ID("GEN_DETMOVNOCONART", 1)
                    oDet.NUMERO_ = Om.NUMINT_
                    oDet.CTRCOM_ = oDet.NUMINT_
                    If Not oDet.Agregar Then Err.Raise(1, "DLL", "No se pudo agregar el detalle: " & oDet.NUMINT_.ToString & " -> " & oDet.CODART_)
                End If
            Next
            ENr.db.FinTransaccion()
            Return True
        Catch ex As Exception
            ENr.db.RollbackTransaccion()
            Throw
        End Try
    End Function
#End Region
#End Region

End Class
