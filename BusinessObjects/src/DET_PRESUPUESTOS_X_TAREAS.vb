' Holds one DET_PRESUPUESTOS_X_TAREAS record both as fields and as the only row of a table built
' in the constructor. SetTable turns the ten fields into that row, and SetProperty turns a row, by
' default the first, back into fields. NUMERO is the only required column and forms the key on its
' own; the other columns may be null in the table. Its TF entries tie PRESUP to PRESUPUESTOS and
' TAREA to TAREAS, and DET_PRE_X_MAT in turn names this table's NUMERO.
Option Strict Off
Option Explicit On

Imports Comunes.Enter.Util.Comunes

Public Class DET_PRESUPUESTOS_X_TAREAS
    Inherits Tabla

    Public NUMERO_ As Integer
    Public PRESUP_ As Integer
    Public TAREA_ As String
    Public CANTID_ As Decimal
    Public COSMO_ As Decimal
    Public COEFIJ_ As Decimal
    Public COEUTI_ As Decimal
    Public UNIDAD_ As Short
    Public OBSERV_ As String
    Public DIM_ As Double

    Public Overrides Sub SetTable()
        Dim newRowInstance As DataRow
        ' Old rows are dropped, so the table holds just the row built here.
        Rows.Clear()
        newRowInstance = NewRow
        newRowInstance.Item("NUMERO") = NUMERO_
        newRowInstance.Item("PRESUP") = PRESUP_
        newRowInstance.Item("TAREA") = TAREA_
        newRowInstance.Item("CANTID") = CANTID_
        newRowInstance.Item("COSMO") = COSMO_
        newRowInstance.Item("COEFIJ") = COEFIJ_
        newRowInstance.Item("COEUTI") = COEUTI_
        newRowInstance.Item("UNIDAD") = UNIDAD_
        newRowInstance.Item("OBSERV") = OBSERV_
        ' DIM is a Double, while CANTID, COSMO, COEFIJ and COEUTI are Decimal, and each keeps its
        ' own type in the row.
        newRowInstance.Item("DIM") = DIM_
        Rows.Add(newRowInstance)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)

        Try
            ' An empty table makes Rows(0) throw before any assignment; the exception is passed
            ' on to the caller and all fields stay unchanged.
            If r Is Nothing Then r = Rows(0)
            NUMERO_ = NNInt32(r.Item("NUMERO"))
            PRESUP_ = NNInt32(r.Item("PRESUP"))
            TAREA_ = NNString(r.Item("TAREA"))
            CANTID_ = NNDecimal(r.Item("CANTID"))
            COSMO_ = NNDecimal(r.Item("COSMO"))
            COEFIJ_ = NNDecimal(r.Item("COEFIJ"))
            COEUTI_ = NNDecimal(r.Item("COEUTI"))
            UNIDAD_ = NNInt16(r.Item("UNIDAD"))
            OBSERV_ = NNString(r.Item("OBSERV"))
            DIM_ = NNDouble(r.Item("DIM"))

        Catch ex As Exception
            Throw
        End Try

    End Sub
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        ' A single-slot array for the NUMERO key.
        Dim PrimaryKeyColumns(0) As DataColumn
        TableName = "DET_PRESUPUESTOS_X_TAREAS"

        Columns.Add("NUMERO", GetType(System.Int32))
        Columns("NUMERO").AllowDBNull = False

        Columns.Add("PRESUP", GetType(System.Int32))
        Columns("PRESUP").AllowDBNull = True

        Columns.Add("TAREA", GetType(System.String))
        Columns("TAREA").AllowDBNull = True
        ' TAREA holds at most 10 characters, the same limit DET_TAREAS uses for its TAREA column,
        ' which carries the same TF entry.
        Columns("TAREA").MaxLength = 10
        TAREA_ = ""


        Columns.Add("CANTID", GetType(System.Decimal))
        Columns("CANTID").AllowDBNull = True

        Columns.Add("COSMO", GetType(System.Decimal))
        Columns("COSMO").AllowDBNull = True

        Columns.Add("COEFIJ", GetType(System.Decimal))
        Columns("COEFIJ").AllowDBNull = True

        Columns.Add("COEUTI", GetType(System.Decimal))
        Columns("COEUTI").AllowDBNull = True

        Columns.Add("UNIDAD", GetType(System.Int16))
        Columns("UNIDAD").AllowDBNull = True

        Columns.Add("OBSERV", GetType(System.String))
        Columns("OBSERV").AllowDBNull = True
        ' An OBSERV value longer than 40 characters makes the assignment in SetTable throw.
        Columns("OBSERV").MaxLength = 40
        OBSERV_ = ""

        Columns.Add("DIM", GetType(System.Double))
        Columns("DIM").AllowDBNull = True


        PrimaryKeyColumns(0) = Columns("NUMERO")

        PrimaryKey = PrimaryKeyColumns


        Columns("PRESUP").ExtendedProperties.Add("TF->PRESUPUESTOS", "NUMERO")
        Columns("TAREA").ExtendedProperties.Add("TF->TAREAS", "CODIGO")
    End Sub
End Class
