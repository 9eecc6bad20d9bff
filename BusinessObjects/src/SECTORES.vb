' Keeps one SECTORES record, a key and a required name, as public fields and as a single-row table
' keyed on NUMERO, with SetTable writing the fields as the table's only row and SetProperty
' reading a row back.
Option Strict Off
Option Explicit On 

Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class SECTORES
    Inherits Tabla

    Public NUMERO_ As Short
    Public NOMBRE_ As String

    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim NewDataRow As DataRow
        NewDataRow = NewRow()
        NewDataRow("NUMERO") = NUMERO_
        NewDataRow("NOMBRE") = NOMBRE_
        Rows.Add(NewDataRow)
    End Sub

    ''' <summary>
    ''' With no row given, Rows(0) is read and handed back through ByRef; the Catch only rethrows,
    ''' so an empty table fails at the caller and leaves both fields unchanged.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If (r Is Nothing) Then r = Rows(0)
            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        Dim cc As DataColumn()

        TableName = "SECTORES"

        Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False

        Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = False
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        ReDim Preserve cc(0)
        cc(0) = Columns("NUMERO")

        PrimaryKey = cc

    End Sub

End Class
