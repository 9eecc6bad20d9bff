' Maps one TABLAS_COMPRO record, keyed on the string CODIGO, between two public fields and a
' DataTable. SetTable writes the only row, and SetProperty reads one back.
Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class TABLAS_COMPRO
    Inherits Tabla
    Public CODIGO_ As String
    Public DESCRI_ As String

    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim r As DataRow
        r = NewRow()
        r("CODIGO") = CODIGO_
        r("DESCRI") = DESCRI_
        Rows.Add(r)
    End Sub

    ''' <summary>
    ''' Reads Rows(0) when r is omitted, and r being ByRef hands that row back to the caller. Any
    ''' failure, including an empty table, is rethrown unchanged and leaves the later fields as they
    ''' were.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                r = Rows(0)
            End If
            CODIGO_ = NNString(r("CODIGO"))
            DESCRI_ = NNString(r("DESCRI"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "TABLAS_COMPRO"
        Columns.Add("CODIGO", System.Type.GetType("System.String"))
        Columns("CODIGO").AllowDBNull = False
        ' Because CODIGO is the key, a CODIGO_ over 20 characters makes SetTable throw after the
        ' rows are cleared.
        Columns("CODIGO").MaxLength = 20
        CODIGO_ = ""
        Columns.Add("DESCRI", System.Type.GetType("System.String"))
        Columns("DESCRI").AllowDBNull = True
        Columns("DESCRI").MaxLength = 40
        DESCRI_ = ""
        Dim aPKs() As DataColumn
        ReDim Preserve aPKs(0)
        aPKs(0) = Columns("CODIGO")
        PrimaryKey = aPKs
    End Sub
End Class
