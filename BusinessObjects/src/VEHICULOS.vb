' Stores one record of four columns, NUMERO, PATCHA, PATALO and DESCRI, moving it between public
' fields and a single-row table keyed on NUMERO. SetTable writes the fields as the table's only
' row, and SetProperty reads a row, or the table's first one, back into the fields.
Option Explicit On 

Public Class VEHICULOS

    Inherits Tabla

    Public NUMERO_ As Int16 ' Key - Int16 - Not Null
    Public PATCHA_ As String ' String(20) - Not Null
    Public PATALO_ As String ' String(20) - Not Null
    Public DESCRI_ As String ' String(40)

    Public Overrides Sub SetTable()
        ' Clearing before adding leaves one row; a PATCHA_ or PATALO_ over 20 characters fails
        ' during assignment and leaves the table empty.
        MyBase.Rows.Clear()
        Dim rTabla As DataRow = Me.NewRow
        rTabla.Item("NUMERO") = Me.NUMERO_
        rTabla.Item("PATCHA") = Me.PATCHA_
        rTabla.Item("PATALO") = Me.PATALO_
        rTabla.Item("DESCRI") = Me.DESCRI_
        MyBase.Rows.Add(rTabla)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' On an empty table Rows(0) throws, the Catch passes it on to the caller, and the
            ' fields keep their previous values.
            If r Is Nothing Then
                r = MyBase.Rows(0)
            End If
            ' Columns are read by name through the shared helper matching each field's type, so
            ' the row passed in must carry all four column names.
            Me.NUMERO_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r.Item("NUMERO"))
            Me.PATCHA_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("PATCHA"))
            Me.PATALO_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("PATALO"))
            Me.DESCRI_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("DESCRI"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "VEHICULOS"
        '
        Me.Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Me.Columns("NUMERO").AllowDBNull = False
        '
        Me.Columns.Add("PATCHA", System.Type.GetType("System.String"))
        Me.Columns("PATCHA").AllowDBNull = False
        Me.Columns("PATCHA").MaxLength = 20
        ' Not Null string fields start as empty strings, so a fresh instance passes the null check
        ' when SetTable adds its row.
        Me.PATCHA_ = ""
        '
        Me.Columns.Add("PATALO", System.Type.GetType("System.String"))
        Me.Columns("PATALO").AllowDBNull = False
        Me.Columns("PATALO").MaxLength = 20
        Me.PATALO_ = ""
        '
        Me.Columns.Add("DESCRI", System.Type.GetType("System.String"))
        Me.Columns("DESCRI").AllowDBNull = True
        Me.Columns("DESCRI").MaxLength = 40
        Me.DESCRI_ = ""
        '
        Dim pk(0) As DataColumn
        pk(0) = Me.Columns("NUMERO")
        Me.PrimaryKey = pk
    End Sub

End Class
