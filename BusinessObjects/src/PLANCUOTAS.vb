Option Strict Off
Option Explicit On
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Imports System.Data

''' <summary>
''' Holds one PLANCUOTAS record as public fields ending in an underscore. SetTable copies the fields
''' into the table's single row, and SetProperty copies a row back into the fields. The two sides
''' match only right after one of those calls.
''' </summary>
Public Class PLANCUOTAS
    Inherits Tabla

    Public NUMINT_ As Int32
    Public ASIENT_ As Int32
    Public TOTAL_ As Decimal
    Public ENTREG_ As Decimal
    Public CUOTAS_ As Int16
    Public TASINT_ As Decimal
    Public OBSERV_ As String
    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.new(ENR)
        TableName = "PLANCUOTAS"
        Columns.Add("NUMINT", System.Type.GetType("System.Int32"))
        Columns.Item("NUMINT").AllowDBNull = False
        ' Stores the key "PK->GENERADOR" with the value "GEN_PLANCUOTAS" in NUMINT's extended
        ' properties. This class never reads that entry.
        Columns.Item("NUMINT").ExtendedProperties.Add("PK->GENERADOR", "GEN_PLANCUOTAS")
        Columns.Add("ASIENT", System.Type.GetType("System.Int32"))
        Columns.Item("ASIENT").AllowDBNull = False
        Columns.Add("TOTAL", System.Type.GetType("System.Decimal"))
        Columns.Item("TOTAL").AllowDBNull = True
        Columns.Add("ENTREG", System.Type.GetType("System.Decimal"))
        Columns.Item("ENTREG").AllowDBNull = True
        Columns.Add("CUOTAS", System.Type.GetType("System.Int16"))
        Columns.Item("CUOTAS").AllowDBNull = True
        Columns.Add("TASINT", System.Type.GetType("System.Decimal"))
        Columns.Item("TASINT").AllowDBNull = True
        Columns.Add("OBSERV", System.Type.GetType("System.String"))
        Columns.Item("OBSERV").AllowDBNull = True
        Columns.Item("OBSERV").MaxLength = 250
        ' Starting OBSERV_ as an empty string means SetTable writes "" when the caller never sets
        ' it. The numeric fields start at 0.
        OBSERV_ = ""
        Dim PrimaryKeys(0) As DataColumn
        PrimaryKeys(0) = Columns.Item("NUMINT")
        PrimaryKey = PrimaryKeys
        ' Tags ASIENT with "TF->MOVCONTABLES" and the value "ASIENT"; nothing in this class uses
        ' the tag.
        Columns.Item("ASIENT").ExtendedProperties.Add("TF->MOVCONTABLES", "ASIENT")
    End Sub
    Public Overrides Sub SetTable()
        ' Clearing first keeps exactly one row. A second call then replaces the row instead of
        ' adding another one that would clash on the NUMINT key.
        Rows.Clear()
        Dim r As DataRow = NewRow()
        r.Item("NUMINT") = NUMINT_
        r.Item("ASIENT") = ASIENT_
        r.Item("TOTAL") = TOTAL_
        r.Item("ENTREG") = ENTREG_
        r.Item("CUOTAS") = CUOTAS_
        r.Item("TASINT") = TASINT_
        r.Item("OBSERV") = OBSERV_
        Rows.Add(r)
    End Sub
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                ' With no row passed, row 0 is used, and because r is ByRef the caller's variable
                ' now refers to it. If the table is empty this throws, and the Catch passes the
                ' exception on unchanged.
                r = Rows.Item(0)
            End If
            NUMINT_ = NNInt32(r.Item("NUMINT"))
            ASIENT_ = NNInt32(r.Item("ASIENT"))
            TOTAL_ = NNDecimal(r.Item("TOTAL"))
            ENTREG_ = NNDecimal(r.Item("ENTREG"))
            CUOTAS_ = NNInt16(r.Item("CUOTAS"))
            TASINT_ = NNDecimal(r.Item("TASINT"))
            OBSERV_ = NNString(r.Item("OBSERV"))
        Catch ex As System.Exception
            Throw
        End Try
    End Sub
End Class
