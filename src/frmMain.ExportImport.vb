' Moves test data in and out of the form's shared sample table canal, which holds position, force
' and a third channel per sample. tmrReadCommData_Tick drains the acquisition FIFO into ch_value
' and, while a test runs, into canal(counter, channel); ImportTest fills canal from a CSV file
' instead. GuardarExcel writes canal back out as CSV rows. prepareAverages adds resampled points
' into the mPos, mForce, mSpeed and vueltas_pos sums, and ExportSpeed divides those sums into a
' speed-to-force table after redrawing the current test. Both exporters write through VB file
' number 1 and close it in a Finally block, and the rest of the file handles redraws and enables
' controls by user level.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Halves the zoom factor and redraws.
    ''' </summary>
    Private Sub zoom_menos()
        'zoom_menos boton
        zoom = zoom / 2
        ' Halving 1 gives 0.5, which is below 1, so Reset_Zoom runs instead of letting the factor
        ' drop further.
        If zoom < 1 Then Reset_Zoom()
        ReDrawAll()
    End Sub

    Private Sub mnExportExcel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnExportExcel.Click
        ' Nothing is exported when there are no tests or no test is selected (current_test is -1).
        If ensayos.Count = 0 Or current_test = -1 Then Exit Sub

        Dim df As New SaveFileDialog
        With df
            ' The export follows the grid's highlighted row, which also becomes current_test, and
            ' the suggested file name is that row's name cell.
            current_test = grd.CurrentRow.Index
            .FileName = CStr(grd.CurrentRow.Cells("name").Value)
            .DefaultExt = "*.csv"
            .Title = msg(26)
            .Filter = msg(157)
            ' Cancelling the dialog leaves without creating a file.
            If .ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
            If Err.Number Then Exit Sub
            If .FileName = "" Then Exit Sub
            'guardar    
            GuardarExcel(.FileName)
        End With

    End Sub


    ''' <summary>
    ''' Writes a header from Cabecera, a blank line and a column title line, then one line per
    ''' sample from 0 to test_length - 1. Each line has five fields separated by "; ", written by
    ''' the inner loop in column order, with the last field ending the line.
    ''' </summary>
    Private Sub GuardarExcel(ByVal fichero As String)
        'guarda las muestras en un fichero excel
        Dim i As Long
        Dim v As Double
        Dim row As DataGridViewRow
        Dim exportIteration As Integer
        Dim count_speed As Integer
        Dim separator As String = "; "
        Dim speed As Single

        Try
            ' Output mode replaces any existing file. If the open fails, the message is shown and
            ' nothing is written.
            FileOpen(1, fichero, OpenMode.Output, OpenAccess.Write)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try


        Try
            Print(1, Cabecera() & ControlChars.NewLine)
            Print(1, ControlChars.NewLine)
            Print(1, "SAMPLE" & separator & "POSITION" & separator & "SPEED (" & str_speed & ")" & separator & "FORCE (" & str_force & ")" & separator & "TEMP (" & str_temp & ")" & ControlChars.NewLine)
            row = grd.Rows(current_test)

            StartTestProcess(False)
            count_speed = 0
            v = AnguloInicial()
            rpm_value = 1
            ' This speed is printed only for sample 0; every later row replaces it with a finite
            ' difference. rpm_value is left at 1 after the export.
            speed = CalculaVelocidad(rpm_value, v)
            v = v + inc_ang
            For i = 0 To test_length - 1
                For exportIteration = 0 To 4
                    Select Case exportIteration
                        Case 0
                            ' count_speed starts at 0 and rises once per row, so it always equals
                            ' i.
                            Print(1, CStr(count_speed) & separator)
                            count_speed = count_speed + 1
                        Case 1
                            Print(1, CStr(canal(i, 0)) & separator)
                        Case 2
                            ' Position change over one sample interval, with delta_time turned
                            ' from milliseconds to seconds. If positions 0.5 apart are 10 ms
                            ' apart, the speed is 0.5 / 0.01 = 50 raw position units per second.
                            If i > 0 Then speed = (canal(i, 0) - canal(i - 1, 0)) / (delta_time / 1000)
                            Print(1, CStr(speed) & separator)
                        Case 3
                            ' Force (canal column 1) and the third channel (column 2) go through
                            ' ToUserUnits. Position and speed are written as stored.
                            Print(1, CStr(ToUserUnits(canal(i, 1), UT.FORCE)) & separator)
                        Case 4
                            Print(1, CStr(ToUserUnits(canal(i, 2), UT.TEMP)) & ControlChars.NewLine)
                    End Select
                Next exportIteration
            Next i


        Finally
            FileClose(1)
        End Try

        ' Reached only when every row was written. An exception during writing closes the file in
        ' the Finally block and leaves before this message.
        MsgBox("Export Excel OK", MsgBoxStyle.Information)
    End Sub

  
    Private Sub mnExportSpeed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnExportSpeed.Click

        ' Same selection rules as the CSV export, with a text file as the target.
        If ensayos.Count = 0 Or current_test = -1 Then Exit Sub

        Dim df As New SaveFileDialog

        With df
            current_test = grd.CurrentRow.Index
            .FileName = CStr(grd.CurrentRow.Cells("name").Value)
            .DefaultExt = "*.txt"
            .Title = msg(26)
            .Filter = "Text Files (*.txt)|*.txt|All files|*.*"
            If .ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
            If Err.Number Then Exit Sub
            If .FileName = "" Then Exit Sub
            'save
            ExportSpeed(.FileName)
        End With
    End Sub

    ''' <summary>
    ''' Builds one averaged speed and force per resampled point, then writes two tab-separated
    ''' tables: one for positive speeds (labelled with msg(143)) and one for negative speeds
    ''' (msg(144)). For each target speed in speed_data, each table gives the force linearly
    ''' interpolated between the two averaged points whose speeds bracket the target.
    ''' </summary>
    Private Sub ExportSpeed(ByVal fichero As String)
        Dim out_speed() As Single
        Dim out_force() As Single
        Dim i As Integer
        Dim exportIteration As Integer
        Dim index As Integer
        Dim fraction As Single
        Dim p_force As Single
        Dim L_speed As Single
        Dim old_mode As Integer
        Dim force As Single
        Dim old_Average As Boolean
        Dim old_stretch As Boolean

        ' modo is saved and restored along with the two switches, so any change made to it during
        ' the redraw is undone.
        old_mode = modo
        old_Average = Average
        old_stretch = stretch

        ' Averaging and stretch are forced on for this redraw of the current test, whose
        ' accumulated mSpeed, mForce and vueltas_pos are read below. The previous settings are
        ' restored once they are read.
        Average = True
        stretch = True

        DrawGraphs(Nothing, Nothing, False, current_test)

        ' ReDim gives zeroed arrays from 0 to average_interp. Points with no contributions, and
        ' index 0, which the loop below starts past, stay at 0.
        ReDim out_speed(average_interp)
        ReDim out_force(average_interp)
        Try
            ' Binary mode writes from the start of an existing file without shortening it, so the
            ' file is deleted first. A missing file raises an error here, which is ignored.
            Kill(fichero)
        Catch ex As Exception
        End Try

        Try
            FileOpen(1, fichero, OpenMode.Binary, OpenAccess.Write)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try

        Try
            ' Average = sum / number of contributions. For example, mSpeed 30 over 3 contributions
            ' gives 10, which is then converted to user units. Force needs no conversion because
            ' prepareAverages already summed it in user units.
            For i = 1 To average_interp
                If vueltas_pos(i) > 0 Then
                    out_speed(i) = ToUserUnits(Me.mSpeed(i) / vueltas_pos(i), UT.VEL)
                    out_force(i) = Me.mForce(i) / vueltas_pos(i)
                End If
            Next

            modo = old_mode
            Average = old_Average
            stretch = old_stretch

            ' Pass 1 tabulates positive speeds and pass 2 tabulates negative speeds by magnitude.
            For exportIteration = 1 To 2
                i = 0
                If exportIteration = 1 Then
                    FilePut(1, "SPEED" & Chr(9) & "FORCE" & ControlChars.NewLine)
                    FilePut(1, str_speed & Chr(9) & str_force & " (" & msg(143) & ")" & ControlChars.NewLine)
                    ' Scans forward to the first upward zero crossing (previous speed 0 or less,
                    ' current speed above 0). With speeds 0, -2, -1, 3 from index 0, the scan
                    ' stops at i = 3 with L_speed = -1.
                    Do Until (L_speed <= 0 And out_speed(i) > 0)
                        L_speed = out_speed(i)
                        p_force = out_force(i)
                        i = i + 1
                    Loop
                Else
                    FilePut(1, "SPEED" & Chr(9) & "FORCE" & ControlChars.NewLine)
                    FilePut(1, str_speed & Chr(9) & str_force & " (" & msg(144) & ")" & ControlChars.NewLine)
                    ' Scans forward to the first downward crossing, where the previous speed is
                    ' above 0 and the current speed is 0 or less.
                    Do Until (L_speed > 0 And out_speed(i) <= 0)
                        L_speed = out_speed(i)
                        p_force = out_force(i)
                        i = i + 1
                    Loop
                End If
                ' These resets come after the crossing scan, so the first bracket's lower end is
                ' speed 0 and force 0 until the inner loop moves on.
                index = 0
                current_loop = 0
                p_force = 0
                L_speed = 0
                ' speed_data is read until its first entry that is not positive, or until its end.
                ' The scan index i only moves forward, so each target is bracketed at or after the
                ' point used for the previous target.
                Do While index < speed_data.GetLength(0) AndAlso speed_data(index) > 0
                    ' In pass 2 the speed is negated so that negative speeds are compared by
                    ' magnitude with the positive targets. Past test_sensor_length the scan wraps
                    ' to 1 and counts a lap; after two laps without reaching the target, the table
                    ' ends.
                    Do While (IIf(exportIteration = 1, out_speed(i), -out_speed(i)) < speed_data(index)) And current_loop < 2
                        L_speed = out_speed(i)
                        p_force = out_force(i)
                        i = i + 1
                        If i > test_sensor_length Then
                            i = 1
                            current_loop = current_loop + 1
                        End If
                    Loop
                    If current_loop = 2 Then Exit Do
                    ' Fraction of the way from the previous point to the current one. With target
                    ' 5, L_speed 4, out_speed 6 and forces 100 and 120, fraction = (5 - 4) / 2 =
                    ' 0.5 and force = 110. Pass 2 gives the same numbers with speeds -4 and -6.
                    fraction = (speed_data(index) - System.Math.Abs(L_speed)) / System.Math.Abs((out_speed(i) - L_speed))
                    force = (out_force(i) - p_force) * fraction + p_force
                    ' Str puts a leading space before positive numbers. Each row ends with a tab
                    ' before the newline.
                    FilePut(1, Str(ToUserUnits(speed_data(index), UT.VEL)) & Chr(9) & Str(force) & Chr(9))
                    FilePut(1, ControlChars.NewLine)
                    index = index + 1
                Loop
                ' Dashed line that separates the two tables.
                FilePut(1, "----------------------------" & ControlChars.NewLine)
            Next exportIteration
        Finally
            ' A failed write still closes the file, so the next export can open it.
            FileClose(1)
        End Try

        MsgBox("Export Speed OK", MsgBoxStyle.Information)
    End Sub


    ''' <summary>
    ''' prepareAverages reads this box to decide on spring compensation, so the curves are rebuilt.
    ''' </summary>
    Private Sub chkCompensate_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkCompensate.CheckedChanged
        ReDrawAll()
    End Sub
 

    Private Sub chkInvert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkInvert.Click
        ' The new state is stored before the redraw so that the redraw uses it.
        invert_cell = chkInvert.Checked
        ReDrawAll()
    End Sub

    Private Sub chkMove_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkMove.CheckedChanged
        ' Checking the box drives the machine at min_PWM, and unchecking it stops the machine.
        If chkMove.Checked Then
            SendCommand(CMD_PWM, min_PWM)
        Else
            StopMachine()
        End If
    End Sub


    Dim suma_speed As Single
    Private main_index_speed As Integer
    Private index_max_speed As Integer
    Private force_ir As Single
    Private speed_ir As Single
    Private periodic_force_ir As Integer
    Private conta_vuelta As Short
    Private conta_speed As Integer
    Private additionalSample As Short
    ''' <summary>
    ''' Position from the previous FIFO sample, used for ag and for the repeated-position check.
    ''' </summary>
    Private last_tick_pos As Single
    Private last_ag As Single
    ''' <summary>
    ''' Counts every sample taken from the FIFO. It is never reset in this code.
    ''' </summary>
    Private FIFO_samples As Long
    ''' <summary>
    ''' Position change per second between two consecutive samples.
    ''' </summary>
    Private ag As Single
    ''' <summary>
    ''' Running maximum of force, and below it of negated force, since each was last published as a
    ''' peak.
    ''' </summary>
    Private aForce_pico As Single
    Private aForce_pico_min As Single
    ' Milliseconds between samples.
    Private Const delta_time As Double = INTERVAL * 1000
    ''' <summary>
    ''' For each sample waiting in the FIFO, reads channels 2, 1 and 0 in that order and stores the
    ''' values. It then updates speed, extremes and peaks, smooths the stored position and advances
    ''' counter. After the FIFO is drained, it calls CheckConnection.
    ''' </summary>
    Private Sub tmrReadCommData_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrReadCommData.Tick
        Dim reading As Single
        Dim next_sample As Long

        ' Static values persist across ticks. last_ag_max holds the largest absolute ag since the
        ' last speed peak was published. sumIfirst flags a sample whose position repeated the
        ' previous one.
        Static last_ag_max As Single
        Static sumIfirst As Integer = 0

        Dim i As Short
        Dim value_pos As Single

        While (commsDLL.COMM_Get_FIFO_Size <> 0)
            FIFO_samples = FIFO_samples + 1
            'GET ALL CHANNELS
            For i = 2 To 0 Step -1
                ' Channel 0 is read last, and it is the only read that passes 1 as the second
                ' argument.
                If i = 0 Then next_sample = 1 Else next_sample = 0
                ch_raw(i) = commsDLL.COMM_Get_CH_Raw(i)
                reading = commsDLL.COMM_Get_CH_Value(i, next_sample)
                ' When IR_com(0) is above 0, channel 2 takes the ExtComms IR0 value instead of the
                ' commsDLL value.
                If i = 2 Then If IR_com(0) > 0 Then reading = ExtComms.COMM_Get_CH_Value(ExtComms.COMMS_ENUM.COMM_IR0, 0)

                ch_value(i) = reading
                AddRealTimeValue(i, ch_value(i))


                ' During a spring test, position and force (channels 0 and 1) go to frmData under
                ' the current counter.
                If spring_test And i < 2 Then
                    frmData.DefInstance.addSample(counter, i, ch_value(i))
                End If

                If running Then
                    ' Samples beyond maxLengthTime * SAMPLES_PER_SECOND are not stored. The check
                    ' on counter below then ends the test.
                    If counter < (maxLengthTime * SAMPLES_PER_SECOND) Then
                        canal(counter, i) = ch_value(i)
                    End If
                    ' Only position is plotted on the running window.
                    If i = 0 Then
                        frmRunning_.dibujar(ch_value(i))
                    End If
                End If
            Next
            value_pos = GetRealTimeValue(0)

            ' With positions 10.0 then 10.2 and delta_time 10 ms, ag = 0.2 / 0.01 = 20 units per
            ' second.
            ag = (value_pos - last_tick_pos) / (delta_time / 1000)
            ' The peak only rises. A new maximum of 10 or less is stored as 0.
            If speed_RPM > max_peak_rpm Then max_peak_rpm = IIf(speed_RPM > 10, speed_RPM, 0)

            'cals min and max of position and force
            If frmData.DefInstance.Visible Then IsPositionMax(ch_value(0))
            If Not frmConfiguracion_ Is Nothing Then
                If frmConfiguracion_.Visible Then IsPositionMax(ch_value(0))
            End If
            ' The test's position extremes cover every sample, whether or not a test is running.
            If ch_value(0) > test_max_length Then test_max_length = ch_value(0)
            If ch_value(0) < test_min_length Then test_min_length = ch_value(0)

            If ch_value(1) > aForce_pico Then aForce_pico = ch_value(1)
            If System.Math.Abs(ag) > last_ag_max Then last_ag_max = System.Math.Abs(ag)
            If -ch_value(1) > aForce_pico_min Then aForce_pico_min = -ch_value(1)

            ' A running peak above the published one is published and the running peak restarts at
            ' 0. A force peak of 2 or less is published as 0, as is a speed peak of 0.01 or less
            ' below.
            If max_peak_force < aForce_pico Then
                peak_detected = True
                max_peak_force = IIf(aForce_pico > 2, aForce_pico, 0)
                aForce_pico = 0
            End If
            If min_peak_force < aForce_pico_min Then
                peak_detected = True
                min_peak_force = IIf(aForce_pico_min > 2, aForce_pico_min, 0)
                aForce_pico_min = 0
            End If
            If max_peak_speed < last_ag_max Then
                peak_detected = True
                max_peak_speed = IIf(last_ag_max > 0.01, last_ag_max, 0)
                last_ag_max = 0
            End If
            'classic 
            If running Then
                ' If the previous sample repeated its predecessor's position, the stored middle
                ' position becomes the mean of its neighbours. canal(counter, 0) already holds the
                ' current sample, because counter is not yet incremented. For example, 4, 4, 6
                ' becomes 4, 5, 6.
                If sumIfirst <> 0 And counter > 1 Then
                    canal(counter - 1, 0) = ((canal(counter - 2, 0) + canal(counter, 0)) / 2)
                    sumIfirst = 0
                End If
                'calculo linea media
                If ch_value(0) = last_tick_pos Then sumIfirst = 1
            End If

            If spring_test Or running Then
                ' Once counter reaches the storage limit during a test, the test is stopped
                ' instead of counting on. A spring test without a run counts on with no limit.
                If running And counter >= (maxLengthTime * SAMPLES_PER_SECOND) Then
                    running = False
                    StopMachine()
                    frmRunning_.Close()
                    MsgBox("Max Test Duration Exceeded" & ControlChars.NewLine & "Please set a higher value at configuration window", MsgBoxStyle.Exclamation)
                Else
                    counter = counter + 1
                End If
            End If
            ' Kept for the next sample's ag and the repeated-position check.
            last_tick_pos = value_pos
            last_ag = ag

            ' Reloaded for every sample read.
            connection_timeout = TIMEOUT_VALUE
        End While

        CheckConnection()

    End Sub

    Private force_ir_pos As Integer
    ''' <summary>
    ''' Imports each selected file in turn, then redraws once. An error raised by the dialog jumps
    ''' to err1, which ends the handler.
    ''' </summary>
    Private Sub mnImportExcel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnImportExcel.Click
        Dim o As New Windows.Forms.OpenFileDialog
        With o
            .FileName = ""
            .DefaultExt = "*.csv"
            .Title = msg(56)
            .Filter = msg(157)
            .Multiselect = True

            On Error GoTo err1
            .ShowDialog()
            On Error GoTo 0

            ' An empty name means no file was chosen.
            If .FileName = "" Then Exit Sub

            Dim filenames() As String
            Dim c As Short
            filenames = .FileNames
            If VB.UBound(filenames) = -1 Then Exit Sub

            For c = 0 To VB.UBound(filenames)
                ImportTest(filenames(c))
            Next
            ReDrawAll()

        End With
err1:
    End Sub

    ''' <summary>
    ''' Adds a test from a semicolon-separated CSV file. The header line maps the column names t,
    ''' pos, force, multi and offset_force to positions. Each data line then fills canal row i, and
    ''' the grid row receives the length and the multi entries.
    ''' </summary>
    Private Sub ImportTest(ByRef filename As String)
        Dim i As Integer, i_old As Integer
        Dim j As Integer
        Dim line As String
        Dim str_Multi As String
        Dim view_speed As Short
        Dim row As DataGridViewRow
        Dim strTest As String
        Dim stramp As String = ""
        Dim dir As String = ""

        dir = ""

        'separas nombre fichero del path si lo hubiera
        strTest = filename
        ' Keeps the text before the last backslash as dir and the text after it as the name. For
        ' example, "a\b\run1.csv" gives dir "a\b" and strTest "run1.csv".
        Do
            i_old = InStr(i_old + 1, filename, "\")
            If i_old > 0 Then
                dir = VB.Left(filename, i_old - 1)
                strTest = VB.Mid(filename, i_old + 1)
            End If
        Loop Until i_old = 0

        If dir <> "" Then Cambiar_dir(dir)
        ' The working directory has already changed when a file without a .csv extension is
        ' skipped.
        If VB.LCase(VB.Right(filename, 4)) <> ".csv" Then Exit Sub
        ' The new test takes index total_tests.
        current_test = total_tests

        Dim reader As System.IO.StreamReader

        reader = New System.IO.StreamReader(filename)
        Try
            If VB.LCase(VB.Right(strTest, 4)) = ".csv" Then strTest = VB.Left(strTest, Len(strTest) - 4)

            row = añadirEnsayo(UCase(strTest))
            cargando = True
            counter = 0

            Dim position As Integer = -1, force As Integer = -1, sample As Integer = -1
            Dim multi As Integer = -1, offset_force As Integer = -1
            Dim offset As Integer = 0

            line = reader.ReadLine()
            line = line.Replace(" ", "")

            'obtener la posicion de cada parametro 
            j = 0
            ' parse leaves the current field in line and the rest in stramp, which becomes line
            ' for the next field. Only fields followed by a ";" are read, up to 15 of them. For
            ' example, "t;pos;force;" gives sample 0, position 1 and force 2.
            Do While j < 15 And InStr(line, ";") > 0
                parse(line, stramp, ";")
                ' Unrecognised names are ignored. Missing columns keep -1, which never matches a
                ' column index because j starts at 0.
                Select Case line
                    Case "t"
                        sample = j
                    Case "pos"
                        position = j
                    Case "force"
                        force = j
                    Case "multi"
                        multi = j
                    Case "offset_force"
                        offset_force = j
                End Select
                line = stramp
                j = j + 1
            Loop
            i = 0
            Do While reader.Peek >= 0
                line = reader.ReadLine()
                line = line.Replace(" ", "")
                j = 0
                Do While j < 15 And InStr(line, ";") > 0
                    parse(line, stramp, ";")
                    Select Case j
                        Case sample
                            ' The t column is stored in channel 2, the channel GuardarExcel writes
                            ' as TEMP.
                            canal(i, 2) = Val(line)
                        Case position
                            canal(i, 0) = Val(line)
                        Case force
                            ' An offset column before this one has given this row's offset; one after
                            ' it takes its offset off itself.
                            canal(i, 1) = Val(line) - IIf(offset_force < force, offset, 0)
                        Case multi
                            ' Commas become semicolons so that the entries can be split on ";"
                            ' below. Each data row with a multi column overwrites the cell.
                            line = line.Replace(",", ";")
                            row.Cells("multi").Value = line
                        Case offset_force
                            ' If the offset column comes after force, force has already been
                            ' stored and is reduced here. For example, force 10 with offset 3
                            ' becomes 7.
                            offset = Val(line)
                            canal(i, 1) = canal(i, 1) - offset
                    End Select
                    line = stramp
                    j = j + 1
                Loop
                ' i counts data rows and becomes the test length, so canal must have room for
                ' every row.
                i = i + 1
            Loop

            'import multiplexed data
            row.Cells("length").Value = i
            test_length = i
            row.Cells("Ften").Value = 200
            str_Multi = CStr(row.Cells("multi").Value)
            With CType(row.Cells("view_speed"), DataGridViewComboBoxCell)
                'el text y despues el value
                Do While str_Multi <> ""
                    view_speed = view_speed + 1
                    .Items.Add(CStr(view_speed) & ": " & parse(str_Multi, ";"))
                Loop
                If .Items.Count > 0 Then
                    'iniciar secuencia
                    .Value = "All"
                    test_view_speed = 0
                End If
            End With

            ' Reallocating averages clears any previous test's values.
            ReDim averages(average_interp, 2)
            reader.Close()
        Catch
            ' A file that can't be read is not left open, nor loading set.
            reader.Close() : cargando = False : Throw
        End Try
        ' Loading is cleared before the collection update, the value refresh and the zoom reset,
        ' which run only after a successful read.
        cargando = False

        Update_Test_at_Collection()
        CargarValores()

        Reset_Zoom()

    End Sub

    ''' <summary>
    ''' Adds one pass of collected samples (aPos, aForce, aSpeed, av_cont entries) into the
    ''' per-point sums mPos, mForce and mSpeed, and counts each contribution in vueltas_pos. The
    ''' three arguments are used only for the empty-range check.
    ''' </summary>
    Private Sub prepareAverages(ByVal start_sample As Object, ByVal end_sample As Object, ByVal speed_index As Object)
        Dim av_FIRST_index As Single, av_second_index As Single
        Dim AV_FIRST_pos As Single, AV_FIRST_force As Single, AV_FIRST_speed As Single
        Dim av_second_pos As Single, av_second_force As Single, av_second_speed As Single
        Dim interp_speed As Single
        Dim interp_pos As Single, interp_force As Single
        Dim interp_index As Short

        If end_sample <= start_sample Or av_cont = 0 Then Exit Sub

        Dim speed_compare_max As Single, speed_compare_min As Single

        For interp_index = 0 To average_interp
            ' Resamples the av_cont collected samples onto average_interp + 1 evenly spaced
            ' points. With av_cont 50, average_interp 100 and interp_index 3 the index is 1.5, so
            ' entries 1 and 2 are mixed half and half. At interp_index = average_interp the index
            ' reaches av_cont + 1, so aPos, aForce and aSpeed need that many entries.
            av_second_index = av_cont * interp_index / average_interp 'index to interpolate
            av_FIRST_index = Fix(av_second_index) 'index to interpolate
            av_second_index = av_second_index - av_FIRST_index

            AV_FIRST_pos = aPos(av_FIRST_index)
            AV_FIRST_force = aForce(av_FIRST_index)
            AV_FIRST_speed = aSpeed(av_FIRST_index)

            av_second_pos = aPos(av_FIRST_index + 1)
            av_second_force = aForce(av_FIRST_index + 1)
            av_second_speed = aSpeed(av_FIRST_index + 1)

            ' Linear mix of the two neighbouring samples, weighted by the fractional part of the
            ' index.
            interp_pos = AV_FIRST_pos * (1 - av_second_index) + av_second_pos * av_second_index
            interp_force = AV_FIRST_force * (1 - av_second_index) + av_second_force * av_second_index
            interp_speed = AV_FIRST_speed * (1 - av_second_index) + av_second_speed * av_second_index

            If chkCompensate.Checked Then
                ' Removes the spring line from the force. With offset 2, slope 0.5 and position
                ' 10, 7 is subtracted.
                interp_force = interp_force - (test_spring_offset + test_spring_slope * interp_pos)
            End If
      
            ' Position and force are summed in user units and speed is summed raw. ExportSpeed
            ' converts speed after averaging.
            mPos(interp_index) = mPos(interp_index) + ToUserUnits(interp_pos, UT.VEL)
            mForce(interp_index) = mForce(interp_index) + ToUserUnits(interp_force, UT.FORCE)
            mSpeed(interp_index) = mSpeed(interp_index) + interp_speed

            ' Both bounds start at 0 on each call, so pos_max_speed moves only for a positive
            ' speed and pos_min_speed only for a negative one. A point cannot update both.
            If speed_compare_max < interp_speed Then
                speed_compare_max = interp_speed
                pos_max_speed = interp_index
            ElseIf speed_compare_min > interp_speed Then
                speed_compare_min = interp_speed
                pos_min_speed = interp_index
            End If

            ' vueltas_pos is the divisor ExportSpeed uses, and zonas marks the point as covered.
            vueltas_pos(interp_index) = vueltas_pos(interp_index) + 1
            zonas(interp_index) = True
        Next

        ' Clears the collected buffer, so a further call exits at its first check until new samples
        ' arrive.
        av_cont = 0

    End Sub
    ''' <summary>
    ''' Enables menus, buttons and frmData controls according to the logged-in user level.
    ''' </summary>
    Private Sub UpdateMenusAfterPasswordChange()
        'create array for languages depending on loaded language
        If cargando Then
            Dim user_labels(2) As String
            user_labels(0) = msg(176)
            user_labels(1) = msg(177)
            user_labels(2) = msg(178)
            InitUserLabels(user_labels)
        End If
        '----------------

        Select Case user
            ' OPE disables editing and running. ENG allows tests but not configuration, load cell
            ' or zeroing. ADM enables everything. Any other user value leaves the controls
            ' unchanged.
            Case P_USER.OPE
                mnConfiguracion.Enabled = False
                mnLoadCell.Enabled = False

                cmdConf.Enabled = False
                cmdLoadCell.Enabled = False

                'frmData
                frmData.DefInstance.cmbPosition.Enabled = False
                frmData.DefInstance.txtStroke.Enabled = False
                frmData.DefInstance.txtAngle.Enabled = False
                frmData.DefInstance.grd.Enabled = False
                frmData.DefInstance.btnZero.Enabled = False
                frmData.DefInstance.cmdAddProfile.Enabled = False
                frmData.DefInstance.cmdRemoveProfile.Enabled = False
                frmData.DefInstance.cmdRun.Enabled = False
                frmData.DefInstance.txtSpeed.Enabled = False
                frmData.DefInstance.cmdSpringTest.Enabled = False

                frmData.DefInstance.txtSpringSlope.Enabled = False
                frmData.DefInstance.txtSpringOffset.Enabled = False
            Case P_USER.ENG
                mnConfiguracion.Enabled = False
                mnLoadCell.Enabled = False

                cmdConf.Enabled = False
                cmdLoadCell.Enabled = False

                'frmData
                frmData.DefInstance.cmbPosition.Enabled = True
                frmData.DefInstance.txtStroke.Enabled = True
                frmData.DefInstance.txtAngle.Enabled = True
                frmData.DefInstance.grd.Enabled = True
                frmData.DefInstance.btnZero.Enabled = False
                frmData.DefInstance.cmdAddProfile.Enabled = True
                frmData.DefInstance.cmdRemoveProfile.Enabled = True
                frmData.DefInstance.cmdRun.Enabled = True
                frmData.DefInstance.txtSpeed.Enabled = True
                frmData.DefInstance.cmdSpringTest.Enabled = True
                frmData.DefInstance.txtSpringSlope.Enabled = True
                frmData.DefInstance.txtSpringOffset.Enabled = True
            Case P_USER.ADM
                mnConfiguracion.Enabled = True
                mnLoadCell.Enabled = True
                cmdConf.Enabled = True
                cmdLoadCell.Enabled = True

                'frmData
                frmData.DefInstance.cmbPosition.Enabled = True
                frmData.DefInstance.txtStroke.Enabled = True
                frmData.DefInstance.txtAngle.Enabled = True
                frmData.DefInstance.grd.Enabled = True
                frmData.DefInstance.btnZero.Enabled = True
                frmData.DefInstance.cmdAddProfile.Enabled = True
                frmData.DefInstance.cmdRemoveProfile.Enabled = True
                frmData.DefInstance.cmdRun.Enabled = True
                frmData.DefInstance.txtSpeed.Enabled = True
                frmData.DefInstance.cmdSpringTest.Enabled = True
                frmData.DefInstance.txtSpringSlope.Enabled = True
                frmData.DefInstance.txtSpringOffset.Enabled = True
        End Select

        ' The users button and the status bar user name appear only when passwords are enabled.
        cmdUsers.Visible = passEnabled
        If passEnabled Then estado.Panels.Item(1).Text = user_s(user)

    End Sub
    ''' <summary>
    ''' The controls are refreshed after the login dialog closes, whatever the login result.
    ''' </summary>
    Private Sub mnPass_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnPass.Click
        Dim f As New frmLogin
        f.ShowDialog()
        UpdateMenusAfterPasswordChange()

    End Sub
    ''' <summary>
    ''' Same login and refresh sequence as the menu item.
    ''' </summary>
    Private Sub cmdUsers_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUsers.Click
        Dim f As New frmLogin
        f.ShowDialog()
        UpdateMenusAfterPasswordChange()
    End Sub


End Class
