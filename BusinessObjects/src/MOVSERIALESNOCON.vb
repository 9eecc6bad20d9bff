' Pairs one NOCONT value with one NROSER value in two public fields and a single row of the
' inherited table. The constructor defines both as non-null Int32 key columns. SetTable rebuilds
' the table as that one row, and SetProperty copies a row, by default the first, back into the
' fields.
Imports System.Data
Imports System.Data.SqlClient
Imports Comunes.Enter.Util.Comunes
Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class MOVSERIALESNOCON
    Inherits Tabla

    Public NOCONT_ As Int32
    Public NROSER_ As Int32

    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim r As DataRow = NewRow()
        r.Item("NOCONT") = NOCONT_
        r.Item("NROSER") = NROSER_
        Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                ' r is ByRef, so Nothing comes back as Rows(0). With no rows the exception is
                ' passed on to the caller and the fields keep their values.
                r = Rows(0)
            End If
            NOCONT_ = FuncionesComunes.NNInt32(r.Item("NOCONT"))
            NROSER_ = FuncionesComunes.NNInt32(r.Item("NROSER"))
        Catch ex As Exception
            Throw
            ' error
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "MOVSERIALESNOCON"
        Columns.Add("NOCONT", Type.GetType("System.Int32")) : Columns.Item("NOCONT").AllowDBNull = False
        Columns.Add("NROSER", Type.GetType("System.Int32")) : Columns.Item("NROSER").AllowDBNull = False

        ' ReDim Preserve keeps NOCONT in slot 0 while adding NROSER as the second key column, so
        ' the key is the combination of the two.
        Dim primaryKeyColumns(0) As DataColumn
        primaryKeyColumns(0) = Columns("NOCONT")
        ReDim Preserve primaryKeyColumns(1)
        primaryKeyColumns(1) = Columns("NROSER")
        PrimaryKey = primaryKeyColumns

        ' Here NOCONT is tagged with DETMOVNOCONART, while NOCONT in MOVPROYECTOSNOCONTABLES names
        ' MOVNOCONTABLES.
        Columns.Item("NOCONT").ExtendedProperties.Add("TF->DETMOVNOCONART", "NUMINT")
        Columns.Item("NROSER").ExtendedProperties.Add("TF->SERIALES", "NUMINT")

    End Sub

End Class
