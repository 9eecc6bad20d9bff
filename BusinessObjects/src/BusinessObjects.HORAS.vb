' Holds one record of fourteen values in public fields mirrored to the inherited table: a number,
' three other Int16 and Int32 values, eight DateTime values and two strings. The constructor
' builds the columns keyed on NUMERO alone. SetTable clears the table and writes the fields as its
' one row. SetProperty copies a row, or the first row if none is given, back into the fields in
' column order.
#Region " Imports "

Imports Comunes.Enter.Util.Comunes
#End Region

Public Class HORAS
  Inherits Tabla

#Region " Campos "

  ''' <summary>
  ''' NUMERO_ is the only key column, so two rows may share every other value but not this number.
  ''' </summary>
  Public NUMERO_ As Int32
  Public PROFES_ As Int16
  Public PROYEC_ As Int32
  Public DOCUME_ As Int16
  Public FECINI_ As DateTime
  Public FECFIN_ As DateTime
  Public HORINI_ As DateTime
  Public HORFIN_ As DateTime
  Public FEINSE_ As DateTime
  Public FEFISE_ As DateTime
  Public HOINSE_ As DateTime
  Public HOFISE_ As DateTime
  Public ESTADO_ As String
  Public OBSERV_ As String

#End Region


#Region " Métodos Sobrecargados "

  Public Overrides Sub SetTable()

    Rows.Clear()
    Dim R As DataRow = NewRow()
    ' Every field except the two strings is a value type, so SetTable never writes null to the
    ' nullable number and date columns; an unset reference goes in as 0 and an unset date as the
    ' DateTime default.
    R("NUMERO") = NUMERO_
    R("PROFES") = PROFES_
    R("PROYEC") = PROYEC_
    R("DOCUME") = DOCUME_
    R("FECINI") = FECINI_
    R("FECFIN") = FECFIN_
    R("HORINI") = HORINI_
    R("HORFIN") = HORFIN_
    R("FEINSE") = FEINSE_
    R("FEFISE") = FEFISE_
    R("HOINSE") = HOINSE_
    R("HOFISE") = HOFISE_
    R("ESTADO") = ESTADO_
    R("OBSERV") = OBSERV_
    Rows.Add(R)
  End Sub

  Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
    Try
      ' The Try covers every column, so a failure at any column stops reading there, leaves the
      ' later fields as they were and passes the error on.
      If r Is Nothing Then r = Rows(0)
      NUMERO_ = NNInt32(r("NUMERO"))
      PROFES_ = NNInt16(r("PROFES"))
      PROYEC_ = NNInt32(r("PROYEC"))
      DOCUME_ = NNInt16(r("DOCUME"))
      FECINI_ = NNDateTime(r("FECINI"))
      FECFIN_ = NNDateTime(r("FECFIN"))
      HORINI_ = NNDateTime(r("HORINI"))
      HORFIN_ = NNDateTime(r("HORFIN"))
      FEINSE_ = NNDateTime(r("FEINSE"))
      FEFISE_ = NNDateTime(r("FEFISE"))
      HOINSE_ = NNDateTime(r("HOINSE"))
      HOFISE_ = NNDateTime(r("HOFISE"))
      ESTADO_ = NNString(r("ESTADO"))
      OBSERV_ = NNString(r("OBSERV"))
    Catch ex As Exception
      Throw
    End Try
  End Sub

#End Region

#Region " Constructor, Finalize "

  Public Sub New(Optional ByRef ENr As Entorno = Nothing)
    MyBase.New(ENr)
    TableName = "HORAS"
    Columns.Add("NUMERO", System.Type.GetType("System.Int32"))
    Columns("NUMERO").AllowDBNull = False
    Columns.Add("PROFES", System.Type.GetType("System.Int16"))
    Columns("PROFES").AllowDBNull = True
    Columns.Add("PROYEC", System.Type.GetType("System.Int32"))
    Columns("PROYEC").AllowDBNull = True
    Columns.Add("DOCUME", System.Type.GetType("System.Int16"))
    Columns("DOCUME").AllowDBNull = True
    Columns.Add("FECINI", System.Type.GetType("System.DateTime"))
    Columns("FECINI").AllowDBNull = True
    Columns.Add("FECFIN", System.Type.GetType("System.DateTime"))
    Columns("FECFIN").AllowDBNull = True
    Columns.Add("HORINI", System.Type.GetType("System.DateTime"))
    Columns("HORINI").AllowDBNull = True
    Columns.Add("HORFIN", System.Type.GetType("System.DateTime"))
    Columns("HORFIN").AllowDBNull = True
    Columns.Add("FEINSE", System.Type.GetType("System.DateTime"))
    Columns("FEINSE").AllowDBNull = True
    Columns.Add("FEFISE", System.Type.GetType("System.DateTime"))
    Columns("FEFISE").AllowDBNull = True
    Columns.Add("HOINSE", System.Type.GetType("System.DateTime"))
    Columns("HOINSE").AllowDBNull = True
    Columns.Add("HOFISE", System.Type.GetType("System.DateTime"))
    Columns("HOFISE").AllowDBNull = True
    Columns.Add("ESTADO", System.Type.GetType("System.String"))
    Columns("ESTADO").AllowDBNull = True
    ' An ESTADO over 10 characters or an OBSERV over 100 is refused when SetTable stores it.
    Columns("ESTADO").MaxLength = 10
    ESTADO_ = ""
    Columns.Add("OBSERV", System.Type.GetType("System.String"))
    Columns("OBSERV").AllowDBNull = True
    Columns("OBSERV").MaxLength = 100
    OBSERV_ = ""
    Dim cc() As DataColumn
    ReDim Preserve cc(0)
    cc(0) = Columns("NUMERO")
    PrimaryKey = cc
    ' These three extended property pairs tag the PROFES, PROYEC and DOCUME columns with a table
    ' and column name, and nothing in this class reads them.
    Columns("DOCUME").ExtendedProperties.Add("TF->DOCUMENTOS", "NUMERO")
    Columns("PROFES").ExtendedProperties.Add("TF->PROFESIONALES", "NUMERO")
    Columns("PROYEC").ExtendedProperties.Add("TF->PROYECTOSOBRAS", "NUMERO")
  End Sub

#End Region

End Class
