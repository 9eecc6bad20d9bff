' Keeps one ARBOL row in step with its public fields, where each row names its parent row of the
' same table by code. The constructor declares the columns, makes CODIGO the key and ties PADRE
' back to ARBOL.CODIGO through an extended property. SetTable replaces the rows with one built
' from the fields. SetProperty reads a row, by default row 0, back into them.
Option Strict Off
Option Explicit On

Imports Comunes.Enter.Util.Comunes

Public Class ARBOL : Inherits Tabla
    Public CODIGO_ As String
    Public LABEL_ As String
    Public PADRE_ As String
    Public IMAGE1_ As String
    Public IMAGE2_ As String
    Public ORDEN_ As Short
    Public OCULTA_ As Short
    Public EDICIO_ As String
Public Overrides Sub SetTable()
' Agarra una fila vacía, la llena con las variables y la inserta en la tabla.
Dim r As DataRow

' After this, the table holds only the row about to be built.
Rows.Clear()

r = NewRow

r("CODIGO") = CODIGO_
r("LABEL") = LABEL_
r("PADRE") = PADRE_
r("IMAGE1") = IMAGE1_
r("IMAGE2") = IMAGE2_
r("ORDEN") = ORDEN_
r("OCULTA") = OCULTA_
r("EDICIO") = EDICIO_



Rows.Add(r)

End Sub

Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
' Carga las variables de la fila pasada en r. Si se omite, trabaja sobre la fila 0
Try
' Errors are passed on to the caller, and after a failed read the later fields keep their
' previous values.
If r Is Nothing Then r = Rows(0)
CODIGO_ = NNString(r("CODIGO"))
LABEL_ = NNString(r("LABEL"))
PADRE_ = NNString(r("PADRE"))
IMAGE1_ = NNString(r("IMAGE1"))
IMAGE2_ = NNString(r("IMAGE2"))
ORDEN_ = NNInt16(r("ORDEN"))
OCULTA_ = NNInt16(r("OCULTA"))
EDICIO_ = NNString(r("EDICIO"))

Catch e As Exception
Throw
End Try

End Sub
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "ARBOL"

        ' CODIGO and PADRE are both limited to 20 characters, so any key can be stored as a parent
        ' reference.
        Columns.Add("CODIGO", Type.GetType("System.String"))
        Columns("CODIGO").AllowDBNull = False
        Columns("CODIGO").MaxLength = 20
        CODIGO_ = ""

        Columns.Add("LABEL", Type.GetType("System.String"))
        Columns("LABEL").AllowDBNull = False
        Columns("LABEL").MaxLength = 40
        LABEL_ = ""

        Columns.Add("PADRE", Type.GetType("System.String"))
        Columns("PADRE").AllowDBNull = False
        Columns("PADRE").MaxLength = 20
        PADRE_ = ""

        Columns.Add("IMAGE1", Type.GetType("System.String"))
        Columns("IMAGE1").AllowDBNull = True
        Columns("IMAGE1").MaxLength = 40
        IMAGE1_ = ""

        Columns.Add("IMAGE2", Type.GetType("System.String"))
        Columns("IMAGE2").AllowDBNull = True
        Columns("IMAGE2").MaxLength = 40
        IMAGE2_ = ""

        Columns.Add("ORDEN", Type.GetType("System.Int16"))
        Columns("ORDEN").AllowDBNull = True

        Columns.Add("OCULTA", Type.GetType("System.Int16"))
        Columns("OCULTA").AllowDBNull = True

        Columns.Add("EDICIO", Type.GetType("System.String"))
        Columns("EDICIO").AllowDBNull = True
        Columns("EDICIO").MaxLength = 20
        EDICIO_ = ""

        Dim pk(0) As DataColumn
        pk(0) = Columns("CODIGO")
        PrimaryKey = pk
        ' The link points at this same table, and because PADRE does not allow null, a row with no
        ' parent still needs a value here, such as the empty string the field starts with.
        Columns("PADRE").ExtendedProperties.Add("TF->ARBOL", "CODIGO")
    End Sub

End Class
