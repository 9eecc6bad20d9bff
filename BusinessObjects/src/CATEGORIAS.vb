' Maps a CATEGORIAS record, a Short NUMERO key and a NOMBRE of up to 40 characters, between public
' fields and a one-row DataTable. SetTable writes the row and SetProperty reads it back.
Imports Comunes.Enter.Util.Comunes

Public Class CATEGORIAS
    Inherits Tabla


    Public NUMERO_ As Short
    Public NOMBRE_ As String

    Public Overrides Sub SetTable()
        ' Replaces any rows with a single row built from the fields. A NOMBRE longer than 40
        ' characters throws and leaves the table empty.
        Rows.Clear()
        Dim nrow As DataRow = NewRow()
        nrow("NUMERO") = NUMERO_
        nrow("NOMBRE") = NOMBRE_
        Rows.Add(nrow)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows(0)
            ' An empty table or a failing read is passed on to the caller, and the fields keep
            ' their previous values.
            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
        Catch ex As Exception
            Throw
        End Try
    End Sub


    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "CATEGORIAS"

        Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False
        Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = False
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""
        Dim pk() As DataColumn
        ReDim Preserve pk(0)

        pk(0) = Columns("NUMERO")

        PrimaryKey = pk


    End Sub

End Class
