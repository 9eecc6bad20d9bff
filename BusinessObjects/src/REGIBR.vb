' Keeps one REGIBR record in five public fields and mirrors it in a single-row DataTable. The
' constructor sets the schema keyed on NUMERO, SetTable rebuilds the one row from the fields, and
' SetProperty copies a row back into them.
Option Strict On
Imports IBusinessObjects.IDataBase
Imports Comunes.Enter.Util.Comunes
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Public Class REGIBR
    Inherits Tabla
    Public NUMERO_ As Int16
    Public NOMBRE_ As String = ""
    Public MINIMO_ As Decimal
    Public ALICUO_ As Decimal
    Public CALNET_ As Int16

    Public Overrides Sub SetTable()
        ' Clear before Add leaves only this row. A NOMBRE_ over 100 characters throws afterwards,
        ' leaving the table empty.
        Rows.Clear()
        Dim Row As DataRow = NewRow()
        Row("NUMERO") = NUMERO_
        Row("NOMBRE") = NOMBRE_
        Row("MINIMO") = MINIMO_
        Row("ALICUO") = ALICUO_
        Row("CALNET") = CALNET_
        Rows.Add(Row)
    End Sub

    ''' <summary>
    ''' Reads Rows(0) when r is Nothing. Errors are passed to the caller and can leave the fields
    ''' partly updated.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' Because r is ByRef, a caller passing Nothing gets Rows(0) back in it.
            If r Is Nothing Then r = Rows(0)
            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
            MINIMO_ = NNDecimal(r("MINIMO"))
            ALICUO_ = NNDecimal(r("ALICUO"))
            CALNET_ = NNInt16(r("CALNET"))
        Catch ex As Exception
            ' Rethrows with the original stack trace.
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "REGIBR"

        Me.Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Me.Columns("NUMERO").AllowDBNull = False

        Me.Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        ' NOMBRE rejects DBNull. NOMBRE_ starts as an empty string, so a fresh instance still
        ' passes this check.
        Me.Columns("NOMBRE").AllowDBNull = False
        Me.Columns("NOMBRE").MaxLength = 100

        Me.Columns.Add("MINIMO", System.Type.GetType("System.Decimal"))
        Me.Columns("MINIMO").AllowDBNull = True

        Me.Columns.Add("ALICUO", System.Type.GetType("System.Decimal"))
        Me.Columns("ALICUO").AllowDBNull = True

        Me.Columns.Add("CALNET", System.Type.GetType("System.Int16"))
        Me.Columns("CALNET").AllowDBNull = True

        Dim PrimaryKeyColumns(0) As DataColumn
        PrimaryKeyColumns(0) = Me.Columns("NUMERO")
        Me.PrimaryKey = PrimaryKeyColumns

    End Sub
End Class
