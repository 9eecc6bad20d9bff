' Holds one record of an Int16 NUMERO and a NOMBRE of up to 40 characters as a single-row table
' keyed on NUMERO, with SetTable and SetProperty copying between the fields and that row.
Option Explicit On 

Public Class ZONAS

    Inherits Tabla

    Public NUMERO_ As Int16 ' Key - Int16 - Not Null
    Public NOMBRE_ As String ' String(40) - Not Null

    Public Overrides Sub SetTable()
        ' Clearing first keeps exactly one row; an unset instance writes NUMERO 0 and an empty
        ' NOMBRE, and a NOMBRE_ over 40 characters throws before the row is added.
        MyBase.Rows.Clear()
        Dim rTabla As DataRow = Me.NewRow
        rTabla.Item("NUMERO") = Me.NUMERO_
        rTabla.Item("NOMBRE") = Me.NOMBRE_
        MyBase.Rows.Add(rTabla)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' On an empty table Rows(0) throws, the Catch passes it on to the caller, and
            ' NUMERO_ and NOMBRE_ stay unchanged.
            If r Is Nothing Then
                r = MyBase.Rows(0)
            End If
            ' Both columns are read by name through the shared Int16 and String helpers, so the
            ' row must carry both names.
            Me.NUMERO_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r.Item("NUMERO"))
            Me.NOMBRE_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("NOMBRE"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "ZONAS"
        '
        Me.Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Me.Columns("NUMERO").AllowDBNull = False
        '
        Me.Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Me.Columns("NOMBRE").AllowDBNull = False
        Me.Columns("NOMBRE").MaxLength = 40
        Me.NOMBRE_ = ""
        '
        Dim pk(0) As DataColumn
        pk(0) = Me.Columns("NUMERO")
        Me.PrimaryKey = pk
    End Sub

End Class
