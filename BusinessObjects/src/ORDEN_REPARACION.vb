' Holds one ORDEN_REPARACION record in twenty-five public fields and copies it between those
' fields and a single table row. The constructor builds the matching columns, with their null
' rules and string lengths, and sets NUMERO as the key. It also attaches name pairs to several
' columns as extended properties. SetTable replaces the table's contents with one row made from
' the fields, and SetProperty reads a given row, or the first one, back into the fields. Both
' methods need the constructor's columns, because every access is by column name.
Imports System.Data.SqlClient
Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class ORDEN_REPARACION
    Inherits Tabla

    Public NUMERO_ As Integer
    Public CUENTA_ As Integer
    Public USUREC_ As Int16
    Public SUCORI_ As Int16
    Public CODMAQ_ As String
    Public NROSER_ As String
    Public DESFAL_ As String
    Public GARANT_ As Int16
    Public GARFAC_ As String
    Public GARFEC_ As DateTime
    Public GARNUM_ As String
    Public GARCOM_ As Int32
    Public GARFOT_ As Int16
    Public GARMON_ As Decimal
    Public FECENT_ As DateTime
    Public OBSERV_ As String
    Public TECNIC_ As Int16
    Public CODART_ As String
    Public DESCRI_ As String
    Public NUMORI_ As Integer
    Public NUMSST_ As String
    Public CANUSO_ As Decimal
    Public NUMASI_ As Integer
    Public TABLA_ As String
    Public HORENT_ As DateTime

    Public Overrides Sub SetTable()
        ' Clearing before building means repeated calls never pile up rows, and the single-column
        ' key on NUMERO cannot collide. A throw partway through leaves the table empty, because
        ' the row is added only at the end.
        Me.Rows.Clear()
        Dim r1 As DataRow = NewRow()
        r1.Item("NUMERO") = NUMERO_
        r1.Item("CUENTA") = CUENTA_
        r1.Item("USUREC") = USUREC_
        r1.Item("SUCORI") = SUCORI_
        ' Each string is checked against its column's MaxLength as it is assigned. CODMAQ allows
        ' 20 characters, so a 21-character CODMAQ_ throws here.
        r1.Item("CODMAQ") = CODMAQ_
        r1.Item("NROSER") = NROSER_
        ' DESFAL takes up to 2048 characters and OBSERV up to 1024, the largest limits in this
        ' class.
        r1.Item("DESFAL") = DESFAL_
        r1.Item("GARANT") = GARANT_
        r1.Item("GARFAC") = GARFAC_
        ' The date fields are values, so GARFEC, FECENT and HORENT always get a date here even
        ' though their columns allow nulls. An unset field writes DateTime.MinValue.
        r1.Item("GARFEC") = GARFEC_
        r1.Item("GARNUM") = GARNUM_
        r1.Item("GARCOM") = GARCOM_
        r1.Item("GARFOT") = GARFOT_
        r1.Item("GARMON") = GARMON_
        r1.Item("FECENT") = FECENT_
        r1.Item("OBSERV") = OBSERV_
        ' TECNIC and NUMERO are the only non-nullable columns. Both fields are value types, so
        ' they always supply a value, 0 if never set.
        r1.Item("TECNIC") = TECNIC_
        r1.Item("CODART") = CODART_
        r1.Item("DESCRI") = DESCRI_
        r1.Item("NUMORI") = NUMORI_
        r1.Item("NUMSST") = NUMSST_
        r1.Item("CANUSO") = CANUSO_
        r1.Item("NUMASI") = NUMASI_
        r1.Item("TABLA") = TABLA_
        r1.Item("HORENT") = HORENT_
        Me.Rows.Add(r1)
    End Sub
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' If r is omitted, the first row is read, and a ByRef caller variable holding
            ' Nothing is replaced by that row. If the table is empty or a column read fails,
            ' the catch stops the copy and rethrows. Fields read before the failure hold the new values and
            ' the rest keep the old ones.
            If r Is Nothing Then r = Me.Rows(0)
            NUMERO_ = NNInt32(r("NUMERO"))
            CUENTA_ = NNInt32(r("CUENTA"))
            USUREC_ = NNInt16(r("USUREC"))
            SUCORI_ = NNInt16(r("SUCORI"))
            CODMAQ_ = NNString(r("CODMAQ"))
            NROSER_ = NNString(r("NROSER"))
            DESFAL_ = NNString(r("DESFAL"))
            GARANT_ = NNInt16(r("GARANT"))
            GARFAC_ = NNString(r("GARFAC"))
            GARFEC_ = NNDateTime(r("GARFEC"))
            GARNUM_ = NNString(r("GARNUM"))
            GARCOM_ = NNInt32(r("GARCOM"))
            GARFOT_ = NNInt16(r("GARFOT"))
            GARMON_ = NNDecimal(r("GARMON"))
            FECENT_ = NNDateTime(r("FECENT"))
            OBSERV_ = NNString(r("OBSERV"))
            TECNIC_ = NNInt16(r("TECNIC"))
            CODART_ = NNString(r("CODART"))
            DESCRI_ = NNString(r("DESCRI"))
            NUMORI_ = NNInt32(r("NUMORI"))
            NUMSST_ = NNString(r("NUMSST"))
            CANUSO_ = NNDecimal(r("CANUSO"))
            NUMASI_ = NNInt32(r("NUMASI"))
            TABLA_ = NNString(r("TABLA"))
            HORENT_ = NNDateTime(r("HORENT"))
        Catch expr As Exception
            Throw
        End Try
    End Sub
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        ' The key and the extended properties are set only after every column exists.
        ' Columns("name") returns Nothing for a column not yet added, so moving those lines
        ' earlier would fail with a null reference.
        MyBase.New(ENr)
        Me.TableName = "ORDEN_REPARACION"
        Me.Columns.Add("NUMERO", System.Type.GetType("System.Int32"))
        Me.Columns("NUMERO").AllowDBNull = False
        ' Records a "PK->GENERADOR" entry on the key column; this class stores it but never reads
        ' it.
        Me.Columns("NUMERO").ExtendedProperties.Add("PK->GENERADOR", "GEN_ORDEN_REPARACION")
        Me.Columns.Add("CUENTA", System.Type.GetType("System.Int32"))
        Me.Columns("CUENTA").AllowDBNull = True
        Me.Columns.Add("USUREC", System.Type.GetType("System.Int16"))
        Me.Columns("USUREC").AllowDBNull = True
        Me.Columns.Add("SUCORI", System.Type.GetType("System.Int16"))
        Me.Columns("SUCORI").AllowDBNull = True
        Me.Columns.Add("CODMAQ", System.Type.GetType("System.String"))
        Me.Columns("CODMAQ").AllowDBNull = True
        Me.Columns("CODMAQ").MaxLength = 20
        ' String fields start as "" so a fresh object can go through SetTable without any field
        ' being assigned. Numeric and date fields start at their type defaults.
        CODMAQ_ = ""
        Me.Columns.Add("NROSER", System.Type.GetType("System.String"))
        Me.Columns("NROSER").AllowDBNull = True
        Me.Columns("NROSER").MaxLength = 20
        NROSER_ = ""
        Me.Columns.Add("DESFAL", System.Type.GetType("System.String"))
        Me.Columns("DESFAL").AllowDBNull = True
        Me.Columns("DESFAL").MaxLength = 2048
        DESFAL_ = ""
        Me.Columns.Add("GARANT", System.Type.GetType("System.Int16"))
        Me.Columns("GARANT").AllowDBNull = True
        Me.Columns.Add("GARFAC", System.Type.GetType("System.String"))
        Me.Columns("GARFAC").AllowDBNull = True
        Me.Columns("GARFAC").MaxLength = 15
        GARFAC_ = ""
        Me.Columns.Add("GARFEC", System.Type.GetType("System.DateTime"))
        Me.Columns("GARFEC").AllowDBNull = True
        Me.Columns.Add("GARNUM", System.Type.GetType("System.String"))
        Me.Columns("GARNUM").AllowDBNull = True
        Me.Columns("GARNUM").MaxLength = 20
        GARNUM_ = ""
        Me.Columns.Add("GARCOM", System.Type.GetType("System.Int32"))
        Me.Columns("GARCOM").AllowDBNull = True
        Me.Columns.Add("GARFOT", System.Type.GetType("System.Int16"))
        Me.Columns("GARFOT").AllowDBNull = True
        Me.Columns.Add("GARMON", System.Type.GetType("System.Decimal"))
        Me.Columns("GARMON").AllowDBNull = True
        Me.Columns.Add("FECENT", System.Type.GetType("System.DateTime"))
        Me.Columns("FECENT").AllowDBNull = True
        Me.Columns.Add("OBSERV", System.Type.GetType("System.String"))
        Me.Columns("OBSERV").AllowDBNull = True
        Me.Columns("OBSERV").MaxLength = 1024
        OBSERV_ = ""
        Me.Columns.Add("TECNIC", System.Type.GetType("System.Int16"))
        Me.Columns("TECNIC").AllowDBNull = False
        Me.Columns.Add("CODART", System.Type.GetType("System.String"))
        Me.Columns("CODART").AllowDBNull = True
        Me.Columns("CODART").MaxLength = 20
        CODART_ = ""
        Me.Columns.Add("DESCRI", System.Type.GetType("System.String"))
        Me.Columns("DESCRI").AllowDBNull = True
        Me.Columns("DESCRI").MaxLength = 60
        DESCRI_ = ""
        Me.Columns.Add("NUMORI", System.Type.GetType("System.Int32"))
        Me.Columns("NUMORI").AllowDBNull = True
        Me.Columns.Add("NUMSST", System.Type.GetType("System.String"))
        Me.Columns("NUMSST").AllowDBNull = True
        Me.Columns("NUMSST").MaxLength = 10
        NUMSST_ = ""
        Me.Columns.Add("CANUSO", System.Type.GetType("System.Decimal"))
        Me.Columns("CANUSO").AllowDBNull = True
        Me.Columns.Add("NUMASI", System.Type.GetType("System.Int32"))
        Me.Columns("NUMASI").AllowDBNull = True
        Me.Columns.Add("TABLA", System.Type.GetType("System.String"))
        Me.Columns("TABLA").AllowDBNull = True
        Me.Columns("TABLA").MaxLength = 20
        TABLA_ = ""
        Me.Columns.Add("HORENT", System.Type.GetType("System.DateTime"))
        Me.Columns("HORENT").AllowDBNull = True
        Dim keys(0) As DataColumn
        keys(0) = Me.Columns("NUMERO")
        ' Setting PrimaryKey also makes NUMERO unique and non-null within this table.
        Me.PrimaryKey = keys
        ' Each "TF->" entry pairs a table name with a column name in the column's
        ' ExtendedProperties. Six columns get one, and nothing in this class reads them.
        Me.Columns("CODART").ExtendedProperties.Add("TF->ARTICULOS", "CODIGO")
        Me.Columns("TECNIC").ExtendedProperties.Add("TF->TECNICOSOR", "NUMERO")
        Me.Columns("CUENTA").ExtendedProperties.Add("TF->CUENTAS", "NUMINT")
        Me.Columns("SUCORI").ExtendedProperties.Add("TF->DEPOSITOS", "NUMERO")
        Me.Columns("CODMAQ").ExtendedProperties.Add("TF->MAQUINAS", "CODIGO")
        Me.Columns("USUREC").ExtendedProperties.Add("TF->USUARIOS", "NUMERO")
    End Sub

End Class
