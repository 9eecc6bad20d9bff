' Keeps one record of a number, a name and a VALIDA value in public fields. SetTable copies them
' into the inherited table, and SetProperty copies them back out.
#Region " Imports "

Imports Comunes.Enter.Util.Comunes
#End Region

Public Class IDENTIFICADORES
  Inherits Tabla

#Region " Campos "

  Public NUMERO_ As Int16
  Public NOMBRE_ As String
  Public VALIDA_ As Int16

#End Region


#Region " Métodos Sobrecargados "

  Public Overrides Sub SetTable()

    Rows.Clear()
    Dim R As DataRow = NewRow()
    R("NUMERO") = NUMERO_
    R("NOMBRE") = NOMBRE_
    ' VALIDA may be null in the table, but as an Int16 field it is written as 0 when never set.
    R("VALIDA") = VALIDA_
    Rows.Add(R)
  End Sub

  Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
    Try
      If r Is Nothing Then r = Rows(0)
      NUMERO_ = NNInt16(r("NUMERO"))
      NOMBRE_ = NNString(r("NOMBRE"))
      VALIDA_ = NNInt16(r("VALIDA"))
    Catch ex As Exception
      Throw
    End Try
  End Sub

#End Region

#Region " Constructor, Finalize "

  Public Sub New(Optional ByRef ENr As Entorno = Nothing)
    MyBase.New(ENr)
    TableName = "IDENTIFICADORES"
    Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
    Columns("NUMERO").AllowDBNull = False
    Columns.Add("NOMBRE", System.Type.GetType("System.String"))
    Columns("NOMBRE").AllowDBNull = False
    ' A name over 40 characters is refused when SetTable stores it, and the empty-string start
    ' keeps the field from beginning as Nothing.
    Columns("NOMBRE").MaxLength = 40
    NOMBRE_ = ""
    Columns.Add("VALIDA", System.Type.GetType("System.Int16"))
    Columns("VALIDA").AllowDBNull = True
    Dim cc() As DataColumn
    ReDim Preserve cc(0)
    cc(0) = Columns("NUMERO")
    PrimaryKey = cc
  End Sub

#End Region

End Class
