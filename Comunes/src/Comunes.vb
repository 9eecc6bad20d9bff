' Pages a query through an IEntorno and builds remoted connections to a server. CacheDataPage
' builds its SQL from three text fragments, stores each fetched page as a named table in one
' DataSet, and keeps the row count and column schema after the first read. EN must be set before
' RowCount, Columns or RetrieveRow are used. Servidor is a single lazily created instance holding
' the server Url and login details. Its EN property sends those details to the BusinessMaker
' service and connects to the entorno that the service names.
Option Strict On

Imports System.Data
Imports IBusinessObjects
Imports Comunes.Enter.Util.Comunes

Public Class CacheDataPage

    Private FieldsQuery_ As String
    Private BaseFromQuery_ As String
    Private OrderQuery_ As String
    Public EN As IEntorno

    Private RowsPerPageValue As Integer = 100
    ''' <summary>
    ''' A value of -1 means the count has not been read yet. After the first read the count stays
    ''' cached, even if the query fragments change.
    ''' </summary>
    Private rowCountValue As Integer = -1
    ''' <summary>
    ''' Holds each fetched page as a table named Page_ plus a five-digit page index.
    ''' </summary>
    Private ds As New DataSet()
    Private columnsTable As DataTable

    Public Shared ArchLog As String = APP_PATH & "EGServer.log"
    Public Shared ArchINI As String = APP_PATH & "Bases.ini"

    Public Property FieldsQuery() As String
        Get
            Return FieldsQuery_
        End Get
        Set(ByVal Value As String)
            FieldsQuery_ = Value
        End Set
    End Property

    Public Property BaseFromQuery() As String
        Get
            Return BaseFromQuery_
        End Get
        Set(ByVal Value As String)
            BaseFromQuery_ = Value
        End Set
    End Property

    Public Property OrderQuery() As String
        Get
            Return OrderQuery_
        End Get
        Set(ByVal Value As String)
            OrderQuery_ = Value
        End Set
    End Property

    Public Property RowsPerPage() As Integer
        Get
            Return RowsPerPageValue
        End Get
        Set(ByVal Value As Integer)
            RowsPerPageValue = Value
        End Set
    End Property

    Public ReadOnly Property RowCount() As Integer
        Get
            If Me.rowCountValue <> -1 Then
                Return Me.rowCountValue
            Else
                ' The text is joined straight after "count(*) ", so BaseFromQuery must supply the
                ' whole FROM clause and any filter.
                Dim sqlQuery As String = "select count(*) " & Me.BaseFromQuery
                Me.rowCountValue = EN.GetNumber(sqlQuery)
                Return Me.rowCountValue
            End If
        End Get
    End Property

    Public ReadOnly Property Columns() As DataTable
        Get
            If Not Me.columnsTable Is Nothing Then _
               Return Me.columnsTable

            ' Return a table with just the columns
            Dim SQL As String = "SELECT FIRST 1 " + _
                        Me.FieldsQuery + " " + Me.BaseFromQuery

            Dim ds As New DataTable()


            ' At most one row is requested because only the column schema is kept.
            ds = EN.QueryFillSchema(SQL)

            Me.columnsTable = ds

            Return Me.columnsTable
        End Get
    End Property

    ''' <summary>
    ''' Returns up to nFirst rows after skipping nSkip rows. Pages fetched in separate calls line up
    ''' only if OrderQuery gives a stable order.
    ''' </summary>
    Private Function SupplyPageOfData(ByVal nFirst As Integer, _
                        ByVal nSkip As Integer) As DataTable

        Dim dt As DataTable
        Dim sSQL As String

        ' Create SQL statement and retrieve the records
        sSQL = "select first " & nFirst.ToString & " skip " & nSkip.ToString & " " & FieldsQuery & " " & BaseFromQuery & " " & OrderQuery

        dt = New DataTable
        dt = EN.Query(sSQL)

        Return dt
    End Function

    Public Function RetrieveRow(ByVal r As Integer) As DataTable

        ' Row numbers are zero-based. For example, r = 250 with 100 rows per page gives Int(2.5) =
        ' 2, so the cache key is Page_00002. That page is fetched with first 100 skip 200, and the
        ' row is record 50 within it.
        Dim PageIndex As Integer = CType(Int(r / Me.RowsPerPageValue), Integer)
        Dim cacheEntry As String = "Page_" + Format(PageIndex, "00000")


        If Not ds.Tables.Contains(cacheEntry) Then
            Dim tmp As DataTable
            tmp = Me.SupplyPageOfData(Me.RowsPerPageValue, _
            PageIndex * Me.RowsPerPageValue)
            tmp.TableName = cacheEntry
            ds.Tables.Add(tmp)
        End If

        ' Clone copies only the structure, so the returned table holds just the one imported row
        ' and the cached page is not changed. Rows(recNum) throws if the page has fewer rows than
        ' recNum.
        Dim newDT As DataTable = ds.Tables(cacheEntry).Clone()
        Dim recNum As Integer = r - (PageIndex * Me.RowsPerPageValue)
        newDT.ImportRow(ds.Tables(cacheEntry).Rows(recNum))
        Return newDT

    End Function
End Class

Public Class Servidor

    Public Nombre, Url As String
    Public Tipo As eTiposDeConexion

    Private bm_ As IBusinessMaker

    Private Shared Server_ As Servidor


    Public BaseActual As String

    Public UserLogin As String
    Public UserPass As String
    Private en_ As IEntorno

    ''' <summary>
    ''' Reads BM, which opens a new proxy. An exception or an empty info table both give OffLine.
    ''' </summary>
    Public ReadOnly Property Estado As eEstadosDeConexion
        Get
            Dim dt As DataTable
            Estado = eEstadosDeConexion.OffLine
            Try
                dt = BM.GetInfo
                If dt.Rows.Count > 0 Then
                    Estado = eEstadosDeConexion.OnLine
                End If
            Catch Ex As Exception
                Estado = eEstadosDeConexion.OffLine
            End Try
        End Get
    End Property

    Enum eTiposDeConexion
        LAN = 1
        WAN = 2
    End Enum

    Enum eEstadosDeConexion
        OffLine = 1
        OnLine = 2
    End Enum

    ''' <summary>
    ''' Each read makes a new proxy from Url followed by "BusinessMaker", so a value assigned
    ''' through Set is replaced on the next read.
    ''' </summary>
    Public Property BM As IBusinessMaker
    Get
        bm_ = CType(System.Runtime.Remoting.RemotingServices.Connect( _
          GetType(IBusinessMaker), Url & "BusinessMaker"), IBusinessMaker)

        Return bm_
    End Get
    Set(ByVal Value As IBusinessMaker)
        bm_ = Value
    End Set
    End Property

    ''' <summary>
    ''' Created on first access. The private constructor keeps this the only instance.
    ''' </summary>
    Public Shared ReadOnly Property CurrentServer As Servidor
        Get
            If Server_ Is Nothing Then
                Server_ = New Servidor()
            End If
            Return Server_
        End Get
    End Property

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Setting BM to Nothing clears only the stored field, because the next read reconnects using
    ''' Url.
    ''' </summary>
    Public Sub NuevoServer()
        Url = ""
        Nombre = ""
        BM = Nothing
        NuevaBase()
    End Sub
    Public Sub NuevaBase()
        BaseActual = ""
        UserLogin = ""
        UserPass = ""
        en_ = Nothing
    End Sub

    ''' <summary>
    ''' Name/value rows SECCION, LOGIN and CLAVE. Item("nombre") finds the NOMBRE column because
    ''' DataTable column lookup falls back to a case-insensitive match.
    ''' </summary>
    Public Function UserTabla() As DataTable
        Dim Utabla As New DataTable

        Utabla.Columns.Add("NOMBRE", Type.GetType("System.String"))
        Utabla.Columns.Add("VALOR", Type.GetType("System.String"))

        Dim Ufila As DataRow = Utabla.NewRow

        Ufila.Item("nombre") = "SECCION"
        Ufila.Item("valor") = BaseActual
        Utabla.Rows.Add(Ufila)
        Ufila = Utabla.NewRow

        Ufila.Item("nombre") = "LOGIN"
        Ufila.Item("valor") = UserLogin
        Utabla.Rows.Add(Ufila)
        Ufila = Utabla.NewRow

        Ufila.Item("nombre") = "CLAVE"
        Ufila.Item("valor") = UserPass
        Utabla.Rows.Add(Ufila)
        Return Utabla

    End Function

    ''' <summary>
    ''' Connected once and then reused until NuevaBase clears it. If MakeEntorno returns an empty
    ''' name, the database and credentials are cleared and Nothing is returned.
    ''' </summary>
    Public ReadOnly Property EN As IEntorno
        Get

            If en_ Is Nothing Then
                Dim n As String
                n = BM.MakeEntorno(UserTabla)
                If n <> "" Then
                    en_ = CType(System.Runtime.Remoting.RemotingServices.Connect( _
                      GetType(IEntorno), Url & n), IEntorno)
                Else
                    NuevaBase()
                End If
            End If

            Return en_
        End Get
    End Property
End Class
