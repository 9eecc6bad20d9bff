' Keeps one PROYECTOSOBRAS record in public fields and as the single row of a DataTable. The
' constructor builds fourteen typed columns, with NUMERO as the key, CUENTA, ESTADO and TIPO
' marked non-null, and tags on four columns naming related tables. SetTable discards existing rows
' and adds one built from the fields. SetProperty copies a row back, defaulting to Rows(0). Both
' methods index columns by the names the constructor declares, and the row indexer throws on any
' name the schema lacks.
Option Strict On
Imports IBusinessObjects.IDataBase
Imports Comunes.Enter.Util.Comunes
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Public Class PROYECTOSOBRAS
    Inherits Tabla
    Public NUMERO_ As Int32
    Public FECALT_ As DateTime
    Public DESCRI_ As String = ""
    Public CUENTA_ As Int32
    Public CATAST_ As String = ""
    Public SUPTER_ As Decimal
    Public SUPEST_ As Decimal
    Public SUPCUB_ As Decimal
    Public SUPSCU_ As Decimal
    Public ESTADO_ As Int16
    Public TIPO_ As Int16
    Public PATH_ As String = ""
    Public NOMBRE_ As String = ""
    Public CENCOS_ As Int16

    Public Overrides Sub SetTable()
        ' Clearing first means the table holds only this row after the call. A throw partway
        ' through leaves the table empty.
        Rows.Clear()
        Dim Row As DataRow = NewRow()
        Row("NUMERO") = NUMERO_
        ' FECALT_ defaults to DateTime.MinValue and is stored as that value rather than DBNull.
        Row("FECALT") = FECALT_
        Row("DESCRI") = DESCRI_
        ' CUENTA, ESTADO and TIPO reject DBNull. Their fields are Int32 or Int16, so they always
        ' hold a number (0 when unset), and SetTable does not fail on them.
        Row("CUENTA") = CUENTA_
        Row("CATAST") = CATAST_
        Row("SUPTER") = SUPTER_
        Row("SUPEST") = SUPEST_
        Row("SUPCUB") = SUPCUB_
        Row("SUPSCU") = SUPSCU_
        Row("ESTADO") = ESTADO_
        Row("TIPO") = TIPO_
        ' PATH is limited to 50 characters, so a PATH_ of 51 characters makes SetTable throw after
        ' the table was cleared.
        Row("PATH") = PATH_
        Row("NOMBRE") = NOMBRE_
        Row("CENCOS") = CENCOS_
        Rows.Add(Row)
    End Sub

    ''' <summary>
    ''' Reads Rows(0) when no row is passed and returns it through r. Any exception is passed on
    ''' to the caller, which can leave the fields partly updated.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows(0)
            NUMERO_ = NNInt32(r("NUMERO"))
            FECALT_ = NNDateTime(r("FECALT"))
            DESCRI_ = NNString(r("DESCRI"))
            CUENTA_ = NNInt32(r("CUENTA"))
            CATAST_ = NNString(r("CATAST"))
            SUPTER_ = NNDecimal(r("SUPTER"))
            SUPEST_ = NNDecimal(r("SUPEST"))
            SUPCUB_ = NNDecimal(r("SUPCUB"))
            SUPSCU_ = NNDecimal(r("SUPSCU"))
            ESTADO_ = NNInt16(r("ESTADO"))
            TIPO_ = NNInt16(r("TIPO"))
            PATH_ = NNString(r("PATH"))
            NOMBRE_ = NNString(r("NOMBRE"))
            CENCOS_ = NNInt16(r("CENCOS"))
        Catch ex As Exception
            ' Throw with no operand keeps the original exception and its stack trace.
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "PROYECTOSOBRAS"

        Me.Columns.Add("NUMERO", System.Type.GetType("System.Int32"))
        Me.Columns("NUMERO").AllowDBNull = False

        Me.Columns.Add("FECALT", System.Type.GetType("System.DateTime"))
        Me.Columns("FECALT").AllowDBNull = True

        Me.Columns.Add("DESCRI", System.Type.GetType("System.String"))
        Me.Columns("DESCRI").AllowDBNull = True
        ' MaxLength limits DESCRI to 200 characters for any value written into this table.
        Me.Columns("DESCRI").MaxLength = 200

        Me.Columns.Add("CUENTA", System.Type.GetType("System.Int32"))
        Me.Columns("CUENTA").AllowDBNull = False

        Me.Columns.Add("CATAST", System.Type.GetType("System.String"))
        Me.Columns("CATAST").AllowDBNull = True
        Me.Columns("CATAST").MaxLength = 40

        Me.Columns.Add("SUPTER", System.Type.GetType("System.Decimal"))
        Me.Columns("SUPTER").AllowDBNull = True

        Me.Columns.Add("SUPEST", System.Type.GetType("System.Decimal"))
        Me.Columns("SUPEST").AllowDBNull = True

        Me.Columns.Add("SUPCUB", System.Type.GetType("System.Decimal"))
        Me.Columns("SUPCUB").AllowDBNull = True

        Me.Columns.Add("SUPSCU", System.Type.GetType("System.Decimal"))
        Me.Columns("SUPSCU").AllowDBNull = True

        Me.Columns.Add("ESTADO", System.Type.GetType("System.Int16"))
        Me.Columns("ESTADO").AllowDBNull = False

        Me.Columns.Add("TIPO", System.Type.GetType("System.Int16"))
        Me.Columns("TIPO").AllowDBNull = False

        Me.Columns.Add("PATH", System.Type.GetType("System.String"))
        Me.Columns("PATH").AllowDBNull = True
        Me.Columns("PATH").MaxLength = 50

        Me.Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Me.Columns("NOMBRE").AllowDBNull = True
        Me.Columns("NOMBRE").MaxLength = 40


        Me.Columns.Add("CENCOS", System.Type.GetType("System.Int16"))
        Me.Columns("CENCOS").AllowDBNull = True

        Dim PrimaryKeyColumns(0) As DataColumn
        PrimaryKeyColumns(0) = Me.Columns("NUMERO")
        ' NUMERO alone forms the key, so two rows with the same NUMERO cannot coexist in this
        ' table.
        Me.PrimaryKey = PrimaryKeyColumns

        ' Each ExtendedProperties entry is keyed by a table name and holds a column of that table.
        ' DataTable keeps these entries as metadata only and does not validate column values
        ' against them.
        Me.Columns("CENCOS").ExtendedProperties.Add("TF->CENTROS_COSTO", "NUMERO")
        Me.Columns("CUENTA").ExtendedProperties.Add("TF->CUENTAS", "NUMINT")
        Me.Columns("ESTADO").ExtendedProperties.Add("TF->ESTADOS_PROYECTOS", "NUMERO")
        Me.Columns("TIPO").ExtendedProperties.Add("TF->TIPOS_PROYECTOS", "NUMERO")

    End Sub
End Class
