' A Windows form that runs maintenance tasks on the Firebird bases listed in an INI file: it tests
' a connection, copies a base, shows or updates its structure, exports an XML schema, imports a
' chart of accounts, assigns accounts to movements and edits company 1. The backup and structure
' tasks run on a BackgroundWorker, and the Trabajo field picks which branch runs. While they run,
' Entorno raises output events that build up LogsOutPut and update the label and progress bar
' through ImprimirEstatus, which moves the call onto the UI thread. The other tabs copy the server
' and base fields into EN and call Conectar before building Contable or EMPRESAS.
Imports BusinessObjects.Enter.EG.BusinessObjects
Imports Comunes.Enter.Util.Comunes

Public Class frmMainAsistente

    ''' <summary>
    ''' Declared WithEvents so EN_BackupOutput and EN_EstructuraOutput receive its messages. One
    ''' instance serves every tab, and its Server, Base, User and Pass are set again from the text
    ''' boxes before each Conectar.
    ''' </summary>
    Private WithEvents EN As Entorno
    Private Sis As Sistema
    Private WithEvents Worker As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Gathers every message from EN's output events during one run. ActivoControles(True) resets
    ''' it, and ActivoControles(False) copies it into txtLogs when the run ends.
    ''' </summary>
    Private LogsOutPut As String
    ''' <summary>
    ''' Chooses the branch in Worker_DoWork and the progress rule in ImprimirEstatus, so it must be
    ''' set before RunWorkerAsync.
    ''' </summary>
    Private Trabajo As String
    ''' <summary>
    ''' Holds the table built by ImportPlan between opening the file and saving it, so cmdGrabarPlan
    ''' writes exactly what the grid shows.
    ''' </summary>
    Private dtImp As DataTable
    ''' <summary>
    ''' Holds the full imputation table that cmdGrabarImp sends back. The grid's filter only hides
    ''' rows and does not remove them from this table.
    ''' </summary>
    Private dtImputa As DataTable
    ' Cuenta de administrador de Firebird con la que se prueban, copian y leen las bases: claves
    ' Usuario y Clave del Asistente.exe.config.
    Private ReadOnly Usuario As String = Configuration.ConfigurationManager.AppSettings("Usuario")
    Private ReadOnly Clave As String = Configuration.ConfigurationManager.AppSettings("Clave")

    ''' <summary>
    ''' Carga general de controles y variables del formulario.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        EN = New Entorno
        Worker = New System.ComponentModel.BackgroundWorker
        'Cargo el archivo INI.
        txtPath.Text = Application.StartupPath + "\..\Bases.ini"
        CargoBases()
        'Cargo el objeto sistema
        Sis = New Sistema(Nothing)
    End Sub

    ''' <summary>
    ''' Examinar para buscar el archivo INI.
    ''' </summary>
    Private Sub cmdExaminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExaminar.Click
        OD1.FileName = "Bases.ini"
        OD1.ShowDialog()
        txtPath.Text = OD1.FileName
        CargoBases()
    End Sub

    ''' <summary>
    ''' Carga de los nombres de las bases definidas en el archivo INI.
    ''' </summary>
    Private Sub CargoBases()
        ' Each INI section becomes one combo item, shown by its NOMBRE value.
        cboBases.DataSource = FuncionesComunes.LeerSecciones(txtPath.Text)
        cboBases.DisplayMember = "NOMBRE"
    End Sub

    ''' <summary>
    ''' Al elegir una BD leo los datos del INI y los cargo en los controles. 
    ''' </summary>
    Private Sub cboBases_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboBases.SelectedIndexChanged
        ' Reads the Server and Base keys of the selected section, with an empty default when a key
        ' is missing.
        txtServer.Text = FuncionesComunes.LeerValor(txtPath.Text, cboBases.Text, "Server", "")
        txtDataBase.Text = FuncionesComunes.LeerValor(txtPath.Text, cboBases.Text, "Base", "")
        ' Proposes a copy target on the same server. For example, section Central with base
        ' C:\Datos\Central.FDB gives the name Central-2 and the file C:\Datos\Central.FDB.2.FDB.
        txtBakNom.Text = cboBases.Text + "-2"
        txtBakSer.Text = txtServer.Text
        txtBakBas.Text = txtDataBase.Text + ".2.FDB"
    End Sub

    ''' <summary>
    ''' Conexión al Server activo.
    ''' </summary>
    Private Sub cmdProbar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProbar.Click
        ' Uses the administrator account from the config file, not anything typed on the form.
        If EN.Probar(txtServer.Text, txtDataBase.Text, Usuario, Clave) Then
            MsgBox("Conexión exitosa !", MsgBoxStyle.Information)
        Else
            MsgBox("No se pudo conectar al destino !", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Se presiono el botón Copiar.
    ''' </summary>
    Private Sub cmdBackUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackUp.Click
        ' Trabajo is set first so DoWork takes the backup branch, and ActivoControles clears the
        ' previous log before the worker starts.
        Trabajo = "Backup"
        ActivoControles(True)
        Worker.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Activo o desactivo los controles dependiendo de si algo está ejecutándose.
    ''' </summary>
    Private Sub ActivoControles(ByVal Laburando As Boolean)
        ' True means a task is starting: inputs are locked, Cancel is enabled and the log is
        ' reset.
        If Laburando Then
            gbBase.Enabled = False
            tblCopiar.Enabled = False
            cmdCancelar.Enabled = True
            txtLogs.Text = ""
            LogsOutPut = ""
            pb1.Style = ProgressBarStyle.Blocks
            ' The bar starts at 1 so it shows visible progress; ImprimirEstatus then adds steps as
            ' status messages arrive.
            pb1.Value = 1
        Else
            pb1.Style = ProgressBarStyle.Blocks
            pb1.Value = 0
            gbBase.Enabled = True
            tblCopiar.Enabled = True
            ' The log box is filled only at the end, from the accumulated text, not line by line
            ' during the run.
            txtLogs.Text = LogsOutPut
            cmdCancelar.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Ejecuto las tareas en segundo plano.
    ''' </summary>
    Private Sub Worker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Worker.DoWork
        Select Case Trabajo
            Case "Backup"
                ' The names of the checked cleanup items go to Backup as a Collection, which stays
                ' empty when nothing is checked.
                Dim colalm As New Collection
                If CLBLimpiar.CheckedItems.Count > 0 Then
                    For indice As Integer = 0 To CLBLimpiar.CheckedItems.Count - 1
                        colalm.Add(CLBLimpiar.CheckedItems.Item(indice).ToString)
                    Next
                End If
                ' Source and target use the same account. optNueva.Checked chooses between a new
                ' base and an existing one, and the call returns True when the copy finished.
                If EN.Backup(txtServer.Text, txtDataBase.Text, Usuario, Clave, txtBakSer.Text, txtBakBas.Text, Usuario, Clave, optNueva.Checked, colalm, txtPath.Text, txtBakNom.Text) Then
                    MsgBox("Backup terminado con éxito !", MsgBoxStyle.Information)
                    If optNueva.Checked Then
                        ' The call goes through Invoke because DoWork runs off the UI thread and
                        ' CargoBases rebinds a control.
                        Me.Invoke(New MethodInvoker(AddressOf CargoBases)) 'Recargo la base para mostrar la nueva.
                    End If
                Else
                    MsgBox("No se terminó de realizar el backup !", MsgBoxStyle.Critical)
                End If
                colalm = Nothing
            Case "Estructura_Solo_Ver" 'Solo mostrar
                ' The last argument True only shows the structure; the next branch passes False to
                ' apply updates.
                EN.VerEstructura(txtServer.Text, txtDataBase.Text, Usuario, Clave, True)
            Case "Estructura_Actualizar" 'Actualizo
                EN.VerEstructura(txtServer.Text, txtDataBase.Text, Usuario, Clave, False)
        End Select
    End Sub
    ''' <summary>
    ''' TERMINO!
    ''' </summary>
    Private Sub Worker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Worker.RunWorkerCompleted
        ' Runs on the UI thread after every task, including a cancelled one, and replaces the
        ' Cancelando text with the collected log.
        ActivoControles(False)
    End Sub

    ''' <summary>
    ''' Recibo eventos de estado por la ejecución del Backup.
    ''' </summary>
    Private Sub EN_BackupOutput(ByVal msg As String) Handles EN.BackupOutput
        ' Each message is kept with a line break for the final log and also shown at once as the
        ' current status.
        LogsOutPut = LogsOutPut + msg + vbCrLf
        ImprimirEstatus(msg)
    End Sub

    ''' <summary>
    ''' Maneja en forma segura la salida a los controles de GUI.
    ''' </summary>
    Delegate Sub ImprimirEstatusCB(ByVal Status As String)
    Private Sub ImprimirEstatus(ByVal Status As String)
        ' Messages raised from the worker thread are sent back through Invoke, so the label and
        ' bar are touched only on the UI thread.
        If Me.InvokeRequired Then
            Dim d As New ImprimirEstatusCB(AddressOf ImprimirEstatus)
            Me.Invoke(d, New Object() {Status})
        Else
            lblProceso.Text = Status
            'BARRA DE PROGRESO
            If Trabajo = "Backup" Then
                ' A copy to a new base advances 10 per Inicio, Fin or Limpieza message, and a
                ' backup to an existing base advances 20. For example, a backup starting at 1 that
                ' reports one Inicio and one Fin ends at 41.
                If optNueva.Checked Then
                    If Status.StartsWith("Inicio") Or Status.StartsWith("Fin") Or Status.StartsWith("Ejecutando: Limpieza") Then pb1.Value += 10
                Else
                    If Status.StartsWith("Inicio") Or Status.StartsWith("Fin") Or Status.StartsWith("Ejecutando: Limpieza") Then pb1.Value += 20
                End If
            Else
                ' Structure tasks advance 20 for each message that starts with Analizando or
                ' Leyendo.
                If Status.StartsWith("Analizando") Or Status.StartsWith("Leyendo") Then pb1.Value += 20
            End If
        End If
    End Sub

    Private Sub optRespaldo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optRespaldo.CheckedChanged
        ' Both option handlers fire when the selection changes, and in either order they leave the
        ' list unchecked and disabled for a backup, or all checked and enabled for a new base.
        If optRespaldo.Checked Then
            'Si elijo respaldo: Des-tildo los Check si estan tildados, liberando la limpieaza.
            LimpiarChecks(CheckState.Unchecked)
            CLBLimpiar.Enabled = False
        Else
            LimpiarChecks(CheckState.Checked)
            CLBLimpiar.Enabled = True
        End If
    End Sub

    Private Sub optNueva_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNueva.CheckedChanged
        If optNueva.Checked Then
            'Si elijo nueva: tildo todos los check para que elimine absoluto.
            LimpiarChecks(CheckState.Checked)
            CLBLimpiar.Enabled = True
        Else
            'Si des-elijo nueva: des-tildo todos.
            LimpiarChecks(CheckState.Unchecked)
            CLBLimpiar.Enabled = False
        End If
    End Sub

    Private Sub LimpiarChecks(ByVal chk As CheckState)
        ' Applies the same state to every cleanup item; with an empty list nothing happens.
        For i As Integer = 0 To CLBLimpiar.Items.Count - 1
            CLBLimpiar.SetItemCheckState(i, chk)
        Next
    End Sub


    Private Sub cmdVerEst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVerEst.Click
        ' Uses the same start sequence as the backup, but selects the view-only structure branch.
        Trabajo = "Estructura_Solo_Ver"
        ActivoControles(True)
        Worker.RunWorkerAsync()
    End Sub

    Private Sub EN_EstructuraOutput(ByVal msg As String) Handles EN.EstructuraOutput
        LogsOutPut = LogsOutPut + msg + vbCrLf
        ImprimirEstatus(msg)
    End Sub

    Private Sub cmdActEst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActEst.Click
        ' Selects the structure branch that applies changes, with the same worker start sequence.
        Trabajo = "Estructura_Actualizar"
        ActivoControles(True)
        Worker.RunWorkerAsync()
    End Sub

    Private Sub cmdGetXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetXML.Click
        ' schema.xml is a relative path, so it is checked against the current working directory,
        ' and confirmation is asked only when the file already exists.
        If My.Computer.FileSystem.FileExists("schema.xml") Then
            If MsgBox("El esquema XML de la base modelo ya existe desea sobreescribirlo ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        End If
        ' GetXML runs synchronously on the UI thread, so the panel stays disabled until it
        ' returns.
        TableLayoutPanel1.Enabled = False
        If EN.GetXML(txtServer.Text, txtDataBase.Text, Usuario, Clave) Then
            MsgBox("Listo!", MsgBoxStyle.Information)
        Else
            MsgBox("No se pudo generar.", MsgBoxStyle.Critical)
        End If
        TableLayoutPanel1.Enabled = True
    End Sub

    Private Sub cmdCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelar.Click
        ' EN is told to stop first. WorkerSupportsCancellation must be True before CancelAsync,
        ' which otherwise throws InvalidOperationException. DoWork never reads
        ' CancellationPending, so the run ends when EN's call returns.
        EN.CancelarHilo()
        Worker.WorkerSupportsCancellation = True
        Worker.CancelAsync()
        txtLogs.Text = "Cancelando...aguarde un instante por favor..."
    End Sub

#Region "Importar Plan de Cuentas"

    ''' <summary>
    ''' Abrir archivo de plan de cuentas a importar.
    ''' </summary>
    Private Sub cmdAbrirPlan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbrirPlan.Click
        ' These four assignments and Conectar repeat in every database handler so each one uses
        ' the base currently selected.
        EN.Server = txtServer.Text
        EN.Base = txtDataBase.Text
        EN.User = Usuario
        EN.Pass = Clave
        Try
            EN.Conectar()
            Dim Ctb As Contable = New Contable(EN)
            Dim Fle As String = ""
            ' Clearing the name makes an empty result mean the dialog was cancelled, and the sub
            ' then leaves without touching the grid.
            OD1.FileName = ""
            OD1.ShowDialog()
            Fle = OD1.FileName
            If Fle = "" Then Exit Sub
            ' The file is read with the system default ANSI encoding, split on the delimiter typed
            ' in txtDelimiter, and the parser is disposed after ImportPlan.
            Using Par As New Microsoft.VisualBasic.FileIO.TextFieldParser(Fle, System.Text.Encoding.Default)
                dtImp = Ctb.ImportPlan(Par, txtDelimiter.Text)
                ' The check box cell of Mono ticks only a Boolean, so the Ok column shows OK, computed from ESTAOK.
                dtImp.Columns.Add("OK", GetType(Boolean), "ESTAOK = 1")
                DG1.DataSource = dtImp
            End Using
            Dim col2 As New DataGridViewCheckBoxColumn
            With col2
                .HeaderText = "Ok"
                .Name = "ESTAOK"
                .DataPropertyName = "OK"
                .FlatStyle = FlatStyle.Standard
            End With
            ' Replaces the bound ESTAOK column with a checkbox column on OK, placed
            ' last. Remove throws if the imported table has no ESTAOK column.
            DG1.Columns.Remove("ESTAOK")
            DG1.Columns.Insert(DG1.Columns.Count, col2)
            ' The grid layout is applied after the column swap, and then only account, description
            ' and Ok are shown, with relative widths 30, 60 and 10.
            Sistema.SetGrilla(DG1, "Consulta")
            DG1.Columns("CUENTA").Visible = True
            DG1.Columns("CUENTA").FillWeight = 30
            DG1.Columns("DESCRI").Visible = True
            DG1.Columns("DESCRI").FillWeight = 60
            DG1.Columns("ESTAOK").Visible = True
            DG1.Columns("ESTAOK").FillWeight = 10
            ' Counts the rows flagged estaok=1. For example, a file of 120 lines with 115 valid
            ' accounts reports 115.
            MsgBox("Se importaron " + dtImp.Compute("count(cuenta)", "estaok=1").ToString + " cuentas.", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Graba las cuentas del plan de cuentas.
    ''' </summary>
    Private Sub cmdGrabarPlan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabarPlan.Click
        ' Stops a save before any file has been imported into the grid.
        If DG1.Rows.Count < 1 Then
            MsgBox("Primero debe abrir el archivo a importar.", MsgBoxStyle.Information)
            Exit Sub
        End If
        EN.Server = txtServer.Text
        EN.Base = txtDataBase.Text
        EN.User = Usuario
        EN.Pass = Clave
        Try
            EN.Conectar()
            Dim Ctb As Contable = New Contable(EN)
            ' The whole table is passed, including rows not flagged OK, and GrabarPlan decides
            ' what to write.
            Ctb.GrabarPlan(dtImp)
            MsgBox("Plan de Cuentas grabado con éxito.", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("No se pudo grabar: " + ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Ejecución del querry para movimientos sin imputación
    ''' </summary>
    Private Sub cmdConsultaImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConsultaImp.Click
        EN.Server = txtServer.Text
        EN.Base = txtDataBase.Text
        EN.User = Usuario
        EN.Pass = Clave
        Try
            EN.Conectar()
            Dim Ctb As Contable = New Contable(EN)
            dtImputa = Ctb.GetImputaciones
            ' The filter shows only rows with ESTITU=0, while dtImputa still holds every row.
            dtImputa.DefaultView.RowFilter = "ESTITU=0"
            DG2.DataSource = dtImputa
            Sistema.SetGrilla(DG2, "Modificable")
            DG2.Columns("NUMERO").Visible = True
            DG2.Columns("NUMERO").FillWeight = 6
            DG2.Columns("NOMBRE").Visible = True
            DG2.Columns("NOMBRE").FillWeight = 35
            DG2.Columns("CUENTA").Visible = True
            DG2.Columns("CUENTA").FillWeight = 24
            ' After the Modificable layout, CUENTA is made editable, so it is the column whose
            ' edits reach DG2_CellEndEdit.
            DG2.Columns("CUENTA").ReadOnly = False
            DG2.Columns("DESCRI").Visible = True
            DG2.Columns("DESCRI").FillWeight = 35
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub cmdGrabarImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGrabarImp.Click
        EN.Server = txtServer.Text
        EN.Base = txtDataBase.Text
        EN.User = Usuario
        EN.Pass = Clave
        Try
            EN.Conectar()
            Dim cb As Contable = New Contable(EN)
            cb.PutImputaciones(dtImputa)
            MsgBox("Imputaciones grabadas.", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("Error al grabar las imputaciones: " + ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub DG2_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG2.CellEndEdit
        ' After an edit, the default frmBuscar instance gets the connection, the grid and the row,
        ' then searches for the typed text so the account for that row can be resolved.
        frmBuscar.EN = EN
        frmBuscar.DGDes = DG2
        frmBuscar.Row = e.RowIndex
        frmBuscar.Buscar(DG2.Item(e.ColumnIndex, e.RowIndex).Value.ToString)
    End Sub

#End Region

    Private Sub Tab1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tab1.Click
        ' Index 1 is the company tab, and the company record is reloaded from the database every
        ' time that tab is clicked.
        If Tab1.SelectedIndex = 1 Then
            CargoDatosEmpresa()
        End If
    End Sub

#Region "Pestaña empresa"
    Private Sub CargoDatosEmpresa()
        EN.Server = txtServer.Text
        EN.Base = txtDataBase.Text
        EN.User = Usuario
        EN.Pass = Clave
        Try
            EN.Conectar()
            ' Sis gets the connected EN so the incremental searches below query the same base.
            Sis.EN = EN
            Dim Emp As New EMPRESAS(EN)
            ' The company number is fixed at 1, and Validar is called before any field is read.
            Emp.NUMERO_ = 1
            Emp.Validar()
            txtNombre.Text = Emp.NOMBRE_
            txtDenomi.Text = Emp.DENOMI_
            txtDomici.Text = Emp.DOMICI_
            txtBarrio.Text = Emp.BARRIO_
            ' Codes are shown as plain text, and CodigoBuscado turns the text back into a code
            ' when saving.
            BILocali.Text = Emp.LOCALI_.ToString
            txtCodPos.Text = Emp.CODPOS_
            txtTelefo.Text = Emp.TELEFO_
            txtFax.Text = Emp.FAX_
            txtWeb.Text = Emp.WWW_
            txtMail.Text = Emp.MAIL_
            txtRepres.Text = Emp.REPRES_
            BIIdenti.Text = Emp.IDENTI_.ToString
            txtCUIT.Text = Emp.CUIT_
            BIRegIVA.Text = Emp.REGIVA_.ToString
            BIREGIBr.Text = Emp.REGIBR_.ToString
            BIRegGan.Text = Emp.REGGAN_.ToString
            txtNroIBr.Text = Emp.INGBRU_
            txtNroMun.Text = Emp.MUNICI_
            DPFecAlt.Value = Emp.FECALT_
        Catch ex As Exception
            MsgBox("No se pudo conectar a la tabla empresas: " + ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click

    End Sub

    Private Sub BILocali_BeforeTextChange() Handles BILocali.BeforeTextChange
        ' Before each text change, the dropdown table is refilled from Localidades using the
        ' current text and a limit argument of 10; the four handlers below follow the same pattern
        ' for their own tables.
        BILocali.dt = Sis.GetIncrementalFind("Localidades", BILocali.Text, 10)
    End Sub
    Private Sub BIIdenti_BeforeTextChange() Handles BIIdenti.BeforeTextChange
        BIIdenti.dt = Sis.GetIncrementalFind("Identificadores", BIIdenti.Text, 10)
    End Sub
    Private Sub BIRegGan_BeforeTextChange() Handles BIRegGan.BeforeTextChange
        BIRegGan.dt = Sis.GetIncrementalFind("REGGAN", BIRegGan.Text, 10)
    End Sub
    Private Sub BIREGIBr_BeforeTextChange() Handles BIREGIBr.BeforeTextChange
        BIREGIBr.dt = Sis.GetIncrementalFind("REGIBR", BIREGIBr.Text, 10)
    End Sub
    Private Sub BIRegIVA_BeforeTextChange() Handles BIRegIVA.BeforeTextChange
        BIRegIVA.dt = Sis.GetIncrementalFind("REGIVA", BIRegIVA.Text, 10)
    End Sub
#End Region

    ''' <summary>
    ''' Al elegir un ítem de la lista el texto queda con el nombre y el código en el Name del ítem;
    ''' si no, el texto es el código.
    ''' </summary>
    Private Function CodigoBuscado(ByVal bi As UtilControl.BuscadorIncremental) As Integer
        ' For example, picking an item with Tag Córdoba and Name 5000, then leaving the text as
        ' Córdoba, returns 5000. Typing 12 returns 12, and text that does not start with a number
        ' returns 0 through Val.
        If bi.UltimoItemSeleccionado IsNot Nothing AndAlso bi.UltimoItemSeleccionado.Tag.ToString = bi.Text Then Return CInt(bi.UltimoItemSeleccionado.Name)
        Return CInt(Val(bi.Text))
    End Function

    Private Sub cmdGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGuardar.Click
        EN.Server = txtServer.Text
        EN.Base = txtDataBase.Text
        EN.User = Usuario
        EN.Pass = Clave
        Try
            EN.Conectar()
            ' Los campos que CargoDatosEmpresa muestra vuelven a la empresa 1; el resto queda igual.
            Dim Emp As New EMPRESAS(EN)
            Emp.NUMERO_ = 1
            Emp.Validar()
            Emp.NOMBRE_ = txtNombre.Text
            Emp.DENOMI_ = txtDenomi.Text
            Emp.DOMICI_ = txtDomici.Text
            Emp.BARRIO_ = txtBarrio.Text
            Emp.LOCALI_ = CodigoBuscado(BILocali)
            Emp.CODPOS_ = txtCodPos.Text
            Emp.TELEFO_ = txtTelefo.Text
            Emp.FAX_ = txtFax.Text
            Emp.WWW_ = txtWeb.Text
            Emp.MAIL_ = txtMail.Text
            Emp.REPRES_ = txtRepres.Text
            ' CShort raises OverflowException for codes above 32767, and the Catch below reports
            ' it as a save error.
            Emp.IDENTI_ = CShort(CodigoBuscado(BIIdenti))
            Emp.CUIT_ = txtCUIT.Text
            Emp.REGIVA_ = CShort(CodigoBuscado(BIRegIVA))
            Emp.REGIBR_ = CShort(CodigoBuscado(BIREGIBr))
            Emp.REGGAN_ = CShort(CodigoBuscado(BIRegGan))
            Emp.INGBRU_ = txtNroIBr.Text
            Emp.MUNICI_ = txtNroMun.Text
            Emp.FECALT_ = DPFecAlt.Value
            ' The record loaded by Validar is written back with the edited fields, so columns not
            ' set here keep their stored values.
            Emp.Modificar()
            MsgBox("Datos de la empresa grabados.", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("No se pudo grabar la empresa: " + ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
End Class
