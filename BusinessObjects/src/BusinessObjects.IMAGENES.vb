' Holds one record that includes a byte array, in public fields mirrored to the inherited table.
' SetTable clears the table and writes the fields as its one row, and SetProperty reads a row
' back, the first if none is given.
#Region " Imports "

Imports Comunes.Enter.Util.Comunes
#End Region

Public Class IMAGENES
  Inherits Tabla

#Region " Campos "

  Public NUMERO_ As Int32
  Public TIPO_ As Int16
  Public NOMBRE_ As String
  Public PATORI_ As String
  Public IMAGEN_ As Byte()

#End Region


#Region " Métodos Sobrecargados "

  Public Overrides Sub SetTable()

    Rows.Clear()
    Dim R As DataRow = NewRow()
    R("NUMERO") = NUMERO_
    R("TIPO") = TIPO_
    R("NOMBRE") = NOMBRE_
    R("PATORI") = PATORI_
    R("IMAGEN") = IMAGEN_
    Rows.Add(R)
  End Sub

  Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
    Try
      If r Is Nothing Then r = Rows(0)
      NUMERO_ = NNInt32(r("NUMERO"))
      TIPO_ = NNInt16(r("TIPO"))
      NOMBRE_ = NNString(r("NOMBRE"))
      PATORI_ = NNString(r("PATORI"))
      ' TryCast gives Nothing instead of an error when the column holds DBNull or anything other
      ' than a byte array, so a missing image never stops the load.
      IMAGEN_ = TryCast(r("IMAGEN"), Byte())
    Catch ex As Exception
      Throw
    End Try
  End Sub

#End Region

#Region " Constructor, Finalize "

  Public Sub New(Optional ByRef ENr As Entorno = Nothing)
    MyBase.New(ENr)
    TableName = "IMAGENES"
    Columns.Add("NUMERO", System.Type.GetType("System.Int32"))
    Columns("NUMERO").AllowDBNull = False
    ' The key column is tagged with an extended property pair that nothing in this class reads.
    Columns("NUMERO").ExtendedProperties.Add("PK->GENERADOR", "GEN_IMG")
    Columns.Add("TIPO", System.Type.GetType("System.Int16"))
    Columns("TIPO").AllowDBNull = False
    Columns.Add("NOMBRE", System.Type.GetType("System.String"))
    Columns("NOMBRE").AllowDBNull = True
    Columns("NOMBRE").MaxLength = 60
    NOMBRE_ = ""
    Columns.Add("PATORI", System.Type.GetType("System.String"))
    Columns("PATORI").AllowDBNull = True
    ' A PATORI over 250 characters or a NOMBRE over 60 is refused when SetTable stores it.
    Columns("PATORI").MaxLength = 250
    PATORI_ = ""
    Columns.Add("IMAGEN", System.Type.GetType("System.Byte[]"))
    Columns("IMAGEN").AllowDBNull = True
    Dim cc() As DataColumn
    ReDim Preserve cc(0)
    cc(0) = Columns("NUMERO")
    PrimaryKey = cc
    Columns("TIPO").ExtendedProperties.Add("TF->TIPOIMAGENES", "NUMERO")
  End Sub

#End Region

End Class
