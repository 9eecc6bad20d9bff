''' <summary>
''' Wraps four ADO.NET tables in classes derived from Tabla; each class keeps one public field per
''' column and moves values between those fields and a DataRow. The constructor must run first: it
''' sets the table name, adds the typed columns with their null rules and length limits, sets the
''' primary key and tags some columns with extended properties. SetTable turns the fields into the
''' table's single row. SetProperty goes the other way, filling the fields from a given row or from
''' row 0. Both methods find columns by name, so the column names in the constructor, SetTable and
''' SetProperty must stay in step.
''' </summary>
Public Class COMPOSICION_ART
    Inherits Tabla

    ''' <summary>
    ''' Each field holds the value of the column whose name is the field name without the trailing
    ''' underscore. The field types match the column types: String, Short for Int16 and Decimal.
    ''' </summary>
    Public CODART_ As String
    Public NUMPRO_ As Short
    Public CODINS_ As String
    Public CANTID_ As Decimal
    Public OPCION_ As Short

    ''' <summary>
    ''' Clears every row first, so after the call the table holds exactly one row, built from the
    ''' fields, and any rows loaded earlier are gone. Rows.Add checks the primary key, AllowDBNull
    ''' and MaxLength, and throws if any of them is broken.
    ''' </summary>
    Public Overrides Sub SetTable()
        Me.Rows.Clear()
        Dim r As DataRow = Me.NewRow
        ' The constructor sets the string fields to "", so a new instance writes empty strings,
        ' not DBNull, and passes the non-null rules on CODART and CODINS.
        r.Item("CODART") = CODART_
        r.Item("NUMPRO") = NUMPRO_
        r.Item("CODINS") = CODINS_
        ' CANTID allows nulls, but a Decimal field cannot hold one, so SetTable writes 0 or the
        ' stored value and never DBNull.
        r.Item("CANTID") = CANTID_
        r.Item("OPCION") = OPCION_
        Me.Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As System.Data.DataRow = Nothing)
        ' Any failure is passed on to the caller. On an empty table, Rows.Item(0) throws and every field
        ' keeps its old value. A failure partway through leaves the earlier fields updated and
        ' the later ones stale, and the error is rethrown.
        Try
            ' Because r is ByRef, a caller who passed a variable holding Nothing gets row 0 back
            ' in that variable after the call.
            If r Is Nothing Then
                r = Rows.Item(0)
            End If
            ' The row is read by column name, so a row from any table or query result works as
            ' long as it has these five columns. A missing column throws, and the fields already
            ' read keep their new values.
            CODART_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r("CODART"))
            NUMPRO_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r("NUMPRO"))
            CODINS_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r("CODINS"))
            CANTID_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNDecimal(r("CANTID"))
            OPCION_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r("OPCION"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds the schema that SetTable and SetProperty rely on. Both methods fail if they run on a
    ''' table whose columns were not added here.
    ''' </summary>
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        ' The Entorno argument is only passed to the Tabla constructor. It is optional, so Nothing
        ' is accepted here.
        MyBase.New(ENr)
        Me.TableName = "COMPOSICION_ART"
        ' Creo las col
        Me.Columns.Add("CODART", Type.GetType("System.String"))
        Me.Columns("CODART").AllowDBNull = False
        ' A string longer than 20 characters written into CODART is rejected by the DataTable, and
        ' the same holds for the other MaxLength limits set below.
        Me.Columns("CODART").MaxLength = 20
        CODART_ = ""

        Me.Columns.Add("NUMPRO", Type.GetType("System.Int16"))
        Me.Columns("NUMPRO").AllowDBNull = False

        Me.Columns.Add("CODINS", Type.GetType("System.String"))
        Me.Columns("CODINS").AllowDBNull = False
        Me.Columns("CODINS").MaxLength = 20
        CODINS_ = ""

        Me.Columns.Add("CANTID", Type.GetType("System.Decimal"))
        Me.Columns("CANTID").AllowDBNull = True

        Me.Columns.Add("OPCION", Type.GetType("System.Int16"))
        Me.Columns("OPCION").AllowDBNull = True
        ' Clave primaria
        Dim pk(2) As DataColumn
        ' In Visual Basic, pk(2) declares upper bound 2, so the array has three slots, indexes 0
        ' to 2, for the three key columns.
        pk(0) = Me.Columns("CODART")
        pk(1) = Me.Columns("NUMPRO")
        pk(2) = Me.Columns("CODINS")
        ' The key is the combination of the three columns. If rows ("A1", 1, "B2") and ("A1", 1,
        ' "B3") are both loaded, they can live in the table together, but adding ("A1", 1, "B2")
        ' twice throws a ConstraintException.
        Me.PrimaryKey = pk
        ' Stores a tag whose key is "TF->" plus a table name and whose value is a column name in
        ' that table. CODART and CODINS both point to the same target column. The shown code only
        ' stores these tags and never reads them.
        Me.Columns("CODART").ExtendedProperties.Add("TF->ARTICULOS", "CODIGO")
        Me.Columns("CODINS").ExtendedProperties.Add("TF->ARTICULOS", "CODIGO")
        Me.Columns("NUMPRO").ExtendedProperties.Add("TF->PROCESOS_ART", "NUMERO")
    End Sub

End Class

''' <summary>
''' Holds a single COMPROBANTES record as fields, using the same field, SetTable and SetProperty
''' pattern as the other classes here.
''' </summary>
Public Class COMPROBANTES
    Inherits Tabla

    ''' <summary>
    ''' The fields are set in the same order as the columns are created in the constructor. Short
    ''' fields map to Int16 columns and String fields to String columns.
    ''' </summary>
    Public CODIGO_ As String
    Public DESCRI_ As String
    Public TIPO_ As Short
    Public AFESAL_ As Short
    Public SIGNO_ As String
    Public AFESTK_ As Short
    Public SIGSTK_ As String
    Public ETIQUE_ As String
    Public TITULO_ As String
    Public CAPTIO_ As String
    Public LABEL_ As String
    Public LIBIVA_ As Short
    Public DEDUCC_ As Short
    Public TIPCUE_ As Short
    Public DETALL_ As Short
    Public APLICA_ As Short
    Public FORPAG_ As Short
    Public COMPOR_ As String
    Public OBSER1_ As String
    Public OBSER2_ As String
    Public OBSER3_ As String
    Public PERCEP_ As Short
    Public RETENC_ As Short
    Public TIPNUM_ As Short
    Public LETRA_ As String
    Public CONTRA_ As String
    Public TABLA_ As String
    Public ESTILO_ As Short
    Public CPRSTK_ As Short
    Public SIGCPR_ As String
    Public PRESUP_ As Short
    Public AFEREA_ As Short
    Public SIGREA_ As String

    Public Overrides Sub SetTable()
        ' Clearing first keeps exactly one row. Every non-null column gets a value because the
        ' string fields start as "" and Short fields default to 0.
        Me.Rows.Clear()
        Dim r As DataRow = Me.NewRow
        ' CODIGO is the only key column and is limited to 3 characters, so a longer value makes
        ' the write fail.
        r.Item("CODIGO") = CODIGO_
        r.Item("DESCRI") = DESCRI_
        r.Item("TIPO") = TIPO_
        r.Item("AFESAL") = AFESAL_
        r.Item("SIGNO") = SIGNO_
        r.Item("AFESTK") = AFESTK_
        r.Item("SIGSTK") = SIGSTK_
        r.Item("ETIQUE") = ETIQUE_
        r.Item("TITULO") = TITULO_
        r.Item("CAPTIO") = CAPTIO_
        r.Item("LABEL") = LABEL_
        r.Item("LIBIVA") = LIBIVA_
        r.Item("DEDUCC") = DEDUCC_
        r.Item("TIPCUE") = TIPCUE_
        r.Item("DETALL") = DETALL_
        r.Item("APLICA") = APLICA_
        r.Item("FORPAG") = FORPAG_
        r.Item("COMPOR") = COMPOR_
        r.Item("OBSER1") = OBSER1_
        r.Item("OBSER2") = OBSER2_
        r.Item("OBSER3") = OBSER3_
        r.Item("PERCEP") = PERCEP_
        r.Item("RETENC") = RETENC_
        r.Item("TIPNUM") = TIPNUM_
        r.Item("LETRA") = LETRA_
        r.Item("CONTRA") = CONTRA_
        r.Item("TABLA") = TABLA_
        r.Item("ESTILO") = ESTILO_
        r.Item("CPRSTK") = CPRSTK_
        r.Item("SIGCPR") = SIGCPR_
        r.Item("PRESUP") = PRESUP_
        r.Item("AFEREA") = AFEREA_
        r.Item("SIGREA") = SIGREA_
        Me.Rows.Add(r)
    End Sub

    ''' <summary>
    ''' Same pattern as the other tables. With no row it reads row 0, and errors are rethrown,
    ''' leaving the fields partly or wholly unchanged.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As System.Data.DataRow = Nothing)
        Try
            If r Is Nothing Then
                r = Rows.Item(0)
            End If
            CODIGO_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r("CODIGO"))
            DESCRI_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r("DESCRI"))
            ' Each Int16 column goes through NNInt16 so that the result fits the Short field. The
            ' String columns go through NNString.
            TIPO_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r("TIPO"))
            AFESAL_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r("AFESAL"))
            SIGNO_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r("SIGNO"))
            AFESTK_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r("AFESTK"))
            SIGSTK_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r("SIGSTK"))
            ETIQUE_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r("ETIQUE"))
            TITULO_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r("TITULO"))
            CAPTIO_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r("CAPTIO"))
            LABEL_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r("LABEL"))
            LIBIVA_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r("LIBIVA"))
            DEDUCC_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r("DEDUCC"))
            TIPCUE_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r("TIPCUE"))
            DETALL_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r("DETALL"))
            APLICA_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r("APLICA"))
            FORPAG_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r("FORPAG"))
            COMPOR_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r("COMPOR"))
            OBSER1_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r("OBSER1"))
            OBSER2_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r("OBSER2"))
            OBSER3_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r("OBSER3"))
            PERCEP_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r("PERCEP"))
            RETENC_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r("RETENC"))
            TIPNUM_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r("TIPNUM"))
            LETRA_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r("LETRA"))
            CONTRA_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r("CONTRA"))
            TABLA_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r("TABLA"))
            ESTILO_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r("ESTILO"))
            CPRSTK_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r("CPRSTK"))
            SIGCPR_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r("SIGCPR"))
            PRESUP_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r("PRESUP"))
            AFEREA_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r("AFEREA"))
            SIGREA_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r("SIGREA"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "COMPROBANTES"
        ' Creo las col
        Me.Columns.Add("CODIGO", Type.GetType("System.String"))
        Me.Columns("CODIGO").AllowDBNull = False
        ' This 3-character limit equals the limit on COMPROXTAL.COMPRO, whose tag points at this
        ' CODIGO column.
        Me.Columns("CODIGO").MaxLength = 3
        CODIGO_ = ""

        Me.Columns.Add("DESCRI", Type.GetType("System.String"))
        Me.Columns("DESCRI").AllowDBNull = False
        Me.Columns("DESCRI").MaxLength = 40
        DESCRI_ = ""

        Me.Columns.Add("TIPO", Type.GetType("System.Int16"))
        Me.Columns("TIPO").AllowDBNull = False

        Me.Columns.Add("AFESAL", Type.GetType("System.Int16"))
        Me.Columns("AFESAL").AllowDBNull = False

        Me.Columns.Add("SIGNO", Type.GetType("System.String"))
        Me.Columns("SIGNO").AllowDBNull = False
        Me.Columns("SIGNO").MaxLength = 1
        SIGNO_ = ""

        Me.Columns.Add("AFESTK", Type.GetType("System.Int16"))
        Me.Columns("AFESTK").AllowDBNull = False

        Me.Columns.Add("SIGSTK", Type.GetType("System.String"))
        Me.Columns("SIGSTK").AllowDBNull = False
        Me.Columns("SIGSTK").MaxLength = 1
        SIGSTK_ = ""

        Me.Columns.Add("ETIQUE", Type.GetType("System.String"))
        ' ETIQUE allows nulls, yet SetTable still writes "" to it. The same happens for every
        ' nullable string column in this table.
        Me.Columns("ETIQUE").AllowDBNull = True
        Me.Columns("ETIQUE").MaxLength = 3
        ETIQUE_ = ""

        Me.Columns.Add("TITULO", Type.GetType("System.String"))
        Me.Columns("TITULO").AllowDBNull = True
        Me.Columns("TITULO").MaxLength = 40
        TITULO_ = ""

        Me.Columns.Add("CAPTIO", Type.GetType("System.String"))
        Me.Columns("CAPTIO").AllowDBNull = True
        Me.Columns("CAPTIO").MaxLength = 40
        CAPTIO_ = ""

        Me.Columns.Add("LABEL", Type.GetType("System.String"))
        Me.Columns("LABEL").AllowDBNull = True
        Me.Columns("LABEL").MaxLength = 40
        LABEL_ = ""

        Me.Columns.Add("LIBIVA", Type.GetType("System.Int16"))
        Me.Columns("LIBIVA").AllowDBNull = False

        Me.Columns.Add("DEDUCC", Type.GetType("System.Int16"))
        Me.Columns("DEDUCC").AllowDBNull = False

        Me.Columns.Add("TIPCUE", Type.GetType("System.Int16"))
        Me.Columns("TIPCUE").AllowDBNull = False

        Me.Columns.Add("DETALL", Type.GetType("System.Int16"))
        Me.Columns("DETALL").AllowDBNull = False

        Me.Columns.Add("APLICA", Type.GetType("System.Int16"))
        Me.Columns("APLICA").AllowDBNull = False

        Me.Columns.Add("FORPAG", Type.GetType("System.Int16"))
        Me.Columns("FORPAG").AllowDBNull = False

        Me.Columns.Add("COMPOR", Type.GetType("System.String"))
        Me.Columns("COMPOR").AllowDBNull = True
        Me.Columns("COMPOR").MaxLength = 1024
        COMPOR_ = ""

        Me.Columns.Add("OBSER1", Type.GetType("System.String"))
        Me.Columns("OBSER1").AllowDBNull = True
        ' The three OBSER columns allow up to 10240 characters each, against 1024 for COMPOR and
        ' 40 or fewer for the label-like columns.
        Me.Columns("OBSER1").MaxLength = 10240
        OBSER1_ = ""

        Me.Columns.Add("OBSER2", Type.GetType("System.String"))
        Me.Columns("OBSER2").AllowDBNull = True
        Me.Columns("OBSER2").MaxLength = 10240
        OBSER2_ = ""

        Me.Columns.Add("OBSER3", Type.GetType("System.String"))
        Me.Columns("OBSER3").AllowDBNull = True
        Me.Columns("OBSER3").MaxLength = 10240
        OBSER3_ = ""

        Me.Columns.Add("PERCEP", Type.GetType("System.Int16"))
        Me.Columns("PERCEP").AllowDBNull = True

        Me.Columns.Add("RETENC", Type.GetType("System.Int16"))
        Me.Columns("RETENC").AllowDBNull = True

        Me.Columns.Add("TIPNUM", Type.GetType("System.Int16"))
        ' TIPNUM is non-null between nullable columns. A Short field always supplies a value, so
        ' SetTable never breaks this rule.
        Me.Columns("TIPNUM").AllowDBNull = False

        Me.Columns.Add("LETRA", Type.GetType("System.String"))
        Me.Columns("LETRA").AllowDBNull = True
        Me.Columns("LETRA").MaxLength = 1
        LETRA_ = ""

        Me.Columns.Add("CONTRA", Type.GetType("System.String"))
        Me.Columns("CONTRA").AllowDBNull = True
        Me.Columns("CONTRA").MaxLength = 3
        CONTRA_ = ""

        Me.Columns.Add("TABLA", Type.GetType("System.String"))
        Me.Columns("TABLA").AllowDBNull = True
        Me.Columns("TABLA").MaxLength = 20
        TABLA_ = ""

        Me.Columns.Add("ESTILO", Type.GetType("System.Int16"))
        Me.Columns("ESTILO").AllowDBNull = True

        Me.Columns.Add("CPRSTK", Type.GetType("System.Int16"))
        Me.Columns("CPRSTK").AllowDBNull = True

        Me.Columns.Add("SIGCPR", Type.GetType("System.String"))
        Me.Columns("SIGCPR").AllowDBNull = True
        Me.Columns("SIGCPR").MaxLength = 1
        SIGCPR_ = ""

        Me.Columns.Add("PRESUP", Type.GetType("System.Int16"))
        Me.Columns("PRESUP").AllowDBNull = True

        Me.Columns.Add("AFEREA", Type.GetType("System.Int16"))
        Me.Columns("AFEREA").AllowDBNull = True

        Me.Columns.Add("SIGREA", Type.GetType("System.String"))
        Me.Columns("SIGREA").AllowDBNull = True
        Me.Columns("SIGREA").MaxLength = 1
        SIGREA_ = ""
        ' Clave primaria
        Dim pk(0) As DataColumn
        ' pk(0) declares a single slot, so CODIGO alone makes each row unique.
        pk(0) = Me.Columns("CODIGO")
        Me.PrimaryKey = pk
        ' Only TIPO carries a tag in this table. It points to the NUMERO column of TIPOCOM.
        Me.Columns("TIPO").ExtendedProperties.Add("TF->TIPOCOM", "NUMERO")
    End Sub

End Class

''' <summary>
''' Holds one record that pairs a COMPROBANTES code with a number and a letter. The class uses the
''' same field, SetTable and SetProperty pattern.
''' </summary>
Public Class COMPROXTAL
    Inherits Tabla

    Public COMPRO_ As String
    Public TALONA_ As Short
    Public LETRA_ As String

    Public Overrides Sub SetTable()
        ' As in the other tables, this replaces all rows with one row built from COMPRO_, TALONA_
        ' and LETRA_.
        Me.Rows.Clear()
        Dim r As DataRow = Me.NewRow
        r.Item("COMPRO") = COMPRO_
        r.Item("TALONA") = TALONA_
        r.Item("LETRA") = LETRA_
        Me.Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As System.Data.DataRow = Nothing)
        Try
            If r Is Nothing Then
                ' Without a row, the method reads row 0, which throws when the table is empty. If
                ' the caller passed a variable, that variable now holds row 0.
                r = Rows.Item(0)
            End If
            COMPRO_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r("COMPRO"))
            TALONA_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r("TALONA"))
            LETRA_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r("LETRA"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "COMPROXTAL"
        ' Creo las col
        Me.Columns.Add("COMPRO", Type.GetType("System.String"))
        Me.Columns("COMPRO").AllowDBNull = False
        Me.Columns("COMPRO").MaxLength = 3
        COMPRO_ = ""

        Me.Columns.Add("TALONA", Type.GetType("System.Int16"))
        Me.Columns("TALONA").AllowDBNull = False

        Me.Columns.Add("LETRA", Type.GetType("System.String"))
        Me.Columns("LETRA").AllowDBNull = False
        ' LETRA is non-null, but the "" start value passes that rule, so a new instance can be
        ' written before a letter is set.
        Me.Columns("LETRA").MaxLength = 1
        LETRA_ = ""
        ' Clave primaria
        Dim pk(1) As DataColumn
        ' The key uses COMPRO and TALONA but not LETRA. So ("F", 1, "A") and ("F", 1, "B") clash
        ' with a ConstraintException, while ("F", 1, "A") and ("F", 2, "A") can coexist.
        pk(0) = Me.Columns("COMPRO")
        pk(1) = Me.Columns("TALONA")
        Me.PrimaryKey = pk
        ' The tag names the COMPROBANTES table and its CODIGO column, which the first class in
        ' this document also defines.
        Me.Columns("COMPRO").ExtendedProperties.Add("TF->COMPROBANTES", "CODIGO")
        Me.Columns("TALONA").ExtendedProperties.Add("TF->TALONARIOS", "NUMERO")
    End Sub

End Class

''' <summary>
''' Holds one COMUNICACIONES record, with Int32, Int16, String and DateTime columns, using the same
''' one-row pattern.
''' </summary>
Public Class COMUNICACIONES
    Inherits Tabla

    Public NUMERO_ As Integer
    Public ORIGEN_ As Short
    Public TEMA_ As Short
    Public SECTOR_ As Short
    ''' <summary>
    ''' DateTime fields default to DateTime.MinValue, so FECHA, HORA, FECLEI and HORLEI get
    ''' MinValue, not DBNull, when SetTable runs before they are set.
    ''' </summary>
    Public FECHA_ As DateTime
    Public HORA_ As DateTime
    Public PARA_ As Short
    Public DE_ As String
    Public EMPRES_ As Short
    Public MENSAG_ As String
    Public CONTAC_ As String
    Public TIPMSG_ As Short
    Public LEIDO_ As Short
    Public FECLEI_ As DateTime
    Public HORLEI_ As DateTime

    Public Overrides Sub SetTable()
        Me.Rows.Clear()
        Dim r As DataRow = Me.NewRow
        r.Item("NUMERO") = NUMERO_
        r.Item("ORIGEN") = ORIGEN_
        r.Item("TEMA") = TEMA_
        r.Item("SECTOR") = SECTOR_
        ' FECHA and HORA are separate DateTime columns, each written whole from its own field, so
        ' one field's date part and the other's time part are never merged here.
        r.Item("FECHA") = FECHA_
        r.Item("HORA") = HORA_
        r.Item("PARA") = PARA_
        r.Item("DE") = DE_
        r.Item("EMPRES") = EMPRES_
        r.Item("MENSAG") = MENSAG_
        r.Item("CONTAC") = CONTAC_
        r.Item("TIPMSG") = TIPMSG_
        r.Item("LEIDO") = LEIDO_
        r.Item("FECLEI") = FECLEI_
        r.Item("HORLEI") = HORLEI_
        Me.Rows.Add(r)
    End Sub

    ''' <summary>
    ''' As elsewhere, row 0 is used when none is given. If a helper throws, the error reaches the
    ''' caller.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As System.Data.DataRow = Nothing)
        Try
            If r Is Nothing Then
                r = Rows.Item(0)
            End If
            ' NUMERO is the only Int32 column, so it is read with NNInt32, while the other numeric
            ' columns use NNInt16.
            NUMERO_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt32(r("NUMERO"))
            ORIGEN_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r("ORIGEN"))
            TEMA_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r("TEMA"))
            SECTOR_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r("SECTOR"))
            ' The DateTime columns are read with NNDateTime into DateTime fields, which cannot
            ' hold Nothing.
            FECHA_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNDateTime(r("FECHA"))
            HORA_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNDateTime(r("HORA"))
            PARA_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r("PARA"))
            DE_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r("DE"))
            EMPRES_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r("EMPRES"))
            MENSAG_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r("MENSAG"))
            CONTAC_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r("CONTAC"))
            TIPMSG_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r("TIPMSG"))
            LEIDO_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r("LEIDO"))
            FECLEI_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNDateTime(r("FECLEI"))
            HORLEI_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNDateTime(r("HORLEI"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "COMUNICACIONES"
        ' Creo las col
        Me.Columns.Add("NUMERO", Type.GetType("System.Int32"))
        Me.Columns("NUMERO").AllowDBNull = False

        Me.Columns.Add("ORIGEN", Type.GetType("System.Int16"))
        Me.Columns("ORIGEN").AllowDBNull = False

        Me.Columns.Add("TEMA", Type.GetType("System.Int16"))
        Me.Columns("TEMA").AllowDBNull = False

        Me.Columns.Add("SECTOR", Type.GetType("System.Int16"))
        Me.Columns("SECTOR").AllowDBNull = False

        Me.Columns.Add("FECHA", Type.GetType("System.DateTime"))
        Me.Columns("FECHA").AllowDBNull = True

        Me.Columns.Add("HORA", Type.GetType("System.DateTime"))
        Me.Columns("HORA").AllowDBNull = True

        Me.Columns.Add("PARA", Type.GetType("System.Int16"))
        Me.Columns("PARA").AllowDBNull = False

        Me.Columns.Add("DE", Type.GetType("System.String"))
        Me.Columns("DE").AllowDBNull = True
        Me.Columns("DE").MaxLength = 40
        DE_ = ""

        Me.Columns.Add("EMPRES", Type.GetType("System.Int16"))
        Me.Columns("EMPRES").AllowDBNull = False

        Me.Columns.Add("MENSAG", Type.GetType("System.String"))
        Me.Columns("MENSAG").AllowDBNull = True
        ' MENSAG allows up to 10240 characters, and longer text is rejected when written.
        Me.Columns("MENSAG").MaxLength = 10240
        MENSAG_ = ""

        Me.Columns.Add("CONTAC", Type.GetType("System.String"))
        Me.Columns("CONTAC").AllowDBNull = True
        Me.Columns("CONTAC").MaxLength = 60
        CONTAC_ = ""

        Me.Columns.Add("TIPMSG", Type.GetType("System.Int16"))
        Me.Columns("TIPMSG").AllowDBNull = False

        Me.Columns.Add("LEIDO", Type.GetType("System.Int16"))
        Me.Columns("LEIDO").AllowDBNull = True

        Me.Columns.Add("FECLEI", Type.GetType("System.DateTime"))
        Me.Columns("FECLEI").AllowDBNull = True

        Me.Columns.Add("HORLEI", Type.GetType("System.DateTime"))
        Me.Columns("HORLEI").AllowDBNull = True
        ' Clave primaria
        Dim pk(0) As DataColumn
        ' A one-slot key array makes NUMERO alone unique, so loading two rows with the same NUMERO
        ' throws a ConstraintException.
        pk(0) = Me.Columns("NUMERO")
        Me.PrimaryKey = pk
        ' Five columns carry tags, each naming a table and its NUMERO column. Like the tags in the
        ' other tables, they are only stored here.
        Me.Columns("EMPRES").ExtendedProperties.Add("TF->EMPRESAORIGEN", "NUMERO")
        Me.Columns("ORIGEN").ExtendedProperties.Add("TF->ORIGENES", "NUMERO")
        Me.Columns("SECTOR").ExtendedProperties.Add("TF->SECTORES", "NUMERO")
        Me.Columns("TEMA").ExtendedProperties.Add("TF->TEMAS", "NUMERO")
        Me.Columns("TIPMSG").ExtendedProperties.Add("TF->TIPOMENSAJES", "NUMERO")
    End Sub

End Class
