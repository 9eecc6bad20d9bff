' Stores one DETFALLASOR row in four public fields and converts between those fields and the
' table. The constructor defines the columns, sets NUMERO as the sole key and records the
' generator and reference tags. SetTable writes the fields into a single new row after emptying
' the table. SetProperty reads a row, or row 0 by default, back into the fields.
Option Explicit On 

Imports System.Data.SqlClient

Imports Comunes.Enter.Util.Comunes
Imports BusinessObjects.Enter.EG.Entorno

Public Class DETFALLASOR
    Inherits Tabla

    Public NUMERO_ As Int32
    Public ORDREP_ As Int32
    Public NUMFAL_ As Int16
    Public DESCRI_ As String


    Public Overloads Overrides Sub SetTable()
        ' Emptying the table first means Rows.Add always adds the only row, so the NUMERO key is
        ' never violated by older data.
        Me.Rows.Clear()
        Dim row As DataRow

        row = Me.NewRow
        row("NUMERO") = NUMERO_
        row("ORDREP") = ORDREP_
        row("NUMFAL") = NUMFAL_
        ' A DESCRI_ longer than 250 characters throws ArgumentException at this assignment. The
        ' exception comes after Rows.Clear, so the table is left empty.
        row("DESCRI") = DESCRI_
        Me.Rows.Add(row)

    End Sub

    ''' <summary>
    ''' Exceptions are passed on to the caller. An empty table leaves the fields holding their
    ''' earlier values.
    ''' </summary>
    Public Overloads Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If IsNothing(r) Then
                ' The chosen row also reaches the caller through the ByRef parameter. A failure at
                ' NUMFAL leaves NUMERO_ and ORDREP_ already changed.
                r = Me.Rows.Item(0)
            End If


            NUMERO_ = NNInt32(r("NUMERO"))
            ORDREP_ = NNInt32(r("ORDREP"))
            NUMFAL_ = NNInt16(r("NUMFAL"))
            DESCRI_ = NNString(r("DESCRI"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        ' Tabla con la Que trabajaremos
        Me.TableName = "DETFALLASOR"

        'DEFINO COLUMNAS


        ' Columna Clave: Descripcion de la columna
        '----------------------------------------------------
        With Me.Columns
            ' --------------------------------------------
            .Add("NUMERO", Type.GetType("System.Int32"))
            .Item("NUMERO").AllowDBNull = False
            ' extras
            .Item("NUMERO").ExtendedProperties.Add("PK->" & "GENERADOR", "GEN_DET_FALLASOR")

            ' --------------------------------------------
            .Add("ORDREP", Type.GetType("System.Int32"))
            .Item("ORDREP").AllowDBNull = True

            ' --------------------------------------------
            .Add("NUMFAL", Type.GetType("System.Int16"))
            .Item("NUMFAL").AllowDBNull = True

            ' --------------------------------------------
            .Add("DESCRI", Type.GetType("System.String"))
            .Item("DESCRI").AllowDBNull = True
            .Item("DESCRI").MaxLength = 250
            DESCRI_ = ""

        End With

        'Referencia a la Clave Primaria de la Tabla

        Dim vPrimaryKey() As DataColumn

        ReDim Preserve vPrimaryKey(0)
        vPrimaryKey(0) = Me.Columns("NUMERO")

        ' Setting PrimaryKey makes NUMERO unique and non-null in the table, whatever AllowDBNull
        ' was set to above.
        Me.PrimaryKey = vPrimaryKey

        ' RELACIONES
        ' TF-> ---------------------------------------------------------------------------------------------

        Me.Columns("NUMFAL").ExtendedProperties.Add("TF->" & "FALLAS", "NUMERO")
        ' NUMFAL and ORDREP each get a TF-> tag naming a table and its NUMERO column.
        Me.Columns("ORDREP").ExtendedProperties.Add("TF->" & "ORDEN_REPARACION", "NUMERO")

    End Sub

End Class
