''' <summary>
''' Runs a spring calibration test. Load starts the machine at minimum PWM; addSample then receives
''' position (channel 0) and force (channel 1) samples, filters them into data, and counts position
''' maxima through IsPositionMax. At the second maximum it moves the samples from that maximum down
''' to row 0 and starts tracking the ranges. At the third maximum it clears spring_test and computes
''' the plot scales. The tick timer redraws the force-versus-position trace each time. Once
''' spring_test is False, the tick stops the machine, fits a line with Regresion, saves the slope
''' and offset to the settings and arms tmrClose.
''' </summary>
Public Class frmSpringTest

    Private spring_counter As Integer

    Private SPRING_TEST_MAX_LENGTH As Integer = 16000
    Private SPRING_TEST_CHANNELS As Integer = 1

    ''' <summary>
    ''' Rows are samples: column 0 holds filtered position and column 1 holds filtered force. Both
    ''' upper bounds are inclusive, so there are two columns.
    ''' </summary>
    Private data(SPRING_TEST_MAX_LENGTH, SPRING_TEST_CHANNELS) As Double
    Private spring_test_length As Integer
    Private gr As Graphics, im As Image
    ''' <summary>
    ''' The range limits start at sentinel values so that the first tracked sample replaces them.
    ''' maxPosForce is the force recorded where position reached its minimum, and it is drawn as the
    ''' zero-force line.
    ''' </summary>
    Private max_pos As Double = -10000, min_pos As Double = 10000, max_force As Double = -10000, min_force As Double = 10000, maxPosForce As Double

    ''' <summary>
    ''' Counts the position maxima seen by addSample: 2 means the recorded cycle has begun and 3
    ''' means it is complete.
    ''' </summary>
    Private loop_spring_test As Short
    Private scaleX As Double, offsetX As Double, scaleY As Double, offsetY As Double
    ''' <summary>
    ''' Makes the first position sample set position to the raw value instead of the weighted
    ''' average.
    ''' </summary>
    Private init As Boolean = True

    Private Sub frmSpringTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        spring_test_length = 0
        ' spring_test stays True until addSample sees the third maximum; the tick handler checks
        ' it to finish the test.
        spring_test = True
        counter = 0
        lblForceUnits.Text = str_force
        lblUnitsSlope.Text = str_force & "/" & str_pos

        If im Is Nothing Then
            ' The bitmap is 10 pixels shorter than the control, and the tick handler reuses the
            ' same image.
            springImage.BackgroundImage = New Bitmap(springImage.Width, springImage.Height - 10)
            im = springImage.BackgroundImage
        End If

        If im.Width = 0 Or im.Height = 0 Then Exit Sub

        gr = Graphics.FromImage(im)

        gr.Clear(Color.Black)

        ' The tick handler sends CMD_PWM again with 0 once the test has finished.
        SendCommand(CMD_PWM, min_PWM)

    End Sub

    Private Sub frmSpringTest_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Close()
    End Sub

    Private Sub tmrSpringTest_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSpringTest.Tick
        Dim penDot As Pen = Pens.Red
        Dim i As Integer
        Static previousX As Single
        Static previousY As Single
        Static actualX As Single
        Static actualY As Single
        Dim fitOffset As Single
        Dim minX As Integer
        Dim minY As Integer
        Dim maxX As Integer
        Dim maxY As Integer

        txtcontador.Text = spring_test_length

        If im Is Nothing Then
            springImage.BackgroundImage = New Bitmap(springImage.Width, springImage.Height - 10)
            im = springImage.BackgroundImage
        End If

        If im.Width = 0 Or im.Height = 0 Then Exit Sub

        ' Each tick replaces the Graphics object and disposes the previous one, including the one
        ' made in Load.
        If gr IsNot Nothing Then gr.Dispose()
        gr = Graphics.FromImage(im)

        gr.Clear(Color.Black)

        ' Flipped as the plotted points are.
        Dim maxPosForceY As Integer = im.Height - ((maxPosForce - offsetY) * scaleY + im.Height / 2)
        gr.DrawLine(Pens.Yellow, 0, maxPosForceY, im.Width, maxPosForceY)
        gr.DrawString("0 N", Font, Brushes.Yellow, 0, maxPosForceY)

        For i = 0 To spring_test_length - 1
            ' Positions are centred on offsetX and forces on offsetY, and Y is subtracted from the
            ' height so that larger forces plot higher. With width 400 and positions 10 to 30,
            ' scaleX is 18 and offsetX is 20, so position 10 maps to x 20 and position 30 to x
            ' 380.
            actualX = (data(i, 0) - offsetX) * scaleX + im.Width / 2
            actualY = im.Height - ((data(i, 1) - offsetY) * scaleY + im.Height / 2)

            If data(i, 0) = 0 Then

            End If

            ' The first point only sets the start, so no line joins it to the last point of the
            ' previous tick.
            If i > 0 Then
                gr.DrawLine(penDot, previousX, previousY, actualX, actualY)
            End If

            previousX = actualX
            previousY = actualY

        Next

        ' Disabling the timer here means this block runs only once.
        If Not spring_test Then

            tmrSpringTest.Enabled = False

            SendCommand(CMD_PWM, 0)

            ' The fit covers rows 0 to spring_test_length - 2, because Regresion stops before its
            ' final index.
            Regresion(0, spring_test_length - 1, test_spring_slope, test_spring_offset)

            fitOffset = test_spring_offset
            ' The stored offset is the fitted force at the centre position offsetX, not at
            ' position zero. With slope 2, intercept 5 and offsetX 20 it becomes 45. fitOffset
            ' keeps the raw intercept for drawing the line.
            test_spring_offset = fitOffset + test_spring_slope * offsetX

            latest_spring_offset = test_spring_offset
            latest_spring_slope = test_spring_slope
            txtOffset.Text = Format(ToUserUnits(latest_spring_offset, UT.FORCE), "0.000")
            txtSlope.Text = Format(ToUserUnits(latest_spring_slope, UT.SLOPE), "0.000")

            ' The fitted line is drawn in blue across the recorded position range, mapped in the
            ' same way as the data points.
            minX = (min_pos - offsetX) * scaleX + im.Width / 2
            minY = im.Height - ((latest_spring_slope * min_pos + fitOffset - offsetY) * scaleY + im.Height / 2)
            maxX = (max_pos - offsetX) * scaleX + im.Width / 2
            maxY = im.Height - ((latest_spring_slope * max_pos + fitOffset - offsetY) * scaleY + im.Height / 2)
            gr.DrawLine(Pens.Blue, minX, minY, maxX, maxY)

            cmdClose.Enabled = True
            ' tmrClose closes the form on its second tick unless the user closes it first.
            tmrClose.Enabled = True

            spring_test_date = Date.Now

            SaveSetting(app_name, "main", "spring_offset", Str(latest_spring_offset))
            SaveSetting(app_name, "main", "spring_slope", Str(latest_spring_slope))
            SaveSetting(app_name, "main", "spring_test_date", spring_test_date.ToString)

        End If

        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Stores one sample at row cont, where channel 0 is position and channel 1 is force. Range
    ''' tracking on channel 0 reads whatever force is already stored in row cont.
    ''' </summary>
    Sub addSample(ByVal cont As Long, ByVal channel As Short, ByVal value As Double)
        Dim scale As Object, i As Integer, j As Integer
        Static position_filter(50), force_filter(50) As Double
        Static errd As Boolean = False
        Static previous_position As Double

        ' Samples beyond the limit are dropped. Because errd is static, the error message appears
        ' only once per form.
        If cont < SPRING_TEST_MAX_LENGTH Then
            data(cont, channel) = value

            If channel = 0 Then

                ' Ranges are tracked only during the recorded cycle, between the second and third
                ' maxima.
                If loop_spring_test = 2 Then

                    If value > max_pos Then max_pos = value

                    If value < min_pos Then
                        min_pos = value
                        maxPosForce = data(cont, 1)
                    End If

                    If data(cont, 1) > max_force Then max_force = data(cont, 1)
                    If data(cont, 1) < min_force Then min_force = data(cont, 1)

                End If

                ' A chain of filter_size averaging stages, where each stage averages its previous
                ' output with the new output of the stage before it. With filter_size 1, a stage
                ' value of 10 and a new sample of 20 give 15. filter_size must stay within 50, the
                ' upper bound of the arrays.
                position_filter(0) = value

                For i = 1 To filter_size

                    position_filter(i) = (position_filter(i) + position_filter(i - 1)) / 2

                Next i

                ' position is a separate weighted average of the raw value and the previous stored
                ' position; it is not what gets stored in data.
                position = (value + previous_position * filter_size) / (filter_size + 1)

                data(cont, channel) = position_filter(filter_size)

                If init Then
                    init = False
                    position = value
                End If

                Dim maxIndex As Integer

                ' A non-zero result is taken as the row of a position maximum, and it counts only
                ' while counter exceeds 1.
                maxIndex = IsPositionMax(data(cont, channel))

                If (maxIndex <> 0) And (counter > 1) Then

                    loop_spring_test = loop_spring_test + 1

                    If loop_spring_test = 2 Then

                        ' Samples from the maximum onward are moved to row 0. With cont 500 and a
                        ' maximum at 420, rows 0 to 80 are filled, which the length counts (with
                        ' this sample, added below). Resetting cont affects only this call.
                        counter = cont - maxIndex

                        For i = 0 To cont - maxIndex

                            data(i, 0) = data(maxIndex + i, 0)
                            data(i, 1) = data(maxIndex + i, 1)

                        Next

                        cont = 0

                        spring_test_length = counter

                    ElseIf loop_spring_test = 3 Then

                        ' Ends the test; the tick handler sees spring_test False and finishes.
                        spring_test = False

                    End If

                End If

                ' After a shift cont is 0, so this reads row 0.
                previous_position = data(cont, channel)

                spring_test_length += 1

            ElseIf channel = 1 Then

                force_filter(0) = value

                For j = 1 To filter_size

                    force_filter(j) = (force_filter(j) + force_filter(j - 1)) / 2

                Next j

                data(cont, channel) = force_filter(filter_size)

            End If

            ' Once the test is complete, the scales are recomputed on every later sample so that
            ' 90% of the image spans the range, centred on its midpoint. A zero or negative
            ' position range falls back to 1, and a zero force range leaves scaleY unchanged.
            If loop_spring_test = 3 Then

                scale = max_pos - min_pos

                If scale <= 0 Then scale = 1

                scaleX = (im.Width * 0.9) / scale

                offsetX = (max_pos + min_pos) / 2

                If max_force - min_force <> 0 Then
                    scaleY = (im.Height * 0.9) / (max_force - min_force)
                End If

                offsetY = (max_force + min_force) / 2

             End If

        Else

            If Not errd Then
                errd = True
                MessageBox.Show("Error: the machine is moving too slowly. Check Minimum PWM in the Options panel.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Least-squares fit of force against position over rows inicio to final - 1, with final itself
    ''' excluded. When there are no rows it returns, leaving a and b unchanged. A zero determinant,
    ''' which happens when all positions are equal, gives a slope of 99999.
    ''' </summary>
    Private Sub Regresion(ByVal inicio As Integer, ByVal final As Integer, ByRef a As Single, ByRef b As Single)
        Dim i As Integer
        Dim n As Integer, det As Double
        Dim min As Single, max As Single
        Dim x As Single, y As Single
        Dim sumx As Double, sumy As Double
        Dim sumx2 As Double, sumy2 As Double
        Dim sumxy As Double

        n = final - inicio

        'n - tamaño muestral
        'a - pendiente de la recta regresora
        'b - ordenada en el origen de la recta regresora

        If n <= 0 Then Exit Sub

        min = data(inicio, 0)

        For i = inicio To final - 1

            x = data(i, 0)
            y = data(i, 1)

            If x < min Then min = x
            If x > max Then max = x

            sumx = sumx + x
            sumy = sumy + y

            sumx2 = sumx2 + x * x
            sumy2 = sumy2 + y * y

            sumxy = sumxy + x * y

        Next

        det = n * sumx2 - sumx * sumx

        If det <> 0 Then a = (n * sumxy - sumx * sumy) / det Else a = 99999

        b = (sumy - a * sumx) / n

    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    Private Sub tmrClose_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrClose.Tick
        ' armed is static, so the first tick only arms it and the second tick closes the form one
        ' interval later.
        Static armed As Boolean = False

        If armed Then Me.Close()
        armed = True

    End Sub

End Class
