' Maps one CANCELATORIOS record between a DataTable row and public fields. The constructor builds
' the schema: eleven typed columns, their null rules and text length limits, NUMINT as the
' single-column primary key, and extended-property tags on four columns. SetTable copies the
' fields into one new row and drops any rows already held. SetProperty copies a row back into the
' fields, so the two work in opposite directions over the same column names.
Imports Comunes.Enter.Util.Comunes

Public Class CANCELATORIOS
    Inherits Tabla


    ''' <summary>
    ''' Each column has one public field, named after the column with a trailing underscore.
    ''' SetTable and SetProperty depend on that pairing, so a new column needs a field and a line in
    ''' both methods.
    ''' </summary>
    Public NUMINT_ As Integer
    Public UNINEG_ As Short
    Public FECHA_ As DateTime
    Public COMPRO_ As String
    Public NROCOM_ As String
    Public CTACTE_ As Integer
    Public TOTAL_ As Decimal
    Public NUMTIT_ As Integer
    Public TITULA_ As String
    Public CUIT_ As String
    Public OBSERV_ As String

    Public Overrides Sub SetTable()
        ' Clearing first keeps the table at one row. Columns are written in order, and if one
        ' assignment throws the table is left empty, because the clear has already run and
        ' Rows.Add is never reached. For example, COMPRO_ set to four characters exceeds its limit
        ' of 3.
        Rows.Clear()
        Dim nrow As DataRow = NewRow()
        nrow("NUMINT") = NUMINT_
        nrow("UNINEG") = UNINEG_
        nrow("FECHA") = FECHA_
        nrow("COMPRO") = COMPRO_
        nrow("NROCOM") = NROCOM_
        nrow("CTACTE") = CTACTE_
        nrow("TOTAL") = TOTAL_
        nrow("NUMTIT") = NUMTIT_
        nrow("TITULA") = TITULA_
        nrow("CUIT") = CUIT_
        nrow("OBSERV") = OBSERV_
        Rows.Add(nrow)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' With no row given, the first table row is read and, since r is ByRef, handed back to
            ' the caller. An empty table makes Rows(0) throw, and the Catch passes the error on
            ' and leaves every field unchanged. A failure partway leaves the earlier fields
            ' updated.
            If r Is Nothing Then r = Rows(0)
            NUMINT_ = NNInt32(r("NUMINT"))
            UNINEG_ = NNInt16(r("UNINEG"))
            FECHA_ = NNDateTime(r("FECHA"))
            COMPRO_ = NNString(r("COMPRO"))
            NROCOM_ = NNString(r("NROCOM"))
            CTACTE_ = NNInt32(r("CTACTE"))
            TOTAL_ = NNDecimal(r("TOTAL"))
            NUMTIT_ = NNInt32(r("NUMTIT"))
            TITULA_ = NNString(r("TITULA"))
            CUIT_ = NNString(r("CUIT"))
            OBSERV_ = NNString(r("OBSERV"))
        Catch ex As Exception
            Throw
        End Try
    End Sub


    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "CANCELATORIOS"

        Columns.Add("NUMINT", System.Type.GetType("System.Int32"))
        Columns("NUMINT").AllowDBNull = False

        Columns.Add("UNINEG", System.Type.GetType("System.Int16"))
        Columns("UNINEG").AllowDBNull = False
        Columns.Add("FECHA", System.Type.GetType("System.DateTime"))
        Columns("FECHA").AllowDBNull = False

        Columns.Add("COMPRO", System.Type.GetType("System.String"))
        Columns("COMPRO").AllowDBNull = False
        Columns("COMPRO").MaxLength = 3
        ' Text fields start as empty strings, so SetTable on a new object writes text, not
        ' Nothing, into COMPRO and NROCOM, which do not allow nulls.
        COMPRO_ = ""
        Columns.Add("NROCOM", System.Type.GetType("System.String"))
        Columns("NROCOM").AllowDBNull = False
        Columns("NROCOM").MaxLength = 13
        NROCOM_ = ""
        Columns.Add("CTACTE", System.Type.GetType("System.Int32"))
        Columns("CTACTE").AllowDBNull = False
        Columns.Add("TOTAL", System.Type.GetType("System.Decimal"))
        Columns("TOTAL").AllowDBNull = False
        Columns.Add("NUMTIT", System.Type.GetType("System.Int32"))
        Columns("NUMTIT").AllowDBNull = False
        Columns.Add("TITULA", System.Type.GetType("System.String"))
        Columns("TITULA").AllowDBNull = True
        Columns("TITULA").MaxLength = 40
        TITULA_ = ""
        Columns.Add("CUIT", System.Type.GetType("System.String"))
        Columns("CUIT").AllowDBNull = True
        Columns("CUIT").MaxLength = 13
        CUIT_ = ""
        Columns.Add("OBSERV", System.Type.GetType("System.String"))
        Columns("OBSERV").AllowDBNull = True
        Columns("OBSERV").MaxLength = 10240
        OBSERV_ = ""
        Dim pk() As DataColumn
        ' ReDim on the undeclared array gives a one-element array, so NUMINT alone is the key.
        ReDim Preserve pk(0)

        pk(0) = Columns("NUMINT")

        PrimaryKey = pk


        ' These tags are stored as key/value pairs in each column's ExtendedProperties, and
        ' nothing in this class reads them. CTACTE and NUMTIT carry the same tag.
        Columns("COMPRO").ExtendedProperties.Add("TF->COMPROBANTES", "CODIGO")
        Columns("CTACTE").ExtendedProperties.Add("TF->CUENTAS", "NUMINT")

        Columns("NUMTIT").ExtendedProperties.Add("TF->CUENTAS", "NUMINT")
        Columns("UNINEG").ExtendedProperties.Add("TF->UNIDADNEGOCIO", "NUMERO")


    End Sub

End Class
