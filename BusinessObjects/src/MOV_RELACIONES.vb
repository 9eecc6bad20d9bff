' Maps one MOV_RELACIONES row, thirteen columns, between public fields and the inherited table.
' Dates and times are kept as separate DateTime pairs (FECALT/HORALT, FECVEN/HORVEN,
' FECREA/HORREA), and each value is copied whole with no splitting or joining. The constructor
' defines the columns, the NUMERO key and four tags. SetTable replaces the table content with one
' row built from the fields. SetProperty fills the fields from a given row or from the first held
' row.
Imports Comunes.Enter.Util.Comunes
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Imports UtilData.Enter.UtilData.DB
Imports IBusinessObjects.Enter

Imports System.Data.SqlClient

Public Class MOV_RELACIONES : Inherits Tabla
    Public NUMERO_ As Int32
    Public TIPREL_ As Int16
    Public CUENTA_ As Int32
    Public ESTADO_ As Int16
    Public FECALT_ As DateTime
    Public HORALT_ As DateTime
    Public DESPRO_ As String
    Public FECVEN_ As DateTime
    Public HORVEN_ As DateTime
    Public DESSOL_ As String
    Public RESPON_ As Int16
    Public FECREA_ As DateTime
    Public HORREA_ As DateTime

    ''' <summary>
    ''' Every date and time column allows DBNull, but unset date and time fields are still written
    ''' as DateTime.MinValue rather than DBNull.
    ''' </summary>
    Overrides Sub SetTable()
        Rows.Clear()
        Dim r As DataRow = NewRow()
        r.Item("NUMERO") = NUMERO_
        r.Item("TIPREL") = TIPREL_
        r.Item("CUENTA") = CUENTA_
        r.Item("ESTADO") = ESTADO_
        r.Item("FECALT") = FECALT_
        ' HORALT_ is stored as a full DateTime, so any date part it carries is kept, not stripped.
        r.Item("HORALT") = HORALT_
        r.Item("DESPRO") = DESPRO_
        r.Item("FECVEN") = FECVEN_
        r.Item("HORVEN") = HORVEN_
        r.Item("DESSOL") = DESSOL_
        r.Item("RESPON") = RESPON_
        r.Item("FECREA") = FECREA_
        r.Item("HORREA") = HORREA_
        Rows.Add(r)
    End Sub

    ''' <summary>
    ''' Fields are read in column order and exceptions are passed on to the caller. If HORVEN
    ''' fails, NUMERO through FECVEN are updated and the rest keep their previous values.
    ''' </summary>
    Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)

        Try
            ' When r is Nothing the first held row is used, and the caller's variable receives
            ' that row because r is ByRef. With no rows, this line throws before NUMERO_ changes.
            If r Is Nothing Then
                r = Rows(0)
            End If
            NUMERO_ = NNInt32(r("NUMERO"))
            TIPREL_ = NNInt16(r("TIPREL"))
            CUENTA_ = NNInt32(r("CUENTA"))
            ESTADO_ = NNInt16(r("ESTADO"))
            FECALT_ = NNDateTime(r("FECALT"))
            HORALT_ = NNDateTime(r("HORALT"))
            DESPRO_ = NNString(r("DESPRO"))
            FECVEN_ = NNDateTime(r("FECVEN"))
            HORVEN_ = NNDateTime(r("HORVEN"))
            DESSOL_ = NNString(r("DESSOL"))
            RESPON_ = NNInt16(r("RESPON"))
            FECREA_ = NNDateTime(r("FECREA"))
            HORREA_ = NNDateTime(r("HORREA"))
        Catch ex As Exception
            Throw
        End Try

    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.new(ENr)

        TableName = "MOV_RELACIONES"

        Columns.Add("NUMERO", Type.GetType("System.Int32"))
        ' NUMERO is the only column that forbids DBNull, and it is also the key.
        Columns("NUMERO").AllowDBNull = False
        Columns.Add("TIPREL", Type.GetType("System.Int16"))
        Columns("TIPREL").AllowDBNull = True
        Columns.Add("CUENTA", Type.GetType("System.Int32"))
        Columns("CUENTA").AllowDBNull = True
        Columns.Add("ESTADO", Type.GetType("System.Int16"))
        Columns("ESTADO").AllowDBNull = True
        Columns.Add("FECALT", Type.GetType("System.DateTime"))
        Columns("FECALT").AllowDBNull = True
        Columns.Add("HORALT", Type.GetType("System.DateTime"))
        Columns("HORALT").AllowDBNull = True
        Columns.Add("DESPRO", Type.GetType("System.String"))
        Columns("DESPRO").AllowDBNull = True
        ' DESPRO and DESSOL each take up to 250 characters, so a 251-character DESPRO_ makes
        ' SetTable throw ArgumentException.
        Columns("DESPRO").MaxLength = 250
        Me.DESPRO_ = ""
        Columns.Add("FECVEN", Type.GetType("System.DateTime"))
        Columns("FECVEN").AllowDBNull = True
        Columns.Add("HORVEN", Type.GetType("System.DateTime"))
        Columns("HORVEN").AllowDBNull = True
        Columns.Add("DESSOL", Type.GetType("System.String"))
        Columns("DESSOL").AllowDBNull = True
        Columns("DESSOL").MaxLength = 250
        Me.DESSOL_ = ""
        Columns.Add("RESPON", Type.GetType("System.Int16"))
        Columns("RESPON").AllowDBNull = True
        Columns.Add("FECREA", Type.GetType("System.DateTime"))
        Columns("FECREA").AllowDBNull = True
        Columns.Add("HORREA", Type.GetType("System.DateTime"))
        Columns("HORREA").AllowDBNull = True

        Dim ColPk() As DataColumn
        ReDim Preserve ColPk(0)
        ColPk(0) = Columns("NUMERO")
        PrimaryKey = ColPk

        ' Each tag's key names a table after TF-> and its value names a column. CUENTA has the
        ' same target, CUENTAS.NUMINT, that PROVEE has in MOV_MANODEOBRA.
        Columns("CUENTA").ExtendedProperties.Add("TF->CUENTAS", "NUMINT")
        Columns("ESTADO").ExtendedProperties.Add("TF->ESTADOS_RELACIONES", "NUMERO")
        Columns("RESPON").ExtendedProperties.Add("TF->RESPONSABLES_RELACIONES", "NUMERO")
        Columns("TIPREL").ExtendedProperties.Add("TF->TIPO_RELACIONES", "NUMERO")

    End Sub

End Class
