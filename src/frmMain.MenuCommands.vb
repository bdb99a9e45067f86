' Runs the main window of a test-recording program. On load it reads settings, language and units,
' opens the port, builds the results grid and redraws the charts. On close it sends an exit
' command and saves window and settings. Menus and shortcuts all lead to a few routines:
' BotonPulsado starts a test through the setup dialog and a modal running dialog, and FinalEnsayo
' stops the machine, fills the finished test's row and redraws. Grid row i is the test at ensayos
' item i+1 and at index i of the spring arrays, so removals must update all of them together, with
' cargando set while rows change.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Creates one shared form on first use and again whenever the previous one was disposed;
	''' m_InitializingDefInstance is raised only around the constructor call.
	''' </summary>
	Public Shared Property DefInstance() As frmMain
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmMain()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmMain)
			m_vb6FormDefInstance = Value
		End Set
	End Property
	
	Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ChDir(CurDir)
        appdir = System.Windows.Forms.Application.StartupPath
        mnImportExcel.Visible = False
		
		' Set one second ahead: BotonPulsado ignores presses before ultimo_ensayo + 0.4, so no
		' test can start for about 1.4 s after loading.
		ultimo_ensayo = VB.Timer + 1
		cargando = True
		
		RegisterExtension()
		CargarINIspeed_data()
		LoadConfig()
		LoadLanguage()
		ChangeLanguage(Me)
		' Units are set before LoadGrid builds column headers that append the unit strings;
		' mnConfiguracion_Click repeats the same order of language, units, then grid.
		SetUnitConstants()
		Cambiar_dir(ruta)
		ButtonsLanguage()
		LoadWindow(Me)
		
		OpenPort(puerto, False)
        ExtComms.ECOMMS_Init()
		
		LoadGrid()
		CargarValores()
		
		' With passwords enabled the session starts at operator level, otherwise at administrator
		' level; UpdateMenusAfterPasswordChange then applies that level to the menus.
		If passEnabled Then
			user = P_USER.OPE
		Else
			user = P_USER.ADM
		End If
		UpdateMenusAfterPasswordChange()
		
		
		cargando = False
		
		' Quotes are stripped so a path with spaces, passed quoted on the command line, loads as
		' one file name.
		If Command() <> "" Then
			CargarEnsayo(Replace(Command(), """", ""))
		End If
		
		Reset_Zoom()
		
		ReDrawAll()
		LoadSpeedCombo()
	End Sub
	
	Private Sub ReDrawAll()
		
		' Each option check box is enabled only in the plot modes listed for it; FVT and FPT
		' disable all three.
		chkSpring.Enabled = modo = mode.FP
		chkWidth.Enabled = modo = mode.FVP Or modo = mode.FV
		chkAverage.Enabled = modo = mode.FP Or modo = mode.FVP Or modo = mode.FV
		
		' Both pens are always created together below, so checking pv alone is enough before
		' disposing both; the pens are rebuilt on every call to pick up changed colours.
		If pv IsNot Nothing Then pv.Dispose() : py.Dispose()
		pv = New System.Drawing.Pen(ColorTranslator.FromOle(dotlines_color))
		py = New System.Drawing.Pen(ColorTranslator.FromOle(temp_color))
		
		DrawAll(Nothing, False, -1)
		DrawAll(Nothing, True, -1)
		' This clears cargando for any caller that set it before redrawing.
		cargando = False
	End Sub
	
	Private Sub ButtonsLanguage()
		
		ToolTip1.SetToolTip(cmdMenu_0, msg(23))
		ToolTip1.SetToolTip(cmdMenu_1, msg(24))
		ToolTip1.SetToolTip(cmdMenu_2, msg(26))
		ToolTip1.SetToolTip(cmdMenu_3, msg(25))
		ToolTip1.SetToolTip(cmdMenu_4, msg(34))
		ToolTip1.SetToolTip(cmdMenu_5, msg(44))
		ToolTip1.SetToolTip(cmdMenu_6, msg(45))
		ToolTip1.SetToolTip(cmdConf, msg(47))
		ToolTip1.SetToolTip(cmdLoadCell, msg(137))
		ToolTip1.SetToolTip(cmdMenu_9, msg(55))
		
	End Sub
	
	''' <summary>
	''' Existing columns only get their header text refreshed, so calling LoadGrid again after a
	''' language change keeps their width and visibility. A new column takes its width from the
	''' saved "columns" setting under its name, defaulting to ancho, and a width of 10 or less hides
	''' it. For example, "direction" passes 0, so it stays hidden unless a width above 10 was saved,
	''' while "k" starts 50 wide.
	''' </summary>
	Private Sub AddColumn(ByVal nombre As String, ByVal texto As String, ByVal ancho As Integer, Optional ByVal left As Boolean = False, Optional ByVal noeditable As Boolean = False)
		If grd.Columns.Contains(nombre) Then
			grd.Columns.Item(nombre).HeaderText = texto
		Else
			grd.Columns.Add(nombre, texto)
			With grd.Columns.Item(nombre)
				If noeditable Then
					.ReadOnly = True
					' Read-only columns get a grey background so they look different from the
					' editable name, comment, K and spring columns.
					.CellTemplate.Style.BackColor = System.Drawing.Color.LightGray
				End If
				
				If left Then
					.CellTemplate.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
				Else
					.CellTemplate.Style.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
				End If
				
				Dim tamaño As Integer = GetSetting(app_name, "columns", .Name, ancho)
				If tamaño > 10 Then
					.Width = tamaño
				Else
					.Visible = False
				End If
			End With
		End If
	End Sub
	
	Private Sub LoadGrid()
		
		mnArchivo.Text = msg(22)
		mnNuevo.Text = msg(23)
		mnAbrir.Text = msg(24)
		mnDir.Text = msg(25)
		mnGuardarComo.Text = msg(26)
		mnExportExcel.Text = msg(155)
		mnExportSpeed.Text = msg(156)
		mnPreview.Text = msg(28)
		mnImprimir.Text = msg(29)
		mnSalir.Text = msg(30)
		mnEnsayo.Text = msg(31)
		mnRun.Text = msg(34)
		mnQuitar.Text = msg(2)
		mnBorrar.Text = msg(41)
		mnOpciones.Text = msg(42)
		mnConfiguracion.Text = msg(47)
		
		mnLoadCell.Text = msg(137)
		
		mnAyuda.Text = msg(54)
		mnAcerca.Text = msg(55)
		
		mnPass.Text = msg(171)
		
		' The check-box column is created before any AddColumn call, so Item(0) finds it when the
		' grid starts with no columns.
		If grd.Columns.Contains("view") Then
			grd.Columns.Item("view").HeaderText = msg(46)
		Else
			grd.Columns.Add(New System.Windows.Forms.DataGridViewColumn(New System.Windows.Forms.DataGridViewCheckBoxCell))
			With grd.Columns.Item(0)
				.Name = "view"
				.HeaderText = msg(46)
				.Width = 20
				' Rows with no value in this cell show as unchecked.
				.CellTemplate.Style.NullValue = False
			End With
		End If
		
		AddColumn("name", msg(14), 140, True)
		AddColumn("coment", msg(10), 200, True)
		AddColumn("Vmax", msg(19) & " (" & str_pos & "/s)", 70, False, True)
		AddColumn("Ften", msg(143) & " (" & str_force & ")", 70, False, True)
		AddColumn("Fcom", msg(114) & " (" & str_force & ")", 70, False, True)
		AddColumn("Tmax", msg(76) & " (" & str_temp & ")", 70, False, True)
		AddColumn("date", msg(4), 150, False, True)
		AddColumn("Time", msg(18) & " (s)", 50, False, True)
		AddColumn("sensor_length", msg(8), 50, False, True)
		AddColumn("k", "K", 50, False, False)
		AddColumn("type", msg(11), 50, False, True)
		AddColumn("length", msg(32), 50, False, True)
		AddColumn("channels", msg(48), 50, False, True)
		AddColumn("multi", "Multi-test", 50, True, True)
		AddColumn("direction", "Direction", 0, True, True)
		AddColumn("spring_offset", "Spring Offset (" & str_force & ")", 0, False, False)
		AddColumn("spring_slope", "Spring Constant (" & str_spring & ")", 0, False, False)
		AddColumn("changed", "Changed", 0, True, True)
		AddColumn("maximos", "Maximum", 0, False, True)
		AddColumn("Lmax", "Max Position", 50, False, True)
		AddColumn("Lmin", "Min Position", 50, False, True)
		AddColumn("center", "Center Position", 50, False, True)
		
		ToolTip1.SetToolTip(optX_FP, msg(101))
		ToolTip1.SetToolTip(optX_FVP, msg(103))
		ToolTip1.SetToolTip(optX_FV, msg(104))
		ToolTip1.SetToolTip(optX_FVT, msg(106))
		ToolTip1.SetToolTip(optX_FPT, msg(105))
		
		ToolTip1.SetToolTip(chkAverage, msg(150))
		ToolTip1.SetToolTip(chkAverageLoops, msg(154))
		ToolTip1.SetToolTip(chkWidth, msg(151))
		ToolTip1.SetToolTip(chkThermocouple, msg(152))
		ToolTip1.SetToolTip(chkSpring, msg(153))
		
		grd.AllowUserToOrderColumns = False
		' The Delete key runs Test > Delete (grd_KeyDown), so the grid does not delete rows itself.
		grd.AllowUserToDeleteRows = False
		
		
		Dim i As Integer
		' Sorting is turned off because a row's index is used as the test's index into ensayos and
		' the spring arrays.
		For i = 0 To grd.Columns.Count - 1
			grd.Columns.Item(i).SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		Next i
		
	End Sub
	
	''' <summary>
	''' Runs while the window still exists: the exit command goes out before the connection is
	''' closed, then window layout and settings are saved.
	''' </summary>
	Private Sub frmMain_Closing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Me.Closing
		SendCommand(COMMANDS.SALIR, 0)
		commsDLL.COMM_Close_Connection()
		SaveWindow(Me)
		SaveConfig()
		
		' Guardar la configuración
		ExtComms.ECOMM_Save_Config()
	End Sub
	
	Private Sub frmMain_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
		
		Try
			' Runs after Closing has closed the connection, so any failure of this output is
			' ignored and shutdown goes on.
			commsDLL.COMM_Output("S")
		Catch ex As Exception
			
		End Try
		StopMachine()
		' The setup dialog is only ever hidden. Left to Mono's finalizer it would be disposed
		' after this window is gone, and detaching it from this window then throws.
		frmData.DefInstance.Dispose()
		
	End Sub
	
	Public Sub mnAcerca_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnAcerca.Click
		frmAcerca.DefInstance.ShowDialog()
	End Sub
	
	Public Sub mnBorrar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnBorrar.Click
		
		' Deletes the current test's file, named from its name cell plus ".shkx" in the current
		' directory; errors such as a file never saved are ignored, and the row is then removed
		' through mnQuitar_Click.
		If total_tests = 0 Then Exit Sub
		
		
		If MsgBox(msg(49), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
		On Error Resume Next
		Kill(grd.CurrentRow.Cells("name").Value & ".shkx")
		On Error GoTo 0
		
		Call mnQuitar_Click(mnQuitar, New System.EventArgs())
	End Sub
	
	Public Sub mnGuardarComo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnGuardarComo.Click
		
		If ensayos.Count = 0 Then Exit Sub
		
		Dim nombre As String
		Dim com As Short
		
		Dim diag As New System.Windows.Forms.SaveFileDialog
		
		With diag
			current_test = grd.CurrentRow.Index
			' The dialog offers the current test's name; only the bare name chosen is kept, so the
			' grid row gets a new name before SaveTestFile writes it.
			.FileName = grd.CurrentRow.Cells("name").Value
			.DefaultExt = "*.shkx"
			.Title = msg(26)
			.Filter = msg(40)
			
			' A dialog error, a cancel or an empty name all end the command without changes.
			On Error Resume Next
			If .ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
			If Err.Number Then Exit Sub
			If .FileName = "" Then Exit Sub
			On Error GoTo 0
			' Strips the folder part: "/data/run/a.shkx" becomes "\data\run\a.shkx", each pass
			' drops everything up to the first backslash, leaving "a.shkx", and the extension test
			' below leaves "a".
			nombre = Replace(.FileName, "/", "\")
			While InStr(nombre, "\")
				com = InStr(nombre, "\")
				nombre = Mid(nombre, com + 1)
			End While
			If LCase(Mid(nombre, Len(nombre) - 4, 5)) = ".shkx" Then
				nombre = Mid(nombre, 1, Len(nombre) - 5)
			End If
			
			grd.Item("name", current_test).Value = nombre
			grd.Item("name", current_test).Tag = Nothing
			SaveTestFile()
			
		End With
	End Sub
	
	Public Sub mnQuitar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnQuitar.Click
		
		If total_tests = 0 Then
			Exit Sub
		End If
		
		' Removing the only test goes through mnNuevo_Click, which asks about unsaved changes and
		' also clears the sample buffers.
		If total_tests = 1 Then
			Call mnNuevo_Click(mnNuevo, New System.EventArgs())
			Exit Sub
		End If
		
		
		current_test = grd.CurrentRow.Index
		Call Remove_Test()
		
	End Sub
	
	Private Sub Remove_Test()
		
		' Keeps the index inside the grid when the selection is past the last test.
		If current_test >= total_tests Then current_test = total_tests - 1
		
		' As in RemoveAll, so the edit Mono ends on the removed row does not save it again.
		cargando = True
		grd.Rows.RemoveAt(current_test)
		cargando = False
		' ensayos is 1-based, so grid row current_test is collection item current_test + 1.
		ensayos.Remove(current_test + 1)
		' Shifts later spring values down one place; with UBound 9 and current_test 1, elements 2
		' to 9 move to 1 to 8 and element 9 keeps its old value.
		Array.Copy(spring_offsets, current_test + 1, spring_offsets, current_test, UBound(spring_offsets) - current_test)
		Array.Copy(spring_slopes, current_test + 1, spring_slopes, current_test, UBound(spring_slopes) - current_test)
		total_tests = ensayos.Count
		' After removing the last row the selection moves to the new last row, or -1 when none
		' remain.
		If current_test >= total_tests Then current_test = total_tests - 1
		
		cambiar_colores()
		
		ReDrawAll()
	End Sub
	
	Public Sub mnConfiguracion_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnConfiguracion.Click
		
		frmConfiguracion_ = New frmConfiguracion
		
		' Recording runs only while the configuration dialog is open; afterwards scales, language,
		' units, grid and values are rebuilt, since any of them may have changed.
		commsDLL.COMM_Start_Record()
		frmConfiguracion_.ShowDialog()
		frmConfiguracion_ = Nothing
		commsDLL.COMM_Stop_Record()
		
		SetDataScales()
		SaveConfig()
		
		LoadLanguage()
		ChangeLanguage(Me)
		ButtonsLanguage()
		SetUnitConstants()
		LoadGrid()
		
		CargarValores()
		
		ReDrawAll()
	End Sub
	
	Public Sub mnDir_Popup(ByVal eventSender As Object, ByVal eventArgs As EventArgs)
		mnDir_Click(eventSender, eventArgs)
	End Sub
	
	Public Sub mnDir_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnDir.Click
		
		Dim dialog As System.Windows.Forms.FolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog
		dialog.SelectedPath = ruta
		
		Select Case dialog.ShowDialog()
			' Cancel or Abort leaves the working directory unchanged.
			Case System.Windows.Forms.DialogResult.Cancel, System.Windows.Forms.DialogResult.Abort
			Case Else
				Cambiar_dir(dialog.SelectedPath)
		End Select
		
		
	End Sub
	
	Private Sub frmMain_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		
		' Keys are ignored while the window is loading or rebuilding the grid.
		If cargando Then Exit Sub
		
		Select Case eventArgs.KeyCode
			Case System.Windows.Forms.Keys.F11
				mnPreview_Click(eventSender, eventArgs)
				
			Case System.Windows.Forms.Keys.F12
				mnImprimir_Click(eventSender, eventArgs)
				
			Case System.Windows.Forms.Keys.F9
				Call ReDrawAll()
				
			Case System.Windows.Forms.Keys.Add, System.Windows.Forms.Keys.Next, System.Windows.Forms.Keys.Oemplus
				zoom_mas()
				
			Case System.Windows.Forms.Keys.Subtract, System.Windows.Forms.Keys.Prior, System.Windows.Forms.Keys.OemMinus
				zoom_menos()
				
			Case System.Windows.Forms.Keys.F5
				Call mnRun_Click(mnRun, New System.EventArgs())
				
			Case System.Windows.Forms.Keys.Escape
				
				If running Then
					'El usuario ha pulsado ESCAPE durante el ensayo... terminarlo.
					Call FinalEnsayo()
					
				Else
					If MsgBox(msg(50), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, app_name) = MsgBoxResult.Yes Then Close()
				End If
				
				
				
			Case System.Windows.Forms.Keys.Enter
				' Enter is turned into Tab so it moves focus to the next control.
				SendKeys.Send(vbTab)
				
			Case System.Windows.Forms.Keys.Z
				
				' Ctrl+Shift+Z advances target_pos by one; Ctrl+Z resets it to 1 and switches
				' ver_puntos between 0 and 1.
				If eventArgs.Control Then
					
					If eventArgs.Shift Then
						target_pos = target_pos + 1
					Else
						target_pos = 1
						ver_puntos = ver_puntos + 1
						If ver_puntos > 1 Then
							ver_puntos = 0
						End If
					End If
					
					Call ReDrawAll()
				End If
				
			Case System.Windows.Forms.Keys.M
				
				If eventArgs.Control Then
					
					' Ctrl+M switches test_delay between 0 and 0.006.
					If test_delay > 0 Then
						test_delay = 0
					Else
						test_delay = 0.006
					End If
					
					Call ReDrawAll()
				End If
				
		End Select
	End Sub
	
	Public Sub mnRun_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnRun.Click
		
		BotonPulsado()
		
	End Sub
	
	Public Sub BotonPulsado()
		
		' Presses within 0.4 s of the last start or stop are ignored, so a double click cannot
		' start and at once stop a test.
		If VB.Timer < ultimo_ensayo + 0.4 Then Exit Sub
		ultimo_ensayo = VB.Timer
		
		' The no-connection warning appears once per session; the flag is set before the question,
		' so answering No blocks only this press.
		If conectado = 0 And Not no_connection_warned Then
			no_connection_warned = True
			If MsgBox(msg(43), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
		End If
		
		If running = False Then
			With frmData.DefInstance
				
				' When the setup dialog is already open, the press is handed to its Empezar
				' routine instead of starting a test here.
				If .Visible Then
					Call .Empezar()
				Else
					Call .ShowDialog()
					' Mono enables this window again only when a dialog closes, and this one is hidden.
					Me.Enabled = True
					
					' The setup dialog sets abortar when the user cancels, and then no test is
					' created.
					If .abortar Then Exit Sub
					
					running = True
					
					' In single-test mode all earlier tests are removed before the new one is
					' added.
					If single_test Then
						Call RemoveAll()
					End If
					
					Call añadirEnsayo(test_Name)
					test_sensor_length = sensor_length
					
					Call StartTestProcess(False)
					current_loop = 0
					Call NextFileName()
					
					' The debounce is restarted here, so it counts from the real start rather than
					' from opening the setup dialog.
					ultimo_ensayo = VB.Timer
					estado.Panels(2).Text = msg(96)
					
					If serie Then
						Try
							commsDLL.COMM_Output("R")
						Catch ex As Exception
							' The machine did not start: the test ends here, as if stopped at once.
							MsgBox(ex.Message, MsgBoxStyle.Exclamation)
							Call FinalEnsayo()
							Exit Sub
						End Try
					End If
					
					
					frmRunning_ = New frmRunning
					' The running dialog is modal, so this call returns only when the test ends or
					' the dialog is closed; FinalEnsayo then finishes the test.
					frmRunning_.ShowDialog()
					
					Call FinalEnsayo()
					
				End If
			End With
			
		Else
			Call FinalEnsayo()
		End If
	End Sub
	
	Private Sub RemoveAll()
		total_tests = 0
		
		cargando = True
		' Removes the first collection item and first grid row in step, so both stay aligned until
		' empty.
		Do While ensayos.Count > 0
			ensayos.Remove(1)
			grd.Rows.RemoveAt(0)
		Loop
		
		cargando = False
		
		
		ReDrawAll()
	End Sub
	
	Private Sub FinalEnsayo()
		
		' Closing the running dialog lets the ShowDialog call in BotonPulsado return.
		If frmRunning_ IsNot Nothing Then frmRunning_.Close()
		
		StopMachine()
		
		commsDLL.COMM_Stop_Record()
		
		If serie Then
			Try
				commsDLL.COMM_Output("S")
			Catch ex As Exception
			End Try
		End If
		
		running = False
		
		' Chequeos para saber bien si es un ensayo o una simple muestra.
		If current_test < 0 Then
			Exit Sub
		End If
		
		estado.Panels(2).Text = msg(51)
		
		EndTestProcess()
		nombre_antiguo = ""
		' The finished test is taken to be the last row.
		current_test = total_tests - 1
		
		test_length = counter
		AnalizarMaxMinTest()
		' Fills the row from the run: duration, sample count, the "*" changed mark, spring fit in
		' user units and position range, then stores it in the collection.
		With (grd.Rows.Item(current_test))
			.Cells.Item("Time").Value = myFormat(tiempo, 2)
			.Cells.Item("length").Value = counter
			.Cells.Item("changed").Value = "*"
			
			.Cells.Item("spring_offset").Value = Str(ToUserUnits(test_spring_offset, UT.FORCE))
			.Cells.Item("spring_slope").Value = Str(ToUserUnits(test_spring_slope, UT.SLOPE))
			
			.Cells.Item("Lmax").Value = Str(max_position)
			.Cells.Item("Lmin").Value = Str(min_position)
			
		End With
		
		Call Update_Test_at_Collection()
		
		Call CargarValores()
		
		
		
		Call Reset_Zoom()
		Call ReDrawAll()
		
		' With autosave on, the finished test is written at once.
		If autosave Then Call SaveTestFile()
		
		Call StopMachine()
		
	End Sub
	
	Private Sub mnGuardar_Click()
		
		SaveTestFile()
		
	End Sub
	
	Public Sub mnImprimir_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnImprimir.Click
		
		Dim frmImpresora_ As New frmImpresora
		
		' Prints directly without showing the preview form; the charts are redrawn afterwards.
		frmImpresora_.imprimir()
		
		frmImpresora_ = Nothing
		
		Call ReDrawAll()
	End Sub
	
	Public Sub mnAbrir_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnAbrir.Click
		
		Dim diag As New System.Windows.Forms.OpenFileDialog
		
		With diag
			.FileName = ""
			.DefaultExt = "*.shkx"
			.Title = msg(56)
			.Filter = msg(40)
			.Multiselect = True
			
			' A dialog error jumps to Salir; a cancel leaves FileName empty, and every selected
			' file goes to CargarGrupo.
			On Error GoTo Salir
			.ShowDialog()
			On Error GoTo 0
			
			If .FileName = "" Then Exit Sub
			
			Call CargarGrupo(.FileNames)
		End With
		
Salir:
		Exit Sub
		
	End Sub
	
	Public Sub mnNuevo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnNuevo.Click
		
		' ComprobarCambios returning False, such as when the user declines to discard changes,
		' leaves everything as it was.
		If Not ComprobarCambios(-1) Then Exit Sub
		
		Do While ensayos.Count > 0
			ensayos.Remove(1)
		Loop
		
		' ReDim bounds are inclusive, so canal gets maxLengthTime * SAMPLES_PER_SECOND + 1 rows of
		' three columns.
		ReDim canal(maxLengthTime * SAMPLES_PER_SECOND, 2)
		ReDim averages(average_interp, 2)
		
		total_tests = 0
		
		cargando = True
		
		grd.Rows.Clear()
		
		cargando = False
		Call Reset_Zoom()
		
		Call ReDrawAll()
	End Sub
	
	Public Sub mnPreview_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnPreview.Click
		Dim frm As New frmImpresora
		
		frm.ShowDialog()
		frm = Nothing
		
		Call ReDrawAll()
	End Sub
	
	Public Sub mnSalir_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnSalir.Click
		Close()
	End Sub
	
	Private Sub ActualizaImgConexion(ByRef activado As Short)
		' Only 1 means connected; panel 3 copies the icon from panel 4 or 5. Turning tmrRun off
		' and on restarts its interval from now.
		If activado = 1 Then
			estado.Panels(3).Icon = estado.Panels(4).Icon
			estado.Panels(3).Text = msg(61)
			tmrRun.Enabled = False
			tmrRun.Enabled = True
		Else
			estado.Panels(3).Icon = estado.Panels(5).Icon
			estado.Panels(3).Text = msg(62)
		End If
	End Sub
	
	
	''' <summary>
	''' Turns data ranges into pixels per unit and grid steps for the current plot mode. Each scale
	''' leaves a 10% margin: in FP mode with ax 500 and MAX_POS 50, scaleX is 500 / 50 * 0.9 = 9.
	''' Force is kept between 5 and 1000000, so MAX_FORCE 2 becomes 5 and, with ay 400 and zoom 2,
	''' scale_cell is 400 / 5 * 0.9 * 2 = 144.
	''' </summary>
	Public Sub CalcScales()
		
		Dim tempSpeed As Single
		Dim s_temp As String
		
		' With averaging on and no position range yet, the scales keep their previous values.
		If MAX_POS = 0 And Average Then Exit Sub
		
		If tiempo > MAX_SEC Then MAX_SEC = tiempo
		
		If modo = mode.FP Then
			If MAX_POS < 0.001 Then MAX_POS = 0.001
			scaleX = ax / MAX_POS
			stepX = CalcStep(MAX_POS)
		End If
		
		If MAX_SEC < 0.1 Then MAX_SEC = 0.1
		
		If modo = mode.FPT Or modo = mode.FVT Then
			scaleX = ax / MAX_SEC * zoom
			stepX = CalcStep(MAX_SEC / zoom)
		End If
		
		If MAX_SPEED < 0.1 Then MAX_SPEED = 0.1
		
		If modo = mode.FVP Or modo = mode.FV Or modo = mode.PFV Then
			scaleX = ax / MAX_SPEED
			stepX = CalcStep(MAX_SPEED)
			' With stretch on, the first ";"-separated field of cadena_maxspeed replaces MAX_SPEED
			' for the X scale when it is positive.
			If grd.Rows.Count > 0 And stretch Then
				s_temp = cadena_maxspeed
				tempSpeed = Val(parse(s_temp, ";"))
				If tempSpeed > 0 Then
					scaleX = ax / tempSpeed
				End If
			End If
		End If
		
		scaleX = scaleX * 0.9
		
		' Printing doubles the X grid step.
		If imprimiendo Then stepX = stepX * 2
		
		If MAX_FORCE < 5 Then
			MAX_FORCE = 5
		ElseIf MAX_FORCE > 1000000 Then 
			MAX_FORCE = 1000000
		End If
		
		scale_cell = ay / MAX_FORCE * 0.9
		step_cell = CalcStep(MAX_FORCE / zoom)
		
		If MAX_TEMP < 50 Then MAX_TEMP = 50
		scale_temp = ay / MAX_TEMP * 0.9
		step_temp = CalcStep(MAX_TEMP)
		
		If modo = mode.FPT Then
			If MAX_POS = 0 And Average Then Exit Sub
			If MAX_POS < 0.001 Then MAX_POS = 0.001
			scale_pos = ay / MAX_POS * 0.9
			step_pos = CalcStep(MAX_POS)
		End If
		
		If modo = mode.FVT Then
			If MAX_SPEED < 0.001 Then MAX_SPEED = 0.001
			scale_pos = ay / MAX_SPEED * 0.9
			step_pos = CalcStep(MAX_SPEED)
		End If
		
		scale_cell = scale_cell * zoom
		
	End Sub
	
	Private Function AverageLoops() As Boolean
		
		' Loop averaging applies only in the FVP and FV modes.
		Return chkAverageLoops.Checked And (modo = mode.FVP Or modo = mode.FV)
		
	End Function
	
	Private Function should_I_do_Average() As Boolean
		
		' Averaging never applies in the time-based modes FPT and FVT.
		Return (Average Or AverageLoops()) And modo <> mode.FPT And modo <> mode.FVT
		
	End Function
End Class
