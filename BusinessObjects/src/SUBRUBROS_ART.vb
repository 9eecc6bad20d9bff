' Maps one SUBRUBROS_ART record, keyed on an Int16 NUMERO, between four public fields and a
' DataTable. SetTable writes the fields as the only row. SetProperty reads a row, Rows(0) if none
' is given, back into them.
Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class SUBRUBROS_ART
    Inherits Tabla
    Public NUMERO_ As Int16
    Public NOMBRE_ As String
    Public RUBRO_ As Int16
    Public FACTOR_ As Decimal

    Public Overrides Sub SetTable()
        ' The old rows are dropped first, so the NUMERO key cannot clash with an earlier row.
        ' RUBRO_ and FACTOR_ go in as 0 when unset, not DBNull.
        Rows.Clear()
        Dim r As DataRow
        r = NewRow()
        r("NUMERO") = NUMERO_
        r("NOMBRE") = NOMBRE_
        r("RUBRO") = RUBRO_
        r("FACTOR") = FACTOR_
        Rows.Add(r)
    End Sub

    ''' <summary>
    ''' If a column read fails, the fields before it are updated and the rest keep their old values,
    ''' and the error reaches the caller.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' A Nothing variable passed ByRef comes back holding Rows(0).
            If r Is Nothing Then
                r = Rows(0)
            End If
            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
            RUBRO_ = NNInt16(r("RUBRO"))
            FACTOR_ = NNDecimal(r("FACTOR"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "SUBRUBROS_ART"
        Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False
        Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = True
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""
        Columns.Add("RUBRO", System.Type.GetType("System.Int16"))
        Columns("RUBRO").AllowDBNull = True
        Columns.Add("FACTOR", System.Type.GetType("System.Decimal"))
        Columns("FACTOR").AllowDBNull = True
        Dim aPKs() As DataColumn
        ReDim Preserve aPKs(0)
        aPKs(0) = Columns("NUMERO")
        PrimaryKey = aPKs
        ' Only RUBRO is tagged TF->. Extended properties are plain metadata, so no constraint to
        ' RUBROS_ART is created here.
        Columns("RUBRO").ExtendedProperties.Add("TF->RUBROS_ART", "NUMERO")
    End Sub
End Class
