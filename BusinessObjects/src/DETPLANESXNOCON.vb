Imports BusinessObjects
Imports Comunes.Enter.Util.Comunes

''' <summary>
''' Each instance carries one pairing of DETPLA and DETNOC. SetTable and SetProperty copy it between
''' the table and the public fields.
''' </summary>
Public Class DETPLANESXNOCON
    Inherits Tabla
    Public DETPLA_ As Int32
    Public DETNOC_ As Int32

    Public Overrides Sub SetTable()
        ' Clearing first leaves exactly one row, so the two-column key cannot collide inside this
        ' table.
        Me.Rows.Clear()
        Dim r As DataRow = NewRow()
        r("DETPLA") = DETPLA_
        r("DETNOC") = DETNOC_
        Me.Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' With no row given, the first row is read, and ByRef hands that row back to the
            ' caller. On an empty table Rows(0) throws, and the Catch passes the error on and
            ' leaves the fields as they were.
            If r Is Nothing Then r = Rows(0)
            DETPLA_ = NNInt32(r("DETPLA"))
            DETNOC_ = NNInt32(r("DETNOC"))
        Catch m As Exception
            Throw
        End Try
    End Sub
    'CUstomizada Por Tablas
    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "DETPLANESXNOCON"

        Columns.Add("DETPLA", System.Type.GetType("System.Int32"))
        Columns("DETPLA").AllowDBNull = False
        Columns.Add("DETNOC", System.Type.GetType("System.Int32"))
        Columns("DETNOC").AllowDBNull = False
        ' The key order is DETPLA then DETNOC, and ReDim Preserve keeps element 0 while the array
        ' grows. Only the pair must be unique: (5,7) and (5,8) may coexist, but two (5,7) rows may
        ' not.
        Dim PrimaryKeys(0) As DataColumn
        PrimaryKeys(0) = Columns("DETPLA")
        ReDim Preserve PrimaryKeys(1)
        PrimaryKeys(1) = Columns("DETNOC")
        PrimaryKey = PrimaryKeys


        Columns("DETNOC").ExtendedProperties.Add("TF->DETMOVNOCONART", "NUMINT")
        Columns("DETPLA").ExtendedProperties.Add("TF->DETPLANES_PRO", "NUMINT")
    End Sub
End Class
