' A TextBox that shows a dropdown of matches while the user types. Each text change starts a
' background worker whose DoWork records the text and raises BeforeTextChange, so a handler can
' fill dt. On completion, if the text is unchanged, the rows of dt become menu items; otherwise
' the search runs again. Picking an item puts its second-column value in the box and raises
' ItemSeleccionado.
Imports System.Windows.Forms

Public Class BuscadorIncremental
    Inherits TextBox
    Public dt As DataTable
    Public Event BeforeTextChange()
    Public UltimaBusqueda As String
    Public UltimoItemSeleccionado As ToolStripItem
    Public Event ItemSeleccionado()
    Private WithEvents Worker As System.ComponentModel.BackgroundWorker
    Private WithEvents Menu1 As ContextMenuStrip
    ''' <summary>
    ''' Set by Escape. Searches are skipped while it is true, and it stays true only while the text
    ''' remains empty.
    ''' </summary>
    Private Cerrado As Boolean

    Private Sub BuscadorIncremental_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Down Then
            Menu1.Hide()
            Menu1.AutoClose = True
            Menu1.Show(Me, 0, Height)
            If Menu1.Items.Count > 0 Then Menu1.Items(0).Select()
        End If
        If e.KeyCode = Keys.Escape Then
            Menu1.AutoClose = True
            Menu1.Hide()
            Menu1.Items.Clear()
            Cerrado = True
            Text = ""
        End If
    End Sub
    Private Sub BuscadorIncremental_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        Menu1.AutoClose = True
        Menu1.Hide()
    End Sub
    Private Sub BuscadorIncremental_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        ' Escape's own Text = "" fires this handler. Cerrado survives that call, and the first
        ' non-empty text clears it.
        Cerrado = Cerrado AndAlso Text = ""
        If Cerrado Then Exit Sub
        ' Setting Text to the chosen item's tag in ItemClicked fires this handler, and this check
        ' stops that from starting a new search.
        If UltimoItemSeleccionado IsNot Nothing AndAlso UltimoItemSeleccionado.Tag.ToString = Text Then Exit Sub
        ' A change made while the worker is busy is not lost: the completion handler sees that
        ' UltimaBusqueda differs from Text and searches again.
        If Not Worker.IsBusy Then
            Worker.RunWorkerAsync()
        End If

    End Sub
    Private Function FormatTexto(ByVal s As String, ByVal c As String) As String
        ' Example: s "Buenos Aires", c "aires" gives "BUENOS [AIRES]".
        Return Replace(UCase(s), UCase(c), "[" & UCase(c) & "]")
    End Function
    Public Sub New()
        MyBase.New()
        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent(). 
        Menu1 = New ContextMenuStrip
        Worker = New System.ComponentModel.BackgroundWorker
        Worker.WorkerSupportsCancellation = True
    End Sub
    Private Sub BuscadorIncremental_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Menu1.Dispose()
        Worker.Dispose()
    End Sub


    Private Sub Worker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Worker.DoWork
        UltimaBusqueda = Text

        ' This runs on the worker thread, not the UI thread.
        RaiseEvent BeforeTextChange()
    End Sub
    Private Sub Worker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Worker.RunWorkerCompleted
        If Cerrado OrElse IsDisposed Then Exit Sub
        If UltimaBusqueda = Text Then
            Dim item As ToolStripItem
            Menu1.Items.Clear()
            If e.Error IsNot Nothing Then
                Menu1.AutoClose = True
                Menu1.Hide()
                Exit Sub
            End If
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                For Each r As DataRow In dt.Rows
                    ' Column 0 becomes the item name, and column 1 becomes both the shown text and
                    ' the tag. The tooltip lists every column.
                    item = Menu1.Items.Add(FormatTexto(r.Item(1).ToString, Text))
                    item.Name = r.Item(0).ToString
                    item.Tag = r.Item(1).ToString
                    For i As Integer = 0 To r.Table.Columns.Count - 1
                        item.ToolTipText &= r.Table.Columns(i).ColumnName & ": " & r.Item(i).ToString & vbCrLf
                    Next
                Next
            End If
            ' The menu stays open while the user keeps typing. Every path that hides it sets
            ' AutoClose back to True first.
            Menu1.AutoClose = False
            Menu1.Show(Me, 0, Height)
        Else
            Worker.RunWorkerAsync()
        End If
    End Sub
    Private Sub Menu1_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Menu1.ItemClicked
        UltimoItemSeleccionado = e.ClickedItem
        Menu1.AutoClose = True
        Menu1.Hide()
        Text = e.ClickedItem.Tag.ToString
        RaiseEvent ItemSeleccionado()
    End Sub
End Class
