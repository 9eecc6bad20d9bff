' Links one MOVART value to one NROSER value through two public fields and a single row of the
' inherited table. The constructor defines both as non-null Int32 columns forming the key.
' SetTable rebuilds the table as exactly one row from the fields, and SetProperty copies a row, by
' default the first, back into the fields.
Imports System.Data
Imports System.Data.SqlClient
Imports Comunes.Enter.Util.Comunes
Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class MOVSERIALESART
    Inherits Tabla

    Public MOVART_ As Int32
    Public NROSER_ As Int32

    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim r As DataRow = NewRow()
        r.Item("MOVART") = MOVART_
        r.Item("NROSER") = NROSER_
        Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                ' r is ByRef, so a caller passing Nothing gets Rows(0) back. With no rows the
                ' exception is passed on to the caller and the fields keep their values.
                r = Rows(0)
            End If
            MOVART_ = FuncionesComunes.NNInt32(r.Item("MOVART"))
            NROSER_ = FuncionesComunes.NNInt32(r.Item("NROSER"))
        Catch ex As Exception
            Throw
            ' error
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "MOVSERIALESART"
        Columns.Add("MOVART", Type.GetType("System.Int32")) : Columns.Item("MOVART").AllowDBNull = False
        Columns.Add("NROSER", Type.GetType("System.Int32")) : Columns.Item("NROSER").AllowDBNull = False

        ' ReDim Preserve grows the key array from one slot to two while keeping MOVART in slot 0.
        ' As a result, the key is MOVART followed by NROSER, and only the pair is the key.
        Dim primaryKeyColumns(0) As DataColumn
        primaryKeyColumns(0) = Columns("MOVART")
        ReDim Preserve primaryKeyColumns(1)
        primaryKeyColumns(1) = Columns("NROSER")
        PrimaryKey = primaryKeyColumns

        ' MOVART is tagged with DET_MOV_ARTICULOS and NUMERO, and NROSER with SERIALES and NUMINT.
        Columns.Item("MOVART").ExtendedProperties.Add("TF->DET_MOV_ARTICULOS", "NUMERO")
        Columns.Item("NROSER").ExtendedProperties.Add("TF->SERIALES", "NUMINT")
    End Sub

End Class
