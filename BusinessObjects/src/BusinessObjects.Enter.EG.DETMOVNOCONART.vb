' Moves one record between public fields and the single-row table set up in the constructor, here
' keyed by NUMINT alone. The constructor declares the columns, their null and length rules and tag
' metadata, including a PK->GENERADOR tag on NUMINT. SetTable copies the fields into a new row,
' and SetProperty copies a row back. Both methods address columns by name, so each column needs a
' field and a line in both.
Imports Comunes.Enter.Util.Comunes
Imports IBusinessObjects.Enter.IEG
Public Class DETMOVNOCONART
    Inherits Tabla


    Public NUMINT_ As Int32
    Public NUMERO_ As Int32
    Public ORDEN_ As Int16
    Public CANTID_ As Decimal
    Public CODART_ As String
    Public DESCRI_ As String
    Public PREUNI_ As Decimal
    Public FECENT_ As Date
    Public CTRCOM_ As Int32
    Public CENCOS_ As Int16
    Public IVA_ As Decimal
    Public DESCUE_ As Decimal
    Public TARA_ As Decimal
    Public STRDES_ As String
    Public ESHIJO_ As Int16
    Public GTACOM_ As Int16
    Public GTAVTA_ As Int16
    Public NRODES_ As String
    Public COSREP_ As Decimal
    Public PRESEN_ As Decimal
    Public IMPINT_ As Decimal
    Public TRANID_ As Int32


    Public Overrides Sub SetTable()
        Dim r As System.Data.DataRow
        ' Clearing first leaves exactly one row after success. An assignment below that throws,
        ' such as one with a 21-character CODART_, leaves the table empty.
        Me.Rows.Clear()
        r = Me.NewRow
        r("NUMINT") = NUMINT_
        r("NUMERO") = NUMERO_
        r("ORDEN") = ORDEN_
        r("CANTID") = CANTID_
        r("CODART") = CODART_
        r("DESCRI") = DESCRI_
        r("PREUNI") = PREUNI_
        ' A Date field left unset holds 1/1/0001, and that value is written into FECENT rather
        ' than DBNull.
        r("FECENT") = FECENT_
        ' CTRCOM and CENCOS reject DBNull even though they are not key columns. Their integer
        ' fields always carry a value, 0 when unset, so SetTable meets that rule.
        r("CTRCOM") = CTRCOM_
        r("CENCOS") = CENCOS_
        r("IVA") = IVA_
        r("DESCUE") = DESCUE_
        r("TARA") = TARA_
        r("STRDES") = STRDES_
        r("ESHIJO") = ESHIJO_
        r("GTACOM") = GTACOM_
        r("GTAVTA") = GTAVTA_
        r("NRODES") = NRODES_
        r("COSREP") = COSREP_
        r("PRESEN") = PRESEN_
        r("IMPINT") = IMPINT_
        r("TRANID") = TRANID_
        Me.Rows.Add(r)
    End Sub
    Public Overrides Sub SetProperty(Optional ByRef r As System.Data.DataRow = Nothing)
        Try

            ' With no row given, row 0 is used and returned through the ByRef parameter. On an
            ' empty table this throws before any field changes.
            If r Is Nothing Then r = Me.Rows(0)
            ' Fields are set in column order. A failure at a later column, say on a row whose
            ' table lacks TRANID, leaves the earlier fields already overwritten.
            NUMINT_ = NNInt32(r("NUMINT"))
            NUMERO_ = NNInt32(r("NUMERO"))
            ORDEN_ = NNInt16(r("ORDEN"))
            CANTID_ = NNDecimal(r("CANTID"))
            CODART_ = NNString(r("CODART"))
            DESCRI_ = NNString(r("DESCRI"))
            PREUNI_ = NNDecimal(r("PREUNI"))
            FECENT_ = NNDateTime(r("FECENT"))
            CTRCOM_ = NNInt32(r("CTRCOM"))
            CENCOS_ = NNInt16(r("CENCOS"))
            IVA_ = NNDecimal(r("IVA"))
            DESCUE_ = NNDecimal(r("DESCUE"))
            TARA_ = NNDecimal(r("TARA"))
            STRDES_ = NNString(r("STRDES"))
            ESHIJO_ = NNInt16(r("ESHIJO"))
            GTACOM_ = NNInt16(r("GTACOM"))
            GTAVTA_ = NNInt16(r("GTAVTA"))
            NRODES_ = NNString(r("NRODES"))
            COSREP_ = NNDecimal(r("COSREP"))
            PRESEN_ = NNDecimal(r("PRESEN"))
            IMPINT_ = NNDecimal(r("IMPINT"))
            TRANID_ = NNInt32(r("TRANID"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "DETMOVNOCONART"
        Me.Columns.Add("NUMINT", System.Type.GetType("System.Int32"))
        Me.Columns("NUMINT").AllowDBNull = False
        ' This tag and the TF-> tags below live in ExtendedProperties, which DataTable itself
        ' ignores. They matter only to code that reads them.
        Me.Columns("NUMINT").ExtendedProperties.Add("PK->GENERADOR", "GEN_DETMOVNOCONART")
        Me.Columns.Add("NUMERO", System.Type.GetType("System.Int32"))
        Me.Columns("NUMERO").AllowDBNull = False
        Me.Columns.Add("ORDEN", System.Type.GetType("System.Int16"))
        Me.Columns("ORDEN").AllowDBNull = True
        Me.Columns.Add("CANTID", System.Type.GetType("System.Decimal"))
        Me.Columns("CANTID").AllowDBNull = True
        Me.Columns.Add("CODART", System.Type.GetType("System.String"))
        Me.Columns("CODART").AllowDBNull = True
        Me.Columns("CODART").MaxLength = 20
        ' Strings start empty, so an early SetTable writes "" rather than Nothing to CODART,
        ' DESCRI, STRDES and NRODES.
        CODART_ = ""
        Me.Columns.Add("DESCRI", System.Type.GetType("System.String"))
        Me.Columns("DESCRI").AllowDBNull = True
        Me.Columns("DESCRI").MaxLength = 250
        DESCRI_ = ""
        Me.Columns.Add("PREUNI", System.Type.GetType("System.Decimal"))
        Me.Columns("PREUNI").AllowDBNull = True
        Me.Columns.Add("FECENT", System.Type.GetType("System.DateTime"))
        Me.Columns("FECENT").AllowDBNull = True
        Me.Columns.Add("CTRCOM", System.Type.GetType("System.Int32"))
        Me.Columns("CTRCOM").AllowDBNull = False
        Me.Columns.Add("CENCOS", System.Type.GetType("System.Int16"))
        Me.Columns("CENCOS").AllowDBNull = False
        Me.Columns.Add("IVA", System.Type.GetType("System.Decimal"))
        Me.Columns("IVA").AllowDBNull = True
        Me.Columns.Add("DESCUE", System.Type.GetType("System.Decimal"))
        Me.Columns("DESCUE").AllowDBNull = True
        Me.Columns.Add("TARA", System.Type.GetType("System.Decimal"))
        Me.Columns("TARA").AllowDBNull = True
        Me.Columns.Add("STRDES", System.Type.GetType("System.String"))
        Me.Columns("STRDES").AllowDBNull = True
        Me.Columns("STRDES").MaxLength = 20
        STRDES_ = ""
        Me.Columns.Add("ESHIJO", System.Type.GetType("System.Int16"))
        Me.Columns("ESHIJO").AllowDBNull = True
        Me.Columns.Add("GTACOM", System.Type.GetType("System.Int16"))
        Me.Columns("GTACOM").AllowDBNull = True
        Me.Columns.Add("GTAVTA", System.Type.GetType("System.Int16"))
        Me.Columns("GTAVTA").AllowDBNull = True
        Me.Columns.Add("NRODES", System.Type.GetType("System.String"))
        Me.Columns("NRODES").AllowDBNull = True
        Me.Columns("NRODES").MaxLength = 100
        NRODES_ = ""
        Me.Columns.Add("COSREP", System.Type.GetType("System.Decimal"))
        Me.Columns("COSREP").AllowDBNull = True
        Me.Columns.Add("PRESEN", System.Type.GetType("System.Decimal"))
        Me.Columns("PRESEN").AllowDBNull = True
        Me.Columns.Add("IMPINT", System.Type.GetType("System.Decimal"))
        Me.Columns("IMPINT").AllowDBNull = True
        Me.Columns.Add("TRANID", System.Type.GetType("System.Int32"))
        Me.Columns("TRANID").AllowDBNull = True

        Dim columnas() As System.Data.DataColumn
        ReDim Preserve columnas(0)
        ' A one-element key array makes NUMINT alone the primary key, so two rows loaded with the
        ' same NUMINT conflict.
        columnas(0) = Me.Columns("NUMINT")

        Me.PrimaryKey = columnas

        Me.Columns("CENCOS").ExtendedProperties.Add("TF->CENTROS_COSTO", "NUMERO")
        Me.Columns("CODART").ExtendedProperties.Add("TF->ARTICULOS", "CODIGO")
        ' CTRCOM is tagged with this same table's NUMINT column.
        Me.Columns("CTRCOM").ExtendedProperties.Add("TF->DETMOVNOCONART", "NUMINT")
        Me.Columns("NUMERO").ExtendedProperties.Add("TF->MOVNOCONTABLES", "NUMINT")
    End Sub

End Class
