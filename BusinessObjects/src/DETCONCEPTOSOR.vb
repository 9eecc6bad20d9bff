Option Explicit On 

Imports System.Data.SqlClient

Imports Comunes.Enter.Util.Comunes
Imports BusinessObjects.Enter.EG.Entorno

''' <summary>
''' One concept line of a repair order. NUMERO is its own key, and NUMCON and ORDREP refer to
''' CONCEPTOSOR and ORDEN_REPARACION.
''' </summary>
Public Class DETCONCEPTOSOR
    Inherits Tabla

    Public NUMERO_ As Int32
    Public ORDREP_ As Int32
    Public NUMCON_ As Int16
    Public DESCRI_ As String
    Public MONTO_ As Decimal
    Public CANTID_ As Decimal


    ''' <summary>
    ''' Rebuilds the table as exactly one row from the fields, dropping any earlier rows. The
    ''' numeric fields are value types, so SetTable never writes DBNull to them. For example, an
    ''' unset ORDREP_ is stored as 0, not null.
    ''' </summary>
    Public Overloads Overrides Sub SetTable()
        Me.Rows.Clear()
        Dim row As DataRow

        row = Me.NewRow
        row("NUMERO") = NUMERO_
        row("ORDREP") = ORDREP_
        row("NUMCON") = NUMCON_
        row("DESCRI") = DESCRI_
        row("MONTO") = MONTO_
        row("CANTID") = CANTID_
        Me.Rows.Add(row)

    End Sub

    ''' <summary>
    ''' With no row given, this reads row 0 and hands it back through the ByRef argument. Every
    ''' exception is passed on to the caller. On an empty table the fields keep their earlier
    ''' values, and a failure partway leaves them partly updated.
    ''' </summary>
    Public Overloads Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If IsNothing(r) Then
                r = Me.Rows.Item(0)
            End If


            NUMERO_ = NNInt32(r("NUMERO"))
            ORDREP_ = NNInt32(r("ORDREP"))
            NUMCON_ = NNInt16(r("NUMCON"))
            DESCRI_ = NNString(r("DESCRI"))
            MONTO_ = NNDecimal(r("MONTO"))
            CANTID_ = NNDecimal(r("CANTID"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        ' Tabla con la Que trabajaremos
        Me.TableName = "DETCONCEPTOSOR"

        'DEFINO COLUMNAS


        ' Columna Clave: Descripcion de la columna
        '----------------------------------------------------
        With Me.Columns
            ' --------------------------------------------
            .Add("NUMERO", Type.GetType("System.Int32"))
            .Item("NUMERO").AllowDBNull = False
            ' extras
            .Item("NUMERO").ExtendedProperties.Add("PK->" & "GENERADOR", "GEN_DET_CONCEPTOSOR")

            ' --------------------------------------------
            .Add("ORDREP", Type.GetType("System.Int32"))
            .Item("ORDREP").AllowDBNull = True

            ' --------------------------------------------
            .Add("NUMCON", Type.GetType("System.Int16"))
            .Item("NUMCON").AllowDBNull = True

            ' --------------------------------------------
            .Add("DESCRI", Type.GetType("System.String"))
            .Item("DESCRI").AllowDBNull = True
            ' A DESCRI_ of 251 characters or more is rejected when SetTable writes it.
            .Item("DESCRI").MaxLength = 250
            ' A fresh object writes "" here instead of Nothing.
            DESCRI_ = ""

            ' --------------------------------------------
            .Add("MONTO", Type.GetType("System.Decimal"))
            .Item("MONTO").AllowDBNull = True

            ' --------------------------------------------
            .Add("CANTID", Type.GetType("System.Decimal"))
            .Item("CANTID").AllowDBNull = True

        End With

        'Referencia a la Clave Primaria de la Tabla

        Dim vPrimaryKey() As DataColumn

        ReDim Preserve vPrimaryKey(0)
        vPrimaryKey(0) = Me.Columns("NUMERO")

        Me.PrimaryKey = vPrimaryKey

        ' RELACIONES
        ' TF-> ---------------------------------------------------------------------------------------------

        Me.Columns("NUMCON").ExtendedProperties.Add("TF->" & "CONCEPTOSOR", "NUMERO")
        Me.Columns("ORDREP").ExtendedProperties.Add("TF->" & "ORDEN_REPARACION", "NUMERO")

    End Sub

End Class
