' Maps one TALONARIOS record between fifteen public fields and a DataTable keyed on NUMERO.
' SetTable writes the fields as the table's only row. SetProperty copies a row, Rows(0) by
' default, back field by field in column order. ESTILO and TIPIMP are non-null columns that also
' carry TF-> tags, which are metadata only. NUMTAL is the sole Int32 field, and every other
' numeric field is Int16.
Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class TALONARIOS
    Inherits Tabla
    Public NUMERO_ As Int16
    Public NOMBRE_ As String
    Public BOCA_ As Int16
    Public IMPRIM_ As Int16
    Public PUERTO_ As String
    Public COPIAS_ As Int16
    Public PREGUN_ As Int16
    Public ESTILO_ As Int16
    Public TIPIMP_ As Int16
    Public NUMTAL_ As Int32
    Public NOPCOP_ As Int16
    Public ELIIMP_ As Int16
    Public VISPRE_ As Int16
    Public LOCAL_ As Int16
    Public CONCAE_ As Int16

    Public Overrides Sub SetTable()
        ' Rows is cleared before adding, so each call leaves only this row. The nullable numeric
        ' columns receive 0 rather than DBNull when their fields are unset, because the fields are
        ' value types.
        Rows.Clear()
        Dim r As DataRow
        r = NewRow()
        r("NUMERO") = NUMERO_
        r("NOMBRE") = NOMBRE_
        r("BOCA") = BOCA_
        r("IMPRIM") = IMPRIM_
        ' PUERTO allows 100 characters. A longer PUERTO_ makes this assignment throw, and the
        ' table is left empty because Rows was already cleared.
        r("PUERTO") = PUERTO_
        r("COPIAS") = COPIAS_
        r("PREGUN") = PREGUN_
        r("ESTILO") = ESTILO_
        r("TIPIMP") = TIPIMP_
        ' Written as an Int32 to match its column. The other numeric columns take Int16, limited
        ' to -32768 through 32767.
        r("NUMTAL") = NUMTAL_
        r("NOPCOP") = NOPCOP_
        r("ELIIMP") = ELIIMP_
        r("VISPRE") = VISPRE_
        r("LOCAL") = LOCAL_
        r("CONCAE") = CONCAE_
        Rows.Add(r)
    End Sub

    ''' <summary>
    ''' Fields are read in column order. If a read throws, the fields after it keep their old values
    ''' and the exception is passed on to the caller.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' r is ByRef, so a caller's Nothing variable ends up holding Rows(0).
            If r Is Nothing Then
                r = Rows(0)
            End If
            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
            BOCA_ = NNInt16(r("BOCA"))
            IMPRIM_ = NNInt16(r("IMPRIM"))
            PUERTO_ = NNString(r("PUERTO"))
            COPIAS_ = NNInt16(r("COPIAS"))
            PREGUN_ = NNInt16(r("PREGUN"))
            ESTILO_ = NNInt16(r("ESTILO"))
            TIPIMP_ = NNInt16(r("TIPIMP"))
            NUMTAL_ = NNInt32(r("NUMTAL"))
            NOPCOP_ = NNInt16(r("NOPCOP"))
            ELIIMP_ = NNInt16(r("ELIIMP"))
            VISPRE_ = NNInt16(r("VISPRE"))
            LOCAL_ = NNInt16(r("LOCAL"))
            CONCAE_ = NNInt16(r("CONCAE"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        TableName = "TALONARIOS"
        Columns.Add("NUMERO", System.Type.GetType("System.Int16"))
        Columns("NUMERO").AllowDBNull = False
        Columns.Add("NOMBRE", System.Type.GetType("System.String"))
        Columns("NOMBRE").AllowDBNull = True
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""
        Columns.Add("BOCA", System.Type.GetType("System.Int16"))
        ' BOCA, ESTILO and TIPIMP reject DBNull. SetTable always gives them a number, 0 when
        ' unset, so a row built there passes this check.
        Columns("BOCA").AllowDBNull = False
        Columns.Add("IMPRIM", System.Type.GetType("System.Int16"))
        Columns("IMPRIM").AllowDBNull = True
        Columns.Add("PUERTO", System.Type.GetType("System.String"))
        Columns("PUERTO").AllowDBNull = True
        Columns("PUERTO").MaxLength = 100
        PUERTO_ = ""
        Columns.Add("COPIAS", System.Type.GetType("System.Int16"))
        Columns("COPIAS").AllowDBNull = True
        Columns.Add("PREGUN", System.Type.GetType("System.Int16"))
        Columns("PREGUN").AllowDBNull = True
        Columns.Add("ESTILO", System.Type.GetType("System.Int16"))
        Columns("ESTILO").AllowDBNull = False
        Columns.Add("TIPIMP", System.Type.GetType("System.Int16"))
        Columns("TIPIMP").AllowDBNull = False
        Columns.Add("NUMTAL", System.Type.GetType("System.Int32"))
        Columns("NUMTAL").AllowDBNull = True
        Columns.Add("NOPCOP", System.Type.GetType("System.Int16"))
        Columns("NOPCOP").AllowDBNull = True
        Columns.Add("ELIIMP", System.Type.GetType("System.Int16"))
        Columns("ELIIMP").AllowDBNull = True
        Columns.Add("VISPRE", System.Type.GetType("System.Int16"))
        Columns("VISPRE").AllowDBNull = True
        Columns.Add("LOCAL", System.Type.GetType("System.Int16"))
        Columns("LOCAL").AllowDBNull = True
        Columns.Add("CONCAE", System.Type.GetType("System.Int16"))
        Columns("CONCAE").AllowDBNull = True
        Dim aPKs() As DataColumn
        ReDim Preserve aPKs(0)
        ' A single-column key on NUMERO. Setting PrimaryKey also makes the column unique and
        ' non-null.
        aPKs(0) = Columns("NUMERO")
        PrimaryKey = aPKs
        ' The TF-> tags are extended properties that DataTable does not enforce, so a TIPIMP or
        ' ESTILO value with no match elsewhere is still accepted here.
        Columns("ESTILO").ExtendedProperties.Add("TF->ESTILOIMPRESION", "NUMERO")
        Columns("TIPIMP").ExtendedProperties.Add("TF->TIPOIMPRESION", "NUMERO")
    End Sub
End Class
