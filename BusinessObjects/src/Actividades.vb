Option Strict Off
Option Explicit On

Imports Comunes.Enter.Util.Comunes

Public Class ACTIVIDADES : Inherits Tabla
    Public NUMERO_ As Short
    Public NOMBRE_ As String
Public Overrides Sub SetTable()
' Agarra una fila vacía, la llena con las variables y la inserta en la tabla.
Dim r As DataRow

' Clearing first leaves the table holding only the record built here, so afterwards
' row 0 is always that record.
Rows.Clear()

r = NewRow

r("NUMERO") = NUMERO_
r("NOMBRE") = NOMBRE_



Rows.Add(r)

End Sub

Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
' Carga las variables de la fila pasada en r. Si se omite, trabaja sobre la fila 0
Try
' Because r is ByRef, a caller that passes a variable holding Nothing gets that
' variable pointed at row 0.
If r Is Nothing Then r = Rows(0)
NUMERO_ = NNInt16(r("NUMERO"))
NOMBRE_ = NNString(r("NOMBRE"))

Catch e As Exception
Throw
End Try

End Sub
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "ACTIVIDADES"

        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False

        Columns.Add("NOMBRE", Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = False
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        Dim pk(0) As DataColumn
        pk(0) = Columns("NUMERO")
        PrimaryKey = pk

    End Sub

End Class
