' Holds one PERFILES row in the public fields NUMERO_ and NOMBRE_. The constructor defines the two
' columns and makes NUMERO the single-column primary key. SetTable replaces the table's rows with
' one row built from the fields, and SetProperty copies a given row, or the first row, back into
' them.
Option Strict Off
Option Explicit On 

Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Imports System
Imports System.Data
Imports System.Security
Imports System.Security.Cryptography

Public Class PERFILES
    Inherits Tabla

    Public NUMERO_ As Int16
    Public NOMBRE_ As String

    Public Overrides Sub SetTable()

        Rows.Clear()
        Dim row As DataRow = NewRow()
        row("NUMERO") = NUMERO_
        row("NOMBRE") = NOMBRE_
        Rows.Add(row)

    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As System.Data.DataRow = Nothing)

        ' Errors are passed on to the caller, including an empty table when r is omitted, and the
        ' fields may be left partly or wholly unchanged.
        Try
            If r Is Nothing Then
                r = Rows(0)
            End If
            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.New(ENr)

        TableName = "PERFILES"
        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False
        Columns.Add("NOMBRE", Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = True
        Columns("NOMBRE").MaxLength = 40
        ' NOMBRE_ starts as empty text, so a fresh object writes an empty name instead of Nothing,
        ' while NUMERO_ starts at 0.
        NOMBRE_ = ""

        Dim PK(0) As DataColumn
        PK(0) = Columns("NUMERO")
        PrimaryKey = PK

    End Sub

End Class
