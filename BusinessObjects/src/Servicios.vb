' Runs scheduled jobs, each named by a section of the settings file at sPath. Each Do entry point
' reads that section's connection settings into a local Entorno, connects, does its work, logs
' errors to ArchLog and disconnects in Finally. DoTransacciones reads pending rows from
' transacciones and replays each on a remote destination through DoTransacContable,
' DoTransacNOContable or DoTransacStock. Each of these opens its own Entorno from the row's
' columns and returns the destination key, 0 on failure or -1 on cancellation. DoNovedades pulls
' published price changes from destinations, DoCAE requests authorization codes for pending
' accounting movements, and DoExport writes a query result to XML and uploads it by FTP.
Imports Comunes.Enter.Util.Comunes
Imports System.IO
Imports System.Net

Public Class Servicios

    ''' <summary>
    ''' Log file path shared by every entry point. File.AppendAllText creates the file if it is
    ''' missing. Several Catch blocks write to it too, so an unusable path makes the logging call
    ''' itself throw out of the method.
    ''' </summary>
    Public ArchLog As String

#Region "Trasacciones"
    ''' <summary>
    ''' Returns a one-column table named TRANSAC with one row per section name that starts with
    ''' Tipo. Because StartsWith("") is true, an empty Tipo returns every section. Example: sections
    ''' TRAN1 and NOV1 with Tipo "TRAN" give the single row TRAN1.
    ''' </summary>
    Function GetTareas(ByVal sPath As String, Optional ByRef Tipo As String = "") As DataTable
        Dim t As New DataTable("TRANSAC") 'Creo la tabla.
        t.Columns.Add("NOMBRE", Type.GetType("System.String"))
        Dim r As DataRow
        Dim Enc As String
        Dim Secciones() As String = FuncionesComunes.LeerSecciones(sPath)
        For Each Enc In Secciones
            If Enc.StartsWith(Tipo) Or Tipo = "" Then
                r = t.NewRow
                r("NOMBRE") = Enc
                t.Rows.Add(r)
            End If
        Next
        GetTareas = t
    End Function

    Sub DoTransacciones(ByVal sPath As String, ByVal Tarea As String)
        Dim Observ As String = ""
        Dim ENr As New Entorno

        ' Each setting is read from the Tarea section of the file at sPath, and the last argument
        ' is the literal fallback.
        ENr.Server = FuncionesComunes.LeerValor(sPath, Tarea, "Server", "localhost")
        ENr.Base = FuncionesComunes.LeerValor(sPath, Tarea, "Base", "BASE.FDB")
        ENr.Port = FuncionesComunes.LeerValor(sPath, Tarea, "Port", "3050")
        ENr.User = FuncionesComunes.LeerValor(sPath, Tarea, "User", "SYSDBA")
        ENr.Pass = FuncionesComunes.LeerValor(sPath, Tarea, "Pass", "<DB_PASSWORD>")
        ' The read value is converted implicitly to Integer before the Try. A Dias value that
        ' cannot convert escapes to the caller instead of being logged.
        Dim nDias As Integer = FuncionesComunes.LeerValor(sPath, Tarea, "Dias", "7")

        Try
            ENr.Conectar()
            ' Rows come back ordered by numero, so an INSERT is replayed before a later ELIMINAR,
            ' ANULAR or MODIFICAR on the same source key. Those later actions depend on finding
            ' the INSERT's pkdest.
            Dim t As DataTable = GetTransaccionesPendientes(ENr, nDias)
            Dim r As DataRow
            If t.Rows.Count > 0 Then
                ' A single TRANSACCIONES object is reused for every row. Setting NUMERO_ and
                ' calling Validar comes before ESTADO_, EVENTO_ and OBSERV_ are read and changed,
                ' so the changes build on the stored record for that number.
                Dim TRANAC As New TRANSACCIONES(ENr)
                For Each r In t.Rows
                    ' Observ is reset per row because the handlers write it only on failure. A row
                    ' that returns 0 without an exception, such as an unmatched ACCION or a False
                    ' from Eliminar, leaves it empty.
                    Observ = ""
                    TRANAC.NUMERO_ = FuncionesComunes.NNInt32(r("NUMERO"))
                    TRANAC.Validar()
                    ' Each handler returns the key of the record on the destination: greater than
                    ' 0 on success, 0 on failure, -1 when the raised exception's Source is
                    ' CANCELAR.
                    Select Case r("TABLA").ToString
                        Case "MOVCONTABLES"
                            TRANAC.PKDEST_ = DoTransacContable(ENr, r, Observ)
                        Case "MOVNOCONTABLES"
                            TRANAC.PKDEST_ = DoTransacNOContable(ENr, r, Observ)
                        Case "MOV_ARTICULOS"
                            TRANAC.PKDEST_ = DoTransacStock(ENr, r, Observ)
                    End Select
                    'Grabo
                    TRANAC.EVENTO_ += 1
                    ' On success the row moves to state 2. The pending query selects only states 1
                    ' and 3, so the row is never picked up again.
                    If TRANAC.PKDEST_ > 0 Then
                        Observ = Now.ToString + "-Se realizo la transaccion: " + _
                                   r("TABLA").ToString + "-" + r("ACCION").ToString + "-" + _
                                   TRANAC.NUMERO_.ToString + " ID Origen: " + _
                                   TRANAC.PKNUME_.ToString + " ID Destino: " + _
                                   TRANAC.PKDEST_.ToString + vbCrLf
                        TRANAC.ESTADO_ = 2
                        TRANAC.OBSERV_ &= Observ
                    Else
                        ' Only a row's first failure, or a cancellation, is logged and re-stated.
                        ' A row already in state 3 that fails again without a cancellation keeps
                        ' state 3, and its new message reaches neither ArchLog nor OBSERV_.
                        If TRANAC.ESTADO_ = 1 Or TRANAC.PKDEST_ = -1 Then
                            File.AppendAllText(ArchLog, Observ)
                            If TRANAC.PKDEST_ = -1 Then
                                ' State 4 marks a cancelled row and state 3 a failed one. Only
                                ' state 3 remains in the pending query, so it is retried on later
                                ' runs while its fecha is still inside the nDias window.
                                TRANAC.ESTADO_ = 4
                            Else
                                TRANAC.ESTADO_ = 3
                            End If
                            TRANAC.OBSERV_ &= Observ
                        End If
                        ' Puts back the PKDEST already stored in the row, so a 0 or -1 result
                        ' never overwrites a destination key saved earlier. Example: a row whose
                        ' PKDEST is 57 fails again and is saved with 57.
                        TRANAC.PKDEST_ = FuncionesComunes.NNInt32(r("PKDEST"))
                    End If
                    ' Saves the record whether the row succeeded or failed, which persists the new
                    ' EVENTO_ count every time.
                    TRANAC.Modificar()
                Next
            End If
        Catch ex As Exception
            ' Any exception not caught by a handler ends the loop. Rows already passed through
            ' Modificar keep their saved state, and the remaining rows wait for the next run.
            File.AppendAllText(ArchLog, Now.ToString + "-Error: " + ex.Message + vbCrLf)
        Finally
            ENr.DesConectar()
        End Try
    End Sub

    ''' <summary>
    ''' Joins each transaction to its plan and destination. This brings in the SERVER, BASE, PUERTO,
    ''' USUARI, PASSWD, NUMDES and FORANE columns that the handlers read. A row is returned only in
    ''' state 1 or 3, with a fecha no more than nDias days before current_date, and with a plan
    ''' whose parado is null or 0. Example: with nDias = 7, a transaction dated eight days ago is
    ''' skipped.
    ''' </summary>
    Function GetTransaccionesPendientes(ByRef ENr As Entorno, ByVal nDias As Integer) As DataTable
        GetTransaccionesPendientes = Nothing
        Dim SQLSt As String
        SQLSt = "select t.*,p.tabla,d.nombre as destin,d.server,d.base,d.puerto,d.usuari,d.passwd,d.numero as numdes,p.forane " & _
                "from transacciones t " & _
                "     inner join plantran p on t.numpla = p.numero " & _
                "     inner join destinos_tran d on p.destin=d.numero " & _
                "where (t.estado=1 or t.estado=3) and t.fecha >= (current_date - cast(@DD as smallint)) and coalesce(p.parado,0)=0 " & _
                "order by t.numero "
        ' ENr.db holds parameters across calls, so they are cleared before @DD is bound.
        ENr.db.ClearAllParameters()
        ENr.db.AddParameter("@DD", nDias)
        GetTransaccionesPendientes = New DataTable
        ENr.db.Query(SQLSt, GetTransaccionesPendientes)
    End Function

    ''' <summary>
    ''' Replays one MOVCONTABLES transaction on the destination described by the row's own columns.
    ''' INSERT reads the source movement through a Contable bound to ENr and saves it through ENsal,
    ''' returning the new destination key. ELIMINAR and ANULAR work through a Contable bound to
    ''' ENsal and need the destination key of the earlier insert.
    ''' </summary>
    Function DoTransacContable(ByRef ENr As Entorno, ByRef r As DataRow, ByRef Observ As String) As Integer
        Dim ENsal As New Entorno
        Dim hd As Integer = 0 'Handle destino.
        ENsal.Server = r("SERVER").ToString
        ENsal.Base = r("BASE").ToString
        ENsal.Port = FuncionesComunes.NNInt32(r("PUERTO"))
        ENsal.User = r("USUARI").ToString
        ENsal.Pass = r("PASSWD").ToString

        Try
            ENsal.Conectar()
            Select Case r("ACCION").ToString

                Case "INSERT"
                    Dim M As New Contable(ENr)
                    Dim ds As New DataSet
                    ' The third argument is True only when the plan's forane column equals 1.
                    M.GetMovContable(r("PKNUME"), ds, FuncionesComunes.NNInt16(r("forane")) = 1)
                    hd = M.SaveMovContables(ds, ENsal)
                Case "ELIMINAR"
                    Dim M As New Contable(ENsal)
                    ' When the row has no PKDEST, the query finds the pkdest of the INSERT
                    ' transaction for the same table, source key and destination. If none is
                    ' found, Err.Raise throws with Source DLL rather than CANCELAR, so the row
                    ' returns 0 and is retried later in state 3.
                    Dim TH As Integer = FuncionesComunes.NNInt32(r("PKDEST"))
                    If TH = 0 Then
                        ENr.db.AddParameter("@1", "MOVCONTABLES")
                        ENr.db.AddParameter("@2", "INSERT")
                        ENr.db.AddParameter("@3", r("PKNUME"))
                        ENr.db.AddParameter("@4", r("NUMDES"))
                        TH = ENr.db.GetNumber("select t.pkdest from transacciones t " & _
                                              "inner join plantran p on t.numpla=p.numero " & _
                                              "where p.tabla=@1 and t.accion=@2 and t.pknume=@3 and p.destin=@4 ")
                        If TH = 0 Then
                            Err.Raise(1, "DLL", "No se puede eliminar hasta que se haya insertado.")
                        End If
                    End If
                    ' A False from Eliminar yields 0 without an exception, so Observ stays empty
                    ' for this row.
                    If M.Eliminar(TH) Then
                        hd = TH
                    Else
                        hd = 0
                    End If
                Case "ANULAR"
                    Dim M As New Contable(ENsal)
                    Dim TH As Integer = FuncionesComunes.NNInt32(r("PKDEST"))
                    If TH = 0 Then
                        ENr.db.AddParameter("@1", "MOVCONTABLES")
                        ENr.db.AddParameter("@2", "INSERT")
                        ENr.db.AddParameter("@3", r("PKNUME"))
                        ENr.db.AddParameter("@4", r("NUMDES"))
                        TH = ENr.db.GetNumber("select t.pkdest from transacciones t " & _
                                              "inner join plantran p on t.numpla=p.numero " & _
                                              "where p.tabla=@1 and t.accion=@2 and t.pknume=@3 and p.destin=@4 ")
                        If TH = 0 Then
                            Err.Raise(1, "DLL", "No se puede eliminar hasta que se haya insertado.")
                        End If
                    End If
                    'Busco la fecha del comprobante del asiento.
                    ENr.db.ClearAllParameters()
                    ENr.db.AddParameter("@1", r("pknume"))
                    If ENr.db.GetNumber("select count(*) from movcontables m " & _
                                        "where m.asient=@1") > 0 Then
                        ENr.db.AddParameter("@1", r("pknume"))
                        Dim nFechaAnu As Date = ENr.db.GetDate("select m.fecanu from movcontables m " & _
                                                                "where m.asient=@1")
                        ' Anular's Boolean result picks between the destination key and 0.
                        If M.Anular(TH, nFechaAnu) Then hd = TH Else hd = 0
                    Else 'Si no encuentra la fecha anulo con fecha de hoy.
                        If M.Anular(TH, Now) Then hd = TH Else hd = 0
                    End If
            End Select
        Catch ex As Exception
            ' The message goes back through the ByRef Observ. DoTransacciones writes it to the log
            ' and OBSERV_ only on a row's first failure or on a cancellation.
            Observ = Now.ToString + "-Fallo el envio de la transaccion: " & _
                                       r("TABLA").ToString & "-" & r("ACCION").ToString & "-" & r("NUMERO").ToString & " ID Origen: " & _
                                      r("PKNUME").ToString & vbCrLf & " Error: " & ex.Message & vbCrLf
            ' The connection is closed here because Exit Function skips the DesConectar after End
            ' Try.
            ENsal.DesConectar()
            ' Source is whatever the code that raised the exception set. Only the value CANCELAR
            ' turns the failure into a cancellation.
            If ex.Source = "CANCELAR" Then
                DoTransacContable = -1 : Exit Function
            Else
                DoTransacContable = 0 : Exit Function
            End If
        End Try
        ' Transaccion exitosa
        ENsal.DesConectar()
        ' hd stays 0 when ACCION matches no Case, so an unknown action counts as a failure with no
        ' message.
        DoTransacContable = hd
    End Function

    ''' <summary>
    ''' Same flow as DoTransacContable for MOVNOCONTABLES, with an extra MODIFICAR action. INSERT
    ''' and MODIFICAR read the source through a NoContable bound to ENr, while ELIMINAR and ANULAR
    ''' act through one bound to ENsal.
    ''' </summary>
    Function DoTransacNOContable(ByRef ENr As Entorno, ByRef r As DataRow, ByRef Observ As String) As Integer
        Dim ENsal As New Entorno
        Dim hd As Integer = 0 'Handle destino.
        ENsal.Server = r("SERVER").ToString
        ENsal.Base = r("BASE").ToString
        ENsal.Port = FuncionesComunes.NNInt32(r("PUERTO"))
        ENsal.User = r("USUARI").ToString
        ENsal.Pass = r("PASSWD").ToString

        Try
            ENsal.Conectar()
            Select Case r("ACCION").ToString
                Case "INSERT"
                    Dim M As New NoContable(ENr)
                    Dim ds As New DataSet
                    M.GetMovNoContable(r("PKNUME"), ds)
                    hd = M.SaveMovNoContables(ds, ENsal)
                Case "ELIMINAR"
                    Dim M As New NoContable(ENsal)
                    Dim TH As Integer = FuncionesComunes.NNInt32(r("PKDEST"))
                    If TH = 0 Then
                        ENr.db.AddParameter("@1", "MOVNOCONTABLES")
                        ENr.db.AddParameter("@2", "INSERT")
                        ENr.db.AddParameter("@3", r("PKNUME"))
                        ENr.db.AddParameter("@4", r("NUMDES"))
                        TH = ENr.db.GetNumber("select t.pkdest from transacciones t " & _
                                              "inner join plantran p on t.numpla=p.numero " & _
                                              "where p.tabla=@1 and t.accion=@2 and t.pknume=@3 and p.destin=@4 ")
                        If TH = 0 Then
                            Err.Raise(1, "DLL", "No se puede eliminar hasta que se haya insertado.")
                        End If
                    End If
                    If M.Elimino(TH, Nothing, False, False) Then hd = TH Else hd = 0
                Case "ANULAR"
                    Dim M As New NoContable(ENsal)
                    Dim TH As Integer = FuncionesComunes.NNInt32(r("PKDEST"))
                    If TH = 0 Then
                        ENr.db.AddParameter("@1", "MOVNOCONTABLES")
                        ENr.db.AddParameter("@2", "INSERT")
                        ENr.db.AddParameter("@3", r("PKNUME"))
                        ENr.db.AddParameter("@4", r("NUMDES"))
                        TH = ENr.db.GetNumber("select t.pkdest from transacciones t " & _
                                              "inner join plantran p on t.numpla=p.numero " & _
                                              "where p.tabla=@1 and t.accion=@2 and t.pknume=@3 and p.destin=@4 ")
                        If TH = 0 Then
                            Err.Raise(1, "DLL", "No se puede eliminar hasta que se haya insertado.")
                        End If
                    End If
                    ' ANULAR loads the source movement by pknume. If it exists, its comprobante is
                    ' loaded and the annulment uses the movement's FECANU_ and whether the
                    ' comprobante's TIPO_ is 1. If the movement is not found, the current moment
                    ' and True are passed.
                    Dim T As New MOVNOCONTABLES(ENr) : Dim C As New COMPROBANTES(ENr)
                    T.NUMINT_ = FuncionesComunes.NNInt32(r("pknume"))
                    If T.Validar() Then
                        ' If the comprobante does not validate, the jump skips the Elimino call
                        ' and leaves hd at 0. The row then fails with no message in Observ.
                        C.CODIGO_ = T.COMPRO_ : If C.Validar() = False Then GoTo FIN_DE_FUNCION
                        If M.Elimino(TH, T.FECANU_, True, C.TIPO_ = 1) Then hd = TH Else hd = 0
                    Else
                        If M.Elimino(TH, Now, True, True) Then hd = TH Else hd = 0
                    End If
' The label sits at the end of the ANULAR case, so jumping to it simply leaves the Select.
FIN_DE_FUNCION:
                Case "MODIFICAR"
                    ' MODIFICAR reads the current source movement and hands it to ModificoTran
                    ' together with ENsal and the destination key. The destination record is
                    ' updated only when ModificoTran returns True.
                    Dim M As New NoContable(ENr)
                    Dim nTH As Integer = FuncionesComunes.NNInt32(r("PKDEST"))
                    If nTH = 0 Then
                        ENr.db.AddParameter("@1", "MOVNOCONTABLES")
                        ENr.db.AddParameter("@2", "INSERT")
                        ENr.db.AddParameter("@3", r("PKNUME"))
                        ENr.db.AddParameter("@4", r("NUMDES"))
                        nTH = ENr.db.GetNumber("select t.pkdest from transacciones t " & _
                                              "inner join plantran p on t.numpla=p.numero " & _
                                              "where p.tabla=@1 and t.accion=@2 and t.pknume=@3 and p.destin=@4 ")
                        If nTH = 0 Then
                            Err.Raise(1, "DLL", "No se puede eliminar hasta que se haya insertado.")
                        End If
                    End If
                    Dim nDS As New DataSet
                    M.GetMovNoContable(r("PKNUME"), nDS)
                    If M.ModificoTran(nDS, ENsal, nTH) Then hd = nTH Else hd = 0
            End Select
        Catch ex As Exception
            Observ = Now.ToString + "-Fallo el envio de la transaccion: " & _
                           r("TABLA").ToString & "-" & r("ACCION").ToString & "-" & r("NUMERO").ToString & " ID Origen: " & _
                          r("PKNUME").ToString & vbCrLf & " Error: " & ex.Message & vbCrLf
            ENsal.DesConectar()
            If ex.Source = "CANCELAR" Then
                DoTransacNOContable = -1 : Exit Function
            Else
                DoTransacNOContable = 0 : Exit Function
            End If
        End Try
        ' Transaccion exitosa
        ENsal.DesConectar()
        DoTransacNOContable = hd
    End Function

    '--> Transferencia De stock.
    Function DoTransacStock(ByRef ENr As Entorno, ByRef r As DataRow, ByRef Observ As String) As Integer
        ' Handles only INSERT and ELIMINAR for MOV_ARTICULOS. Any other ACCION returns 0 without a
        ' message, and the row stays retryable in state 3.
        Dim ENsal As New Entorno
        Dim hd As Integer = 0 'Handle destino.
        ENsal.Server = r("SERVER").ToString
        ENsal.Base = r("BASE").ToString
        ENsal.Port = FuncionesComunes.NNInt32(r("PUERTO"))
        ENsal.User = r("USUARI").ToString
        ENsal.Pass = r("PASSWD").ToString

        Try
            ENsal.Conectar()
            Select Case r("ACCION").ToString

                Case "INSERT"
                    Dim M As New Stock(ENr)
                    Dim ds As New DataSet
                    M.GetMovStock(r("PKNUME"), ds)
                    ' SaveMovStock writes through ENsal, and its return value becomes the
                    ' destination key that later ELIMINAR rows look up.
                    hd = M.SaveMovStock(ds, ENsal)

                Case "ELIMINAR"
                    Dim M As New Stock(ENsal)
                    Dim TH As Integer = FuncionesComunes.NNInt32(r("PKDEST"))
                    If TH = 0 Then
                        ENr.db.AddParameter("@1", "MOV_ARTICULOS")
                        ENr.db.AddParameter("@2", "INSERT")
                        ENr.db.AddParameter("@3", r("PKNUME"))
                        ENr.db.AddParameter("@4", r("NUMDES"))
                        TH = ENr.db.GetNumber("select t.pkdest from transacciones t " & _
                                              "inner join plantran p on t.numpla=p.numero " & _
                                              "where p.tabla=@1 and t.accion=@2 and t.pknume=@3 and p.destin=@4 ")
                        If TH = 0 Then
                            Err.Raise(1, "DLL", "No se puede eliminar hasta que se haya insertado.")
                        End If
                    End If
                    If M.Elimino(TH) Then hd = TH Else hd = 0
            End Select
        Catch ex As Exception
            Observ = Now.ToString + "-Fallo el envio de la transaccion: " & _
                                        r("TABLA").ToString & "-" & r("ACCION").ToString & "-" & r("NUMERO").ToString & " ID Origen: " & _
                                       r("PKNUME").ToString & vbCrLf & " Error: " & ex.Message & vbCrLf
            ENsal.DesConectar()
            If ex.Source = "CANCELAR" Then
                DoTransacStock = -1 : Exit Function
            Else
                DoTransacStock = 0 : Exit Function
            End If
        End Try
        ' Transaccion exitosa
        ENsal.DesConectar()
        DoTransacStock = hd
    End Function
#End Region

#Region "Novedades"
    ''' <summary>
    ''' Processes every plan whose tabla is NOVEDAD_A_RECIBIR and which is not paused. Only the
    ''' PRECIOS action does work. FECNOV_ is stamped with the current moment and saved for every
    ''' validated plan, even when DoBajoPrecios logged a failure, because DoBajoPrecios does not
    ''' rethrow.
    ''' </summary>
    Sub DoNovedades(ByVal sPath As String, ByVal Tarea As String)
        Dim ENr As New Entorno
        ENr.Server = FuncionesComunes.LeerValor(sPath, Tarea, "Server", "localhost")
        ENr.Base = FuncionesComunes.LeerValor(sPath, Tarea, "Base", "BASE.FDB")
        ENr.Port = FuncionesComunes.LeerValor(sPath, Tarea, "Port", "3050")
        ENr.User = FuncionesComunes.LeerValor(sPath, Tarea, "User", "SYSDBA")
        ENr.Pass = FuncionesComunes.LeerValor(sPath, Tarea, "Pass", "<DB_PASSWORD>")
        Try
            ENr.Conectar()
            Dim t As DataTable = GetNovedadesPlaneadas(ENr)
            If t.Rows.Count > 0 Then
                Dim PL As New PLANTRAN(ENr)
                For Each r As DataRow In t.Rows
                    PL.NUMERO_ = FuncionesComunes.NNInt16(r("numero"))
                    If PL.Validar Then
                        Select Case r("ACCION").ToString
                            Case "PRECIOS"
                                DoBajoPrecios(ENr, r)
                        End Select
                        PL.FECNOV_ = Now
                        PL.Modificar()
                    End If
                Next
            End If
        Catch ex As Exception
            ' An exception here stops the remaining plans. Plans already saved keep their new
            ' FECNOV_.
            File.AppendAllText(ArchLog, Now.ToString + "-Error: " + ex.Message + vbCrLf)
        Finally
            ENr.DesConectar()
        End Try
    End Sub

    ''' <summary>
    ''' Lists the receiving plans with their destination connection columns, ordered by numero. The
    ''' query binds no parameters.
    ''' </summary>
    Function GetNovedadesPlaneadas(ByRef ENr As Entorno) As DataTable
        GetNovedadesPlaneadas = Nothing
        Dim SQLSt As String
        SQLSt = "select p.*,d.nombre as destin,d.server,d.base,d.puerto,d.usuari,d.passwd,d.numero as numdes  " & _
                "from plantran p " & _
                "inner join destinos_tran d on p.destin=d.numero " & _
                "where p.tabla='NOVEDAD_A_RECIBIR' and coalesce(p.parado,0)=0 " & _
                "order by p.numero "
        GetNovedadesPlaneadas = New DataTable
        ENr.db.Query(SQLSt, GetNovedadesPlaneadas)
    End Function

    ''' <summary>
    ''' Runs on a destination's connection and returns the lowest-numbered non-paused
    ''' NOVEDAD_A_ENVIAR plan for sAccion and the sales point nSuc. The first 1 clause limits the
    ''' result to one row, so the return value is that row or Nothing.
    ''' </summary>
    Function GetNovedadPublicada(ByRef ENr As Entorno, ByVal sAccion As String, ByVal nSuc As Short) As DataRow
        GetNovedadPublicada = Nothing : Dim SQLSt As String
        SQLSt = "select first 1 * from plantran p " & _
                "where p.tabla='NOVEDAD_A_ENVIAR' and p.accion=@1 and coalesce(p.parado,0)=0 and p.ptovta=@2 " & _
                "order by p.numero "
        ENr.db.AddParameter("@1", sAccion)
        ENr.db.AddParameter("@2", nSuc)
        Dim t As New DataTable
        ENr.db.Query(SQLSt, t)
        If t.Rows.Count = 1 Then Return t.Rows(0) Else Return Nothing
    End Function

    ''' <summary>
    ''' Connects to the destination named in r and finds its published PRECIOS entry for r's ptovta.
    ''' Articles, price rows and groups changed since that entry's fecnov are read from the
    ''' destination and saved locally through a Stock bound to ENr, with price lists refreshed in
    ''' between. The publication is then marked parado = 1, which hides it from later
    ''' GetNovedadPublicada calls.
    ''' </summary>
    Sub DoBajoPrecios(ByRef ENr As Entorno, ByRef r As DataRow)
        Dim ENsal As New Entorno
        ENsal.Server = r("SERVER").ToString
        ENsal.Base = r("BASE").ToString
        ENsal.Port = FuncionesComunes.NNInt32(r("PUERTO"))
        ENsal.User = r("USUARI").ToString
        ENsal.Pass = r("PASSWD").ToString
        Try
            ENsal.Conectar()
            Dim r1 As DataRow = Me.GetNovedadPublicada(ENsal, "PRECIOS", FuncionesComunes.NNInt16(r("ptovta")))
            If r1 IsNot Nothing Then
                Dim ST As New Stock(ENr)
                Dim t As DataTable = ST.GetArticulosModificados(ENsal, FuncionesComunes.NNDateTime(r1("fecnov")), FuncionesComunes.NNString(r1("codigo")))
                ' Only the article count is reported. Example: 12 changed articles give the observ
                ' text "12 Art. Actualizados a las" followed by the current time.
                Dim nCantidad As Integer = t.Rows.Count
                If nCantidad > 0 Then ST.GraboArticulosModificados(t)
                ST.ActualizarListasDePrecios(ENsal)
                t = ST.GetPreciosDeArticulosModificados(ENsal, FuncionesComunes.NNDateTime(r1("fecnov")))
                If t.Rows.Count > 0 Then ST.GraboPreciosDeArticulosModificados(t)
                t = ST.GetGruposDeArticulosModificados(ENsal, FuncionesComunes.NNDateTime(r1("fecnov")))
                If t.Rows.Count > 0 Then ST.GraboGruposDeArticulosModificados(t)
                'Le cambio la descripción de la publicacion
                ENsal.db.ClearAllParameters()
                ENsal.db.AddParameter("@1", r1("numero"))
                ENsal.db.AddParameter("@2", nCantidad.ToString & " Art. Actualizados a las " & Now.ToString)
                ENsal.db.Execute("update plantran set parado=1,observ=@2 where numero=@1")
            End If
        Catch ex As Exception
            ' The failure is logged and swallowed, so the caller continues with its next plan.
            File.AppendAllText(ArchLog, Now.ToString + "-Fallo la novedad " & _
                                                    r("ACCION").ToString & "-" & r("NUMERO").ToString & vbCrLf & " Error: " & ex.Message & vbCrLf)
        End Try
        ' Runs after both the normal path and the Catch, since the Catch does not rethrow. If the
        ' log write inside the Catch throws, this line is skipped.
        ENsal.DesConectar()
    End Sub

#End Region

#Region "Seguimiento"

#End Region

#Region "Impresiones"

#End Region

#Region "Export Tablas XML"

#End Region

#Region "Consultas a Servicios"
    ''' <summary>
    ''' Reads the database settings plus the login service URL, service name, certificate path,
    ''' invoicing service URL and CUIT from the task section. The literals serve as fallbacks. An
    ''' exception from SendCAERequest is logged here, and the movements not yet reached stay
    ''' pending.
    ''' </summary>
    Sub DoCAE(ByVal sPath As String, ByVal Tarea As String)
        Dim strCUIT As String
        Dim URLWSFE As String
        Dim URLCert As String
        Dim strServicio As String
        Dim strURLWSAA As String
        Dim ENr As New Entorno

        ENr.Server = FuncionesComunes.LeerValor(sPath, Tarea, "Server", "localhost")
        ENr.Base = FuncionesComunes.LeerValor(sPath, Tarea, "Base", "BASE.FDB")
        ENr.Port = FuncionesComunes.LeerValor(sPath, Tarea, "Port", "3050")
        ENr.User = FuncionesComunes.LeerValor(sPath, Tarea, "User", "SYSDBA")
        ENr.Pass = FuncionesComunes.LeerValor(sPath, Tarea, "Pass", "<DB_PASSWORD>")

        strURLWSAA = FuncionesComunes.LeerValor(sPath, Tarea, "URL-WSAA", "https://wsaahomo.afip.gov.ar/ws/services/LoginCms")
        strServicio = FuncionesComunes.LeerValor(sPath, Tarea, "Servicio", "wsfe")
        URLCert = FuncionesComunes.LeerValor(sPath, Tarea, "Certificado", "C:\OpenSSL\bin\CertificadoTesting.pfx")
        URLWSFE = FuncionesComunes.LeerValor(sPath, Tarea, "URL-WSFE", "https://wswhomo.afip.gov.ar/wsfe/service.asmx")
        strCUIT = FuncionesComunes.LeerValor(sPath, Tarea, "CUIT", "20111111112")
        Try
            ENr.Conectar()
            Dim M As New Contable(ENr)
            Dim t As DataTable = M.GetCAEPendientes()
            If t.Rows.Count > 0 Then
                SendCAERequest(t, strURLWSAA, strServicio, URLCert, URLWSFE, strCUIT, ENr)
            End If
        Catch ex As Exception
            File.AppendAllText(ArchLog, Now.ToString + "-Error: " + ex.Message + vbCrLf)
        Finally
            ENr.DesConectar()
        End Try
    End Sub
#End Region

#Region "Rutinas Extras"
    ''' <summary>
    ''' Runs the task's SQL, which falls back to select * from the table named like the task. When
    ''' rows exist, it writes them as XML to DirArch, then uploads DirArch in every case. With no
    ''' rows, whatever file is already at DirArch is uploaded. If there is none, the open fails as
    ''' an IOException that UploadFTP logs.
    ''' </summary>
    Sub DoExport(ByVal sPath As String, ByVal Tarea As String)
        Dim SQLSt, DirArch, URLFTP As String
        Dim ENr As New Entorno

        ENr.Server = FuncionesComunes.LeerValor(sPath, Tarea, "Server", "localhost")
        ENr.Base = FuncionesComunes.LeerValor(sPath, Tarea, "Base", "BASE.FDB")
        ENr.Port = FuncionesComunes.LeerValor(sPath, Tarea, "Port", "3050")
        ENr.User = FuncionesComunes.LeerValor(sPath, Tarea, "User", "SYSDBA")
        ENr.Pass = FuncionesComunes.LeerValor(sPath, Tarea, "Pass", "<DB_PASSWORD>")
        DirArch = FuncionesComunes.LeerValor(sPath, Tarea, "ArchivoXML", Tarea + ".xml")
        SQLSt = FuncionesComunes.LeerValor(sPath, Tarea, "SQL", "select * from " + Tarea)
        URLFTP = FuncionesComunes.LeerValor(sPath, Tarea, "FtpURL", "ftp://<FTP_USER>:<FTP_PASSWORD>@ftp.proveedor.example/" + Tarea + ".xml")
        Try
            ENr.Conectar()
            Dim T As New DataTable
            ENr.db.Query(SQLSt, T)
            If T.Rows.Count > 0 Then
                ' WriteXml names each row element after the table, so the rows carry the task
                ' name.
                T.TableName = Tarea
                ' WriteSchema embeds the schema, so a reader can rebuild the column types.
                T.WriteXml(DirArch, XmlWriteMode.WriteSchema)
            End If
            UploadFTP(DirArch, URLFTP)
        Catch ex As Exception
            File.AppendAllText(ArchLog, Now.ToString + "-Error: " + ex.Message + vbCrLf)
        Finally
            ENr.DesConectar()
        End Try
    End Sub
#End Region

#Region "Funciones Extras"

    ''' <summary>
    ''' Streams a local file to an FTP URL using FtpWebRequest. Setting Proxy to Nothing sends the
    ''' request directly instead of through a configured proxy.
    ''' </summary>
    Private Sub UploadFTP(ByVal fileName As String, ByVal uploadUrl As String)

        Dim request As FtpWebRequest
        Dim response As FtpWebResponse = Nothing
        Dim requestStream As Stream = Nothing
        Dim fileStream As FileStream = Nothing

        Try
            request = DirectCast(WebRequest.Create(uploadUrl), FtpWebRequest)
            request.Method = WebRequestMethods.Ftp.UploadFile
            request.Proxy = Nothing
            ' The request stream is obtained before the local file is opened, so a missing file
            ' fails only after the FTP connection has been made.
            requestStream = request.GetRequestStream()

            fileStream = File.Open(fileName, FileMode.Open)

            Const BufferSize As Integer = 1024
            ' In Visual Basic, New Byte(BufferSize) declares the upper bound, so the buffer holds
            ' 1025 bytes.
            Dim buffer As Byte() = New Byte(BufferSize) {}
            Dim count As Integer

            Do
                ' Read returns 0 only at end of file. Shorter reads copy just count bytes.
                count = fileStream.Read(buffer, 0, buffer.Length)
                If count = 0 Then Exit Do
                requestStream.Write(buffer, 0, count)
            Loop

            ' FtpWebRequest finishes the upload when the request stream is closed, so this must
            ' come before GetResponse. The second Close in Finally does nothing to an already
            ' closed stream.
            requestStream.Close()

            response = DirectCast(request.GetResponse(), FtpWebResponse)

            Console.WriteLine("Upload complete.")
        Catch ex As UriFormatException
            ' Only URI, IO and web exceptions are caught here. Any other exception propagates to
            ' DoExport, which logs it.
            File.AppendAllText(ArchLog, Now.ToString + "-Error: " + ex.Message + vbCrLf)
        Catch ex As IOException
            File.AppendAllText(ArchLog, Now.ToString + "-Error: " + ex.Message + vbCrLf)
        Catch ex As WebException
            File.AppendAllText(ArchLog, Now.ToString + "-Error: " + ex.Message + vbCrLf)
        Finally
            If response IsNot Nothing Then response.Close()
            If fileStream IsNot Nothing Then fileStream.Close()
            If requestStream IsNot Nothing Then requestStream.Close()
        End Try

    End Sub

    ''' <summary>
    ''' First gets a token and sign from the login ticket service. For each pending row, it loads
    ''' the accounting movement by asient together with its comprobante and account, and sends a
    ''' one-detail authorization request. It then stores either the returned code or a Pendiente
    ''' text on the movement. The request objects are reused across rows, and each row overwrites
    ''' every field it sets. Any exception, including a failed save, aborts the remaining rows and
    ''' is rethrown to the caller.
    ''' </summary>
    Sub SendCAERequest(ByRef dt As DataTable, ByVal strUrlWsaaWsdl As String, ByVal strIdServicioNegocio As String, _
                       ByVal strRutaCertSigner As String, ByVal strUrlWsdlWsfe As String, ByVal strCuit As String, _
                       ByRef EN As Entorno, Optional ByVal blnVerboseMode As Boolean = False)
        Try
            ' "Inicializando y comprobando parametros de entrada..."
            If blnVerboseMode Then
                Console.WriteLine("***Servicio a acceder: {0}", strIdServicioNegocio)
                Console.WriteLine("***URL del WSAA: {0}", strUrlWsaaWsdl)
                Console.WriteLine("***Ruta del certificado: {0}", strRutaCertSigner)
                Console.WriteLine("***Modo verbose: {0}", blnVerboseMode)
            End If
            Dim objLoginTicket As New LoginTicket

            Dim strLoginTicketResponse As String
            If blnVerboseMode Then Console.WriteLine("***Accediendo a {0}", strUrlWsaaWsdl)
            File.AppendAllText(ArchLog, Now.ToString + "-Inicio pedido de token y sign... " + Now.ToString + vbCrLf)
            ' The Token, Sign and other ticket properties read below are taken from objLoginTicket
            ' after this call.
            strLoginTicketResponse = objLoginTicket.ObtenerLoginTicketResponse(strIdServicioNegocio, strUrlWsaaWsdl, strRutaCertSigner, blnVerboseMode)
            ' Deserializo el response
            If blnVerboseMode Then
                Console.WriteLine("***CONTENIDO DEL TICKET RESPUESTA:")
                Console.WriteLine("   Token: {0}", objLoginTicket.Token)
                Console.WriteLine("   Sign: {0}", objLoginTicket.Sign)
                Console.WriteLine("   GenerationTime: {0}", CStr(objLoginTicket.GenerationTime))
                Console.WriteLine("   ExpirationTime: {0}", CStr(objLoginTicket.ExpirationTime))
                Console.WriteLine("   Service: {0}", objLoginTicket.Service)
                Console.WriteLine("   UniqueID: {0}", CStr(objLoginTicket.UniqueId))
            End If
            Dim strToken, strSign As String
            strToken = objLoginTicket.Token
            strSign = objLoginTicket.Sign

            ' *** Llama al WS que corresponda aquí...

            Dim authRequest As New Global.BusinessObjects.Wsfe.FEAuthRequest
            Dim service As New Global.BusinessObjects.Wsfe.Service
            service.Url = strUrlWsdlWsfe
            authRequest.cuit = strCuit
            authRequest.Sign = strSign
            authRequest.Token = strToken

            Dim req As New Global.BusinessObjects.Wsfe.FERequest
            Dim cabeceraRequest As New Global.BusinessObjects.Wsfe.FECabeceraRequest
            Dim detalleRequest As New Global.BusinessObjects.Wsfe.FEDetalleRequest
            Dim m As New MOVCONTABLES(EN) : Dim C As New COMPROBANTES(EN)
            Dim Cl As New CUENTAS(EN)
            Try
                Dim lngId As Integer = -1
                For Each r As DataRow In dt.Rows
                    m.ASIENT_ = FuncionesComunes.NNInt32(r("asient"))
                    ' Rows whose movement does not validate are skipped without any message.
                    If m.Validar Then
                        C.CODIGO_ = m.COMPRO_ : C.Validar()
                        Cl.NUMINT_ = m.NUMTIT_ : Cl.Validar()

                        cabeceraRequest.cantidadreg = 1

                        ' Takes the next value of the GEN_CAE_REQUEST generator as the request id.
                        ' Every attempted row consumes one value, even when it is rejected.
                        cabeceraRequest.id = EN.db.Gen_ID("GEN_CAE_REQUEST", 1)
                        cabeceraRequest.presta_serv = 0
                        ' NROCOM_ is read as four digits of sales point, eight digits of number
                        ' and a trailing letter. Example: 000300000125A gives punto_vta 3,
                        ' cbt_desde and cbt_hasta 125, and letter A. Non-numeric positions make
                        ' CLng throw.
                        detalleRequest.cbt_desde = CLng(Mid(m.NROCOM_, 5, 8))
                        detalleRequest.cbt_hasta = CLng(Mid(m.NROCOM_, 5, 8))
                        ' Dates go out as yyyyMMdd text. The service period is set equal to the
                        ' invoice date.
                        detalleRequest.fecha_cbte = m.FECHA_.ToString("yyyyMMdd")
                        detalleRequest.fecha_serv_desde = m.FECHA_.ToString("yyyyMMdd")
                        detalleRequest.fecha_serv_hasta = m.FECHA_.ToString("yyyyMMdd")
                        detalleRequest.fecha_venc_pago = m.FECVEN_.ToString("yyyyMMdd")
                        detalleRequest.imp_neto = m.NETO1_ + m.NETO2_
                        detalleRequest.imp_op_ex = 0
                        detalleRequest.imp_tot_conc = m.NOGRAB_
                        detalleRequest.imp_total = m.TOTAL_
                        detalleRequest.impto_liq = m.IVA1_ + m.IVA2_
                        detalleRequest.impto_liq_rni = 0
                        ' Dashes are removed and Val reads the leading digits. Example:
                        ' 12-34567890-1 becomes 12345678901, and an empty CUIT_ becomes 0.
                        detalleRequest.nro_doc = Val(m.CUIT_.Replace("-", ""))
                        detalleRequest.punto_vta = CInt(Left(m.NROCOM_, 4))
                        detalleRequest.tipo_cbte = TipoDeComprobanteWSFE(C, m)
                        detalleRequest.tipo_doc = TipoDeDocumentoWSFE(Cl)

                        ' If the sum of the components exceeds the stored total, the total is
                        ' raised to that sum. A smaller sum leaves the total as it is. Example:
                        ' net 100, tax 21 and total 120.99 send a total of 121.
                        If detalleRequest.imp_neto + detalleRequest.imp_op_ex + detalleRequest.imp_tot_conc + _
                            detalleRequest.impto_liq + detalleRequest.impto_liq_rni > detalleRequest.imp_total Then
                            detalleRequest.imp_total = detalleRequest.imp_neto + detalleRequest.imp_op_ex + detalleRequest.imp_tot_conc + _
                            detalleRequest.impto_liq + detalleRequest.impto_liq_rni
                        End If

                        req.Fecr = cabeceraRequest
                        ' One detail per request, matching cantidadreg = 1.
                        ReDim Preserve req.Fedr(0) 'ReDim la cantidad a procesar
                        req.Fedr(0) = detalleRequest

                        Dim nRes = service.FEAutRequest(authRequest, req)
                        ' percode 0 means the call itself succeeded, and resultado A means the
                        ' detail was approved.
                        If nRes.RError.percode = 0 Then
                            If nRes.FecResp.resultado = "A" Then
                                m.NROCAE_ = nRes.FedResp(0).cae
                                ' fecha_vto arrives as yyyyMMdd. Characters 7-8 become the day,
                                ' 5-6 the month and 1-4 the year, joined with slashes.
                                m.FECCAE_ = Right(nRes.FedResp(0).fecha_vto, 2) & "/" & Mid(nRes.FedResp(0).fecha_vto, 5, 2) & "/" & Left(nRes.FedResp(0).fecha_vto, 4)
                                m.CAE_ID_ = cabeceraRequest.id
                            Else
                                ' A rejected detail stores readable text in NROCAE_ instead of a
                                ' code: the motive code in parentheses followed by its description
                                ' from MotivosWSFE.
                                m.NROCAE_ = "Pendiente. " & "(" & nRes.FedResp(0).motivo & ") " & MotivosWSFE(nRes.FedResp(0).motivo)
                            End If
                        Else
                            m.NROCAE_ = "Pendiente. " & "(" & nRes.RError.percode.ToString & ") " & nRes.RError.perrmsg
                        End If
                        ' A failed save raises, which stops the loop for all later rows.
                        If Not m.Modificar() Then
                            Err.Raise(1, "DLL", "Error al actualizar el movimiento contable.")
                        End If
                    End If
                Next
            Catch ex As Exception
                ' Propago al nivel superior la excepción...
                Throw
            End Try
        Catch ex As Exception
            If blnVerboseMode Then
                Console.WriteLine("***EXCEPCION AL OBTENER TICKET:")
                Console.WriteLine(ex.Message)
            End If
            ' Propago al llamador la excepcion...
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Maps the two-digit motive codes "01" through "13" to fixed descriptions. Any other string,
    ''' including a code without its leading zero such as "1", returns "Error desconocido.".
    ''' </summary>
    Function MotivosWSFE(ByVal cod As String) As String
        Select Case cod
            Case "01"
                Return "LA CUIT INFORMADA NO CORRESPONDE A UN RESPONSABLE INSCRIPTO EN EL IVA ACTIVO"
            Case "02"
                Return "LA CUIT INFORMADA NO SE ENCUENTRA AUTORIZADA A EMITIR COMPROBANTES ELECTRONICOS ORIGINALES O EL PERIODO DE INICIO AUTORIZADO ES POSTERIOR AL DE LA GENERACION DE LA SOLICITUD"
            Case "03"
                Return "LA CUIT INFORMADA REGISTRA INCONVENIENTES CON EL DOMICILIO FISCAL"
            Case "04"
                Return "EL PUNTO DE VENTA INFORMADO NO SE ENCUENTRA DECLARADO PARA SER UTILIZADO EN EL PRESENTE REGIMEN"
            Case "05"
                Return "LA FECHA DEL COMPROBANTE INDICADA NO PUEDE SER ANTERIOR EN MAS DE CINCO DIAS, SI SE TRATA DE UNA VENTA, O ANTERIOR O POSTERIOR EN MAS DE DIEZ DIAS, SI SE TRATA DE UNA PRESTACION DE SERVICIOS, CONSECUTIVOS DE LA FECHA DE REMISION DEL ARCHIVO    Art. 22 de la RG N° 2177-"
            Case "06"
                Return "LA CUIT INFORMADA NO SE ENCUENTRA AUTORIZADA A EMITIR COMPROBANTES CLASE A"
            Case "07"
                Return "PARA LA CLASE DE COMPROBANTE SOLICITADO -COMPROBANTE CLASE A- DEBERA CONSIGNAR EN EL CAMPO CODIGO DE DOCUMENTO IDENTIFICATORIO DEL COMPRADOR EL CODIGO 80"
            Case "08"
                Return "LA CUIT INDICADA EN EL CAMPO N° DE IDENTIFICACION DEL COMPRADOR ES INVALIDA"
            Case "09"
                Return "LA CUIT INDICADA EN EL CAMPO N° DE IDENTIFICACION DEL COMPRADOR NO EXISTE EN EL PADRON UNICO DE CONTRIBUYENTES"
            Case "10"
                Return "LA CUIT INDICADA EN EL CAMPO N° DE IDENTIFICACION DEL COMPRADOR NO CORRESPONDE A UN RESPONSABLE INSCRIPTO EN EL IVA ACTIVO"
            Case "11"
                Return "EL N° DE COMPROBANTE DESDE INFORMADO NO ES CORRELATIVO AL ULTIMO N° DE COMPROBANTE REGISTRADO/HASTA SOLICITADO PARA ESE TIPO DE COMPROBANTE Y PUNTO DE VENTA"
            Case "12"
                Return "EL RANGO INFORMADO SE ENCUENTRA AUTORIZADO CON ANTERIORIDAD PARA LA MISMA CUIT, TIPO DE COMPROBANTE Y PUNTO DE VENTA'"
            Case "13"
                Return "LA CUIT INDICADA SE ENCUENTRA COMPRENDIDA EN EL REGIMEN ESTABLECIDO POR LA RESOLUCION GENERAL N° 2177 Y/O EN EL TITULO I DE LA RESOLUCION GENERAL N° 1361 ART. 24 DE LA RG N° 2177"
        End Select
        Return "Error desconocido."
    End Function

    ''' <summary>
    ''' The letter is the last character of NROCOM_: A gives the A code, anything else the B code.
    ''' With TIPO_ 1 and SIGNO_ "+", an ETIQUE_ of NDB yields 2 or 7, and any other ETIQUE_ yields 1
    ''' or 6. Any other SIGNO_ yields 3 or 8. When TIPO_ is not 1, no Return runs and the Integer
    ''' result is 0. Example: TIPO_ 1, SIGNO_ "+", ETIQUE_ FAC and NROCOM_ ending in B give 6.
    ''' </summary>
    Function TipoDeComprobanteWSFE(ByRef Com As COMPROBANTES, ByRef Mov As MOVCONTABLES) As Integer
        ' * Facturas A,B
        If Com.TIPO_ = 1 Then
            If Com.SIGNO_ = "+" Then
                If Com.ETIQUE_ = "NDB" Then
                    If Right(Mov.NROCOM_, 1) = "A" Then Return 2 Else Return 7
                Else
                    If Right(Mov.NROCOM_, 1) = "A" Then Return 1 Else Return 6
                End If
            Else
                ' Notas de Crédito A,B
                If Right(Mov.NROCOM_, 1) = "A" Then Return 3 Else Return 8
            End If
        End If
    End Function

    ''' <summary>
    ''' Maps IDENTI_ values 1 through 5 to the document codes listed above. Code 87 is never
    ''' produced, and any other IDENTI_ falls through to return 0.
    ''' </summary>
    Function TipoDeDocumentoWSFE(ByRef cta As CUENTAS) As Integer
        ' * Cuit: 80,
        ' * CuiL: 86,
        ' * CDI:  87,
        ' * DNI: 96,
        ' * LE: 90,
        ' * LC: 89,
        Select Case cta.IDENTI_
            Case 1 'CUIT
                Return 80
            Case 2 'CUIL
                Return 86
            Case 3 'DNI
                Return 96
            Case 4 'LE
                Return 90
            Case 5 'LC
                Return 89
        End Select
    End Function

#End Region

End Class
