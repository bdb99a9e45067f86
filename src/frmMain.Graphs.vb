Imports System.math
Imports System.runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports VB = Microsoft.VisualBasic
Imports IO = System.IO

Partial Friend Class frmMain
    Inherits System.Windows.Forms.Form
#Region "Variables Locales"
    ' auxiliares para la calibracion del muelle
    ' auxiliares
#End Region
    Private no_connection_warned As Boolean
    Private r As Integer

    Sub DrawAll(Optional ByRef im As Image = Nothing, Optional ByVal dibujar As Boolean = True, Optional ByVal solo_ensayo_numero_ As Integer = -1)
        Dim brox As SolidBrush, aa As Brush
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Far
        ' Bitmap throws on zero width or height, so the sub exits before creating one.
        If curva.Width = 0 Or curva.Height = 0 Then Exit Sub
        If IsNothing(im) Then
            If curva.Image IsNot Nothing Then curva.Image.Dispose()
            curva.Image = New Bitmap(curva.Width, curva.Height) : im = curva.Image
        End If
        If im.Width = 0 Or im.Height = 0 Then Exit Sub
        Dim g As Graphics = Graphics.FromImage(im), font As Font = New Font("Times", 8.25, FontStyle.Regular) ' contextos de dibujo
        ' Exits while a file is loading. CargarEnsayo clears cargando before it redraws.
        If cargando Then g.Dispose() : font.Dispose() : Exit Sub
        Me.Cursor = Cursors.WaitCursor
        ' En este caso dibujado directo con interpolacion linear entre puntos dibujados
        If should_I_do_Average() Or modo = mode.PFV Then grosor = thickness Else grosor = 1
        ' Modes FP and FV put the origin in the middle because their X axis is drawn on both sides,
        ' mirrored below.
        If modo = mode.FP Or modo = mode.FV Then ox = im.Width / 2 Else ox = ml
        ax = im.Width - ox - ml
        If modo = mode.FPT Or modo = mode.FVT Then ox += offsetx * scaleX
        oy = im.Height / 2 + offsety * scale_cell : ay = im.Height / 2 ' origen o centro de las coordenadas
        If imprimiendo Then
            g.Clear(Color.White)
        Else
            g.Clear(ColorTranslator.FromOle(background_color))
        End If
        If dibujar Then
            If Me.grd.Rows.Count > 0 And current_test >= 0 Then cadena_maxspeed = CStr(grd.Item("Vmax", current_test).Value)
            Me.CalcScales()
        End If
        ' A zero scaleX would make the For step below zero, and the loop would never end.
        If scaleX = 0 Then g.Dispose() : font.Dispose() : Me.Cursor = Cursors.Default : Exit Sub
        Dim posY As Single
        ' DIBUJAR LAS LINEAS VERTICALES Y LOS NUMEROS
        brox = New SolidBrush(ColorTranslator.FromOle(dotlines_color))
        pv.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        If (Not stretch Or modo <> mode.FV) And (Not stretch Or modo <> mode.FVP) Then
            Dim posX As Single, pos2 As Double
            pos2 = 0
            If dibujar Then
                Dim xx1, xx2 As Integer
                xx1 = 0 : xx2 = ax
                ' Mode FVP starts the grid at the left margin, to the left of the origin.
                If modo = mode.FVP Then xx1 = -ox : xx2 = ax - ox
                For posX = xx1 To xx2 Step (scaleX * stepX)
                    g.DrawLine(pv, posX + ox, 0, posX + ox, im.Height)
                    g.DrawString(myFormat(pos2, dec_speed), font, brox, posX + ox, oy)
                    If modo = mode.FP Or modo = mode.FV Then
                        g.DrawLine(pv, ox - posX, 0, ox - posX, im.Height)
                        g.DrawString(myFormat(-pos2, dec_speed), font, brox, ox - posX, oy) ' linea central vertical y su negativo a la izquierda
                    End If
                    pos2 += stepX
                Next
            End If
            Dim cadX As String = ""
            Select Case modo
                Case mode.FP
                    cadX = str_pos
                Case mode.FVP, mode.FV
                    cadX = str_speed
                Case mode.FPT, mode.FVT
                    cadX = "s"
            End Select
            g.DrawString(cadX, font, brox, ox, oy + 10)
        End If
        If dibujar Then
            Dim pos2 As Double
            ' dibujamos los numeros para las lineas horizontales de fza.
            pos2 = 0
            Dim bforce As SolidBrush, canal_ As Short = 0
            bforce = New SolidBrush(ColorTranslator.FromOle(ColorCanal(canal_, 0)))
            For posY = 0 To ay * zoom Step (scale_cell * step_cell)
                If (oy - posY) > 0 Then g.DrawLine(pv, ml, oy - posY, im.Width - ml, oy - posY) ' lineas horizontales
                If (oy + posY) < im.Height Then g.DrawLine(pv, ml, oy + posY, im.Width - ml, oy + posY) ' NECESARIO COMPROBAR ESTO POR SI EL OF O ZOOM ES GRANDE
                If posY > 0 Then
                    g.DrawString(myFormat(pos2, 0), font, bforce, ml, oy - posY - 7, sf)
                    g.DrawString(myFormat(-pos2, 0), font, bforce, ml, oy + posY - 7, sf) ' negativos de las lineas de fza.
                End If
                pos2 += step_cell
            Next posY
            g.DrawString(str_force, font, bforce, ml, oy - 7, sf)
            bforce.Dispose()
            ' dibujamos los numeros para las lineas horizontales de pos, velocidad y aceleracion
            If modo = mode.FPT Or modo = mode.FVT Then
                If imprimiendo Then aa = Brushes.DarkOrange Else canal_ = 0 : aa = New SolidBrush(ColorTranslator.FromOle(ColorCanal(canal_, 1)))
                pos2 = 0
                For posY = 0 To (ay * 0.9) Step (scale_pos * step_pos)
                    If posY > 0 Then
                        g.DrawString(myFormat(pos2, dec_speed), font, aa, im.Width - 10, oy - posY - 7, sf)
                        g.DrawString(myFormat(-pos2, dec_speed), font, aa, im.Width - 10, oy + posY - 7, sf)
                    End If
                    pos2 += step_pos
                Next posY
                g.DrawString(IIf(modo = mode.FVT, str_speed, str_pos), font, aa, im.Width - 10, oy - 7, sf)
                If Not imprimiendo Then aa.Dispose()
            End If
        End If
        If chkThermocouple.Checked Then
            aa = New SolidBrush(ColorTranslator.FromOle(dotlines_color))
            Dim postemp As Double
            postemp = 0
            ' Temperature labels start at 30 when a temperature offset is set, and at 0 otherwise.
            If offset_temp = 0 Then postemp = 0 Else postemp = 30
            For posY = 0 To (ay * 0.9) Step (scale_temp * step_temp)
                If posY > 0 Then
                    g.DrawString(myFormat(postemp, 1), font, aa, im.Width - 40, oy - posY - 7, sf)
                End If
                postemp += step_temp
            Next posY
            g.DrawString(str_temp, font, aa, im.Width - 40, oy - 7, sf)
            aa.Dispose()
        End If
        ' DIBUJAMOS LAS LINEAS CENTRALES
        If chkThermocouple.Checked Then
            pv.DashStyle = DashStyle.Solid
            g.DrawLine(pv, ox, 0, ox, im.Height)
            g.DrawLine(pv, ml, oy, im.Width - ml, oy)
        End If
        Me.DrawGraphs(im, g, dibujar, solo_ensayo_numero_)
        g.Dispose() : font.Dispose() : brox.Dispose()
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Private Sub ProcessStrings(ByRef texto As String)
        ' A reply starting with "SHK" marks the link as up. The version is read from characters 6
        ' to 8.
        If VB.Left(texto, 3) = "SHK" Then Me.eco = True : conectado = 1 : Me.ActualizaImgConexion(1) : version = Val(Mid(texto, 6, 3))
    End Sub

    ' esta rutina compruebas los datos que se pueden leer por los encoders y dibuja la altura, aceleracion, etc
    Sub DrawGraphs(ByVal im As Image, ByVal gr As Graphics, Optional ByVal draw As Boolean = True, Optional ByVal solo_ensayo_numero_ As Integer = -1)
        Dim M As Integer
        Dim fza_min, fza_max As Integer, fza1, fza2 As Single, pos_min_test, pos_max_test As Integer, pos_center As Single
        Dim adv As Boolean, vueltas_destino, vueltas_multi As Integer
        Call Me.InitAllTests(draw)
        total_tests = grd.RowCount
        If total_tests = 0 Then HideCursor()
        If solo_ensayo_numero_ >= 0 Then current_test = solo_ensayo_numero_ Else current_test = 0
        While (current_test < total_tests)
            If grd.Item("view", current_test).Value Then ' esto esta para aprovechar el bucle y si estamos en comparar vistas, sacar las graficas del multiple o filtrarlas porque metemos las muestras combinadas
                Call StartTestProcess(draw)
                adv = chkSpring.Checked
                Do While counter < test_length
                    primero = True
                    segundo = True
                    maxSpeed = 0
                    Ften = 0 : Fcom = 0 : maxtemp = 0 ' each step reports its own peaks
                    ' A recording goes on with the next step's first top (the run cut its wait
                    ' loops out), so the detector is set to take that top, as at a test's start.
                    min_position = test_min_length
                    ' Averages are reset only while at least OVERHEAD_SAMPLES samples remain. Near
                    ' the end of the data they are kept instead.
                    If test_length - counter >= OVERHEAD_SAMPLES Then init_averages() ' si ya estamos casi en el final sin aporte de datos, paramos el dibujo de las medias
                    If draw And stretch And (modo = mode.FV Or modo = mode.FVP) Then Me.CalcScales()
                    vueltas_multi = Val(parse(multi_test, ";"))
                    modulo.vueltas_multi = vueltas_multi  ' aqui se va actualizando en la propia muestra por si hay varios pasos que la variable anterior sirve de marca
                    ' A step count of zero or less puts no loop limit on this pass, so it runs
                    ' until the data ends.
                    If vueltas_multi > 0 Then vueltas_destino = current_loop + vueltas_multi Else vueltas_destino = 999999999
                    Do While counter < test_length And current_loop < vueltas_destino
                        Call DataProcess(im, gr, draw)
                    Loop ' para el dibujo de la muestra
                    If should_I_do_Average() And (modo <> mode.PFV) Then
                        ' The average is drawn only if at least one loop was read in this pass.
                        If current_loop > 0 Then
                            If draw And AverageLoops() Then
                                DrawAverageLoops(gr, True)
                                DrawAverageLoops(gr, False)
                            Else
                                DrawAverage(gr, draw)
                            End If
                        End If
                    End If
                    If adv = True Then
                        pos_min_test = ToUserUnits(test_min_length - test_center, UT.VEL) * scaleX
                        pos_max_test = ToUserUnits(test_max_length - test_center, UT.VEL) * scaleX
                        pos_center = ToSystemUnits(maxPos, UT.POS) + test_center
                        ' Spring force is linear in length from the centre. For example, offset
                        ' 100, slope 2 and min length 30 below centre give 100 + 2 × (-30) = 40.
                        fza1 = test_spring_offset + test_spring_slope * (test_min_length - test_center)
                        fza2 = test_spring_offset + test_spring_slope * (test_max_length - test_center)
                        If chkCompensate.Checked = False Then
                            fza_min = (ToUserUnits(fza1, UT.FORCE) * scale_cell) * IIf(invert_cell, -1, 1)
                            fza_max = (ToUserUnits(fza2, UT.FORCE) * scale_cell) * IIf(invert_cell, -1, 1)
                        End If
                        ' The spring line is drawn only in mode FP.
                        If draw And modo = mode.FP And chkSpring.Checked Then gr.DrawLine(pa, ox + pos_min_test, oy - fza_min, ox + pos_max_test, oy - fza_max)
                    End If
                    ' Cleared after the first pass, so the spring line is drawn once per test even
                    ' when it has several speed steps.
                    adv = False
                    If modo = mode.PFV Then DrawPeakForceVelocityGraph(gr, vueltas_destino, True) : DrawPeakForceVelocityGraph(gr, vueltas_destino, False)
                    If draw Then
                        parse(cadena_maxspeed, ";")
                    Else
                        ' Results are appended only when the pass reached its target loop count,
                        ' one value per speed step, joined with "; ".
                        If current_loop = vueltas_destino Then
                            If cadena_maxspeed <> "" Then cadena_maxspeed += "; "
                            cadena_maxspeed += myFormat(maxSpeed, dec_speed)
                            If cadena_maxforce <> "" Then cadena_maxforce += "; "
                            cadena_maxforce += myFormat(Ften, dec_force)
                            If cadena_minforce <> "" Then cadena_minforce += "; "
                            cadena_minforce += myFormat(Fcom, dec_force)
                            If cadena_temp <> "" Then cadena_temp += "; "
                            ' A maximum temperature above 1000 is written as "-" instead of a
                            ' value. maxtemp is in the user's units already, less the 30 degrees
                            ' that the Fahrenheit plot starts at.
                            If maxtemp > 1000 Then cadena_temp += "-" Else cadena_temp += myFormat(maxtemp + IIf(offset_temp > 0, 30, 0), 1)
                            ' The scales cover every step (EndTestProcess sees only the last).
                            MAX_FORCE = Math.Max(MAX_FORCE, Math.Max(Ften, Fcom)) : MAX_TEMP = Math.Max(MAX_TEMP, maxtemp)
                        End If
                    End If
                    If multi_test <> "" And draw Then
                        Dim cual_ As Integer = current_test
                        M += 1
                        ' With MultiSpeedColour set, each speed step offsets the colour index, so
                        ' every step gets its own pen colours.
                        If MultiSpeedColour <> 0 Then cual_ += M
                        pr.Dispose() : pa.Dispose()
                        pr = New Pen(ColorTranslator.FromOle(ColorCanal(cual_, 0)), grosor)
                        pa = New Pen(ColorTranslator.FromOle(ColorCanal(cual_, 1)), grosor)
                    End If
                Loop
                If Not draw Then EndTestProcess()
            End If
            ' With a single test requested, only that row is processed.
            If solo_ensayo_numero_ >= 0 Then Exit While Else current_test += 1
        End While
        If Not draw Then Me.LoadSpeedCombo()
        ' Leaves current_test on the last row, whatever row was processed.
        current_test = total_tests - 1
        Me.estado.Panels(0).Text = total_tests & " " & msg(58)
    End Sub

    Private Sub DrawAverage(ByVal gr As Graphics, ByVal dibujar As Boolean)
        primero = True
        ang_leido = AnguloInicial()
        For pos = 0 To average_interp
            Dim J As Integer = pos
            ' With average_interp = 100, pos runs 0 to 100 and pos 100 maps back to J = 1. Index 0
            ' is only read at pos 0, so the last segment closes the cycle by returning to index 1.
            If J > (average_interp - 1) Then J -= (average_interp - 1) ' esto hace que nos vayamos al final para atras (ya que se ha sobrepasado el punto cero de posicion
            If zonas(J) Then
                Get_Averaged_Data(J)
                comprobar_limites(False)
                If dibujar And (vueltas_pos(J) > 0) And (((current_speed - 1) = test_view_speed) Or (test_view_speed = 0)) Then Draw_Line(gr, zonas(J), False)
                primero = False
            Else
                primero = True
            End If
        Next pos
        pos = 0
    End Sub

    ' Dibuja el promedio de cada ciclo para hallar la maxima banda de exito linear del amortiguador
    Private Sub DrawAverageLoops(ByVal gr As Graphics, ByVal max_min As Boolean)
        Dim J As Integer, pos_antes, pos_despues, force_antes, speed_antes, force_despues, speed_despues, max_interp As Single
        primero = True
        ' Walks a quarter cycle outward from the speed peak: one index forward (peak + pos + 1)
        ' and one backward (peak - pos). Each drawn point is the mean of the pair, so both sides
        ' of the peak fold into one band.
        For pos = 0 To average_interp / 4
            J = IIf(max_min, pos_max_speed, pos_min_speed) + pos
            J += 1
            ' Indices wrap within 1 to average_interp - 1. With average_interp = 100, J = 0
            ' becomes 99 and J = 100 becomes 1.
            If J < 1 Then J += (average_interp - 1) ' esto hace que nos vayamos al principio para atras
            If J > (average_interp - 1) Then J -= (average_interp - 1) ' esto hace que nos vayamos al final para atras (ya que se ha sobrepasado el punto cero de posicion
            If zonas(J) Then
                Call Get_Averaged_Data(J)
                pos_antes = position
                speed_antes = speed
                force_antes = force
                J = IIf(max_min, pos_max_speed, pos_min_speed) - pos
                If J < 1 Then J += (average_interp - 1) ' esto hace que nos vayamos al principio para atras
                If J > (average_interp - 1) Then J -= (average_interp - 1) ' esto hace que nos vayamos al final para atras (ya que se ha sobrepasado el punto cero de posicion
                Call Get_Averaged_Data(J)
                pos_despues = position
                speed_despues = speed
                force_despues = force
                force = (force_antes + force_despues) / 2
                valorX = (pos_antes + pos_despues) / 2
                ' After the first tenth of the walk, stop as soon as the mean X starts growing
                ' again. With average_interp = 100, this check starts at pos 11.
                If pos > average_interp / 10 And valorX > max_interp Then Exit For
                max_interp = valorX
                ' The last step of a full quarter is forced to the origin, so the band closes on
                ' the centre.
                If pos >= average_interp / 4 Then force = 0 : valorX = 0 ' esto es para despejar la arista del cierre de la banda
                If (vueltas_pos(J) > 0) And (((current_speed - 1) = test_view_speed) Or (test_view_speed = 0)) Then Draw_Line(gr, zonas(J), False)
                primero = False
            Else
                primero = True
            End If
            ang_leido += inc_ang
        Next pos
        ' J still holds the last backward index here, so its zone flag decides how this closing
        ' line is drawn.
        force = 0 : valorX = 0 : Draw_Line(gr, zonas(J), False) ' dibujo de la ultima linea, que cierra el centro del poligono (FALSO)
    End Sub

    ' ahora la rutina que dibuja la curva limites maps
    Private Sub DrawPeakForceVelocityGraph(ByVal gr As Graphics, ByVal vueltas_dest As Integer, ByVal dibujar As Boolean)
        Dim speed_min As Integer = IIf(show_zero_point_PFV, 1, 2)
        ' b is true only when the target loop count equals the current speed step.
        Dim b As Boolean = vueltas_dest = current_speed
        ' Each call draws the segment from step current_speed - 2 to current_speed - 1, so at
        ' least two steps must exist. With show_zero_point_PFV off, the segment from index 0 to
        ' index 1 is never drawn.
        If dibujar And current_speed > speed_min Then
            ' resetDibuja is raised before each two-point segment, once for the maximum pair and
            ' once for the minimum pair.
            resetDibuja = True
            valorX = Abs(pfv_speed_max(current_speed - 2))
            force = pfv_force_max(current_speed - 2)
            Draw_Line(gr, True, b)
            valorX = Abs(pfv_speed_max(current_speed - 1))
            force = pfv_force_max(current_speed - 1)
            Draw_Line(gr, True, b)
            resetDibuja = True
            valorX = Abs(pfv_speed_min(current_speed - 2))
            force = pfv_force_min(current_speed - 2)
            Draw_Line(gr, True, b)
            valorX = Abs(pfv_speed_min(current_speed - 1))
            force = pfv_force_min(current_speed - 1)
            Draw_Line(gr, True, b)
        End If
        primero = False
        pos = 0
    End Sub

    Private Sub Get_Averaged_Data(ByVal J As Integer)
        position = mPos(J)
        speed = mSpeed(J)
        force = mForce(J)
        ' Buffers hold sums over the loops seen at each index. Dividing by the count gives the
        ' mean, e.g. a position sum of 30 over 3 loops gives 10. With a count of 0 the sums are
        ' left as they are.
        If (vueltas_pos(J) > 0) Then
            position /= vueltas_pos(J)
            speed /= vueltas_pos(J)
            force /= vueltas_pos(J)
        End If
        Call Me.Choose_X_Value()
    End Sub

    Private Sub CargarGrupo(ByRef cadena() As String)
        If UBound(cadena) = -1 Then Exit Sub
        For i As Short = 0 To UBound(cadena)
            CargarEnsayo(cadena(i))
        Next
        ReDrawAll()
    End Sub

    Private Sub CargarEnsayo(ByRef filename As String)
        Dim nombre As String = "", valor As String = "", ext As String, r As DataGridViewRow
        Dim busca As Integer, id As Byte, camino As String = "", camino2 As String = ""
        camino2 = filename
        Do
            ' Finds the last backslash. camino becomes the folder and camino2 the bare file name.
            busca = InStr(busca + 1, Replace(filename, "/", "\"), "\")
            If busca > 0 Then camino = VB.Left(filename, busca - 1) : camino2 = Mid(filename, busca + 1)
        Loop Until busca = 0
        If camino <> "" And enable_change_dir Then Me.Cambiar_dir(camino)
        ' The extension check ignores case. Any other file is skipped before it is opened.
        ext = LCase(VB.Right(filename, 5))
        If ext <> ".shkx" Then Exit Sub
        ' PROCESAMIENTO DEL ENSAYO EN SI CON LAS TRES VARIBLES DE POSICION, FUERZA Y VELOCIDAD (temperatura no todavia)
        Try
            current_test = total_tests : FileOpen(1, filename, OpenMode.Binary) ' Abrimos archivos y cargamos los datos 
            If LCase(VB.Right(camino2, 5)) = ".shkx" Then camino2 = VB.Left(camino2, Len(camino2) - 5)
            r = Me.añadirEnsayo(UCase(camino2))
            cargando = True : r.Cells("date").Value = CStr(FileDateTime(filename))
            counter = 0
            id = 0
            ' The text header is read byte by byte until byte 35 or end of file. CR and LF end each
            ' "name=value" line.
            Do Until EOF(1) Or id = 35
                FileGet(1, id)
                If id <> 10 And id <> 13 Then
                    nombre = nombre & Chr(id)
                Else
                    parse(nombre, valor, "=")
                    nombre = LCase(nombre)
                    ' Val only accepts a dot as the decimal separator, so commas in the numbers are
                    ' converted first; the comments are text and keep theirs.
                    If nombre <> "comments" Then valor = Replace(valor, ",", ".")
                    If nombre <> "" Then
                        Select Case nombre
                            Case "max_time" : r.Cells("time").Value = valor
                            Case "max_speed" : r.Cells("Vmax").Value = valor
                            Case "max_force", "ften" : r.Cells("Ften").Value = valor
                            Case "fcom" : r.Cells("Fcom").Value = valor
                            Case "max_temp" : r.Cells("tmax").Value = valor
                            Case "k" : r.Cells("k").Value = valor
                            Case "type" : r.Cells("type").Value = valor
                            Case "comments" : r.Cells("coment").Value = Replace(valor, "|", vbCrLf)
                            Case "datetime" : r.Cells("date").Value = valor
                            Case "multi" : r.Cells("multi").Value = valor
                            Case "direction" : r.Cells("direction").Value = valor
                            ' Both spellings of the key are accepted.
                            Case "length", "lenght" : r.Cells("length").Value = Val(valor) : test_length = Val(valor)
                            ' Per-test spring values are stored by row index, so the arrays must
                            ' already have room for current_test.
                            Case "spring_slope" : test_spring_slope = Val(valor) : spring_slopes(current_test) = test_spring_slope : r.Cells("spring_slope").Value = Str(ToUserUnits(test_spring_slope, UT.SLOPE))
                            Case "spring_offset" : test_spring_offset = Val(valor) : spring_offsets(current_test) = test_spring_offset : r.Cells("spring_offset").Value = Str(ToUserUnits(test_spring_offset, UT.FORCE))
                            Case "lmax" : r.Cells("Lmax").Value = valor : test_max_length = Val(valor)
                            Case "lmin" : r.Cells("Lmin").Value = valor : test_min_length = Val(valor)
                            Case "center" : r.Cells("center").Value = valor : test_center = Val(valor)
                        End Select
                    End If
                    nombre = ""
                End If
            Loop
            ' Room for maxLengthTime × 1000 samples in each of three channels, or for all of a
            ' test recorded with a longer maximum.
            ReDim canal(Math.Max(maxLengthTime * SAMPLES_PER_SECOND, test_length), 3)
            ReDim averages(average_interp, 2)
            Dim row_ As Short = 0
            Do
                ' Data is stored channel by channel: all test_length samples of channel 0, then
                ' channel 1, then channel 2. A short file leaves the remaining cells as they were.
                For counter = 0 To test_length - 1
                    If Loc(1) + 4 > LOF(1) Then Exit For
                    FileGet(1, canal(counter, row_))
                Next
                row_ += 1
            Loop Until row_ > 2
            r.Cells("length").Value = test_length
            FileClose(1) ' cerramos el archivo abierto en shkx
        Catch
            ' A file that can't be read leaves no handle open nor loading set.
            FileClose(1) : cargando = False : Throw
        End Try
        ' cargando is cleared before analysing and drawing, because DrawAll exits while it is set.
        cargando = False : Me.Update_Test_at_Collection()
        AnalizarMaxMinTest() : r.Cells("Lmax").Value = max_position : r.Cells("Lmin").Value = min_position
        ' Runs a pass with drawing off for this test only, which fills the result strings.
        CargarValores() : Me.DrawGraphs(Nothing, Nothing, False, current_test) : Reset_Zoom()
    End Sub
End Class
