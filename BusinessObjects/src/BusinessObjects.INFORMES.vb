' Keeps one numbered, named record in two public fields. SetTable writes them into the inherited
' table as its single row, and SetProperty reads a row back into them.
#Region " Imports "

Imports Comunes.Enter.Util.Comunes
#End Region

Public Class INFORMES
  Inherits Tabla

#Region " Campos "

  Public NUMERO_ As Int32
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
      If r Is Nothing Then r = Rows(0)
      NUMERO_ = NNInt32(r("NUMERO"))
      NOMBRE_ = NNString(r("NOMBRE"))
    Catch ex As Exception
      Throw
    End Try
  End Sub

#End Region

#Region " Constructor, Finalize "

  Public Sub New(Optional ByRef ENr As Entorno = Nothing)
    MyBase.New(ENr)
    TableName = "INFORMES"
    Columns.Add("NUMERO", System.Type.GetType("System.Int32"))
    Columns("NUMERO").AllowDBNull = False
    Columns.Add("NOMBRE", System.Type.GetType("System.String"))
    Columns("NOMBRE").AllowDBNull = False
    ' The number here is Int32 and a name may run to 60 characters; a longer one is refused when
    ' SetTable stores it.
    Columns("NOMBRE").MaxLength = 60
    NOMBRE_ = ""
    Dim cc() As DataColumn
    ReDim Preserve cc(0)
    cc(0) = Columns("NUMERO")
    PrimaryKey = cc
  End Sub

#End Region

End Class
