' Stores one link between two codes with a quantity, mirrored between public fields and the
' inherited table. SetTable writes the fields as the only row, and SetProperty reads a row back
' into them.
#Region " Imports "

Imports Comunes.Enter.Util.Comunes
#End Region

Public Class GRUPO_ART
  Inherits Tabla

#Region " Campos "

  Public PADRE_ As String
  Public HIJO_ As String
  Public CANTID_ As Decimal

#End Region


#Region " Métodos Sobrecargados "

  Public Overrides Sub SetTable()

    Rows.Clear()
    Dim R As DataRow = NewRow()
    R("PADRE") = PADRE_
    R("HIJO") = HIJO_
    ' CANTID may be null in the table, but a Decimal field always holds a number, so SetTable
    ' writes 0 when it was never set.
    R("CANTID") = CANTID_
    Rows.Add(R)
  End Sub

  Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
    Try
      If r Is Nothing Then r = Rows(0)
      PADRE_ = NNString(r("PADRE"))
      HIJO_ = NNString(r("HIJO"))
      ' Any exception is passed on to the caller, so fields read before a failure keep their
      ' new values and later ones keep their old values.
      CANTID_ = NNDecimal(r("CANTID"))
    Catch ex As Exception
      Throw
    End Try
  End Sub

#End Region

#Region " Constructor, Finalize "

  Public Sub New(Optional ByRef ENr As Entorno = Nothing)
    MyBase.New(ENr)
    TableName = "GRUPO_ART"
    Columns.Add("PADRE", System.Type.GetType("System.String"))
    Columns("PADRE").AllowDBNull = False
    Columns("PADRE").MaxLength = 20
    PADRE_ = ""
    Columns.Add("HIJO", System.Type.GetType("System.String"))
    Columns("HIJO").AllowDBNull = False
    Columns("HIJO").MaxLength = 20
    HIJO_ = ""
    Columns.Add("CANTID", System.Type.GetType("System.Decimal"))
    Columns("CANTID").AllowDBNull = True
    Dim cc() As DataColumn
    ReDim Preserve cc(0)
    cc(0) = Columns("PADRE")
    ReDim Preserve cc(1)
    cc(1) = Columns("HIJO")
    ' The key is the pair of codes, so the same child may appear under different parents but only
    ' once under each.
    PrimaryKey = cc
    ' Both code columns carry the same extended property pair, and nothing in this class reads
    ' them back.
    Columns("HIJO").ExtendedProperties.Add("TF->ARTICULOS", "CODIGO")
    Columns("PADRE").ExtendedProperties.Add("TF->ARTICULOS", "CODIGO")
  End Sub

#End Region

End Class
