Option Strict Off
Option Explicit On
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Imports System.Data

''' <summary>
''' Holds one PRESENTACIONES row, made of NUMERO and NOMBRE, as fields that SetTable writes and
''' SetProperty reads.
''' </summary>
Public Class PRESENTACIONES
    Inherits Tabla

    Public NUMERO_ As Int16
    Public NOMBRE_ As String
    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.new(ENR)
        TableName = "PRESENTACIONES"
        Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Columns.Item("NUMERO").AllowDBNull = False
        Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Columns.Item("NOMBRE").AllowDBNull = False
        Columns.Item("NOMBRE").MaxLength = 40
        ' NOMBRE rejects DBNull, and starting NOMBRE_ at "" lets SetTable fill it even when no
        ' name was given. Names longer than 40 characters throw on assignment.
        NOMBRE_ = ""
        Dim PrimaryKeys(0) As DataColumn
        PrimaryKeys(0) = Columns.Item("NUMERO")
        PrimaryKey = PrimaryKeys
    End Sub
    Public Overrides Sub SetTable()
        ' Clearing first means repeated calls keep one row rather than clashing on NUMERO.
        Rows.Clear()
        Dim r As DataRow = NewRow()
        r.Item("NUMERO") = NUMERO_
        r.Item("NOMBRE") = NOMBRE_
        Rows.Add(r)
    End Sub
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                ' Without an argument, row 0 is read and passed back through ByRef r; with no
                ' rows, the call fails and rethrows.
                r = Rows.Item(0)
            End If
            NUMERO_ = NNInt16(r.Item("NUMERO"))
            NOMBRE_ = NNString(r.Item("NOMBRE"))
        Catch ex As System.Exception
            Throw
        End Try
    End Sub
End Class
