' Maps one table, keyed by the 16-bit NUMERO, onto seven public fields: five strings, NUMERO and
' an integer PUERTO. The constructor sets up the columns, widths and key. SetTable writes the
' fields as the table's single row, and SetProperty reads a given row, or the first one, back into
' the fields.
Option Strict Off
Option Explicit On

Imports System.Data

Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class DESTINOS_TRAN
    Inherits Tabla

    Public NUMERO_ As Int16
    Public NOMBRE_ As String
    Public SERVER_ As String
    Public BASE_ As String
    Public PUERTO_ As Integer
    Public USUARI_ As String
    Public PASSWD_ As String

#Region "Metodos Generados"
    ''' <summary>
    ''' Rows.Clear comes first, so each call swaps out the single row rather than adding one.
    ''' PUERTO_ left at 0 is written as 0, not DBNull.
    ''' </summary>
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim NewR As DataRow
        NewR = NewRow()

        NewR("NUMERO") = NUMERO_
        NewR("NOMBRE") = NOMBRE_
        NewR("SERVER") = SERVER_
        NewR("BASE") = BASE_
        NewR("PUERTO") = PUERTO_
        NewR("USUARI") = USUARI_
        NewR("PASSWD") = PASSWD_

        Rows.Add(NewR)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try

            ' An empty table makes Rows(0) throw, and the Catch passes it on to the caller so
            ' the fields keep their old values. A failure partway leaves earlier fields
            ' updated and later ones stale.
            If r Is Nothing Then r = Rows(0)

            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
            SERVER_ = NNString(r("SERVER"))
            BASE_ = NNString(r("BASE"))
            PUERTO_ = NNInt32(r("PUERTO"))
            USUARI_ = NNString(r("USUARI"))
            PASSWD_ = NNString(r("PASSWD"))

        Catch ex As Exception
            Throw
        End Try
    End Sub
    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "DESTINOS_TRAN"
        Columns.Add("NUMERO", GetType(System.Int16))
        Columns("NUMERO").AllowDBNull = False


        Columns.Add("NOMBRE", GetType(System.String))
        Columns("NOMBRE").AllowDBNull = True
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        ' Widths differ by column: SERVER allows 100, BASE allows 200, and the other strings allow
        ' 40. A longer value fails at its SetTable assignment.
        Columns.Add("SERVER", GetType(System.String))
        Columns("SERVER").AllowDBNull = True
        Columns("SERVER").MaxLength = 100
        SERVER_ = ""

        Columns.Add("BASE", GetType(System.String))
        Columns("BASE").AllowDBNull = True
        Columns("BASE").MaxLength = 200
        BASE_ = ""

        Columns.Add("PUERTO", GetType(System.Int32))
        Columns("PUERTO").AllowDBNull = True


        Columns.Add("USUARI", GetType(System.String))
        Columns("USUARI").AllowDBNull = True
        Columns("USUARI").MaxLength = 40
        USUARI_ = ""

        Columns.Add("PASSWD", GetType(System.String))
        Columns("PASSWD").AllowDBNull = True
        Columns("PASSWD").MaxLength = 40
        PASSWD_ = ""

        ' A one-element key array, so NUMERO alone identifies a row, and Rows.Add rejects a second
        ' row with the same NUMERO.
        Dim _k(0) As DataColumn
        _k(0) = Columns("NUMERO")

        PrimaryKey = _k

    End Sub

#End Region
End Class
