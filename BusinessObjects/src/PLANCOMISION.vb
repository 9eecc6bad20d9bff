' Maps a PLANCOMISION row, keyed by NUMERO alone, to ten public fields. The constructor defines
' the columns, with NUMERO as the only non-null one and DESCRI, FORMU1 and FORMU2 limited in
' length. SetTable replaces every row with one built from the fields, and SetProperty fills the
' fields from a given row or, when none is passed, from the first row.
Option Strict Off
Option Explicit On 
Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Imports System
Imports System.Data
Imports System.Security
Imports System.Security.Cryptography

Public Class PLANCOMISION
    Inherits Tabla

    ''' <summary>
    ''' Int16 fields can't hold Nothing. SetTable therefore writes 0, not DBNull, into the nullable
    ''' VENDED, RUBRO, SUBRUB, LISPRE, PRIORI and TIPPRO columns when those fields were never set.
    ''' </summary>
    Public NUMERO_ As Int16
    Public DESCRI_ As String
    Public FORMU1_ As String
    Public FORMU2_ As String
    Public VENDED_ As Int16
    Public RUBRO_ As Int16
    Public SUBRUB_ As Int16
    Public LISPRE_ As Int16
    Public PRIORI_ As Int16
    Public TIPPRO_ As Int16

    Public Overrides Sub SetTable()

        ' Without this Clear, a second SetTable with the same NUMERO_ would break the primary key.
        ' With it, the table holds exactly one row afterwards.
        Rows.Clear()
        Dim row As DataRow = NewRow()
        row("NUMERO") = NUMERO_
        row("DESCRI") = DESCRI_
        row("FORMU1") = FORMU1_
        row("FORMU2") = FORMU2_
        row("VENDED") = VENDED_
        row("RUBRO") = RUBRO_
        row("SUBRUB") = SUBRUB_
        row("LISPRE") = LISPRE_
        row("PRIORI") = PRIORI_
        row("TIPPRO") = TIPPRO_
        Rows.Add(row)

    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As System.Data.DataRow = Nothing)

        ' Failures are passed on to the caller. For example, a row lacking PRIORI updates
        ' NUMERO_ through LISPRE_ but leaves PRIORI_ and TIPPRO_ with their old values.
        Try
            If r Is Nothing Then
                ' When r is omitted the first row is read. A Nothing variable passed by the caller
                ' comes back pointing at that row, because r is ByRef.
                r = Rows(0)
            End If
            NUMERO_ = NNInt16(r("NUMERO"))
            DESCRI_ = NNString(r("DESCRI"))
            FORMU1_ = NNString(r("FORMU1"))
            FORMU2_ = NNString(r("FORMU2"))
            VENDED_ = NNInt16(r("VENDED"))
            RUBRO_ = NNInt16(r("RUBRO"))
            SUBRUB_ = NNInt16(r("SUBRUB"))
            LISPRE_ = NNInt16(r("LISPRE"))
            PRIORI_ = NNInt16(r("PRIORI"))
            TIPPRO_ = NNInt16(r("TIPPRO"))
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.New(ENr)

        TableName = "PLANCOMISION"
        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False
        Columns.Add("DESCRI", Type.GetType("System.String"))
        Columns("DESCRI").AllowDBNull = True
        Columns("DESCRI").MaxLength = 40
        DESCRI_ = ""
        Columns.Add("FORMU1", Type.GetType("System.String"))
        Columns("FORMU1").AllowDBNull = True
        ' FORMU1 and FORMU2 allow up to 100 characters each, and DESCRI up to 40.
        Columns("FORMU1").MaxLength = 100
        FORMU1_ = ""
        Columns.Add("FORMU2", Type.GetType("System.String"))
        Columns("FORMU2").AllowDBNull = True
        Columns("FORMU2").MaxLength = 100
        FORMU2_ = ""
        Columns.Add("VENDED", Type.GetType("System.Int16"))
        Columns("VENDED").AllowDBNull = True
        Columns.Add("RUBRO", Type.GetType("System.Int16"))
        Columns("RUBRO").AllowDBNull = True
        Columns.Add("SUBRUB", Type.GetType("System.Int16"))
        Columns("SUBRUB").AllowDBNull = True
        Columns.Add("LISPRE", Type.GetType("System.Int16"))
        Columns("LISPRE").AllowDBNull = True
        Columns.Add("PRIORI", Type.GetType("System.Int16"))
        Columns("PRIORI").AllowDBNull = True
        Columns.Add("TIPPRO", Type.GetType("System.Int16"))
        Columns("TIPPRO").AllowDBNull = True

        Dim PK(0) As DataColumn
        PK(0) = Columns("NUMERO")
        PrimaryKey = PK

    End Sub

End Class
