Option Strict Off
Option Explicit On
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Imports System.Data

''' <summary>
''' Holds one PLANES_PRO record keyed by NUMERO. SetTable turns the fields into the table's only
''' row, and SetProperty loads the fields from a given row or from row 0.
''' </summary>
Public Class PLANES_PRO
    Inherits Tabla

    Public NUMERO_ As Int32
    Public FECHA_ As System.DateTime
    Public ESTADO_ As Int16
    Public RESPON_ As Int16
    Public OBSERV_ As String
    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.new(ENR)
        TableName = "PLANES_PRO"
        Columns.Add("NUMERO", System.Type.GetType("System.Int32"))
        Columns.Item("NUMERO").AllowDBNull = False
        Columns.Add("FECHA", System.Type.GetType("System.DateTime"))
        Columns.Item("FECHA").AllowDBNull = True
        Columns.Add("ESTADO", System.Type.GetType("System.Int16"))
        Columns.Item("ESTADO").AllowDBNull = True
        Columns.Add("RESPON", System.Type.GetType("System.Int16"))
        Columns.Item("RESPON").AllowDBNull = True
        Columns.Add("OBSERV", System.Type.GetType("System.String"))
        Columns.Item("OBSERV").AllowDBNull = True
        Columns.Item("OBSERV").MaxLength = 250
        OBSERV_ = ""
        Dim PrimaryKeys(0) As DataColumn
        PrimaryKeys(0) = Columns.Item("NUMERO")
        PrimaryKey = PrimaryKeys
    End Sub
    Public Overrides Sub SetTable()
        ' Rows are cleared before the add so the table never holds more than one row and NUMERO
        ' can't collide with a stale row.
        Rows.Clear()
        Dim r As DataRow = NewRow()
        r.Item("NUMERO") = NUMERO_
        ' FECHA_ is a value type, so an unset date is written as DateTime.MinValue rather than
        ' DBNull, even though the column allows nulls. Unset ESTADO_ and RESPON_ are written as 0
        ' in the same way.
        r.Item("FECHA") = FECHA_
        r.Item("ESTADO") = ESTADO_
        r.Item("RESPON") = RESPON_
        r.Item("OBSERV") = OBSERV_
        Rows.Add(r)
    End Sub
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                ' Omitting r reads row 0 and hands that row back through the ByRef parameter. An
                ' empty table raises an error that the Catch rethrows as is.
                r = Rows.Item(0)
            End If
            NUMERO_ = NNInt32(r.Item("NUMERO"))
            FECHA_ = NNDateTime(r.Item("FECHA"))
            ESTADO_ = NNInt16(r.Item("ESTADO"))
            RESPON_ = NNInt16(r.Item("RESPON"))
            OBSERV_ = NNString(r.Item("OBSERV"))
        Catch ex As System.Exception
            Throw
        End Try
    End Sub
End Class
