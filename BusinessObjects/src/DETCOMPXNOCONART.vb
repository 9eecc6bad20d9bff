' Holds one row of DETCOMPXNOCONART, keyed by NUMINT alone, with eleven columns mirrored in public
' fields. SetTable replaces the table's contents with a row made from the fields, and SetProperty
' fills the fields from a row, the first by default. Every column but NUMINT accepts DBNull, and
' NUMERO, NUMPRO and CODINS carry tags naming other tables.
Imports System.Data
Imports System.Data.SqlClient
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Imports System
Imports BusinessObjects

Public Class DETCOMPXNOCONART
   Inherits Tabla

   Public NUMINT_ As Integer
   Public NUMERO_ As Integer
   Public NUMPRO_ As Int16
   Public CODINS_ As String =""
   Public CANTID_ As Decimal
   Public PRELIS_ As Decimal
   Public COSREP_ As Decimal
   Public PORIVA_ As Decimal
   Public OPCION_ As Int16
   Public CONOPC_ As Int16
   Public CANUNI_ As Decimal

   Public Overrides Sub SetTable()
      ' Clearing comes first, so a CODINS_ over 20 characters makes its assignment below throw and
      ' leaves the table empty rather than holding the old row.
      Rows.Clear()
      Dim R As DataRow = NewRow
      R.Item("NUMINT") = NUMINT_
      R.Item("NUMERO") = NUMERO_
      R.Item("NUMPRO") = NUMPRO_
      R.Item("CODINS") = CODINS_
      ' The Decimal and Int16 fields always hold a number, so a field never assigned gives 0 here,
      ' not DBNull, even though all of these columns allow DBNull.
      R.Item("CANTID") = CANTID_
      R.Item("PRELIS") = PRELIS_
      R.Item("COSREP") = COSREP_
      R.Item("PORIVA") = PORIVA_
      R.Item("OPCION") = OPCION_
      R.Item("CONOPC") = CONOPC_
      R.Item("CANUNI") = CANUNI_
      Rows.Add(R)
   End Sub

   ''' <summary>
   ''' Fields are read in column order. If a read fails midway, the fields before it keep their new
   ''' values, the later ones keep their old values, and the error reaches the caller.
   ''' </summary>
   Public Overrides Sub SetProperty(Optional ByRef R As DataRow = Nothing)
      Try
         ' When R is Nothing, the ByRef argument is pointed at Rows(0), so the caller's variable
         ' sees which row was read. On an empty table this throws before any field changes.
         If R Is Nothing Then R = Rows(0)
         NUMINT_ = NNInt32(R.Item("NUMINT"))
         NUMERO_ = NNInt32(R.Item("NUMERO"))
         NUMPRO_ = NNInt16(R.Item("NUMPRO"))
         CODINS_ = NNString(R.Item("CODINS"))
         CANTID_ = NNDecimal(R.Item("CANTID"))
         PRELIS_ = NNDecimal(R.Item("PRELIS"))
         COSREP_ = NNDecimal(R.Item("COSREP"))
         PORIVA_ = NNDecimal(R.Item("PORIVA"))
         OPCION_ = NNInt16(R.Item("OPCION"))
         CONOPC_ = NNInt16(R.Item("CONOPC"))
         CANUNI_ = NNDecimal(R.Item("CANUNI"))
      Catch ex As Exception
         Throw
      End Try
   End Sub 'Set property

   Public Sub New(Optional ByRef ENr As Entorno = Nothing)
      MyBase.New(ENr)

      TableName = "DETCOMPXNOCONART"

      Columns.Add("NUMINT", Type.GetType("System.Int32"))
      Columns("NUMINT").AllowDBNull = False
      Columns.Add("NUMERO", Type.GetType("System.Int32"))
      Columns("NUMERO").AllowDBNull = True
      Columns.Add("NUMPRO", Type.GetType("System.Int16"))
      Columns("NUMPRO").AllowDBNull = True
      Columns.Add("CODINS", Type.GetType("System.String"))
      Columns("CODINS").AllowDBNull = True
      Columns("CODINS").MaxLength = 20
      Columns.Add("CANTID", Type.GetType("System.Decimal"))
      Columns("CANTID").AllowDBNull = True
      Columns.Add("PRELIS", Type.GetType("System.Decimal"))
      Columns("PRELIS").AllowDBNull = True
      Columns.Add("COSREP", Type.GetType("System.Decimal"))
      Columns("COSREP").AllowDBNull = True
      Columns.Add("PORIVA", Type.GetType("System.Decimal"))
      Columns("PORIVA").AllowDBNull = True
      Columns.Add("OPCION", Type.GetType("System.Int16"))
      Columns("OPCION").AllowDBNull = True
      Columns.Add("CONOPC", Type.GetType("System.Int16"))
      Columns("CONOPC").AllowDBNull = True
      Columns.Add("CANUNI", Type.GetType("System.Decimal"))
      Columns("CANUNI").AllowDBNull = True
      ' NUMINT is the whole key, so two rows with the same NUMINT cannot both be in the table.
      Dim Cols(0) As DataColumn
      Cols(0) = Columns("NUMINT")
      PrimaryKey = Cols

      Columns("CODINS").ExtendedProperties.Add("TF->ARTICULOS", "CODIGO")
      ' NUMERO points at DETMOVNOCONART's NUMINT column, while DETCOMPXSTK tags its DETCOM column
      ' with this table's NUMINT.
      Columns("NUMERO").ExtendedProperties.Add("TF->DETMOVNOCONART", "NUMINT")
      Columns("NUMPRO").ExtendedProperties.Add("TF->PROCESOS_ART", "NUMERO")
   End Sub

End Class
