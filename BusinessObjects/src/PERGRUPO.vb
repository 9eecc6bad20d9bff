' Stores a CASOUS code paired with a GRUPO number as one PERGRUPO row. SetTable rebuilds the table
' as a single row from the two fields, and SetProperty reads a row back into them. The constructor
' makes both columns non-null and, together, the primary key.
Option Strict Off
Option Explicit On 

Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Imports System
Imports System.Data
Imports System.Security
Imports System.Security.Cryptography

Public Class PERGRUPO
    Inherits Tabla

    Public CASOUS_ As String
    Public GRUPO_ As Int16

    Public Overrides Sub SetTable()

        Rows.Clear()
        Dim row As DataRow = NewRow()
        row("CASOUS") = CASOUS_
        row("GRUPO") = GRUPO_
        Rows.Add(row)

    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As System.Data.DataRow = Nothing)

        ' Failures, including an empty table when r is omitted, reach the caller unchanged through
        ' the bare Throw. If reading GRUPO fails, CASOUS_ may already hold its new value.
        Try
            If r Is Nothing Then
                r = Rows(0)
            End If
            CASOUS_ = NNString(r("CASOUS"))
            GRUPO_ = NNInt16(r("GRUPO"))
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.New(ENr)

        TableName = "PERGRUPO"
        Columns.Add("CASOUS", Type.GetType("System.String"))
        Columns("CASOUS").AllowDBNull = False
        Columns("CASOUS").MaxLength = 10
        CASOUS_ = ""
        Columns.Add("GRUPO", Type.GetType("System.Int16"))
        Columns("GRUPO").AllowDBNull = False

        Dim PK(0) As DataColumn
        PK(0) = Columns("CASOUS")
        ReDim Preserve PK(1)
        PK(1) = Columns("GRUPO")
        PrimaryKey = PK

        Columns("CASOUS").ExtendedProperties.Add("TF->USECASE", "CODIGO")
        Columns("GRUPO").ExtendedProperties.Add("TF->GRUPOS", "NUMERO")

    End Sub

End Class
