' Holds one REGLASCOMPRO record both as public fields and as a single-row table with four required
' columns and NUMERO as its only key. The constructor builds the schema and tags columns through
' ExtendedProperties, SetTable replaces the table's rows with one built from the fields, and
' SetProperty copies a row back into the fields; callers keep the two in step by calling them
' after each change.
Option Strict Off
Option Explicit On 

Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class REGLASCOMPRO
    Inherits Tabla

    Public NUMERO_ As Integer
    Public RESCOM_ As String
    Public CUACOM_ As String
    Public CTACTE_ As Integer

    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim NewDataRow As DataRow
        NewDataRow = NewRow()
        NewDataRow("NUMERO") = NUMERO_
        NewDataRow("RESCOM") = RESCOM_
        NewDataRow("CUACOM") = CUACOM_
        NewDataRow("CTACTE") = CTACTE_
        Rows.Add(NewDataRow)
    End Sub
    ''' <summary>
    ''' With no row given, uses Rows(0) and returns it through ByRef. A failure stops the
    ''' copy, reaches the caller and keeps the older field values.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If (r Is Nothing) Then r = Rows(0)
            NUMERO_ = NNInt32(r("NUMERO"))
            RESCOM_ = NNString(r("RESCOM"))
            CUACOM_ = NNString(r("CUACOM"))
            CTACTE_ = NNInt32(r("CTACTE"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        Dim cc As DataColumn()

        TableName = "REGLASCOMPRO"

        Columns.Add("NUMERO", System.Type.GetType("System.Int32"))
        Columns("NUMERO").AllowDBNull = False
        ' The PK->GENERADOR entry is metadata only: the table does not fill NUMERO by itself, and
        ' a new row carries whatever NUMERO_ holds, zero if it was never set.
        Columns("NUMERO").ExtendedProperties.Add("PK->GENERADOR", "GEN_REGLASCOMPRO")

        Columns.Add("RESCOM", System.Type.GetType("System.String"))
        Columns("RESCOM").AllowDBNull = False
        Columns("RESCOM").MaxLength = 3
        RESCOM_ = ""

        Columns.Add("CUACOM", System.Type.GetType("System.String"))
        Columns("CUACOM").AllowDBNull = False
        Columns("CUACOM").MaxLength = 3
        CUACOM_ = ""

        Columns.Add("CTACTE", System.Type.GetType("System.Int32"))
        Columns("CTACTE").AllowDBNull = False

        ReDim Preserve cc(0)
        cc(0) = Columns("NUMERO")

        PrimaryKey = cc

        ' These TF entries are added after the key is set and, like the one above, leave the
        ' table's own constraints unchanged; RESCOM and CUACOM get the same tag and value.
        Columns("CUACOM").ExtendedProperties.Add("TF->COMPROBANTES", "CODIGO")
        Columns("RESCOM").ExtendedProperties.Add("TF->COMPROBANTES", "CODIGO")
        Columns("CTACTE").ExtendedProperties.Add("TF->CUENTAS", "NUMINT")
    End Sub
End Class
