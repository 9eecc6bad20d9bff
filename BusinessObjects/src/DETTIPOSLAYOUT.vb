' Holds one DETTIPOSLAYOUT record as fields: SetTable writes them into a table that holds one row,
' and SetProperty reads a row back into them. The constructor builds the five columns, their null
' rules and lengths, and the key on NUMINT, and both methods depend on those column names.
Option Strict Off
Option Explicit On

Imports Comunes.Enter.Util.Comunes

Public Class DETTIPOSLAYOUT
    Inherits Tabla

    Public NUMINT_ As Integer
    Public TIPLAY_ As Short
    Public CONTRO_ As String
    Public FIELD_ As String
    Public LABEL_ As String

    Public Overrides Sub SetTable()
        Dim newRowInstance As DataRow
        ' Replaces any earlier row, so the table never holds more than this one record.
        Rows.Clear()
        newRowInstance = NewRow
        newRowInstance.Item("NUMINT") = NUMINT_
        newRowInstance.Item("TIPLAY") = TIPLAY_
        newRowInstance.Item("CONTRO") = CONTRO_
        newRowInstance.Item("FIELD") = FIELD_
        newRowInstance.Item("LABEL") = LABEL_
        Rows.Add(newRowInstance)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)

        Try
            ' Without r, reads Rows(0); on an empty table that throws before any assignment, the
            ' exception is passed on to the caller and every field keeps its previous value.
            If r Is Nothing Then r = Rows(0)
            NUMINT_ = NNInt32(r.Item("NUMINT"))
            TIPLAY_ = NNInt16(r.Item("TIPLAY"))
            CONTRO_ = NNString(r.Item("CONTRO"))
            FIELD_ = NNString(r.Item("FIELD"))
            LABEL_ = NNString(r.Item("LABEL"))

        Catch ex As Exception
            Throw
        End Try
    End Sub
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        ' A one-element array, because the key is NUMINT alone.
        Dim PrimaryKeyColumns(0) As DataColumn
        TableName = "DETTIPOSLAYOUT"

        Columns.Add("NUMINT", GetType(System.Int32))
        Columns("NUMINT").AllowDBNull = False

        Columns.Add("TIPLAY", GetType(System.Int16))
        Columns("TIPLAY").AllowDBNull = False

        Columns.Add("CONTRO", GetType(System.String))
        ' CONTRO, FIELD and LABEL may be null in the table, but their fields start as empty
        ' strings rather than Nothing.
        Columns("CONTRO").AllowDBNull = True
        Columns("CONTRO").MaxLength = 20
        CONTRO_ = ""

        Columns.Add("FIELD", GetType(System.String))
        Columns("FIELD").AllowDBNull = True
        Columns("FIELD").MaxLength = 20
        FIELD_ = ""

        Columns.Add("LABEL", GetType(System.String))
        Columns("LABEL").AllowDBNull = True
        Columns("LABEL").MaxLength = 40
        LABEL_ = ""


        PrimaryKeyColumns(0) = Columns("NUMINT")

        PrimaryKey = PrimaryKeyColumns


        ' Only TIPLAY carries a TF entry, and it names the NUMERO column of TIPOSLAYOUT.
        Columns("TIPLAY").ExtendedProperties.Add("TF->TIPOSLAYOUT", "NUMERO")
    End Sub
End Class
