' Holds one pairing of an Int32 NUMTRA and an Int16 NUMVEH as a single-row table with a two-column
' primary key.
Option Explicit On 

Public Class VEHXTRA

    Inherits Tabla

    Public NUMTRA_ As Integer ' Key - Int32 - Not Null
    Public NUMVEH_ As Int16 ' Key - Int16 - Not Null

    Public Overrides Sub SetTable()
        ' Clearing first keeps one row; both fields are value types, so an unset instance writes
        ' (0, 0).
        MyBase.Rows.Clear()
        Dim rTabla As DataRow = Me.NewRow
        rTabla.Item("NUMTRA") = Me.NUMTRA_
        rTabla.Item("NUMVEH") = Me.NUMVEH_
        MyBase.Rows.Add(rTabla)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                r = MyBase.Rows(0)
            End If
            Me.NUMTRA_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt32(r.Item("NUMTRA"))
            Me.NUMVEH_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r.Item("NUMVEH"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "VEHXTRA"
        '
        Me.Columns.Add("NUMTRA", System.Type.GetType("System.Int32"))
        Me.Columns("NUMTRA").AllowDBNull = False
        '
        Me.Columns.Add("NUMVEH", System.Type.GetType("System.Int16"))
        Me.Columns("NUMVEH").AllowDBNull = False
        '
        Dim pk(0) As DataColumn
        pk(0) = Me.Columns("NUMTRA")
        ' The key array grows to two elements with NUMTRA kept in slot 0, so only the combination
        ' must be unique: NUMTRA 7 may pair with NUMVEH 1 and 2, but not with 1 twice.
        ReDim Preserve pk(1)
        pk(1) = Me.Columns("NUMVEH")
        Me.PrimaryKey = pk
        ' The tags name TRANSPORTES.CUENTA and VEHICULOS.NUMERO as targets, and NUMVEH's Int16
        ' type matches VEHICULOS.NUMERO.
        Me.Columns("NUMTRA").ExtendedProperties.Add("TF->TRANSPORTES", "CUENTA")
        Me.Columns("NUMVEH").ExtendedProperties.Add("TF->VEHICULOS", "NUMERO")
        '
    End Sub

End Class
