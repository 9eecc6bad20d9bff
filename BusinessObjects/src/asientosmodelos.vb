' Maps one ASIENTOSMODELOS record, made of a NUMERO key and a NOMBRE of up to 60 characters,
' between public fields and a one-row table. It follows the same SetTable and SetProperty pattern
' as ASIENTOS, but puts no tags on its columns.
Option Strict Off
Option Explicit On 

Imports Comunes.Enter.Util.Comunes

Public Class ASIENTOSMODELOS
    Inherits Tabla

    ' Definición de Columnas
    Public NUMERO_ As Integer
    Public NOMBRE_ As String


    Public Overrides Sub SetTable()
        Rows.Clear()

        Dim _r As DataRow
        _r = NewRow()
        _r("NUMERO") = NUMERO_
        _r("NOMBRE") = NOMBRE_

        Rows.Add(_r)
    End Sub

    ''' <summary>
    ''' With no row given, Rows(0) is read and handed back through r. An empty table makes that read
    ''' throw, and every error is passed on to the caller.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                r = Rows(0)
            End If

            NUMERO_ = NNInt32(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))

        Catch ex As Exception
            Throw
        End Try

    End Sub
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "ASIENTOSMODELOS"
        Columns.Add("NUMERO", Type.GetType("System.Int32"))
        Columns("NUMERO").AllowDBNull = False
        Columns.Add("NOMBRE", Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = False
        Columns("NOMBRE").MaxLength = 60
        NOMBRE_ = System.String.Empty

        Dim _pk() As DataColumn
        ReDim Preserve _pk(0)
        _pk(0) = Columns("NUMERO")
        Me.PrimaryKey = _pk

    End Sub
End Class
