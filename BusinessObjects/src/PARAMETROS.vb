' Maps one PARAMETROS row to public fields and back. The constructor defines fourteen columns,
' their nullability and length limits, and a primary key made of EMPRES and CODIGO. SetTable
' throws away any existing rows and adds one row built from the fields. SetProperty copies a row's
' values back into the fields; with no argument it reads the first row in the table, such as the
' one SetTable last wrote. Only EMPRES, CODIGO and DESCRI are declared non-null.
Option Strict Off
Option Explicit On 

Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Imports System
Imports System.Data
Imports System.Security
Imports System.Security.Cryptography

Public Class PARAMETROS
    Inherits Tabla

    ''' <summary>
    ''' Each field mirrors the column of the same name. The number, date and flag fields are value
    ''' types and can't hold Nothing, so SetTable writes 0 or the default Date into their nullable
    ''' columns, never DBNull.
    ''' </summary>
    Public EMPRES_ As Int16
    Public CODIGO_ As String
    Public DESCRI_ As String
    Public NUMER1_ As Decimal
    Public NUMER2_ As Decimal
    Public FECHA1_ As Date
    Public FECHA2_ As Date
    Public BOOLE1_ As Int16
    Public BOOLE2_ As Int16
    Public TEXTO1_ As String
    Public TEXTO2_ As String
    Public MEMO1_ As String
    Public MEMO2_ As String
    Public CONFIG_ As String

    Public Overrides Sub SetTable()

        ' Clearing first keeps the table at exactly one row. It also stops a second SetTable with
        ' the same EMPRES and CODIGO from clashing with the primary key.
        Rows.Clear()
        Dim row As DataRow = NewRow()
        row("EMPRES") = EMPRES_
        row("CODIGO") = CODIGO_
        row("DESCRI") = DESCRI_
        row("NUMER1") = NUMER1_
        row("NUMER2") = NUMER2_
        row("FECHA1") = FECHA1_
        row("FECHA2") = FECHA2_
        row("BOOLE1") = BOOLE1_
        row("BOOLE2") = BOOLE2_
        row("TEXTO1") = TEXTO1_
        row("TEXTO2") = TEXTO2_
        row("MEMO1") = MEMO1_
        row("MEMO2") = MEMO2_
        row("CONFIG") = CONFIG_
        Rows.Add(row)

    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As System.Data.DataRow = Nothing)

        ' Any exception, such as an empty table or a missing column, is passed on to the
        ' caller. Fields read before the failing column keep their new values and the rest
        ' keep their old ones.
        Try
            If r Is Nothing Then
                ' Because r is ByRef, a caller that passes a variable holding Nothing gets it back
                ' pointing at the first row.
                r = Rows(0)
            End If
            EMPRES_ = NNInt16(r("EMPRES"))
            CODIGO_ = NNString(r("CODIGO"))
            DESCRI_ = NNString(r("DESCRI"))
            NUMER1_ = NNDecimal(r("NUMER1"))
            NUMER2_ = NNDecimal(r("NUMER2"))
            FECHA1_ = NNDateTime(r("FECHA1"))
            FECHA2_ = NNDateTime(r("FECHA2"))
            BOOLE1_ = NNInt16(r("BOOLE1"))
            BOOLE2_ = NNInt16(r("BOOLE2"))
            TEXTO1_ = NNString(r("TEXTO1"))
            TEXTO2_ = NNString(r("TEXTO2"))
            MEMO1_ = NNString(r("MEMO1"))
            MEMO2_ = NNString(r("MEMO2"))
            CONFIG_ = NNString(r("CONFIG"))
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.New(ENr)

        TableName = "PARAMETROS"
        Columns.Add("EMPRES", Type.GetType("System.Int16"))
        Columns("EMPRES").AllowDBNull = False
        Columns.Add("CODIGO", Type.GetType("System.String"))
        Columns("CODIGO").AllowDBNull = False
        ' CODIGO is capped at 10 characters, and writing a longer value into a row fails.
        Columns("CODIGO").MaxLength = 10
        ' String fields start as empty text instead of Nothing, so SetTable on a fresh object
        ' writes empty strings into CODIGO, DESCRI and the text columns.
        CODIGO_ = ""
        Columns.Add("DESCRI", Type.GetType("System.String"))
        Columns("DESCRI").AllowDBNull = False
        Columns("DESCRI").MaxLength = 40
        DESCRI_ = ""
        Columns.Add("NUMER1", Type.GetType("System.Decimal"))
        Columns("NUMER1").AllowDBNull = True
        Columns.Add("NUMER2", Type.GetType("System.Decimal"))
        Columns("NUMER2").AllowDBNull = True
        Columns.Add("FECHA1", Type.GetType("System.DateTime"))
        Columns("FECHA1").AllowDBNull = True
        Columns.Add("FECHA2", Type.GetType("System.DateTime"))
        Columns("FECHA2").AllowDBNull = True
        Columns.Add("BOOLE1", Type.GetType("System.Int16"))
        Columns("BOOLE1").AllowDBNull = True
        Columns.Add("BOOLE2", Type.GetType("System.Int16"))
        Columns("BOOLE2").AllowDBNull = True
        Columns.Add("TEXTO1", Type.GetType("System.String"))
        Columns("TEXTO1").AllowDBNull = True
        Columns("TEXTO1").MaxLength = 200
        TEXTO1_ = ""
        Columns.Add("TEXTO2", Type.GetType("System.String"))
        Columns("TEXTO2").AllowDBNull = True
        Columns("TEXTO2").MaxLength = 200
        TEXTO2_ = ""
        Columns.Add("MEMO1", Type.GetType("System.String"))
        Columns("MEMO1").AllowDBNull = True
        Columns("MEMO1").MaxLength = 10240
        MEMO1_ = ""
        Columns.Add("MEMO2", Type.GetType("System.String"))
        Columns("MEMO2").AllowDBNull = True
        Columns("MEMO2").MaxLength = 10240
        MEMO2_ = ""
        Columns.Add("CONFIG", Type.GetType("System.String"))
        Columns("CONFIG").AllowDBNull = True
        Columns("CONFIG").MaxLength = 1024
        CONFIG_ = ""

        Dim PK(0) As DataColumn
        PK(0) = Columns("EMPRES")
        ' ReDim Preserve grows the key array from one slot to two and keeps EMPRES, which makes
        ' the key the pair (EMPRES, CODIGO). Two rows may share an EMPRES but not the whole pair.
        ReDim Preserve PK(1)
        PK(1) = Columns("CODIGO")
        PrimaryKey = PK

        ' Tags EMPRES with the extended property TF->EMPRESAS, whose value is NUMERO. This class
        ' sets the tag but never reads it.
        Columns("EMPRES").ExtendedProperties.Add("TF->EMPRESAS", "NUMERO")

    End Sub

End Class
