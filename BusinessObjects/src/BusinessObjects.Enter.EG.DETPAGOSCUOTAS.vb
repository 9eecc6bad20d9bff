' Maps one record between six public fields and a single-row table keyed by NUMINT. The
' constructor defines the columns and tags. SetTable replaces all rows with one built from the
' fields, and SetProperty reads a given row, or row 0, back into the fields by column name.
Imports Comunes.Enter.Util.Comunes
Imports IBusinessObjects.Enter.IEG
Public Class DETPAGOSCUOTAS
    Inherits Tabla


    Public NUMINT_ As Int32
    Public NUMCUO_ As Int32
    Public ASIENT_ As Int32
    Public MONTO_ As Decimal
    Public FECHA_ As Date
    Public TASINT_ As Decimal


    Public Overrides Sub SetTable()
        Dim r As System.Data.DataRow
        ' Clearing first leaves one row after success. An unset FECHA_ is written as 1/1/0001
        ' rather than DBNull.
        Me.Rows.Clear()
        r = Me.NewRow
        r("NUMINT") = NUMINT_
        r("NUMCUO") = NUMCUO_
        r("ASIENT") = ASIENT_
        r("MONTO") = MONTO_
        r("FECHA") = FECHA_
        r("TASINT") = TASINT_
        Me.Rows.Add(r)
    End Sub
    ''' <summary>
    ''' Reads the given row, or row 0. On an empty table the Catch passes the error on and
    ''' leaves the fields unchanged.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As System.Data.DataRow = Nothing)
        Try

            If r Is Nothing Then r = Me.Rows(0)
            ' Fields are overwritten in order, so a row from a table missing a later column such
            ' as TASINT fails only after the earlier fields have changed.
            NUMINT_ = NNInt32(r("NUMINT"))
            NUMCUO_ = NNInt32(r("NUMCUO"))
            ASIENT_ = NNInt32(r("ASIENT"))
            MONTO_ = NNDecimal(r("MONTO"))
            FECHA_ = NNDateTime(r("FECHA"))
            TASINT_ = NNDecimal(r("TASINT"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "DETPAGOSCUOTAS"
        Me.Columns.Add("NUMINT", System.Type.GetType("System.Int32"))
        Me.Columns("NUMINT").AllowDBNull = False
        ' ExtendedProperties entries such as this PK->GENERADOR tag and the TF-> tags below are
        ' metadata that DataTable ignores.
        Me.Columns("NUMINT").ExtendedProperties.Add("PK->GENERADOR", "GEN_DETPAGOSCUOTAS")
        Me.Columns.Add("NUMCUO", System.Type.GetType("System.Int32"))
        ' NUMCUO and ASIENT reject DBNull. SetTable always fills them from Int32 fields, with 0
        ' when unset.
        Me.Columns("NUMCUO").AllowDBNull = False
        Me.Columns.Add("ASIENT", System.Type.GetType("System.Int32"))
        Me.Columns("ASIENT").AllowDBNull = False
        Me.Columns.Add("MONTO", System.Type.GetType("System.Decimal"))
        Me.Columns("MONTO").AllowDBNull = True
        Me.Columns.Add("FECHA", System.Type.GetType("System.DateTime"))
        Me.Columns("FECHA").AllowDBNull = True
        Me.Columns.Add("TASINT", System.Type.GetType("System.Decimal"))
        Me.Columns("TASINT").AllowDBNull = True

        Dim columnas() As System.Data.DataColumn
        ReDim Preserve columnas(0)
        columnas(0) = Me.Columns("NUMINT")

        Me.PrimaryKey = columnas

        Me.Columns("ASIENT").ExtendedProperties.Add("TF->MOVCONTABLES", "ASIENT")
        Me.Columns("NUMCUO").ExtendedProperties.Add("TF->DETPLANCUOTAS", "NUMINT")
    End Sub

End Class
