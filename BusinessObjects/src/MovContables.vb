' Keeps one record as public fields and as a one-row table, and copies values between the two. The
' constructor defines each column's type, null rule and string length, makes ASIENT the primary
' key, and tags some columns with TF-> entries. SetTable clears the rows and writes the fields
' into a single new row, and SetProperty reads a row, by default the first, back into the fields.
' All three list the same columns in the same order and match them only by name, so a column added
' or renamed has to change in all three. The fields keep their values between calls, so calling
' SetProperty and then SetTable rebuilds the row from the values that were read.
Option Strict On
Imports Comunes.Enter.Util.Comunes

Public Class MOVCONTABLES
    Inherits Tabla
    ''' <summary>
    ''' Each public field stands for the column of the same name without the trailing underscore.
    ''' The trailing comments give the column's storage size, which New enforces only for strings,
    ''' through MaxLength. A new column needs its Columns.Add in New before SetTable or SetProperty
    ''' refers to it, because a column name missing from the table throws in those lookups.
    ''' </summary>
    Public ASIENT_ As Int32 'Numérico (6,0)
    Public UNINEG_ As Int16 'Numérico (2,0)
    ''' <summary>
    ''' New sets only the string fields, so the Date, Decimal and integer fields start at their type
    ''' defaults of 0 or 1/1/0001 00:00. A fresh object passed straight to SetTable therefore writes
    ''' ASIENT 0 and FECHA 1/1/0001.
    ''' </summary>
    Public FECHA_ As Date 'Fecha
    Public COMPRO_ As String 'Carácter (3)
    Public NROCOM_ As String 'Carácter (13)
    Public CTACTE_ As Int32 'Numérico (6,0)
    Public FORPAG_ As Int16 'Numérico (1,0)
    ''' <summary>
    ''' From FECVEN on, the columns allow DBNull except TOTAL, NUMTIT and MONEDA. The value-typed
    ''' fields can't hold a missing value, though, so SetTable stores a number or a date for each of
    ''' them and never DBNull.
    ''' </summary>
    Public FECVEN_ As Date '' 'Fecha
    Public NETO1_ As Decimal '' 'Numérico (10,2)
    Public NETO2_ As Decimal '' 'Numérico (10,2)
    Public NOGRAB_ As Decimal '' 'Numérico (10,2)
    Public IVA1_ As Decimal '' 'Numérico (10,2)
    Public ALICU1_ As Decimal '' 'Numérico (5,2)
    Public IVA2_ As Decimal '' 'Numérico (10,2)
    Public ALICU2_ As Decimal '' 'Numérico (5,2)
    Public RETIVA_ As Decimal '' 'Numérico (10,2)
    Public RETDGR_ As Decimal '' 'Numérico (10,2)
    Public RETGAN_ As Decimal '' 'Numérico (10,2)
    Public DESCUE_ As Decimal '' 'Numérico (10,2)
    Public EFECTI_ As Decimal '' 'Numérico (10,2)
    Public CHEQUE_ As Decimal '' 'Numérico (10,2)
    Public TARCRE_ As Decimal '' 'Numérico (10,2)
    Public TARDEB_ As Decimal '' 'Numérico (10,2)
    Public DOCUME_ As Decimal '' 'Numérico (10,2)
    Public TRANFE_ As Decimal '' 'Numérico (10,2)
    Public TRACBU_ As Decimal '' 'Numérico (10,2)
    Public NROCBU_ As String '' 'Carácter (15)
    Public FECCBU_ As Date '' 'Fecha
    Public TOTAL_ As Decimal '' 'Numérico (13,2)
    Public IMPINT_ As Decimal '' 'Numérico (10,2)
    Public DEDNET_ As Decimal '' 'Numérico (10,2)
    Public DEDNE2_ As Decimal '' 'Numérico (10,2)
    Public DEDNOG_ As Decimal '' 'Numérico (10,2)
    Public DEDALI_ As Decimal '' 'Numérico (5,2)
    Public DEDAL2_ As Decimal '' 'Numérico (5,2)
    Public DEDIVA_ As Decimal '' 'Numérico (10,2)
    Public DEDIV2_ As Decimal '' 'Numérico (10,2)
    Public DEDPER_ As Decimal '' 'Numérico (10,2)
    Public DEDTOT_ As Decimal '' 'Numérico (10,2)
    Public CONTRA_ As Int32 '' 'Numérico (6,0)
    Public FECCAN_ As Date '' 'Fecha
    Public FECANU_ As Date '' 'Fecha
    Public NUMTIT_ As Int32 'Numérico (6,0)
    Public TITULA_ As String ' Univoco 'Carácter (40)
    Public CUIT_ As String 'Carácter (13)
    Public MONEDA_ As Int16 'Numérico (2,0)
    Public TASA_ As Decimal '' 'Numérico (5,2)
    Public OBSERV_ As String '' 'Memo
    Public TOTRET_ As Decimal '' 'Numérico (10,2)
    Public STRDES_ As String '' 'Carácter (20)
    Public PORDES_ As Decimal '' 'Numérico (5,2)
    Public LISPRE_ As Int16 '' 'Numérico (3,0)
    Public FACTOR_ As Decimal '' 'Numérico (4,2)
    Public NROCAI_ As String '' 'Carácter (20)
    Public FECCAI_ As Date '' 'Fecha
    Public IMPFIS_ As Int16 '' 'Numérico (1,0)
    Public NRODES_ As String '' 'Carácter (1024)
    Public NROCAE_ As String '' 'Carácter (512)
    Public FECCAE_ As Date '' 'Fecha
    Public CAE_ID_ As Int32 '' 'Numérico (18,0)
    ''' <summary>
    ''' Rebuilds the table as exactly one row that holds the current field values. NewRow gives the
    ''' row the columns defined in New, and the row joins the table only at the final Rows.Add.
    ''' </summary>
    Public Overloads Overrides Sub SetTable()
        ' Clearing first keeps the table at one row and keeps Rows.Add from hitting the ASIENT
        ' primary key. Without it, calling SetTable twice with the same ASIENT_ would reject the
        ' second row as a duplicate.
        Me.Rows.Clear()
        Dim r As System.Data.DataRow
        r = Me.NewRow
        r("ASIENT") = ASIENT_
        r("UNINEG") = UNINEG_
        r("FECHA") = FECHA_
        ' A string longer than the column's MaxLength throws at its assignment, before the row is
        ' added. For example, COMPRO_ = "ABCD" has 4 characters against a limit of 3, and because
        ' Clear has already run, the table is left empty.
        r("COMPRO") = COMPRO_
        r("NROCOM") = NROCOM_
        r("CTACTE") = CTACTE_
        r("FORPAG") = FORPAG_
        r("FECVEN") = FECVEN_
        r("NETO1") = NETO1_
        r("NETO2") = NETO2_
        r("NOGRAB") = NOGRAB_
        r("IVA1") = IVA1_
        r("ALICU1") = ALICU1_
        r("IVA2") = IVA2_
        r("ALICU2") = ALICU2_
        r("RETIVA") = RETIVA_
        r("RETDGR") = RETDGR_
        r("RETGAN") = RETGAN_
        r("DESCUE") = DESCUE_
        r("EFECTI") = EFECTI_
        r("CHEQUE") = CHEQUE_
        r("TARCRE") = TARCRE_
        r("TARDEB") = TARDEB_
        r("DOCUME") = DOCUME_
        r("TRANFE") = TRANFE_
        r("TRACBU") = TRACBU_
        r("NROCBU") = NROCBU_
        r("FECCBU") = FECCBU_
        r("TOTAL") = TOTAL_
        r("IMPINT") = IMPINT_
        r("DEDNET") = DEDNET_
        r("DEDNE2") = DEDNE2_
        r("DEDNOG") = DEDNOG_
        r("DEDALI") = DEDALI_
        r("DEDAL2") = DEDAL2_
        r("DEDIVA") = DEDIVA_
        r("DEDIV2") = DEDIV2_
        r("DEDPER") = DEDPER_
        r("DEDTOT") = DEDTOT_
        r("CONTRA") = CONTRA_
        r("FECCAN") = FECCAN_
        r("FECANU") = FECANU_
        r("NUMTIT") = NUMTIT_
        r("TITULA") = TITULA_
        r("CUIT") = CUIT_
        r("MONEDA") = MONEDA_
        r("TASA") = TASA_
        ' New caps OBSERV at 10240 characters, so longer text fails at this assignment in the same
        ' way as any other over-length string.
        r("OBSERV") = OBSERV_
        r("TOTRET") = TOTRET_
        r("STRDES") = STRDES_
        r("PORDES") = PORDES_
        r("LISPRE") = LISPRE_
        r("FACTOR") = FACTOR_
        r("NROCAI") = NROCAI_
        r("FECCAI") = FECCAI_
        r("IMPFIS") = IMPFIS_
        r("NRODES") = NRODES_
        r("NROCAE") = NROCAE_
        r("FECCAE") = FECCAE_
        r("CAE_ID") = CAE_ID_
        ' The row first meets the table's constraints here, both the ASIENT key and the
        ' AllowDBNull = False columns. Any throw on an earlier line leaves the table empty rather
        ' than holding a partly filled row.
        Rows.Add(r)
    End Sub
    ''' <summary>
    ''' Copies one row back into the fields, matching every column by name, so any DataRow whose
    ''' table has all these column names can be passed, not only a row of this table. Each value
    ''' goes through a FuncionesComunes helper whose return type matches the field. Option Strict On
    ''' needs that explicit conversion from Object.
    ''' </summary>
    Public Overrides Sub SetProperty(Optional ByRef r As System.Data.DataRow = Nothing)
        Try
            ' r is ByRef, so a caller passing a variable that holds Nothing gets that variable
            ' set to Rows(0). On an empty table Rows(0) throws, every field keeps its previous
            ' value, and the exception is passed on to the caller.
            If r Is Nothing Then r = Rows(0)
            ' Fields are assigned in order inside one Try. If a read fails partway, for
            ' example on a misspelled column name, the fields before it are updated and the
            ' rest keep their old values, and the error is passed on to the caller.
            Me.ASIENT_ = FuncionesComunes.NNInt32(r("ASIENT"))
            Me.UNINEG_ = FuncionesComunes.NNInt16(r("UNINEG"))
            Me.FECHA_ = FuncionesComunes.NNDateTime(r("FECHA"))
            Me.COMPRO_ = FuncionesComunes.NNString(r("COMPRO"))
            Me.NROCOM_ = FuncionesComunes.NNString(r("NROCOM"))
            Me.CTACTE_ = FuncionesComunes.NNInt32(r("CTACTE"))
            Me.FORPAG_ = FuncionesComunes.NNInt16(r("FORPAG"))
            Me.FECVEN_ = FuncionesComunes.NNDateTime(r("FECVEN"))
            Me.NETO1_ = FuncionesComunes.NNDecimal(r("NETO1"))
            Me.NETO2_ = FuncionesComunes.NNDecimal(r("NETO2"))
            Me.NOGRAB_ = FuncionesComunes.NNDecimal(r("NOGRAB"))
            Me.IVA1_ = FuncionesComunes.NNDecimal(r("IVA1"))
            Me.ALICU1_ = FuncionesComunes.NNDecimal(r("ALICU1"))
            Me.IVA2_ = FuncionesComunes.NNDecimal(r("IVA2"))
            Me.ALICU2_ = FuncionesComunes.NNDecimal(r("ALICU2"))
            Me.RETIVA_ = FuncionesComunes.NNDecimal(r("RETIVA"))
            Me.RETDGR_ = FuncionesComunes.NNDecimal(r("RETDGR"))
            Me.RETGAN_ = FuncionesComunes.NNDecimal(r("RETGAN"))
            Me.DESCUE_ = FuncionesComunes.NNDecimal(r("DESCUE"))
            Me.EFECTI_ = FuncionesComunes.NNDecimal(r("EFECTI"))
            Me.CHEQUE_ = FuncionesComunes.NNDecimal(r("CHEQUE"))
            Me.TARCRE_ = FuncionesComunes.NNDecimal(r("TARCRE"))
            Me.TARDEB_ = FuncionesComunes.NNDecimal(r("TARDEB"))
            Me.DOCUME_ = FuncionesComunes.NNDecimal(r("DOCUME"))
            Me.TRANFE_ = FuncionesComunes.NNDecimal(r("TRANFE"))
            Me.TRACBU_ = FuncionesComunes.NNDecimal(r("TRACBU"))
            Me.NROCBU_ = FuncionesComunes.NNString(r("NROCBU"))
            Me.FECCBU_ = FuncionesComunes.NNDateTime(r("FECCBU"))
            Me.TOTAL_ = FuncionesComunes.NNDecimal(r("TOTAL"))
            Me.IMPINT_ = FuncionesComunes.NNDecimal(r("IMPINT"))
            Me.DEDNET_ = FuncionesComunes.NNDecimal(r("DEDNET"))
            Me.DEDNE2_ = FuncionesComunes.NNDecimal(r("DEDNE2"))
            Me.DEDNOG_ = FuncionesComunes.NNDecimal(r("DEDNOG"))
            Me.DEDALI_ = FuncionesComunes.NNDecimal(r("DEDALI"))
            Me.DEDAL2_ = FuncionesComunes.NNDecimal(r("DEDAL2"))
            Me.DEDIVA_ = FuncionesComunes.NNDecimal(r("DEDIVA"))
            Me.DEDIV2_ = FuncionesComunes.NNDecimal(r("DEDIV2"))
            Me.DEDPER_ = FuncionesComunes.NNDecimal(r("DEDPER"))
            Me.DEDTOT_ = FuncionesComunes.NNDecimal(r("DEDTOT"))
            Me.CONTRA_ = FuncionesComunes.NNInt32(r("CONTRA"))
            Me.FECCAN_ = FuncionesComunes.NNDateTime(r("FECCAN"))
            Me.FECANU_ = FuncionesComunes.NNDateTime(r("FECANU"))
            Me.NUMTIT_ = FuncionesComunes.NNInt32(r("NUMTIT"))
            Me.TITULA_ = FuncionesComunes.NNString(r("TITULA"))
            Me.CUIT_ = FuncionesComunes.NNString(r("CUIT"))
            Me.MONEDA_ = FuncionesComunes.NNInt16(r("MONEDA"))
            Me.TASA_ = FuncionesComunes.NNDecimal(r("TASA"))
            ' The OBSERV field itself has no length check. The 10240 limit applies only when
            ' SetTable writes the text into a row of this table.
            Me.OBSERV_ = FuncionesComunes.NNString(r("OBSERV"))
            Me.TOTRET_ = FuncionesComunes.NNDecimal(r("TOTRET"))
            Me.STRDES_ = FuncionesComunes.NNString(r("STRDES"))
            Me.PORDES_ = FuncionesComunes.NNDecimal(r("PORDES"))
            Me.LISPRE_ = FuncionesComunes.NNInt16(r("LISPRE"))
            Me.FACTOR_ = FuncionesComunes.NNDecimal(r("FACTOR"))
            Me.NROCAI_ = FuncionesComunes.NNString(r("NROCAI"))
            Me.FECCAI_ = FuncionesComunes.NNDateTime(r("FECCAI"))
            Me.IMPFIS_ = FuncionesComunes.NNInt16(r("IMPFIS"))
            Me.NRODES_ = FuncionesComunes.NNString(r("NRODES"))
            Me.NROCAE_ = FuncionesComunes.NNString(r("NROCAE"))
            Me.FECCAE_ = FuncionesComunes.NNDateTime(r("FECCAE"))
            ' CAE_ID is the last column read, so every field has been replaced from r only once
            ' this line completes.
            Me.CAE_ID_ = FuncionesComunes.NNInt32(r("CAE_ID"))
        Catch ex As Exception
            ' A bare Throw rethrows the caught exception unchanged with its original stack trace,
            ' so callers see the same error they would see without the Try.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Builds the schema in the same column order that SetTable and SetProperty use. ENr is passed
    ''' to the base constructor by reference, and the Optional default lets it be Nothing.
    ''' </summary>
    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)
        Me.TableName = "MOVCONTABLES"
        ' Each column is added and then set up by looking it up by name, so these name strings
        ' must match the ones in SetTable and SetProperty exactly. Type.GetType on the full System
        ' type names gives the Int32, Int16, DateTime, Decimal and String column types.
        Columns.Add("ASIENT", Type.GetType("System.Int32"))
        Columns("ASIENT").AllowDBNull = False : '' Numérico (6,0)
        Columns.Add("UNINEG", Type.GetType("System.Int16"))
        Columns("UNINEG").AllowDBNull = False : '' Numérico (2,0)
        Columns.Add("FECHA", Type.GetType("System.DateTime"))
        Columns("FECHA").AllowDBNull = False : '' Fecha
        Columns.Add("COMPRO", Type.GetType("System.String"))
        Columns("COMPRO").AllowDBNull = False : '' Carácter (3)
        Columns("COMPRO").MaxLength = 3
        ' Each string field is set to an empty string right after its column is added, so none of
        ' them starts as Nothing. The numeric and date fields keep their type defaults.
        COMPRO_ = ""
        Columns.Add("NROCOM", Type.GetType("System.String"))
        Columns("NROCOM").AllowDBNull = False : '' Carácter (13)
        Columns("NROCOM").MaxLength = 13
        NROCOM_ = ""
        Columns.Add("CTACTE", Type.GetType("System.Int32"))
        Columns("CTACTE").AllowDBNull = False : '' Numérico (6,0)
        Columns.Add("FORPAG", Type.GetType("System.Int16"))
        Columns("FORPAG").AllowDBNull = False : '' Numérico (1,0)
        Columns.Add("FECVEN", Type.GetType("System.DateTime"))
        Columns("FECVEN").AllowDBNull = True : '' Fecha
        Columns.Add("NETO1", Type.GetType("System.Decimal"))
        Columns("NETO1").AllowDBNull = True : '' Numérico (10,2)
        Columns.Add("NETO2", Type.GetType("System.Decimal"))
        Columns("NETO2").AllowDBNull = True : '' Numérico (10,2)
        Columns.Add("NOGRAB", Type.GetType("System.Decimal"))
        Columns("NOGRAB").AllowDBNull = True : '' Numérico (10,2)
        Columns.Add("IVA1", Type.GetType("System.Decimal"))
        Columns("IVA1").AllowDBNull = True : '' Numérico (10,2)
        Columns.Add("ALICU1", Type.GetType("System.Decimal"))
        Columns("ALICU1").AllowDBNull = True : '' Numérico (5,2)
        Columns.Add("IVA2", Type.GetType("System.Decimal"))
        Columns("IVA2").AllowDBNull = True : '' Numérico (10,2)
        Columns.Add("ALICU2", Type.GetType("System.Decimal"))
        Columns("ALICU2").AllowDBNull = True : '' Numérico (5,2)
        Columns.Add("RETIVA", Type.GetType("System.Decimal"))
        Columns("RETIVA").AllowDBNull = True : '' Numérico (10,2)
        Columns.Add("RETDGR", Type.GetType("System.Decimal"))
        Columns("RETDGR").AllowDBNull = True : '' Numérico (10,2)
        Columns.Add("RETGAN", Type.GetType("System.Decimal"))
        Columns("RETGAN").AllowDBNull = True : '' Numérico (10,2)
        Columns.Add("DESCUE", Type.GetType("System.Decimal"))
        Columns("DESCUE").AllowDBNull = True : '' Numérico (10,2)
        Columns.Add("EFECTI", Type.GetType("System.Decimal"))
        Columns("EFECTI").AllowDBNull = True : '' Numérico (10,2)
        Columns.Add("CHEQUE", Type.GetType("System.Decimal"))
        Columns("CHEQUE").AllowDBNull = True : '' Numérico (10,2)
        Columns.Add("TARCRE", Type.GetType("System.Decimal"))
        Columns("TARCRE").AllowDBNull = True : '' Numérico (10,2)
        Columns.Add("TARDEB", Type.GetType("System.Decimal"))
        Columns("TARDEB").AllowDBNull = True : '' Numérico (10,2)
        Columns.Add("DOCUME", Type.GetType("System.Decimal"))
        Columns("DOCUME").AllowDBNull = True : '' Numérico (10,2)
        Columns.Add("TRANFE", Type.GetType("System.Decimal"))
        Columns("TRANFE").AllowDBNull = True : '' Numérico (10,2)
        Columns.Add("TRACBU", Type.GetType("System.Decimal"))
        Columns("TRACBU").AllowDBNull = True : '' Numérico (10,2)
        Columns.Add("NROCBU", Type.GetType("System.String"))
        Columns("NROCBU").AllowDBNull = True : '' Carácter (15)
        Columns("NROCBU").MaxLength = 15
        NROCBU_ = ""
        Columns.Add("FECCBU", Type.GetType("System.DateTime"))
        Columns("FECCBU").AllowDBNull = True : '' Fecha
        Columns.Add("TOTAL", Type.GetType("System.Decimal"))
        Columns("TOTAL").AllowDBNull = False : '' Numérico (13,2)
        Columns.Add("IMPINT", Type.GetType("System.Decimal"))
        Columns("IMPINT").AllowDBNull = True : '' Numérico (10,2)
        Columns.Add("DEDNET", Type.GetType("System.Decimal"))
        Columns("DEDNET").AllowDBNull = True : '' Numérico (10,2)
        Columns.Add("DEDNE2", Type.GetType("System.Decimal"))
        Columns("DEDNE2").AllowDBNull = True : '' Numérico (10,2)
        Columns.Add("DEDNOG", Type.GetType("System.Decimal"))
        Columns("DEDNOG").AllowDBNull = True : '' Numérico (10,2)
        Columns.Add("DEDALI", Type.GetType("System.Decimal"))
        Columns("DEDALI").AllowDBNull = True : '' Numérico (5,2)
        Columns.Add("DEDAL2", Type.GetType("System.Decimal"))
        Columns("DEDAL2").AllowDBNull = True : '' Numérico (5,2)
        Columns.Add("DEDIVA", Type.GetType("System.Decimal"))
        Columns("DEDIVA").AllowDBNull = True : '' Numérico (10,2)
        Columns.Add("DEDIV2", Type.GetType("System.Decimal"))
        Columns("DEDIV2").AllowDBNull = True : '' Numérico (10,2)
        Columns.Add("DEDPER", Type.GetType("System.Decimal"))
        Columns("DEDPER").AllowDBNull = True : '' Numérico (10,2)
        Columns.Add("DEDTOT", Type.GetType("System.Decimal"))
        Columns("DEDTOT").AllowDBNull = True : '' Numérico (10,2)
        Columns.Add("CONTRA", Type.GetType("System.Int32"))
        Columns("CONTRA").AllowDBNull = True : '' Numérico (6,0)
        Columns.Add("FECCAN", Type.GetType("System.DateTime"))
        Columns("FECCAN").AllowDBNull = True : '' Fecha
        Columns.Add("FECANU", Type.GetType("System.DateTime"))
        Columns("FECANU").AllowDBNull = True : '' Fecha
        Columns.Add("NUMTIT", Type.GetType("System.Int32"))
        Columns("NUMTIT").AllowDBNull = False : '' Numérico (6,0)
        Columns.Add("TITULA", Type.GetType("System.String"))
        Columns("TITULA").AllowDBNull = True : '' Carácter (40) Univoco
        Columns("TITULA").MaxLength = 40
        TITULA_ = ""
        Columns.Add("CUIT", Type.GetType("System.String"))
        Columns("CUIT").AllowDBNull = True : '' Carácter (13)
        Columns("CUIT").MaxLength = 13
        CUIT_ = ""
        Columns.Add("MONEDA", Type.GetType("System.Int16"))
        Columns("MONEDA").AllowDBNull = False : '' Numérico (2,0)
        Columns.Add("TASA", Type.GetType("System.Decimal"))
        Columns("TASA").AllowDBNull = True : '' Numérico (5,2)
        Columns.Add("OBSERV", Type.GetType("System.String"))
        Columns("OBSERV").AllowDBNull = True : '' Memo
        ' The Memo column gets a 10240-character cap here, so SetTable rejects observation text
        ' longer than that.
        Columns("OBSERV").MaxLength = 10240
        OBSERV_ = ""
        Columns.Add("TOTRET", Type.GetType("System.Decimal"))
        Columns("TOTRET").AllowDBNull = True : '' Numérico (10,2)
        Columns.Add("STRDES", Type.GetType("System.String"))
        Columns("STRDES").AllowDBNull = True : '' Carácter (20)
        Columns("STRDES").MaxLength = 20
        STRDES_ = ""
        Columns.Add("PORDES", Type.GetType("System.Decimal"))
        Columns("PORDES").AllowDBNull = True : '' Numérico (5,2)
        Columns.Add("LISPRE", Type.GetType("System.Int16"))
        Columns("LISPRE").AllowDBNull = True : '' Numérico (3,0)
        Columns.Add("FACTOR", Type.GetType("System.Decimal"))
        Columns("FACTOR").AllowDBNull = True : '' Numérico (4,2)
        Columns.Add("NROCAI", Type.GetType("System.String"))
        Columns("NROCAI").AllowDBNull = True : '' Carácter (20)
        Columns("NROCAI").MaxLength = 20
        NROCAI_ = ""
        Columns.Add("FECCAI", Type.GetType("System.DateTime"))
        Columns("FECCAI").AllowDBNull = True : '' Fecha
        Columns.Add("IMPFIS", Type.GetType("System.Int16"))
        Columns("IMPFIS").AllowDBNull = True : '' Numérico (1,0)
        Columns.Add("NRODES", Type.GetType("System.String"))
        Columns("NRODES").AllowDBNull = True : '' Carácter (1024)
        Columns("NRODES").MaxLength = 1024
        NRODES_ = ""
        Columns.Add("NROCAE", Type.GetType("System.String"))
        Columns("NROCAE").AllowDBNull = True : '' Carácter (512)
        Columns("NROCAE").MaxLength = 512
        NROCAE_ = ""
        Columns.Add("FECCAE", Type.GetType("System.DateTime"))
        Columns("FECCAE").AllowDBNull = True : '' Fecha
        Columns.Add("CAE_ID", Type.GetType("System.Int32"))
        Columns("CAE_ID").AllowDBNull = True : '' Numérico (18,0)
        Dim DC() As DataColumn
        ' ReDim Preserve on the unassigned DC makes a one-element array, and Preserve has no
        ' earlier contents to keep.
        ReDim Preserve DC(0)
        DC(0) = MyBase.Columns("ASIENT")
        ' ASIENT alone is the primary key, so the table can hold at most one row for each ASIENT
        ' value. Since ASIENT is also AllowDBNull = False, every row must have a key value.
        Me.PrimaryKey = DC
        ' Each entry stores a string key that starts with TF-> and a column name as its value, for
        ' example TF->ASIENTOS with NUMERO on ASIENT. Nothing in this class reads these entries.
        ' Adding the same key twice to one column's ExtendedProperties throws.
        Columns("ASIENT").ExtendedProperties.Add("TF->ASIENTOS", "NUMERO")
        Columns("COMPRO").ExtendedProperties.Add("TF->COMPROBANTES", "CODIGO")
        Columns("CTACTE").ExtendedProperties.Add("TF->CUENTAS", "NUMINT")
        Columns("FORPAG").ExtendedProperties.Add("TF->FORPAGOS", "NUMERO")
        Columns("LISPRE").ExtendedProperties.Add("TF->LISTAPRECIOS", "NUMERO")
        Columns("MONEDA").ExtendedProperties.Add("TF->MONEDAS", "NUMERO")
        ' NUMTIT carries the same TF->CUENTAS key and NUMINT value as CTACTE. Keys only have to be
        ' unique within each column's own ExtendedProperties, not across the table.
        Columns("NUMTIT").ExtendedProperties.Add("TF->CUENTAS", "NUMINT")
        Columns("UNINEG").ExtendedProperties.Add("TF->UNIDADNEGOCIO", "NUMERO")
    End Sub
End Class
