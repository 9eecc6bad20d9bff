Imports BusinessObjects
Imports Comunes.Enter.Util.Comunes

''' <summary>
''' Each instance carries one pairing of DETPLA and DETSTK. SetTable and SetProperty copy it between
''' the table and the public fields.
''' </summary>
Public Class DETPLANESXSTK
    Inherits Tabla
    Public DETPLA_ As Int32
    Public DETSTK_ As Int32

    Public Overrides Sub SetTable()
        ' Clearing first leaves exactly one row, so the two-column key cannot collide inside this
        ' table.
        Me.Rows.Clear()
        Dim r As DataRow = NewRow()
        r("DETPLA") = DETPLA_
        r("DETSTK") = DETSTK_
        Me.Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' With no row given, the first row is read, and ByRef returns it to the caller. If any
            ' read fails, the Catch passes the error on and keeps the fields already assigned and
            ' leaves the rest unchanged.
            If r Is Nothing Then r = Rows(0)
            DETPLA_ = NNInt32(r("DETPLA"))
            DETSTK_ = NNInt32(r("DETSTK"))
        Catch m As Exception
            Throw
        End Try
    End Sub
    'CUstomizada Por Tablas
    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "DETPLANESXSTK"

        Columns.Add("DETPLA", System.Type.GetType("System.Int32"))
        Columns("DETPLA").AllowDBNull = False
        Columns.Add("DETSTK", System.Type.GetType("System.Int32"))
        Columns("DETSTK").AllowDBNull = False
        ' Only the pair (DETPLA, DETSTK) is unique, so one DETPLA may appear with many DETSTK
        ' values.
        Dim PrimaryKeys(0) As DataColumn
        PrimaryKeys(0) = Columns("DETPLA")
        ReDim Preserve PrimaryKeys(1)
        PrimaryKeys(1) = Columns("DETSTK")
        PrimaryKey = PrimaryKeys


        Columns("DETPLA").ExtendedProperties.Add("TF->DETPLANES_PRO", "NUMINT")
        Columns("DETSTK").ExtendedProperties.Add("TF->DET_MOV_ARTICULOS", "NUMERO")
    End Sub
End Class
