Option Strict Off
Option Explicit On
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Imports System.Data

''' <summary>
''' Holds one price entry, the PRECIO of article CODART within list LISTA. SetTable rebuilds the
''' single row from the fields, and SetProperty refills the fields from a row.
''' </summary>
Public Class PRECIOS_X_LISTAPRE
    Inherits Tabla

    Public LISTA_ As Int16
    Public CODART_ As String
    Public PRECIO_ As Decimal
    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.new(ENR)
        TableName = "PRECIOS_X_LISTAPRE"
        Columns.Add("LISTA", System.Type.GetType("System.Int16"))
        Columns.Item("LISTA").AllowDBNull = False
        Columns.Add("CODART", System.Type.GetType("System.String"))
        Columns.Item("CODART").AllowDBNull = False
        Columns.Item("CODART").MaxLength = 20
        CODART_ = ""
        Columns.Add("PRECIO", System.Type.GetType("System.Decimal"))
        Columns.Item("PRECIO").AllowDBNull = True
        ' The key spans two columns, so only the LISTA and CODART pair must be unique. For
        ' example, list 1 with "A10" and list 2 with "A10" are two distinct rows.
        Dim PrimaryKeys(1) As DataColumn
        PrimaryKeys(0) = Columns.Item("LISTA")
        PrimaryKeys(1) = Columns.Item("CODART")
        PrimaryKey = PrimaryKeys
        ' CODART and LISTA carry "TF->" entries naming ARTICULOS.CODIGO and LISTAPRECIOS.NUMERO;
        ' this class stores them without reading them.
        Columns.Item("CODART").ExtendedProperties.Add("TF->ARTICULOS", "CODIGO")
        Columns.Item("LISTA").ExtendedProperties.Add("TF->LISTAPRECIOS", "NUMERO")
    End Sub
    Public Overrides Sub SetTable()
        ' Clearing keeps a single row, so the composite key can't clash with an earlier call's
        ' row.
        Rows.Clear()
        Dim r As DataRow = NewRow()
        r.Item("LISTA") = LISTA_
        r.Item("CODART") = CODART_
        r.Item("PRECIO") = PRECIO_
        Rows.Add(r)
    End Sub
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                ' Passing no row reads row 0 and assigns it to the ByRef r. An empty table throws
                ' through the Catch.
                r = Rows.Item(0)
            End If
            LISTA_ = NNInt16(r.Item("LISTA"))
            CODART_ = NNString(r.Item("CODART"))
            PRECIO_ = NNDecimal(r.Item("PRECIO"))
        Catch ex As System.Exception
            Throw
        End Try
    End Sub
End Class
