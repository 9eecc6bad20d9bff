' Mirrors one MOVRMAPRO record in seven public fields, with the same column layout as MOVRMA. The
' constructor defines the columns, a key on NUMERO alone and the tags. SetTable replaces all rows
' with one row built from the fields, and SetProperty copies a row back into the fields, using the
' first row when none is passed. SetProperty with no argument only works once a row exists.
Imports System.Data
Imports System.Data.SqlClient
Imports Comunes.Enter.Util.Comunes
Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class MOVRMAPRO
    Inherits Tabla

    Public NUMERO_ As Int32
    Public NRORMA_ As Int32
    Public ESTADO_ As Int16
    Public FECHA_ As DateTime
    Public USUARI_ As Int16
    Public NOCONT_ As Int32
    Public OBSERV_ As String = ""

    Public Overrides Sub SetTable()
        ' Clearing comes first, so a failed column write leaves no rows rather than a stale row.
        Rows.Clear()
        Dim r As DataRow = NewRow()
        r.Item("NUMERO") = NUMERO_
        r.Item("NRORMA") = NRORMA_
        ' ESTADO, FECHA, USUARI, NOCONT and OBSERV accept DBNull, but SetTable always writes the
        ' field values. For example, an unset FECHA_ is stored as DateTime's default value, not
        ' DBNull.
        r.Item("ESTADO") = ESTADO_
        r.Item("FECHA") = FECHA_
        r.Item("USUARI") = USUARI_
        r.Item("NOCONT") = NOCONT_
        r.Item("OBSERV") = OBSERV_
        Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try

            If r Is Nothing Then
                ' r is ByRef, so Nothing comes back to the caller as Rows(0). A failure on any
                ' column is passed on to the caller, and fields read before it keep their new
                ' values.
                r = Rows(0)
            End If
            NUMERO_ = FuncionesComunes.NNInt32(r.Item("NUMERO"))
            NRORMA_ = FuncionesComunes.NNInt32(r.Item("NRORMA"))
            ESTADO_ = FuncionesComunes.NNInt16(r.Item("ESTADO"))
            FECHA_ = FuncionesComunes.NNDateTime(r.Item("FECHA"))
            USUARI_ = FuncionesComunes.NNInt16(r.Item("USUARI"))
            NOCONT_ = FuncionesComunes.NNInt32(r.Item("NOCONT"))
            OBSERV_ = FuncionesComunes.NNString(r.Item("OBSERV"))
        Catch ex As Exception
            Throw
            ' error
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "MOVRMAPRO"
        Columns.Add("NUMERO", Type.GetType("System.Int32")) : Columns.Item("NUMERO").AllowDBNull = False
        ' The generator tag value here is GEN_MOVRMA, the same value that MOVRMA's NUMERO column
        ' carries.
        Columns.Item("NUMERO").ExtendedProperties.Add("PK->GENERADOR", "GEN_MOVRMA")
        Columns.Add("NRORMA", Type.GetType("System.Int32")) : Columns.Item("NRORMA").AllowDBNull = False
        Columns.Add("ESTADO", Type.GetType("System.Int16")) : Columns.Item("ESTADO").AllowDBNull = True
        Columns.Add("FECHA", Type.GetType("System.DateTime")) : Columns.Item("FECHA").AllowDBNull = True
        Columns.Add("USUARI", Type.GetType("System.Int16")) : Columns.Item("USUARI").AllowDBNull = True
        Columns.Add("NOCONT", Type.GetType("System.Int32")) : Columns.Item("NOCONT").AllowDBNull = True
        Columns.Add("OBSERV", Type.GetType("System.String")) : Columns.Item("OBSERV").AllowDBNull = True
        ' An OBSERV_ longer than 250 characters fails when SetTable assigns it, after the table
        ' has already been cleared.
        Columns.Item("OBSERV").MaxLength = 250

        Dim primaryKeyColumns(0) As DataColumn
        primaryKeyColumns(0) = Columns("NUMERO")
        PrimaryKey = primaryKeyColumns

        ' Of the three tags, only ESTADO differs from MOVRMA: here it names ESTADOSRMAPRO, while
        ' NRORMA and USUARI name the same tables as in MOVRMA.
        Columns.Item("ESTADO").ExtendedProperties.Add("TF->ESTADOSRMAPRO", "NUMERO")
        Columns.Item("NRORMA").ExtendedProperties.Add("TF->RMA", "NUMERO")
        Columns.Item("USUARI").ExtendedProperties.Add("TF->USUARIOS", "NUMERO")
    End Sub

End Class
