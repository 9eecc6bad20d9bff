' Maps one STOCK_DE_MATERIALES record between six public fields and a DataTable keyed on NUMERO.
' SetTable turns the fields into the table's single row. SetProperty copies a row, Rows(0) by
' default, back into the fields. A round trip therefore needs SetTable before a no-argument
' SetProperty on the same instance.
Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class STOCK_DE_MATERIALES
    Inherits Tabla
    Public NUMERO_ As Int32
    Public CODMAT_ As String
    Public CANTID_ As Decimal
    Public FECHA_ As Date
    Public OBSERV_ As String
    Public NUMASI_ As Int32

    Public Overrides Sub SetTable()
        ' Clearing first means each call replaces the previous row rather than adding a second one
        ' with the same NUMERO key.
        Rows.Clear()
        Dim r As DataRow
        r = NewRow()
        r("NUMERO") = NUMERO_
        r("CODMAT") = CODMAT_
        r("CANTID") = CANTID_
        ' FECHA_ is a Date and can never be Nothing, so an unset value is written as the Date
        ' default instead of DBNull, even though the column allows nulls.
        r("FECHA") = FECHA_
        r("OBSERV") = OBSERV_
        r("NUMASI") = NUMASI_
        Rows.Add(r)
    End Sub

    ''' <summary>
    ''' With no row passed, Rows(0) is read. On an empty table the exception is passed on to the
    ''' caller and the fields keep their previous values.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' Because r is ByRef, a Nothing variable passed by the caller is replaced with
            ' Rows(0).
            If r Is Nothing Then
                r = Rows(0)
            End If
            NUMERO_ = NNInt32(r("NUMERO"))
            CODMAT_ = NNString(r("CODMAT"))
            CANTID_ = NNDecimal(r("CANTID"))
            FECHA_ = NNDateTime(r("FECHA"))
            OBSERV_ = NNString(r("OBSERV"))
            NUMASI_ = NNInt32(r("NUMASI"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "STOCK_DE_MATERIALES"
        Columns.Add("NUMERO", System.Type.GetType("System.Int32"))
        Columns("NUMERO").AllowDBNull = False
        Columns.Add("CODMAT", System.Type.GetType("System.String"))
        ' CODMAT and NUMASI reject DBNull. SetTable does not supply it while CODMAT_ keeps the ""
        ' it is given below, because NUMASI_ is an Int32.
        Columns("CODMAT").AllowDBNull = False
        Columns("CODMAT").MaxLength = 10
        CODMAT_ = ""
        Columns.Add("CANTID", System.Type.GetType("System.Decimal"))
        Columns("CANTID").AllowDBNull = True
        Columns.Add("FECHA", System.Type.GetType("System.DateTime"))
        Columns("FECHA").AllowDBNull = True
        Columns.Add("OBSERV", System.Type.GetType("System.String"))
        Columns("OBSERV").AllowDBNull = True
        ' An OBSERV_ longer than 100 characters makes the assignment in SetTable throw.
        Columns("OBSERV").MaxLength = 100
        OBSERV_ = ""
        Columns.Add("NUMASI", System.Type.GetType("System.Int32"))
        Columns("NUMASI").AllowDBNull = False
        Dim aPKs() As DataColumn
        ReDim Preserve aPKs(0)
        aPKs(0) = Columns("NUMERO")
        PrimaryKey = aPKs
    End Sub
End Class
