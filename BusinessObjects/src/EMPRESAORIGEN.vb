Imports System.Data
Imports Comunes.Enter.Util.Comunes

Public Class EMPRESAORIGEN
    Inherits Tabla

    Public NUMERO_ As Int16
    Public NOMBRE_ As String

    ''' <summary>
    ''' Rebuilds the table as a single row from the fields, and earlier rows are discarded.
    ''' </summary>
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim uRow As DataRow = NewRow()
        uRow("NUMERO") = NUMERO_
        uRow("NOMBRE") = NOMBRE_
        Rows.Add(uRow)
    End Sub

    ''' <summary>
    ''' Reads the given row, or row 0 when none is passed. Errors are passed on to the caller,
    ''' and fields read before a failure keep their new values.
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


        TableName = "EMPRESAORIGEN"

        Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False


        Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        ' Unlike DOCUMENTOS, NOMBRE here refuses DBNull. The "" default below gives new objects a
        ' usable name.
        Columns("NOMBRE").AllowDBNull = False
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        Dim pk() As DataColumn
        ReDim Preserve pk(0)
        pk(0) = Columns("NUMERO")
        PrimaryKey = pk

    End Sub

End Class
