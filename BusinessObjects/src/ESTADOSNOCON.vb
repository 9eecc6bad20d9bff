' Moves a NUMERO and NOMBRE pair between public fields and a one-row DataTable keyed on NUMERO.
' SetTable writes the fields as the only row, and SetProperty reads a row back into the fields.
Imports System.Data
Imports Comunes.Enter.Util.Comunes

Public Class ESTADOSNOCON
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

    ''' <summary>
    ''' Errors inside, including an empty table, are passed on to the caller.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                r = Rows.Item(0)
            End If

            ' If reading NOMBRE fails, NUMERO_ keeps the value it has just been given.
            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))

        Catch exSet As Exception
            Throw
        End Try


    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)


        TableName = "ESTADOSNOCON"

        Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False


        Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = True
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        ' With NUMERO as the key, adding a second row with the same NUMERO to this table throws.
        Dim pk() As DataColumn
        ReDim Preserve pk(0)
        pk(0) = Columns("NUMERO")
        PrimaryKey = pk

    End Sub

End Class
