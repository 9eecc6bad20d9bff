' Keeps one record of a number and a name in public fields. SetTable copies it into the inherited
' table as its only row, and SetProperty copies it back out of a row.
#Region " Imports "

Imports Comunes.Enter.Util.Comunes
#End Region

Public Class IMPUTACIONES
  Inherits Tabla

#Region " Campos "

  Public NUMERO_ As Int16
  Public NOMBRE_ As String

#End Region


#Region " Métodos Sobrecargados "

  Public Overrides Sub SetTable()

    Rows.Clear()
    Dim R As DataRow = NewRow()
    R("NUMERO") = NUMERO_
    R("NOMBRE") = NOMBRE_
    Rows.Add(R)
  End Sub

  Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
    Try
      ' When r is omitted the first row is read, and since r is ByRef, a caller's variable that
      ' holds Nothing is left pointing at that row.
      If r Is Nothing Then r = Rows(0)
      NUMERO_ = NNInt16(r("NUMERO"))
      NOMBRE_ = NNString(r("NOMBRE"))
    Catch ex As Exception
      Throw
    End Try
  End Sub

#End Region

#Region " Constructor, Finalize "

  Public Sub New(Optional ByRef ENr As Entorno = Nothing)
    MyBase.New(ENr)
    TableName = "IMPUTACIONES"
    Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
    Columns("NUMERO").AllowDBNull = False
    Columns.Add("NOMBRE", System.Type.GetType("System.String"))
    Columns("NOMBRE").AllowDBNull = False
    Columns("NOMBRE").MaxLength = 40
    NOMBRE_ = ""
    Dim cc() As DataColumn
    ReDim Preserve cc(0)
    cc(0) = Columns("NUMERO")
    PrimaryKey = cc
  End Sub

#End Region

End Class
