' Mirrors one project record between thirteen public fields and a single-row DataTable. The
' constructor declares the columns, their length limits, NUMERO as the key, and tags on CENCOS,
' CUENTA and ESTADO. SetTable replaces the table's content with one row built from the fields.
' SetProperty reads a row, Rows(0) by default, back into them. Every field is either a value type
' or a string initialised to "", so a fresh instance writes zeros, empty text and
' DateTime.MinValue, never DBNull.
Option Strict On
Imports IBusinessObjects.IDataBase
Imports Comunes.Enter.Util.Comunes
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Public Class PROYECTOS
    Inherits Tabla
    Public NUMERO_ As Int32
    Public NOMBRE_ As String = ""
    Public CUENTA_ As Int32
    Public ESTADO_ As Int16
    Public DESCRI_ As String = ""
    Public FECING_ As DateTime
    Public FECCOT_ As DateTime
    Public FECINI_ As DateTime
    Public FECFIN_ As DateTime
    Public CENCOS_ As Int16
    Public OBSERV_ As String = ""
    Public PORUTI_ As Decimal
    Public TOTAL_ As Decimal

    Public Overrides Sub SetTable()
        ' Clear followed by Add keeps a single row, so repeated calls never collide on the NUMERO
        ' key.
        Rows.Clear()
        Dim Row As DataRow = NewRow()
        Row("NUMERO") = NUMERO_
        Row("NOMBRE") = NOMBRE_
        Row("CUENTA") = CUENTA_
        Row("ESTADO") = ESTADO_
        ' DESCRI holds up to 10240 characters. A longer DESCRI_ makes SetTable throw, which leaves
        ' the table empty because of the clear above.
        Row("DESCRI") = DESCRI_
        ' Unset date fields hold DateTime.MinValue and are stored as that real date, not as
        ' DBNull, even though the column allows nulls.
        Row("FECING") = FECING_
        Row("FECCOT") = FECCOT_
        Row("FECINI") = FECINI_
        Row("FECFIN") = FECFIN_
        Row("CENCOS") = CENCOS_
        Row("OBSERV") = OBSERV_
        Row("PORUTI") = PORUTI_
        Row("TOTAL") = TOTAL_
        Rows.Add(Row)
    End Sub

    ''' <summary>
    ''' An empty table or an unreadable value is raised to the caller. Fields after the failing one keep their
    ''' previous values, so a reused instance can mix two records.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' With r passed ByRef, a caller that passes Nothing receives Rows(0) back.
            If r Is Nothing Then r = Rows(0)
            NUMERO_ = NNInt32(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
            CUENTA_ = NNInt32(r("CUENTA"))
            ESTADO_ = NNInt16(r("ESTADO"))
            DESCRI_ = NNString(r("DESCRI"))
            FECING_ = NNDateTime(r("FECING"))
            FECCOT_ = NNDateTime(r("FECCOT"))
            FECINI_ = NNDateTime(r("FECINI"))
            FECFIN_ = NNDateTime(r("FECFIN"))
            CENCOS_ = NNInt16(r("CENCOS"))
            OBSERV_ = NNString(r("OBSERV"))
            PORUTI_ = NNDecimal(r("PORUTI"))
            TOTAL_ = NNDecimal(r("TOTAL"))
        Catch ex As Exception
            ' A bare Throw rethrows the same exception with its stack trace.
            Throw

        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "PROYECTOS"

        Me.Columns.Add("NUMERO", System.Type.GetType("System.Int32"))
        Me.Columns("NUMERO").AllowDBNull = False

        Me.Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Me.Columns("NOMBRE").AllowDBNull = True
        Me.Columns("NOMBRE").MaxLength = 60

        Me.Columns.Add("CUENTA", System.Type.GetType("System.Int32"))
        Me.Columns("CUENTA").AllowDBNull = True

        Me.Columns.Add("ESTADO", System.Type.GetType("System.Int16"))
        Me.Columns("ESTADO").AllowDBNull = True

        Me.Columns.Add("DESCRI", System.Type.GetType("System.String"))
        Me.Columns("DESCRI").AllowDBNull = True
        Me.Columns("DESCRI").MaxLength = 10240

        Me.Columns.Add("FECING", System.Type.GetType("System.DateTime"))
        Me.Columns("FECING").AllowDBNull = True

        Me.Columns.Add("FECCOT", System.Type.GetType("System.DateTime"))
        Me.Columns("FECCOT").AllowDBNull = True

        Me.Columns.Add("FECINI", System.Type.GetType("System.DateTime"))
        Me.Columns("FECINI").AllowDBNull = True

        Me.Columns.Add("FECFIN", System.Type.GetType("System.DateTime"))
        Me.Columns("FECFIN").AllowDBNull = True

        Me.Columns.Add("CENCOS", System.Type.GetType("System.Int16"))
        Me.Columns("CENCOS").AllowDBNull = True

        Me.Columns.Add("OBSERV", System.Type.GetType("System.String"))
        Me.Columns("OBSERV").AllowDBNull = True
        Me.Columns("OBSERV").MaxLength = 10240

        Me.Columns.Add("PORUTI", System.Type.GetType("System.Decimal"))
        Me.Columns("PORUTI").AllowDBNull = True

        Me.Columns.Add("TOTAL", System.Type.GetType("System.Decimal"))
        Me.Columns("TOTAL").AllowDBNull = True

        ' The key is a single column: NUMERO alone identifies a project and must be unique and
        ' non-null.
        Dim PrimaryKeyColumns(0) As DataColumn
        PrimaryKeyColumns(0) = Me.Columns("NUMERO")
        Me.PrimaryKey = PrimaryKeyColumns


        ' Each ExtendedProperties entry pairs a column with a table name and a column of that
        ' table. DataTable only stores these entries and checks nothing against them.
        Me.Columns("CENCOS").ExtendedProperties.Add("TF->CENTROS_COSTO", "NUMERO")
        Me.Columns("CUENTA").ExtendedProperties.Add("TF->CUENTAS", "NUMINT")
        Me.Columns("ESTADO").ExtendedProperties.Add("TF->ESTADOSPROYECTOS", "NUMERO")
    End Sub
End Class
