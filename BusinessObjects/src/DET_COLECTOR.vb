' Maps one DET_COLECTOR record between public fields and a table that holds one row. SetTable
' rebuilds the single row from the fields. SetProperty fills the fields from a given row, or from
' the first row when none is given. The key is the pair COLECT and NUMERO, so many rows may share
' a COLECT value as long as NUMERO differs.
Option Strict Off
Option Explicit On

Imports Comunes.Enter.Util.Comunes

Public Class DET_COLECTOR
    Inherits Tabla

    Public COLECT_ As Integer
    Public NUMERO_ As Integer
    Public SERIAL_ As String
    Public CONSTK_ As Short
    Public SINSTK_ As Short
    Public DEPOSI_ As Short

    Public Overrides Sub SetTable()
        Dim newRowInstance As DataRow
        ' Clearing first means SetTable can never put two rows with the same COLECT and NUMERO
        ' into this table.
        Rows.Clear()
        newRowInstance = NewRow
        newRowInstance.Item("COLECT") = COLECT_
        newRowInstance.Item("NUMERO") = NUMERO_
        newRowInstance.Item("SERIAL") = SERIAL_
        newRowInstance.Item("CONSTK") = CONSTK_
        newRowInstance.Item("SINSTK") = SINSTK_
        newRowInstance.Item("DEPOSI") = DEPOSI_
        Rows.Add(newRowInstance)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)

        Try
            ' Any failure, such as a missing column, is passed on to the caller; fields read
            ' before it keep their new values.
            If r Is Nothing Then r = Rows(0)
            COLECT_ = NNInt32(r.Item("COLECT"))
            NUMERO_ = NNInt32(r.Item("NUMERO"))
            SERIAL_ = NNString(r.Item("SERIAL"))
            CONSTK_ = NNInt16(r.Item("CONSTK"))
            SINSTK_ = NNInt16(r.Item("SINSTK"))
            DEPOSI_ = NNInt16(r.Item("DEPOSI"))

        Catch ex As Exception
            Throw
        End Try

    End Sub
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        ' A bound of 1 gives two slots, indexes 0 and 1, for the two key columns.
        Dim PrimaryKeyColumns(1) As DataColumn
        TableName = "DET_COLECTOR"

        Columns.Add("COLECT", GetType(System.Int32))
        Columns("COLECT").AllowDBNull = False

        Columns.Add("NUMERO", GetType(System.Int32))
        Columns("NUMERO").AllowDBNull = False

        Columns.Add("SERIAL", GetType(System.String))
        ' SERIAL is the only text column that may not be null; its field starts as an empty
        ' string, which the table accepts as a value that is not null.
        Columns("SERIAL").AllowDBNull = False
        Columns("SERIAL").MaxLength = 40
        SERIAL_ = ""


        Columns.Add("CONSTK", GetType(System.Int16))
        Columns("CONSTK").AllowDBNull = True

        Columns.Add("SINSTK", GetType(System.Int16))
        Columns("SINSTK").AllowDBNull = True

        Columns.Add("DEPOSI", GetType(System.Int16))
        Columns("DEPOSI").AllowDBNull = True


        PrimaryKeyColumns(0) = Columns("COLECT")
        PrimaryKeyColumns(1) = Columns("NUMERO")

        PrimaryKey = PrimaryKeyColumns

        ' COLECT's TF entry names the NUMINT column of COLECTOR_DE_STOCK.
        Columns("COLECT").ExtendedProperties.Add("TF->COLECTOR_DE_STOCK", "NUMINT")
    End Sub
End Class
