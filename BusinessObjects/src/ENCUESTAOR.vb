' Keeps a NUMERO and NOMBRE pair in public fields and moves it to and from a one-row DataTable
' built in the constructor. SetTable replaces all rows with one made from the fields, and
' SetProperty reads a row, row 0 by default, back into them.
Imports System.Data
Imports Comunes.Enter.Util.Comunes

Public Class ENCUESTAOR
    Inherits Tabla


    Public NUMERO_ As Int16
    Public NOMBRE_ As String

    Public Overrides Sub SetTable()
        ' Clearing first keeps the table at a single row. A NOMBRE_ longer than 40 characters then
        ' throws and leaves the table empty.
        Rows.Clear()
        Dim uRow As DataRow = NewRow()
        uRow("NUMERO") = NUMERO_
        uRow("NOMBRE") = NOMBRE_
        Rows.Add(uRow)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                ' The row is assigned back through ByRef. With no rows this throws, and the
                ' Catch passes it on to the caller.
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


        TableName = "ENCUESTAOR"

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
