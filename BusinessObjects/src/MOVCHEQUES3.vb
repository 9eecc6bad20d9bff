' Maps one row of MOVCHEQUES3 to six public fields, none of whose columns allow nulls. The
' constructor builds the columns, a key of NUMINT and ASIENT, and column tags; SetTable writes the
' fields into one fresh row, and SetProperty reads a given row, or the first one, back into them.
Imports System.Data.OleDb
Imports Comunes.Enter.Util.Comunes
Public Class MOVCHEQUES3
    Inherits Tabla
    '
    Public NUMINT_ As Int32
    Public ASIENT_ As Int32
    Public REGLON_ As Int16
    Public FECHA_ As DateTime
    Public ESTADO_ As Int16
    Public CAJA_ As Int32
    '
    Public Overrides Sub SetTable()

        ' Because the fields are all value types, the row built here never holds DBNull, so the
        ' non-null rules can't fail; unset fields write 0 or 01/01/0001.
        Rows.Clear()
        Dim r As DataRow = NewRow()
        r("NUMINT") = NUMINT_
        r("ASIENT") = ASIENT_
        r("REGLON") = REGLON_
        r("FECHA") = FECHA_
        r("ESTADO") = ESTADO_
        r("CAJA") = CAJA_

        Rows.Add(r)

    End Sub
    '
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        ' Errors are passed on to the caller; fields from the failing line on keep their
        ' earlier values.
        Try
            If r Is Nothing Then
                r = Rows(0)
            End If
            NUMINT_ = NNInt32(r("NUMINT"))
            ASIENT_ = NNInt32(r("ASIENT"))
            REGLON_ = NNInt16(r("REGLON"))
            FECHA_ = NNDateTime(r("FECHA"))
            ESTADO_ = NNInt16(r("ESTADO"))
            CAJA_ = NNInt32(r("CAJA"))
        Catch ex As Exception
            Throw
        End Try

    End Sub
    '
    '
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.new(ENr)
        TableName = "MOVCHEQUES3"

        ' Aliases de Campos fisicos

        Columns.Add("NUMINT", GetType(System.Int32))
        Columns("NUMINT").AllowDBNull = False

        Columns.Add("ASIENT", GetType(System.Int32))
        Columns("ASIENT").AllowDBNull = False

        Columns.Add("REGLON", GetType(System.Int16))
        Columns("REGLON").AllowDBNull = False

        Columns.Add("FECHA", GetType(System.DateTime))
        Columns("FECHA").AllowDBNull = False

        Columns.Add("ESTADO", GetType(System.Int16))
        Columns("ESTADO").AllowDBNull = False

        Columns.Add("CAJA", GetType(System.Int32))
        Columns("CAJA").AllowDBNull = False

        ' PRECARGAR CLAVES PRIMARIAS
        Dim auxPrimaryKey() As DataColumn
        ReDim auxPrimaryKey(0)
        auxPrimaryKey(0) = Columns("NUMINT")
        ' Growing with Preserve keeps NUMINT at index 0, so the key is NUMINT then ASIENT; REGLON
        ' is not part of it, so two rows differing only in REGLON would clash.
        ReDim Preserve auxPrimaryKey(1)
        auxPrimaryKey(1) = Columns("ASIENT")
        PrimaryKey = auxPrimaryKey

        ' ASIENT and REGLON share the "TF->DETASIENTOS" tag, with values NUMERO and REGLON; ESTADO
        ' and NUMINT are tagged for ESTADOSCHEQUES and CHEQUES3.
        Columns("ASIENT").ExtendedProperties.Add("TF->DETASIENTOS", "NUMERO")
        Columns("REGLON").ExtendedProperties.Add("TF->DETASIENTOS", "REGLON")
        Columns("ESTADO").ExtendedProperties.Add("TF->ESTADOSCHEQUES", "NUMERO")
        Columns("NUMINT").ExtendedProperties.Add("TF->CHEQUES3", "NUMINT")

    End Sub
End Class
