Option Strict Off
Option Explicit On

Imports Comunes.Enter.Util.Comunes

Public Class ARANCELESXRUBRO : Inherits Tabla
    Public TIPOAR_ As Short
    Public RUBRO_ As Short
    Public PORCEN_ As Decimal
Public Overrides Sub SetTable()
' Agarra una fila vacía, la llena con las variables y la inserta en la tabla.
Dim r As DataRow

Rows.Clear()

r = NewRow

r("TIPOAR") = TIPOAR_
r("RUBRO") = RUBRO_
r("PORCEN") = PORCEN_



Rows.Add(r)

End Sub

Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
' Carga las variables de la fila pasada en r. Si se omite, trabaja sobre la fila 0
Try
If r Is Nothing Then r = Rows(0)
TIPOAR_ = NNInt16(r("TIPOAR"))
RUBRO_ = NNInt16(r("RUBRO"))
PORCEN_ = NNDecimal(r("PORCEN"))

Catch e As Exception
Throw
End Try

End Sub
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "ARANCELESXRUBRO"

        Columns.Add("TIPOAR", Type.GetType("System.Int16"))
        Columns("TIPOAR").AllowDBNull = False

        Columns.Add("RUBRO", Type.GetType("System.Int16"))
        Columns("RUBRO").AllowDBNull = False

        Columns.Add("PORCEN", Type.GetType("System.Decimal"))
        Columns("PORCEN").AllowDBNull = True

        Dim pk(0) As DataColumn
        pk(0) = Columns("TIPOAR")
        ' ReDim Preserve keeps TIPOAR in slot 0 while it adds RUBRO, so the key is the pair.
        ' The same RUBRO may repeat under a different TIPOAR, but the same pair may not.
        ReDim Preserve pk(1)
        pk(1) = Columns("RUBRO")
        PrimaryKey = pk
        ' Both references are only metadata read elsewhere. Rows are not checked against
        ' RUBROS_ART or TIPOSARANCELES here.
        Columns("RUBRO").ExtendedProperties.Add("TF->RUBROS_ART", "NUMERO")
        Columns("TIPOAR").ExtendedProperties.Add("TF->TIPOSARANCELES", "NUMERO")
    End Sub

End Class
