' Maps one table, keyed by the 16-bit NUMERO, onto thirteen public fields that share the column
' names apart from the trailing underscore. The constructor builds the columns, their limits and
' the key. SetTable turns the fields into the table's only row, and SetProperty reads a row back
' into the fields. Each of the three methods lists the same names, so a column added in one must
' be added in all of them.
Option Strict Off
Option Explicit On

Imports System.Data

Imports Comunes.Enter.Util.Comunes.FuncionesComunes

Public Class DEPOSITOS
    Inherits Tabla

    Public NUMERO_ As Int16
    Public NOMBRE_ As String
    Public DIRECC_ As String
    Public TELEFO_ As String
    Public BOCA_ As String
    Public BOCFAC_ As String
    Public CASCEN_ As Int16
    Public LOCVEN_ As Int16
    Public FABRIC_ As Int16
    Public ADMINI_ As Int16
    Public MONEDA_ As Int16
    Public CENCOS_ As Int16
    Public NUMSUC_ As Int16

#Region "Metodos Generados"

    ''' <summary>
    ''' Clearing first keeps a single row. Calling SetTable with NUMERO_ = 3 and then with 4 leaves
    ''' one row keyed 4, not two.
    ''' </summary>
    Public Overrides Sub SetTable()
        Rows.Clear()
        Dim NewR As DataRow
        NewR = NewRow()

        NewR("NUMERO") = NUMERO_
        NewR("NOMBRE") = NOMBRE_
        NewR("DIRECC") = DIRECC_
        NewR("TELEFO") = TELEFO_
        ' BOCA and BOCFAC take at most 4 characters. A 5-character BOCA_ makes this assignment
        ' throw after Rows.Clear has already emptied the table.
        NewR("BOCA") = BOCA_
        NewR("BOCFAC") = BOCFAC_
        ' CASCEN_ through CENCOS_ feed nullable columns but cannot hold null themselves, so an
        ' unset one is written as 0.
        NewR("CASCEN") = CASCEN_
        NewR("LOCVEN") = LOCVEN_
        NewR("FABRIC") = FABRIC_
        NewR("ADMINI") = ADMINI_
        NewR("MONEDA") = MONEDA_
        NewR("CENCOS") = CENCOS_
        NewR("NUMSUC") = NUMSUC_

        Rows.Add(NewR)
    End Sub

    Public Overrides Sub SetProperty(Optional ByRef r As DataRow = Nothing)
        Try
            ' With no row passed, the first row is read and, since r is ByRef, handed back to the
            ' caller; on an empty table Rows(0) throws and the catch passes the error on and
            ' leaves every field unchanged.
            If r Is Nothing Then r = Rows(0)

            NUMERO_ = NNInt16(r("NUMERO"))
            NOMBRE_ = NNString(r("NOMBRE"))
            DIRECC_ = NNString(r("DIRECC"))
            TELEFO_ = NNString(r("TELEFO"))
            BOCA_ = NNString(r("BOCA"))
            BOCFAC_ = NNString(r("BOCFAC"))
            CASCEN_ = NNInt16(r("CASCEN"))
            LOCVEN_ = NNInt16(r("LOCVEN"))
            FABRIC_ = NNInt16(r("FABRIC"))
            ADMINI_ = NNInt16(r("ADMINI"))
            MONEDA_ = NNInt16(r("MONEDA"))
            CENCOS_ = NNInt16(r("CENCOS"))
            NUMSUC_ = NNInt16(r("NUMSUC"))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Sub New(Optional ByRef ENr As Entorno = Nothing)
        MyBase.New(ENr)

        TableName = "DEPOSITOS"

        Columns.Add("NUMERO", GetType(System.Int16))
        Columns("NUMERO").AllowDBNull = False

        Columns.Add("NOMBRE", GetType(System.String))
        Columns("NOMBRE").AllowDBNull = True
        Columns("NOMBRE").MaxLength = 40
        NOMBRE_ = ""

        Columns.Add("DIRECC", GetType(System.String))
        Columns("DIRECC").AllowDBNull = True
        Columns("DIRECC").MaxLength = 40
        DIRECC_ = ""

        Columns.Add("TELEFO", GetType(System.String))
        Columns("TELEFO").AllowDBNull = True
        Columns("TELEFO").MaxLength = 40
        TELEFO_ = ""

        Columns.Add("BOCA", GetType(System.String))
        Columns("BOCA").AllowDBNull = True
        Columns("BOCA").MaxLength = 4
        BOCA_ = ""

        Columns.Add("BOCFAC", GetType(System.String))
        Columns("BOCFAC").AllowDBNull = True
        Columns("BOCFAC").MaxLength = 4
        BOCFAC_ = ""

        Columns.Add("CASCEN", GetType(System.Int16))
        Columns("CASCEN").AllowDBNull = True


        Columns.Add("LOCVEN", GetType(System.Int16))
        Columns("LOCVEN").AllowDBNull = True


        Columns.Add("FABRIC", GetType(System.Int16))
        Columns("FABRIC").AllowDBNull = True


        Columns.Add("ADMINI", GetType(System.Int16))
        Columns("ADMINI").AllowDBNull = True


        Columns.Add("MONEDA", GetType(System.Int16))
        Columns("MONEDA").AllowDBNull = True


        Columns.Add("CENCOS", GetType(System.Int16))
        Columns("CENCOS").AllowDBNull = True


        ' Unlike the six Int16 columns above, NUMSUC is required. NUMSUC_ defaults to 0, so a
        ' fresh instance still passes the null check and stores 0.
        Columns.Add("NUMSUC", GetType(System.Int16))
        Columns("NUMSUC").AllowDBNull = False


        Dim _k(0) As DataColumn
        _k(0) = Columns("NUMERO")

        PrimaryKey = _k

        ' Metadata only; the column enforces nothing from it. Adding the same key a second time
        ' would throw, and the constructor adds it once per instance.
        Columns("NUMSUC").ExtendedProperties.Add("TF->SUCURSALES", "NUMERO")

    End Sub


#End Region

End Class
