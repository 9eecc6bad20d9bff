' Holds one DET_TAREAS record as fields and as a table that holds one row. SetTable writes the
' fields as that row, and SetProperty reads a row back into them. The key is NUMERO. TAREA and
' MATERI carry TF entries naming the CODIGO columns of TAREAS and MATERIALES.
Option Strict Off
Option Explicit On

Imports Comunes.Enter.Util.Comunes

Public Class DET_TAREAS
    Inherits Tabla

    Public NUMERO_ As Integer
    Public TAREA_ As String
    Public MATERI_ As String
    Public CANTID_ As Decimal

    Public Overrides Sub SetTable()
        Dim newRowInstance As DataRow
        ' Clearing keeps the table at one row, so NUMERO cannot collide with a row from an earlier
        ' call.
        Rows.Clear()
        newRowInstance = NewRow
        newRowInstance.Item("NUMERO") = NUMERO_
        newRowInstance.Item("TAREA") = TAREA_
        newRowInstance.Item("MATERI") = MATERI_
        newRowInstance.Item("CANTID") = CANTID_
        Rows.Add(newRowInstance)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)

        Try
            ' If no r is given and the table is empty, Rows(0) throws before any field changes,
            ' and the Catch passes the error on. Because r is ByRef, a caller's variable holding
            ' Nothing comes back pointing at the first row.
            If r Is Nothing Then r = Rows(0)

            NUMERO_ = NNInt32(r.Item("NUMERO"))
            TAREA_ = NNString(r.Item("TAREA"))
            MATERI_ = NNString(r.Item("MATERI"))
            CANTID_ = NNDecimal(r.Item("CANTID"))
        Catch ex As Exception
            Throw
        End Try

    End Sub
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Dim PrimaryKeyColumns(0) As DataColumn
        TableName = "DET_TAREAS"

        Columns.Add("NUMERO", GetType(System.Int32))
        Columns("NUMERO").AllowDBNull = False

        Columns.Add("TAREA", GetType(System.String))
        Columns("TAREA").AllowDBNull = True
        Columns("TAREA").MaxLength = 10
        TAREA_ = ""

        Columns.Add("MATERI", GetType(System.String))
        Columns("MATERI").AllowDBNull = True
        Columns("MATERI").MaxLength = 10
        MATERI_ = ""


        Columns.Add("CANTID", GetType(System.Decimal))
        Columns("CANTID").AllowDBNull = True


        PrimaryKeyColumns(0) = Columns("NUMERO")

        PrimaryKey = PrimaryKeyColumns

        Columns("MATERI").ExtendedProperties.Add("TF->MATERIALES", "CODIGO")
        Columns("TAREA").ExtendedProperties.Add("TF->TAREAS", "CODIGO")
    End Sub
End Class
