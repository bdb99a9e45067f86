' Shared state and helper routines for a shock absorber test program: unit settings, stored test
' samples, colours, translated strings, window placement, serial commands, peak detection and
' password checks. SetUnitConstants fills the coefficients and labels that ToUserUnits,
' ToSystemUnits, UpdateSpeed, CalculaVelocidad and GetTempStr read. It therefore has to run after
' the unit choices are set and before any conversion. LoadLanguage fills msg, and ChangeLanguage
' then applies those strings to a form through each control's Tag. For peak finding, ResetFilters
' seeds the smoothing stages from the first stored sample; IsPositionMax is then fed one position
' sample per call and keeps its state in module fields between calls.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Module modulo
#Region "Constant declarations"
  Public Const app_name As String = "ShockAnalyzer20"
  Public Const version_software As String = "2.0.14.1"
  Public Const fecha_software As String = "27-DEC-2017"
  Public version As Single
  Public enable_simul As Integer

  Public frmConfiguracion_ As frmConfiguracion
  Public frmRunning_ As frmRunning
  Public fauto As frmAuto
  Public Const MAX_FILTER = 15

  'Set filter constants
  Private Const MIN_FORCE_PK As Single = 2.0    'Value in Kg
  Private Const MIN_SPEED_PK As Single = 0.01   'Value in m/s
  Private Const MAX_PCT = 0.05

  Public Const VFD_MIN_SPEED As Single = 100.0

#End Region

#Region "Command constants"

  ''' <summary>
  ''' Command codes become the first byte of a SendCommand frame, so each must fit in 0..255.
  ''' </summary>
  Public Const CMD_T_OFFSET = 212
  Public Const CMD_PWM = 207
  Public Const CMD_LC_ZERO = 218
  Public Const CMD_LC_SCALE = 219

  Public Enum COMMANDS
    SALIR = 250
  End Enum

#End Region

#Region "Variables for VB"
  Public reset_max As Boolean
  Public show_zero_point_PFV As Integer
  Public show_circles_PFV As Integer
  Public enable_change_dir As Integer
  Public dyno_name As String

  Public position, speed, force, tiempo, temp, valorX As Double

  Public current_loop As Integer
  Public vueltas_multi As Integer
  Public loop_current_speed As Integer
  Public current_speed As Integer
  Public speeds_count As Integer
  Public test_view_speed As Integer

  ''' <summary>
  ''' LoadLanguage fills indexes 1..250 in file line order; a control's Tag holds the index of its
  ''' text.
  ''' </summary>
  Public msg(250) As String
#End Region

  ''' <summary>
  ''' RegSetValueA writes the default value of each key and creates the key if needed. The icon and
  ''' command paths come from CurDir, so this must run while the current directory is the program
  ''' folder.
  ''' </summary>
  Sub RegisterExtension()
    RegSetValue(HKEY_CLASSES_ROOT, ".shkx", 0, "shkx", 0)
    RegSetValue(HKEY_CLASSES_ROOT, "shkx", 0, "ShockAbsorber Test File (linear)", 0)
    RegSetValue(HKEY_CLASSES_ROOT, "shkx\DefaultIcon", 0, CurDir() & "\prilavik.ico", 0)
    RegSetValue(HKEY_CLASSES_ROOT, "shkx\shell\open\command", 0, CurDir() & "\ShockAnalyzer.exe %1", 0)
  End Sub

  Sub DesRegistraExtension()
    RegDeleteKey(HKEY_CLASSES_ROOT, ".shkx")
    RegDeleteKey(HKEY_CLASSES_ROOT, "shkx")
  End Sub

#Region "Variables"
  'Global variables

  Public idioma As String
  Public ensayos As New Collection


  Public apaisado As Short
  Public print_temperature As Short
  Public tabla As Short
  Public ver_puntos As Short
  Public logo As Short
  Public color_print As Short
  Public invert_cell As Short
  Public loadcell_zero As Long
  Public position_zero As Long
  Public autosave As Short
  Public vfd_maxspeed_ms As Integer
  Public min_PWM As Integer

  ''' <summary>
  ''' Samples are indexed (sample, channel); the peak routines read channel 0 as position.
  ''' </summary>
  Public canal(,) As Single
  Public averages(,) As Single

  Public test_length As Long
  Public counter As Long
  Public prev_counter As Long
  Public av_cont As Long
  Public test_direction As Single
  Public test_gear_type As Short
  Public test_center As Single

  Public current_test As Short
  Public total_tests As Short

  Public inc_ang As Double
  Public test_max_length As Single = -10000
  Public grosor As Integer
  Public test_min_length As Single = 10000

  Public str_pos As String
  Public ch_value(3) As Single
  ''' <summary>
  ''' Row ch is a 51-stage smoothing chain: stage 0 takes the raw value and the last stage is what
  ''' GetRealTimeValue returns.
  ''' </summary>
  Public ch_value_rt(3, 50) As Single
  Public ch_max(3) As Single
  Public speed_data(20) As Single
  Public ch_raw(3) As Long
  Public ch_scale(3) As Single
  Public ch_decs(3) As Integer
  Public load_cell_raw_filtered(10) As Single

  Public tiempo_fin_vuelta(500) As Double


  'Data Transfer variables
  Public coef_force As Single
  Public dec_force As Integer
  Public str_force As String
  Public coef_speed As Single
  Public dec_speed As Single
  Public str_speed As String
  Public coef_temp As Single
  Public offset_temp As Integer
  Public str_temp As String
  Public dec_spring As Integer
  Public str_spring As String
  Public unitsForce As Short
  Public unitsVel As Short
  Public unitsTemp As Short

  Public rpm_value As Single
  Public speed_value As Single

  'Graphic
  Public colores(8, 2) As Long

  'General use variables
  Public Const ch_count As Short = 3

  'While printing flag
  Public imprimiendo As Boolean
  Public modo As Integer
  Public Average, stretch As Boolean
  Public maxLengthTime As Integer
  ''' <summary>
  ''' Hysteresis for IsPositionMax, in position units: the position must move this far past a
  ''' tracked extreme before the direction is taken as reversed.
  ''' </summary>
  Public loop_peak_threshold As Single = 6.0
  Public average_interp As Short = 120
  Public Enum mode
    FP
    FVP
    FV
    FPT
    FVT
    PFV
  End Enum

  Public Const pi As Double = 3.14159265358979
#End Region

#Region "Test Variables"

  Public Const maxCanales As Short = 2

  Public test_Name As String
  Public test_comment As String
  Public test_stroke As Single
  Public test_angle As Single
  Public test_delay As Single
  Public test_sensor_length As Short
  Public test_spring_slope As Single
  Public test_spring_offset As Single
  Public test_first_loop_sample As Single
  Public latest_spring_offset As Single
  Public latest_spring_slope As Single
  Public spring_test_date As Date

  'Test Settings
  Public thickness As Integer
  Public MultiSpeedColour As Integer
  Public filter_size As Integer
  Public thermocouple_offset As Short
  Public sensor_length As Single
  Public peak_max As PEAK_MAX_TYPE
  Public closed_loop As Boolean
  Public Kp As Integer
  Public Ki As Integer
  Public report_type As Integer
  Public load_cell_delay As Integer
  Public speed_counter As Single
  Public speed_RPM As Single
  Public speed_real_time As Single
  Public pfv_speed_max() As Single, pfv_speed_min() As Single, pfv_force_max() As Single, pfv_force_min() As Single

  ''' <summary>
  ''' Predefined handle of the HKEY_CLASSES_ROOT registry root, passed as hKey to the advapi32 calls
  ''' below.
  ''' </summary>
  Public Const HKEY_CLASSES_ROOT = &H80000000

#End Region

#Region "RegedtiACCESS"
  Public Declare Function RegCreateKey Lib "advapi32.dll" Alias "RegCreateKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByRef phkResult As Integer) As Integer
  Public Declare Function RegSetValue Lib "advapi32.dll" Alias "RegSetValueA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal dwType As Integer, ByVal lpData As String, ByVal cbData As Integer) As Integer
  Public Declare Function RegDeleteKey Lib "advapi32.dll" Alias "RegDeleteKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String) As Integer

#End Region

#Region "Sesion de usuario"
  Public max_peak_rpm As Single
  Public max_peak_speed As Single
  Public max_peak_force As Single
  Public min_peak_force As Single
  Public peak_detected As Boolean

  Public Enum PEAK_MAX_TYPE
    PM_MAXIMUM
    PM_TURN
    PK_OFF
  End Enum

  Public Enum UT
    FORCE
    POS
    VEL
    TEMP
    SLOPE
  End Enum

  Public user As Short
  Public user_s() As String
  Public Enum P_USER
    OPE
    ENG
    ADM
  End Enum
#End Region

  Public passEnabled As Boolean
  Public single_test As Short
  Public puerto As Short
  Public background_color As Long
  Public dotlines_color As Long
  Public temp_color As Long
  Public cargando As Boolean
  Public serie As Boolean
  Public todas_las_zonas As Boolean
  Public running As Boolean
  Public test As Boolean
  Public semaforo As Boolean
  Public spring_test As Boolean
  Public appdir As String

  Public test_offset As Single

  Public multi_test As String
  Public test_seq As String
  Public status As Integer

  'graphic
  Public Function ColorCanal(ByRef ensayo As Short, ByVal i As Integer) As Long
    ColorCanal = colores(ensayo And &H7, i)
  End Function

  ''' <summary>
  ''' The hard-coded palettes are only defaults: each entry is then replaced by a hex string from
  ''' the settings under "colorNN" or "1colorNN", if one is saved.
  ''' </summary>
  Sub CargarColor()
    Dim i As Short
    Dim nombre As String

    colores(0, 0) = &H1000F0
    colores(1, 0) = &H6060E0
    colores(2, 0) = &H5000D0
    colores(3, 0) = &H7000C0
    colores(4, 0) = &H9000B0
    colores(5, 0) = &HB000B0
    colores(6, 0) = &HD000B0
    colores(7, 0) = &HF000B0

    colores(0, 1) = &HF01010
    colores(1, 1) = &HE03030
    colores(2, 1) = &HD04040
    colores(3, 1) = &HC05050
    colores(4, 1) = &HB06060
    colores(5, 1) = &HB07070
    colores(6, 1) = &HB08080
    colores(7, 1) = &HB09090

    ' UBound(colores, 1) is 8, so this reads rows 0..7, the rows ColorCanal can reach.
    For i = 0 To UBound(colores, 1) - 1
      nombre = "color" & Format(i, "00")
      ' The trailing "&" makes Val parse the hex as a Long, so a six-digit value stays positive;
      ' "008000" becomes 32768.
      colores(i, 0) = Val("&H" & GetSetting(app_name, "color", nombre, Hex(colores(i, 0))) & "&")
      colores(i, 1) = Val("&H" & GetSetting(app_name, "color", "1" & nombre, Hex(colores(i, 1))) & "&")
    Next

    dotlines_color = Val("&H" & GetSetting(app_name, "color", "dotline", "008000") & "&")
    background_color = Val("&H" & GetSetting(app_name, "color", "background", "FFFFFF") & "&")
    temp_color = Val("&H" & GetSetting(app_name, "color", "temperature", "0090FF") & "&")

  End Sub

#Region "Funciones y procedimientos"
  ''' <summary>
  ''' Builds a pattern of "0", or "0." followed by one zero per decimal, so 3 gives "0.000" and
  ''' 1.23456 prints as "1.235". Any comma decimal separator from the locale is then turned into a
  ''' dot.
  ''' </summary>
  Function myFormat(ByVal numero As Object, ByVal decimales As Integer) As String
    Dim t As String, ret As String
    t = "0"
    If decimales > 0 Then t = "0."
    While decimales > 0
      t = t & "0"
      decimales = decimales - 1
    End While
    ret = Format(numero, t)
    ret = Replace(ret, ",", ".")
    myFormat = ret
  End Function

  ''' <summary>
  ''' The thresholds are checked from largest to smallest and the last match wins, so the step comes
  ''' from the smallest bound not below numero. For 180, the 220 bound gives 20 and the 150 test
  ''' fails, so the result is 20. Above 40000 the step is 5000; the 1200 bound uses VFD_MIN_SPEED
  ''' (100) and the 0.1 bound uses MIN_SPEED_PK (0.01).
  ''' </summary>
  Function CalcStep(ByRef numero As Object) As Single
    Dim tramo As Single : tramo = 5000
    If numero <= 40000 Then tramo = 3000
    If numero <= 15000 Then tramo = 2000
    If numero <= 10000 Then tramo = 1000
    If numero <= 5000 Then tramo = 500
    If numero <= 2000 Then tramo = 250
    If numero <= 1200 Then tramo = VFD_MIN_SPEED
    If numero <= 500 Then tramo = 50
    If numero <= 220 Then tramo = 20
    If numero <= 150 Then tramo = 15
    If numero <= 100 Then tramo = 10
    If numero <= 50 Then tramo = 5
    If numero <= 20 Then tramo = 2
    If numero <= 10 Then tramo = 1
    If numero <= 5 Then tramo = 0.5
    If numero <= 2 Then tramo = 0.2
    If numero <= 1 Then tramo = 0.1
    If numero <= 0.5 Then tramo = 0.05
    If numero <= 0.2 Then tramo = 0.02
    If numero <= 0.1 Then tramo = MIN_SPEED_PK
    If numero <= 0.05 Then tramo = 0.005
    If numero <= 0.02 Then tramo = 0.002
    If numero <= 0.01 Then tramo = 0.001
    CalcStep = tramo
  End Function

  ''' <summary>
  ''' Splits s0 at the first separator: s0 keeps the head and s1 gets the tail, so "Start~Begin
  ''' test" becomes "Start" and "Begin test". If the separator is absent, s0 is unchanged and s1 is
  ''' empty. The separator is taken as one character wide.
  ''' </summary>
  Sub parse(ByRef s0 As String, ByRef s1 As String, ByRef c As String)
    Dim pos As Short
    s1 = ""
    pos = InStr(s0, c)
    If pos > 0 Then
      s1 = Mid(s0, pos + 1) : s0 = Left(s0, pos - 1)
    End If
  End Sub

  ''' <summary>
  ''' System units are Kg and mm, the cases whose coefficient is 1. Settings outside 0..2 leave the
  ''' previous coefficients in place. For example, unitsVel 2 turns 100 mm into 3.937 in.
  ''' </summary>
  Sub SetUnitConstants()
    coef_temp = 1
    '1 Kg = 9.8 N
    '1 m = 39.37 in
    Select Case unitsForce
      Case 0  '0:N
        coef_force = 9.8
        str_force = "N"
        dec_force = 0
        dec_spring = 3
        str_spring = "N/m"
      Case 1  '1:Kg
        coef_force = 1.0
        str_force = "Kg"
        dec_force = 1
        dec_spring = 5
        str_spring = "Kg/mm"
      Case 2  '2:Lb
        coef_force = 2.2046226
        str_force = "Lbs"
        dec_force = 1
        dec_spring = 4
        str_spring = "Lb/in"
    End Select

    Select Case unitsVel
      Case 0 '0:m
        coef_speed = 0.001   '1000 mm en 1 m
        str_pos = "m"
        str_speed = "m/s"
        dec_speed = 3
      Case 1 '1:mm
        coef_speed = 1.0
        str_pos = "mm"
        str_speed = "mm/s"
        dec_speed = 1
      Case 2 '2:in
        coef_speed = 0.03937008
        str_pos = "in"
        str_speed = "in/s"
        dec_speed = 2
    End Select

    Select Case unitsTemp
      Case 0  '0:ºC
        str_temp = "ºC"
        coef_temp = 1.0
        offset_temp = 0
      Case 1  '1:ºF
        str_temp = "ºF"
        coef_temp = 1.8
        offset_temp = 32
    End Select
  End Sub

  ''' <summary>
  ''' Walks the control tree breadth-first, using the Collection as a queue. Each control with a Tag
  ''' gets the text of msg(Tag); any part after "~" becomes its tooltip. A translation whose text
  ''' part is empty leaves the control's caption unchanged.
  ''' </summary>
  Sub ChangeLanguage(ByRef f As Windows.Forms.Form)
    Dim l1 As Collection
    Dim c As Control, c1 As Control
    Dim s As String = "", s1 As String = ""
    l1 = New Collection
    If f.Tag <> "" Then
      f.Text = msg(f.Tag)
    End If
    l1.Add(f)
    While l1.Count > 0
      c1 = l1(1)

      For Each c In c1.Controls
        s = c.Tag
        If s <> "" Then
          s = msg(s)
          parse(s, s1, "~")
          If s <> "" Then c.Text = s
          ' The form passed in must expose a public ToolTip1 member.
          If s1 <> "" Then CObj(f).ToolTip1.SetToolTip(c, s1)
          On Error GoTo 0
        End If
        If Not (c.Controls Is Nothing) Then
          If c.Controls.Count > 0 Then
            l1.Add(c)
          End If
        End If
      Next
      l1.Remove(1)
    End While
  End Sub

  ''' <summary>
  ''' Meant for KeyPress handling: a comma (44) is turned into a dot (46) to match myFormat's
  ''' output. Enter (13) moves focus as Tab does and is swallowed by setting the key to 0.
  ''' </summary>
  Sub enter(ByRef KeyAscii As Short)
    If KeyAscii = 44 Then KeyAscii = 46
    If KeyAscii = 13 Then
      SendKeys.Send(vbTab)
      KeyAscii = 0
    End If
  End Sub

  Private Sub DirIdiomas(ByRef path As String)
    Dim archivo As String
    archivo = Dir(path)
    While archivo <> ""
      archivo = Dir()
    End While
  End Sub

  ''' <summary>
  ''' Each CRLF-ended line holds "key;text". Only the text after the first ";" is kept, stored by
  ''' line position from msg(1); a line without ";" is kept whole. A last line with no CRLF is not
  ''' read. Any error, such as a missing file or more than 250 lines, jumps to salir and keeps what
  ''' was loaded.
  ''' </summary>
  Sub LoadLanguage()
    Dim s1 As String, s0 As String
    Dim pos, i As Short
    On Error GoTo salir
    'Carga todos los mensajes del idioma
    If idioma = "" Then idioma = "English"
    FileOpen(1, appdir & "\" & idioma & ".lan", OpenMode.Input)
    s1 = InputString(1, LOF(1))
    FileClose(1)
    pos = InStr(s1, vbCrLf)
    While pos > 0
      s0 = Left(s1, pos - 1)
      s1 = Mid(s1, pos + 2)
      pos = InStr(s0, ";")
      i = i + 1
      msg(i) = Mid(s0, pos + 1)
      pos = InStr(s1, vbCrLf)
    End While

salir:
  End Sub

  ''' <summary>
  ''' Selects all of a TextBox's text so typing replaces it; other controls are left alone.
  ''' </summary>
  Sub foco(ByRef ctl As Control)
    If TypeOf ctl Is TextBox Then
      Dim tb As TextBox
      tb = ctl
      tb.SelectionStart = 0
      tb.SelectionLength = Len(ctl.Text)
    End If
  End Sub

  ''' <summary>
  ''' Stores one value per Input field from speed_data(0) up; the array holds 21 values. No handler
  ''' is set, so file errors reach the caller.
  ''' </summary>
  Sub CargarINIspeed_data()
    Dim speed_number As Integer, line As String
    line = ""
    FileOpen(1, appdir & "\speed_data.ini", OpenMode.Input)
    While Not EOF(1)
      Input(1, line)
      speed_data(speed_number) = Val(line)
      speed_number = speed_number + 1
    End While
    FileClose(1)
  End Sub

  ''' <summary>
  ''' Pads the name to three characters with "0", then increments a numeric three-character tail or
  ''' appends "001". "TEST007" becomes "TEST008", "TEST999" becomes "TEST1000", and "AB" becomes
  ''' "AB0" and then "AB0001".
  ''' </summary>
  Sub NextFileName()
    Dim s As String
    While Len(test_Name) < 3
      test_Name = test_Name & "0"
    End While
    s = Right(test_Name, 3)
    If IsNumeric(s) Then
      s = Format(Val(s) + 1, "000")
      test_Name = Left(test_Name, Len(test_Name) - 3)
    Else
      s = "001"
    End If
    test_Name = test_Name & s
  End Sub

  ''' <summary>
  ''' Returns the head before the separator and leaves the rest in cadena. When the separator is
  ''' missing, the whole string is returned and cadena is emptied, so repeated calls consume a list
  ''' down to its last field.
  ''' </summary>
  Function parse(ByRef cadena As String, ByVal c As String) As String
    Dim pos As Integer
    pos = InStr(cadena, c)
    If pos > 0 Then
      parse = Left(cadena, pos - 1) : cadena = Mid(cadena, pos + 1)
    Else
      parse = cadena
      cadena = ""
    End If
  End Function

  ''' <summary>
  ''' Reads "left,top,width,height,state" as written by SaveWindow; the state field is not applied.
  ''' Windows reports -32000 for a minimised window's position, so that value is moved to 0. Returns
  ''' False when nothing is saved.
  ''' </summary>
  Public Function LoadWindow(ByVal f As Windows.Forms.Form) As Boolean
    Dim s1 As String
    s1 = GetSetting(app_name, f.Name, "window", "")
    If s1 <> "" Then
      f.Left = Val(parse(s1, ",")) : If f.Left = -32000 Then f.Left = 0
      f.Top = Val(parse(s1, ",")) : If f.Top = -32000 Then f.Top = 0
      f.Width = Val(parse(s1, ","))
      f.Height = Val(parse(s1, ","))
      LoadWindow = True
    End If
  End Function

  Public Sub SaveWindow(ByVal f As Windows.Forms.Form)
    If f.Visible Then
      SaveSetting(app_name, f.Name, "window", f.Left & "," & f.Top & "," & f.Width & "," & f.Height & "," & f.WindowState)
    End If
  End Sub

  ''' <summary>
  ''' Frame layout is key, low byte, high byte, then the XOR of the three; value is clamped to
  ''' 0..65535 first. Key 207 with value 300 sends 207, 44, 1, 226. Nothing is sent while cargando
  ''' is set or when serie is off.
  ''' </summary>
  Public Sub SendCommand(ByVal key As Integer, ByVal value As Long)
    Dim v1 As Short, v2 As Short, ck As Short
    If cargando Then Exit Sub
    If serie Then
      If value < 0 Then value = 0
      If value > &HFFFF& Then value = &HFFFF&
      v1 = (value And &HFF&)
      v2 = Int(value / 256)
      ck = key Xor v1 Xor v2
      commsDLL.COMM_Output(Chr(key))
      commsDLL.COMM_Output(Chr(v1))
      commsDLL.COMM_Output(Chr(v2))
      commsDLL.COMM_Output(Chr(ck))
    End If
  End Sub

  ''' <summary>
  ''' The speed is converted to system units and taken as a fraction of vfd_maxspeed_ms, scaled to
  ''' MAX_PWM. Any result above 1 but below min_PWM is raised to min_PWM, while 0 and 1 pass
  ''' unchanged. The return value is always 0.
  ''' </summary>
  Public Function UpdateSpeed(ByVal speed_UU As Single) As Single
    Dim pwm_val As Long
    ' Keeps the division below from dividing by zero.
    If vfd_maxspeed_ms = 0 Then vfd_maxspeed_ms = 1
    pwm_val = ToSystemUnits(speed_UU, UT.VEL) / vfd_maxspeed_ms * MAX_PWM
    If pwm_val > MAX_PWM Then pwm_val = MAX_PWM
    If pwm_val > 1 And pwm_val < min_PWM Then pwm_val = min_PWM
    SendCommand(CMD_PWM, pwm_val)
    UpdateSpeed = 0
  End Function

  ''' <summary>
  ''' Weighted brightness with the low byte at 0.15, the middle byte at 0.5 and the high byte at
  ''' 0.35; white (&amp;HFFFFFF) gives 255.
  ''' </summary>
  Public Function Intensidad(ByVal color As Integer) As Integer
    Intensidad = (color And &HFF) * 0.15 + (color And &HFF00) / 256 * 0.5 + _
        (color And &HFF0000) / 65536 * 0.35
  End Function

  ''' <summary>
  ''' Degrees to radians: an angle plus offset of 90 gives pi/2.
  ''' </summary>
  Public Function AnguloInicial() As Double
    Return (modulo.test_angle + modulo.test_offset) / 180 * pi
  End Function

  ''' <summary>
  ''' Peak speed of a crank whose full travel is test_stroke: rpm/60 revolutions per second times
  ''' pi*stroke. For example, 60 rpm with a 50 mm stroke gives about 157.08 mm/s before unit
  ''' conversion. A stroke below 1 is permanently raised to 1.
  ''' </summary>
  Public Function CalculaVelocidad(ByVal rpm As Single, ByVal angulo As Single) As Single
    If test_stroke < 1 Then test_stroke = 1
    CalculaVelocidad = ToUserUnits(rpm / 60 * (test_stroke * pi), modulo.UT.VEL)
  End Function

  ''' <summary>
  ''' The stop frame is sent twice; like every command, it is skipped while cargando is set.
  ''' </summary>
  Public Sub StopMachine()
    SendCommand(CMD_PWM, 0)
    SendCommand(CMD_PWM, 0)
  End Sub

  ''' <summary>
  ''' Only channel 1 gets loadcell_zero as its third argument; channel 0 gets 0.
  ''' </summary>
  Public Sub SetDataScales()
    commsDLL.COMM_Set_Scales(0, ch_scale(0), 0)
    commsDLL.COMM_Set_Scales(1, ch_scale(1), loadcell_zero)
  End Sub

  'peak detection functions
  Public thr_filter As Integer = 0
  ''' <summary>
  ''' Sentinels far outside any position, so the first sample compared replaces them.
  ''' </summary>
  Public max_position As Single = -1.0E+8
  Public min_position As Single = +1.0E+8
  Public pos_filter(MAX_FILTER) As Single
  Private condition As Boolean = False

  ''' <summary>
  ''' Seeds stages 0..thr_filter with the first stored position so smoothing does not start from
  ''' stale values; canal must already be allocated. Call it before feeding IsPositionMax for a new
  ''' run.
  ''' </summary>
  Public Sub ResetFilters()
    Dim i As Integer
    max_position = -1.0E+8
    min_position = +1.0E+8
    condition = False
    For i = 0 To thr_filter
      pos_filter(i) = canal(0, 0)
    Next
  End Sub

  ''' <summary>
  ''' Only positive channel-0 samples count, so a test with none leaves the ±1e8 sentinels in
  ''' max_position and min_position.
  ''' </summary>
  Public Sub AnalizarMaxMinTest()
    Dim i As Long

    ResetFilters()

    For i = 0 To test_length - 1
      If canal(i, 0) > 0 Then
        If canal(i, 0) > max_position Then
          max_position = canal(i, 0)
        End If
        If canal(i, 0) < min_position Then
          min_position = canal(i, 0)
        End If
      End If
    Next
  End Sub


  Public tiempo_inicio_vuelta As Double
  Public vuelta_actual As Integer
  Public OVERHEAD_SAMPLES As Integer = 20
  Public change As Boolean = False

  ''' <summary>
  ''' Two-phase hysteresis on the smoothed position. It tracks a minimum until the position climbs
  ''' more than the threshold above it, then tracks a maximum and the counter where it occurred.
  ''' Once the position drops more than the threshold below that maximum, it returns that counter
  ''' and starts over. With threshold 6: a minimum of 10 and then 17 arms the search; a maximum of
  ''' 80 at counter 1234 followed by 73 returns 1234. Every other call returns 0.
  ''' </summary>
  Function IsPositionMax(ByVal pos_in As Object) As Integer
    ' Static state survives between calls; ResetFilters clears condition, max_position and
    ' min_position.
    Static last_index As Integer
    Static variation_threshold As Single = 0.0
    Dim new_pos As Single
    Dim r, i As Integer
    pos_filter(0) = pos_in
    ' Cascade smoothing: each stage averages the stage before it with its own previous value, so
    ' thr_filter must stay within pos_filter's 0..MAX_FILTER.
    For i = 1 To thr_filter
      pos_filter(i) = (pos_filter(i - 1) + pos_filter(i)) / 2
    Next
    new_pos = pos_filter(thr_filter)
    If spring_test Then
      variation_threshold = 0.0
    Else
      variation_threshold = 0.0 'load_cell_filter_size
    End If
    ' Counts calls between peaks and treats each call as 1 ms, so 500 calls give 60/0.5 = 120 rpm.
    ' It resets after 10000 calls, so speeds below 6 rpm read as 0.
    speed_counter = speed_counter + 1
    If speed_counter > 10000 Then speed_counter = 0 : speed_RPM = 0
    r = 0
    If condition Then
      If new_pos > max_position Then
        max_position = new_pos
        last_index = counter
      Else
        If max_position - new_pos > loop_peak_threshold + variation_threshold Then
          r = last_index
          condition = False
          max_position = -1.0E+8
          speed_RPM = 60.0 / (speed_counter * 0.001)
          speed_counter = 0
        End If
      End If
    Else
      If new_pos < min_position Then
        min_position = new_pos
      Else
        If new_pos - min_position > loop_peak_threshold + variation_threshold Then
          condition = True
          min_position = +1.0E+8
        End If
      End If
    End If
    IsPositionMax = r
  End Function

  ''' <summary>
  ''' Each stage is set to the mean of its old value and the stage before it, already updated. The
  ''' last stage therefore changes slowly and lags the raw input.
  ''' </summary>
  Public Sub AddRealTimeValue(ByVal ch As Short, ByVal value As Single)
    Dim i As Integer
    ch_value_rt(ch, 0) = value
    For i = 1 To ch_value_rt.GetLength(1) - 1
      ch_value_rt(ch, i) = (ch_value_rt(ch, i) + ch_value_rt(ch, i - 1)) / 2
    Next
  End Sub

  Public Function GetRealTimeValue(ByVal ch As Short) As Single
    GetRealTimeValue = ch_value_rt(ch, ch_value_rt.GetLength(1) - 1)
  End Function
  Public Sub InitUserLabels(ByVal labels() As String)
    user_s = labels
  End Sub

  ''' <summary>
  ''' A password is saved as "salt$hash": a random salt and the PBKDF2 hash of the password with
  ''' it, both in Base64. The salt of a saved one gives the hash to compare a typed password with.
  ''' </summary>
  Public Function HashPassword(ByVal clave As String, Optional ByVal salt() As Byte = Nothing) As String
    ' Without a salt, a new 16-byte salt is drawn from the cryptographic generator. Passing a
    ' stored salt reproduces the same string for the same password.
    If salt Is Nothing Then
      ReDim salt(15)
      Security.Cryptography.RandomNumberGenerator.Create().GetBytes(salt)
    End If
    ' 10000 iterations give a 32-byte key. In Base64, the 16-byte salt is 24 characters ending
    ' "==" and the key is 44 characters ending "=", the shape CheckPassword's pattern accepts.
    Using kdf As New Security.Cryptography.Rfc2898DeriveBytes(clave, salt, 10000)
      HashPassword = Convert.ToBase64String(salt) & "$" & Convert.ToBase64String(kdf.GetBytes(32))
    End Using
  End Function

  ''' <summary>
  ''' A setting not of the form that HashPassword writes is compared as it is: the empty password
  ''' that no change has replaced yet, or one saved before passwords were hashed, "$" or not.
  ''' </summary>
  Public Function CheckPassword(ByVal clave As String, ByVal guardada As String) As Boolean
    If Not Text.RegularExpressions.Regex.IsMatch(guardada, "^[A-Za-z0-9+/]{22}==\$[A-Za-z0-9+/]{43}=$") Then Return clave = guardada
    ' The password is rehashed with the salt before "$" and the whole strings are compared.
    Return HashPassword(clave, Convert.FromBase64String(Split(guardada, "$")(0))) = guardada
  End Function

  ''' <summary>
  ''' An unlisted unit_type returns 0. Temperature with ºF turns 20 into 20*1.8+32 = 68.
  ''' </summary>
  Public Function ToUserUnits(ByVal value As Single, ByVal unit_type As UT) As Single
    Select Case unit_type
      Case UT.FORCE
        ToUserUnits = value * coef_force
      Case UT.POS, UT.VEL
        ToUserUnits = value * coef_speed
      Case UT.TEMP
        ToUserUnits = value * coef_temp + offset_temp
      ' Spring slope is force per length: both are converted.
      Case UT.SLOPE
        ToUserUnits = value * coef_force / coef_speed
    End Select
  End Function

  ''' <summary>
  ''' Inverse of ToUserUnits: 68 ºF gives (68-32)/1.8 = 20.
  ''' </summary>
  Public Function ToSystemUnits(ByVal value As Single, ByVal unit_type As UT) As Single
    Select Case unit_type
      Case UT.FORCE
        ToSystemUnits = value / coef_force
      Case UT.POS, UT.VEL
        ToSystemUnits = value / coef_speed
      Case UT.TEMP
        ToSystemUnits = (value - offset_temp) / coef_temp
      Case UT.SLOPE
        ToSystemUnits = value / coef_force * coef_speed
    End Select
  End Function

  ''' <summary>
  ''' Uses channel 2 unless the first IR channel is configured, in which case that reading is used
  ''' instead. Readings of 1000 or more show as "---". Others are rounded by Int(x+0.5), so 21.5
  ''' gives 22.
  ''' </summary>
  Public Function GetTempStr() As String
    Dim temp As Single
    Dim s As String

    temp = ch_value(2)
    If ExtComms.IR_com(0) > 0 Then temp = ExtComms.COMM_Get_CH_Value(ExtComms.COMMS_ENUM.COMM_IR0, 0)
    If temp < 1000 Then
      s = Int(ToUserUnits(temp, UT.TEMP) + 0.5)
    Else
      s = "---"
    End If
    GetTempStr = s
  End Function
#End Region
End Module
