' Carries one record of twelve columns, mixing strings, Int16 numbers, a Decimal and a date,
' between public fields and a single-row table keyed on NUMERO. The constructor defines the schema
' and sets the string fields to empty. SetTable rebuilds the table as one row from the fields, and
' SetProperty reads a given row, or the table's first, back into them through helpers matched to
' each type.
Option Explicit On 

Public Class VENDEDORES

    Inherits Tabla

    Public NUMERO_ As Int16 ' Key - Int16 - Not Null
    Public NOMBRE_ As String ' String(40) - Not Null
    Public DESHAB_ As Int16 ' Int16
    Public FORMU1_ As String ' String(100)
    Public FORMU2_ As String ' String(100)
    ''' <summary>
    ''' FACTOR_ and FECING_ are value types like the Int16 fields: unset, they hold 0 and the
    ''' default date of 1 January of year 1, and SetTable writes those values rather than DBNull
    ''' even though their columns allow nulls.
    ''' </summary>
    Public FACTOR_ As Decimal ' Decimal
    Public USUARI_ As Int16 ' Int16
    Public CATEGO_ As String ' String(40)
    Public FECING_ As Date ' Date
    Public TAREA_ As String ' String(40)
    Public PRODUC_ As String ' String(100)
    Public ZONA_ As String ' String(40)

    Public Overrides Sub SetTable()
        ' Clearing first leaves the table with exactly this one row; a FORMU1_ over 100 characters
        ' or a NOMBRE_ over 40 throws during assignment and leaves the table empty.
        MyBase.Rows.Clear()
        Dim rTabla As DataRow = Me.NewRow
        rTabla.Item("NUMERO") = Me.NUMERO_
        rTabla.Item("NOMBRE") = Me.NOMBRE_
        rTabla.Item("DESHAB") = Me.DESHAB_
        rTabla.Item("FORMU1") = Me.FORMU1_
        rTabla.Item("FORMU2") = Me.FORMU2_
        rTabla.Item("FACTOR") = Me.FACTOR_
        rTabla.Item("USUARI") = Me.USUARI_
        rTabla.Item("CATEGO") = Me.CATEGO_
        rTabla.Item("FECING") = Me.FECING_
        rTabla.Item("TAREA") = Me.TAREA_
        rTabla.Item("PRODUC") = Me.PRODUC_
        rTabla.Item("ZONA") = Me.ZONA_
        MyBase.Rows.Add(rTabla)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        ' Failures are passed on to the caller, and fields set before the failing column keep
        ' their new values.
        Try
            ' Since r is ByRef, a variable passed as Nothing returns holding the table's first
            ' row, and an empty table throws here before any field changes.
            If r Is Nothing Then
                r = MyBase.Rows(0)
            End If
            Me.NUMERO_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r.Item("NUMERO"))
            Me.NOMBRE_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("NOMBRE"))
            Me.DESHAB_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r.Item("DESHAB"))
            Me.FORMU1_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("FORMU1"))
            Me.FORMU2_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("FORMU2"))
            ' FACTOR and FECING use the Decimal and DateTime helpers, matching their column types,
            ' while every other column uses the String or Int16 one.
            Me.FACTOR_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNDecimal(r.Item("FACTOR"))
            Me.USUARI_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNInt16(r.Item("USUARI"))
            Me.CATEGO_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("CATEGO"))
            Me.FECING_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNDateTime(r.Item("FECING"))
            Me.TAREA_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("TAREA"))
            Me.PRODUC_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("PRODUC"))
            Me.ZONA_ = Comunes.Enter.Util.Comunes.FuncionesComunes.NNString(r.Item("ZONA"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "VENDEDORES"
        '
        Me.Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Me.Columns("NUMERO").AllowDBNull = False
        '
        Me.Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Me.Columns("NOMBRE").AllowDBNull = False
        Me.Columns("NOMBRE").MaxLength = 40
        Me.NOMBRE_ = ""
        '
        Me.Columns.Add("DESHAB", System.Type.GetType("System.Int16"))
        Me.Columns("DESHAB").AllowDBNull = True
        '
        Me.Columns.Add("FORMU1", System.Type.GetType("System.String"))
        Me.Columns("FORMU1").AllowDBNull = True
        Me.Columns("FORMU1").MaxLength = 100
        Me.FORMU1_ = ""
        '
        Me.Columns.Add("FORMU2", System.Type.GetType("System.String"))
        Me.Columns("FORMU2").AllowDBNull = True
        Me.Columns("FORMU2").MaxLength = 100
        Me.FORMU2_ = ""
        '
        Me.Columns.Add("FACTOR", System.Type.GetType("System.Decimal"))
        Me.Columns("FACTOR").AllowDBNull = True
        '
        Me.Columns.Add("USUARI", System.Type.GetType("System.Int16"))
        Me.Columns("USUARI").AllowDBNull = True
        '
        Me.Columns.Add("CATEGO", System.Type.GetType("System.String"))
        Me.Columns("CATEGO").AllowDBNull = True
        Me.Columns("CATEGO").MaxLength = 40
        Me.CATEGO_ = ""
        '
        Me.Columns.Add("FECING", System.Type.GetType("System.DateTime"))
        Me.Columns("FECING").AllowDBNull = True
        '
        Me.Columns.Add("TAREA", System.Type.GetType("System.String"))
        Me.Columns("TAREA").AllowDBNull = True
        Me.Columns("TAREA").MaxLength = 40
        Me.TAREA_ = ""
        '
        Me.Columns.Add("PRODUC", System.Type.GetType("System.String"))
        Me.Columns("PRODUC").AllowDBNull = True
        Me.Columns("PRODUC").MaxLength = 100
        Me.PRODUC_ = ""
        '
        Me.Columns.Add("ZONA", System.Type.GetType("System.String"))
        Me.Columns("ZONA").AllowDBNull = True
        Me.Columns("ZONA").MaxLength = 40
        Me.ZONA_ = ""
        '
        Dim pk(0) As DataColumn
        ' NUMERO alone is the key, and no extended-property tags are added, so no column in this
        ' table names a target table.
        pk(0) = Me.Columns("NUMERO")
        Me.PrimaryKey = pk
    End Sub

End Class
