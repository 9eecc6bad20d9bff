' Keeps one load record in six public fields and copies it to and from a single row of the
' inherited table. The constructor defines the columns, a key on NUMINT alone and the tags.
' SetTable rebuilds the table as exactly one row from the fields. SetProperty reads a row back
' into the fields, falling back to the first row when none is given, so it needs a row to already
' exist.
Imports System.Data
Imports System.Data.SqlClient
Imports Comunes.Enter.Util.Comunes
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
'Tabla de Movimientos
''' <summary>
''' One load: carrier, vehicle and driver for the non-accounting movement NUMMOV.
''' </summary>
Public Class MOVTRANSPORTE
    Inherits Tabla

    Public NUMINT_ As Int32
    Public NUMTRA_ As Int32
    ''' <summary>
    ''' NUMVEH_ and NUMCHO_ are Int16 while NUMTRA_ and NUMMOV_ are Int32, and each type matches its
    ''' column. Widening a field therefore also means changing its column.
    ''' </summary>
    Public NUMVEH_ As Int16
    Public NUMCHO_ As Int16
    Public NUMMOV_ As Int32
    Public HORCAR_ As DateTime

    Public Overrides Sub SetTable()
        ' Clearing comes before any write, so a write that throws leaves the table empty.
        Rows.Clear()
        Dim r As DataRow = NewRow()
        r.Item("NUMINT") = NUMINT_
        r.Item("NUMTRA") = NUMTRA_
        r.Item("NUMVEH") = NUMVEH_
        r.Item("NUMCHO") = NUMCHO_
        r.Item("NUMMOV") = NUMMOV_
        ' HORCAR allows DBNull, but HORCAR_ is a value type. An unset HORCAR_ is therefore written
        ' as DateTime's default value, never as DBNull.
        r.Item("HORCAR") = HORCAR_

        Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                ' r is ByRef, so Nothing comes back as Rows(0). A failure, passed on to the
                ' caller, leaves later fields holding their old values.
                r = Rows(0)
            End If
            NUMINT_ = FuncionesComunes.NNInt32(r.Item("NUMINT"))
            NUMTRA_ = FuncionesComunes.NNInt32(r.Item("NUMTRA"))
            NUMVEH_ = FuncionesComunes.NNInt16(r.Item("NUMVEH"))
            NUMCHO_ = FuncionesComunes.NNInt16(r.Item("NUMCHO"))
            NUMMOV_ = FuncionesComunes.NNInt32(r.Item("NUMMOV"))
            HORCAR_ = FuncionesComunes.NNDateTime(r.Item("HORCAR"))

        Catch ex As Exception
            Throw
            ' error
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "MOVTRANSPORTE"
        Columns.Add("NUMINT", Type.GetType("System.Int32")) : Columns.Item("NUMINT").AllowDBNull = False
        ' NUMINT, the only key column, carries the generator tag value GEN_MTR.
        Columns.Item("NUMINT").ExtendedProperties.Add("PK->GENERADOR", "GEN_MTR")
        Columns.Add("NUMTRA", Type.GetType("System.Int32")) : Columns.Item("NUMTRA").AllowDBNull = False
        Columns.Add("NUMVEH", Type.GetType("System.Int16")) : Columns.Item("NUMVEH").AllowDBNull = False
        Columns.Add("NUMCHO", Type.GetType("System.Int16")) : Columns.Item("NUMCHO").AllowDBNull = False
        Columns.Add("NUMMOV", Type.GetType("System.Int32")) : Columns.Item("NUMMOV").AllowDBNull = False
        Columns.Add("HORCAR", Type.GetType("System.DateTime")) : Columns.Item("HORCAR").AllowDBNull = True

        Dim primaryKeyColumns(0) As DataColumn
        primaryKeyColumns(0) = Columns("NUMINT")
        PrimaryKey = primaryKeyColumns

        Columns.Item("NUMMOV").ExtendedProperties.Add("TF->MOVNOCONTABLES", "NUMINT")
        Columns.Item("NUMCHO").ExtendedProperties.Add("TF->CHOFERES", "NUMERO")
        ' NUMTRA is tagged with the CUENTA column of TRANSPORTES, while the vehicle and driver
        ' columns point at NUMERO.
        Columns.Item("NUMTRA").ExtendedProperties.Add("TF->TRANSPORTES", "CUENTA")
        Columns.Item("NUMVEH").ExtendedProperties.Add("TF->VEHICULOS", "NUMERO")
    End Sub

End Class
