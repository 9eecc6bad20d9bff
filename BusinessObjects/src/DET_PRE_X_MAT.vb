' Keeps one DET_PRE_X_MAT record as fields and as a table that holds one row. SetTable copies the
' seven fields into a new row that becomes the only one. SetProperty copies a row, by default the
' first, into the fields. NUMERO is the only required column and the key. DEPRET's TF entry names
' the NUMERO column of DET_PRESUPUESTOS_X_TAREAS, so each row here can point at one row there.
Option Strict Off
Option Explicit On

Imports Comunes.Enter.Util.Comunes

Public Class DET_PRE_X_MAT
    Inherits Tabla

    Public NUMERO_ As Integer
    Public MATERI_ As String
    Public COSTO_ As Decimal
    Public DEPRET_ As Integer
    Public RUBRO_ As Short
    Public UNIDAD_ As Short
    Public CANTID_ As Decimal

    Public Overrides Sub SetTable()
        Dim newRowInstance As DataRow
        ' Clearing first leaves exactly one row after SetTable, so the NUMERO key never meets a
        ' duplicate from an earlier call.
        Rows.Clear()
        newRowInstance = NewRow
        newRowInstance.Item("NUMERO") = NUMERO_
        newRowInstance.Item("MATERI") = MATERI_
        newRowInstance.Item("COSTO") = COSTO_
        newRowInstance.Item("DEPRET") = DEPRET_
        newRowInstance.Item("RUBRO") = RUBRO_
        newRowInstance.Item("UNIDAD") = UNIDAD_
        newRowInstance.Item("CANTID") = CANTID_
        Rows.Add(newRowInstance)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)

        Try
            ' An error partway, such as a missing column, is passed on to the caller; fields
            ' assigned before it keep their new values and the rest keep old ones.
            If r Is Nothing Then r = Rows(0)
            NUMERO_ = NNInt32(r.Item("NUMERO"))
            MATERI_ = NNString(r.Item("MATERI"))
            COSTO_ = NNDecimal(r.Item("COSTO"))
            DEPRET_ = NNInt32(r.Item("DEPRET"))
            RUBRO_ = NNInt16(r.Item("RUBRO"))
            UNIDAD_ = NNInt16(r.Item("UNIDAD"))
            CANTID_ = NNDecimal(r.Item("CANTID"))

        Catch ex As Exception
            Throw
        End Try

    End Sub
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Dim PrimaryKeyColumns(0) As DataColumn
        TableName = "DET_PRE_X_MAT"

        Columns.Add("NUMERO", GetType(System.Int32))
        Columns("NUMERO").AllowDBNull = False

        Columns.Add("MATERI", GetType(System.String))
        Columns("MATERI").AllowDBNull = True
        ' MATERI is limited to 10 characters, the same limit as MATERI in DET_TAREAS; both columns
        ' carry the same TF entry to MATERIALES.
        Columns("MATERI").MaxLength = 10
        MATERI_ = ""

        Columns.Add("COSTO", GetType(System.Decimal))
        Columns("COSTO").AllowDBNull = True

        Columns.Add("DEPRET", GetType(System.Int32))
        Columns("DEPRET").AllowDBNull = True

        Columns.Add("RUBRO", GetType(System.Int16))
        Columns("RUBRO").AllowDBNull = True

        Columns.Add("UNIDAD", GetType(System.Int16))
        Columns("UNIDAD").AllowDBNull = True

        Columns.Add("CANTID", GetType(System.Decimal))
        Columns("CANTID").AllowDBNull = True


        ' NUMERO alone is the key, held in a one-element array.
        PrimaryKeyColumns(0) = Columns("NUMERO")

        PrimaryKey = PrimaryKeyColumns

        Columns("DEPRET").ExtendedProperties.Add("TF->DET_PRESUPUESTOS_X_TAREAS", "NUMERO")
        Columns("MATERI").ExtendedProperties.Add("TF->MATERIALES", "CODIGO")
    End Sub
End Class
