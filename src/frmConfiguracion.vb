Option Strict Off
Option Explicit On

''' <summary>
''' Edits the settings that SaveConfig keeps. The controls are filled from the globals on Load and
''' written back only by OK; the caller saves them and reloads language, units and grid headers.
''' Recording runs while the form is open, so the live readings keep coming.
''' </summary>
Public Class frmConfiguracion

    Private Sub frmConfiguracion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim archivo As String
        Dim i As Integer

        ChangeLanguage(Me)

        ' The languages are the .lan files beside the program.
        cmbLanguage.Items.Clear()
        If System.IO.Directory.Exists(appdir) Then
            For Each archivo In System.IO.Directory.GetFiles(appdir, "*.lan")
                cmbLanguage.Items.Add(System.IO.Path.GetFileNameWithoutExtension(archivo))
            Next
        End If
        For i = 0 To cmbLanguage.Items.Count - 1
            If LCase(cmbLanguage.Items(i)) = LCase(idioma) Then cmbLanguage.SelectedIndex = i
        Next
        If cmbLanguage.SelectedIndex < 0 Then cmbLanguage.SelectedIndex = cmbLanguage.Items.Add(idioma)

        cmbUnitsForce.SelectedIndex = unitsForce
        cmbUnitsVel.SelectedIndex = unitsVel
        cmbUnitsTemp.SelectedIndex = unitsTemp
        txtMaxLength.Text = CStr(maxLengthTime)
        chkAutosave.Checked = (autosave <> 0)
        chkSingleTest.Checked = (single_test <> 0)
        chkChangeDir.Checked = (enable_change_dir <> 0)
        chkPasswords.Checked = passEnabled

        txtDynoName.Text = dyno_name
        txtPort.Text = CStr(puerto)
        txtIRPort.Text = CStr(ExtComms.IR_com(0))
        txtSensorLength.Text = Trim(Str(sensor_length))
        txtScale0.Text = Trim(Str(ch_scale(0)))
        txtScale1.Text = Trim(Str(ch_scale(1)))
        txtMax0.Text = Trim(Str(ch_max(0)))
        ' vfd_maxspeed_ms is kept in system units and shown in the user's speed units.
        txtVfdMax.Text = myFormat(ToUserUnits(vfd_maxspeed_ms, UT.VEL), dec_speed)
        lblVfdUnits.Text = str_speed
        txtMinPWM.Text = CStr(min_PWM)
        chkClosedLoop.Checked = closed_loop

        txtFilterSize.Text = CStr(filter_size)
        txtLoadCellDelay.Text = CStr(load_cell_delay)
        txtThrFilter.Text = CStr(thr_filter)
        txtAverageInterp.Text = CStr(average_interp)
        txtLoopThreshold.Text = Trim(Str(loop_peak_threshold))
        txtTcFilter.Text = CStr(frmMain.DefInstance.tc_filter)

        txtThickness.Text = CStr(thickness)
        chkZeroPoint.Checked = (show_zero_point_PFV <> 0)
        chkCircles.Checked = (show_circles_PFV <> 0)
        cmbReportType.SelectedIndex = IIf(report_type = 0, 0, 1)
        chkLandscape.Checked = (apaisado <> 0)
        chkPrintTemp.Checked = (print_temperature <> 0)
        chkTable.Checked = (tabla <> 0)

        tmrLive.Enabled = True
    End Sub

    Private Sub frmConfiguracion_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        tmrLive.Enabled = False
    End Sub

    Private Sub tmrLive_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrLive.Tick
        lblPosValue.Text = myFormat(ToUserUnits(ch_value(0), UT.POS), dec_speed) & " " & str_pos
        lblForceValue.Text = myFormat(ToUserUnits(ch_value(1), UT.FORCE), dec_force) & " " & str_force
        lblTempValue.Text = GetTempStr() & " " & str_temp
    End Sub

    ''' <summary>
    ''' Val() of the text kept within min..max, so a wrong number typed cannot break the program;
    ''' text that is no number keeps the value the setting had.
    ''' </summary>
    Private Function Numero(ByVal t As TextBox, ByVal min As Double, ByVal max As Double, ByVal actual As Double) As Double
        If Not IsNumeric(t.Text) Then Return actual
        Numero = Math.Min(Math.Max(Val(t.Text), min), max)
    End Function

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim nuevo_puerto As Short
        Dim nuevo_ir As Integer

        idioma = cmbLanguage.Text
        unitsForce = cmbUnitsForce.SelectedIndex
        unitsVel = cmbUnitsVel.SelectedIndex
        unitsTemp = cmbUnitsTemp.SelectedIndex
        maxLengthTime = Numero(txtMaxLength, 1, 3600, maxLengthTime)
        autosave = IIf(chkAutosave.Checked, 1, 0)
        single_test = IIf(chkSingleTest.Checked, 1, 0)
        enable_change_dir = IIf(chkChangeDir.Checked, 1, 0)
        If chkPasswords.Checked <> passEnabled Then
            passEnabled = chkPasswords.Checked
            SaveSetting(app_name, "admin", "password_enabled", IIf(passEnabled, "1", "0"))
        End If

        dyno_name = txtDynoName.Text
        sensor_length = Numero(txtSensorLength, 1, Short.MaxValue, sensor_length)
        ch_scale(0) = Numero(txtScale0, Single.MinValue, Single.MaxValue, ch_scale(0))
        ch_scale(1) = Numero(txtScale1, Single.MinValue, Single.MaxValue, ch_scale(1))
        ch_max(0) = Numero(txtMax0, Single.MinValue, Single.MaxValue, ch_max(0))
        ' Converted with the units the field was shown in; the caller applies new units afterwards.
        vfd_maxspeed_ms = Math.Min(Math.Max(ToSystemUnits(Numero(txtVfdMax, 0, Single.MaxValue, ToUserUnits(vfd_maxspeed_ms, UT.VEL)), UT.VEL), 1), 1000000)
        min_PWM = Numero(txtMinPWM, 0, commsDLL.MAX_PWM, min_PWM)
        closed_loop = chkClosedLoop.Checked

        filter_size = Numero(txtFilterSize, 0, 50, filter_size)
        load_cell_delay = Numero(txtLoadCellDelay, 0, 50, load_cell_delay)
        thr_filter = Numero(txtThrFilter, 0, MAX_FILTER, thr_filter)
        average_interp = Numero(txtAverageInterp, 4, Short.MaxValue, average_interp)
        loop_peak_threshold = Numero(txtLoopThreshold, Single.MinValue, Single.MaxValue, loop_peak_threshold)
        frmMain.DefInstance.tc_filter = Numero(txtTcFilter, 0, 100000, frmMain.DefInstance.tc_filter)

        thickness = Numero(txtThickness, 1, 50, thickness)
        show_zero_point_PFV = IIf(chkZeroPoint.Checked, 1, 0)
        show_circles_PFV = IIf(chkCircles.Checked, 1, 0)
        report_type = cmbReportType.SelectedIndex
        apaisado = IIf(chkLandscape.Checked, 1, 0)
        print_temperature = IIf(chkPrintTemp.Checked, 1, 0)
        tabla = IIf(chkTable.Checked, 1, 0)

        ' The main window reopens the dynamometer port when it changes.
        nuevo_puerto = Numero(txtPort, 0, 255, puerto)
        If nuevo_puerto <> puerto Then
            commsDLL.COMM_Close_Connection()
            frmMain.DefInstance.OpenPort(nuevo_puerto)
        End If

        ' With an IR module port set, the temperature is read from it instead of channel 2.
        nuevo_ir = Numero(txtIRPort, 0, 255, ExtComms.IR_com(0))
        If nuevo_ir <> ExtComms.IR_com(0) Then
            ExtComms.COMM_Close_Connection(ExtComms.COMMS_ENUM.COMM_IR0)
            ExtComms.IR_com(0) = nuevo_ir
            If nuevo_ir > 0 Then ExtComms.COMM_Open_Connection(ExtComms.COMMS_ENUM.COMM_IR0, nuevo_ir)
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

End Class
