' Holds one DETRETENCIONES record as public fields and as a DataTable whose columns, key and link
' entries the constructor defines. SetTable clears the table and builds one row from the fields,
' and SetProperty reads a row back into them. Both calls rely on the columns being added by the
' constructor beforehand. COMPRO and ASIENT carry TF entries naming COMPROBANTES and MOVCONTABLES.
Imports BusinessObjects
Imports Comunes.Enter.Util.Comunes

Public Class DETRETENCIONES
    Inherits Tabla
    Public NUMINT_ As Int32
    Public ASIENT_ As Int32
    Public REGLON_ As Int16
    Public COMPRO_ As String
    Public DESCRI_ As String
    Public TOTAL_ As Decimal
    Public OBSERV_ As String
    Public NUMERO_ As String

    ''' <summary>
    ''' ASIENT and REGLON reject DBNull, but their fields are value types, so an unset record writes
    ''' 0 into them. TOTAL also gets 0 rather than DBNull. A DESCRI_ longer than 40 characters
    ''' throws after the clear, which leaves the table empty.
    ''' </summary>
    Public Overrides Sub SetTable()
        Me.Rows.Clear()
        Dim r As DataRow = NewRow()
        r("NUMINT") = NUMINT_
        r("ASIENT") = ASIENT_
        r("REGLON") = REGLON_
        r("COMPRO") = COMPRO_
        r("DESCRI") = DESCRI_
        r("TOTAL") = TOTAL_
        r("OBSERV") = OBSERV_
        r("NUMERO") = NUMERO_
        Me.Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' With no row given, the first row is read and returned through ByRef. If the table is
            ' empty the Catch passes it on to the caller, and every field keeps its prior value.
            If r Is Nothing Then r = Rows(0)
            NUMINT_ = NNInt32(r("NUMINT"))
            ASIENT_ = NNInt32(r("ASIENT"))
            REGLON_ = NNInt16(r("REGLON"))
            COMPRO_ = NNString(r("COMPRO"))
            DESCRI_ = NNString(r("DESCRI"))
            TOTAL_ = NNDecimal(r("TOTAL"))
            OBSERV_ = NNString(r("OBSERV"))
            NUMERO_ = NNString(r("NUMERO"))
        Catch m As Exception
            Throw
        End Try
    End Sub
    'CUstomizada Por Tablas
    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "DETRETENCIONES"

        Columns.Add("NUMINT", System.Type.GetType("System.Int32"))
        Columns("NUMINT").AllowDBNull = False
        Columns("NUMINT").ExtendedProperties.Add("PK->GENERADOR", "GEN_DRE")
        Columns.Add("ASIENT", System.Type.GetType("System.Int32"))
        Columns("ASIENT").AllowDBNull = False
        Columns.Add("REGLON", System.Type.GetType("System.Int16"))
        Columns("REGLON").AllowDBNull = False
        Columns.Add("COMPRO", System.Type.GetType("System.String"))
        Columns("COMPRO").AllowDBNull = False
        Columns("COMPRO").MaxLength = 3
        COMPRO_ = ""
        Columns.Add("DESCRI", System.Type.GetType("System.String"))
        Columns("DESCRI").AllowDBNull = True
        Columns("DESCRI").MaxLength = 40
        DESCRI_ = ""
        Columns.Add("TOTAL", System.Type.GetType("System.Decimal"))
        Columns("TOTAL").AllowDBNull = True
        Columns.Add("OBSERV", System.Type.GetType("System.String"))
        Columns("OBSERV").AllowDBNull = True
        Columns("OBSERV").MaxLength = 10240
        OBSERV_ = ""
        ' NUMERO is a separate nullable text column of up to 40 characters, not the key. NUMINT is
        ' the key.
        Columns.Add("NUMERO", System.Type.GetType("System.String"))
        Columns("NUMERO").AllowDBNull = True
        Columns("NUMERO").MaxLength = 40
        NUMERO_ = ""
        Dim PrimaryKeys(0) As DataColumn
        PrimaryKeys(0) = Columns("NUMINT")
        PrimaryKey = PrimaryKeys


        ' These TF entries are only stored on the columns, and nothing in this class reads them
        ' back.
        Columns("COMPRO").ExtendedProperties.Add("TF->COMPROBANTES", "CODIGO")
        Columns("ASIENT").ExtendedProperties.Add("TF->MOVCONTABLES", "ASIENT")
    End Sub
End Class
