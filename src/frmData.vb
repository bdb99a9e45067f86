Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO

Friend Class frmData
	Inherits System.Windows.Forms.Form

#Region "Upgrade Support "
	''' <summary>
	''' Shared default instance: the getter creates a new form whenever none exists or the last one
	''' was disposed, so callers always get a live instance through DefInstance.
	''' </summary>
	Private Shared m_vb6FormDefInstance As frmData
	Private Shared m_InitializingDefInstance As Boolean
	Public Shared Property DefInstance() As frmData
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				' The shared initializing flag is true only while the constructor of the new
				' default instance runs.
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmData()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmData)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region
	
	''' <summary>
	''' Set true on every load and cleared only by Empezar, so a close request without a started
	''' test sends "S" and clears running.
	''' </summary>
	Public abortar As Boolean
    ''' <summary>
    ''' Set by the calibrate button and read by CheckSpeedTest once per displayed peak cycle.
    ''' </summary>
    Dim max_speed_test_ongoing As Boolean '' speedcal
    ''' <summary>
    ''' Counts the first peak cycles of a calibration run, which are skipped before the maximum is
    ''' tracked.
    ''' </summary>
    Dim min_loops As Integer
	Dim max_speed_detected_ms As Single ''speedcal
	Dim max_speed_loops As Integer '' speedcal
	''' <summary>
	''' True only while cmdRun is in its Stop state; ActualizaVelocidad sends a speed only then and
	''' stops the machine otherwise.
	''' </summary>
	Dim prueba As Boolean
    ''' <summary>
    ''' Tick countdown: after the peaks are shown and reset it is set to 30, and reaching 0 forces
    ''' the next peak display and reset.
    ''' </summary>
    Dim counter_clear As Integer

	''' <summary>
	''' Index into cmbProfiles, or -1 when nothing is selected; the matching entry in the 1-based
	''' profiles collection is profiles(selected + 1).
	''' </summary>
	Dim selected As Integer = -1
	''' <summary>
	''' One test sequence string per combo item, in the same order, without the profile name that
	''' the settings key also holds.
	''' </summary>
	Dim profiles As New Collection
	
	''' <summary>
	''' Calibration stops once max_speed_loops exceeds this, that is, on the fourth cycle in a row
	''' without a new maximum.
	''' </summary>
	Const MAX_LOOPS As Integer = 3 '' speedcal
	''' <summary>
	''' Exists only while the modal spring test from cmdSpringTest is open; addSample forwards to
	''' it.
	''' </summary>
	Private frmSpringTest_ As frmSpringTest
	
    Private Sub frmData_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim myIcon As Icon

        abortar = True

        ' Language is applied before the unit labels and gauge texts below are set.
        Call ChangeLanguage((Me))

        relRPM.Text = "Speed"
        relRPM.Texto0 = "RPM"
        relRPM.Texto1 = " " & msg(57) & " (" & str_force & ")"
        relRPM.Max = ch_max(0)
        speed_RPM = 0

		lblSpeedUnit.Text = str_speed
		lblForceUnit1.Text = str_force
		lblForceUnit2.Text = str_force
		
		lblSpeedUnit2.Text = str_speed
		lblTempUnits.Text = str_temp
		lblForceUnits.Text = str_force
		lblUnitsSlope.Text = str_force & "/" & str_pos

		' Spring values are kept in system units and converted for display; the Validated handlers
		' convert edits back.
		txtSpringOffset.Text = Str(ToUserUnits(latest_spring_offset, UT.FORCE))
        txtSpringSlope.Text = Str(ToUserUnits(latest_spring_slope, UT.SLOPE))
        myIcon = New Icon(System.Drawing.SystemIcons.Information, 32, 32)
        iconSpringInfo.Image = myIcon.ToBitmap
        ToolTip1.SetToolTip(iconSpringInfo, msg(204) & vbCrLf & spring_test_date.ToString)
        myIcon.Dispose()
		
		' With version exactly 1.5 the speed options are disabled but closed_loop is kept; only
		' below 1.5 is it forced off.
		optSpeed0.Enabled = version > 1.5
		optSpeed1.Enabled = version > 1.5
		
		If version < 1.5 Then closed_loop = False
		
		If closed_loop Then
			optSpeed1.Checked = True
		Else
			optSpeed0.Checked = True
		End If
		peak_detected = False
		
		Run_mode()
		
		test = True
		
		Me.Left = 0
		tmrRPM.Enabled = True
		
		' The saved sequence is loaded first, but LoadProfiles later selects a profile, and its
		' SelectedIndexChanged replaces test_seq and the grid with that profile's sequence.
		test_seq = GetSetting(app_name, "profiles", "test_seq", "")
		LoadTestSeq()
		
		Me.Left = (Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
		
        ' sets eventos cambios 
        cargando = True
        ' The saved value converts to Boolean under Option Strict Off, so the default 1 means
        ' checked; cargando stops the CheckedChanged handler from saving features here.
        chkGenerateFilename.Checked = GetSetting(app_name, "features", "generate_filename", 1)
        cargando = False
		
		LoadProfiles()
		LoadFeaturesGrid()
		
		' Paired with COMM_Stop_Record in frmData_Closing.
		COMM_Start_Record()
	End Sub
	
	''' <summary>
	''' Reads feature0, feature1 and so on, each "name|value|flag", until the first missing key;
	''' with no keys at all it fills five default rows.
	''' </summary>
	Private Sub LoadFeaturesGrid()
		Dim feature_value, tmp As String
		Dim feature_name As String
		Dim in_filename As Boolean
		Dim cont As Integer
		
		' Set so grid events raised by adding rows do not trigger SaveFeatures.
		cargando = True
		
		grdFeatures.Rows.Clear()
		Do 
			tmp = GetSetting(app_name, "features", "feature" & cont, "")
			If tmp <> "" Then
				feature_name = parse(tmp, "|")
				feature_value = parse(tmp, "|")
				' Val of the third field converts to the check box value, so "1" is ticked and "0"
				' is not.
				in_filename = Val(parse(tmp, "|"))
				grdFeatures.Rows.Add(feature_name, feature_value, in_filename)
				' Keeps Loop Until from ending; the loop leaves only through Exit Sub when a key
				' is missing.
				tmp = "1"
				cont += 1
			Else
				If cont = 0 Then
					grdFeatures.Rows.Add("Brand", "...", True)
					grdFeatures.Rows.Add("Model", "...", True)
					grdFeatures.Rows.Add("Year", "...", True)
					grdFeatures.Rows.Add("Type", "...", True)
					grdFeatures.Rows.Add("Customer", "...")
				End If
				cargando = False
				Exit Sub
			End If
		Loop Until tmp = ""
		cargando = False
	End Sub
	
	Private Sub chkFilenameChanged()
		SaveFeatures()
	End Sub
	
	''' <summary>
	''' Splits a sequence such as "50,1,3;80,1,3;" into two rows (50,1,3) and (80,1,3); parse is
	''' called again and again on the copy, so each call consumes one field and test_seq itself is
	''' kept.
	''' </summary>
	Private Sub LoadTestSeq()
		Dim cont As Integer
		Dim tmp_test_seq As String
		
		cargando = True
        tmp_test_seq = test_seq
		
		With grd
            .Columns(0).HeaderText = msg(16) & " (" & str_speed & ")"
            .Columns(1).HeaderText = msg(115)
            .Columns(2).HeaderText = msg(116)

            .Rows.Clear()
			Do While tmp_test_seq <> ""
				.Rows.Add()
				.Item(0, cont).Value = parse(tmp_test_seq, ",")
				.Item(1, cont).Value = parse(tmp_test_seq, ",")
				.Item(2, cont).Value = parse(tmp_test_seq, ";")
				cont = cont + 1
			Loop 
		End With
		
		cargando = False
	End Sub
	
	''' <summary>
	''' Sends "R" only when serie is set; any exception from the port is swallowed so the timer
	''' keeps running.
	''' </summary>
	Private Sub Run_mode()
		If serie Then
			Try
				COMM_Output("R")
			Catch ex As Exception
			End Try
		End If
	End Sub
	
	Private Sub tmrRPM_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrRPM.Tick
		' Static tick counter; Run_mode is resent on every eleventh visible tick.
		Static cont As Integer
		
        ' Nothing updates while hidden, including the counters below.
        If Not Me.Visible Then Exit Sub

        relRPM.Value = myFormat(speed_RPM, 0)
        relRPM.Value1 = myFormat(ToUserUnits(GetRealTimeValue(1), UT.FORCE), dec_force)

        txtTemp.Text = GetTempStr()

        ' A peak_detected raised while the countdown runs is shown but not reset; the values are
        ' cleared only when the countdown hits 0, so peaks gather over about 30 ticks.
        If counter_clear > 0 Then
            counter_clear = counter_clear - 1
            If counter_clear = 0 Then
                peak_detected = True
            End If
        End If

        If peak_detected Then
            txtPeakRPM.Text = myFormat(max_peak_rpm, 0)
            txtPeakSpeed.Text = myFormat(ToUserUnits(max_peak_speed, UT.VEL), dec_speed)
            txtPeakCompresion.Text = myFormat(ToUserUnits(min_peak_force, UT.FORCE), dec_force)
            txtPeakRecoil.Text = myFormat(ToUserUnits(max_peak_force, UT.FORCE), dec_force)

            ' Called once per shown peak, so calibration counts peak cycles, not ticks.
            CheckSpeedTest() ''speedcal
            peak_detected = False

            If counter_clear = 0 Then
                max_peak_rpm = 0
                max_peak_speed = 0
                max_peak_force = 0
                min_peak_force = 0

                counter_clear = 30
            End If
        End If

        cont = cont + 1

        If cont > 10 Then
            Run_mode()
            cont = 0
        End If
    End Sub
	
	' Showing or hiding the dialog runs this too, since without a window manager no Activated is raised.
	Private Sub frmData_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated, MyBase.VisibleChanged
		lblFreq.Visible = True
		txtSpeed.Visible = True
		lblSpeedUnit2.Visible = True
		
		txtTestName.Text = test_Name
		cmdEmpezar.Text = msg(64)
		' chkBorrar_CheckStateChanged writes the state back to single_test.
		chkBorrar.CheckState = single_test
		
		UpdateVariables()
	End Sub
	
	Private Sub chkBorrar_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkBorrar.CheckStateChanged
		single_test = chkBorrar.CheckState
	End Sub
	
	''' <summary>
	''' Cancel is passed through unchanged; validation only copies the name and sequence into the
	''' shared variables.
	''' </summary>
	Private Sub txtTestName_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtTestName.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		UpdateVariables()
		eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub txtComment_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs)
		Dim Cancel As Boolean = eventArgs.Cancel
		eventArgs.Cancel = Cancel
	End Sub

	Private Sub cmbPosition_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPosition.SelectedIndexChanged

	End Sub
	
	''' <summary>
	''' Escape closes, which frmData_Closing turns into a hide; F5 runs the same path as the start
	''' button.
	''' </summary>
	Private Sub frmData_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.Escape Then Me.Close()
        If KeyCode = System.Windows.Forms.Keys.F5 Then cmdEmpezar_Click(cmdEmpezar, New System.EventArgs())
        If KeyCode = System.Windows.Forms.Keys.Enter Then
        End If
    End Sub

    ''' <summary>
    ''' Stops recording on every close request, and while visible cancels the close and hides
    ''' instead, so the same instance is shown again.
    ''' </summary>
    Private Sub frmData_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        test = False

        COMM_Stop_Record()

        ' Only a close without Empezar stops the machine; a started test keeps running after the
        ' hide.
        If abortar Then
            running = False
            Try
                COMM_Output("S")
            Catch ex As Exception
            End Try
        End If

        If Not Me.Visible Then Exit Sub

        Me.Hide()
        e.Cancel = True
    End Sub
	
	''' <summary>
	''' Copies the form values into the shared test variables; inc_ang is the angle per sensor step,
	''' e.g. a length of 1000 gives about 0.00628 rad.
	''' </summary>
	Private Sub UpdateVariables()
		test_Name = txtTestName.Text
		test_offset = 0
		test_sensor_length = sensor_length
        ' VB's / is floating division, so a zero length gives an infinite value instead of an
        ' exception.
        inc_ang = (2 * Math.PI) / test_sensor_length
		
		ActualizaVelocidad()
		UpdateTestSequence()
	End Sub
	
	''' <summary>
	''' Rebuilds test_seq as "speed,wait,record;" per row and multi_test from the record column,
	''' e.g. rows (50,1,3),(80,1,3) give "50,1,3;80,1,3;" and "3;3;".
	''' </summary>
	Private Sub UpdateTestSequence()
		Dim cont As Integer
		
		test_seq = ""
		multi_test = ""
		' RowCount - 2 leaves out the last row, the grid's blank new-row line.
		For cont = 0 To grd.RowCount - 2
			' Val of a blank cell is 0, so the first row without a speed or record value ends the
			' sequence and rows below it are dropped.
			If Val(grd.Item(0, cont).Value) = 0 Or Val(grd.Item(2, cont).Value) = 0 Then Exit For
			test_seq = test_seq & grd.Item(0, cont).Value & ","
			test_seq = test_seq & grd.Item(1, cont).Value & ","
			test_seq = test_seq & grd.Item(2, cont).Value & ";"
			multi_test = multi_test & grd.Item(2, cont).Value & ";"
		Next cont
		
		SaveSetting(app_name, "profiles", "test_seq", test_seq)
	End Sub
	
	Private Sub cmdEmpezar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEmpezar.Click
		Empezar()
	End Sub
	
	''' <summary>
	''' RowCount below 2 means only the blank new-row line is present.
	''' </summary>
	Sub Empezar()
		If grd.RowCount < 2 Then
			MsgBox("Please fill the Test Sequence List", MsgBoxStyle.Exclamation)
		Else
			' Cleared before hiding so that the later close does not stop the started test.
			abortar = False
			UpdateVariables()
			Me.Hide()
		End If
	End Sub
	
	''' <summary>
	''' The current raw reading of channel 1 becomes the load cell zero; it is saved and the data
	''' scales are recomputed from it.
	''' </summary>
	Private Sub btnZero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZero.Click
		loadcell_zero = ch_raw(1)
		SaveSetting(app_name, "channels", "ch01_zero", Str(loadcell_zero))
		
		SetDataScales()
	End Sub
	
	Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
		UpdateVariables()
	End Sub
	
    Private Sub grd_CurrentCellChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grd.CurrentCellChanged

    End Sub

    Private Sub grd_UserAddedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles grd.UserAddedRow
        ' confirmo que solo pongo aqui los contenidos por defecto de una nueva fila

        e.Row.Cells("wait").Value = 1
        ' Record gets a non-zero default, so a row with a speed typed in is not cut off by
        ' UpdateTestSequence.
        e.Row.Cells("record").Value = 3
    End Sub

    ''' <summary>
    ''' Any speed, stroke or option edit, and every UpdateVariables call, goes through here; outside
    ''' Test mode that stops the machine, and in Test mode non-numeric speed text sends 0.
    ''' </summary>
    Private Sub ActualizaVelocidad()
        If prueba Then
            UpdateSpeed(Val(txtSpeed.Text))
        Else
            txtRPM.Text = 0
            StopMachine()
        End If
    End Sub

    Private Sub txtSpeed_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSpeed.Validated
        ActualizaVelocidad()
    End Sub

	Private Sub txtStroke_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStroke.Validated
		ActualizaVelocidad()
	End Sub
	
	Private Sub optSpeed0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSpeed0.Click
		ActualizaVelocidad()
	End Sub
	
	Private Sub optSpeed1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSpeed1.Click
		ActualizaVelocidad()
	End Sub
	
	''' <summary>
	''' The button text holds the state: "Test" starts sending speeds, "Stop" stops the machine and
	''' restores the label.
	''' </summary>
	Private Sub cmdRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRun.Click
		If cmdRun.Text = "Test" Then
			prueba = True
			ActualizaVelocidad()
			cmdRun.Text = "Stop"
			cmdRun.BackColor = System.Drawing.Color.Red
		Else
			prueba = False
			txtRPM.Text = 0
			StopMachine()
			cmdRun.Text = "Test"
			cmdRun.BackColor = System.Drawing.Color.Green
		End If
	End Sub
	
	Private Sub cmdSpringTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSpringTest.Click
		' This form is hidden and disabled and the timer paused for the whole modal run, then
		' everything is restored in reverse.
		frmSpringTest_ = New frmSpringTest
		Me.Visible = False
		Me.Enabled = False
		tmrRPM.Enabled = False
		frmSpringTest_.ShowDialog()
        ' After the dialog the spring values are shown with three decimals, while load uses Str.
        txtSpringOffset.Text = Format(ToUserUnits(latest_spring_offset, UT.FORCE), "0.000")
        txtSpringSlope.Text = Format(ToUserUnits(latest_spring_slope, UT.SLOPE), "0.000")
        ToolTip1.SetToolTip(iconSpringInfo, msg(204) & vbCrLf & spring_test_date.ToString)
        spring_test = False
        tmrRPM.Enabled = True
        Me.Enabled = True
        Me.Visible = True
		' Once this is Nothing, addSample has no target again.
		frmSpringTest_.Dispose()
		frmSpringTest_ = Nothing
	End Sub
	
	Private Sub cmdAddProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddProfile.Click
		NewProfile()
	End Sub
	
	Private Sub cmdRemoveProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveProfile.Click
		If cmbProfiles.Items.Count > 0 And selected >= 0 Then
			If MsgBox("Are you sure to remove profile '" & cmbProfiles.Items(selected) & "'?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Profiles") = MsgBoxResult.Yes Then
				cmbProfiles.Items.RemoveAt(selected)
				' The collection is 1-based, so the combo index selected maps to item selected +
				' 1.
				profiles.Remove(selected + 1)
				
				' SaveProfiles writes the smaller count and deletes the key left past the end.
				SaveProfiles()
				If cmbProfiles.Items.Count > 0 Then
					cmbProfiles.SelectedIndex = 0
					selected = 0
					test_seq = profiles(selected + 1)
				Else
					cmbProfiles.SelectedIndex = -1
					cmbProfiles.Text = ""
					selected = -1
					test_seq = ""
				End If
				
				LoadTestSeq()
			End If
		End If
	End Sub
	
	''' <summary>
	''' Saves the choice, then loads that profile's sequence under cargando so the grid handlers do
	''' not write it back mid-load.
	''' </summary>
	Private Sub cmbProfiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProfiles.SelectedIndexChanged
		If cmbProfiles.Items.Count > 0 And cmbProfiles.SelectedIndex >= 0 Then
			selected = cmbProfiles.SelectedIndex
			SaveSetting(app_name, "profiles", "selected", selected)
			SaveProfiles()
			
			cargando = True
			test_seq = profiles(selected + 1)
			LoadTestSeq()
			cargando = False
		End If
	End Sub
	
	Private Sub cmbProfiles_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProfiles.Validated
        If cargando Then Exit Sub
        ' SI ESTA RELLENANDO EL COMBO, SALGO!!

		If cmbProfiles.Items.Count > 0 And selected >= 0 Then
			' Applies the text typed in the combo as the new name of the selected profile.
			cmbProfiles.Items(selected) = sender.text
			UpdateTestSequence()
			' Insert then remove replaces the entry: with selected 0 the new string goes in at 1,
			' the old one moves to 2 and is removed.
			profiles.Add(test_seq, , selected + 1)
			profiles.Remove(selected + 2)
			SaveProfiles()
		End If
	End Sub
	
    ' Mono raises CellValidated before an edited value is committed, so the end of each edit saves too.
    Private Sub grd_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd.CellValidated, grd.CellEndEdit
        If cargando Then Exit Sub
        UpdateTestSequence()
		If cmbProfiles.Items.Count > 0 And selected >= 0 Then
			' Same insert-then-remove replacement as in cmbProfiles_Validated, storing the freshly
			' rebuilt sequence.
			profiles.Add(test_seq, , selected + 1)
			profiles.Remove(selected + 2)
			SaveProfiles()
		End If
	End Sub
	
	''' <summary>
	''' Keys profile_0 to profile_(number-1) hold "name|sequence"; parse takes the name for the
	''' combo and the rest goes into the collection.
	''' </summary>
	Private Sub LoadProfiles()
		Dim cont, profile_count As Integer
		Dim txt As String
		
		profile_count = GetSetting(app_name, "profiles", "number", 0)
		selected = GetSetting(app_name, "profiles", "selected", 0)
		cmbProfiles.Items.Clear()
		' Mono loads the dialog again at every showing, so the sequences are read afresh too.
		profiles.Clear()
		For cont = 0 To profile_count - 1
			txt = GetSetting(app_name, "profiles", "profile_" & cont, "")
			cmbProfiles.Items.Add(parse(txt, "|"))
			profiles.Add(txt)
		Next cont
		
		If profile_count > 0 And selected >= 0 And selected < profile_count Then
			' This selection fires SelectedIndexChanged, which loads the profile's sequence; a
			' stored index out of range leaves nothing selected.
			cmbProfiles.SelectedIndex = selected
		End If
		If profile_count = 0 Then NewProfile()
	End Sub
	
	''' <summary>
	''' The new profile takes the next index with an empty sequence; with two profiles it becomes
	''' "PROFILE 3" at index 2, since + binds before &amp;.
	''' </summary>
	Private Sub NewProfile()
		selected = cmbProfiles.Items.Count
		profiles.Add("")
		cmbProfiles.Items.Add("PROFILE " & selected + 1)
		cmbProfiles.SelectedIndex = selected
		' Focus lets the user type a name, which cmbProfiles_Validated then applies.
		cmbProfiles.Focus()
		SaveProfiles()
	End Sub
	
	''' <summary>
	''' Rewrites the whole features section and, from the same rows, builds test_comment as "name:
	''' value" lines and a file name from the flagged values joined by "_".
	''' </summary>
	Private Sub SaveFeatures()
		Dim cont, saved As Integer
		Dim feature_name As String
		Dim in_filename As Integer
		Dim feature_value As String
		Dim txt As String = ""
		Dim ln As Integer
		
		If cargando Then Exit Sub
		On Error Resume Next
		' The delete fails when the section does not exist yet; the error is ignored.
		DeleteSetting(app_name, "features")
		On Error GoTo 0
		test_comment = ""
		
		SaveSetting(app_name, "features", "generate_filename", chkGenerateFilename.Checked)
		
		For cont = 0 To grdFeatures.Rows.Count - 1
			feature_name = grdFeatures.Rows(cont).Cells(0).Value
			feature_value = grdFeatures.Rows(cont).Cells(1).Value
			in_filename = IIf(grdFeatures.Rows(cont).Cells(2).Value, 1, 0)
			If feature_name <> "" Then
				' Rows with no name are skipped and the keys are numbered without a gap, since
				' loading stops at the first missing featureN key.
				SaveSetting(app_name, "features", "feature" & saved, feature_name & "|" & feature_value & "|" & in_filename)
				saved += 1
				test_comment = test_comment & feature_name & ": " & feature_value & vbCrLf
				If in_filename <> 0 Then
                    txt = txt & feature_value & "_"
				End If
			End If
		Next cont
		
		If chkGenerateFilename.Checked Then
			ln = Len(test_Name)
            ' A three-character serial after a final "_" in the current name is kept: flagged
            ' "Acme","X1" and name "OLD_NAME_012" give "ACME_X1_012"; without one the name ends in
            ' "_".
            If ln > 4 Then If Mid(test_Name, (ln - 3), 1) = "_" Then txt = txt & Mid(test_Name, (ln - 2), 3) ' cojo el numero de serie
            txtTestName.Text = UCase(txt)
        End If
    End Sub
	
	''' <summary>
	''' Writes the count and profile_i = name|sequence for each item, then deletes the key at index
	''' count, which a list shrunk by one leaves behind.
	''' </summary>
	Private Sub SaveProfiles()
		Dim cont As Integer
		Dim txt As String
		
		SaveSetting(app_name, "profiles", "number", cmbProfiles.Items.Count)
		For cont = 0 To cmbProfiles.Items.Count - 1
			txt = cmbProfiles.Items(cont)
			SaveSetting(app_name, "profiles", "profile_" & cont, txt & "|" & profiles(cont + 1))
		Next cont
		On Error Resume Next
		DeleteSetting(app_name, "profiles", "profile_" & cont)
		On Error GoTo 0
	End Sub
	
	''' <summary>
	''' Works only while cmdSpringTest has the spring test form open.
	''' </summary>
	Public Sub addSample(ByVal cont As Long, ByVal channel As Short, ByVal value As Double)
		frmSpringTest_.addSample(cont, channel, value)
	End Sub
	
	Private Sub txtSpringOffset_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSpringOffset.Validated
		' Val turns non-numeric text into 0 before conversion to system units.
		latest_spring_offset = ToSystemUnits(Val(txtSpringOffset.Text), UT.FORCE)
	End Sub
	
	Private Sub txtSpringSlope_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSpringSlope.Validated
		latest_spring_slope = ToSystemUnits(Val(txtSpringSlope.Text), UT.SLOPE)
	End Sub

    Private Sub grdFeatures_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdFeatures.CellContentClick

    End Sub


	' As for grd, the end of each edit saves too.
	Private Sub grdFeatures_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdFeatures.CellValidated, grdFeatures.CellEndEdit
		If cargando Then Exit Sub
		SaveFeatures()
	End Sub

    Private Sub frmData_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' Calibration starts by sending CMD_PWM with 512. This sends CMD_PWM with 0 on every close
		' request.
		SendCommand(CMD_PWM, 0)
	End Sub

    Private Sub grdFeatures_CurrentCellDirtyStateChanged(sender As Object, e As System.EventArgs) Handles grdFeatures.CurrentCellDirtyStateChanged
        If cargando Then Exit Sub

        ' A FileName tick commits its edit at once and saves.
        If grdFeatures.CurrentCell.ColumnIndex = colFilename.Index Then
            ' Committing first makes the cell value show the new tick before SaveFeatures reads
            ' it.
            grdFeatures.CommitEdit(DataGridViewDataErrorContexts.Commit)
            SaveFeatures()
        End If
        ' cuando sea un checkbox, ocurre esto
        ' http://stackoverflow.com/questions/10580537/datagridview-with-checkbox-column-in-datagridview-events
    End Sub

    ''' <summary>
    ''' A second press while running stops the calibration through StopMaxSpeedtest.
    ''' </summary>
    Private Sub cmdCalibrateMax_Click(sender As System.Object, e As System.EventArgs) Handles cmdCalibrateMax.Click
        If Not max_speed_test_ongoing Then 'Analyzing2.0c ''speedcal
            If MsgBox("This Test will set the motor to 50% of MAX SPEED to calibrate the PWM output with respect the final speed." & vbCrLf & vbCrLf & "Do you want to continue?", MsgBoxStyle.Question + MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then Exit Sub

            max_speed_test_ongoing = True   'Analyzing2.0c
            max_speed_detected_ms = 0
            max_speed_loops = 0
            min_loops = 0

            SendCommand(CMD_PWM, 512)     ''speedcal
            cmdCalibrateMax.Text = msg(147)
        Else
            StopMaxSpeedtest()
        End If
    End Sub

	''' <summary>
	''' Skips the first 10 calls, then resets the count on each new maximum; past 100, e.g. maximum
	''' 420 then 415, 418, 410, 419 gives counts 1 to 4 and stops.
	''' </summary>
	Private Sub CheckSpeedTest()
		If max_speed_test_ongoing Then 'Analyzing2.0c''speedcal
			If min_loops < 10 Then
				min_loops = min_loops + 1
			Else
				If max_peak_speed > max_speed_detected_ms Then
					max_speed_detected_ms = max_peak_speed
					max_speed_loops = 0
				Else
                    If max_speed_detected_ms > 100 Then ' lo dejo en 100mm/s
                        max_speed_loops = max_speed_loops + 1

                        If max_speed_loops > MAX_LOOPS Then   ''speedcal
                            StopMaxSpeedtest()
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub StopMaxSpeedtest()
        max_speed_test_ongoing = False   ''speedcal
        StopMachine()   ''speedcal
        cmdCalibrateMax.Text = "Calibrate"    ''speedcal

        ' A value is offered only when the stop came from stable detection. Pressing the button to
        ' stop leaves max_speed_loops at MAX_LOOPS or less.
        If max_speed_loops > MAX_LOOPS Then   ''speedcal
            If MsgBox("Detected VFD Max Speed was: " & myFormat(max_speed_detected_ms, 1) & vbCrLf & "Do you want to use this value?", MsgBoxStyle.Question + MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                ' Divides by 0.5 to scale the speed reached at the 50% drive up to full scale,
                ' e.g. 420 becomes 840.
                vfd_maxspeed_ms = max_speed_detected_ms / 0.5 ' As percentage   ''speedcal
            End If
        End If
    End Sub


    ''' <summary>
    ''' While the name is generated the text box is locked and greyed, and SaveFeatures rebuilds the
    ''' name, unless cargando is set.
    ''' </summary>
    Private Sub chkGenerateFilename_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkGenerateFilename.CheckedChanged
        txtTestName.Enabled = Not chkGenerateFilename.Checked
        txtTestName.BackColor = IIf(chkGenerateFilename.Checked, SystemColors.ButtonFace, SystemColors.Window)
        SaveFeatures()
    End Sub

    Private Sub txtTestName_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtTestName.TextChanged

    End Sub
End Class
