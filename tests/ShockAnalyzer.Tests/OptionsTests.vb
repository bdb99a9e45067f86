Imports System.Reflection

''' <summary>
''' Options > Configuration, Options > Load cell wizard, Options > COM Auto, Help > About and the IR
''' temperature module, driven from the main window's menus and keys.
''' </summary>
Public Class OptionsTests
    Private Const Sec As String = "ShockAnalyzer20"

    ''' <summary>Records a two-loop test at 300 mm/s with Test > Start test.</summary>
    Private Shared Sub Record(ByVal m As frmMain)
        Ui.OnForm(Of frmData)(Sub(d)
                                  d.grd.Rows.Clear()
                                  d.grd.Rows.Add("300", "0", "2")
                                  d.cmdEmpezar.PerformClick()
                              End Sub)
        Ui.Pump(1500)
        m.mnRun.PerformClick()
    End Sub

    ''' <summary>Opens Options > Configuration, runs script on it and presses OK.</summary>
    Private Shared Sub Configure(ByVal m As frmMain, ByVal script As Action(Of frmConfiguracion))
        Ui.OnForm(Of frmConfiguracion)(Sub(c)
                                           script(c)
                                           c.cmdOK.PerformClick()
                                       End Sub)
        m.mnConfiguracion.PerformClick()
    End Sub

    Private Shared Function Cell(ByVal m As frmMain, ByVal col As String) As String
        Return CStr(m.grd.Item(col, 0).Value)
    End Function

    ''' <summary>
    ''' Cancel leaves the settings; N and m/s with OK relabel the grid and convert the recorded
    ''' test's values, max speed and spring constant included; in ºF the maximum temperature too, the
    ''' forces keeping no decimals.
    ''' </summary>
    <Fact>
    Public Sub UnitsChangeRelabelsGridAndConvertsValues()
        Ui.Run(Sub()
                   Dim m = Ui.MainWindow()
                   latest_spring_slope = 0.5
                   Record(m)
                   Dim kg = Val(Cell(m, "Ften")), mm = Val(Cell(m, "Vmax"))
                   Assert.True(kg > 10 And mm > 100, kg & " " & mm)

                   Ui.OnForm(Of frmConfiguracion)(Sub(c)
                                                      c.cmbUnitsForce.SelectedIndex = 0
                                                      c.txtPort.Text = "9"
                                                      c.cmdCancel.PerformClick()
                                                  End Sub)
                   m.mnConfiguracion.PerformClick()
                   Assert.Equal("Rebound (Kg)", m.grd.Columns("Ften").HeaderText)
                   Assert.Equal(2S, puerto)

                   Configure(m, Sub(c)
                                    c.cmbUnitsForce.SelectedIndex = 0
                                    c.cmbUnitsVel.SelectedIndex = 0
                                    c.cmbUnitsTemp.SelectedIndex = 1
                                End Sub)
                   Try
                       Assert.Equal("Rebound (N)", m.grd.Columns("Ften").HeaderText)
                       Assert.Equal("Max speed (m/s)", m.grd.Columns("Vmax").HeaderText)
                       Assert.InRange(Val(Cell(m, "Ften")), kg * 9.8 - 1, kg * 9.8 + 1)
                       Assert.InRange(Val(Cell(m, "Vmax")), mm / 1000 - 0.001, mm / 1000 + 0.001)
                       Assert.Equal(4900, CInt(Val(Cell(m, "spring_slope"))))
                       Assert.DoesNotContain(".", Cell(m, "Ften"))
                       Assert.InRange(Val(Cell(m, "Tmax")), 70, 90)
                   Finally
                       latest_spring_slope = 0
                       Configure(m, Sub(c)
                                        c.cmbUnitsForce.SelectedIndex = 1
                                        c.cmbUnitsVel.SelectedIndex = 1
                                        c.cmbUnitsTemp.SelectedIndex = 0
                                    End Sub)
                       Ui.ClearTests(m)
                   End Try
                   Assert.Equal("Rebound (Kg)", m.grd.Columns("Ften").HeaderText)
               End Sub)
    End Sub

    ''' <summary>
    ''' Text that is no number keeps the setting (a scale, the port, the test length); numbers out
    ''' of range are limited to what the filters' arrays hold, and the recorded test is redrawn with them.
    ''' </summary>
    <Fact>
    Public Sub WrongNumbersKeepOrLimitTheSettings()
        Ui.Run(Sub()
                   Dim m = Ui.MainWindow()
                   Record(m)
                   Dim old As New Dictionary(Of String, String)
                   Dim wrong As New Dictionary(Of String, String) From {
                       {"txtScale1", "abc"}, {"txtPort", "COM2"}, {"txtMaxLength", ""},
                       {"txtThrFilter", "99"}, {"txtFilterSize", "99999"}, {"txtLoadCellDelay", "-5"},
                       {"txtAverageInterp", "1"}, {"txtSensorLength", "1e9"}}
                   Configure(m, Sub(c)
                                    For Each t In Ui.AllControls(c).OfType(Of TextBox)().Where(Function(x) wrong.ContainsKey(x.Name))
                                        old(t.Name) = t.Text
                                        t.Text = wrong(t.Name)
                                    Next
                                End Sub)
                   Try
                       Assert.Equal(0.01F, ch_scale(1))
                       Assert.Equal(2S, puerto)
                       Assert.Equal(50, maxLengthTime)
                       Assert.Equal(MAX_FILTER, thr_filter)
                       Assert.Equal(50, filter_size)
                       Assert.Equal(0, load_cell_delay)
                       Assert.Equal(4S, average_interp)
                       Assert.Equal(CSng(Short.MaxValue), sensor_length)
                       Assert.True(Ui.WaitFor(Function() m.estado.Panels(3).Text = "Connected", 3000))
                       Assert.Equal(1, m.grd.RowCount)
                   Finally
                       Configure(m, Sub(c)
                                        For Each t In Ui.AllControls(c).OfType(Of TextBox)().Where(Function(x) old.ContainsKey(x.Name))
                                            t.Text = old(t.Name)
                                        Next
                                    End Sub)
                       Ui.ClearTests(m)
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' The serial port is reopened and saved as main_com; an IR port above 0 makes the live
    ''' temperature the IR module's (the stand-in reads 30 degrees, channel 2 reads 25), it is kept
    ''' at exit and the next start opens it again; port 0 gives channel 2 back.
    ''' </summary>
    <Fact>
    Public Sub SerialAndIRPortsTakeEffectAndIRPortIsKept()
        Ui.Run(Sub()
                   Dim m = Ui.MainWindow()
                   Configure(m, Sub(c) c.txtPort.Text = "7")
                   Try
                       Assert.Equal(7S, puerto)
                       Assert.Equal(7, CInt(Val(GetSetting(Sec, "COMMS", "main_com"))))
                       Assert.True(Ui.WaitFor(Function() m.estado.Panels(3).Text = "Not connected", 8000))
                   Finally
                       Configure(m, Sub(c) c.txtPort.Text = "2")
                   End Try
                   Assert.True(Ui.WaitFor(Function() m.estado.Panels(3).Text = "Connected", 5000))

                   Dim live As String = "", channel2 As Single
                   Configure(m, Sub(c) c.txtIRPort.Text = "3")
                   Try
                       Assert.InRange(Val(GetTempStr()), 29, 32)
                       m.Close()
                       ExtComms.COMM_Close_Connection(ExtComms.COMMS_ENUM.COMM_IR0)
                       ExtComms.IR_com(0) = 0
                       m = Ui.MainWindow()
                       Assert.Equal(3, ExtComms.IR_com(0))
                       Configure(m, Sub(c)
                                        Ui.WaitFor(Function() ch_value(2) > 28 And c.lblTempValue.Text <> "", 2000)
                                        live = c.lblTempValue.Text
                                        channel2 = ch_value(2)
                                        c.txtIRPort.Text = "0"
                                    End Sub)
                       Assert.InRange(Val(live), 29, 32)
                       Assert.InRange(channel2, 29.0F, 31.0F)
                   Finally
                       If ExtComms.IR_com(0) <> 0 Then Configure(m, Sub(c) c.txtIRPort.Text = "0")
                   End Try
                   Configure(m, Sub(c)
                                    Ui.WaitFor(Function() c.lblTempValue.Text <> "" And Val(c.lblTempValue.Text) < 28, 2000)
                                    live = c.lblTempValue.Text
                                End Sub)
                   Assert.InRange(Val(live), 24, 27)
                   Assert.EndsWith(" ºC", live)
               End Sub)
    End Sub

    ''' <summary>
    ''' The stand-in's idle load cell (2000 counts) stands for the hung weight against the default
    ''' zero of 1 count: Calibrate with 25 kg makes the live force read 25 kg, Zero then reads 0;
    ''' both are saved. Calibrate with no weight typed only warns.
    ''' </summary>
    <Fact>
    Public Sub LoadCellWizardReadsTheKnownWeight()
        Ui.Run(Sub()
                   Dim m = Ui.MainWindow()
                   Dim calibrated As String = "", zeroed As String = "", warned As Integer = -1
                   Ui.OnForm(Of frmLoadCell)(Sub(l) l.BeginInvoke(
                       Sub()
                           Ui.WaitFor(Function() l.lblForceValue.Text <> "", 2000)
                           l.cmdCalibrate.PerformClick()
                           warned = Ui.Messages.Count
                           l.txtWeight.Text = "25"
                           l.cmdCalibrate.PerformClick()
                           Ui.Pump(400)
                           calibrated = l.lblForceValue.Text
                           l.cmdZero.PerformClick()
                           Ui.Pump(400)
                           zeroed = l.lblForceValue.Text
                           l.cmdClose.PerformClick()
                       End Sub))
                   m.mnLoadCell.PerformClick()
                   Try
                       Assert.Equal(1, warned)
                       Assert.InRange(Val(calibrated), 24.9, 25.1)
                       Assert.InRange(Val(zeroed), -0.1, 0.1)
                       Assert.EndsWith(" Kg", calibrated)
                       Assert.InRange(CInt(Val(GetSetting(Sec, "channels", "ch01_zero"))), 1990, 2010)
                       Assert.InRange(Val(GetSetting(Sec, "channels", "ch01_scale")), 0.0124, 0.0126)
                   Finally
                       loadcell_zero = 1
                       ch_scale(1) = 0.01
                       SaveSetting(Sec, "channels", "ch01_zero", "1")
                       SaveSetting(Sec, "channels", "ch01_scale", "0.01")
                       SetDataScales()
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' Ctrl+A on the grid opens COM Auto: with the stand-in on COM4 it finds it there, the main
    ''' window uses COM4 and is connected; with no port answering it says so and keeps COM4.
    ''' </summary>
    <Fact>
    Public Sub ComAutoFindsTheDynamometerOrSaysNoneAnswers()
        Ui.Run(Sub()
                   Dim m = Ui.MainWindow()
                   Dim result As String = "", tried As String = ""
                   Dim scan As Action(Of frmAuto) = Sub(a)
                                                        Ui.WaitFor(Function() a.lblResult.Text <> "Searching...", 5000)
                                                        result = a.lblResult.Text
                                                        tried = String.Join(",", a.lstPorts.Items.Cast(Of Object)())
                                                        a.cmdClose.PerformClick()
                                                    End Sub
                   Try
                       Environment.SetEnvironmentVariable("SHK_DYNO_PORT", "4")
                       Ui.OnForm(scan)
                       GetType(Control).GetMethod("ProcessCmdKey", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(m.grd, New Object() {New Message With {.Msg = &H100}, Keys.Control Or Keys.A})
                       Assert.Equal("Dynamometer found on COM4.", result)
                       Assert.Equal("COM1: not available,COM2: not available,COM3: not available,COM4: SHK v2.0 simulated dyno", tried)
                       Assert.Equal(4S, puerto)
                       Assert.True(Ui.WaitFor(Function() m.estado.Panels(3).Text = "Connected", 3000))

                       Environment.SetEnvironmentVariable("SHK_DYNO_PORT", "99")
                       Ui.OnForm(scan)
                       m.mnAuto.PerformClick()
                       Assert.Equal("No port answered. COM4 is kept.", result)
                       Assert.Equal(16, tried.Split(","c).Length)
                       Assert.Equal(4S, puerto)
                       Assert.True(Ui.WaitFor(Function() m.estado.Panels(3).Text = "Not connected", 8000))
                   Finally
                       Environment.SetEnvironmentVariable("SHK_DYNO_PORT", Nothing)
                       m.OpenPort(2)
                   End Try
                   Assert.True(Ui.WaitFor(Function() m.estado.Panels(3).Text = "Connected", 5000))
               End Sub)
    End Sub

    ''' <summary>Help > About shows the name, version and date; OK closes it and it opens again.</summary>
    <Fact>
    Public Sub AboutShowsTheVersion()
        Ui.Run(Sub()
                   Dim m = Ui.MainWindow()
                   Dim texts As String = "", again As Boolean
                   Ui.OnForm(Of frmAcerca)(Sub(a)
                                               texts = String.Join("|", Ui.AllControls(a).Select(Function(c) c.Text))
                                               a.cmdOK.PerformClick()
                                           End Sub)
                   m.mnAcerca.PerformClick()
                   Assert.Contains("ShockAnalyzer", texts)
                   Assert.Contains("Version " & version_software, texts)
                   Assert.Contains(fecha_software, texts)
                   Ui.OnForm(Of frmAcerca)(Sub(a)
                                               again = True
                                               a.cmdOK.PerformClick()
                                           End Sub)
                   m.mnAcerca.PerformClick()
                   Assert.True(again)
               End Sub)
    End Sub

    ''' <summary>
    ''' Options > Multi colour for multi-speed toggles the colouring as the toolbar button does,
    ''' its check mark following; the time scale saved at exit is read back at the next start.
    ''' </summary>
    <Fact>
    Public Sub MultiColourMenuTogglesAndTimeScaleIsKept()
        Ui.Run(Sub()
                   Dim m = Ui.MainWindow()
                   Dim was = m.chkMulticolor.Checked
                   m.mnMultiColor.PerformClick()
                   Assert.Equal(Not was, m.chkMulticolor.Checked)
                   Assert.Equal(Not was, m.mnMultiColor.Checked)
                   Assert.Equal(Not was, MultiSpeedColour <> 0)
                   m.mnMultiColor.PerformClick()
                   Assert.Equal(was, m.mnMultiColor.Checked)

                   m.MAX_SEC = 7.5F
                   m.SaveConfig()
                   m.MAX_SEC = 0
                   GetType(frmMain).GetMethod("LoadConfig", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(m, Nothing)
                   Assert.Equal(7.5F, m.MAX_SEC)
               End Sub)
    End Sub
End Class
