' Copies, deletes and annuls accounting vouchers (an asiento with its comprobante header, lines
' and cheque, coupon, bank, serial and application records), and maintains the chart of accounts
' and the imputación accounts used by autoasiento. GetMovContable packs one voucher and the
' records it refers to into a DataSet whose table names are the contract read by SaveMovContables.
' SaveMovContables replays that DataSet into another Entorno inside one transaction, remapping
' keys through natural keys or the TRANDE/TRANID pair. Eliminar and Anular share the same cheque,
' coupon and application teardown, join a transaction the caller already opened, and recurse for
' the ARTSOBREFA counterpart. ImportPlan checks a delimited file of 12-character account codes and
' indents it with FormatoLineaPlan, GrabarPlan rebuilds plancuentas from a table of that shape,
' and GetImputaciones proposes accounts that PutImputaciones writes.
Imports Comunes.Enter.Util.Comunes

''' <summary>
''' Inherits MarshalByRefObject, so when an instance is reached across an application-domain or
''' remoting boundary, callers work through a proxy to this one object rather than a copy. Reads and
''' most writes go through the EN field; SaveMovContables writes its new rows through the ENr it is
''' given.
''' </summary>
Public Class Contable
  Inherits MarshalByRefObject

  ''' <summary>
  ''' Environment whose db member supplies the parameters, queries and transactions every data
  ''' method here relies on. It stays Nothing after the parameterless constructor, so it must be
  ''' assigned before calling anything other than FormatoLineaPlan or ExtractValor.
  ''' </summary>
  Public EN As Entorno

  ''' <summary>
  ''' Leaves EN unset; the caller has to fill the public EN field before using the data methods.
  ''' </summary>
  Public Sub New()

  End Sub

  Public Sub New(ByRef valEN As Entorno)
    EN = valEN
  End Sub

  Public Sub GetMovContable(ByVal nAsi As Integer, ByRef ds As DataSet, ByVal ConForaneas As Boolean)
    Dim aG As ZONAS
    Dim vG As VENDEDORES
    Dim catGt As CATEGORIAS
    Dim locGt As LOCALIDADES
    Dim vGt As VENDEDORES
    Dim zG As ZONAS
    Dim nArt As ARTICULOS
    Dim subrubro As SUBRUBROS_ART
    Dim rubro As RUBROS_ART
    Dim modeloG As MODELO
    Dim marcaG As MARCA
    Dim ubic As UBICACIONES_ART
    Dim actiG As ACTIVIDADES
    Dim catG As CATEGORIAS
    Dim locG As LOCALIDADES
    Dim cuG As CUENTAS
    Dim cuG2 As CUENTAS
    Dim actiGt As ACTIVIDADES
    Dim caG As CAJAS
    Dim megGt As CENTROS_COSTO
    Dim userG As USUARIOS
    Dim asi As ASIENTOS
    Dim DetAsi As DETASIENTOS
    Dim DetMovCon As DETMOVCONTABLES
    Dim MovCon As MOVCONTABLES
    Dim MovCai As ASIXCAJA
    Dim mCaG As MOVCAJAS
    Dim LisPreG As LISTAPRECIOS
    Dim cueBanG As CUEBANCOS
    Dim cueBanG2 As CUEBANCOS
    Dim cheques As CHEQUES3
    Dim movChe3G As MOVCHEQUES3
    Dim movcuponesG As MOVCUPONES
    Dim movBanG As MOVBANCOS
    Dim cheG As CHEQUESPRO
    Dim cheraG As CHEQUERAS
    Dim movchG As MOVCHEQUESPRO
    Dim cupG As CUPONES
    Dim movventG As MOVVENTAS
    Dim SerG As SERIALES
    Dim movSerG As MOVSERIALESCONTABLES
    Dim dApl As DETAPLICACIONES
    Dim DetRet As DETRETENCIONES
    Dim DetConNoc As DETCONXNOCONXART
    Dim DetNoc As NOCONXCON

    ' A passed DataSet is reused but emptied first; DataTableCollection.Add throws on a duplicate
    ' table name, so tables left from an earlier voucher would make the adds below fail.
    If ds Is Nothing Then
      ds = New DataSet
    Else
      ds.Tables.Clear()
    End If

    '*********************************************************************
    asi = New ASIENTOS(EN)
    asi.NUMERO_ = nAsi
    If asi.Validar Then
      'añade asiento
      ds.Tables.Add(asi.dt)
    Else
      ' Err.Raise surfaces as an exception, so no related table is loaded for a missing asiento.
      Err.Raise(1, "CANCELAR", "No se encontró el asiento: " & asi.NUMERO_.ToString)
    End If

    userG = New USUARIOS(EN)
    ' SaveMovContables matches the responsible user by login through this table.
    userG.NUMERO_ = asi.RESPON_
    ' An unmatched user adds no table; SaveMovContables checks Contains("USUARIOS") before using
    ' it, so this table is optional there.
    If userG.Validar Then
      ds.Tables.Add(userG.dt)
    End If

    DetAsi = New DETASIENTOS(EN)
    EN.db.AddParameter("@asi", asi.NUMERO_)
    DetAsi.Consultar(DetAsi.dt, "numero=@asi")
    ds.Tables.Add(DetAsi.dt)

    megGt = New CENTROS_COSTO(EN)
    EN.db.AddParameter("@asi", asi.NUMERO_)
    ' Cost centres are chosen through the cencos column of this asiento's lines, so only the
    ' centres the lines use travel with the voucher. The table is added even when empty because
    ' SaveMovContables loops over CENTROS_COSTO without checking that it exists.
    megGt.Consultar(megGt.dt, "numero in (select d.cencos from detasientos d where d.numero=@asi)")
    ds.Tables.Add(megGt.dt)

    '*********************************************************************
    MovCon = New MOVCONTABLES(EN)
    MovCon.ASIENT_ = asi.NUMERO_
    ' SaveMovContables reads ctacte, numtit and the header fields from the first row of
    ' MOVCONTABLES, so a voucher whose header is not found here cannot be saved later.
    If MovCon.Validar Then
      ds.Tables.Add(MovCon.dt)
    End If

    LisPreG = New LISTAPRECIOS(EN)
    LisPreG.NUMERO_ = MovCon.LISPRE_
    If LisPreG.Validar Then
      ds.Tables.Add(LisPreG.dt)
    End If

    DetMovCon = New DETMOVCONTABLES(EN)
    EN.db.AddParameter("@asi", asi.NUMERO_)
    ' Item lines are linked by asient; their codart values drive the optional article queries
    ' below, and SaveMovContables iterates this table unconditionally.
    DetMovCon.Consultar(DetMovCon.dt, "asient=@asi")
    ds.Tables.Add(DetMovCon.dt)

    ' Article data is loaded only on request. Each classification query walks detmovcontables to
    ' articulos and then to the parent table, so a line whose article sits in subrubro 7 pulls
    ' subrubro 7 and then that subrubro's rubro; marca is reached through the article's modelo the
    ' same way.
    If ConForaneas Then
      nArt = New ARTICULOS(EN)
      EN.db.AddParameter("@asi", asi.NUMERO_)
      nArt.Consultar(nArt.dt, "codigo in (select codart from detmovcontables where asient=@asi)")
      ds.Tables.Add(nArt.dt)

      subrubro = New SUBRUBROS_ART(EN)
      EN.db.AddParameter("@asi", asi.NUMERO_)
      subrubro.Consultar(subrubro.dt, "numero in (select a.subrub from detmovcontables d inner join articulos a on d.codart=a.codigo where d.asient=@asi)")
      ds.Tables.Add(subrubro.dt)

      rubro = New RUBROS_ART(EN)
      EN.db.AddParameter("@asi", asi.NUMERO_)
      rubro.Consultar(rubro.dt, "numero in (select s.rubro from detmovcontables d inner join articulos a on d.codart=a.codigo inner join subrubros_art s on a.subrub=s.numero where d.asient=@asi)")
      ds.Tables.Add(rubro.dt)

      modeloG = New MODELO(EN)
      EN.db.AddParameter("@asi", asi.NUMERO_)
      modeloG.Consultar(modeloG.dt, "numero in (select a.modelo from detmovcontables d inner join articulos a on d.codart=a.codigo where d.asient=@asi)")
      ds.Tables.Add(modeloG.dt)

      marcaG = New MARCA(EN)
      EN.db.AddParameter("@asi", asi.NUMERO_)
      marcaG.Consultar(marcaG.dt, "numero in (select m.marca from detmovcontables d inner join articulos a on d.codart=a.codigo inner join modelo m on a.modelo=m.numero where d.asient=@asi)")
      ds.Tables.Add(marcaG.dt)

      ubic = New UBICACIONES_ART(EN)
      EN.db.AddParameter("@asi", asi.NUMERO_)
      ubic.Consultar(ubic.dt, "numero in (select a.ubicac from detmovcontables d inner join articulos a on d.codart=a.codigo where d.asient=@asi)")
      ds.Tables.Add(ubic.dt)

    End If

    ' The counterpart account (CTACTE_) and its lookup records follow; SaveMovContables uses the
    ' first row of each of these tables when it has to create the account in the target.
    cuG = New CUENTAS(EN)
    cuG.NUMINT_ = MovCon.CTACTE_
    If cuG.Validar Then
      ds.Tables.Add(cuG.dt)
    End If

    actiG = New ACTIVIDADES(EN)
    actiG.NUMERO_ = cuG.ACTIVI_
    If actiG.Validar Then
      ds.Tables.Add(actiG.dt)
    End If

    catG = New CATEGORIAS(EN)
    catG.NUMERO_ = cuG.CATEGO_
    If catG.Validar Then
      ds.Tables.Add(catG.dt)
    End If

    locG = New LOCALIDADES(EN)
    locG.NUMERO_ = cuG.LOCALI_
    If locG.Validar Then
      ds.Tables.Add(locG.dt)
    End If

    vG = New VENDEDORES(EN)
    vG.NUMERO_ = cuG.VENDED_
    If vG.Validar Then
      ' Renamed because the sale vendors loaded further down are read back under the VENDEDORES
      ' name, and a DataSet cannot hold two tables with the same name; SaveMovContables reads the
      ' account's own vendor from VENPER.
      vG.dt.TableName = "VENPER"
      ds.Tables.Add(vG.dt)
    End If

    aG = New ZONAS(EN)
    aG.NUMERO_ = cuG.ZONA_
    If aG.Validar Then
      ds.Tables.Add(aG.dt)
    End If

    cuG2 = New CUENTAS(EN)
    cuG2.NUMINT_ = MovCon.NUMTIT_
    ' The titular tables are loaded only when the holder differs from the account.
    ' SaveMovContables repeats the same ctacte/numtit comparison before reading TIT_CUENTAS, so
    ' the two conditions must stay in step. The TIT_ prefix keeps these tables apart from the
    ' account's own CUENTAS, ACTIVIDADES, CATEGORIAS, LOCALIDADES and ZONAS.
    If MovCon.CTACTE_ <> MovCon.NUMTIT_ Then
      If cuG2.Validar Then
        cuG2.dt.TableName = "TIT_" & cuG2.dt.TableName
        ds.Tables.Add(cuG2.dt)
      End If

      actiGt = New ACTIVIDADES(EN)
      actiGt.NUMERO_ = cuG2.ACTIVI_
      If actiGt.Validar Then
        actiGt.dt.TableName = "TIT_" & actiGt.dt.TableName
        ds.Tables.Add(actiGt.dt)
      End If

      catGt = New CATEGORIAS(EN)
      catGt.NUMERO_ = cuG2.CATEGO_
      If catGt.Validar Then
        catGt.dt.TableName = "TIT_" & catGt.dt.TableName
        ds.Tables.Add(catGt.dt)
      End If

      locGt = New LOCALIDADES(EN)
      locGt.NUMERO_ = cuG2.LOCALI_
      If locGt.Validar Then
        locGt.dt.TableName = "TIT_" & locGt.dt.TableName
        ds.Tables.Add(locGt.dt)
      End If

      vGt = New VENDEDORES(EN)
      vGt.NUMERO_ = cuG2.VENDED_
      If vGt.Validar Then
        vGt.dt.TableName = "TIT_VENPER"
        ds.Tables.Add(vGt.dt)
      End If

      zG = New ZONAS(EN)
      zG.NUMERO_ = cuG2.ZONA_
      If zG.Validar Then
        zG.dt.TableName = "TIT_" & zG.dt.TableName
        ds.Tables.Add(zG.dt)
      End If
    End If

    MovCai = New ASIXCAJA(EN)
    EN.db.AddParameter("@asi", asi.NUMERO_)
    MovCai.Consultar(MovCai.dt, "asient=@asi")
    ' Cash data is optional: ASIXCAJA is added only when it has rows, and SaveMovContables tests
    ' for it with Contains. MOVCAJAS and CAJAS are taken from the first ASIXCAJA row only, so a
    ' voucher spread over several turnos still carries one turno and one caja.
    If MovCai.dt.Rows.Count > 0 Then
      ds.Tables.Add(MovCai.dt)

      mCaG = New MOVCAJAS(EN)
      mCaG.NROMOV_ = NNInt32(MovCai.dt.Rows(0)("nromov"))
      If mCaG.Validar Then
        ds.Tables.Add(mCaG.dt)
      End If
      caG = New CAJAS(EN)
      caG.NUMERO_ = mCaG.NROCAJ_
      If caG.Validar Then
        ds.Tables.Add(caG.dt)
      End If

    End If

    '*********************************************************************

    'Cheques 3ros
    cheques = New CHEQUES3(EN)
    EN.db.AddParameter("@asi", asi.NUMERO_)
    ' Third-party cheques are selected through their movements on this asiento; SaveMovContables
    ' filters CHEQUES3 by the NUMINT of each MOVCHEQUES3 row and reads DefaultView(0), so every
    ' movement loaded below needs its cheque in this table.
    cheques.Consultar(cheques.dt, "numint in (select m.numint from movcheques3 m where m.asient=@asi)")
    ds.Tables.Add(cheques.dt)
    'Mov.Cheques
    movChe3G = New MOVCHEQUES3(EN)
    EN.db.AddParameter("@asi", asi.NUMERO_)
    movChe3G.Consultar(movChe3G.dt, "asient=@asi")
    ds.Tables.Add(movChe3G.dt)

    'Ctas.Bancarias
    cueBanG = New CUEBANCOS(EN)
    EN.db.AddParameter("@asi", asi.NUMERO_)
    ' Bank accounts owning the chequeras of the own cheques moved on this asiento;
    ' SaveMovContables walks this table for own cheques and filters CHEQUERAS by each account's
    ' source number.
    cueBanG.Consultar(cueBanG.dt, "numero in (select c.cuenta from chequeras c inner join movchequespro m on m.cheque=c.numero where m.asient=@asi) ")
    ds.Tables.Add(cueBanG.dt)

    'Chequeras
    cheraG = New CHEQUERAS(EN)
    EN.db.AddParameter("@asi", asi.NUMERO_)
    cheraG.Consultar(cheraG.dt, "numero in (select m.cheque from movchequespro m where m.asient=@asi) ")
    ds.Tables.Add(cheraG.dt)

    'Chequespro
    cheG = New CHEQUESPRO(EN)
    EN.db.AddParameter("@asi", asi.NUMERO_)
    cheG.Consultar(cheG.dt, "cheque in (select m.cheque from movchequespro m where m.asient=@asi) and numero in (select m.numero from movchequespro m where m.asient=@asi) ")
    ds.Tables.Add(cheG.dt)

    'MovCheques
    movchG = New MOVCHEQUESPRO(EN)
    EN.db.AddParameter("@asi", asi.NUMERO_)
    movchG.Consultar(movchG.dt, "asient=@asi")
    ds.Tables.Add(movchG.dt)

    'Ctas.Bancarias
    cueBanG2 = New CUEBANCOS(EN)
    EN.db.AddParameter("@asi", asi.NUMERO_)
    cueBanG2.Consultar(cueBanG2.dt, "numero in (select m.numero from movbancos m where m.asient=@asi) ")
    ' The suffix separates the accounts reached through movbancos from the CUEBANCOS table above;
    ' SaveMovContables iterates CUEBANCOS2 when copying bank movements.
    cueBanG2.dt.TableName &= "2"
    ds.Tables.Add(cueBanG2.dt)

    'Mov.Bancarios
    movBanG = New MOVBANCOS(EN)
    EN.db.AddParameter("@asi", asi.NUMERO_)
    movBanG.Consultar(movBanG.dt, "asient=@asi")
    ds.Tables.Add(movBanG.dt)


    'Tarjetas de credito
    cupG = New CUPONES(EN)
    EN.db.AddParameter("@asi", asi.NUMERO_)
    ' On save, each MOVCUPONES row looks up its coupon here by NUMINT.
    cupG.Consultar(cupG.dt, "numint in (select m.numint from movcupones m where m.asient=@asi)")
    ds.Tables.Add(cupG.dt)

    'Mov. de cupones
    movcuponesG = New MOVCUPONES(EN)
    EN.db.AddParameter("@asi", asi.NUMERO_)
    movcuponesG.Consultar(movcuponesG.dt, "asient=@asi")
    ds.Tables.Add(movcuponesG.dt)

    'Aplicaciones
    dApl = New DETAPLICACIONES(EN)
    EN.db.AddParameter("@asi", asi.NUMERO_)
    ' Aplicaciones are loaded where this asiento is the origen; their destin values stay as source
    ' asiento numbers and are translated when saved.
    dApl.Consultar(dApl.dt, "origen=@asi")
    ds.Tables.Add(dApl.dt)

    'Rel. Seriales con Asientos
    movSerG = New MOVSERIALESCONTABLES(EN)
    EN.db.AddParameter("@asi", asi.NUMERO_)
    movSerG.Consultar(movSerG.dt, "asient=@asi")
    ds.Tables.Add(movSerG.dt)

    'Seriales de Articulos
    SerG = New SERIALES(EN)
    EN.db.AddParameter("@asi", asi.NUMERO_)
    ' Serials are reached through movserialescontables.nroser; on save each is matched in the
    ' target by its serial text, not by NUMINT.
    SerG.Consultar(SerG.dt, "numint in (select ms.nroser from movserialescontables ms where ms.asient=@asi)")
    ds.Tables.Add(SerG.dt)

    'Rel. Vendedores con Asientos
    movventG = New MOVVENTAS(EN)
    EN.db.AddParameter("@asi", asi.NUMERO_)
    movventG.Consultar(movventG.dt, "asient=@asi")
    ds.Tables.Add(movventG.dt)

    'Vendedores
    vG = New VENDEDORES(EN)
    EN.db.AddParameter("@asi", asi.NUMERO_)
    ' Vendors named by movventas go in under the table's own name, distinct from the VENPER table
    ' above; vG is reused here, but the earlier table is already in ds.
    vG.Consultar(vG.dt, "numero in (select vended from movventas where asient=@asi)")
    ds.Tables.Add(vG.dt)

    DetConNoc = New DETCONXNOCONXART(EN)
    EN.db.AddParameter("@asi", asi.NUMERO_)
    ' Rules linking this voucher to non-accounting vouchers: DETCONXNOCONXART by asient here and
    ' NOCONXCON by numcon next; both are remapped through movnocontables on save.
    DetConNoc.Consultar(DetConNoc.dt, "asient=@asi")
    ds.Tables.Add(DetConNoc.dt)

    DetNoc = New NOCONXCON(EN)
    EN.db.AddParameter("@asi", asi.NUMERO_)
    DetNoc.Consultar(DetNoc.dt, "numcon=@asi")
    ds.Tables.Add(DetNoc.dt)

    DetRet = New DETRETENCIONES(EN)
    EN.db.AddParameter("@asi", asi.NUMERO_)
    DetRet.Consultar(DetRet.dt, "asient=@asi")
    ds.Tables.Add(DetRet.dt)

  End Sub

  ''' <summary>
  ''' Copies a voucher loaded by GetMovContable into the database of ENr as a new voucher, inside
  ''' one transaction, and returns the new voucher number. Source records are matched in the
  ''' target by natural keys (login, CUIT, names, serial text) or by the pair TRANDE/TRANID,
  ''' holding the source ASIDEP_ and the source key; missing ones are added. USUARIOS and
  ''' LISTAPRECIOS are optional; CUENTAS, MOVCONTABLES and ASIENTOS must each have a first row, and the list
  ''' tables read unconditionally must exist in ds. Any failure rolls everything back and
  ''' rethrows.
  ''' </summary>
  Public Function SaveMovContables(ByRef ds As DataSet, ByRef ENr As Entorno) As Integer
    Dim asi As ASIENTOS
    Dim MovCai As ASIXCAJA
    Dim cueBanG As CUEBANCOS
    Dim mCeCo As CENTROS_COSTO
    Dim cheques As CHEQUES3
    Dim DetNoC As NOCONXCON
    Dim compro As COMPROBANTES
    Dim cuG As CUENTAS
    Dim cupG As CUPONES
    Dim DetAsi As DETASIENTOS
    Dim dApl As DETAPLICACIONES
    Dim DetCNC As DETCONXNOCONXART
    Dim DetMovCon As DETMOVCONTABLES
    Dim lpG As LISTAPRECIOS
    Dim movChe3G As MOVCHEQUES3
    Dim movcuponesG As MOVCUPONES
    Dim MovCon As MOVCONTABLES
    Dim movSerG As MOVSERIALESCONTABLES
    Dim movventG As MOVVENTAS
    Dim detRetG As DETRETENCIONES
    Dim SerG As SERIALES
    Dim taG As CUENTAS

    Dim userG As USUARIOS
    Dim drcactiG As ACTIVIDADES
    Dim drCatG As CATEGORIAS
    Dim drloc As LOCALIDADES
    Dim drvenG As VENDEDORES
    Dim drzG As ZONAS
    Dim drTActiG As ACTIVIDADES
    Dim drTCatG As CATEGORIAS
    Dim drTLocG As LOCALIDADES
    Dim drTVeG As VENDEDORES
    Dim drTZonaG As ZONAS
    Dim drArt As ARTICULOS
    Dim drmarca As MARCA
    Dim drmodelo As MODELO
    Dim drRubroArt As RUBROS_ART
    Dim drSubRubroArt As SUBRUBROS_ART
    Dim drUbic As UBICACIONES_ART
    Dim dri As DataRow
    Dim drci As CAJAS
    Dim drmci As MOVCAJAS
    Dim dri2 As DataRow
    Dim drdr As DataRowView
    Dim drMovCBan2 As DataRowView
    Dim movbanG As MOVBANCOS
    Dim dr3 As DataRow
    Dim drNoc As DataRow
    Dim ex As Exception
    Dim drMovTar As DataRow
    Dim nGEN As Long

    ' The GEN_ASI value is read with step 0 before anything is written, so the catch block can
    ' tell whether exactly one number was taken since and step the generator back.
    nGEN = ENr.db.Gen_ID("GEN_ASI", 0)

    Try
      ENr.db.InicioTransaccion()

      'Busco el usuario responsable del asiento
      userG = New USUARIOS(ENr)
      If ds.Tables.Contains("USUARIOS") Then
        userG.SetProperty(ds.Tables("USUARIOS").Rows(0))
        ENr.db.AddParameter("@1", userG.LOGIN_)
        ' Match is by login only; a login not found in the target adds the source user.
        ' userG.NUMERO_ later becomes the new asiento's RESPON_, and it is not set here when ds
        ' has no USUARIOS table.
        userG.NUMERO_ = ENr.db.GetNumber("select numero from usuarios where login=@1")
        If userG.NUMERO_ = 0 Then
          If Not userG.Agregar Then
            Err.Raise(1, "DLL", "No se pudo agregar el usuario responsable: " & userG.NOMBRE_)
          End If
        End If
      End If

      '* Centros de costo
      mCeCo = New CENTROS_COSTO(ENr)
      ' Each source centre is loaded into mCeCo and added only when Validar does not find it. The
      ' cencos values on the copied DETASIENTOS lines are not remapped, so those lines rely on the
      ' numbers kept here.
      For Each drCeco As DataRow In ds.Tables("CENTROS_COSTO").Rows
        mCeCo.SetProperty(drCeco)
        If Not mCeCo.Validar Then
          If Not mCeCo.Agregar Then
            Err.Raise(1, "DLL", "Error al agregar el centro de costo: " & drCeco("nombre").ToString)
          End If
        End If
      Next

      'Lista de precios
      lpG = New LISTAPRECIOS(ENr)
      If ds.Tables.Contains("LISTAPRECIOS") Then
        lpG.SetProperty(ds.Tables("LISTAPRECIOS").Rows(0))
        If Not lpG.Validar Then
          If Not lpG.Agregar Then
            Err.Raise(1, "DLL", "Error al agregar la lista de precio: " & lpG.DESCRI_)
          End If
        End If
      End If

      'Cliente/Prov.
      cuG = New CUENTAS(ENr)
      cuG.SetProperty(ds.Tables("CUENTAS").Rows(0))
      'busco la cta.
      ENr.db.AddParameter("@1", cuG.TIPO_)
      ' Account matching: with IDENTI_ 1 and a non-empty CUIT the key is tipo + regiva + CUIT;
      ' otherwise it is tipo + name + address + phone, with a null address or phone in the target
      ' compared as ''. A row with IDENTI_ 2 therefore falls to the name key even when it carries
      ' a CUIT. "first 1" takes a single match when several exist.
      If cuG.IDENTI_ = 1 And cuG.CUIT_.Length > 0 Then
        ENr.db.AddParameter("@2", cuG.REGIVA_)
        ENr.db.AddParameter("@3", cuG.CUIT_)
        cuG.NUMINT_ = ENr.db.GetNumber("select first 1 numint from cuentas where tipo=@1 and regiva=@2 and cuit=@3 ")
      Else
        ENr.db.AddParameter("@4", cuG.NOMBRE_)
        ENr.db.AddParameter("@5", cuG.DOMICI_)
        ENr.db.AddParameter("@6", cuG.TELEFO_)
        cuG.NUMINT_ = ENr.db.GetNumber("select first 1 numint from cuentas where tipo=@1 and nombre=@4 and coalesce(domici,'')=@5 and coalesce(telefo,'')=@6 ")
      End If
      ' No match: the activity, category, locality, vendor and zone are checked by the source
      ' numbers the account carries, and any missing one is created from the first row of the
      ' matching source table (the vendor from VENPER) before the account itself is added.
      If cuG.NUMINT_ = 0 Then
        'actividad
        drcactiG = New ACTIVIDADES(ENr)
        drcactiG.NUMERO_ = cuG.ACTIVI_
        If Not drcactiG.Validar Then
          drcactiG.SetProperty(ds.Tables("ACTIVIDADES").Rows(0))
          If Not drcactiG.Agregar Then
            Err.Raise(1, "DLL", "No se pudo agregar la actividad: " & drcactiG.NOMBRE_)
          End If
        End If
        'categoria
        drCatG = New CATEGORIAS(ENr)
        drCatG.NUMERO_ = cuG.CATEGO_
        If Not drCatG.Validar Then
          drCatG.SetProperty(ds.Tables("CATEGORIAS").Rows(0))
          If Not drCatG.Agregar Then
            Err.Raise(1, "DLL", "No se pudo agregar la categoria: " & drCatG.NOMBRE_)
          End If
        End If
        'localidad
        drloc = New LOCALIDADES(ENr)
        drloc.NUMERO_ = cuG.LOCALI_
        If Not drloc.Validar Then
          drloc.SetProperty(ds.Tables("LOCALIDADES").Rows(0))
          If Not drloc.Agregar Then
            Err.Raise(1, "DLL", "No se pudo agregar la localidad: " & drloc.NOMBRE_)
          End If
        End If
        'Vendedor
        drvenG = New VENDEDORES(ENr)
        drvenG.NUMERO_ = cuG.VENDED_
        If Not drvenG.Validar Then
          drvenG.SetProperty(ds.Tables("VENPER").Rows(0))
          If Not drvenG.Agregar Then
            Err.Raise(1, "DLL", "No se pudo agregar el vendedor: " & drvenG.NOMBRE_)
          End If
        End If
        'Zona
        drzG = New ZONAS(ENr)
        drzG.NUMERO_ = cuG.ZONA_
        If Not drzG.Validar Then
          drzG.SetProperty(ds.Tables("ZONAS").Rows(0))
          If Not drzG.Agregar Then
            Err.Raise(1, "DLL", "No se pudo agregar la zona: " & drzG.NOMBRE_)
          End If
        End If
        ENr.db.AddParameter("@1", cuG.TIPO_)
        ' The new account number is the highest number within its tipo plus one, so a maximum of
        ' 57 gives 58; a result of 0 from the query starts at 1. MovCon later takes cuG.NUMINT_,
        ' still 0 at this point, so the key has to come back from Agregar.
        cuG.NUMERO_ = ENr.db.GetNumber("select max(numero) from cuentas where tipo=@1 ") + 1
        If Not cuG.Agregar Then
          Err.Raise(1, "DLL", "No se pudo agregar la cta.cte.: " & cuG.NOMBRE_)
        End If
      End If

      '* Titular
      taG = New CUENTAS(ENr)
      ' Same comparison GetMovContable used to decide whether the TIT_ tables exist; when ctacte
      ' equals numtit, the holder is the account just matched or created.
      If CInt(ds.Tables("MOVCONTABLES").Rows(0)("ctacte")) <> CInt(ds.Tables("MOVCONTABLES").Rows(0)("numtit")) Then
        taG.SetProperty(ds.Tables("TIT_CUENTAS").Rows(0))
        'Titular
        ENr.db.AddParameter("@1", taG.TIPO_)
        ' Same matching keys and creation steps as for the account above, reading from the TIT_
        ' tables.
        If taG.IDENTI_ = 1 And taG.CUIT_.Length > 0 Then
          ENr.db.AddParameter("@2", taG.REGIVA_)
          ENr.db.AddParameter("@3", taG.CUIT_)
          taG.NUMINT_ = ENr.db.GetNumber("select first 1 numint from cuentas where tipo=@1 and regiva=@2 and cuit=@3 ")
        Else
          ENr.db.AddParameter("@4", taG.NOMBRE_)
          ENr.db.AddParameter("@5", taG.DOMICI_)
          ENr.db.AddParameter("@6", taG.TELEFO_)
          taG.NUMINT_ = ENr.db.GetNumber("select first 1 numint from cuentas where tipo=@1 and nombre=@4 and coalesce(domici,'')=@5 and coalesce(telefo,'')=@6 ")
        End If
        'No existe la cta ?
        If taG.NUMINT_ = 0 Then
          'actividad
          drTActiG = New ACTIVIDADES(ENr)
          drTActiG.NUMERO_ = taG.ACTIVI_
          If Not drTActiG.Validar Then
            drTActiG.SetProperty(ds.Tables("TIT_ACTIVIDADES").Rows(0))
            If Not drTActiG.Agregar Then
              Err.Raise(1, "DLL", "No se pudo agregar la actividad: " & drTActiG.NOMBRE_)
            End If
          End If
          'categoria
          drTCatG = New CATEGORIAS(ENr)
          drTCatG.NUMERO_ = taG.CATEGO_
          If Not drTCatG.Validar Then
            drTCatG.SetProperty(ds.Tables("TIT_CATEGORIAS").Rows(0))
            If Not drTCatG.Agregar Then
              Err.Raise(1, "DLL", "No se pudo agregar la categoria: " & drTCatG.NOMBRE_)
            End If
          End If
          'localidad
          drTLocG = New LOCALIDADES(ENr)
          drTLocG.NUMERO_ = taG.LOCALI_
          If Not drTLocG.Validar Then
            drTLocG.SetProperty(ds.Tables("TIT_LOCALIDADES").Rows(0))
            If Not drTLocG.Agregar Then
              Err.Raise(1, "DLL", "No se pudo agregar la localidad: " & drTLocG.NOMBRE_)
            End If
          End If
          'Vendedor
          drTVeG = New VENDEDORES(ENr)
          drTVeG.NUMERO_ = taG.VENDED_
          If Not drTVeG.Validar Then
            drTVeG.SetProperty(ds.Tables("TIT_VENPER").Rows(0))
            If Not drTVeG.Agregar Then
              Err.Raise(1, "DLL", "No se pudo agregar el vendedor: " & drTVeG.NOMBRE_)
            End If
          End If
          'Zona
          drTZonaG = New ZONAS(ENr)
          drTZonaG.NUMERO_ = taG.ZONA_
          If Not drTZonaG.Validar Then
            drTZonaG.SetProperty(ds.Tables("TIT_ZONAS").Rows(0))
            If Not drTZonaG.Agregar Then
              Err.Raise(1, "DLL", "No se pudo agregar la zona: " & drTZonaG.NOMBRE_)
            End If
          End If
          ENr.db.AddParameter("@1", taG.TIPO_)
          taG.NUMERO_ = ENr.db.GetNumber("select max(numero) from cuentas where tipo=@1 ") + 1
          If Not taG.Agregar Then
            Err.Raise(1, "DLL", "No se pudo agregar el titular: " & taG.NOMBRE_)
          End If
        End If
      Else
        taG.NUMINT_ = cuG.NUMINT_
      End If

      'Alta del asiento
      asi = New ASIENTOS(ENr)
      ' The source number is kept in ASINUM_ and NUMERO_ is cleared before Agregar; ASIDEP_ stays
      ' as loaded. The ASIDEP_/ASINUM_ pair is what the later lookups on asientos use to find
      ' vouchers copied earlier from the same source. Every child row below is attached to
      ' asi.NUMERO_ as read after Agregar, and that value is returned.
      asi.SetProperty(ds.Tables("ASIENTOS").Rows(0))
      asi.ASINUM_ = asi.NUMERO_
      asi.NUMERO_ = 0
      asi.RESPON_ = userG.NUMERO_

      If Not asi.Agregar Then
        Err.Raise(1, "", "Error al agregar el Asiento.")
      End If
      '* Detalle del asiento
      DetAsi = New DETASIENTOS(ENr)
      ' Lines keep their own fields, account codes and cencos included, and only take the new
      ' asiento number.
      For Each drDetAsi As DataRow In ds.Tables("DETASIENTOS").Rows
        DetAsi.SetProperty(drDetAsi)
        DetAsi.NUMERO_ = asi.NUMERO_
        If Not DetAsi.Agregar Then
          Err.Raise(1, "", "Error al agregar el detalle del asiento: " & DetAsi.REGLON_.ToString & "-" & DetAsi.CUENTA_)
        End If
      Next

      'Cabecera COMPROBANTE
      MovCon = New MOVCONTABLES(ENr)
      ' The header takes the new asiento and the target keys of account and holder; the other
      ' fields, COMPRO_ among them, are copied as loaded.
      MovCon.SetProperty(ds.Tables("MOVCONTABLES").Rows(0))

      MovCon.ASIENT_ = asi.NUMERO_
      MovCon.CTACTE_ = cuG.NUMINT_
      MovCon.NUMTIT_ = taG.NUMINT_
      If Not MovCon.Agregar Then
        Err.Raise(1, "", "Error al agregar la cabecera del comprobante: " & MovCon.COMPRO_ & "-" & MovCon.NROCOM_)
      End If


      'DETALLE DE COMPROBANTE
      DetMovCon = New DETMOVCONTABLES(ENr)

      For Each drDetMovCon As DataRow In ds.Tables("DETMOVCONTABLES").Rows
        DetMovCon.SetProperty(drDetMovCon)

        ' ARTICULOS exists only when GetMovContable ran with ConForaneas; without it, item lines
        ' are copied with CODART_ untouched. With it, the row is found by a RowFilter on CODIGO,
        ' and DefaultView(0) throws when the code is absent, which aborts the save and rolls it
        ' back.
        If ds.Tables.Contains("ARTICULOS") Then
          drArt = New ARTICULOS(ENr)
          ds.Tables("ARTICULOS").DefaultView.RowFilter = "CODIGO='" & DetMovCon.CODART_ & "'"
          drArt.SetProperty(ds.Tables("ARTICULOS").DefaultView(0).Row)
          If Not drArt.Validar Then
            drSubRubroArt = New SUBRUBROS_ART(ENr)
            drRubroArt = New RUBROS_ART(ENr)
            drmodelo = New MODELO(ENr)
            drmarca = New MARCA(ENr)
            drUbic = New UBICACIONES_ART(ENr)
            ' The parents of a missing article are read from the source tables by the numbers it
            ' carries: subrubro then its rubro, modelo then its marca, and the ubicación. All
            ' filters are applied before any insert, and the inserts go parents first (rubro,
            ' subrubro, marca, modelo, ubicación) with the article last.
            ds.Tables("SUBRUBROS_ART").DefaultView.RowFilter = "NUMERO=" & drArt.SUBRUB_.ToString
            drSubRubroArt.SetProperty(ds.Tables("SUBRUBROS_ART").DefaultView(0).Row)
            ds.Tables("RUBROS_ART").DefaultView.RowFilter = "NUMERO=" & drSubRubroArt.RUBRO_.ToString
            drRubroArt.SetProperty(ds.Tables("RUBROS_ART").DefaultView(0).Row)
            ds.Tables("MODELO").DefaultView.RowFilter = "NUMERO=" & drArt.MODELO_.ToString
            drmodelo.SetProperty(ds.Tables("MODELO").DefaultView(0).Row)
            ds.Tables("MARCA").DefaultView.RowFilter = "NUMERO=" & drmodelo.MARCA_.ToString
            drmarca.SetProperty(ds.Tables("MARCA").DefaultView(0).Row)
            ds.Tables("UBICACIONES_ART").DefaultView.RowFilter = "NUMERO=" & drArt.UBICAC_.ToString
            drUbic.SetProperty(ds.Tables("UBICACIONES_ART").DefaultView(0).Row)

            If Not drRubroArt.Validar Then
              If Not drRubroArt.Agregar Then
                Err.Raise(1, "", "Error al agregar el rubro " & drRubroArt.NOMBRE_)
              End If
            End If
            If Not drSubRubroArt.Validar Then
              If Not drSubRubroArt.Agregar Then
                Err.Raise(1, "", "Error al agregar el subrubro " & drSubRubroArt.NOMBRE_)
              End If
            End If
            If Not drmarca.Validar Then
              If Not drmarca.Agregar Then
                Err.Raise(1, "", "Error al agregar la marca " & drmarca.NOMBRE_)
              End If
            End If
            If Not drmodelo.Validar Then
              If Not drmodelo.Agregar Then
                Err.Raise(1, "", "Error al agregar el modelo " & drmodelo.NOMBRE_)
              End If
            End If
            If Not drUbic.Validar Then
              If Not drUbic.Agregar Then
                Err.Raise(1, "", "Error al agregar la ubicacion " & drUbic.NOMBRE_)
              End If
            End If

            If Not drArt.Agregar Then
              Err.Raise(1, "", "Error al agregar el articulo " & drArt.CODIGO_ & "-" & drArt.DESCRI_)
            End If
          End If
        End If
        'RUT x ASIENTOS
        If DetMovCon.ASIENT_ <> DetMovCon.CTRASI_ Then
          ENr.db.AddParameter("@1", asi.ASIDEP_)
          ENr.db.AddParameter("@2", DetMovCon.CTRASI_)
          DetMovCon.CTRASI_ = ENr.db.GetNumber("select a.numero from asientos a where a.asidep=@1 and a.asinum=@2 ")
          If DetMovCon.CTRASI_ = 0 Then
            DetMovCon.CTRASI_ = DetMovCon.ASIENT_
          End If
        Else
          DetMovCon.CTRASI_ = asi.NUMERO_
        End If

        DetMovCon.ASIENT_ = asi.NUMERO_
        If Not DetMovCon.Agregar Then
          Err.Raise(1, "", "Error al agregar el item: " & DetMovCon.CODART_ & "-" & DetMovCon.DESCRI_)
        End If
      Next


      'Asientos x caja
      MovCai = New ASIXCAJA(ENr)

      ' Each ASIXCAJA row is attached to a caja and turno built from the first CAJAS and MOVCAJAS
      ' rows, so all rows share them. The caja keeps its source number and is added only when
      ' Validar does not find it.
      If ds.Tables.Contains("ASIXCAJA") Then
        For Each dri In ds.Tables("ASIXCAJA").Rows

          'busco PK de la caja
          drci = New CAJAS(ENr)
          drci.NUMERO_ = CShort(ds.Tables("CAJAS").Rows(0)("numero"))
          'busco el turno de caja
          If Not drci.Validar Then
            drci.SetProperty(ds.Tables("CAJAS").Rows(0))
            If Not drci.Agregar Then
              Err.Raise(1, "DLL", "No se pudo agregar la caja: " & drci.NOMBRE_)
            End If
          End If

          drmci = New MOVCAJAS(ENr)
          'setteo solo para con el PK del turno de caja
          drmci.SetProperty(ds.Tables("MOVCAJAS").Rows(0))
          ' Parameters left pending by earlier calls are cleared so the turno lookup receives
          ' exactly these three.
          ENr.db.ClearAllParameters()
          ENr.db.AddParameter("@1", drci.NUMERO_)
          ENr.db.AddParameter("@2", drmci.FECAPE_)
          ENr.db.AddParameter("@3", drmci.HORAPE_)

          ' The turno is identified by caja number, opening date and opening time, and the highest
          ' matching nromov is taken. With no match a turno is added from the source row with
          ' NROMOV_ 0, and the value held afterwards is what MovCai receives.
          drmci.NROMOV_ = ENr.db.GetNumber("select max(nromov) from movcajas where nrocaj=@1 and fecape=@2 and horape=@3")
          'no existe turno de caja?
          If drmci.NROMOV_ = 0 Then
            drmci.NROMOV_ = 0 'x defecto
            If Not drmci.Agregar Then
              Err.Raise(1, "DLL", "No se pudo agregar el turno de caja x defecto.")
            End If
          End If

          MovCai.SetProperty(dri)
          MovCai.ASIENT_ = asi.NUMERO_
          ' MovCai.NROMOV_ keeps the last value set here and becomes CAJA_ on the MOVCHEQUES3 and
          ' MOVCUPONES rows written later; without an ASIXCAJA table it keeps whatever a new
          ' ASIXCAJA holds.
          MovCai.NROMOV_ = drmci.NROMOV_

          If Not MovCai.Agregar Then
            Err.Raise(1, "", "Error al agregar el asiento x caja.")
          End If

        Next
      End If

      'Valido el tipo de comprobante
      compro = New COMPROBANTES(EN)
      ' compro.TIPO_ selects the branches below: 4 creates third-party cheques and coupons, 1
      ' creates coupons only, 5 looks both up among records created by an earlier copy and also
      ' copies own cheques, and 2 sets the supplier on new serials. The result of Validar is not
      ' tested; TIPO_ is read as it stands.
      compro.CODIGO_ = MovCon.COMPRO_
      compro.Validar()
      'Cheques 3ros
      movChe3G = New MOVCHEQUES3(ENr)
      cheques = New CHEQUES3(ENr)

      For Each dr3 In ds.Tables("MOVCHEQUES3").Rows
        movChe3G.SetProperty(dr3)

        'alta del cheque
        If compro.TIPO_ = 4 Then
          ' TIPO 4: a new cheque is built from the source cheque of this movement. TRANID_ and
          ' TRANDE_ keep the source NUMINT_ and ASIDEP_, which is the pair a later TIPO 5 copy
          ' searches, and NUMINT_ is cleared before Agregar; the key read back feeds the movement.
          ds.Tables("CHEQUES3").DefaultView.RowFilter = "NUMINT=" & movChe3G.NUMINT_.ToString
          cheques.SetProperty(ds.Tables("CHEQUES3").DefaultView(0).Row)
          cheques.TRANID_ = cheques.NUMINT_
          cheques.TRANDE_ = asi.ASIDEP_
          cheques.NUMINT_ = 0
          If Not cheques.Agregar Then
            Err.Raise(1, "", "Error al agregar el cheque de 3ros: " & cheques.NUMERO_.ToString)
          End If
        End If

        'busco el pk del cheque
        If compro.TIPO_ = 5 Then
          'busco el pk
          ENr.db.AddParameter("@1", asi.ASIDEP_)
          ENr.db.AddParameter("@2", movChe3G.NUMINT_)
          ' TIPO 5: the cheque created by an earlier TIPO 4 copy from the same source is found
          ' through trande/tranid; a result of 0 skips the movement below.
          cheques.NUMINT_ = ENr.db.GetNumber("select first 1 c.numint from cheques3 c where c.trande=@1 and tranid=@2")
        End If

        'alta movcheques3
        If cheques.NUMINT_ > 0 Then
          movChe3G.NUMINT_ = cheques.NUMINT_
          movChe3G.ASIENT_ = asi.NUMERO_
          movChe3G.CAJA_ = MovCai.NROMOV_
          If Not movChe3G.Agregar Then
            Err.Raise(1, "", "Error al agregar el estado al cheque de 3ros: " & cheques.NUMERO_.ToString)
          End If
        End If
      Next

      '* ------- para cheques propios
      ' Ctas. bancarias
      If compro.TIPO_ = 5 Then 'RECIBO c/cheque propio
        Dim cueBan As CUEBANCOS
        cueBan = New CUEBANCOS(ENr)
        Dim chequera As CHEQUERAS
        chequera = New CHEQUERAS(ENr)
        Dim cheque As CHEQUESPRO
        cheque = New CHEQUESPRO(ENr)
        Dim movcheque As MOVCHEQUESPRO
        movcheque = New MOVCHEQUESPRO(ENr)

        'recorro los cuebanco
        For Each drCueBan As DataRow In ds.Tables("CUEBANCOS").Rows
          cueBan.SetProperty(drCueBan)
          cueBan.TRANID_ = cueBan.NUMERO_

          'chequeo si existe la cta bancaria
          ENr.db.AddParameter("@1", asi.ASIDEP_)
          ENr.db.AddParameter("@2", cueBan.NUMERO_)
          cueBan.NUMERO_ = ENr.db.GetNumber("select c.numero from cuebancos c where c.trande=@1 and c.tranid=@2")

          'no existe la cta bancaria ?
          If cueBan.NUMERO_ = 0 Then
            cueBan.TRANDE_ = asi.ASIDEP_
            If Not cueBan.Agregar Then
              Err.Raise(1, "DLL", "No se pudo agregar la cta. bancaria: " & cueBan.CTABAN_)
            End If
          End If

          'recorro las chequeras
          ds.Tables("CHEQUERAS").DefaultView.RowFilter = "CUENTA=" & cueBan.TRANID_.ToString
          For Each drdr In ds.Tables("CHEQUERAS").DefaultView
            chequera.SetProperty(drdr.Row)
            'filtro los cheques
            ds.Tables("CHEQUESPRO").DefaultView.RowFilter = "CHEQUE=" & chequera.NUMERO_.ToString
            'filtro los movimientos de cheques
            ds.Tables("MOVCHEQUESPRO").DefaultView.RowFilter = "CHEQUE=" & chequera.NUMERO_.ToString

            ' The cheque and movement filters above were set while chequera.NUMERO_ still held the
            ' source number; from here on NUMERO_ and CUENTA_ hold target keys, so moving those
            ' filters below the lookup would select the wrong rows. A chequera is matched by
            ' target account and its first number (desde).
            chequera.CUENTA_ = cueBan.NUMERO_
            'chequeo si existe la chequera
            ENr.db.AddParameter("@1", chequera.CUENTA_)
            ENr.db.AddParameter("@2", chequera.DESDE_)
            chequera.NUMERO_ = ENr.db.GetNumber("select c.numero from chequeras c where c.cuenta=@1 and c.desde=@2 ")
            'no existe la chequera?
            If chequera.NUMERO_ = 0 Then
              If Not chequera.Agregar Then
                Err.Raise(1, "DLL", "No se pudo agregar la chequera numeracion desde: " & chequera.DESDE_.ToString)
              End If
            End If

            'recorro los cheques
            For Each drdr2 As DataRowView In ds.Tables("CHEQUESPRO").DefaultView
              cheque.SetProperty(drdr2.Row)
              cheque.CHEQUE_ = chequera.NUMERO_
              ' Each cheque and movement is attached to the target chequera key; movements also
              ' take the new asiento number.
              If Not cheque.Agregar Then
                Err.Raise(1, "DLL", "No se pudo agregar el cheque propio: " & cheque.NUMERO_.ToString)
              End If
            Next

            'recorro los movimientos de cheques propios
            For Each drdr3 As DataRowView In ds.Tables("MOVCHEQUESPRO").DefaultView
              movcheque.SetProperty(drdr3.Row)
              movcheque.ASIENT_ = asi.NUMERO_
              movcheque.CHEQUE_ = chequera.NUMERO_
              If Not movcheque.Agregar Then
                Err.Raise(1, "DLL", "No se pudo agregar el cheque propio: " & movcheque.NUMERO_.ToString)
              End If

            Next

          Next
        Next
      End If
      '*

      'Ctas. bancarias
      cueBanG = New CUEBANCOS(ENr)
      ' Bank accounts reached through movbancos are matched and added the same way; their
      ' movements are filtered by the source account number kept in TRANID_, then given the target
      ' account and the new asiento.
      For Each dri2 In ds.Tables("CUEBANCOS2").Rows
        cueBanG.SetProperty(dri2)
        cueBanG.TRANID_ = cueBanG.NUMERO_

        'busco la cta bancaria
        ENr.db.AddParameter("@1", asi.ASIDEP_)
        ENr.db.AddParameter("@2", cueBanG.NUMERO_)
        cueBanG.NUMERO_ = ENr.db.GetNumber("select c.numero from cuebancos c where c.trande=@1 and c.tranid=@2")

        If cueBanG.NUMERO_ = 0 Then
          cueBanG.TRANDE_ = asi.ASIDEP_
          If Not cueBanG.Agregar Then
            Err.Raise(1, "DLL", "No se pudo agregar la cta. bancaria: " & cueBanG.CTABAN_)
          End If
        End If
        movbanG = New MOVBANCOS(ENr)

        ds.Tables("MOVBANCOS").DefaultView.RowFilter = "NUMERO=" & cueBanG.TRANID_.ToString
        For Each drMovCBan2 In ds.Tables("MOVBANCOS").DefaultView
          movbanG.SetProperty(drMovCBan2.Row)

          movbanG.NUMERO_ = cueBanG.NUMERO_
          movbanG.ASIENT_ = asi.NUMERO_
          If Not movbanG.Agregar Then
            Err.Raise(1, "DLL", "Error al agregar el mov. bancario.: " & movbanG.OBSERV_)
          End If
        Next
      Next

      'Cupones de tarjetas
      movcuponesG = New MOVCUPONES(ENr)
      cupG = New CUPONES(ENr)
      For Each drMovTar In ds.Tables("MOVCUPONES").Rows
        movcuponesG.SetProperty(drMovTar)

        ' Coupons: TIPO 4 or 1 creates a new coupon from the source row with TRANDE_/TRANID_
        ' holding the source ASIDEP_ and NUMINT_; TIPO 5 finds the one created earlier. The
        ' movement is written only when a positive coupon key is held.
        If compro.TIPO_ = 4 Or compro.TIPO_ = 1 Then
          ds.Tables("CUPONES").DefaultView.RowFilter = "NUMINT=" & movcuponesG.NUMINT_.ToString
          cupG.SetProperty(ds.Tables("CUPONES").DefaultView(0).Row)
          cupG.TRANID_ = cupG.NUMINT_
          cupG.TRANDE_ = asi.ASIDEP_
          cupG.NUMINT_ = 0
          If Not cupG.Agregar Then
            Err.Raise(1, "", "Error al agregar el cupon de tarjeta: " & cupG.NUMTAR_)
          End If
        End If

        If compro.TIPO_ = 5 Then
          ENr.db.AddParameter("@1", asi.ASIDEP_)
          ENr.db.AddParameter("@2", movcuponesG.NUMINT_)
          cupG.NUMINT_ = ENr.db.GetNumber("select first 1 c.numint from cupones c where c.trande=@1 and tranid=@2")
        End If

        If cupG.NUMINT_ > 0 Then
          movcuponesG.NUMINT_ = cupG.NUMINT_
          movcuponesG.ASIENT_ = asi.NUMERO_
          movcuponesG.CAJA_ = MovCai.NROMOV_
          If Not movcuponesG.Agregar Then
            Err.Raise(1, "", "Error al agregar el estado al cupon de tarjeta: " & cupG.NUMTAR_)
          End If
        End If
      Next

      'Aplicaciones x cancelacion de comprobantes
      dApl = New DETAPLICACIONES(ENr)
      ' Each aplicación gets the new asiento as origin; its destination is translated through
      ' asidep/asinum, and a destination not yet copied (lookup 0) means the row is not saved.
      For Each drApli As DataRow In ds.Tables("DETAPLICACIONES").Rows
        dApl.SetProperty(drApli)
        dApl.ORIGEN_ = asi.NUMERO_
        'Averiguo el pk del destino
        ENr.db.AddParameter("@1", asi.ASIDEP_)
        ENr.db.AddParameter("@2", dApl.DESTIN_)
        dApl.DESTIN_ = ENr.db.GetNumber("select a.numero from asientos a where a.asidep=@1 and a.asinum=@2")

        If dApl.DESTIN_ > 0 Then
          If Not dApl.Agregar Then
            Err.Raise(1, "DLL", "No se pudo agregar la aplicacion de $ " & dApl.MONTO_.ToString)
          End If
        End If
      Next
      'Seriales
      movSerG = New MOVSERIALESCONTABLES(ENr)
      SerG = New SERIALES(ENr)
      ' Serials are matched by their text across the whole target table; a missing one is added,
      ' and for TIPO 2 its PROVEE_ is set to the matched account. The link then points at the
      ' target serial and the new asiento.
      For Each drNumSer As DataRow In ds.Tables("MOVSERIALESCONTABLES").Rows
        movSerG.SetProperty(drNumSer)
        ds.Tables("SERIALES").DefaultView.RowFilter = "NUMINT=" & movSerG.NROSER_.ToString
        SerG.SetProperty(ds.Tables("SERIALES").DefaultView(0).Row)
        ENr.db.AddParameter("@1", SerG.SERIAL_)
        SerG.NUMINT_ = ENr.db.GetNumber("select numint from seriales where serial=@1")
        If SerG.NUMINT_ = 0 Then
          If compro.TIPO_ = 2 Then
            SerG.PROVEE_ = cuG.NUMINT_
          End If
          If Not SerG.Agregar Then
            Err.Raise(1, "DLL", "No se pudo agregar el serial: " & SerG.SERIAL_)
          End If
        End If
        movSerG.NROSER_ = SerG.NUMINT_
        movSerG.ASIENT_ = asi.NUMERO_
        If Not movSerG.Agregar Then
          Err.Raise(1, "DLL", "No se pudo agregar la relacion con el serial: " & SerG.SERIAL_)
        End If
      Next
      'Vendedores
      movventG = New MOVVENTAS(ENr)
      drvenG = New VENDEDORES(ENr)
      ' Sale vendors keep their source numbers: a vendor that Validar does not find is added from
      ' the VENDEDORES row with that number, and the link takes drvenG.NUMERO_.
      For Each drVenta As DataRow In ds.Tables("MOVVENTAS").Rows
        movventG.SetProperty(drVenta)
        ds.Tables("VENDEDORES").DefaultView.RowFilter = "NUMERO=" & CStr(movventG.VENDED_)
        drvenG.SetProperty(ds.Tables("VENDEDORES").DefaultView(0).Row)

        If Not drvenG.Validar Then
          If Not drvenG.Agregar Then
            Err.Raise(1, "DLL", "No se pudo agregar el vendedor: " & drvenG.NOMBRE_)
          End If
        End If
        movventG.VENDED_ = drvenG.NUMERO_
        movventG.ASIENT_ = asi.NUMERO_
        If Not movventG.Agregar Then
          Err.Raise(1, "DLL", "No se pudo agregar la relacion con el vendedor: " & drvenG.NOMBRE_)
        End If
      Next

      'De Reglas de comp.no contables con comp.contables
      DetCNC = New DETCONXNOCONXART(ENr)
      For Each drCNC As DataRow In ds.Tables("DETCONXNOCONXART").Rows
        DetCNC.SetProperty(drCNC)
        ENr.db.AddParameter("@1", asi.ASIDEP_)
        ENr.db.AddParameter("@2", DetCNC.NUMINT_)
        ' The non-accounting voucher is found by depori/numori, that is the source ASIDEP_ and the
        ' source numint; rules whose voucher has not been copied are skipped. NOCONXCON below
        ' follows the same rule with NUMNCO_.
        DetCNC.NUMINT_ = ENr.db.GetNumber("select m.numint from movnocontables m where m.depori=@1 and m.numori=@2")
        If DetCNC.NUMINT_ > 0 Then
          DetCNC.ASIENT_ = asi.NUMERO_
          If Not DetCNC.Agregar Then
            Err.Raise(1, "DLL", "No se pudo agregar la regla de comprobante: " & DetCNC.NUMINT_.ToString)
          End If
        End If
      Next

      DetNoC = New NOCONXCON(ENr)
      For Each drNoc In ds.Tables("NOCONXCON").Rows
        DetNoC.SetProperty(drNoc)
        ENr.db.AddParameter("@1", asi.ASIDEP_)
        ENr.db.AddParameter("@2", DetNoC.NUMNCO_)
        DetNoC.NUMNCO_ = ENr.db.GetNumber("select m.numint from movnocontables m where m.depori=@1 and m.numori=@2")
        If DetNoC.NUMNCO_ > 0 Then
          DetNoC.NUMCON_ = asi.NUMERO_
          If Not DetNoC.Agregar Then
            Err.Raise(1, "DLL", "No se pudo agregar la regla con no contable " & DetNoC.NUMNCO_.ToString)
          End If
        End If
      Next

      'DETALLE DE RETENCIONES
      detRetG = New DETRETENCIONES(ENr)
      For Each drDetRet As DataRow In ds.Tables("DETRETENCIONES").Rows
        detRetG.SetProperty(drDetRet)
        ' Retention lines get a cleared NUMINT_ and the new asiento before Agregar.
        detRetG.NUMINT_ = 0
        detRetG.ASIENT_ = asi.NUMERO_
        If Not detRetG.Agregar Then
          Err.Raise(1, "DLL", "No se pudo agregar la retencion: " & detRetG.COMPRO_ & "-" & detRetG.NUMERO_)
        End If
      Next

      ' Commit comes last, so a nonzero return means every table above was written.
      ENr.db.FinTransaccion()

      SaveMovContables = asi.NUMERO_
    Catch ex
      ENr.db.RollbackTransaccion()
      SaveMovContables = 0
      ' The generator is stepped back only when its value is exactly one past the value read at
      ' the start, so no other asiento took a number meanwhile; otherwise the gap is left. Throw
      ' rethrows the original exception, so a caller never receives the 0.
      If nGEN = ENr.db.Gen_ID("GEN_ASI", 0) - 1 Then
        ENr.db.Gen_ID("GEN_ASI", -1)
      End If
      Throw
    End Try
  End Function


  ''' <summary>
  ''' Deletes the voucher of asiento nAsi: cheques, coupons, bank movements, retentions,
  ''' aplicaciones, serial links and item lines, then the header, the asiento lines and the asiento.
  ''' Every failure goes through Err.Raise into the catch, which rolls back when this call owns the
  ''' transaction and rethrows, so the False set first reaches no caller.
  ''' </summary>
  Public Function Eliminar(ByVal nAsi As Integer) As Boolean
    Dim movconG As New MOVCONTABLES(EN)
    Dim compro As COMPROBANTES
    Dim sqlG As String
    Dim dt, dtt As DataTable
    Dim drC As DataRow
    Dim unidad As Double
    Dim dtm As DataTable
    Dim drm As DataRow
    Dim cantiReg As Integer
    Dim mConG As MOVCONTABLES
    Dim nAsiReg As Integer
    ' The ARTSOBREFA counterpart is handled by a nested call inside this transaction.
    Dim bTrans As Boolean = EN.db.HayTransaccionActiva

    movconG.ASIENT_ = nAsi

    Eliminar = False

    Try

      ' Only the outermost call opens, commits or rolls back; a nested call for the ARTSOBREFA
      ' counterpart finds the transaction active, leaves those steps to its caller, and its
      ' exceptions reach the outer catch.
      If Not bTrans Then EN.db.InicioTransaccion()


      'Valido que no se modifique el asiento
      If Not movconG.Validar Then
        ' A missing header raises CANCELAR before anything is deleted.
        Err.Raise(1, "CANCELAR", "Mov.Contable Inexistente. " & nAsi)
      End If

      compro = New COMPROBANTES(EN)
      compro.CODIGO_ = movconG.COMPRO_

      If Not compro.Validar Then
        Err.Raise(1, "CANCELAR", "Comprobante Inexistente: " & movconG.COMPRO_)
      End If

      dt = Nothing
      dtt = Nothing

      'Cheques 3ros
      EN.db.AddParameter("@1", movconG.ASIENT_)
      sqlG = "select * from movcheques3 m,cheques3 c where m.numint=c.numint and m.asient=@1"
      EN.db.Query(sqlG, dt)
      ' Third-party cheques: each must still appear in p_cheques3_1 for this asiento and numint; a
      ' missing row is reported as a cheque already used, and the whole delete stops.
      If dt.Rows.Count > 0 Then
        For Each drC In dt.Rows
          'verifico que no se utilizo el cheque
          EN.db.AddParameter("@1", movconG.ASIENT_)
          EN.db.AddParameter("@2", drC("NUMINT"))
          sqlG = "select * from p_cheques3_1(0,0,NULL,0,0) where asient=@1 and numint=@2"
          EN.db.Query(sqlG, dtt)
          If dtt.Rows.Count = 0 Then
            Err.Raise(1, "DLL", "El cheque " & Trim(drC("numero").ToString) & " ya fue utilizado. ")
          End If
          'delete x(NUMINT Y ASINUM)
          EN.db.AddParameter("@1", drC("numint"))
          ' The movement count is taken before this asiento's movement is deleted. A count of 1
          ' means this was the cheque's only movement, so the cheque row goes too; a cheque with
          ' movements on two asientos keeps its row and loses only this movement.
          sqlG = "select count(*) from movcheques3 where numint=@1"
          cantiReg = EN.db.GetNumber(sqlG)

          EN.db.AddParameter("@1", movconG.ASIENT_)
          EN.db.AddParameter("@2", drC("numint"))
          sqlG = "delete from movcheques3 where asient=@1 and numint=@2"
          If Not EN.db.Execute(sqlG) Then
            Err.Raise(1, "DLL", "No se pudo eliminar el mov. del cheque 3ro: " & drC("numero").ToString)
          End If
          'verifico si elimino algun registro
          If cantiReg <= 1 Then
            'delete x(NUMINT)
            EN.db.AddParameter("@1", drC("numint"))
            sqlG = "delete from cheques3 where numint=@1"
            If Not EN.db.Execute(sqlG) Then
              Err.Raise(1, "DLL", "No se pudo eliminar el cheque 3ro: " & drC("numero").ToString)
            End If
          End If
        Next
      End If

      'Cheques Propios
      EN.db.AddParameter("@1", movconG.ASIENT_)
      sqlG = "select * from movchequespro where asient=@1"
      EN.db.Query(sqlG, dt)
      ' Own cheques follow the same usage check and count rule, keyed by cheque and numero
      ' together.
      If dt.Rows.Count > 0 Then
        For Each drC In dt.Rows
          'verifico que no se utilizo el cheque
          EN.db.AddParameter("@1", movconG.ASIENT_)
          EN.db.AddParameter("@2", drC("cheque"))
          EN.db.AddParameter("@3", drC("Numero"))
          sqlG = "select * from p_chequespro_1(0) where asient=@1 and cheque=@2 and numero=@3"
          EN.db.Query(sqlG, dtt)
          If dtt.Rows.Count = 0 Then
            Err.Raise(1, "DLL", "El cheque " & drC("numero").ToString & " ya fue utilizado. ")
          End If
          'verifico cuantos mov. corresponden al cheque
          EN.db.AddParameter("@1", drC("cheque"))
          EN.db.AddParameter("@2", drC("Numero"))
          sqlG = "select count(*) as canti from movchequespro where cheque=@1 and numero=@2"
          cantiReg = EN.db.GetNumber(sqlG)
          ''delete x(CHEQUE, NUMERO Y ASINUM)
          EN.db.AddParameter("@1", movconG.ASIENT_)
          EN.db.AddParameter("@2", drC("cheque"))
          EN.db.AddParameter("@3", drC("Numero"))
          sqlG = "delete from movchequespro where asient=@1 and cheque=@2 and numero=@3"
          If Not EN.db.Execute(sqlG) Then
            Err.Raise(1, "DLL", "No se pudo eliminar el mov. del cheque propio " & drC("numero").ToString)
          End If
          'verifico si elimino algun registro
          If cantiReg <= 1 Then
            ''delete x(CHEQUE Y NUMERO)
            EN.db.AddParameter("@1", drC("cheque"))
            EN.db.AddParameter("@2", drC("Numero"))
            sqlG = "delete from chequespro where cheque=@1 and numero=@2"
            If Not EN.db.Execute(sqlG) Then
              Err.Raise(1, "DLL", "No se pudo eliminar el cheque propio" & drC("numero").ToString)
            End If
          End If
        Next
      End If

      'Cupones
      EN.db.AddParameter("@1", movconG.ASIENT_)
      sqlG = "select * from movcupones where asient = @1"
      EN.db.Query(sqlG, dt)
      ' Coupons follow the same usage check and count rule, keyed by numint.
      If dt.Rows.Count > 0 Then
        For Each drC In dt.Rows
          'verifico que no se utilizo el cupon
          EN.db.AddParameter("@1", drC("numint"))
          EN.db.AddParameter("@2", movconG.ASIENT_)
          sqlG = "select * from p_tarjetas(0,0,0) where numint = @1 and asient = @2 "
          EN.db.Query(sqlG, dtt)

          If dtt.Rows.Count = 0 Then
            Err.Raise(1, "DLL", "El Cupón " & drC("numint").ToString & " ya fue utilizado. ")
          End If
          'verifico cuantos mov. corresponden al cupon
          EN.db.AddParameter("@1", drC("numint"))
          sqlG = "select count(*) as canti from movcupones where numint=@1"
          cantiReg = EN.db.GetNumber(sqlG)
          ''delete x(NUMINT Y ASIENT)
          EN.db.AddParameter("@1", drC("numint"))
          EN.db.AddParameter("@2", movconG.ASIENT_)
          sqlG = "delete from movcupones where numint=@1 and asient=@2 "
          If Not EN.db.Execute(sqlG) Then
            Err.Raise(1, "DLL", "No se pudo eliminar el mov. del cupon " & drC("numint").ToString)
          End If
          'verifico si elimino algun registro
          If cantiReg <= 1 Then
            ''delete x(NUMINT)
            EN.db.AddParameter("@1", drC("numint"))
            sqlG = "delete from cupones where numint=@1"
            If Not EN.db.Execute(sqlG) Then
              Err.Raise(1, "DLL", "No se pudo eliminar el cupon" & drC("numint").ToString)
            End If
          End If
        Next
      End If

      'Mov.bancarios
      EN.db.AddParameter("@1", movconG.ASIENT_)
      ' Bank movements and retentions of the asiento are deleted outright, without a usage check.
      sqlG = "delete from movbancos where asient=@1"
      If Not EN.db.Execute(sqlG) Then
        Err.Raise(1, "DLL", "No se pudo eliminar el mov.bancario !")
      End If

      'DETALLE DE RETENCIONES
      EN.db.AddParameter("@1", movconG.ASIENT_)
      sqlG = "delete from detretenciones where asient=@1"
      If Not EN.db.Execute(sqlG) Then
        Err.Raise(1, "DLL", "No se pudo eliminar las Retenciones !")
      End If

      'Particular: si es un recibo, actualizo el campo forpag del FC
      EN.db.AddParameter("@1", movconG.ASIENT_)
      ' For comprobantes with DETALL_ 4, each destination voucher with FORPAG_ 1 is switched to 2.
      ' The destinations are read from the aplicaciones deleted just after, so this step has to
      ' run first.
      If compro.DETALL_ = 4 Then
        mConG = New MOVCONTABLES(EN)
        EN.db.Query("select destin from detaplicaciones where origen=@1", dt)
        If dt.Rows.Count > 0 Then
          For Each drC In dt.Rows
            mConG.ASIENT_ = NNInt32(drC("destin"))
            If mConG.Validar Then
              'Si esta en cta.cte.
              If mConG.FORPAG_ = 1 Then
                mConG.FORPAG_ = 2
                If Not mConG.Modificar("") Then
                  Err.Raise(1, "DLL", "No se pudo actualizar el comprobante destino a cta.cte.")
                End If
              End If
            End If
          Next
        End If
        mConG = Nothing
      End If
      EN.db.AddParameter("@1", movconG.ASIENT_)
      sqlG = "delete from detaplicaciones where origen=@1"
      If Not EN.db.Execute(sqlG) Then
        Err.Raise(1, "DLL", "No se pudo eliminar las Aplicaciones !")
      End If

      'Elimino detalle aplicaciones por articulos
      EN.db.AddParameter("@1", movconG.ASIENT_)
      ' Only rule rows with oricon 1 are removed; other DETCONXNOCONXART rows on the asiento stay.
      sqlG = "delete from DETCONXNOCONXART where asient=@1 and coalesce(oricon,0)=1 "
      If Not EN.db.Execute(sqlG) Then
        Err.Raise(1, "DLL", "No se pudo eliminar el detalle de las aplicaciones por artículos !")
      End If

      'elimino los seriales
      'si no existe stock
      If compro.TIPO_ = 1 Or (compro.TIPO_ = 2 And compro.SIGSTK_ = "-") Then
        EN.db.AddParameter("@1", movconG.ASIENT_)
        dtm = Nothing
        sqlG = "select ms.nroser from MOVSERIALESCONTABLES ms where ms.asient=@1"
        EN.db.Query(sqlG, dtm)

        sqlG = "delete from MOVSERIALESCONTABLES where asient=@1 "
        If Not EN.db.Execute(sqlG) Then
          Err.Raise(1, "DLL", "No se pudo eliminar los nros. de serie por artículos !")
        End If
        'recorro los seriales para verificar que no exista stock
        If dtm.Rows.Count > 0 Then
          For Each drm In dtm.Rows
            EN.db.AddParameter("@1", drm("nroser"))
            unidad = EN.db.GetNumber("select stkfis from v_art_2 where nroser=@1")
            If unidad < 0 Or unidad > 1 Then
              Err.Raise(1, "DLL", "No puede quedar un nro. de serie con stock: " & unidad)
            End If
          Next
        End If
        dtm = Nothing
      End If

      EN.db.AddParameter("@1", movconG.ASIENT_)
      ' Item lines go first, then the header, then the asiento lines and the asiento, each parent
      ' after the rows that point at it.
      sqlG = "delete from detmovcontables where asient=@1"
      If Not EN.db.Execute(sqlG) Then
        Err.Raise(1, "DLL", "No se pudo eliminar el detalle del comprobante !")
      End If

      If Not movconG.Eliminar("") Then
        Err.Raise(1, "DLL", "No se pudo eliminar la cabecera del comprobante !" & vbCr & "Verifique que no este aplicado.")
      End If

      EN.db.AddParameter("@1", movconG.ASIENT_)
      sqlG = "delete from detasientos where numero=@1"
      If Not EN.db.Execute(sqlG) Then
        Err.Raise(1, "DLL", "No se pudo eliminar el detalle del Asiento !")
      End If

      EN.db.AddParameter("@1", movconG.ASIENT_)
      sqlG = "delete from asientos where numero=@1"
      If Not EN.db.Execute(sqlG) Then
        Err.Raise(1, "DLL", "No se pudo eliminar la cabecera del Asiento !")
      End If

      ' With ARTSOBREFA set, the voucher of comprobante MEMO1_ whose contra is this voucher is
      ' deleted as well, by a nested call that runs inside this transaction.
      If EN.SetearParametro("ARTSOBREFA") Then

        EN.db.AddParameter("@1", EN.Parametro.MEMO1_)
        EN.db.AddParameter("@2", movconG.ASIENT_)
        sqlG = "select first 1 asient from movcontables where compro=@1 and contra=@2"
        nAsiReg = EN.db.GetNumber(sqlG)
        If nAsiReg <> 0 Then
          If Not Eliminar(nAsiReg) Then
            Err.Raise(1, "DLL", "No se pudo anular el contracomprobante de la sobrefacturacion !")
          End If
        End If

      End If

      'fin transaccion
      If Not bTrans Then EN.db.FinTransaccion()

      Eliminar = True
      dt = Nothing
      dtt = Nothing

    Catch exc As Exception
      ' A caller that owns the transaction is left to roll it back itself.
      If Not bTrans Then EN.db.RollbackTransaccion()
      Eliminar = False
      Throw
    End Try

    movconG = Nothing

  End Function


  ''' <summary>
  ''' Annuls the voucher of asiento nAsi instead of deleting it: the header keeps its lines and
  ''' asiento and is rewritten with FecAnu. Cheques, coupons, bank movements, retentions and
  ''' aplicaciones are reversed only for TIPO 4 or 5, or for FORPAG_ 1 with TARCRE_ above 0;
  ''' transaction ownership and the ARTSOBREFA counterpart work as in Eliminar.
  ''' </summary>
  Public Function Anular(ByVal nAsi As Integer, ByVal FecAnu As Date) As Boolean
    Dim sqlG As String
    Dim movconG As New MOVCONTABLES(EN)
    Dim dt As DataTable = Nothing, dtt As DataTable = Nothing
    Dim drC As DataRow
    Dim mchG As MOVCHEQUESPRO
    Dim unidad As Double
    Dim dtm As DataTable
    Dim drm As DataRow
    Dim compro As COMPROBANTES
    Dim cantiReg As Integer
    Dim mConG As MOVCONTABLES
    Dim nAsiReg As Integer
    ' The ARTSOBREFA counterpart is handled by a nested call inside this transaction.
    Dim bTrans As Boolean = EN.db.HayTransaccionActiva

    movconG.ASIENT_ = nAsi
    Anular = False

    Try
      If Not bTrans Then EN.db.InicioTransaccion()

      'Valido que no se modifique el asiento
      If Not movconG.Validar Then
        Err.Raise(1, "CANCELAR", "Mov.Contable Inexistente. " & nAsi)
      End If

      'asigno la fecha de anulacion
      movconG.FECANU_ = FecAnu

      compro = New COMPROBANTES(EN)
      compro.CODIGO_ = movconG.COMPRO_

      If Not compro.Validar Then
        Err.Raise(1, "CANCELAR", "No pude validar el comprobante !")
      End If

      If compro.TIPO_ = 4 Or compro.TIPO_ = 5 Or ((movconG.FORPAG_ = 1 And movconG.TARCRE_ > 0)) Then

        ' Raised when the FECANU_ just set compares equal to "12:00:00 AM", the text form of a
        ' Date with no date part, which is what an unset FecAnu holds; these types need a real
        ' annulment date.
        If movconG.FECANU_ = "12:00:00 AM" Then
          Err.Raise(1, "DLL", "Este comprobante No se puede recuperar.")
        End If

        'Cheques 3ros
        EN.db.AddParameter("@1", movconG.ASIENT_)
        sqlG = "select * from movcheques3 m,cheques3 c where m.numint=c.numint and m.asient=@1"
        EN.db.Query(sqlG, dt)
        If dt.Rows.Count > 0 Then
          For Each drC In dt.Rows
            'verifico que no se utilizo el cheque
            EN.db.AddParameter("@1", movconG.ASIENT_)
            EN.db.AddParameter("@2", drC("numint"))
            sqlG = "select * from p_cheques3_1(0,0,NULL,0,0) where asient=@1 and numint=@2"
            EN.db.Query(sqlG, dtt)
            If dtt.Rows.Count = 0 Then
              Err.Raise(1, "DLL", "El cheque " & drC("numero").ToString & " ya fue utilizado. ")
            End If
            'delete x(NUMINT Y ASINUM)
            EN.db.AddParameter("@1", drC("numint"))
            sqlG = "select count(*) as canti from movcheques3 where numint=@1"
            cantiReg = EN.db.GetNumber(sqlG)
            EN.db.AddParameter("@1", movconG.ASIENT_)
            EN.db.AddParameter("@2", drC("numint"))
            sqlG = "delete from movcheques3 where asient=@1 and numint=@2"
            If Not EN.db.Execute(sqlG) Then
              Err.Raise(1, "DLL", "No se pudo eliminar el mov. del cheque 3ro: " & drC("numero").ToString)
            End If
            'verifico si elimino algun registro
            If cantiReg <= 1 Then
              'delete x(NUMINT)
              EN.db.AddParameter("@1", drC("numint"))
              sqlG = "delete from cheques3 where numint=@1"
              If Not EN.db.Execute(sqlG) Then
                Err.Raise(1, "DLL", "No se pudo eliminar el cheque 3ro: " & drC("numero").ToString)
              End If
            End If
          Next
        End If

        'Cheques Propios
        EN.db.AddParameter("@1", movconG.ASIENT_)
        sqlG = "select * from movchequespro where asient=@1"
        EN.db.Query(sqlG, dt)
        If dt.Rows.Count > 0 Then
          For Each drC In dt.Rows
            'verifico que no se utilizo el cheque
            EN.db.AddParameter("@1", movconG.ASIENT_)
            EN.db.AddParameter("@2", drC("cheque"))
            EN.db.AddParameter("@3", drC("Numero"))
            sqlG = "select * from p_chequespro_1(0) where asient=@1 and cheque=@2 and numero=@3"
            EN.db.Query(sqlG, dtt)
            If dtt.Rows.Count = 0 Then
              Err.Raise(1, "DLL", "El cheque " & drC("numero").ToString & " ya fue utilizado. ")
            End If
            'cambio el estado del cheque propio a anulado
            mchG = New MOVCHEQUESPRO(EN)
            mchG.CHEQUE_ = NNInt16(drC("cheque"))
            mchG.NUMERO_ = NNInt32(drC("Numero"))
            mchG.ASIENT_ = NNInt32(movconG.ASIENT_)
            mchG.REGLON_ = NNInt16(drC("reglon"))
            mchG.ESTADO_ = 7 '*Ver tabla de tipo de estado
            mchG.FECHA_ = Now
            If Not mchG.Modificar("") Then
              Err.Raise(1, "DLL", "No se pudo cambiar el estado del cheque.")
            End If
          Next
        End If

        'Cupones
        EN.db.AddParameter("@1", movconG.ASIENT_)
        sqlG = "select * from movcupones where asient = @1"
        EN.db.Query(sqlG, dt)
        If dt.Rows.Count > 0 Then
          For Each drC In dt.Rows
            'verifico que no se utilizo el cupon
            EN.db.AddParameter("@1", drC("numint"))
            EN.db.AddParameter("@2", movconG.ASIENT_)
            sqlG = "select * from p_tarjetas(0,0,0) where numint = @1 and asient = @2 "
            EN.db.Query(sqlG, dtt)
            If dtt.Rows.Count = 0 Then
              Err.Raise(1, "DLL", "El Cupón " & drC("numint").ToString & " ya fue utilizado. ")
            End If
            'verifico cuantos mov. corresponden al cupon
            EN.db.AddParameter("@1", drC("numint"))
            sqlG = "select count(*) as canti from movcupones where numint=@1"
            cantiReg = EN.db.GetNumber(sqlG)
            ''delete x(NUMINT Y ASIENT)
            EN.db.AddParameter("@1", drC("numint"))
            EN.db.AddParameter("@2", movconG.ASIENT_)
            sqlG = "delete from movcupones where numint=@1 and asient=@2 "
            If Not EN.db.Execute(sqlG) Then
              Err.Raise(1, "DLL", "No se pudo eliminar el mov. del cupon " & drC("numint").ToString)
            End If
            'verifico si elimino algun registro
            If cantiReg <= 1 Then
              ''delete x(NUMINT)
              EN.db.AddParameter("@1", drC("numint"))
              sqlG = "delete from cupones where numint=@1"
              If Not EN.db.Execute(sqlG) Then
                Err.Raise(1, "DLL", "No se pudo eliminar el cupon" & drC("numint").ToString)
              End If
            End If
          Next
        End If

        'Mov.bancarios
        EN.db.AddParameter("@1", movconG.ASIENT_)
        sqlG = "delete from movbancos where asient=@1"
        If Not EN.db.Execute(sqlG) Then
          Err.Raise(1, "DLL", "No se pudo eliminar el mov.bancario !")
        End If

        'DETALLE DE RETENCIONES
        EN.db.AddParameter("@1", movconG.ASIENT_)
        sqlG = "delete from detretenciones where asient=@1"
        If Not EN.db.Execute(sqlG) Then
          Err.Raise(1, "DLL", "No se pudo eliminar las Retenciones !")
        End If

        'Particular: si es un recibo, actualizo el campo forpag del FC
        EN.db.AddParameter("@1", movconG.ASIENT_)
        If compro.DETALL_ = 4 Then
          mConG = New MOVCONTABLES(EN)
          EN.db.Query("select destin from detaplicaciones where origen=@1", dt)
          If dt.Rows.Count > 0 Then
            For Each drC In dt.Rows
              mConG.ASIENT_ = NNInt32(drC("destin"))
              If mConG.Validar Then
                'Si esta en cta.cte.
                If mConG.FORPAG_ = 1 Then
                  mConG.FORPAG_ = 2
                  If Not mConG.Modificar("") Then
                    Err.Raise(1, "DLL", "No se pudo actualizar el comprobante destino a cta.cte.")
                  End If
                End If
              End If
            Next
          End If
          mConG = Nothing
        End If
        EN.db.AddParameter("@1", movconG.ASIENT_)
        sqlG = "delete from detaplicaciones where origen=@1"
        If Not EN.db.Execute(sqlG) Then
          Err.Raise(1, "DLL", "No se pudo eliminar las Aplicaciones !")
        End If
      End If

      'Elimino detalle aplicaciones por articulos
      EN.db.AddParameter("@1", movconG.ASIENT_)
      sqlG = "delete from DETCONXNOCONXART where asient=@1 and coalesce(oricon,0)=1 "
      If Not EN.db.Execute(sqlG) Then
        Err.Raise(1, "DLL", "No se pudo eliminar el detalle de las aplicaciones por artículos !")
      End If

      'elimino los seriales
      'si no existe stock
      If compro.TIPO_ = 1 And compro.AFESTK_ <> 1 Then
        EN.db.AddParameter("@1", movconG.ASIENT_)
        dtm = Nothing
        sqlG = "select ms.nroser from MOVSERIALESCONTABLES ms where ms.asient=@1"
        EN.db.Query(sqlG, dtm)

        sqlG = "delete from MOVSERIALESCONTABLES where asient=@1 "
        If Not EN.db.Execute(sqlG) Then
          Err.Raise(1, "DLL", "No se pudo eliminar los nros. de serie por artículos !")
        End If
        'recorro los seriales para verificar que no exista stock
        If dtm.Rows.Count > 0 Then
          For Each drm In dtm.Rows
            EN.db.AddParameter("@1", drm("nroser"))
            unidad = EN.db.GetNumber("select stkfis from v_art_2 where nroser=@1")
            If unidad < 0 Or unidad > 1 Then
              Err.Raise(1, "DLL", "No puede quedar un nro. de serie con stock: " & unidad)
            End If
          Next
        End If
        dtm = Nothing
      End If

      ' The only change made to the header is the FECANU_ set above; detmovcontables, detasientos
      ' and asientos rows stay in place.
      If Not movconG.Modificar("") Then
        Err.Raise(1, "DLL", "No se pudo modificar la cabecera del comprobante !")
      End If

      If EN.SetearParametro("ARTSOBREFA") Then

        EN.db.AddParameter("@1", EN.Parametro.MEMO1_)
        EN.db.AddParameter("@2", movconG.ASIENT_)
        sqlG = "select first 1 asient from movcontables where compro=@1 and contra=@2"
        nAsiReg = EN.db.GetNumber(sqlG)
        If nAsiReg <> 0 Then
          ' The counterpart is annulled with this voucher's FECANU_, inside the same transaction.
          If Not Anular(nAsiReg, movconG.FECANU_) Then
            Err.Raise(1, "DLL", "No se pudo anular el contracomprobante de la sobrefacturacion !")
          End If
        End If
      End If

      'fin transaccion
      If Not bTrans Then EN.db.FinTransaccion()

      Anular = True
      dt = Nothing
      dtt = Nothing
      compro = Nothing

    Catch exc As Exception
      If Not bTrans Then EN.db.RollbackTransaccion()
      Anular = False
      Throw
    End Try

  End Function

  'Plan  de cuentas

  Public Function ImportPlan(ByRef MyReader As Microsoft.VisualBasic.FileIO.TextFieldParser, Optional ByVal sDelimiter As String = ";") As DataTable
    ' Reads delimited lines (account code, description) into a table with the PLANCUENTAS columns
    ' plus ESTAOK, one row per line, without writing to the database. ESTAOK 1 marks a
    ' 12-character code whose levels pass the check below, and only those rows get the indented
    ' description from FormatoLineaPlan. The reader is read to its end and not closed here.
    Dim currentrow As String()
    Dim dt As New DataTable
    Dim pG As New PLANCUENTAS(EN)
    Dim drcta As DataRow
    Dim ex As Exception

    ' The condition 1=2 matches no row, so only the column layout of PLANCUENTAS is loaded.
    pG.Consultar(dt, "1=2")

    '**Importando 
    dt.Columns("DESCRI").MaxLength = 60
    ' ESTAOK holds the per-line check, 1 for accepted and 0 for rejected. DESCRI was widened to 60
    ' just before because a formatted leaf line is 12 spaces plus up to 40 characters of
    ' description, 52 in all.
    dt.Columns.Add("ESTAOK", System.Type.GetType("System.Int16"))
    ' The field delimiters are defined in TextFieldParser.
    ' Delimited means that fields have delimiters between them.
    MyReader.TextFieldType = FileIO.FieldType.Delimited
    ' Define the delimiter field for TextFieldParser.
    MyReader.SetDelimiters(sDelimiter)


    ' Loop through all fields in the file. 
    ' If any lines are corrupt, report an error and continue parsing. 
    Do While Not MyReader.EndOfData
      'Creo una fila vacia
      drcta = dt.NewRow()
      Try
        ' ReadFields raises on a malformed line, and a line with fewer than two fields fails on
        ' currentrow(1); both are caught below, the line is kept as an error row, and the loop
        ' goes on.
        currentrow = MyReader.ReadFields()
        'Le agrego los valores
        drcta("cuenta") = Left(currentrow(0), 12)
        ' Codes are cut to 12 characters and descriptions to 40, so a longer code is checked on
        ' its first 12 characters only.
        drcta("descri") = Left(currentrow(1), 40)

        'Controlo si tiene la cant.de digitos correcto
        If (Len(drcta("cuenta")) = 12) Then
          'Si el ultimo no es cero, controlo los centros.
          If Not Mid(drcta("cuenta").ToString, 9, 4) = "0000" And (Mid(drcta("cuenta").ToString, 6, 3) = "000" Or Mid(drcta("cuenta").ToString, 4, 2) = "00" Or Mid(drcta("cuenta").ToString, 2, 2) = "00") Then
            ' Code positions: 1 is the first level, then 2-3, 4-5, 6-8 and 9-12. A code with a
            ' non-zero 9-12 segment is rejected when any of levels 2-3, 4-5 or 6-8 is zero:
            ' 110100000001 has 000 at 6-8 and gets 0, while 110101000001 gets 1. Codes ending in
            ' 0000 are accepted whatever their upper levels hold.
            drcta("estaok") = 0
          Else
            drcta("estaok") = 1
          End If
        Else
          drcta("estaok") = 0
        End If

        If drcta("estaok").ToString = "1" Then
          drcta("descri") = FormatoLineaPlan(drcta("cuenta").ToString, drcta("descri").ToString)
        End If

      Catch ex
        ' Error rows carry cuenta "0" and the first 40 characters of the exception message, so the
        ' caller can list them next to the accepted lines.
        drcta("cuenta") = "0"
        drcta("descri") = Left(ex.Message, 40)
        drcta("estaok") = 0
      End Try

      dt.Rows.Add(drcta)

    Loop

    ' Ordeno los campos de cuentas
    dt.DefaultView.Sort = "CUENTA"

    ' Only DefaultView is sorted by CUENTA; the rows of dt stay in file order, so a caller wanting
    ' sorted output must read the view.
    Return dt
  End Function
  'Con esta funcion formateo el codigo 
  '    Creo la descripcion en mayuscula, con sangria segun el nivel.
  '    Selecciono si es Principal, IMP, Sub.IMP o Cta.Contable
  Public Function FormatoLineaPlan(ByVal c As String, ByVal d As String) As String
    ' Indentation grows by 3 per level, tested from the deepest segment up: 110101000001 gives 12
    ' spaces and proper case, 110101000000 gives 9, 110100000000 gives 6, 110000000000 gives 3,
    ' and 100000000000 none, those four in upper case. A code shorter than 12 makes Mid return a
    ' short or empty string, which counts as non-zero.
    If Not Mid(c, 9, 4) = "0000" Then
      Return Space(12) & StrConv(d, VbStrConv.ProperCase)
    Else
      If Not Mid(c, 6, 3) = "000" Then
        Return Space(9) & StrConv(d, VbStrConv.Uppercase)
      Else
        If Not Mid(c, 4, 2) = "00" Then
          Return Space(6) & StrConv(d, VbStrConv.Uppercase)
        Else
          If Not Mid(c, 2, 2) = "00" Then
            Return Space(3) & StrConv(d, VbStrConv.Uppercase)
          Else
            Return (StrConv(d, VbStrConv.Uppercase))
          End If
        End If
      End If
    End If
  End Function

  ''' <summary>
  ''' Replaces the whole chart of accounts with the rows of dt inside one transaction. It refuses
  ''' when any asiento line exists, makes sure root account 100000000000 exists as ACTIVO, points
  ''' the referencing tables at that root, deletes ctacaja, detasientosmodelos and every other
  ''' account, then adds each dt row except the root with HABILI_, MONEDA_, TIPCUE_ and UNINEG_ set
  ''' to 1.
  ''' </summary>
  Public Sub GrabarPlan(ByRef dt As DataTable)
    '** Importando 
    Dim RET As Long
    Dim pG As PLANCUENTAS
    Dim dr As DataRow
    Dim ex As Exception

    ' verifico que el prog. no tenga registros 
    RET = EN.db.GetNumber("select count(*) from detasientos")
    ' The count runs before the transaction opens; any asiento line at all blocks the import,
    ' because the plan below is rebuilt from nothing.
    If RET > 0 Then
      Err.Raise(1, "DLL", "Existen " & RET.ToString & " líneas de asientos. Eliminelas antes de importar el nuevo plan de cuentas.")
    End If

    pG = New PLANCUENTAS(EN)

    Try

      EN.db.InicioTransaccion()

      'agrego el grupo
      pG.CUENTA_ = "100000000000"
      If Not pG.Validar Then
        pG.DESCRI_ = "ACTIVO"
        pG.HABILI_ = 1
        pG.MONEDA_ = 1
        pG.TIPCUE_ = 1
        pG.UNINEG_ = 1
        If Not pG.Agregar Then
          Err.Raise(1, "DLL", "No se pudo agregar la cta. de Activo.")
        End If
      End If

      ' Parameters are cleared and @1 is added once, holding the root code, before the statements
      ' below. References in autoasiento, codbancos, cuebancos, cuentas, detinformes, tarjetas,
      ' tipocuenta, tipomov and unidadnegocio move to the root before the other accounts are
      ' deleted.
      EN.db.ClearAllParameters()
      EN.db.AddParameter("@1", pG.CUENTA_)
      EN.db.Execute("update autoasiento set cuenta=@1")
      EN.db.Execute("update codbancos set cuenta=@1")
      EN.db.Execute("delete from ctacaja")
      EN.db.Execute("update cuebancos set cuenta=@1")
      EN.db.Execute("update cuentas set cuenta=@1")
      EN.db.Execute("delete from detasientosmodelos")
      EN.db.Execute("update detinformes set cuenta=@1")
      EN.db.Execute("update tarjetas set ctacon=@1")
      EN.db.Execute("update tipocuenta set cuenta=@1")
      EN.db.Execute("update tipomov set ctaing=@1,ctaegr=@1")
      EN.db.Execute("update unidadnegocio set ctacos=@1")
      EN.db.Execute("delete from plancuentas where cuenta<>@1")

      For Each dr In dt.Rows
        ' The root was ensured above, so a dt row carrying it is skipped instead of being inserted
        ' a second time.
        If NNString(dr("cuenta")) <> "100000000000" Then

          ' pG is reused from the root check; SetProperty loads the row, the description is
          ' trimmed of the indentation spaces, and the four flags are forced to 1 for each
          ' imported account.
          pG.SetProperty(dr)
          pG.DESCRI_ = Trim(pG.DESCRI_)
          pG.HABILI_ = 1
          pG.MONEDA_ = 1
          pG.TIPCUE_ = 1
          pG.UNINEG_ = 1

          If Not pG.Agregar Then
            Err.Raise(1, "DLL", "No se pudo agregar la cta: " & pG.CUENTA_ & "-" & pG.DESCRI_)
          End If
        End If
      Next

      EN.db.FinTransaccion()


    Catch ex
      ' The rollback also undoes the reference updates and deletes, so a failed import leaves the
      ' previous plan in place.
      EN.db.RollbackTransaccion()
      Throw
    End Try

  End Sub

  'Funciones de Imputaciones
  Public Function GetImputaciones() As DataTable
    ' Builds a fixed list of 34 imputaciones numbered 1 to 34, with columns NUMERO, NOMBRE,
    ' ESTITU, OPCION, CUENTA and DESCRI, in the layout PutImputaciones reads. Rows with ESTITU 1
    ' get no account. For several others an account is proposed by searching plancuentas
    ' descriptions for keywords, restricted to codes starting with 1 or 2 depending on the item.
    ' Rows without a lookup, or whose lookup finds nothing, keep CUENTA and DESCRI empty.
    Dim dtG As New DataTable
    Dim drG As DataRow
    Dim dtp As DataTable

    'toda la estructura de la tabla
    dtp = New DataTable
    dtp.TableName = "IMPUTACIONES"
    dtp.Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
    dtp.Columns.Add("NOMBRE", System.Type.GetType("System.String"))
    dtp.Columns.Add("ESTITU", System.Type.GetType("System.Int16"))
    dtp.Columns.Add("OPCION", System.Type.GetType("System.Int16"))
    dtp.Columns.Add("CUENTA", System.Type.GetType("System.String"))
    dtp.Columns.Add("DESCRI", System.Type.GetType("System.String"))

    'Creo los registro

    'Compras
    drG = dtp.NewRow
    drG("numero") = 1
    drG("nombre") = "Compras"
    drG("estitu") = 1
    drG("opcion") = 0

    dtp.Rows.Add(drG)

    'IVA Credito Fiscal
    drG = dtp.NewRow
    drG("numero") = 2
    drG("nombre") = "IVA Credito Fiscal"
    drG("estitu") = 0
    drG("opcion") = 0
    'busco la cta.
    EN.db.Query("select first 1 p.cuenta,p.descri from plancuentas p where (upper(p.descri) like '%IVA%' or upper(p.descri) like '%I.V.A.%') and (upper(p.descri) like '%CREDITO%' or upper(p.descri) like '%CRÉDITO%') and substr(p.cuenta,9,12)<>'0000' and substr(p.cuenta,1,1)='1'", dtG)
    ' Each lookup takes the first account whose upper-cased description contains the keywords,
    ' whose first digit matches, and whose part from position 9 on is not '0000', so grouping
    ' accounts are skipped; an "IVA CREDITO FISCAL" account coded 110201000001 qualifies. An
    ' account is filled in only when exactly one row came back.
    If dtG.Rows.Count = 1 Then
      drG("cuenta") = NNString(dtG.Rows(0)("cuenta"))
      drG("descri") = NNString(dtG.Rows(0)("descri"))
    End If

    dtp.Rows.Add(drG)

    'Proveedores
    drG = dtp.NewRow
    drG("numero") = 3
    drG("nombre") = "Proveedores"
    drG("estitu") = 0
    drG("opcion") = 0
    'busco la cta.
    EN.db.Query("select first 1 p.cuenta,p.descri from plancuentas p where (upper(p.descri) like '%PROVEEDORES%' or upper(p.descri) like '%ACREEDORES%') and substr(p.cuenta,9,12)<>'0000' and substr(p.cuenta,1,1)='2' ", dtG)
    If dtG.Rows.Count = 1 Then
      drG("cuenta") = NNString(dtG.Rows(0)("cuenta"))
      drG("descri") = NNString(dtG.Rows(0)("descri"))
    End If

    dtp.Rows.Add(drG)

    'Ventas
    drG = dtp.NewRow
    drG("numero") = 4
    drG("nombre") = "Ventas"
    drG("estitu") = 1
    drG("opcion") = 0

    dtp.Rows.Add(drG)

    'IVA Debito Fiscal
    drG = dtp.NewRow
    drG("numero") = 5
    drG("nombre") = "IVA Debito Fiscal"
    drG("estitu") = 0
    drG("opcion") = 0

    'busco la cta.
    EN.db.Query("select first 1 p.cuenta,p.descri from plancuentas p where (upper(p.descri) like '%IVA%' or upper(p.descri) like '%I.V.A.%') and (upper(p.descri) like '%DEBITO%' or upper(p.descri) like '%DÉBITO%') and substr(p.cuenta,9,12)<>'0000' and substr(p.cuenta,1,1)='2'", dtG)
    If dtG.Rows.Count = 1 Then
      drG("cuenta") = NNString(dtG.Rows(0)("cuenta"))
      drG("descri") = NNString(dtG.Rows(0)("descri"))
    End If

    dtp.Rows.Add(drG)

    'Deudores
    drG = dtp.NewRow
    drG("numero") = 6
    drG("nombre") = "Deudores"
    drG("estitu") = 0
    drG("opcion") = 0
    'busco la cta.
    EN.db.Query("select first 1 p.cuenta,p.descri from plancuentas p where (upper(p.descri) like '%CLIENTES%' or upper(p.descri) like '%DEUDORES%') and substr(p.cuenta,9,12)<>'0000' and substr(p.cuenta,1,1)='1' ", dtG)
    If dtG.Rows.Count = 1 Then
      drG("cuenta") = NNString(dtG.Rows(0)("cuenta"))
      drG("descri") = NNString(dtG.Rows(0)("descri"))
    End If

    dtp.Rows.Add(drG)

    'Percepciones IVA
    drG = dtp.NewRow
    drG("numero") = 7
    drG("nombre") = "Percepciones IVA"
    drG("estitu") = 0
    drG("opcion") = 0
    'busco la cta.
    EN.db.Query("select first 1 p.cuenta,p.descri from plancuentas p where (upper(p.descri) like '%IVA%' or upper(p.descri) like '%I.V.A.%') and (upper(p.descri) like '%PER%') and substr(p.cuenta,9,12)<>'0000' and substr(p.cuenta,1,1)='1'", dtG)
    If dtG.Rows.Count = 1 Then
      drG("cuenta") = NNString(dtG.Rows(0)("cuenta"))
      drG("descri") = NNString(dtG.Rows(0)("descri"))
    End If

    dtp.Rows.Add(drG)

    'Descuentos Ventas
    drG = dtp.NewRow
    drG("numero") = 8
    drG("nombre") = "Descuentos Ventas"
    drG("estitu") = 0
    drG("opcion") = 1
    'Sin cta.ctble.

    dtp.Rows.Add(drG)

    'Cajas
    drG = dtp.NewRow
    drG("numero") = 9
    drG("nombre") = "Cajas"
    drG("estitu") = 1
    drG("opcion") = 0

    dtp.Rows.Add(drG)

    'Cheques Cartera
    drG = dtp.NewRow
    drG("numero") = 10
    drG("nombre") = "Cheques Cartera"
    drG("estitu") = 0
    drG("opcion") = 0
    'busco la cta.
    EN.db.Query("select first 1 p.cuenta,p.descri from plancuentas p where (upper(p.descri) like '%CHEQUES%' or upper(p.descri) like '%VALORES%') and substr(p.cuenta,9,12)<>'0000' and substr(p.cuenta,1,1)='1'", dtG)
    If dtG.Rows.Count = 1 Then
      drG("cuenta") = NNString(dtG.Rows(0)("cuenta"))
      drG("descri") = NNString(dtG.Rows(0)("descri"))
    End If

    dtp.Rows.Add(drG)

    'Bancos
    drG = dtp.NewRow
    drG("numero") = 11
    drG("nombre") = "Bancos"
    drG("estitu") = 1
    drG("opcion") = 0

    dtp.Rows.Add(drG)

    'Percepciones Ing.Brutos
    drG = dtp.NewRow
    drG("numero") = 12
    drG("nombre") = "Percepciones Ing.Brutos"
    drG("estitu") = 0
    drG("opcion") = 0
    'busco la cta.
    EN.db.Query("select first 1 p.cuenta,p.descri from plancuentas p where upper(p.descri) like '%ING%' and upper(p.descri) like '%BRU%' and upper(p.descri) like '%PER%' and substr(p.cuenta,9,12)<>'0000' and substr(p.cuenta,1,1)='1'", dtG)
    If dtG.Rows.Count = 1 Then
      drG("cuenta") = NNString(dtG.Rows(0)("cuenta"))
      drG("descri") = NNString(dtG.Rows(0)("descri"))
    End If

    dtp.Rows.Add(drG)

    'Retenciones IVA por Cobranza
    drG = dtp.NewRow
    drG("numero") = 13
    drG("nombre") = "Retenciones IVA por Cobranza"
    drG("estitu") = 0
    drG("opcion") = 0
    'busco la cta.
    EN.db.Query("select first 1 p.cuenta,p.descri from plancuentas p where (upper(p.descri) like '%IVA%' or upper(p.descri) like '%I.V.A.%') and (upper(p.descri) like '%RET%') and substr(p.cuenta,9,12)<>'0000' and substr(p.cuenta,1,1)='1'", dtG)
    If dtG.Rows.Count = 1 Then
      drG("cuenta") = NNString(dtG.Rows(0)("cuenta"))
      drG("descri") = NNString(dtG.Rows(0)("descri"))
    End If

    dtp.Rows.Add(drG)

    'Retenciones Ing.Brutos por Cobranza
    drG = dtp.NewRow
    drG("numero") = 14
    drG("nombre") = "Retenciones Ing.Brutos por Cobranza"
    drG("estitu") = 0
    drG("opcion") = 0
    'busco la cta.
    EN.db.Query("select first 1 p.cuenta,p.descri from plancuentas p where (upper(p.descri) like '%ING%' and upper(p.descri) like '%BRU%') and (upper(p.descri) like '%RET%') and substr(p.cuenta,9,12)<>'0000' and substr(p.cuenta,1,1)='1'", dtG)
    If dtG.Rows.Count = 1 Then
      drG("cuenta") = NNString(dtG.Rows(0)("cuenta"))
      drG("descri") = NNString(dtG.Rows(0)("descri"))
    End If

    dtp.Rows.Add(drG)

    'Retenciones Ganancias por Cobranza
    drG = dtp.NewRow
    drG("numero") = 15
    drG("nombre") = "Retenciones Ganancias por Cobranza"
    drG("estitu") = 0
    drG("opcion") = 0
    'busco la cta.
    EN.db.Query("select first 1 p.cuenta,p.descri from plancuentas p where (upper(p.descri) like '%GAN%') and (upper(p.descri) like '%RET%') and substr(p.cuenta,9,12)<>'0000' and substr(p.cuenta,1,1)='1'", dtG)
    If dtG.Rows.Count = 1 Then
      drG("cuenta") = NNString(dtG.Rows(0)("cuenta"))
      drG("descri") = NNString(dtG.Rows(0)("descri"))
    End If

    dtp.Rows.Add(drG)

    'Retenciones IVA por Pagos
    drG = dtp.NewRow
    drG("numero") = 16
    drG("nombre") = "Retenciones IVA por Pagos"
    drG("estitu") = 0
    drG("opcion") = 1
    'busco la cta.
    EN.db.Query("select first 1 p.cuenta,p.descri from plancuentas p where (upper(p.descri) like '%IVA%' or upper(p.descri) like '%I.V.A.%') and (upper(p.descri) like '%RET%') and substr(p.cuenta,9,12)<>'0000' and substr(p.cuenta,1,1)='2'", dtG)
    If dtG.Rows.Count = 1 Then
      drG("cuenta") = NNString(dtG.Rows(0)("cuenta"))
      drG("descri") = NNString(dtG.Rows(0)("descri"))
    End If

    dtp.Rows.Add(drG)

    'Retenciones Ing.Brutos por Pagos
    drG = dtp.NewRow
    drG("numero") = 17
    drG("nombre") = "Retenciones Ing.Brutos por Pagos"
    drG("estitu") = 0
    drG("opcion") = 1
    'busco la cta.
    EN.db.Query("select first 1 p.cuenta,p.descri from plancuentas p where (upper(p.descri) like '%ING%' and upper(p.descri) like '%BRU%') and (upper(p.descri) like '%RET%') and substr(p.cuenta,9,12)<>'0000' and substr(p.cuenta,1,1)='2'", dtG)
    If dtG.Rows.Count = 1 Then
      drG("cuenta") = NNString(dtG.Rows(0)("cuenta"))
      drG("descri") = NNString(dtG.Rows(0)("descri"))
    End If

    dtp.Rows.Add(drG)

    'Retenciones Ganancias por Pagos
    drG = dtp.NewRow
    drG("numero") = 18
    drG("nombre") = "Retenciones Ganancias por Pagos"
    drG("estitu") = 0
    drG("opcion") = 1
    'busco la cta.
    EN.db.Query("select first 1 p.cuenta,p.descri from plancuentas p where (upper(p.descri) like '%GAN%') and (upper(p.descri) like '%RET%') and substr(p.cuenta,9,12)<>'0000' and substr(p.cuenta,1,1)='2'", dtG)
    If dtG.Rows.Count = 1 Then
      drG("cuenta") = NNString(dtG.Rows(0)("cuenta"))
      drG("descri") = NNString(dtG.Rows(0)("descri"))
    End If

    dtp.Rows.Add(drG)

    'Ingresos por Deducciones 1
    drG = dtp.NewRow
    drG("numero") = 19
    drG("nombre") = "Ingresos por Deducciones 1"
    drG("estitu") = 0
    drG("opcion") = 1

    dtp.Rows.Add(drG)

    'Egresos por Deducciones 1
    drG = dtp.NewRow
    drG("numero") = 20
    drG("nombre") = "Egresos por Deducciones 1"
    drG("estitu") = 0
    drG("opcion") = 1

    dtp.Rows.Add(drG)

    'Anticipos a Proveedores
    drG = dtp.NewRow
    drG("numero") = 21
    drG("nombre") = "Anticipos a Proveedores"
    drG("estitu") = 0
    drG("opcion") = 1

    dtp.Rows.Add(drG)

    'Anticipos a Deudores
    drG = dtp.NewRow
    drG("numero") = 22
    drG("nombre") = "Anticipos a Deudores"
    drG("estitu") = 0
    drG("opcion") = 1

    dtp.Rows.Add(drG)

    'Ingresos por Deducciones 2
    drG = dtp.NewRow
    drG("numero") = 23
    drG("nombre") = "Ingresos por Deducciones 2"
    drG("estitu") = 0
    drG("opcion") = 1

    dtp.Rows.Add(drG)

    'Egresos por Deducciones 2
    drG = dtp.NewRow
    drG("numero") = 24
    drG("nombre") = "Egresos por Deducciones 2"
    drG("estitu") = 0
    drG("opcion") = 1

    dtp.Rows.Add(drG)

    'Descuentos por Cobranzas/Pagos
    drG = dtp.NewRow
    drG("numero") = 25
    drG("nombre") = "Descuentos por Cobranzas/Pagos"
    drG("estitu") = 1
    drG("opcion") = 0

    dtp.Rows.Add(drG)

    'Tarjetas
    drG = dtp.NewRow
    drG("numero") = 26
    drG("nombre") = "Tarjetas"
    drG("estitu") = 0
    drG("opcion") = 0

    dtp.Rows.Add(drG)

    'Presentacion Tarjetas
    drG = dtp.NewRow
    drG("numero") = 27
    drG("nombre") = "Presentacion Tarjetas"
    drG("estitu") = 0
    drG("opcion") = 0


    dtp.Rows.Add(drG)

    'Retenciones Municipales por Cobranza
    drG = dtp.NewRow
    drG("numero") = 28
    drG("nombre") = "Retenciones Municipales por Cobranza"
    drG("estitu") = 0
    drG("opcion") = 0
    'busco la cta.
    EN.db.Query("select first 1 p.cuenta,p.descri from plancuentas p where (upper(p.descri) like '%MUN%') and (upper(p.descri) like '%RET%') and substr(p.cuenta,9,12)<>'0000' and substr(p.cuenta,1,1)='1'", dtG)
    If dtG.Rows.Count = 1 Then
      drG("cuenta") = NNString(dtG.Rows(0)("cuenta"))
      drG("descri") = NNString(dtG.Rows(0)("descri"))
    End If

    dtp.Rows.Add(drG)

    'Retenciones Municipales Pagos
    drG = dtp.NewRow
    drG("numero") = 29
    drG("nombre") = "Retenciones Municipales Pagos"
    drG("estitu") = 0
    drG("opcion") = 1
    'busco la cta.
    EN.db.Query("select first 1 p.cuenta,p.descri from plancuentas p where (upper(p.descri) like '%MUN%') and (upper(p.descri) like '%RET%') and substr(p.cuenta,9,12)<>'0000' and substr(p.cuenta,1,1)='2'", dtG)
    If dtG.Rows.Count = 1 Then
      drG("cuenta") = NNString(dtG.Rows(0)("cuenta"))
      drG("descri") = NNString(dtG.Rows(0)("descri"))
    End If

    dtp.Rows.Add(drG)

    'Retenciones Varias por Cobranza
    drG = dtp.NewRow
    drG("numero") = 30
    drG("nombre") = "Retenciones Varias por Cobranza"
    drG("estitu") = 0
    drG("opcion") = 1

    dtp.Rows.Add(drG)

    'Retenciones Varias por Pagos
    drG = dtp.NewRow
    drG("numero") = 31
    drG("nombre") = "Retenciones Varias por Pagos"
    drG("estitu") = 0
    drG("opcion") = 1

    dtp.Rows.Add(drG)

    'Percepciones de Ganancias
    drG = dtp.NewRow
    drG("numero") = 32
    drG("nombre") = "Percepciones de Ganancias"
    drG("estitu") = 0
    drG("opcion") = 0
    'busco la cta.
    EN.db.Query("select first 1 p.cuenta,p.descri from plancuentas p where (upper(p.descri) like '%GAN%') and (upper(p.descri) like '%PER%') and substr(p.cuenta,9,12)<>'0000' and substr(p.cuenta,1,1)='2'", dtG)
    If dtG.Rows.Count = 1 Then
      drG("cuenta") = NNString(dtG.Rows(0)("cuenta"))
      drG("descri") = NNString(dtG.Rows(0)("descri"))
    End If

    dtp.Rows.Add(drG)

    'Percepciones Varias
    drG = dtp.NewRow
    drG("numero") = 33
    drG("nombre") = "Percepciones Varias"
    drG("estitu") = 0
    drG("opcion") = 1

    dtp.Rows.Add(drG)

    'Impuestos Internos
    drG = dtp.NewRow
    drG("numero") = 34
    drG("nombre") = "Impuestos Internos"
    drG("estitu") = 0
    drG("opcion") = 1

    dtp.Rows.Add(drG)

    ' PutImputaciones matches autoasiento by codimp against NUMERO, so these numbers must stay
    ' stable between the two methods.
    Return dtp

  End Function

  ''' <summary>
  ''' Writes each row's account to the autoasiento rows whose codimp equals its NUMERO. Rows with
  ''' ESTITU 1 are first forced to the root account 100000000000, also written back into the
  ''' caller's table, and rows whose cuenta reads as empty leave autoasiento untouched. The updates
  ''' run one by one, outside any transaction opened here.
  ''' </summary>
  Public Sub PutImputaciones(ByRef dt As DataTable)

    Dim sqlg As String = ""

    Dim dr As DataRow
    For Each dr In dt.Rows
      If NNInt16(dr("estitu")) = 1 Then
        dr("cuenta") = "100000000000"
      End If

      If NNString(dr("cuenta")) <> "" Then

        ' Parameters are cleared each time so every update sees only this row's @1 and @2.
        EN.db.ClearAllParameters()
        EN.db.AddParameter("@1", dr("cuenta"))
        EN.db.AddParameter("@2", dr("numero"))
        sqlg = "update autoasiento set cuenta=@1 where codimp=@2"
        EN.db.Execute(sqlg)

      End If

    Next

  End Sub

  ''' <summary>
  ''' Searches plancuentas by a '+'-separated list of terms; each term, upper-cased and wrapped in
  ''' %, must occur in the code or the description, and all terms must match. "caja+dolar" gives
  ''' (upper(cuenta) like '%CAJA%' or upper(descri) like '%CAJA%') and the same for '%DOLAR%'. An
  ''' empty string returns all accounts. Terms go in as parameters, not as SQL text.
  ''' </summary>
  Public Function BuscadorPlan(ByVal cadena As String, ByRef dt As DataTable) As DataTable

    Dim sqlg, valstr As String
    Dim sqlreg As String = ""
    Dim resto As String = cadena
    Dim nPar As Integer = 0

    valstr = ""

    ' ExtractValor shortens resto on each pass, so the loop ends once the last term is taken; an
    ' empty term between two '+' signs becomes '%%' and matches any account.
    Do While resto <> ""

      valstr = UCase(ExtractValor(resto, "+"))

      nPar = nPar + 1
      EN.db.AddParameter("@c" & nPar.ToString, "%" & valstr & "%")
      EN.db.AddParameter("@d" & nPar.ToString, "%" & valstr & "%")
      sqlreg = sqlreg & "(upper(p.cuenta) like @c" & nPar.ToString & " or " &
                        "upper(p.descri) like @d" & nPar.ToString & ") and "

    Loop

    sqlg = ""
    sqlg = "select p.cuenta,p.descri from plancuentas p "

    If sqlreg <> "" Then
      ' Drops the trailing "and " (4 characters) left after the last term, keeping the closing
      ' parenthesis.
      sqlreg = Left(sqlreg, Len(sqlreg) - 4)
      sqlg = sqlg & "where " & sqlreg
    End If

    ' Query fills the dt passed by reference, and that same table is returned.
    EN.db.Query(sqlg, dt)

    Return dt

  End Function


  ''' <summary>
  ''' Returns the text before the first sSeparator and removes it from sText in place: "a+b+c"
  ''' returns "a" and leaves "b+c"; with no separator the whole text is returned and sText becomes
  ''' "". Only one character after the match is dropped, so a longer separator leaves its tail at
  ''' the front of sText. The match is case-sensitive.
  ''' </summary>
  Public Function ExtractValor(
    ByRef sText As String,
    Optional ByRef sSeparator As String = "+") As String

    Dim iPos As Integer

    iPos = InStr(1, sText, sSeparator, CompareMethod.Binary)

    If iPos > 0 Then
      ExtractValor = Mid$(sText, 1, iPos - 1)
      sText = Mid$(sText, iPos + 1)
    Else
      ExtractValor = Mid$(sText, 1)
      sText = ""
    End If

  End Function

  ''' <summary>
  ''' Returns a one-column table of asient numbers for vouchers whose nrocae starts with 'Pendiente'
  ''' and which have no annulment date.
  ''' </summary>
  Public Function GetCAEPendientes() As DataTable
    Dim dt As New DataTable
    EN.db.Query("select m.asient from movcontables m where m.nrocae starting with 'Pendiente' and m.nrocae is not null and m.fecanu is null", dt)

    Return dt
  End Function

End Class
