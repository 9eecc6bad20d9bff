' Defines a set of in-memory table classes. Each derives from Tabla, declares its columns,
' nullability, string lengths and primary key in its constructor, and mirrors those columns in
' public fields ending in an underscore. SetTable copies the fields into a single new row and
' discards whatever rows the table held. SetProperty copies a row, by default the first, back into
' the fields, so SetTable followed by SetProperty() returns the same values. Some constructors
' also tag columns with extended properties whose key is TF-> plus another table name and whose
' value is a column name of that table.
Option Explicit On

Imports System.Data
Imports UtilData
Imports Comunes.Enter.Util.Comunes
Imports System.Drawing.Printing

''' <summary>
''' Rows are keyed on NUMERO alone. PROVEE and PRESUP are paired through extended properties with
''' NUMINT of CUENTAS and NUMERO of PRESUPUESTOS.
''' </summary>
Public Class ASIGNACION_MANODEOBRA
    Inherits Tabla

    ''' <summary>
    ''' Each field matches one column by name and type. Changing a column means changing its field,
    ''' its line in SetTable, its line in SetProperty and its definition in New together.
    ''' </summary>
    Public NUMERO_ As Int16
    Public PROVEE_ As Int32
    Public OBSERV_ As String
    Public TOTAL_ As Decimal
    Public PRESUP_ As Int32
    Public NUMASI_ As Int32


    ''' <summary>
    ''' Replaces the table's contents with exactly one row built from the fields. Rows.Clear runs
    ''' first, so if an assignment below throws, the table is left empty and the caller gets the
    ''' error. That happens, for example, when OBSERV_ is longer than the 100-character MaxLength.
    ''' Numeric fields are value types, so a nullable column such as TOTAL receives 0, not a null,
    ''' when its field was never set.
    ''' </summary>
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim _row As DataRow = NewRow()
        _row("NUMERO") = NUMERO_
        _row("PROVEE") = PROVEE_
        _row("OBSERV") = OBSERV_
        _row("TOTAL") = TOTAL_
        _row("PRESUP") = PRESUP_
        _row("NUMASI") = NUMASI_
        ' Adding the row enforces the primary key and AllowDBNull rules. The table was just
        ' cleared, so there is no other row for NUMERO to collide with.
        Rows.Add(_row)
    End Sub

    ''' <summary>
    ''' Pass a specific row to load any row of a multi-row table. The row must have every column
    ''' read below.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)

        Try
            If r Is Nothing Then
                ' With no row given, the first table row is used. Because r is ByRef, the
                ' caller's variable is left pointing at that row. An empty table makes Rows(0)
                ' throw, and the Catch passes it on to the caller, so every field keeps its
                ' old value.
                r = Rows(0)
            End If

            ' Fields are read in order. If one read fails, the fields above it already hold
            ' the new row's values, the ones below keep their old values, and the caller gets
            ' the error.
            NUMERO_ = NNInt16(r("NUMERO"))
            PROVEE_ = NNInt32(r("PROVEE"))
            OBSERV_ = NNString(r("OBSERV"))
            TOTAL_ = NNDecimal(r("TOTAL"))
            PRESUP_ = NNInt32(r("PRESUP"))
            NUMASI_ = NNInt32(r("NUMASI"))

        Catch ex As Exception
            ' Throw with no argument rethrows the same exception with its original stack trace, so
            ' this Catch adds no handling of its own.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' ENr goes straight to the base constructor, which Visual Basic requires as the first
    ''' statement. The column names defined below are the ones SetTable and SetProperty index by, so
    ''' a renamed column must be renamed in both.
    ''' </summary>
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        '//////////////////////////////////////////////////////////////////////////////////////
        '//////////////////////////////////////////////////////////////////////////////////////
        '//////////////// DEFINICION DE COLUMNAS DE LA TABLA
        '//////////////////////////////////////////////////////////////////////////////////////
        '//////////////////////////////////////////////////////////////////////////////////////

        MyBase.New(ENr)

        TableName = "ASIGNACION_MANODEOBRA"

        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False

        Columns.Add("PROVEE", Type.GetType("System.Int32"))
        Columns("PROVEE").AllowDBNull = False



        Columns.Add("OBSERV", Type.GetType("System.String"))
        Columns("OBSERV").AllowDBNull = True
        Columns("OBSERV").MaxLength = 100
        ' Setting the field after the column exists means SetTable on a new instance writes an
        ' empty string instead of the field's default Nothing.
        OBSERV_ = ""
        Columns.Add("TOTAL", Type.GetType("System.Decimal"))
        Columns("TOTAL").AllowDBNull = True

        Columns.Add("PRESUP", Type.GetType("System.Int32"))
        Columns("PRESUP").AllowDBNull = False

        Columns.Add("NUMASI", Type.GetType("System.Int32"))
        Columns("NUMASI").AllowDBNull = False

        ' ReDim Preserve on the undimensioned array creates a one-element array. The composite-key
        ' classes below grow it one slot at a time, and Preserve keeps the columns already placed.
        Dim DClave() As DataColumn
        ReDim Preserve DClave(0)
        DClave(0) = Columns("NUMERO")

        ' Assigning PrimaryKey adds a unique constraint over the key columns, so two rows with the
        ' same NUMERO cannot coexist in the table.
        PrimaryKey = DClave
        ' The key is TF-> plus a table name and the value is a column name, so PROVEE is paired
        ' with NUMINT of CUENTAS. Adding the same key twice to one column would throw.
        Columns("PROVEE").ExtendedProperties.Add("TF->CUENTAS", "NUMINT")
        Columns("PRESUP").ExtendedProperties.Add("TF->PRESUPUESTOS", "NUMERO")

    End Sub


End Class


''' <summary>
''' Rows are keyed on the pair ASIENT and NROMOV. For example, rows (5, 1) and (5, 2) coexist, but a
''' second (5, 1) is rejected by the key constraint.
''' </summary>
Public Class ASIXCAJA
    Inherits Tabla

    Public ASIENT_ As Int32
    Public NROMOV_ As Int32


    ''' <summary>
    ''' Both key columns are filled from Int32 fields, so the row written never holds a null in
    ''' either of them.
    ''' </summary>
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim _row As DataRow = NewRow()
        _row("ASIENT") = ASIENT_
        _row("NROMOV") = NROMOV_
        Rows.Add(_row)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)

        Try
            If r Is Nothing Then
                ' An empty table makes Rows(0) throw here, before either field changes.
                r = Rows(0)
            End If

            ASIENT_ = NNInt32(r("ASIENT"))
            NROMOV_ = NNInt32(r("NROMOV"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        '//////////////////////////////////////////////////////////////////////////////////////
        '//////////////////////////////////////////////////////////////////////////////////////
        '//////////////// DEFINICION DE COLUMNAS DE LA TABLA
        '//////////////////////////////////////////////////////////////////////////////////////
        '//////////////////////////////////////////////////////////////////////////////////////

        MyBase.New(ENr)

        TableName = "ASIXCAJA"

        Columns.Add("ASIENT", Type.GetType("System.Int32"))
        Columns("ASIENT").AllowDBNull = False


        Columns.Add("NROMOV", Type.GetType("System.Int32"))
        Columns("NROMOV").AllowDBNull = False

        Dim DClave() As DataColumn
        ReDim Preserve DClave(0)
        DClave(0) = Columns("ASIENT")
        ' Growing to two slots keeps ASIENT at index 0, so the key order is ASIENT then NROMOV.
        ' Rows.Find expects key values in that order.
        ReDim Preserve DClave(1)
        DClave(1) = Columns("NROMOV")

        PrimaryKey = DClave
        ' ASIENT is paired with NUMERO of ASIENTOS and NROMOV with NROMOV of MOVCAJAS.
        Columns("ASIENT").ExtendedProperties.Add("TF->ASIENTOS", "NUMERO")
        Columns("NROMOV").ExtendedProperties.Add("TF->MOVCAJAS", "NROMOV")

    End Sub


End Class


''' <summary>
''' Rows are keyed on the pair NUMCAN and NUMASI, so one NUMCAN can appear with several NUMASI
''' values but each pair only once.
''' </summary>
Public Class ASIXCANCELATORIOS
    Inherits Tabla

    Public NUMCAN_ As Int32
    Public NUMASI_ As Int32


    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim _row As DataRow = NewRow()
        _row("NUMCAN") = NUMCAN_
        _row("NUMASI") = NUMASI_
        Rows.Add(_row)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)

        Try
            If r Is Nothing Then
                r = Rows(0)
            End If

            NUMCAN_ = NNInt32(r("NUMCAN"))
            NUMASI_ = NNInt32(r("NUMASI"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        '//////////////////////////////////////////////////////////////////////////////////////
        '//////////////////////////////////////////////////////////////////////////////////////
        '//////////////// DEFINICION DE COLUMNAS DE LA TABLA
        '//////////////////////////////////////////////////////////////////////////////////////
        '//////////////////////////////////////////////////////////////////////////////////////

        MyBase.New(ENr)

        TableName = "ASIXCANCELATORIOS"

        Columns.Add("NUMCAN", Type.GetType("System.Int32"))
        Columns("NUMCAN").AllowDBNull = False


        Columns.Add("NUMASI", Type.GetType("System.Int32"))
        Columns("NUMASI").AllowDBNull = False

        Dim DClave() As DataColumn
        ReDim Preserve DClave(0)
        DClave(0) = Columns("NUMCAN")
        ' The key order is NUMCAN then NUMASI, which is the order Rows.Find expects its values in.
        ReDim Preserve DClave(1)
        DClave(1) = Columns("NUMASI")

        PrimaryKey = DClave
        ' The tags are added in the reverse order of the key columns. The order does not matter
        ' because each tag is stored on its own column.
        Columns("NUMASI").ExtendedProperties.Add("TF->ASIENTOS", "NUMERO")
        Columns("NUMCAN").ExtendedProperties.Add("TF->CANCELATORIOS", "NUMINT")

    End Sub


End Class


''' <summary>
''' Rows are keyed on the triple UNINEG, COMPRO and CODIMP. CUENTA, ORDEN, CENCOS and DEFECT are
''' data attached to that key. CUENTA and CENCOS carry TF-&gt; tags even though they are not key
''' columns.
''' </summary>
Public Class AUTOASIENTO
    Inherits Tabla

    Public UNINEG_ As Int16
    Public COMPRO_ As String
    Public CODIMP_ As Int16
    Public TIPO_ As String
    Public CUENTA_ As String
    Public ORDEN_ As Int16
    Public CENCOS_ As Int16
    Public DEFECT_ As Int16

    ''' <summary>
    ''' ORDEN and DEFECT allow nulls in their columns. Their fields are Int16, though, so the row
    ''' written always holds a number, 0 when unset.
    ''' </summary>
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim _row As DataRow = NewRow()
        _row("UNINEG") = UNINEG_
        _row("COMPRO") = COMPRO_
        _row("CODIMP") = CODIMP_
        _row("TIPO") = TIPO_
        _row("CUENTA") = CUENTA_
        _row("ORDEN") = ORDEN_
        _row("CENCOS") = CENCOS_
        _row("DEFECT") = DEFECT_
        Rows.Add(_row)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)

        Try
            If r Is Nothing Then
                r = Rows(0)
            End If

            ' Eight fields are read in column order. A failure partway leaves the earlier fields
            ' updated and the later ones unchanged.
            UNINEG_ = NNInt16(r("UNINEG"))
            COMPRO_ = NNString(r("COMPRO"))
            CODIMP_ = NNInt16(r("CODIMP"))
            TIPO_ = NNString(r("TIPO"))
            CUENTA_ = NNString(r("CUENTA"))
            ORDEN_ = NNInt16(r("ORDEN"))
            CENCOS_ = NNInt16(r("CENCOS"))
            DEFECT_ = NNInt16(r("DEFECT"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "AUTOASIENTO"

        Columns.Add("UNINEG", Type.GetType("System.Int16"))
        Columns("UNINEG").AllowDBNull = False

        Columns.Add("COMPRO", Type.GetType("System.String"))
        Columns("COMPRO").AllowDBNull = False
        ' With MaxLength 3, a four-character COMPRO_ makes SetTable throw on assignment, after
        ' Rows.Clear has already emptied the table.
        Columns("COMPRO").MaxLength = 3
        COMPRO_ = ""

        Columns.Add("CODIMP", Type.GetType("System.Int16"))
        Columns("CODIMP").AllowDBNull = False

        Columns.Add("TIPO", Type.GetType("System.String"))
        Columns("TIPO").AllowDBNull = False
        ' TIPO is a one-character String here, unlike TIPO in BILLETES, which is an Int16 column.
        Columns("TIPO").MaxLength = 1
        TIPO_ = ""

        Columns.Add("CUENTA", Type.GetType("System.String"))
        Columns("CUENTA").AllowDBNull = False
        ' CUENTA holds up to 12 characters and is required. The empty-string default below
        ' satisfies AllowDBNull False.
        Columns("CUENTA").MaxLength = 12
        CUENTA_ = ""


        Columns.Add("ORDEN", Type.GetType("System.Int16"))
        Columns("ORDEN").AllowDBNull = True


        Columns.Add("CENCOS", Type.GetType("System.Int16"))
        Columns("CENCOS").AllowDBNull = False

        Columns.Add("DEFECT", Type.GetType("System.Int16"))
        Columns("DEFECT").AllowDBNull = True

        Dim DClave() As DataColumn
        ReDim Preserve DClave(0)
        DClave(0) = Columns("UNINEG")
        ReDim Preserve DClave(1)
        DClave(1) = Columns("COMPRO")
        ' The third slot makes CODIMP the last key column, so Rows.Find takes values in the order
        ' UNINEG, COMPRO, CODIMP.
        ReDim Preserve DClave(2)
        DClave(2) = Columns("CODIMP")

        PrimaryKey = DClave
        ' Five columns are tagged. COMPRO and CUENTA point at string columns of their tables, and
        ' the other three point at NUMERO.
        Columns("CODIMP").ExtendedProperties.Add("TF->IMPUTACIONES", "NUMERO")
        Columns("COMPRO").ExtendedProperties.Add("TF->COMPROBANTES", "CODIGO")
        Columns("CUENTA").ExtendedProperties.Add("TF->PLANCUENTAS", "CUENTA")
        Columns("UNINEG").ExtendedProperties.Add("TF->UNIDADNEGOCIO", "NUMERO")
        Columns("CENCOS").ExtendedProperties.Add("TF->CENTROS_COSTO", "NUMERO")
    End Sub

End Class


''' <summary>
''' Rows are keyed on PROYEC plus CODART, so each pair holds one PORCEN value. This class adds no
''' TF-&gt; tags.
''' </summary>
Public Class AVANCEXPROYECTO
    Inherits Tabla

    Public PROYEC_ As Int32
    Public CODART_ As String
    Public PORCEN_ As Decimal


    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim _row As DataRow = NewRow()
        _row("PROYEC") = PROYEC_
        _row("CODART") = CODART_
        ' PORCEN allows nulls, but the field is Decimal, so an unset value is written as 0.
        _row("PORCEN") = PORCEN_

        Rows.Add(_row)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                r = Rows(0)
            End If

            PROYEC_ = NNInt32(r("PROYEC"))
            CODART_ = NNString(r("CODART"))
            PORCEN_ = NNDecimal(r("PORCEN"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        '//////////////////////////////////////////////////////////////////////////////////////
        '//////////////////////////////////////////////////////////////////////////////////////
        '//////////////// DEFINICION DE COLUMNAS DE LA TABLA
        '//////////////////////////////////////////////////////////////////////////////////////
        '//////////////////////////////////////////////////////////////////////////////////////

        MyBase.New(ENr)

        TableName = "AVANCEXPROYECTO"

        Columns.Add("PROYEC", Type.GetType("System.Int32"))
        Columns("PROYEC").AllowDBNull = False

        Columns.Add("CODART", Type.GetType("System.String"))
        Columns("CODART").AllowDBNull = False
        ' CODART is part of the key, so its 20-character limit also bounds the key. A longer value
        ' makes SetTable throw after the table is cleared.
        Columns("CODART").MaxLength = 20
        CODART_ = ""

        Columns.Add("PORCEN", Type.GetType("System.Decimal"))
        Columns("PORCEN").AllowDBNull = True

        Dim DClave() As DataColumn
        ReDim Preserve DClave(0)
        DClave(0) = Columns("PROYEC")
        ReDim Preserve DClave(1)
        DClave(1) = Columns("CODART")

        PrimaryKey = DClave

    End Sub


End Class


''' <summary>
''' Rows are keyed on NUMERO, an Int16. CUENTA is paired with NUMINT of CUENTAS, the same pairing
''' PROVEE has in ASIGNACION_MANODEOBRA.
''' </summary>
Public Class BANCOS
    Inherits Tabla

    Public NUMERO_ As Int16
    Public NOMBRE_ As String
    Public CUENTA_ As Int32

    ''' <summary>
    ''' Writes the single row. NOMBRE_ must stay within 40 characters or the assignment throws with
    ''' the table already emptied.
    ''' </summary>
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim _row As DataRow = NewRow()
        _row("NUMERO") = NUMERO_
        _row("NOMBRE") = NOMBRE_
        _row("CUENTA") = CUENTA_
        Rows.Add(_row)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                r = Rows(0)
            End If

            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
            CUENTA_ = NNInt32(r("CUENTA"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        '//////////////////////////////////////////////////////////////////////////////////////
        '//////////////////////////////////////////////////////////////////////////////////////
        '//////////////// DEFINICION DE COLUMNAS DE LA TABLA
        '//////////////////////////////////////////////////////////////////////////////////////
        '//////////////////////////////////////////////////////////////////////////////////////

        MyBase.New(ENr)

        TableName = "BANCOS"

        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False

        Columns.Add("NOMBRE", Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = False
        ' NOMBRE is required, and the empty-string default below keeps a new instance's SetTable
        ' within that rule.
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        Columns.Add("CUENTA", Type.GetType("System.Int32"))
        Columns("CUENTA").AllowDBNull = False

        Dim DClave() As DataColumn
        ReDim Preserve DClave(0)
        DClave(0) = Columns("NUMERO")

        PrimaryKey = DClave
        Columns("CUENTA").ExtendedProperties.Add("TF->CUENTAS", "NUMINT")

    End Sub
End Class


''' <summary>
''' Rows are keyed on the pair CAJA and TIPO, so each pair holds one CANTID count. For example, (1,
''' 3) and (2, 3) coexist, but a second (1, 3) is rejected.
''' </summary>
Public Class BILLETES
    Inherits Tabla

    Public CAJA_ As Int16
    Public TIPO_ As Int16
    ''' <summary>
    ''' CANTID is Int16, so a count above 32767 cannot be held in the field or the column.
    ''' </summary>
    Public CANTID_ As Int16

    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim _row As DataRow = NewRow()
        _row("CAJA") = CAJA_
        _row("TIPO") = TIPO_
        _row("CANTID") = CANTID_
        Rows.Add(_row)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                r = Rows(0)
            End If

            CAJA_ = NNInt16(r("CAJA"))
            TIPO_ = NNInt16(r("TIPO"))
            ' All three columns are required, so a row that passed the table's AllowDBNull rules
            ' supplies a value for each read.
            CANTID_ = NNInt16(r("CANTID"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        '//////////////////////////////////////////////////////////////////////////////////////
        '//////////////////////////////////////////////////////////////////////////////////////
        '//////////////// DEFINICION DE COLUMNAS DE LA TABLA
        '//////////////////////////////////////////////////////////////////////////////////////
        '//////////////////////////////////////////////////////////////////////////////////////

        MyBase.New(ENr)

        TableName = "BILLETES"

        Columns.Add("CAJA", Type.GetType("System.Int16"))
        Columns("CAJA").AllowDBNull = False

        Columns.Add("TIPO", Type.GetType("System.Int16"))
        Columns("TIPO").AllowDBNull = False

        Columns.Add("CANTID", Type.GetType("System.Int16"))
        Columns("CANTID").AllowDBNull = False

        Dim DClave() As DataColumn
        ReDim Preserve DClave(0)
        DClave(0) = Columns("CAJA")

        ' Growing to two slots keeps CAJA first, so the key order is CAJA then TIPO.
        ReDim Preserve DClave(1)
        DClave(1) = Columns("TIPO")


        PrimaryKey = DClave
        ' CAJA is paired with NUMERO of CAJAS, which CAJAS in this file defines as an Int16 key,
        ' the same type as CAJA here.
        Columns("CAJA").ExtendedProperties.Add("TF->CAJAS", "NUMERO")
        Columns("TIPO").ExtendedProperties.Add("TF->TIPOMONEDAS", "NUMERO")
    End Sub


End Class

''' <summary>
''' Rows are keyed on NUMERO. NOMBRE and UNINEG are required data for each row.
''' </summary>
Public Class CAJAS
    Inherits Tabla

    Public NUMERO_ As Int16
    Public NOMBRE_ As String
    Public UNINEG_ As Int16

    ''' <summary>
    ''' Writes the single row from the three fields. A NOMBRE_ over 40 characters throws after
    ''' Rows.Clear.
    ''' </summary>
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim _row As DataRow = NewRow()
        _row("NUMERO") = NUMERO_
        _row("NOMBRE") = NOMBRE_
        _row("UNINEG") = UNINEG_

        Rows.Add(_row)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                r = Rows(0)
            End If

            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
            UNINEG_ = NNInt16(r("UNINEG"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        '//////////////////////////////////////////////////////////////////////////////////////
        '//////////////////////////////////////////////////////////////////////////////////////
        '//////////////// DEFINICION DE COLUMNAS DE LA TABLA
        '//////////////////////////////////////////////////////////////////////////////////////
        '//////////////////////////////////////////////////////////////////////////////////////

        MyBase.New(ENr)

        TableName = "CAJAS"

        Columns.Add("NUMERO", Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False

        Columns.Add("NOMBRE", Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = False
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        Columns.Add("UNINEG", Type.GetType("System.Int16"))
        Columns("UNINEG").AllowDBNull = False


        Dim DClave() As DataColumn
        ReDim Preserve DClave(0)
        DClave(0) = Columns("NUMERO")

        PrimaryKey = DClave
        ' UNINEG is paired with NUMERO of UNIDADNEGOCIO, the same tag UNINEG carries in
        ' AUTOASIENTO.
        Columns("UNINEG").ExtendedProperties.Add("TF->UNIDADNEGOCIO", "NUMERO")
    End Sub

End Class
