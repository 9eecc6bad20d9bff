' Holds one row of DETCALIDADOR with a single-column key, NUMERO, and mirrors its five columns in
' public fields. SetTable rebuilds the table as that one row from the fields. SetProperty reads a
' row, the first by default, back into the fields, and that default read throws on an empty table.
Imports System.Data
Imports System.Data.SqlClient
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Imports System
Imports BusinessObjects

Public Class DETCALIDADOR
   Inherits Tabla

   Public NUMERO_ As Integer
   Public ORDREP_ As Integer
   Public NOMBRE_ As String =""
   Public CHEKEA_ As Int16
   Public DESCRI_ As String =""

   Public Overrides Sub SetTable()
      Rows.Clear()
      Dim R As DataRow = NewRow
      R.Item("NUMERO") = NUMERO_
      R.Item("ORDREP") = ORDREP_
      R.Item("NOMBRE") = NOMBRE_
      R.Item("CHEKEA") = CHEKEA_
      ' DESCRI may be up to 250 characters and NOMBRE up to 40. A longer value makes its
      ' assignment throw after the table has already been cleared.
      R.Item("DESCRI") = DESCRI_
      Rows.Add(R)
   End Sub

   Public Overrides Sub SetProperty(Optional ByRef R As DataRow = Nothing)
      Try
         If R Is Nothing Then R = Rows(0)
         NUMERO_ = NNInt32(R.Item("NUMERO"))
         ORDREP_ = NNInt32(R.Item("ORDREP"))
         NOMBRE_ = NNString(R.Item("NOMBRE"))
         CHEKEA_ = NNInt16(R.Item("CHEKEA"))
         DESCRI_ = NNString(R.Item("DESCRI"))
      Catch ex As Exception
         Throw
      End Try
   End Sub 'Set property

   Public Sub New(Optional ByRef ENr As Entorno = Nothing)
      MyBase.New(ENr)

      TableName = "DETCALIDADOR"

      Columns.Add("NUMERO", Type.GetType("System.Int32"))
      Columns("NUMERO").AllowDBNull = False
      ' NUMERO is the only column tagged PK->GENERADOR; the other tag in this class, on ORDREP,
      ' uses the TF-> form.
      Columns("NUMERO").ExtendedProperties.Add("PK->GENERADOR","GEN_DET_CHKCALIDAD")
      Columns.Add("ORDREP", Type.GetType("System.Int32"))
      Columns("ORDREP").AllowDBNull = True
      Columns.Add("NOMBRE", Type.GetType("System.String"))
      Columns("NOMBRE").AllowDBNull = True
      Columns("NOMBRE").MaxLength = 40
      Columns.Add("CHEKEA", Type.GetType("System.Int16"))
      Columns("CHEKEA").AllowDBNull = True
      Columns.Add("DESCRI", Type.GetType("System.String"))
      Columns("DESCRI").AllowDBNull = True
      Columns("DESCRI").MaxLength = 250
      Dim Cols(0) As DataColumn
      Cols(0) = Columns("NUMERO")
      PrimaryKey = Cols

      Columns("ORDREP").ExtendedProperties.Add("TF->ORDEN_REPARACION", "NUMERO")
   End Sub

End Class
