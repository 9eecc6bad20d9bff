Imports System.Data.OleDb
Imports Comunes.Enter.Util.Comunes
''' <summary>
''' One-row table for an item model; each public field mirrors one column.
''' </summary>
Public Class MODELO
    Inherits Tabla
    '
    Public NUMERO_ As Int32
    Public MARCA_ As Int32
    Public NOMBRE_ As String
    '
    Public Overrides Sub SetTable()

        ' Clearing first leaves a single row, so the add below cannot clash with the primary key.
        Rows.Clear()
        Dim r As DataRow = NewRow()
        r("NUMERO") = NUMERO_
        r("MARCA") = MARCA_
        r("NOMBRE") = NOMBRE_

        Rows.Add(r)

    End Sub
    '
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        ' Errors are passed on to the caller: on an empty table Rows(0) throws and no field
        ' changes; a later failure leaves earlier fields already copied.
        Try
            If r Is Nothing Then
                r = Rows(0)
            End If
            NUMERO_ = NNInt32(r("NUMERO"))
            MARCA_ = NNInt32(r("MARCA"))
            NOMBRE_ = NNString(r("NOMBRE"))
        Catch ex As Exception
            Throw
        End Try

    End Sub
    '
    '
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.new(ENr)
        TableName = "MODELO"

        ' Aliases de Campos fisicos

        Columns.Add("NUMERO", GetType(System.Int32))
        Columns("NUMERO").AllowDBNull = False

        Columns.Add("MARCA", GetType(System.Int32))
        Columns("MARCA").AllowDBNull = True

        Columns.Add("NOMBRE", GetType(System.String))
        Columns("NOMBRE").AllowDBNull = True
        Columns("NOMBRE").MaxLength = 40

        ' Propiedades especiales
        NOMBRE_ = ""

        ' PRECARGAR CLAVES PRIMARIAS
        Dim auxPrimaryKey() As DataColumn
        ReDim auxPrimaryKey(0)
        auxPrimaryKey(0) = Columns("NUMERO")
        PrimaryKey = auxPrimaryKey

        ' Links MARCA to column NUMERO of table MARCA.
        Columns("MARCA").ExtendedProperties.Add("TF->MARCA", "NUMERO")

    End Sub
End Class
