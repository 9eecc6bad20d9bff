Option Strict Off
Option Explicit On
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Imports System.Data

''' <summary>
''' Holds one PLANTRAN record, a row keyed by the Int16 NUMERO. The public fields are the working
''' copy: SetTable writes them into a freshly cleared single-row table, and SetProperty reads them
''' back from any row whose columns match this layout.
''' </summary>
Public Class PLANTRAN
    Inherits Tabla

    Public NUMERO_ As Int16
    Public TABLA_ As String
    Public PRESUP_ As Int16
    Public CODIGO_ As String
    Public DESTIN_ As Int16
    Public ACCION_ As String
    Public FORANE_ As Int16
    Public PARADO_ As Int16
    Public DESCRI_ As String
    Public PTOVTA_ As Int16
    Public FECNOV_ As System.DateTime
    Public OBSERV_ As String
    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.new(ENR)
        TableName = "PLANTRAN"
        Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Columns.Item("NUMERO").AllowDBNull = False
        Columns.Add("TABLA", System.Type.GetType("System.String"))
        Columns.Item("TABLA").AllowDBNull = True
        ' The MaxLength limits of 20, 20, 10 and 40 on TABLA, CODIGO, ACCION and DESCRI are
        ' enforced by the DataColumn. For example, a 21-character TABLA_ makes SetTable throw when
        ' the value is assigned, so callers must trim longer text first.
        Columns.Item("TABLA").MaxLength = 20
        TABLA_ = ""
        Columns.Add("PRESUP", System.Type.GetType("System.Int16"))
        Columns.Item("PRESUP").AllowDBNull = True
        Columns.Add("CODIGO", System.Type.GetType("System.String"))
        Columns.Item("CODIGO").AllowDBNull = True
        Columns.Item("CODIGO").MaxLength = 20
        CODIGO_ = ""
        Columns.Add("DESTIN", System.Type.GetType("System.Int16"))
        Columns.Item("DESTIN").AllowDBNull = True
        Columns.Add("ACCION", System.Type.GetType("System.String"))
        Columns.Item("ACCION").AllowDBNull = True
        Columns.Item("ACCION").MaxLength = 10
        ACCION_ = ""
        Columns.Add("FORANE", System.Type.GetType("System.Int16"))
        Columns.Item("FORANE").AllowDBNull = True
        Columns.Add("PARADO", System.Type.GetType("System.Int16"))
        Columns.Item("PARADO").AllowDBNull = True
        Columns.Add("DESCRI", System.Type.GetType("System.String"))
        Columns.Item("DESCRI").AllowDBNull = True
        Columns.Item("DESCRI").MaxLength = 40
        DESCRI_ = ""
        Columns.Add("PTOVTA", System.Type.GetType("System.Int16"))
        Columns.Item("PTOVTA").AllowDBNull = True
        Columns.Add("FECNOV", System.Type.GetType("System.DateTime"))
        Columns.Item("FECNOV").AllowDBNull = True
        Columns.Add("OBSERV", System.Type.GetType("System.String"))
        Columns.Item("OBSERV").AllowDBNull = True
        ' OBSERV's limit is Int32.MaxValue, so in practice any length of text is accepted here,
        ' unlike the other string columns.
        Columns.Item("OBSERV").MaxLength = Int32.MaxValue
        ' The string fields all start as "" so that SetTable can run on a newly built object
        ' without extra setup.
        OBSERV_ = ""
        Dim PrimaryKeys(0) As DataColumn
        PrimaryKeys(0) = Columns.Item("NUMERO")
        PrimaryKey = PrimaryKeys
        ' Marks DESTIN with "TF->DESTINOS_TRAN" and the value "NUMERO". This class only stores the
        ' entry and never checks it.
        Columns.Item("DESTIN").ExtendedProperties.Add("TF->DESTINOS_TRAN", "NUMERO")
    End Sub
    Public Overrides Sub SetTable()
        ' Clearing before the add makes SetTable idempotent. Calling it twice leaves one row
        ' carrying the latest field values, not a duplicate NUMERO.
        Rows.Clear()
        Dim r As DataRow = NewRow()
        r.Item("NUMERO") = NUMERO_
        r.Item("TABLA") = TABLA_
        r.Item("PRESUP") = PRESUP_
        r.Item("CODIGO") = CODIGO_
        r.Item("DESTIN") = DESTIN_
        r.Item("ACCION") = ACCION_
        r.Item("FORANE") = FORANE_
        r.Item("PARADO") = PARADO_
        r.Item("DESCRI") = DESCRI_
        r.Item("PTOVTA") = PTOVTA_
        ' An unset FECNOV_ holds DateTime.MinValue, and that value is written instead of DBNull.
        r.Item("FECNOV") = FECNOV_
        r.Item("OBSERV") = OBSERV_
        Rows.Add(r)
    End Sub
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                ' A missing r falls back to row 0 and is returned to the caller through ByRef. On
                ' an empty table the lookup fails and the error propagates unchanged.
                r = Rows.Item(0)
            End If
            NUMERO_ = NNInt16(r.Item("NUMERO"))
            TABLA_ = NNString(r.Item("TABLA"))
            PRESUP_ = NNInt16(r.Item("PRESUP"))
            CODIGO_ = NNString(r.Item("CODIGO"))
            DESTIN_ = NNInt16(r.Item("DESTIN"))
            ACCION_ = NNString(r.Item("ACCION"))
            FORANE_ = NNInt16(r.Item("FORANE"))
            PARADO_ = NNInt16(r.Item("PARADO"))
            DESCRI_ = NNString(r.Item("DESCRI"))
            PTOVTA_ = NNInt16(r.Item("PTOVTA"))
            FECNOV_ = NNDateTime(r.Item("FECNOV"))
            OBSERV_ = NNString(r.Item("OBSERV"))
        Catch ex As System.Exception
            Throw
        End Try
    End Sub
End Class
