' Stores a NUMERO and NOMBRE pair in public fields and copies it into or out of a single-row
' DataTable keyed on NUMERO. SetTable writes the row, and SetProperty reads it.
Imports System.Data
Imports Comunes.Enter.Util.Comunes

Public Class ESTADOSPROYECTOS
    Inherits Tabla


    Public NUMERO_ As Int16
    Public NOMBRE_ As String

    Public Overrides Sub SetTable()
        ' The table holds only the row added below, and an oversized NOMBRE_ throws after the old
        ' rows are gone.
        Rows.Clear()
        Dim uRow As DataRow = NewRow()
        uRow("NUMERO") = NUMERO_
        uRow("NOMBRE") = NOMBRE_
        Rows.Add(uRow)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                ' When no row is passed, the caller's variable receives row 0. An empty table
                ' throws.
                r = Rows.Item(0)
            End If

            ' If reading NOMBRE fails, NUMERO_ is already updated, and the Catch passes it
            ' on to the caller.
            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))

        Catch exSet As Exception
            Throw
        End Try


    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "ESTADOSPROYECTOS"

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
