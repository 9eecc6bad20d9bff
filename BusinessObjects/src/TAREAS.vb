' Maps one TAREAS record, keyed on a string CODIGO, between eight public fields and a DataTable.
' SetTable writes the fields as the table's only row. SetProperty copies a row, Rows(0) when none
' is passed, back into them. UNIDAD and ITEMS are tagged TF-> as extended properties, which add no
' constraint.
Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class TAREAS
    Inherits Tabla
    Public CODIGO_ As String
    Public DESCRI_ As String
    Public COSMO_ As Decimal
    Public COEFIJ_ As Decimal
    Public COEUTI_ As Decimal
    Public UNIDAD_ As Int16
    Public ITEMS_ As Int16
    Public ORDEN_ As String

    Public Overrides Sub SetTable()
        ' The table is emptied first, so after a successful call it holds only this row. COSMO,
        ' COEFIJ and COEUTI are Decimal fields, so they are written as 0 when unset instead of
        ' DBNull.
        Rows.Clear()
        Dim r As DataRow
        r = NewRow()
        r("CODIGO") = CODIGO_
        r("DESCRI") = DESCRI_
        r("COSMO") = COSMO_
        r("COEFIJ") = COEFIJ_
        r("COEUTI") = COEUTI_
        r("UNIDAD") = UNIDAD_
        r("ITEMS") = ITEMS_
        r("ORDEN") = ORDEN_
        Rows.Add(r)
    End Sub

    ''' <summary>
    ''' An omitted row means Rows(0). An empty table or a failing read is passed on to the caller,
    ''' leaving some or all of the fields unchanged.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' Because r is ByRef, a Nothing variable passed in is set to Rows(0) on return.
            If r Is Nothing Then
                r = Rows(0)
            End If
            CODIGO_ = NNString(r("CODIGO"))
            DESCRI_ = NNString(r("DESCRI"))
            COSMO_ = NNDecimal(r("COSMO"))
            COEFIJ_ = NNDecimal(r("COEFIJ"))
            COEUTI_ = NNDecimal(r("COEUTI"))
            UNIDAD_ = NNInt16(r("UNIDAD"))
            ITEMS_ = NNInt16(r("ITEMS"))
            ORDEN_ = NNString(r("ORDEN"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "TAREAS"
        Columns.Add("CODIGO", System.Type.GetType("System.String"))
        Columns("CODIGO").AllowDBNull = False
        ' CODIGO is the key and allows 10 characters. A longer CODIGO_ makes SetTable throw once
        ' the rows have been cleared.
        Columns("CODIGO").MaxLength = 10
        CODIGO_ = ""
        Columns.Add("DESCRI", System.Type.GetType("System.String"))
        Columns("DESCRI").AllowDBNull = True
        Columns("DESCRI").MaxLength = 40
        DESCRI_ = ""
        Columns.Add("COSMO", System.Type.GetType("System.Decimal"))
        Columns("COSMO").AllowDBNull = True
        Columns.Add("COEFIJ", System.Type.GetType("System.Decimal"))
        Columns("COEFIJ").AllowDBNull = True
        Columns.Add("COEUTI", System.Type.GetType("System.Decimal"))
        Columns("COEUTI").AllowDBNull = True
        Columns.Add("UNIDAD", System.Type.GetType("System.Int16"))
        Columns("UNIDAD").AllowDBNull = True
        Columns.Add("ITEMS", System.Type.GetType("System.Int16"))
        Columns("ITEMS").AllowDBNull = True
        Columns.Add("ORDEN", System.Type.GetType("System.String"))
        Columns("ORDEN").AllowDBNull = True
        ' ORDEN_ starts as "" like the other string fields, so SetTable writes an empty string
        ' rather than DBNull when it is never set.
        Columns("ORDEN").MaxLength = 20
        ORDEN_ = ""
        Dim aPKs() As DataColumn
        ReDim Preserve aPKs(0)
        aPKs(0) = Columns("CODIGO")
        PrimaryKey = aPKs
        ' These tags are column metadata only. An UNIDAD or ITEMS value is accepted whether or not
        ' it exists in UNIDADES or ITEMS.
        Columns("UNIDAD").ExtendedProperties.Add("TF->UNIDADES", "NUMERO")
        Columns("ITEMS").ExtendedProperties.Add("TF->ITEMS", "NUMERO")
    End Sub
End Class
