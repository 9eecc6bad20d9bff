' Wraps one Firebird connection and one reusable command for running statements, scalar reads and
' table fills, with optional transactions. It also adds backup-and-restore, schema and type-name
' helpers. Every query method writes its text into the shared cmd, so parameters from AddParameter
' and any transaction from InicioTransaccion apply to each later call until they are cleared or
' ended. The NoParar flag turns an FbException into a False, zero or default result, with the
' message in strErr. BackUp runs the service calls on worker threads and polls them, so
' CancelarHilo set from another thread can stop them; the same flag also blocks AbrirConexion.
Option Explicit On
Imports System.IO
Imports FirebirdSql.Data.FirebirdClient
Imports FirebirdSql.Data.Isql
Imports FirebirdSql.Data.Services
Imports System.Threading
Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class SQL
    'Variables y Objetos
    Public DefaultConnectionString As String
    ''' <summary>
    ''' Callers set this to cancel, and DoBackup or DoRestore set it when they fail. Nothing here
    ''' resets it, so once True it also keeps AbrirConexion from opening.
    ''' </summary>
    Public CancelarHilo As Boolean

    Private cn As FbConnection
    Private cmd As FbCommand
    Private da As FbDataAdapter
    Private sb As FbConnectionStringBuilder

    Private dsXML As DataSet

    Private WithEvents FbBack As FbBackup
    Private WithEvents FbRest As FbRestore
    ''' <summary>
    ''' Set False before each backup thread starts and True only when FbBack.Execute returns, so
    ''' BackUp can tell a finished backup from a failed one.
    ''' </summary>
    Private BackupOk As Boolean

    Public Event BackupServiceOutput(ByVal msg As String)
    Public Event RestoreServiceOutput(ByVal msg As String)

    ''' <summary>
    ''' The connection, command, adapter and builder are created once and reused by every call for
    ''' the life of the instance.
    ''' </summary>
    Public Sub New()
        cn = New FbConnection
        cmd = New FbCommand
        cmd.Connection = cn
        da = New FbDataAdapter
        sb = New FbConnectionStringBuilder
    End Sub

    Public Sub AbrirConexion(Optional ByVal strConn As String = "")
        'Abrimos la conexión pasada por parametro, si está vacío abrimos la de por defecto
        If cn.State = ConnectionState.Open Then cn.Close()
        ' The open connection is closed before this check, so a cancel leaves the instance
        ' disconnected rather than still on the old database.
        If CancelarHilo Then Exit Sub
        cn.ConnectionString = IIf(strConn = "", DefaultConnectionString, strConn).ToString
        cn.Open()
    End Sub

    Public Sub CerrarConexion()
        'Cerramos la conexion
        cn.Close()
    End Sub

    Public Function EstaConectado() As Boolean
        Return (cn.State = ConnectionState.Open)
    End Function

    Public Function GetPoolCount() As Integer
        ' FirebirdClient 10 no longer tells the size of a pool: this counts the connection held here.
        Return If(cn.State = ConnectionState.Open, 1, 0)
    End Function

    Public Sub BorrarPool()
        ' Clears the pools of every FbConnection in the process, not only the pool this instance
        ' uses.
        FbConnection.ClearAllPools()
    End Sub

    ''' <summary>
    ''' Parameters stay on the shared command for every later Execute, GetNumber, GetDate or Query
    ''' until ClearAllParameters runs.
    ''' </summary>
    Public Sub AddParameter(ByVal name As String, ByVal value As Object)
        ' FirebirdClient 10 refuses a second parameter of one name, so a repeated name takes the new value.
        If cmd.Parameters.Contains(name) Then cmd.Parameters(name).Value = value Else cmd.Parameters.Add(name, value)
    End Sub

    Public Sub ClearAllParameters()
        cmd.Parameters.Clear()
    End Sub

    Public Function Execute(ByVal str As String, Optional ByVal NoParar As Boolean = False, Optional ByRef strErr As String = "") As Boolean
        '' Utilizamos esta función para commándos que no requieran resultados (INSERT, UPDATE, DELETE)
        cmd.Connection = cn
        cmd.CommandType = CommandType.Text
        cmd.CommandText = str
        If Not NoParar Then
            cmd.ExecuteNonQuery()
            Return True
        Else
            ' Only FbException is caught, so any other exception still reaches the caller even
            ' when NoParar is True.
            Try
                cmd.ExecuteNonQuery()
                Return True
            Catch ex As FbException
                strErr = ex.Message
                Return False
            End Try
        End If
    End Function

    Public Function GetNumber(ByVal str As String, Optional ByVal NoParar As Boolean = False, Optional ByRef strErr As String = "") As Integer
        ''Esta funcion la usamos cuando esperamos que nos devuela un valor numerico (SELECT, PROXIMO ID)
        cmd.Connection = cn
        cmd.CommandType = CommandType.Text
        cmd.CommandText = str
        If Not NoParar Then
            Return NNInt32(cmd.ExecuteScalar)
        Else
            Try
                Return NNInt32(cmd.ExecuteScalar)
            Catch ex As FbException
                strErr = ex.Message
                ' A failure returns 0, which callers can only tell from a real zero by checking
                ' strErr.
                Return 0
            End Try
        End If
    End Function

    Public Function GetDate(ByVal str As String, Optional ByVal NoParar As Boolean = False, Optional ByRef strErr As String = "") As Date
        cmd.Connection = cn
        cmd.CommandType = CommandType.Text
        cmd.CommandText = str
        If Not NoParar Then
            Return NNDateTime(cmd.ExecuteScalar)
        Else
            Try
                Return NNDateTime(cmd.ExecuteScalar)
            Catch ex As FbException
                strErr = ex.Message
                ' The fallback is a time-only value, which in VB equals Date's default value.
                Return CDate("12:00:00 AM")
            End Try
        End If
    End Function

    Public Sub Query(ByVal str As String, ByRef dt As DataTable, Optional ByVal NoParar As Boolean = False, Optional ByRef strErr As String = "")
        '' Se utiliza para obtener una lista de resultados (SELECT)
        cmd.Connection = cn
        cmd.CommandType = CommandType.Text
        cmd.CommandText = str
        da.SelectCommand = cmd
        ' A table passed in is emptied but keeps its columns, so the same table can be refilled.
        ' Nothing gets a new table, which the ByRef parameter hands back.
        If dt Is Nothing Then
            dt = New DataTable
        Else
            dt.Clear()
        End If
        If Not NoParar Then
            da.Fill(dt)
        Else
            Try
                da.Fill(dt)
            Catch ex As FbException
                ' strErr gets the message and the method returns normally, so callers must test
                ' strErr to notice the failure.
                strErr = ex.Message
            End Try
        End If
    End Sub

    Public Sub QueryFillSchema(ByVal str As String, ByRef dt As DataTable)
        cmd.Connection = cn
        cmd.CommandType = CommandType.Text
        cmd.CommandText = str
        da.SelectCommand = cmd
        If dt Is Nothing Then
            dt = New DataTable
        Else
            dt.Clear()
        End If
        ' Only the columns and keys are loaded, as the source describes them; no rows are read.
        da.FillSchema(dt, SchemaType.Source)
    End Sub

    Public Function Gen_ID(ByVal Gen As String, Optional ByVal i As Integer = 1) As Integer
        ' Example: Gen_ID("G", 5) runs SELECT GEN_ID(G, 5) AS num FROM RDB$DATABASE, which adds 5
        ' to generator G and returns the new value, while i = 0 reads it unchanged. RDB$DATABASE
        ' has one row, so exactly one value comes back.
        Return GetNumber("SELECT GEN_ID(" & Gen & ", " & i & ") AS num FROM RDB$DATABASE")
    End Function

    Public Function Proximo(ByVal sTabla As String, ByVal sCampo As String) As Integer
        ' If the highest value in sCampo is 41, the result is 42.
        Return GetNumber("SELECT MAX(" & sCampo & ") FROM " & sTabla) + 1
    End Function

    'Funciones de Transaccion
    Public Sub InicioTransaccion()
        ' Every later command on cmd runs in this transaction until FinTransaccion or
        ' RollbackTransaccion.
        cmd.Transaction = cn.BeginTransaction
    End Sub

    Public Sub FinTransaccion()
        ' Must follow InicioTransaccion: with no transaction, cmd.Transaction is Nothing and this
        ' call throws.
        cmd.Transaction.Commit()
        cmd.Transaction = Nothing
    End Sub

    Public Sub RollbackTransaccion()
        ' Has the same precondition as FinTransaccion.
        cmd.Transaction.Rollback()
        cmd.Transaction = Nothing
    End Sub

    Public Function HayTransaccionActiva() As Boolean
        ' Commit and rollback set cmd.Transaction back to Nothing.
        Return (Not cmd.Transaction Is Nothing)
    End Function

    'Funcion para obtener el Connection String
    Public Function GetConnectionString(ByVal sServer As String, ByVal sBase As String, ByVal sUser As String, ByVal sPass As String, Optional ByVal sPort As Integer = 3050) As String
        ' sb is a field, so anything an earlier call set on it stays in the builder; only these
        ' five values are replaced.
        sb.DataSource = sServer
        sb.Database = sBase
        sb.UserID = sUser
        sb.Password = sPass
        sb.Port = sPort
        Return sb.ConnectionString.ToString
    End Function

    Public Function ProbarConexion(Optional ByVal strConn As String = "") As Boolean
        ' A separate connection is opened and closed, so cn and its state are untouched. Only an
        ' FbException counts as a failed test.
        Dim ConProbar As New FbConnection(IIf(strConn = "", DefaultConnectionString, strConn).ToString)

        Try
            ConProbar.Open()
            ProbarConexion = (ConProbar.State = ConnectionState.Open)
            ConProbar.Close()
        Catch ex As FbException
            ProbarConexion = False
        End Try
        ConProbar = Nothing
    End Function

    Private Sub FbBack_ServiceOutput(ByVal sender As Object, ByVal e As ServiceOutputEventArgs) Handles FbBack.ServiceOutput
        ' Runs on the backup thread, because the service raises it while Execute is working;
        ' handlers that touch UI must marshal back.
        RaiseEvent BackupServiceOutput(e.Message)
    End Sub

    Private Sub FbRest_ServiceOutput(ByVal sender As Object, ByVal e As ServiceOutputEventArgs) Handles FbRest.ServiceOutput
        RaiseEvent RestoreServiceOutput(e.Message)
    End Sub

    Public Sub BackUp(ByVal BkpFile As String, ByVal strBkp As String, ByVal strRes As String)
        ' The same backup file object is written by the backup and then read by the restore.
        Dim bf As New FbBackupFile(BkpFile, 2048)

        'Empezamos con el BackUp
        FbBack = New FbBackup()
        FbBack.ConnectionString = strBkp
        FbBack.BackupFiles.Add(bf)
        FbBack.Verbose = True

        Dim bkpThread As New Threading.Thread(AddressOf DoBackup)
        RaiseEvent BackupServiceOutput("Inicio Backup: " & TimeOfDay.ToLongTimeString)
        BackupOk = False
        bkpThread.Start()
        ' Polls every two seconds, so a cancel can take up to that long to be noticed. The calling
        ' thread stays blocked until the backup thread ends.
        Do Until bkpThread.IsAlive = False
            If CancelarHilo And bkpThread.ThreadState = System.Threading.ThreadState.Running Then
                bkpThread.Abort()
                RaiseEvent BackupServiceOutput("Cancelando...")
            End If
            System.Threading.Thread.Sleep(2000)
        Loop
        RaiseEvent BackupServiceOutput("Fin Backup: " & TimeOfDay.ToLongTimeString)
        bkpThread = Nothing
        FbBack = Nothing
        ' The restore runs only when DoBackup finished and no cancel or failure set CancelarHilo.
        If Not BackupOk Or CancelarHilo Then Exit Sub

        ' Errors from DropDatabase are ignored, so a missing target database is not a failure; an
        ' existing one is deleted before the restore recreates it.
        Try
            'Borramos la base si existe
            FbConnection.DropDatabase(strRes)
        Catch ex As Exception
        End Try

        'Levantamos el restore
        FbRest = New FirebirdSql.Data.Services.FbRestore
        FbRest.BackupFiles.Add(bf)
        FbRest.ConnectionString = strRes
        FbRest.Verbose = True
        FbRest.PageSize = 8192
        ' Create makes a new database at strRes, which is why any old one is dropped first.
        FbRest.Options = FbRestoreFlags.Create

        Dim rstThread As New Threading.Thread(AddressOf DoRestore)
        RaiseEvent RestoreServiceOutput("Inicio Restore: " & TimeOfDay.ToLongTimeString)
        rstThread.Start()
        ' Cancelling during the backup skips the restore. The flag is checked again here,
        ' and the restore is aborted on this loop.
        Do Until rstThread.IsAlive = False
            If CancelarHilo And rstThread.ThreadState = System.Threading.ThreadState.Running Then
                rstThread.Abort()
                RaiseEvent RestoreServiceOutput("Cancelando...")
            End If
            System.Threading.Thread.Sleep(2000)
        Loop
        rstThread = Nothing
        FbRest = Nothing
        'Cuando termino mostramos el mensaje
        RaiseEvent RestoreServiceOutput("Fin Restore: " & TimeOfDay.ToLongTimeString)
    End Sub

    Private Sub DoBackup()
        ' Any failure ends the thread after the message box, so the polling loop in BackUp still
        ' exits and the restore is skipped; CancelarHilo stops the rest of the copy, as a cancel does.
        Try
            FbBack.Execute()
            BackupOk = True
        Catch ex As Exception
            MsgBox("Ha ocurrido un error al leer la base de datos.", MsgBoxStyle.Critical)
            CancelarHilo = True
        End Try
    End Sub

    Private Sub DoRestore()
        ' A failure shows a message box from the worker thread and sets CancelarHilo. The polling
        ' loop in BackUp then sees the thread end, and the flag stays set afterwards.
        Try
            FbRest.Execute()
        Catch ex As Exception
            MsgBox("Ha ocurrido un error al leer el backup y no se podrá restaurar.", MsgBoxStyle.Critical)
            CancelarHilo = True
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the database named in strConn; unlike the drop inside BackUp, errors here reach the
    ''' caller.
    ''' </summary>
    Public Sub BorrarBase(ByVal strConn As String)
        FbConnection.DropDatabase(strConn)
    End Sub

    Public Function GetSchema() As DataSet
        Dim dsSchema As New DataSet
        ' The parameterless GetSchema returns the list of collections, and each row's
        ' CollectionName is then read as its own table in dsSchema.
        Dim dtColl As DataTable = cn.GetSchema
        Dim dtTemp As DataTable
        Dim dr As DataRow

        For Each dr In dtColl.Rows
            ' FirebirdClient 10 can't read FunctionArguments while a UDF such as ib_udf's SUBSTR
            ' has null precisions; a collection it can't read is left out.
            Try
                dtTemp = cn.GetSchema(dr("CollectionName").ToString)
                dsSchema.Tables.Add(dtTemp)
            Catch ex As InvalidCastException
            End Try
        Next
        Return dsSchema
    End Function

    Public Function GetSchemaXML() As DataSet
        ' The file is read once, from schema.xml relative to the current directory. Later calls
        ' return the same cached DataSet, so changes callers make to it persist.
        If Not dsXML Is Nothing Then Return dsXML
        dsXML = New DataSet
        dsXML.ReadXml("schema.xml")
        Return dsXML
    End Function

    Public Function ConvierteTiposFB(ByVal dbType As String) As String
        ' Matching is on the exact type text, so "blob sub_type 1" gives System.String while plain
        ' "blob" gives System.Byte[]. Any unlisted text returns the string "Error" rather than
        ' throwing.
        Select Case dbType
            Case "array"
                Return "System.Array"
            Case "bigint"
                Return "System.Int64"
            Case "blob"
                Return "System.Byte[]"
            Case "char"
                Return "System.String"
            Case "date"
                Return "System.DateTime"
            Case "decimal"
                Return "System.Decimal"
            Case "double precision"
                Return "System.Double"
            Case "float"
                Return "System.Single"
            Case "integer"
                Return "System.Int32"
            Case "numeric"
                Return "System.Decimal"
            Case "smallint"
                Return "System.Int16"
            Case "blob sub_type 1"
                Return "System.String"
            Case "time"
                Return "System.DateTime"
            Case "timestamp"
                Return "System.DateTime"
            Case "varchar"
                Return "System.String"
            Case Else
                Return "Error"
        End Select
    End Function
End Class
