' Carries one ASIENTOS record in public fields and converts between them and a one-row table whose
' columns the constructor creates. SetTable replaces all rows with one row built from the fields,
' and SetProperty reads a row back into the fields by column name. NUMERO is the primary key and
' also carries a PK->GENERADOR tag, and five columns carry TF-> tags that name another table and
' column.
Option Strict Off
Option Explicit On 

Imports Comunes.Enter.Util.Comunes

Public Class ASIENTOS
    Inherits Tabla

    ' Definición de Columnas
    Public NUMERO_ As Integer
    Public FECHA_ As Date
    Public CONCEP_ As String
    Public TIPO_ As Short
    Public OCULTA_ As Short
    Public DEPOSI_ As Short
    Public ASIDEP_ As Short
    Public ASINUM_ As Integer
    Public RESPON_ As Short
    Public UNINEG_ As Short
    Public FECING_ As Date
    Public PRESUP_ As Short
    Public SUBTIP_ As Short


    ''' <summary>
    ''' Clearing first leaves exactly one row, so the NUMERO key never clashes. An unset NUMERO_ is
    ''' 0, and that 0 is written as it is.
    ''' </summary>
    Public Overrides Sub SetTable()
        Rows.Clear()

        Dim _r As DataRow
        _r = NewRow()
        _r("NUMERO") = NUMERO_
        ' FECHA rejects DBNull, but FECHA_ is a Date, so an unset field is stored as Date's
        ' default value rather than failing the add.
        _r("FECHA") = FECHA_
        _r("CONCEP") = CONCEP_
        _r("TIPO") = TIPO_
        _r("OCULTA") = OCULTA_
        _r("DEPOSI") = DEPOSI_
        _r("ASIDEP") = ASIDEP_
        _r("ASINUM") = ASINUM_
        _r("RESPON") = RESPON_
        _r("UNINEG") = UNINEG_
        _r("FECING") = FECING_
        _r("PRESUP") = PRESUP_
        _r("SUBTIP") = SUBTIP_

        Rows.Add(_r)
    End Sub

    ''' <summary>
    ''' With no row given, Rows(0) is read and returned through r. Errors, including an empty table,
    ''' are passed on to the caller, possibly after a partial update.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                r = Rows(0)
            End If

            NUMERO_ = NNInt32(r("NUMERO"))
            FECHA_ = NNDateTime(r("FECHA"))
            CONCEP_ = NNString(r("CONCEP"))
            TIPO_ = NNInt16(r("TIPO"))
            OCULTA_ = NNInt16(r("OCULTA"))
            DEPOSI_ = NNInt16(r("DEPOSI"))
            ASIDEP_ = NNInt16(r("ASIDEP"))
            ASINUM_ = NNInt32(r("ASINUM"))
            RESPON_ = NNInt16(r("RESPON"))
            UNINEG_ = NNInt16(r("UNINEG"))
            FECING_ = NNDateTime(r("FECING"))
            PRESUP_ = NNInt16(r("PRESUP"))
            SUBTIP_ = NNInt16(r("SUBTIP"))

        Catch ex As Exception
            Throw
        End Try

    End Sub
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "ASIENTOS"
        Columns.Add("NUMERO", Type.GetType("System.Int32"))
        Columns("NUMERO").AllowDBNull = False
        ' The tag stores GEN_ASI under the key PK->GENERADOR on the key column. Nothing in this
        ' class reads it or fills NUMERO from it.
        Columns("NUMERO").ExtendedProperties.Add("PK->GENERADOR", "GEN_ASI")
        Columns.Add("FECHA", Type.GetType("System.DateTime"))
        Columns("FECHA").AllowDBNull = False
        Columns.Add("CONCEP", Type.GetType("System.String"))
        Columns("CONCEP").AllowDBNull = False
        Columns("CONCEP").MaxLength = 250
        CONCEP_ = System.String.Empty
        Columns.Add("TIPO", Type.GetType("System.Int16"))
        Columns("TIPO").AllowDBNull = True
        Columns.Add("OCULTA", Type.GetType("System.Int16"))
        Columns("OCULTA").AllowDBNull = True
        Columns.Add("DEPOSI", Type.GetType("System.Int16"))
        Columns("DEPOSI").AllowDBNull = True
        Columns.Add("ASIDEP", Type.GetType("System.Int16"))
        Columns("ASIDEP").AllowDBNull = True
        Columns.Add("ASINUM", Type.GetType("System.Int32"))
        Columns("ASINUM").AllowDBNull = True
        Columns.Add("RESPON", Type.GetType("System.Int16"))
        ' RESPON is the only Short column that rejects DBNull. Its field always supplies a number,
        ' 0 if unset.
        Columns("RESPON").AllowDBNull = False
        Columns.Add("UNINEG", Type.GetType("System.Int16"))
        Columns("UNINEG").AllowDBNull = True
        Columns.Add("FECING", Type.GetType("System.DateTime"))
        Columns("FECING").AllowDBNull = True
        Columns.Add("PRESUP", Type.GetType("System.Int16"))
        Columns("PRESUP").AllowDBNull = True
        Columns.Add("SUBTIP", Type.GetType("System.Int16"))
        Columns("SUBTIP").AllowDBNull = True

        Dim _pk() As DataColumn
        ReDim Preserve _pk(0)
        _pk(0) = Columns("NUMERO")
        Me.PrimaryKey = _pk

        Columns("ASIDEP").ExtendedProperties.Add("TF->DEPOSITOS", "NUMERO")
        ' ASIDEP and DEPOSI carry the identical tag, naming DEPOSITOS and NUMERO.
        Columns("DEPOSI").ExtendedProperties.Add("TF->DEPOSITOS", "NUMERO")
        Columns("RESPON").ExtendedProperties.Add("TF->USUARIOS", "NUMERO")
        Columns("TIPO").ExtendedProperties.Add("TF->TIPOASIENTOS", "NUMERO")
        Columns("UNINEG").ExtendedProperties.Add("TF->UNIDADNEGOCIO", "NUMERO")

    End Sub
End Class
