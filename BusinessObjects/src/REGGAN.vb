' Stores one REGGAN record in seven public fields and as the lone row of a DataTable. SetTable
' clears the table and adds a row built from the fields, and SetProperty reads a row back (Rows(0)
' by default). The constructor defines the columns, with NUMERO as the key and NOMBRE as required
' text of at most 100 characters.
Option Strict On
Imports IBusinessObjects.IDataBase
Imports Comunes.Enter.Util.Comunes
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Public Class REGGAN
    Inherits Tabla
    Public NUMERO_ As Int16
    Public NOMBRE_ As String = ""
    Public MINIMO_ As Decimal
    Public ALIINS_ As Decimal
    Public ALINOI_ As Decimal
    Public FIJO_ As Decimal
    Public ESCALA_ As Int16

    Public Overrides Sub SetTable()
        ' Clearing before adding keeps exactly one row, so the NUMERO key cannot clash with a row
        ' from an earlier call.
        Rows.Clear()
        Dim Row As DataRow = NewRow()
        Row("NUMERO") = NUMERO_
        ' A NOMBRE_ longer than 100 characters makes SetTable throw, leaving the table empty after
        ' the clear.
        Row("NOMBRE") = NOMBRE_
        Row("MINIMO") = MINIMO_
        Row("ALIINS") = ALIINS_
        Row("ALINOI") = ALINOI_
        Row("FIJO") = FIJO_
        Row("ESCALA") = ESCALA_
        Rows.Add(Row)
    End Sub

    ''' <summary>
    ''' Reads Rows(0) when r is Nothing and returns it through r. Errors are passed on to the
    ''' caller, which can leave the fields partly updated.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows(0)
            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
            MINIMO_ = NNDecimal(r("MINIMO"))
            ALIINS_ = NNDecimal(r("ALIINS"))
            ALINOI_ = NNDecimal(r("ALINOI"))
            FIJO_ = NNDecimal(r("FIJO"))
            ESCALA_ = NNInt16(r("ESCALA"))
        Catch ex As Exception
            ' Rethrows the same exception with its stack trace; the Try block adds no handling.
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "REGGAN"

        Me.Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Me.Columns("NUMERO").AllowDBNull = False

        Me.Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Me.Columns("NOMBRE").AllowDBNull = False
        Me.Columns("NOMBRE").MaxLength = 100

        Me.Columns.Add("MINIMO", System.Type.GetType("System.Decimal"))
        Me.Columns("MINIMO").AllowDBNull = True

        Me.Columns.Add("ALIINS", System.Type.GetType("System.Decimal"))
        Me.Columns("ALIINS").AllowDBNull = True

        Me.Columns.Add("ALINOI", System.Type.GetType("System.Decimal"))
        Me.Columns("ALINOI").AllowDBNull = True

        Me.Columns.Add("FIJO", System.Type.GetType("System.Decimal"))
        Me.Columns("FIJO").AllowDBNull = True

        Me.Columns.Add("ESCALA", System.Type.GetType("System.Int16"))
        Me.Columns("ESCALA").AllowDBNull = True

        ' A one-column array makes NUMERO the sole key, unique and non-null.
        Dim PrimaryKeyColumns(0) As DataColumn
        PrimaryKeyColumns(0) = Me.Columns("NUMERO")
        Me.PrimaryKey = PrimaryKeyColumns

    End Sub
End Class
