' Maps one NROSDESPACHOS row between public fields and the inherited table. The constructor
' defines five columns keyed on NUMINT and tags CODART and DEPOSI. SetTable clears the table and
' writes the fields as one row, and SetProperty reads a given row, or the first held row, back
' into the fields.
Imports Comunes.Enter.Util.Comunes
Imports Comunes.Enter.Util.Comunes.FuncionesComunes
Imports UtilData.Enter.UtilData.DB
Imports IBusinessObjects.Enter

Imports System.Data.SqlClient

Public Class NROSDESPACHOS : Inherits Tabla
    Public NUMINT_ As Int32
    Public CODART_ As String
    Public NRODES_ As String
    Public CANTID_ As Int32
    Public DEPOSI_ As Int16

    ''' <summary>
    ''' CODART_ and NRODES_ start as empty strings from the constructor, so the non-null string
    ''' columns accept them if they are never set. A value longer than 20 or 100 characters
    ''' respectively throws ArgumentException.
    ''' </summary>
    Overrides Sub SetTable()
        Rows.Clear()
        Dim r As DataRow = NewRow()
        r.Item("NUMINT") = NUMINT_
        r.Item("CODART") = CODART_
        r.Item("NRODES") = NRODES_
        ' CANTID is Int32 here, so its values are whole numbers, unlike the Decimal CANTID in
        ' MOV_MATERIALES.
        r.Item("CANTID") = CANTID_
        r.Item("DEPOSI") = DEPOSI_
        Rows.Add(r)
    End Sub

    ''' <summary>
    ''' Errors are passed on to the caller. With no argument and no rows the fields keep their
    ''' old values. If a column fails part way, the fields read before it stay updated.
    ''' </summary>
    Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)

        Try
            If r Is Nothing Then
                r = Rows(0)
            End If
            NUMINT_ = NNInt32(r("NUMINT"))
            CODART_ = NNString(r("CODART"))
            NRODES_ = NNString(r("NRODES"))
            CANTID_ = NNInt32(r("CANTID"))
            DEPOSI_ = NNInt16(r("DEPOSI"))
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)

        MyBase.new(ENr)

        TableName = "NROSDESPACHOS"

        Columns.Add("NUMINT", Type.GetType("System.Int32"))
        Columns("NUMINT").AllowDBNull = False
        Columns.Add("CODART", Type.GetType("System.String"))
        Columns("CODART").AllowDBNull = False
        Columns("CODART").MaxLength = 20
        Me.CODART_ = ""
        Columns.Add("NRODES", Type.GetType("System.String"))
        Columns("NRODES").AllowDBNull = False
        Columns("NRODES").MaxLength = 100
        Me.NRODES_ = ""
        Columns.Add("CANTID", Type.GetType("System.Int32"))
        Columns("CANTID").AllowDBNull = True
        Columns.Add("DEPOSI", Type.GetType("System.Int16"))
        Columns("DEPOSI").AllowDBNull = False

        Dim ColPk() As DataColumn
        ReDim Preserve ColPk(0)
        ColPk(0) = Columns("NUMINT")
        PrimaryKey = ColPk

        ' DEPOSI is tagged to DEPOSITOS.NUMERO, the same target that DEPOSI and NRODEP use in
        ' MOV_ARTICULOS.
        Columns("CODART").ExtendedProperties.Add("TF->ARTICULOS", "CODIGO")
        Columns("DEPOSI").ExtendedProperties.Add("TF->DEPOSITOS", "NUMERO")

    End Sub

End Class
