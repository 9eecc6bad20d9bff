' Moves one DET_MOV_ARTICULOS record between fields and a table that holds one row. SetTable
' writes the fields as the only row, and SetProperty reads a row back into the fields. No Option
' statements appear, so the project's settings apply. NUMERO is the only required column and the
' whole key, and the constructor tags it with a PK->GENERADOR entry.
Imports Comunes.Enter.Util.Comunes

Public Class DET_MOV_ARTICULOS
    Inherits Tabla

    Public NUMERO_ As Integer
    Public NROINT_ As Integer
    Public ARTICU_ As String
    Public CANTID_ As Decimal
    Public CTRCOM_ As Integer
    Public TRANID_ As Integer


    Public Overrides Sub SetTable()
        Dim newRowInstance As DataRow
        ' Clearing keeps a single row, so the NUMERO key cannot clash with a row from an earlier
        ' call.
        Rows.Clear()
        newRowInstance = NewRow
        newRowInstance.Item("NUMERO") = NUMERO_
        newRowInstance.Item("NROINT") = NROINT_
        newRowInstance.Item("ARTICU") = ARTICU_
        newRowInstance.Item("CANTID") = CANTID_
        newRowInstance.Item("CTRCOM") = CTRCOM_
        newRowInstance.Item("TRANID") = TRANID_
        Rows.Add(newRowInstance)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' If no r is given and there are no rows, Rows(0) throws before any field changes. The
            ' Catch only rethrows, so the caller sees the error.
            If r Is Nothing Then r = Rows(0)
            NUMERO_ = (NNInt32(r.Item("NUMERO")))
            NROINT_ = NNInt32(r.Item("NROINT"))
            ARTICU_ = NNString(r.Item("ARTICU"))
            ' CANTID is Decimal in both the field and the column, so the value passes between them
            ' without floating-point rounding.
            CANTID_ = NNDecimal(r.Item("CANTID"))
            CTRCOM_ = (NNInt32(r.Item("CTRCOM")))
            TRANID_ = NNInt32(r.Item("TRANID"))
        Catch ex As Exception
            Throw
        End Try


    End Sub
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Dim PrimaryKeyColumns(0) As DataColumn
        TableName = "DET_MOV_ARTICULOS"

        Columns.Add("NUMERO", GetType(System.Int32))
        Columns("NUMERO").AllowDBNull = False
        Columns("NUMERO").ExtendedProperties.Add("PK->GENERADOR", "GEN_NUM_DET_MOV_ARTICULOS")

        Columns.Add("NROINT", GetType(System.Int32))
        Columns("NROINT").AllowDBNull = True

        Columns.Add("ARTICU", GetType(System.String))
        Columns("ARTICU").AllowDBNull = True
        Columns("ARTICU").MaxLength = 20
        ARTICU_ = ""

        Columns.Add("CANTID", GetType(System.Decimal))
        Columns("CANTID").AllowDBNull = True

        Columns.Add("CTRCOM", GetType(System.Int32))
        Columns("CTRCOM").AllowDBNull = True

        Columns.Add("TRANID", GetType(System.Int32))
        Columns("TRANID").AllowDBNull = True

        PrimaryKeyColumns(0) = Columns("NUMERO")
        PrimaryKey = PrimaryKeyColumns

        ' CTRCOM's TF entry points at the NUMERO column of this same table, so one row can name
        ' another row here.
        Columns("CTRCOM").ExtendedProperties.Add("TF->DET_MOV_ARTICULOS", "NUMERO")
        Columns("ARTICU").ExtendedProperties.Add("TF->ARTICULOS", "CODIGO")
        Columns("NROINT").ExtendedProperties.Add("TF->MOV_ARTICULOS", "NROINT")


    End Sub
End Class
