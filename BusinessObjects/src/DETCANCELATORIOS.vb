' Holds one row of DETCANCELATORIOS whose three integer columns together form the key. The
' constructor builds the schema, and SetTable writes the three fields as the table's only row.
' SetProperty copies a row, or the first row when none is given, back into the fields.
Imports System.Data
Imports System.Data.SqlClient
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Imports System
Imports BusinessObjects

Public Class DETCANCELATORIOS
   Inherits Tabla

   Public NUMINT_ As Integer
   Public ORIGEN_ As Integer
   Public DESTIN_ As Integer

   Public Overrides Sub SetTable()
      Rows.Clear()
      Dim R As DataRow = NewRow
      R.Item("NUMINT") = NUMINT_
      R.Item("ORIGEN") = ORIGEN_
      R.Item("DESTIN") = DESTIN_
      Rows.Add(R)
   End Sub

   Public Overrides Sub SetProperty(Optional ByRef R As DataRow = Nothing)
      Try
         If R Is Nothing Then R = Rows(0)
         NUMINT_ = NNInt32(R.Item("NUMINT"))
         ORIGEN_ = NNInt32(R.Item("ORIGEN"))
         DESTIN_ = NNInt32(R.Item("DESTIN"))
      Catch ex As Exception
         Throw

      End Try
   End Sub 'Set property

   Public Sub New(Optional ByRef ENr As Entorno = Nothing)
      MyBase.New(ENr)

      TableName = "DETCANCELATORIOS"

      Columns.Add("NUMINT", Type.GetType("System.Int32"))
      Columns("NUMINT").AllowDBNull = False
      Columns.Add("ORIGEN", Type.GetType("System.Int32"))
      Columns("ORIGEN").AllowDBNull = False
      Columns.Add("DESTIN", Type.GetType("System.Int32"))
      Columns("DESTIN").AllowDBNull = False
      Dim Cols(0) As DataColumn
      Cols(0) = Columns("NUMINT")
      ReDim Preserve Cols(1)
      Cols(1) = Columns("ORIGEN")
      ' The array is grown a second time so the key covers NUMINT, ORIGEN and DESTIN; only the
      ' full triple has to be unique.
      ReDim Preserve Cols(2)
      Cols(2) = Columns("DESTIN")
      PrimaryKey = Cols

      ' ORIGEN and DESTIN are tagged with DETAPLICACIONES, whose own key is that same ORIGEN and
      ' DESTIN pair.
      Columns("ORIGEN").ExtendedProperties.Add("TF->DETAPLICACIONES", "ORIGEN")
      Columns("DESTIN").ExtendedProperties.Add("TF->DETAPLICACIONES", "DESTIN")
      Columns("NUMINT").ExtendedProperties.Add("TF->CANCELATORIOS", "NUMINT")
   End Sub

End Class
