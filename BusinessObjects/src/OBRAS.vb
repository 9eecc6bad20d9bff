' Holds one OBRAS record in public fields and copies it to and from a table row of the same shape.
' The constructor defines the nine columns, their null and length rules and a key on NUMINT.
' SetTable writes the fields as the table's only row, and SetProperty reads a row back into the
' fields. The constructor must run first, since both methods look columns up by name.
Imports System.Data.SqlClient
Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class OBRAS
    Inherits Tabla

    Public NUMINT_ As Integer
    Public CUENTA_ As Integer
    Public DESCRI_ As String
    Public LISPRE_ As Int16
    Public DIAVEN_ As Int16
    Public FECVEN_ As DateTime
    Public OBSERV_ As String
    Public KILOME_ As Decimal
    Public COSTO_ As Decimal

    Public Overrides Sub SetTable()
        ' Clearing first means the table ends with exactly one row built from the fields. If an
        ' assignment below throws, the table is left empty, because the new row is added only at
        ' the end.
        Me.Rows.Clear()
        Dim r1 As DataRow = NewRow()
        r1.Item("NUMINT") = NUMINT_
        r1.Item("CUENTA") = CUENTA_
        ' A DESCRI_ longer than the 40-character MaxLength, for example 41 characters, throws here
        ' before the row is added.
        r1.Item("DESCRI") = DESCRI_
        r1.Item("LISPRE") = LISPRE_
        r1.Item("DIAVEN") = DIAVEN_
        ' FECVEN allows nulls, but FECVEN_ is a DateTime value, so this always writes a date:
        ' DateTime.MinValue if the field was never set.
        r1.Item("FECVEN") = FECVEN_
        r1.Item("OBSERV") = OBSERV_
        r1.Item("KILOME") = KILOME_
        r1.Item("COSTO") = COSTO_
        Me.Rows.Add(r1)
    End Sub
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' With no row given, the first row is read, and an empty table makes this indexing
            ' throw.
            If r Is Nothing Then r = Me.Rows(0)
            NUMINT_ = NNInt32(r("NUMINT"))
            CUENTA_ = NNInt32(r("CUENTA"))
            DESCRI_ = NNString(r("DESCRI"))
            LISPRE_ = NNInt16(r("LISPRE"))
            DIAVEN_ = NNInt16(r("DIAVEN"))
            FECVEN_ = NNDateTime(r("FECVEN"))
            OBSERV_ = NNString(r("OBSERV"))
            KILOME_ = NNDecimal(r("KILOME"))
            COSTO_ = NNDecimal(r("COSTO"))
        Catch expr As Exception
            Throw
        End Try
    End Sub
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "OBRAS"
        Me.Columns.Add("NUMINT", System.Type.GetType("System.Int32"))
        Me.Columns("NUMINT").AllowDBNull = False
        Me.Columns.Add("CUENTA", System.Type.GetType("System.Int32"))
        Me.Columns("CUENTA").AllowDBNull = False
        Me.Columns.Add("DESCRI", System.Type.GetType("System.String"))
        Me.Columns("DESCRI").AllowDBNull = False
        Me.Columns("DESCRI").MaxLength = 40
        DESCRI_ = ""
        Me.Columns.Add("LISPRE", System.Type.GetType("System.Int16"))
        Me.Columns("LISPRE").AllowDBNull = True
        Me.Columns.Add("DIAVEN", System.Type.GetType("System.Int16"))
        Me.Columns("DIAVEN").AllowDBNull = True
        Me.Columns.Add("FECVEN", System.Type.GetType("System.DateTime"))
        Me.Columns("FECVEN").AllowDBNull = True
        Me.Columns.Add("OBSERV", System.Type.GetType("System.String"))
        Me.Columns("OBSERV").AllowDBNull = True
        Me.Columns("OBSERV").MaxLength = 100
        OBSERV_ = ""
        Me.Columns.Add("KILOME", System.Type.GetType("System.Decimal"))
        Me.Columns("KILOME").AllowDBNull = True
        Me.Columns.Add("COSTO", System.Type.GetType("System.Decimal"))
        Me.Columns("COSTO").AllowDBNull = True
        Dim keys(0) As DataColumn
        keys(0) = Me.Columns("NUMINT")
        Me.PrimaryKey = keys
        ' These "TF->" pairs are only stored in the columns' ExtendedProperties; nothing in this
        ' class reads them.
        Me.Columns("LISPRE").ExtendedProperties.Add("TF->LISTAPRECIOS", "NUMERO")
        Me.Columns("CUENTA").ExtendedProperties.Add("TF->CUENTAS", "NUMINT")
    End Sub

End Class
