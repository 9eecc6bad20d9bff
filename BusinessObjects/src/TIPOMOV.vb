' Holds one TIPOMOV record with a number, a name, two 12-character account strings and a CENCOS
' value, stored as a single-row DataTable mirrored by public fields. SetTable clears the table and
' writes the fields into one new row, and SetProperty reads a row back into the fields. The
' constructor sets types, lengths, non-null rules, the NUMERO key and tags that point three
' columns at other tables.
Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class TIPOMOV
    Inherits Tabla

    Public NUMERO_ As Int16
    Public NOMBRE_ As String
    Public CTAING_ As String
    Public CTAEGR_ As String
    Public CENCOS_ As Int16

    Public Overrides Sub SetTable()
        'Rutina que rellena la tabla
        Rows.Clear()
        ' Rows.Clear runs before any value is set, so a failure below leaves the table empty. For
        ' example, a 13-character CTAING_ exceeds MaxLength 12, and the assignment throws.
        Dim r As DataRow
        r = NewRow()
        r.Item("NUMERO") = Me.NUMERO_
        r.Item("NOMBRE") = Me.NOMBRE_
        r.Item("CTAING") = Me.CTAING_
        r.Item("CTAEGR") = Me.CTAEGR_
        r.Item("CENCOS") = Me.CENCOS_
        Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        'Rutina que rellena los campos
        Try
            If r Is Nothing Then
                ' With no row given, row 0 is used; an empty table throws to the caller,
                ' leaving the fields unchanged.
                r = Me.Rows(0)
            End If
            Me.NUMERO_ = NNInt16(r.Item("NUMERO"))
            Me.NOMBRE_ = NNString(r.Item("NOMBRE"))
            Me.CTAING_ = NNString(r.Item("CTAING"))
            Me.CTAEGR_ = NNString(r.Item("CTAEGR"))
            Me.CENCOS_ = NNInt16(r.Item("CENCOS"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "TIPOMOV"
        Me.Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Me.Columns("NUMERO").AllowDBNull = False
        Me.Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Me.Columns("NOMBRE").AllowDBNull = False
        Me.Columns("NOMBRE").MaxLength = 40
        ' The string fields start as empty strings, so a SetTable before they are assigned writes
        ' "" into their non-null columns.
        Me.NOMBRE_ = ""
        Me.Columns.Add("CTAING", System.Type.GetType("System.String"))
        Me.Columns("CTAING").AllowDBNull = False
        Me.Columns("CTAING").MaxLength = 12
        Me.CTAING_ = ""
        Me.Columns.Add("CTAEGR", System.Type.GetType("System.String"))
        Me.Columns("CTAEGR").AllowDBNull = False
        Me.Columns("CTAEGR").MaxLength = 12
        Me.CTAEGR_ = ""
        Me.Columns.Add("CENCOS", System.Type.GetType("System.Int16"))
        Me.Columns("CENCOS").AllowDBNull = False
        Dim c(0) As DataColumn
        c(0) = Me.Columns("NUMERO")
        Me.PrimaryKey = c
        ' CTAING and CTAEGR carry the same PLANCUENTAS/CUENTA tag; these extended properties are
        ' metadata only and add no constraint to the table.
        Me.Columns("CTAEGR").ExtendedProperties.Add("TF->PLANCUENTAS", "CUENTA")
        Me.Columns("CTAING").ExtendedProperties.Add("TF->PLANCUENTAS", "CUENTA")
        Me.Columns("CENCOS").ExtendedProperties.Add("TF->CENTROS_COSTO", "NUMERO")
    End Sub

End Class
