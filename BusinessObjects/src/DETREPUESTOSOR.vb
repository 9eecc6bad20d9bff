' Holds one DETREPUESTOSOR record as public fields and as a DataTable whose columns, key and link
' entries the constructor defines. SetTable turns the fields into the table's only row, and
' SetProperty copies a row back into the fields. Both calls work only after the constructor has
' added the columns. ARTICU and ORDREP carry TF entries naming ARTICULOS and ORDEN_REPARACION.
Imports BusinessObjects
Imports Comunes.Enter.Util.Comunes

Public Class DETREPUESTOSOR
    Inherits Tabla
    Public NUMERO_ As Int32
    Public ORDREP_ As Int32
    Public CANTID_ As Int32
    Public ARTICU_ As String
    Public PRECIO_ As Decimal
    Public NOMART_ As String

    ''' <summary>
    ''' Each call discards earlier rows. If ARTICU_ is over 20 characters, its assignment throws
    ''' before Rows.Add, and the table is left cleared and empty rather than holding part of a row.
    ''' CANTID and PRECIO get 0, not DBNull, when their fields were never set.
    ''' </summary>
    Public Overrides Sub SetTable()
        Me.Rows.Clear()
        Dim r As DataRow = NewRow()
        r("NUMERO") = NUMERO_
        r("ORDREP") = ORDREP_
        r("CANTID") = CANTID_
        r("ARTICU") = ARTICU_
        r("PRECIO") = PRECIO_
        r("NOMART") = NOMART_
        Me.Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' With no row given, the first row is read and returned through ByRef. Any failed read
            ' is passed on to the caller, and later fields keep their old values.
            If r Is Nothing Then r = Rows(0)
            NUMERO_ = NNInt32(r("NUMERO"))
            ORDREP_ = NNInt32(r("ORDREP"))
            CANTID_ = NNInt32(r("CANTID"))
            ARTICU_ = NNString(r("ARTICU"))
            PRECIO_ = NNDecimal(r("PRECIO"))
            NOMART_ = NNString(r("NOMART"))
        Catch m As Exception
            Throw
        End Try
    End Sub
    'CUstomizada Por Tablas
    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "DETREPUESTOSOR"

        Columns.Add("NUMERO", System.Type.GetType("System.Int32"))
        Columns("NUMERO").AllowDBNull = False
        Columns("NUMERO").ExtendedProperties.Add("PK->GENERADOR", "GEN_DET_REPUESTOSOR")
        Columns.Add("ORDREP", System.Type.GetType("System.Int32"))
        Columns("ORDREP").AllowDBNull = True
        Columns.Add("CANTID", System.Type.GetType("System.Int32"))
        Columns("CANTID").AllowDBNull = True
        Columns.Add("ARTICU", System.Type.GetType("System.String"))
        Columns("ARTICU").AllowDBNull = True
        Columns("ARTICU").MaxLength = 20
        ARTICU_ = ""
        Columns.Add("PRECIO", System.Type.GetType("System.Decimal"))
        Columns("PRECIO").AllowDBNull = True
        Columns.Add("NOMART", System.Type.GetType("System.String"))
        Columns("NOMART").AllowDBNull = True
        Columns("NOMART").MaxLength = 250
        NOMART_ = ""
        ' NUMERO is the only key. Like the TF entries below, the PK->GENERADOR entry on it is only
        ' stored in ExtendedProperties, and nothing in this class reads it back.
        Dim PrimaryKeys(0) As DataColumn
        PrimaryKeys(0) = Columns("NUMERO")
        PrimaryKey = PrimaryKeys


        Columns("ARTICU").ExtendedProperties.Add("TF->ARTICULOS", "CODIGO")
        Columns("ORDREP").ExtendedProperties.Add("TF->ORDEN_REPARACION", "NUMERO")
    End Sub
End Class
