' Holds one row of DETCOMPXSTK that pairs a DETCOM value with a DETSTK value, the pair being the
' key. SetTable writes the two fields as the table's only row, and SetProperty reads a row, or the
' first one, back into them.
Imports System.Data
Imports System.Data.SqlClient
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Imports System
Imports BusinessObjects

Public Class DETCOMPXSTK
   Inherits Tabla

   Public DETCOM_ As Integer
   Public DETSTK_ As Integer

   Public Overrides Sub SetTable()
      Rows.Clear()
      Dim R As DataRow = NewRow
      R.Item("DETCOM") = DETCOM_
      R.Item("DETSTK") = DETSTK_
      Rows.Add(R)
   End Sub

   Public Overrides Sub SetProperty(Optional ByRef R As DataRow = Nothing)
      Try
         If R Is Nothing Then R = Rows(0)
         DETCOM_ = NNInt32(R.Item("DETCOM"))
         DETSTK_ = NNInt32(R.Item("DETSTK"))

      Catch ex As Exception
         Throw
      End Try
   End Sub 'Set property

   Public Sub New(Optional ByRef ENr As Entorno = Nothing)
      MyBase.New(ENr)

      TableName = "DETCOMPXSTK"

      Columns.Add("DETCOM", Type.GetType("System.Int32"))
      Columns("DETCOM").AllowDBNull = False
      Columns.Add("DETSTK", Type.GetType("System.Int32"))
      Columns("DETSTK").AllowDBNull = False
      Dim Cols(0) As DataColumn
      Cols(0) = Columns("DETCOM")
      ReDim Preserve Cols(1)
      Cols(1) = Columns("DETSTK")
      PrimaryKey = Cols

      ' DETCOM is tagged with NUMINT, the single-column key of DETCOMPXNOCONART, and DETSTK with
      ' NUMERO of DET_MOV_ARTICULOS.
      Columns("DETCOM").ExtendedProperties.Add("TF->DETCOMPXNOCONART", "NUMINT")
      Columns("DETSTK").ExtendedProperties.Add("TF->DET_MOV_ARTICULOS", "NUMERO")
   End Sub

End Class
