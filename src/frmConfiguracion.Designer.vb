<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfiguracion
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tabs = New System.Windows.Forms.TabControl()
        Me.tabGeneral = New System.Windows.Forms.TabPage()
        Me.tabDyno = New System.Windows.Forms.TabPage()
        Me.tabFilters = New System.Windows.Forms.TabPage()
        Me.tabPrint = New System.Windows.Forms.TabPage()
        Me.lblLanguage = New System.Windows.Forms.Label()
        Me.cmbLanguage = New System.Windows.Forms.ComboBox()
        Me.lblUnitsForce = New System.Windows.Forms.Label()
        Me.cmbUnitsForce = New System.Windows.Forms.ComboBox()
        Me.lblUnitsVel = New System.Windows.Forms.Label()
        Me.cmbUnitsVel = New System.Windows.Forms.ComboBox()
        Me.lblUnitsTemp = New System.Windows.Forms.Label()
        Me.cmbUnitsTemp = New System.Windows.Forms.ComboBox()
        Me.lblMaxLength = New System.Windows.Forms.Label()
        Me.txtMaxLength = New System.Windows.Forms.TextBox()
        Me.chkAutosave = New System.Windows.Forms.CheckBox()
        Me.chkSingleTest = New System.Windows.Forms.CheckBox()
        Me.chkChangeDir = New System.Windows.Forms.CheckBox()
        Me.chkPasswords = New System.Windows.Forms.CheckBox()
        Me.lblDynoName = New System.Windows.Forms.Label()
        Me.txtDynoName = New System.Windows.Forms.TextBox()
        Me.lblPort = New System.Windows.Forms.Label()
        Me.txtPort = New System.Windows.Forms.TextBox()
        Me.lblIRPort = New System.Windows.Forms.Label()
        Me.txtIRPort = New System.Windows.Forms.TextBox()
        Me.lblSensorLength = New System.Windows.Forms.Label()
        Me.txtSensorLength = New System.Windows.Forms.TextBox()
        Me.lblScale0 = New System.Windows.Forms.Label()
        Me.txtScale0 = New System.Windows.Forms.TextBox()
        Me.lblScale1 = New System.Windows.Forms.Label()
        Me.txtScale1 = New System.Windows.Forms.TextBox()
        Me.lblMax0 = New System.Windows.Forms.Label()
        Me.txtMax0 = New System.Windows.Forms.TextBox()
        Me.lblVfdMax = New System.Windows.Forms.Label()
        Me.txtVfdMax = New System.Windows.Forms.TextBox()
        Me.lblVfdUnits = New System.Windows.Forms.Label()
        Me.lblMinPWM = New System.Windows.Forms.Label()
        Me.txtMinPWM = New System.Windows.Forms.TextBox()
        Me.chkClosedLoop = New System.Windows.Forms.CheckBox()
        Me.lblFilterSize = New System.Windows.Forms.Label()
        Me.txtFilterSize = New System.Windows.Forms.TextBox()
        Me.lblLoadCellDelay = New System.Windows.Forms.Label()
        Me.txtLoadCellDelay = New System.Windows.Forms.TextBox()
        Me.lblThrFilter = New System.Windows.Forms.Label()
        Me.txtThrFilter = New System.Windows.Forms.TextBox()
        Me.lblAverageInterp = New System.Windows.Forms.Label()
        Me.txtAverageInterp = New System.Windows.Forms.TextBox()
        Me.lblLoopThreshold = New System.Windows.Forms.Label()
        Me.txtLoopThreshold = New System.Windows.Forms.TextBox()
        Me.lblTcFilter = New System.Windows.Forms.Label()
        Me.txtTcFilter = New System.Windows.Forms.TextBox()
        Me.lblThickness = New System.Windows.Forms.Label()
        Me.txtThickness = New System.Windows.Forms.TextBox()
        Me.chkZeroPoint = New System.Windows.Forms.CheckBox()
        Me.chkCircles = New System.Windows.Forms.CheckBox()
        Me.lblReportType = New System.Windows.Forms.Label()
        Me.cmbReportType = New System.Windows.Forms.ComboBox()
        Me.chkLandscape = New System.Windows.Forms.CheckBox()
        Me.chkPrintTemp = New System.Windows.Forms.CheckBox()
        Me.chkTable = New System.Windows.Forms.CheckBox()
        Me.fraLive = New System.Windows.Forms.GroupBox()
        Me.lblLivePos = New System.Windows.Forms.Label()
        Me.lblPosValue = New System.Windows.Forms.Label()
        Me.lblLiveForce = New System.Windows.Forms.Label()
        Me.lblForceValue = New System.Windows.Forms.Label()
        Me.lblLiveTemp = New System.Windows.Forms.Label()
        Me.lblTempValue = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.tmrLive = New System.Windows.Forms.Timer(Me.components)
        Me.tabs.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.tabDyno.SuspendLayout()
        Me.tabFilters.SuspendLayout()
        Me.tabPrint.SuspendLayout()
        Me.fraLive.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabs
        '
        Me.tabs.Controls.Add(Me.tabGeneral)
        Me.tabs.Controls.Add(Me.tabDyno)
        Me.tabs.Controls.Add(Me.tabFilters)
        Me.tabs.Controls.Add(Me.tabPrint)
        Me.tabs.Location = New System.Drawing.Point(8, 8)
        Me.tabs.Name = "tabs"
        Me.tabs.SelectedIndex = 0
        Me.tabs.Size = New System.Drawing.Size(444, 300)
        Me.tabs.TabIndex = 0
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.lblLanguage)
        Me.tabGeneral.Controls.Add(Me.cmbLanguage)
        Me.tabGeneral.Controls.Add(Me.lblUnitsForce)
        Me.tabGeneral.Controls.Add(Me.cmbUnitsForce)
        Me.tabGeneral.Controls.Add(Me.lblUnitsVel)
        Me.tabGeneral.Controls.Add(Me.cmbUnitsVel)
        Me.tabGeneral.Controls.Add(Me.lblUnitsTemp)
        Me.tabGeneral.Controls.Add(Me.cmbUnitsTemp)
        Me.tabGeneral.Controls.Add(Me.lblMaxLength)
        Me.tabGeneral.Controls.Add(Me.txtMaxLength)
        Me.tabGeneral.Controls.Add(Me.chkAutosave)
        Me.tabGeneral.Controls.Add(Me.chkSingleTest)
        Me.tabGeneral.Controls.Add(Me.chkChangeDir)
        Me.tabGeneral.Controls.Add(Me.chkPasswords)
        Me.tabGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGeneral.Size = New System.Drawing.Size(436, 274)
        Me.tabGeneral.TabIndex = 0
        Me.tabGeneral.Text = "General"
        Me.tabGeneral.UseVisualStyleBackColor = True
        '
        'tabDyno
        '
        Me.tabDyno.Controls.Add(Me.lblDynoName)
        Me.tabDyno.Controls.Add(Me.txtDynoName)
        Me.tabDyno.Controls.Add(Me.lblPort)
        Me.tabDyno.Controls.Add(Me.txtPort)
        Me.tabDyno.Controls.Add(Me.lblIRPort)
        Me.tabDyno.Controls.Add(Me.txtIRPort)
        Me.tabDyno.Controls.Add(Me.lblSensorLength)
        Me.tabDyno.Controls.Add(Me.txtSensorLength)
        Me.tabDyno.Controls.Add(Me.lblScale0)
        Me.tabDyno.Controls.Add(Me.txtScale0)
        Me.tabDyno.Controls.Add(Me.lblScale1)
        Me.tabDyno.Controls.Add(Me.txtScale1)
        Me.tabDyno.Controls.Add(Me.lblMax0)
        Me.tabDyno.Controls.Add(Me.txtMax0)
        Me.tabDyno.Controls.Add(Me.lblVfdMax)
        Me.tabDyno.Controls.Add(Me.txtVfdMax)
        Me.tabDyno.Controls.Add(Me.lblVfdUnits)
        Me.tabDyno.Controls.Add(Me.lblMinPWM)
        Me.tabDyno.Controls.Add(Me.txtMinPWM)
        Me.tabDyno.Controls.Add(Me.chkClosedLoop)
        Me.tabDyno.Location = New System.Drawing.Point(4, 22)
        Me.tabDyno.Name = "tabDyno"
        Me.tabDyno.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDyno.Size = New System.Drawing.Size(436, 274)
        Me.tabDyno.TabIndex = 1
        Me.tabDyno.Tag = "37"
        Me.tabDyno.Text = "Dynamometer"
        Me.tabDyno.UseVisualStyleBackColor = True
        '
        'tabFilters
        '
        Me.tabFilters.Controls.Add(Me.lblFilterSize)
        Me.tabFilters.Controls.Add(Me.txtFilterSize)
        Me.tabFilters.Controls.Add(Me.lblLoadCellDelay)
        Me.tabFilters.Controls.Add(Me.txtLoadCellDelay)
        Me.tabFilters.Controls.Add(Me.lblThrFilter)
        Me.tabFilters.Controls.Add(Me.txtThrFilter)
        Me.tabFilters.Controls.Add(Me.lblAverageInterp)
        Me.tabFilters.Controls.Add(Me.txtAverageInterp)
        Me.tabFilters.Controls.Add(Me.lblLoopThreshold)
        Me.tabFilters.Controls.Add(Me.txtLoopThreshold)
        Me.tabFilters.Controls.Add(Me.lblTcFilter)
        Me.tabFilters.Controls.Add(Me.txtTcFilter)
        Me.tabFilters.Location = New System.Drawing.Point(4, 22)
        Me.tabFilters.Name = "tabFilters"
        Me.tabFilters.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFilters.Size = New System.Drawing.Size(436, 274)
        Me.tabFilters.TabIndex = 2
        Me.tabFilters.Text = "Filters"
        Me.tabFilters.UseVisualStyleBackColor = True
        '
        'tabPrint
        '
        Me.tabPrint.Controls.Add(Me.lblThickness)
        Me.tabPrint.Controls.Add(Me.txtThickness)
        Me.tabPrint.Controls.Add(Me.chkZeroPoint)
        Me.tabPrint.Controls.Add(Me.chkCircles)
        Me.tabPrint.Controls.Add(Me.lblReportType)
        Me.tabPrint.Controls.Add(Me.cmbReportType)
        Me.tabPrint.Controls.Add(Me.chkLandscape)
        Me.tabPrint.Controls.Add(Me.chkPrintTemp)
        Me.tabPrint.Controls.Add(Me.chkTable)
        Me.tabPrint.Location = New System.Drawing.Point(4, 22)
        Me.tabPrint.Name = "tabPrint"
        Me.tabPrint.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPrint.Size = New System.Drawing.Size(436, 274)
        Me.tabPrint.TabIndex = 3
        Me.tabPrint.Text = "Display and printing"
        Me.tabPrint.UseVisualStyleBackColor = True
        '
        'lblLanguage
        '
        Me.lblLanguage.AutoSize = True
        Me.lblLanguage.Location = New System.Drawing.Point(12, 17)
        Me.lblLanguage.Name = "lblLanguage"
        Me.lblLanguage.TabIndex = 0
        Me.lblLanguage.Text = "Language"
        '
        'cmbLanguage
        '
        Me.cmbLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLanguage.FormattingEnabled = True
        Me.cmbLanguage.Location = New System.Drawing.Point(230, 14)
        Me.cmbLanguage.Name = "cmbLanguage"
        Me.cmbLanguage.Size = New System.Drawing.Size(150, 21)
        Me.cmbLanguage.TabIndex = 1
        '
        'lblUnitsForce
        '
        Me.lblUnitsForce.AutoSize = True
        Me.lblUnitsForce.Location = New System.Drawing.Point(12, 43)
        Me.lblUnitsForce.Name = "lblUnitsForce"
        Me.lblUnitsForce.TabIndex = 2
        Me.lblUnitsForce.Text = "Force units"
        '
        'cmbUnitsForce
        '
        Me.cmbUnitsForce.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUnitsForce.FormattingEnabled = True
        Me.cmbUnitsForce.Items.AddRange(New Object() {"N", "Kg", "Lb"})
        Me.cmbUnitsForce.Location = New System.Drawing.Point(230, 40)
        Me.cmbUnitsForce.Name = "cmbUnitsForce"
        Me.cmbUnitsForce.Size = New System.Drawing.Size(100, 21)
        Me.cmbUnitsForce.TabIndex = 3
        '
        'lblUnitsVel
        '
        Me.lblUnitsVel.AutoSize = True
        Me.lblUnitsVel.Location = New System.Drawing.Point(12, 69)
        Me.lblUnitsVel.Name = "lblUnitsVel"
        Me.lblUnitsVel.TabIndex = 4
        Me.lblUnitsVel.Text = "Length and speed units"
        '
        'cmbUnitsVel
        '
        Me.cmbUnitsVel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUnitsVel.FormattingEnabled = True
        Me.cmbUnitsVel.Items.AddRange(New Object() {"m", "mm", "in"})
        Me.cmbUnitsVel.Location = New System.Drawing.Point(230, 66)
        Me.cmbUnitsVel.Name = "cmbUnitsVel"
        Me.cmbUnitsVel.Size = New System.Drawing.Size(100, 21)
        Me.cmbUnitsVel.TabIndex = 5
        '
        'lblUnitsTemp
        '
        Me.lblUnitsTemp.AutoSize = True
        Me.lblUnitsTemp.Location = New System.Drawing.Point(12, 95)
        Me.lblUnitsTemp.Name = "lblUnitsTemp"
        Me.lblUnitsTemp.TabIndex = 6
        Me.lblUnitsTemp.Text = "Temperature units"
        '
        'cmbUnitsTemp
        '
        Me.cmbUnitsTemp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUnitsTemp.FormattingEnabled = True
        Me.cmbUnitsTemp.Items.AddRange(New Object() {"ºC", "ºF"})
        Me.cmbUnitsTemp.Location = New System.Drawing.Point(230, 92)
        Me.cmbUnitsTemp.Name = "cmbUnitsTemp"
        Me.cmbUnitsTemp.Size = New System.Drawing.Size(100, 21)
        Me.cmbUnitsTemp.TabIndex = 7
        '
        'lblMaxLength
        '
        Me.lblMaxLength.AutoSize = True
        Me.lblMaxLength.Location = New System.Drawing.Point(12, 121)
        Me.lblMaxLength.Name = "lblMaxLength"
        Me.lblMaxLength.TabIndex = 8
        Me.lblMaxLength.Text = "Maximum test length (s)"
        '
        'txtMaxLength
        '
        Me.txtMaxLength.Location = New System.Drawing.Point(230, 118)
        Me.txtMaxLength.Name = "txtMaxLength"
        Me.txtMaxLength.Size = New System.Drawing.Size(100, 21)
        Me.txtMaxLength.TabIndex = 9
        Me.txtMaxLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkAutosave
        '
        Me.chkAutosave.AutoSize = True
        Me.chkAutosave.Location = New System.Drawing.Point(12, 144)
        Me.chkAutosave.Name = "chkAutosave"
        Me.chkAutosave.TabIndex = 10
        Me.chkAutosave.Text = "Save each test automatically"
        Me.chkAutosave.UseVisualStyleBackColor = True
        '
        'chkSingleTest
        '
        Me.chkSingleTest.AutoSize = True
        Me.chkSingleTest.Location = New System.Drawing.Point(12, 170)
        Me.chkSingleTest.Name = "chkSingleTest"
        Me.chkSingleTest.TabIndex = 11
        Me.chkSingleTest.Text = "One test at a time"
        Me.chkSingleTest.UseVisualStyleBackColor = True
        '
        'chkChangeDir
        '
        Me.chkChangeDir.AutoSize = True
        Me.chkChangeDir.Location = New System.Drawing.Point(12, 196)
        Me.chkChangeDir.Name = "chkChangeDir"
        Me.chkChangeDir.TabIndex = 12
        Me.chkChangeDir.Text = "Follow the folder of the opened file"
        Me.chkChangeDir.UseVisualStyleBackColor = True
        '
        'chkPasswords
        '
        Me.chkPasswords.AutoSize = True
        Me.chkPasswords.Location = New System.Drawing.Point(12, 222)
        Me.chkPasswords.Name = "chkPasswords"
        Me.chkPasswords.TabIndex = 13
        Me.chkPasswords.Text = "Passwords enabled"
        Me.chkPasswords.UseVisualStyleBackColor = True
        '
        'lblDynoName
        '
        Me.lblDynoName.AutoSize = True
        Me.lblDynoName.Location = New System.Drawing.Point(12, 17)
        Me.lblDynoName.Name = "lblDynoName"
        Me.lblDynoName.TabIndex = 0
        Me.lblDynoName.Text = "Dynamometer name"
        '
        'txtDynoName
        '
        Me.txtDynoName.Location = New System.Drawing.Point(230, 14)
        Me.txtDynoName.Name = "txtDynoName"
        Me.txtDynoName.Size = New System.Drawing.Size(150, 21)
        Me.txtDynoName.TabIndex = 1
        Me.txtDynoName.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPort
        '
        Me.lblPort.AutoSize = True
        Me.lblPort.Location = New System.Drawing.Point(12, 43)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.TabIndex = 2
        Me.lblPort.Text = "Serial port (COM)"
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(230, 40)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(100, 21)
        Me.txtPort.TabIndex = 3
        Me.txtPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblIRPort
        '
        Me.lblIRPort.AutoSize = True
        Me.lblIRPort.Location = New System.Drawing.Point(12, 69)
        Me.lblIRPort.Name = "lblIRPort"
        Me.lblIRPort.TabIndex = 4
        Me.lblIRPort.Text = "IR temperature port (0 = none)"
        '
        'txtIRPort
        '
        Me.txtIRPort.Location = New System.Drawing.Point(230, 66)
        Me.txtIRPort.Name = "txtIRPort"
        Me.txtIRPort.Size = New System.Drawing.Size(100, 21)
        Me.txtIRPort.TabIndex = 5
        Me.txtIRPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSensorLength
        '
        Me.lblSensorLength.AutoSize = True
        Me.lblSensorLength.Location = New System.Drawing.Point(12, 95)
        Me.lblSensorLength.Name = "lblSensorLength"
        Me.lblSensorLength.TabIndex = 6
        Me.lblSensorLength.Tag = "8"
        Me.lblSensorLength.Text = "Sensor length"
        '
        'txtSensorLength
        '
        Me.txtSensorLength.Location = New System.Drawing.Point(230, 92)
        Me.txtSensorLength.Name = "txtSensorLength"
        Me.txtSensorLength.Size = New System.Drawing.Size(100, 21)
        Me.txtSensorLength.TabIndex = 7
        Me.txtSensorLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblScale0
        '
        Me.lblScale0.AutoSize = True
        Me.lblScale0.Location = New System.Drawing.Point(12, 121)
        Me.lblScale0.Name = "lblScale0"
        Me.lblScale0.TabIndex = 8
        Me.lblScale0.Text = "Channel 0 scale (position)"
        '
        'txtScale0
        '
        Me.txtScale0.Location = New System.Drawing.Point(230, 118)
        Me.txtScale0.Name = "txtScale0"
        Me.txtScale0.Size = New System.Drawing.Size(100, 21)
        Me.txtScale0.TabIndex = 9
        Me.txtScale0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblScale1
        '
        Me.lblScale1.AutoSize = True
        Me.lblScale1.Location = New System.Drawing.Point(12, 147)
        Me.lblScale1.Name = "lblScale1"
        Me.lblScale1.TabIndex = 10
        Me.lblScale1.Text = "Channel 1 scale (load cell)"
        '
        'txtScale1
        '
        Me.txtScale1.Location = New System.Drawing.Point(230, 144)
        Me.txtScale1.Name = "txtScale1"
        Me.txtScale1.Size = New System.Drawing.Size(100, 21)
        Me.txtScale1.TabIndex = 11
        Me.txtScale1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblMax0
        '
        Me.lblMax0.AutoSize = True
        Me.lblMax0.Location = New System.Drawing.Point(12, 173)
        Me.lblMax0.Name = "lblMax0"
        Me.lblMax0.TabIndex = 12
        Me.lblMax0.Text = "Channel 0 maximum"
        '
        'txtMax0
        '
        Me.txtMax0.Location = New System.Drawing.Point(230, 170)
        Me.txtMax0.Name = "txtMax0"
        Me.txtMax0.Size = New System.Drawing.Size(100, 21)
        Me.txtMax0.TabIndex = 13
        Me.txtMax0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblVfdMax
        '
        Me.lblVfdMax.AutoSize = True
        Me.lblVfdMax.Location = New System.Drawing.Point(12, 199)
        Me.lblVfdMax.Name = "lblVfdMax"
        Me.lblVfdMax.TabIndex = 14
        Me.lblVfdMax.Text = "VFD maximum speed"
        '
        'txtVfdMax
        '
        Me.txtVfdMax.Location = New System.Drawing.Point(230, 196)
        Me.txtVfdMax.Name = "txtVfdMax"
        Me.txtVfdMax.Size = New System.Drawing.Size(100, 21)
        Me.txtVfdMax.TabIndex = 15
        Me.txtVfdMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblVfdUnits
        '
        Me.lblVfdUnits.AutoSize = True
        Me.lblVfdUnits.Location = New System.Drawing.Point(336, 199)
        Me.lblVfdUnits.Name = "lblVfdUnits"
        Me.lblVfdUnits.TabIndex = 16
        Me.lblVfdUnits.Text = "mm/s"
        '
        'lblMinPWM
        '
        Me.lblMinPWM.AutoSize = True
        Me.lblMinPWM.Location = New System.Drawing.Point(12, 225)
        Me.lblMinPWM.Name = "lblMinPWM"
        Me.lblMinPWM.TabIndex = 17
        Me.lblMinPWM.Text = "Minimum PWM"
        '
        'txtMinPWM
        '
        Me.txtMinPWM.Location = New System.Drawing.Point(230, 222)
        Me.txtMinPWM.Name = "txtMinPWM"
        Me.txtMinPWM.Size = New System.Drawing.Size(100, 21)
        Me.txtMinPWM.TabIndex = 18
        Me.txtMinPWM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkClosedLoop
        '
        Me.chkClosedLoop.AutoSize = True
        Me.chkClosedLoop.Location = New System.Drawing.Point(12, 248)
        Me.chkClosedLoop.Name = "chkClosedLoop"
        Me.chkClosedLoop.TabIndex = 19
        Me.chkClosedLoop.Tag = "142"
        Me.chkClosedLoop.Text = "Closed Loop"
        Me.chkClosedLoop.UseVisualStyleBackColor = True
        '
        'lblFilterSize
        '
        Me.lblFilterSize.AutoSize = True
        Me.lblFilterSize.Location = New System.Drawing.Point(12, 17)
        Me.lblFilterSize.Name = "lblFilterSize"
        Me.lblFilterSize.TabIndex = 0
        Me.lblFilterSize.Text = "Filter size (0-50)"
        '
        'txtFilterSize
        '
        Me.txtFilterSize.Location = New System.Drawing.Point(230, 14)
        Me.txtFilterSize.Name = "txtFilterSize"
        Me.txtFilterSize.Size = New System.Drawing.Size(100, 21)
        Me.txtFilterSize.TabIndex = 1
        Me.txtFilterSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblLoadCellDelay
        '
        Me.lblLoadCellDelay.AutoSize = True
        Me.lblLoadCellDelay.Location = New System.Drawing.Point(12, 43)
        Me.lblLoadCellDelay.Name = "lblLoadCellDelay"
        Me.lblLoadCellDelay.TabIndex = 2
        Me.lblLoadCellDelay.Text = "Load cell delay"
        '
        'txtLoadCellDelay
        '
        Me.txtLoadCellDelay.Location = New System.Drawing.Point(230, 40)
        Me.txtLoadCellDelay.Name = "txtLoadCellDelay"
        Me.txtLoadCellDelay.Size = New System.Drawing.Size(100, 21)
        Me.txtLoadCellDelay.TabIndex = 3
        Me.txtLoadCellDelay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblThrFilter
        '
        Me.lblThrFilter.AutoSize = True
        Me.lblThrFilter.Location = New System.Drawing.Point(12, 69)
        Me.lblThrFilter.Name = "lblThrFilter"
        Me.lblThrFilter.TabIndex = 4
        Me.lblThrFilter.Text = "Position filter (0-15)"
        '
        'txtThrFilter
        '
        Me.txtThrFilter.Location = New System.Drawing.Point(230, 66)
        Me.txtThrFilter.Name = "txtThrFilter"
        Me.txtThrFilter.Size = New System.Drawing.Size(100, 21)
        Me.txtThrFilter.TabIndex = 5
        Me.txtThrFilter.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblAverageInterp
        '
        Me.lblAverageInterp.AutoSize = True
        Me.lblAverageInterp.Location = New System.Drawing.Point(12, 95)
        Me.lblAverageInterp.Name = "lblAverageInterp"
        Me.lblAverageInterp.TabIndex = 6
        Me.lblAverageInterp.Text = "Average points"
        '
        'txtAverageInterp
        '
        Me.txtAverageInterp.Location = New System.Drawing.Point(230, 92)
        Me.txtAverageInterp.Name = "txtAverageInterp"
        Me.txtAverageInterp.Size = New System.Drawing.Size(100, 21)
        Me.txtAverageInterp.TabIndex = 7
        Me.txtAverageInterp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblLoopThreshold
        '
        Me.lblLoopThreshold.AutoSize = True
        Me.lblLoopThreshold.Location = New System.Drawing.Point(12, 121)
        Me.lblLoopThreshold.Name = "lblLoopThreshold"
        Me.lblLoopThreshold.TabIndex = 8
        Me.lblLoopThreshold.Text = "Loop peak threshold"
        '
        'txtLoopThreshold
        '
        Me.txtLoopThreshold.Location = New System.Drawing.Point(230, 118)
        Me.txtLoopThreshold.Name = "txtLoopThreshold"
        Me.txtLoopThreshold.Size = New System.Drawing.Size(100, 21)
        Me.txtLoopThreshold.TabIndex = 9
        Me.txtLoopThreshold.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTcFilter
        '
        Me.lblTcFilter.AutoSize = True
        Me.lblTcFilter.Location = New System.Drawing.Point(12, 147)
        Me.lblTcFilter.Name = "lblTcFilter"
        Me.lblTcFilter.TabIndex = 10
        Me.lblTcFilter.Text = "Temperature filter"
        '
        'txtTcFilter
        '
        Me.txtTcFilter.Location = New System.Drawing.Point(230, 144)
        Me.txtTcFilter.Name = "txtTcFilter"
        Me.txtTcFilter.Size = New System.Drawing.Size(100, 21)
        Me.txtTcFilter.TabIndex = 11
        Me.txtTcFilter.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblThickness
        '
        Me.lblThickness.AutoSize = True
        Me.lblThickness.Location = New System.Drawing.Point(12, 17)
        Me.lblThickness.Name = "lblThickness"
        Me.lblThickness.TabIndex = 0
        Me.lblThickness.Text = "Line thickness"
        '
        'txtThickness
        '
        Me.txtThickness.Location = New System.Drawing.Point(230, 14)
        Me.txtThickness.Name = "txtThickness"
        Me.txtThickness.Size = New System.Drawing.Size(100, 21)
        Me.txtThickness.TabIndex = 1
        Me.txtThickness.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkZeroPoint
        '
        Me.chkZeroPoint.AutoSize = True
        Me.chkZeroPoint.Location = New System.Drawing.Point(12, 40)
        Me.chkZeroPoint.Name = "chkZeroPoint"
        Me.chkZeroPoint.TabIndex = 2
        Me.chkZeroPoint.Text = "Show the zero point in PFV"
        Me.chkZeroPoint.UseVisualStyleBackColor = True
        '
        'chkCircles
        '
        Me.chkCircles.AutoSize = True
        Me.chkCircles.Location = New System.Drawing.Point(12, 66)
        Me.chkCircles.Name = "chkCircles"
        Me.chkCircles.TabIndex = 3
        Me.chkCircles.Text = "Show circles in PFV"
        Me.chkCircles.UseVisualStyleBackColor = True
        '
        'lblReportType
        '
        Me.lblReportType.AutoSize = True
        Me.lblReportType.Location = New System.Drawing.Point(12, 95)
        Me.lblReportType.Name = "lblReportType"
        Me.lblReportType.TabIndex = 4
        Me.lblReportType.Text = "Report type"
        '
        'cmbReportType
        '
        Me.cmbReportType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReportType.FormattingEnabled = True
        Me.cmbReportType.Items.AddRange(New Object() {"Summary page with the graph", "One page per test"})
        Me.cmbReportType.Location = New System.Drawing.Point(230, 92)
        Me.cmbReportType.Name = "cmbReportType"
        Me.cmbReportType.Size = New System.Drawing.Size(190, 21)
        Me.cmbReportType.TabIndex = 5
        '
        'chkLandscape
        '
        Me.chkLandscape.AutoSize = True
        Me.chkLandscape.Location = New System.Drawing.Point(12, 118)
        Me.chkLandscape.Name = "chkLandscape"
        Me.chkLandscape.TabIndex = 6
        Me.chkLandscape.Text = "Landscape"
        Me.chkLandscape.UseVisualStyleBackColor = True
        '
        'chkPrintTemp
        '
        Me.chkPrintTemp.AutoSize = True
        Me.chkPrintTemp.Location = New System.Drawing.Point(12, 144)
        Me.chkPrintTemp.Name = "chkPrintTemp"
        Me.chkPrintTemp.TabIndex = 7
        Me.chkPrintTemp.Text = "Print temperature"
        Me.chkPrintTemp.UseVisualStyleBackColor = True
        '
        'chkTable
        '
        Me.chkTable.AutoSize = True
        Me.chkTable.Location = New System.Drawing.Point(12, 170)
        Me.chkTable.Name = "chkTable"
        Me.chkTable.TabIndex = 8
        Me.chkTable.Text = "Print table"
        Me.chkTable.UseVisualStyleBackColor = True
        '
        'fraLive
        '
        Me.fraLive.Controls.Add(Me.lblLivePos)
        Me.fraLive.Controls.Add(Me.lblPosValue)
        Me.fraLive.Controls.Add(Me.lblLiveForce)
        Me.fraLive.Controls.Add(Me.lblForceValue)
        Me.fraLive.Controls.Add(Me.lblLiveTemp)
        Me.fraLive.Controls.Add(Me.lblTempValue)
        Me.fraLive.Location = New System.Drawing.Point(8, 312)
        Me.fraLive.Name = "fraLive"
        Me.fraLive.Size = New System.Drawing.Size(444, 50)
        Me.fraLive.TabIndex = 1
        Me.fraLive.TabStop = False
        Me.fraLive.Text = "Live readings"
        '
        'lblLivePos
        '
        Me.lblLivePos.AutoSize = True
        Me.lblLivePos.Location = New System.Drawing.Point(10, 22)
        Me.lblLivePos.Name = "lblLivePos"
        Me.lblLivePos.TabIndex = 0
        Me.lblLivePos.Text = "Position"
        '
        'lblPosValue
        '
        Me.lblPosValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPosValue.Location = New System.Drawing.Point(62, 19)
        Me.lblPosValue.Name = "lblPosValue"
        Me.lblPosValue.Size = New System.Drawing.Size(80, 20)
        Me.lblPosValue.TabIndex = 1
        Me.lblPosValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLiveForce
        '
        Me.lblLiveForce.AutoSize = True
        Me.lblLiveForce.Location = New System.Drawing.Point(155, 22)
        Me.lblLiveForce.Name = "lblLiveForce"
        Me.lblLiveForce.TabIndex = 2
        Me.lblLiveForce.Tag = "57"
        Me.lblLiveForce.Text = "Force"
        '
        'lblForceValue
        '
        Me.lblForceValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblForceValue.Location = New System.Drawing.Point(207, 19)
        Me.lblForceValue.Name = "lblForceValue"
        Me.lblForceValue.Size = New System.Drawing.Size(80, 20)
        Me.lblForceValue.TabIndex = 3
        Me.lblForceValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLiveTemp
        '
        Me.lblLiveTemp.AutoSize = True
        Me.lblLiveTemp.Location = New System.Drawing.Point(300, 22)
        Me.lblLiveTemp.Name = "lblLiveTemp"
        Me.lblLiveTemp.TabIndex = 4
        Me.lblLiveTemp.Tag = "75"
        Me.lblLiveTemp.Text = "Temp"
        '
        'lblTempValue
        '
        Me.lblTempValue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTempValue.Location = New System.Drawing.Point(352, 19)
        Me.lblTempValue.Name = "lblTempValue"
        Me.lblTempValue.Size = New System.Drawing.Size(80, 20)
        Me.lblTempValue.TabIndex = 5
        Me.lblTempValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(264, 372)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(91, 23)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(361, 372)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(91, 23)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'tmrLive
        '
        Me.tmrLive.Interval = 200
        '
        'frmConfiguracion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(460, 405)
        Me.Controls.Add(Me.tabs)
        Me.Controls.Add(Me.fraLive)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConfiguracion"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "47"
        Me.Text = "Configuration"
        Me.fraLive.ResumeLayout(False)
        Me.fraLive.PerformLayout()
        Me.tabPrint.ResumeLayout(False)
        Me.tabPrint.PerformLayout()
        Me.tabFilters.ResumeLayout(False)
        Me.tabFilters.PerformLayout()
        Me.tabDyno.ResumeLayout(False)
        Me.tabDyno.PerformLayout()
        Me.tabGeneral.ResumeLayout(False)
        Me.tabGeneral.PerformLayout()
        Me.tabs.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabs As System.Windows.Forms.TabControl
    Friend WithEvents tabGeneral As System.Windows.Forms.TabPage
    Friend WithEvents tabDyno As System.Windows.Forms.TabPage
    Friend WithEvents tabFilters As System.Windows.Forms.TabPage
    Friend WithEvents tabPrint As System.Windows.Forms.TabPage
    Friend WithEvents lblLanguage As System.Windows.Forms.Label
    Friend WithEvents cmbLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents lblUnitsForce As System.Windows.Forms.Label
    Friend WithEvents cmbUnitsForce As System.Windows.Forms.ComboBox
    Friend WithEvents lblUnitsVel As System.Windows.Forms.Label
    Friend WithEvents cmbUnitsVel As System.Windows.Forms.ComboBox
    Friend WithEvents lblUnitsTemp As System.Windows.Forms.Label
    Friend WithEvents cmbUnitsTemp As System.Windows.Forms.ComboBox
    Friend WithEvents lblMaxLength As System.Windows.Forms.Label
    Friend WithEvents txtMaxLength As System.Windows.Forms.TextBox
    Friend WithEvents chkAutosave As System.Windows.Forms.CheckBox
    Friend WithEvents chkSingleTest As System.Windows.Forms.CheckBox
    Friend WithEvents chkChangeDir As System.Windows.Forms.CheckBox
    Friend WithEvents chkPasswords As System.Windows.Forms.CheckBox
    Friend WithEvents lblDynoName As System.Windows.Forms.Label
    Friend WithEvents txtDynoName As System.Windows.Forms.TextBox
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents lblIRPort As System.Windows.Forms.Label
    Friend WithEvents txtIRPort As System.Windows.Forms.TextBox
    Friend WithEvents lblSensorLength As System.Windows.Forms.Label
    Friend WithEvents txtSensorLength As System.Windows.Forms.TextBox
    Friend WithEvents lblScale0 As System.Windows.Forms.Label
    Friend WithEvents txtScale0 As System.Windows.Forms.TextBox
    Friend WithEvents lblScale1 As System.Windows.Forms.Label
    Friend WithEvents txtScale1 As System.Windows.Forms.TextBox
    Friend WithEvents lblMax0 As System.Windows.Forms.Label
    Friend WithEvents txtMax0 As System.Windows.Forms.TextBox
    Friend WithEvents lblVfdMax As System.Windows.Forms.Label
    Friend WithEvents txtVfdMax As System.Windows.Forms.TextBox
    Friend WithEvents lblVfdUnits As System.Windows.Forms.Label
    Friend WithEvents lblMinPWM As System.Windows.Forms.Label
    Friend WithEvents txtMinPWM As System.Windows.Forms.TextBox
    Friend WithEvents chkClosedLoop As System.Windows.Forms.CheckBox
    Friend WithEvents lblFilterSize As System.Windows.Forms.Label
    Friend WithEvents txtFilterSize As System.Windows.Forms.TextBox
    Friend WithEvents lblLoadCellDelay As System.Windows.Forms.Label
    Friend WithEvents txtLoadCellDelay As System.Windows.Forms.TextBox
    Friend WithEvents lblThrFilter As System.Windows.Forms.Label
    Friend WithEvents txtThrFilter As System.Windows.Forms.TextBox
    Friend WithEvents lblAverageInterp As System.Windows.Forms.Label
    Friend WithEvents txtAverageInterp As System.Windows.Forms.TextBox
    Friend WithEvents lblLoopThreshold As System.Windows.Forms.Label
    Friend WithEvents txtLoopThreshold As System.Windows.Forms.TextBox
    Friend WithEvents lblTcFilter As System.Windows.Forms.Label
    Friend WithEvents txtTcFilter As System.Windows.Forms.TextBox
    Friend WithEvents lblThickness As System.Windows.Forms.Label
    Friend WithEvents txtThickness As System.Windows.Forms.TextBox
    Friend WithEvents chkZeroPoint As System.Windows.Forms.CheckBox
    Friend WithEvents chkCircles As System.Windows.Forms.CheckBox
    Friend WithEvents lblReportType As System.Windows.Forms.Label
    Friend WithEvents cmbReportType As System.Windows.Forms.ComboBox
    Friend WithEvents chkLandscape As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintTemp As System.Windows.Forms.CheckBox
    Friend WithEvents chkTable As System.Windows.Forms.CheckBox
    Friend WithEvents fraLive As System.Windows.Forms.GroupBox
    Friend WithEvents lblLivePos As System.Windows.Forms.Label
    Friend WithEvents lblPosValue As System.Windows.Forms.Label
    Friend WithEvents lblLiveForce As System.Windows.Forms.Label
    Friend WithEvents lblForceValue As System.Windows.Forms.Label
    Friend WithEvents lblLiveTemp As System.Windows.Forms.Label
    Friend WithEvents lblTempValue As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents tmrLive As System.Windows.Forms.Timer
End Class
