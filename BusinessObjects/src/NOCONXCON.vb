' Maps NOCONXCON rows, each a pair of Int32 numbers, between two public fields and the inherited
' table. The constructor makes both columns non-null and together the primary key. SetTable writes
' the pair into one fresh row, and SetProperty reads it back.
Imports Comunes.Enter.Util.Comunes
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Imports UtilData.Enter.UtilData.DB
Imports IBusinessObjects.Enter

Imports System.Data.SqlClient

Public Class NOCONXCON : Inherits Tabla
    Public NUMNCO_ As Int32
    Public NUMCON_ As Int32

    Overrides Sub SetTable()
        Rows.Clear()
        Dim r As DataRow = NewRow()
        r.Item("NUMNCO") = NUMNCO_
        r.Item("NUMCON") = NUMCON_
        Rows.Add(r)
    End Sub

    Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)

        Try
            If r Is Nothing Then
                r = Rows(0)
            End If
            NUMNCO_ = NNInt32(r("NUMNCO"))
            NUMCON_ = NNInt32(r("NUMCON"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.new(ENr)

        TableName = "NOCONXCON"

        Columns.Add("NUMNCO", Type.GetType("System.Int32"))
        Columns("NUMNCO").AllowDBNull = False
        Columns.Add("NUMCON", Type.GetType("System.Int32"))
        Columns("NUMCON").AllowDBNull = False

        ' ReDim Preserve grows the array while keeping NUMNCO at index 0. The key is the pair, so
        ' (1, 5) and (1, 6) can coexist but (1, 5) can't appear twice.
        Dim ColPk() As DataColumn
        ReDim Preserve ColPk(0)
        ColPk(0) = Columns("NUMNCO")
        ReDim Preserve ColPk(1)
        ColPk(1) = Columns("NUMCON")
        PrimaryKey = ColPk

        Columns("NUMCON").ExtendedProperties.Add("TF->MOVCONTABLES", "ASIENT")
        Columns("NUMNCO").ExtendedProperties.Add("TF->MOVNOCONTABLES", "NUMINT")

    End Sub

End Class
