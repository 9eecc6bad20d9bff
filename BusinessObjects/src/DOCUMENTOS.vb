Imports System.Data
Imports Comunes.Enter.Util.Comunes

''' <summary>
''' One numbered name list kept as a single-row table, keyed on NUMERO.
''' </summary>
Public Class DOCUMENTOS
    Inherits Tabla

    Public NUMERO_ As Int16
    Public NOMBRE_ As String

    ''' <summary>
    ''' Clears first, so the table always ends with exactly one row built from the fields.
    ''' </summary>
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
                ' Because r is ByRef, a caller passing Nothing gets row 0 back. An empty table
                ' throws here, and the Catch passes the error on and leaves every field
                ' unchanged.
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


        TableName = "DOCUMENTOS"

        Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False


        Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = True
        Columns("NOMBRE").MaxLength = 40
        ' Starts as "" rather than Nothing. Names over 40 characters are rejected by the column.
        NOMBRE_ = ""

        Dim pk() As DataColumn
        ReDim Preserve pk(0)
        pk(0) = Columns("NUMERO")
        PrimaryKey = pk

    End Sub

End Class
