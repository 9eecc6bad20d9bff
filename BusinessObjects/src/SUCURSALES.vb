' Maps one SUCURSALES record, an Int16 NUMERO key and a NOMBRE, between two public fields and a
' DataTable. SetTable writes them as the table's only row, and SetProperty reads a row back.
Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class SUCURSALES
    Inherits Tabla
    Public NUMERO_ As Int16
    Public NOMBRE_ As String

    Public Overrides Sub SetTable()
        ' Clearing first keeps one row per call, so repeated calls never collide on the NUMERO
        ' key.
        Rows.Clear()
        Dim r As DataRow
        r = NewRow()
        r("NUMERO") = NUMERO_
        r("NOMBRE") = NOMBRE_
        Rows.Add(r)
    End Sub

    ''' <summary>
    ''' Errors are passed on to the caller here, including the one from reading Rows(0) on
    ''' an empty table.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                r = Rows(0)
            End If
            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "SUCURSALES"
        Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False
        Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = True
        ' A NOMBRE_ longer than 40 characters makes the assignment in SetTable throw.
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""
        Dim aPKs() As DataColumn
        ReDim Preserve aPKs(0)
        aPKs(0) = Columns("NUMERO")
        PrimaryKey = aPKs
    End Sub
End Class
