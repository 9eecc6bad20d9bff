Option Strict Off
Option Explicit On

Imports Comunes.Enter.Util.Comunes

Public Class ALICUOTAS_IBR : Inherits Tabla
    Public NUMERO_ As Integer
    Public NOMBRE_ As String
    Public ALICUO_ As Decimal
Public Overrides Sub SetTable()
' Agarra una fila vacía, la llena con las variables y la inserta en la tabla.
Dim r As DataRow

Rows.Clear()

r = NewRow

r("NUMERO") = NUMERO_
r("NOMBRE") = NOMBRE_
' ALICUO_ is a Decimal, so an unset rate is written as zero, not null, even though the
' column allows null.
r("ALICUO") = ALICUO_



Rows.Add(r)

End Sub

Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
' Carga las variables de la fila pasada en r. Si se omite, trabaja sobre la fila 0
Try
If r Is Nothing Then r = Rows(0)
' Any failure is passed on to the caller, including there being no rows, and
' the remaining fields keep their previous values.
NUMERO_ = NNInt32(r("NUMERO"))
NOMBRE_ = NNString(r("NOMBRE"))
ALICUO_ = NNDecimal(r("ALICUO"))

Catch e As Exception
Throw
End Try

End Sub
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "ALICUOTAS_IBR"

        Columns.Add("NUMERO", Type.GetType("System.Int32"))
        Columns("NUMERO").AllowDBNull = False

        Columns.Add("NOMBRE", Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = True
        Columns("NOMBRE").MaxLength = 60
        ' The name column allows null, but the field starts empty so that SetTable writes
        ' text.
        NOMBRE_ = ""

        Columns.Add("ALICUO", Type.GetType("System.Decimal"))
        Columns("ALICUO").AllowDBNull = True

        Dim pk(0) As DataColumn
        pk(0) = Columns("NUMERO")
        PrimaryKey = pk

    End Sub

End Class
