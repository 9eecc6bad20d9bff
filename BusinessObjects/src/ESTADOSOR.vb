' Keeps a NUMERO and NOMBRE pair in fields and mirrors it in a DataTable of one row. SetTable
' builds that row from the fields, and SetProperty fills the fields from a row. NOMBRE may hold
' DBNull.
Imports System.Data
Imports Comunes.Enter.Util.Comunes

Public Class ESTADOSOR
    Inherits Tabla


    Public NUMERO_ As Int16
    Public NOMBRE_ As String

    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim uRow As DataRow = NewRow()
        uRow("NUMERO") = NUMERO_
        uRow("NOMBRE") = NOMBRE_
        Rows.Add(uRow)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                ' The caller gets row 0 back through ByRef. An empty table makes this line throw,
                ' and the Catch rethrows it.
                r = Rows.Item(0)
            End If

            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))

        Catch exSet As Exception
            Throw
        End Try


    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "ESTADOSOR"

        Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False

        Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = True
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        Dim pk() As DataColumn
        ReDim Preserve pk(0)
        pk(0) = Columns("NUMERO")
        PrimaryKey = pk


    End Sub

End Class
