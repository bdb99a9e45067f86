''' <summary>
''' Runs a sequence of test steps and draws live position traces on a bitmap shown in pic. Load
''' fills the list from modulo.test_seq and starts the first step. Each position passed to dibujar
''' is plotted, smoothed into a speed, and checked by IsPositionMax for a lap end. A lap end calls
''' Siguiente_vuelta, which counts laps and calls siguiente_paso once a step has enough laps. These
''' methods share counter, prev_counter, canal, status and esperar, and a timer separately refreshes
''' the peak readouts.
''' </summary>
Public Class frmRunning
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    ''' <summary>
    ''' gr draws onto im, which is pic's background bitmap; dibujar assumes Load has set both.
    ''' </summary>
    Private gr As Graphics
    Private im As Image
    Private x, antx, anty1, anty2 As Integer
    Private pb As New Pen(Color.Black)
    Private pr As New Pen(Color.Red)
    Private pw As New Pen(Color.White)
    ''' <summary>
    ''' esperar counts laps still to wait in status 0, and vueltas_total is the lap count a step
    ''' needs before siguiente_paso runs.
    ''' </summary>
    Private vueltas_ok, vueltas_erroneas, paso, esperar, vueltas_total, yback, pos As Integer
    Private max_pos_vuelta As Single = 0
    Private min_pos_vuelta As Single = 0
    Private pos_vuelta As Single

    Private velocidad As Single = 0
    Private vel_ant As Single
    Private ending_test As Boolean = False
    Private ending_samples As Integer
    Private primero As Boolean = True

    Private Sub frmRunning_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modulo.ChangeLanguage(Me)

        ' paso must be 0 before siguiente_paso so that the first list row is selected.
        paso = 0
        CargarLista()
        siguiente_paso()
        modulo.max_peak_rpm = 0
        ending_test = False
        ending_samples = 10

        If im Is Nothing Then
            pic.BackgroundImage = New Bitmap(pic.Width, pic.Height)
            im = pic.BackgroundImage
        End If

        ' A zero-sized picture box returns here and leaves gr unset.
        If im.Width = 0 Or im.Height = 0 Then
            Exit Sub
        End If

        gr = Graphics.FromImage(im)
        gr.Clear(Color.White)

        lblSpeedUnit.Text = modulo.str_speed
        lblForceUnit1.Text = modulo.str_force
        lblForceUnit2.Text = modulo.str_force
    End Sub

    Sub dibujar(ByVal position As Single)
        ' Static locals keep their values between calls on this form instance.
        Static rmax As Single = -1000
        Static rmin As Single = 1000
        Static medio, scale As Single
        Static pos_ant As Single
        Dim my_filter_size = filter_size

        ' rmax tracks the highest position and rmin the lowest, so the first sample replaces both.
        ' A zero range gives an infinite ratio and the Math.Min caps scale at 100.
        If position > rmax Then
            rmax = position
            medio = (rmax + rmin) / 2
            scale = Math.Min(im.Height / (rmax - rmin) * 0.8, 100)
        End If
        If position < rmin Then
            rmin = position
            medio = (rmax + rmin) / 2
            scale = Math.Min(im.Height / (rmax - rmin) * 0.8, 100)
        End If

        ' After siguiente_paso sets ending_test, ten more samples are drawn, since ending_samples
        ' starts at 10, and then the form closes.
        If ending_test Then
            ending_samples -= 1
            If ending_samples = 0 Then
                running = False
                Me.Close()
            End If
        End If

        ' x wraps the trace across the bitmap: with width 500, counter 1203 gives x 203.
        x = counter Mod im.Width

        Dim y As Integer

        If counter > 2 Then
            gr.DrawLine(pb, antx, anty1, x, y)
            anty1 = y
        End If

        ' With height 200, medio 5, scale 10 and position 7, y is 100 + 20 = 120, so higher
        ' positions plot lower on screen.
        y = im.Height / 2 + (position - medio) * scale

        If counter > 0 Then
            ' borramos el fondo
            gr.DrawLine(Pens.White, x, 20, x, im.Height)

            gr.DrawLine(pr, antx, anty2, x, y)
        End If

        ' Reaching the last column clears the whole bitmap before the trace wraps.
        If x = im.Width - 1 Then
            gr.FillRectangle(Brushes.White, 0, 0, im.Width, im.Height)
            x = 0
        End If

        antx = x
        anty2 = y

        ' velocidad
        position = (position + pos_ant * my_filter_size) / (my_filter_size + 1)
        velocidad = (position - pos_ant) / INTERVAL

        ' End of test (max position)
        Dim max_index As Integer = IsPositionMax(position)
        ' A nonzero result is used as the index in canal where the lap peaked.
        If max_index <> 0 And counter > 1 Then

            ' diferencia is the number of samples recorded since that peak.
            Dim diferencia = counter - max_index

            If modulo.status = 0 Then
                ' rellena vueltas no contadas
                gr.FillRectangle(Brushes.White, prev_counter, 0, counter + 1, im.Height)

                ' While waiting, the samples after max_index, plus OVERHEAD_SAMPLES before them, are
                ' moved down to prev_counter, so the buffer keeps only this tail.
                If esperar = 0 And ((counter - 1 - OVERHEAD_SAMPLES) - diferencia) >= 0 Then
                    ' descartamos las muestras incompletas
                    Dim j As Integer = counter - diferencia - OVERHEAD_SAMPLES
                    Dim i As Integer
                    For i = 0 To diferencia + OVERHEAD_SAMPLES
                        canal(prev_counter + i, 0) = canal(j + i, 0)
                        canal(prev_counter + i, 1) = canal(j + i, 1)
                        canal(prev_counter + i, 2) = canal(j + i, 2)
                    Next
                    ' With prev_counter 100, counter 250, max_index 240 and OVERHEAD_SAMPLES 5, j
                    ' is 235, samples 235 to 250 move to 100 to 115, and counter becomes 115.
                    counter = prev_counter + diferencia + OVERHEAD_SAMPLES
                    antx = counter
                Else
                    ' Too few samples to copy sets esperar to 1, so one more lap is waited out.
                    If esperar = 0 And ((counter - 1 - OVERHEAD_SAMPLES)) < 0 Then
                        esperar = 1
                    End If
                    ' All samples since prev_counter are dropped.
                    counter = prev_counter
                    antx = counter
                End If
            Else
                gr.DrawString(Str(vueltas_ok), Me.Font, Brushes.Black, x - 20, 0)
            End If

            pos = 0
            ' comienzo de la siguiente vuelta
            Siguiente_vuelta()

        End If

        actualiza_barra_estado()

        pos += 1

        pos_ant = position
        vel_ant = velocidad
    End Sub

    ''' <summary>
    ''' While esperar is above zero, each lap end only decrements it. Once it reaches zero, status
    ''' becomes 1 and laps are counted. With vueltas_total 3, the fourth counted lap end resets the
    ''' count and starts the next step.
    ''' </summary>
    Private Sub Siguiente_vuelta()
        primero = True

        If esperar > 0 Then
            esperar -= 1
        Else
            status = 1
            vueltas_ok += 1
            If vueltas_ok > vueltas_total Then
                vueltas_ok = 0
                siguiente_paso()
            End If
        End If

        actualiza_barra_estado()
        vueltas_erroneas = 0
        ' prev_counter marks where the next lap's samples begin in canal, and dibujar rewinds to
        ' it while waiting.
        prev_counter = counter
        yback = anty2
    End Sub

    Private Sub CargarLista()
        Dim s As String = modulo.test_seq
        Dim speed, wait, records As String

        lst.Columns(0).Text = modulo.msg(16)
        lst.Columns(1).Text = modulo.msg(115)
        lst.Columns(2).Text = modulo.msg(116)

        ' Each ';' entry holds speed, wait and records separated by ',', and these fill the three
        ' columns.
        Do While s <> ""
            Dim entry As String
            entry = parse(s, ";")
            speed = parse(entry, ",")
            wait = parse(entry, ",")
            records = entry

            lst.Items.Add(speed)
            lst.Items(lst.Items.Count - 1).SubItems.Add(wait)
            lst.Items(lst.Items.Count - 1).SubItems.Add(records)
        Loop
    End Sub

    Private Sub siguiente_paso()
        ' Steps are taken from the front of test_seq, so an empty string means none remain and the
        ' test ends through ending_test.
        If test_seq = "" Then
            ending_test = True
            Exit Sub
        End If

        If paso > 0 Then
            lst.Items(paso - 1).Selected = False
        End If

        ' paso is the row index of the step being started, and after the increment it is the
        ' 1-based step number shown in panel 0.
        lst.Items(paso).Selected = True
        paso += 1

        Dim speed As Single

        speed = Val(parse(test_seq, ","))

        UpdateSpeed(speed)
        UpdateSpeed(speed)          ' This setpoint is mandatory. Problems with spring test

        esperar = Val(parse(test_seq, ","))
        vueltas_total = Val(parse(test_seq, ";"))
        ' This sets status to 0, the waiting phase, until Siguiente_vuelta has used up esperar.
        status = 0

        estado.Panels(0).Text = "Step: " & paso

        estado.Panels(1).Text = (modulo.msg(16) + ": " & speed)

        actualiza_barra_estado()
    End Sub

    Private Sub tmrRedraw_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrRedraw.Tick
        ' Peaks are zeroed once 100 ticks pass with no display, and each display restarts that
        ' countdown.
        Static count As Integer = 100

        If count > 0 Then
            count -= 1
            If count = 0 Then
                max_peak_rpm = 0
                max_peak_speed = 0
                max_peak_force = 0
                min_peak_force = 0
                peak_detected = True
            End If
        End If

        If peak_detected Then
            txtPeakRPM.Text = myFormat(max_peak_rpm, 0)
            txtPeakSpeed.Text = myFormat(ToUserUnits(max_peak_speed, UT.VEL), dec_speed)
            txtPeakCompresion.Text = myFormat(ToUserUnits(min_peak_force, UT.FORCE), dec_force)
            txtPeakRecoil.Text = myFormat(ToUserUnits(max_peak_force, UT.FORCE), dec_force)
            txtTemp.Text = GetTempStr()

            peak_detected = False
            count = 100
        End If

        pic.Refresh()

    End Sub

    Private Sub frmRunning_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Or e.KeyCode = Keys.Enter Then Me.Close()
    End Sub

    Private Sub actualiza_barra_estado()
        ' In status 0 the panel also shows how many wait laps remain in esperar.
        estado.Panels(2).Text = modulo.msg(118) & ": " & IIf(status = 0, modulo.msg(115) & " (" & esperar & ")", modulo.msg(116))
        estado.Panels(3).Text = modulo.msg(110) & ": " & vueltas_ok
        estado.Panels(4).Text = modulo.msg(111) & ": " & vueltas_erroneas
        ' pos counts samples since the lap start and is shown 1-based.
        estado.Panels(5).Text = modulo.msg(8) & " " & (pos + 1)
    End Sub

End Class
