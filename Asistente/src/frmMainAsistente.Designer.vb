<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainAsistente
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Tab1 = New System.Windows.Forms.TabControl()
        Me.TabDB = New System.Windows.Forms.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.tblCopiar = New System.Windows.Forms.TableLayoutPanel()
        Me.gbCopiar = New System.Windows.Forms.GroupBox()
        Me.optNueva = New System.Windows.Forms.RadioButton()
        Me.optRespaldo = New System.Windows.Forms.RadioButton()
        Me.txtBakNom = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtBakBas = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtBakSer = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CLBLimpiar = New System.Windows.Forms.CheckedListBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cmdActEst = New System.Windows.Forms.Button()
        Me.cmdVerEst = New System.Windows.Forms.Button()
        Me.cmdBackUp = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtLogs = New System.Windows.Forms.TextBox()
        Me.cmdCancelar = New System.Windows.Forms.Button()
        Me.pb1 = New System.Windows.Forms.ProgressBar()
        Me.lblProceso = New System.Windows.Forms.Label()
        Me.TabEmpresa = New System.Windows.Forms.TabPage()
        Me.cmdGuardar = New System.Windows.Forms.Button()
        Me.DPFecAlt = New System.Windows.Forms.DateTimePicker()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtNroMun = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtNroIBr = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtCUIT = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtRepres = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtWeb = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtMail = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtFax = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtTelefo = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtCodPos = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtBarrio = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtDomici = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtDenomi = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TabPlanCta = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.cmdAbrirPlan = New System.Windows.Forms.Button()
        Me.DG1 = New System.Windows.Forms.DataGridView()
        Me.cmdGrabarImp = New System.Windows.Forms.Button()
        Me.DG2 = New System.Windows.Forms.DataGridView()
        Me.cmdGrabarPlan = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDelimiter = New System.Windows.Forms.TextBox()
        Me.cmdConsultaImp = New System.Windows.Forms.Button()
        Me.TabSaldos = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.gbBase = New System.Windows.Forms.GroupBox()
        Me.cmdGetXML = New System.Windows.Forms.Button()
        Me.cmdProbar = New System.Windows.Forms.Button()
        Me.txtDataBase = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtServer = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboBases = New System.Windows.Forms.ComboBox()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmdExaminar = New System.Windows.Forms.Button()
        Me.OD1 = New System.Windows.Forms.OpenFileDialog()
        Me.BIRegGan = New UtilControl.BuscadorIncremental()
        Me.BIREGIBr = New UtilControl.BuscadorIncremental()
        Me.BIRegIVA = New UtilControl.BuscadorIncremental()
        Me.BIIdenti = New UtilControl.BuscadorIncremental()
        Me.BILocali = New UtilControl.BuscadorIncremental()
        Me.Tab1.SuspendLayout()
        Me.TabDB.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.tblCopiar.SuspendLayout()
        Me.gbCopiar.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TabEmpresa.SuspendLayout()
        Me.TabPlanCta.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        CType(Me.DG1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DG2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.gbBase.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tab1
        '
        Me.Tab1.Controls.Add(Me.TabDB)
        Me.Tab1.Controls.Add(Me.TabEmpresa)
        Me.Tab1.Controls.Add(Me.TabPlanCta)
        Me.Tab1.Controls.Add(Me.TabSaldos)
        Me.Tab1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tab1.Location = New System.Drawing.Point(3, 93)
        Me.Tab1.Name = "Tab1"
        Me.Tab1.SelectedIndex = 0
        Me.Tab1.Size = New System.Drawing.Size(786, 301)
        Me.Tab1.TabIndex = 0
        '
        'TabDB
        '
        Me.TabDB.Controls.Add(Me.SplitContainer1)
        Me.TabDB.Location = New System.Drawing.Point(4, 22)
        Me.TabDB.Name = "TabDB"
        Me.TabDB.Size = New System.Drawing.Size(778, 275)
        Me.TabDB.TabIndex = 2
        Me.TabDB.Text = "Gestión de la Base de Datos"
        Me.TabDB.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.AutoScroll = True
        Me.SplitContainer1.Panel1.Controls.Add(Me.tblCopiar)
        Me.SplitContainer1.Panel1MinSize = 310
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox3)
        Me.SplitContainer1.Size = New System.Drawing.Size(778, 275)
        Me.SplitContainer1.SplitterDistance = 347
        Me.SplitContainer1.TabIndex = 0
        '
        'tblCopiar
        '
        Me.tblCopiar.ColumnCount = 2
        Me.tblCopiar.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblCopiar.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tblCopiar.Controls.Add(Me.gbCopiar, 0, 0)
        Me.tblCopiar.Controls.Add(Me.GroupBox4, 0, 1)
        Me.tblCopiar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblCopiar.Location = New System.Drawing.Point(0, 0)
        Me.tblCopiar.Name = "tblCopiar"
        Me.tblCopiar.RowCount = 2
        Me.tblCopiar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 68.72727!))
        Me.tblCopiar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 31.27273!))
        Me.tblCopiar.Size = New System.Drawing.Size(347, 275)
        Me.tblCopiar.TabIndex = 23
        '
        'gbCopiar
        '
        Me.tblCopiar.SetColumnSpan(Me.gbCopiar, 2)
        Me.gbCopiar.Controls.Add(Me.optNueva)
        Me.gbCopiar.Controls.Add(Me.optRespaldo)
        Me.gbCopiar.Controls.Add(Me.txtBakNom)
        Me.gbCopiar.Controls.Add(Me.Label9)
        Me.gbCopiar.Controls.Add(Me.txtBakBas)
        Me.gbCopiar.Controls.Add(Me.Label7)
        Me.gbCopiar.Controls.Add(Me.txtBakSer)
        Me.gbCopiar.Controls.Add(Me.Label2)
        Me.gbCopiar.Controls.Add(Me.CLBLimpiar)
        Me.gbCopiar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbCopiar.Location = New System.Drawing.Point(3, 3)
        Me.gbCopiar.Name = "gbCopiar"
        Me.gbCopiar.Size = New System.Drawing.Size(341, 182)
        Me.gbCopiar.TabIndex = 23
        Me.gbCopiar.TabStop = False
        Me.gbCopiar.Text = "Copiar Base"
        '
        'optNueva
        '
        Me.optNueva.AutoSize = True
        Me.optNueva.Location = New System.Drawing.Point(211, 22)
        Me.optNueva.Name = "optNueva"
        Me.optNueva.Size = New System.Drawing.Size(123, 17)
        Me.optNueva.TabIndex = 30
        Me.optNueva.Text = "Por Nueva Empresa."
        Me.optNueva.UseVisualStyleBackColor = True
        '
        'optRespaldo
        '
        Me.optRespaldo.AutoSize = True
        Me.optRespaldo.Checked = True
        Me.optRespaldo.Location = New System.Drawing.Point(7, 22)
        Me.optRespaldo.Name = "optRespaldo"
        Me.optRespaldo.Size = New System.Drawing.Size(92, 17)
        Me.optRespaldo.TabIndex = 29
        Me.optRespaldo.TabStop = True
        Me.optRespaldo.Text = "Por Respaldo."
        Me.optRespaldo.UseVisualStyleBackColor = True
        '
        'txtBakNom
        '
        Me.txtBakNom.Location = New System.Drawing.Point(60, 98)
        Me.txtBakNom.Name = "txtBakNom"
        Me.txtBakNom.Size = New System.Drawing.Size(274, 20)
        Me.txtBakNom.TabIndex = 23
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(5, 102)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 13)
        Me.Label9.TabIndex = 26
        Me.Label9.Text = "Nombre:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBakBas
        '
        Me.txtBakBas.Location = New System.Drawing.Point(60, 150)
        Me.txtBakBas.Name = "txtBakBas"
        Me.txtBakBas.Size = New System.Drawing.Size(274, 20)
        Me.txtBakBas.TabIndex = 25
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(18, 154)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(34, 13)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Base:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBakSer
        '
        Me.txtBakSer.Location = New System.Drawing.Point(60, 124)
        Me.txtBakSer.Name = "txtBakSer"
        Me.txtBakSer.Size = New System.Drawing.Size(274, 20)
        Me.txtBakSer.TabIndex = 24
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 128)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 13)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Server:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CLBLimpiar
        '
        Me.CLBLimpiar.Enabled = False
        Me.CLBLimpiar.FormattingEnabled = True
        Me.CLBLimpiar.Items.AddRange(New Object() {"Eliminar Artículos.", "Eliminar Clientes/Proveedores."})
        Me.CLBLimpiar.Location = New System.Drawing.Point(6, 41)
        Me.CLBLimpiar.Name = "CLBLimpiar"
        Me.CLBLimpiar.Size = New System.Drawing.Size(328, 49)
        Me.CLBLimpiar.TabIndex = 20
        '
        'GroupBox4
        '
        Me.tblCopiar.SetColumnSpan(Me.GroupBox4, 2)
        Me.GroupBox4.Controls.Add(Me.cmdActEst)
        Me.GroupBox4.Controls.Add(Me.cmdVerEst)
        Me.GroupBox4.Controls.Add(Me.cmdBackUp)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox4.Location = New System.Drawing.Point(3, 191)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(341, 81)
        Me.GroupBox4.TabIndex = 24
        Me.GroupBox4.TabStop = False
        '
        'cmdActEst
        '
        Me.cmdActEst.Location = New System.Drawing.Point(214, 47)
        Me.cmdActEst.Name = "cmdActEst"
        Me.cmdActEst.Size = New System.Drawing.Size(120, 27)
        Me.cmdActEst.TabIndex = 39
        Me.cmdActEst.Text = "Actualizar Estructura"
        Me.cmdActEst.UseVisualStyleBackColor = True
        '
        'cmdVerEst
        '
        Me.cmdVerEst.Location = New System.Drawing.Point(214, 15)
        Me.cmdVerEst.Name = "cmdVerEst"
        Me.cmdVerEst.Size = New System.Drawing.Size(120, 27)
        Me.cmdVerEst.TabIndex = 38
        Me.cmdVerEst.Text = "Verificar Estructura"
        Me.cmdVerEst.UseVisualStyleBackColor = True
        '
        'cmdBackUp
        '
        Me.cmdBackUp.Location = New System.Drawing.Point(7, 47)
        Me.cmdBackUp.Name = "cmdBackUp"
        Me.cmdBackUp.Size = New System.Drawing.Size(120, 27)
        Me.cmdBackUp.TabIndex = 37
        Me.cmdBackUp.Text = "Iniciar Copia"
        Me.cmdBackUp.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.TableLayoutPanel2)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(427, 275)
        Me.GroupBox3.TabIndex = 24
        Me.GroupBox3.TabStop = False
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 83.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.txtLogs, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.cmdCancelar, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.pb1, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.lblProceso, 0, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 16)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 3
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 86.22006!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 13.77993!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(421, 256)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'txtLogs
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.txtLogs, 3)
        Me.txtLogs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtLogs.Location = New System.Drawing.Point(3, 3)
        Me.txtLogs.Multiline = True
        Me.txtLogs.Name = "txtLogs"
        Me.txtLogs.ReadOnly = True
        Me.txtLogs.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtLogs.Size = New System.Drawing.Size(415, 197)
        Me.txtLogs.TabIndex = 13
        '
        'cmdCancelar
        '
        Me.cmdCancelar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdCancelar.Enabled = False
        Me.cmdCancelar.Location = New System.Drawing.Point(341, 226)
        Me.cmdCancelar.Name = "cmdCancelar"
        Me.cmdCancelar.Size = New System.Drawing.Size(77, 27)
        Me.cmdCancelar.TabIndex = 41
        Me.cmdCancelar.Text = "Cancelar"
        Me.cmdCancelar.UseVisualStyleBackColor = True
        '
        'pb1
        '
        Me.TableLayoutPanel2.SetColumnSpan(Me.pb1, 2)
        Me.pb1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pb1.Location = New System.Drawing.Point(3, 226)
        Me.pb1.Name = "pb1"
        Me.pb1.Size = New System.Drawing.Size(332, 27)
        Me.pb1.TabIndex = 12
        '
        'lblProceso
        '
        Me.lblProceso.AutoSize = True
        Me.TableLayoutPanel2.SetColumnSpan(Me.lblProceso, 3)
        Me.lblProceso.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblProceso.Location = New System.Drawing.Point(3, 203)
        Me.lblProceso.Name = "lblProceso"
        Me.lblProceso.Size = New System.Drawing.Size(415, 20)
        Me.lblProceso.TabIndex = 42
        Me.lblProceso.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabEmpresa
        '
        Me.TabEmpresa.Controls.Add(Me.BIRegGan)
        Me.TabEmpresa.Controls.Add(Me.BIREGIBr)
        Me.TabEmpresa.Controls.Add(Me.BIRegIVA)
        Me.TabEmpresa.Controls.Add(Me.BIIdenti)
        Me.TabEmpresa.Controls.Add(Me.cmdGuardar)
        Me.TabEmpresa.Controls.Add(Me.DPFecAlt)
        Me.TabEmpresa.Controls.Add(Me.Label27)
        Me.TabEmpresa.Controls.Add(Me.txtNroMun)
        Me.TabEmpresa.Controls.Add(Me.Label26)
        Me.TabEmpresa.Controls.Add(Me.txtNroIBr)
        Me.TabEmpresa.Controls.Add(Me.Label25)
        Me.TabEmpresa.Controls.Add(Me.Label24)
        Me.TabEmpresa.Controls.Add(Me.Label23)
        Me.TabEmpresa.Controls.Add(Me.Label22)
        Me.TabEmpresa.Controls.Add(Me.txtCUIT)
        Me.TabEmpresa.Controls.Add(Me.Label21)
        Me.TabEmpresa.Controls.Add(Me.Label20)
        Me.TabEmpresa.Controls.Add(Me.txtRepres)
        Me.TabEmpresa.Controls.Add(Me.Label19)
        Me.TabEmpresa.Controls.Add(Me.txtWeb)
        Me.TabEmpresa.Controls.Add(Me.Label18)
        Me.TabEmpresa.Controls.Add(Me.txtMail)
        Me.TabEmpresa.Controls.Add(Me.Label17)
        Me.TabEmpresa.Controls.Add(Me.txtFax)
        Me.TabEmpresa.Controls.Add(Me.Label16)
        Me.TabEmpresa.Controls.Add(Me.txtTelefo)
        Me.TabEmpresa.Controls.Add(Me.Label15)
        Me.TabEmpresa.Controls.Add(Me.txtCodPos)
        Me.TabEmpresa.Controls.Add(Me.Label14)
        Me.TabEmpresa.Controls.Add(Me.txtBarrio)
        Me.TabEmpresa.Controls.Add(Me.Label13)
        Me.TabEmpresa.Controls.Add(Me.txtDomici)
        Me.TabEmpresa.Controls.Add(Me.Label12)
        Me.TabEmpresa.Controls.Add(Me.txtDenomi)
        Me.TabEmpresa.Controls.Add(Me.Label11)
        Me.TabEmpresa.Controls.Add(Me.txtNombre)
        Me.TabEmpresa.Controls.Add(Me.Label10)
        Me.TabEmpresa.Controls.Add(Me.Label6)
        Me.TabEmpresa.Controls.Add(Me.BILocali)
        Me.TabEmpresa.Location = New System.Drawing.Point(4, 22)
        Me.TabEmpresa.Name = "TabEmpresa"
        Me.TabEmpresa.Size = New System.Drawing.Size(778, 275)
        Me.TabEmpresa.TabIndex = 14
        Me.TabEmpresa.Text = "Empresa"
        Me.TabEmpresa.UseVisualStyleBackColor = True
        '
        'cmdGuardar
        '
        Me.cmdGuardar.Location = New System.Drawing.Point(689, 235)
        Me.cmdGuardar.Name = "cmdGuardar"
        Me.cmdGuardar.Size = New System.Drawing.Size(84, 33)
        Me.cmdGuardar.TabIndex = 37
        Me.cmdGuardar.Text = "Guardar"
        Me.cmdGuardar.UseVisualStyleBackColor = True
        '
        'DPFecAlt
        '
        Me.DPFecAlt.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DPFecAlt.Location = New System.Drawing.Point(432, 221)
        Me.DPFecAlt.Name = "DPFecAlt"
        Me.DPFecAlt.Size = New System.Drawing.Size(208, 20)
        Me.DPFecAlt.TabIndex = 36
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(367, 225)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(61, 13)
        Me.Label27.TabIndex = 35
        Me.Label27.Text = "Fecha Alta:"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNroMun
        '
        Me.txtNroMun.Location = New System.Drawing.Point(432, 196)
        Me.txtNroMun.Name = "txtNroMun"
        Me.txtNroMun.Size = New System.Drawing.Size(208, 20)
        Me.txtNroMun.TabIndex = 34
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(367, 199)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(61, 13)
        Me.Label26.TabIndex = 33
        Me.Label26.Text = "I.Municipal:"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNroIBr
        '
        Me.txtNroIBr.Location = New System.Drawing.Point(432, 170)
        Me.txtNroIBr.Name = "txtNroIBr"
        Me.txtNroIBr.Size = New System.Drawing.Size(208, 20)
        Me.txtNroIBr.TabIndex = 32
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(372, 173)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(56, 13)
        Me.Label25.TabIndex = 31
        Me.Label25.Text = "Nro.II.BB.:"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(372, 147)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(56, 13)
        Me.Label24.TabIndex = 29
        Me.Label24.Text = "Reg.Gan.:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(369, 121)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(59, 13)
        Me.Label23.TabIndex = 27
        Me.Label23.Text = "Reg.II.BB.:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(375, 95)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(53, 13)
        Me.Label22.TabIndex = 25
        Me.Label22.Text = "Reg.IVA.:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCUIT
        '
        Me.txtCUIT.Location = New System.Drawing.Point(432, 66)
        Me.txtCUIT.Name = "txtCUIT"
        Me.txtCUIT.Size = New System.Drawing.Size(208, 20)
        Me.txtCUIT.TabIndex = 24
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(393, 69)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(35, 13)
        Me.Label21.TabIndex = 23
        Me.Label21.Text = "CUIT:"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(360, 43)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(68, 13)
        Me.Label20.TabIndex = 22
        Me.Label20.Text = "Identificador:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtRepres
        '
        Me.txtRepres.Location = New System.Drawing.Point(432, 14)
        Me.txtRepres.Name = "txtRepres"
        Me.txtRepres.Size = New System.Drawing.Size(208, 20)
        Me.txtRepres.TabIndex = 21
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(348, 17)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(80, 13)
        Me.Label19.TabIndex = 20
        Me.Label19.Text = "Representante:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtWeb
        '
        Me.txtWeb.Location = New System.Drawing.Point(102, 248)
        Me.txtWeb.Name = "txtWeb"
        Me.txtWeb.Size = New System.Drawing.Size(208, 20)
        Me.txtWeb.TabIndex = 19
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(27, 251)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(69, 13)
        Me.Label18.TabIndex = 18
        Me.Label18.Text = "Página Web:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMail
        '
        Me.txtMail.Location = New System.Drawing.Point(102, 222)
        Me.txtMail.Name = "txtMail"
        Me.txtMail.Size = New System.Drawing.Size(208, 20)
        Me.txtMail.TabIndex = 17
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(67, 225)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(29, 13)
        Me.Label17.TabIndex = 16
        Me.Label17.Text = "Mail:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFax
        '
        Me.txtFax.Location = New System.Drawing.Point(102, 196)
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(208, 20)
        Me.txtFax.TabIndex = 15
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(69, 199)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(27, 13)
        Me.Label16.TabIndex = 14
        Me.Label16.Text = "Fax:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTelefo
        '
        Me.txtTelefo.Location = New System.Drawing.Point(102, 170)
        Me.txtTelefo.Name = "txtTelefo"
        Me.txtTelefo.Size = New System.Drawing.Size(208, 20)
        Me.txtTelefo.TabIndex = 13
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(44, 173)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(52, 13)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "Teléfono:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCodPos
        '
        Me.txtCodPos.Location = New System.Drawing.Point(102, 144)
        Me.txtCodPos.Name = "txtCodPos"
        Me.txtCodPos.Size = New System.Drawing.Size(75, 20)
        Me.txtCodPos.TabIndex = 11
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(21, 147)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(75, 13)
        Me.Label14.TabIndex = 10
        Me.Label14.Text = "Código Postal:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBarrio
        '
        Me.txtBarrio.Location = New System.Drawing.Point(102, 92)
        Me.txtBarrio.Name = "txtBarrio"
        Me.txtBarrio.Size = New System.Drawing.Size(208, 20)
        Me.txtBarrio.TabIndex = 9
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(59, 95)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(37, 13)
        Me.Label13.TabIndex = 8
        Me.Label13.Text = "Barrio:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDomici
        '
        Me.txtDomici.Location = New System.Drawing.Point(102, 66)
        Me.txtDomici.Name = "txtDomici"
        Me.txtDomici.Size = New System.Drawing.Size(208, 20)
        Me.txtDomici.TabIndex = 7
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(44, 69)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(52, 13)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "Domicilio:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDenomi
        '
        Me.txtDenomi.Location = New System.Drawing.Point(102, 40)
        Me.txtDenomi.Name = "txtDenomi"
        Me.txtDenomi.Size = New System.Drawing.Size(208, 20)
        Me.txtDenomi.TabIndex = 5
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(18, 43)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(78, 13)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Denominación:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(102, 14)
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(208, 20)
        Me.txtNombre.TabIndex = 3
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(49, 17)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(47, 13)
        Me.Label10.TabIndex = 2
        Me.Label10.Text = "Nombre:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(40, 121)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Localidad:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabPlanCta
        '
        Me.TabPlanCta.Controls.Add(Me.TableLayoutPanel3)
        Me.TabPlanCta.Location = New System.Drawing.Point(4, 22)
        Me.TabPlanCta.Name = "TabPlanCta"
        Me.TabPlanCta.Size = New System.Drawing.Size(778, 275)
        Me.TabPlanCta.TabIndex = 13
        Me.TabPlanCta.Text = "Importar Plan de Cuentas"
        Me.TabPlanCta.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 7
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 86.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 87.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 42.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 168.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 113.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.cmdAbrirPlan, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.DG1, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.cmdGrabarImp, 6, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.DG2, 4, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.cmdGrabarPlan, 3, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label3, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.txtDelimiter, 2, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.cmdConsultaImp, 4, 1)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 44.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(778, 275)
        Me.TableLayoutPanel3.TabIndex = 0
        '
        'cmdAbrirPlan
        '
        Me.cmdAbrirPlan.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.cmdAbrirPlan.Location = New System.Drawing.Point(3, 234)
        Me.cmdAbrirPlan.Name = "cmdAbrirPlan"
        Me.cmdAbrirPlan.Size = New System.Drawing.Size(80, 37)
        Me.cmdAbrirPlan.TabIndex = 3
        Me.cmdAbrirPlan.Text = "Abrir Archivo"
        Me.cmdAbrirPlan.UseVisualStyleBackColor = True
        '
        'DG1
        '
        Me.DG1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TableLayoutPanel3.SetColumnSpan(Me.DG1, 4)
        Me.DG1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DG1.Location = New System.Drawing.Point(3, 3)
        Me.DG1.Name = "DG1"
        Me.DG1.Size = New System.Drawing.Size(350, 225)
        Me.DG1.TabIndex = 1
        '
        'cmdGrabarImp
        '
        Me.cmdGrabarImp.Location = New System.Drawing.Point(668, 234)
        Me.cmdGrabarImp.Name = "cmdGrabarImp"
        Me.cmdGrabarImp.Size = New System.Drawing.Size(107, 37)
        Me.cmdGrabarImp.TabIndex = 2
        Me.cmdGrabarImp.Text = "Grabar Imputaciones"
        Me.cmdGrabarImp.UseVisualStyleBackColor = True
        '
        'DG2
        '
        Me.DG2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TableLayoutPanel3.SetColumnSpan(Me.DG2, 3)
        Me.DG2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DG2.Location = New System.Drawing.Point(359, 3)
        Me.DG2.Name = "DG2"
        Me.DG2.Size = New System.Drawing.Size(416, 225)
        Me.DG2.TabIndex = 4
        '
        'cmdGrabarPlan
        '
        Me.cmdGrabarPlan.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.cmdGrabarPlan.Location = New System.Drawing.Point(268, 234)
        Me.cmdGrabarPlan.Name = "cmdGrabarPlan"
        Me.cmdGrabarPlan.Size = New System.Drawing.Size(85, 37)
        Me.cmdGrabarPlan.TabIndex = 5
        Me.cmdGrabarPlan.Text = "Grabar Plan"
        Me.cmdGrabarPlan.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(96, 240)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 26)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Separador de Campos:"
        '
        'txtDelimiter
        '
        Me.txtDelimiter.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtDelimiter.Location = New System.Drawing.Point(176, 243)
        Me.txtDelimiter.Name = "txtDelimiter"
        Me.txtDelimiter.Size = New System.Drawing.Size(36, 20)
        Me.txtDelimiter.TabIndex = 7
        Me.txtDelimiter.Text = ";"
        '
        'cmdConsultaImp
        '
        Me.cmdConsultaImp.Location = New System.Drawing.Point(359, 234)
        Me.cmdConsultaImp.Name = "cmdConsultaImp"
        Me.cmdConsultaImp.Size = New System.Drawing.Size(106, 37)
        Me.cmdConsultaImp.TabIndex = 8
        Me.cmdConsultaImp.Text = "Consultar Imputaciones"
        Me.cmdConsultaImp.UseVisualStyleBackColor = True
        '
        'TabSaldos
        '
        Me.TabSaldos.Location = New System.Drawing.Point(4, 22)
        Me.TabSaldos.Name = "TabSaldos"
        Me.TabSaldos.Size = New System.Drawing.Size(778, 275)
        Me.TabSaldos.TabIndex = 12
        Me.TabSaldos.Text = "Importar Clientes/Proveedores y Saldos Iniciales"
        Me.TabSaldos.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.gbBase, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Tab1, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 90.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(792, 397)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'gbBase
        '
        Me.gbBase.Controls.Add(Me.cmdGetXML)
        Me.gbBase.Controls.Add(Me.cmdProbar)
        Me.gbBase.Controls.Add(Me.txtDataBase)
        Me.gbBase.Controls.Add(Me.Label5)
        Me.gbBase.Controls.Add(Me.txtServer)
        Me.gbBase.Controls.Add(Me.Label4)
        Me.gbBase.Controls.Add(Me.Label1)
        Me.gbBase.Controls.Add(Me.cboBases)
        Me.gbBase.Controls.Add(Me.txtPath)
        Me.gbBase.Controls.Add(Me.Label8)
        Me.gbBase.Controls.Add(Me.cmdExaminar)
        Me.gbBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbBase.Location = New System.Drawing.Point(3, 3)
        Me.gbBase.Name = "gbBase"
        Me.gbBase.Size = New System.Drawing.Size(786, 84)
        Me.gbBase.TabIndex = 1
        Me.gbBase.TabStop = False
        '
        'cmdGetXML
        '
        Me.cmdGetXML.Location = New System.Drawing.Point(642, 55)
        Me.cmdGetXML.Name = "cmdGetXML"
        Me.cmdGetXML.Size = New System.Drawing.Size(137, 21)
        Me.cmdGetXML.TabIndex = 32
        Me.cmdGetXML.Text = "Tomar como Modelo"
        Me.cmdGetXML.UseVisualStyleBackColor = True
        '
        'cmdProbar
        '
        Me.cmdProbar.Location = New System.Drawing.Point(642, 30)
        Me.cmdProbar.Name = "cmdProbar"
        Me.cmdProbar.Size = New System.Drawing.Size(137, 21)
        Me.cmdProbar.TabIndex = 28
        Me.cmdProbar.Text = "Probar Conexión"
        Me.cmdProbar.UseVisualStyleBackColor = True
        '
        'txtDataBase
        '
        Me.txtDataBase.Location = New System.Drawing.Point(436, 56)
        Me.txtDataBase.Name = "txtDataBase"
        Me.txtDataBase.ReadOnly = True
        Me.txtDataBase.Size = New System.Drawing.Size(200, 20)
        Me.txtDataBase.TabIndex = 27
        Me.txtDataBase.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(373, 59)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 13)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "DataBase:"
        '
        'txtServer
        '
        Me.txtServer.Location = New System.Drawing.Point(81, 55)
        Me.txtServer.Name = "txtServer"
        Me.txtServer.ReadOnly = True
        Me.txtServer.Size = New System.Drawing.Size(192, 20)
        Me.txtServer.TabIndex = 25
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(34, 59)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Server:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(391, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Bases:"
        '
        'cboBases
        '
        Me.cboBases.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboBases.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBases.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboBases.FormattingEnabled = True
        Me.cboBases.Location = New System.Drawing.Point(436, 30)
        Me.cboBases.Name = "cboBases"
        Me.cboBases.Size = New System.Drawing.Size(200, 21)
        Me.cboBases.TabIndex = 22
        '
        'txtPath
        '
        Me.txtPath.Location = New System.Drawing.Point(9, 29)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(264, 20)
        Me.txtPath.TabIndex = 19
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 13)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(232, 13)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "Directorio de Instalación del Sistema (Bases.ini):"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdExaminar
        '
        Me.cmdExaminar.Location = New System.Drawing.Point(279, 29)
        Me.cmdExaminar.Name = "cmdExaminar"
        Me.cmdExaminar.Size = New System.Drawing.Size(82, 20)
        Me.cmdExaminar.TabIndex = 21
        Me.cmdExaminar.Text = "Examinar"
        Me.cmdExaminar.UseVisualStyleBackColor = True
        '
        'OD1
        '
        Me.OD1.FileName = "Bases.ini"
        '
        'BIRegGan
        '
        Me.BIRegGan.Location = New System.Drawing.Point(432, 144)
        Me.BIRegGan.Name = "BIRegGan"
        Me.BIRegGan.Size = New System.Drawing.Size(208, 20)
        Me.BIRegGan.TabIndex = 41
        '
        'BIREGIBr
        '
        Me.BIREGIBr.Location = New System.Drawing.Point(432, 118)
        Me.BIREGIBr.Name = "BIREGIBr"
        Me.BIREGIBr.Size = New System.Drawing.Size(208, 20)
        Me.BIREGIBr.TabIndex = 40
        '
        'BIRegIVA
        '
        Me.BIRegIVA.Location = New System.Drawing.Point(432, 92)
        Me.BIRegIVA.Name = "BIRegIVA"
        Me.BIRegIVA.Size = New System.Drawing.Size(208, 20)
        Me.BIRegIVA.TabIndex = 39
        '
        'BIIdenti
        '
        Me.BIIdenti.Location = New System.Drawing.Point(432, 40)
        Me.BIIdenti.Name = "BIIdenti"
        Me.BIIdenti.Size = New System.Drawing.Size(208, 20)
        Me.BIIdenti.TabIndex = 38
        '
        'BILocali
        '
        Me.BILocali.Location = New System.Drawing.Point(102, 118)
        Me.BILocali.Name = "BILocali"
        Me.BILocali.Size = New System.Drawing.Size(208, 20)
        Me.BILocali.TabIndex = 0
        '
        'frmMainAsistente
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 397)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "frmMainAsistente"
        Me.Text = "Asistente de Configuración y Mantenimiento de Enter Gestión"
        Me.Tab1.ResumeLayout(False)
        Me.TabDB.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.tblCopiar.ResumeLayout(False)
        Me.gbCopiar.ResumeLayout(False)
        Me.gbCopiar.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TabEmpresa.ResumeLayout(False)
        Me.TabEmpresa.PerformLayout()
        Me.TabPlanCta.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        CType(Me.DG1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DG2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.gbBase.ResumeLayout(False)
        Me.gbBase.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Tab1 As System.Windows.Forms.TabControl
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TabDB As System.Windows.Forms.TabPage
    Friend WithEvents OD1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents gbBase As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboBases As System.Windows.Forms.ComboBox
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmdExaminar As System.Windows.Forms.Button
    Friend WithEvents cmdProbar As System.Windows.Forms.Button
    Friend WithEvents txtDataBase As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtServer As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TabSaldos As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pb1 As System.Windows.Forms.ProgressBar
    Friend WithEvents cmdGetXML As System.Windows.Forms.Button
    Friend WithEvents txtLogs As System.Windows.Forms.TextBox
    Friend WithEvents tblCopiar As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents gbCopiar As System.Windows.Forms.GroupBox
    Friend WithEvents optNueva As System.Windows.Forms.RadioButton
    Friend WithEvents optRespaldo As System.Windows.Forms.RadioButton
    Friend WithEvents txtBakNom As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtBakBas As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtBakSer As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CLBLimpiar As System.Windows.Forms.CheckedListBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdActEst As System.Windows.Forms.Button
    Friend WithEvents cmdVerEst As System.Windows.Forms.Button
    Friend WithEvents cmdBackUp As System.Windows.Forms.Button
    Friend WithEvents cmdCancelar As System.Windows.Forms.Button
    Friend WithEvents lblProceso As System.Windows.Forms.Label
    Friend WithEvents TabPlanCta As System.Windows.Forms.TabPage
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents cmdAbrirPlan As System.Windows.Forms.Button
    Friend WithEvents DG1 As System.Windows.Forms.DataGridView
    Friend WithEvents cmdGrabarImp As System.Windows.Forms.Button
    Friend WithEvents DG2 As System.Windows.Forms.DataGridView
    Friend WithEvents cmdGrabarPlan As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDelimiter As System.Windows.Forms.TextBox
    Friend WithEvents cmdConsultaImp As System.Windows.Forms.Button
    Friend WithEvents TabEmpresa As System.Windows.Forms.TabPage
    Friend WithEvents BILocali As UtilControl.BuscadorIncremental
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtDenomi As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtDomici As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtCUIT As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtRepres As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtWeb As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtMail As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtFax As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtTelefo As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtCodPos As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtBarrio As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtNroMun As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtNroIBr As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents DPFecAlt As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmdGuardar As System.Windows.Forms.Button
    Friend WithEvents BIRegGan As UtilControl.BuscadorIncremental
    Friend WithEvents BIREGIBr As UtilControl.BuscadorIncremental
    Friend WithEvents BIRegIVA As UtilControl.BuscadorIncremental
    Friend WithEvents BIIdenti As UtilControl.BuscadorIncremental

End Class
