Option Strict Off
Option Explicit On

Imports Comunes.Enter.Util.Comunes

Public Class AREAS : Inherits Tabla
    Public NUMERO_ As Short
    Public NOMBRE_ As String
Public Overrides Sub SetTable()
' Agarra una fila vacía, la llena con las variables y la inserta en la tabla.
Dim r As DataRow

' After SetTable only one row exists, and a second call replaces that row rather than
' adding another.
Rows.Clear()

r = NewRow

r("NUMERO") = NUMERO_
r("NOMBRE") = NOMBRE_



Rows.Add(r)

End Sub

Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
' Carga las variables de la fila pasada en r. Si se omite, trabaja sobre la fila 0
Try
If r Is Nothing Then r = Rows(0)
NUMERO_ = NNInt16(r("NUMERO"))
NOMBRE_ = NNString(r("NOMBRE"))

Catch e As Exception
Throw
End Try

End Sub
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "AREAS"

        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False

        Columns.Add("NOMBRE", Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = False
        Columns("NOMBRE").MaxLength = 40
        ' NOMBRE rejects nulls and is limited to 40 characters. The field starts empty so that
        ' a fresh record can be written.
        NOMBRE_ = ""

        Dim pk(0) As DataColumn
        pk(0) = Columns("NUMERO")
        PrimaryKey = pk

    End Sub

End Class
