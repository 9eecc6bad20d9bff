' Maps one MOV_MATERIALES row between public fields and the inherited table. The constructor
' defines eight columns, keys the table on NUMERO and tags MATERI with MATERIALES.CODIGO. SetTable
' replaces the table content with one row built from the fields, and SetProperty reads a row, or
' the first held row, back into the fields.
Imports Comunes.Enter.Util.Comunes
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Imports UtilData.Enter.UtilData.DB
Imports IBusinessObjects.Enter

Imports System.Data.SqlClient

Public Class MOV_MATERIALES : Inherits Tabla
    Public NUMERO_ As Int32
    Public MATERI_ As String
    Public FECHA_ As Date
    Public NROCOM_ As Int32
    Public OBSERV_ As String
    Public CANTID_ As Decimal
    Public PREUNI_ As Decimal
    Public PRESUP_ As Int32

    ''' <summary>
    ''' MATERI_ starts as an empty string from the constructor, so the non-null MATERI column
    ''' accepts it even if the field is never set. A value longer than 10 characters throws
    ''' ArgumentException.
    ''' </summary>
    Overrides Sub SetTable()
        Rows.Clear()
        Dim r As DataRow = NewRow()
        r.Item("NUMERO") = NUMERO_
        r.Item("MATERI") = MATERI_
        r.Item("FECHA") = FECHA_
        r.Item("NROCOM") = NROCOM_
        r.Item("OBSERV") = OBSERV_
        r.Item("CANTID") = CANTID_
        r.Item("PREUNI") = PREUNI_
        r.Item("PRESUP") = PRESUP_

        Rows.Add(r)
    End Sub

    ''' <summary>
    ''' Exceptions are passed on to the caller. With no rows and no argument, the fields keep
    ''' whatever they held before.
    ''' </summary>
    Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)

        Try
            If r Is Nothing Then
                r = Rows(0)
            End If
            ' Fields are assigned in order. If a later column such as PRESUP fails, every field
            ' before it already holds the new row's values.
            NUMERO_ = NNInt32(r("NUMERO"))
            MATERI_ = NNString(r("MATERI"))
            FECHA_ = NNDateTime(r("FECHA"))
            NROCOM_ = NNInt32(r("NROCOM"))
            OBSERV_ = NNString(r("OBSERV"))
            CANTID_ = NNDecimal(r("CANTID"))
            PREUNI_ = NNDecimal(r("PREUNI"))
            PRESUP_ = NNInt32(r("PRESUP"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.new(ENr)

        TableName = "MOV_MATERIALES"

        Columns.Add("NUMERO", Type.GetType("System.Int32"))
        Columns("NUMERO").AllowDBNull = False
        Columns.Add("MATERI", Type.GetType("System.String"))
        Columns("MATERI").AllowDBNull = False
        Columns("MATERI").MaxLength = 10
        Me.MATERI_ = ""
        Columns.Add("FECHA", Type.GetType("System.DateTime"))
        Columns("FECHA").AllowDBNull = True
        Columns.Add("NROCOM", Type.GetType("System.Int32"))
        Columns("NROCOM").AllowDBNull = True
        Columns.Add("OBSERV", Type.GetType("System.String"))
        Columns("OBSERV").AllowDBNull = True
        Columns("OBSERV").MaxLength = 100
        Me.OBSERV_ = ""
        Columns.Add("CANTID", Type.GetType("System.Decimal"))
        Columns("CANTID").AllowDBNull = True
        Columns.Add("PREUNI", Type.GetType("System.Decimal"))
        Columns("PREUNI").AllowDBNull = True
        Columns.Add("PRESUP", Type.GetType("System.Int32"))
        ' PRESUP must be non-null here but carries no tag, unlike PRESUP in MOV_MANODEOBRA.
        Columns("PRESUP").AllowDBNull = False

        Dim ColPk() As DataColumn
        ' The key array has a single element, so NUMERO alone is the key and two rows with the
        ' same NUMERO can't coexist.
        ReDim Preserve ColPk(0)
        ColPk(0) = Columns("NUMERO")
        PrimaryKey = ColPk

        Columns("MATERI").ExtendedProperties.Add("TF->MATERIALES", "CODIGO")

    End Sub

End Class
