' Holds one company record in public fields and moves it to and from a one-row DataTable whose
' schema the constructor builds. SetTable clears the table and adds one row made from the fields.
' SetProperty copies a row's columns back into the fields, using row 0 by default. Both methods
' reach columns by name, so they only work on columns the constructor has added. Six integer code
' columns carry extended-property tags, and nothing in this class reads them.
Imports System.Data
Imports Comunes.Enter.Util.Comunes

Public Class EMPRESAS
    Inherits Tabla


    ''' <summary>
    ''' Each field matches the column of the same name without the trailing underscore, and has that
    ''' column's type, so SetTable stores it as it is.
    ''' </summary>
    Public NUMERO_ As Int16
    Public NOMBRE_ As String
    Public DENOMI_ As String
    Public DOMICI_ As String
    Public BARRIO_ As String
    Public LOCALI_ As Int32
    Public CODPOS_ As String
    Public TELEFO_ As String
    Public FAX_ As String
    Public MAIL_ As String
    Public WWW_ As String
    Public REPRES_ As String
    Public IDENTI_ As Int16
    Public CUIT_ As String
    Public REGIVA_ As Int16
    Public REGIBR_ As Int16
    Public REGGAN_ As Int16
    Public CONGAN_ As Int16
    Public INGBRU_ As String
    Public MUNICI_ As String
    ''' <summary>
    ''' A DateTime can't be Nothing, so although FECALT allows nulls, SetTable always writes a date,
    ''' and a field never set writes DateTime's default value.
    ''' </summary>
    Public FECALT_ As DateTime
    Public OBSERV_ As String
    Public HABILI_ As Int16
    Public CAUSA_ As String


    ''' <summary>
    ''' Rebuilds the table so it holds exactly one row made from the current fields.
    ''' </summary>
    Public Overrides Sub SetTable()
        ' Rows are cleared before any value is set. If an assignment below throws, for example a
        ' 41-character NOMBRE_ against its limit of 40, the exception reaches the caller and the
        ' table is left with no rows.
        Rows.Clear()
        Dim uRow As DataRow = NewRow()
        uRow("NUMERO") = NUMERO_
        uRow("NOMBRE") = NOMBRE_
        uRow("DENOMI") = DENOMI_
        uRow("DOMICI") = DOMICI_
        uRow("BARRIO") = BARRIO_
        uRow("LOCALI") = LOCALI_
        uRow("CODPOS") = CODPOS_
        uRow("TELEFO") = TELEFO_
        uRow("FAX") = FAX_
        uRow("MAIL") = MAIL_
        uRow("WWW") = WWW_
        uRow("REPRES") = REPRES_
        uRow("IDENTI") = IDENTI_
        uRow("CUIT") = CUIT_
        uRow("REGIVA") = REGIVA_
        uRow("REGIBR") = REGIBR_
        uRow("REGGAN") = REGGAN_
        uRow("CONGAN") = CONGAN_
        uRow("INGBRU") = INGBRU_
        uRow("MUNICI") = MUNICI_
        uRow("FECALT") = FECALT_
        uRow("OBSERV") = OBSERV_
        uRow("HABILI") = HABILI_
        uRow("CAUSA") = CAUSA_
        ' The row joins the table only here, and since the table was just cleared, its NUMERO
        ' can't clash with another row's key.
        Rows.Add(uRow)
    End Sub

    ''' <summary>
    ''' Fields are filled in column order. An exception stops the method partway and is passed to
    ''' the caller, so earlier fields are updated while later ones keep their old values.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                ' Passing Nothing reads row 0 and returns it through ByRef. An empty table raises
                ' an exception to the caller.
                r = Rows.Item(0)
            End If

            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
            DENOMI_ = NNString(r("DENOMI"))
            DOMICI_ = NNString(r("DOMICI"))
            BARRIO_ = NNString(r("BARRIO"))
            LOCALI_ = NNInt32(r("LOCALI"))
            CODPOS_ = NNString(r("CODPOS"))
            TELEFO_ = NNString(r("TELEFO"))
            FAX_ = NNString(r("FAX"))
            MAIL_ = NNString(r("MAIL"))
            WWW_ = NNString(r("WWW"))
            REPRES_ = NNString(r("REPRES"))
            IDENTI_ = NNInt16(r("IDENTI"))
            CUIT_ = NNString(r("CUIT"))
            REGIVA_ = NNInt16(r("REGIVA"))
            REGIBR_ = NNInt16(r("REGIBR"))
            REGGAN_ = NNInt16(r("REGGAN"))
            CONGAN_ = NNInt16(r("CONGAN"))
            INGBRU_ = NNString(r("INGBRU"))
            MUNICI_ = NNString(r("MUNICI"))
            FECALT_ = NNDateTime(r("FECALT"))
            OBSERV_ = NNString(r("OBSERV"))
            HABILI_ = NNInt16(r("HABILI"))
            CAUSA_ = NNString(r("CAUSA"))
        Catch exSet As Exception
            Throw
        End Try


    End Sub

    ''' <summary>
    ''' Builds the schema: each column's type, whether it may hold DBNull and, for strings, a
    ''' maximum length, then the key and the tags. The Entorno argument is only passed to the base
    ''' constructor.
    ''' </summary>
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)


        TableName = "EMPRESAS"

        Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False

        Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = False
        Columns("NOMBRE").MaxLength = 40
        ' String fields start as empty strings, so SetTable on a new object writes "" rather than
        ' Nothing. Numeric fields start at 0.
        NOMBRE_ = ""

        Columns.Add("DENOMI", System.Type.GetType("System.String"))
        Columns("DENOMI").AllowDBNull = True
        Columns("DENOMI").MaxLength = 40
        DENOMI_ = ""

        Columns.Add("DOMICI", System.Type.GetType("System.String"))
        Columns("DOMICI").AllowDBNull = True
        Columns("DOMICI").MaxLength = 40
        DOMICI_ = ""

        Columns.Add("BARRIO", System.Type.GetType("System.String"))
        Columns("BARRIO").AllowDBNull = True
        Columns("BARRIO").MaxLength = 40
        BARRIO_ = ""

        ' LOCALI is the only Int32 column, and its field and SetProperty's NNInt32 call use the
        ' same width.
        Columns.Add("LOCALI", System.Type.GetType("System.Int32"))
        Columns("LOCALI").AllowDBNull = False

        Columns.Add("CODPOS", System.Type.GetType("System.String"))
        Columns("CODPOS").AllowDBNull = True
        ' Length limits differ by column: CODPOS takes 10 characters, CUIT 13, INGBRU and MUNICI
        ' 20, OBSERV and CAUSA 50, and the other strings 40.
        Columns("CODPOS").MaxLength = 10
        CODPOS_ = ""

        Columns.Add("TELEFO", System.Type.GetType("System.String"))
        Columns("TELEFO").AllowDBNull = True
        Columns("TELEFO").MaxLength = 40
        TELEFO_ = ""

        Columns.Add("FAX", System.Type.GetType("System.String"))
        Columns("FAX").AllowDBNull = True
        Columns("FAX").MaxLength = 40
        FAX_ = ""

        Columns.Add("MAIL", System.Type.GetType("System.String"))
        Columns("MAIL").AllowDBNull = True
        Columns("MAIL").MaxLength = 40
        MAIL_ = ""

        Columns.Add("WWW", System.Type.GetType("System.String"))
        Columns("WWW").AllowDBNull = True
        Columns("WWW").MaxLength = 40
        WWW_ = ""

        Columns.Add("REPRES", System.Type.GetType("System.String"))
        Columns("REPRES").AllowDBNull = True
        Columns("REPRES").MaxLength = 40
        REPRES_ = ""

        Columns.Add("IDENTI", System.Type.GetType("System.Int16"))
        Columns("IDENTI").AllowDBNull = False

        Columns.Add("CUIT", System.Type.GetType("System.String"))
        Columns("CUIT").AllowDBNull = True
        Columns("CUIT").MaxLength = 13
        CUIT_ = ""

        Columns.Add("REGIVA", System.Type.GetType("System.Int16"))
        Columns("REGIVA").AllowDBNull = False

        Columns.Add("REGIBR", System.Type.GetType("System.Int16"))
        Columns("REGIBR").AllowDBNull = False

        Columns.Add("REGGAN", System.Type.GetType("System.Int16"))
        Columns("REGGAN").AllowDBNull = False

        Columns.Add("CONGAN", System.Type.GetType("System.Int16"))
        Columns("CONGAN").AllowDBNull = False

        Columns.Add("INGBRU", System.Type.GetType("System.String"))
        Columns("INGBRU").AllowDBNull = True
        Columns("INGBRU").MaxLength = 20
        INGBRU_ = ""

        Columns.Add("MUNICI", System.Type.GetType("System.String"))
        Columns("MUNICI").AllowDBNull = True
        Columns("MUNICI").MaxLength = 20
        MUNICI_ = ""

        Columns.Add("FECALT", System.Type.GetType("System.DateTime"))
        Columns("FECALT").AllowDBNull = True


        Columns.Add("OBSERV", System.Type.GetType("System.String"))
        Columns("OBSERV").AllowDBNull = True
        Columns("OBSERV").MaxLength = 50
        OBSERV_ = ""

        Columns.Add("HABILI", System.Type.GetType("System.Int16"))
        ' HABILI allows nulls, but its field is Int16, so SetTable always stores a number here.
        Columns("HABILI").AllowDBNull = True

        Columns.Add("CAUSA", System.Type.GetType("System.String"))
        Columns("CAUSA").AllowDBNull = True
        Columns("CAUSA").MaxLength = 50
        CAUSA_ = ""


        ' ReDim Preserve on an unset array creates a one-element array to hold the key column.
        Dim pk() As DataColumn
        ReDim Preserve pk(0)
        pk(0) = Columns("NUMERO")
        ' The primary key makes NUMERO unique in the table, so adding a second row with the same
        ' NUMERO throws a ConstraintException.
        PrimaryKey = pk

        ' Each tag pairs the text after "TF->" with "NUMERO", which is also this table's key
        ' column name. Adding the same key twice to one column throws.
        Columns("CONGAN").ExtendedProperties.Add("TF->CONGAN", "NUMERO")
        Columns("IDENTI").ExtendedProperties.Add("TF->IDENTIFICADORES", "NUMERO")
        Columns("LOCALI").ExtendedProperties.Add("TF->LOCALIDADES", "NUMERO")
        Columns("REGGAN").ExtendedProperties.Add("TF->REGGAN", "NUMERO")
        Columns("REGIBR").ExtendedProperties.Add("TF->REGIBR", "NUMERO")
        Columns("REGIVA").ExtendedProperties.Add("TF->REGIVA", "NUMERO")




    End Sub

End Class
