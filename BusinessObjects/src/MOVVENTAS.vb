' Links one ASIENT value to one VENDED value through two public fields and one row of the
' inherited table. The constructor makes both columns non-null and together the key. SetTable
' replaces all rows with one row built from the fields, and SetProperty copies a row, by default
' the first, back into the fields.
Imports System.Data
Imports System.Data.SqlClient
Imports Comunes.Enter.Util.Comunes
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Public Class MOVVENTAS
    Inherits Tabla

    Public ASIENT_ As Int32
    ''' <summary>
    ''' VENDED_ is Int16 to match its column, while ASIENT_ is Int32.
    ''' </summary>
    Public VENDED_ As Int16

    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim r As DataRow = NewRow()
        r.Item("ASIENT") = ASIENT_
        r.Item("VENDED") = VENDED_

        Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                ' r is ByRef, so Nothing comes back as Rows(0). With no rows the exception is
                ' passed on to the caller and the fields keep their values.
                r = Rows(0)
            End If
            ASIENT_ = FuncionesComunes.NNInt32(r.Item("ASIENT"))
            VENDED_ = FuncionesComunes.NNInt16(r.Item("VENDED"))

        Catch ex As Exception
            Throw
            ' error
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "MOVVENTAS"
        Columns.Add("ASIENT", Type.GetType("System.Int32")) : Columns.Item("ASIENT").AllowDBNull = False
        Columns.Add("VENDED", Type.GetType("System.Int16")) : Columns.Item("VENDED").AllowDBNull = False

        ' The array starts with ASIENT alone, and ReDim Preserve adds VENDED as the second slot.
        ' The key is therefore the pair, so one ASIENT can appear with several VENDED values.
        Dim primaryKeyColumns(0) As DataColumn
        primaryKeyColumns(0) = Columns("ASIENT")
        ReDim Preserve primaryKeyColumns(1)
        primaryKeyColumns(1) = Columns("VENDED")
        PrimaryKey = primaryKeyColumns

        Columns.Item("VENDED").ExtendedProperties.Add("TF->VENDEDORES", "NUMERO")
        ' ASIENT is tagged with the ASIENT column of MOVCONTABLES, and VENDED with NUMERO in
        ' VENDEDORES.
        Columns.Item("ASIENT").ExtendedProperties.Add("TF->MOVCONTABLES", "ASIENT")
    End Sub

End Class
