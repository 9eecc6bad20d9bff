' Serves as the abstract base for a one-table data object: a DataTable whose columns mirror a
' database table and whose first row holds the current record. Agregar, Modificar and Eliminar
' turn that row into parameterized INSERT, UPDATE and DELETE statements run through EN.db.
' Consultar builds a SELECT over every column, and Validar uses it to find the record by primary
' key and load it back through SetProperty. Each statement builder clears EN.db's parameter list
' before adding its own parameters, so the list always belongs to the last statement built. Every
' method that reads a value assumes Rows(0) exists.
Imports System.Data
Imports System.Data.OleDb
Imports System.DBNull

Public MustInherit Class Tabla
    Inherits DataTable


#Region "Propiedades"
    ''' <summary>
    ''' The shared environment, whose db object runs all SQL and keeps the parameter list.
    ''' </summary>
    Public EN As Entorno
    ''' <summary>
    ''' Receives the query result when Consultar is given no target table, and is always used by
    ''' Validar.
    ''' </summary>
    Public dt As DataTable
#End Region

#Region "Constructer"
    Friend Sub New(ByRef ENr As Entorno)
        EN = ENr
    End Sub
#End Region

#Region "Interfaces"
    ' ---- Setear Propiedades --------------------------------------
    Public MustOverride Sub SetTable()
    ''' <summary>
    ''' Agregar calls this with no row after generating a key, and Validar calls it with the row it
    ''' found.
    ''' </summary>
    Public MustOverride Sub SetProperty(Optional ByRef r As DataRow = Nothing)

#Region "Base de Datos"
    ' ---- Grabar Registros ----------------------------------------
    Public Function Agregar(Optional ByVal NoParar As Boolean = False, Optional ByRef strErr As String = "") As Boolean
        Dim col As DataColumn
        Dim strInsert, strValores As String

        strValores = ""
        ' SetTable must run before the loop, because the loop reads Me.Columns, PrimaryKey and
        ' TableName.
        SetTable()
        strInsert = "INSERT INTO " & TableName & " ("
        ' Parameters left over from an earlier statement are cleared so only this INSERT's values
        ' are bound.
        EN.db.ClearAllParameters()

        For Each col In Me.Columns
            ' Si la columna Tiene Valor
            If TieneValor(col) Then

                ' Setea los valores del insert
                strInsert = strInsert & col.ColumnName & ", "
                ' Placeholders are named after their columns and added in column order, so they
                ' line up with the parameters bound below.
                strValores = strValores & "@" & col.ColumnName & ", "

                ' Obtener la key autonumerica
                If col Is PrimaryKey(0) And _
                    (col.DataType Is Type.GetType("System.Int16") Or col.DataType Is Type.GetType("System.Int32")) Then
                    ' A zero in the first key column of type Int16 or Int32 marks a new record.
                    ' Its value comes from the named generator in the "PK->GENERADOR" extended
                    ' property when present, otherwise from EN.db.Proximo for the table and
                    ' column.
                    If CInt(Rows(0)(col.ColumnName)) = 0 Then
                        If col.ExtendedProperties.ContainsKey("PK->GENERADOR") Then
                            Rows(0)(col.ColumnName) = EN.db.Gen_ID(col.ExtendedProperties.Item("PK->GENERADOR").ToString(), 1)
                        Else
                            Rows(0)(col.ColumnName) = EN.db.Proximo(TableName, col.ColumnName)
                        End If

                        ' Lets the subclass pick up the key value just written into Rows(0).
                        SetProperty() 'le saco el parametro y le coloco un nothing
                    End If
                End If
                ' The parameter is bound after key generation, so the INSERT carries the new key.
                EN.db.AddParameter("@" & col.ColumnName, Rows(0).Item(col.ColumnName))
            End If
        Next

        ' Trims the trailing ", " from both lists; for columns ID and NOMBRE this gives "INSERT
        ' INTO T (ID, NOMBRE) VALUES (@ID, @NOMBRE);".
        strInsert = Left(strInsert, Len(strInsert) - 2)
        strValores = Left(strValores, Len(strValores) - 2)

        strInsert = strInsert & ") VALUES (" & strValores & ");"

        ' With NoParar False, exceptions from Execute reach the caller; with True they are caught,
        ' and the method returns False with the message in strErr.
        If Not NoParar Then
            Return EN.db.Execute(strInsert, NoParar, strErr)
        Else
            'Solo si es WebServices
            Try
                Return EN.db.Execute(strInsert, NoParar, strErr)
            Catch ex As Exception
                strErr = ex.Message
                Return False
            End Try
        End If
    End Function


    ' ---- Tiene Valor ---------------------------------------------
    Public Function TieneValor(ByVal c As DataColumn) As Boolean
        ' An empty string, or a Date equal to the bare midnight value (the default Date), counts
        ' as unset. Every other type, including a numeric zero, counts as having a value.
        If c.DataType Is Type.GetType("System.String") Then
            If CStr(Rows(0)(c.ColumnName)) = "" Then Return False
        ElseIf c.DataType Is Type.GetType("System.DateTime") Then
            If CDate(Rows(0)(c.ColumnName)) = CDate("12:00:00 AM") Then Return False
        End If
        Return True
    End Function

    ' ---- Actualizar Registros ------------------------------------
    Public Function Modificar(Optional ByVal sWhere As String = "") As Boolean
        SetTable()
        ' Only columns with values enter the SET list, so empty strings and unset dates leave the
        ' stored values unchanged.
        Dim strUpdate As String = "UPDATE " & TableName & " SET "
        Dim col As DataColumn
        EN.db.ClearAllParameters()

        ' Colocar las Columnas
        For Each col In Me.Columns
            ' Si la columna Tiene Valor
            If TieneValor(col) Then
                strUpdate = strUpdate & col.ColumnName & "=@" & col.ColumnName & ", "
                EN.db.AddParameter("@" & col.ColumnName, Rows(0).Item(col.ColumnName))
            End If
        Next

        ' Quitar la última coma
        strUpdate = Left(strUpdate, Len(strUpdate) - 2)

        ' Armar la Condición WHERE con la Primary Key
        If sWhere = "" Then
            ' The WHERE reuses the @column parameters already bound by the SET loop, so no key
            ' parameters are added here.
            For Each col In PrimaryKey
                sWhere = sWhere & col.ColumnName & "=@" & col.ColumnName & " AND "
            Next
            ' Eliminar el AND
            sWhere = Left(sWhere, Len(sWhere) - 4)
        End If

        ' Armar la Condición WHERE
        strUpdate = strUpdate & " WHERE " & sWhere

        ' Actualizar los datos actaulizados
        Dim b As Boolean = EN.db.HayTransaccionActiva
        ' A transaction is opened and committed here only when none is active; otherwise the
        ' caller's transaction decides the outcome.
        Try
            If Not b Then
                EN.db.InicioTransaccion()
            End If

            Modificar = EN.db.Execute(strUpdate)
            If Not b Then
                EN.db.FinTransaccion()
            End If

        Catch ex As Exception
            ' Only a transaction opened here is rolled back, and the exception is then rethrown to
            ' the caller.
            If Not b Then
                EN.db.RollbackTransaccion()
            End If
            Modificar = False
            Throw
        End Try
    End Function

    ' ---- Eliminar Registros --------------------------------------
    Public Function Eliminar(Optional ByVal sWhere As String = "", Optional ByVal NoParar As Boolean = False, Optional ByRef strErr As String = "") As Boolean
        SetTable()
        Dim strDelete As String = "DELETE FROM " & TableName
        EN.db.ClearAllParameters()
        Dim col As DataColumn

        ' A caller-supplied sWhere gets no bound parameters, since the list was cleared above;
        ' only the key condition built here binds values from Rows(0).
        If sWhere = "" Then
            For Each col In PrimaryKey
                sWhere = sWhere & col.ColumnName & "=@" & col.ColumnName & " AND "
                EN.db.AddParameter("@" & col.ColumnName, Rows(0).Item(col.ColumnName))
            Next
            ' Eliminar el AND
            sWhere = Left(sWhere, Len(sWhere) - 4)
        End If

        ' Armar la Condición WHERE
        strDelete = strDelete & " WHERE " & sWhere


        ' Failure handling with NoParar follows the same pattern as Agregar.
        If Not NoParar Then
            Return EN.db.Execute(strDelete, NoParar, strErr)
        Else
            'Solo si es WebServices
            Try
                Return EN.db.Execute(strDelete, NoParar, strErr)
            Catch ex As Exception
                strErr = ex.Message
                Return False
            End Try
        End If

    End Function

    ' ---- Consulta de Registros -----------------------------------
    Public Sub Consultar(Optional ByRef dtr As DataTable = Nothing, Optional ByVal sWhere As String = "", Optional ByVal NoParar As Boolean = False, Optional ByRef strErr As String = "")
        Dim col As DataColumn
        ' Actualizar Columnas
        Dim strSelect As String = "SELECT "

        ' SetTable is not called here, so the columns and TableName must already be set.
        ' Parameters are not cleared either, which lets Validar's key parameters reach the query.
        For Each col In Me.Columns
            strSelect = strSelect & col.ColumnName & ", "
        Next

        ' Quitar la último coma
        strSelect = Left(strSelect, Len(strSelect) - 2)

        ' Obtener los datos
        strSelect = strSelect & " FROM " & TableName & " "

        If sWhere <> "" Then
            strSelect = strSelect & " WHERE " & sWhere
        End If

        ' With no target table, results go into dt.
        If dtr Is Nothing Then
            EN.db.Query(strSelect, dt, NoParar, strErr)
            dt.TableName = TableName
        Else
            EN.db.Query(strSelect, dtr, NoParar, strErr)
            dtr.TableName = TableName
        End If
    End Sub
#End Region

#Region "Validar"
    Public Function Validar() As Boolean
        SetTable()
        EN.db.ClearAllParameters()

        Dim col As DataColumn
        Dim clave As String = ""

        ' The key condition and its values come from Rows(0); for keys A and B the condition is
        ' "A=@A AND B=@B ".
        For Each col In PrimaryKey
            clave = clave & col.ColumnName & "=@" & col.ColumnName & " AND "
            EN.db.AddParameter("@" & col.ColumnName, Rows(0).Item(col.ColumnName))
        Next

        ' Mid drops the trailing "AND ", the same trim the other builders do with Left.
        clave = Mid(clave, 1, Len(clave) - 4)
        Consultar(dt, clave)

        ' Only exactly one matching row counts as found; zero or several rows return False without
        ' calling SetProperty.
        If dt.Rows.Count = 1 Then
            SetProperty(dt.Rows(0))
            Return True
        Else
            Return False
        End If

    End Function

#End Region

#End Region
End Class
