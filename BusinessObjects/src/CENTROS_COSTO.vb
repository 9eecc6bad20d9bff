' Keeps one CENTROS_COSTO record in public fields and moves it to and from a DataTable keyed by
' NUMERO. SetTable fills the only row, and SetProperty reads a row back, taking the first when
' none is given.
Imports Comunes.Enter.Util.Comunes

Public Class CENTROS_COSTO
    Inherits Tabla


    Public NUMERO_ As Short
    Public NOMBRE_ As String
    Public DESHAB_ As Short
    Public UNINEG_ As Short

    Public Overrides Sub SetTable()
        ' An unset DESHAB_ is written as 0 rather than null, even though the column allows nulls.
        Rows.Clear()
        Dim nrow As DataRow = NewRow()
        nrow("NUMERO") = NUMERO_
        nrow("NOMBRE") = NOMBRE_
        nrow("DESHAB") = DESHAB_
        nrow("UNINEG") = UNINEG_
        Rows.Add(nrow)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then r = Rows(0)
            ' A failing read is passed on to the caller. Fields before it keep their new values
            ' and later ones keep their old values.
            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
            DESHAB_ = NNInt16(r("DESHAB"))
            UNINEG_ = NNInt16(r("UNINEG"))
        Catch ex As Exception
            Throw
        End Try
    End Sub


    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "CENTROS_COSTO"

        Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False
        Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = True
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""
        Columns.Add("DESHAB", System.Type.GetType("System.Int16"))
        Columns("DESHAB").AllowDBNull = True
        Columns.Add("UNINEG", System.Type.GetType("System.Int16"))
        Columns("UNINEG").AllowDBNull = False
        Dim pk() As DataColumn
        ReDim Preserve pk(0)

        pk(0) = Columns("NUMERO")

        PrimaryKey = pk


        ' This is the same tag as on UNINEG in CANCELATORIOS, and nothing in this class reads it.
        Columns("UNINEG").ExtendedProperties.Add("TF->UNIDADNEGOCIO", "NUMERO")

    End Sub

End Class
