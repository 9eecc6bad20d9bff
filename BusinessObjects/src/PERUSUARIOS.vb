' Holds one PERUSUARIOS row that links a CASOUS code, a USUARI number and a HABILI value. SetTable
' discards the table's rows and adds one row built from the three fields, and SetProperty copies a
' row back into the fields. The constructor marks all three columns non-null and makes CASOUS plus
' USUARI the key.
Option Strict Off
Option Explicit On 
Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Imports System
Imports System.Data
Imports System.Security
Imports System.Security.Cryptography

Public Class PERUSUARIOS
    Inherits Tabla

    Public CASOUS_ As String
    Public USUARI_ As Int16
    Public HABILI_ As Int16

    Public Overrides Sub SetTable()

        ' Clearing first makes the row added below the only one, so a later SetProperty with no
        ' argument reads exactly these values.
        Rows.Clear()
        Dim row As DataRow = NewRow()
        row("CASOUS") = CASOUS_
        row("USUARI") = USUARI_
        row("HABILI") = HABILI_
        Rows.Add(row)

    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As System.Data.DataRow = Nothing)

        Try
            ' With no row given, the first row is used and passed back through the ByRef r. On an
            ' empty table the error reaches the caller and the fields stay as they were.
            If r Is Nothing Then
                r = Rows(0)
            End If
            CASOUS_ = NNString(r("CASOUS"))
            USUARI_ = NNInt16(r("USUARI"))
            HABILI_ = NNInt16(r("HABILI"))
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.New(ENr)

        TableName = "PERUSUARIOS"
        Columns.Add("CASOUS", Type.GetType("System.String"))
        Columns("CASOUS").AllowDBNull = False
        Columns("CASOUS").MaxLength = 10
        CASOUS_ = ""
        Columns.Add("USUARI", Type.GetType("System.Int16"))
        Columns("USUARI").AllowDBNull = False
        Columns.Add("HABILI", Type.GetType("System.Int16"))
        Columns("HABILI").AllowDBNull = False

        Dim PK(0) As DataColumn
        PK(0) = Columns("CASOUS")
        ' The key covers only CASOUS and USUARI, so two rows that differ just in HABILI count as
        ' duplicates.
        ReDim Preserve PK(1)
        PK(1) = Columns("USUARI")
        PrimaryKey = PK

        Columns("CASOUS").ExtendedProperties.Add("TF->USECASE", "CODIGO")
        Columns("USUARI").ExtendedProperties.Add("TF->USUARIOS", "NUMERO")

    End Sub

End Class
