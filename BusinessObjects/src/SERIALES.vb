' Maps one SERIALES record between six public fields and a DataTable whose schema is built in the
' constructor. To write, callers set the fields and call SetTable, which produces a single row. To
' read, they load a row and call SetProperty, which copies it back into the fields. When no
' argument is passed, both meet at Rows(0).
Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class SERIALES
    Inherits Tabla
    Public NUMINT_ As Int32
    Public SERIAL_ As String
    Public CODART_ As String
    Public PROVEE_ As Int32
    Public GTACOM_ As Int16
    Public GTAVTA_ As Int16

    ''' <summary>
    ''' Rows is cleared first, so after a successful call the table holds only this row. PROVEE_,
    ''' GTACOM_ and GTAVTA_ are value types, so these nullable columns receive 0 when unset, never
    ''' DBNull.
    ''' </summary>
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim r As DataRow
        r = NewRow()
        r("NUMINT") = NUMINT_
        ' A SERIAL_ longer than the column's MaxLength of 40 makes this assignment throw. Rows was
        ' already cleared, so the table is then left empty.
        r("SERIAL") = SERIAL_
        r("CODART") = CODART_
        r("PROVEE") = PROVEE_
        r("GTACOM") = GTACOM_
        r("GTAVTA") = GTAVTA_
        Rows.Add(r)
    End Sub

    ''' <summary>
    ''' When r is omitted, Rows(0) is used. Any exception, including one from an empty table, is
    ''' passed on to the caller, and the fields after the failing read keep their old values.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' r is ByRef, so a caller who passes a variable holding Nothing gets that variable set
            ' to Rows(0).
            If r Is Nothing Then
                r = Rows(0)
            End If
            NUMINT_ = NNInt32(r("NUMINT"))
            SERIAL_ = NNString(r("SERIAL"))
            CODART_ = NNString(r("CODART"))
            PROVEE_ = NNInt32(r("PROVEE"))
            GTACOM_ = NNInt16(r("GTACOM"))
            GTAVTA_ = NNInt16(r("GTAVTA"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "SERIALES"
        Columns.Add("NUMINT", System.Type.GetType("System.Int32"))
        Columns("NUMINT").AllowDBNull = False
        ' The PK->GENERADOR tag is plain column metadata that DataTable itself does not act on.
        Columns("NUMINT").ExtendedProperties.Add("PK->GENERADOR", "GEN_SERIALES")
        Columns.Add("SERIAL", System.Type.GetType("System.String"))
        Columns("SERIAL").AllowDBNull = True
        Columns("SERIAL").MaxLength = 40
        SERIAL_ = ""
        Columns.Add("CODART", System.Type.GetType("System.String"))
        Columns("CODART").AllowDBNull = True
        Columns("CODART").MaxLength = 20
        CODART_ = ""
        Columns.Add("PROVEE", System.Type.GetType("System.Int32"))
        Columns("PROVEE").AllowDBNull = True
        Columns.Add("GTACOM", System.Type.GetType("System.Int16"))
        Columns("GTACOM").AllowDBNull = True
        Columns.Add("GTAVTA", System.Type.GetType("System.Int16"))
        Columns("GTAVTA").AllowDBNull = True
        Dim aPKs() As DataColumn
        ReDim Preserve aPKs(0)
        aPKs(0) = Columns("NUMINT")
        PrimaryKey = aPKs
        ' The TF-> tags on CODART and PROVEE are extended properties only, so the DataTable
        ' enforces no link to ARTICULOS or CUENTAS.
        Columns("CODART").ExtendedProperties.Add("TF->ARTICULOS", "CODIGO")
        Columns("PROVEE").ExtendedProperties.Add("TF->CUENTAS", "NUMINT")
    End Sub
End Class
