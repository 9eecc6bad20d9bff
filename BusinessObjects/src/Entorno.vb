Imports IBusinessObjects

Public Class Entorno
    Inherits MarshalByRefObject
    Implements IEntorno
    ''' <summary>
    ''' Single data-access object shared by every method here. WithEvents lets the
    ''' db_BackupServiceOutput and db_RestoreServiceOutput handlers below receive its progress
    ''' messages, and its CancelarHilo flag is the one cancellation switch for Backup,
    ''' EjecutarLimpieza and VerEstructura.
    ''' </summary>
    Friend WithEvents db As New UtilData.Enter.Util.Data.SQL

    ''' <summary>
    ''' Each business object gets Me, so users, companies and parameters all work through this same
    ''' environment and its connection.
    ''' </summary>
    Sub New()
        Me.Usuario = New USUARIOS(Me)
        Me.Empresa = New EMPRESAS(Me)
        Me.Parametro = New PARAMETROS(Me)
    End Sub

    ''' <summary>
    ''' Returning Nothing gives the remoted object an infinite lease, so the remoting runtime never
    ''' collects it while clients hold a reference.
    ''' </summary>
    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function

    ''' <summary>
    ''' Only tests a connection string built from the arguments on the fixed port 3050; the
    ''' instance's Server, Base, User, Pass and Port are neither read nor changed.
    ''' </summary>
    Public Function Probar(ByVal sServer As String, ByVal sBase As String, ByVal sUser As String, ByVal sPass As String) As Boolean
        Dim sCnn As String
        Dim bAnd As Boolean

        sCnn = db.GetConnectionString(sServer, sBase, sUser, sPass, 3050)

        bAnd = db.ProbarConexion(sCnn)

        Return bAnd
    End Function
    Public Function GetNumber(ByVal str As String) As Integer Implements IEntorno.GetNumber
        Return db.GetNumber(str)
    End Function
    ''' <summary>
    ''' Each call returns a fresh DataTable, so callers never share rows between queries.
    ''' </summary>
    Public Function Query(ByVal str As String) As DataTable Implements IEntorno.Query
        Dim dt As New DataTable
        db.Query(str, dt)
        Return dt
    End Function

    Public Function QueryFillSchema(ByVal str As String) As DataTable Implements IEntorno.QueryFillSchema
        Dim dt As New DataTable
        db.QueryFillSchema(str, dt)
        Return dt
    End Function

    ''' <summary>
    ''' Builds the connection from the instance's Server, Base, User and Pass on port 3050, not from
    ''' Port. Logueado and the result only record whether opening the connection threw.
    ''' </summary>
    Public Function LogIn(ByVal sUser As String, ByVal sPass As String) As Boolean
        Try
            Dim cnn As String
            cnn = db.GetConnectionString(Server, Base, User, Pass, 3050)
            db.AbrirConexion(cnn)

            Logueado = True
            LogIn = True
        Catch ex As Exception
            Logueado = False
            LogIn = False
        End Try
    End Function

    ''' <summary>
    ''' If closing throws, the exception is swallowed, the result keeps its default False and
    ''' Logueado is left unchanged.
    ''' </summary>
    Public Function LogOut() As Boolean
        Try
            db.CerrarConexion()
            Logueado = False
            LogOut = True
        Catch
        End Try
    End Function

    Public Sub Conectar()
        Dim cnn As String
        ' A Port of 0 (the field's default) means 3050. Other methods here always use 3050
        ' regardless of Port.
        If Port = 0 Then Port = 3050

        cnn = db.GetConnectionString(Server, Base, User, Pass, Port)
        db.AbrirConexion(cnn)
    End Sub

    Public Sub DesConectar()
        db.CerrarConexion()
    End Sub

    Public Function GetPoolCount() As Integer
        Return db.GetPoolCount()
    End Function

    ''' <summary>
    ''' The b* values describe the source database and the r* values the target. Without Nuevo or
    ''' without a cleanup list, it is one direct db.BackUp from source to target. The result is True
    ''' only when no exception occurred and CancelarHilo was not set during the run.
    ''' </summary>
    Public Function Backup(ByVal bServer As String, ByVal bBase As String, ByVal bUser As String, ByVal bPass As String, _
    ByVal rServer As String, ByVal rBase As String, ByVal rUser As String, ByVal rPass As String, Optional ByVal Nuevo As Boolean = False, Optional ByVal cLim As Collection = Nothing, Optional ByVal IniPath As String = "", Optional ByVal sSeccion As String = "") As Boolean
        Try
            Dim bCnn As String
            Dim rCnn As String
            Dim rCnnTemp As String

            ' Clears any earlier cancel request so that this run starts uncancelled.
            db.CancelarHilo = False
            bCnn = db.GetConnectionString(bServer, bBase, bUser, bPass, 3050)
            rCnn = db.GetConnectionString(rServer, rBase, rUser, rPass, 3050)
            ' The intermediate database sits next to the target, named by appending "_Temp.FDB" to
            ' rBase.
            rCnnTemp = db.GetConnectionString(rServer, rBase & "_Temp.FDB", rUser, rPass, 3050)

            ' The cleanup path copies the source into the temporary database, runs the SQL
            ' cleanups there, then copies the temporary database into the real target, so the
            ' source itself is never altered.
            If Nuevo And Not cLim Is Nothing Then 'Primero Limpia...
                db.BackUp(bBase & ".FBK", bCnn, rCnnTemp)

                db.AbrirConexion(rCnnTemp)
                RaiseEvent BackupOutput("Ejecutando: Limpieza General de la Base")
                ' "Basico" matches no Case in EjecutarLimpieza, so it falls to Case Else, which
                ' also picks Limpieza_General.sql.
                EjecutarLimpieza("Basico")

                ' VB Collection items are 1-based, hence var + 1. With two entries, items 1 and 2
                ' are run in order.
                For var As Integer = 0 To cLim.Count - 1
                    RaiseEvent BackupOutput("Ejecutando: " & cLim(var + 1).ToString)
                    EjecutarLimpieza(cLim(var + 1).ToString)
                Next
                db.CerrarConexion()

                'Recupera en la definitiva
                db.BackUp(rBase & "_Temp.FBK", rCnnTemp, rCnn)
                db.CerrarConexion()

                ' Clearing the pool first drops pooled connections that would keep the temporary
                ' database open. A failed delete is ignored and does not fail the backup.
                Try 'Para borrar, fuerza cierre...
                    db.BorrarPool()
                    db.BorrarBase(rCnnTemp)
                Catch ex As Exception

                End Try


                'Graba INI
                If Not db.CancelarHilo Then
                    ' The new Server and Base are written to the INI only when the run was not
                    ' cancelled, so a cancelled restore never becomes the configured database.
                    Comunes.Enter.Util.Comunes.FuncionesComunes.GrabarValor(IniPath, sSeccion, "Server", rServer)
                    Comunes.Enter.Util.Comunes.FuncionesComunes.GrabarValor(IniPath, sSeccion, "Base", rBase)
                End If
            Else
                db.BackUp(bBase & ".FBK", bCnn, rCnn)
            End If

            Return Not db.CancelarHilo

        Catch ex As Exception
            Return False
        Finally
            ' Runs on success, failure and cancel alike, leaving the flag clear for the next
            ' operation.
            db.CancelarHilo = False
        End Try
    End Function

    ''' <summary>
    ''' Only sets the shared flag. The running loops notice it at their next check, before the next
    ''' script line or the next model column.
    ''' </summary>
    Public Sub CancelarHilo()
        db.CancelarHilo = True
    End Sub

    ''' <summary>
    ''' Each line of the chosen script file is sent to db.Execute as one separate statement, so
    ''' every statement must fit on a single line. The file name is relative to the process's
    ''' current directory.
    ''' </summary>
    Private Function EjecutarLimpieza(ByVal Accion As String) As Boolean
        Dim Tipo As String
        Dim Reader As IO.StreamReader
        Dim I As Integer

        Dim strSql As String
        Dim sRow As String

        strSql = ""

        Select Case Accion
            Case "Basicos"
                Tipo = "Limpieza_General.sql"
            Case "Eliminar Artículos."
                Tipo = "Limpieza_Articulos.sql"
            Case "Eliminar Clientes/Proveedores."
                Tipo = "Limpieza_Cuentas.sql"
            Case Else
                Tipo = "Limpieza_General.sql"
        End Select

        Reader = New IO.StreamReader(Tipo)
        I = 0

        ' Cancellation is checked before each line. Failures do not stop the script; whatever
        ' db.Execute leaves in strSql is reported through BackupOutput.
        Do While Not db.CancelarHilo
            sRow = Reader.ReadLine
            If (sRow Is Nothing) Then
                Exit Do
            Else

                If Not db.Execute(sRow, True, strSql) Then
                    RaiseEvent BackupOutput(strSql)
                End If
            End If
        Loop


        Reader.Close()

    End Function

    Public Event BackupOutput(ByVal msg As String)

    ''' <summary>
    ''' Backup and restore progress from db both reach callers through the single BackupOutput
    ''' event.
    ''' </summary>
    Private Sub db_BackupServiceOutput(ByVal msg As String) Handles db.BackupServiceOutput
        RaiseEvent BackupOutput(msg)
    End Sub

    Private Sub db_RestoreServiceOutput(ByVal msg As String) Handles db.RestoreServiceOutput
        RaiseEvent BackupOutput(msg)
    End Sub

    Public Event EstructuraOutput(ByVal msg As String)
    'Viene al Estructura y vuelve....por el problema de Interface

    Public Function VerEstructura(ByVal bServer As String, ByVal bBase As String, ByVal bUser As String, ByVal bPass As String, Optional ByVal SoloVerificar As Boolean = True) As Boolean
        Try
            Dim bCnn As String
            Dim Dt As DataSet
            Dim DtXml As DataSet

            Dim bEncuentraTabla As Boolean
            Dim bEncuentraCampo As Boolean
            Dim bTipoCorrecto As Boolean

            Dim drCheck As DataTableReader
            Dim drXML As DataTableReader

            Dim strSql As String
            Dim Table_Name As String
            Dim TablaImprime As String

            Try
                db.CancelarHilo = False
                bCnn = db.GetConnectionString(bServer, bBase, bUser, bPass, 3050)


                RaiseEvent EstructuraOutput("Leyendo la estructura de la base a comprobar...")
                db.AbrirConexion(bCnn)
                Dt = db.GetSchema
                ' Err.Raise turns a cancel into an exception, so the inner Catch closes the
                ' connection and reports "Error: Cancelado !".
                If db.CancelarHilo Then Err.Raise(1, "EN", "Cancelado !")

                RaiseEvent EstructuraOutput("Leyendo la estructura modelo para comparar...")
                DtXml = db.GetSchemaXML
                If db.CancelarHilo Then Err.Raise(1, "EN", "Cancelado !")


                RaiseEvent EstructuraOutput("Analizando Tablas y Campos...")
                drXML = DtXml.Tables("Columns").CreateDataReader


                strSql = ""
                Table_Name = ""
                TablaImprime = ""
                Do While drXML.Read()
                    If db.CancelarHilo Then Err.Raise(1, "EN", "Cancelado !")
                    ' System tables (RDB$) and tables prefixed V_ in the model are skipped.
                    If Not drXML("TABLE_NAME").ToString.ToUpper.StartsWith("RDB$") And Not drXML("TABLE_NAME").ToString.ToUpper.StartsWith("V_") Then
                        If Table_Name <> drXML("TABLE_NAME").ToString Then

                            Table_Name = drXML("TABLE_NAME").ToString

                        End If
                        ' A fresh reader over all live columns is opened for each model column; it
                        ' is closed at the end of each pass or in the Catch.
                        drCheck = Dt.Tables("Columns").CreateDataReader

                        bEncuentraTabla = False
                        bEncuentraCampo = False
                        bTipoCorrecto = False

                        ' Name matches are case-sensitive. A column with the right name but
                        ' another type does not exit the loop, so a later row can still match
                        ' fully.
                        Do While drCheck.Read()

                            If drXML("TABLE_NAME").ToString = drCheck("TABLE_NAME").ToString Then
                                bEncuentraTabla = True

                                If drXML("COLUMN_NAME").ToString = drCheck("COLUMN_NAME").ToString Then

                                    bEncuentraCampo = True
                                    If drXML("COLUMN_DATA_TYPE").ToString = drCheck("COLUMN_DATA_TYPE").ToString Then

                                        bTipoCorrecto = True
                                        Exit Do
                                    End If
                                End If
                            End If

                        Loop


                        ' TablaImprime makes a missing table create or report only on its first
                        ' column. Example: model table T with columns A and B, neither live. A
                        ' triggers CREATE TABLE T (A ...). For B, TablaImprime already equals T,
                        ' so control falls to the Else branch, and bEncuentraCampo is False,
                        ' giving ALTER TABLE T ADD B. The live schema was read once before the
                        ' loop, so the new table never appears in it.
                        If TablaImprime <> Table_Name And Not bEncuentraTabla Then
                            TablaImprime = drXML("TABLE_NAME").ToString

                            If SoloVerificar Then
                                RaiseEvent EstructuraOutput("No se encontró la tabla " & drXML("TABLE_NAME").ToString)
                            Else
                                If Not db.Execute("CREATE TABLE " & drXML("TABLE_NAME").ToString & " (" & _
                                drXML("COLUMN_NAME").ToString & " " & PoneTipo(drXML) _
                                & ")", True, strSql) Then
                                    RaiseEvent EstructuraOutput("No se pudo crear la tabla: " & strSql)
                                Else
                                    RaiseEvent EstructuraOutput("Se creo la tabla: " & drXML("TABLE_NAME").ToString)
                                End If

                            End If

                        Else


                            If Not bEncuentraCampo Then
                                If SoloVerificar Then
                                    RaiseEvent EstructuraOutput("Tabla: " & drXML("TABLE_NAME").ToString & " No se encontró el campo " & drXML("COLUMN_NAME").ToString)
                                Else
                                    If Not db.Execute("ALTER TABLE " & drXML("TABLE_NAME").ToString & " ADD " & drXML("COLUMN_NAME").ToString & " " & PoneTipo(drXML), True, strSql) Then
                                        RaiseEvent EstructuraOutput("No se pudo actualizar: " & strSql)
                                    Else
                                        RaiseEvent EstructuraOutput("Tabla: " & drXML("TABLE_NAME").ToString & " Se actualizo el campo: " & drXML("COLUMN_NAME").ToString)
                                    End If
                                End If
                            ElseIf Not bTipoCorrecto Then
                                If SoloVerificar Then
                                    RaiseEvent EstructuraOutput("Tabla: " & drXML("TABLE_NAME").ToString & " Esta mal el tipo del campo: " & drXML("COLUMN_NAME").ToString & " - Tipo: " & drXML("COLUMN_DATA_TYPE").ToString)
                                Else
                                    If Not db.Execute("ALTER TABLE " & drXML("TABLE_NAME").ToString & " ALTER COLUMN " & drXML("COLUMN_NAME").ToString & " TYPE " & PoneTipo(drXML), True, strSql) Then
                                        RaiseEvent EstructuraOutput("No se pudo actualizar: " & strSql)
                                    Else
                                        RaiseEvent EstructuraOutput("Tabla: " & drXML("TABLE_NAME").ToString & " Se actualizo el tipo de dato del campo: " & drXML("COLUMN_NAME").ToString)
                                    End If
                                End If

                            End If
                        End If
                        drCheck.Close()
                    End If
                Loop

                db.CerrarConexion()

                RaiseEvent EstructuraOutput("Fin !")


                ' Only the success path closes the connection here; the Catch closes it on
                ' failure.
                Return True
            Catch ex As Exception
                If drCheck IsNot Nothing Then drCheck.Close()
                db.CerrarConexion()
                RaiseEvent EstructuraOutput("Error: " & ex.Message)
                Return False
            End Try
        Finally
            db.CancelarHilo = False
        End Try
    End Function

    ''' <summary>
    ''' A domain name, when present, is used in place of the raw data type. Only the exact lowercase
    ''' "varchar" gets a length: COLUMN_SIZE "40" gives "varchar(40)". An empty COLUMN_SIZE falls
    ''' back to CHARACTER_OCTET_LENGTH. The initial "smallint" is always overwritten by the branch
    ''' that follows it.
    ''' </summary>
    Private Function PoneTipo(ByVal rOri As DataTableReader) As String
        Dim sTipo As String = "smallint"


        If rOri("DOMAIN_NAME").ToString = "" Then
            sTipo = rOri("COLUMN_DATA_TYPE").ToString
        Else
            sTipo = rOri("DOMAIN_NAME").ToString

        End If

        If sTipo = "varchar" Then
            sTipo = sTipo & "(" & IIf(rOri("COLUMN_SIZE").ToString = "", rOri("CHARACTER_OCTET_LENGTH").ToString, rOri("COLUMN_SIZE").ToString).ToString & ")"
        End If

        Return sTipo
    End Function

    ''' <summary>
    ''' Writes the live schema, with its XML schema embedded, to schema.xml in the current
    ''' directory. The Finally closes the connection even when reading or writing fails.
    ''' </summary>
    Public Function GetXML(ByVal bServer As String, ByVal bBase As String, ByVal bUser As String, ByVal bPass As String) As Boolean
        Try
            Dim bCnn As String
            Dim Dt As DataSet

            bCnn = db.GetConnectionString(bServer, bBase, bUser, bPass, 3050)


            db.AbrirConexion(bCnn)
            Dt = db.GetSchema

            'Codigo Agregado para exportar schema
            Dt.WriteXml("schema.xml", XmlWriteMode.WriteSchema)
            'Hasta Aqui

            Dt = Nothing

            Return True
        Catch ex As Exception
            Return False
        Finally
            db.CerrarConexion()
        End Try
    End Function

    'Validar Parametros al Inicio para evitar errores
    Public Function SetearParametro(ByVal sCod As String) As Boolean
        Parametro.CODIGO_ = sCod
        ' A company number of 0 is replaced by company 1 before validation.
        Parametro.EMPRES_ = IIf(Empresa.NUMERO_ = 0, 1, Empresa.NUMERO_)
        Return Parametro.Validar
    End Function

#Region "Propiedades"

    Private Server_ As String
    Private Base_ As String

    Public Property Server() As String
        Get
            Return Server_
        End Get
        Set(ByVal value As String)
            Server_ = value
        End Set
    End Property

    Public Property Base() As String
        Get
            Return Base_
        End Get
        Set(ByVal value As String)
            Base_ = value
        End Set
    End Property

    ''' <summary>
    ''' Created in the constructor with this environment as owner.
    ''' </summary>
    Public Usuario As USUARIOS
    Public Empresa As EMPRESAS
    Public Parametro As PARAMETROS
#End Region

#Region "Variables Publicas"
    ''' <summary>
    ''' Set only by LogIn and LogOut; Conectar and DesConectar leave it unchanged.
    ''' </summary>
    Public Logueado As Boolean
    Public Port As Integer
    Public User As String
    Public Pass As String


    Public ArchLog As String
    Public ArchINI As String
#End Region

End Class
