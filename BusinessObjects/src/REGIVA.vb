' Holds one REGIVA record both as public fields and as a single-row table whose schema the
' constructor builds, with NUMERO as the only primary key column. SetTable pushes the fields into
' the table, replacing whatever rows it held, and SetProperty pulls a row's values back into the
' fields. The two copies are not linked, so a caller must run SetTable after editing fields and
' SetProperty after the table is filled to keep them in step.
Option Strict Off
Option Explicit On 

Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class REGIVA
    Inherits Tabla

    Public NUMERO_ As Short
    Public NOMBRE_ As String
    Public DISIVA_ As Short
    Public CODABR_ As String
    Public IDENTI_ As Short


    ''' <summary>
    ''' Clearing first keeps the table at one row, so the primary key never meets a duplicate here;
    ''' a NOMBRE_ over 40 or a CODABR_ over 10 characters throws while the row is filled, leaving
    ''' the table already empty.
    ''' </summary>
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim NewDataRow As DataRow
        NewDataRow = NewRow()
        NewDataRow("NUMERO") = NUMERO_
        NewDataRow("NOMBRE") = NOMBRE_
        NewDataRow("DISIVA") = DISIVA_
        NewDataRow("CODABR") = CODABR_
        NewDataRow("IDENTI") = IDENTI_
        Rows.Add(NewDataRow)
    End Sub

    ''' <summary>
    ''' With no row given, reads Rows(0) and returns it through ByRef. Errors such as an empty
    ''' table are passed on to the caller, and fields after the failing one keep their old
    ''' values.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If (r Is Nothing) Then r = Rows(0)
            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
            DISIVA_ = NNInt16(r("DISIVA"))
            CODABR_ = NNString(r("CODABR"))
            IDENTI_ = NNInt16(r("IDENTI"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        Dim cc As DataColumn()

        TableName = "REGIVA"

        Me.Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False

        Me.Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = False
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        Me.Columns.Add("DISIVA", System.Type.GetType("System.Int16"))
        Columns("DISIVA").AllowDBNull = True

        Me.Columns.Add("CODABR", System.Type.GetType("System.String"))
        Columns("CODABR").AllowDBNull = True
        Columns("CODABR").MaxLength = 10
        CODABR_ = ""

        Me.Columns.Add("IDENTI", System.Type.GetType("System.Int16"))
        Columns("IDENTI").AllowDBNull = True

        ReDim Preserve cc(0)
        cc(0) = Columns("NUMERO")

        PrimaryKey = cc
    End Sub
End Class
