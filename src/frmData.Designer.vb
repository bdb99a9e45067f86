<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmData
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				Try
					'For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdEmpezar As System.Windows.Forms.Button
	Public WithEvents chkBorrar As System.Windows.Forms.CheckBox
	Public WithEvents txtTestName As System.Windows.Forms.TextBox
	Public WithEvents _lblEtiqueta_3 As System.Windows.Forms.Label
	Public WithEvents tmrRPM As System.Windows.Forms.Timer
	Public WithEvents fraTestData As System.Windows.Forms.GroupBox
	Public WithEvents fraTestSequence As System.Windows.Forms.GroupBox
    Friend WithEvents relRPM As reloj
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtTemp As System.Windows.Forms.TextBox
    Public WithEvents lblTempUnits As System.Windows.Forms.Label
    Public WithEvents btnZero As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optSpeed1 As System.Windows.Forms.RadioButton
    Friend WithEvents optSpeed0 As System.Windows.Forms.RadioButton
    Public WithEvents lblFreq As System.Windows.Forms.Label
    Public WithEvents lblSpeedUnit2 As System.Windows.Forms.Label
    Public WithEvents txtSpeed As System.Windows.Forms.TextBox
    Public WithEvents lblRPM As System.Windows.Forms.Label
    Public WithEvents txtRPM As System.Windows.Forms.TextBox
    Public WithEvents cmdRun As System.Windows.Forms.Button
    Friend WithEvents fraPeakValues As System.Windows.Forms.GroupBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents txtPeakRecoil As System.Windows.Forms.TextBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents txtPeakCompresion As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents txtPeakRPM As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents txtPeakSpeed As System.Windows.Forms.TextBox
    Public WithEvents lblForceUnit2 As System.Windows.Forms.Label
    Public WithEvents lblForceUnit1 As System.Windows.Forms.Label
    Public WithEvents cmbPosition As System.Windows.Forms.ComboBox
    Public WithEvents txtStroke As System.Windows.Forms.TextBox
    Public WithEvents txtAngle As System.Windows.Forms.TextBox
    Friend WithEvents cmdSpringTest As System.Windows.Forms.Button
    Friend WithEvents lblSpringOffset As System.Windows.Forms.Label
    Friend WithEvents lblSpringSlope As System.Windows.Forms.Label
    Friend WithEvents txtSpringSlope As System.Windows.Forms.TextBox
    Friend WithEvents txtSpringOffset As System.Windows.Forms.TextBox
    Friend WithEvents iconSpringInfo As System.Windows.Forms.PictureBox
    Friend WithEvents lblUnitsSlope As System.Windows.Forms.Label
    Friend WithEvents lblForceUnits As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents grdFeatures As System.Windows.Forms.DataGridView
    Public WithEvents cmdAddProfile As System.Windows.Forms.Button
    Public WithEvents cmdRemoveProfile As System.Windows.Forms.Button
    Public WithEvents cmbProfiles As System.Windows.Forms.ComboBox
    Friend WithEvents grd As System.Windows.Forms.DataGridView
    Friend WithEvents speed As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents wait As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents record As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFeature As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFilename As System.Windows.Forms.DataGridViewCheckBoxColumn
    Public WithEvents chkGenerateFilename As System.Windows.Forms.CheckBox
    Public WithEvents cmdCalibrateMax As System.Windows.Forms.Button
    Public WithEvents lblSpeedUnit As System.Windows.Forms.Label
    'IMPORTANT: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmData))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnZero = New System.Windows.Forms.Button()
        Me.cmdAddProfile = New System.Windows.Forms.Button()
        Me.cmdRemoveProfile = New System.Windows.Forms.Button()
        Me.cmdCalibrateMax = New System.Windows.Forms.Button()
        Me.cmdEmpezar = New System.Windows.Forms.Button()
        Me.chkBorrar = New System.Windows.Forms.CheckBox()
        Me.fraTestData = New System.Windows.Forms.GroupBox()
        Me.chkGenerateFilename = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grdFeatures = New System.Windows.Forms.DataGridView()
        Me.colFeature = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFilename = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.lblUnitsSlope = New System.Windows.Forms.Label()
        Me.lblForceUnits = New System.Windows.Forms.Label()
        Me.iconSpringInfo = New System.Windows.Forms.PictureBox()
        Me.txtSpringSlope = New System.Windows.Forms.TextBox()
        Me.txtSpringOffset = New System.Windows.Forms.TextBox()
        Me.lblSpringSlope = New System.Windows.Forms.Label()
        Me.lblSpringOffset = New System.Windows.Forms.Label()
        Me.cmdSpringTest = New System.Windows.Forms.Button()
        Me.txtTestName = New System.Windows.Forms.TextBox()
        Me._lblEtiqueta_3 = New System.Windows.Forms.Label()
        Me.fraTestSequence = New System.Windows.Forms.GroupBox()
        Me.cmbProfiles = New System.Windows.Forms.ComboBox()
        Me.grd = New System.Windows.Forms.DataGridView()
        Me.speed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.wait = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.record = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tmrRPM = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtTemp = New System.Windows.Forms.TextBox()
        Me.lblTempUnits = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmdRun = New System.Windows.Forms.Button()
        Me.lblRPM = New System.Windows.Forms.Label()
        Me.txtRPM = New System.Windows.Forms.TextBox()
        Me.optSpeed1 = New System.Windows.Forms.RadioButton()
        Me.optSpeed0 = New System.Windows.Forms.RadioButton()
        Me.lblFreq = New System.Windows.Forms.Label()
        Me.lblSpeedUnit2 = New System.Windows.Forms.Label()
        Me.txtSpeed = New System.Windows.Forms.TextBox()
        Me.fraPeakValues = New System.Windows.Forms.GroupBox()
        Me.lblForceUnit2 = New System.Windows.Forms.Label()
        Me.lblForceUnit1 = New System.Windows.Forms.Label()
        Me.lblSpeedUnit = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtPeakSpeed = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtPeakRecoil = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtPeakCompresion = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtPeakRPM = New System.Windows.Forms.TextBox()
        Me.txtAngle = New System.Windows.Forms.TextBox()
        Me.cmbPosition = New System.Windows.Forms.ComboBox()
        Me.txtStroke = New System.Windows.Forms.TextBox()
        Me.relRPM = New reloj()
        Me.fraTestData.SuspendLayout()
        CType(Me.grdFeatures, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.iconSpringInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraTestSequence.SuspendLayout()
        CType(Me.grd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.fraPeakValues.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnZero
        '
        Me.btnZero.BackColor = System.Drawing.SystemColors.Control
        Me.btnZero.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnZero.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnZero.Image = CType(resources.GetObject("btnZero.Image"), System.Drawing.Image)
        Me.btnZero.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnZero.Location = New System.Drawing.Point(507, 232)
        Me.btnZero.Name = "btnZero"
        Me.btnZero.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnZero.Size = New System.Drawing.Size(69, 27)
        Me.btnZero.TabIndex = 17
        Me.btnZero.Tag = "127"
        Me.btnZero.Text = "Zero"
        Me.btnZero.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnZero, "Zero Load Cell")
        Me.btnZero.UseVisualStyleBackColor = False
        '
        'cmdAddProfile
        '
        Me.cmdAddProfile.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdAddProfile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdAddProfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAddProfile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAddProfile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdAddProfile.Location = New System.Drawing.Point(279, 16)
        Me.cmdAddProfile.Name = "cmdAddProfile"
        Me.cmdAddProfile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdAddProfile.Size = New System.Drawing.Size(19, 21)
        Me.cmdAddProfile.TabIndex = 45
        Me.cmdAddProfile.Tag = ""
        Me.cmdAddProfile.Text = "+"
        Me.ToolTip1.SetToolTip(Me.cmdAddProfile, "Add Profile")
        Me.cmdAddProfile.UseVisualStyleBackColor = False
        '
        'cmdRemoveProfile
        '
        Me.cmdRemoveProfile.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdRemoveProfile.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRemoveProfile.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdRemoveProfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRemoveProfile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRemoveProfile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdRemoveProfile.Location = New System.Drawing.Point(298, 16)
        Me.cmdRemoveProfile.Name = "cmdRemoveProfile"
        Me.cmdRemoveProfile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRemoveProfile.Size = New System.Drawing.Size(19, 21)
        Me.cmdRemoveProfile.TabIndex = 44
        Me.cmdRemoveProfile.Tag = ""
        Me.cmdRemoveProfile.Text = "-"
        Me.ToolTip1.SetToolTip(Me.cmdRemoveProfile, "Remove Profile")
        Me.cmdRemoveProfile.UseVisualStyleBackColor = False
        '
        'cmdCalibrateMax
        '
        Me.cmdCalibrateMax.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCalibrateMax.BackColor = System.Drawing.Color.Red
        Me.cmdCalibrateMax.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCalibrateMax.ForeColor = System.Drawing.Color.White
        Me.cmdCalibrateMax.Location = New System.Drawing.Point(6, 17)
        Me.cmdCalibrateMax.Name = "cmdCalibrateMax"
        Me.cmdCalibrateMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCalibrateMax.Size = New System.Drawing.Size(65, 25)
        Me.cmdCalibrateMax.TabIndex = 42
        Me.cmdCalibrateMax.Tag = ""
        Me.cmdCalibrateMax.Text = "Calibrate"
        Me.ToolTip1.SetToolTip(Me.cmdCalibrateMax, "Performs a Speed Calibration at Max Speed")
        Me.cmdCalibrateMax.UseVisualStyleBackColor = False
        '
        'cmdEmpezar
        '
        Me.cmdEmpezar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEmpezar.BackColor = System.Drawing.Color.Green
        Me.cmdEmpezar.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdEmpezar.ForeColor = System.Drawing.Color.White
        Me.cmdEmpezar.Location = New System.Drawing.Point(632, 460)
        Me.cmdEmpezar.Name = "cmdEmpezar"
        Me.cmdEmpezar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdEmpezar.Size = New System.Drawing.Size(81, 33)
        Me.cmdEmpezar.TabIndex = 12
        Me.cmdEmpezar.Tag = "64"
        Me.cmdEmpezar.Text = "&Empezar"
        Me.cmdEmpezar.UseVisualStyleBackColor = False
        '
        'chkBorrar
        '
        Me.chkBorrar.BackColor = System.Drawing.SystemColors.Control
        Me.chkBorrar.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkBorrar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBorrar.Location = New System.Drawing.Point(14, 462)
        Me.chkBorrar.Name = "chkBorrar"
        Me.chkBorrar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBorrar.Size = New System.Drawing.Size(158, 17)
        Me.chkBorrar.TabIndex = 11
        Me.chkBorrar.Tag = "59"
        Me.chkBorrar.Text = "Borrar ensayos anteriores"
        Me.chkBorrar.UseVisualStyleBackColor = False
        '
        'fraTestData
        '
        Me.fraTestData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.fraTestData.BackColor = System.Drawing.SystemColors.Control
        Me.fraTestData.Controls.Add(Me.chkGenerateFilename)
        Me.fraTestData.Controls.Add(Me.Label2)
        Me.fraTestData.Controls.Add(Me.grdFeatures)
        Me.fraTestData.Controls.Add(Me.lblUnitsSlope)
        Me.fraTestData.Controls.Add(Me.lblForceUnits)
        Me.fraTestData.Controls.Add(Me.iconSpringInfo)
        Me.fraTestData.Controls.Add(Me.txtSpringSlope)
        Me.fraTestData.Controls.Add(Me.txtSpringOffset)
        Me.fraTestData.Controls.Add(Me.lblSpringSlope)
        Me.fraTestData.Controls.Add(Me.lblSpringOffset)
        Me.fraTestData.Controls.Add(Me.cmdSpringTest)
        Me.fraTestData.Controls.Add(Me.txtTestName)
        Me.fraTestData.Controls.Add(Me.chkBorrar)
        Me.fraTestData.Controls.Add(Me._lblEtiqueta_3)
        Me.fraTestData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTestData.Location = New System.Drawing.Point(6, 5)
        Me.fraTestData.Name = "fraTestData"
        Me.fraTestData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraTestData.Size = New System.Drawing.Size(312, 488)
        Me.fraTestData.TabIndex = 5
        Me.fraTestData.TabStop = False
        Me.fraTestData.Tag = "1"
        Me.fraTestData.Text = "Test"
        '
        'chkGenerateFilename
        '
        Me.chkGenerateFilename.BackColor = System.Drawing.SystemColors.Control
        Me.chkGenerateFilename.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkGenerateFilename.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkGenerateFilename.Location = New System.Drawing.Point(14, 69)
        Me.chkGenerateFilename.Name = "chkGenerateFilename"
        Me.chkGenerateFilename.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkGenerateFilename.Size = New System.Drawing.Size(274, 20)
        Me.chkGenerateFilename.TabIndex = 47
        Me.chkGenerateFilename.Tag = ""
        Me.chkGenerateFilename.Text = "Generate automatically the FileName"
        Me.chkGenerateFilename.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(11, 115)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 13)
        Me.Label2.TabIndex = 46
        Me.Label2.Text = "Features:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grdFeatures
        '
        Me.grdFeatures.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdFeatures.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFeature, Me.colValue, Me.colFilename})
        Me.grdFeatures.Location = New System.Drawing.Point(14, 135)
        Me.grdFeatures.Name = "grdFeatures"
        Me.grdFeatures.RowHeadersWidth = 25
        Me.grdFeatures.Size = New System.Drawing.Size(282, 320)
        Me.grdFeatures.TabIndex = 45
        '
        'colFeature
        '
        Me.colFeature.FillWeight = 90.0!
        Me.colFeature.HeaderText = "Feature"
        Me.colFeature.Name = "colFeature"
        Me.colFeature.Width = 90
        '
        'colValue
        '
        Me.colValue.FillWeight = 90.0!
        Me.colValue.HeaderText = "Value"
        Me.colValue.Name = "colValue"
        Me.colValue.Width = 90
        '
        'colFilename
        '
        Me.colFilename.HeaderText = "FileName"
        Me.colFilename.Name = "colFilename"
        Me.colFilename.ToolTipText = "Use this field to create the Filename automatically"
        Me.colFilename.Width = 50
        '
        'lblUnitsSlope
        '
        Me.lblUnitsSlope.AutoSize = True
        Me.lblUnitsSlope.Location = New System.Drawing.Point(260, 44)
        Me.lblUnitsSlope.Name = "lblUnitsSlope"
        Me.lblUnitsSlope.Size = New System.Drawing.Size(41, 13)
        Me.lblUnitsSlope.TabIndex = 44
        Me.lblUnitsSlope.Text = "Kg/mm"
        Me.lblUnitsSlope.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblForceUnits
        '
        Me.lblForceUnits.AutoSize = True
        Me.lblForceUnits.Location = New System.Drawing.Point(264, 18)
        Me.lblForceUnits.Name = "lblForceUnits"
        Me.lblForceUnits.Size = New System.Drawing.Size(23, 13)
        Me.lblForceUnits.TabIndex = 43
        Me.lblForceUnits.Text = "mm"
        Me.lblForceUnits.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'iconSpringInfo
        '
        Me.iconSpringInfo.Location = New System.Drawing.Point(292, 15)
        Me.iconSpringInfo.Name = "iconSpringInfo"
        Me.iconSpringInfo.Size = New System.Drawing.Size(20, 20)
        Me.iconSpringInfo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.iconSpringInfo.TabIndex = 42
        Me.iconSpringInfo.TabStop = False
        '
        'txtSpringSlope
        '
        Me.txtSpringSlope.Location = New System.Drawing.Point(205, 41)
        Me.txtSpringSlope.MaxLength = 6
        Me.txtSpringSlope.Name = "txtSpringSlope"
        Me.txtSpringSlope.Size = New System.Drawing.Size(53, 20)
        Me.txtSpringSlope.TabIndex = 16
        Me.txtSpringSlope.Text = "0"
        Me.txtSpringSlope.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSpringOffset
        '
        Me.txtSpringOffset.Location = New System.Drawing.Point(205, 15)
        Me.txtSpringOffset.MaxLength = 6
        Me.txtSpringOffset.Name = "txtSpringOffset"
        Me.txtSpringOffset.Size = New System.Drawing.Size(53, 20)
        Me.txtSpringOffset.TabIndex = 15
        Me.txtSpringOffset.Text = "0"
        Me.txtSpringOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSpringSlope
        '
        Me.lblSpringSlope.Location = New System.Drawing.Point(115, 44)
        Me.lblSpringSlope.Name = "lblSpringSlope"
        Me.lblSpringSlope.Size = New System.Drawing.Size(84, 13)
        Me.lblSpringSlope.TabIndex = 14
        Me.lblSpringSlope.Text = "Spring Slope"
        Me.lblSpringSlope.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSpringOffset
        '
        Me.lblSpringOffset.Location = New System.Drawing.Point(115, 20)
        Me.lblSpringOffset.Name = "lblSpringOffset"
        Me.lblSpringOffset.Size = New System.Drawing.Size(84, 13)
        Me.lblSpringOffset.TabIndex = 13
        Me.lblSpringOffset.Text = "Spring Offset"
        Me.lblSpringOffset.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdSpringTest
        '
        Me.cmdSpringTest.BackColor = System.Drawing.Color.Green
        Me.cmdSpringTest.ForeColor = System.Drawing.Color.White
        Me.cmdSpringTest.Location = New System.Drawing.Point(14, 15)
        Me.cmdSpringTest.Name = "cmdSpringTest"
        Me.cmdSpringTest.Size = New System.Drawing.Size(75, 23)
        Me.cmdSpringTest.TabIndex = 12
        Me.cmdSpringTest.Text = "Spring Test"
        Me.cmdSpringTest.UseVisualStyleBackColor = False
        '
        'txtTestName
        '
        Me.txtTestName.AcceptsReturn = True
        Me.txtTestName.BackColor = System.Drawing.SystemColors.Window
        Me.txtTestName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTestName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTestName.Location = New System.Drawing.Point(60, 91)
        Me.txtTestName.MaxLength = 0
        Me.txtTestName.Name = "txtTestName"
        Me.txtTestName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTestName.Size = New System.Drawing.Size(236, 20)
        Me.txtTestName.TabIndex = 0
        '
        '_lblEtiqueta_3
        '
        Me._lblEtiqueta_3.AutoSize = True
        Me._lblEtiqueta_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblEtiqueta_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblEtiqueta_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblEtiqueta_3.Location = New System.Drawing.Point(11, 95)
        Me._lblEtiqueta_3.Name = "_lblEtiqueta_3"
        Me._lblEtiqueta_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblEtiqueta_3.Size = New System.Drawing.Size(35, 13)
        Me._lblEtiqueta_3.TabIndex = 10
        Me._lblEtiqueta_3.Tag = "14"
        Me._lblEtiqueta_3.Text = "Name"
        Me._lblEtiqueta_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'fraTestSequence
        '
        Me.fraTestSequence.BackColor = System.Drawing.SystemColors.Control
        Me.fraTestSequence.Controls.Add(Me.cmdAddProfile)
        Me.fraTestSequence.Controls.Add(Me.cmdRemoveProfile)
        Me.fraTestSequence.Controls.Add(Me.cmbProfiles)
        Me.fraTestSequence.Controls.Add(Me.grd)
        Me.fraTestSequence.Location = New System.Drawing.Point(324, 267)
        Me.fraTestSequence.Name = "fraTestSequence"
        Me.fraTestSequence.Size = New System.Drawing.Size(387, 170)
        Me.fraTestSequence.TabIndex = 42
        Me.fraTestSequence.TabStop = False
        Me.fraTestSequence.Tag = "117"
        Me.fraTestSequence.Text = "Test Sequence"
        '
        'cmbProfiles
        '
        Me.cmbProfiles.BackColor = System.Drawing.SystemColors.Window
        Me.cmbProfiles.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbProfiles.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbProfiles.Location = New System.Drawing.Point(6, 16)
        Me.cmbProfiles.Name = "cmbProfiles"
        Me.cmbProfiles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbProfiles.Size = New System.Drawing.Size(267, 21)
        Me.cmbProfiles.TabIndex = 43
        '
        'grd
        '
        Me.grd.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grd.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.speed, Me.wait, Me.record})
        Me.grd.Location = New System.Drawing.Point(4, 47)
        Me.grd.Name = "grd"
        Me.grd.RowHeadersWidth = 25
        Me.grd.Size = New System.Drawing.Size(373, 117)
        Me.grd.TabIndex = 42
        '
        'speed
        '
        Me.speed.FillWeight = 90.0!
        Me.speed.HeaderText = "Speed (m/s)"
        Me.speed.Name = "speed"
        Me.speed.Width = 90
        '
        'wait
        '
        Me.wait.FillWeight = 90.0!
        Me.wait.HeaderText = "Wait (turns)"
        Me.wait.Name = "wait"
        Me.wait.Width = 90
        '
        'record
        '
        Me.record.HeaderText = "Record (turns)"
        Me.record.Name = "record"
        '
        'tmrRPM
        '
        Me.tmrRPM.Enabled = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(325, 243)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Tag = "75"
        Me.Label1.Text = "Temp"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtTemp
        '
        Me.txtTemp.AcceptsReturn = True
        Me.txtTemp.BackColor = System.Drawing.SystemColors.Window
        Me.txtTemp.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTemp.ForeColor = System.Drawing.Color.Red
        Me.txtTemp.Location = New System.Drawing.Point(365, 232)
        Me.txtTemp.MaxLength = 0
        Me.txtTemp.Name = "txtTemp"
        Me.txtTemp.ReadOnly = True
        Me.txtTemp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTemp.Size = New System.Drawing.Size(69, 29)
        Me.txtTemp.TabIndex = 15
        Me.txtTemp.Text = "0"
        Me.txtTemp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTempUnits
        '
        Me.lblTempUnits.AutoSize = True
        Me.lblTempUnits.BackColor = System.Drawing.SystemColors.Control
        Me.lblTempUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTempUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTempUnits.Location = New System.Drawing.Point(440, 243)
        Me.lblTempUnits.Name = "lblTempUnits"
        Me.lblTempUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTempUnits.Size = New System.Drawing.Size(18, 13)
        Me.lblTempUnits.TabIndex = 16
        Me.lblTempUnits.Tag = ""
        Me.lblTempUnits.Text = "ºC"
        Me.lblTempUnits.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.cmdCalibrateMax)
        Me.GroupBox1.Controls.Add(Me.cmdRun)
        Me.GroupBox1.Controls.Add(Me.lblRPM)
        Me.GroupBox1.Controls.Add(Me.txtRPM)
        Me.GroupBox1.Controls.Add(Me.optSpeed1)
        Me.GroupBox1.Controls.Add(Me.optSpeed0)
        Me.GroupBox1.Controls.Add(Me.lblFreq)
        Me.GroupBox1.Controls.Add(Me.lblSpeedUnit2)
        Me.GroupBox1.Controls.Add(Me.txtSpeed)
        Me.GroupBox1.Location = New System.Drawing.Point(328, 437)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(294, 51)
        Me.GroupBox1.TabIndex = 35
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Tag = "145"
        Me.GroupBox1.Text = "Speed Check"
        '
        'cmdRun
        '
        Me.cmdRun.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdRun.BackColor = System.Drawing.Color.Green
        Me.cmdRun.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRun.ForeColor = System.Drawing.Color.White
        Me.cmdRun.Location = New System.Drawing.Point(219, 17)
        Me.cmdRun.Name = "cmdRun"
        Me.cmdRun.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRun.Size = New System.Drawing.Size(56, 25)
        Me.cmdRun.TabIndex = 41
        Me.cmdRun.Tag = "146"
        Me.cmdRun.Text = "Test"
        Me.cmdRun.UseVisualStyleBackColor = False
        '
        'lblRPM
        '
        Me.lblRPM.AutoSize = True
        Me.lblRPM.BackColor = System.Drawing.SystemColors.Control
        Me.lblRPM.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRPM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRPM.Location = New System.Drawing.Point(189, 25)
        Me.lblRPM.Name = "lblRPM"
        Me.lblRPM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRPM.Size = New System.Drawing.Size(24, 13)
        Me.lblRPM.TabIndex = 38
        Me.lblRPM.Tag = ""
        Me.lblRPM.Text = "rpm"
        Me.lblRPM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblRPM.Visible = False
        '
        'txtRPM
        '
        Me.txtRPM.AcceptsReturn = True
        Me.txtRPM.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.txtRPM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRPM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRPM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtRPM.Location = New System.Drawing.Point(177, 19)
        Me.txtRPM.MaxLength = 0
        Me.txtRPM.Name = "txtRPM"
        Me.txtRPM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRPM.Size = New System.Drawing.Size(44, 22)
        Me.txtRPM.TabIndex = 37
        Me.txtRPM.Text = "0"
        Me.txtRPM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRPM.Visible = False
        '
        'optSpeed1
        '
        Me.optSpeed1.AutoSize = True
        Me.optSpeed1.Location = New System.Drawing.Point(6, 66)
        Me.optSpeed1.Name = "optSpeed1"
        Me.optSpeed1.Size = New System.Drawing.Size(84, 17)
        Me.optSpeed1.TabIndex = 36
        Me.optSpeed1.TabStop = True
        Me.optSpeed1.Tag = "142"
        Me.optSpeed1.Text = "Closed Loop"
        Me.optSpeed1.UseVisualStyleBackColor = True
        Me.optSpeed1.Visible = False
        '
        'optSpeed0
        '
        Me.optSpeed0.AutoSize = True
        Me.optSpeed0.Location = New System.Drawing.Point(6, 47)
        Me.optSpeed0.Name = "optSpeed0"
        Me.optSpeed0.Size = New System.Drawing.Size(78, 17)
        Me.optSpeed0.TabIndex = 35
        Me.optSpeed0.TabStop = True
        Me.optSpeed0.Tag = "148"
        Me.optSpeed0.Text = "Open Loop"
        Me.optSpeed0.UseVisualStyleBackColor = True
        Me.optSpeed0.Visible = False
        '
        'lblFreq
        '
        Me.lblFreq.AutoSize = True
        Me.lblFreq.BackColor = System.Drawing.SystemColors.Control
        Me.lblFreq.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFreq.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFreq.Location = New System.Drawing.Point(84, 24)
        Me.lblFreq.Name = "lblFreq"
        Me.lblFreq.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFreq.Size = New System.Drawing.Size(38, 13)
        Me.lblFreq.TabIndex = 32
        Me.lblFreq.Tag = "16"
        Me.lblFreq.Text = "Speed"
        Me.lblFreq.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSpeedUnit2
        '
        Me.lblSpeedUnit2.AutoSize = True
        Me.lblSpeedUnit2.BackColor = System.Drawing.SystemColors.Control
        Me.lblSpeedUnit2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSpeedUnit2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSpeedUnit2.Location = New System.Drawing.Point(174, 24)
        Me.lblSpeedUnit2.Name = "lblSpeedUnit2"
        Me.lblSpeedUnit2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSpeedUnit2.Size = New System.Drawing.Size(25, 13)
        Me.lblSpeedUnit2.TabIndex = 34
        Me.lblSpeedUnit2.Tag = ""
        Me.lblSpeedUnit2.Text = "m/s"
        Me.lblSpeedUnit2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSpeed
        '
        Me.txtSpeed.AcceptsReturn = True
        Me.txtSpeed.BackColor = System.Drawing.SystemColors.Window
        Me.txtSpeed.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSpeed.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSpeed.ForeColor = System.Drawing.Color.Red
        Me.txtSpeed.Location = New System.Drawing.Point(125, 19)
        Me.txtSpeed.MaxLength = 0
        Me.txtSpeed.Name = "txtSpeed"
        Me.txtSpeed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSpeed.Size = New System.Drawing.Size(44, 22)
        Me.txtSpeed.TabIndex = 33
        Me.txtSpeed.Text = "0"
        Me.txtSpeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'fraPeakValues
        '
        Me.fraPeakValues.BackColor = System.Drawing.Color.LightGray
        Me.fraPeakValues.Controls.Add(Me.lblForceUnit2)
        Me.fraPeakValues.Controls.Add(Me.lblForceUnit1)
        Me.fraPeakValues.Controls.Add(Me.lblSpeedUnit)
        Me.fraPeakValues.Controls.Add(Me.Label7)
        Me.fraPeakValues.Controls.Add(Me.txtPeakSpeed)
        Me.fraPeakValues.Controls.Add(Me.Label6)
        Me.fraPeakValues.Controls.Add(Me.txtPeakRecoil)
        Me.fraPeakValues.Controls.Add(Me.Label5)
        Me.fraPeakValues.Controls.Add(Me.txtPeakCompresion)
        Me.fraPeakValues.Controls.Add(Me.Label3)
        Me.fraPeakValues.Controls.Add(Me.txtPeakRPM)
        Me.fraPeakValues.Location = New System.Drawing.Point(582, 8)
        Me.fraPeakValues.Name = "fraPeakValues"
        Me.fraPeakValues.Size = New System.Drawing.Size(129, 251)
        Me.fraPeakValues.TabIndex = 36
        Me.fraPeakValues.TabStop = False
        Me.fraPeakValues.Tag = "149"
        Me.fraPeakValues.Text = "Peak Values"
        '
        'lblForceUnit2
        '
        Me.lblForceUnit2.AutoSize = True
        Me.lblForceUnit2.BackColor = System.Drawing.Color.LightGray
        Me.lblForceUnit2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblForceUnit2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblForceUnit2.Location = New System.Drawing.Point(94, 201)
        Me.lblForceUnit2.Name = "lblForceUnit2"
        Me.lblForceUnit2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblForceUnit2.Size = New System.Drawing.Size(15, 13)
        Me.lblForceUnit2.TabIndex = 49
        Me.lblForceUnit2.Tag = ""
        Me.lblForceUnit2.Text = "N"
        Me.lblForceUnit2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblForceUnit1
        '
        Me.lblForceUnit1.AutoSize = True
        Me.lblForceUnit1.BackColor = System.Drawing.Color.LightGray
        Me.lblForceUnit1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblForceUnit1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblForceUnit1.Location = New System.Drawing.Point(94, 155)
        Me.lblForceUnit1.Name = "lblForceUnit1"
        Me.lblForceUnit1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblForceUnit1.Size = New System.Drawing.Size(15, 13)
        Me.lblForceUnit1.TabIndex = 48
        Me.lblForceUnit1.Tag = ""
        Me.lblForceUnit1.Text = "N"
        Me.lblForceUnit1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSpeedUnit
        '
        Me.lblSpeedUnit.AutoSize = True
        Me.lblSpeedUnit.BackColor = System.Drawing.Color.LightGray
        Me.lblSpeedUnit.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSpeedUnit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSpeedUnit.Location = New System.Drawing.Point(94, 108)
        Me.lblSpeedUnit.Name = "lblSpeedUnit"
        Me.lblSpeedUnit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSpeedUnit.Size = New System.Drawing.Size(25, 13)
        Me.lblSpeedUnit.TabIndex = 47
        Me.lblSpeedUnit.Tag = ""
        Me.lblSpeedUnit.Text = "m/s"
        Me.lblSpeedUnit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.LightGray
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(32, 86)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(38, 13)
        Me.Label7.TabIndex = 46
        Me.Label7.Tag = "16"
        Me.Label7.Text = "Speed"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPeakSpeed
        '
        Me.txtPeakSpeed.AcceptsReturn = True
        Me.txtPeakSpeed.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.txtPeakSpeed.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPeakSpeed.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPeakSpeed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtPeakSpeed.Location = New System.Drawing.Point(35, 103)
        Me.txtPeakSpeed.MaxLength = 0
        Me.txtPeakSpeed.Name = "txtPeakSpeed"
        Me.txtPeakSpeed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPeakSpeed.Size = New System.Drawing.Size(56, 22)
        Me.txtPeakSpeed.TabIndex = 45
        Me.txtPeakSpeed.Text = "0"
        Me.txtPeakSpeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.LightGray
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(32, 133)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(51, 13)
        Me.Label6.TabIndex = 43
        Me.Label6.Tag = "143"
        Me.Label6.Text = "Rebound"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPeakRecoil
        '
        Me.txtPeakRecoil.AcceptsReturn = True
        Me.txtPeakRecoil.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.txtPeakRecoil.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPeakRecoil.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPeakRecoil.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtPeakRecoil.Location = New System.Drawing.Point(35, 150)
        Me.txtPeakRecoil.MaxLength = 0
        Me.txtPeakRecoil.Name = "txtPeakRecoil"
        Me.txtPeakRecoil.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPeakRecoil.Size = New System.Drawing.Size(56, 22)
        Me.txtPeakRecoil.TabIndex = 42
        Me.txtPeakRecoil.Text = "0"
        Me.txtPeakRecoil.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.LightGray
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(32, 179)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(67, 13)
        Me.Label5.TabIndex = 41
        Me.Label5.Tag = "144"
        Me.Label5.Text = "Compression"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPeakCompresion
        '
        Me.txtPeakCompresion.AcceptsReturn = True
        Me.txtPeakCompresion.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.txtPeakCompresion.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPeakCompresion.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPeakCompresion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtPeakCompresion.Location = New System.Drawing.Point(35, 196)
        Me.txtPeakCompresion.MaxLength = 0
        Me.txtPeakCompresion.Name = "txtPeakCompresion"
        Me.txtPeakCompresion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPeakCompresion.Size = New System.Drawing.Size(56, 22)
        Me.txtPeakCompresion.TabIndex = 40
        Me.txtPeakCompresion.Text = "0"
        Me.txtPeakCompresion.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.LightGray
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(32, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(31, 13)
        Me.Label3.TabIndex = 39
        Me.Label3.Tag = ""
        Me.Label3.Text = "RPM"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPeakRPM
        '
        Me.txtPeakRPM.AcceptsReturn = True
        Me.txtPeakRPM.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.txtPeakRPM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPeakRPM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPeakRPM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtPeakRPM.Location = New System.Drawing.Point(35, 56)
        Me.txtPeakRPM.MaxLength = 0
        Me.txtPeakRPM.Name = "txtPeakRPM"
        Me.txtPeakRPM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPeakRPM.Size = New System.Drawing.Size(56, 22)
        Me.txtPeakRPM.TabIndex = 38
        Me.txtPeakRPM.Text = "0"
        Me.txtPeakRPM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAngle
        '
        Me.txtAngle.AcceptsReturn = True
        Me.txtAngle.BackColor = System.Drawing.SystemColors.Window
        Me.txtAngle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAngle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAngle.Location = New System.Drawing.Point(456, 448)
        Me.txtAngle.MaxLength = 0
        Me.txtAngle.Name = "txtAngle"
        Me.txtAngle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAngle.Size = New System.Drawing.Size(39, 20)
        Me.txtAngle.TabIndex = 3
        Me.txtAngle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAngle.Visible = False
        '
        'cmbPosition
        '
        Me.cmbPosition.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPosition.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPosition.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPosition.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPosition.Location = New System.Drawing.Point(365, 421)
        Me.cmbPosition.Name = "cmbPosition"
        Me.cmbPosition.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPosition.Size = New System.Drawing.Size(47, 21)
        Me.cmbPosition.TabIndex = 1
        Me.cmbPosition.Visible = False
        '
        'txtStroke
        '
        Me.txtStroke.AcceptsReturn = True
        Me.txtStroke.BackColor = System.Drawing.SystemColors.Window
        Me.txtStroke.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStroke.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStroke.Location = New System.Drawing.Point(365, 448)
        Me.txtStroke.MaxLength = 0
        Me.txtStroke.Name = "txtStroke"
        Me.txtStroke.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStroke.Size = New System.Drawing.Size(44, 20)
        Me.txtStroke.TabIndex = 2
        Me.txtStroke.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtStroke.Visible = False
        '
        'relRPM
        '
        Me.relRPM.BackgroundImage = CType(resources.GetObject("relRPM.BackgroundImage"), System.Drawing.Image)
        Me.relRPM.Caption = Nothing
        Me.relRPM.Location = New System.Drawing.Point(325, 8)
        Me.relRPM.Max = 500.0!
        Me.relRPM.Name = "relRPM"
        Me.relRPM.Size = New System.Drawing.Size(252, 218)
        Me.relRPM.TabIndex = 38
        Me.relRPM.Texto0 = "RPM"
        Me.relRPM.Texto1 = "Force"
        Me.relRPM.Value = "0"
        Me.relRPM.Value1 = Nothing
        '
        'frmData
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(715, 499)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.fraTestSequence)
        Me.Controls.Add(Me.cmbPosition)
        Me.Controls.Add(Me.txtStroke)
        Me.Controls.Add(Me.txtAngle)
        Me.Controls.Add(Me.relRPM)
        Me.Controls.Add(Me.fraPeakValues)
        Me.Controls.Add(Me.btnZero)
        Me.Controls.Add(Me.lblTempUnits)
        Me.Controls.Add(Me.txtTemp)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdEmpezar)
        Me.Controls.Add(Me.fraTestData)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MaximizeBox = False
        Me.Name = "frmData"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "98"
        Me.Text = "Data"
        Me.fraTestData.ResumeLayout(False)
        Me.fraTestData.PerformLayout()
        CType(Me.grdFeatures, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.iconSpringInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraTestSequence.ResumeLayout(False)
        CType(Me.grd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.fraPeakValues.ResumeLayout(False)
        Me.fraPeakValues.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
