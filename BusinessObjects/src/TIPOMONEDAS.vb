' Keeps one TIPOMONEDAS record, made of three Int16 values and a Decimal keyed by NUMERO, in a
' one-row DataTable mirrored by public fields. SetTable clears the table and pushes the fields
' into a new row, and SetProperty pulls a row into the fields. The constructor builds the columns,
' the key and tags that name other tables.
Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class TIPOMONEDAS
    Inherits Tabla

    Public NUMERO_ As Int16
    Public NUMMON_ As Int16
    Public TIPO_ As Int16
    Public VALOR_ As Decimal

    Public Overrides Sub SetTable()
        'Rutina que rellena la tabla
        Rows.Clear()
        ' Every field is a value type, so each non-null column always gets a value; fields never
        ' set write 0.
        Dim r As DataRow
        r = NewRow()
        r.Item("NUMERO") = Me.NUMERO_
        r.Item("NUMMON") = Me.NUMMON_
        r.Item("TIPO") = Me.TIPO_
        r.Item("VALOR") = Me.VALOR_
        Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        'Rutina que rellena los campos
        Try
            ' A missing argument is replaced by row 0, which the caller then receives through
            ' ByRef; with no rows this throws.
            If r Is Nothing Then
                r = Me.Rows(0)
            End If
            ' A failed read leaves this and later fields unchanged, and the error is passed on to
            ' the caller.
            Me.NUMERO_ = NNInt16(r.Item("NUMERO"))
            Me.NUMMON_ = NNInt16(r.Item("NUMMON"))
            Me.TIPO_ = NNInt16(r.Item("TIPO"))
            Me.VALOR_ = NNDecimal(r.Item("VALOR"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "TIPOMONEDAS"
        Me.Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Me.Columns("NUMERO").AllowDBNull = False
        Me.Columns.Add("NUMMON", System.Type.GetType("System.Int16"))
        Me.Columns("NUMMON").AllowDBNull = False
        Me.Columns.Add("TIPO", System.Type.GetType("System.Int16"))
        Me.Columns("TIPO").AllowDBNull = False
        Me.Columns.Add("VALOR", System.Type.GetType("System.Decimal"))
        Me.Columns("VALOR").AllowDBNull = False
        Dim c(0) As DataColumn
        c(0) = Me.Columns("NUMERO")
        Me.PrimaryKey = c
        ' Each extended property stores another table's name in its key and a column in its value;
        ' the DataTable keeps it as metadata only and enforces no link.
        Me.Columns("NUMMON").ExtendedProperties.Add("TF->MONEDAS", "NUMERO")
        Me.Columns("TIPO").ExtendedProperties.Add("TF->TIPMON", "NUMERO")
    End Sub
End Class
