' Maps one record between four public fields and a single-row table whose primary key is CTACTE
' plus CODART. SetTable replaces all rows with one built from the fields, and SetProperty reads a
' given row, or row 0, back into the fields by column name.
Imports Comunes.Enter.Util.Comunes
Imports IBusinessObjects.Enter.IEG
Public Class DETPLANESFAC
    Inherits Tabla


    Public CTACTE_ As Int32
    Public CODART_ As String
    Public CANTID_ As Decimal
    Public MONTO_ As Decimal


    Public Overrides Sub SetTable()
        Dim r As System.Data.DataRow
        Me.Rows.Clear()
        r = Me.NewRow
        r("CTACTE") = CTACTE_
        ' CODART is part of the key and is limited to 20 characters. A longer CODART_ throws here
        ' after the clear, leaving the table empty.
        r("CODART") = CODART_
        r("CANTID") = CANTID_
        r("MONTO") = MONTO_
        Me.Rows.Add(r)
    End Sub
    ''' <summary>
    ''' Reads the given row, or row 0. On an empty table the Catch passes the error on and
    ''' leaves the fields unchanged.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As System.Data.DataRow = Nothing)
        Try

            If r Is Nothing Then r = Me.Rows(0)
            ' A failure at a later column leaves the earlier fields already overwritten.
            CTACTE_ = NNInt32(r("CTACTE"))
            CODART_ = NNString(r("CODART"))
            CANTID_ = NNDecimal(r("CANTID"))
            MONTO_ = NNDecimal(r("MONTO"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "DETPLANESFAC"
        Me.Columns.Add("CTACTE", System.Type.GetType("System.Int32"))
        Me.Columns("CTACTE").AllowDBNull = False
        Me.Columns.Add("CODART", System.Type.GetType("System.String"))
        Me.Columns("CODART").AllowDBNull = False
        Me.Columns("CODART").MaxLength = 20
        CODART_ = ""
        Me.Columns.Add("CANTID", System.Type.GetType("System.Decimal"))
        Me.Columns("CANTID").AllowDBNull = True
        Me.Columns.Add("MONTO", System.Type.GetType("System.Decimal"))
        Me.Columns("MONTO").AllowDBNull = True

        Dim columnas() As System.Data.DataColumn
        ReDim Preserve columnas(0)
        columnas(0) = Me.Columns("CTACTE")

        ' ReDim Preserve keeps CTACTE in slot 0, so the key is (CTACTE, CODART). Rows (7, "A1")
        ' and (7, "B2") can coexist, but a second (7, "A1") is rejected.
        ReDim Preserve columnas(1)
        columnas(1) = Me.Columns("CODART")

        Me.PrimaryKey = columnas

        Me.Columns("CODART").ExtendedProperties.Add("TF->ARTICULOS", "CODIGO")
        Me.Columns("CTACTE").ExtendedProperties.Add("TF->CUENTAS", "NUMINT")
    End Sub

End Class
