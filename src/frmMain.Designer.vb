Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
#Region "Código generado por el Diseñador de Windows Forms "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkMove = New System.Windows.Forms.CheckBox
        Me.cmdMenu_0 = New System.Windows.Forms.Button
        Me.chkAverageLoops = New System.Windows.Forms.CheckBox
        Me.chkInvert = New System.Windows.Forms.CheckBox
        Me.chkCompensate = New System.Windows.Forms.CheckBox
        Me.chkSpring = New System.Windows.Forms.CheckBox
        Me.chkThermocouple = New System.Windows.Forms.CheckBox
        Me.chkWidth = New System.Windows.Forms.CheckBox
        Me.chkAverage = New System.Windows.Forms.CheckBox
        Me.optX_FVT = New System.Windows.Forms.RadioButton
        Me.optX_FPT = New System.Windows.Forms.RadioButton
        Me.optX_FV = New System.Windows.Forms.RadioButton
        Me.optX_FVP = New System.Windows.Forms.RadioButton
        Me.optX_FP = New System.Windows.Forms.RadioButton
        Me.optX_PFV = New System.Windows.Forms.RadioButton
        Me.chkMulticolor = New System.Windows.Forms.CheckBox
        Me.tmrRun = New System.Windows.Forms.Timer(Me.components)
        Me.fraX = New System.Windows.Forms.Panel
        Me.fraBotones = New System.Windows.Forms.Panel
        Me.cmdLoadCell = New System.Windows.Forms.Button
        Me.cmdMenu_9 = New System.Windows.Forms.Button
        Me.cmdMenu_4 = New System.Windows.Forms.Button
        Me.cmdMenu_3 = New System.Windows.Forms.Button
        Me.cmdConf = New System.Windows.Forms.Button
        Me.cmdMenu_6 = New System.Windows.Forms.Button
        Me.cmdMenu_5 = New System.Windows.Forms.Button
        Me.cmdMenu_2 = New System.Windows.Forms.Button
        Me.cmdMenu_1 = New System.Windows.Forms.Button
        Me._Line1_2 = New System.Windows.Forms.Label
        Me._Line1_1 = New System.Windows.Forms.Label
        Me._Line1_0 = New System.Windows.Forms.Label
        Me.fraRight = New System.Windows.Forms.Panel
        Me._lblEtiqueta_1 = New System.Windows.Forms.Label
        Me.cmbViewSpeed = New System.Windows.Forms.ComboBox
        Me.cmdUsers = New System.Windows.Forms.Button
        Me.chkPFVAvg = New System.Windows.Forms.CheckBox
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.estado = New System.Windows.Forms.StatusBar
        Me.StatusBarPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel2 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel3 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel4 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel5 = New System.Windows.Forms.StatusBarPanel
        Me.StatusBarPanel6 = New System.Windows.Forms.StatusBarPanel
        Me.mnArchivo = New System.Windows.Forms.MenuItem
        Me.mnNuevo = New System.Windows.Forms.MenuItem
        Me.mnAbrir = New System.Windows.Forms.MenuItem
        Me.mnDir = New System.Windows.Forms.MenuItem
        Me.mnGuardarComo = New System.Windows.Forms.MenuItem
        Me.mnExportExcel = New System.Windows.Forms.MenuItem
        Me.mnExportSpeed = New System.Windows.Forms.MenuItem
        Me.mnImportExcel = New System.Windows.Forms.MenuItem
        Me.mnu0 = New System.Windows.Forms.MenuItem
        Me.mnPreview = New System.Windows.Forms.MenuItem
        Me.mnImprimir = New System.Windows.Forms.MenuItem
        Me.mnu1 = New System.Windows.Forms.MenuItem
        Me.mnSalir = New System.Windows.Forms.MenuItem
        Me.mnEnsayo = New System.Windows.Forms.MenuItem
        Me.mnRun = New System.Windows.Forms.MenuItem
        Me.mnQuitar = New System.Windows.Forms.MenuItem
        Me.mnBorrar = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnGlitchFilter = New System.Windows.Forms.MenuItem
        Me.mnMultiColor = New System.Windows.Forms.MenuItem
        Me.mnOpciones = New System.Windows.Forms.MenuItem
        Me.mnAuto = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnConfiguracion = New System.Windows.Forms.MenuItem
        Me.mnLoadCell = New System.Windows.Forms.MenuItem
        Me.mnAyuda = New System.Windows.Forms.MenuItem
        Me.mnAcerca = New System.Windows.Forms.MenuItem
        Me.mnPass = New System.Windows.Forms.MenuItem
        Me.MainMenu = New System.Windows.Forms.MainMenu(Me.components)
        Me.popup = New System.Windows.Forms.ContextMenu
        Me.pmRemove = New System.Windows.Forms.MenuItem
        Me.pmDelete = New System.Windows.Forms.MenuItem
        Me.pmSeparator = New System.Windows.Forms.MenuItem
        Me.pmSpring = New System.Windows.Forms.MenuItem
        Me.panel = New System.Windows.Forms.Panel
        Me.lblCursor = New System.Windows.Forms.Label
        Me.grd = New System.Windows.Forms.DataGridView
        Me.popup2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tmrTCP = New System.Windows.Forms.Timer(Me.components)
        Me.tmrReadCommData = New System.Windows.Forms.Timer(Me.components)
        Me.curva = New System.Windows.Forms.PictureBox
        Me.fraX.SuspendLayout()
        Me.fraBotones.SuspendLayout()
        Me.fraRight.SuspendLayout()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarPanel6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.curva, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkMove
        '
        Me.chkMove.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkMove.BackColor = System.Drawing.Color.Silver
        Me.chkMove.FlatAppearance.CheckedBackColor = System.Drawing.Color.Yellow
        Me.chkMove.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkMove.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMove.Image = My.Resources.Resources.gear
        Me.chkMove.Location = New System.Drawing.Point(223, 8)
        Me.chkMove.Name = "chkMove"
        Me.chkMove.Size = New System.Drawing.Size(36, 36)
        Me.chkMove.TabIndex = 27
        Me.chkMove.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.chkMove, "Moves the machine slowly")
        Me.chkMove.UseVisualStyleBackColor = False
        '
        'cmdMenu_0
        '
        Me.cmdMenu_0.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMenu_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMenu_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMenu_0.Image = CType(resources.GetObject("cmdMenu_0.Image"), System.Drawing.Image)
        Me.cmdMenu_0.Location = New System.Drawing.Point(12, 8)
        Me.cmdMenu_0.Name = "cmdMenu_0"
        Me.cmdMenu_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMenu_0.Size = New System.Drawing.Size(32, 32)
        Me.cmdMenu_0.TabIndex = 2
        Me.cmdMenu_0.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.cmdMenu_0, "Nuevo")
        Me.cmdMenu_0.UseVisualStyleBackColor = False
        '
        'chkAverageLoops
        '
        Me.chkAverageLoops.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkAverageLoops.FlatAppearance.CheckedBackColor = System.Drawing.Color.PaleGreen
        Me.chkAverageLoops.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkAverageLoops.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAverageLoops.Image = CType(resources.GetObject("chkAverageLoops.Image"), System.Drawing.Image)
        Me.chkAverageLoops.Location = New System.Drawing.Point(275, 8)
        Me.chkAverageLoops.Name = "chkAverageLoops"
        Me.chkAverageLoops.Size = New System.Drawing.Size(36, 36)
        Me.chkAverageLoops.TabIndex = 30
        Me.chkAverageLoops.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkAverageLoops, "Average curves")
        Me.chkAverageLoops.Visible = False
        '
        'chkInvert
        '
        Me.chkInvert.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkInvert.BackColor = System.Drawing.SystemColors.Control
        Me.chkInvert.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkInvert.FlatAppearance.CheckedBackColor = System.Drawing.Color.PaleGreen
        Me.chkInvert.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkInvert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInvert.Image = CType(resources.GetObject("chkInvert.Image"), System.Drawing.Image)
        Me.chkInvert.Location = New System.Drawing.Point(131, 8)
        Me.chkInvert.Name = "chkInvert"
        Me.chkInvert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkInvert.Size = New System.Drawing.Size(36, 36)
        Me.chkInvert.TabIndex = 29
        Me.chkInvert.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkInvert, "Invert Load Cell")
        Me.chkInvert.UseVisualStyleBackColor = False
        '
        'chkCompensate
        '
        Me.chkCompensate.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkCompensate.FlatAppearance.CheckedBackColor = System.Drawing.Color.PaleGreen
        Me.chkCompensate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkCompensate.Image = CType(resources.GetObject("chkCompensate.Image"), System.Drawing.Image)
        Me.chkCompensate.Location = New System.Drawing.Point(89, 8)
        Me.chkCompensate.Name = "chkCompensate"
        Me.chkCompensate.Size = New System.Drawing.Size(36, 36)
        Me.chkCompensate.TabIndex = 28
        Me.chkCompensate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkCompensate, "Compensate Spring")
        '
        'chkSpring
        '
        Me.chkSpring.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkSpring.FlatAppearance.CheckedBackColor = System.Drawing.Color.PaleGreen
        Me.chkSpring.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkSpring.Image = CType(resources.GetObject("chkSpring.Image"), System.Drawing.Image)
        Me.chkSpring.Location = New System.Drawing.Point(47, 8)
        Me.chkSpring.Name = "chkSpring"
        Me.chkSpring.Size = New System.Drawing.Size(36, 36)
        Me.chkSpring.TabIndex = 27
        Me.chkSpring.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkSpring, "Compensate Spring")
        '
        'chkThermocouple
        '
        Me.chkThermocouple.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkThermocouple.FlatAppearance.CheckedBackColor = System.Drawing.Color.PaleGreen
        Me.chkThermocouple.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkThermocouple.Image = CType(resources.GetObject("chkThermocouple.Image"), System.Drawing.Image)
        Me.chkThermocouple.Location = New System.Drawing.Point(5, 8)
        Me.chkThermocouple.Name = "chkThermocouple"
        Me.chkThermocouple.Size = New System.Drawing.Size(36, 36)
        Me.chkThermocouple.TabIndex = 26
        Me.chkThermocouple.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkThermocouple, "Draw Thermocouple")
        '
        'chkWidth
        '
        Me.chkWidth.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkWidth.FlatAppearance.CheckedBackColor = System.Drawing.Color.PaleGreen
        Me.chkWidth.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkWidth.Image = CType(resources.GetObject("chkWidth.Image"), System.Drawing.Image)
        Me.chkWidth.Location = New System.Drawing.Point(314, 8)
        Me.chkWidth.Name = "chkWidth"
        Me.chkWidth.Size = New System.Drawing.Size(36, 36)
        Me.chkWidth.TabIndex = 25
        Me.chkWidth.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkWidth, "Draw All Curves With Same Width")
        Me.chkWidth.Visible = False
        '
        'chkAverage
        '
        Me.chkAverage.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkAverage.FlatAppearance.CheckedBackColor = System.Drawing.Color.PaleGreen
        Me.chkAverage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkAverage.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAverage.Image = CType(resources.GetObject("chkAverage.Image"), System.Drawing.Image)
        Me.chkAverage.Location = New System.Drawing.Point(235, 8)
        Me.chkAverage.Name = "chkAverage"
        Me.chkAverage.Size = New System.Drawing.Size(36, 36)
        Me.chkAverage.TabIndex = 26
        Me.chkAverage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkAverage, "Average curves")
        '
        'optX_FVT
        '
        Me.optX_FVT.Appearance = System.Windows.Forms.Appearance.Button
        Me.optX_FVT.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optX_FVT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optX_FVT.Image = CType(resources.GetObject("optX_FVT.Image"), System.Drawing.Image)
        Me.optX_FVT.Location = New System.Drawing.Point(194, 7)
        Me.optX_FVT.Margin = New System.Windows.Forms.Padding(2)
        Me.optX_FVT.Name = "optX_FVT"
        Me.optX_FVT.Size = New System.Drawing.Size(36, 36)
        Me.optX_FVT.TabIndex = 25
        Me.ToolTip1.SetToolTip(Me.optX_FVT, "Force and velocity vs time")
        '
        'optX_FPT
        '
        Me.optX_FPT.Appearance = System.Windows.Forms.Appearance.Button
        Me.optX_FPT.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optX_FPT.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optX_FPT.Image = CType(resources.GetObject("optX_FPT.Image"), System.Drawing.Image)
        Me.optX_FPT.Location = New System.Drawing.Point(158, 7)
        Me.optX_FPT.Margin = New System.Windows.Forms.Padding(2)
        Me.optX_FPT.Name = "optX_FPT"
        Me.optX_FPT.Size = New System.Drawing.Size(36, 36)
        Me.optX_FPT.TabIndex = 24
        Me.optX_FPT.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.optX_FPT, "Force and position vs time")
        '
        'optX_FV
        '
        Me.optX_FV.Appearance = System.Windows.Forms.Appearance.Button
        Me.optX_FV.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optX_FV.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optX_FV.Image = CType(resources.GetObject("optX_FV.Image"), System.Drawing.Image)
        Me.optX_FV.Location = New System.Drawing.Point(80, 8)
        Me.optX_FV.Margin = New System.Windows.Forms.Padding(2)
        Me.optX_FV.Name = "optX_FV"
        Me.optX_FV.Size = New System.Drawing.Size(36, 36)
        Me.optX_FV.TabIndex = 22
        Me.optX_FV.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.optX_FV, "Force (all) vs velocity")
        '
        'optX_FVP
        '
        Me.optX_FVP.Appearance = System.Windows.Forms.Appearance.Button
        Me.optX_FVP.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optX_FVP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optX_FVP.Image = CType(resources.GetObject("optX_FVP.Image"), System.Drawing.Image)
        Me.optX_FVP.Location = New System.Drawing.Point(44, 8)
        Me.optX_FVP.Margin = New System.Windows.Forms.Padding(2)
        Me.optX_FVP.Name = "optX_FVP"
        Me.optX_FVP.Size = New System.Drawing.Size(36, 36)
        Me.optX_FVP.TabIndex = 21
        Me.optX_FVP.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.optX_FVP, "Force (all) vs velocity (absolute)")
        '
        'optX_FP
        '
        Me.optX_FP.Appearance = System.Windows.Forms.Appearance.Button
        Me.optX_FP.Checked = True
        Me.optX_FP.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optX_FP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optX_FP.Image = CType(resources.GetObject("optX_FP.Image"), System.Drawing.Image)
        Me.optX_FP.Location = New System.Drawing.Point(8, 8)
        Me.optX_FP.Margin = New System.Windows.Forms.Padding(2)
        Me.optX_FP.Name = "optX_FP"
        Me.optX_FP.Size = New System.Drawing.Size(36, 36)
        Me.optX_FP.TabIndex = 19
        Me.optX_FP.TabStop = True
        Me.optX_FP.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.optX_FP, "Force vs position")
        '
        'optX_PFV
        '
        Me.optX_PFV.Appearance = System.Windows.Forms.Appearance.Button
        Me.optX_PFV.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optX_PFV.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optX_PFV.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.optX_PFV.Image = CType(resources.GetObject("optX_PFV.Image"), System.Drawing.Image)
        Me.optX_PFV.Location = New System.Drawing.Point(116, 8)
        Me.optX_PFV.Margin = New System.Windows.Forms.Padding(0)
        Me.optX_PFV.Name = "optX_PFV"
        Me.optX_PFV.Size = New System.Drawing.Size(36, 36)
        Me.optX_PFV.TabIndex = 23
        Me.optX_PFV.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.optX_PFV, "Force vs position")
        '
        'chkMulticolor
        '
        Me.chkMulticolor.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkMulticolor.BackColor = System.Drawing.SystemColors.Control
        Me.chkMulticolor.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkMulticolor.FlatAppearance.CheckedBackColor = System.Drawing.Color.PaleGreen
        Me.chkMulticolor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkMulticolor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMulticolor.Image = CType(resources.GetObject("chkMulticolor.Image"), System.Drawing.Image)
        Me.chkMulticolor.Location = New System.Drawing.Point(173, 8)
        Me.chkMulticolor.Name = "chkMulticolor"
        Me.chkMulticolor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkMulticolor.Size = New System.Drawing.Size(36, 36)
        Me.chkMulticolor.TabIndex = 39
        Me.chkMulticolor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkMulticolor, "Multi Speed - Multi Colour")
        Me.chkMulticolor.UseVisualStyleBackColor = False
        '
        'tmrRun
        '
        Me.tmrRun.Enabled = True
        Me.tmrRun.Interval = 1100
        '
        'fraX
        '
        Me.fraX.BackColor = System.Drawing.SystemColors.Control
        Me.fraX.Controls.Add(Me.optX_PFV)
        Me.fraX.Controls.Add(Me.chkAverageLoops)
        Me.fraX.Controls.Add(Me.chkWidth)
        Me.fraX.Controls.Add(Me.chkAverage)
        Me.fraX.Controls.Add(Me.optX_FVT)
        Me.fraX.Controls.Add(Me.optX_FPT)
        Me.fraX.Controls.Add(Me.optX_FV)
        Me.fraX.Controls.Add(Me.optX_FVP)
        Me.fraX.Controls.Add(Me.optX_FP)
        Me.fraX.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraX.Location = New System.Drawing.Point(373, 0)
        Me.fraX.Name = "fraX"
        Me.fraX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraX.Size = New System.Drawing.Size(281, 48)
        Me.fraX.TabIndex = 14
        Me.fraX.Tag = "15"
        '
        'fraBotones
        '
        Me.fraBotones.BackColor = System.Drawing.SystemColors.Control
        Me.fraBotones.Controls.Add(Me.cmdLoadCell)
        Me.fraBotones.Controls.Add(Me.cmdMenu_9)
        Me.fraBotones.Controls.Add(Me.cmdMenu_4)
        Me.fraBotones.Controls.Add(Me.cmdMenu_3)
        Me.fraBotones.Controls.Add(Me.cmdConf)
        Me.fraBotones.Controls.Add(Me.cmdMenu_6)
        Me.fraBotones.Controls.Add(Me.cmdMenu_5)
        Me.fraBotones.Controls.Add(Me.cmdMenu_2)
        Me.fraBotones.Controls.Add(Me.cmdMenu_1)
        Me.fraBotones.Controls.Add(Me.cmdMenu_0)
        Me.fraBotones.Controls.Add(Me._Line1_2)
        Me.fraBotones.Controls.Add(Me._Line1_1)
        Me.fraBotones.Controls.Add(Me._Line1_0)
        Me.fraBotones.Controls.Add(Me.fraX)
        Me.fraBotones.Controls.Add(Me.fraRight)
        Me.fraBotones.Dock = System.Windows.Forms.DockStyle.Top
        Me.fraBotones.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraBotones.Location = New System.Drawing.Point(0, 0)
        Me.fraBotones.Name = "fraBotones"
        Me.fraBotones.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraBotones.Size = New System.Drawing.Size(1201, 48)
        Me.fraBotones.TabIndex = 1
        '
        'cmdLoadCell
        '
        Me.cmdLoadCell.BackColor = System.Drawing.SystemColors.Control
        Me.cmdLoadCell.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdLoadCell.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdLoadCell.Image = CType(resources.GetObject("cmdLoadCell.Image"), System.Drawing.Image)
        Me.cmdLoadCell.Location = New System.Drawing.Point(295, 8)
        Me.cmdLoadCell.Name = "cmdLoadCell"
        Me.cmdLoadCell.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdLoadCell.Size = New System.Drawing.Size(32, 32)
        Me.cmdLoadCell.TabIndex = 25
        Me.cmdLoadCell.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdLoadCell.UseVisualStyleBackColor = False
        '
        'cmdMenu_9
        '
        Me.cmdMenu_9.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMenu_9.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMenu_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMenu_9.Image = CType(resources.GetObject("cmdMenu_9.Image"), System.Drawing.Image)
        Me.cmdMenu_9.Location = New System.Drawing.Point(334, 8)
        Me.cmdMenu_9.Name = "cmdMenu_9"
        Me.cmdMenu_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMenu_9.Size = New System.Drawing.Size(32, 32)
        Me.cmdMenu_9.TabIndex = 19
        Me.cmdMenu_9.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdMenu_9.UseVisualStyleBackColor = False
        '
        'cmdMenu_4
        '
        Me.cmdMenu_4.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMenu_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMenu_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMenu_4.Image = CType(resources.GetObject("cmdMenu_4.Image"), System.Drawing.Image)
        Me.cmdMenu_4.Location = New System.Drawing.Point(148, 8)
        Me.cmdMenu_4.Name = "cmdMenu_4"
        Me.cmdMenu_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMenu_4.Size = New System.Drawing.Size(32, 32)
        Me.cmdMenu_4.TabIndex = 4
        Me.cmdMenu_4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdMenu_4.UseVisualStyleBackColor = False
        '
        'cmdMenu_3
        '
        Me.cmdMenu_3.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMenu_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMenu_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMenu_3.Image = CType(resources.GetObject("cmdMenu_3.Image"), System.Drawing.Image)
        Me.cmdMenu_3.Location = New System.Drawing.Point(108, 8)
        Me.cmdMenu_3.Name = "cmdMenu_3"
        Me.cmdMenu_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMenu_3.Size = New System.Drawing.Size(32, 32)
        Me.cmdMenu_3.TabIndex = 9
        Me.cmdMenu_3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdMenu_3.UseVisualStyleBackColor = False
        '
        'cmdConf
        '
        Me.cmdConf.BackColor = System.Drawing.SystemColors.Control
        Me.cmdConf.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdConf.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdConf.Image = CType(resources.GetObject("cmdConf.Image"), System.Drawing.Image)
        Me.cmdConf.Location = New System.Drawing.Point(262, 8)
        Me.cmdConf.Name = "cmdConf"
        Me.cmdConf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdConf.Size = New System.Drawing.Size(32, 32)
        Me.cmdConf.TabIndex = 8
        Me.cmdConf.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdConf.UseVisualStyleBackColor = False
        '
        'cmdMenu_6
        '
        Me.cmdMenu_6.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMenu_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMenu_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMenu_6.Image = CType(resources.GetObject("cmdMenu_6.Image"), System.Drawing.Image)
        Me.cmdMenu_6.Location = New System.Drawing.Point(220, 8)
        Me.cmdMenu_6.Name = "cmdMenu_6"
        Me.cmdMenu_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMenu_6.Size = New System.Drawing.Size(32, 32)
        Me.cmdMenu_6.TabIndex = 7
        Me.cmdMenu_6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdMenu_6.UseVisualStyleBackColor = False
        '
        'cmdMenu_5
        '
        Me.cmdMenu_5.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMenu_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMenu_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMenu_5.Image = CType(resources.GetObject("cmdMenu_5.Image"), System.Drawing.Image)
        Me.cmdMenu_5.Location = New System.Drawing.Point(188, 8)
        Me.cmdMenu_5.Name = "cmdMenu_5"
        Me.cmdMenu_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMenu_5.Size = New System.Drawing.Size(32, 32)
        Me.cmdMenu_5.TabIndex = 6
        Me.cmdMenu_5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdMenu_5.UseVisualStyleBackColor = False
        '
        'cmdMenu_2
        '
        Me.cmdMenu_2.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMenu_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMenu_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMenu_2.Image = CType(resources.GetObject("cmdMenu_2.Image"), System.Drawing.Image)
        Me.cmdMenu_2.Location = New System.Drawing.Point(76, 8)
        Me.cmdMenu_2.Name = "cmdMenu_2"
        Me.cmdMenu_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMenu_2.Size = New System.Drawing.Size(32, 32)
        Me.cmdMenu_2.TabIndex = 5
        Me.cmdMenu_2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdMenu_2.UseVisualStyleBackColor = False
        '
        'cmdMenu_1
        '
        Me.cmdMenu_1.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMenu_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMenu_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMenu_1.Image = CType(resources.GetObject("cmdMenu_1.Image"), System.Drawing.Image)
        Me.cmdMenu_1.Location = New System.Drawing.Point(44, 8)
        Me.cmdMenu_1.Name = "cmdMenu_1"
        Me.cmdMenu_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMenu_1.Size = New System.Drawing.Size(32, 32)
        Me.cmdMenu_1.TabIndex = 3
        Me.cmdMenu_1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdMenu_1.UseVisualStyleBackColor = False
        '
        '_Line1_2
        '
        Me._Line1_2.BackColor = System.Drawing.Color.Gray
        Me._Line1_2.Location = New System.Drawing.Point(256, 8)
        Me._Line1_2.Name = "_Line1_2"
        Me._Line1_2.Size = New System.Drawing.Size(1, 32)
        Me._Line1_2.TabIndex = 20
        '
        '_Line1_1
        '
        Me._Line1_1.BackColor = System.Drawing.Color.Gray
        Me._Line1_1.Location = New System.Drawing.Point(184, 8)
        Me._Line1_1.Name = "_Line1_1"
        Me._Line1_1.Size = New System.Drawing.Size(1, 32)
        Me._Line1_1.TabIndex = 21
        '
        '_Line1_0
        '
        Me._Line1_0.BackColor = System.Drawing.Color.Gray
        Me._Line1_0.Location = New System.Drawing.Point(144, 8)
        Me._Line1_0.Name = "_Line1_0"
        Me._Line1_0.Size = New System.Drawing.Size(1, 32)
        Me._Line1_0.TabIndex = 22
        '
        'fraRight
        '
        Me.fraRight.Controls.Add(Me._lblEtiqueta_1)
        Me.fraRight.Controls.Add(Me.cmbViewSpeed)
        Me.fraRight.Controls.Add(Me.cmdUsers)
        Me.fraRight.Controls.Add(Me.chkMove)
        Me.fraRight.Controls.Add(Me.chkMulticolor)
        Me.fraRight.Controls.Add(Me.chkPFVAvg)
        Me.fraRight.Controls.Add(Me.chkInvert)
        Me.fraRight.Controls.Add(Me.chkCompensate)
        Me.fraRight.Controls.Add(Me.chkSpring)
        Me.fraRight.Controls.Add(Me.chkThermocouple)
        Me.fraRight.Location = New System.Drawing.Point(660, 0)
        Me.fraRight.Name = "fraRight"
        Me.fraRight.Size = New System.Drawing.Size(430, 48)
        Me.fraRight.TabIndex = 29
        '
        '_lblEtiqueta_1
        '
        Me._lblEtiqueta_1.AutoSize = True
        Me._lblEtiqueta_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblEtiqueta_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblEtiqueta_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblEtiqueta_1.Location = New System.Drawing.Point(307, 6)
        Me._lblEtiqueta_1.Name = "_lblEtiqueta_1"
        Me._lblEtiqueta_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblEtiqueta_1.Size = New System.Drawing.Size(88, 13)
        Me._lblEtiqueta_1.TabIndex = 38
        Me._lblEtiqueta_1.Tag = "199"
        Me._lblEtiqueta_1.Text = "Multi Speed Filter"
        Me._lblEtiqueta_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbViewSpeed
        '
        Me.cmbViewSpeed.BackColor = System.Drawing.SystemColors.Window
        Me.cmbViewSpeed.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbViewSpeed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbViewSpeed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbViewSpeed.Items.AddRange(New Object() {"(All)"})
        Me.cmbViewSpeed.Location = New System.Drawing.Point(307, 24)
        Me.cmbViewSpeed.Name = "cmbViewSpeed"
        Me.cmbViewSpeed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbViewSpeed.Size = New System.Drawing.Size(110, 21)
        Me.cmbViewSpeed.TabIndex = 37
        '
        'cmdUsers
        '
        Me.cmdUsers.Image = My.Resources.Resources.multi_user
        Me.cmdUsers.Location = New System.Drawing.Point(265, 8)
        Me.cmdUsers.Name = "cmdUsers"
        Me.cmdUsers.Size = New System.Drawing.Size(36, 36)
        Me.cmdUsers.TabIndex = 28
        Me.cmdUsers.UseVisualStyleBackColor = True
        Me.cmdUsers.Visible = False
        '
        'chkPFVAvg
        '
        Me.chkPFVAvg.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkPFVAvg.Location = New System.Drawing.Point(269, 7)
        Me.chkPFVAvg.Name = "chkPFVAvg"
        Me.chkPFVAvg.Size = New System.Drawing.Size(74, 36)
        Me.chkPFVAvg.TabIndex = 30
        Me.chkPFVAvg.Text = "PFVAvg"
        Me.chkPFVAvg.UseVisualStyleBackColor = True
        Me.chkPFVAvg.Visible = False
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(0, 220)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(1201, 10)
        Me.Splitter1.TabIndex = 23
        Me.Splitter1.TabStop = False
        '
        'estado
        '
        Me.estado.Location = New System.Drawing.Point(0, 378)
        Me.estado.Name = "estado"
        Me.estado.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.StatusBarPanel1, Me.StatusBarPanel2, Me.StatusBarPanel3, Me.StatusBarPanel4, Me.StatusBarPanel5, Me.StatusBarPanel6})
        Me.estado.ShowPanels = True
        Me.estado.Size = New System.Drawing.Size(1201, 22)
        Me.estado.TabIndex = 27
        Me.estado.Text = "StatusBar1"
        '
        'StatusBarPanel1
        '
        Me.StatusBarPanel1.Name = "StatusBarPanel1"
        '
        'StatusBarPanel2
        '
        Me.StatusBarPanel2.Name = "StatusBarPanel2"
        '
        'StatusBarPanel3
        '
        Me.StatusBarPanel3.Name = "StatusBarPanel3"
        Me.StatusBarPanel3.Width = 200
        '
        'StatusBarPanel4
        '
        Me.StatusBarPanel4.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.StatusBarPanel4.Name = "StatusBarPanel4"
        Me.StatusBarPanel4.Width = 784
        '
        'StatusBarPanel5
        '
        Me.StatusBarPanel5.Icon = CType(resources.GetObject("StatusBarPanel5.Icon"), System.Drawing.Icon)
        Me.StatusBarPanel5.MinWidth = 0
        Me.StatusBarPanel5.Name = "StatusBarPanel5"
        Me.StatusBarPanel5.Text = "StatusBarPanel5"
        Me.StatusBarPanel5.Width = 0
        '
        'StatusBarPanel6
        '
        Me.StatusBarPanel6.Icon = CType(resources.GetObject("StatusBarPanel6.Icon"), System.Drawing.Icon)
        Me.StatusBarPanel6.MinWidth = 0
        Me.StatusBarPanel6.Name = "StatusBarPanel6"
        Me.StatusBarPanel6.Text = "StatusBarPanel6"
        Me.StatusBarPanel6.Width = 0
        '
        'mnArchivo
        '
        Me.mnArchivo.Index = 0
        Me.mnArchivo.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnNuevo, Me.mnAbrir, Me.mnDir, Me.mnGuardarComo, Me.mnExportExcel, Me.mnExportSpeed, Me.mnImportExcel, Me.mnu0, Me.mnPreview, Me.mnImprimir, Me.mnu1, Me.mnSalir})
        Me.mnArchivo.Text = "&Archivo"
        '
        'mnNuevo
        '
        Me.mnNuevo.Index = 0
        Me.mnNuevo.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Me.mnNuevo.Text = "Quitar todos"
        '
        'mnAbrir
        '
        Me.mnAbrir.Index = 1
        Me.mnAbrir.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.mnAbrir.Text = "&Abrir"
        '
        'mnDir
        '
        Me.mnDir.Index = 2
        Me.mnDir.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        Me.mnDir.Text = "Cambiar directorio"
        '
        'mnGuardarComo
        '
        Me.mnGuardarComo.Index = 3
        Me.mnGuardarComo.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.mnGuardarComo.Text = "Guardar como"
        '
        'mnExportExcel
        '
        Me.mnExportExcel.Index = 4
        Me.mnExportExcel.Text = "Export to Excel"
        '
        'mnExportSpeed
        '
        Me.mnExportSpeed.Index = 5
        Me.mnExportSpeed.Text = "Export Speed Report"
        '
        'mnImportExcel
        '
        Me.mnImportExcel.Index = 6
        Me.mnImportExcel.Text = "Import from CSV"
        '
        'mnu0
        '
        Me.mnu0.Index = 7
        Me.mnu0.Text = "-"
        '
        'mnPreview
        '
        Me.mnPreview.Index = 8
        Me.mnPreview.Shortcut = System.Windows.Forms.Shortcut.F11
        Me.mnPreview.Text = "&Vista previa"
        '
        'mnImprimir
        '
        Me.mnImprimir.Index = 9
        Me.mnImprimir.Shortcut = System.Windows.Forms.Shortcut.F12
        Me.mnImprimir.Text = "&Imprimir"
        '
        'mnu1
        '
        Me.mnu1.Index = 10
        Me.mnu1.Text = "-"
        '
        'mnSalir
        '
        Me.mnSalir.Index = 11
        Me.mnSalir.Shortcut = System.Windows.Forms.Shortcut.CtrlQ
        Me.mnSalir.Text = "&Salir"
        '
        'mnEnsayo
        '
        Me.mnEnsayo.Index = 1
        Me.mnEnsayo.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnRun, Me.mnQuitar, Me.mnBorrar, Me.MenuItem1, Me.mnGlitchFilter})
        Me.mnEnsayo.Text = "&Ensayo"
        '
        'mnRun
        '
        Me.mnRun.Index = 0
        Me.mnRun.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.mnRun.Text = "&Comenzar"
        '
        'mnQuitar
        '
        Me.mnQuitar.Index = 1
        Me.mnQuitar.Text = "&Quitar"
        '
        'mnBorrar
        '
        Me.mnBorrar.Index = 2
        Me.mnBorrar.Text = "&Borrar"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 3
        Me.MenuItem1.Text = "-"
        '
        'mnGlitchFilter
        '
        Me.mnGlitchFilter.Index = 4
        Me.mnGlitchFilter.Text = "Glitch Filter"
        '
        'mnMultiColor
        '
        Me.mnMultiColor.Index = 2
        Me.mnMultiColor.Text = "Multi colour for multi-speed"
        '
        'mnOpciones
        '
        Me.mnOpciones.Index = 2
        Me.mnOpciones.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnAuto, Me.MenuItem2, Me.mnMultiColor, Me.MenuItem4, Me.mnConfiguracion, Me.mnLoadCell})
        Me.mnOpciones.Text = "&Opciones"
        '
        'mnAuto
        '
        Me.mnAuto.Index = 0
        Me.mnAuto.Shortcut = System.Windows.Forms.Shortcut.CtrlA
        Me.mnAuto.Text = "COM Auto"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "-"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 3
        Me.MenuItem4.Text = "-"
        '
        'mnConfiguracion
        '
        Me.mnConfiguracion.Index = 4
        Me.mnConfiguracion.Text = "Configuración"
        '
        'mnLoadCell
        '
        Me.mnLoadCell.Index = 5
        Me.mnLoadCell.Tag = "137"
        Me.mnLoadCell.Text = "Asistente celula de carga"
        '
        'mnAyuda
        '
        Me.mnAyuda.Index = 3
        Me.mnAyuda.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnAcerca, Me.mnPass})
        Me.mnAyuda.Text = "&Ayuda"
        '
        'mnAcerca
        '
        Me.mnAcerca.Index = 0
        Me.mnAcerca.Shortcut = System.Windows.Forms.Shortcut.CtrlH
        Me.mnAcerca.Text = "A&cerca de..."
        '
        'mnPass
        '
        Me.mnPass.Index = 1
        Me.mnPass.Shortcut = System.Windows.Forms.Shortcut.CtrlU
        Me.mnPass.Tag = "171"
        Me.mnPass.Text = "Cambiar usuario..."
        '
        'MainMenu
        '
        Me.MainMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnArchivo, Me.mnEnsayo, Me.mnOpciones, Me.mnAyuda})
        '
        'popup
        '
        Me.popup.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.pmRemove, Me.pmDelete, Me.pmSeparator, Me.pmSpring})
        '
        'pmRemove
        '
        Me.pmRemove.Index = 0
        Me.pmRemove.Text = "Remove"
        '
        'pmDelete
        '
        Me.pmDelete.Index = 1
        Me.pmDelete.Text = "Delete"
        '
        'pmSeparator
        '
        Me.pmSeparator.Index = 2
        Me.pmSeparator.Text = "-"
        '
        'pmSpring
        '
        Me.pmSpring.Index = 3
        Me.pmSpring.Text = "Set From Last Spring Data"
        '
        'panel
        '
        Me.panel.Location = New System.Drawing.Point(296, 144)
        Me.panel.Name = "panel"
        Me.panel.Size = New System.Drawing.Size(1, 102)
        Me.panel.TabIndex = 42
        Me.panel.Visible = False
        '
        'lblCursor
        '
        Me.lblCursor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblCursor.Location = New System.Drawing.Point(336, 128)
        Me.lblCursor.Name = "lblCursor"
        Me.lblCursor.Size = New System.Drawing.Size(82, 28)
        Me.lblCursor.TabIndex = 43
        Me.lblCursor.Visible = False
        '
        'grd
        '
        Me.grd.AllowUserToAddRows = False
        Me.grd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grd.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grd.Location = New System.Drawing.Point(0, 230)
        Me.grd.Name = "grd"
        Me.grd.ShowRowErrors = False
        Me.grd.Size = New System.Drawing.Size(1201, 148)
        Me.grd.TabIndex = 0
        '
        'popup2
        '
        Me.popup2.Name = "popup2"
        Me.popup2.Size = New System.Drawing.Size(61, 4)
        '
        'tmrTCP
        '
        Me.tmrTCP.Interval = 40
        '
        'tmrReadCommData
        '
        Me.tmrReadCommData.Interval = 40
        '
        'curva
        '
        Me.curva.BackColor = System.Drawing.SystemColors.ControlText
        Me.curva.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.curva.Cursor = System.Windows.Forms.Cursors.Default
        Me.curva.Dock = System.Windows.Forms.DockStyle.Fill
        Me.curva.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.curva.Location = New System.Drawing.Point(0, 48)
        Me.curva.Name = "curva"
        Me.curva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.curva.Size = New System.Drawing.Size(1201, 172)
        Me.curva.TabIndex = 25
        Me.curva.TabStop = False
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(1201, 400)
        Me.Controls.Add(Me.curva)
        Me.Controls.Add(Me.panel)
        Me.Controls.Add(Me.lblCursor)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.grd)
        Me.Controls.Add(Me.estado)
        Me.Controls.Add(Me.fraBotones)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 3)
        Me.Menu = Me.MainMenu
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "SHOCK ANALYZER V2.0"
        Me.fraX.ResumeLayout(False)
        Me.fraBotones.ResumeLayout(False)
        Me.fraRight.ResumeLayout(False)
        Me.fraRight.PerformLayout()
        CType(Me.StatusBarPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarPanel6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.curva, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region

    Friend WithEvents chkPFVAvg As System.Windows.Forms.CheckBox
    Friend WithEvents mnMultiColor As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Public WithEvents _lblEtiqueta_1 As System.Windows.Forms.Label
    Public WithEvents cmbViewSpeed As System.Windows.Forms.ComboBox
    Friend WithEvents chkMulticolor As System.Windows.Forms.CheckBox
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnGlitchFilter As System.Windows.Forms.MenuItem
    Public WithEvents curva As System.Windows.Forms.PictureBox
End Class
