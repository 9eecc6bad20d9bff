' Maps a PLANCUENTAS row, keyed by the text column CUENTA, to fifteen public fields. The
' constructor declares the columns, and only CUENTA and DESCRI are non-null and length-limited.
' SetTable clears the table and adds one row from the fields, and SetProperty fills the fields
' from a given row or from the first one. Three columns carry extended-property tags that name
' other tables; this class sets them but never reads them.
Option Strict Off
Option Explicit On 

Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Imports System
Imports System.Data
Imports System.Security
Imports System.Security.Cryptography

Public Class PLANCUENTAS
    Inherits Tabla

    ''' <summary>
    ''' CUENTA_ and DESCRI_ are the only reference-type fields. The constructor sets them to empty
    ''' text, so a fresh object writes empty strings into their non-null columns.
    ''' </summary>
    Public CUENTA_ As String
    Public DESCRI_ As String
    Public HABILI_ As Int16
    Public CUECAJ_ As Int16
    Public GENCTA_ As Int16
    Public PRORRA_ As Int16
    Public UNINEG_ As Int16
    Public RESUMI_ As Int16
    Public CUEDES_ As Int16
    Public TIPCUE_ As Int16
    ''' <summary>
    ''' COSVAR_ and COSFIJ_ are Decimal, matching their columns, and default to 0. SetTable writes
    ''' that 0 where the column could otherwise hold DBNull.
    ''' </summary>
    Public COSVAR_ As Decimal
    Public COSFIJ_ As Decimal
    Public PRESUP_ As Int16
    Public MONEDA_ As Int16
    Public PERCEP_ As Int16

    Public Overrides Sub SetTable()

        ' Clearing first keeps CUENTA unique in the table: a second SetTable with the same account
        ' text replaces the earlier row instead of clashing with it.
        Rows.Clear()
        Dim row As DataRow = NewRow()
        row("CUENTA") = CUENTA_
        row("DESCRI") = DESCRI_
        row("HABILI") = HABILI_
        row("CUECAJ") = CUECAJ_
        row("GENCTA") = GENCTA_
        row("PRORRA") = PRORRA_
        row("UNINEG") = UNINEG_
        row("RESUMI") = RESUMI_
        row("CUEDES") = CUEDES_
        row("TIPCUE") = TIPCUE_
        row("COSVAR") = COSVAR_
        row("COSFIJ") = COSFIJ_
        row("PRESUP") = PRESUP_
        row("MONEDA") = MONEDA_
        row("PERCEP") = PERCEP_
        Rows.Add(row)

    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As System.Data.DataRow = Nothing)

        ' Any exception is passed on to the caller. If MONEDA is missing from r, for example, PRESUP_ and
        ' everything before it are updated, while MONEDA_ and PERCEP_ keep their old values.
        Try
            If r Is Nothing Then
                ' With r omitted the first row is read; right after SetTable, that is the row it
                ' just added.
                r = Rows(0)
            End If
            CUENTA_ = NNString(r("CUENTA"))
            DESCRI_ = NNString(r("DESCRI"))
            HABILI_ = NNInt16(r("HABILI"))
            CUECAJ_ = NNInt16(r("CUECAJ"))
            GENCTA_ = NNInt16(r("GENCTA"))
            PRORRA_ = NNInt16(r("PRORRA"))
            UNINEG_ = NNInt16(r("UNINEG"))
            RESUMI_ = NNInt16(r("RESUMI"))
            CUEDES_ = NNInt16(r("CUEDES"))
            TIPCUE_ = NNInt16(r("TIPCUE"))
            COSVAR_ = NNDecimal(r("COSVAR"))
            COSFIJ_ = NNDecimal(r("COSFIJ"))
            PRESUP_ = NNInt16(r("PRESUP"))
            MONEDA_ = NNInt16(r("MONEDA"))
            PERCEP_ = NNInt16(r("PERCEP"))
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.New(ENr)

        TableName = "PLANCUENTAS"
        Columns.Add("CUENTA", Type.GetType("System.String"))
        Columns("CUENTA").AllowDBNull = False
        ' CUENTA holds at most 12 characters and DESCRI at most 40. The remaining columns are
        ' numeric and have no length limit.
        Columns("CUENTA").MaxLength = 12
        CUENTA_ = ""
        Columns.Add("DESCRI", Type.GetType("System.String"))
        Columns("DESCRI").AllowDBNull = False
        Columns("DESCRI").MaxLength = 40
        DESCRI_ = ""
        Columns.Add("HABILI", Type.GetType("System.Int16"))
        Columns("HABILI").AllowDBNull = True
        Columns.Add("CUECAJ", Type.GetType("System.Int16"))
        Columns("CUECAJ").AllowDBNull = True
        Columns.Add("GENCTA", Type.GetType("System.Int16"))
        Columns("GENCTA").AllowDBNull = True
        Columns.Add("PRORRA", Type.GetType("System.Int16"))
        Columns("PRORRA").AllowDBNull = True
        Columns.Add("UNINEG", Type.GetType("System.Int16"))
        Columns("UNINEG").AllowDBNull = True
        Columns.Add("RESUMI", Type.GetType("System.Int16"))
        Columns("RESUMI").AllowDBNull = True
        Columns.Add("CUEDES", Type.GetType("System.Int16"))
        Columns("CUEDES").AllowDBNull = True
        Columns.Add("TIPCUE", Type.GetType("System.Int16"))
        Columns("TIPCUE").AllowDBNull = True
        Columns.Add("COSVAR", Type.GetType("System.Decimal"))
        Columns("COSVAR").AllowDBNull = True
        Columns.Add("COSFIJ", Type.GetType("System.Decimal"))
        Columns("COSFIJ").AllowDBNull = True
        Columns.Add("PRESUP", Type.GetType("System.Int16"))
        Columns("PRESUP").AllowDBNull = True
        Columns.Add("MONEDA", Type.GetType("System.Int16"))
        Columns("MONEDA").AllowDBNull = True
        Columns.Add("PERCEP", Type.GetType("System.Int16"))
        Columns("PERCEP").AllowDBNull = True

        ' A one-element key array makes CUENTA alone the primary key.
        Dim PK(0) As DataColumn
        PK(0) = Columns("CUENTA")
        PrimaryKey = PK

        ' Tags MONEDA, TIPCUE and UNINEG with extended properties whose keys name other tables and
        ' whose value is NUMERO in each case.
        Columns("MONEDA").ExtendedProperties.Add("TF->MONEDAS", "NUMERO")
        Columns("TIPCUE").ExtendedProperties.Add("TF->TIPOPLANCUENTA", "NUMERO")
        Columns("UNINEG").ExtendedProperties.Add("TF->UNIDADNEGOCIO", "NUMERO")

    End Sub

End Class
