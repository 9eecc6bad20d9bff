' Represents one MOVNOCONTABLES record as public fields plus a one-row DataTable. The constructor
' defines each column's type, nullability, length limit and name tags. SetTable clears the table
' and writes every field into a new row. SetProperty copies a given row, or the first row, back
' into the same fields through the NN helper for each column type. Both methods address columns by
' name, so the column order set in the constructor does not affect them. A new field, however,
' needs a matching column, a line in SetTable and a line in SetProperty.
Imports System.Data.SqlClient
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Imports Comunes.Enter.Util.Comunes
Imports System.Data

Public Class MOVNOCONTABLES
    Inherits Tabla
    ''' <summary>
    ''' Each public field shadows the column with the same name minus the trailing underscore. The
    ''' date and numeric fields are value types, so they always hold a value even where the column
    ''' allows DBNull.
    ''' </summary>
    Public NUMINT_ As Int32
    Public COMPRO_ As String
    Public NROCOM_ As String
    Public FECHA_ As DateTime
    Public FECVEN_ As DateTime
    Public CTACTE_ As Int32
    Public ATENCI_ As String
    Public MONEDA_ As Int16
    Public TASA_ As Decimal
    Public UNINEG_ As Int16
    Public OBSERV_ As String
    Public ALICU1_ As Decimal
    Public ALICU2_ As Decimal
    Public NETO1_ As Decimal
    Public NETO2_ As Decimal
    Public NOGRAB_ As Decimal
    Public IVA1_ As Decimal
    Public IVA2_ As Decimal
    Public TOTAL_ As Decimal
    Public DESCUE_ As Decimal
    Public STRDES_ As String
    Public PORDES_ As Decimal
    Public FORPAG_ As Int16
    Public LISPRE_ As Int16
    Public FACTOR_ As Decimal
    Public VENDED_ As Int16
    Public RESPON_ As Int16
    Public DEPOSI_ As Int16
    Public NUMORI_ As Int32
    Public DEPORI_ As Int16
    Public FECANU_ As DateTime
    Public ESTADO_ As Int16
    Public NRODES_ As String
    Public IMPINT_ As Decimal

    Public Overrides Sub SetTable()
        ' Because the clear comes first, an exception from any later assignment leaves the table
        ' empty instead of holding the previous row.
        Rows.Clear()

        Dim R As DataRow = Me.NewRow
        R("NUMINT") = NUMINT_
        ' COMPRO allows at most 3 characters. A COMPRO_ of "ABCD" makes this assignment throw an
        ' ArgumentException, so SetTable stops here.
        R("COMPRO") = COMPRO_
        R("NROCOM") = NROCOM_
        R("FECHA") = FECHA_
        R("FECVEN") = FECVEN_
        R("CTACTE") = CTACTE_
        R("ATENCI") = ATENCI_
        R("MONEDA") = MONEDA_
        R("TASA") = TASA_
        R("UNINEG") = UNINEG_
        ' OBSERV is limited to 10240 characters, while COMPRO, NROCOM, STRDES, ATENCI and NRODES
        ' stop at 3, 13, 20, 40 and 40.
        R("OBSERV") = OBSERV_
        R("ALICU1") = ALICU1_
        R("ALICU2") = ALICU2_
        R("NETO1") = NETO1_
        R("NETO2") = NETO2_
        R("NOGRAB") = NOGRAB_
        R("IVA1") = IVA1_
        R("IVA2") = IVA2_
        R("TOTAL") = TOTAL_
        R("DESCUE") = DESCUE_
        R("STRDES") = STRDES_
        R("PORDES") = PORDES_
        R("FORPAG") = FORPAG_
        R("LISPRE") = LISPRE_
        R("FACTOR") = FACTOR_
        R("VENDED") = VENDED_
        R("RESPON") = RESPON_
        R("DEPOSI") = DEPOSI_
        R("NUMORI") = NUMORI_
        R("DEPORI") = DEPORI_
        ' FECANU allows DBNull, yet FECANU_ is a DateTime, so a record that was never given a
        ' value is stored with DateTime's default rather than as null. The same holds for FECHA
        ' and FECVEN.
        R("FECANU") = FECANU_
        R("ESTADO") = ESTADO_
        R("NRODES") = NRODES_
        R("IMPINT") = IMPINT_
        Rows.Add(R)

    End Sub
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        ' Any exception ends loading and reaches the caller. Fields already read keep their
        ' new values and the rest keep their previous ones.
        Try
            ' Because r is passed ByRef, a caller that hands in a variable set to Nothing finds
            ' that variable pointing at Rows(0) afterward.
            If r Is Nothing Then r = Rows(0)
            NUMINT_ = NNInt32(r("NUMINT"))
            COMPRO_ = NNString(r("COMPRO"))
            NROCOM_ = NNString(r("NROCOM"))
            FECHA_ = NNDateTime(r("FECHA"))
            FECVEN_ = NNDateTime(r("FECVEN"))
            CTACTE_ = NNInt32(r("CTACTE"))
            ATENCI_ = NNString(r("ATENCI"))
            MONEDA_ = NNInt16(r("MONEDA"))
            TASA_ = NNDecimal(r("TASA"))
            UNINEG_ = NNInt16(r("UNINEG"))
            OBSERV_ = NNString(r("OBSERV"))
            ALICU1_ = NNDecimal(r("ALICU1"))
            ALICU2_ = NNDecimal(r("ALICU2"))
            NETO1_ = NNDecimal(r("NETO1"))
            NETO2_ = NNDecimal(r("NETO2"))
            NOGRAB_ = NNDecimal(r("NOGRAB"))
            IVA1_ = NNDecimal(r("IVA1"))
            IVA2_ = NNDecimal(r("IVA2"))
            TOTAL_ = NNDecimal(r("TOTAL"))
            DESCUE_ = NNDecimal(r("DESCUE"))
            STRDES_ = NNString(r("STRDES"))
            PORDES_ = NNDecimal(r("PORDES"))
            FORPAG_ = NNInt16(r("FORPAG"))
            LISPRE_ = NNInt16(r("LISPRE"))
            FACTOR_ = NNDecimal(r("FACTOR"))
            VENDED_ = NNInt16(r("VENDED"))
            RESPON_ = NNInt16(r("RESPON"))
            DEPOSI_ = NNInt16(r("DEPOSI"))
            NUMORI_ = NNInt32(r("NUMORI"))
            DEPORI_ = NNInt16(r("DEPORI"))
            FECANU_ = NNDateTime(r("FECANU"))
            ESTADO_ = NNInt16(r("ESTADO"))
            NRODES_ = NNString(r("NRODES"))
            IMPINT_ = NNDecimal(r("IMPINT"))
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "MOVNOCONTABLES"
        Columns.Add("NUMINT", Type.GetType("System.Int32"))
        Columns("NUMINT").AllowDBNull = False
        ' The "PK->GENERADOR" tag attaches the name GEN_NOCON to the key column. Nothing in this
        ' class reads the tag or assigns NUMINT_, so SetTable stores whatever the field holds, 0
        ' if it was never set.
        Columns("NUMINT").ExtendedProperties.Add("PK->GENERADOR", "GEN_NOCON")
        Columns.Add("COMPRO", Type.GetType("System.String"))
        Columns("COMPRO").AllowDBNull = False
        Columns("COMPRO").MaxLength = 3
        ' Each string field is set to "" right after its column is added, so a new object's
        ' SetTable writes empty strings into COMPRO, NROCOM, ATENCI, OBSERV, STRDES and NRODES.
        COMPRO_ = ""
        Columns.Add("NROCOM", Type.GetType("System.String"))
        Columns("NROCOM").AllowDBNull = True
        Columns("NROCOM").MaxLength = 13
        NROCOM_ = ""
        Columns.Add("FECHA", Type.GetType("System.DateTime"))
        Columns("FECHA").AllowDBNull = True
        Columns.Add("FECVEN", Type.GetType("System.DateTime"))
        Columns("FECVEN").AllowDBNull = True
        Columns.Add("CTACTE", Type.GetType("System.Int32"))
        Columns("CTACTE").AllowDBNull = False
        Columns.Add("ATENCI", Type.GetType("System.String"))
        Columns("ATENCI").AllowDBNull = True
        Columns("ATENCI").MaxLength = 40
        ATENCI_ = ""
        Columns.Add("MONEDA", Type.GetType("System.Int16"))
        Columns("MONEDA").AllowDBNull = True
        Columns.Add("TASA", Type.GetType("System.Decimal"))
        Columns("TASA").AllowDBNull = True
        Columns.Add("UNINEG", Type.GetType("System.Int16"))
        Columns("UNINEG").AllowDBNull = True
        Columns.Add("OBSERV", Type.GetType("System.String"))
        Columns("OBSERV").AllowDBNull = True
        Columns("OBSERV").MaxLength = 10240
        OBSERV_ = ""
        Columns.Add("ALICU1", Type.GetType("System.Decimal"))
        Columns("ALICU1").AllowDBNull = True
        Columns.Add("ALICU2", Type.GetType("System.Decimal"))
        Columns("ALICU2").AllowDBNull = True
        Columns.Add("NETO1", Type.GetType("System.Decimal"))
        Columns("NETO1").AllowDBNull = True
        Columns.Add("NETO2", Type.GetType("System.Decimal"))
        Columns("NETO2").AllowDBNull = True
        Columns.Add("NOGRAB", Type.GetType("System.Decimal"))
        Columns("NOGRAB").AllowDBNull = True
        Columns.Add("IVA1", Type.GetType("System.Decimal"))
        Columns("IVA1").AllowDBNull = True
        Columns.Add("IVA2", Type.GetType("System.Decimal"))
        Columns("IVA2").AllowDBNull = True
        Columns.Add("TOTAL", Type.GetType("System.Decimal"))
        Columns("TOTAL").AllowDBNull = True
        Columns.Add("DESCUE", Type.GetType("System.Decimal"))
        Columns("DESCUE").AllowDBNull = True
        Columns.Add("STRDES", Type.GetType("System.String"))
        Columns("STRDES").AllowDBNull = True
        Columns("STRDES").MaxLength = 20
        STRDES_ = ""
        Columns.Add("PORDES", Type.GetType("System.Decimal"))
        Columns("PORDES").AllowDBNull = True
        Columns.Add("FORPAG", Type.GetType("System.Int16"))
        Columns("FORPAG").AllowDBNull = True
        Columns.Add("LISPRE", Type.GetType("System.Int16"))
        Columns("LISPRE").AllowDBNull = True
        Columns.Add("FACTOR", Type.GetType("System.Decimal"))
        Columns("FACTOR").AllowDBNull = True
        Columns.Add("VENDED", Type.GetType("System.Int16"))
        Columns("VENDED").AllowDBNull = True
        Columns.Add("RESPON", Type.GetType("System.Int16"))
        ' NUMINT, COMPRO, CTACTE, RESPON, DEPOSI and ESTADO are the only columns that reject
        ' DBNull. Every other column here accepts it.
        Columns("RESPON").AllowDBNull = False
        Columns.Add("DEPOSI", Type.GetType("System.Int16"))
        Columns("DEPOSI").AllowDBNull = False
        Columns.Add("NUMORI", Type.GetType("System.Int32"))
        Columns("NUMORI").AllowDBNull = True
        Columns.Add("DEPORI", Type.GetType("System.Int16"))
        Columns("DEPORI").AllowDBNull = True
        Columns.Add("FECANU", Type.GetType("System.DateTime"))
        Columns("FECANU").AllowDBNull = True
        Columns.Add("ESTADO", Type.GetType("System.Int16"))
        Columns("ESTADO").AllowDBNull = False
        Columns.Add("NRODES", Type.GetType("System.String"))
        Columns("NRODES").AllowDBNull = True
        Columns("NRODES").MaxLength = 40
        NRODES_ = ""
        Columns.Add("IMPINT", Type.GetType("System.Decimal"))
        Columns("IMPINT").AllowDBNull = True

        Dim K() As DataColumn
        ReDim Preserve K(0)
        K(0) = Columns("NUMINT")
        ' The key is NUMINT alone. MOVOBRAS tags its NUMMOV column with this table's name and
        ' NUMINT, so this key is the column those records name.
        PrimaryKey = K

        ' Each "TF->" tag pairs a column with a table name and a column name. Eight columns carry
        ' one, and MONEDA, UNINEG, NUMORI and DEPORI have none.
        Columns("FORPAG").ExtendedProperties.Add("TF->FORPAGOS", "NUMERO")
        Columns("LISPRE").ExtendedProperties.Add("TF->LISTAPRECIOS", "NUMERO")
        Columns("VENDED").ExtendedProperties.Add("TF->VENDEDORES", "NUMERO")
        Columns("ESTADO").ExtendedProperties.Add("TF->ESTADOSNOCON", "NUMERO")
        Columns("COMPRO").ExtendedProperties.Add("TF->COMPROBANTES", "CODIGO")
        Columns("CTACTE").ExtendedProperties.Add("TF->CUENTAS", "NUMINT")
        Columns("DEPOSI").ExtendedProperties.Add("TF->DEPOSITOS", "NUMERO")
        Columns("RESPON").ExtendedProperties.Add("TF->USUARIOS", "NUMERO")
    End Sub
End Class
