' Maps a single MOV_MANODEOBRA row between public fields and the inherited table, in the same
' pattern as the other Tabla subclasses here. The constructor defines the columns and keys the
' table on NUMERO. SetTable clears the table and writes the fields into one new row. SetProperty
' reads a given row, or the first one, back into the fields. MONTO is a column of its own, and
' nothing here computes it from CANTID and PREUNI.
Imports Comunes.Enter.Util.Comunes
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Imports UtilData.Enter.UtilData.DB
Imports IBusinessObjects.Enter

Imports System.Data.SqlClient

Public Class MOV_MANODEOBRA : Inherits Tabla
    Public NUMERO_ As Int32
    Public PROVEE_ As Int32
    Public FECHA_ As Date
    Public NROCOM_ As Int32
    Public OBSERV_ As String
    Public CANTID_ As Decimal
    Public PREUNI_ As Decimal
    Public PRESUP_ As Int32
    Public NUMASI_ As Int16
    Public ASIENT_ As Int32
    Public MONTO_ As Decimal

    ''' <summary>
    ''' Every field is written, including those whose columns allow DBNull. A zero CANTID_ or
    ''' PREUNI_ is therefore stored as 0 rather than as a missing value, and an unset FECHA_ becomes
    ''' DateTime.MinValue.
    ''' </summary>
    Overrides Sub SetTable()
        Rows.Clear()
        Dim r As DataRow = NewRow()
        r.Item("NUMERO") = NUMERO_
        r.Item("PROVEE") = PROVEE_
        r.Item("FECHA") = FECHA_
        r.Item("NROCOM") = NROCOM_
        r.Item("OBSERV") = OBSERV_
        r.Item("CANTID") = CANTID_
        r.Item("PREUNI") = PREUNI_
        r.Item("PRESUP") = PRESUP_
        r.Item("NUMASI") = NUMASI_
        r.Item("ASIENT") = ASIENT_
        ' MONTO_ is written as held. With CANTID_ 2, PREUNI_ 10 and MONTO_ never set, the row
        ' stores MONTO 0.
        r.Item("MONTO") = MONTO_
        Rows.Add(r)
    End Sub

    ''' <summary>
    ''' Because r is ByRef, a caller passing a variable that holds Nothing gets it back pointing at
    ''' Rows(0). Exceptions are passed on to the caller, so a failed read leaves stale values in
    ''' the fields after it.
    ''' </summary>
    Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)

        Try
            If r Is Nothing Then
                r = Rows(0)
            End If
            NUMERO_ = NNInt32(r("NUMERO"))
            PROVEE_ = NNInt32(r("PROVEE"))
            FECHA_ = NNDateTime(r("FECHA"))
            ' NROCOM is Int32 here, unlike the String NROCOM in MOV_ARTICULOS, so it is read
            ' through NNInt32.
            NROCOM_ = NNInt32(r("NROCOM"))
            OBSERV_ = NNString(r("OBSERV"))
            CANTID_ = NNDecimal(r("CANTID"))
            PREUNI_ = NNDecimal(r("PREUNI"))
            PRESUP_ = NNInt32(r("PRESUP"))
            NUMASI_ = NNInt16(r("NUMASI"))
            ASIENT_ = NNInt32(r("ASIENT"))
            MONTO_ = NNDecimal(r("MONTO"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        ' The base constructor must run first; TableName and Columns are inherited members set up
        ' after it.
        MyBase.new(ENr)

        TableName = "MOV_MANODEOBRA"

        Columns.Add("NUMERO", Type.GetType("System.Int32"))
        Columns("NUMERO").AllowDBNull = False
        Columns.Add("PROVEE", Type.GetType("System.Int32"))
        Columns("PROVEE").AllowDBNull = False
        Columns.Add("FECHA", Type.GetType("System.DateTime"))
        Columns("FECHA").AllowDBNull = True
        Columns.Add("NROCOM", Type.GetType("System.Int32"))
        Columns("NROCOM").AllowDBNull = True
        Columns.Add("OBSERV", Type.GetType("System.String"))
        Columns("OBSERV").AllowDBNull = True
        ' OBSERV is limited to 100 characters here against 1024 in MOV_ARTICULOS, so a
        ' 101-character OBSERV_ makes SetTable throw.
        Columns("OBSERV").MaxLength = 100
        Me.OBSERV_ = ""
        Columns.Add("CANTID", Type.GetType("System.Decimal"))
        Columns("CANTID").AllowDBNull = True
        Columns.Add("PREUNI", Type.GetType("System.Decimal"))
        Columns("PREUNI").AllowDBNull = True
        Columns.Add("PRESUP", Type.GetType("System.Int32"))
        ' PRESUP forbids DBNull while CANTID, PREUNI and MONTO allow it. SetTable never writes
        ' DBNull, so these flags only matter for rows added by other means.
        Columns("PRESUP").AllowDBNull = False
        Columns.Add("NUMASI", Type.GetType("System.Int16"))
        Columns("NUMASI").AllowDBNull = True
        Columns.Add("ASIENT", Type.GetType("System.Int32"))
        Columns("ASIENT").AllowDBNull = True
        Columns.Add("MONTO", Type.GetType("System.Decimal"))
        Columns("MONTO").AllowDBNull = True

        Dim ColPk() As DataColumn
        ReDim Preserve ColPk(0)
        ColPk(0) = Columns("NUMERO")
        PrimaryKey = ColPk

        Columns("PROVEE").ExtendedProperties.Add("TF->CUENTAS", "NUMINT")
        Columns("PRESUP").ExtendedProperties.Add("TF->PRESUPUESTOS", "NUMERO")
        ' ASIENT is tagged to MOVCONTABLES.ASIENT, the same target that NOCONXCON gives NUMCON.
        Columns("ASIENT").ExtendedProperties.Add("TF->MOVCONTABLES", "ASIENT")

    End Sub

End Class
