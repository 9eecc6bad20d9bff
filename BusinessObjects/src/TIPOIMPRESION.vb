Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class TIPOIMPRESION
    Inherits Tabla

    Public NUMERO_ As Int16
    Public NOMBRE_ As String

    ''' <summary>
    ''' Discards all rows, then adds one row from the fields, so the table always ends with a single
    ''' record.
    ''' </summary>
    Public Overrides Sub SetTable()
        'Rutina que rellena la tabla
        Rows.Clear()
        Dim r As DataRow
        r = NewRow()
        r.Item("NUMERO") = Me.NUMERO_
        r.Item("NOMBRE") = Me.NOMBRE_
        Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        'Rutina que rellena los campos
        Try
            If r Is Nothing Then
                ' Falls back to the first row, which the caller receives through ByRef; with no
                ' rows the exception is passed on to the caller and nothing changes.
                r = Me.Rows(0)
            End If
            Me.NUMERO_ = NNInt16(r.Item("NUMERO"))
            Me.NOMBRE_ = NNString(r.Item("NOMBRE"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "TIPOIMPRESION"
        Me.Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Me.Columns("NUMERO").AllowDBNull = False
        Me.Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Me.Columns("NOMBRE").AllowDBNull = False
        Me.Columns("NOMBRE").MaxLength = 40
        Me.NOMBRE_ = ""
        Dim c(0) As DataColumn
        c(0) = Me.Columns("NUMERO")
        Me.PrimaryKey = c
    End Sub
End Class
