' Keeps one numbered record with an optional name in two public fields. SetTable copies them into
' the inherited table as its single row, and SetProperty reads a row back into them.
#Region " Imports "

Imports Comunes.Enter.Util.Comunes
#End Region

Public Class GRUPO_CASH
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
      ' If no row is loaded and r is omitted, Rows(0) throws and the catch passes the error
      ' on and leaves every field unchanged.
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
    TableName = "GRUPO_CASH"
    Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
    Columns("NUMERO").AllowDBNull = False
    Columns.Add("NOMBRE", System.Type.GetType("System.String"))
    ' The name may be null in the table, but SetTable always writes NOMBRE_, which starts as an
    ' empty string, and a name over 40 characters is refused.
    Columns("NOMBRE").AllowDBNull = True
    Columns("NOMBRE").MaxLength = 40
    NOMBRE_ = ""
    Dim cc() As DataColumn
    ReDim Preserve cc(0)
    cc(0) = Columns("NUMERO")
    PrimaryKey = cc
  End Sub

#End Region

End Class
