' Keeps one DETRETMOV record in two forms: public fields, and a table that holds one row. SetTable
' copies the fields into a new row and replaces any rows already there. SetProperty copies a row
' back into the fields, so callers choose the direction of the copy. The constructor must run
' before either method, because both look up columns by the names it adds. The constructor also
' sets the NUMINT key and the extended properties, and only other code reads them.
Option Strict Off
Option Explicit On

Imports Comunes.Enter.Util.Comunes

Public Class DETRETMOV
    Inherits Tabla

    Public NUMINT_ As Integer
    Public NUMRET_ As Integer
    Public CODIGO_ As String
    Public ORDEN_ As Short
    Public TIPO_ As Short
    Public FORMUL_ As String
    Public VALOR_ As String
    Public IMPRIM_ As Short

    Public Overrides Sub SetTable()
        Dim newRowInstance As DataRow
        ' Clearing first keeps the table at one row, so the NUMINT primary key cannot reject the
        ' add as a duplicate of a row from an earlier call.
        Rows.Clear()
        newRowInstance = NewRow
        newRowInstance.Item("NUMINT") = NUMINT_
        newRowInstance.Item("NUMRET") = NUMRET_
        newRowInstance.Item("CODIGO") = CODIGO_
        newRowInstance.Item("ORDEN") = ORDEN_
        newRowInstance.Item("TIPO") = TIPO_
        newRowInstance.Item("FORMUL") = FORMUL_
        newRowInstance.Item("VALOR") = VALOR_
        newRowInstance.Item("IMPRIM") = IMPRIM_
        Rows.Add(newRowInstance)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        ' Errors, such as an empty table, are passed on to the caller; fields read before the
        ' failing column keep their new values.
        Try
            ' Because r is ByRef, a caller that passes a variable holding Nothing gets that
            ' variable back pointing at the first row.
            If r Is Nothing Then r = Rows(0)
            NUMINT_ = NNInt32(r.Item("NUMINT"))
            NUMRET_ = NNInt32(r.Item("NUMRET"))
            CODIGO_ = NNString(r.Item("CODIGO"))
            ORDEN_ = NNInt16(r.Item("ORDEN"))
            TIPO_ = NNInt16(r.Item("TIPO"))
            FORMUL_ = NNString(r.Item("FORMUL"))
            VALOR_ = NNString(r.Item("VALOR"))
            IMPRIM_ = NNInt16(r.Item("IMPRIM"))

        Catch ex As Exception
            Throw
        End Try


    End Sub
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        ' A VB array bound of 0 gives one slot, for the single key column.
        Dim PrimaryKeyColumns(0) As DataColumn
        TableName = "DETRETMOV"

        Columns.Add("NUMINT", GetType(System.Int32))
        Columns("NUMINT").AllowDBNull = False
        ' This is stored as column metadata for code that reads ExtendedProperties; nothing in
        ' this class reads it.
        Columns("NUMINT").ExtendedProperties.Add("PK->GENERADOR", "GEN_DRM")


        Columns.Add("NUMRET", GetType(System.Int32))
        Columns("NUMRET").AllowDBNull = False

        Columns.Add("CODIGO", GetType(System.String))
        Columns("CODIGO").AllowDBNull = False
        ' A string longer than 20 characters makes the assignment in SetTable throw.
        Columns("CODIGO").MaxLength = 20
        CODIGO_ = ""


        Columns.Add("ORDEN", GetType(System.Int16))
        Columns("ORDEN").AllowDBNull = False

        Columns.Add("TIPO", GetType(System.Int16))
        Columns("TIPO").AllowDBNull = False

        Columns.Add("FORMUL", GetType(System.String))
        Columns("FORMUL").AllowDBNull = True
        Columns("FORMUL").MaxLength = 10240
        FORMUL_ = ""

        Columns.Add("VALOR", GetType(System.String))
        Columns("VALOR").AllowDBNull = True
        Columns("VALOR").MaxLength = 20
        VALOR_ = ""

        Columns.Add("IMPRIM", GetType(System.Int16))
        Columns("IMPRIM").AllowDBNull = True


        PrimaryKeyColumns(0) = Columns("NUMINT")

        PrimaryKey = PrimaryKeyColumns

        ' Each TF entry uses another table's name as the key and one of its columns as the value;
        ' CODIGO, NUMRET and TIPO each get one.
        Columns("CODIGO").ExtendedProperties.Add("TF->CODIGOS_RETENCIONES", "CODIGO")
        Columns("NUMRET").ExtendedProperties.Add("TF->DETRETENCIONES", "NUMINT")
        Columns("TIPO").ExtendedProperties.Add("TF->TIPOSCODRET", "NUMERO")
    End Sub
End Class
