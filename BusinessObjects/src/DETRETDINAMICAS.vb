' Holds one DETRETDINAMICAS record as public fields and as a DataTable whose schema the
' constructor builds. SetTable clears the table and writes the fields as its single row, and
' SetProperty copies a row back into the fields. Both calls look up columns by name, so they
' depend on the constructor running first. NUMERO is the key, and CODIGO, COMPRO and TIPO carry TF
' entries naming other tables.
Imports BusinessObjects
Imports Comunes.Enter.Util.Comunes

Public Class DETRETDINAMICAS
    Inherits Tabla
    Public NUMERO_ As Int32
    Public CODIGO_ As String
    Public ORDEN_ As Int16
    Public TIPO_ As Int16
    Public FORMUL_ As String
    Public COMPRO_ As String
    Public IMPRIM_ As Int16

    ''' <summary>
    ''' CODIGO, ORDEN, TIPO and COMPRO reject DBNull. A fresh object still passes these checks,
    ''' because the Int16 fields default to 0 and the constructor starts the strings as empty text.
    ''' </summary>
    Public Overrides Sub SetTable()
        Me.Rows.Clear()
        Dim r As DataRow = NewRow()
        r("NUMERO") = NUMERO_
        r("CODIGO") = CODIGO_
        r("ORDEN") = ORDEN_
        r("TIPO") = TIPO_
        r("FORMUL") = FORMUL_
        r("COMPRO") = COMPRO_
        r("IMPRIM") = IMPRIM_
        Me.Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' With no row given, the first row is read and handed back through ByRef. Errors are
            ' passed on to the caller, so a failed read can leave the fields half updated.
            If r Is Nothing Then r = Rows(0)
            NUMERO_ = NNInt32(r("NUMERO"))
            CODIGO_ = NNString(r("CODIGO"))
            ORDEN_ = NNInt16(r("ORDEN"))
            TIPO_ = NNInt16(r("TIPO"))
            FORMUL_ = NNString(r("FORMUL"))
            COMPRO_ = NNString(r("COMPRO"))
            IMPRIM_ = NNInt16(r("IMPRIM"))
        Catch m As Exception
            Throw
        End Try
    End Sub
    'CUstomizada Por Tablas
    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "DETRETDINAMICAS"

        Columns.Add("NUMERO", System.Type.GetType("System.Int32"))
        Columns("NUMERO").AllowDBNull = False
        Columns("NUMERO").ExtendedProperties.Add("PK->GENERADOR", "GEN_RET")
        Columns.Add("CODIGO", System.Type.GetType("System.String"))
        Columns("CODIGO").AllowDBNull = False
        Columns("CODIGO").MaxLength = 20
        CODIGO_ = ""
        Columns.Add("ORDEN", System.Type.GetType("System.Int16"))
        Columns("ORDEN").AllowDBNull = False
        Columns.Add("TIPO", System.Type.GetType("System.Int16"))
        Columns("TIPO").AllowDBNull = False
        Columns.Add("FORMUL", System.Type.GetType("System.String"))
        Columns("FORMUL").AllowDBNull = True
        ' FORMUL holds up to 10240 characters. A longer FORMUL_ makes SetTable throw at this
        ' column after the table has already been cleared.
        Columns("FORMUL").MaxLength = 10240
        FORMUL_ = ""
        Columns.Add("COMPRO", System.Type.GetType("System.String"))
        Columns("COMPRO").AllowDBNull = False
        ' COMPRO is limited to three characters, so a four-character COMPRO_ makes SetTable fail
        ' in the same way.
        Columns("COMPRO").MaxLength = 3
        COMPRO_ = ""
        Columns.Add("IMPRIM", System.Type.GetType("System.Int16"))
        Columns("IMPRIM").AllowDBNull = True
        Dim PrimaryKeys(0) As DataColumn
        PrimaryKeys(0) = Columns("NUMERO")
        PrimaryKey = PrimaryKeys


        Columns("CODIGO").ExtendedProperties.Add("TF->CODIGOS_RETENCIONES", "CODIGO")
        Columns("COMPRO").ExtendedProperties.Add("TF->COMPROBANTES", "CODIGO")
        Columns("TIPO").ExtendedProperties.Add("TF->TIPOSCODRET", "NUMERO")
    End Sub
End Class
