' Maps one account record between a DataTable schema and a set of public fields, one field per
' column, each named as its column plus a trailing underscore. The constructor builds the schema:
' column types, nullability, string length limits, NUMINT as the primary key, and
' extended-property entries on several columns. SetTable copies the fields into a single new row,
' replacing whatever rows the table held. SetProperty goes the other way, copying one row (by
' default the table's first) back into the fields. Calling SetTable and then SetProperty with no
' argument reads back the row just built and leaves the fields unchanged.
Option Strict Off
Option Explicit On 

Imports Comunes.Enter.Util.Comunes

Public Class CUENTAS
    Inherits Tabla

    ''' <summary>
    ''' Each field's type matches its column's type in the constructor: Integer for Int32, Short for
    ''' Int16, Decimal for Decimal, Date for DateTime and String for String. Adding a column means
    ''' adding a field here, the column in the constructor, and a line in both SetTable and
    ''' SetProperty.
    ''' </summary>
    Public NUMINT_ As Integer
    Public TIPO_ As Short
    Public NUMERO_ As Integer
    Public NOMBRE_ As String
    Public DENOMI_ As String
    Public DOMICI_ As String
    Public BARRIO_ As String
    Public LOCALI_ As Integer
    Public CODPOS_ As String
    Public TELEFO_ As String
    Public FAX_ As String
    Public MOVIL_ As String
    Public MAIL_ As String
    Public WWW_ As String
    Public ZONA_ As Short
    Public REPRES_ As String
    Public ACTIVI_ As Short
    Public IDENTI_ As Short
    Public CUIT_ As String
    Public REGIVA_ As Short
    Public REGIBR_ As Short
    Public REGGAN_ As Short
    Public INGBRU_ As String
    ''' <summary>
    ''' Date fields default to #1/1/0001# and numeric fields to 0, and the constructor leaves them
    ''' so, so a fresh object written by SetTable stores those values rather than DBNull, even in
    ''' nullable columns.
    ''' </summary>
    Public FECALT_ As Date
    Public OBSERV_ As String
    Public CATEGO_ As Short
    Public HABILI_ As Short
    Public CAUSA_ As String
    Public TRANSP_ As String
    Public NROPRO_ As Integer
    Public CONGAN_ As Short
    Public BANCO_ As String
    Public CBU_ As String
    Public RESPON_ As String
    Public PATH_ As String
    Public FECNAC_ As Date
    Public LIMCTA_ As Decimal
    Public MONTO1_ As Decimal
    Public MONTO2_ As Decimal
    Public VENDED_ As Short
    Public CUENTA_ As String
    Public NROCAI_ As String
    Public FECCAI_ As Date
    Public ALIIBR_ As Integer
    Public TEXTO1_ As String
    Public TEXTO2_ As String
    Public NUMER1_ As Integer
    Public NUMER2_ As Integer
    Public FECHA1_ As Date
    Public FECHA2_ As Date
    ''' <summary>
    ''' BOOLE1_ and BOOLE2_ are Short, not Boolean, because their columns are Int16.
    ''' </summary>
    Public BOOLE1_ As Short
    Public BOOLE2_ As Short
    Public MONEDA_ As Short

    Overrides Sub SetTable()
        ' After this the table holds at most one row, so rows present before the call are
        ' discarded. If an assignment below throws, the table is left empty.
        Rows.Clear()
        ' NewRow gives a detached row with the table's schema. All 53 columns are assigned below,
        ' in the same order as the constructor defines them, so none is left at DBNull when the
        ' row is added.
        Dim R As DataRow = Me.NewRow
        R("NUMINT") = Me.NUMINT_
        R("TIPO") = Me.TIPO_
        R("NUMERO") = Me.NUMERO_
        R("NOMBRE") = Me.NOMBRE_
        R("DENOMI") = Me.DENOMI_
        R("DOMICI") = Me.DOMICI_
        R("BARRIO") = Me.BARRIO_
        R("LOCALI") = Me.LOCALI_
        R("CODPOS") = Me.CODPOS_
        R("TELEFO") = Me.TELEFO_
        R("FAX") = Me.FAX_
        R("MOVIL") = Me.MOVIL_
        R("MAIL") = Me.MAIL_
        R("WWW") = Me.WWW_
        R("ZONA") = Me.ZONA_
        R("REPRES") = Me.REPRES_
        R("ACTIVI") = Me.ACTIVI_
        R("IDENTI") = Me.IDENTI_
        R("CUIT") = Me.CUIT_
        R("REGIVA") = Me.REGIVA_
        R("REGIBR") = Me.REGIBR_
        R("REGGAN") = Me.REGGAN_
        R("INGBRU") = Me.INGBRU_
        R("FECALT") = Me.FECALT_
        R("OBSERV") = Me.OBSERV_
        R("CATEGO") = Me.CATEGO_
        R("HABILI") = Me.HABILI_
        R("CAUSA") = Me.CAUSA_
        R("TRANSP") = Me.TRANSP_
        R("NROPRO") = Me.NROPRO_
        R("CONGAN") = Me.CONGAN_
        R("BANCO") = Me.BANCO_
        R("CBU") = Me.CBU_
        R("RESPON") = Me.RESPON_
        R("PATH") = Me.PATH_
        R("FECNAC") = Me.FECNAC_
        R("LIMCTA") = Me.LIMCTA_
        R("MONTO1") = Me.MONTO1_
        R("MONTO2") = Me.MONTO2_
        R("VENDED") = Me.VENDED_
        R("CUENTA") = Me.CUENTA_
        R("NROCAI") = Me.NROCAI_
        R("FECCAI") = Me.FECCAI_
        R("ALIIBR") = Me.ALIIBR_
        R("TEXTO1") = Me.TEXTO1_
        R("TEXTO2") = Me.TEXTO2_
        R("NUMER1") = Me.NUMER1_
        R("NUMER2") = Me.NUMER2_
        R("FECHA1") = Me.FECHA1_
        R("FECHA2") = Me.FECHA2_
        R("BOOLE1") = Me.BOOLE1_
        R("BOOLE2") = Me.BOOLE2_
        R("MONEDA") = Me.MONEDA_
        ' Adding the row applies the table's constraints, including AllowDBNull and the NUMINT
        ' primary key. With only this one row there can be no duplicate key. A new object that
        ' never set NUMINT_ adds a row with key 0.
        Me.Rows.Add(R)
    End Sub

    ''' <summary>
    ''' When r is omitted, row 0 is used, and because r is ByRef the caller's variable is left
    ''' pointing at that row. If the table is empty, Rows(0) throws, the Catch below passes it on
    ''' to the caller, and no field is changed.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                r = Me.Rows(0)
            End If
            ' Fields are assigned one at a time. An exception part way through, such as a missing
            ' column name, leaves the earlier fields already overwritten and the rest unchanged,
            ' and the exception is passed on to the caller.
            Me.NUMINT_ = FuncionesComunes.NNInt32(r("NUMINT"))
            ' Each column is read through the FuncionesComunes helper whose name matches the field
            ' type: NNInt16 for Short, NNInt32 for Integer, NNString, NNDecimal and NNDateTime.
            Me.TIPO_ = FuncionesComunes.NNInt16(r("TIPO"))
            Me.NUMERO_ = FuncionesComunes.NNInt32(r("NUMERO"))
            Me.NOMBRE_ = FuncionesComunes.NNString(r("NOMBRE"))
            Me.DENOMI_ = FuncionesComunes.NNString(r("DENOMI"))
            Me.DOMICI_ = FuncionesComunes.NNString(r("DOMICI"))
            Me.BARRIO_ = FuncionesComunes.NNString(r("BARRIO"))
            Me.LOCALI_ = FuncionesComunes.NNInt32(r("LOCALI"))
            Me.CODPOS_ = FuncionesComunes.NNString(r("CODPOS"))
            Me.TELEFO_ = FuncionesComunes.NNString(r("TELEFO"))
            Me.FAX_ = FuncionesComunes.NNString(r("FAX"))
            Me.MOVIL_ = FuncionesComunes.NNString(r("MOVIL"))
            Me.MAIL_ = FuncionesComunes.NNString(r("MAIL"))
            Me.WWW_ = FuncionesComunes.NNString(r("WWW"))
            Me.ZONA_ = FuncionesComunes.NNInt16(r("ZONA"))
            Me.REPRES_ = FuncionesComunes.NNString(r("REPRES"))
            Me.ACTIVI_ = FuncionesComunes.NNInt16(r("ACTIVI"))
            Me.IDENTI_ = FuncionesComunes.NNInt16(r("IDENTI"))
            Me.CUIT_ = FuncionesComunes.NNString(r("CUIT"))
            Me.REGIVA_ = FuncionesComunes.NNInt16(r("REGIVA"))
            Me.REGIBR_ = FuncionesComunes.NNInt16(r("REGIBR"))
            Me.REGGAN_ = FuncionesComunes.NNInt16(r("REGGAN"))
            Me.INGBRU_ = FuncionesComunes.NNString(r("INGBRU"))
            ' Dates come back from NNDateTime, so the column and field types must stay DateTime
            ' and Date together.
            Me.FECALT_ = FuncionesComunes.NNDateTime(r("FECALT"))
            Me.OBSERV_ = FuncionesComunes.NNString(r("OBSERV"))
            Me.CATEGO_ = FuncionesComunes.NNInt16(r("CATEGO"))
            Me.HABILI_ = FuncionesComunes.NNInt16(r("HABILI"))
            Me.CAUSA_ = FuncionesComunes.NNString(r("CAUSA"))
            Me.TRANSP_ = FuncionesComunes.NNString(r("TRANSP"))
            Me.NROPRO_ = FuncionesComunes.NNInt32(r("NROPRO"))
            Me.CONGAN_ = FuncionesComunes.NNInt16(r("CONGAN"))
            Me.BANCO_ = FuncionesComunes.NNString(r("BANCO"))
            Me.CBU_ = FuncionesComunes.NNString(r("CBU"))
            Me.RESPON_ = FuncionesComunes.NNString(r("RESPON"))
            Me.PATH_ = FuncionesComunes.NNString(r("PATH"))
            Me.FECNAC_ = FuncionesComunes.NNDateTime(r("FECNAC"))
            Me.LIMCTA_ = FuncionesComunes.NNDecimal(r("LIMCTA"))
            Me.MONTO1_ = FuncionesComunes.NNDecimal(r("MONTO1"))
            Me.MONTO2_ = FuncionesComunes.NNDecimal(r("MONTO2"))
            Me.VENDED_ = FuncionesComunes.NNInt16(r("VENDED"))
            Me.CUENTA_ = FuncionesComunes.NNString(r("CUENTA"))
            Me.NROCAI_ = FuncionesComunes.NNString(r("NROCAI"))
            Me.FECCAI_ = FuncionesComunes.NNDateTime(r("FECCAI"))
            Me.ALIIBR_ = FuncionesComunes.NNInt32(r("ALIIBR"))
            Me.TEXTO1_ = FuncionesComunes.NNString(r("TEXTO1"))
            Me.TEXTO2_ = FuncionesComunes.NNString(r("TEXTO2"))
            Me.NUMER1_ = FuncionesComunes.NNInt32(r("NUMER1"))
            Me.NUMER2_ = FuncionesComunes.NNInt32(r("NUMER2"))
            Me.FECHA1_ = FuncionesComunes.NNDateTime(r("FECHA1"))
            Me.FECHA2_ = FuncionesComunes.NNDateTime(r("FECHA2"))
            Me.BOOLE1_ = FuncionesComunes.NNInt16(r("BOOLE1"))
            Me.BOOLE2_ = FuncionesComunes.NNInt16(r("BOOLE2"))
            Me.MONEDA_ = FuncionesComunes.NNInt16(r("MONEDA"))
        Catch ex As Exception
            ' Throw with no operand rethrows the same exception and keeps its original stack
            ' trace.
            Throw

        End Try
    End Sub

    ''' <summary>
    ''' ENr is passed ByRef to the base constructor before any schema work. The schema is then built
    ''' on every new instance, so each CUENTAS object has its own columns.
    ''' </summary>
    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        ' The table name matches the class name.
        TableName = "CUENTAS"
        Columns.Add("NUMINT", Type.GetType("System.Int32"))
        Columns("NUMINT").AllowDBNull = False
        ' The key "PK->GENERADOR" with value "GEN_CTA" is stored on NUMINT's ExtendedProperties.
        ' Nothing in this class reads it.
        Columns("NUMINT").ExtendedProperties.Add("PK->GENERADOR", "GEN_CTA")
        Columns.Add("TIPO", Type.GetType("System.Int16"))
        Columns("TIPO").AllowDBNull = False
        Columns.Add("NUMERO", Type.GetType("System.Int32"))
        Columns("NUMERO").AllowDBNull = False
        Columns.Add("NOMBRE", Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = False
        ' MaxLength is enforced by the DataTable. For example, a 40-character NOMBRE_ is accepted
        ' when SetTable writes it, but a 41-character one raises an exception.
        Columns("NOMBRE").MaxLength = 40
        ' String fields start as "" so that SetTable writes an empty string, not Nothing, for
        ' columns the caller never set.
        NOMBRE_ = ""
        Columns.Add("DENOMI", Type.GetType("System.String"))
        Columns("DENOMI").AllowDBNull = True
        Columns("DENOMI").MaxLength = 40
        DENOMI_ = ""
        Columns.Add("DOMICI", Type.GetType("System.String"))
        Columns("DOMICI").AllowDBNull = True
        Columns("DOMICI").MaxLength = 40
        DOMICI_ = ""
        Columns.Add("BARRIO", Type.GetType("System.String"))
        Columns("BARRIO").AllowDBNull = True
        Columns("BARRIO").MaxLength = 40
        BARRIO_ = ""
        Columns.Add("LOCALI", Type.GetType("System.Int32"))
        Columns("LOCALI").AllowDBNull = False
        Columns.Add("CODPOS", Type.GetType("System.String"))
        Columns("CODPOS").AllowDBNull = True
        Columns("CODPOS").MaxLength = 10
        CODPOS_ = ""
        Columns.Add("TELEFO", Type.GetType("System.String"))
        Columns("TELEFO").AllowDBNull = True
        Columns("TELEFO").MaxLength = 40
        TELEFO_ = ""
        Columns.Add("FAX", Type.GetType("System.String"))
        Columns("FAX").AllowDBNull = True
        Columns("FAX").MaxLength = 40
        FAX_ = ""
        Columns.Add("MOVIL", Type.GetType("System.String"))
        Columns("MOVIL").AllowDBNull = True
        Columns("MOVIL").MaxLength = 40
        MOVIL_ = ""
        Columns.Add("MAIL", Type.GetType("System.String"))
        Columns("MAIL").AllowDBNull = True
        Columns("MAIL").MaxLength = 40
        MAIL_ = ""
        Columns.Add("WWW", Type.GetType("System.String"))
        Columns("WWW").AllowDBNull = True
        Columns("WWW").MaxLength = 40
        WWW_ = ""
        Columns.Add("ZONA", Type.GetType("System.Int16"))
        Columns("ZONA").AllowDBNull = False
        Columns.Add("REPRES", Type.GetType("System.String"))
        Columns("REPRES").AllowDBNull = True
        Columns("REPRES").MaxLength = 40
        REPRES_ = ""
        Columns.Add("ACTIVI", Type.GetType("System.Int16"))
        Columns("ACTIVI").AllowDBNull = False
        Columns.Add("IDENTI", Type.GetType("System.Int16"))
        Columns("IDENTI").AllowDBNull = False
        Columns.Add("CUIT", Type.GetType("System.String"))
        Columns("CUIT").AllowDBNull = True
        ' CUIT allows up to 13 characters.
        Columns("CUIT").MaxLength = 13
        CUIT_ = ""
        Columns.Add("REGIVA", Type.GetType("System.Int16"))
        Columns("REGIVA").AllowDBNull = False
        Columns.Add("REGIBR", Type.GetType("System.Int16"))
        Columns("REGIBR").AllowDBNull = False
        Columns.Add("REGGAN", Type.GetType("System.Int16"))
        Columns("REGGAN").AllowDBNull = False
        Columns.Add("INGBRU", Type.GetType("System.String"))
        Columns("INGBRU").AllowDBNull = True
        Columns("INGBRU").MaxLength = 20
        INGBRU_ = ""
        Columns.Add("FECALT", Type.GetType("System.DateTime"))
        ' FECALT accepts DBNull, but FECALT_ is a Date, so SetTable never writes DBNull here. An
        ' unset field stores #1/1/0001# instead.
        Columns("FECALT").AllowDBNull = True
        Columns.Add("OBSERV", Type.GetType("System.String"))
        Columns("OBSERV").AllowDBNull = True
        Columns("OBSERV").MaxLength = 50
        OBSERV_ = ""
        Columns.Add("CATEGO", Type.GetType("System.Int16"))
        Columns("CATEGO").AllowDBNull = False
        Columns.Add("HABILI", Type.GetType("System.Int16"))
        ' HABILI accepts DBNull, unlike most of the other Int16 columns.
        Columns("HABILI").AllowDBNull = True
        Columns.Add("CAUSA", Type.GetType("System.String"))
        Columns("CAUSA").AllowDBNull = True
        Columns("CAUSA").MaxLength = 50
        CAUSA_ = ""
        Columns.Add("TRANSP", Type.GetType("System.String"))
        Columns("TRANSP").AllowDBNull = True
        Columns("TRANSP").MaxLength = 40
        TRANSP_ = ""
        Columns.Add("NROPRO", Type.GetType("System.Int32"))
        Columns("NROPRO").AllowDBNull = True
        Columns.Add("CONGAN", Type.GetType("System.Int16"))
        Columns("CONGAN").AllowDBNull = False
        Columns.Add("BANCO", Type.GetType("System.String"))
        Columns("BANCO").AllowDBNull = True
        Columns("BANCO").MaxLength = 40
        BANCO_ = ""
        Columns.Add("CBU", Type.GetType("System.String"))
        Columns("CBU").AllowDBNull = True
        Columns("CBU").MaxLength = 25
        CBU_ = ""
        Columns.Add("RESPON", Type.GetType("System.String"))
        Columns("RESPON").AllowDBNull = True
        Columns("RESPON").MaxLength = 40
        RESPON_ = ""
        Columns.Add("PATH", Type.GetType("System.String"))
        Columns("PATH").AllowDBNull = True
        ' PATH, at 200, is the longest string column.
        Columns("PATH").MaxLength = 200
        PATH_ = ""
        Columns.Add("FECNAC", Type.GetType("System.DateTime"))
        Columns("FECNAC").AllowDBNull = True
        Columns.Add("LIMCTA", Type.GetType("System.Decimal"))
        Columns("LIMCTA").AllowDBNull = True
        Columns.Add("MONTO1", Type.GetType("System.Decimal"))
        Columns("MONTO1").AllowDBNull = True
        Columns.Add("MONTO2", Type.GetType("System.Decimal"))
        Columns("MONTO2").AllowDBNull = True
        Columns.Add("VENDED", Type.GetType("System.Int16"))
        Columns("VENDED").AllowDBNull = False
        Columns.Add("CUENTA", Type.GetType("System.String"))
        ' CUENTA is one of the two string columns that reject DBNull, together with NOMBRE. Its
        ' field starts as "" so a fresh object still passes that check.
        Columns("CUENTA").AllowDBNull = False
        Columns("CUENTA").MaxLength = 12
        CUENTA_ = ""
        Columns.Add("NROCAI", Type.GetType("System.String"))
        Columns("NROCAI").AllowDBNull = True
        Columns("NROCAI").MaxLength = 20
        NROCAI_ = ""
        Columns.Add("FECCAI", Type.GetType("System.DateTime"))
        Columns("FECCAI").AllowDBNull = True
        Columns.Add("ALIIBR", Type.GetType("System.Int32"))
        Columns("ALIIBR").AllowDBNull = True
        Columns.Add("TEXTO1", Type.GetType("System.String"))
        Columns("TEXTO1").AllowDBNull = True
        Columns("TEXTO1").MaxLength = 100
        TEXTO1_ = ""
        Columns.Add("TEXTO2", Type.GetType("System.String"))
        Columns("TEXTO2").AllowDBNull = True
        Columns("TEXTO2").MaxLength = 100
        TEXTO2_ = ""
        Columns.Add("NUMER1", Type.GetType("System.Int32"))
        Columns("NUMER1").AllowDBNull = True
        Columns.Add("NUMER2", Type.GetType("System.Int32"))
        Columns("NUMER2").AllowDBNull = True
        Columns.Add("FECHA1", Type.GetType("System.DateTime"))
        Columns("FECHA1").AllowDBNull = True
        Columns.Add("FECHA2", Type.GetType("System.DateTime"))
        Columns("FECHA2").AllowDBNull = True
        Columns.Add("BOOLE1", Type.GetType("System.Int16"))
        Columns("BOOLE1").AllowDBNull = True
        Columns.Add("BOOLE2", Type.GetType("System.Int16"))
        Columns("BOOLE2").AllowDBNull = True
        Columns.Add("MONEDA", Type.GetType("System.Int16"))
        Columns("MONEDA").AllowDBNull = False
        ' ReDim Preserve on the unset array creates a one-element array. This gives a
        ' single-column primary key on NUMINT, which also makes NUMINT unique across any rows the
        ' table holds.
        Dim P() As DataColumn
        ReDim Preserve P(0)
        P(0) = Me.Columns("NUMINT")
        Me.PrimaryKey = P
        ' These entries are added only after every column exists, because Columns with an unknown
        ' name returns Nothing, and calling ExtendedProperties on it would throw. Each key is
        ' "TF->" plus a table name, and each value is a column name.
        Columns("ACTIVI").ExtendedProperties.Add("TF->ACTIVIDADES", "NUMERO")
        Columns("ALIIBR").ExtendedProperties.Add("TF->ALICUOTAS_IBR", "NUMERO")
        Columns("CATEGO").ExtendedProperties.Add("TF->CATEGORIAS", "NUMERO")
        Columns("CONGAN").ExtendedProperties.Add("TF->CONGAN", "NUMERO")
        ' CUENTA is the only entry whose value is "CUENTA" rather than "NUMERO", matching its
        ' string type where the other twelve columns listed here are numeric.
        Columns("CUENTA").ExtendedProperties.Add("TF->PLANCUENTAS", "CUENTA")
        Columns("IDENTI").ExtendedProperties.Add("TF->IDENTIFICADORES", "NUMERO")
        Columns("LOCALI").ExtendedProperties.Add("TF->LOCALIDADES", "NUMERO")
        Columns("REGGAN").ExtendedProperties.Add("TF->REGGAN", "NUMERO")
        Columns("REGIBR").ExtendedProperties.Add("TF->REGIBR", "NUMERO")
        Columns("REGIVA").ExtendedProperties.Add("TF->REGIVA", "NUMERO")
        Columns("TIPO").ExtendedProperties.Add("TF->TIPOCUENTA", "NUMERO")
        Columns("VENDED").ExtendedProperties.Add("TF->VENDEDORES", "NUMERO")
        ' ExtendedProperties.Add throws on a key the column already has, so each column gets at
        ' most one entry with a given key.
        Columns("ZONA").ExtendedProperties.Add("TF->ZONAS", "NUMERO")
    End Sub

End Class
