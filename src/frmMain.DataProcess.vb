' Processes one recorded sample at a time for the main form and handles the form's grid, chart and
' menu events. DataProcess reads row counter of canal (channel 0 position, 1 force, 2
' temperature). It filters the readings, derives speed and passes the filtered position to
' CheckNewTurn, which closes loops and steps through speeds. It then updates peaks in
' comprobar_limites, picks the x value and hands the point to Draw_Line, which joins it to the
' previous point kept in its statics. All of them share form fields such as counter, primero, pos,
' current_loop and current_speed. A test needs primero set and current_loop at 0 before its first
' call so that the filters are seeded.
Option Strict Off
Option Explicit On

Imports System.Math

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Advances counter at the end, so a recording is stepped through by calling this once per row.
    ''' im is not read here. gr may be Nothing, and then Draw_Line draws nothing. Passing draw False
    ''' marks the call as analysis, which lets time and peaks advance for any speed.
    ''' </summary>
    Public Sub DataProcess(Optional ByVal im As Image = Nothing, Optional ByVal gr As Graphics = Nothing, Optional ByVal draw As Boolean = True)
        Const dt As Double = INTERVAL 'PERIODE STANDARD 1ms (1000Hz)
        ' val and val_f are filter cascades kept between calls: stage 0 holds the raw reading and
        ' each later stage averages its own previous value with the stage before, so the last
        ' stage lags more the more stages there are.
        Static val(50) As Double
        Static val_f(50) As Double
        ' Set through CheckNewTurn when one speed's loops are finished; it then blanks drawing for
        ' a fixed number of samples.
        Static Clear_screen As Boolean = False
        Static val_old, v_m, val_curr As Double
        Static contador As Integer
        Dim no_draw As Boolean
        Dim analysing As Boolean = Not draw ' draw may be cleared below

        ' Start of a new sample: the position and force stages are seeded with the first readings
        ' so the filters neither ramp up from zero nor keep an earlier test's readings.
        If primero And current_loop = 0 Then 'se empieza una nueva muestra
            position = 0
            val_old = canal(counter, 0)
            temp = ToUserUnits(canal(counter, 2), UT.TEMP)
            ' A positive offset_temp takes 30 off every temperature reading, here and for each
            ' later sample.
            If offset_temp > 0 Then temp -= 30
            For i As Integer = 0 To filter_size
                val(i) = canal(counter, 0)
                val_f(i) = canal(counter, 1)
            Next i
        End If

        ' A force reading identical to the previous one is not drawn unless averaging is on, but
        ' it is still filtered and counted.
        If counter > 0 And Not Average Then
            If canal(counter, 1) = canal(counter - 1, 1) Then
                draw = False
            End If
        End If

        Dim tempf As Single = ToUserUnits(canal(counter, 2), UT.TEMP)
        If offset_temp > 0 Then tempf -= 30
        ' Exponential smoothing: with tc_filter 9, temp 20 and a new reading of 30 give (180 + 30)
        ' / 10 = 21.
        temp = (temp * tc_filter + tempf) / (tc_filter + 1)

        val(0) = canal(counter, 0)
        ' Example: filter_size 2, earlier stages at 0, new reading 8 gives val(1) = 4 and val(2) =
        ' 2.
        For i As Integer = 1 To filter_size
            val(i) = (val(i) + val(i - 1)) / 2 'Media movil 1/2 de profundidad
        Next i ' R.values  al haber varios canales hay que definir el punto dentro delarray (el 0)

        val_f(0) = canal(counter, 1)
        ' Force passes through load_cell_delay fewer stages than position, so it lags less. With
        ' filter_size 4 and load_cell_delay 1, force is read from stage 3 and position from stage
        ' 4.
        For i As Integer = 1 To filter_size - load_cell_delay
            val_f(i) = (val_f(i) + val_f(i - 1)) / 2  'Media movil 1/2 de profundidad
        Next i ' R.values  al haber varios canales hay que definir el punto dentro delarray (el 0)

        Dim ai_ind As Long = filter_size - load_cell_delay
        ' If the stage index is negative or too large, the unfiltered force reading is used
        ' instead.
        If ai_ind >= 0 And ai_ind < canal.Length Then
            force = val_f(ai_ind)
        Else
            force = canal(counter, 1)
        End If
        ' Readings above 1000000 are taken as 0, here and again in Draw_Line.
        If force > 1000000 Then
            force = 0
        End If


        ' position stays in system units, relative to test_center, until it is converted below.
        position = val(filter_size) - test_center 'FOR1
        val_curr = val(filter_size)
        ' Old minus current, so a falling position gives positive speed: val_old 10.0, val_curr
        ' 9.9 and dt 0.001 give 100.
        v_m = (val_old - val_curr) / dt
        val_old = val_curr
        ' The first sample of a test and row 0 report zero speed, since val_old has just been
        ' seeded.
        If Not primero And counter > 0 Then
            speed = ToUserUnits(v_m, UT.VEL)
        Else
            speed = 0
        End If

        ' av_cont wraps to 0 once it passes test_length, so indices 0 to test_length are written.
        ' CheckNewTurn also resets it at each turn.
        If av_cont > test_length Then av_cont = 0
        aPos(av_cont) = position
        aSpeed(av_cont) = speed
        aForce(av_cont) = force
        av_cont += 1

        ' The length extremes track the filtered position before test_center is subtracted.
        If val_curr > test_max_length Then test_max_length = val_curr

        If val_curr < test_min_length Then test_min_length = val_curr

        ' Clear_screen is passed by reference and set only when a speed's loops end. The return
        ' value, True on any turn, restarts pos below.
        no_draw = CheckNewTurn(val_curr, Clear_screen)

        ' Uses position in system units, before conversion, so the spring offset and slope must be
        ' held in system units as grd_CellValidated stores them.
        If chkCompensate.Checked Then
            force = force - (test_spring_offset + test_spring_slope * position)
        End If

        position = ToUserUnits(position, UT.POS)
        force = ToUserUnits(force, UT.FORCE)

        ' Must follow the unit conversion, since it reads the converted position and speed.
        Choose_X_Value()

        ' Time and peaks only advance during a counted loop of the speed being viewed;
        ' test_view_speed 0 accepts every speed, and so does the analysis that fills the rows.
        If loop_current_speed > -1 And (current_speed = test_view_speed Or test_view_speed = 0 Or analysing) Then
            tiempo += (dt)
            comprobar_limites(primero)
        Else
            draw = False
        End If
        ' Counts from the sample where Clear_screen was set. With OVERHEAD_SAMPLES 20, drawing
        ' stays off for 30 samples, then resetDibuja makes Draw_Line start from a fresh point.
        If Clear_screen Then
            contador += 1
            draw = False
            If contador = OVERHEAD_SAMPLES + 10 Then
                resetDibuja = True
                contador = 0
                Clear_screen = False
            End If
        End If
        ' A line is drawn only when not averaging, not in PFV mode and when no step above cleared
        ' draw.
        If Not should_I_do_Average() Then
            If modo <> mode.PFV Then 'si estamos en modo PFV no se dibuja
                If draw Then
                    Draw_Line(gr, True)
                End If
            End If
        End If

        ' pos numbers samples within the current turn: 1 on the sample where a turn is detected,
        ' then 2, 3 and so on. segundo is cleared at the third.
        If no_draw Then
            pos = 1
        Else
            pos += 1
        End If
        counter += 1
        ' Cleared so that the seeding and first-sample rules above apply only once per test.
        primero = False
        If pos = 3 Then segundo = False


    End Sub

    ''' <summary>
    ''' Returns True when IsPositionMax reports a maximum after the second sample, otherwise False.
    ''' On a turn it records the loop's end sample, averages the finished loop and moves the loop
    ''' and speed counters. Example with vueltas_multi 3: loop_current_speed runs 0, 1, 2; at the
    ''' end of 2 it becomes -1, current_speed rises and Clear_screen is set. The next turn end takes
    ''' it to 0 without averaging, so each change of speed leaves one uncounted turn in which
    ''' DataProcess neither advances tiempo nor draws.
    ''' </summary>
    Private Function CheckNewTurn(ByVal posf As Double, ByRef no_draw As Boolean) As Boolean
        If IsPositionMax(posf) > 0 And counter > 1 Then

            CheckNewTurn = True
            ' tiempo_fin_vuelta keeps counter at each loop end, and prepareAverages gets the
            ' previous end (or 0) and this end as its sample range.
            tiempo_fin_vuelta(current_loop) = counter
            If current_loop = 1 Then
                ' tiempo grows by INTERVAL per counted sample, so dividing turns it back into a
                ' sample count.
                test_first_loop_sample = tiempo / INTERVAL
            End If
            Dim last As Integer
            'si es la primera vuelta el start es 0, y si no, el final de la vuelta anterior
            If current_loop - 1 >= 0 Then
                last = tiempo_fin_vuelta(current_loop - 1)
            Else
                last = 0
            End If
            ' While loop_current_speed is -1, the turn just ended is neither averaged nor counted
            ' in current_loop.
            If loop_current_speed <> -1 Then
                prepareAverages(last, tiempo_fin_vuelta(current_loop), current_speed)
                current_loop = current_loop + 1
            End If
            If loop_current_speed = vueltas_multi - 1 Then
                'En el caso multivelocidad, hay que reiniciar current_loop (lo usamos para el array de t)
                loop_current_speed = -1
                current_speed = current_speed + 1
                no_draw = True
            Else
                loop_current_speed += 1
            End If
            ' pos and av_cont restart so the next turn's arrays fill from index 0.
            pos = 0
            av_cont = 0 'reiniciamos el array de valores medios
        End If
    End Function

    ''' <summary>
    ''' FPT and FVT plot against time, FP against position, FV against signed speed, and FVP and PFV
    ''' against speed magnitude. Any other mode leaves valorX unchanged.
    ''' </summary>
    Private Sub Choose_X_Value()
        Select Case modo
            Case mode.FPT, mode.FVT
                valorX = tiempo
            Case mode.FP
                valorX = position
            Case mode.FV
                valorX = speed
            Case mode.FVP
                valorX = Abs(speed)
            Case mode.PFV
                valorX = Abs(speed)
        End Select
    End Sub

    ''' <summary>
    ''' The parameter primero shadows the field. Speed and position extremes skip the first sample,
    ''' where speed is forced to zero, while force and temperature peaks are taken on every call.
    ''' pos_max_speed and pos_min_speed store the sample number within the turn.
    ''' </summary>
    Private Sub comprobar_limites(ByVal primero As Boolean)
        If Not primero Then
            If speed > maxSpeed Then
                maxSpeed = speed 
                pos_max_speed = pos
            End If
            If speed < minSpeed Then
                minSpeed = speed 
                pos_min_speed = pos
            End If
            If Abs(position) > maxPos Then
                maxPos = Abs(position)
                ' Takes the raw channel-1 reading, not the filtered, compensated and converted
                ' force.
                maxPosForce = canal(counter, 1)
            End If
        End If
        ' Fcom holds the largest compression as a positive number: a force of -12 against Fcom 10
        ' makes Fcom 12. Each rise records that moment's speed and force for current_speed.
        If -force > Fcom Then
            Fcom = -force
            pfv_speed_min(current_speed) = speed
            pfv_force_min(current_speed) = force
        End If
        If force > Ften Then
            Ften = force
            pfv_speed_max(current_speed) = speed
            pfv_force_max(current_speed) = force
        End If
        If temp > maxtemp Then
            maxtemp = temp
        End If
    End Sub

    ''' <summary>
    ''' Draws from the previous point, kept in the statics, to the current one, so each call adds
    ''' one segment. Force uses pr, temperature uses py when the thermocouple box is checked, and
    ''' the position or speed trace uses pa only in the time modes. zona False skips the lines and
    ''' force markers; last_point also circles the previous force point.
    ''' </summary>
    Private Sub Draw_Line(ByVal gr As Graphics, ByVal zona As Boolean, Optional ByVal last_point As Boolean = False)
        Static last_x, last_yf, last_yt, last_yv As Integer
        Dim visible As Boolean
        ' Screen y grows downward, so values are subtracted from oy: oy 200, force 5 and
        ' scale_cell 4 give yf 180, and invert_cell flips the sign.
        Dim x As Integer = valorX * scaleX + ox
        If force > 1000000 Then
            force = 0
        End If
        Dim yf As Integer = oy - force * scale_cell * IIf(invert_cell, -1, 1)
        Dim yt As Integer
        ' In FPT the third trace is position; in every other mode it is speed.
        Dim yv As Integer = oy - IIf(modo = mode.FPT, position, speed) * scale_pos
        yt = oy - temp * scale_temp

        ' Position and time modes and averaging hide only the first sample; the other modes stay
        ' hidden while segundo is set.
        If modo = mode.FP Or modo = mode.FPT Or should_I_do_Average() Then
            visible = Not primero
        Else
            visible = Not segundo
        End If
        ' Moves the previous point onto the current one, so the first segment after a clear has
        ' zero length instead of joining an old trace.
        If resetDibuja Then
            last_x = x
            last_yf = yf
            last_yt = yt
            last_yv = yv
            resetDibuja = False
        End If
        If visible Then
            If (modo = mode.FPT Or modo = mode.FVT) And Not gr Is Nothing Then
                If zona Then
                    ' change draws a single segment in gold and is then cleared.
                    If change Then
                        gr.DrawLine(Pens.Gold, last_x, last_yv, x, yv)
                        change = False
                    Else
                        gr.DrawLine(pa, last_x, last_yv, x, yv)
                    End If
                End If
                ' With ver_puntos, the sample whose pos equals target_pos gets a circle labelled
                ' with counter.
                If ver_puntos And pos = target_pos Then
                    gr.DrawEllipse(pa, x - 3, yv - 3, 6, 6)
                    gr.DrawString(Str(counter), Me.Font, Brushes.Black, x, yv)
                End If
            End If
            If zona And chkThermocouple.Checked And Not gr Is Nothing Then
                gr.DrawLine(py, last_x, last_yt, x, yt)
            End If
            If zona And Not gr Is Nothing Then
                gr.DrawLine(pr, last_x, last_yf, x, yf)
                ' And binds tighter than Or here, so this reads (ver_puntos And pos = target_pos)
                ' Or (modo = mode.PFV And show_circles_PFV).
                If ver_puntos And pos = target_pos Or modo = mode.PFV And show_circles_PFV Then
                    gr.DrawEllipse(pr, x - 3, yf - 3, 6, 6)
                    If last_point Then
                        gr.DrawEllipse(pr, last_x - 3, last_yf - 3, 6, 6)
                    End If
                    If ver_puntos And pos = target_pos Then
                        gr.DrawString(Str(counter), Me.Font, Brushes.Black, last_x, last_yf)
                    End If
                End If
            End If
        End If
        ' Updated even when nothing is visible, so the next segment starts at this sample.
        last_yv = yv
        last_x = x
        last_yf = yf
        last_yt = yt
    End Sub

    ''' <summary>
    ''' Each tick refreshes the connection image, counts down towards a reconnect and, while
    ''' running, sends "R" to the device. Send errors are swallowed so the tick still finishes, and
    ''' eco is cleared on every tick.
    ''' </summary>
    Private Sub tmrRun_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmrRun.Tick
        ActualizaImgConexion(conectado)
        Static reconnect_time As Short = RECONNECT_CONSTANT

        If COMM_Is_Connected() = 0 Then
            ' Only one reconnect is attempted per disconnection: the count stops at 0 until the
            ' port reports connected again and resets it to RECONNECT_CONSTANT.
            If reconnect_time Then
                reconnect_time -= 1
                If reconnect_time = 0 Then
                    OpenPort(puerto, True)
                End If
            End If
        Else
            reconnect_time = RECONNECT_CONSTANT
        End If

        If running Then
            Try
                COMM_Output("R")
            Catch ex As Exception
            End Try
        End If
        eco = False

    End Sub
    Private Sub CargarValores()
        EndTestProcess()
    End Sub
    ''' <summary>
    ''' Ignored while the form is hidden. Checks the options in the order FP, FPT, FV, FVP, FVT,
    ''' PFV, so a later checked one overrides an earlier one, then redraws everything. PFV also
    ''' clears chkWidth.
    ''' </summary>
    Private Sub optX_Click()
        If Not Me.Visible Then Exit Sub
        If optX_FP.Checked Then modo = mode.FP
        If optX_FPT.Checked Then modo = mode.FPT
        If optX_FV.Checked Then modo = mode.FV
        If optX_FVP.Checked Then modo = mode.FVP
        If optX_FVT.Checked Then modo = mode.FVT
        If optX_PFV.Checked Then
            modo = mode.PFV
            chkWidth.Checked = False
        End If
        ReDrawAll()
    End Sub

    Private Sub optX_FP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optX_FP.Click
        optX_Click()
    End Sub

    Private Sub optX_FVA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        optX_Click()
    End Sub

    Private Sub optX_FVP_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optX_FVP.Click
        optX_Click()
    End Sub


    Private Sub optX_FVT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optX_FVT.Click
        optX_Click()
    End Sub


    Private Sub optX_FPT_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optX_FPT.Click
        optX_Click()
    End Sub


    Private Sub optX_FV_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optX_FV.Click
        chkAverage.Checked = False  'as soon as you set a curve as speed-force, you avoid averaging since it makes no sense
        optX_Click()
    End Sub

    Private Sub optX_PFV_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optX_PFV.Click
        optX_Click()
    End Sub

    ''' <summary>
    ''' Toggles the clicked port item: checking it opens port index, unchecking calls OpenPort with
    ''' 0. Nothing happens while cargando is set.
    ''' </summary>
    Sub mnCom_Click(ByVal m As System.Windows.Forms.MenuItem, ByVal index As Integer)
        If cargando Then Exit Sub
        m.Checked = Not m.Checked
        If m.Checked Then
            OpenPort(index, False)
        Else
            OpenPort(0, False)
        End If
    End Sub

    Private Sub grd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grd.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Delete
                mnBorrar_Click(mnBorrar, New System.EventArgs())
        End Select
    End Sub

    ''' <summary>
    ''' Acts on the grid's current row, which the row-header handling in grd_MouseUp keeps in step
    ''' with the clicked row.
    ''' </summary>
    Private Sub pmRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pmRemove.Click
        current_test = grd.CurrentRow.Index
        Remove_Test()
    End Sub

    Private Sub pmDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pmDelete.Click
        mnBorrar_Click(mnBorrar, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Copies the latest spring fit into the current test. Str always writes a dot decimal, which
    ''' Val reads back in grd_CellValidated.
    ''' </summary>
    Private Sub pmSpring_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pmSpring.Click
        spring_offsets(current_test) = latest_spring_offset 
        spring_slopes(current_test) = latest_spring_slope 
        grd.Rows(current_test).Cells("spring_offset").Value = Str(ToUserUnits(latest_spring_offset, UT.FORCE))
        grd.Rows(current_test).Cells("spring_slope").Value = Str(ToUserUnits(latest_spring_slope, UT.SLOPE))
        ReDrawAll()
    End Sub

    Private Sub grd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub mnAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnAuto.Click
        fauto = New frmAuto()
        fauto.ShowDialog()
        fauto = Nothing
    End Sub

    ''' <summary>
    ''' Only records the press point; the pan is applied on release.
    ''' </summary>
    Private Sub curva_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles curva.MouseDown
        originX = e.X
        originY = e.Y
        moviendo = True
        curva.Cursor = Cursors.NoMoveVert
    End Sub

    Private Sub curva_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles curva.MouseMove
        If total_tests = 0 Then Exit Sub
        actualiza_cursor(e.X)
    End Sub

    Private Sub curva_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles curva.MouseUp
        Dim dx As Integer
        Dim dy As Integer

        dx = e.X - originX
        dy = e.Y - originY
        curva.Cursor = Cursors.Default

        ' Pixels become x units: with scaleX 10, a 50 px drag right adds 5 to offsetx, which is
        ' kept between -MAX_SEC + 1 and 0.
        If moviendo Then
            offsetx += dx / scaleX
            If offsetx < -MAX_SEC + 1 Then
                offsetx = -MAX_SEC + 1
            End If
            If offsetx > 0 Then
                offsetx = 0
            End If
            offsety += dy / scale_cell
            ReDrawAll()
        End If

    End Sub
    ''' <summary>
    ''' Inverts x = valorX * scaleX + ox to show the x value under the mouse. The label's y always
    ''' reads 0, and iy stays 0, so the label sits at the top of curva.
    ''' </summary>
    Private Sub actualiza_cursor(ByVal x As Integer)
        Dim posx As Single
        Dim posy As Single
        Dim ix, iy As Integer

        If Not panel.Visible Then
            panel.Top = curva.Top
            panel.Height = curva.Height
        End If

        panel.Left = x

        ix = x - ox
        posx = ix / scaleX
        posy = 0

        lblCursor.Text = "X=" & Format(posx, "0.0") & " deg" & vbCrLf & "y=" & Format(posy, "0.0")
        lblCursor.Top = iy + curva.Top
        lblCursor.Left = x

    End Sub

    Private Sub HideCursor()
        panel.Visible = False
        lblCursor.Visible = False
    End Sub

    Private Sub mnLoadCell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnLoadCell.Click
        Dim flc As New frmLoadCell
        flc.ShowDialog()
        SetDataScales()
    End Sub

    ''' <summary>
    ''' Skipped before the form is shown, while pv is unset, or when the plot has zero size. Below
    ''' 1080 px wide the button frame grows and fraRight moves to a second row; the image is then
    ''' dropped and rebuilt by the two DrawAll calls.
    ''' </summary>
    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        If Not Me.Visible Or pv Is Nothing Then Exit Sub
        If curva.Width = 0 Or curva.Height = 0 Then Exit Sub
        ' Set the various form areas according to the
        ' overall size of the main form
        If Me.Width < 1080 Then
            fraBotones.Height = 90
            fraRight.Location = New System.Drawing.Point(0, 40)
        Else
            fraBotones.Height = 48
            fraRight.Location = New System.Drawing.Point(fraX.Location.X + fraX.Width, 0)
        End If
        curva.Image = Nothing
        DrawAll(Nothing, False, -1)
        DrawAll(Nothing, True, -1)

    End Sub

    Private Sub chkAverage_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkAverage.CheckedChanged

        ' Average follows the check box even while loading; only the redraw is skipped then.
        Average = chkAverage.Checked
        If cargando Then Exit Sub
        optX_Click()

    End Sub

    Private Sub chkAverageLoops_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkAverageLoops.CheckedChanged
        If cargando Then Exit Sub
        optX_Click()
    End Sub

    Private Sub grd_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd.CellClick
        If cargando Then Exit Sub
        ' Clicks in the view_speed column do nothing here, and header cells (negative indices)
        ' exit.
        If e.ColumnIndex > 0 AndAlso grd.Columns(e.ColumnIndex).Name = "view_speed" Then
        ElseIf e.ColumnIndex < 0 Or e.RowIndex < 0 Then
            Exit Sub
        ElseIf grd.Columns(e.ColumnIndex).Name = "coment" Then
            'abrir comentario
            Dim coment As String
            ' The cell holds the comment's lines joined by vbCrLf, as the loader puts them and
            ' Cabecera saves them. Appending "" turns an empty cell into an empty string.
            coment = grd.Rows(e.RowIndex).Cells(e.ColumnIndex).Value & ""
            frmComments.txtComments.Text = coment
            ' The comment is edited through this dialog: the grid's own edit, which Mono starts on a
            ' click on the current cell, is dropped so its old text is not committed later.
            grd.CancelEdit()
            If frmComments.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' Normalises line ends: "a" LF "b" CRLF "c" becomes "a" CRLF "b" CRLF "c", with no
                ' doubled CR.
                grd.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Replace(Replace(frmComments.txtComments.Text, vbCrLf, vbLf), vbLf, vbCrLf)
                cambios = True
                ' Called directly because no grid edit took place; cambios is True, so the row is
                ' redrawn, marked and, with autosave, saved.
                grd_CellValidated(sender, e)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Entering any cell but the comment clears cambios, so only value changes made after entry
    ''' count.
    ''' </summary>
    Private Sub grd_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd.CellEnter
        If cargando Then Exit Sub
        If e.ColumnIndex < 0 Then Exit Sub
        If grd.Columns(e.ColumnIndex).Name <> "coment" Then
            cambios = False
        End If
    End Sub

    ' The row's name when its Name cell is first edited is kept in the cell's Tag until the row is
    ' saved: the file that save replaces, so a rename renames.
    Private Sub grd_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grd.CellBeginEdit
        If grd.Columns(e.ColumnIndex).Name = "name" AndAlso grd("name", e.RowIndex).Tag Is Nothing Then grd("name", e.RowIndex).Tag = grd("name", e.RowIndex).Value
    End Sub

    Private Sub grd_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles grd.CellMouseUp
        If cargando Then Exit Sub
        If e.ColumnIndex < 0 Then Exit Sub
        grd_rowindex = e.RowIndex
        ' EndEdit commits the check box before ReDrawAll reads it.
        If grd.Columns(e.ColumnIndex).Name = "view" Then
            grd.EndEdit()
            ReDrawAll()
        End If
    End Sub

    ' Mono raises CellValidated before an edited value is committed, so the end of each edit runs this too.
    Private Sub grd_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd.CellValidated, grd.CellEndEdit
        Dim vl As String

        If cargando Then Exit Sub
        vl = grd.Item(e.ColumnIndex, e.RowIndex).Value
        ' Val reads only a dot decimal, so "2,5" becomes "2.5" and gives 2.5 instead of 2.
        vl = Replace(vl, ",", ".")
        If grd.Columns(e.ColumnIndex).Name = "spring_offset" Then
            spring_offsets(e.RowIndex) = ToSystemUnits(Val(vl), UT.FORCE)
        End If
        If grd.Columns(e.ColumnIndex).Name = "spring_slope" Then
            spring_slopes(e.RowIndex) = ToSystemUnits(Val(vl), UT.SLOPE)
        End If
        ' The "*" in the changed column is what ComprobarCambios looks for when it asks to save.
        If cambios Then
            ReDrawAll()
            grd("changed", e.RowIndex).Value = "*"
            If autosave Then
                current_test = e.RowIndex
                SaveTestFile()
            End If
        End If
    End Sub

    Private Sub grd_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grd.CellValueChanged
        If cargando Then Exit Sub
        cambios = True
        If e.RowIndex < 0 Then
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' A right click on a row makes it current_test and shows the popup, with the spring entry only
    ''' over the spring columns. A right click elsewhere builds a column chooser from the columns
    ''' with nonzero width.
    ''' </summary>
    Private Sub grd_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grd.MouseUp
        Dim pos As DataGridView.HitTestInfo
        If e.Button = Windows.Forms.MouseButtons.Right Then
            grd_rowindex = grd.HitTest(e.X, e.Y).RowIndex
            If grd_rowindex >= 0 Then
                current_test = grd_rowindex
                pos = grd.HitTest(e.X, e.Y)
                If pos.ColumnIndex = grd.Columns("spring_offset").Index Or pos.ColumnIndex = grd.Columns("spring_slope").Index Then
                    pmSeparator.Visible = True
                    pmSpring.Visible = True
                Else
                    pmSeparator.Visible = False
                    pmSpring.Visible = False

                End If
                popup.Show(grd, e.Location)
            Else
                'clic en cabecera: seleccionar columnas!
                popup2.Items.Clear()

                For Each col As Windows.Forms.DataGridViewColumn In grd.Columns
                    If col.Width > 0 Then
                        Dim m As New ToolStripMenuItem
                        m.Name = col.Name
                        m.Text = col.HeaderText
                        m.CheckOnClick = True
                        m.Checked = col.Visible
                        popup2.Items.Add(m)
                    End If
                Next

                popup2.Show(grd, e.Location)
            End If
        ElseIf grd.HitTest(e.X, e.Y).Type = DataGridViewHitTestType.RowHeader Then
            ' Mono selects the row of a clicked row header without making it current, and the commands act on the current row.
            grd.CurrentCell = grd(grd.CurrentCell.ColumnIndex, grd.HitTest(e.X, e.Y).RowIndex)
        End If

    End Sub

    ''' <summary>
    ''' Flips the visibility of the column named by the clicked item, whose Name was set to the
    ''' column's name.
    ''' </summary>
    Private Sub popup2_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles popup2.ItemClicked
        Dim col As Windows.Forms.DataGridViewColumn
        col = grd.Columns(e.ClickedItem.Name)
        If col.Visible Then
            col.Visible = False
        Else
            col.Visible = True
        End If
        col = Nothing

    End Sub

    Private Sub grd_UserDeletedRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowEventArgs) Handles grd.UserDeletedRow
        ' Row indices shift after a delete, so the count, the plot and every row colour are
        ' refreshed.
        total_tests = grd.Rows.Count
        ReDrawAll()
        cambiar_colores()

    End Sub

    Private Sub grd_UserDeletingRow(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowCancelEventArgs) Handles grd.UserDeletingRow
        current_test = e.Row.Index
        ' ensayos is indexed one above the grid row.
        ensayos.Remove(current_test + 1)
    End Sub

    Private Sub cambiar_colores()
        For Each it As Windows.Forms.DataGridViewRow In grd.Rows
            color_ensayo(it)
        Next
    End Sub

    Private Sub color_ensayo(ByVal it As Windows.Forms.DataGridViewRow)
        Dim index As Integer
        ' Colours cycle by row: with UBound 8, row 9 uses colores(1, 0). A fill whose Intensidad
        ' is below 128 gets white text.
        index = it.Index Mod UBound(colores)
        ' Mono's cells share the CellTemplate's style object, so each Name cell gets its own copy.
        it.Cells("name").Style = New DataGridViewCellStyle(it.Cells("name").Style)
        With it.Cells("name").Style
            .BackColor = ColorTranslator.FromOle(colores(index, 0))
            If Intensidad(colores(index, 0)) < 128 Then
                .ForeColor = Color.White
            Else
                .ForeColor = Color.Black

            End If
        End With
    End Sub

    Private Sub chkWidth_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkWidth.CheckedChanged

        stretch = chkWidth.Checked
        If cargando Then Exit Sub
        ReDrawAll()

    End Sub

    Private Sub Splitter1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles Splitter1.SplitterMoved
        frmMain_Resize(sender, e)
    End Sub

    Private Sub chkThermocouple_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkThermocouple.Click
        ReDrawAll()
    End Sub

    ''' <summary>
    ''' Least-squares fit y = a x + b over rows inicio to final - 1, with position and force in user
    ''' units and force sign following invert_cell. Example points (0, 1) and (1, 3): tam 2, sx 1,
    ''' sy 4, sx2 1, sxy 3, det 1, a = (6 - 4) / 1 = 2, b = (4 - 2) / 2 = 1.
    ''' </summary>
    Private Sub Regresion(ByVal inicio As Integer, ByVal final As Integer, ByRef a As Single, ByRef b As Single)
        'aproximacion por la recta y=ax+b
        Dim vx, vy As Single
        Dim tam, i As Integer
        Dim sx, sy, sxy, sx2, sy2, det As Double

        tam = final - inicio
        ' An empty or reversed range leaves a and b unchanged.
        If tam <= 0 Then
            Exit Sub
        End If
        For i = inicio To final - 1
            vx = ToUserUnits(canal(i, 0), UT.POS)
            vy = ToUserUnits(canal(i, 1) * IIf(invert_cell, -1, 1), UT.FORCE)
            sx += vx
            sy += vy
            sx2 += vx * vx
            sy2 += vy * vy
            sxy += vx * vy
        Next i
        det = tam * sx2 - sx * sx
        If det <> 0 Then
            a = (tam * sxy - sx * sy) / det
        Else
            ' When every x is equal, det is 0, so a is set to 99999 and b is still computed from
            ' it.
            a = 99999
        End If
        b = (sy - a * sx) / tam
    End Sub


    Private Sub chkSpring_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSpring.CheckedChanged
        ReDrawAll()
    End Sub

    ''' <summary>
    ''' Returns False only when the user cancels; Yes saves the row, No leaves it marked. A selected
    ''' index past the last row returns True without asking.
    ''' </summary>
    Private Function ComprobarCambios(Optional ByVal selected As Integer = -1) As Boolean
        Dim cont As Integer

        If selected >= 0 Then
            cont = selected
        Else
            cont = 0
        End If
        While cont < grd.Rows.Count
            If grd("changed", cont).Value <> "" Then
                Select Case MsgBox(Replace(msg(119), "%", grd("name", cont).Value), MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question)
                    Case MsgBoxResult.Cancel
                        Exit Function
                    Case MsgBoxResult.Yes
                        current_test = cont
                        SaveTestFile()
                End Select
            End If
            ' A selection stops after checking its one row.
            If selected >= 0 Then
                ComprobarCambios = True
                Exit Function
            End If
            cont += 1
        End While
        ComprobarCambios = True
    End Function

    ''' <summary>
    ''' Returns panning and zoom to the unshifted 1x view.
    ''' </summary>
    Public Sub Reset_Zoom()
        offsety = 0
        offsetx = 0
        zoom = 1
        moviendo = False
    End Sub

    ''' <summary>
    ''' Each step multiplies by 1.4 up to 10: 1.4 to the sixth power is about 7.53, and the seventh
    ''' step's 10.54 is capped to 10.
    ''' </summary>
    Private Sub zoom_mas()
        zoom = zoom * 1.4
        If zoom > 10 Then
            zoom = 10
        End If
        ReDrawAll()
    End Sub

End Class
