Option Strict Off
Option Explicit On
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Imports System.Data

''' <summary>
''' Holds one PROCESOS_ART row, made of a number, a name of up to 40 characters and two Int16
''' values, ESEXTE and SUMSTK. SetTable writes the fields as the only row and SetProperty reads them
''' back.
''' </summary>
Public Class PROCESOS_ART
    Inherits Tabla

    Public NUMERO_ As Int16
    Public NOMBRE_ As String
    Public ESEXTE_ As Int16
    Public SUMSTK_ As Int16
    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.new(ENR)
        TableName = "PROCESOS_ART"
        Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Columns.Item("NUMERO").AllowDBNull = False
        Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Columns.Item("NOMBRE").AllowDBNull = True
        Columns.Item("NOMBRE").MaxLength = 40
        ' NOMBRE_ starts as "" so that SetTable writes text even if no name is set. ESEXTE_ and
        ' SUMSTK_ are written as 0 when unset.
        NOMBRE_ = ""
        Columns.Add("ESEXTE", System.Type.GetType("System.Int16"))
        Columns.Item("ESEXTE").AllowDBNull = True
        Columns.Add("SUMSTK", System.Type.GetType("System.Int16"))
        Columns.Item("SUMSTK").AllowDBNull = True
        Dim PrimaryKeys(0) As DataColumn
        PrimaryKeys(0) = Columns.Item("NUMERO")
        PrimaryKey = PrimaryKeys
    End Sub
    Public Overrides Sub SetTable()
        ' Clearing first keeps a single row, so repeated calls can't break the NUMERO key.
        Rows.Clear()
        Dim r As DataRow = NewRow()
        r.Item("NUMERO") = NUMERO_
        r.Item("NOMBRE") = NOMBRE_
        r.Item("ESEXTE") = ESEXTE_
        r.Item("SUMSTK") = SUMSTK_
        Rows.Add(r)
    End Sub
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                ' A missing row defaults to row 0, which is passed back through ByRef. With no
                ' rows, the lookup throws and the exception reaches the caller unchanged.
                r = Rows.Item(0)
            End If
            NUMERO_ = NNInt16(r.Item("NUMERO"))
            NOMBRE_ = NNString(r.Item("NOMBRE"))
            ESEXTE_ = NNInt16(r.Item("ESEXTE"))
            SUMSTK_ = NNInt16(r.Item("SUMSTK"))
        Catch ex As System.Exception
            Throw
        End Try
    End Sub
End Class
