' Keeps one alert record in step between the public fields and a single-row table called ALERTAS.
' The constructor declares each column's type, nullability and string length, makes NUMERO the
' key, and links USUARI and PROPIE to USUARIOS.NUMERO through extended properties. SetTable
' replaces the table's rows with one row built from the fields. SetProperty copies a row, by
' default row 0, back into the fields through the NN* helpers, so callers pick the direction by
' which method they call.
Option Strict Off
Option Explicit On

Imports Comunes.Enter.Util.Comunes

Public Class ALERTAS : Inherits Tabla
    Public NUMERO_ As Integer
    Public USUARI_ As Short
    Public PROPIE_ As Short
    Public FECHA_ As Date
    Public PRIORI_ As String
    Public ASUNTO_ As String
    Public DETALL_ As String
    Public RESPUE_ As String
    Public LEIDO_ As Short
    Public COMPLE_ As Decimal
    Public VENCIM_ As Date
    Public INICIO_ As Date
    Public HORA_ As Date
Public Overrides Sub SetTable()
' Agarra una fila vacía, la llena con las variables y la inserta en la tabla.
Dim r As DataRow

' Clearing first leaves only this one record in the table afterwards, and any rows loaded earlier
' are dropped.
Rows.Clear()

r = NewRow

' Every field is written, so a Date field never set still stores its default date rather than
' null, and nullable columns never get DBNull from this method.
r("NUMERO") = NUMERO_
r("USUARI") = USUARI_
r("PROPIE") = PROPIE_
r("FECHA") = FECHA_
r("PRIORI") = PRIORI_
r("ASUNTO") = ASUNTO_
r("DETALL") = DETALL_
r("RESPUE") = RESPUE_
r("LEIDO") = LEIDO_
r("COMPLE") = COMPLE_
r("VENCIM") = VENCIM_
r("INICIO") = INICIO_
r("HORA") = HORA_



' The table was just cleared, so the NUMERO key cannot clash with another row at this point.
Rows.Add(r)

End Sub

Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
' Carga las variables de la fila pasada en r. Si se omite, trabaja sobre la fila 0
Try
' Any error is passed on to the caller, including an empty table. Fields read
' before the failure keep their new values, and the rest keep their old ones.
If r Is Nothing Then r = Rows(0)
NUMERO_ = NNInt32(r("NUMERO"))
USUARI_ = NNInt16(r("USUARI"))
PROPIE_ = NNInt16(r("PROPIE"))
FECHA_ = NNDateTime(r("FECHA"))
PRIORI_ = NNString(r("PRIORI"))
ASUNTO_ = NNString(r("ASUNTO"))
DETALL_ = NNString(r("DETALL"))
RESPUE_ = NNString(r("RESPUE"))
LEIDO_ = NNInt16(r("LEIDO"))
COMPLE_ = NNDecimal(r("COMPLE"))
VENCIM_ = NNDateTime(r("VENCIM"))
INICIO_ = NNDateTime(r("INICIO"))
HORA_ = NNDateTime(r("HORA"))

Catch e As Exception
Throw
End Try

End Sub
    ''' <summary>
    ''' ENr is passed straight to the base constructor before any columns exist.
    ''' </summary>
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "ALERTAS"

        Columns.Add("NUMERO", Type.GetType("System.Int32"))
        Columns("NUMERO").AllowDBNull = False

        Columns.Add("USUARI", Type.GetType("System.Int16"))
        Columns("USUARI").AllowDBNull = False

        Columns.Add("PROPIE", Type.GetType("System.Int16"))
        Columns("PROPIE").AllowDBNull = False

        Columns.Add("FECHA", Type.GetType("System.DateTime"))
        Columns("FECHA").AllowDBNull = True

        Columns.Add("PRIORI", Type.GetType("System.String"))
        Columns("PRIORI").AllowDBNull = True
        Columns("PRIORI").MaxLength = 10
        ' String fields start as empty text, so calling SetTable on a new object writes "" into
        ' these columns.
        PRIORI_ = ""

        Columns.Add("ASUNTO", Type.GetType("System.String"))
        Columns("ASUNTO").AllowDBNull = True
        Columns("ASUNTO").MaxLength = 100
        ASUNTO_ = ""

        Columns.Add("DETALL", Type.GetType("System.String"))
        Columns("DETALL").AllowDBNull = True
        Columns("DETALL").MaxLength = 1024
        DETALL_ = ""

        Columns.Add("RESPUE", Type.GetType("System.String"))
        Columns("RESPUE").AllowDBNull = True
        Columns("RESPUE").MaxLength = 1024
        RESPUE_ = ""

        Columns.Add("LEIDO", Type.GetType("System.Int16"))
        Columns("LEIDO").AllowDBNull = True

        Columns.Add("COMPLE", Type.GetType("System.Decimal"))
        Columns("COMPLE").AllowDBNull = True

        Columns.Add("VENCIM", Type.GetType("System.DateTime"))
        Columns("VENCIM").AllowDBNull = True

        Columns.Add("INICIO", Type.GetType("System.DateTime"))
        Columns("INICIO").AllowDBNull = True

        Columns.Add("HORA", Type.GetType("System.DateTime"))
        Columns("HORA").AllowDBNull = True

        ' The key is the single column NUMERO, so two alerts with the same NUMERO cannot sit in
        ' the table together.
        Dim pk(0) As DataColumn
        pk(0) = Columns("NUMERO")
        PrimaryKey = pk

        ' Both user columns get the same "TF->USUARIOS" entry pointing at NUMERO, so each one
        ' refers to a row of USUARIOS.
        Columns("PROPIE").ExtendedProperties.Add("TF->USUARIOS", "NUMERO")
        Columns("USUARI").ExtendedProperties.Add("TF->USUARIOS", "NUMERO")

    End Sub

End Class
