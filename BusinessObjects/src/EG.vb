' Defines table classes, each a Tabla subclass whose constructor builds a fixed schema: typed
' columns, nullability, string lengths, a primary key, and extended-property tags on some columns.
' Each class keeps one public field per column, named as the column plus a trailing underscore.
' SetTable clears the rows and writes the fields into a single new row, and SetProperty copies a
' row back into the fields through FuncionesComunes conversions. The constructor must run before
' either method, since both address columns by name and fail on any column it did not create.
Imports System
Imports System.Data
Imports UtilData
Imports Comunes.Enter.Util.Comunes

Public Class CHEQUESPRO
    Inherits Tabla


    Public CHEQUE_ As Int16
    Public NUMERO_ As Int32
    Public FECHA_ As DateTime
    Public FECVEN_ As DateTime
    Public MONTO_ As Decimal
    Public TITULA_ As String
    ''' <summary>
    ''' The column allows DBNull, but an Int16 field always holds a number, so SetTable writes 0
    ''' rather than DBNull when the field was never set.
    ''' </summary>
    Public NOALAO_ As Int16


    Public Overrides Sub SetTable()
        ' Clearing first keeps the table at one row, so a second SetTable replaces the row instead
        ' of adding a duplicate key, which Rows.Add would reject with a constraint error.
        Me.Rows.Clear()
        Dim NewRow As DataRow = Me.NewRow
        NewRow("CHEQUE") = Me.CHEQUE_
        NewRow("NUMERO") = Me.NUMERO_
        NewRow("FECHA") = Me.FECHA_
        NewRow("FECVEN") = Me.FECVEN_
        NewRow("MONTO") = Me.MONTO_
        ' A TITULA_ longer than 50 characters makes this assignment throw, because the column's
        ' MaxLength is checked when the value is set.
        NewRow("TITULA") = Me.TITULA_
        NewRow("NOALAO") = Me.NOALAO_
        ' Rows.Add enforces the primary key and the non-null columns, and the Clear above means
        ' the key check cannot collide with an older row.
        Me.Rows.Add(NewRow)
    End Sub


    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' With r omitted, the first row is read and, because r is ByRef, the caller's variable
            ' is set to that row. On an empty table Rows(0) throws, and the catch below passes the
            ' error on and leaves every field as it was.
            If r Is Nothing Then r = Me.Rows(0)
            ' Columns are looked up by name in r's own table, so r may come from a different
            ' DataTable, such as a query result, as long as it has every column named here. A
            ' missing name throws.
            Me.CHEQUE_ = FuncionesComunes.NNInt16(r("CHEQUE"))
            Me.NUMERO_ = FuncionesComunes.NNInt32(r("NUMERO"))
            Me.FECHA_ = FuncionesComunes.NNDateTime(r("FECHA"))
            Me.FECVEN_ = FuncionesComunes.NNDateTime(r("FECVEN"))
            Me.MONTO_ = FuncionesComunes.NNDecimal(r("MONTO"))
            Me.TITULA_ = FuncionesComunes.NNString(r("TITULA"))
            Me.NOALAO_ = FuncionesComunes.NNInt16(r("NOALAO"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Column names here must match the strings used in SetTable and SetProperty. A mismatch makes
    ''' SetTable throw, and SetProperty then stops copying at that column and throws.
    ''' </summary>
    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "CHEQUESPRO"
        Me.Columns.Add("CHEQUE", Type.GetType("System.Int16"))
        Me.Columns("CHEQUE").AllowDBNull = False
        Me.Columns.Add("NUMERO", Type.GetType("System.Int32"))
        Me.Columns("NUMERO").AllowDBNull = False
        Me.Columns.Add("FECHA", Type.GetType("System.DateTime"))
        Me.Columns("FECHA").AllowDBNull = False
        Me.Columns.Add("FECVEN", Type.GetType("System.DateTime"))
        Me.Columns("FECVEN").AllowDBNull = False
        Me.Columns.Add("MONTO", Type.GetType("System.Decimal"))
        Me.Columns("MONTO").AllowDBNull = False
        Me.Columns.Add("TITULA", Type.GetType("System.String"))
        Me.Columns("TITULA").AllowDBNull = True
        Me.Columns("TITULA").MaxLength = 50
        ' Starting the string field at an empty string means SetTable writes "" rather than
        ' Nothing for a field that was never assigned.
        Me.TITULA_ = ""
        Me.Columns.Add("NOALAO", Type.GetType("System.Int16"))
        Me.Columns("NOALAO").AllowDBNull = True

        ' The key is built with one element, then grown with ReDim Preserve to two, keeping CHEQUE
        ' first. The order matters for Rows.Find, which takes key values in this order, e.g.
        ' Find(New Object() {3, 1200}) for CHEQUE 3 and NUMERO 1200.
        Dim pk(0) As DataColumn
        pk(0) = Me.Columns("CHEQUE")
        ReDim Preserve pk(1)
        pk(1) = Me.Columns("NUMERO")
        Me.PrimaryKey = pk

        ' The tag key joins TF-> to a table name, and its value names a column there. The same
        ' form recurs below, e.g. CHOXTRA points NUMCHO at CHOFERES and NUMERO, the key column of
        ' that class.
        Me.Columns("CHEQUE").ExtendedProperties.Add("TF->CHEQUERAS", "NUMERO")
    End Sub
End Class
Public Class CHKCALIDAD
    Inherits Tabla


    Public NUMERO_ As Int16
    Public TIPO_ As Int16
    Public NOMBRE_ As String
    Public CHEKEA_ As Int16
    Public DESCRI_ As String


    Public Overrides Sub SetTable()
        Me.Rows.Clear()
        Dim NewRow As DataRow = Me.NewRow
        NewRow("NUMERO") = Me.NUMERO_
        ' TIPO and CHEKEA are nullable columns fed from Int16 fields, so the row always gets a
        ' number, 0 when unset, never DBNull.
        NewRow("TIPO") = Me.TIPO_
        NewRow("NOMBRE") = Me.NOMBRE_
        NewRow("CHEKEA") = Me.CHEKEA_
        NewRow("DESCRI") = Me.DESCRI_
        Me.Rows.Add(NewRow)
    End Sub


    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Me.Rows(0)
            Me.NUMERO_ = FuncionesComunes.NNInt16(r("NUMERO"))
            Me.TIPO_ = FuncionesComunes.NNInt16(r("TIPO"))
            Me.NOMBRE_ = FuncionesComunes.NNString(r("NOMBRE"))
            Me.CHEKEA_ = FuncionesComunes.NNInt16(r("CHEKEA"))
            Me.DESCRI_ = FuncionesComunes.NNString(r("DESCRI"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "CHKCALIDAD"
        Me.Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Me.Columns("NUMERO").AllowDBNull = False
        ' The PK->GENERADOR tag attaches the name GEN_CHKCALIDAD to the key column. CHKRECEPCION,
        ' otherwise the same schema, attaches GEN_CHKCONTROL.
        Me.Columns("NUMERO").ExtendedProperties.Add("PK->GENERADOR", "GEN_CHKCALIDAD")
        Me.Columns.Add("TIPO", Type.GetType("System.Int16"))
        Me.Columns("TIPO").AllowDBNull = True
        Me.Columns.Add("NOMBRE", Type.GetType("System.String"))
        Me.Columns("NOMBRE").AllowDBNull = True
        Me.Columns("NOMBRE").MaxLength = 40
        Me.NOMBRE_ = ""
        Me.Columns.Add("CHEKEA", Type.GetType("System.Int16"))
        Me.Columns("CHEKEA").AllowDBNull = True
        Me.Columns.Add("DESCRI", Type.GetType("System.String"))
        Me.Columns("DESCRI").AllowDBNull = True
        ' A DESCRI_ past 250 characters makes SetTable throw at its assignment, before the row is
        ' added, so the table is left empty after the Clear.
        Me.Columns("DESCRI").MaxLength = 250
        Me.DESCRI_ = ""

        Dim pk(0) As DataColumn
        pk(0) = Me.Columns("NUMERO")
        Me.PrimaryKey = pk

        ' TIPO points to TIPOMAQUINAS and its NUMERO column through the same TF-> tag form.
        Me.Columns("TIPO").ExtendedProperties.Add("TF->TIPOMAQUINAS", "NUMERO")
    End Sub
End Class
''' <summary>
''' Column for column this repeats CHKCALIDAD, so a change to one schema does not reach the other.
''' Only the table name and the generator tag differ.
''' </summary>
Public Class CHKRECEPCION
    Inherits Tabla


    Public NUMERO_ As Int16
    Public TIPO_ As Int16
    Public NOMBRE_ As String
    Public CHEKEA_ As Int16
    Public DESCRI_ As String


    Public Overrides Sub SetTable()
        Me.Rows.Clear()
        Dim NewRow As DataRow = Me.NewRow
        NewRow("NUMERO") = Me.NUMERO_
        NewRow("TIPO") = Me.TIPO_
        NewRow("NOMBRE") = Me.NOMBRE_
        NewRow("CHEKEA") = Me.CHEKEA_
        NewRow("DESCRI") = Me.DESCRI_
        Me.Rows.Add(NewRow)
    End Sub


    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' As in CHEQUESPRO, omitting r reads the first row and hands it back to the caller
            ' through the ByRef parameter.
            If r Is Nothing Then r = Me.Rows(0)
            Me.NUMERO_ = FuncionesComunes.NNInt16(r("NUMERO"))
            Me.TIPO_ = FuncionesComunes.NNInt16(r("TIPO"))
            Me.NOMBRE_ = FuncionesComunes.NNString(r("NOMBRE"))
            Me.CHEKEA_ = FuncionesComunes.NNInt16(r("CHEKEA"))
            Me.DESCRI_ = FuncionesComunes.NNString(r("DESCRI"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "CHKRECEPCION"
        Me.Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Me.Columns("NUMERO").AllowDBNull = False
        Me.Columns("NUMERO").ExtendedProperties.Add("PK->GENERADOR", "GEN_CHKCONTROL")
        Me.Columns.Add("TIPO", Type.GetType("System.Int16"))
        Me.Columns("TIPO").AllowDBNull = True
        Me.Columns.Add("NOMBRE", Type.GetType("System.String"))
        Me.Columns("NOMBRE").AllowDBNull = True
        Me.Columns("NOMBRE").MaxLength = 40
        Me.NOMBRE_ = ""
        Me.Columns.Add("CHEKEA", Type.GetType("System.Int16"))
        Me.Columns("CHEKEA").AllowDBNull = True
        Me.Columns.Add("DESCRI", Type.GetType("System.String"))
        Me.Columns("DESCRI").AllowDBNull = True
        Me.Columns("DESCRI").MaxLength = 250
        Me.DESCRI_ = ""

        Dim pk(0) As DataColumn
        pk(0) = Me.Columns("NUMERO")
        Me.PrimaryKey = pk

        Me.Columns("TIPO").ExtendedProperties.Add("TF->TIPOMAQUINAS", "NUMERO")
    End Sub
End Class
Public Class CHOFERES
    Inherits Tabla


    Public NUMERO_ As Int16
    Public DNI_ As String
    Public NOMBRE_ As String


    Public Overrides Sub SetTable()
        Me.Rows.Clear()
        Dim NewRow As DataRow = Me.NewRow
        NewRow("NUMERO") = Me.NUMERO_
        NewRow("DNI") = Me.DNI_
        NewRow("NOMBRE") = Me.NOMBRE_
        Me.Rows.Add(NewRow)
    End Sub


    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Me.Rows(0)
            Me.NUMERO_ = FuncionesComunes.NNInt16(r("NUMERO"))
            Me.DNI_ = FuncionesComunes.NNString(r("DNI"))
            Me.NOMBRE_ = FuncionesComunes.NNString(r("NOMBRE"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "CHOFERES"
        Me.Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Me.Columns("NUMERO").AllowDBNull = False
        ' DNI is the only required string here. An empty DNI still passes, since only DBNull is
        ' refused, and the empty-string start below makes an unset field arrive as "".
        Me.Columns.Add("DNI", Type.GetType("System.String"))
        Me.Columns("DNI").AllowDBNull = False
        Me.Columns("DNI").MaxLength = 20
        Me.DNI_ = ""
        Me.Columns.Add("NOMBRE", Type.GetType("System.String"))
        Me.Columns("NOMBRE").AllowDBNull = True
        Me.Columns("NOMBRE").MaxLength = 40
        Me.NOMBRE_ = ""

        ' NUMERO alone is the key, and it is the column that CHOXTRA's NUMCHO tag names.
        Dim pk(0) As DataColumn
        pk(0) = Me.Columns("NUMERO")
        Me.PrimaryKey = pk

    End Sub
End Class
''' <summary>
''' Each row pairs one NUMTRA with one NUMCHO. Since both together form the key, the same NUMCHO can
''' appear with many NUMTRA values and the reverse, but each pair only once.
''' </summary>
Public Class CHOXTRA
    Inherits Tabla


    ''' <summary>
    ''' The Int32 and Int16 field types match their column types, so SetTable stores them without
    ''' conversion and SetProperty narrows through the matching FuncionesComunes helper.
    ''' </summary>
    Public NUMTRA_ As Int32
    Public NUMCHO_ As Int16


    Public Overrides Sub SetTable()
        Me.Rows.Clear()
        Dim NewRow As DataRow = Me.NewRow
        NewRow("NUMTRA") = Me.NUMTRA_
        NewRow("NUMCHO") = Me.NUMCHO_
        Me.Rows.Add(NewRow)
    End Sub


    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Me.Rows(0)
            Me.NUMTRA_ = FuncionesComunes.NNInt32(r("NUMTRA"))
            Me.NUMCHO_ = FuncionesComunes.NNInt16(r("NUMCHO"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "CHOXTRA"
        Me.Columns.Add("NUMTRA", Type.GetType("System.Int32"))
        Me.Columns("NUMTRA").AllowDBNull = False
        Me.Columns.Add("NUMCHO", Type.GetType("System.Int16"))
        Me.Columns("NUMCHO").AllowDBNull = False

        Dim pk(0) As DataColumn
        pk(0) = Me.Columns("NUMTRA")
        ReDim Preserve pk(1)
        pk(1) = Me.Columns("NUMCHO")
        Me.PrimaryKey = pk

        Me.Columns("NUMCHO").ExtendedProperties.Add("TF->CHOFERES", "NUMERO")
        ' NUMTRA points to TRANSPORTES and its CUENTA column, so this table joins two other tables
        ' through its two key parts.
        Me.Columns("NUMTRA").ExtendedProperties.Add("TF->TRANSPORTES", "CUENTA")
    End Sub
End Class
Public Class CODBANCOS
    Inherits Tabla


    Public NUMERO_ As Int16
    Public NOMBRE_ As String
    Public SIGNO_ As String
    Public CUENTA_ As String
    Public SISTEM_ As Int16
    Public AFEIVA_ As Int16
    Public CONTRA_ As Int16


    Public Overrides Sub SetTable()
        Me.Rows.Clear()
        Dim NewRow As DataRow = Me.NewRow
        NewRow("NUMERO") = Me.NUMERO_
        NewRow("NOMBRE") = Me.NOMBRE_
        NewRow("SIGNO") = Me.SIGNO_
        NewRow("CUENTA") = Me.CUENTA_
        NewRow("SISTEM") = Me.SISTEM_
        NewRow("AFEIVA") = Me.AFEIVA_
        NewRow("CONTRA") = Me.CONTRA_
        Me.Rows.Add(NewRow)
    End Sub


    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Me.Rows(0)
            Me.NUMERO_ = FuncionesComunes.NNInt16(r("NUMERO"))
            Me.NOMBRE_ = FuncionesComunes.NNString(r("NOMBRE"))
            Me.SIGNO_ = FuncionesComunes.NNString(r("SIGNO"))
            Me.CUENTA_ = FuncionesComunes.NNString(r("CUENTA"))
            Me.SISTEM_ = FuncionesComunes.NNInt16(r("SISTEM"))
            Me.AFEIVA_ = FuncionesComunes.NNInt16(r("AFEIVA"))
            Me.CONTRA_ = FuncionesComunes.NNInt16(r("CONTRA"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "CODBANCOS"
        Me.Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Me.Columns("NUMERO").AllowDBNull = False
        Me.Columns.Add("NOMBRE", Type.GetType("System.String"))
        Me.Columns("NOMBRE").AllowDBNull = False
        Me.Columns("NOMBRE").MaxLength = 40
        Me.NOMBRE_ = ""
        Me.Columns.Add("SIGNO", Type.GetType("System.String"))
        Me.Columns("SIGNO").AllowDBNull = False
        ' SIGNO is required and holds at most one character. An unset field goes in as "", and any
        ' longer text makes SetTable throw.
        Me.Columns("SIGNO").MaxLength = 1
        Me.SIGNO_ = ""
        Me.Columns.Add("CUENTA", Type.GetType("System.String"))
        Me.Columns("CUENTA").AllowDBNull = False
        ' CUENTA is limited to 12 characters and is tagged below with PLANCUENTAS and CUENTA.
        Me.Columns("CUENTA").MaxLength = 12
        Me.CUENTA_ = ""
        Me.Columns.Add("SISTEM", Type.GetType("System.Int16"))
        ' SISTEM, AFEIVA and CONTRA allow DBNull, yet SetTable always writes their Int16 field
        ' values into them.
        Me.Columns("SISTEM").AllowDBNull = True
        Me.Columns.Add("AFEIVA", Type.GetType("System.Int16"))
        Me.Columns("AFEIVA").AllowDBNull = True
        Me.Columns.Add("CONTRA", Type.GetType("System.Int16"))
        Me.Columns("CONTRA").AllowDBNull = True

        Dim pk(0) As DataColumn
        pk(0) = Me.Columns("NUMERO")
        Me.PrimaryKey = pk

        Me.Columns("CUENTA").ExtendedProperties.Add("TF->PLANCUENTAS", "CUENTA")
    End Sub
End Class
Public Class CODIGOS_CASH
    Inherits Tabla


    Public CODIGO_ As String
    Public NOMBRE_ As String


    Public Overrides Sub SetTable()
        Me.Rows.Clear()
        Dim NewRow As DataRow = Me.NewRow
        NewRow("CODIGO") = Me.CODIGO_
        NewRow("NOMBRE") = Me.NOMBRE_
        Me.Rows.Add(NewRow)
    End Sub


    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Me.Rows(0)
            Me.CODIGO_ = FuncionesComunes.NNString(r("CODIGO"))
            Me.NOMBRE_ = FuncionesComunes.NNString(r("NOMBRE"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "CODIGOS_CASH"
        Me.Columns.Add("CODIGO", Type.GetType("System.String"))
        Me.Columns("CODIGO").AllowDBNull = False
        Me.Columns("CODIGO").MaxLength = 10
        Me.CODIGO_ = ""
        Me.Columns.Add("NOMBRE", Type.GetType("System.String"))
        Me.Columns("NOMBRE").AllowDBNull = True
        Me.Columns("NOMBRE").MaxLength = 40
        Me.NOMBRE_ = ""

        Dim pk(0) As DataColumn
        ' Rows.Find on this string key follows the table's CaseSensitive setting, which this
        ' constructor does not change.
        pk(0) = Me.Columns("CODIGO")
        Me.PrimaryKey = pk

    End Sub
End Class
Public Class CODIGOS_RETENCIONES
    Inherits Tabla


    Public CODIGO_ As String
    Public DESCRI_ As String


    Public Overrides Sub SetTable()
        Me.Rows.Clear()
        Dim NewRow As DataRow = Me.NewRow
        NewRow("CODIGO") = Me.CODIGO_
        NewRow("DESCRI") = Me.DESCRI_
        Me.Rows.Add(NewRow)
    End Sub


    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Me.Rows(0)
            Me.CODIGO_ = FuncionesComunes.NNString(r("CODIGO"))
            Me.DESCRI_ = FuncionesComunes.NNString(r("DESCRI"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "CODIGOS_RETENCIONES"
        Me.Columns.Add("CODIGO", Type.GetType("System.String"))
        Me.Columns("CODIGO").AllowDBNull = False
        ' CODIGO allows 20 characters here, against 10 in CODIGOS_CASH, and a longer value makes
        ' SetTable throw.
        Me.Columns("CODIGO").MaxLength = 20
        Me.CODIGO_ = ""
        Me.Columns.Add("DESCRI", Type.GetType("System.String"))
        Me.Columns("DESCRI").AllowDBNull = True
        Me.Columns("DESCRI").MaxLength = 40
        Me.DESCRI_ = ""

        Dim pk(0) As DataColumn
        pk(0) = Me.Columns("CODIGO")
        Me.PrimaryKey = pk

    End Sub
End Class
''' <summary>
''' This table is keyed by NUMINT alone, so CODART, DEPOSI and USUARI may repeat across rows. All
''' three are required and carry TF-&gt; tags.
''' </summary>
Public Class COLECTOR_DE_STOCK
    Inherits Tabla


    Public NUMINT_ As Int32
    Public CODART_ As String
    Public DEPOSI_ As Int16
    Public USUARI_ As Int16
    ''' <summary>
    ''' STKFIS_, STKREL_ and DIFERE_ are set and read independently. Nothing in this class computes
    ''' one from the others, so SetTable stores whatever the caller put in each.
    ''' </summary>
    Public STKFIS_ As Decimal
    Public STKREL_ As Decimal
    Public DIFERE_ As Decimal


    Public Overrides Sub SetTable()
        Me.Rows.Clear()
        Dim NewRow As DataRow = Me.NewRow
        NewRow("NUMINT") = Me.NUMINT_
        NewRow("CODART") = Me.CODART_
        NewRow("DEPOSI") = Me.DEPOSI_
        NewRow("USUARI") = Me.USUARI_
        NewRow("STKFIS") = Me.STKFIS_
        NewRow("STKREL") = Me.STKREL_
        NewRow("DIFERE") = Me.DIFERE_
        Me.Rows.Add(NewRow)
    End Sub


    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Me.Rows(0)
            Me.NUMINT_ = FuncionesComunes.NNInt32(r("NUMINT"))
            Me.CODART_ = FuncionesComunes.NNString(r("CODART"))
            Me.DEPOSI_ = FuncionesComunes.NNInt16(r("DEPOSI"))
            Me.USUARI_ = FuncionesComunes.NNInt16(r("USUARI"))
            ' Each decimal is copied as converted by FuncionesComunes. A row taken from another
            ' table only needs matching column names for this to work, not matching types.
            Me.STKFIS_ = FuncionesComunes.NNDecimal(r("STKFIS"))
            Me.STKREL_ = FuncionesComunes.NNDecimal(r("STKREL"))
            Me.DIFERE_ = FuncionesComunes.NNDecimal(r("DIFERE"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "COLECTOR_DE_STOCK"
        Me.Columns.Add("NUMINT", Type.GetType("System.Int32"))
        Me.Columns("NUMINT").AllowDBNull = False
        Me.Columns.Add("CODART", Type.GetType("System.String"))
        Me.Columns("CODART").AllowDBNull = False
        Me.Columns("CODART").MaxLength = 20
        ' CODART starts as "" so a required column never receives Nothing from an unset field. An
        ' empty code still passes the non-null rule.
        Me.CODART_ = ""
        Me.Columns.Add("DEPOSI", Type.GetType("System.Int16"))
        Me.Columns("DEPOSI").AllowDBNull = False
        Me.Columns.Add("USUARI", Type.GetType("System.Int16"))
        Me.Columns("USUARI").AllowDBNull = False
        Me.Columns.Add("STKFIS", Type.GetType("System.Decimal"))
        Me.Columns("STKFIS").AllowDBNull = True
        Me.Columns.Add("STKREL", Type.GetType("System.Decimal"))
        Me.Columns("STKREL").AllowDBNull = True
        Me.Columns.Add("DIFERE", Type.GetType("System.Decimal"))
        Me.Columns("DIFERE").AllowDBNull = True

        Dim pk(0) As DataColumn
        pk(0) = Me.Columns("NUMINT")
        Me.PrimaryKey = pk

        ' Three columns carry TF-> tags, each naming a table and a column there: ARTICULOS with
        ' CODIGO, DEPOSITOS with NUMERO, and USUARIOS with NUMERO.
        Me.Columns("CODART").ExtendedProperties.Add("TF->ARTICULOS", "CODIGO")
        Me.Columns("DEPOSI").ExtendedProperties.Add("TF->DEPOSITOS", "NUMERO")
        Me.Columns("USUARI").ExtendedProperties.Add("TF->USUARIOS", "NUMERO")
    End Sub
End Class
