' Holds one article record as public fields and moves it between those fields and a single-row
' table whose schema the constructor defines. SetTable clears the table and adds one row built
' from every field. SetProperty copies a row's columns back into the fields by name, so SetTable
' followed by SetProperty() returns the same values. The constructor must run before either
' method, because both address columns by name and would fail on a missing one. CODIGO alone is
' the primary key, and nine numeric columns carry TF-> tags that name another table and one of its
' columns.
Option Strict Off
Option Explicit On 

Imports Comunes.Enter.Util.Comunes

Public Class ARTICULOS
    Inherits Tabla

    ' Definición de Columnas
    Public CODIGO_ As String
    Public CODBAR_ As String
    Public CODABR_ As String
    Public SUBRUB_ As Short
    Public TIPPRO_ As Short
    Public DESCRI_ As String
    Public OBSERV_ As String
    Public MUESTK_ As Short
    Public MODELO_ As Integer
    Public PERFIL_ As Short
    Public UNIDAD_ As Short
    Public FECALT_ As Date
    Public TIPMOV_ As Short
    Public COSREP_ As Decimal
    Public PRELIS_ As Decimal
    Public PORUTI_ As Decimal
    Public IVA_ As Decimal
    Public MONEDA_ As Short
    Public NIVMIN_ As Decimal
    Public NIVREP_ As Decimal
    Public NIVOPT_ As Decimal
    Public STOINI_ As Decimal
    Public STRUTI_ As String
    Public UBICAC_ As Short
    Public COMISI_ As Decimal
    Public ESCOMP_ As Short
    Public TIPCOM_ As Short
    Public CONSER_ As Short
    Public GTACOM_ As Short
    Public GTAVTA_ As Short
    Public PRESEN_ As Short
    Public CANTID_ As Decimal
    Public IMPINT_ As Decimal
    Public CALCAN_ As Short
    Public MUELIS_ As Short
    Public FECMOD_ As Date
    Public BONIFI_ As Decimal


    ''' <summary>
    ''' Clearing first means the table ends with exactly this one row, so the single-column key on
    ''' CODIGO can't clash with an earlier row.
    ''' </summary>
    Public Overrides Sub SetTable()
        Rows.Clear()

        Dim _r As DataRow
        _r = NewRow()
        ' A CODIGO_ longer than 20 characters makes this assignment throw, because the column's
        ' MaxLength is enforced when a value is set. The same holds for the other length-limited
        ' strings.
        _r("CODIGO") = CODIGO_
        _r("CODBAR") = CODBAR_
        _r("CODABR") = CODABR_
        _r("SUBRUB") = SUBRUB_
        _r("TIPPRO") = TIPPRO_
        _r("DESCRI") = DESCRI_
        _r("OBSERV") = OBSERV_
        _r("MUESTK") = MUESTK_
        _r("MODELO") = MODELO_
        _r("PERFIL") = PERFIL_
        _r("UNIDAD") = UNIDAD_
        ' Date fields can't be Nothing, so an unset FECALT_ or FECMOD_ is written as Date's
        ' default value, never as DBNull.
        _r("FECALT") = FECALT_
        _r("TIPMOV") = TIPMOV_
        ' The nullable Decimal and Short columns likewise always get a number here, 0 when the
        ' field was never set, so SetTable never stores DBNull in them.
        _r("COSREP") = COSREP_
        _r("PRELIS") = PRELIS_
        _r("PORUTI") = PORUTI_
        _r("IVA") = IVA_
        _r("MONEDA") = MONEDA_
        _r("NIVMIN") = NIVMIN_
        _r("NIVREP") = NIVREP_
        _r("NIVOPT") = NIVOPT_
        _r("STOINI") = STOINI_
        _r("STRUTI") = STRUTI_
        _r("UBICAC") = UBICAC_
        _r("COMISI") = COMISI_
        _r("ESCOMP") = ESCOMP_
        _r("TIPCOM") = TIPCOM_
        _r("CONSER") = CONSER_
        _r("GTACOM") = GTACOM_
        _r("GTAVTA") = GTAVTA_
        _r("PRESEN") = PRESEN_
        _r("CANTID") = CANTID_
        _r("IMPINT") = IMPINT_
        _r("CALCAN") = CALCAN_
        _r("MUELIS") = MUELIS_
        _r("FECMOD") = FECMOD_
        _r("BONIFI") = BONIFI_

        ' Non-null checks run when the row is added. Every non-null column here is fed either from
        ' a value-type field or from a string field that the constructor starts as empty.
        Rows.Add(_r)
    End Sub

    ''' <summary>
    ''' With no row given, this reads Rows(0), and because r is ByRef that row is handed back to the
    ''' caller. Any exception is passed on to the caller, including the one from an empty table.
    ''' Fields read before the failure keep their new values and later ones keep their old values.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If r Is Nothing Then
                r = Rows(0)
            End If

            ' r may come from any table that has these column names, not only this one. A missing
            ' column throws at its read.
            CODIGO_ = NNString(r("CODIGO"))
            CODBAR_ = NNString(r("CODBAR"))
            CODABR_ = NNString(r("CODABR"))
            SUBRUB_ = NNInt16(r("SUBRUB"))
            TIPPRO_ = NNInt16(r("TIPPRO"))
            DESCRI_ = NNString(r("DESCRI"))
            OBSERV_ = NNString(r("OBSERV"))
            MUESTK_ = NNInt16(r("MUESTK"))
            MODELO_ = NNInt32(r("MODELO"))
            PERFIL_ = NNInt16(r("PERFIL"))
            UNIDAD_ = NNInt16(r("UNIDAD"))
            FECALT_ = NNDateTime(r("FECALT"))
            TIPMOV_ = NNInt16(r("TIPMOV"))
            COSREP_ = NNDecimal(r("COSREP"))
            PRELIS_ = NNDecimal(r("PRELIS"))
            PORUTI_ = NNDecimal(r("PORUTI"))
            IVA_ = NNDecimal(r("IVA"))
            MONEDA_ = NNInt16(r("MONEDA"))
            NIVMIN_ = NNDecimal(r("NIVMIN"))
            NIVREP_ = NNDecimal(r("NIVREP"))
            NIVOPT_ = NNDecimal(r("NIVOPT"))
            STOINI_ = NNDecimal(r("STOINI"))
            STRUTI_ = NNString(r("STRUTI"))
            UBICAC_ = NNInt16(r("UBICAC"))
            COMISI_ = NNDecimal(r("COMISI"))
            ESCOMP_ = NNInt16(r("ESCOMP"))
            TIPCOM_ = NNInt16(r("TIPCOM"))
            CONSER_ = NNInt16(r("CONSER"))
            GTACOM_ = NNInt16(r("GTACOM"))
            GTAVTA_ = NNInt16(r("GTAVTA"))
            PRESEN_ = NNInt16(r("PRESEN"))
            CANTID_ = NNDecimal(r("CANTID"))
            IMPINT_ = NNDecimal(r("IMPINT"))
            CALCAN_ = NNInt16(r("CALCAN"))
            MUELIS_ = NNInt16(r("MUELIS"))
            FECMOD_ = NNDateTime(r("FECMOD"))
            BONIFI_ = NNDecimal(r("BONIFI"))

        Catch ex As Exception
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' ENr is passed to the base class unchanged. Everything after that builds the schema, and the
    ''' order of the Columns.Add calls sets each column's ordinal.
    ''' </summary>
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "ARTICULOS"
        Columns.Add("CODIGO", Type.GetType("System.String"))
        Columns("CODIGO").AllowDBNull = False
        Columns("CODIGO").MaxLength = 20
        ' String fields start as String.Empty, so a fresh instance sends empty text, not Nothing,
        ' into CODIGO and DESCRI, which reject DBNull.
        CODIGO_ = System.String.Empty
        Columns.Add("CODBAR", Type.GetType("System.String"))
        Columns("CODBAR").AllowDBNull = True
        Columns("CODBAR").MaxLength = 20
        CODBAR_ = System.String.Empty
        Columns.Add("CODABR", Type.GetType("System.String"))
        Columns("CODABR").AllowDBNull = True
        Columns("CODABR").MaxLength = 10
        CODABR_ = System.String.Empty
        ' SUBRUB, TIPMOV and PRESEN are the only numeric columns that reject DBNull. The others
        ' accept it, though SetTable never writes it.
        Columns.Add("SUBRUB", Type.GetType("System.Int16"))
        Columns("SUBRUB").AllowDBNull = False
        Columns.Add("TIPPRO", Type.GetType("System.Int16"))
        Columns("TIPPRO").AllowDBNull = True
        Columns.Add("DESCRI", Type.GetType("System.String"))
        Columns("DESCRI").AllowDBNull = False
        Columns("DESCRI").MaxLength = 250
        DESCRI_ = System.String.Empty
        Columns.Add("OBSERV", Type.GetType("System.String"))
        Columns("OBSERV").AllowDBNull = True
        ' OBSERV is the longest text column at 10240 characters. DESCRI allows 250, and the other
        ' strings allow 10 to 20.
        Columns("OBSERV").MaxLength = 10240
        OBSERV_ = System.String.Empty
        Columns.Add("MUESTK", Type.GetType("System.Int16"))
        Columns("MUESTK").AllowDBNull = True
        Columns.Add("MODELO", Type.GetType("System.Int32"))
        Columns("MODELO").AllowDBNull = True
        Columns.Add("PERFIL", Type.GetType("System.Int16"))
        Columns("PERFIL").AllowDBNull = True
        Columns.Add("UNIDAD", Type.GetType("System.Int16"))
        Columns("UNIDAD").AllowDBNull = True
        Columns.Add("FECALT", Type.GetType("System.DateTime"))
        Columns("FECALT").AllowDBNull = True
        Columns.Add("TIPMOV", Type.GetType("System.Int16"))
        Columns("TIPMOV").AllowDBNull = False
        Columns.Add("COSREP", Type.GetType("System.Decimal"))
        Columns("COSREP").AllowDBNull = True
        Columns.Add("PRELIS", Type.GetType("System.Decimal"))
        Columns("PRELIS").AllowDBNull = True
        Columns.Add("PORUTI", Type.GetType("System.Decimal"))
        Columns("PORUTI").AllowDBNull = True
        Columns.Add("IVA", Type.GetType("System.Decimal"))
        Columns("IVA").AllowDBNull = True
        Columns.Add("MONEDA", Type.GetType("System.Int16"))
        Columns("MONEDA").AllowDBNull = True
        Columns.Add("NIVMIN", Type.GetType("System.Decimal"))
        Columns("NIVMIN").AllowDBNull = True
        Columns.Add("NIVREP", Type.GetType("System.Decimal"))
        Columns("NIVREP").AllowDBNull = True
        Columns.Add("NIVOPT", Type.GetType("System.Decimal"))
        Columns("NIVOPT").AllowDBNull = True
        Columns.Add("STOINI", Type.GetType("System.Decimal"))
        Columns("STOINI").AllowDBNull = True
        Columns.Add("STRUTI", Type.GetType("System.String"))
        Columns("STRUTI").AllowDBNull = True
        Columns("STRUTI").MaxLength = 20
        STRUTI_ = System.String.Empty
        Columns.Add("UBICAC", Type.GetType("System.Int16"))
        Columns("UBICAC").AllowDBNull = True
        Columns.Add("COMISI", Type.GetType("System.Decimal"))
        Columns("COMISI").AllowDBNull = True
        Columns.Add("ESCOMP", Type.GetType("System.Int16"))
        Columns("ESCOMP").AllowDBNull = True
        Columns.Add("TIPCOM", Type.GetType("System.Int16"))
        Columns("TIPCOM").AllowDBNull = True
        Columns.Add("CONSER", Type.GetType("System.Int16"))
        Columns("CONSER").AllowDBNull = True
        Columns.Add("GTACOM", Type.GetType("System.Int16"))
        Columns("GTACOM").AllowDBNull = True
        Columns.Add("GTAVTA", Type.GetType("System.Int16"))
        Columns("GTAVTA").AllowDBNull = True
        Columns.Add("PRESEN", Type.GetType("System.Int16"))
        Columns("PRESEN").AllowDBNull = False
        Columns.Add("CANTID", Type.GetType("System.Decimal"))
        Columns("CANTID").AllowDBNull = True
        Columns.Add("IMPINT", Type.GetType("System.Decimal"))
        Columns("IMPINT").AllowDBNull = True
        Columns.Add("CALCAN", Type.GetType("System.Int16"))
        Columns("CALCAN").AllowDBNull = True
        Columns.Add("MUELIS", Type.GetType("System.Int16"))
        Columns("MUELIS").AllowDBNull = True
        Columns.Add("FECMOD", Type.GetType("System.DateTime"))
        Columns("FECMOD").AllowDBNull = True
        Columns.Add("BONIFI", Type.GetType("System.Decimal"))
        Columns("BONIFI").AllowDBNull = True

        ' ReDim Preserve with upper bound 0 makes a one-element array, so CODIGO alone is the key
        ' and no two rows can share a code.
        Dim _pk() As DataColumn
        ReDim Preserve _pk(0)
        _pk(0) = Columns("CODIGO")
        Me.PrimaryKey = _pk

        ' Each TF-> tag stores a table name in its key and a column name in its value. None of
        ' these tags is read inside this class.
        Columns("PRESEN").ExtendedProperties.Add("TF->PRESENTACIONES", "NUMERO")
        Columns("MODELO").ExtendedProperties.Add("TF->MODELO", "NUMERO")
        Columns("MONEDA").ExtendedProperties.Add("TF->MONEDAS", "NUMERO")
        Columns("PERFIL").ExtendedProperties.Add("TF->PERFILES", "NUMERO")
        Columns("SUBRUB").ExtendedProperties.Add("TF->SUBRUBROS_ART", "NUMERO")
        Columns("TIPMOV").ExtendedProperties.Add("TF->TIPOMOV", "NUMERO")
        Columns("TIPPRO").ExtendedProperties.Add("TF->TIPO_PRODUCTO", "NUMERO")
        Columns("UNIDAD").ExtendedProperties.Add("TF->UNIDADES", "NUMERO")
        Columns("UBICAC").ExtendedProperties.Add("TF->UBICACIONES_ART", "NUMERO")

    End Sub
End Class
