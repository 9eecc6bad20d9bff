' Stores one pairing of a code with an image number in two public fields. SetTable copies the pair
' into the inherited table, and SetProperty copies it back.
#Region " Imports "

Imports Comunes.Enter.Util.Comunes
#End Region

Public Class IMG_ART
  Inherits Tabla

#Region " Campos "

  Public CODART_ As String
  Public IMAGEN_ As Int32

#End Region


#Region " Métodos Sobrecargados "

  Public Overrides Sub SetTable()

    Rows.Clear()
    Dim R As DataRow = NewRow()
    R("CODART") = CODART_
    R("IMAGEN") = IMAGEN_
    Rows.Add(R)
  End Sub

  Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
    Try
      If r Is Nothing Then r = Rows(0)
      CODART_ = NNString(r("CODART"))
      IMAGEN_ = NNInt32(r("IMAGEN"))
    Catch ex As Exception
      Throw
    End Try
  End Sub

#End Region

#Region " Constructor, Finalize "

  Public Sub New(Optional ByRef ENr As Entorno = Nothing)
    MyBase.New(ENr)
    TableName = "IMG_ART"
    Columns.Add("CODART", System.Type.GetType("System.String"))
    Columns("CODART").AllowDBNull = False
    Columns("CODART").MaxLength = 20
    CODART_ = ""
    Columns.Add("IMAGEN", System.Type.GetType("System.Int32"))
    Columns("IMAGEN").AllowDBNull = False
    Dim cc() As DataColumn
    ReDim Preserve cc(0)
    cc(0) = Columns("CODART")
    ReDim Preserve cc(1)
    cc(1) = Columns("IMAGEN")
    ' The key is the pair, so one code may link to many image numbers and one image to many codes,
    ' but each pairing appears once.
    PrimaryKey = cc
    ' Each key column carries an extended property pair naming a table and column, and nothing in
    ' this class reads them.
    Columns("CODART").ExtendedProperties.Add("TF->ARTICULOS", "CODIGO")
    Columns("IMAGEN").ExtendedProperties.Add("TF->IMAGENES", "NUMERO")
  End Sub

#End Region

End Class
