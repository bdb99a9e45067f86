' Writes recorded tests from the grid to .shkx files in the current directory, adds new test rows,
' and loads the form's settings from the application's stored settings. Each file holds a text
' header from Cabecera, a "#" separator, and then the sample arrays kept in ensayos, where test
' row r owns entry r + 1. Cabecera reads grid row current_test and the per-test spring arrays, so
' both save routines fix current_test before calling it. añadirEnsayo grows total_tests,
' current_test, the spring arrays, the grid and ensayos together, seeding each new test from the
' latest values that LoadConfig read. The whole section compiles only when CONFIG is not "AW".
#If CONFIG <> "AW" Then


Imports System.IO
Imports VB = Microsoft.VisualBasic

Partial Friend Class frmMain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Builds the header as key=value lines, each ending in CRLF, from grid row current_test plus
	''' test_max_length, test_min_length and test_center. Line breaks in the comment become "|" so a
	''' multi-line comment cannot split into extra header lines. Str puts a leading space before
	''' non-negative numbers, so a slope of 2.5 is written as "spring_slope= 2.5".
	''' </summary>
	Private Overloads Function Cabecera() As String
		Dim row As DataGridViewRow = grd.Rows(current_test)

		Dim resultado As String

		' The first line has no "=" and comes before all key lines.
		resultado = "ShockAnalyzer V" & fecha_software & vbCrLf

		resultado &= "version=" & version_software & vbCrLf
		resultado &= "name=" & row.Cells("name").Value & vbCrLf
		resultado &= "max_time=" & row.Cells("Time").Value & vbCrLf
		resultado &= "max_speed=" & row.Cells("Vmax").Value & vbCrLf
		resultado &= "Ften=" & row.Cells("Ften").Value & vbCrLf
		resultado &= "Fcom=" & row.Cells("Fcom").Value & vbCrLf
		resultado &= "max_temp=" & row.Cells("Tmax").Value & vbCrLf
		resultado &= "comments=" & Replace(row.Cells("coment").Value, vbCrLf, "|") & vbCrLf
		resultado &= "datetime=" & row.Cells("date").Value & vbCrLf
		resultado &= "k=" & row.Cells("k").Value & vbCrLf
		resultado &= "type=" & row.Cells("type").Value & vbCrLf
		resultado &= "chcount=" & row.Cells("channels").Value & vbCrLf
		resultado &= "multi=" & row.Cells("multi").Value & vbCrLf
		resultado &= "direction=" & row.Cells("direction").Value & vbCrLf
		resultado &= "length=" & row.Cells("length").Value & vbCrLf
		resultado &= "spring_slope=" & Str(spring_slopes(current_test)) & vbCrLf
		resultado &= "spring_offset=" & Str(spring_offsets(current_test)) & vbCrLf
		resultado &= "lmax=" & Str(test_max_length) & vbCrLf
		resultado &= "lmin=" & Str(test_min_length) & vbCrLf
		resultado &= "center=" & Str(test_center) & vbCrLf


		Return resultado


	End Function

	Public Overloads Sub SaveTestFile_MULTI()
		Dim CA As Long
		Dim f As Short
		Dim r As Short


		Dim resultado As String
		Dim attributes As Short
		Dim row As DataGridViewRow
		Dim numero As Integer


		' With no tests nothing is deleted or written.
		If total_tests = 0 Then Exit Sub

		' ensayos is offset by one, so test i lives in ensayos(i + 1).
		ReDim canal(UBound(ensayos(current_test + 1)), 2)
		canal = ensayos(current_test + 1)

		' Files go to the process's current directory; a backslash is appended only when missing,
		' so a root such as "C:\" is left as it is.
		resultado = CurDir()
		If VB.Right(resultado, 1) <> "\" Then resultado = resultado & "\"

		row = grd.Rows(current_test)

		' Dir returns an empty match when the file is absent, so only an existing old file is
		' touched.
		If Dir(resultado & nombre_antiguo & ".shkx") <> "" Then
			attributes = GetAttr(resultado & nombre_antiguo & ".shkx")
			If (attributes And FileAttribute.ReadOnly) Then
				If MsgBox(msg(65), MsgBoxStyle.YesNo Or MsgBoxStyle.Information) = MsgBoxResult.No Then Exit Sub
				' Only SetAttr is guarded here: if clearing read-only fails, ErrorAtributos shows
				' msg(66) and the save stops before anything is written.
				On Error GoTo ErrorAtributos
				SetAttr(resultado & nombre_antiguo & ".shkx", attributes And Not FileAttribute.ReadOnly)
				On Error GoTo 0
			End If
			Kill(resultado & nombre_antiguo & ".shkx")
		End If

		' Only the previous single-test file name is cleared above, and the multi file gets the
		' "_MULTI" suffix. If the operator answers No to the read-only prompt, nothing is written.
		' Binary mode does not truncate, so an older file of the same name is deleted first.
		If Dir(resultado & row.Cells("name").Value & "_MULTI.shkx") <> "" Then Kill(resultado & row.Cells("name").Value & "_MULTI.shkx")
		FileOpen(1, resultado & row.Cells("name").Value & "_MULTI.shkx", OpenMode.Binary, OpenAccess.Write)
		On Error GoTo ErrorEscritura

		FilePut(1, Cabecera)

		'separador
		FilePut(1, "#")

		' Samples are written test by test and, within a test, channel by channel: all of channel
		' 0, then 1, then 2, each for that row's own length. A row with length 1000 adds 3000
		' values. Rows of different lengths give blocks of different sizes, and the header carries
		' only the current row's length.
		For r = 0 To grd.RowCount - 1
			row = grd.Rows(r)
			ReDim canal(UBound(ensayos(r + 1)), 2)
			canal = ensayos(r + 1)

			For f = 0 To 2
				numero = row.Cells("length").Value

				For CA = 0 To numero - 1
					FilePut(1, canal(CA, f))
				Next CA
			Next f
		Next r

		' The status text is set before the file is closed, so it appears even though FileClose
		' could still fail.
		estado.Panels(2).Text = msg(80)
		FileClose(1)

		Exit Sub
ErrorAtributos:
		MsgBox(msg(66), MsgBoxStyle.Exclamation)
		Exit Sub
		' A failed write closes the file, so the next save can open it again, and is passed on.
ErrorEscritura:
		FileClose(1)
		Throw Err.GetException()
	End Sub


	''' <summary>
	''' Writes only row current_test: header, "#", then its three channels of length samples each,
	''' in channel order, and marks the row saved once every write has succeeded.
	''' </summary>
	Public Overloads Sub SaveTestFile()
		Dim CA As Long
		Dim f As Short

		Dim resultado As String
		Dim attributes As Short
		Dim row As DataGridViewRow
		Dim numero As Long


		If total_tests = 0 Then Exit Sub
		' A stale index is pulled back to the last test; with 3 tests and current_test 5 it
		' becomes 2.
		If current_test >= total_tests Then current_test = total_tests - 1

		ReDim canal(UBound(ensayos(current_test + 1)), 2)
		canal = ensayos(current_test + 1)

		resultado = CurDir()
		If VB.Right(resultado, 1) <> "\" Then resultado = resultado & "\"

		row = grd.Rows(current_test)
		' Only a renamed row replaces a file: the one under its name before the rename.
		nombre_antiguo = row.Cells("name").Tag

		' As in the multi save, a read-only old file needs the operator's consent, and a No leaves
		' both files and the row's changed mark untouched.
		If Dir(resultado & nombre_antiguo & ".shkx") <> "" Then
			attributes = GetAttr(resultado & nombre_antiguo & ".shkx")
			If (attributes And FileAttribute.ReadOnly) Then
				If MsgBox(msg(65), MsgBoxStyle.YesNo Or MsgBoxStyle.Information) = MsgBoxResult.No Then Exit Sub
				On Error GoTo ErrorAtributos
				SetAttr(resultado & nombre_antiguo & ".shkx", attributes And Not FileAttribute.ReadOnly)
				On Error GoTo 0
			End If
			Kill(resultado & nombre_antiguo & ".shkx")
		End If

		' Binary mode does not truncate, so an older file of the same name is deleted first.
		If Dir(resultado & row.Cells("name").Value & ".shkx") <> "" Then Kill(resultado & row.Cells("name").Value & ".shkx")
		FileOpen(1, resultado & row.Cells("name").Value & ".shkx", OpenMode.Binary, OpenAccess.Write)
		On Error GoTo ErrorEscritura

		FilePut(1, Cabecera)

		'separador
		FilePut(1, "#")

		For f = 0 To 2
			numero = row.Cells("length").Value

			' A length of 0 writes nothing after the "#"; a length larger than canal's row count
			' raises an index error, which ErrorEscritura closes and rethrows.
			For CA = 0 To numero - 1
				FilePut(1, canal(CA, f))
			Next CA
		Next f

		' Clearing "changed" marks this row as saved, under its name.
		row.Cells("changed").Value = ""
		' The Tag held the pre-rename name; clearing it ends that link, so the next save starts
		' from no rename.
		row.Cells("name").Tag = Nothing

		estado.Panels(2).Text = msg(80)
		FileClose(1)

		Exit Sub
ErrorAtributos:
		MsgBox(msg(66), MsgBoxStyle.Exclamation)
		Exit Sub
		' A failed write closes the file, so the next save can open it again, and is passed on.
ErrorEscritura:
		FileClose(1)
		Throw Err.GetException()
	End Sub
	''' <summary>
	''' Appends a new test named nombre and returns its grid row, making it the current test.
	''' </summary>
	Private Overloads Function añadirEnsayo(ByRef nombre As String) As DataGridViewRow
		Dim current_row As DataGridViewRow

		total_tests = total_tests + 1

		current_test = total_tests - 1

		' ReDim Preserve to total_tests keeps old values and leaves one more slot than there are
		' tests: for the third test total_tests is 3, current_test is 2, and the arrays run 0 to
		' 3.
		ReDim Preserve spring_offsets(total_tests)
		ReDim Preserve spring_slopes(total_tests)

		spring_offsets(current_test) = latest_spring_offset
		spring_slopes(current_test) = latest_spring_slope
		' cargando is raised around every change made here to the grid and lowered afterwards, so
		' code that tests it can tell these programmatic edits from user edits.
		cargando = True
		Try
			grd.Rows.Add()
		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Exclamation)
		End Try
		cargando = False

		current_row = grd.Rows(grd.Rows.Count - 1)

		' A fresh buffer with rows 0 to maxLengthTime * SAMPLES_PER_SECOND and columns 0 to 2 is
		' appended; it lands at index current_test + 1, where the save routines look, only if
		' ensayos held total_tests entries before the add.
		ReDim canal(maxLengthTime * SAMPLES_PER_SECOND, 2)
		ensayos.Add(canal)

		cargando = True
		current_row.Cells("view").Value = True
		current_row.Cells("name").Value = nombre
		color_ensayo(current_row)
		current_row.Cells("date").Value = Now
		current_row.Cells("coment").Value = test_comment
		current_row.Cells("sensor_length").Value = Str(test_sensor_length)
		current_row.Cells("type").Value = test_gear_type
		current_row.Cells("channels").Value = ch_count
		current_row.Cells("multi").Value = multi_test
		cargando = False

		' The status panel shows the new test count.
		estado.Panels(0).Text = total_tests & " ensayos"

		Return current_row
	End Function

	''' <summary>
	''' Reads every setting through GetSetting, falling back to the given default when a key is
	''' missing, and converts numbers with Val, which reads any non-numeric text as 0.
	''' </summary>
	Private Overloads Sub LoadConfig()
		Dim valor As String

		Dim cargando_guardado As Boolean

		' cargando is saved and restored rather than just cleared, so a caller that was already
		' loading stays in loading mode.
		cargando_guardado = cargando
		cargando = True

		ruta = GetSetting(app_name, "main", "path", "")

		test_Name = GetSetting(app_name, "main", "test_name", "TEST_001")

		' An empty stored name is replaced, as well as a missing one.
		If test_Name = "" Then test_Name = "TEST_001"

		vfd_maxspeed_ms = Val(GetSetting(app_name, "main", "vfd_maxspeed_ms", "400"))
		min_PWM = Val(GetSetting(app_name, "main", "min_pwm", "20"))
		thermocouple_offset = Val(GetSetting(app_name, "main", "thermocouple_offset", CStr(0)))

		closed_loop = Val(GetSetting(app_name, "main", "closed_loop", "0"))
		Kp = Val(GetSetting(app_name, "main", "kp", CStr(1)))
		Ki = Val(GetSetting(app_name, "main", "ki", CStr(1)))

		tc_filter = Val(GetSetting(app_name, "main", "tc_filter", CStr(500)))

		peak_max = Val(GetSetting(app_name, "main", "peak_max", CStr(PEAK_MAX_TYPE.PK_OFF)))

		show_zero_point_PFV = Val(GetSetting(app_name, "main", "show_zero_point_PFV", CStr(0)))
		show_circles_PFV = Val(GetSetting(app_name, "main", "show_circles_PFV", CStr(1)))

		enable_change_dir = Val(GetSetting(app_name, "main", "enable_change_dir", CStr(1)))

		test_comment = GetSetting(app_name, "main", "comment", "")

		puerto = Val(GetSetting(app_name, "COMMS", "main_com", "2"))

		idioma = GetSetting(app_name, "main", "language", "english")

		unitsForce = Val(GetSetting(app_name, "main", "units_force", "1"))
		unitsVel = Val(GetSetting(app_name, "main", "units_vel", "1"))
		unitsTemp = Val(GetSetting(app_name, "main", "units_temp", "0"))

		single_test = Val(GetSetting(app_name, "main", "single_test", Str(1)))

		autosave = Val(GetSetting(app_name, "main", "autosave", "1"))

		maxLengthTime = Val(GetSetting(app_name, "main", "maxlength", "50"))

		thickness = Val(GetSetting(app_name, "color", "thickness", "2"))
		MultiSpeedColour = Val(GetSetting(app_name, "color", "multispeed_color", "2"))
		mnMultiColor.Checked = (MultiSpeedColour <> 0)

		logo = Val(GetSetting(app_name, "main", "logo", "1"))
		apaisado = Val(GetSetting(app_name, "main", "landscape", "1"))
		print_temperature = Val(GetSetting(app_name, "main", "print_temperature", "1"))


		tabla = Val(GetSetting(app_name, "main", "table", "0"))
		color_print = Val(GetSetting(app_name, "main", "color_print", "1"))

		report_type = Val(GetSetting(app_name, "main", "report_type", "1"))


		' Only the five listed codes are recognised; any other stored value leaves modo and the
		' option buttons as they were.
		valor = GetSetting(app_name, "main", "optionx", "FP")

		If valor = "FP" Then
			optX_FP.Checked = True
			modo = mode.FP
		End If
		If valor = "FVP" Then
			optX_FVP.Checked = True
			modo = mode.FVP
		End If
		If valor = "FV" Then
			optX_FV.Checked = True
			modo = mode.FV
		End If
		If valor = "FPT" Then
			optX_FPT.Checked = True
			modo = mode.FPT
		End If
		If valor = "FVT" Then
			optX_FVT.Checked = True
			modo = mode.FVT
		End If

		chkAverage.Checked = (Val(GetSetting(app_name, "main", "average", CStr(0))) <> 0)
		chkWidth.Checked = (Val(GetSetting(app_name, "main", "adjust", CStr(0))) <> 0)
		chkThermocouple.Checked = (Val(GetSetting(app_name, "main", "show_temp", CStr(0))) <> 0)
		chkSpring.Checked = (Val(GetSetting(app_name, "main", "spring", CStr(0))) <> 0)
		chkCompensate.Checked = (Val(GetSetting(app_name, "main", "compensate", CStr(0))) <> 0)

		invert_cell = Val(GetSetting(app_name, "main", "invert_cell", "0"))
		' Any non-zero stored value ticks chkInvert.
		chkInvert.Checked = invert_cell

		chkMulticolor.Checked = (MultiSpeedColour <> 0)

		dyno_name = GetSetting(app_name, "dyno", "dyno_name", "ShockAnalyzer-1")
		sensor_length = Val(GetSetting(app_name, "dyno", "sensor_length", "100"))

		Dim tmp_date_spring_test As String
		Dim frmDatos As frmData = frmData.DefInstance
		frmDatos = Nothing

		MAX_SEC = Val(GetSetting(app_name, "scale", "max_time", "10"))
		MAX_SPEED = Val(GetSetting(app_name, "scale", "max_speed", "10"))
		MAX_FORCE = Val(GetSetting(app_name, "scale", "max_force", "10"))

		ch_max(0) = Val(GetSetting(app_name, "channels", "ch00_max", "500"))
		ch_scale(0) = Val(GetSetting(app_name, "channels", "ch00_scale", "1"))
		ch_decs(0) = Val(GetSetting(app_name, "channels", "ch00_decs", "1"))

		ch_max(1) = Val(GetSetting(app_name, "channels", "ch01_max", "500"))
		ch_scale(1) = Val(GetSetting(app_name, "channels", "ch01_scale", "0.01"))
		ch_decs(1) = Val(GetSetting(app_name, "channels", "ch01_decs", "1"))
		loadcell_zero = Val(GetSetting(app_name, "channels", "ch01_zero", "1"))

		ch_max(2) = Val(GetSetting(app_name, "channels", "ch02_max", "300"))
		ch_decs(2) = Val(GetSetting(app_name, "channels", "ch02_decs", "0"))

		thr_filter = Val(GetSetting(app_name, "main", "thr_filter", "7"))
		' Only an upper limit is enforced, so values of MAX_FILTER or less pass through unchanged.
		If (thr_filter > MAX_FILTER) Then thr_filter = MAX_FILTER
		filter_size = Val(GetSetting(app_name, "main", "filter", "15"))
		load_cell_delay = Val(GetSetting(app_name, "main", "load_cell_delay", "7"))
		average_interp = Val(GetSetting(app_name, "main", "average_interp", "120"))
		loop_peak_threshold = Val(GetSetting(app_name, "main", "loop_peak_threshold", "1"))

		latest_spring_offset = Val(GetSetting(app_name, "main", "spring_offset", "0"))
		latest_spring_slope = Val(GetSetting(app_name, "main", "spring_slope", "0"))

		tmp_date_spring_test = GetSetting(app_name, "main", "spring_test_date", "")
		' A stored spring test date that does not parse as a date is replaced by the current time.
		If IsDate(tmp_date_spring_test) Then
			spring_test_date = tmp_date_spring_test
		Else
			spring_test_date = DateTime.Now.ToString
		End If

		' Any value that Val reads as 0 disables the password feature and hides cmdUsers.
		passEnabled = Val(GetSetting(app_name, "admin", "password_enabled", ""))
		cmdUsers.Visible = passEnabled

		' CargarColor runs while cargando is still raised, before the caller's state is restored.
		CargarColor()

		cargando = cargando_guardado

	End Sub

End Class
#End If
