' Holds one province record in two public fields and mirrors it in a single-row DataTable.
' SetTable writes the fields into a fresh sole row, SetProperty reads a row back (Rows(0) by
' default), and the constructor sets up the two-column schema keyed on NUMERO.
Option Strict On
Imports IBusinessObjects.IDataBase
Imports Comunes.Enter.Util.Comunes
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Public Class PROVINCIAS
    Inherits Tabla
    Public NUMERO_ As Int16
    Public NOMBRE_ As String = ""

    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim Row As DataRow = NewRow()
        Row("NUMERO") = NUMERO_
        Row("NOMBRE") = NOMBRE_
        Rows.Add(Row)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' Because r is ByRef, a caller passing Nothing gets Rows(0) back. An empty table
            ' throws here.
            If r Is Nothing Then r = Rows(0)
            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "PROVINCIAS"

        Me.Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Me.Columns("NUMERO").AllowDBNull = False

        Me.Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        ' NOMBRE rejects DBNull. NOMBRE_ starts as an empty string, so a fresh instance still
        ' passes this check in SetTable.
        Me.Columns("NOMBRE").AllowDBNull = False
        Me.Columns("NOMBRE").MaxLength = 40

        Dim PrimaryKeyColumns(0) As DataColumn
        PrimaryKeyColumns(0) = Me.Columns("NUMERO")
        Me.PrimaryKey = PrimaryKeyColumns

    End Sub
End Class
