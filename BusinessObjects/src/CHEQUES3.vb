' Holds one CHEQUES3 record in public fields and converts it to and from a DataTable row. The
' constructor defines thirteen typed columns, keyed by the integer NUMINT, and attaches
' extended-property tags to NUMINT, BANCO and MONEDA. SetTable replaces the table's contents with
' one row built from the fields. SetProperty copies a row, by default the first, back into the
' fields.
Imports Comunes.Enter.Util.Comunes

Public Class CHEQUES3
    Inherits Tabla


    Public NUMINT_ As Integer
    Public BANCO_ As Short
    Public NUMERO_ As Integer
    Public FECHA_ As DateTime
    Public FECVEN_ As DateTime
    ''' <summary>
    ''' MONTO_ and TASA_ are Decimal to match their Decimal columns. TASA accepts nulls in the
    ''' table, but the field always has a value, 0 when unset.
    ''' </summary>
    Public MONTO_ As Decimal
    Public MONEDA_ As Short
    Public TASA_ As Decimal
    Public TITULA_ As String
    Public NOALAO_ As Short
    Public TERCER_ As Short
    Public TRANDE_ As Short
    Public TRANID_ As Integer

    Public Overrides Sub SetTable()
        ' Clearing first keeps one row. Fields are written in column order, and a TITULA_ of 51
        ' characters, one over its limit, throws at that assignment and leaves the table empty.
        Rows.Clear()
        Dim nrow As DataRow = NewRow()
        nrow("NUMINT") = NUMINT_
        nrow("BANCO") = BANCO_
        nrow("NUMERO") = NUMERO_
        nrow("FECHA") = FECHA_
        nrow("FECVEN") = FECVEN_
        nrow("MONTO") = MONTO_
        nrow("MONEDA") = MONEDA_
        nrow("TASA") = TASA_
        nrow("TITULA") = TITULA_
        nrow("NOALAO") = NOALAO_
        nrow("TERCER") = TERCER_
        nrow("TRANDE") = TRANDE_
        nrow("TRANID") = TRANID_
        Rows.Add(nrow)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' Failures are passed on to the caller; a missing row or a bad value leaves the later
            ' fields as they were.
            If r Is Nothing Then r = Rows(0)
            NUMINT_ = NNInt32(r("NUMINT"))
            BANCO_ = NNInt16(r("BANCO"))
            NUMERO_ = NNInt32(r("NUMERO"))
            FECHA_ = NNDateTime(r("FECHA"))
            FECVEN_ = NNDateTime(r("FECVEN"))
            MONTO_ = NNDecimal(r("MONTO"))
            MONEDA_ = NNInt16(r("MONEDA"))
            TASA_ = NNDecimal(r("TASA"))
            TITULA_ = NNString(r("TITULA"))
            NOALAO_ = NNInt16(r("NOALAO"))
            TERCER_ = NNInt16(r("TERCER"))
            TRANDE_ = NNInt16(r("TRANDE"))
            TRANID_ = NNInt32(r("TRANID"))
        Catch ex As Exception
            Throw
        End Try
    End Sub


    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "CHEQUES3"

        Columns.Add("NUMINT", System.Type.GetType("System.Int32"))
        Columns("NUMINT").AllowDBNull = False
        ' This tag, key PK->GENERADOR with value GEN_CHE, is the only one set on a key column in
        ' these classes. Nothing in this class reads it.
        Columns("NUMINT").ExtendedProperties.Add("PK->GENERADOR", "GEN_CHE")

        Columns.Add("BANCO", System.Type.GetType("System.Int16"))
        Columns("BANCO").AllowDBNull = False
        Columns.Add("NUMERO", System.Type.GetType("System.Int32"))
        Columns("NUMERO").AllowDBNull = False
        Columns.Add("FECHA", System.Type.GetType("System.DateTime"))
        Columns("FECHA").AllowDBNull = False
        Columns.Add("FECVEN", System.Type.GetType("System.DateTime"))
        Columns("FECVEN").AllowDBNull = False
        Columns.Add("MONTO", System.Type.GetType("System.Decimal"))
        Columns("MONTO").AllowDBNull = False
        Columns.Add("MONEDA", System.Type.GetType("System.Int16"))
        Columns("MONEDA").AllowDBNull = False
        Columns.Add("TASA", System.Type.GetType("System.Decimal"))
        Columns("TASA").AllowDBNull = True
        Columns.Add("TITULA", System.Type.GetType("System.String"))
        Columns("TITULA").AllowDBNull = True
        Columns("TITULA").MaxLength = 50
        ' TITULA_ is the only string field, so it is the only one given an empty starting value.
        TITULA_ = ""
        Columns.Add("NOALAO", System.Type.GetType("System.Int16"))
        Columns("NOALAO").AllowDBNull = True
        Columns.Add("TERCER", System.Type.GetType("System.Int16"))
        Columns("TERCER").AllowDBNull = True
        Columns.Add("TRANDE", System.Type.GetType("System.Int16"))
        Columns("TRANDE").AllowDBNull = True
        Columns.Add("TRANID", System.Type.GetType("System.Int32"))
        Columns("TRANID").AllowDBNull = True
        Dim pk() As DataColumn
        ReDim Preserve pk(0)

        pk(0) = Columns("NUMINT")

        PrimaryKey = pk


        ' The tags on BANCO and MONEDA follow the TF-> key pattern used in the other classes.
        Columns("BANCO").ExtendedProperties.Add("TF->BANCOS", "NUMERO")

        Columns("MONEDA").ExtendedProperties.Add("TF->MONEDAS", "NUMERO")

    End Sub

End Class
