' Maps four database tables, one class each, onto public fields paired with the inherited rows and
' columns. Each constructor defines the columns with their types, lengths, nullability and primary
' key. It starts the string fields at an empty string, while numeric and date fields keep their
' type defaults. SetTable copies the fields into one fresh row, and SetProperty copies a row back
' into the fields through NNInt32, NNString and similar helpers. Callers set fields before
' SetTable and load rows before SetProperty. Column names appear in all three methods of a class
' and must match, or the row indexer throws.
Option Strict Off
Option Explicit On

Imports System.Data

Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class CUPONES
    Inherits Tabla

    ''' <summary>
    ''' Each field pairs with the column of the same name minus the underscore. MONTO_, TRANDE_ and
    ''' TRANID_ are value types, so SetTable writes a number into those nullable columns and never
    ''' DBNull.
    ''' </summary>
    Public NUMINT_ As Integer
    Public NUMTAR_ As String
    Public TARJET_ As Int16
    Public AUTORI_ As String
    Public TIPO_ As Int16
    Public MONTO_ As Decimal
    Public TITULA_ As String
    Public TELEFO_ As String
    Public TRANDE_ As Int16
    Public TRANID_ As Integer
    ''' <summary>
    ''' Rows.Clear runs first, so the table always ends with one row. With NUMINT_ = 5 the call
    ''' leaves one row keyed 5. A second call with NUMINT_ = 6 replaces it rather than adding, so
    ''' Rows.Count stays 1 and the key never meets a duplicate.
    ''' </summary>
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim NewR As DataRow
        NewR = NewRow()

        NewR("NUMINT") = NUMINT_
        ' A NUMTAR_ longer than the column's MaxLength of 50 makes this assignment throw. By then
        ' Rows.Clear has already emptied the table, so it is left with no row.
        NewR("NUMTAR") = NUMTAR_
        NewR("TARJET") = TARJET_
        NewR("AUTORI") = AUTORI_
        NewR("TIPO") = TIPO_
        NewR("MONTO") = MONTO_
        NewR("TITULA") = TITULA_
        NewR("TELEFO") = TELEFO_
        NewR("TRANDE") = TRANDE_
        NewR("TRANID") = TRANID_

        Rows.Add(NewR)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' An empty table makes Rows(0) throw and the catch passes the exception on. An
            ' exception partway leaves earlier fields updated and later ones stale.
            If r Is Nothing Then r = Rows(0)

            NUMINT_ = NNInt32(r("NUMINT"))
            NUMTAR_ = NNString(r("NUMTAR"))
            TARJET_ = NNInt16(r("TARJET"))
            AUTORI_ = NNString(r("AUTORI"))
            TIPO_ = NNInt16(r("TIPO"))
            MONTO_ = NNDecimal(r("MONTO"))
            TITULA_ = NNString(r("TITULA"))
            TELEFO_ = NNString(r("TELEFO"))
            TRANDE_ = NNInt16(r("TRANDE"))
            TRANID_ = NNInt32(r("TRANID"))

        Catch ex As Exception
            Throw

        End Try
    End Sub

    ''' <summary>
    ''' Columns are added before PrimaryKey is set because the key array takes column objects that
    ''' already belong to this table.
    ''' </summary>
    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "CUPONES"

        Columns.Add("NUMINT", GetType(System.Int32))
        Columns("NUMINT").AllowDBNull = False
        ' Kept on the column only as metadata under a string key. The column enforces nothing from
        ' it, so only code that reads ExtendedProperties by this exact key sees it.
        Columns("NUMINT").ExtendedProperties.Add("PK->GENERADOR", "GEN_CUP")

        Columns.Add("NUMTAR", GetType(System.String))
        Columns("NUMTAR").AllowDBNull = False
        Columns("NUMTAR").MaxLength = 50
        ' Starting at "" means a fresh instance writes an empty string to this required column
        ' instead of Nothing.
        NUMTAR_ = ""

        Columns.Add("TARJET", GetType(System.Int16))
        Columns("TARJET").AllowDBNull = False

        Columns.Add("AUTORI", GetType(System.String))
        Columns("AUTORI").AllowDBNull = True
        Columns("AUTORI").MaxLength = 50
        AUTORI_ = ""

        Columns.Add("TIPO", GetType(System.Int16))
        Columns("TIPO").AllowDBNull = False

        Columns.Add("MONTO", GetType(System.Decimal))
        ' The column allows nulls, but MONTO_ is a Decimal, so an amount never set is stored as 0.
        Columns("MONTO").AllowDBNull = True

        Columns.Add("TITULA", GetType(System.String))
        Columns("TITULA").AllowDBNull = True
        Columns("TITULA").MaxLength = 40
        TITULA_ = ""

        Columns.Add("TELEFO", GetType(System.String))
        Columns("TELEFO").AllowDBNull = True
        Columns("TELEFO").MaxLength = 40
        TELEFO_ = ""

        Columns.Add("TRANDE", GetType(System.Int16))
        Columns("TRANDE").AllowDBNull = True

        Columns.Add("TRANID", GetType(System.Int32))
        Columns("TRANID").AllowDBNull = True

        ' The array bound is the upper index, so this is a one-element array and NUMINT alone is
        ' the key; Rows.Add rejects a second row with the same NUMINT.
        Dim _k(0) As DataColumn
        _k(0) = Columns("NUMINT")

        PrimaryKey = _k
        ' These entries are metadata like the one on NUMINT, each pairing a string key with the
        ' value "NUMERO".
        Columns("TARJET").ExtendedProperties.Add("TF->TARJETAS", "NUMERO")
        Columns("TIPO").ExtendedProperties.Add("TF->TIPO_PAGO", "NUMERO")

    End Sub
End Class

Public Class CURRENTPC
    Inherits Tabla

    Public MACADD_ As String
    Public NOMBRE_ As String
    Public NOMUSU_ As String
    ''' <summary>
    ''' Date fields left unset hold Date.MinValue, and SetTable writes that date, not DBNull, into
    ''' FECIN, HORIN, FECOUT and HOROUT.
    ''' </summary>
    Public FECIN_ As Date
    Public HORIN_ As Date
    Public FECOUT_ As Date
    Public HOROUT_ As Date
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim NewR As DataRow
        NewR = NewRow()

        NewR("MACADD") = MACADD_
        NewR("NOMBRE") = NOMBRE_
        NewR("NOMUSU") = NOMUSU_
        NewR("FECIN") = FECIN_
        NewR("HORIN") = HORIN_
        NewR("FECOUT") = FECOUT_
        NewR("HOROUT") = HOROUT_

        Rows.Add(NewR)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows(0)

            MACADD_ = NNString(r("MACADD"))
            NOMBRE_ = NNString(r("NOMBRE"))
            NOMUSU_ = NNString(r("NOMUSU"))
            FECIN_ = NNDateTime(r("FECIN"))
            HORIN_ = NNDateTime(r("HORIN"))
            FECOUT_ = NNDateTime(r("FECOUT"))
            HOROUT_ = NNDateTime(r("HOROUT"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "CURRENTPC"

        Columns.Add("MACADD", GetType(System.String))
        Columns("MACADD").AllowDBNull = False
        Columns("MACADD").MaxLength = 20
        MACADD_ = ""

        Columns.Add("NOMBRE", GetType(System.String))
        Columns("NOMBRE").AllowDBNull = False
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        Columns.Add("NOMUSU", GetType(System.String))
        Columns("NOMUSU").AllowDBNull = True
        Columns("NOMUSU").MaxLength = 40
        NOMUSU_ = ""

        Columns.Add("FECIN", GetType(System.DateTime))
        Columns("FECIN").AllowDBNull = True

        Columns.Add("HORIN", GetType(System.DateTime))
        Columns("HORIN").AllowDBNull = True

        Columns.Add("FECOUT", GetType(System.DateTime))
        Columns("FECOUT").AllowDBNull = True

        Columns.Add("HOROUT", GetType(System.DateTime))
        Columns("HOROUT").AllowDBNull = True

        ' _k(1) holds two columns, so the key is the pair MACADD plus NOMBRE. Rows ("A","B") and
        ' ("A","C") may coexist, while a second ("A","B") is rejected.
        Dim _k(1) As DataColumn
        _k(0) = Columns("MACADD")
        _k(1) = Columns("NOMBRE")

        PrimaryKey = _k

    End Sub

End Class

Public Class DESCUENTOS_X_VTA
    Inherits Tabla

    Public NUMINT_ As Integer
    Public RUBRO_ As Int16
    Public SUBRUB_ As Int16
    Public MARCA_ As Int16
    Public CLIENT_ As Integer
    Public STRDES_ As String
    Public PRIORI_ As Int16
    ''' <summary>
    ''' Every field is written, so RUBRO_, SUBRUB_, MARCA_ and CLIENT_ left at 0 go in as 0, which
    ''' these required columns accept.
    ''' </summary>
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim NewR As DataRow
        NewR = NewRow()

        NewR("NUMINT") = NUMINT_
        NewR("RUBRO") = RUBRO_
        NewR("SUBRUB") = SUBRUB_
        NewR("MARCA") = MARCA_
        NewR("CLIENT") = CLIENT_
        NewR("STRDES") = STRDES_
        NewR("PRIORI") = PRIORI_

        Rows.Add(NewR)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows(0)

            NUMINT_ = NNInt32(r("NUMINT"))
            RUBRO_ = NNInt16(r("RUBRO"))
            SUBRUB_ = NNInt16(r("SUBRUB"))
            MARCA_ = NNInt16(r("MARCA"))
            CLIENT_ = NNInt32(r("CLIENT"))
            STRDES_ = NNString(r("STRDES"))
            PRIORI_ = NNInt16(r("PRIORI"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "DESCUENTOS_X_VTA"

        Columns.Add("NUMINT", GetType(System.Int32))
        Columns("NUMINT").AllowDBNull = False

        Columns.Add("RUBRO", GetType(System.Int16))
        Columns("RUBRO").AllowDBNull = False

        Columns.Add("SUBRUB", GetType(System.Int16))
        Columns("SUBRUB").AllowDBNull = False

        Columns.Add("MARCA", GetType(System.Int16))
        Columns("MARCA").AllowDBNull = False

        Columns.Add("CLIENT", GetType(System.Int32))
        Columns("CLIENT").AllowDBNull = False

        Columns.Add("STRDES", GetType(System.String))
        Columns("STRDES").AllowDBNull = True
        Columns("STRDES").MaxLength = 20
        STRDES_ = ""

        Columns.Add("PRIORI", GetType(System.Int16))
        Columns("PRIORI").AllowDBNull = True

        ' Only NUMINT is the key. Two rows with equal RUBRO, SUBRUB, MARCA and CLIENT but
        ' different NUMINT are both allowed.
        Dim _k(0) As DataColumn
        _k(0) = Columns("NUMINT")

        PrimaryKey = _k
    End Sub
End Class

Public Class DESPACHOS
    Inherits Tabla

    Public DESPAC_ As String
    Public FECHA_ As Date
    Public OBSERV_ As String
    Public FOBTOT_ As Decimal
    Public FLETOT_ As Decimal
    Public SEGTOT_ As Decimal
    Public ESTADO_ As Int16
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim NewR As DataRow
        NewR = NewRow()

        NewR("DESPAC") = DESPAC_
        NewR("FECHA") = FECHA_
        NewR("OBSERV") = OBSERV_
        NewR("FOBTOT") = FOBTOT_
        NewR("FLETOT") = FLETOT_
        NewR("SEGTOT") = SEGTOT_
        NewR("ESTADO") = ESTADO_

        Rows.Add(NewR)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows(0)

            DESPAC_ = NNString(r("DESPAC"))
            FECHA_ = NNDateTime(r("FECHA"))
            OBSERV_ = NNString(r("OBSERV"))
            FOBTOT_ = NNDecimal(r("FOBTOT"))
            FLETOT_ = NNDecimal(r("FLETOT"))
            SEGTOT_ = NNDecimal(r("SEGTOT"))
            ESTADO_ = NNInt16(r("ESTADO"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "DESPACHOS"

        Columns.Add("DESPAC", GetType(System.String))
        Columns("DESPAC").AllowDBNull = False
        ' DESPAC is the text primary key, up to 100 characters. Because DESPAC_ starts as "", a
        ' fresh instance's SetTable stores an empty-string key.
        Columns("DESPAC").MaxLength = 100
        DESPAC_ = ""

        Columns.Add("FECHA", GetType(System.DateTime))
        Columns("FECHA").AllowDBNull = True

        Columns.Add("OBSERV", GetType(System.String))
        Columns("OBSERV").AllowDBNull = True
        Columns("OBSERV").MaxLength = 200
        OBSERV_ = ""

        Columns.Add("FOBTOT", GetType(System.Decimal))
        Columns("FOBTOT").AllowDBNull = True

        Columns.Add("FLETOT", GetType(System.Decimal))
        Columns("FLETOT").AllowDBNull = True

        Columns.Add("SEGTOT", GetType(System.Decimal))
        Columns("SEGTOT").AllowDBNull = True

        Columns.Add("ESTADO", GetType(System.Int16))
        Columns("ESTADO").AllowDBNull = False

        Dim _k(0) As DataColumn
        _k(0) = Columns("DESPAC")

        PrimaryKey = _k
        ' ESTADO is required and ESTADO_ starts at 0, so an unset state is stored as 0. The
        ' property added here is metadata only.
        Columns("ESTADO").ExtendedProperties.Add("TF->ESTADOSDESPACHOS", "NUMERO")
    End Sub
End Class
