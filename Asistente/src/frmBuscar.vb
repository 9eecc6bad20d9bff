' A search form fills the account and description cells of one row in a caller's grid. Callers set
' EN, dt, DGDes and Row, then call Buscar, which fills dt through Contable.BuscadorPlan. A single
' match is written into row Row of DGDes straight away. Otherwise the matches are listed in DG1,
' and a double-click or Enter copies the current row. Escape blanks the target cells and hides the
' form, and closing it does the same.
Imports BusinessObjects.Enter.EG.BusinessObjects
Imports Comunes.Enter.Util.Comunes

Public Class frmBuscar
    Public EN As Entorno
    Public dt As DataTable
    Public Cuenta As String
    Public Descri As String
    Public DGDes As DataGridView
    ''' <summary>
    ''' Index of the DGDes row that every handler writes into.
    ''' </summary>
    Public Row As Integer

    Public Sub Buscar(ByVal cadena As String)
        Dim Contable As New Contable(EN)

        Contable.BuscadorPlan(cadena, dt)

        ' Only an exact single match skips the form; zero matches still show an empty grid.
        If dt.Rows.Count = 1 Then
            DGDes.Item("CUENTA", Row).Value = NNString(dt.Rows.Item(0)("cuenta"))
            DGDes.Item("DESCRI", Row).Value = NNString(dt.Rows.Item(0)("descri"))

            Me.Hide()
        Else
            ' Unbinding before clearing rows and columns lets DG1 rebuild its columns from the new
            ' dt.
            DG1.DataSource = Nothing
            DG1.Rows.Clear()
            DG1.Columns.Clear()
            DG1.DataSource = dt
            BusinessObjects.Enter.EG.BusinessObjects.Sistema.SetGrilla(DG1, "Consulta")

            ' After SetGrilla, CUENTA and DESCRI are shown, splitting the width 30 to 70.
            DG1.Columns.Item("CUENTA").Visible = True
            DG1.Columns.Item("CUENTA").FillWeight = 30
            DG1.Columns.Item("DESCRI").Visible = True
            DG1.Columns.Item("DESCRI").FillWeight = 70

            Me.Show()
        End If
    End Sub

    Private Sub frmBuscar_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        DGDes.Item("CUENTA", Row).Value = ""
        DGDes.Item("DESCRI", Row).Value = ""
    End Sub

    Private Sub frmBuscar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Escape) Then
            DGDes.Item("CUENTA", Row).Value = ""
            DGDes.Item("DESCRI", Row).Value = ""

            Me.Hide()
        End If
    End Sub

    Private Sub DG1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DG1.DoubleClick
        ' An empty result blanks the target cells instead of reading CurrentCell.
        If DG1.Rows.Count = 0 Then
            DGDes.Item("CUENTA", Row).Value = ""
            DGDes.Item("DESCRI", Row).Value = ""
        Else
            DGDes.Item("CUENTA", Row).Value = DG1.Item("CUENTA", DG1.CurrentCell.RowIndex).Value.ToString
            DGDes.Item("DESCRI", Row).Value = DG1.Item("DESCRI", DG1.CurrentCell.RowIndex).Value.ToString
        End If
        Me.Hide()
    End Sub

    Private Sub DG1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG1.KeyDown
        ' Enter does the same as a double-click.
        If e.KeyCode = Keys.Enter Then
            If DG1.Rows.Count = 0 Then
                DGDes.Item("CUENTA", Row).Value = ""
                DGDes.Item("DESCRI", Row).Value = ""
            Else
                DGDes.Item("CUENTA", Row).Value = DG1.Item("CUENTA", DG1.CurrentCell.RowIndex).Value.ToString
                DGDes.Item("DESCRI", Row).Value = DG1.Item("DESCRI", DG1.CurrentCell.RowIndex).Value.ToString
            End If
            Me.Hide()
        End If
    End Sub
End Class
