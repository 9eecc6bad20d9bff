' Holds one pairing of two Int32 numbers, USUARI and GRUPO, as a single-row table whose primary
' key spans both columns.
Option Explicit On 

Public Class USUXGRU

    Inherits Tabla

    Public USUARI_ As Integer ' Key - Int32 - Not Null
    Public GRUPO_ As Integer ' Key - Int32 - Not Null

    Public Overrides Sub SetTable()
        ' Clearing first keeps exactly one row; the Integer fields default to 0, so an unset
        ' instance writes the pair (0, 0).
        MyBase.Rows.Clear()
        Dim rTabla As DataRow = Me.NewRow
        rTabla.Item("USUARI") = Me.USUARI_
        rTabla.Item("GRUPO") = Me.GRUPO_
        MyBase.Rows.Add(rTabla)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                r = MyBase.Rows(0)
            End If
            Me.USUARI_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt32(r.Item("USUARI"))
            Me.GRUPO_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt32(r.Item("GRUPO"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "USUXGRU"
        '
        Me.Columns.Add("USUARI", System.Type.GetType("System.Int32"))
        Me.Columns("USUARI").AllowDBNull = False
        '
        Me.Columns.Add("GRUPO", System.Type.GetType("System.Int32"))
        Me.Columns("GRUPO").AllowDBNull = False
        '
        Dim pk(0) As DataColumn
        pk(0) = Me.Columns("USUARI")
        ' ReDim Preserve grows the key array to two elements while keeping USUARI in slot 0, so
        ' uniqueness applies to the pair: (5, 2) and (5, 3) can coexist, but a second (5, 2) is
        ' rejected.
        ReDim Preserve pk(1)
        pk(1) = Me.Columns("GRUPO")
        Me.PrimaryKey = pk
        ' The tags name GRUPOS and USUARIOS, each with column NUMERO, as targets; they are
        ' metadata and are not enforced here.
        Me.Columns("GRUPO").ExtendedProperties.Add("TF->GRUPOS", "NUMERO")
        Me.Columns("USUARI").ExtendedProperties.Add("TF->USUARIOS", "NUMERO")
        '
    End Sub

End Class
