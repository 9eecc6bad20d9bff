' Holds one DETINFORMES row in thirteen public fields, eight of them strings, and converts between
' those fields and the table. The constructor declares every column with its null rule and string
' length. It also seeds the string fields with empty strings, keys the table on NUMINT and tags
' three columns with references to other tables. SetTable replaces the table contents with a
' single row built from the fields. SetProperty copies a given row, or row 0, back into the
' fields. Callers share the fields as state, so values set before SetTable are what reach the
' table.
Option Explicit On 

Imports System.Data.SqlClient

Imports Comunes.Enter.Util.Comunes
Imports BusinessObjects.Enter.EG.Entorno


Public Class DETINFORMES
    Inherits Tabla

    Public NUMINT_ As Int32
    Public NUMERO_ As Int16
    Public CODIGO_ As String
    Public DESCRI_ As String
    Public CUENTA_ As String
    Public GRUPO_ As String
    Public FORMUL_ As String
    Public PORCEN_ As String
    Public GRAFIC_ As Int16
    Public SUBTOT_ As Int16
    Public COLOR_ As Int32
    Public UNIDAD_ As Int16
    Public VISIBLE_ As Int16


    Public Overloads Overrides Sub SetTable()
        ' Clearing first keeps the table at one row, so Rows.Add is never checked against an
        ' earlier NUMINT.
        Me.Rows.Clear()
        Dim row As DataRow

        row = Me.NewRow
        row("NUMINT") = NUMINT_
        row("NUMERO") = NUMERO_
        ' Each string must fit its column's MaxLength; for example, an 11-character CODIGO_
        ' against a limit of 10 throws ArgumentException. Because Rows.Clear already ran, such a
        ' failure leaves the table empty.
        row("CODIGO") = CODIGO_
        row("DESCRI") = DESCRI_
        row("CUENTA") = CUENTA_
        row("GRUPO") = GRUPO_
        row("FORMUL") = FORMUL_
        row("PORCEN") = PORCEN_
        row("GRAFIC") = GRAFIC_
        row("SUBTOT") = SUBTOT_
        row("COLOR") = COLOR_
        row("UNIDAD") = UNIDAD_
        row("VISIBLE") = VISIBLE_
        Me.Rows.Add(row)

    End Sub

    ''' <summary>
    ''' Exceptions are passed on to the caller. If the table is empty, the fields keep their
    ''' earlier values, and a failure partway leaves them partly updated.
    ''' </summary>
    Public Overloads Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If IsNothing(r) Then
                ' When no row is passed, row 0 also goes back to the caller through the ByRef
                ' argument.
                r = Me.Rows.Item(0)
            End If


            NUMINT_ = NNInt32(r("NUMINT"))
            NUMERO_ = NNInt16(r("NUMERO"))
            CODIGO_ = NNString(r("CODIGO"))
            DESCRI_ = NNString(r("DESCRI"))
            CUENTA_ = NNString(r("CUENTA"))
            GRUPO_ = NNString(r("GRUPO"))
            FORMUL_ = NNString(r("FORMUL"))
            PORCEN_ = NNString(r("PORCEN"))
            GRAFIC_ = NNInt16(r("GRAFIC"))
            SUBTOT_ = NNInt16(r("SUBTOT"))
            ' COLOR is the only column besides NUMINT read as Int32. All other numeric columns go
            ' through NNInt16.
            COLOR_ = NNInt32(r("COLOR"))
            UNIDAD_ = NNInt16(r("UNIDAD"))
            VISIBLE_ = NNInt16(r("VISIBLE"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        ' Tabla con la Que trabajaremos
        Me.TableName = "DETINFORMES"

        'DEFINO COLUMNAS


        ' Columna Clave: Descripcion de la columna
        '----------------------------------------------------
        With Me.Columns
            ' --------------------------------------------
            .Add("NUMINT", Type.GetType("System.Int32"))
            ' NUMINT carries no PK->GENERADOR tag, so the key written is whatever NUMINT_ holds
            ' when SetTable runs.
            .Item("NUMINT").AllowDBNull = False

            ' --------------------------------------------
            .Add("NUMERO", Type.GetType("System.Int16"))
            .Item("NUMERO").AllowDBNull = False

            ' --------------------------------------------
            .Add("CODIGO", Type.GetType("System.String"))
            .Item("CODIGO").AllowDBNull = False
            .Item("CODIGO").MaxLength = 10
            ' Starting each string field as an empty string rather than Nothing means SetTable
            ' writes a value even if the caller never sets the field. This matters most for the
            ' columns that refuse DBNull.
            CODIGO_ = ""

            ' --------------------------------------------
            .Add("DESCRI", Type.GetType("System.String"))
            .Item("DESCRI").AllowDBNull = False
            .Item("DESCRI").MaxLength = 60
            DESCRI_ = ""

            ' --------------------------------------------
            .Add("CUENTA", Type.GetType("System.String"))
            .Item("CUENTA").AllowDBNull = False
            .Item("CUENTA").MaxLength = 12
            CUENTA_ = ""

            ' --------------------------------------------
            .Add("GRUPO", Type.GetType("System.String"))
            .Item("GRUPO").AllowDBNull = False
            .Item("GRUPO").MaxLength = 10
            GRUPO_ = ""

            ' --------------------------------------------
            .Add("FORMUL", Type.GetType("System.String"))
            .Item("FORMUL").AllowDBNull = False
            .Item("FORMUL").MaxLength = 250
            FORMUL_ = ""

            ' --------------------------------------------
            .Add("PORCEN", Type.GetType("System.String"))
            ' PORCEN allows DBNull, but SetTable always writes the field, so through this class
            ' the column receives a string.
            .Item("PORCEN").AllowDBNull = True
            .Item("PORCEN").MaxLength = 10
            PORCEN_ = ""

            ' --------------------------------------------
            .Add("GRAFIC", Type.GetType("System.Int16"))
            .Item("GRAFIC").AllowDBNull = True

            ' --------------------------------------------
            .Add("SUBTOT", Type.GetType("System.Int16"))
            .Item("SUBTOT").AllowDBNull = True

            ' --------------------------------------------
            .Add("COLOR", Type.GetType("System.Int32"))
            .Item("COLOR").AllowDBNull = True

            ' --------------------------------------------
            .Add("UNIDAD", Type.GetType("System.Int16"))
            ' UNIDAD refuses DBNull and is tagged below as pointing at UNIDADES. Its Int16 field
            ' writes zero when unset.
            .Item("UNIDAD").AllowDBNull = False

            ' --------------------------------------------
            .Add("VISIBLE", Type.GetType("System.Int16"))
            .Item("VISIBLE").AllowDBNull = True

        End With

        'Referencia a la Clave Primaria de la Tabla

        Dim vPrimaryKey() As DataColumn

        ReDim Preserve vPrimaryKey(0)
        vPrimaryKey(0) = Me.Columns("NUMINT")

        ' Setting PrimaryKey makes NUMINT unique, so a duplicate NUMINT added outside SetTable
        ' throws ConstraintException.
        Me.PrimaryKey = vPrimaryKey

        ' RELACIONES
        ' TF-> ---------------------------------------------------------------------------------------------

        Me.Columns("CUENTA").ExtendedProperties.Add("TF->" & "PLANCUENTAS", "CUENTA")
        ' NUMERO and UNIDAD point at the NUMERO column of INFORMES and UNIDADES, while the CUENTA
        ' tag names a column called CUENTA. No method in this class reads these tags.
        Me.Columns("NUMERO").ExtendedProperties.Add("TF->" & "INFORMES", "NUMERO")
        Me.Columns("UNIDAD").ExtendedProperties.Add("TF->" & "UNIDADES", "NUMERO")

    End Sub

End Class
