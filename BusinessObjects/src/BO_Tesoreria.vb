' Each class below holds one table's record in two forms: as public fields whose names end in an
' underscore, and as rows of the DataTable it inherits through Tabla. The constructor fixes the
' column schema (types, nullability and string lengths), the primary key, and extended properties
' on some columns that name another table and column. SetTable copies the fields into the table as
' its only row. SetProperty copies a row, the first one by default, back into the fields. A caller
' therefore either sets the fields and then calls SetTable, or loads rows and then calls
' SetProperty. The NN conversion helpers come from the imported FuncionesComunes module.
Imports Comunes.Enter.Util.Comunes.FuncionesComunes

#Region "CUEBANCOS"
''' <summary>
''' Bank-account record keyed by NUMERO alone; the constructor tags BANCO, CUENTA, MONEDA and TIPO
''' with links to other tables.
''' </summary>
Public Class CUEBANCOS
    Inherits Tabla

#Region " Propiedades "

    Public NUMERO_ As Short
    Public CTABAN_ As String
    Public TIPO_ As Short
    Public MONEDA_ As Short
    Public BANCO_ As Short
    Public SUCURS_ As Short
    Public SUCNOM_ As String
    Public DOMICI_ As String
    Public TELEFO_ As String
    Public FAX_ As String
    Public CONTAC_ As String
    Public MAIL_ As String
    Public CUENTA_ As String
    Public TRANDE_ As Short
    Public TRANID_ As Integer

#End Region

#Region " FillRow"

    ''' <summary>
    ''' Clearing first means the table ends with exactly one row however many it held, so any rows
    ''' loaded earlier are dropped. Rows.Add checks the constructor's schema: for example, a CTABAN_
    ''' of 41 characters exceeds MaxLength 40 and makes Rows.Add throw, which leaves the table empty
    ''' because the clear already ran.
    ''' </summary>
    Public Overrides Sub SetTable()
        Rows.Clear()

        Dim nr As DataRow = Me.NewRow

        nr.Item("NUMERO") = NUMERO_
        nr.Item("CTABAN") = CTABAN_
        nr.Item("TIPO") = TIPO_
        nr.Item("MONEDA") = MONEDA_
        nr.Item("BANCO") = BANCO_
        nr.Item("SUCURS") = SUCURS_
        nr.Item("SUCNOM") = SUCNOM_
        nr.Item("DOMICI") = DOMICI_
        nr.Item("TELEFO") = TELEFO_
        nr.Item("FAX") = FAX_
        nr.Item("CONTAC") = CONTAC_
        nr.Item("MAIL") = MAIL_
        nr.Item("CUENTA") = CUENTA_
        nr.Item("TRANDE") = TRANDE_
        nr.Item("TRANID") = TRANID_

        Rows.Add(nr)
    End Sub

#End Region

#Region " SetProperty"

    ''' <summary>
    ''' Because r is ByRef, a caller who passes a variable holding Nothing gets that variable set to
    ''' the first row; when the argument is omitted, the assignment only reaches a temporary.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' On an empty table, Rows(0) throws and the Catch below passes the exception on to the
            ' caller. A failure partway through leaves the earlier fields
            ' updated and the later ones unchanged.
            If r Is Nothing Then r = Me.Rows(0)
            NUMERO_ = NNInt16(r.Item("NUMERO"))
            CTABAN_ = NNString(r.Item("CTABAN"))
            TIPO_ = NNInt16(r.Item("TIPO"))
            MONEDA_ = NNInt16(r.Item("MONEDA"))
            BANCO_ = NNInt16(r.Item("BANCO"))
            SUCURS_ = NNInt16(r.Item("SUCURS"))
            SUCNOM_ = NNString(r.Item("SUCNOM"))
            DOMICI_ = NNString(r.Item("DOMICI"))
            TELEFO_ = NNString(r.Item("TELEFO"))
            FAX_ = NNString(r.Item("FAX"))
            CONTAC_ = NNString(r.Item("CONTAC"))
            MAIL_ = NNString(r.Item("MAIL"))
            CUENTA_ = NNString(r.Item("CUENTA"))
            TRANDE_ = NNInt16(r.Item("TRANDE"))
            TRANID_ = NNInt32(r.Item("TRANID"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The column names added here must match the keys used in SetTable and SetProperty; a column
    ''' renamed only here makes nr.Item throw ArgumentException at run time.
    ''' </summary>
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "CUEBANCOS"
        Me.Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Me.Columns.Item("NUMERO").AllowDBNull = False
        Me.Columns.Add("CTABAN", System.Type.GetType("System.String"))
        Me.Columns.Item("CTABAN").AllowDBNull = False
        Me.Columns.Item("CTABAN").MaxLength = 40
        ' Starting strings at "" rather than Nothing gives SetTable a non-null value to write even
        ' for a field never assigned; CTABAN and CUENTA both disallow DBNull.
        CTABAN_ = ""
        Me.Columns.Add("TIPO", System.Type.GetType("System.Int16"))
        Me.Columns.Item("TIPO").AllowDBNull = False
        Me.Columns.Add("MONEDA", System.Type.GetType("System.Int16"))
        Me.Columns.Item("MONEDA").AllowDBNull = False
        Me.Columns.Add("BANCO", System.Type.GetType("System.Int16"))
        Me.Columns.Item("BANCO").AllowDBNull = False
        Me.Columns.Add("SUCURS", System.Type.GetType("System.Int16"))
        Me.Columns.Item("SUCURS").AllowDBNull = True
        Me.Columns.Add("SUCNOM", System.Type.GetType("System.String"))
        Me.Columns.Item("SUCNOM").AllowDBNull = True
        Me.Columns.Item("SUCNOM").MaxLength = 40
        SUCNOM_ = ""
        Me.Columns.Add("DOMICI", System.Type.GetType("System.String"))
        Me.Columns.Item("DOMICI").AllowDBNull = True
        Me.Columns.Item("DOMICI").MaxLength = 40
        DOMICI_ = ""
        Me.Columns.Add("TELEFO", System.Type.GetType("System.String"))
        Me.Columns.Item("TELEFO").AllowDBNull = True
        Me.Columns.Item("TELEFO").MaxLength = 40
        TELEFO_ = ""
        Me.Columns.Add("FAX", System.Type.GetType("System.String"))
        Me.Columns.Item("FAX").AllowDBNull = True
        Me.Columns.Item("FAX").MaxLength = 40
        FAX_ = ""
        Me.Columns.Add("CONTAC", System.Type.GetType("System.String"))
        Me.Columns.Item("CONTAC").AllowDBNull = True
        Me.Columns.Item("CONTAC").MaxLength = 40
        CONTAC_ = ""
        Me.Columns.Add("MAIL", System.Type.GetType("System.String"))
        Me.Columns.Item("MAIL").AllowDBNull = True
        Me.Columns.Item("MAIL").MaxLength = 50
        MAIL_ = ""
        Me.Columns.Add("CUENTA", System.Type.GetType("System.String"))
        Me.Columns.Item("CUENTA").AllowDBNull = False
        ' CUENTA is limited to 12 characters, the same limit CTACAJA sets on CTACAJ, and both are
        ' tagged against PLANCUENTAS.CUENTA.
        Me.Columns.Item("CUENTA").MaxLength = 12
        CUENTA_ = ""
        Me.Columns.Add("TRANDE", System.Type.GetType("System.Int16"))
        Me.Columns.Item("TRANDE").AllowDBNull = True
        Me.Columns.Add("TRANID", System.Type.GetType("System.Int32"))
        Me.Columns.Item("TRANID").AllowDBNull = True

        ' In Visual Basic, PK(0) declares a one-element array because the bound is the upper
        ' index. Setting PrimaryKey also makes NUMERO unique, so a second row with the same NUMERO
        ' is rejected when added.
        Dim PK(0) As DataColumn
        PK(0) = Me.Columns("NUMERO")
        Me.PrimaryKey = PK


        ' Each tag's key names another table after "TF->", and its value gives the column there
        ' that this column's values refer to; here BANCO values match BANCOS.NUMERO. Nothing in
        ' this file reads these tags.
        Columns.Item("BANCO").ExtendedProperties.Add("TF->BANCOS", "NUMERO")

        Columns.Item("CUENTA").ExtendedProperties.Add("TF->PLANCUENTAS", "CUENTA")

        Columns.Item("MONEDA").ExtendedProperties.Add("TF->MONEDAS", "NUMERO")

        Columns.Item("TIPO").ExtendedProperties.Add("TF->TIPOCUEBANCO", "NUMERO")

    End Sub

End Class
#End Region

#Region "CTACAJA"
''' <summary>
''' Links an account code to a cash box number; both columns are required and together form the key.
''' </summary>
Public Class CTACAJA
    Inherits Tabla

#Region " Propiedades "

    Public CTACAJ_ As String
    Public CAJA_ As Short

#End Region

#Region " FillRow"

    Public Overrides Sub SetTable()
        Rows.Clear()

        Dim nr As DataRow = Me.NewRow

        nr.Item("CTACAJ") = CTACAJ_
        nr.Item("CAJA") = CAJA_

        Rows.Add(nr)
    End Sub

#End Region

#Region " SetProperty"

    ''' <summary>
    ''' This follows the same pattern as the other SetProperty methods: the first row is used when
    ''' no row is given, and on an empty table Rows(0) throws out to the caller.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Me.Rows(0)
            CTACAJ_ = NNString(r.Item("CTACAJ"))
            CAJA_ = NNInt16(r.Item("CAJA"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "CTACAJA"
        Me.Columns.Add("CTACAJ", System.Type.GetType("System.String"))
        Me.Columns.Item("CTACAJ").AllowDBNull = False
        Me.Columns.Item("CTACAJ").MaxLength = 12
        CTACAJ_ = ""
        Me.Columns.Add("CAJA", System.Type.GetType("System.Int16"))
        Me.Columns.Item("CAJA").AllowDBNull = False

        ' PK(1) holds two columns, so uniqueness applies to the pair: the same CTACAJ code may
        ' appear with CAJA 1 and with CAJA 2, but not twice with CAJA 1.
        Dim PK(1) As DataColumn
        PK(0) = Me.Columns("CTACAJ")
        PK(1) = Me.Columns("CAJA")
        Me.PrimaryKey = PK

        Columns.Item("CAJA").ExtendedProperties.Add("TF->CAJAS", "NUMERO")

        Columns.Item("CTACAJ").ExtendedProperties.Add("TF->PLANCUENTAS", "CUENTA")

    End Sub

End Class

#End Region

#Region "COTIZACIONES"
''' <summary>
''' Exchange-rate record for a currency on a date, with an optional second currency in RESPEC.
''' </summary>
Public Class COTIZACIONES
    Inherits Tabla

#Region " Propiedades "

    Public MONEDA_ As Short
    ''' <summary>
    ''' An unassigned Date field holds Date.MinValue, and SetTable writes it unchanged, since FECHA
    ''' accepts any DateTime.
    ''' </summary>
    Public FECHA_ As Date
    Public TASA_ As Decimal
    Public RESPEC_ As Short

#End Region

#Region " FillRow"

    Public Overrides Sub SetTable()
        Rows.Clear()

        Dim nr As DataRow = Me.NewRow

        nr.Item("MONEDA") = MONEDA_
        nr.Item("FECHA") = FECHA_
        nr.Item("TASA") = TASA_
        nr.Item("RESPEC") = RESPEC_

        Rows.Add(nr)
    End Sub

#End Region

#Region " SetProperty"

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Me.Rows(0)
            MONEDA_ = NNInt16(r.Item("MONEDA"))
            FECHA_ = NNDateTime(r.Item("FECHA"))
            ' TASA is read as Decimal, so a rate keeps its exact decimal digits rather than
            ' passing through a floating-point type.
            TASA_ = NNDecimal(r.Item("TASA"))
            RESPEC_ = NNInt16(r.Item("RESPEC"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "COTIZACIONES"
        Me.Columns.Add("MONEDA", System.Type.GetType("System.Int16"))
        Me.Columns.Item("MONEDA").AllowDBNull = False
        Me.Columns.Add("FECHA", System.Type.GetType("System.DateTime"))
        Me.Columns.Item("FECHA").AllowDBNull = False
        Me.Columns.Add("TASA", System.Type.GetType("System.Decimal"))
        Me.Columns.Item("TASA").AllowDBNull = False
        Me.Columns.Add("RESPEC", System.Type.GetType("System.Int16"))
        Me.Columns.Item("RESPEC").AllowDBNull = True

        ' The key (MONEDA, FECHA) allows one TASA per currency per DateTime value. FECHA compares
        ' as a full DateTime, so the same day with two different times gives two distinct keys.
        Dim PK(1) As DataColumn
        PK(0) = Me.Columns("MONEDA")
        PK(1) = Me.Columns("FECHA")
        Me.PrimaryKey = PK

        Columns.Item("MONEDA").ExtendedProperties.Add("TF->MONEDAS", "NUMERO")

        ' RESPEC points at the same MONEDAS table as MONEDA, so one rate row refers to two
        ' currencies; only RESPEC may be DBNull.
        Columns.Item("RESPEC").ExtendedProperties.Add("TF->MONEDAS", "NUMERO")

    End Sub

End Class
#End Region

#Region "CONCEPTOSOR"
''' <summary>
''' Numbered concept with an optional name and price, keyed by NUMERO.
''' </summary>
Public Class CONCEPTOSOR
    Inherits Tabla

#Region " Propiedades "

    Public NUMERO_ As Short
    Public NOMBRE_ As String
    Public PRECIO_ As Decimal

#End Region

#Region " FillRow"

    Public Overrides Sub SetTable()
        Rows.Clear()

        Dim nr As DataRow = Me.NewRow

        nr.Item("NUMERO") = NUMERO_
        nr.Item("NOMBRE") = NOMBRE_
        nr.Item("PRECIO") = PRECIO_

        Rows.Add(nr)
    End Sub

#End Region

#Region " SetProperty"

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Me.Rows(0)
            NUMERO_ = NNInt16(r.Item("NUMERO"))
            NOMBRE_ = NNString(r.Item("NOMBRE"))
            PRECIO_ = NNDecimal(r.Item("PRECIO"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "CONCEPTOSOR"
        Me.Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Me.Columns.Item("NUMERO").AllowDBNull = False
        Me.Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Me.Columns.Item("NOMBRE").AllowDBNull = True
        Me.Columns.Item("NOMBRE").MaxLength = 40
        NOMBRE_ = ""
        Me.Columns.Add("PRECIO", System.Type.GetType("System.Decimal"))
        ' PRECIO allows DBNull in the table, but the field is a Decimal, so SetTable always writes
        ' a number: 0 when the field was never set.
        Me.Columns.Item("PRECIO").AllowDBNull = True

        Dim PK(0) As DataColumn
        PK(0) = Me.Columns("NUMERO")
        Me.PrimaryKey = PK

    End Sub

End Class
#End Region

#Region "CONCEPTOS_CASH"
''' <summary>
''' Cash concept record whose key is the integer NUMINT rather than the text CODIGO.
''' </summary>
Public Class CONCEPTOS_CASH
    Inherits Tabla

#Region " Propiedades "

    Public CODIGO_ As String
    Public DESCRI_ As String
    Public TIPO_ As Short
    Public GRUPO_ As Short
    Public FECHA_ As Date
    Public FORMUL_ As String
    Public NUMINT_ As Integer

#End Region

#Region " FillRow"

    ''' <summary>
    ''' FECHA and FORMUL allow DBNull, yet this method always writes the field values, so an unset
    ''' date becomes Date.MinValue and an unset formula becomes "" rather than DBNull.
    ''' </summary>
    Public Overrides Sub SetTable()
        Rows.Clear()

        Dim nr As DataRow = Me.NewRow

        nr.Item("CODIGO") = CODIGO_
        nr.Item("DESCRI") = DESCRI_
        nr.Item("TIPO") = TIPO_
        nr.Item("GRUPO") = GRUPO_
        nr.Item("FECHA") = FECHA_
        nr.Item("FORMUL") = FORMUL_
        nr.Item("NUMINT") = NUMINT_

        Rows.Add(nr)
    End Sub

#End Region

#Region " SetProperty"

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Me.Rows(0)
            CODIGO_ = NNString(r.Item("CODIGO"))
            DESCRI_ = NNString(r.Item("DESCRI"))
            TIPO_ = NNInt16(r.Item("TIPO"))
            GRUPO_ = NNInt16(r.Item("GRUPO"))
            FECHA_ = NNDateTime(r.Item("FECHA"))
            FORMUL_ = NNString(r.Item("FORMUL"))
            NUMINT_ = NNInt32(r.Item("NUMINT"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "CONCEPTOS_CASH"
        Me.Columns.Add("CODIGO", System.Type.GetType("System.String"))
        Me.Columns.Item("CODIGO").AllowDBNull = False
        Me.Columns.Item("CODIGO").MaxLength = 10
        CODIGO_ = ""
        Me.Columns.Add("DESCRI", System.Type.GetType("System.String"))
        Me.Columns.Item("DESCRI").AllowDBNull = True
        Me.Columns.Item("DESCRI").MaxLength = 40
        DESCRI_ = ""
        Me.Columns.Add("TIPO", System.Type.GetType("System.Int16"))
        Me.Columns.Item("TIPO").AllowDBNull = False
        Me.Columns.Add("GRUPO", System.Type.GetType("System.Int16"))
        Me.Columns.Item("GRUPO").AllowDBNull = False
        Me.Columns.Add("FECHA", System.Type.GetType("System.DateTime"))
        Me.Columns.Item("FECHA").AllowDBNull = True
        Me.Columns.Add("FORMUL", System.Type.GetType("System.String"))
        Me.Columns.Item("FORMUL").AllowDBNull = True
        ' FORMUL is the longest text column in this file, at 200 characters; a longer FORMUL_
        ' makes SetTable fail at Rows.Add.
        Me.Columns.Item("FORMUL").MaxLength = 200
        FORMUL_ = ""
        Me.Columns.Add("NUMINT", System.Type.GetType("System.Int32"))
        Me.Columns.Item("NUMINT").AllowDBNull = False

        ' Because the key is NUMINT, several rows can share one CODIGO as long as their NUMINT
        ' values differ.
        Dim PK(0) As DataColumn
        PK(0) = Me.Columns("NUMINT")
        Me.PrimaryKey = PK


        ' CODIGO, GRUPO and TIPO each refer to a separate lookup table, with CODIGO matching by
        ' text code and the other two by NUMERO.
        Columns.Item("CODIGO").ExtendedProperties.Add("TF->CODIGOS_CASH", "CODIGO")

        Columns.Item("GRUPO").ExtendedProperties.Add("TF->GRUPO_CASH", "NUMERO")

        Columns.Item("TIPO").ExtendedProperties.Add("TF->TIPO_CASH", "NUMERO")

    End Sub

End Class
#End Region

#Region "CONGAN"
''' <summary>
''' Number-and-name record keyed by NUMERO; unlike CONCEPTOSOR, its NOMBRE column disallows DBNull.
''' </summary>
Public Class CONGAN
    Inherits Tabla

#Region " Propiedades "

    Public NUMERO_ As Short
    Public NOMBRE_ As String

#End Region

#Region " FillRow"

    Public Overrides Sub SetTable()
        Rows.Clear()

        Dim nr As DataRow = Me.NewRow

        nr.Item("NUMERO") = NUMERO_
        nr.Item("NOMBRE") = NOMBRE_

        Rows.Add(nr)
    End Sub

#End Region

#Region " SetProperty"

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Me.Rows(0)
            NUMERO_ = NNInt16(r.Item("NUMERO"))
            NOMBRE_ = NNString(r.Item("NOMBRE"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "CONGAN"
        Me.Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Me.Columns.Item("NUMERO").AllowDBNull = False
        Me.Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        ' With AllowDBNull False, a row loaded from elsewhere must carry a name, while SetTable
        ' satisfies the rule through the "" default below.
        Me.Columns.Item("NOMBRE").AllowDBNull = False
        Me.Columns.Item("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        ' A single-column key on NUMERO, built the same way as in CUEBANCOS and CONCEPTOSOR.
        Dim PK(0) As DataColumn
        PK(0) = Me.Columns("NUMERO")
        Me.PrimaryKey = PK

    End Sub

End Class
#End Region
