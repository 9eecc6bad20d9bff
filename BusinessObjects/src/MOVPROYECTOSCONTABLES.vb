' Maps one MOVPROYECTOSCONTABLES record, the pair PROYEC and ASIENT, between two Int32 fields and
' a one-row DataTable. The pair itself is the primary key, and the record holds no other data.
Imports System.Data.SqlClient
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Imports Comunes.Enter.Util.Comunes
Imports System.Data

Public Class MOVPROYECTOSCONTABLES
    Inherits Tabla
    Public PROYEC_ As Int32
    Public ASIENT_ As Int32

    Public Overrides Sub SetTable()
        Rows.Clear()

        Dim R As DataRow = Me.NewRow
        R("PROYEC") = PROYEC_
        R("ASIENT") = ASIENT_
        Rows.Add(R)

    End Sub
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        ' Errors are passed on to the caller, so a failed read leaves the previous
        ' values in place.
        Try
            If r Is Nothing Then r = Rows(0)
            PROYEC_ = NNInt32(r("PROYEC"))
            ASIENT_ = NNInt32(r("ASIENT"))
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "MOVPROYECTOSCONTABLES"
        Columns.Add("PROYEC", Type.GetType("System.Int32"))
        Columns("PROYEC").AllowDBNull = False
        Columns.Add("ASIENT", Type.GetType("System.Int32"))
        Columns("ASIENT").AllowDBNull = False

        Dim K() As DataColumn
        ReDim Preserve K(0)
        K(0) = Columns("PROYEC")
        ReDim Preserve K(1)
        K(1) = Columns("ASIENT")
        ' With both columns in the key, one PROYEC can appear with many ASIENT values and the
        ' reverse, but each pair can appear only once per table.
        PrimaryKey = K

        ' ASIENT is tagged with MOVCONTABLES and its ASIENT column, and PROYEC with PROYECTOS and
        ' NUMERO. Nothing in this class reads these tags.
        Columns("ASIENT").ExtendedProperties.Add("TF->MOVCONTABLES", "ASIENT")
        Columns("PROYEC").ExtendedProperties.Add("TF->PROYECTOS", "NUMERO")
    End Sub
End Class
