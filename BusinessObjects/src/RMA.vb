' Keeps one RMA record of thirteen values as public fields and as a single-row table keyed on
' NUMERO. The constructor declares the columns, where only NUMERO and NROSER reject DBNull, then
' sets the key and tags three columns through ExtendedProperties. SetTable replaces every row with
' one built from the fields, and SetProperty copies a row back in column order; the two copies
' stay in step only when callers run these after each change.
Option Strict Off
Option Explicit On 

Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class RMA
    Inherits Tabla

    Public NUMERO_ As Integer
    Public NROSER_ As Integer
    Public DEFECT_ As Short
    Public TECNIC_ As Short
    Public RECONO_ As Short
    Public ASIVTA_ As Integer
    Public REGVTA_ As Short
    Public ASICOM_ As Integer
    Public REGCOM_ As Short
    Public NOCCOM_ As Integer
    Public RECHAZ_ As Short
    Public NOCVTA_ As Integer
    Public FECANU_ As Date

    ''' <summary>
    ''' None of the thirteen fields can be Nothing, so this row never holds DBNull even in the
    ''' nullable columns: an unset Integer or Short writes zero and an unset FECANU_ writes Date's
    ''' default value.
    ''' </summary>
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim NewDataRow As DataRow
        NewDataRow = NewRow()
        NewDataRow("NUMERO") = NUMERO_
        NewDataRow("NROSER") = NROSER_
        NewDataRow("DEFECT") = DEFECT_
        NewDataRow("TECNIC") = TECNIC_
        NewDataRow("RECONO") = RECONO_
        NewDataRow("ASIVTA") = ASIVTA_
        NewDataRow("REGVTA") = REGVTA_
        NewDataRow("ASICOM") = ASICOM_
        NewDataRow("REGCOM") = REGCOM_
        NewDataRow("NOCCOM") = NOCCOM_
        NewDataRow("RECHAZ") = RECHAZ_
        NewDataRow("NOCVTA") = NOCVTA_
        NewDataRow("FECANU") = FECANU_
        Rows.Add(NewDataRow)
    End Sub

    ''' <summary>
    ''' With no row given, uses Rows(0) and returns it through ByRef. Any failure, such as an
    ''' empty table or a missing column, ends the copy and reaches the caller, so fields read
    ''' after it keep their old values.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If (r Is Nothing) Then r = Rows(0)
            NUMERO_ = NNInt32(r("NUMERO"))
            NROSER_ = NNInt32(r("NROSER"))
            DEFECT_ = NNInt16(r("DEFECT"))
            TECNIC_ = NNInt16(r("TECNIC"))
            RECONO_ = NNInt16(r("RECONO"))
            ASIVTA_ = NNInt32(r("ASIVTA"))
            REGVTA_ = NNInt16(r("REGVTA"))
            ASICOM_ = NNInt32(r("ASICOM"))
            REGCOM_ = NNInt16(r("REGCOM"))
            NOCCOM_ = NNInt32(r("NOCCOM"))
            RECHAZ_ = NNInt16(r("RECHAZ"))
            NOCVTA_ = NNInt32(r("NOCVTA"))
            FECANU_ = NNDateTime(r("FECANU"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        Dim cc As DataColumn()

        TableName = "RMA"

        Columns.Add("NUMERO", System.Type.GetType("System.Int32"))
        Columns("NUMERO").AllowDBNull = False
        ' The PK->GENERADOR tag is stored metadata; the table itself never assigns NUMERO, so a
        ' new row keeps NUMERO_ as set, and Rows.Clear in SetTable means the key check here only
        ' ever sees one row.
        Columns("NUMERO").ExtendedProperties.Add("PK->GENERADOR", "GEN_RMA")

        Columns.Add("NROSER", System.Type.GetType("System.Int32"))
        Columns("NROSER").AllowDBNull = False

        Columns.Add("DEFECT", System.Type.GetType("System.Int16"))
        Columns("DEFECT").AllowDBNull = True

        Columns.Add("TECNIC", System.Type.GetType("System.Int16"))
        Columns("TECNIC").AllowDBNull = True

        Columns.Add("RECONO", System.Type.GetType("System.Int16"))
        Columns("RECONO").AllowDBNull = True

        Columns.Add("ASIVTA", System.Type.GetType("System.Int32"))
        Columns("ASIVTA").AllowDBNull = True

        Columns.Add("REGVTA", System.Type.GetType("System.Int16"))
        Columns("REGVTA").AllowDBNull = True

        Columns.Add("ASICOM", System.Type.GetType("System.Int32"))
        Columns("ASICOM").AllowDBNull = True

        Columns.Add("REGCOM", System.Type.GetType("System.Int16"))
        Columns("REGCOM").AllowDBNull = True

        Columns.Add("NOCCOM", System.Type.GetType("System.Int32"))
        Columns("NOCCOM").AllowDBNull = True

        Columns.Add("RECHAZ", System.Type.GetType("System.Int16"))
        Columns("RECHAZ").AllowDBNull = True

        Columns.Add("NOCVTA", System.Type.GetType("System.Int32"))
        Columns("NOCVTA").AllowDBNull = True

        Columns.Add("FECANU", System.Type.GetType("System.DateTime"))
        Columns("FECANU").AllowDBNull = True

        ' The key array is sized to one element, so NUMERO alone must be unique and non-null
        ' across rows loaded into this table.
        ReDim Preserve cc(0)
        cc(0) = Columns("NUMERO")

        PrimaryKey = cc

        ' Only DEFECT and TECNIC get TF tags; the other Int16 and Int32 columns carry none, and
        ' these entries add no constraint to the table.
        Columns("DEFECT").ExtendedProperties.Add("TF->FALLAS", "NUMERO")
        Columns("TECNIC").ExtendedProperties.Add("TF->TECNICOSOR", "NUMERO")
    End Sub
End Class
