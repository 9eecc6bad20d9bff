' Copies one ORIGENES record, a Short number and a required name, between public fields and a
' one-row table. The constructor lays out the columns and the key on NUMERO before either method
' runs. SetTable clears the rows and adds one, and SetProperty reads the given or first row back.
Imports System.Data.SqlClient
Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class ORIGENES
    Inherits Tabla

    Public NUMERO_ As Short
    Public NOMBRE_ As String

    Public Overrides Sub SetTable()
        Me.Rows.Clear()
        Dim r1 As DataRow = NewRow()
        r1.Item("NUMERO") = NUMERO_
        r1.Item("NOMBRE") = NOMBRE_
        Me.Rows.Add(r1)
    End Sub
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Me.Rows(0)
            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
        Catch expr As Exception
            Throw
        End Try
    End Sub
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "ORIGENES"
        Me.Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Me.Columns("NUMERO").AllowDBNull = False
        Me.Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        ' NOMBRE is required and limited to 40 characters, so an over-long NOMBRE_ makes SetTable
        ' throw.
        Me.Columns("NOMBRE").AllowDBNull = False
        Me.Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""
        Dim keys(0) As DataColumn
        keys(0) = Me.Columns("NUMERO")
        Me.PrimaryKey = keys
    End Sub

End Class
