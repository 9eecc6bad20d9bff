' Maps one MOV_ARTICULOS record between public fields and the DataTable that Tabla provides. The
' constructor builds the schema: typed columns, nullability, string lengths, a primary key on
' NROINT, and key/value tags on some columns. SetTable copies the fields into one fresh row and
' replaces any rows already held. SetProperty copies a given row, or the first held row, back into
' the fields. Both methods use column names, so they only work after the constructor has defined
' the columns.
Imports Comunes.Enter.Util.Comunes
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Imports UtilData.Enter.UtilData.DB
Imports IBusinessObjects.Enter

Imports System.Data.SqlClient

Public Class MOV_ARTICULOS : Inherits Tabla
    Public NROINT_ As Int32
    Public FECHA_ As DateTime
    Public COMPRO_ As String
    Public NROCOM_ As String
    Public DEPOSI_ As Int16
    Public OBSERV_ As String
    Public RESPON_ As Int16
    Public NROCON_ As Int32
    Public INTDEP_ As Int32
    Public NRODEP_ As Int16

    ''' <summary>
    ''' Clearing first leaves the table with exactly one row, so a later SetProperty with no
    ''' argument reads these same values. Value-type fields can't hold Nothing, so nullable columns
    ''' such as FECHA never receive DBNull from here. A FECHA_ that was never set is written as
    ''' DateTime.MinValue.
    ''' </summary>
    Overrides Sub SetTable()
        Rows.Clear()
        Dim r As DataRow = NewRow()
        r.Item("NROINT") = NROINT_
        r.Item("FECHA") = FECHA_
        ' COMPRO has MaxLength 3, so a four-character COMPRO_ makes this assignment throw
        ' ArgumentException before the row is added.
        r.Item("COMPRO") = COMPRO_
        r.Item("NROCOM") = NROCOM_
        r.Item("DEPOSI") = DEPOSI_
        r.Item("OBSERV") = OBSERV_
        r.Item("RESPON") = RESPON_
        r.Item("NROCON") = NROCON_
        r.Item("INTDEP") = INTDEP_
        r.Item("NRODEP") = NRODEP_
        Rows.Add(r)
    End Sub

    ''' <summary>
    ''' Exceptions are passed on to the caller, so a missing row leaves every
    ''' field unchanged.
    ''' </summary>
    Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)

        Try
            If r Is Nothing Then
                ' Because r is ByRef, a caller who passes a variable holding Nothing gets that
                ' variable back pointing at the first row.
                r = Rows(0)
            End If
            NROINT_ = NNInt32(r("NROINT"))
            FECHA_ = NNDateTime(r("FECHA"))
            COMPRO_ = NNString(r("COMPRO"))
            NROCOM_ = NNString(r("NROCOM"))
            DEPOSI_ = NNInt16(r("DEPOSI"))
            OBSERV_ = NNString(r("OBSERV"))
            RESPON_ = NNInt16(r("RESPON"))
            NROCON_ = NNInt32(r("NROCON"))
            INTDEP_ = NNInt32(r("INTDEP"))
            NRODEP_ = NNInt16(r("NRODEP"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.new(ENr)

        TableName = "MOV_ARTICULOS"

        Columns.Add("NROINT", Type.GetType("System.Int32"))
        Columns("NROINT").AllowDBNull = False
        ' This is stored as column metadata under the key PK->GENERADOR; nothing in this class
        ' reads it back.
        Columns("NROINT").ExtendedProperties.Add("PK->GENERADOR", "GEN_NUM_MOV_ARTICULOS")
        Columns.Add("FECHA", Type.GetType("System.DateTime"))
        Columns("FECHA").AllowDBNull = True
        Columns.Add("COMPRO", Type.GetType("System.String"))
        Columns("COMPRO").AllowDBNull = False
        Columns("COMPRO").MaxLength = 3
        ' COMPRO_ starts as an empty string, so SetTable meets COMPRO's AllowDBNull = False even
        ' if the field is never assigned.
        Me.COMPRO_ = ""
        Columns.Add("NROCOM", Type.GetType("System.String"))
        Columns("NROCOM").AllowDBNull = True
        Columns("NROCOM").MaxLength = 13
        Me.NROCOM_ = ""
        Columns.Add("DEPOSI", Type.GetType("System.Int16"))
        Columns("DEPOSI").AllowDBNull = False
        Columns.Add("OBSERV", Type.GetType("System.String"))
        Columns("OBSERV").AllowDBNull = True
        Columns("OBSERV").MaxLength = 1024
        Me.OBSERV_ = ""
        Columns.Add("RESPON", Type.GetType("System.Int16"))
        Columns("RESPON").AllowDBNull = False
        Columns.Add("NROCON", Type.GetType("System.Int32"))
        Columns("NROCON").AllowDBNull = True
        Columns.Add("INTDEP", Type.GetType("System.Int32"))
        Columns("INTDEP").AllowDBNull = True
        Columns.Add("NRODEP", Type.GetType("System.Int16"))
        Columns("NRODEP").AllowDBNull = True

        Dim ColPk() As DataColumn
        ' ReDim Preserve on an unallocated array just creates one slot. The key is NROINT alone,
        ' and setting PrimaryKey also makes that column unique.
        ReDim Preserve ColPk(0)
        ColPk(0) = Columns("NROINT")
        PrimaryKey = ColPk

        Columns("COMPRO").ExtendedProperties.Add("TF->COMPROBANTES", "CODIGO")
        Columns("NRODEP").ExtendedProperties.Add("TF->DEPOSITOS", "NUMERO")
        ' DEPOSI and NRODEP carry the same key, TF->DEPOSITOS, without conflict because each
        ' column has its own ExtendedProperties collection. Adding that key twice to one column
        ' would throw.
        Columns("DEPOSI").ExtendedProperties.Add("TF->DEPOSITOS", "NUMERO")

        Columns("RESPON").ExtendedProperties.Add("TF->USUARIOS", "NUMERO")

    End Sub

End Class
