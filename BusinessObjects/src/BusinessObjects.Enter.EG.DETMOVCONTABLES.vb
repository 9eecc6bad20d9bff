' Moves one record between public fields and the single-row table that the constructor sets up.
' The constructor adds the columns with their null and length rules, makes ASIENT plus REGLON the
' primary key and attaches tag metadata to some columns. SetTable copies every field into a new
' row, and SetProperty copies a row back into the fields. Both methods work by column name, so a
' new column needs a field and a line in each method.
Imports Comunes.Enter.Util.Comunes
Imports IBusinessObjects.Enter.IEG
Public Class DETMOVCONTABLES
    Inherits Tabla


    Public ASIENT_ As Int32
    Public REGLON_ As Int16
    Public CANTID_ As Decimal
    Public CODART_ As String
    Public DESCRI_ As String
    Public PREUNI_ As Decimal
    Public DESCUE_ As Decimal
    Public IVA_ As Decimal
    Public CTRASI_ As Int32
    Public CTRREG_ As Int16
    Public STRDES_ As String
    Public GTACOM_ As Int16
    Public GTAVTA_ As Int16
    Public NRODES_ As String
    Public NOIMPR_ As Int16
    Public COSREP_ As Decimal
    Public PRESEN_ As Decimal
    Public IMPINT_ As Decimal


    Public Overrides Sub SetTable()
        Dim r As System.Data.DataRow
        ' Clearing first leaves exactly one row after a successful call, so the composite key
        ' cannot clash here. If an assignment below throws, the table is left empty.
        Me.Rows.Clear()
        r = Me.NewRow
        r("ASIENT") = ASIENT_
        r("REGLON") = REGLON_
        r("CANTID") = CANTID_
        ' CODART has MaxLength 20, so a 21-character CODART_ makes this assignment throw. STRDES
        ' (20), NRODES (100) and DESCRI (250) behave the same way.
        r("CODART") = CODART_
        r("DESCRI") = DESCRI_
        ' Numeric fields always hold a number, so nullable columns such as PREUNI get 0 rather
        ' than DBNull when the field was never set.
        r("PREUNI") = PREUNI_
        r("DESCUE") = DESCUE_
        r("IVA") = IVA_
        r("CTRASI") = CTRASI_
        r("CTRREG") = CTRREG_
        r("STRDES") = STRDES_
        r("GTACOM") = GTACOM_
        r("GTAVTA") = GTAVTA_
        r("NRODES") = NRODES_
        r("NOIMPR") = NOIMPR_
        r("COSREP") = COSREP_
        r("PRESEN") = PRESEN_
        r("IMPINT") = IMPINT_
        Me.Rows.Add(r)
    End Sub
    Public Overrides Sub SetProperty(Optional ByRef r As System.Data.DataRow = Nothing)
        Try

            ' With no row given, row 0 is used. Because r is ByRef, a caller who passed a Nothing
            ' variable gets row 0 back in it. An empty table throws here before any field changes.
            If r Is Nothing Then r = Me.Rows(0)
            ' Fields are overwritten in order. If a later lookup fails, for instance on a row from
            ' a table that lacks CTRASI, the earlier fields already hold that row's values.
            ASIENT_ = NNInt32(r("ASIENT"))
            REGLON_ = NNInt16(r("REGLON"))
            CANTID_ = NNDecimal(r("CANTID"))
            CODART_ = NNString(r("CODART"))
            DESCRI_ = NNString(r("DESCRI"))
            PREUNI_ = NNDecimal(r("PREUNI"))
            DESCUE_ = NNDecimal(r("DESCUE"))
            IVA_ = NNDecimal(r("IVA"))
            CTRASI_ = NNInt32(r("CTRASI"))
            CTRREG_ = NNInt16(r("CTRREG"))
            STRDES_ = NNString(r("STRDES"))
            GTACOM_ = NNInt16(r("GTACOM"))
            GTAVTA_ = NNInt16(r("GTAVTA"))
            NRODES_ = NNString(r("NRODES"))
            NOIMPR_ = NNInt16(r("NOIMPR"))
            COSREP_ = NNDecimal(r("COSREP"))
            PRESEN_ = NNDecimal(r("PRESEN"))
            IMPINT_ = NNDecimal(r("IMPINT"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "DETMOVCONTABLES"
        Me.Columns.Add("ASIENT", System.Type.GetType("System.Int32"))
        Me.Columns("ASIENT").AllowDBNull = False
        Me.Columns.Add("REGLON", System.Type.GetType("System.Int16"))
        Me.Columns("REGLON").AllowDBNull = False
        Me.Columns.Add("CANTID", System.Type.GetType("System.Decimal"))
        Me.Columns("CANTID").AllowDBNull = False
        Me.Columns.Add("CODART", System.Type.GetType("System.String"))
        Me.Columns("CODART").AllowDBNull = False
        Me.Columns("CODART").MaxLength = 20
        ' String fields start as empty strings, so a SetTable call before any assignment writes ""
        ' into CODART, which rejects DBNull.
        CODART_ = ""
        Me.Columns.Add("DESCRI", System.Type.GetType("System.String"))
        Me.Columns("DESCRI").AllowDBNull = True
        Me.Columns("DESCRI").MaxLength = 250
        DESCRI_ = ""
        Me.Columns.Add("PREUNI", System.Type.GetType("System.Decimal"))
        Me.Columns("PREUNI").AllowDBNull = True
        Me.Columns.Add("DESCUE", System.Type.GetType("System.Decimal"))
        Me.Columns("DESCUE").AllowDBNull = True
        Me.Columns.Add("IVA", System.Type.GetType("System.Decimal"))
        Me.Columns("IVA").AllowDBNull = True
        Me.Columns.Add("CTRASI", System.Type.GetType("System.Int32"))
        Me.Columns("CTRASI").AllowDBNull = True
        Me.Columns.Add("CTRREG", System.Type.GetType("System.Int16"))
        Me.Columns("CTRREG").AllowDBNull = True
        Me.Columns.Add("STRDES", System.Type.GetType("System.String"))
        Me.Columns("STRDES").AllowDBNull = True
        Me.Columns("STRDES").MaxLength = 20
        STRDES_ = ""
        Me.Columns.Add("GTACOM", System.Type.GetType("System.Int16"))
        Me.Columns("GTACOM").AllowDBNull = True
        Me.Columns.Add("GTAVTA", System.Type.GetType("System.Int16"))
        Me.Columns("GTAVTA").AllowDBNull = True
        Me.Columns.Add("NRODES", System.Type.GetType("System.String"))
        Me.Columns("NRODES").AllowDBNull = True
        Me.Columns("NRODES").MaxLength = 100
        NRODES_ = ""
        Me.Columns.Add("NOIMPR", System.Type.GetType("System.Int16"))
        Me.Columns("NOIMPR").AllowDBNull = True
        Me.Columns.Add("COSREP", System.Type.GetType("System.Decimal"))
        Me.Columns("COSREP").AllowDBNull = True
        Me.Columns.Add("PRESEN", System.Type.GetType("System.Decimal"))
        Me.Columns("PRESEN").AllowDBNull = True
        Me.Columns.Add("IMPINT", System.Type.GetType("System.Decimal"))
        Me.Columns("IMPINT").AllowDBNull = True

        Dim columnas() As System.Data.DataColumn
        ' ReDim Preserve grows the array by one slot and keeps slot 0, so the key order is ASIENT
        ' then REGLON. Rows (5, 1) and (5, 2) can coexist, but a second (5, 1) is rejected.
        ReDim Preserve columnas(0)
        columnas(0) = Me.Columns("ASIENT")

        ReDim Preserve columnas(1)
        columnas(1) = Me.Columns("REGLON")

        Me.PrimaryKey = columnas

        ' ExtendedProperties entries are plain metadata that DataTable itself ignores. The CTRASI
        ' and CTRREG tags name this same table and its two key columns.
        Me.Columns("ASIENT").ExtendedProperties.Add("TF->MOVCONTABLES", "ASIENT")
        Me.Columns("ASIENT").ExtendedProperties.Add("TF->DETASIENTOS", "NUMERO")
        Me.Columns("REGLON").ExtendedProperties.Add("TF->DETASIENTOS", "REGLON")
        Me.Columns("CODART").ExtendedProperties.Add("TF->ARTICULOS", "CODIGO")
        Me.Columns("CTRASI").ExtendedProperties.Add("TF->DETMOVCONTABLES", "ASIENT")
        Me.Columns("CTRREG").ExtendedProperties.Add("TF->DETMOVCONTABLES", "REGLON")
    End Sub

End Class
