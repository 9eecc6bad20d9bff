' Maps one row of the MONEDAS table to three public fields. The constructor builds the columns
' with a NUMERO key, SetTable replaces the table's rows with one row made from the fields, and
' SetProperty copies a given row, or the first one, back into them.
Imports System.Data.OleDb
Imports Comunes.Enter.Util.Comunes
Public Class MONEDAS
    Inherits Tabla
    '
    Public NUMERO_ As Int16
    Public NOMBRE_ As String
    Public SIMBOL_ As String
    '
    Public Overrides Sub SetTable()

        ' Clearing first leaves exactly one row afterwards, so adding never clashes with an older
        ' row on the NUMERO key.
        Rows.Clear()
        Dim r As DataRow = NewRow()
        r("NUMERO") = NUMERO_
        r("NOMBRE") = NOMBRE_
        r("SIMBOL") = SIMBOL_

        Rows.Add(r)

    End Sub
    '
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        ' As in the other tables, errors are passed on to the caller and fields from the
        ' failing line on keep their earlier values.
        Try
            If r Is Nothing Then
                ' r is ByRef, so a caller that passed a variable holding Nothing gets the first
                ' row back in that variable.
                r = Rows(0)
            End If
            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
            SIMBOL_ = NNString(r("SIMBOL"))
        Catch ex As Exception
            Throw
        End Try

    End Sub
    '
    '
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.new(ENr)
        TableName = "MONEDAS"

        ' Aliases de Campos fisicos

        Columns.Add("NUMERO", GetType(System.Int16))
        Columns("NUMERO").AllowDBNull = False

        Columns.Add("NOMBRE", GetType(System.String))
        Columns("NOMBRE").AllowDBNull = False
        Columns("NOMBRE").MaxLength = 40

        Columns.Add("SIMBOL", GetType(System.String))
        Columns("SIMBOL").AllowDBNull = True
        Columns("SIMBOL").MaxLength = 10

        ' Propiedades especiales
        NOMBRE_ = ""
        SIMBOL_ = ""

        ' PRECARGAR CLAVES PRIMARIAS
        Dim auxPrimaryKey() As DataColumn
        ReDim auxPrimaryKey(0)
        auxPrimaryKey(0) = Columns("NUMERO")
        PrimaryKey = auxPrimaryKey


    End Sub
End Class
