' Holds one MOVCUPONES record both as public fields and as a single-row DataTable, and copies it
' between the two. SetTable pushes the fields into the table, and SetProperty pulls a row back
' into the fields. The constructor must run first, because it builds the columns and the key that
' both methods address by name.
Imports System.Data.SqlClient
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Imports Comunes.Enter.Util.Comunes
Imports System.Data

Public Class MOVCUPONES
    Inherits Tabla
    Public NUMINT_ As Int32
    Public ASIENT_ As Int32
    Public REGLON_ As Int16
    Public ESTADO_ As Int16
    Public FECHA_ As DateTime
    Public CAJA_ As Int32

    Public Overrides Sub SetTable()
        ' The clear comes before the new row is built, so the table holds only this one row and
        ' the key on NUMINT plus ASIENT cannot collide here.
        Rows.Clear()

        Dim R As DataRow = Me.NewRow
        R("NUMINT") = NUMINT_
        R("ASIENT") = ASIENT_
        R("REGLON") = REGLON_
        R("ESTADO") = ESTADO_
        ' FECHA accepts DBNull, but FECHA_ is a value type, so an unset field writes DateTime's
        ' default value rather than a null.
        R("FECHA") = FECHA_
        R("CAJA") = CAJA_
        Rows.Add(R)

    End Sub
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        ' Any failure, such as an empty table, stops loading and reaches the caller. Fields
        ' read before it are updated and the rest keep their old values.
        Try
            ' Because r is ByRef, a caller that passes a variable holding Nothing gets that
            ' variable back pointing at the table's first row.
            If r Is Nothing Then r = Rows(0)
            NUMINT_ = NNInt32(r("NUMINT"))
            ASIENT_ = NNInt32(r("ASIENT"))
            REGLON_ = NNInt16(r("REGLON"))
            ESTADO_ = NNInt16(r("ESTADO"))
            FECHA_ = NNDateTime(r("FECHA"))
            CAJA_ = NNInt32(r("CAJA"))
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "MOVCUPONES"
        Columns.Add("NUMINT", Type.GetType("System.Int32"))
        Columns("NUMINT").AllowDBNull = False
        Columns.Add("ASIENT", Type.GetType("System.Int32"))
        Columns("ASIENT").AllowDBNull = False
        Columns.Add("REGLON", Type.GetType("System.Int16"))
        Columns("REGLON").AllowDBNull = False
        Columns.Add("ESTADO", Type.GetType("System.Int16"))
        Columns("ESTADO").AllowDBNull = False
        Columns.Add("FECHA", Type.GetType("System.DateTime"))
        Columns("FECHA").AllowDBNull = True
        Columns.Add("CAJA", Type.GetType("System.Int32"))
        Columns("CAJA").AllowDBNull = False

        Dim K() As DataColumn
        ' ReDim Preserve grows K one slot at a time and keeps K(0), giving a two-column key of
        ' NUMINT then ASIENT.
        ReDim Preserve K(0)
        K(0) = Columns("NUMINT")
        ReDim Preserve K(1)
        K(1) = Columns("ASIENT")
        PrimaryKey = K

        ' Each "TF->" tag pairs a column with a table name and a column name. ASIENT and REGLON
        ' both name DETASIENTOS, and nothing in this class reads the tags.
        Columns("NUMINT").ExtendedProperties.Add("TF->CUPONES", "NUMINT")
        Columns("ASIENT").ExtendedProperties.Add("TF->DETASIENTOS", "NUMERO")
        Columns("REGLON").ExtendedProperties.Add("TF->DETASIENTOS", "REGLON")
        Columns("ESTADO").ExtendedProperties.Add("TF->ESTADOS_TAR", "NUMERO")
    End Sub
End Class
