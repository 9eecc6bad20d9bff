' Holds a NUMERO and NOMBRE pair in public fields and copies it to and from a one-row DataTable.
' SetTable writes the fields after clearing the rows, and SetProperty reads them back. Neither
' column accepts DBNull.
Imports System.Data
Imports Comunes.Enter.Util.Comunes

Public Class ESTADOSDESPACHOS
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
                ' As r is ByRef, the caller's variable now refers to row 0. With no rows this line
                ' throws, and the rethrow passes the error on.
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


        TableName = "ESTADOSDESPACHOS"

        Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False


        Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = False
        ' Setting a NOMBRE longer than 40 characters in a row of this table throws, and so does
        ' SetTable in that case.
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        Dim pk() As DataColumn
        ReDim Preserve pk(0)
        pk(0) = Columns("NUMERO")
        PrimaryKey = pk

    End Sub

End Class
