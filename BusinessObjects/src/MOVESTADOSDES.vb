' Keeps one MOVESTADOSDES record in public fields, mirrored by a one-row DataTable keyed on
' NUMINT. SetTable clears the table and writes the fields into it. SetProperty reads a row, the
' first one by default, back into the fields.
Imports System.Data.SqlClient
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Imports Comunes.Enter.Util.Comunes
Imports System.Data

Public Class MOVESTADOSDES
    Inherits Tabla
    Public NUMINT_ As Int32
    Public FECHA_ As DateTime
    Public CODDES_ As String
    Public ESTADO_ As Int16
    Public OBSERV_ As String

    Public Overrides Sub SetTable()
        Rows.Clear()

        Dim R As DataRow = Me.NewRow
        R("NUMINT") = NUMINT_
        R("FECHA") = FECHA_
        ' CODDES has MaxLength 100, so a CODDES_ of 101 characters makes this assignment throw.
        ' Because Rows.Clear already ran, the table is then left with no rows.
        R("CODDES") = CODDES_
        R("ESTADO") = ESTADO_
        R("OBSERV") = OBSERV_
        Rows.Add(R)

    End Sub
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        ' Errors here are passed on to the caller, so a partial read leaves later
        ' fields unchanged.
        Try
            If r Is Nothing Then r = Rows(0)
            NUMINT_ = NNInt32(r("NUMINT"))
            FECHA_ = NNDateTime(r("FECHA"))
            CODDES_ = NNString(r("CODDES"))
            ESTADO_ = NNInt16(r("ESTADO"))
            OBSERV_ = NNString(r("OBSERV"))
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "MOVESTADOSDES"
        Columns.Add("NUMINT", Type.GetType("System.Int32"))
        Columns("NUMINT").AllowDBNull = False
        Columns.Add("FECHA", Type.GetType("System.DateTime"))
        Columns("FECHA").AllowDBNull = True
        Columns.Add("CODDES", Type.GetType("System.String"))
        Columns("CODDES").AllowDBNull = False
        Columns("CODDES").MaxLength = 100
        ' Starting the string fields at "" means SetTable on a freshly built object writes empty
        ' strings, not Nothing, into CODDES and OBSERV.
        CODDES_ = ""
        Columns.Add("ESTADO", Type.GetType("System.Int16"))
        Columns("ESTADO").AllowDBNull = False
        Columns.Add("OBSERV", Type.GetType("System.String"))
        Columns("OBSERV").AllowDBNull = True
        Columns("OBSERV").MaxLength = 200
        OBSERV_ = ""

        Dim K() As DataColumn
        ' Only NUMINT forms the key. CODDES and ESTADO carry just the "TF->" name tags added
        ' below, and nothing here reads them.
        ReDim Preserve K(0)
        K(0) = Columns("NUMINT")
        PrimaryKey = K

        Columns("CODDES").ExtendedProperties.Add("TF->DESPACHOS", "DESPAC")
        Columns("ESTADO").ExtendedProperties.Add("TF->ESTADOSDESPACHOS", "NUMERO")
    End Sub
End Class
