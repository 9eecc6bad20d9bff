' Maps one DETCONXNOCONXART row to four public fields and back. The constructor builds the schema:
' four columns, a three-column primary key and TF-> metadata tags. SetTable copies the fields into
' a single fresh row. SetProperty copies a row, by default row 0, back into the fields. The fields
' are the state the methods share, so a caller sets them before SetTable and reads them after
' SetProperty.
Option Explicit On 

Imports System.Data.SqlClient

Imports Comunes.Enter.Util.Comunes
Imports BusinessObjects.Enter.EG.Entorno


Public Class DETCONXNOCONXART
    Inherits Tabla

    Public ASIENT_ As Int32
    Public REGLON_ As Int16
    Public NUMINT_ As Int32
    Public ORICON_ As Int16


    Public Overloads Overrides Sub SetTable()
        ' Clearing first leaves exactly one row once Rows.Add runs, so the new row cannot clash
        ' with a leftover row on the composite key.
        Me.Rows.Clear()
        Dim row As DataRow

        row = Me.NewRow
        row("ASIENT") = ASIENT_
        row("REGLON") = REGLON_
        row("NUMINT") = NUMINT_
        row("ORICON") = ORICON_
        Me.Rows.Add(row)

    End Sub

    ''' <summary>
    ''' Exceptions are passed on to the caller. If there is no row, the fields keep
    ''' their old values.
    ''' </summary>
    Public Overloads Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If IsNothing(r) Then
                ' The row read here also goes back to the caller through the ByRef argument.
                ' Fields are assigned in column order, so an exception at NUMINT leaves ASIENT_
                ' and REGLON_ already changed.
                r = Me.Rows.Item(0)
            End If


            ASIENT_ = NNInt32(r("ASIENT"))
            REGLON_ = NNInt16(r("REGLON"))
            NUMINT_ = NNInt32(r("NUMINT"))
            ORICON_ = NNInt16(r("ORICON"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        ' Tabla con la Que trabajaremos
        Me.TableName = "DETCONXNOCONXART"

        'DEFINO COLUMNAS


        ' Columna Clave: Descripcion de la columna
        '----------------------------------------------------
        With Me.Columns
            ' --------------------------------------------
            .Add("ASIENT", Type.GetType("System.Int32"))
            .Item("ASIENT").AllowDBNull = False

            ' --------------------------------------------
            .Add("REGLON", Type.GetType("System.Int16"))
            .Item("REGLON").AllowDBNull = False

            ' --------------------------------------------
            .Add("NUMINT", Type.GetType("System.Int32"))
            .Item("NUMINT").AllowDBNull = False

            ' --------------------------------------------
            .Add("ORICON", Type.GetType("System.Int16"))
            .Item("ORICON").AllowDBNull = True

        End With

        'Referencia a la Clave Primaria de la Tabla

        Dim vPrimaryKey() As DataColumn

        ' The key array grows one slot at a time to ASIENT, REGLON, NUMINT. Rows.Find must get key
        ' values in this same order. Two rows may share ASIENT and REGLON as long as NUMINT
        ' differs.
        ReDim Preserve vPrimaryKey(0)
        vPrimaryKey(0) = Me.Columns("ASIENT")
        ReDim Preserve vPrimaryKey(1)
        vPrimaryKey(1) = Me.Columns("REGLON")
        ReDim Preserve vPrimaryKey(2)
        vPrimaryKey(2) = Me.Columns("NUMINT")

        Me.PrimaryKey = vPrimaryKey

        ' RELACIONES
        ' TF-> ---------------------------------------------------------------------------------------------

        Me.Columns("ASIENT").ExtendedProperties.Add("TF->" & "DETMOVCONTABLES", "ASIENT")
        ' Both ASIENT and REGLON carry a tag naming DETMOVCONTABLES, each with its own column name
        ' as the value. No method in this class reads these tags.
        Me.Columns("REGLON").ExtendedProperties.Add("TF->" & "DETMOVCONTABLES", "REGLON")
        Me.Columns("NUMINT").ExtendedProperties.Add("TF->" & "DETMOVNOCONART", "NUMINT")

    End Sub

End Class
