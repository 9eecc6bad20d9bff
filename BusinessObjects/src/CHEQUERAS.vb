' Maps a CHEQUERAS record between public fields and a one-row DataTable keyed by NUMERO. The
' constructor makes every column except ANULAD reject nulls and tags CUENTA and TIPO with extended
' properties. SetTable writes the fields as the only row, and SetProperty reads a row back.
Imports Comunes.Enter.Util.Comunes

Public Class CHEQUERAS
    Inherits Tabla


    Public NUMERO_ As Short
    Public CUENTA_ As Short
    Public DESDE_ As Integer
    Public HASTA_ As Integer
    Public TIPO_ As Short
    ''' <summary>
    ''' A DateTime field cannot hold Nothing, so an unset ANULAD_ holds DateTime.MinValue. SetTable
    ''' writes that date, not a null, into the nullable ANULAD column.
    ''' </summary>
    Public ANULAD_ As DateTime

    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim nrow As DataRow = NewRow()
        nrow("NUMERO") = NUMERO_
        nrow("CUENTA") = CUENTA_
        nrow("DESDE") = DESDE_
        nrow("HASTA") = HASTA_
        nrow("TIPO") = TIPO_
        nrow("ANULAD") = ANULAD_
        Rows.Add(nrow)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows(0)
            ' A failure is passed on to the caller, with the fields before it already changed and
            ' the later ones kept.
            NUMERO_ = NNInt16(r("NUMERO"))
            CUENTA_ = NNInt16(r("CUENTA"))
            DESDE_ = NNInt32(r("DESDE"))
            HASTA_ = NNInt32(r("HASTA"))
            TIPO_ = NNInt16(r("TIPO"))
            ANULAD_ = NNDateTime(r("ANULAD"))
        Catch ex As Exception
            Throw
        End Try
    End Sub


    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "CHEQUERAS"

        Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False
        Columns.Add("CUENTA", System.Type.GetType("System.Int16"))
        Columns("CUENTA").AllowDBNull = False
        Columns.Add("DESDE", System.Type.GetType("System.Int32"))
        Columns("DESDE").AllowDBNull = False
        Columns.Add("HASTA", System.Type.GetType("System.Int32"))
        Columns("HASTA").AllowDBNull = False
        Columns.Add("TIPO", System.Type.GetType("System.Int16"))
        Columns("TIPO").AllowDBNull = False
        Columns.Add("ANULAD", System.Type.GetType("System.DateTime"))
        Columns("ANULAD").AllowDBNull = True
        Dim pk() As DataColumn
        ReDim Preserve pk(0)

        pk(0) = Columns("NUMERO")

        PrimaryKey = pk


        Columns("CUENTA").ExtendedProperties.Add("TF->CUEBANCOS", "NUMERO")

        Columns("TIPO").ExtendedProperties.Add("TF->TIPOCHEQUERAS", "NUMERO")

    End Sub

End Class
