' Holds one PROYEC and NOCONT pairing in two public fields and moves it to and from a single row
' of the inherited table. The constructor must run first, because it defines both columns as
' non-null Int32 and makes them the key. After that, SetTable replaces every row with one row
' built from the fields, and SetProperty copies a row back into the fields.
Imports System.Data
Imports System.Data.SqlClient
Imports Comunes.Enter.Util.Comunes
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Public Class MOVPROYECTOSNOCONTABLES
    Inherits Tabla

    Public PROYEC_ As Int32
    Public NOCONT_ As Int32

    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim r As DataRow = NewRow()
        r.Item("PROYEC") = PROYEC_
        r.Item("NOCONT") = NOCONT_
        Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                ' r is ByRef, so a caller passing Nothing gets Rows(0) back. With no rows this
                ' throws; the exception is passed on to the caller and the fields keep their
                ' values.
                r = Rows(0)
            End If
            PROYEC_ = FuncionesComunes.NNInt32(r.Item("PROYEC"))
            NOCONT_ = FuncionesComunes.NNInt32(r.Item("NOCONT"))
        Catch ex As Exception
            Throw
            ' error
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "MOVPROYECTOSNOCONTABLES"
        Columns.Add("PROYEC", Type.GetType("System.Int32")) : Columns.Item("PROYEC").AllowDBNull = False
        Columns.Add("NOCONT", Type.GetType("System.Int32")) : Columns.Item("NOCONT").AllowDBNull = False

        ' The key array starts with one slot, and ReDim Preserve grows it to two while keeping
        ' PROYEC in slot 0. NOCONT is then added second, so the key is the two columns together,
        ' in that order.
        Dim primaryKeyColumns(0) As DataColumn
        primaryKeyColumns(0) = Columns("PROYEC")
        ReDim Preserve primaryKeyColumns(1)
        primaryKeyColumns(1) = Columns("NOCONT")
        PrimaryKey = primaryKeyColumns

        Columns("NOCONT").ExtendedProperties.Add("TF->MOVNOCONTABLES", "NUMINT")
        Columns("PROYEC").ExtendedProperties.Add("TF->PROYECTOS", "NUMERO")

    End Sub
End Class
