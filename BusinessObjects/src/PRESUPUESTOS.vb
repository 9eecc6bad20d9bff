Option Strict Off
Option Explicit On
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Imports System.Data

''' <summary>
''' Holds one PRESUPUESTOS record keyed by NUMERO, with two dates, a state, a project, two decimal
''' coefficients and an account. SetTable replaces the table's only row with the field values, and
''' SetProperty loads the fields back. Change the fields and then call SetTable before the row is
''' read elsewhere.
''' </summary>
Public Class PRESUPUESTOS
    Inherits Tabla

    Public NUMERO_ As Int32
    Public FECHA_ As System.DateTime
    Public ESTADO_ As Int16
    Public PROYEC_ As Int32
    Public COEFIJ_ As Decimal
    Public COEUTI_ As Decimal
    Public FEULMO_ As System.DateTime
    Public CUENTA_ As Int32
    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.new(ENR)
        TableName = "PRESUPUESTOS"
        Columns.Add("NUMERO", System.Type.GetType("System.Int32"))
        Columns.Item("NUMERO").AllowDBNull = False
        Columns.Add("FECHA", System.Type.GetType("System.DateTime"))
        Columns.Item("FECHA").AllowDBNull = True
        Columns.Add("ESTADO", System.Type.GetType("System.Int16"))
        Columns.Item("ESTADO").AllowDBNull = True
        Columns.Add("PROYEC", System.Type.GetType("System.Int32"))
        Columns.Item("PROYEC").AllowDBNull = True
        Columns.Add("COEFIJ", System.Type.GetType("System.Decimal"))
        Columns.Item("COEFIJ").AllowDBNull = True
        Columns.Add("COEUTI", System.Type.GetType("System.Decimal"))
        Columns.Item("COEUTI").AllowDBNull = True
        Columns.Add("FEULMO", System.Type.GetType("System.DateTime"))
        Columns.Item("FEULMO").AllowDBNull = True
        Columns.Add("CUENTA", System.Type.GetType("System.Int32"))
        Columns.Item("CUENTA").AllowDBNull = True
        Dim PrimaryKeys(0) As DataColumn
        PrimaryKeys(0) = Columns.Item("NUMERO")
        PrimaryKey = PrimaryKeys
        ' Only PROYEC gets a "TF->" entry, naming PROYECTOSOBRAS.NUMERO. CUENTA has no such entry,
        ' although it is also an Int32.
        Columns.Item("PROYEC").ExtendedProperties.Add("TF->PROYECTOSOBRAS", "NUMERO")
    End Sub
    Public Overrides Sub SetTable()
        ' Clearing keeps one row at a time, so each call overwrites rather than adding rows keyed
        ' by NUMERO.
        Rows.Clear()
        Dim r As DataRow = NewRow()
        r.Item("NUMERO") = NUMERO_
        r.Item("FECHA") = FECHA_
        r.Item("ESTADO") = ESTADO_
        r.Item("PROYEC") = PROYEC_
        r.Item("COEFIJ") = COEFIJ_
        r.Item("COEUTI") = COEUTI_
        ' FECHA_ and FEULMO_ are value-type dates. Unset ones are stored as DateTime.MinValue, not
        ' DBNull, and COEFIJ_ and COEUTI_ default to 0.
        r.Item("FEULMO") = FEULMO_
        r.Item("CUENTA") = CUENTA_
        Rows.Add(r)
    End Sub
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                ' If r is omitted, row 0 is used and returned to the caller through ByRef. An
                ' empty table makes this throw, and the Catch rethrows it unchanged.
                r = Rows.Item(0)
            End If
            NUMERO_ = NNInt32(r.Item("NUMERO"))
            FECHA_ = NNDateTime(r.Item("FECHA"))
            ESTADO_ = NNInt16(r.Item("ESTADO"))
            PROYEC_ = NNInt32(r.Item("PROYEC"))
            COEFIJ_ = NNDecimal(r.Item("COEFIJ"))
            COEUTI_ = NNDecimal(r.Item("COEUTI"))
            FEULMO_ = NNDateTime(r.Item("FEULMO"))
            CUENTA_ = NNInt32(r.Item("CUENTA"))
        Catch ex As System.Exception
            Throw
        End Try
    End Sub
End Class
