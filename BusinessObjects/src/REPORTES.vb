' Keeps one REPORTES record as public fields and as a single-row table keyed on NUMINT. The
' constructor defines five columns, of which only NUMINT and USUARI reject DBNull; SetTable clears
' the table and writes the fields as its one row, and SetProperty reads a row back into the
' fields.
Option Strict Off
Option Explicit On 

Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class REPORTES
    Inherits Tabla

    Public NUMINT_ As Short
    Public USUARI_ As Short
    Public FECALT_ As Date
    Public DESCRI_ As String
    Public REPORT_ As String

    ''' <summary>
    ''' FECALT_ is a Date and cannot be Nothing, so FECALT receives a real DateTime from here even
    ''' though the column allows DBNull; an unset field writes Date's default value.
    ''' </summary>
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim NewDataRow As DataRow
        NewDataRow = NewRow()
        NewDataRow("NUMINT") = NUMINT_
        NewDataRow("USUARI") = USUARI_
        NewDataRow("FECALT") = FECALT_
        NewDataRow("DESCRI") = DESCRI_
        NewDataRow("REPORT") = REPORT_
        Rows.Add(NewDataRow)
    End Sub
    ''' <summary>
    ''' With no row given, uses Rows(0) and returns it through ByRef. Exceptions are passed
    ''' on to the caller.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If (r Is Nothing) Then r = Rows(0)
            NUMINT_ = NNInt16(r("NUMINT"))
            USUARI_ = NNInt16(r("USUARI"))
            FECALT_ = NNDateTime(r("FECALT"))
            DESCRI_ = NNString(r("DESCRI"))
            REPORT_ = NNString(r("REPORT"))
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        Dim cc As DataColumn()

        TableName = "REPORTES"

        Columns.Add("NUMINT", System.Type.GetType("System.Int16"))
        Columns("NUMINT").AllowDBNull = False

        Columns.Add("USUARI", System.Type.GetType("System.Int16"))
        Columns("USUARI").AllowDBNull = False


        Columns.Add("FECALT", System.Type.GetType("System.DateTime"))
        Columns("FECALT").AllowDBNull = True

        Columns.Add("DESCRI", System.Type.GetType("System.String"))
        Columns("DESCRI").AllowDBNull = True
        Columns("DESCRI").MaxLength = 40
        DESCRI_ = ""

        Columns.Add("REPORT", System.Type.GetType("System.String"))
        Columns("REPORT").AllowDBNull = True
        ' Int32.MaxValue lifts the length check for any string .NET can hold, unlike the
        ' 40-character cap on DESCRI.
        Columns("REPORT").MaxLength = Int32.MaxValue
        REPORT_ = ""

        ReDim Preserve cc(0)
        cc(0) = Columns("NUMINT")

        PrimaryKey = cc
    End Sub

End Class
