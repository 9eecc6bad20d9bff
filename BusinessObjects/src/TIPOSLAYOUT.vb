' Stores one TIPOSLAYOUT record, a number with a TABLA code, a SENSQL text, a name, two long text
' columns and PRINCI, in a one-row DataTable mirrored by public fields. SetTable writes the fields
' into a single fresh row, and SetProperty reads a row back into them. The constructor defines
' types, lengths, nullability, the NUMERO key and a tag on TABLA that names another table.
' Construct the object first, then set the fields before calling SetTable.
Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class TIPOSLAYOUT
    Inherits Tabla

    Public NUMERO_ As Int16
    Public TABLA_ As String
    Public SENSQL_ As String
    Public NOMBRE_ As String
    Public MODELO_ As String
    Public MODEL2_ As String
    Public PRINCI_ As Int16

    Public Overrides Sub SetTable()
        'Rutina que rellena la tabla
        Rows.Clear()
        ' Rows.Clear runs before the assignments, so if one throws the table is left with no rows.
        ' A 21-character TABLA_ (limit 20) or a 1025-character SENSQL_ (limit 1024) would do this.
        Dim r As DataRow
        r = NewRow()
        r.Item("NUMERO") = Me.NUMERO_
        r.Item("TABLA") = Me.TABLA_
        r.Item("SENSQL") = Me.SENSQL_
        r.Item("NOMBRE") = Me.NOMBRE_
        r.Item("MODELO") = Me.MODELO_
        r.Item("MODEL2") = Me.MODEL2_
        ' PRINCI accepts DBNull, but PRINCI_ is a plain Int16, so this always writes a number, 0
        ' if it was never set.
        r.Item("PRINCI") = Me.PRINCI_
        Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        'Rutina que rellena los campos
        Try
            If r Is Nothing Then
                ' No row given: row 0 is used and passed back through ByRef; an empty table is
                ' passed on to the caller.
                r = Me.Rows(0)
            End If
            Me.NUMERO_ = NNInt16(r.Item("NUMERO"))
            Me.TABLA_ = NNString(r.Item("TABLA"))
            Me.SENSQL_ = NNString(r.Item("SENSQL"))
            Me.NOMBRE_ = NNString(r.Item("NOMBRE"))
            Me.MODELO_ = NNString(r.Item("MODELO"))
            Me.MODEL2_ = NNString(r.Item("MODEL2"))
            Me.PRINCI_ = NNInt16(r.Item("PRINCI"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "TIPOSLAYOUT"
        Me.Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Me.Columns("NUMERO").AllowDBNull = False
        Me.Columns.Add("TABLA", System.Type.GetType("System.String"))
        Me.Columns("TABLA").AllowDBNull = False
        Me.Columns("TABLA").MaxLength = 20
        Me.TABLA_ = ""
        Me.Columns.Add("SENSQL", System.Type.GetType("System.String"))
        Me.Columns("SENSQL").AllowDBNull = True
        Me.Columns("SENSQL").MaxLength = 1024
        Me.SENSQL_ = ""
        Me.Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Me.Columns("NOMBRE").AllowDBNull = True
        Me.Columns("NOMBRE").MaxLength = 40
        Me.NOMBRE_ = ""
        Me.Columns.Add("MODELO", System.Type.GetType("System.String"))
        Me.Columns("MODELO").AllowDBNull = True
        ' 2147483647 is Integer.MaxValue, so in practice no string length is rejected for MODELO
        ' or MODEL2.
        Me.Columns("MODELO").MaxLength = 2147483647
        Me.MODELO_ = ""
        Me.Columns.Add("MODEL2", System.Type.GetType("System.String"))
        Me.Columns("MODEL2").AllowDBNull = True
        Me.Columns("MODEL2").MaxLength = 2147483647
        Me.MODEL2_ = ""
        Me.Columns.Add("PRINCI", System.Type.GetType("System.Int16"))
        Me.Columns("PRINCI").AllowDBNull = True
        Dim c(0) As DataColumn
        c(0) = Me.Columns("NUMERO")
        Me.PrimaryKey = c
        ' The extended property only records that TABLA refers to CODIGO in TABLAS_COMPRO; nothing
        ' in the DataTable checks it.
        Me.Columns("TABLA").ExtendedProperties.Add("TF->TABLAS_COMPRO", "CODIGO")
    End Sub
End Class
