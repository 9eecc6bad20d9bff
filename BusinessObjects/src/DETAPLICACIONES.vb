' Holds a single row of DETAPLICACIONES, keyed by the pair ORIGEN and DESTIN, and mirrors its
' three columns in public fields. SetTable replaces the table's contents with a row built from the
' fields, and SetProperty copies a row, the first one by default, back into the fields.
Imports System.Data
Imports System.Data.SqlClient
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Imports System
Imports BusinessObjects

Public Class DETAPLICACIONES
   Inherits Tabla

   Public ORIGEN_ As Integer
   Public DESTIN_ As Integer
   Public MONTO_ As Decimal

   Public Overrides Sub SetTable()
      ' Clearing first means the table never holds more than this one row, so the two-column key
      ' cannot clash inside this table.
      Rows.Clear()
      Dim R As DataRow = NewRow
      R.Item("ORIGEN") = ORIGEN_
      R.Item("DESTIN") = DESTIN_
      R.Item("MONTO") = MONTO_
      Rows.Add(R)
   End Sub

   Public Overrides Sub SetProperty(Optional ByRef R As DataRow = Nothing)
      Try
         If R Is Nothing Then R = Rows(0)
         ORIGEN_ = NNInt32(R.Item("ORIGEN"))
         DESTIN_ = NNInt32(R.Item("DESTIN"))
         MONTO_ = NNDecimal(R.Item("MONTO"))
      Catch ex As Exception
         Throw
      End Try
   End Sub 'Set property

   Public Sub New(Optional ByRef ENr As Entorno = Nothing)
      MyBase.New(ENr)

      TableName = "DETAPLICACIONES"

      Columns.Add("ORIGEN", Type.GetType("System.Int32"))
      Columns("ORIGEN").AllowDBNull = False
      Columns.Add("DESTIN", Type.GetType("System.Int32"))
      Columns("DESTIN").AllowDBNull = False
      Columns.Add("MONTO", Type.GetType("System.Decimal"))
      Columns("MONTO").AllowDBNull = False
      Dim Cols(0) As DataColumn
      Cols(0) = Columns("ORIGEN")
      ReDim Preserve Cols(1)
      Cols(1) = Columns("DESTIN")
      PrimaryKey = Cols

      ' Both key columns get the same tag, added once per instance here; adding an existing key to
      ' ExtendedProperties again would throw.
      Columns("DESTIN").ExtendedProperties.Add("TF->MOVCONTABLES", "ASIENT")
      Columns("ORIGEN").ExtendedProperties.Add("TF->MOVCONTABLES", "ASIENT")
   End Sub

End Class
