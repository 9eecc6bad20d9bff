' Maps one PROFESIONALES record between public fields and a single-row DataTable inherited from
' Tabla. The constructor builds the schema: ten typed columns, length limits, NUMERO as the
' primary key, and a tag on LOCALI. SetTable turns the fields into the table's only row, and
' SetProperty copies a row back into the fields. A caller either fills the fields and then calls
' SetTable, or loads rows and then calls SetProperty to read them.
Option Strict On
Imports IBusinessObjects.IDataBase
Imports Comunes.Enter.Util.Comunes
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Public Class PROFESIONALES
    Inherits Tabla
    Public NUMERO_ As Int16
    Public NOMBRE_ As String = ""
    Public CLAVE_ As String = ""
    Public DOMICI_ As String = ""
    Public TELEFO_ As String = ""
    Public COSHOR_ As Decimal
    Public BARRIO_ As String = ""
    Public DNI_ As String = ""
    Public MATRIC_ As String = ""
    Public LOCALI_ As Int32

    Public Overrides Sub SetTable()
        ' Clearing first keeps exactly one row, so the NUMERO key cannot clash with a row from an
        ' earlier call. If any later step throws, the table is left empty.
        Rows.Clear()
        Dim Row As DataRow = NewRow()
        Row("NUMERO") = NUMERO_
        ' MaxLength is enforced on string columns. A NOMBRE_ of 41 characters therefore makes
        ' SetTable throw, and by then Rows.Clear has already emptied the table.
        Row("NOMBRE") = NOMBRE_
        Row("CLAVE") = CLAVE_
        Row("DOMICI") = DOMICI_
        Row("TELEFO") = TELEFO_
        Row("COSHOR") = COSHOR_
        Row("BARRIO") = BARRIO_
        Row("DNI") = DNI_
        Row("MATRIC") = MATRIC_
        Row("LOCALI") = LOCALI_
        Rows.Add(Row)
    End Sub

    ''' <summary>
    ''' With no row given it reads Rows(0), and because r is ByRef it hands that row back to the
    ''' caller. Errors, such as an empty table, are passed on to the caller and can leave the
    ''' fields partly updated.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows(0)
            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
            CLAVE_ = NNString(r("CLAVE"))
            DOMICI_ = NNString(r("DOMICI"))
            TELEFO_ = NNString(r("TELEFO"))
            COSHOR_ = NNDecimal(r("COSHOR"))
            BARRIO_ = NNString(r("BARRIO"))
            DNI_ = NNString(r("DNI"))
            MATRIC_ = NNString(r("MATRIC"))
            LOCALI_ = NNInt32(r("LOCALI"))
        Catch ex As Exception
            ' Throw with no operand rethrows the original exception with its stack trace, so the
            ' Try block adds no handling of its own.
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "PROFESIONALES"

        ' Each column type mirrors its field type, such as Int16 for NUMERO_, so SetTable stores
        ' values without conversion.
        Me.Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Me.Columns("NUMERO").AllowDBNull = False

        Me.Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Me.Columns("NOMBRE").AllowDBNull = True
        Me.Columns("NOMBRE").MaxLength = 40

        Me.Columns.Add("CLAVE", System.Type.GetType("System.String"))
        Me.Columns("CLAVE").AllowDBNull = True
        Me.Columns("CLAVE").MaxLength = 10

        Me.Columns.Add("DOMICI", System.Type.GetType("System.String"))
        Me.Columns("DOMICI").AllowDBNull = True
        Me.Columns("DOMICI").MaxLength = 40

        Me.Columns.Add("TELEFO", System.Type.GetType("System.String"))
        Me.Columns("TELEFO").AllowDBNull = True
        Me.Columns("TELEFO").MaxLength = 15

        Me.Columns.Add("COSHOR", System.Type.GetType("System.Decimal"))
        Me.Columns("COSHOR").AllowDBNull = True

        Me.Columns.Add("BARRIO", System.Type.GetType("System.String"))
        Me.Columns("BARRIO").AllowDBNull = True
        Me.Columns("BARRIO").MaxLength = 40

        Me.Columns.Add("DNI", System.Type.GetType("System.String"))
        Me.Columns("DNI").AllowDBNull = True
        Me.Columns("DNI").MaxLength = 15

        Me.Columns.Add("MATRIC", System.Type.GetType("System.String"))
        Me.Columns("MATRIC").AllowDBNull = True
        Me.Columns("MATRIC").MaxLength = 15

        Me.Columns.Add("LOCALI", System.Type.GetType("System.Int32"))
        Me.Columns("LOCALI").AllowDBNull = True

        Dim PrimaryKeyColumns(0) As DataColumn
        PrimaryKeyColumns(0) = Me.Columns("NUMERO")
        ' A one-element key array makes NUMERO alone unique and non-null across the table's rows.
        Me.PrimaryKey = PrimaryKeyColumns

        ' Adds an ExtendedProperties entry whose key names a table and whose value names a column.
        ' DataTable keeps this only as metadata and does not enforce it as a constraint.
        Me.Columns("LOCALI").ExtendedProperties.Add("TF->LOCALIDADES", "NUMERO")

    End Sub
End Class
