' Keeps one DETESTILOSIMPRESION row in five public fields and moves it between those fields and
' the table. The constructor declares the columns, keys the table on NUMINT and adds metadata
' tags: one with the generator name and two naming other tables. SetTable rebuilds the table as a
' single row from the fields. SetProperty copies a given row, or row 0, back into them. XMLLAY is
' a string column given no practical length limit.
Option Explicit On 

Imports System.Data.SqlClient

Imports Comunes.Enter.Util.Comunes
Imports BusinessObjects.Enter.EG.Entorno


Public Class DETESTILOSIMPRESION
    Inherits Tabla

    Public NUMINT_ As Int32
    Public NUMEST_ As Int16
    Public TIPLAY_ As Int16
    Public OCULTA_ As Int16
    Public XMLLAY_ As String


    Public Overloads Overrides Sub SetTable()
        ' Clearing before Add keeps the table at exactly one row, so the NUMINT key cannot clash
        ' with a leftover row.
        Me.Rows.Clear()
        Dim row As DataRow

        row = Me.NewRow
        row("NUMINT") = NUMINT_
        row("NUMEST") = NUMEST_
        row("TIPLAY") = TIPLAY_
        row("OCULTA") = OCULTA_
        ' XMLLAY_ starts as an empty string from the constructor, so a fresh object writes a
        ' string here rather than Nothing.
        row("XMLLAY") = XMLLAY_
        Me.Rows.Add(row)

    End Sub

    ''' <summary>
    ''' Exceptions are passed on to the caller. With no row, the fields are
    ''' left unchanged.
    ''' </summary>
    Public Overloads Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If IsNothing(r) Then
                ' When no row is passed, row 0 is returned through the ByRef parameter. Fields are
                ' assigned in column order, so an exception partway leaves the earlier fields
                ' updated.
                r = Me.Rows.Item(0)
            End If


            NUMINT_ = NNInt32(r("NUMINT"))
            NUMEST_ = NNInt16(r("NUMEST"))
            TIPLAY_ = NNInt16(r("TIPLAY"))
            OCULTA_ = NNInt16(r("OCULTA"))
            XMLLAY_ = NNString(r("XMLLAY"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        ' Tabla con la Que trabajaremos
        Me.TableName = "DETESTILOSIMPRESION"

        'DEFINO COLUMNAS


        ' Columna Clave: Descripcion de la columna
        '----------------------------------------------------
        With Me.Columns
            ' --------------------------------------------
            .Add("NUMINT", Type.GetType("System.Int32"))
            .Item("NUMINT").AllowDBNull = False
            ' extras
            .Item("NUMINT").ExtendedProperties.Add("PK->" & "GENERADOR", "GEN_DES")

            ' --------------------------------------------
            .Add("NUMEST", Type.GetType("System.Int16"))
            .Item("NUMEST").AllowDBNull = False

            ' --------------------------------------------
            .Add("TIPLAY", Type.GetType("System.Int16"))
            ' NUMINT, NUMEST and TIPLAY refuse DBNull. Their fields are numeric value types, so
            ' SetTable always writes a number, zero when unset.
            .Item("TIPLAY").AllowDBNull = False

            ' --------------------------------------------
            .Add("OCULTA", Type.GetType("System.Int16"))
            .Item("OCULTA").AllowDBNull = True

            ' --------------------------------------------
            .Add("XMLLAY", Type.GetType("System.String"))
            .Item("XMLLAY").AllowDBNull = True
            ' Int32.MaxValue sets no practical length cap, so SetTable accepts an XMLLAY_ string
            ' of any realistic size without the MaxLength check throwing.
            .Item("XMLLAY").MaxLength = Int32.MaxValue
            XMLLAY_ = ""

        End With

        'Referencia a la Clave Primaria de la Tabla

        Dim vPrimaryKey() As DataColumn

        ReDim Preserve vPrimaryKey(0)
        vPrimaryKey(0) = Me.Columns("NUMINT")

        Me.PrimaryKey = vPrimaryKey

        ' RELACIONES
        ' TF-> ---------------------------------------------------------------------------------------------

        Me.Columns("NUMEST").ExtendedProperties.Add("TF->" & "ESTILOIMPRESION", "NUMERO")
        ' NUMEST and TIPLAY each carry a TF-> tag naming a table and its NUMERO column. No method
        ' in this class reads these tags.
        Me.Columns("TIPLAY").ExtendedProperties.Add("TF->" & "TIPOSLAYOUT", "NUMERO")

    End Sub

End Class
