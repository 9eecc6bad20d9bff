' Maps one ARTICULOS_X_PROVEEDOR record between public fields and a single-row table. SetTable
' replaces the table's rows with one row built from the fields, and SetProperty copies a row's
' columns back into the fields. The constructor must run first, because it creates the columns
' that both methods address by name and the three-column key.
Option Strict Off
Option Explicit On 

Imports Comunes.Enter.Util.Comunes

Public Class ARTICULOS_X_PROVEEDOR
    Inherits Tabla

    ' Definición de Columnas
    Public ARTICU_ As String
    Public PROVEE_ As Integer
    Public PRECIO_ As Decimal
    Public PROCES_ As Short


    ''' <summary>
    ''' Rows are cleared before the add, so afterwards the table holds exactly this one row and its
    ''' key can't clash with an earlier row.
    ''' </summary>
    Public Overrides Sub SetTable()
        Rows.Clear()

        Dim _r As DataRow
        _r = NewRow()
        _r("ARTICU") = ARTICU_
        _r("PROVEE") = PROVEE_
        ' PRECIO allows DBNull, but PRECIO_ is a Decimal, so SetTable writes 0 rather than DBNull
        ' when the field is unset.
        _r("PRECIO") = PRECIO_
        _r("PROCES") = PROCES_

        Rows.Add(_r)
    End Sub

    ''' <summary>
    ''' Same contract as in ARTICULOS: rows are read by name, and any failure is passed on to the
    ''' caller with the fields left partly updated.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                r = Rows(0)
            End If

            ARTICU_ = NNString(r("ARTICU"))
            PROVEE_ = NNInt32(r("PROVEE"))
            PRECIO_ = NNDecimal(r("PRECIO"))
            PROCES_ = NNInt16(r("PROCES"))

        Catch ex As Exception
            Throw
        End Try

    End Sub
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "ARTICULOS_X_PROVEEDOR"
        Columns.Add("ARTICU", Type.GetType("System.String"))
        Columns("ARTICU").AllowDBNull = False
        Columns("ARTICU").MaxLength = 20
        ARTICU_ = System.String.Empty
        Columns.Add("PROVEE", Type.GetType("System.Int32"))
        Columns("PROVEE").AllowDBNull = False
        Columns.Add("PRECIO", Type.GetType("System.Decimal"))
        Columns("PRECIO").AllowDBNull = True
        Columns.Add("PROCES", Type.GetType("System.Int16"))
        Columns("PROCES").AllowDBNull = False

        ' ARTICU, PROVEE and PROCES together form the key, so one ARTICU and PROVEE pair may have
        ' several rows, one for each PROCES value.
        Dim _pk() As DataColumn
        ReDim Preserve _pk(0)
        _pk(0) = Columns("ARTICU")
        ReDim Preserve _pk(1)
        _pk(1) = Columns("PROVEE")
        ReDim Preserve _pk(2)
        _pk(2) = Columns("PROCES")
        Me.PrimaryKey = _pk

        ' CODIGO is the primary key column of ARTICULOS, and both columns have MaxLength 20.
        Columns("ARTICU").ExtendedProperties.Add("TF->ARTICULOS", "CODIGO")
        Columns("PROCES").ExtendedProperties.Add("TF->PROCESOS_ART", "NUMERO")
        Columns("PROVEE").ExtendedProperties.Add("TF->CUENTAS", "NUMINT")

    End Sub
End Class
