' Holds one record of five values in public fields and moves it to and from the inherited table.
' The constructor sets up the columns and a three-column key. SetTable replaces every row with one
' built from the fields, and SetProperty copies a row back into the fields.
#Region " Imports "

Imports Comunes.Enter.Util.Comunes
#End Region

Public Class GANESC
  Inherits Tabla

#Region " Campos "

  Public NUMERO_ As Int16
  Public DESDE_ As Decimal
  Public HASTA_ As Decimal
  Public FIJO_ As Decimal
  Public ALICUO_ As Decimal

#End Region


#Region " Métodos Sobrecargados "

  Public Overrides Sub SetTable()

    ' Clearing first leaves exactly one row, so the key check in Rows.Add never meets an earlier
    ' row.
    Rows.Clear()
    Dim R As DataRow = NewRow()
    R("NUMERO") = NUMERO_
    R("DESDE") = DESDE_
    R("HASTA") = HASTA_
    R("FIJO") = FIJO_
    R("ALICUO") = ALICUO_
    Rows.Add(R)
  End Sub

  Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
    Try
      If r Is Nothing Then r = Rows(0)
      NUMERO_ = NNInt16(r("NUMERO"))
      DESDE_ = NNDecimal(r("DESDE"))
      HASTA_ = NNDecimal(r("HASTA"))
      FIJO_ = NNDecimal(r("FIJO"))
      ALICUO_ = NNDecimal(r("ALICUO"))
    Catch ex As Exception
      Throw
    End Try
  End Sub

#End Region

#Region " Constructor, Finalize "

  Public Sub New(Optional ByRef ENr As Entorno = Nothing)
    MyBase.New(ENr)
    TableName = "GANESC"
    Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
    Columns("NUMERO").AllowDBNull = False
    Columns.Add("DESDE", System.Type.GetType("System.Decimal"))
    Columns("DESDE").AllowDBNull = False
    Columns.Add("HASTA", System.Type.GetType("System.Decimal"))
    Columns("HASTA").AllowDBNull = False
    Columns.Add("FIJO", System.Type.GetType("System.Decimal"))
    Columns("FIJO").AllowDBNull = True
    Columns.Add("ALICUO", System.Type.GetType("System.Decimal"))
    Columns("ALICUO").AllowDBNull = True
    Dim cc() As DataColumn
    ReDim Preserve cc(0)
    cc(0) = Columns("NUMERO")
    ReDim Preserve cc(1)
    cc(1) = Columns("DESDE")
    ReDim Preserve cc(2)
    cc(2) = Columns("HASTA")
    ' The key is the number and both bounds together, so NUMERO 1 from 0 to 100 and NUMERO 1 from
    ' 100 to 200 can both exist, but a repeated triple is rejected.
    PrimaryKey = cc
    Columns("NUMERO").ExtendedProperties.Add("TF->REGGAN", "NUMERO")
  End Sub

#End Region

End Class
