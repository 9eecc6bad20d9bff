' Builds table objects by name through reflection, turns column codes into captions and formats
' DataGridView grids, returns a fixed set of name/value query settings, and runs incremental name
' lookups. Because the lease override returns Nothing, the remoted instance never expires. DT and
' the grid helpers are shared and need no instance. GetIncrementalFind uses EN.db, so EN must be
' passed to the constructor before that method is called.
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports UtilData.Enter.Util

Public Class Sistema
    Inherits MarshalByRefObject
    Implements IBusinessObjects.ISistema

    ''' <summary>
    ''' DT puts this prefix before the name it receives, so "Clientes" resolves to
    ''' "BusinessObjects.Enter.EG.BusinessObjects.Clientes".
    ''' </summary>
    Private Const NS As String = "BusinessObjects.Enter.EG.BusinessObjects"
    Public Shared ArchLog As String = Comunes.Enter.Util.Comunes.FuncionesComunes.APP_PATH & "EGServer.log"
    Public Shared ArchINI As String = Comunes.Enter.Util.Comunes.FuncionesComunes.APP_PATH & "Bases.ini"
    'Inicializar el lease de ese objeto como infinito
    Public Overrides Function InitializeLifetimeService() As Object
        Return Nothing
    End Function

    Public EN As Entorno
    Public Sub New(Optional ByRef valEN As Entorno = Nothing)
        EN = valEN
    End Sub
    ''' <summary>
    ''' Any failure returns Nothing instead of an exception: the type is not found, it has no
    ''' constructor taking one argument, or it is not a Tabla. ENr goes to that constructor as is,
    ''' even when it is Nothing.
    ''' </summary>
    Public Shared Function DT(ByVal tn As String, Optional ByRef ENr As Entorno = Nothing) As Tabla
        Try
            Dim t As Type = Type.GetType(String.Concat(NS, ".", tn), True)
            Return CType(Activator.CreateInstance(t, New Object() {ENr}), Tabla)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Shared Function PoneCaption(ByVal c As String) As String
        Select Case c
            Case "NUMERO"
                Return "Número"
            Case "DESCRI"
                Return "Descripción"
            Case "CODART", "CODIGO"
                Return "Código"
            Case "NUMINT"
                Return "Num.Int."
            Case Else
                ' Codes without a fixed caption are only proper-cased, so "PRELIS" becomes
                ' "Prelis".
                Return StrConv(c, VbStrConv.ProperCase)
        End Select
    End Function

    ''' <summary>
    ''' Both modes hide every column, so the caller must make visible the columns it wants to show.
    ''' "Modificable" leaves the grid editable but marks every column read-only, so chosen columns
    ''' must be reopened afterwards. Any other Modo leaves the grid unchanged.
    ''' </summary>
    Public Shared Sub SetGrilla(ByRef DG As DataGridView, Optional ByVal Modo As String = "Consulta")
        Dim x As Integer
        Select Case Modo
            Case "Consulta"
                DG.AllowUserToAddRows = False
                DG.AllowUserToDeleteRows = False
                DG.ReadOnly = True
                DG.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                DG.RowsDefaultCellStyle.BackColor = Color.LightGray
                DG.AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
                DG.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                For x = 0 To DG.ColumnCount - 1
                    ' The caption is built from the current header text, so calling SetGrilla
                    ' again works on captions that were already converted.
                    DG.Columns(x).HeaderText = PoneCaption(DG.Columns(x).HeaderText)
                    DG.Columns(x).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    DG.Columns(x).Visible = False
                Next
            Case "Modificable"
                DG.AllowUserToAddRows = False
                DG.AllowUserToDeleteRows = False
                DG.ReadOnly = False
                DG.SelectionMode = DataGridViewSelectionMode.CellSelect
                DG.RowsDefaultCellStyle.BackColor = Color.LightGray
                DG.AlternatingRowsDefaultCellStyle.BackColor = Color.AliceBlue
                DG.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
                For x = 0 To DG.ColumnCount - 1
                    DG.Columns(x).HeaderText = PoneCaption(DG.Columns(x).HeaderText)
                    DG.Columns(x).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                    DG.Columns(x).Visible = False
                    DG.Columns(x).ReadOnly = True
                Next
        End Select
    End Sub


#Region "Estadisticas"

    ''' <summary>
    ''' Column lookups such as "nombre" find "NOMBRE" because DataRow name lookup ignores case here.
    ''' ROWSPERPAGE is stored as the string "100", since both columns are String.
    ''' </summary>
    Public Function EstadisticaVentasContables() As DataTable Implements IBusinessObjects.ISistema.EstadisticaVentasContables
        Dim TAR As New DataTable
        TAR.Columns.Add("NOMBRE", Type.GetType("System.String"))
        TAR.Columns.Add("VALOR", Type.GetType("System.String"))
        Dim Rec As DataRow

        Rec = TAR.NewRow
        Rec("nombre") = "FIELDSQUERY"
        Rec("valor") = " codigo,descri,prelis "
        TAR.Rows.Add(Rec)


        Rec = TAR.NewRow
        Rec("nombre") = "BASEFROMQUERY"
        Rec("valor") = " from articulos "
        TAR.Rows.Add(Rec)

        Rec = TAR.NewRow
        Rec("nombre") = "ORDERQUERY"
        Rec("valor") = " order by codigo "
        TAR.Rows.Add(Rec)

        Rec = TAR.NewRow
        Rec("nombre") = "ROWSPERPAGE"
        Rec("valor") = 100
        TAR.Rows.Add(Rec)

        Return TAR
    End Function
#End Region


    ' The incremental lookups call this from their own worker threads on one shared EN.db, so
    ' the calls take turns.
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)>
    Function GetIncrementalFind(ByVal Nombre As String, ByVal Tex As String, Optional ByVal Max As Integer = 10) As DataTable Implements IBusinessObjects.ISistema.GetIncrementalFind
        ' "first N", "containing" and "starting with" are Firebird SQL, and Max sets N in both
        ' queries.
        Dim sw As String = "select first " & Max.ToString
        Dim swadd As String = "select first " & Max.ToString
        Dim w As String = ""
        Dim p As String = ""
        Dim cad As String = ""
        Dim crit As Integer = 0
        Dim tar As New DataTable
        Dim tar2 As New DataTable
        ' The table name is joined into the SQL text, so it must look like a plain identifier.
        ' "CLIENTES" passes, while "a b" throws.
        If Nombre Is Nothing OrElse Not Regex.IsMatch(Nombre, "^[A-Za-z][A-Za-z0-9_$]*$") Then
            Throw New ArgumentException("Nombre de tabla no válido.", "Nombre")
        End If
        ' Clearing first keeps parameters from an earlier query on the shared EN.db apart from the
        ' @1..@n added below.
        EN.db.ClearAllParameters()
        If Tex <> "" Then

            ' The loop ends only once Tex is empty, so it depends on ExtractValor shortening Tex
            ' at each "+".
            While Tex <> ""
                cad = Comunes.Enter.Util.Comunes.FuncionesComunes.ExtractValor(Tex, "+")
                crit = crit + 1
                ' p survives only when there is exactly one term. "JUAN" leaves p = "JUAN", but in
                ' "JUAN+PEREZ" the second pass resets p to "".
                If crit = 1 Then
                    p = cad
                Else
                    p = ""
                End If
                EN.db.AddParameter("@" & crit.ToString, UCase(cad))
                w = w & "upper(nombre) containing @" & crit.ToString & " AND "
            End While
            ' This cuts the trailing "AND ", leaving one trailing space.
            w = Left(w, Len(w) - 4)
            ' With one term, names that start with it come first, then names that only contain it.
            ' Each query takes up to Max rows, so up to 2×Max rows come back. With several terms,
            ' one query requires every term somewhere in the name.
            If p <> "" Then
                sw = sw & " numero,nombre from " & Nombre & " where upper(nombre) starting with @1 order by nombre"
                EN.db.Query(sw, tar, False, "")
                swadd = swadd & " numero,nombre from " & Nombre & " where upper(nombre) not starting with @1 and " & w & " order by nombre"
                EN.db.Query(swadd, tar2, False, "")
                Dim rex As DataRow
                Dim rney As DataRow
                For Each rex In tar2.Rows
                    ' The rows are copied field by field, because a row of tar2 cannot be added to
                    ' tar directly.
                    rney = tar.NewRow
                    rney("numero") = rex.Item("numero")
                    rney("nombre") = rex.Item("nombre")
                    tar.Rows.Add(rney)
                Next
            Else
                swadd = swadd & " numero,nombre from " & Nombre & " where " & w & " order by nombre"
                EN.db.Query(swadd, tar2, False, "")
                Return tar2
            End If

        End If
        ' When Tex is "", no query runs and the result is an empty table with no columns.
        Return tar
    End Function
End Class
