' Maps one row of MOVCHEQUESPRO to seven public fields, all in non-null columns. The constructor
' builds the columns, a three-part key of CHEQUE, NUMERO and ASIENT, and column tags. SetTable
' replaces the rows with one row built from the fields, and SetProperty copies a given row, or the
' first one, back into them.
Imports System.Data.OleDb
Imports Comunes.Enter.Util.Comunes
Public Class MOVCHEQUESPRO
    Inherits Tabla
    '
    Public CHEQUE_ As Int16
    Public NUMERO_ As Int32
    Public ASIENT_ As Int32
    Public REGLON_ As Int16
    Public FECHA_ As DateTime
    Public ESTADO_ As Int16
    Public CAJA_ As Int32
    '
    Public Overrides Sub SetTable()

        ' Clearing before adding keeps only one row, so this call can't duplicate the three-part
        ' key.
        Rows.Clear()
        Dim r As DataRow = NewRow()
        r("CHEQUE") = CHEQUE_
        r("NUMERO") = NUMERO_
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
                ' r is ByRef, so when a variable holding Nothing is passed, the caller gets the
                ' first row back in it.
                r = Rows(0)
            End If
            CHEQUE_ = NNInt16(r("CHEQUE"))
            NUMERO_ = NNInt32(r("NUMERO"))
            ASIENT_ = NNInt32(r("ASIENT"))
            REGLON_ = NNInt16(r("REGLON"))
            FECHA_ = NNDateTime(r("FECHA"))
            ESTADO_ = NNInt16(r("ESTADO"))
            CAJA_ = NNInt32(r("CAJA"))
        Catch ex As Exception
            Throw
        End Try
    End Sub
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.new(ENr)
        TableName = "MOVCHEQUESPRO"

        ' Aliases de Campos fisicos

        Columns.Add("CHEQUE", GetType(System.Int16))
        Columns("CHEQUE").AllowDBNull = False

        Columns.Add("NUMERO", GetType(System.Int32))
        Columns("NUMERO").AllowDBNull = False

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
        auxPrimaryKey(0) = Columns("CHEQUE")
        ReDim Preserve auxPrimaryKey(1)
        auxPrimaryKey(1) = Columns("NUMERO")
        ' The key is CHEQUE, NUMERO, ASIENT in that order; rows 5, 1001, 120 and 5, 1001, 121 are
        ' distinct, while the same triple twice is not allowed.
        ReDim Preserve auxPrimaryKey(2)
        auxPrimaryKey(2) = Columns("ASIENT")
        PrimaryKey = auxPrimaryKey

        Columns("ASIENT").ExtendedProperties.Add("TF->DETASIENTOS", "NUMERO")
        Columns("REGLON").ExtendedProperties.Add("TF->DETASIENTOS", "REGLON")
        ' CHEQUE and NUMERO both carry "TF->CHEQUESPRO", each with the column of the same name as
        ' value, and ESTADO is tagged with ESTADOSCHEQUES.
        Columns("CHEQUE").ExtendedProperties.Add("TF->CHEQUESPRO", "CHEQUE")
        Columns("NUMERO").ExtendedProperties.Add("TF->CHEQUESPRO", "NUMERO")
        Columns("ESTADO").ExtendedProperties.Add("TF->ESTADOSCHEQUES", "NUMERO")

    End Sub
End Class
