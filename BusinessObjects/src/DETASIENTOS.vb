' Holds one row of DETASIENTOS, identified by NUMERO plus REGLON, and mirrors its eight columns in
' public fields. The constructor defines the schema and the key. SetTable writes the fields into a
' fresh single row, and SetProperty reads a row, the first by default, back into the fields.
' CUENTA, NUMERO and CENCOS carry tags naming other tables.
Imports System.Data
Imports System.Data.SqlClient
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Imports System
Imports BusinessObjects

Public Class DETASIENTOS
   Inherits Tabla

   Public NUMERO_ As Integer
   Public REGLON_ As Int16
   Public CUENTA_ As String =""
   Public TIPO_ As String =""
   Public MONTO_ As Decimal
   Public OBSERV_ As String =""
   Public CENCOS_ As Int16
   Public TASA_ As Decimal

   Public Overrides Sub SetTable()
      ' Rows are cleared before the new row is filled. If an assignment below fails, for example a
      ' 13-character CUENTA_ against the 12-character limit, the table is left empty.
      Rows.Clear()
      Dim R As DataRow = NewRow
      R.Item("NUMERO") = NUMERO_
      R.Item("REGLON") = REGLON_
      R.Item("CUENTA") = CUENTA_
      R.Item("TIPO") = TIPO_
      R.Item("MONTO") = MONTO_
      R.Item("OBSERV") = OBSERV_
      R.Item("CENCOS") = CENCOS_
      ' TASA_ is a Decimal and always holds a number, so a row built here never has DBNull in
      ' TASA, even though the column allows it.
      R.Item("TASA") = TASA_
      Rows.Add(R)
   End Sub

   Public Overrides Sub SetProperty(Optional ByRef R As DataRow = Nothing)
      Try
         ' R is ByRef, so a variable holding Nothing comes back pointing at Rows(0). On an empty
         ' table this line fails before any field changes, and the error goes to the caller.
         If R Is Nothing Then R = Rows(0)
         NUMERO_ = NNInt32(R.Item("NUMERO"))
         REGLON_ = NNInt16(R.Item("REGLON"))
         CUENTA_ = NNString(R.Item("CUENTA"))
         TIPO_ = NNString(R.Item("TIPO"))
         MONTO_ = NNDecimal(R.Item("MONTO"))
         OBSERV_ = NNString(R.Item("OBSERV"))
         CENCOS_ = NNInt16(R.Item("CENCOS"))
         TASA_ = NNDecimal(R.Item("TASA"))
      Catch ex As Exception
         Throw
      End Try
   End Sub 'Set property

   Public Sub New(Optional ByRef ENr As Entorno = Nothing)
      MyBase.New(ENr)

      TableName = "DETASIENTOS"

      Columns.Add("NUMERO", Type.GetType("System.Int32"))
      Columns("NUMERO").AllowDBNull = False
      Columns.Add("REGLON", Type.GetType("System.Int16"))
      Columns("REGLON").AllowDBNull = False
      Columns.Add("CUENTA", Type.GetType("System.String"))
      Columns("CUENTA").AllowDBNull = False
      Columns("CUENTA").MaxLength = 12
      Columns.Add("TIPO", Type.GetType("System.String"))
      Columns("TIPO").AllowDBNull = False
      Columns("TIPO").MaxLength = 1
      Columns.Add("MONTO", Type.GetType("System.Decimal"))
      Columns("MONTO").AllowDBNull = False
      Columns.Add("OBSERV", Type.GetType("System.String"))
      Columns("OBSERV").AllowDBNull = True
      Columns("OBSERV").MaxLength = 50
      Columns.Add("CENCOS", Type.GetType("System.Int16"))
      Columns("CENCOS").AllowDBNull = False
      Columns.Add("TASA", Type.GetType("System.Decimal"))
      Columns("TASA").AllowDBNull = True
      ' Cols starts with one slot and is grown to two, giving the composite key NUMERO plus
      ' REGLON. Making them the key also requires the pair to be unique in the table.
      Dim Cols(0) As DataColumn
      Cols(0) = Columns("NUMERO")
      ReDim Preserve Cols(1)
      Cols(1) = Columns("REGLON")
      PrimaryKey = Cols

      Columns("CUENTA").ExtendedProperties.Add("TF->PLANCUENTAS", "CUENTA")
      Columns("NUMERO").ExtendedProperties.Add("TF->ASIENTOS", "NUMERO")
      Columns("CENCOS").ExtendedProperties.Add("TF->CENTROS_COSTO", "NUMERO")
   End Sub

End Class
