' Keeps one RUBROS record, a key, a name and a CODART string, as public fields and as a single-row
' table keyed on NUMERO. SetTable clears the table and writes the fields as its one row, and
' SetProperty copies a row back into the fields, so callers run each after the other side changes.
Option Strict Off
Option Explicit On 

Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class RUBROS
    Inherits Tabla

    Public NUMERO_ As Short
    Public NOMBRE_ As String
    Public CODART_ As String

    ''' <summary>
    ''' A NOMBRE_ over 40 or a CODART_ over 20 characters throws while the row is filled, after
    ''' Rows.Clear has already emptied the table.
    ''' </summary>
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim NewDataRow As DataRow
        NewDataRow = NewRow()
        NewDataRow("NUMERO") = NUMERO_
        NewDataRow("NOMBRE") = NOMBRE_
        NewDataRow("CODART") = CODART_
        Rows.Add(NewDataRow)
    End Sub

    ''' <summary>
    ''' With no row given, uses Rows(0). Failures are passed on to the caller and leave
    ''' the later fields unchanged.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If (r Is Nothing) Then r = Rows(0)
            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
            CODART_ = NNString(r("CODART"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        Dim cc As DataColumn()

        TableName = "RUBROS"

        Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False

        Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = True
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        Columns.Add("CODART", System.Type.GetType("System.String"))
        Columns("CODART").AllowDBNull = True
        Columns("CODART").MaxLength = 20
        CODART_ = ""

        ReDim Preserve cc(0)
        cc(0) = Columns("NUMERO")

        PrimaryKey = cc

        ' The TF tag on CODART is metadata only; the table enforces no constraint from it.
        Columns("CODART").ExtendedProperties.Add("TF->ARTICULOS", "CODIGO")
    End Sub
End Class
