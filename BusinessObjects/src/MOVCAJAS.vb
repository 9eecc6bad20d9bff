' Maps one row of MOVCAJAS, keyed by NROMOV, to seven public fields. The constructor defines the
' columns and their tags, SetTable writes the fields into a single fresh row, and SetProperty
' reads a given row, or the first one, back in the same order. Opening and closing dates and times
' are DateTime fields, so an unset closing date or time still writes 01/01/0001, not DBNull.
Imports System.Data.OleDb
Imports Comunes.Enter.Util.Comunes
Public Class MOVCAJAS
    Inherits Tabla
    '
    Public NROMOV_ As Int32
    Public NROCAJ_ As Int16
    Public USUARI_ As Int16
    Public FECAPE_ As DateTime
    Public FECCIE_ As DateTime
    Public HORAPE_ As DateTime
    Public HORCIE_ As DateTime
    '
    Public Overrides Sub SetTable()

        ' Dropping old rows first means only one row exists afterwards, so adding cannot hit a
        ' duplicate NROMOV.
        Rows.Clear()
        Dim r As DataRow = NewRow()
        r("NROMOV") = NROMOV_
        r("NROCAJ") = NROCAJ_
        r("USUARI") = USUARI_
        r("FECAPE") = FECAPE_
        r("FECCIE") = FECCIE_
        r("HORAPE") = HORAPE_
        r("HORCIE") = HORCIE_

        Rows.Add(r)

    End Sub
    '
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        ' Errors go back to the caller; fields from the failing line on keep their earlier values.
        Try
            If r Is Nothing Then
                r = Rows(0)
            End If
            NROMOV_ = NNInt32(r("NROMOV"))
            NROCAJ_ = NNInt16(r("NROCAJ"))
            USUARI_ = NNInt16(r("USUARI"))
            FECAPE_ = NNDateTime(r("FECAPE"))
            FECCIE_ = NNDateTime(r("FECCIE"))
            HORAPE_ = NNDateTime(r("HORAPE"))
            HORCIE_ = NNDateTime(r("HORCIE"))
        Catch ex As Exception
            Throw
        End Try
    End Sub
    '
    '
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.new(ENr)
        TableName = "MOVCAJAS"

        ' Aliases de Campos fisicos

        Columns.Add("NROMOV", GetType(System.Int32))
        Columns("NROMOV").AllowDBNull = False
        ' NROMOV, the only key column, gets one more extended property, "PK->GENERADOR" with value
        ' "GEN_NROCAJ".
        Columns("NROMOV").ExtendedProperties.Add("PK->GENERADOR", "GEN_NROCAJ")

        Columns.Add("NROCAJ", GetType(System.Int16))
        Columns("NROCAJ").AllowDBNull = False

        Columns.Add("USUARI", GetType(System.Int16))
        Columns("USUARI").AllowDBNull = False

        Columns.Add("FECAPE", GetType(System.DateTime))
        Columns("FECAPE").AllowDBNull = False

        Columns.Add("FECCIE", GetType(System.DateTime))
        Columns("FECCIE").AllowDBNull = True

        Columns.Add("HORAPE", GetType(System.DateTime))
        Columns("HORAPE").AllowDBNull = True

        Columns.Add("HORCIE", GetType(System.DateTime))
        Columns("HORCIE").AllowDBNull = True

        ' PRECARGAR CLAVES PRIMARIAS
        Dim auxPrimaryKey() As DataColumn
        ReDim auxPrimaryKey(0)
        auxPrimaryKey(0) = Columns("NROMOV")
        PrimaryKey = auxPrimaryKey

        ' NROCAJ and USUARI are tagged with "TF->" plus the CAJAS and USUARIOS table names, each
        ' with NUMERO as the value.
        Columns("NROCAJ").ExtendedProperties.Add("TF->CAJAS", "NUMERO")
        Columns("USUARI").ExtendedProperties.Add("TF->USUARIOS", "NUMERO")


    End Sub
End Class
