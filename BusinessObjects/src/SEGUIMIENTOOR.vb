' Keeps one SEGUIMIENTOOR record as public fields and as a single-row table keyed on NUMERO, with
' every one of its six columns rejecting DBNull. The constructor builds the schema and tags NUMERO
' and ORDREP through ExtendedProperties, SetTable replaces the table's rows with one built from
' the fields, and SetProperty copies a row back; callers keep the two in step by running these
' after each change.
Option Strict Off
Option Explicit On 

Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class SEGUIMIENTOOR
    Inherits Tabla

    Public NUMERO_ As Integer
    Public ORDREP_ As Integer
    Public FECHA_ As Date
    Public HORA_ As Date
    Public USUARI_ As Short
    Public DESCRI_ As String

    ''' <summary>
    ''' FECHA_ and HORA_ are stored as two separate DateTime values; if either is never set, Date's
    ''' default value is written and passes the non-null check, and a DESCRI_ over 250 characters
    ''' throws.
    ''' </summary>
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim NewDataRow As DataRow
        NewDataRow = NewRow()
        NewDataRow("NUMERO") = NUMERO_
        NewDataRow("ORDREP") = ORDREP_
        NewDataRow("FECHA") = FECHA_
        NewDataRow("HORA") = HORA_
        NewDataRow("USUARI") = USUARI_
        NewDataRow("DESCRI") = DESCRI_
        Rows.Add(NewDataRow)
    End Sub

    ''' <summary>
    ''' With no row given, uses Rows(0) and returns it through ByRef. Errors are passed on
    ''' to the caller, leaving the later fields unchanged.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If (r Is Nothing) Then r = Rows(0)
            NUMERO_ = NNInt32(r("NUMERO"))
            ORDREP_ = NNInt32(r("ORDREP"))
            FECHA_ = NNDateTime(r("FECHA"))
            HORA_ = NNDateTime(r("HORA"))
            USUARI_ = NNInt16(r("USUARI"))
            DESCRI_ = NNString(r("DESCRI"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        Dim cc As DataColumn()

        TableName = "SEGUIMIENTOOR"

        Columns.Add("NUMERO", System.Type.GetType("System.Int32"))
        Columns("NUMERO").AllowDBNull = False
        Columns("NUMERO").ExtendedProperties.Add("PK->GENERADOR", "GEN_SEGUIMIENTOSOR")

        Columns.Add("ORDREP", System.Type.GetType("System.Int32"))
        Columns("ORDREP").AllowDBNull = False

        Columns.Add("FECHA", System.Type.GetType("System.DateTime"))
        Columns("FECHA").AllowDBNull = False

        Columns.Add("HORA", System.Type.GetType("System.DateTime"))
        Columns("HORA").AllowDBNull = False

        Columns.Add("USUARI", System.Type.GetType("System.Int16"))
        Columns("USUARI").AllowDBNull = False

        Columns.Add("DESCRI", System.Type.GetType("System.String"))
        Columns("DESCRI").AllowDBNull = False
        Columns("DESCRI").MaxLength = 250
        DESCRI_ = ""

        ReDim Preserve cc(0)
        cc(0) = Columns("NUMERO")

        PrimaryKey = cc

        ' The TF tag on ORDREP, like the key tag above, is metadata only and adds no constraint to
        ' the table.
        Columns("ORDREP").ExtendedProperties.Add("TF->ORDEN_REPARACION", "NUMERO")

    End Sub
End Class
