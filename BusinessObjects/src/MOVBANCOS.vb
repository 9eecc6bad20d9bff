' Maps one row of MOVBANCOS to fourteen public fields, one per column. The constructor sets the
' null and length rules, a three-column key and tags on some columns. SetTable writes the fields
' into a single fresh row. SetProperty reads a given row, or the first one when none is given,
' back into the fields in column order, so calling it with no argument needs at least one row
' already in the table.
Imports System.Data.OleDb
Imports Comunes.Enter.Util.Comunes
Public Class MOVBANCOS
    Inherits Tabla
    '
    Public NUMERO_ As Int16
    Public FECHA_ As DateTime
    Public FECVEN_ As DateTime
    Public TIPMOV_ As Int16
    Public MONTO_ As Decimal
    Public ASIENT_ As Int32
    Public REGLON_ As Int16
    Public OBSERV_ As String
    Public NROCOM_ As String
    Public MESCON_ As Int16
    Public ANICON_ As Int16
    Public FECCON_ As DateTime
    Public EXTCON_ As String
    Public ALICUO_ As Decimal
    '
    Public Overrides Sub SetTable()

        ' Old rows are dropped first, so afterwards the table holds only this one row and its key
        ' can't collide with another.
        Rows.Clear()
        Dim r As DataRow = NewRow()
        r("NUMERO") = NUMERO_
        r("FECHA") = FECHA_
        ' Value-type fields never hold Nothing, so nullable columns such as FECVEN, FECCON or
        ' ALICUO get a default (date 01/01/0001, or zero) rather than DBNull when left unset.
        r("FECVEN") = FECVEN_
        r("TIPMOV") = TIPMOV_
        r("MONTO") = MONTO_
        r("ASIENT") = ASIENT_
        r("REGLON") = REGLON_
        ' OBSERV, NROCOM and EXTCON have MaxLength 50, 20 and 40; a longer string makes its
        ' assignment throw before the row is added.
        r("OBSERV") = OBSERV_
        r("NROCOM") = NROCOM_
        r("MESCON") = MESCON_
        r("ANICON") = ANICON_
        r("FECCON") = FECCON_
        r("EXTCON") = EXTCON_
        r("ALICUO") = ALICUO_

        Rows.Add(r)

    End Sub
    '
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        ' Errors reach the caller; fields read before the failing line are updated and the rest keep
        ' their earlier values.
        Try
            If r Is Nothing Then
                r = Rows(0)
            End If
            NUMERO_ = NNInt16(r("NUMERO"))
            FECHA_ = NNDateTime(r("FECHA"))
            FECVEN_ = NNDateTime(r("FECVEN"))
            TIPMOV_ = NNInt16(r("TIPMOV"))
            MONTO_ = NNDecimal(r("MONTO"))
            ASIENT_ = NNInt32(r("ASIENT"))
            REGLON_ = NNInt16(r("REGLON"))
            OBSERV_ = NNString(r("OBSERV"))
            NROCOM_ = NNString(r("NROCOM"))
            MESCON_ = NNInt16(r("MESCON"))
            ANICON_ = NNInt16(r("ANICON"))
            FECCON_ = NNDateTime(r("FECCON"))
            EXTCON_ = NNString(r("EXTCON"))
            ALICUO_ = NNDecimal(r("ALICUO"))
        Catch ex As Exception
            Throw
        End Try

    End Sub
    '
    '
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.new(ENr)
        TableName = "MOVBANCOS"

        ' Aliases de Campos fisicos

        Columns.Add("NUMERO", GetType(System.Int16))
        Columns("NUMERO").AllowDBNull = False

        Columns.Add("FECHA", GetType(System.DateTime))
        Columns("FECHA").AllowDBNull = False

        Columns.Add("FECVEN", GetType(System.DateTime))
        Columns("FECVEN").AllowDBNull = True

        Columns.Add("TIPMOV", GetType(System.Int16))
        Columns("TIPMOV").AllowDBNull = False

        Columns.Add("MONTO", GetType(System.Decimal))
        Columns("MONTO").AllowDBNull = False

        Columns.Add("ASIENT", GetType(System.Int32))
        Columns("ASIENT").AllowDBNull = False

        Columns.Add("REGLON", GetType(System.Int16))
        Columns("REGLON").AllowDBNull = False

        Columns.Add("OBSERV", GetType(System.String))
        Columns("OBSERV").AllowDBNull = True
        Columns("OBSERV").MaxLength = 50

        Columns.Add("NROCOM", GetType(System.String))
        Columns("NROCOM").AllowDBNull = True
        Columns("NROCOM").MaxLength = 20

        Columns.Add("MESCON", GetType(System.Int16))
        Columns("MESCON").AllowDBNull = True

        Columns.Add("ANICON", GetType(System.Int16))
        Columns("ANICON").AllowDBNull = True

        Columns.Add("FECCON", GetType(System.DateTime))
        Columns("FECCON").AllowDBNull = True

        Columns.Add("EXTCON", GetType(System.String))
        Columns("EXTCON").AllowDBNull = True
        Columns("EXTCON").MaxLength = 40

        Columns.Add("ALICUO", GetType(System.Decimal))
        Columns("ALICUO").AllowDBNull = True

        ' Propiedades especiales
        OBSERV_ = ""
        NROCOM_ = ""
        EXTCON_ = ""

        ' PRECARGAR CLAVES PRIMARIAS
        Dim auxPrimaryKey() As DataColumn
        ReDim auxPrimaryKey(0)
        auxPrimaryKey(0) = Columns("NUMERO")
        ' ReDim Preserve grows the array by one and keeps the earlier entries, giving the key
        ' NUMERO, ASIENT, REGLON; rows with 3, 120, 1 and 3, 120, 2 differ, while two rows with 3,
        ' 120, 1 would clash.
        ReDim Preserve auxPrimaryKey(1)
        auxPrimaryKey(1) = Columns("ASIENT")
        ReDim Preserve auxPrimaryKey(2)
        auxPrimaryKey(2) = Columns("REGLON")
        PrimaryKey = auxPrimaryKey

        ' ASIENT and REGLON share the key "TF->DETASIENTOS", with values NUMERO and REGLON,
        ' pairing both columns with columns of that one table; NUMERO and TIPMOV get similar tags
        ' for CUEBANCOS and CODBANCOS.
        Columns("ASIENT").ExtendedProperties.Add("TF->DETASIENTOS", "NUMERO")
        Columns("REGLON").ExtendedProperties.Add("TF->DETASIENTOS", "REGLON")
        Columns("NUMERO").ExtendedProperties.Add("TF->CUEBANCOS", "NUMERO")
        Columns("TIPMOV").ExtendedProperties.Add("TF->CODBANCOS", "NUMERO")

    End Sub
End Class
