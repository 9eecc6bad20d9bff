Imports System.Data
Imports Comunes.Enter.Util.Comunes

Public Class ESTADOSCHEQUES
    Inherits Tabla


    Public NUMERO_ As Int16
    Public NOMBRE_ As String

    ''' <summary>
    ''' Discards existing rows and writes one row from NUMERO_ and NOMBRE_.
    ''' </summary>
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim uRow As DataRow = NewRow()
        uRow("NUMERO") = NUMERO_
        uRow("NOMBRE") = NOMBRE_
        Rows.Add(uRow)
    End Sub

    ''' <summary>
    ''' Any exception, such as a missing row or column, ends the read and reaches the caller.
    ''' NUMERO_ may be set while NOMBRE_ keeps its old value.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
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


        TableName = "ESTADOSCHEQUES"

        Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False


        Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        ' The name is required here. The "" default satisfies this, and more than 40 characters is
        ' rejected.
        Columns("NOMBRE").AllowDBNull = False
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        Dim pk() As DataColumn
        ReDim Preserve pk(0)
        pk(0) = Columns("NUMERO")
        PrimaryKey = pk

    End Sub

End Class
