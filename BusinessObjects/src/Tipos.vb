' Declares a set of record classes built on Tabla. Each class defines its DataTable schema in the
' constructor and mirrors one row in public fields ending in an underscore. SetTable copies those
' fields into a new sole row. SetProperty copies a row, by default the first, back into the fields
' through the NN helpers. A caller normally fills the fields and then calls SetTable, or loads
' rows and then calls SetProperty. Every table has a one-column primary key, and some columns
' carry ExtendedProperties entries keyed TF-> or PK-> that are left for code outside these classes
' to read.
Option Strict On
Imports Entorno = Comunes.Entorno
Imports Comunes.Enter.Util.Comunes.FuncionesComunes

''' <summary>
''' A two-column table keyed on NUMERO, in which NOMBRE accepts DBNull.
''' </summary>
Public Class UNIDADES : Inherits Tabla
    ''' <summary>
    ''' As an Int16, the key ranges from -32768 to 32767, the same type as its column, so SetTable
    ''' stores it without conversion.
    ''' </summary>
    Public NUMERO_ As Int16
    Public NOMBRE_ As String

    Public Overrides Sub SetTable()
        ' Clearing first keeps the table at exactly one row. The default Rows(0) read in
        ' SetProperty then sees the values just written, and the key cannot collide with a
        ' leftover row. Clear removes rows outright rather than marking them Deleted, so earlier
        ' rows leave no pending deletions behind.
        Rows.Clear()
        Dim oRow As DataRow = NewRow()
        oRow("NUMERO") = NUMERO_
        ' Assigning a string longer than the column's MaxLength (40 here) throws an
        ' ArgumentException, so the row is never added.
        oRow("NOMBRE") = NOMBRE_
        ' The added row has RowState Added until something calls AcceptChanges.
        Rows.Add(oRow)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        ' Any failure is passed on to the caller, including Rows(0) on an empty table.
        ' Fields read before the failing column keep their new values and the rest keep
        ' their old ones.
        Try
            ' Because r is ByRef, a caller that passes Nothing gets back a reference to the first
            ' row of this table.
            If r Is Nothing Then r = Rows(0)
            ' Columns are read by name, so they must keep the names given in the constructor; a
            ' name that is not in the row's table throws.
            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
        Catch exc As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "UNIDADES"
        ' Type.GetType with the full type name resolves to Int16. NUMERO is the key and rejects
        ' DBNull.
        Columns.Add("NUMERO", Type.GetType("System.Int16")) : Columns("NUMERO").AllowDBNull = False
        ' NOMBRE_ starts as an empty string, so a fresh object never holds Nothing in this field.
        Columns.Add("NOMBRE", Type.GetType("System.String")) : Columns("NOMBRE").AllowDBNull = True : Columns("NOMBRE").MaxLength = 40 : NOMBRE_ = ""
        ' ReDim Preserve on the unassigned array simply creates a one-element array. Setting
        ' PrimaryKey makes the DataTable enforce uniqueness on NUMERO, and it enables Rows.Find by
        ' key.
        Dim cols() As DataColumn : ReDim Preserve cols(0) : cols(0) = Columns("NUMERO") : PrimaryKey = cols
    End Sub
End Class
''' <summary>
''' Same shape as UNIDADES, except that NOMBRE is required.
''' </summary>
Public Class TIPO_TARJETA : Inherits Tabla
    Public NUMERO_ As Int16
    Public NOMBRE_ As String

    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim oRow As DataRow = NewRow()
        oRow("NUMERO") = NUMERO_
        oRow("NOMBRE") = NOMBRE_
        Rows.Add(oRow)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows(0)
            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
        Catch exc As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "TIPO_TARJETA"
        Columns.Add("NUMERO", Type.GetType("System.Int16")) : Columns("NUMERO").AllowDBNull = False
        ' With AllowDBNull False, the DataTable refuses DBNull for NOMBRE in any row it holds.
        Columns.Add("NOMBRE", Type.GetType("System.String")) : Columns("NOMBRE").AllowDBNull = False : Columns("NOMBRE").MaxLength = 40 : NOMBRE_ = ""
        Dim cols() As DataColumn : ReDim Preserve cols(0) : cols(0) = Columns("NUMERO") : PrimaryKey = cols

    End Sub
End Class

''' <summary>
''' A business-unit table whose two extra columns, EMPRES and CTACOS, are required and carry TF-&gt;
''' tags.
''' </summary>
Public Class UNIDADNEGOCIO : Inherits Tabla
    Public NUMERO_ As Int16
    Public NOMBRE_ As String
    Public EMPRES_ As Int16
    Public CTACOS_ As String

    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim oRow As DataRow = NewRow()
        oRow("NUMERO") = NUMERO_
        oRow("NOMBRE") = NOMBRE_
        oRow("EMPRES") = EMPRES_
        oRow("CTACOS") = CTACOS_

        ' All four columns reject DBNull here. A CTACOS_ longer than 12 characters fails on its
        ' assignment above, before the row is added.
        Rows.Add(oRow)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows(0)
            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
            ' EMPRES is read as Int16, the same width as its column.
            EMPRES_ = NNInt16(r("EMPRES"))
            CTACOS_ = NNString(r("CTACOS"))
        Catch exc As Exception
            Throw
        End Try
    End Sub
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "UNIDADNEGOCIO"
        Columns.Add("NUMERO", Type.GetType("System.Int16")) : Columns("NUMERO").AllowDBNull = False
        Columns.Add("NOMBRE", Type.GetType("System.String")) : Columns("NOMBRE").AllowDBNull = False : Columns("NOMBRE").MaxLength = 40 : NOMBRE_ = ""
        Columns.Add("EMPRES", Type.GetType("System.Int16")) : Columns("EMPRES").AllowDBNull = False
        ' CTACOS is a string capped at 12 characters, unlike the 40-character names.
        Columns.Add("CTACOS", Type.GetType("System.String")) : Columns("CTACOS").AllowDBNull = False : Columns("CTACOS").MaxLength = 12 : CTACOS_ = ""
        Dim cols() As DataColumn : ReDim Preserve cols(0) : cols(0) = Columns("NUMERO") : PrimaryKey = cols

        ' ExtendedProperties is a plain key/value collection that the DataColumn does not act on.
        ' Each entry pairs a TF-> key with a column name as its value. Adding the same key twice
        ' to one column would throw, because the collection does not allow duplicate keys.
        Columns("CTACOS").ExtendedProperties.Add("TF->PLANCUENTAS", "CUENTA")
        Columns("EMPRES").ExtendedProperties.Add("TF->EMPRESAS", "NUMERO")

    End Sub
End Class
''' <summary>
''' Same shape as TIPO_TARJETA, but with a shorter name limit.
''' </summary>
Public Class TIPO_PAGO : Inherits Tabla
    Public NUMERO_ As Int16
    Public NOMBRE_ As String

    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim oRow As DataRow = NewRow()
        oRow("NUMERO") = NUMERO_
        oRow("NOMBRE") = NOMBRE_
        Rows.Add(oRow)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows(0)
            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
        Catch exc As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "TIPO_PAGO"
        Columns.Add("NUMERO", Type.GetType("System.Int16")) : Columns("NUMERO").AllowDBNull = False
        ' NOMBRE is capped at 20 characters here, not 40, so a longer name makes SetTable throw.
        Columns.Add("NOMBRE", Type.GetType("System.String")) : Columns("NOMBRE").AllowDBNull = False : Columns("NOMBRE").MaxLength = 20 : NOMBRE_ = ""
        Dim cols() As DataColumn : ReDim Preserve cols(0) : cols(0) = Columns("NUMERO") : PrimaryKey = cols

    End Sub
End Class


'---------------------------------------------------------------------------------------------
'                 Ubicaciones  Para   Articulos 
'---------------------------------------------------------------------------------------------
Public Class UBICACIONES_ART : Inherits Tabla
    ''' <summary>
    ''' Key of the location row, limited to the Int16 range like the other lookup tables.
    ''' </summary>
    Public NUMERO_ As Int16
    Public NOMBRE_ As String
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim oRow As DataRow = NewRow()
        oRow("NUMERO") = NUMERO_
        oRow("NOMBRE") = NOMBRE_
        Rows.Add(oRow)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows(0)
            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
        Catch exc As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "UBICACIONES_ART"
        Columns.Add("NUMERO", Type.GetType("System.Int16")) : Columns("NUMERO").AllowDBNull = False
        ' NOMBRE is required and capped at 40 characters, as in TIPO_TARJETA.
        Columns.Add("NOMBRE", Type.GetType("System.String")) : Columns("NOMBRE").AllowDBNull = False : Columns("NOMBRE").MaxLength = 40 : NOMBRE_ = ""
        Dim cols() As DataColumn : ReDim Preserve cols(0) : cols(0) = Columns("NUMERO") : PrimaryKey = cols

    End Sub
End Class
''' <summary>
''' A two-column product-type table in which NOMBRE accepts DBNull.
''' </summary>
Public Class TIPO_PRODUCTO : Inherits Tabla
    Public NUMERO_ As Int16
    Public NOMBRE_ As String
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim oRow As DataRow = NewRow()
        oRow("NUMERO") = NUMERO_
        oRow("NOMBRE") = NOMBRE_
        Rows.Add(oRow)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows(0)
            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
        Catch exc As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "TIPO_PRODUCTO"
        Columns.Add("NUMERO", Type.GetType("System.Int16")) : Columns("NUMERO").AllowDBNull = False
        ' NOMBRE is nullable here, although SetTable always writes the string field rather than
        ' DBNull.
        Columns.Add("NOMBRE", Type.GetType("System.String")) : Columns("NOMBRE").AllowDBNull = True : Columns("NOMBRE").MaxLength = 40 : NOMBRE_ = ""
        Dim cols() As DataColumn : ReDim Preserve cols(0) : cols(0) = Columns("NUMERO") : PrimaryKey = cols

    End Sub
End Class

''' <summary>
''' Keyed on an Int32 CUENTA instead of an Int16 NUMERO. Every column except the key accepts DBNull.
''' </summary>
Public Class TRANSPORTES : Inherits Tabla
    Public CUENTA_ As Int32
    Public NOMBRE_ As String
    Public CUIT_ As String
    Public DOMICI_ As String
    Public LOCALI_ As String
    Public TELEFO_ As String

    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim oRow As DataRow = NewRow()
        ' The numeric key goes in as whatever CUENTA_ holds, which is 0 on a fresh object.
        oRow("CUENTA") = Me.CUENTA_
        oRow("NOMBRE") = Me.NOMBRE_
        oRow("CUIT") = Me.CUIT_
        oRow("DOMICI") = Me.DOMICI_
        oRow("LOCALI") = Me.LOCALI_
        oRow("TELEFO") = Me.TELEFO_
        Rows.Add(oRow)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows(0)
            ' CUENTA is read as Int32 to match its wider key column.
            CUENTA_ = NNInt32(r("CUENTA"))
            NOMBRE_ = NNString(r("NOMBRE"))
            CUIT_ = NNString(r("CUIT"))
            DOMICI_ = NNString(r("DOMICI"))
            LOCALI_ = NNString(r("LOCALI"))
            TELEFO_ = NNString(r("TELEFO"))
        Catch exc As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "TRANSPORTES"
        ' The PK->GENERADOR entry stores a name next to the key column. Nothing in this class
        ' reads it, so CUENTA_ must be set by the caller or by other code before SetTable, or the
        ' row goes in with 0.
        Columns.Add("CUENTA", Type.GetType("System.Int32")) : Columns("CUENTA").AllowDBNull = False : Columns("CUENTA").ExtendedProperties.Add("PK->GENERADOR", "GEN_TRA")
        Columns.Add("NOMBRE", Type.GetType("System.String")) : Columns("NOMBRE").AllowDBNull = True : Columns("NOMBRE").MaxLength = 40 : NOMBRE_ = ""
        ' CUIT is capped at 13 characters. DOMICI allows 100, and LOCALI and TELEFO allow 60 each.
        Columns.Add("CUIT", Type.GetType("System.String")) : Columns("CUIT").AllowDBNull = True : Columns("CUIT").MaxLength = 13 : CUIT_ = ""
        Columns.Add("DOMICI", Type.GetType("System.String")) : Columns("DOMICI").AllowDBNull = True : Columns("DOMICI").MaxLength = 100 : DOMICI_ = ""
        Columns.Add("LOCALI", Type.GetType("System.String")) : Columns("LOCALI").AllowDBNull = True : Columns("LOCALI").MaxLength = 60 : LOCALI_ = ""
        Columns.Add("TELEFO", Type.GetType("System.String")) : Columns("TELEFO").AllowDBNull = True : Columns("TELEFO").MaxLength = 60 : TELEFO_ = ""

        ' The primary key is CUENTA, so Rows.Find on this table takes an Int32.
        Dim cols() As DataColumn : ReDim Preserve cols(0) : cols(0) = Columns("CUENTA") : PrimaryKey = cols
    End Sub
End Class
'---------------------------------------------------------------------------------------------
'                       T  I  P  O   D   E   H   O   J   A
'---------------------------------------------------------------------------------------------
Public Class TIPO_HOJA : Inherits Tabla
    Public NUMERO_ As Int16
    Public NOMBRE_ As String
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim oRow As DataRow = NewRow()
        oRow("NUMERO") = NUMERO_
        oRow("NOMBRE") = NOMBRE_
        Rows.Add(oRow)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows(0)
            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
        Catch exc As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Declares cols before adding the columns, but ends with the same single-column key on NUMERO
    ''' as the other constructors.
    ''' </summary>
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Dim cols() As DataColumn
        Me.TableName = "TIPO_HOJA"
        Columns.Add("NUMERO", Type.GetType("System.Int16")) : Columns("NUMERO").AllowDBNull = False
        Columns.Add("NOMBRE", Type.GetType("System.String")) : Columns("NOMBRE").AllowDBNull = True : Columns("NOMBRE").MaxLength = 40 : NOMBRE_ = ""

        ReDim Preserve cols(0) : cols(0) = Columns("NUMERO") : PrimaryKey = cols
    End Sub

End Class
''' <summary>
''' An eight-column table in which only NUMERO is required. The others, including the Int16 fields
''' ORDTAB and TIPCUE, accept DBNull.
''' </summary>
Public Class TIPO_RELACIONES : Inherits Tabla
    Public NUMERO_ As Int16
    Public NOMBRE_ As String
    Public ORDTAB_ As Int16
    Public ORIDAT_ As String
    Public CAPPRO_ As String
    Public CAPSOL_ As String
    Public CAPRES_ As String
    Public TIPCUE_ As Int16
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim oRow As DataRow = NewRow()
        oRow("NUMERO") = NUMERO_
        oRow("NOMBRE") = NOMBRE_
        oRow("ORDTAB") = ORDTAB_
        oRow("ORIDAT") = ORIDAT_
        oRow("CAPPRO") = CAPPRO_
        oRow("CAPSOL") = CAPSOL_
        oRow("CAPRES") = CAPRES_
        ' ORDTAB_ and TIPCUE_ are written as plain Int16 values, so a row built here holds 0,
        ' never DBNull, in those nullable columns.
        oRow("TIPCUE") = TIPCUE_

        Rows.Add(oRow)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows(0)
            ' Fields are filled in column order. If a later read fails, the earlier fields have
            ' already changed.
            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
            ORDTAB_ = NNInt16(r("ORDTAB"))
            ORIDAT_ = NNString(r("ORIDAT"))
            CAPPRO_ = NNString(r("CAPPRO"))
            CAPSOL_ = NNString(r("CAPSOL"))
            CAPRES_ = NNString(r("CAPRES"))
            TIPCUE_ = NNInt16(r("TIPCUE"))

        Catch exc As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Dim cols() As DataColumn
        Me.TableName = "TIPO_RELACIONES"
        Columns.Add("NUMERO", Type.GetType("System.Int16")) : Columns("NUMERO").AllowDBNull = False
        Columns.Add("NOMBRE", Type.GetType("System.String")) : Columns("NOMBRE").AllowDBNull = True : Columns("NOMBRE").MaxLength = 40 : NOMBRE_ = ""
        Columns.Add("ORDTAB", Type.GetType("System.Int16")) : Columns("ORDTAB").AllowDBNull = True
        ' The four string columns ORIDAT, CAPPRO, CAPSOL and CAPRES each allow 40 characters, and
        ' each field starts as an empty string.
        Columns.Add("ORIDAT", Type.GetType("System.String")) : Columns("ORIDAT").AllowDBNull = True : Columns("ORIDAT").MaxLength = 40 : ORIDAT_ = ""
        Columns.Add("CAPPRO", Type.GetType("System.String")) : Columns("CAPPRO").AllowDBNull = True : Columns("CAPPRO").MaxLength = 40 : CAPPRO_ = ""
        Columns.Add("CAPSOL", Type.GetType("System.String")) : Columns("CAPSOL").AllowDBNull = True : Columns("CAPSOL").MaxLength = 40 : CAPSOL_ = ""
        Columns.Add("CAPRES", Type.GetType("System.String")) : Columns("CAPRES").AllowDBNull = True : Columns("CAPRES").MaxLength = 40 : CAPRES_ = ""
        Columns.Add("TIPCUE", Type.GetType("System.Int16")) : Columns("TIPCUE").AllowDBNull = True

        ReDim Preserve cols(0) : cols(0) = Columns("NUMERO") : PrimaryKey = cols
    End Sub
End Class


''' <summary>
''' The widest table here: eleven columns keyed on an Int32 NUMERO, with two TF-&gt; tags and a
''' PK-&gt; tag.
''' </summary>
Public Class TRANSACCIONES : Inherits Tabla
    Public NUMERO_ As Int32
    Public NUMPLA_ As Int16
    Public ACCION_ As String
    Public SUCURS_ As Int16
    Public PKNUME_ As Int32
    Public ESTADO_ As Int16
    Public PKDEST_ As Int32
    Public OBSERV_ As String
    Public EVENTO_ As Int32
    ''' <summary>
    ''' FECHA_ and HORA_ are both full Date values. An unset one equals DateTime.MinValue, midnight
    ''' on 1 January of year 1.
    ''' </summary>
    Public FECHA_ As Date
    Public HORA_ As Date

    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim oRow As DataRow = NewRow()
        oRow("NUMERO") = NUMERO_
        oRow("NUMPLA") = NUMPLA_
        oRow("ACCION") = ACCION_
        oRow("SUCURS") = SUCURS_
        oRow("PKNUME") = PKNUME_
        oRow("ESTADO") = ESTADO_
        oRow("PKDEST") = PKDEST_
        oRow("OBSERV") = OBSERV_
        oRow("EVENTO") = EVENTO_
        ' Unset Date fields go in as DateTime.MinValue rather than DBNull, even though both
        ' columns allow null.
        oRow("FECHA") = FECHA_
        oRow("HORA") = HORA_

        ' Every numeric column likewise receives its field value, so zeros appear where a loaded
        ' row might have held DBNull.
        Rows.Add(oRow)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows(0)
            NUMERO_ = NNInt32(r("NUMERO"))
            NUMPLA_ = NNInt16(r("NUMPLA"))
            ACCION_ = NNString(r("ACCION"))
            SUCURS_ = NNInt16(r("SUCURS"))
            PKNUME_ = NNInt32(r("PKNUME"))
            ESTADO_ = NNInt16(r("ESTADO"))
            PKDEST_ = NNInt32(r("PKDEST"))
            OBSERV_ = NNString(r("OBSERV"))
            EVENTO_ = NNInt32(r("EVENTO"))
            ' FECHA and HORA are each read into their own Date field through NNDateTime.
            FECHA_ = NNDateTime(r("FECHA"))
            HORA_ = NNDateTime(r("HORA"))

        Catch exc As Exception
            Throw
        End Try
    End Sub
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Dim cols() As DataColumn
        Me.TableName = "TRANSACCIONES"
        ' As in TRANSPORTES, the PK->GENERADOR entry only records a name on the key column; this
        ' class does not fill NUMERO_ from it.
        Columns.Add("NUMERO", Type.GetType("System.Int32")) : Columns("NUMERO").AllowDBNull = False : Columns("NUMERO").ExtendedProperties.Add("PK->GENERADOR", "GEN_TRANSACCIONES")
        Columns.Add("NUMPLA", Type.GetType("System.Int16")) : Columns("NUMPLA").AllowDBNull = True
        Columns.Add("ACCION", Type.GetType("System.String")) : Columns("ACCION").AllowDBNull = True : Columns("ACCION").MaxLength = 10 : ACCION_ = ""
        Columns.Add("SUCURS", Type.GetType("System.Int16")) : Columns("SUCURS").AllowDBNull = True
        Columns.Add("PKNUME", Type.GetType("System.Int32")) : Columns("PKNUME").AllowDBNull = True
        Columns.Add("ESTADO", Type.GetType("System.Int16")) : Columns("ESTADO").AllowDBNull = True
        Columns.Add("PKDEST", Type.GetType("System.Int32")) : Columns("PKDEST").AllowDBNull = True
        ' A MaxLength equal to the largest Int32 leaves OBSERV with no practical length limit.
        Columns.Add("OBSERV", Type.GetType("System.String")) : Columns("OBSERV").AllowDBNull = True : Columns("OBSERV").MaxLength = 2147483647 : OBSERV_ = ""
        Columns.Add("EVENTO", Type.GetType("System.Int32")) : Columns("EVENTO").AllowDBNull = True
        Columns.Add("FECHA", Type.GetType("System.DateTime")) : Columns("FECHA").AllowDBNull = True
        Columns.Add("HORA", Type.GetType("System.DateTime")) : Columns("HORA").AllowDBNull = True
        ' NUMERO is the only key column, so two rows with the same NUMERO cannot coexist in this
        ' table.
        ReDim Preserve cols(0) : cols(0) = Columns("NUMERO") : PrimaryKey = cols

        ' These tags are added after PrimaryKey is set. The order makes no difference to the
        ' DataTable, which never reads them.
        Columns("ESTADO").ExtendedProperties.Add("TF->ESTADOS_TRAN", "NUMERO")
        Columns("NUMPLA").ExtendedProperties.Add("TF->PLANTRAN", "NUMERO")

    End Sub
End Class
