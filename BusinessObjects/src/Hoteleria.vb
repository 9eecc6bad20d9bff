' Defines a group of table classes that each inherit from Tabla and describe one named table: a
' DataTable schema together with one public field per column, named after the column with a
' trailing underscore. The constructor builds the schema: column names, types, nullability, string
' lengths and a single-column primary key on NUMERO. In ESTILOIMPRESION it also adds extended
' properties to some columns. SetTable copies the fields into the table as its only row, and
' SetProperty copies a row back into the fields, either from a row passed in or from the table's
' first row. Both depend on the column names the constructor creates, so a name changed in one
' place must be changed in all three methods.
Imports System.Data
Imports System.Data.SqlClient
Imports Comunes.Enter.Util.Comunes
''' <summary>
''' Four-column table keyed on NUMERO: an optional NOMBRE of up to 40 characters, an optional COMPRO
''' of up to 3, and an optional Int16 DEPOSI.
''' </summary>
Public Class ESTADOSRMA

    Inherits Tabla


    'NO UTILIZAR Comandos Default de Base de Datos.

    Public NUMERO_ As Int16
    Public NOMBRE_ As String
    Public COMPRO_ As String
    ''' <summary>
    ''' Int16 fields cannot hold Nothing, so SetTable always writes a number to DEPOSI (0 if the
    ''' field was never set), even though the column accepts DBNull.
    ''' </summary>
    Public DEPOSI_ As Int16

    Public Overrides Sub SetTable()
        ' Clearing first makes the new row the only one, so its NUMERO cannot clash with an older
        ' row under the primary key. If a later assignment throws, the row is never added and the
        ' table is left empty.
        Rows.Clear()

        Dim r As DataRow = NewRow


        r("NUMERO") = NUMERO_
        r("NOMBRE") = NOMBRE_
        ' COMPRO has MaxLength 3, so a value such as "ABCD" makes this assignment throw an
        ' ArgumentException before Rows.Add is reached.
        r("COMPRO") = COMPRO_
        r("DEPOSI") = DEPOSI_

        Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        ' Any failure is passed on to the caller. On an empty table Rows(0) throws and the
        ' fields keep their old values. If one column read fails, the fields read before it
        ' are already updated and the rest are not.
        Try
            ' Because r is ByRef, a caller that passes a variable holding Nothing gets that
            ' variable back pointing at Rows(0).
            If r Is Nothing Then r = Rows(0)

            NUMERO_ = FuncionesComunes.NNInt16(r("NUMERO"))
            NOMBRE_ = FuncionesComunes.NNString(r("NOMBRE"))
            COMPRO_ = FuncionesComunes.NNString(r("COMPRO"))
            DEPOSI_ = FuncionesComunes.NNInt16(r("DEPOSI"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' ENr is handed to the Tabla constructor. The rest of the constructor sets the table name and
    ''' builds the schema that SetTable and SetProperty rely on.
    ''' </summary>
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "ESTADOSRMA"

        ' Column names here must match the ones used in SetTable and SetProperty. A mismatch
        ' throws in SetTable and in SetProperty.
        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns.Item("NUMERO").AllowDBNull = False


        Columns.Add("NOMBRE", Type.GetType("System.String"))
        Columns.Item("NOMBRE").AllowDBNull = True
        Columns.Item("NOMBRE").MaxLength = 40
        ' Starting at an empty string means SetTable writes "" rather than Nothing when the caller
        ' never assigns NOMBRE_.
        NOMBRE_ = ""

        Columns.Add("COMPRO", Type.GetType("System.String"))
        Columns.Item("COMPRO").AllowDBNull = True
        Columns.Item("COMPRO").MaxLength = 3
        COMPRO_ = ""

        Columns.Add("DEPOSI", Type.GetType("System.Int16"))
        Columns.Item("DEPOSI").AllowDBNull = True


        ' The key is built only after NUMERO has been added, because Columns.Item looks the column
        ' up by name. Making NUMERO the primary key also makes it unique and non-null.
        Dim PK(0) As DataColumn
        PK(0) = Columns.Item("NUMERO")
        PrimaryKey = PK
    End Sub


End Class

''' <summary>
''' Same columns, sizes and nullability as ESTADOSRMA, only under a different TableName. The two
''' schemas are declared separately, so a change to one is not carried over to the other.
''' </summary>
Public Class ESTADOSRMAPRO

    Inherits Tabla


    'NO UTILIZAR Comandos Default de Base de Datos.

    Public NUMERO_ As Int16
    Public NOMBRE_ As String
    Public COMPRO_ As String
    Public DEPOSI_ As Int16

    Public Overrides Sub SetTable()
        Rows.Clear()

        Dim r As DataRow = NewRow


        r("NUMERO") = NUMERO_
        r("NOMBRE") = NOMBRE_
        r("COMPRO") = COMPRO_
        r("DEPOSI") = DEPOSI_

        Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        ' The handler only rethrows with a bare Throw, so the exception reaches the caller with
        ' its original stack trace. It behaves as if there were no handler.
        Try
            If r Is Nothing Then r = Rows(0)

            ' Fields are read in column order. For example, a failure on COMPRO leaves COMPRO_ and
            ' DEPOSI_ with their old values, while NUMERO_ and NOMBRE_ are already updated.
            NUMERO_ = FuncionesComunes.NNInt16(r("NUMERO"))
            NOMBRE_ = FuncionesComunes.NNString(r("NOMBRE"))
            COMPRO_ = FuncionesComunes.NNString(r("COMPRO"))
            DEPOSI_ = FuncionesComunes.NNInt16(r("DEPOSI"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "ESTADOSRMAPRO"

        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns.Item("NUMERO").AllowDBNull = False


        Columns.Add("NOMBRE", Type.GetType("System.String"))
        Columns.Item("NOMBRE").AllowDBNull = True
        Columns.Item("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        Columns.Add("COMPRO", Type.GetType("System.String"))
        Columns.Item("COMPRO").AllowDBNull = True
        Columns.Item("COMPRO").MaxLength = 3
        COMPRO_ = ""

        Columns.Add("DEPOSI", Type.GetType("System.Int16"))
        Columns.Item("DEPOSI").AllowDBNull = True


        Dim PK(0) As DataColumn
        PK(0) = Columns.Item("NUMERO")
        PrimaryKey = PK
    End Sub


End Class

''' <summary>
''' Two-column table: NUMERO as the key and an optional NOMBRE of up to 40 characters. ESTADOS_PRE,
''' ESTADOS_PROYECTOS, ESTADOS_RELACIONES, ESTADOS_TRAN and FALLAS repeat this exact layout under
''' their own table names.
''' </summary>
Public Class ESTADOS_PLANES_PRO

    Inherits Tabla


    'NO UTILIZAR Comandos Default de Base de Datos.

    Public NUMERO_ As Int16
    Public NOMBRE_ As String

    Public Overrides Sub SetTable()
        ' After this call Rows holds exactly one row. With NUMERO_ left at its default, that row
        ' has key 0.
        Rows.Clear()

        Dim r As DataRow = NewRow


        r("NUMERO") = NUMERO_
        r("NOMBRE") = NOMBRE_

        Rows.Add(r)
    End Sub

    ''' <summary>
    ''' As in ESTADOSRMA, every error is passed on to the caller, including an empty table, and
    ''' the fields may be left partly updated.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows(0)

            NUMERO_ = FuncionesComunes.NNInt16(r("NUMERO"))
            NOMBRE_ = FuncionesComunes.NNString(r("NOMBRE"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        ' The table name is the only part of the schema that sets this class apart from the other
        ' two-column tables with nullable NOMBRE.
        TableName = "ESTADOS_PLANES_PRO"

        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns.Item("NUMERO").AllowDBNull = False


        Columns.Add("NOMBRE", Type.GetType("System.String"))
        Columns.Item("NOMBRE").AllowDBNull = True
        Columns.Item("NOMBRE").MaxLength = 40
        NOMBRE_ = ""


        Dim PK(0) As DataColumn
        PK(0) = Columns.Item("NUMERO")
        PrimaryKey = PK
    End Sub


End Class

''' <summary>
''' Same two-column layout as ESTADOS_PLANES_PRO. NOMBRE may be DBNull in a loaded row, while
''' SetTable itself writes at least the empty string set by the constructor.
''' </summary>
Public Class ESTADOS_PRE

    Inherits Tabla


    'NO UTILIZAR Comandos Default de Base de Datos.

    Public NUMERO_ As Int16
    Public NOMBRE_ As String

    Public Overrides Sub SetTable()
        Rows.Clear()

        Dim r As DataRow = NewRow


        r("NUMERO") = NUMERO_
        r("NOMBRE") = NOMBRE_

        Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' Passing a row lets the caller read any row, including one from another table that
            ' has NUMERO and NOMBRE columns. Leaving r out reads only the first row here.
            If r Is Nothing Then r = Rows(0)

            NUMERO_ = FuncionesComunes.NNInt16(r("NUMERO"))
            NOMBRE_ = FuncionesComunes.NNString(r("NOMBRE"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "ESTADOS_PRE"

        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns.Item("NUMERO").AllowDBNull = False


        Columns.Add("NOMBRE", Type.GetType("System.String"))
        Columns.Item("NOMBRE").AllowDBNull = True
        Columns.Item("NOMBRE").MaxLength = 40
        NOMBRE_ = ""


        Dim PK(0) As DataColumn
        PK(0) = Columns.Item("NUMERO")
        PrimaryKey = PK
    End Sub


End Class

''' <summary>
''' Same two-column layout as ESTADOS_PLANES_PRO, with the table name ESTADOS_PROYECTOS.
''' </summary>
Public Class ESTADOS_PROYECTOS

    Inherits Tabla


    'NO UTILIZAR Comandos Default de Base de Datos.

    Public NUMERO_ As Int16
    Public NOMBRE_ As String

    Public Overrides Sub SetTable()
        Rows.Clear()

        Dim r As DataRow = NewRow


        ' A NOMBRE_ longer than 40 characters makes this assignment throw, which leaves Rows empty
        ' because it was cleared above.
        r("NUMERO") = NUMERO_
        r("NOMBRE") = NOMBRE_

        Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows(0)

            NUMERO_ = FuncionesComunes.NNInt16(r("NUMERO"))
            NOMBRE_ = FuncionesComunes.NNString(r("NOMBRE"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "ESTADOS_PROYECTOS"

        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns.Item("NUMERO").AllowDBNull = False


        Columns.Add("NOMBRE", Type.GetType("System.String"))
        Columns.Item("NOMBRE").AllowDBNull = True
        Columns.Item("NOMBRE").MaxLength = 40
        NOMBRE_ = ""


        Dim PK(0) As DataColumn
        PK(0) = Columns.Item("NUMERO")
        PrimaryKey = PK
    End Sub


End Class

''' <summary>
''' Same two-column layout as ESTADOS_PLANES_PRO, with the table name ESTADOS_RELACIONES.
''' </summary>
Public Class ESTADOS_RELACIONES

    Inherits Tabla


    'NO UTILIZAR Comandos Default de Base de Datos.

    Public NUMERO_ As Int16
    Public NOMBRE_ As String

    Public Overrides Sub SetTable()
        Rows.Clear()

        Dim r As DataRow = NewRow


        r("NUMERO") = NUMERO_
        r("NOMBRE") = NOMBRE_

        Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows(0)

            NUMERO_ = FuncionesComunes.NNInt16(r("NUMERO"))
            NOMBRE_ = FuncionesComunes.NNString(r("NOMBRE"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "ESTADOS_RELACIONES"

        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns.Item("NUMERO").AllowDBNull = False


        Columns.Add("NOMBRE", Type.GetType("System.String"))
        Columns.Item("NOMBRE").AllowDBNull = True
        Columns.Item("NOMBRE").MaxLength = 40
        NOMBRE_ = ""


        ' A one-element array, since the key is NUMERO alone.
        Dim PK(0) As DataColumn
        PK(0) = Columns.Item("NUMERO")
        PrimaryKey = PK
    End Sub


End Class

''' <summary>
''' Two-column table like ESTADOS_PLANES_PRO, except that NOMBRE rejects DBNull.
''' </summary>
Public Class ESTADOS_TAR

    Inherits Tabla


    'NO UTILIZAR Comandos Default de Base de Datos.

    Public NUMERO_ As Int16
    Public NOMBRE_ As String

    Public Overrides Sub SetTable()
        Rows.Clear()

        Dim r As DataRow = NewRow


        r("NUMERO") = NUMERO_
        r("NOMBRE") = NOMBRE_

        Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows(0)

            NUMERO_ = FuncionesComunes.NNInt16(r("NUMERO"))
            NOMBRE_ = FuncionesComunes.NNString(r("NOMBRE"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "ESTADOS_TAR"

        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns.Item("NUMERO").AllowDBNull = False


        Columns.Add("NOMBRE", Type.GetType("System.String"))
        ' Unlike ESTADOS_PRE and similar tables, NOMBRE is required here. The empty-string start
        ' value set below lets SetTable succeed on a new object without the caller setting
        ' NOMBRE_.
        Columns.Item("NOMBRE").AllowDBNull = False
        Columns.Item("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        Dim PK(0) As DataColumn
        PK(0) = Columns.Item("NUMERO")
        PrimaryKey = PK
    End Sub


End Class

''' <summary>
''' Same two-column layout as ESTADOS_PLANES_PRO, with the table name ESTADOS_TRAN.
''' </summary>
Public Class ESTADOS_TRAN

    Inherits Tabla


    'NO UTILIZAR Comandos Default de Base de Datos.

    Public NUMERO_ As Int16
    Public NOMBRE_ As String

    Public Overrides Sub SetTable()
        Rows.Clear()

        Dim r As DataRow = NewRow


        r("NUMERO") = NUMERO_
        r("NOMBRE") = NOMBRE_

        Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows(0)

            NUMERO_ = FuncionesComunes.NNInt16(r("NUMERO"))
            NOMBRE_ = FuncionesComunes.NNString(r("NOMBRE"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "ESTADOS_TRAN"

        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns.Item("NUMERO").AllowDBNull = False


        Columns.Add("NOMBRE", Type.GetType("System.String"))
        Columns.Item("NOMBRE").AllowDBNull = True
        Columns.Item("NOMBRE").MaxLength = 40
        NOMBRE_ = ""


        Dim PK(0) As DataColumn
        PK(0) = Columns.Item("NUMERO")
        PrimaryKey = PK
    End Sub


End Class

''' <summary>
''' Eleven-column table keyed on NUMERO. It holds a name, four Int16 codes, a TABLA string of up to
''' 20 characters, four Single margins and an optional Int16 GENRET.
''' </summary>
Public Class ESTILOIMPRESION

    Inherits Tabla


    'NO UTILIZAR Comandos Default de Base de Datos.

    Public NUMERO_ As Int16
    Public NOMBRE_ As String
    Public TIPIMP_ As Int16
    Public TABLA_ As String
    Public ORIENT_ As Int16
    Public TIPHOJ_ As Int16
    ''' <summary>
    ''' The margins are Single and cannot be Nothing, so SetTable writes 0 for any margin not set,
    ''' never DBNull, even though the four margin columns accept it.
    ''' </summary>
    Public HLEFT_ As Single
    Public HRIGHT_ As Single
    Public HTOP_ As Single
    Public HBOTTO_ As Single
    Public GENRET_ As Int16

    Public Overrides Sub SetTable()
        Rows.Clear()

        Dim r As DataRow = NewRow


        r("NUMERO") = NUMERO_
        r("NOMBRE") = NOMBRE_
        r("TIPIMP") = TIPIMP_
        ' TABLA has MaxLength 20, so a longer TABLA_ throws here and leaves the table with no
        ' rows, because Rows was already cleared.
        r("TABLA") = TABLA_
        r("ORIENT") = ORIENT_
        r("TIPHOJ") = TIPHOJ_
        r("HLEFT") = HLEFT_
        r("HRIGHT") = HRIGHT_
        r("HTOP") = HTOP_
        r("HBOTTO") = HBOTTO_
        r("GENRET") = GENRET_

        Rows.Add(r)
    End Sub

    ''' <summary>
    ''' Same rule as the other tables: errors are passed on to the caller. On the first
    ''' failed read, every later field, for example the four margins, keeps its previous
    ''' value.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows(0)

            NUMERO_ = FuncionesComunes.NNInt16(r("NUMERO"))
            NOMBRE_ = FuncionesComunes.NNString(r("NOMBRE"))
            TIPIMP_ = FuncionesComunes.NNInt16(r("TIPIMP"))
            TABLA_ = FuncionesComunes.NNString(r("TABLA"))
            ORIENT_ = FuncionesComunes.NNInt16(r("ORIENT"))
            TIPHOJ_ = FuncionesComunes.NNInt16(r("TIPHOJ"))
            HLEFT_ = FuncionesComunes.NNSingle(r("HLEFT"))
            HRIGHT_ = FuncionesComunes.NNSingle(r("HRIGHT"))
            HTOP_ = FuncionesComunes.NNSingle(r("HTOP"))
            HBOTTO_ = FuncionesComunes.NNSingle(r("HBOTTO"))
            GENRET_ = FuncionesComunes.NNInt16(r("GENRET"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "ESTILOIMPRESION"

        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns.Item("NUMERO").AllowDBNull = False
        ' Stores the pair PK->GENERADOR and GEN_ESI in the column's ExtendedProperties. DataColumn
        ' keeps this pair for callers and does not use it itself. NUMERO is the only column in
        ' this file given such a key.
        Columns.Item("NUMERO").ExtendedProperties.Add("PK->GENERADOR", "GEN_ESI")

        Columns.Add("NOMBRE", Type.GetType("System.String"))
        ' In this table only the four margins and GENRET accept DBNull. The other six columns
        ' reject it.
        Columns.Item("NOMBRE").AllowDBNull = False
        Columns.Item("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        Columns.Add("TIPIMP", Type.GetType("System.Int16"))
        Columns.Item("TIPIMP").AllowDBNull = False


        Columns.Add("TABLA", Type.GetType("System.String"))
        Columns.Item("TABLA").AllowDBNull = False
        Columns.Item("TABLA").MaxLength = 20
        TABLA_ = ""

        Columns.Add("ORIENT", Type.GetType("System.Int16"))
        Columns.Item("ORIENT").AllowDBNull = False


        Columns.Add("TIPHOJ", Type.GetType("System.Int16"))
        Columns.Item("TIPHOJ").AllowDBNull = False


        Columns.Add("HLEFT", Type.GetType("System.Single"))
        Columns.Item("HLEFT").AllowDBNull = True


        Columns.Add("HRIGHT", Type.GetType("System.Single"))
        Columns.Item("HRIGHT").AllowDBNull = True


        Columns.Add("HTOP", Type.GetType("System.Single"))
        Columns.Item("HTOP").AllowDBNull = True


        Columns.Add("HBOTTO", Type.GetType("System.Single"))
        Columns.Item("HBOTTO").AllowDBNull = True


        Columns.Add("GENRET", Type.GetType("System.Int16"))
        Columns.Item("GENRET").AllowDBNull = True


        Dim PK(0) As DataColumn
        PK(0) = Columns.Item("NUMERO")
        PrimaryKey = PK

        ' Each key puts a table name after the TF-> prefix, and each value names a column. For
        ' example, TABLA is paired with CODIGO under TF->TABLAS_COMPRO, while the other three use
        ' NUMERO. ExtendedProperties.Add throws if the key is already present on that column.
        Columns.Item("ORIENT").ExtendedProperties.Add("TF->ORIENTACIONES", "NUMERO")
        Columns.Item("TIPHOJ").ExtendedProperties.Add("TF->TIPO_HOJA", "NUMERO")
        Columns.Item("TABLA").ExtendedProperties.Add("TF->TABLAS_COMPRO", "CODIGO")
        Columns.Item("TIPIMP").ExtendedProperties.Add("TF->TIPOIMPRESION", "NUMERO")
    End Sub


End Class

''' <summary>
''' Same two-column layout as ESTADOS_PLANES_PRO, with the table name FALLAS.
''' </summary>
Public Class FALLAS

    Inherits Tabla


    'NO UTILIZAR Comandos Default de Base de Datos.

    Public NUMERO_ As Int16
    Public NOMBRE_ As String

    Public Overrides Sub SetTable()
        Rows.Clear()

        Dim r As DataRow = NewRow


        r("NUMERO") = NUMERO_
        r("NOMBRE") = NOMBRE_

        Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows(0)

            NUMERO_ = FuncionesComunes.NNInt16(r("NUMERO"))
            NOMBRE_ = FuncionesComunes.NNString(r("NOMBRE"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "FALLAS"

        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns.Item("NUMERO").AllowDBNull = False


        Columns.Add("NOMBRE", Type.GetType("System.String"))
        Columns.Item("NOMBRE").AllowDBNull = True
        Columns.Item("NOMBRE").MaxLength = 40
        NOMBRE_ = ""


        Dim PK(0) As DataColumn
        PK(0) = Columns.Item("NUMERO")
        PrimaryKey = PK
    End Sub


End Class

''' <summary>
''' Two-column table where NOMBRE is required, as in ESTADOS_TAR.
''' </summary>
Public Class FORPAGOS

    Inherits Tabla


    'NO UTILIZAR Comandos Default de Base de Datos.

    Public NUMERO_ As Int16
    Public NOMBRE_ As String

    Public Overrides Sub SetTable()
        Rows.Clear()

        Dim r As DataRow = NewRow


        r("NUMERO") = NUMERO_
        r("NOMBRE") = NOMBRE_

        Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows(0)

            NUMERO_ = FuncionesComunes.NNInt16(r("NUMERO"))
            NOMBRE_ = FuncionesComunes.NNString(r("NOMBRE"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "FORPAGOS"

        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns.Item("NUMERO").AllowDBNull = False


        Columns.Add("NOMBRE", Type.GetType("System.String"))
        ' NOMBRE rejects DBNull here. A loaded row therefore always has a name, and a new object
        ' relies on the empty-string start value below.
        Columns.Item("NOMBRE").AllowDBNull = False
        Columns.Item("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        Dim PK(0) As DataColumn
        PK(0) = Columns.Item("NUMERO")
        PrimaryKey = PK
    End Sub


End Class
