' Holds one DETENCUESTAOR row as five public fields and converts between those fields and the
' DataTable. The constructor declares the columns, the single-column key on NUMERO and the
' metadata tags. SetTable overwrites the table with one row built from the fields. SetProperty
' fills the fields from a given row or from row 0. Callers therefore set the fields and then call
' SetTable, or call SetProperty and then read the fields.
Option Explicit On 

Imports System.Data.SqlClient

Imports Comunes.Enter.Util.Comunes
Imports BusinessObjects.Enter.EG.Entorno

Public Class DETENCUESTAOR
    Inherits Tabla

    Public NUMERO_ As Int32
    Public ORDREP_ As Int32
    Public NUMPRE_ As Int16
    Public NOMBRE_ As String
    Public RESPUE_ As Int16


    Public Overloads Overrides Sub SetTable()
        ' Clearing before Add keeps the table at one row, so the NUMERO key never collides with an
        ' earlier row.
        Me.Rows.Clear()
        Dim row As DataRow

        row = Me.NewRow
        row("NUMERO") = NUMERO_
        row("ORDREP") = ORDREP_
        row("NUMPRE") = NUMPRE_
        row("NOMBRE") = NOMBRE_
        row("RESPUE") = RESPUE_
        Me.Rows.Add(row)

    End Sub

    ''' <summary>
    ''' Exceptions are passed on to the caller. An empty table leaves the fields
    ''' as they were.
    ''' </summary>
    Public Overloads Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If IsNothing(r) Then
                ' When no row is passed, row 0 also goes back to the caller through the ByRef
                ' parameter. Assignments run in column order, so an exception partway leaves the
                ' earlier fields changed.
                r = Me.Rows.Item(0)
            End If


            NUMERO_ = NNInt32(r("NUMERO"))
            ORDREP_ = NNInt32(r("ORDREP"))
            NUMPRE_ = NNInt16(r("NUMPRE"))
            NOMBRE_ = NNString(r("NOMBRE"))
            RESPUE_ = NNInt16(r("RESPUE"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        ' Tabla con la Que trabajaremos
        Me.TableName = "DETENCUESTAOR"

        'DEFINO COLUMNAS


        ' Columna Clave: Descripcion de la columna
        '----------------------------------------------------
        With Me.Columns
            ' --------------------------------------------
            .Add("NUMERO", Type.GetType("System.Int32"))
            .Item("NUMERO").AllowDBNull = False
            ' extras
            .Item("NUMERO").ExtendedProperties.Add("PK->" & "GENERADOR", "GEN_DET_ENCUESTAOR")

            ' --------------------------------------------
            .Add("ORDREP", Type.GetType("System.Int32"))
            .Item("ORDREP").AllowDBNull = False

            ' --------------------------------------------
            .Add("NUMPRE", Type.GetType("System.Int16"))
            ' ORDREP and NUMPRE reject DBNull. Their fields are value types, so SetTable always
            ' writes a number, zero when unset, and the rule only affects rows added by other
            ' code.
            .Item("NUMPRE").AllowDBNull = False

            ' --------------------------------------------
            .Add("NOMBRE", Type.GetType("System.String"))
            .Item("NOMBRE").AllowDBNull = True
            ' A NOMBRE_ longer than 40 characters makes SetTable throw ArgumentException at the
            ' row assignment. The field starts as an empty string rather than Nothing, so a fresh
            ' object still writes a value.
            .Item("NOMBRE").MaxLength = 40
            NOMBRE_ = ""

            ' --------------------------------------------
            .Add("RESPUE", Type.GetType("System.Int16"))
            .Item("RESPUE").AllowDBNull = True

        End With

        'Referencia a la Clave Primaria de la Tabla

        Dim vPrimaryKey() As DataColumn

        ReDim Preserve vPrimaryKey(0)
        vPrimaryKey(0) = Me.Columns("NUMERO")

        Me.PrimaryKey = vPrimaryKey

        ' RELACIONES
        ' TF-> ---------------------------------------------------------------------------------------------

        Me.Columns("NUMPRE").ExtendedProperties.Add("TF->" & "ENCUESTAOR", "NUMERO")
        Me.Columns("ORDREP").ExtendedProperties.Add("TF->" & "ORDEN_REPARACION", "NUMERO")

    End Sub

End Class
