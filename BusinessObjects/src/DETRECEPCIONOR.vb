' Holds one DETRECEPCIONOR record as public fields and as a one-row DataTable whose schema the
' constructor builds. SetTable replaces every row with one built from the fields, and SetProperty
' reads a row back into them. Both calls need the columns that the constructor adds. NUMERO is the
' key, and ORDREP carries a TF entry naming ORDEN_REPARACION.
Imports BusinessObjects
Imports Comunes.Enter.Util.Comunes

Public Class DETRECEPCIONOR
    Inherits Tabla
    Public NUMERO_ As Int32
    Public ORDREP_ As Int32
    Public NOMBRE_ As String
    Public CHEKEA_ As Int16
    Public DESCRI_ As String

    ''' <summary>
    ''' If NOMBRE_ is longer than 40 characters, the MaxLength check throws when NOMBRE is assigned.
    ''' Rows.Clear has already run by then, so the table is left empty.
    ''' </summary>
    Public Overrides Sub SetTable()
        Me.Rows.Clear()
        Dim r As DataRow = NewRow()
        r("NUMERO") = NUMERO_
        r("ORDREP") = ORDREP_
        r("NOMBRE") = NOMBRE_
        r("CHEKEA") = CHEKEA_
        r("DESCRI") = DESCRI_
        Me.Rows.Add(r)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' With no row given, the first row is read. A failure on an empty table is passed on
            ' to the caller, and the fields stay unchanged.
            If r Is Nothing Then r = Rows(0)
            NUMERO_ = NNInt32(r("NUMERO"))
            ORDREP_ = NNInt32(r("ORDREP"))
            NOMBRE_ = NNString(r("NOMBRE"))
            CHEKEA_ = NNInt16(r("CHEKEA"))
            DESCRI_ = NNString(r("DESCRI"))
        Catch m As Exception
            Throw
        End Try
    End Sub
    'CUstomizada Por Tablas
    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "DETRECEPCIONOR"

        Columns.Add("NUMERO", System.Type.GetType("System.Int32"))
        Columns("NUMERO").AllowDBNull = False
        Columns("NUMERO").ExtendedProperties.Add("PK->GENERADOR", "GEN_DET_CHKCONTROL")
        Columns.Add("ORDREP", System.Type.GetType("System.Int32"))
        Columns("ORDREP").AllowDBNull = True
        Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = True
        Columns("NOMBRE").MaxLength = 40
        ' With the string fields starting as empty text, a fresh object writes empty text, not
        ' Nothing, into NOMBRE and DESCRI.
        NOMBRE_ = ""
        Columns.Add("CHEKEA", System.Type.GetType("System.Int16"))
        Columns("CHEKEA").AllowDBNull = True
        Columns.Add("DESCRI", System.Type.GetType("System.String"))
        Columns("DESCRI").AllowDBNull = True
        Columns("DESCRI").MaxLength = 250
        DESCRI_ = ""
        Dim PrimaryKeys(0) As DataColumn
        PrimaryKeys(0) = Columns("NUMERO")
        PrimaryKey = PrimaryKeys


        Columns("ORDREP").ExtendedProperties.Add("TF->ORDEN_REPARACION", "NUMERO")
    End Sub
End Class
