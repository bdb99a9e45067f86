' Declares the main window as a partial Windows Forms class, holding its controls, menus and
' timers as WithEvents fields. The constructor may record the new instance as a shared default
' instance before the controls are built. The Dispose override releases the component container.
' The remaining fields hold the form's working state: unsized arrays, limits, scale and offset
' values, pens and timeouts. The two shared fields that decide the default instance are common to
' every instance of the form.
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
	Public ToolTip1 As System.Windows.Forms.ToolTip
	
	''' <summary>
	''' A Windows Forms timer raises Tick on the UI thread, so its handlers can touch controls
	''' directly. WithEvents lets Handles clauses elsewhere in the class bind to it.
	''' </summary>
	Public WithEvents tmrRun As System.Windows.Forms.Timer
	Public WithEvents fraX As System.Windows.Forms.Panel
	Public WithEvents cmdMenu_4 As System.Windows.Forms.Button
	Public WithEvents cmdMenu_3 As System.Windows.Forms.Button
	Public WithEvents cmdConf As System.Windows.Forms.Button
	Public WithEvents cmdMenu_6 As System.Windows.Forms.Button
	Public WithEvents cmdMenu_5 As System.Windows.Forms.Button
	Public WithEvents cmdMenu_2 As System.Windows.Forms.Button
	Public WithEvents cmdMenu_1 As System.Windows.Forms.Button
	Public WithEvents cmdMenu_0 As System.Windows.Forms.Button
	Public WithEvents _Line1_2 As System.Windows.Forms.Label
	Public WithEvents _Line1_1 As System.Windows.Forms.Label
	Public WithEvents _Line1_0 As System.Windows.Forms.Label
	Public WithEvents fraBotones As System.Windows.Forms.Panel
	Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
	Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
	Friend WithEvents optX_FP As System.Windows.Forms.RadioButton
	Friend WithEvents optX_FVP As System.Windows.Forms.RadioButton
	Friend WithEvents optX_FV As System.Windows.Forms.RadioButton
	Friend WithEvents optX_FPT As System.Windows.Forms.RadioButton
	Friend WithEvents optX_FVT As System.Windows.Forms.RadioButton
#Region "Windows Form Designer generated code "
	''' <summary>
	''' The DebuggerNonUserCode attribute makes the debugger step over this constructor by default.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		' Only the first qualifying instance becomes the default; once the field is set, later
		' instances leave it unchanged.
		If m_vb6FormDefInstance Is Nothing Then
			' When the flag is set, the instance under construction is taken as the default
			' without checking the entry point.
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				' If the assembly has no entry point, EntryPoint is Nothing and reading
				' DeclaringType throws. The empty Catch swallows that exception and leaves no
				' default instance.
				Try 
					'For the start-up form, the first instance created is the default instance.
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						' A form built by any other path, such as a second window opened later,
						' does not reach this assignment unless it is the first instance of the
						' start-up type.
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
		' Components are released only on an explicit Dispose; when Disposing is False, as from a
		' finalizer, only the base cleanup runs.
		If Disposing Then
			' components stays Nothing when the form owns no container-managed components, so the
			' check prevents a null dereference.
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' The base Form cleanup runs in both cases, after the components have been released.
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	
	Friend WithEvents estado As System.Windows.Forms.StatusBar
	Friend WithEvents mnArchivo As System.Windows.Forms.MenuItem
	Friend WithEvents mnu0 As System.Windows.Forms.MenuItem
	Friend WithEvents mnu1 As System.Windows.Forms.MenuItem
	Friend WithEvents mnSalir As System.Windows.Forms.MenuItem
	Friend WithEvents mnEnsayo As System.Windows.Forms.MenuItem
	Friend WithEvents mnQuitar As System.Windows.Forms.MenuItem
	Friend WithEvents mnBorrar As System.Windows.Forms.MenuItem
	Friend WithEvents mnOpciones As System.Windows.Forms.MenuItem
	Friend WithEvents mnAyuda As System.Windows.Forms.MenuItem
	Friend WithEvents StatusBarPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel3 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents StatusBarPanel4 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
	Friend WithEvents mnAuto As System.Windows.Forms.MenuItem
	Friend WithEvents popup As System.Windows.Forms.ContextMenu
	Friend WithEvents MainMenu As System.Windows.Forms.MainMenu
    Friend WithEvents pmRemove As System.Windows.Forms.MenuItem
    Friend WithEvents pmDelete As System.Windows.Forms.MenuItem
    Friend WithEvents panel As System.Windows.Forms.Panel
	Friend WithEvents lblCursor As System.Windows.Forms.Label
	Friend WithEvents mnLoadCell As System.Windows.Forms.MenuItem
	Friend WithEvents cmdMenu_9 As System.Windows.Forms.Button
	Friend WithEvents cmdLoadCell As System.Windows.Forms.Button
	Friend WithEvents StatusBarPanel5 As System.Windows.Forms.StatusBarPanel
	Friend WithEvents StatusBarPanel6 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents chkAverage As System.Windows.Forms.CheckBox
    Friend WithEvents grd As System.Windows.Forms.DataGridView
    Friend WithEvents popup2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents chkWidth As System.Windows.Forms.CheckBox
    Friend WithEvents chkThermocouple As System.Windows.Forms.CheckBox
    Friend WithEvents chkSpring As System.Windows.Forms.CheckBox
    Friend WithEvents mnExportExcel As System.Windows.Forms.MenuItem
    Friend WithEvents chkCompensate As System.Windows.Forms.CheckBox
    Friend WithEvents chkInvert As System.Windows.Forms.CheckBox
    Friend WithEvents chkAverageLoops As System.Windows.Forms.CheckBox
    Friend WithEvents mnExportSpeed As System.Windows.Forms.MenuItem
    Friend WithEvents chkMove As System.Windows.Forms.CheckBox
    Friend WithEvents tmrTCP As System.Windows.Forms.Timer
    Friend WithEvents tmrReadCommData As System.Windows.Forms.Timer
    Friend WithEvents mnImportExcel As System.Windows.Forms.MenuItem
    Friend WithEvents mnPass As System.Windows.Forms.MenuItem
    Friend WithEvents cmdUsers As System.Windows.Forms.Button
    Friend WithEvents optX_PFV As System.Windows.Forms.RadioButton
    Friend WithEvents pmSeparator As System.Windows.Forms.MenuItem
    Friend WithEvents pmSpring As System.Windows.Forms.MenuItem
    Friend WithEvents fraRight As System.Windows.Forms.Panel
#End Region

	''' <summary>
	''' Shared across all instances of the form; holds the instance chosen in the constructor, or
	''' Nothing if none qualified.
	''' </summary>
	Private Shared m_vb6FormDefInstance As frmMain
	''' <summary>
	''' When True, the next instance constructed becomes the default regardless of the entry-point
	''' check. Within this file it is only read, never set.
	''' </summary>
	Private Shared m_InitializingDefInstance As Boolean

	Private simulate As Boolean
	Private cambios As Boolean
	Private Const RECONNECT_CONSTANT As Integer = 3
	Private Const MAX_CHANNELS As Integer = 3
	Public tc_filter As Integer = 500
	Private conectado As Short
	Private target_pos As Short = 1
	Private ruta As String
	Private nombre_antiguo As String
	Private ultimo_ensayo As Single
	Private primero As Boolean
	Private segundo As Boolean
	Private resetDibuja As Boolean
	Private eco As Boolean
	''' <summary>
	''' These arrays are declared without bounds, so each is Nothing until it is sized with ReDim or
	''' assigned.
	''' </summary>
	Private zonas() As Boolean
	Private mPos() As Single
	Private mSpeed() As Single
	Private mForce() As Single
	Private aPos() As Single
	Private aSpeed() As Single
	Private aForce() As Single
	Private vueltas_pos() As Integer
	Private tmp_pos() As Single
	Private spring_offsets() As Single
	Private spring_slopes() As Single
	Private cadena_maxspeed As String
	Private cadena_maxforce As String
	Private cadena_minforce As String
	Private cadena_temp As String
	Private cadena_length As String
	Public Ften As Single
	Public Fcom As Single
	Public maxSec As Single
	Public maxPos As Single
	Public minSpeed As Single
	Public maxSpeed As Single
	Public maxtemp As Single
	Public maxLength As Single
	Public minLength As Single
	Public maxPosForce As Single
	Private pos_max_speed As Integer
	Private pos_min_speed As Integer
	Public MAX_POS As Single
	Public MIN_SPEED As Single
	Public MAX_SPEED As Single
	Public MAX_SEC As Single
	Public MAX_FORCE As Single
	Public MAX_TEMP As Single
	Private ml As Integer = 30
	Private ox As Integer
	Private ax As Integer
	Private stepX As Single
	Private step_pos As Single
	Private step_cell As Single
	Private step_temp As Single
	Private scaleX As Single
	Private scale_min_X As Single
	Private scale_pos As Single
	Private scale_cell As Single
	Private scale_temp As Single
	Private ay As Single
	Private oy As Single
	Private pos As Long
	Private ang_leido As Double
	Private angulo_compensado As Double
	Private tests_max_speeds As Integer
	''' <summary>
	''' zoom starts at 1 and both offsets start at 0.
	''' </summary>
	Private zoom As Single = 1
	Private offsety As Single = 0
	Private offsetx As Single = 0
	Private originY As Integer
	Private originX As Integer
	Private moviendo As Boolean = False
	Private grd_rowindex As Integer
	''' <summary>
	''' pv and py have no pen in their declarations, unlike pa and pr, so they are Nothing until
	''' assigned.
	''' </summary>
	Private pv As System.Drawing.Pen
	''' <summary>
	''' Each pen wraps a GDI object. pa and pr are created once per form instance rather than on
	''' every draw.
	''' </summary>
	Private pa As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Red)
	Private pr As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.Blue)
	Private py As System.Drawing.Pen
	''' <summary>
	''' The value 5000 is within the range of Short, whose maximum is 32767.
	''' </summary>
	Private Const TIMEOUT_VALUE As Short = 5000
	''' <summary>
	''' Declared As Object, the 2000 is stored as a boxed Integer, so any arithmetic or comparison
	''' on it is resolved at run time.
	''' </summary>
	Private connection_timeout As Object = 2000
End Class
