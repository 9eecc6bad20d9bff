' Keeps one RUBROS_ART record of four values as public fields and as a single-row table keyed on
' NUMERO, where only NUMERO rejects DBNull. SetTable replaces the table's rows with one built from
' the fields, and SetProperty copies a row back, so callers run each after the other side changes.
Option Strict Off
Option Explicit On 

Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class RUBROS_ART
    Inherits Tabla

    Public NUMERO_ As Short
    Public NOMBRE_ As String
    Public MUEHIS_ As Short
    Public UNINEG_ As Short

    ''' <summary>
    ''' MUEHIS_ and UNINEG_ are Shorts, so their nullable columns always get a number from here,
    ''' zero when unset; a NOMBRE_ past 40 characters throws while the row is filled.
    ''' </summary>
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim NewDataRow As DataRow
        NewDataRow = NewRow()
        NewDataRow("NUMERO") = NUMERO_
        NewDataRow("NOMBRE") = NOMBRE_
        NewDataRow("MUEHIS") = MUEHIS_
        NewDataRow("UNINEG") = UNINEG_

        Rows.Add(NewDataRow)
    End Sub

    ''' <summary>
    ''' With no row given, uses Rows(0) and returns it through ByRef. Errors are passed on
    ''' to the caller.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If (r Is Nothing) Then r = Rows(0)
            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
            MUEHIS_ = NNInt16(r("MUEHIS"))
            UNINEG_ = NNInt16(r("UNINEG"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        Dim cc As DataColumn()

        TableName = "RUBROS_ART"

        Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False

        Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = True
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        Columns.Add("MUEHIS", System.Type.GetType("System.Int16"))
        Columns("MUEHIS").AllowDBNull = True

        Columns.Add("UNINEG", System.Type.GetType("System.Int16"))
        Columns("UNINEG").AllowDBNull = True

        ReDim Preserve cc(0)
        cc(0) = Columns("NUMERO")

        PrimaryKey = cc

        ' The UNINEG tag is metadata only; the table adds no constraint from it.
        Columns("UNINEG").ExtendedProperties.Add("TF->UNIDADNEGOCIO", "NUMERO")
    End Sub
End Class
