' Holds one MOVOBRAS record as three Int32 fields: the NUMINT key plus NUMMOV and NUMOBR. A
' one-row DataTable mirrors the fields. SetTable clears the table and writes the fields into it,
' and SetProperty reads a row back.
Imports System.Data.SqlClient
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Imports Comunes.Enter.Util.Comunes
Imports System.Data

Public Class MOVOBRAS
    Inherits Tabla
    Public NUMINT_ As Int32
    Public NUMMOV_ As Int32
    Public NUMOBR_ As Int32

    Public Overrides Sub SetTable()
        Rows.Clear()

        Dim R As DataRow = Me.NewRow
        R("NUMINT") = NUMINT_
        R("NUMMOV") = NUMMOV_
        R("NUMOBR") = NUMOBR_
        Rows.Add(R)

    End Sub
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        ' Errors are passed on to the caller, so an empty table leaves all three
        ' fields unchanged.
        Try
            If r Is Nothing Then r = Rows(0)
            NUMINT_ = NNInt32(r("NUMINT"))
            NUMMOV_ = NNInt32(r("NUMMOV"))
            NUMOBR_ = NNInt32(r("NUMOBR"))
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "MOVOBRAS"
        Columns.Add("NUMINT", Type.GetType("System.Int32"))
        Columns("NUMINT").AllowDBNull = False
        ' NUMINT carries a "PK->GENERADOR" tag naming GEN_MOB, but this class never assigns
        ' NUMINT_, so SetTable writes 0 unless the caller sets the field first.
        Columns("NUMINT").ExtendedProperties.Add("PK->GENERADOR", "GEN_MOB")
        Columns.Add("NUMMOV", Type.GetType("System.Int32"))
        Columns("NUMMOV").AllowDBNull = False
        Columns.Add("NUMOBR", Type.GetType("System.Int32"))
        Columns("NUMOBR").AllowDBNull = False

        Dim K() As DataColumn
        ReDim Preserve K(0)
        K(0) = Columns("NUMINT")
        ' The key holds NUMINT alone, so the same NUMMOV and NUMOBR pair may appear under
        ' different NUMINT values.
        PrimaryKey = K

        ' The tag on NUMMOV names MOVNOCONTABLES and its NUMINT, which is that class's only key
        ' column.
        Columns("NUMMOV").ExtendedProperties.Add("TF->MOVNOCONTABLES", "NUMINT")
        Columns("NUMOBR").ExtendedProperties.Add("TF->OBRAS", "NUMINT")
    End Sub
End Class
