' Keeps one DETPLANES_PRO record in two forms: public fields, and a DataTable whose columns, key
' and link entries the constructor sets up. SetTable clears all rows and copies the fields into
' one new row, and SetProperty copies a row back into the fields, so the two calls mirror each
' other field by field. The constructor has to run first, since both calls look up columns by
' name. NUMINT is the column that DETPLANESXNOCON and DETPLANESXSTK name in their own TF entries.
Imports BusinessObjects
Imports Comunes.Enter.Util.Comunes

Public Class DETPLANES_PRO
    Inherits Tabla
    Public NUMINT_ As Int32
    Public NUMPLA_ As Int32
    Public NUMPED_ As Int32
    Public CANPLA_ As Decimal
    Public CANIFA_ As Decimal
    Public ESEXTE_ As Int16
    Public NUMPRO_ As Int16
    Public PROVEE_ As Int32

    ''' <summary>
    ''' Clearing first keeps the table at one row, so adding the row cannot clash with an earlier
    ''' NUMINT. The fields are value types and are never Nothing, so nullable columns get 0 rather
    ''' than DBNull: an unset CANIFA_ is stored as 0.
    ''' </summary>
    Public Overrides Sub SetTable()
        Me.Rows.Clear()
        Dim r As DataRow = NewRow()
        r("NUMINT") = NUMINT_
        r("NUMPLA") = NUMPLA_
        r("NUMPED") = NUMPED_
        r("CANPLA") = CANPLA_
        r("CANIFA") = CANIFA_
        r("ESEXTE") = ESEXTE_
        r("NUMPRO") = NUMPRO_
        r("PROVEE") = PROVEE_
        Me.Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' If a read fails partway, the Catch passes the error on and keeps the fields already
            ' copied and leaves the later ones with their old values.
            If r Is Nothing Then r = Rows(0)
            NUMINT_ = NNInt32(r("NUMINT"))
            NUMPLA_ = NNInt32(r("NUMPLA"))
            NUMPED_ = NNInt32(r("NUMPED"))
            CANPLA_ = NNDecimal(r("CANPLA"))
            CANIFA_ = NNDecimal(r("CANIFA"))
            ESEXTE_ = NNInt16(r("ESEXTE"))
            NUMPRO_ = NNInt16(r("NUMPRO"))
            PROVEE_ = NNInt32(r("PROVEE"))
        Catch m As Exception
            Throw
        End Try
    End Sub
    'CUstomizada Por Tablas
    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "DETPLANES_PRO"

        Columns.Add("NUMINT", System.Type.GetType("System.Int32"))
        Columns("NUMINT").AllowDBNull = False
        Columns.Add("NUMPLA", System.Type.GetType("System.Int32"))
        Columns("NUMPLA").AllowDBNull = True
        Columns.Add("NUMPED", System.Type.GetType("System.Int32"))
        Columns("NUMPED").AllowDBNull = True
        Columns.Add("CANPLA", System.Type.GetType("System.Decimal"))
        Columns("CANPLA").AllowDBNull = True
        Columns.Add("CANIFA", System.Type.GetType("System.Decimal"))
        Columns("CANIFA").AllowDBNull = True
        Columns.Add("ESEXTE", System.Type.GetType("System.Int16"))
        Columns("ESEXTE").AllowDBNull = True
        Columns.Add("NUMPRO", System.Type.GetType("System.Int16"))
        Columns("NUMPRO").AllowDBNull = True
        Columns.Add("PROVEE", System.Type.GetType("System.Int32"))
        Columns("PROVEE").AllowDBNull = True
        ' NUMINT alone is the key, and setting PrimaryKey also makes the column unique and not
        ' nullable.
        Dim PrimaryKeys(0) As DataColumn
        PrimaryKeys(0) = Columns("NUMINT")
        PrimaryKey = PrimaryKeys


        Columns("NUMPED").ExtendedProperties.Add("TF->DETMOVNOCONART", "NUMINT")
        Columns("NUMPLA").ExtendedProperties.Add("TF->PLANES_PRO", "NUMERO")
        Columns("NUMPRO").ExtendedProperties.Add("TF->PROCESOS_ART", "NUMERO")
    End Sub
End Class
