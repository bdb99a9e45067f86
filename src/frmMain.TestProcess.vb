' Saves the form's settings, tracks the largest values seen across tests, and moves each test's
' data between the grid, the ensayos collection and the working array canal. InitAllTests clears
' the maxima for the whole set of tests. StartTestProcess clears the peaks for one test, loads
' that test's parameters from its grid row and its data from ensayos, and rebuilds the buffers and
' pens. EndTestProcess then merges that test's peaks into the overall maxima and writes the
' results back to the same row. The shared flag cargando is raised around grid writes, and
' SaveConfig does nothing while it is set. The toolbar buttons call the matching menu handlers.
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form


    ' maximos absolutos de todos los ensayos

    Public WithEvents mnNuevo As System.Windows.Forms.MenuItem
    Public WithEvents mnAbrir As System.Windows.Forms.MenuItem
    Public WithEvents mnDir As System.Windows.Forms.MenuItem
    Public WithEvents mnGuardarComo As System.Windows.Forms.MenuItem
    Public WithEvents mnPreview As System.Windows.Forms.MenuItem
    Public WithEvents mnImprimir As System.Windows.Forms.MenuItem
    Public WithEvents mnRun As System.Windows.Forms.MenuItem
    Public WithEvents mnConfiguracion As System.Windows.Forms.MenuItem
    Public WithEvents mnAcerca As System.Windows.Forms.MenuItem


    Public Sub SaveConfig()
        ' Nothing is written while cargando is set, as it is around the grid writes in
        ' StartTestProcess and EndTestProcess.
        If cargando Then Exit Sub
        'Fichero de configuracion
        SaveSetting(app_name, "main", "path", ruta)
        SaveSetting(app_name, "main", "test_name", test_Name)
        ' Str puts a leading space before non-negative numbers, so most stored numeric values
        ' begin with a blank.
        SaveSetting(app_name, "main", "min_pwm", Str(min_PWM))
        SaveSetting(app_name, "main", "vfd_maxspeed_ms", Str(vfd_maxspeed_ms))
        SaveSetting(app_name, "main", "closed_loop", CStr(IIf(closed_loop, "1", "0")))
        SaveSetting(app_name, "main", "kp", Str(Kp))
        SaveSetting(app_name, "main", "ki", Str(Ki))
        SaveSetting(app_name, "main", "thermocouple_offset", Str(thermocouple_offset))
        SaveSetting(app_name, "main", "tc_filter", Str(tc_filter))
        SaveSetting(app_name, "main", "show_zero_point_PFV", Str(show_zero_point_PFV))
        SaveSetting(app_name, "main", "show_circles_PFV", Str(show_circles_PFV))
        SaveSetting(app_name, "main", "enable_change_dir", Str(enable_change_dir))
        SaveSetting(app_name, "main", "peak_max", Str(peak_max))
        SaveSetting(app_name, "main", "comment", test_comment)
        SaveSetting(app_name, "COMMS", "main_com", Str(puerto))
        SaveSetting(app_name, "main", "language", idioma)
        SaveSetting(app_name, "main", "units_force", Str(unitsForce))
        SaveSetting(app_name, "main", "units_vel", Str(unitsVel))
        SaveSetting(app_name, "main", "units_temp", Str(unitsTemp))
        SaveSetting(app_name, "main", "single_test", Str(single_test))
        SaveSetting(app_name, "main", "autosave", Str(autosave))
        SaveSetting(app_name, "main", "maxlength", Str(maxLengthTime))
        SaveSetting(app_name, "color", "thickness", Str(thickness))
        SaveSetting(app_name, "color", "multispeed_color", Str(MultiSpeedColour))
        SaveSetting(app_name, "main", "landscape", Str(apaisado))
        SaveSetting(app_name, "main", "print_temperature", Str(print_temperature))
        SaveSetting(app_name, "main", "table", Str(tabla))
        SaveSetting(app_name, "main", "color_print", Str(color_print))
        SaveSetting(app_name, "main", "report_type", Str(report_type))

        ' The checks run in order, so if several options are checked the last one wins, and if
        ' none is checked an empty string is stored.
        Dim strOptionx As String = ""
        If optX_FP.Checked Then
            strOptionx = "FP"
        End If
        If optX_FVP.Checked Then
            strOptionx = "FVP"
        End If
        If optX_FV.Checked Then
            strOptionx = "FV"
        End If
        If optX_FPT.Checked Then
            strOptionx = "FPT"
        End If
        If optX_FVT.Checked Then
            strOptionx = "FVT"
        End If

        SaveSetting(app_name, "main", "optionx", strOptionx)
        ' IIf returns an Object, and CStr turns it into "1" or "0".
        SaveSetting(app_name, "main", "average", CStr(IIf(Average, 1, 0)))
        SaveSetting(app_name, "main", "adjust", CStr(IIf(stretch, 1, 0)))
        SaveSetting(app_name, "main", "show_temp", CStr(IIf(chkThermocouple.Checked, 1, 0)))

        SaveSetting(app_name, "main", "spring", CStr(IIf(chkSpring.Checked, 1, 0)))
        SaveSetting(app_name, "main", "compensate", CStr(IIf(chkCompensate.Checked, 1, 0)))

        SaveSetting(app_name, "main", "invert_cell", Str(invert_cell))

        'Save Dyno Information
        SaveSetting(app_name, "dyno", "dyno_name", dyno_name)
        SaveSetting(app_name, "dyno", "sensor_length", Str(sensor_length))

        SaveSetting(app_name, "scale", "max_time", Str(MAX_SEC))
        SaveSetting(app_name, "scale", "max_speed", Str(MAX_SPEED))
        SaveSetting(app_name, "scale", "max_force", Str(MAX_FORCE))


        ' Builds the keys ch00, ch01 and ch02, each with _max, _scale and _decs values.
        For i As Short = 0 To 2
            SaveSetting(app_name, "channels", "ch0" & i & "_max", Str(ch_max(i)))
            SaveSetting(app_name, "channels", "ch0" & i & "_scale", Str(ch_scale(i)))
            SaveSetting(app_name, "channels", "ch0" & i & "_decs", Str(ch_decs(i)))
        Next i

        SaveSetting(app_name, "main", "thr_filter", Str(thr_filter))
        SaveSetting(app_name, "main", "filter", Str(filter_size))
        SaveSetting(app_name, "main", "load_cell_delay", Str(load_cell_delay))
        SaveSetting(app_name, "main", "average_interp", Str(average_interp))
        SaveSetting(app_name, "main", "loop_peak_threshold", Str(loop_peak_threshold))
        SaveSetting(app_name, "main", "spring_offset", Str(latest_spring_offset))
        SaveSetting(app_name, "main", "spring_slope", Str(latest_spring_slope))
        SaveSetting(app_name, "main", "spring_test_date", spring_test_date.ToString())

        Dim col As DataGridViewColumn

        For Each col In grd.Columns
            ' A hidden column is stored with width 0, so one value records both whether the column
            ' is visible and how wide it is.
            SaveSetting(app_name, "columns", col.Name, CStr(IIf(col.Visible, col.Width, 0)))
        Next col

    End Sub

    Public Sub InitAllTests(ByVal dibujar As Boolean)
        ' reset
        reset_max = True
        tests_max_speeds = 0
        MAX_SPEED = 0 'Maxima velocidad absoluta si el dinamometro fuese infinito.
        MIN_SPEED = 0
        MAX_POS = 0 'Maxima posicion absoluta si el dinamometro fuese infinito
        ' When dibujar is True, the time, force and temperature maxima are kept and only the speed
        ' and position limits start again from zero.
        If Not dibujar Then
            MAX_SEC = 0 'Maximo tiempo absoluto
            MAX_FORCE = 0
            MAX_TEMP = 0
        End If
    End Sub

    Public Sub StartTestProcess(ByVal dibujar As Boolean)
        counter = 0
        prev_counter = 0
        tiempo = 0
        maxPos = 0 'Maxima posicion absoluta
        maxSec = 0 'tiempo maximo del ensayo
        minSpeed = 0 'Velocidad Maxima.
        maxSpeed = 0 'Velocidad Maxima.
        Fcom = 0 'Compresion Maxima.
        Ften = 0 'Traccion maxima.
        maxtemp = 0
        ' These starting limits are replaced below by the row's Lmax and Lmin.
        test_max_length = -10000
        test_min_length = 10000
        primero = True
        segundo = True
        resetDibuja = True
        current_loop = 0
        loop_current_speed = -1
        ' current_speed starts at 1, so EndTestProcess compares current_speed - 1 with
        ' tests_max_speeds.
        current_speed = 1

        ' pico de fuerza maxima y minima detectada al modificar de signo la velocidad de estiramiento
        ReDim pfv_force_max(15)
        ReDim pfv_speed_max(15)
        ReDim pfv_force_min(15)
        ReDim pfv_speed_min(15)

        ' Takes one element of the 1-based collection ensayos, hence the + 1 on the zero-based
        ' current_test.
        COMM_Start_Record()

        test_spring_offset = spring_offsets(current_test)
        test_spring_slope = spring_slopes(current_test)
        If dibujar Then
            cadena_maxspeed = CStr(grd.Item("Vmax", current_test).Value)
        Else
            cadena_maxspeed = ""
            cadena_maxforce = ""
            cadena_minforce = ""
            cadena_temp = ""
        End If

        ReDim canal(0, 0)
        canal = ensayos.Item(current_test + 1)

        'Parametros de un ensayo
        With grd.Rows(current_test)
            test_max_length = Val(.Cells("Lmax").Value)
            test_min_length = Val(.Cells("Lmin").Value)
            ResetFilters()
            min_position = test_min_length
            ' test_length has to be read before init_averages runs, because that call sizes
            ' aSpeed, aPos and aForce from it.
            test_length = Val(.Cells("length").Value)
            test_gear_type = Val(.Cells("type").Value)
            test_sensor_length = Val(.Cells("sensor_length").Value)
            test_direction = Val(.Cells("direction").Value)
            test_center = Val(.Cells("center").Value)

            If Not dibujar Then
                cargando = True
                .Cells("maximos").Value = ""
                cargando = False
            End If
            ' A sensor length of 0 means the row has no value, so the global sensor_length is used
            ' and written back into the row.
            If test_sensor_length = 0 Then
                .Cells("sensor_length").Value = sensor_length
                test_sensor_length = sensor_length
            End If
            multi_test = CStr(.Cells("multi").Value)

            ' inicia los promedios y pico de fuerza
            init_averages()

            ' los pens los saco a partir del fichero de configuracion (ciclos)
            pr.Dispose() : pa.Dispose()
            pr = New Pen(ColorTranslator.FromOle(ColorCanal(current_test, 0)), grosor)
            pa = New Pen(ColorTranslator.FromOle(ColorCanal(current_test, 1)), grosor)
        End With
    End Sub
    ''' <summary>
    ''' ReDim without Preserve clears the arrays. The averaging arrays get average_interp + 1 slots
    ''' and the per-sample arrays get test_length + 2 slots.
    ''' </summary>
    Private Sub init_averages()
        ReDim zonas(average_interp)
        ReDim mSpeed(average_interp)
        ReDim mPos(average_interp)
        ReDim mForce(average_interp)
        ReDim aSpeed(test_length + 1)
        ReDim aPos(test_length + 1)
        ReDim aForce(test_length + 1)
        ReDim vueltas_pos(average_interp)
    End Sub

    Private Sub EndTestProcess()
        Dim cic As Boolean
        If grd.RowCount = 0 Then Exit Sub


        If tiempo > MAX_SEC Then
            MAX_SEC = tiempo
        End If

        ' Example: if current_speed ends at 4 and tests_max_speeds is 2, tests_max_speeds becomes
        ' 3.
        If current_speed - 1 > tests_max_speeds Then
            tests_max_speeds = current_speed - 1
        End If

        ' minSpeed is compared by its size, so MIN_SPEED holds the largest speed seen in the
        ' negative direction.
        If Math.Abs(minSpeed) > MIN_SPEED Then
            MIN_SPEED = Math.Abs(minSpeed)
        End If

        If maxSpeed > MAX_SPEED Then
            MAX_SPEED = maxSpeed
        End If

        ' Both directions share one speed scale. With MIN_SPEED 120 and MAX_SPEED 100, MAX_SPEED
        ' becomes 120.
        If MIN_SPEED > MAX_SPEED Then
            MAX_SPEED = MIN_SPEED
        End If

        If maxPos > MAX_POS Then
            MAX_POS = maxPos
        End If

        cic = False
        ' cic records whether the center was unset before it is recalculated. Only in that case is
        ' MAX_POS shifted. Example: Lmax 80 and Lmin 40 give a center of 60, and MAX_POS drops by
        ' 0.06.
        If test_center = 0 Then cic = True
        test_center = (test_max_length + test_min_length) / 2
        If cic Then MAX_POS = MAX_POS - test_center * 0.001



        ' MAX_FORCE ends up as the larger of the compression peak and the tension peak.
        If Fcom > MAX_FORCE Then
            MAX_FORCE = Fcom
        End If

        If Ften > MAX_FORCE Then
            MAX_FORCE = Ften
        End If

        If maxtemp > MAX_TEMP Then
            MAX_TEMP = maxtemp
        End If
        ' The overall maxima above are already updated even when this check or the view check
        ' stops the method before the grid is written.
        If current_test < 0 Then Exit Sub
        If Not grd.Item("view", current_test).Value Then Exit Sub

        cargando = True
        With grd.Rows(current_test)
            .Cells("Time").Value = myFormat(tiempo, 2)
            .Cells("Vmax").Value = cadena_maxspeed
            ' Adding a ";" and replacing each ";" with the unit and a line break gives one tooltip
            ' line per value. With str_speed U, "1.2;3.4" becomes " 1.2 U" and "3.4 U" on separate
            ' lines.
            .Cells("Vmax").ToolTipText = " " & Replace(cadena_maxspeed & ";", ";", " " & str_speed & vbCrLf)
            .Cells("Ften").Value = cadena_maxforce
            .Cells("Ften").ToolTipText = " " & Replace(cadena_maxforce & ";", ";", " " & str_force & vbCrLf)
            .Cells("Fcom").Value = cadena_minforce
            .Cells("Fcom").ToolTipText = " " & Replace(cadena_minforce & ";", ";", " " & str_force & vbCrLf)
            .Cells("tmax").Value = cadena_temp
            .Cells("tmax").ToolTipText = " " & Replace(cadena_temp & ";", ";", " " & str_temp & vbCrLf)
            .Cells("length").Value = test_length
            .Cells("center").Value = test_center
            ' maximos stores the peak speed and the lowest speed, separated by ";".
            .Cells("maximos").Value = maxSpeed & ";" & minSpeed
            .Cells("spring_offset").Value = Str(ToUserUnits(test_spring_offset, UT.FORCE))
            .Cells("spring_slope").Value = Str(ToUserUnits(test_spring_slope, UT.SLOPE))
        End With
        cargando = False
        pos = 0
    End Sub

    Public Function OpenPort(ByRef p As Short, Optional ByVal nomsg As Boolean = False) As Boolean
        puerto = p
        ' serie is set to True only when COMM_Open_Connection reports 1.
        serie = False
        Try
            conectado = commsDLL.COMM_Open_Connection(puerto)
            SetDataScales()
        Catch exc As System.DllNotFoundException

        End Try

        ' The read timer is enabled whether the connection opened or not.
        tmrReadCommData.Enabled = True
        puerto = p
        If conectado = 1 Then
            serie = True
        Else
            serie = False
        End If

        OpenPort = True

    End Function
    Private Sub Cambiar_dir(ByRef directorio As String)
        ' The first pass tries the given folder (the system's temporary folder if it is empty). If
        ' ChDir fails, the error is shown and the second pass falls back to it. If both fail, ruta ends up as
        ' "".
        For aux As Short = 1 To 2
            If directorio = "" Then directorio = System.IO.Path.GetTempPath()

            ' A failed MkDir is ignored, because the ChDir that follows decides whether the folder
            ' can be used.
            On Error Resume Next
            MkDir(directorio)
            On Error GoTo 0

            On Error Resume Next
            ChDir(directorio)
            If Err.Number <> 0 Then
                MsgBox(Err.Description(), MsgBoxStyle.Information)
                directorio = ""
            Else
                Exit For
            End If
            On Error GoTo 0
        Next aux
        ' directorio is ByRef, so the caller's variable is changed as well.
        ruta = directorio
        Me.Text = "ShockAnalyzer. V" & version_software & "  " & directorio
    End Sub

    Private Sub curva_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles curva.DoubleClick
        ReDrawAll()
    End Sub
    ''' <summary>
    ''' Each toolbar button calls the menu handler for the same action and passes the menu item as
    ''' the sender.
    ''' </summary>
    Private Sub cmdMenu_0_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMenu_0.Click
        mnNuevo_Click(mnNuevo, New System.EventArgs())
    End Sub
    Private Sub cmdMenu_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMenu_1.Click
        mnAbrir_Click(mnAbrir, New System.EventArgs())
    End Sub
    Private Sub cmdMenu_2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMenu_2.Click
        mnGuardarComo_Click(mnGuardarComo, New System.EventArgs())
    End Sub
    Private Sub cmdMenu_3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMenu_3.Click
        mnDir_Click(mnDir, New System.EventArgs())
    End Sub
    Private Sub cmdMenu_4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMenu_4.Click
        mnRun_Click(mnRun, New System.EventArgs())
    End Sub
    Private Sub cmdMenu_5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMenu_5.Click
        mnPreview_Click(mnPreview, New System.EventArgs())
    End Sub
    Private Sub cmdMenu_6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMenu_6.Click
        mnImprimir_Click(mnImprimir, New System.EventArgs())
    End Sub
    Private Sub cmdMenu_7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdConf.Click
        mnConfiguracion_Click(mnConfiguracion, New System.EventArgs())
    End Sub
    Private Sub cmdMenu_8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdLoadCell.Click
        Dim f As New frmLoadCell
        f.ShowDialog()
        ' After the load-cell dialog closes, SetDataScales applies the scales again, as OpenPort
        ' does after it connects.
        SetDataScales()
    End Sub
    Private Sub cmdMenu_9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMenu_9.Click
        mnAcerca_Click(mnAcerca, New System.EventArgs())
    End Sub


    ''' <summary>
    ''' The third argument of Add is Before. After the removal, inserting before position
    ''' current_test + 1 puts canal back in its old slot. Example: with 5 tests and current_test 2,
    ''' item 3 is removed and the new item goes in before the old item 4. The last test has no item
    ''' after it, so canal is appended instead.
    ''' </summary>
    Private Sub Update_Test_at_Collection()
        ensayos.Remove(current_test + 1)
        If current_test < total_tests - 1 Then
            ensayos.Add(canal, , current_test + 1)
        Else
            ensayos.Add(canal)
        End If
    End Sub
    Private Function EnsayoVacio() As Boolean
        Dim sumas, max_ As Single
        ' Only column 0 of canal is read, over rows 1 to test_length: a test is empty when the
        ' mean of those readings stays under a fifth of their maximum.
        For i As Integer = 1 To test_length
            sumas = sumas + canal(i, 0)
            If canal(i, 0) > max_ Then max_ = canal(i, 0)
        Next i
        ' Example: with test_length 100 and a maximum of 50, the limit is 1000, so readings that
        ' sum to 900 make the test empty.
        If sumas < (max_ * test_length * 0.2) Then
            EnsayoVacio = True
        End If
    End Function

End Class
