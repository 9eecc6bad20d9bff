' Mirrors one DETESTADOSOR row in five public fields, two of them of type Date. The constructor
' defines the columns, makes NUMERO the key and tags the generator and the referenced tables.
' SetTable replaces the table contents with one row from the fields. SetProperty reads a given
' row, or row 0, back into them. The fields are the only state, so the order of calls decides
' whether the table or the fields hold the current values.
Option Explicit On 

Imports System.Data.SqlClient

Imports Comunes.Enter.Util.Comunes
Imports BusinessObjects.Enter.EG.Entorno


Public Class DETESTADOSOR
    Inherits Tabla

    Public NUMERO_ As Int32
    Public ORDREP_ As Int32
    Public FECHA_ As Date
    Public ESTADO_ As Int16
    Public HORA_ As Date


    Public Overloads Overrides Sub SetTable()
        ' Clearing first means Rows.Add always adds the only row, so the NUMERO key is checked
        ' against nothing else.
        Me.Rows.Clear()
        Dim row As DataRow

        row = Me.NewRow
        row("NUMERO") = NUMERO_
        row("ORDREP") = ORDREP_
        ' FECHA_ and HORA_ are Date fields. If they were never set, SetTable writes Date's default
        ' value here instead of DBNull, even though both columns allow DBNull.
        row("FECHA") = FECHA_
        row("ESTADO") = ESTADO_
        row("HORA") = HORA_
        Me.Rows.Add(row)

    End Sub

    ''' <summary>
    ''' Exceptions are passed on to the caller. On an empty table the fields keep their
    ''' previous values.
    ''' </summary>
    Public Overloads Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            If IsNothing(r) Then
                ' The row read here is also handed back through the ByRef argument. Fields are set
                ' in column order, so a failure at ESTADO leaves NUMERO_, ORDREP_ and FECHA_
                ' already changed.
                r = Me.Rows.Item(0)
            End If


            NUMERO_ = NNInt32(r("NUMERO"))
            ORDREP_ = NNInt32(r("ORDREP"))
            FECHA_ = NNDateTime(r("FECHA"))
            ESTADO_ = NNInt16(r("ESTADO"))
            HORA_ = NNDateTime(r("HORA"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        ' Tabla con la Que trabajaremos
        Me.TableName = "DETESTADOSOR"

        'DEFINO COLUMNAS


        ' Columna Clave: Descripcion de la columna
        '----------------------------------------------------
        With Me.Columns
            ' --------------------------------------------
            .Add("NUMERO", Type.GetType("System.Int32"))
            .Item("NUMERO").AllowDBNull = False
            ' extras
            .Item("NUMERO").ExtendedProperties.Add("PK->" & "GENERADOR", "GEN_DET_ESTADOSOR")

            ' --------------------------------------------
            .Add("ORDREP", Type.GetType("System.Int32"))
            .Item("ORDREP").AllowDBNull = True

            ' --------------------------------------------
            .Add("FECHA", Type.GetType("System.DateTime"))
            .Item("FECHA").AllowDBNull = True

            ' --------------------------------------------
            .Add("ESTADO", Type.GetType("System.Int16"))
            .Item("ESTADO").AllowDBNull = True

            ' --------------------------------------------
            .Add("HORA", Type.GetType("System.DateTime"))
            .Item("HORA").AllowDBNull = True

        End With

        'Referencia a la Clave Primaria de la Tabla

        Dim vPrimaryKey() As DataColumn

        ReDim Preserve vPrimaryKey(0)
        vPrimaryKey(0) = Me.Columns("NUMERO")

        ' Setting PrimaryKey also makes NUMERO unique. A second row with the same NUMERO, added
        ' outside SetTable, throws ConstraintException.
        Me.PrimaryKey = vPrimaryKey

        ' RELACIONES
        ' TF-> ---------------------------------------------------------------------------------------------

        Me.Columns("ESTADO").ExtendedProperties.Add("TF->" & "ESTADOSOR", "NUMERO")
        ' Only ESTADO and ORDREP carry a TF-> tag. Each tag names another table and its NUMERO
        ' column.
        Me.Columns("ORDREP").ExtendedProperties.Add("TF->" & "ORDEN_REPARACION", "NUMERO")

    End Sub

End Class
