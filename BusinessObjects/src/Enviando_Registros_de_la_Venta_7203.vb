' Each class here mirrors one database table as a Tabla holding a single working row. The
' constructor defines the schema: column types, whether each column accepts DBNull, string length
' limits, the primary key, and ExtendedProperties tags that pair a column with another table's
' name and column. Callers construct an instance and then go one of two ways. They can fill the
' public fields and call SetTable, which rebuilds the table as one row from those fields. Or they
' can load rows and call SetProperty, which copies a row, by default the first, back into the
' fields through the FuncionesComunes NN helpers.
Imports Comunes.Enter.Util.Comunes

'''<summary>
'''Comentarios internacionales.
'''</summary>
Public Class INTERNACIONAL
    Inherits Tabla

    '''<summary>
    ''' Codigo de comentario.
    '''</summary>
    Public CODIGO_ As String

    '''<summary>
    ''' Numero del pais.
    '''</summary>
    Public PAIS_ As Int16

    '''<summary>
    ''' Valor.
    '''</summary>
    Public VALOR_ As String

    ''' <summary>
    ''' Rebuilds the table as exactly one row holding the current field values. Every column
    ''' receives its field's value, so a nullable column gets "" or 0 rather than DBNull.
    ''' </summary>
    Public Overrides Sub SetTable()
        ' Clearing first means that repeated calls replace the row instead of adding one. After
        ' the clear, the new row cannot collide with an old key.
        Rows.Clear()
        Dim newRow As DataRow = Me.NewRow()
        ' ADO.NET checks MaxLength when a value is assigned, so a CODIGO_ longer than 100
        ' characters throws here, before the row is ever added.
        newRow("CODIGO") = CODIGO_
        newRow("PAIS") = PAIS_
        newRow("VALOR") = VALOR_
        ' Adding the row applies the AllowDBNull rules set up in New. CODIGO_ starts as "", not
        ' Nothing, so a fresh instance passes the non-null check on CODIGO.
        Rows.Add(newRow)
    End Sub 'SetTable

    ''' <summary>
    ''' Copies one row's values back into the fields. Because r is ByRef, a caller that passes a
    ''' variable holding Nothing gets that variable set to the first row.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' If r is Nothing and the table has no rows, Rows.Item(0) throws. The Catch only
            ' rethrows, so the caller sees the original exception.
            If r Is Nothing Then r = Rows.Item(0)
            CODIGO_ = FuncionesComunes.NNString(r("CODIGO"))
            ' Conversion happens field by field, so an exception here leaves CODIGO_ already
            ' overwritten while PAIS_ and VALOR_ keep their old values.
            PAIS_ = FuncionesComunes.NNInt16(r("PAIS"))
            VALOR_ = FuncionesComunes.NNString(r("VALOR"))
        Catch ex As Exception
            Throw
        End Try
    End Sub 'SetProperty

    ''' <summary>
    ''' The Entorno goes to the Tabla base. The rest of the constructor fixes the schema that
    ''' SetTable and SetProperty rely on.
    ''' </summary>
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "INTERNACIONAL"

        Columns.Add("CODIGO", Type.GetType("System.String"))
        Columns("CODIGO").AllowDBNull = False
        Columns("CODIGO").MaxLength = 100
        CODIGO_ = ""

        Columns.Add("PAIS", Type.GetType("System.Int16"))
        Columns("PAIS").AllowDBNull = False


        Columns.Add("VALOR", Type.GetType("System.String"))
        Columns("VALOR").AllowDBNull = True
        Columns("VALOR").MaxLength = 1024
        VALOR_ = ""

        ' The key array starts with one slot for CODIGO. ReDim Preserve then grows it to two slots
        ' while keeping CODIGO, giving the key (CODIGO, PAIS). For example, rows ("A", 1) and
        ' ("A", 2) may coexist in the table, but two ("A", 1) rows may not.
        Dim _key(0) As DataColumn
        _key(0) = Columns("CODIGO")
        ReDim Preserve _key(1)
        _key(1) = Columns("PAIS")
        PrimaryKey = _key

        ' Tags PAIS with the PAISES table and its NUMERO column. Nothing in this class reads the
        ' tag.
        Columns("PAIS").ExtendedProperties.Add("TF->PAISES", "NUMERO")

    End Sub


End Class 'INTERNACIONAL

'''<summary>
'''ITEMS
'''</summary>
Public Class ITEMS
    Inherits Tabla

    '''<summary>
    '''Numero del item.
    '''</summary>
    Public NUMERO_ As Int16

    '''<summary>
    '''Codigo del item.
    '''</summary>
    Public CODIGO_ As Int16

    '''<summary>
    '''Nombre del Item.
    '''</summary>
    Public NOMBRE_ As String

    ''' <summary>
    ''' Uses the same one-row rebuild as INTERNACIONAL. For example, a new ITEMS with only NUMERO_ =
    ''' 5 set produces a row (5, 0, ""), because CODIGO_ defaults to 0 and NOMBRE_ starts as "".
    ''' </summary>
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim newRow As DataRow = Me.NewRow()
        newRow("NUMERO") = NUMERO_
        newRow("CODIGO") = CODIGO_
        newRow("NOMBRE") = NOMBRE_
        Rows.Add(newRow)
    End Sub 'SetTable

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' When r is Nothing, the first row is used. That is the row SetTable leaves behind.
            If r Is Nothing Then r = Rows.Item(0)
            NUMERO_ = FuncionesComunes.NNInt16(r("NUMERO"))
            CODIGO_ = FuncionesComunes.NNInt16(r("CODIGO"))
            NOMBRE_ = FuncionesComunes.NNString(r("NOMBRE"))
        Catch ex As Exception
            Throw
        End Try
    End Sub 'SetProperty

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "ITEMS"

        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False

        Columns.Add("CODIGO", Type.GetType("System.Int16"))
        ' CODIGO accepts DBNull in the schema. SetTable, however, always writes the Int16 field,
        ' so only rows loaded by other means can hold DBNull here.
        Columns("CODIGO").AllowDBNull = True

        Columns.Add("NOMBRE", Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = True
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        Dim _key(0) As DataColumn
        _key(0) = Columns("NUMERO")
        ' NUMERO alone is the key, so two rows with the same NUMERO cannot be in the table
        ' together.
        PrimaryKey = _key

    End Sub

End Class 'ITEMS

'''<summary>
'''Letras para identificar los distintos tipos de Comprobantes.
'''</summary>
Public Class LETRAS
    Inherits Tabla

    ''' <summary>
    ''' EMITE_ and RECIBE_ together form the key, and LETRA_ holds the single character stored for
    ''' that pair.
    ''' </summary>
    Public EMITE_ As Int16

    Public RECIBE_ As Int16

    Public LETRA_ As String

    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim newRow As DataRow = Me.NewRow()
        newRow("EMITE") = EMITE_
        newRow("RECIBE") = RECIBE_
        newRow("LETRA") = LETRA_
        Rows.Add(newRow)
    End Sub 'SetTable

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' The fields are read in the same order SetTable writes them.
            If r Is Nothing Then r = Rows.Item(0)
            EMITE_ = FuncionesComunes.NNInt16(r("EMITE"))
            RECIBE_ = FuncionesComunes.NNInt16(r("RECIBE"))
            LETRA_ = FuncionesComunes.NNString(r("LETRA"))
        Catch ex As Exception
            Throw
        End Try
    End Sub 'SetProperty

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "LETRAS"

        Columns.Add("EMITE", Type.GetType("System.Int16"))
        Columns("EMITE").AllowDBNull = False

        Columns.Add("RECIBE", Type.GetType("System.Int16"))
        Columns("RECIBE").AllowDBNull = False

        Columns.Add("LETRA", Type.GetType("System.String"))
        Columns("LETRA").AllowDBNull = False
        ' A LETRA_ of more than one character, such as "AB", throws when SetTable assigns it. An
        ' empty LETRA_ is stored as "" and is not rejected as DBNull.
        Columns("LETRA").MaxLength = 1
        LETRA_ = ""

        ' The composite key (EMITE, RECIBE) allows one LETRA per ordered pair. For example, (1, 2)
        ' and (2, 1) are distinct keys.
        Dim _key(0) As DataColumn
        _key(0) = Columns("EMITE")
        ReDim Preserve _key(1)
        _key(1) = Columns("RECIBE")
        PrimaryKey = _key


        ' Both columns carry the same REGIVA and NUMERO tag, so each of the two values is paired
        ' with that table and column.
        Columns("EMITE").ExtendedProperties.Add("TF->REGIVA", "NUMERO")
        Columns("RECIBE").ExtendedProperties.Add("TF->REGIVA", "NUMERO")

    End Sub


End Class 'LETRAS

Public Class LISTAPRECIOS
    Inherits Tabla

    Public NUMERO_ As Int16
    Public DESCRI_ As String
    Public CATEGO_ As Int16
    ''' <summary>
    ''' FACTOR_ is a Decimal so that SetTable stores it in the Decimal column as is. SetProperty
    ''' reads it back through NNDecimal.
    ''' </summary>
    Public FACTOR_ As Decimal
    Public DIAVEN_ As Int32
    Public FACSUB_ As Int16

    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim newRow As DataRow = Me.NewRow()
        newRow("NUMERO") = NUMERO_
        newRow("DESCRI") = DESCRI_
        newRow("CATEGO") = CATEGO_
        ' FACTOR, DIAVEN and FACSUB all accept DBNull, but these assignments always write the
        ' numeric field, which defaults to 0.
        newRow("FACTOR") = FACTOR_
        newRow("DIAVEN") = DIAVEN_
        newRow("FACSUB") = FACSUB_
        Rows.Add(newRow)
    End Sub 'SetTable

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows.Item(0)
            NUMERO_ = FuncionesComunes.NNInt16(r("NUMERO"))
            DESCRI_ = FuncionesComunes.NNString(r("DESCRI"))
            CATEGO_ = FuncionesComunes.NNInt16(r("CATEGO"))
            ' Each NN helper matches its field's type: NNDecimal here, NNInt32 for DIAVEN, and
            ' NNInt16 for the rest.
            FACTOR_ = FuncionesComunes.NNDecimal(r("FACTOR"))
            DIAVEN_ = FuncionesComunes.NNInt32(r("DIAVEN"))
            FACSUB_ = FuncionesComunes.NNInt16(r("FACSUB"))
        Catch ex As Exception
            Throw
        End Try
    End Sub 'SetProperty

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "LISTAPRECIOS"

        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False

        Columns.Add("DESCRI", Type.GetType("System.String"))
        Columns("DESCRI").AllowDBNull = True
        Columns("DESCRI").MaxLength = 40
        DESCRI_ = ""

        Columns.Add("CATEGO", Type.GetType("System.Int16"))
        Columns("CATEGO").AllowDBNull = True

        Columns.Add("FACTOR", Type.GetType("System.Decimal"))
        Columns("FACTOR").AllowDBNull = True

        Columns.Add("DIAVEN", Type.GetType("System.Int32"))
        Columns("DIAVEN").AllowDBNull = True

        Columns.Add("FACSUB", Type.GetType("System.Int16"))
        Columns("FACSUB").AllowDBNull = True

        Dim _key(0) As DataColumn
        _key(0) = Columns("NUMERO")
        PrimaryKey = _key

        ' Only CATEGO is tagged, pointing at CATEGORIAS and its NUMERO column. The other numeric
        ' columns carry no tag.
        Columns("CATEGO").ExtendedProperties.Add("TF->CATEGORIAS", "NUMERO")

    End Sub

End Class 'LISTAPRECIOS

Public Class LOCALIDADES
    Inherits Tabla

    ''' <summary>
    ''' NUMERO_ is Int32, while PROVIN_ and PAIS_ are Int16. Each matches the type of its column in
    ''' New.
    ''' </summary>
    Public NUMERO_ As Int32
    Public NOMBRE_ As String
    Public CODPOS_ As String
    Public PROVIN_ As Int16
    Public PAIS_ As Int16

    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim newRow As DataRow = Me.NewRow()
        newRow("NUMERO") = NUMERO_
        newRow("NOMBRE") = NOMBRE_
        newRow("CODPOS") = CODPOS_
        newRow("PROVIN") = PROVIN_
        newRow("PAIS") = PAIS_
        Rows.Add(newRow)
    End Sub 'SetTable

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows.Item(0)
            NUMERO_ = FuncionesComunes.NNInt32(r("NUMERO"))
            NOMBRE_ = FuncionesComunes.NNString(r("NOMBRE"))
            CODPOS_ = FuncionesComunes.NNString(r("CODPOS"))
            PROVIN_ = FuncionesComunes.NNInt16(r("PROVIN"))
            PAIS_ = FuncionesComunes.NNInt16(r("PAIS"))
        Catch ex As Exception
            Throw
        End Try
    End Sub 'SetProperty

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "LOCALIDADES"

        Columns.Add("NUMERO", Type.GetType("System.Int32"))
        Columns("NUMERO").AllowDBNull = False

        Columns.Add("NOMBRE", Type.GetType("System.String"))
        ' NOMBRE rejects DBNull, and NOMBRE_ starts as "". A fresh instance therefore passes the
        ' check, and the name stays limited to 40 characters.
        Columns("NOMBRE").AllowDBNull = False
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        Columns.Add("CODPOS", Type.GetType("System.String"))
        Columns("CODPOS").AllowDBNull = True
        Columns("CODPOS").MaxLength = 10
        CODPOS_ = ""

        Columns.Add("PROVIN", Type.GetType("System.Int16"))
        Columns("PROVIN").AllowDBNull = False

        Columns.Add("PAIS", Type.GetType("System.Int16"))
        Columns("PAIS").AllowDBNull = False

        Dim _key(0) As DataColumn
        _key(0) = Columns("NUMERO")
        PrimaryKey = _key

        ' PAIS and PROVIN are tagged separately, with PAISES and with PROVINCIAS, both on their
        ' NUMERO column.
        Columns("PAIS").ExtendedProperties.Add("TF->PAISES", "NUMERO")
        Columns("PROVIN").ExtendedProperties.Add("TF->PROVINCIAS", "NUMERO")
    End Sub

End Class 'LOCALIDADES

Public Class LOGS
    Inherits Tabla

    Public NUMERO_ As Int32
    Public CASOUS_ As String
    ''' <summary>
    ''' FECHA_ is a DateTime and starts at its default value. SetTable therefore writes that value
    ''' when the field was never set, which satisfies the non-null rule on FECHA.
    ''' </summary>
    Public FECHA_ As DateTime
    Public HORA_ As String
    Public USUARI_ As Int16
    Public PKNUME_ As Int32
    Public PKTEXT_ As String
    Public OBSERV_ As String
    Public WINUSE_ As String
    Public WINNET_ As String

    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim newRow As DataRow = Me.NewRow()
        newRow("NUMERO") = NUMERO_
        newRow("CASOUS") = CASOUS_
        newRow("FECHA") = FECHA_
        newRow("HORA") = HORA_
        newRow("USUARI") = USUARI_
        newRow("PKNUME") = PKNUME_
        newRow("PKTEXT") = PKTEXT_
        newRow("OBSERV") = OBSERV_
        newRow("WINUSE") = WINUSE_
        newRow("WINNET") = WINNET_
        Rows.Add(newRow)
    End Sub 'SetTable

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' With no argument, SetProperty reads the single row that SetTable builds. The whole
            ' log entry is reloaded from it.
            If r Is Nothing Then r = Rows.Item(0)

            NUMERO_ = FuncionesComunes.NNInt32(r("NUMERO"))
            CASOUS_ = FuncionesComunes.NNString(r("CASOUS"))
            FECHA_ = FuncionesComunes.NNDateTime(r("FECHA"))
            HORA_ = FuncionesComunes.NNString(r("HORA"))
            USUARI_ = FuncionesComunes.NNInt16(r("USUARI"))
            PKNUME_ = FuncionesComunes.NNInt32(r("PKNUME"))
            PKTEXT_ = FuncionesComunes.NNString(r("PKTEXT"))
            OBSERV_ = FuncionesComunes.NNString(r("OBSERV"))
            WINUSE_ = FuncionesComunes.NNString(r("WINUSE"))
            WINNET_ = FuncionesComunes.NNString(r("WINNET"))
        Catch ex As Exception
            Throw
        End Try
    End Sub 'SetProperty

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "LOGS"

        Columns.Add("NUMERO", Type.GetType("System.Int32"))
        Columns("NUMERO").AllowDBNull = False
        ' Tags the key column with GEN_LOGS under PK->GENERADOR. This class never assigns NUMERO_
        ' itself, so SetTable writes whatever the field holds, which is 0 on a fresh instance.
        Columns("NUMERO").ExtendedProperties.Add("PK->GENERADOR", "GEN_LOGS")


        Columns.Add("CASOUS", Type.GetType("System.String"))
        Columns("CASOUS").AllowDBNull = False
        Columns("CASOUS").MaxLength = 10
        CASOUS_ = ""

        Columns.Add("FECHA", Type.GetType("System.DateTime"))
        Columns("FECHA").AllowDBNull = False

        Columns.Add("HORA", Type.GetType("System.String"))
        ' HORA is kept as a string of up to 16 characters, separate from the DateTime in FECHA.
        Columns("HORA").AllowDBNull = True ' Opcional
        Columns("HORA").MaxLength = 16
        HORA_ = ""

        Columns.Add("USUARI", Type.GetType("System.Int16"))
        Columns("USUARI").AllowDBNull = False

        Columns.Add("PKNUME", Type.GetType("System.Int32"))
        Columns("PKNUME").AllowDBNull = True ' Opcional

        Columns.Add("PKTEXT", Type.GetType("System.String"))
        Columns("PKTEXT").AllowDBNull = True
        Columns("PKTEXT").MaxLength = 20
        PKTEXT_ = ""

        Columns.Add("OBSERV", Type.GetType("System.String"))
        Columns("OBSERV").AllowDBNull = True
        ' OBSERV allows up to 10000 characters, far more than the other text columns here. Longer
        ' text throws when SetTable assigns it.
        Columns("OBSERV").MaxLength = 10000
        OBSERV_ = ""

        Columns.Add("WINUSE", Type.GetType("System.String"))
        Columns("WINUSE").AllowDBNull = True
        Columns("WINUSE").MaxLength = 20
        WINUSE_ = ""

        Columns.Add("WINNET", Type.GetType("System.String"))
        Columns("WINNET").AllowDBNull = True
        Columns("WINNET").MaxLength = 20
        WINNET_ = ""

        Dim _key(0) As DataColumn
        _key(0) = Columns("NUMERO")
        PrimaryKey = _key


        ' CASOUS is tagged with USECASE and its CODIGO column, matching the string type of CASOUS.
        ' USUARI is tagged with USUARIOS and NUMERO.
        Columns("CASOUS").ExtendedProperties.Add("TF->USECASE", "CODIGO")
        Columns("USUARI").ExtendedProperties.Add("TF->USUARIOS", "NUMERO")

    End Sub


End Class 'LOGS

Public Class MAQUINAS
    Inherits Tabla

    Public CODIGO_ As String
    Public DESCRI_ As String
    Public MODELO_ As Int16
    Public TIPO_ As Int16

    ''' <summary>
    ''' Uses the same one-row rebuild as the other classes. CODIGO_ is a string key, so an empty one
    ''' is still accepted as non-null.
    ''' </summary>
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim newRow As DataRow = Me.NewRow()
        newRow("CODIGO") = CODIGO_
        newRow("DESCRI") = DESCRI_
        newRow("MODELO") = MODELO_
        newRow("TIPO") = TIPO_
        Rows.Add(newRow)
    End Sub 'SetTable

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows.Item(0)


            CODIGO_ = FuncionesComunes.NNString(r("CODIGO"))
            DESCRI_ = FuncionesComunes.NNString(r("DESCRI"))
            MODELO_ = FuncionesComunes.NNInt16(r("MODELO"))
            TIPO_ = FuncionesComunes.NNInt16(r("TIPO"))
        Catch ex As Exception
            Throw
        End Try
    End Sub 'SetProperty

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "MAQUINAS"

        Columns.Add("CODIGO", Type.GetType("System.String"))
        Columns("CODIGO").AllowDBNull = False
        ' CODIGO allows up to 20 characters here, while MATERIALES limits its CODIGO to 10.
        Columns("CODIGO").MaxLength = 20
        CODIGO_ = ""

        Columns.Add("DESCRI", Type.GetType("System.String"))
        Columns("DESCRI").AllowDBNull = True
        Columns("DESCRI").MaxLength = 60
        DESCRI_ = ""

        Columns.Add("MODELO", Type.GetType("System.Int16"))
        Columns("MODELO").AllowDBNull = True

        Columns.Add("TIPO", Type.GetType("System.Int16"))
        Columns("TIPO").AllowDBNull = True

        Dim _key(0) As DataColumn
        _key(0) = Columns("CODIGO")
        PrimaryKey = _key

        ' MODELO and TIPO are tagged with two different tables, MODELO and TIPOMAQUINAS, both on
        ' their NUMERO column.
        Columns("MODELO").ExtendedProperties.Add("TF->MODELO", "NUMERO")
        Columns("TIPO").ExtendedProperties.Add("TF->TIPOMAQUINAS", "NUMERO")
    End Sub

End Class 'MAQUINAS

Public Class MARCA
    Inherits Tabla

    Public NUMERO_ As Int32
    Public NOMBRE_ As String

    ''' <summary>
    ''' Builds a two-column row. NOMBRE_ starts as "", so it is never written as Nothing on a fresh
    ''' instance.
    ''' </summary>
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim newRow As DataRow = Me.NewRow()
        newRow("NUMERO") = NUMERO_
        newRow("NOMBRE") = NOMBRE_
        Rows.Add(newRow)
    End Sub 'SetTable

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows.Item(0)

            ' NUMERO_ is read with NNInt32, matching its Int32 column, unlike the Int16 keys in
            ' ITEMS and LISTAPRECIOS.
            NUMERO_ = FuncionesComunes.NNInt32(r("NUMERO"))
            NOMBRE_ = FuncionesComunes.NNString(r("NOMBRE"))

        Catch ex As Exception
            Throw
        End Try
    End Sub 'SetProperty

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "MARCA"

        Columns.Add("NUMERO", Type.GetType("System.Int32"))
        Columns("NUMERO").AllowDBNull = False

        Columns.Add("NOMBRE", Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = True
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        Dim _key(0) As DataColumn
        _key(0) = Columns("NUMERO")
        PrimaryKey = _key

    End Sub 'New

End Class 'MARCA

Public Class MATERIALES
    Inherits Tabla

    Public CODIGO_ As String
    Public DESCRI_ As String
    Public RUBRO_ As Int16
    Public UNIDAD_ As Int16
    ''' <summary>
    ''' COSTO_ and FECHA_ are a Decimal and a DateTime. Their columns accept DBNull, but SetTable
    ''' writes the field defaults, 0 and the default DateTime, when the fields are never set.
    ''' </summary>
    Public COSTO_ As Decimal
    Public FECHA_ As DateTime

    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim newRow As DataRow = Me.NewRow()
        newRow("CODIGO") = CODIGO_
        newRow("DESCRI") = DESCRI_
        newRow("RUBRO") = RUBRO_
        newRow("UNIDAD") = UNIDAD_
        newRow("COSTO") = COSTO_
        newRow("FECHA") = FECHA_
        Rows.Add(newRow)
    End Sub 'SetTable


    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' Falls back to the first row, as in the other classes. An empty table throws there,
            ' and the Catch passes the exception on unchanged.
            If r Is Nothing Then r = Rows.Item(0)

            CODIGO_ = FuncionesComunes.NNString(r("CODIGO"))
            DESCRI_ = FuncionesComunes.NNString(r("DESCRI"))
            RUBRO_ = FuncionesComunes.NNInt16(r("RUBRO"))
            UNIDAD_ = FuncionesComunes.NNInt16(r("UNIDAD"))
            COSTO_ = FuncionesComunes.NNDecimal(r("COSTO"))
            FECHA_ = FuncionesComunes.NNDateTime(r("FECHA"))

        Catch ex As Exception
            Throw
        End Try
    End Sub 'SetProperty

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "MATERIALES"

        Columns.Add("CODIGO", Type.GetType("System.String"))
        Columns("CODIGO").AllowDBNull = False
        Columns("CODIGO").MaxLength = 10
        CODIGO_ = ""

        Columns.Add("DESCRI", Type.GetType("System.String"))
        Columns("DESCRI").AllowDBNull = True
        Columns("DESCRI").MaxLength = 40
        DESCRI_ = ""

        Columns.Add("RUBRO", Type.GetType("System.Int16"))
        Columns("RUBRO").AllowDBNull = True

        Columns.Add("UNIDAD", Type.GetType("System.Int16"))
        Columns("UNIDAD").AllowDBNull = True

        Columns.Add("COSTO", Type.GetType("System.Decimal"))
        Columns("COSTO").AllowDBNull = True

        Columns.Add("FECHA", Type.GetType("System.DateTime"))
        Columns("FECHA").AllowDBNull = True

        Dim _key(0) As DataColumn
        _key(0) = Columns("CODIGO")
        PrimaryKey = _key

        ' RUBRO and UNIDAD are tagged with RUBROS and UNIDADES, each on its NUMERO column.
        Columns("RUBRO").ExtendedProperties.Add("TF->RUBROS", "NUMERO")
        Columns("UNIDAD").ExtendedProperties.Add("TF->UNIDADES", "NUMERO")

    End Sub

End Class 'MATERIALES
