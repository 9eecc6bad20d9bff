' Defines in-memory table classes, one per database table, each holding one record as public
' fields and mirroring it in a single-row table. The constructor builds the column schema,
' nullability, string lengths, a one-column primary key and extended-property metadata. It must
' run before either copy method, since both address columns by name. SetTable clears the rows and
' writes the fields into one new row, and SetProperty reads a row, by default the first, back into
' the fields. A field pairs with the column of the same name plus a trailing underscore, so adding
' a column means touching the field, both copy methods and the constructor.
Imports Comunes.Enter.Util.Comunes
Imports UtilData
Imports System.Data.OleDb
Imports IBusinessObjects
''' <summary>
''' Holds one record of ten columns keyed by the Int16 NUMERO, with three columns carrying
''' extended-property entries.
''' </summary>
Public Class TARJETAS
    Inherits Tabla

    Public NUMERO_ As Int16
    Public DESCRI_ As String
    Public TIPO_ As Int16
    ''' <summary>
    ''' CUENTA_ is an Int32, while CTACON_ is a string of up to 12 characters, and the constructor
    ''' gives each a different extended-property entry.
    ''' </summary>
    Public CUENTA_ As Int32
    Public DESCUE_ As Decimal
    Public CTACON_ As String
    Public DESPRO_ As Decimal
    Public DIAPAG_ As Int16
    Public FECCIE_ As Int16
    Public FECPAG_ As Int16


    ''' <summary>
    ''' Rows.Clear runs before the new row is filled, so if any assignment below throws, the table
    ''' is left empty rather than holding the old record. Value-type fields can never be Nothing, so
    ''' every numeric column gets a number, never DBNull, even where the column allows nulls.
    ''' </summary>
    Overrides Sub SetTable()



        Rows.Clear()
        Dim r As DataRow = NewRow()

        r.Item("NUMERO") = NUMERO_
        r.Item("DESCRI") = DESCRI_
        r.Item("TIPO") = TIPO_
        r.Item("CUENTA") = CUENTA_
        r.Item("DESCUE") = DESCUE_
        ' A string longer than the column's MaxLength throws on assignment. For example, a
        ' 13-character CTACON_ fails against the limit of 12 after five columns were already set
        ' on a row not yet added.
        r.Item("CTACON") = CTACON_
        r.Item("DESPRO") = DESPRO_
        r.Item("DIAPAG") = DIAPAG_
        r.Item("FECCIE") = FECCIE_
        r.Item("FECPAG") = FECPAG_



        ' The row from NewRow stays detached until this Add, and only after it does SetProperty
        ' with no argument find it as Rows(0).
        Rows.Add(r)


    End Sub

    Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        ' If the table has no rows, Rows(0) throws and the Catch passes the error on and
        ' leaves every field as it was. If a later column throws, the fields already read keep
        ' their new values and the rest keep their old ones.
        Try


            ' Because r is ByRef, a caller that passed Nothing gets the first row back in its own
            ' variable.
            If r Is Nothing Then
                r = Rows(0)
            End If


            ' Each NN helper matching the field's type converts the row's Object value. Fields are
            ' read in the same column order that SetTable writes them.
            NUMERO_ = NNInt16(r.Item("NUMERO"))
            DESCRI_ = NNString(r.Item("DESCRI"))
            TIPO_ = NNInt16(r.Item("TIPO"))
            CUENTA_ = NNInt32(r.Item("CUENTA"))
            DESCUE_ = NNDecimal(r.Item("DESCUE"))
            CTACON_ = NNString(r.Item("CTACON"))
            DESPRO_ = NNDecimal(r.Item("DESPRO"))
            DIAPAG_ = NNInt16(r.Item("DIAPAG"))
            FECCIE_ = NNInt16(r.Item("FECCIE"))
            FECPAG_ = NNInt16(r.Item("FECPAG"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' ENr goes unchanged to the Tabla constructor, with Nothing allowed as the default. Each
    ''' string field is set to an empty string right after its column is added, so SetTable on a
    ''' fresh object writes empty text rather than Nothing.
    ''' </summary>
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.New(ENr)

        TableName = "TARJETAS"

        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False
        Columns.Add("DESCRI", Type.GetType("System.String"))
        Columns("DESCRI").AllowDBNull = True
        Columns("DESCRI").MaxLength = 40
        DESCRI_ = ""
        Columns.Add("TIPO", Type.GetType("System.Int16"))
        Columns("TIPO").AllowDBNull = False
        Columns.Add("CUENTA", Type.GetType("System.Int32"))
        Columns("CUENTA").AllowDBNull = False
        Columns.Add("DESCUE", Type.GetType("System.Decimal"))
        Columns("DESCUE").AllowDBNull = False
        Columns.Add("CTACON", Type.GetType("System.String"))
        Columns("CTACON").AllowDBNull = True
        Columns("CTACON").MaxLength = 12
        CTACON_ = ""
        Columns.Add("DESPRO", Type.GetType("System.Decimal"))
        Columns("DESPRO").AllowDBNull = True
        Columns.Add("DIAPAG", Type.GetType("System.Int16"))
        Columns("DIAPAG").AllowDBNull = True
        Columns.Add("FECCIE", Type.GetType("System.Int16"))
        Columns("FECCIE").AllowDBNull = True
        Columns.Add("FECPAG", Type.GetType("System.Int16"))
        Columns("FECPAG").AllowDBNull = True

        ' A VB array bound is the upper index, so pk(0) is a one-element array. As primary key it
        ' makes NUMERO unique across rows, which SetTable meets by keeping one row.
        Dim pk(0) As DataColumn

        pk(0) = Columns("NUMERO")

        PrimaryKey = pk

        ' DataTable does not act on ExtendedProperties, so these key/value entries are inert
        ' metadata on the column for whatever code reads them.
        Columns("CTACON").ExtendedProperties.Add("TF->PLANCUENTAS", "CUENTA")
        Columns("CUENTA").ExtendedProperties.Add("TF->CUENTAS", "NUMINT")
        Columns("TIPO").ExtendedProperties.Add("TF->TIPO_TARJETA", "NUMERO")

    End Sub
End Class
''' <summary>
''' Holds a three-column record keyed by NUMERO, with two optional strings limited to 40 and 10
''' characters and no extended properties.
''' </summary>
Public Class TECNICOSOR
    Inherits Tabla

    Public NUMERO_ As Int16
    Public NOMBRE_ As String
    Public CLAVE_ As String


    ''' <summary>
    ''' A NOMBRE_ over 40 characters or a CLAVE_ over 10 throws after Rows.Clear has run, which
    ''' leaves the table empty.
    ''' </summary>
    Overrides Sub SetTable()



        Rows.Clear()
        Dim r As DataRow = NewRow()

        r.Item("NUMERO") = NUMERO_
        r.Item("NOMBRE") = NOMBRE_
        r.Item("CLAVE") = CLAVE_



        Rows.Add(r)


    End Sub

    ''' <summary>
    ''' A row from any table with these three column names can be passed, because only the names are
    ''' looked up, not the row's owning table.
    ''' </summary>
    Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try


            If r Is Nothing Then
                r = Rows(0)
            End If


            NUMERO_ = NNInt16(r.Item("NUMERO"))
            NOMBRE_ = NNString(r.Item("NOMBRE"))
            CLAVE_ = NNString(r.Item("CLAVE"))

        Catch ex As Exception
            ' Throw with no argument rethrows with the original stack trace, so this Try changes
            ' nothing about how errors reach the caller.
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.New(ENr)

        TableName = "TECNICOSOR"

        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False
        Columns.Add("NOMBRE", Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = True
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""
        Columns.Add("CLAVE", Type.GetType("System.String"))
        Columns("CLAVE").AllowDBNull = True
        Columns("CLAVE").MaxLength = 10
        CLAVE_ = ""

        Dim pk(0) As DataColumn

        pk(0) = Columns("NUMERO")

        PrimaryKey = pk


    End Sub
End Class
''' <summary>
''' Holds a two-column lookup keyed by NUMERO where NOMBRE is required. TIPMON, TIPOASIENTOS,
''' TIPOCOM and TIPOCUEBANCO repeat this shape under their own table names.
''' </summary>
Public Class TEMAS
    Inherits Tabla

    Public NUMERO_ As Int16
    Public NOMBRE_ As String


    Overrides Sub SetTable()



        Rows.Clear()
        Dim r As DataRow = NewRow()

        r.Item("NUMERO") = NUMERO_
        r.Item("NOMBRE") = NOMBRE_



        Rows.Add(r)


    End Sub

    Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try


            If r Is Nothing Then
                r = Rows(0)
            End If


            NUMERO_ = NNInt16(r.Item("NUMERO"))
            NOMBRE_ = NNString(r.Item("NOMBRE"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.New(ENr)

        TableName = "TEMAS"

        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False
        Columns.Add("NOMBRE", Type.GetType("System.String"))
        ' NOMBRE rejects DBNull, but the empty string set just below is not null, so a fresh
        ' object still passes SetTable.
        Columns("NOMBRE").AllowDBNull = False
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        Dim pk(0) As DataColumn

        pk(0) = Columns("NUMERO")

        PrimaryKey = pk


    End Sub
End Class
''' <summary>
''' This class alone here has an Int32 key and date columns, and its NUMERO column also carries a
''' generator entry.
''' </summary>
Public Class TERCERIZACIONESOR
    Inherits Tabla

    Public NUMERO_ As Int32
    Public ORDREP_ As Int32
    ''' <summary>
    ''' Date is a value type, so FECSAL_ and FECING_ start at Date.MinValue rather than Nothing.
    ''' </summary>
    Public FECSAL_ As Date
    Public FECING_ As Date
    Public CUENTA_ As Int32
    Public COSTO_ As Decimal
    Public OBSERV_ As String


    Overrides Sub SetTable()



        Rows.Clear()
        Dim r As DataRow = NewRow()

        r.Item("NUMERO") = NUMERO_
        r.Item("ORDREP") = ORDREP_
        ' An unset date therefore reaches the row as Date.MinValue, never as DBNull, even though
        ' FECSAL and FECING allow nulls.
        r.Item("FECSAL") = FECSAL_
        r.Item("FECING") = FECING_
        r.Item("CUENTA") = CUENTA_
        r.Item("COSTO") = COSTO_
        r.Item("OBSERV") = OBSERV_



        Rows.Add(r)


    End Sub

    Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try


            If r Is Nothing Then
                r = Rows(0)
            End If


            NUMERO_ = NNInt32(r.Item("NUMERO"))
            ORDREP_ = NNInt32(r.Item("ORDREP"))
            ' Date is the VB alias for DateTime, so NNDateTime's result assigns directly to the
            ' field.
            FECSAL_ = NNDateTime(r.Item("FECSAL"))
            FECING_ = NNDateTime(r.Item("FECING"))
            CUENTA_ = NNInt32(r.Item("CUENTA"))
            COSTO_ = NNDecimal(r.Item("COSTO"))
            OBSERV_ = NNString(r.Item("OBSERV"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.New(ENr)

        TableName = "TERCERIZACIONESOR"

        Columns.Add("NUMERO", Type.GetType("System.Int32"))
        Columns("NUMERO").AllowDBNull = False
        ' The generator name is only column metadata, and the DataTable does not number new rows
        ' itself. If NUMERO_ is never set, SetTable writes 0.
        Columns("NUMERO").ExtendedProperties.Add("PK->GENERADOR", "GEN_TERCERIZACIONESOR")
        Columns.Add("ORDREP", Type.GetType("System.Int32"))
        Columns("ORDREP").AllowDBNull = True
        Columns.Add("FECSAL", Type.GetType("System.DateTime"))
        Columns("FECSAL").AllowDBNull = True
        Columns.Add("FECING", Type.GetType("System.DateTime"))
        Columns("FECING").AllowDBNull = True
        Columns.Add("CUENTA", Type.GetType("System.Int32"))
        Columns("CUENTA").AllowDBNull = True
        Columns.Add("COSTO", Type.GetType("System.Decimal"))
        Columns("COSTO").AllowDBNull = True
        Columns.Add("OBSERV", Type.GetType("System.String"))
        Columns("OBSERV").AllowDBNull = True
        ' A 251-character OBSERV_ makes SetTable throw at its assignment, because the limit is
        ' 250.
        Columns("OBSERV").MaxLength = 250
        OBSERV_ = ""

        Dim pk(0) As DataColumn

        pk(0) = Columns("NUMERO")

        PrimaryKey = pk

        Columns("CUENTA").ExtendedProperties.Add("TF->CUENTAS", "NUMINT")
        ' ORDREP has the same kind of inert metadata entry as CUENTA, pairing a key with the
        ' column name NUMERO.
        Columns("ORDREP").ExtendedProperties.Add("TF->ORDEN_REPARACION", "NUMERO")

    End Sub
End Class
''' <summary>
''' Holds the NUMERO/NOMBRE lookup shape of TEMAS under the table name TIPMON.
''' </summary>
Public Class TIPMON
    Inherits Tabla

    Public NUMERO_ As Int16
    Public NOMBRE_ As String


    Overrides Sub SetTable()



        Rows.Clear()
        Dim r As DataRow = NewRow()

        r.Item("NUMERO") = NUMERO_
        r.Item("NOMBRE") = NOMBRE_



        Rows.Add(r)


    End Sub

    Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try


            If r Is Nothing Then
                r = Rows(0)
            End If


            NUMERO_ = NNInt16(r.Item("NUMERO"))
            NOMBRE_ = NNString(r.Item("NOMBRE"))

        Catch ex As Exception
            ' The rethrow leaves fields read before a failing column with their new values.
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.New(ENr)

        TableName = "TIPMON"

        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False
        Columns.Add("NOMBRE", Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = False
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        Dim pk(0) As DataColumn

        pk(0) = Columns("NUMERO")

        PrimaryKey = pk


    End Sub
End Class
''' <summary>
''' Holds the NUMERO/NOMBRE lookup shape of TEMAS under the table name TIPOASIENTOS.
''' </summary>
Public Class TIPOASIENTOS
    Inherits Tabla

    Public NUMERO_ As Int16
    Public NOMBRE_ As String


    Overrides Sub SetTable()



        Rows.Clear()
        Dim r As DataRow = NewRow()

        r.Item("NUMERO") = NUMERO_
        r.Item("NOMBRE") = NOMBRE_



        Rows.Add(r)


    End Sub

    ''' <summary>
    ''' With no row argument only Rows(0) is read, so a table filled elsewhere with several rows
    ''' yields just its first record.
    ''' </summary>
    Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try


            If r Is Nothing Then
                r = Rows(0)
            End If


            NUMERO_ = NNInt16(r.Item("NUMERO"))
            NOMBRE_ = NNString(r.Item("NOMBRE"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.New(ENr)

        TableName = "TIPOASIENTOS"

        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False
        Columns.Add("NOMBRE", Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = False
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        Dim pk(0) As DataColumn

        pk(0) = Columns("NUMERO")

        PrimaryKey = pk


    End Sub
End Class
''' <summary>
''' Holds a record with a required name, two Int16 settings, four Single values and a string column
''' with no practical length limit.
''' </summary>
Public Class TIPOCHEQUERAS
    Inherits Tabla

    Public NUMERO_ As Int16
    Public NOMBRE_ As String
    Public ORIENT_ As Int16
    Public TIPHOJ_ As Int16
    ''' <summary>
    ''' The four Single fields map to System.Single columns, and SetTable and SetProperty handle
    ''' them in the same order.
    ''' </summary>
    Public HLEFT_ As Single
    Public HRIGHT_ As Single
    Public HTOP_ As Single
    Public HBOTTO_ As Single
    Public XMLLAY_ As String


    Overrides Sub SetTable()



        Rows.Clear()
        Dim r As DataRow = NewRow()

        r.Item("NUMERO") = NUMERO_
        r.Item("NOMBRE") = NOMBRE_
        r.Item("ORIENT") = ORIENT_
        r.Item("TIPHOJ") = TIPHOJ_
        r.Item("HLEFT") = HLEFT_
        r.Item("HRIGHT") = HRIGHT_
        r.Item("HTOP") = HTOP_
        r.Item("HBOTTO") = HBOTTO_
        ' XMLLAY_ starts as an empty string, so a fresh object writes empty text here, not DBNull.
        r.Item("XMLLAY") = XMLLAY_



        Rows.Add(r)


    End Sub

    Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try


            If r Is Nothing Then
                r = Rows(0)
            End If


            NUMERO_ = NNInt16(r.Item("NUMERO"))
            NOMBRE_ = NNString(r.Item("NOMBRE"))
            ORIENT_ = NNInt16(r.Item("ORIENT"))
            TIPHOJ_ = NNInt16(r.Item("TIPHOJ"))
            HLEFT_ = NNSingle(r.Item("HLEFT"))
            HRIGHT_ = NNSingle(r.Item("HRIGHT"))
            HTOP_ = NNSingle(r.Item("HTOP"))
            HBOTTO_ = NNSingle(r.Item("HBOTTO"))
            XMLLAY_ = NNString(r.Item("XMLLAY"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.New(ENr)

        TableName = "TIPOCHEQUERAS"

        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False
        Columns.Add("NOMBRE", Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = False
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""
        Columns.Add("ORIENT", Type.GetType("System.Int16"))
        Columns("ORIENT").AllowDBNull = True
        Columns.Add("TIPHOJ", Type.GetType("System.Int16"))
        Columns("TIPHOJ").AllowDBNull = True
        Columns.Add("HLEFT", Type.GetType("System.Single"))
        Columns("HLEFT").AllowDBNull = True
        Columns.Add("HRIGHT", Type.GetType("System.Single"))
        Columns("HRIGHT").AllowDBNull = True
        Columns.Add("HTOP", Type.GetType("System.Single"))
        Columns("HTOP").AllowDBNull = True
        Columns.Add("HBOTTO", Type.GetType("System.Single"))
        Columns("HBOTTO").AllowDBNull = True
        Columns.Add("XMLLAY", Type.GetType("System.String"))
        Columns("XMLLAY").AllowDBNull = True
        ' 2147483647 is Int32.MaxValue, so the length check never realistically rejects a value.
        ' The DataColumn default of -1 would also mean no limit.
        Columns("XMLLAY").MaxLength = 2147483647
        XMLLAY_ = ""

        Dim pk(0) As DataColumn

        pk(0) = Columns("NUMERO")

        PrimaryKey = pk


    End Sub
End Class
''' <summary>
''' Holds the NUMERO/NOMBRE lookup shape of TEMAS under the table name TIPOCOM.
''' </summary>
Public Class TIPOCOM
    Inherits Tabla

    Public NUMERO_ As Int16
    Public NOMBRE_ As String


    Overrides Sub SetTable()



        Rows.Clear()
        Dim r As DataRow = NewRow()

        r.Item("NUMERO") = NUMERO_
        r.Item("NOMBRE") = NOMBRE_



        Rows.Add(r)


    End Sub

    Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try


            If r Is Nothing Then
                r = Rows(0)
            End If


            NUMERO_ = NNInt16(r.Item("NUMERO"))
            NOMBRE_ = NNString(r.Item("NOMBRE"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.New(ENr)

        TableName = "TIPOCOM"

        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False
        Columns.Add("NOMBRE", Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = False
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        Dim pk(0) As DataColumn

        pk(0) = Columns("NUMERO")

        PrimaryKey = pk


    End Sub
End Class
''' <summary>
''' Holds the NUMERO/NOMBRE lookup shape of TEMAS under the table name TIPOCUEBANCO.
''' </summary>
Public Class TIPOCUEBANCO
    Inherits Tabla

    Public NUMERO_ As Int16
    Public NOMBRE_ As String


    Overrides Sub SetTable()



        Rows.Clear()
        Dim r As DataRow = NewRow()

        r.Item("NUMERO") = NUMERO_
        r.Item("NOMBRE") = NOMBRE_



        Rows.Add(r)


    End Sub

    Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try


            If r Is Nothing Then
                r = Rows(0)
            End If


            NUMERO_ = NNInt16(r.Item("NUMERO"))
            NOMBRE_ = NNString(r.Item("NOMBRE"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.New(ENr)

        TableName = "TIPOCUEBANCO"

        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False
        Columns.Add("NOMBRE", Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = False
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        Dim pk(0) As DataColumn

        pk(0) = Columns("NUMERO")

        PrimaryKey = pk


    End Sub
End Class
''' <summary>
''' Holds a record keyed by NUMERO with a required name, an Int16 ESDEUD and a CUENTA string of up
''' to 12 characters.
''' </summary>
Public Class TIPOCUENTA
    Inherits Tabla

    Public NUMERO_ As Int16
    Public NOMBRE_ As String
    Public ESDEUD_ As Int16
    Public CUENTA_ As String


    Overrides Sub SetTable()



        Rows.Clear()
        Dim r As DataRow = NewRow()

        r.Item("NUMERO") = NUMERO_
        r.Item("NOMBRE") = NOMBRE_
        ' ESDEUD_ is Int16, so an unset value is written as 0. The column allows nulls, but it
        ' never gets one from here.
        r.Item("ESDEUD") = ESDEUD_
        r.Item("CUENTA") = CUENTA_



        Rows.Add(r)


    End Sub

    Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try


            If r Is Nothing Then
                r = Rows(0)
            End If


            NUMERO_ = NNInt16(r.Item("NUMERO"))
            NOMBRE_ = NNString(r.Item("NOMBRE"))
            ESDEUD_ = NNInt16(r.Item("ESDEUD"))
            ' CUENTA is read with NNString here, unlike the Int32 CUENTA of TARJETAS and
            ' TERCERIZACIONESOR.
            CUENTA_ = NNString(r.Item("CUENTA"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.New(ENr)

        TableName = "TIPOCUENTA"

        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False
        Columns.Add("NOMBRE", Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = False
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""
        Columns.Add("ESDEUD", Type.GetType("System.Int16"))
        Columns("ESDEUD").AllowDBNull = True
        Columns.Add("CUENTA", Type.GetType("System.String"))
        Columns("CUENTA").AllowDBNull = True
        Columns("CUENTA").MaxLength = 12
        CUENTA_ = ""

        Dim pk(0) As DataColumn

        pk(0) = Columns("NUMERO")

        PrimaryKey = pk

        ' This string CUENTA gets the same metadata entry as TARJETAS.CTACON, not the one given to
        ' the Int32 CUENTA columns.
        Columns("CUENTA").ExtendedProperties.Add("TF->PLANCUENTAS", "CUENTA")

    End Sub
End Class
