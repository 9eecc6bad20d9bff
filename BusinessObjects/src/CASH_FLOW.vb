' Holds one CASH_FLOW record, keyed by the text column CODIGO, in public fields and converts it to
' and from a DataTable row. The constructor defines sixteen columns. Only CODIGO, ORDEN, DESCRI
' and TIPCAS reject nulls, and the text columns SQLLIS, SQLVEN, SQLDIA and LISDIA each allow up to
' 4096 characters. SetTable turns the fields into the table's only row. SetProperty reads a row
' back into the fields and hands back the row it used when none was given.
Imports Comunes.Enter.Util.Comunes

Public Class CASH_FLOW
    Inherits Tabla


    Public CODIGO_ As String
    ''' <summary>
    ''' Short fields pair with Int16 columns and String fields with text columns. Keep the types
    ''' aligned, because SetProperty reads each value through the NN call named for that type.
    ''' </summary>
    Public ORDEN_ As Short
    Public DESCRI_ As String
    Public TITULO_ As Short
    Public COLOR_ As String
    Public SQLLIS_ As String
    Public SQLVEN_ As String
    Public TIPCAS_ As Short
    Public FORMUL_ As Short
    Public CAMTOT_ As String
    Public SQLDIA_ As String
    Public ACUTOT_ As Short
    Public LISDIA_ As String
    Public BOLD_ As Short
    Public TAMANO_ As Short
    Public LETRA_ As String

    Public Overrides Sub SetTable()
        ' Any rows present are discarded, so the table ends with exactly one row built from the
        ' fields. The Short fields for nullable columns such as TITULO or BOLD are value types, so
        ' an unset one is written as 0, never as a null.
        Rows.Clear()
        Dim nrow As DataRow = NewRow()
        nrow("CODIGO") = CODIGO_
        nrow("ORDEN") = ORDEN_
        nrow("DESCRI") = DESCRI_
        nrow("TITULO") = TITULO_
        nrow("COLOR") = COLOR_
        nrow("SQLLIS") = SQLLIS_
        nrow("SQLVEN") = SQLVEN_
        nrow("TIPCAS") = TIPCAS_
        nrow("FORMUL") = FORMUL_
        nrow("CAMTOT") = CAMTOT_
        nrow("SQLDIA") = SQLDIA_
        nrow("ACUTOT") = ACUTOT_
        nrow("LISDIA") = LISDIA_
        nrow("BOLD") = BOLD_
        nrow("TAMANO") = TAMANO_
        nrow("LETRA") = LETRA_
        Rows.Add(nrow)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' Reads the first row when none is passed and returns it through r. An empty table or
            ' any failing read is passed on to the caller, leaving the remaining fields as they
            ' were.
            If r Is Nothing Then r = Rows(0)
            CODIGO_ = NNString(r("CODIGO"))
            ORDEN_ = NNInt16(r("ORDEN"))
            DESCRI_ = NNString(r("DESCRI"))
            TITULO_ = NNInt16(r("TITULO"))
            COLOR_ = NNString(r("COLOR"))
            SQLLIS_ = NNString(r("SQLLIS"))
            SQLVEN_ = NNString(r("SQLVEN"))
            TIPCAS_ = NNInt16(r("TIPCAS"))
            FORMUL_ = NNInt16(r("FORMUL"))
            CAMTOT_ = NNString(r("CAMTOT"))
            SQLDIA_ = NNString(r("SQLDIA"))
            ACUTOT_ = NNInt16(r("ACUTOT"))
            LISDIA_ = NNString(r("LISDIA"))
            BOLD_ = NNInt16(r("BOLD"))
            TAMANO_ = NNInt16(r("TAMANO"))
            LETRA_ = NNString(r("LETRA"))
        Catch ex As Exception
            Throw
        End Try
    End Sub


    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "CASH_FLOW"

        Columns.Add("CODIGO", System.Type.GetType("System.String"))
        Columns("CODIGO").AllowDBNull = False
        Columns("CODIGO").MaxLength = 10
        ' Strings start empty so a new object can pass SetTable. CODIGO and DESCRI reject nulls,
        ' and an empty text is within every length limit.
        CODIGO_ = ""
        Columns.Add("ORDEN", System.Type.GetType("System.Int16"))
        Columns("ORDEN").AllowDBNull = False
        Columns.Add("DESCRI", System.Type.GetType("System.String"))
        Columns("DESCRI").AllowDBNull = False
        Columns("DESCRI").MaxLength = 100
        DESCRI_ = ""
        Columns.Add("TITULO", System.Type.GetType("System.Int16"))
        Columns("TITULO").AllowDBNull = True
        Columns.Add("COLOR", System.Type.GetType("System.String"))
        Columns("COLOR").AllowDBNull = True
        Columns("COLOR").MaxLength = 20
        COLOR_ = ""
        Columns.Add("SQLLIS", System.Type.GetType("System.String"))
        Columns("SQLLIS").AllowDBNull = True
        ' A value over 4096 characters, say a 5000-character text, makes its assignment in
        ' SetTable throw and leaves the table empty.
        Columns("SQLLIS").MaxLength = 4096
        SQLLIS_ = ""
        Columns.Add("SQLVEN", System.Type.GetType("System.String"))
        Columns("SQLVEN").AllowDBNull = True
        Columns("SQLVEN").MaxLength = 4096
        SQLVEN_ = ""
        Columns.Add("TIPCAS", System.Type.GetType("System.Int16"))
        Columns("TIPCAS").AllowDBNull = False
        Columns.Add("FORMUL", System.Type.GetType("System.Int16"))
        Columns("FORMUL").AllowDBNull = True
        Columns.Add("CAMTOT", System.Type.GetType("System.String"))
        Columns("CAMTOT").AllowDBNull = True
        Columns("CAMTOT").MaxLength = 10
        CAMTOT_ = ""
        Columns.Add("SQLDIA", System.Type.GetType("System.String"))
        Columns("SQLDIA").AllowDBNull = True
        Columns("SQLDIA").MaxLength = 4096
        SQLDIA_ = ""
        Columns.Add("ACUTOT", System.Type.GetType("System.Int16"))
        Columns("ACUTOT").AllowDBNull = True
        Columns.Add("LISDIA", System.Type.GetType("System.String"))
        Columns("LISDIA").AllowDBNull = True
        Columns("LISDIA").MaxLength = 4096
        LISDIA_ = ""
        Columns.Add("BOLD", System.Type.GetType("System.Int16"))
        Columns("BOLD").AllowDBNull = True
        Columns.Add("TAMANO", System.Type.GetType("System.Int16"))
        Columns("TAMANO").AllowDBNull = True
        Columns.Add("LETRA", System.Type.GetType("System.String"))
        Columns("LETRA").AllowDBNull = True
        Columns("LETRA").MaxLength = 20
        LETRA_ = ""
        Dim pk() As DataColumn
        ReDim Preserve pk(0)

        ' CODIGO, at most 10 characters, is the only key column, so the table refuses a second row
        ' with the same code.
        pk(0) = Columns("CODIGO")

        PrimaryKey = pk


        ' Only TIPCAS carries an extended-property tag, and nothing in this class reads it.
        Columns("TIPCAS").ExtendedProperties.Add("TF->TIPO_CASH", "NUMERO")

    End Sub

End Class
