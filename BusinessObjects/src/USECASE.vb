' Moves one record of fourteen columns between public fields and a single-row table whose schema
' the constructor builds: column types, nullability, string lengths, a primary key on CODIGO and
' two extended-property tags. SetTable copies the fields into a fresh row that replaces whatever
' the table held. SetProperty copies a row back into the fields, taking the table's first row when
' none is passed. All three members use the same column names, so a renamed column must change in
' all three places.
Option Explicit On 

Public Class USECASE

    Inherits Tabla

    ''' <summary>
    ''' String fields start as empty strings in the constructor, so SetTable writes "" rather than a
    ''' missing value to the Not Null columns on a fresh instance.
    ''' </summary>
    Public CODIGO_ As String ' Key - String(10) - Not Null
    Public DESCRI_ As String ' String(40) - Not Null
    ''' <summary>
    ''' Int16 fields are value types that start at 0, so SetTable always writes a number and the
    ''' nullable BLOQUE, ESNODO and OCULTA columns never receive DBNull from it.
    ''' </summary>
    Public BLOQUE_ As Int16 ' Int16
    Public RAMA_ As String ' String(20) - Not Null
    Public LABEL_ As String ' String(40)
    Public ESNODO_ As Int16 ' Int16
    Public NODO_ As String ' String(10) - Not Null
    Public FORMUL_ As String ' String(40)
    Public PARAME_ As String ' String(250)
    Public IMAGE1_ As String ' String(40)
    Public IMAGE2_ As String ' String(40)
    Public OCULTA_ As Int16 ' Int16
    Public WEBMNU_ As String ' String(40)
    Public WEBURL_ As String ' String(100)

    Public Overrides Sub SetTable()
        ' Clearing before the row is built leaves exactly one row after a successful call; if an
        ' assignment below throws, for example a 41-character DESCRI_ against its MaxLength of 40,
        ' the table stays empty because the row is only added at the end.
        MyBase.Rows.Clear()
        Dim rTabla As DataRow = Me.NewRow
        rTabla.Item("CODIGO") = Me.CODIGO_
        rTabla.Item("DESCRI") = Me.DESCRI_
        rTabla.Item("BLOQUE") = Me.BLOQUE_
        rTabla.Item("RAMA") = Me.RAMA_
        rTabla.Item("LABEL") = Me.LABEL_
        rTabla.Item("ESNODO") = Me.ESNODO_
        rTabla.Item("NODO") = Me.NODO_
        rTabla.Item("FORMUL") = Me.FORMUL_
        rTabla.Item("PARAME") = Me.PARAME_
        rTabla.Item("IMAGE1") = Me.IMAGE1_
        rTabla.Item("IMAGE2") = Me.IMAGE2_
        rTabla.Item("OCULTA") = Me.OCULTA_
        rTabla.Item("WEBMNU") = Me.WEBMNU_
        rTabla.Item("WEBURL") = Me.WEBURL_
        ' Not Null and primary-key rules are checked as the row is added, and with the table just
        ' cleared no duplicate CODIGO can arise here.
        MyBase.Rows.Add(rTabla)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        ' Any exception is passed on to the caller. Fields assigned before the failure keep their new
        ' values and the rest keep their old ones.
        Try
            ' Because r is ByRef, a caller that passes a variable holding Nothing gets it back
            ' pointing at the table's first row.
            If r Is Nothing Then
                r = MyBase.Rows(0)
            End If
            ' Each column is read by name through the FuncionesComunes helper matching the field's
            ' type, so a row lacking any of these column names makes r.Item throw at that column.
            Me.CODIGO_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("CODIGO"))
            Me.DESCRI_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("DESCRI"))
            Me.BLOQUE_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r.Item("BLOQUE"))
            Me.RAMA_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("RAMA"))
            Me.LABEL_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("LABEL"))
            Me.ESNODO_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r.Item("ESNODO"))
            Me.NODO_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("NODO"))
            Me.FORMUL_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("FORMUL"))
            Me.PARAME_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("PARAME"))
            Me.IMAGE1_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("IMAGE1"))
            Me.IMAGE2_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("IMAGE2"))
            Me.OCULTA_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r.Item("OCULTA"))
            Me.WEBMNU_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("WEBMNU"))
            Me.WEBURL_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("WEBURL"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "USECASE"
        '
        Me.Columns.Add("CODIGO", System.Type.GetType("System.String"))
        Me.Columns("CODIGO").AllowDBNull = False
        Me.Columns("CODIGO").MaxLength = 10
        Me.CODIGO_ = ""
        '
        Me.Columns.Add("DESCRI", System.Type.GetType("System.String"))
        Me.Columns("DESCRI").AllowDBNull = False
        Me.Columns("DESCRI").MaxLength = 40
        Me.DESCRI_ = ""
        '
        Me.Columns.Add("BLOQUE", System.Type.GetType("System.Int16"))
        Me.Columns("BLOQUE").AllowDBNull = True
        '
        Me.Columns.Add("RAMA", System.Type.GetType("System.String"))
        Me.Columns("RAMA").AllowDBNull = False
        Me.Columns("RAMA").MaxLength = 20
        Me.RAMA_ = ""
        '
        Me.Columns.Add("LABEL", System.Type.GetType("System.String"))
        Me.Columns("LABEL").AllowDBNull = True
        Me.Columns("LABEL").MaxLength = 40
        Me.LABEL_ = ""
        '
        Me.Columns.Add("ESNODO", System.Type.GetType("System.Int16"))
        Me.Columns("ESNODO").AllowDBNull = True
        '
        Me.Columns.Add("NODO", System.Type.GetType("System.String"))
        Me.Columns("NODO").AllowDBNull = False
        Me.Columns("NODO").MaxLength = 10
        Me.NODO_ = ""
        '
        Me.Columns.Add("FORMUL", System.Type.GetType("System.String"))
        Me.Columns("FORMUL").AllowDBNull = True
        Me.Columns("FORMUL").MaxLength = 40
        Me.FORMUL_ = ""
        '
        Me.Columns.Add("PARAME", System.Type.GetType("System.String"))
        Me.Columns("PARAME").AllowDBNull = True
        Me.Columns("PARAME").MaxLength = 250
        Me.PARAME_ = ""
        '
        Me.Columns.Add("IMAGE1", System.Type.GetType("System.String"))
        Me.Columns("IMAGE1").AllowDBNull = True
        Me.Columns("IMAGE1").MaxLength = 40
        Me.IMAGE1_ = ""
        '
        Me.Columns.Add("IMAGE2", System.Type.GetType("System.String"))
        Me.Columns("IMAGE2").AllowDBNull = True
        Me.Columns("IMAGE2").MaxLength = 40
        Me.IMAGE2_ = ""
        '
        Me.Columns.Add("OCULTA", System.Type.GetType("System.Int16"))
        Me.Columns("OCULTA").AllowDBNull = True
        '
        Me.Columns.Add("WEBMNU", System.Type.GetType("System.String"))
        Me.Columns("WEBMNU").AllowDBNull = True
        Me.Columns("WEBMNU").MaxLength = 40
        Me.WEBMNU_ = ""
        '
        Me.Columns.Add("WEBURL", System.Type.GetType("System.String"))
        Me.Columns("WEBURL").AllowDBNull = True
        Me.Columns("WEBURL").MaxLength = 100
        Me.WEBURL_ = ""
        '
        Dim pk(0) As DataColumn
        ' A one-element key array makes CODIGO alone the key, and setting PrimaryKey makes it
        ' unique and non-null for every row in this table.
        pk(0) = Me.Columns("CODIGO")
        Me.PrimaryKey = pk
        ' NODO is tagged with a key naming USECASE and the value CODIGO, pointing at this same
        ' table's key column, so one record can name another of its own kind; the tags are
        ' metadata only and nothing in this class reads or enforces them.
        Me.Columns("NODO").ExtendedProperties.Add("TF->USECASE", "CODIGO")
        ' RAMA is tagged the same way, with ARBOL as the named table and CODIGO as its column.
        Me.Columns("RAMA").ExtendedProperties.Add("TF->ARBOL", "CODIGO")
        '
    End Sub

End Class
