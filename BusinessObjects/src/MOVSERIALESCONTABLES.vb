' Ties one NROSER value to an ASIENT and REGLON pair through three public fields and one row of
' the inherited table. The constructor makes all three columns non-null and together the key.
' SetTable replaces all rows with one row built from the fields, and SetProperty reads a row, or
' the first one, back into the fields.
Imports System.Data
Imports System.Data.SqlClient
Imports Comunes.Enter.Util.Comunes
Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class MOVSERIALESCONTABLES
    Inherits Tabla

    Public ASIENT_ As Int32
    ''' <summary>
    ''' REGLON_ is Int16 to match its column, while the other two fields are Int32.
    ''' </summary>
    Public REGLON_ As Int16
    Public NROSER_ As Int32

    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim r As DataRow = NewRow()
        r.Item("ASIENT") = ASIENT_
        r.Item("REGLON") = REGLON_
        r.Item("NROSER") = NROSER_
        Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                ' r is ByRef, so Nothing comes back as Rows(0). A failure, passed on to the
                ' caller, can leave ASIENT_ updated and the later fields stale.
                r = Rows(0)
            End If
            ASIENT_ = FuncionesComunes.NNInt32(r.Item("ASIENT"))
            REGLON_ = FuncionesComunes.NNInt16(r.Item("REGLON"))
            NROSER_ = FuncionesComunes.NNInt32(r.Item("NROSER"))
        Catch ex As Exception
            Throw
            ' error
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "MOVSERIALESCONTABLES"
        Columns.Add("ASIENT", Type.GetType("System.Int32")) : Columns.Item("ASIENT").AllowDBNull = False
        Columns.Add("REGLON", Type.GetType("System.Int16")) : Columns.Item("REGLON").AllowDBNull = False
        Columns.Add("NROSER", Type.GetType("System.Int32")) : Columns.Item("NROSER").AllowDBNull = False

        ' The key array is grown twice with ReDim Preserve, from one slot to two and then to
        ' three. Each step keeps the earlier entries, giving the order ASIENT, REGLON, NROSER.
        Dim primaryKeyColumns(0) As DataColumn
        primaryKeyColumns(0) = Columns("ASIENT")
        ReDim Preserve primaryKeyColumns(1)
        primaryKeyColumns(1) = Columns("REGLON")
        ReDim Preserve primaryKeyColumns(2)
        primaryKeyColumns(2) = Columns("NROSER")
        PrimaryKey = primaryKeyColumns

        ' Each column has its own ExtendedProperties, so adding the same "TF->DETMOVCONTABLES" key
        ' to both ASIENT and REGLON does not clash. The two values name this table's first two key
        ' columns.
        Columns.Item("ASIENT").ExtendedProperties.Add("TF->DETMOVCONTABLES", "ASIENT")
        Columns.Item("REGLON").ExtendedProperties.Add("TF->DETMOVCONTABLES", "REGLON")
        Columns.Item("NROSER").ExtendedProperties.Add("TF->SERIALES", "NUMINT")
    End Sub

End Class
