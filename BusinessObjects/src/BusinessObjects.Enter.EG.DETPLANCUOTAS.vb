' Maps one record between five public fields and a single-row table keyed by NUMINT. The
' constructor defines the columns and a tag on NUMPLA. SetTable replaces all rows with one built
' from the fields, and SetProperty reads a given row, or row 0, back into the fields by column
' name.
Imports Comunes.Enter.Util.Comunes
Imports IBusinessObjects.Enter.IEG
Public Class DETPLANCUOTAS
    Inherits Tabla


    Public NUMINT_ As Int32
    Public NUMPLA_ As Int32
    Public NUMCUO_ As Int16
    Public FECVEN_ As Date
    Public MONTO_ As Decimal


    Public Overrides Sub SetTable()
        Dim r As System.Data.DataRow
        ' After success the table holds just this row. An unset FECVEN_ is written as 1/1/0001,
        ' not DBNull.
        Me.Rows.Clear()
        r = Me.NewRow
        r("NUMINT") = NUMINT_
        r("NUMPLA") = NUMPLA_
        r("NUMCUO") = NUMCUO_
        r("FECVEN") = FECVEN_
        r("MONTO") = MONTO_
        Me.Rows.Add(r)
    End Sub
    ''' <summary>
    ''' Reads the given row, or row 0. On an empty table the Catch passes the error on and
    ''' leaves the fields unchanged.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As System.Data.DataRow = Nothing)
        Try

            If r Is Nothing Then r = Me.Rows(0)
            ' Fields change one at a time, so a failure at a later column leaves the earlier ones
            ' already overwritten.
            NUMINT_ = NNInt32(r("NUMINT"))
            NUMPLA_ = NNInt32(r("NUMPLA"))
            NUMCUO_ = NNInt16(r("NUMCUO"))
            FECVEN_ = NNDateTime(r("FECVEN"))
            MONTO_ = NNDecimal(r("MONTO"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "DETPLANCUOTAS"
        Me.Columns.Add("NUMINT", System.Type.GetType("System.Int32"))
        Me.Columns("NUMINT").AllowDBNull = False
        ' This PK->GENERADOR tag, like the TF-> tag on NUMPLA, is ExtendedProperties metadata that
        ' DataTable ignores.
        Me.Columns("NUMINT").ExtendedProperties.Add("PK->GENERADOR", "GEN_DETPLANCUOTAS")
        Me.Columns.Add("NUMPLA", System.Type.GetType("System.Int32"))
        Me.Columns("NUMPLA").AllowDBNull = False
        Me.Columns.Add("NUMCUO", System.Type.GetType("System.Int16"))
        Me.Columns("NUMCUO").AllowDBNull = True
        Me.Columns.Add("FECVEN", System.Type.GetType("System.DateTime"))
        Me.Columns("FECVEN").AllowDBNull = True
        Me.Columns.Add("MONTO", System.Type.GetType("System.Decimal"))
        Me.Columns("MONTO").AllowDBNull = True

        Dim columnas() As System.Data.DataColumn
        ReDim Preserve columnas(0)
        columnas(0) = Me.Columns("NUMINT")

        Me.PrimaryKey = columnas

        Me.Columns("NUMPLA").ExtendedProperties.Add("TF->PLANCUOTAS", "NUMINT")
    End Sub

End Class
