' Keeps one TIPOSCODRET record in a single-row DataTable matching the public NUMERO_ and NOMBRE_
' fields. SetTable fills the table from the fields, SetProperty fills the fields from a row, and
' both need the columns and key set up by the constructor.
Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class TIPOSCODRET
    Inherits Tabla

    Public NUMERO_ As Int16
    Public NOMBRE_ As String

    Public Overrides Sub SetTable()
        'Rutina que rellena la tabla
        Rows.Clear()
        ' Clearing first keeps the table at one row, so adding it cannot break the NUMERO primary
        ' key.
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
                ' Without an argument, row 0 is read; no rows throws to the caller.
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
        Me.TableName = "TIPOSCODRET"
        Me.Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Me.Columns("NUMERO").AllowDBNull = False
        Me.Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        ' NOMBRE allows DBNull, but a value longer than 40 characters is still rejected when it is
        ' assigned to a row.
        Me.Columns("NOMBRE").AllowDBNull = True
        Me.Columns("NOMBRE").MaxLength = 40
        Me.NOMBRE_ = ""
        Dim c(0) As DataColumn
        c(0) = Me.Columns("NUMERO")
        Me.PrimaryKey = c
    End Sub
End Class
