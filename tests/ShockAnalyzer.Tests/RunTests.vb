Imports System.Reflection

''' <summary>
''' Test > Run on the device stand-in: the setup dialog (frmData) and its tools, the running window,
''' the finished row, its file, and the main window's move button.
''' </summary>
Public Class RunTests
    Implements IDisposable

    ''' <summary>Disposes the dialogs a run leaves: Mono would finalize them at exit, after their owner, and crash.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.Run(Sub()
                   frmData.DefInstance.Dispose()
                   If frmRunning_ IsNot Nothing Then frmRunning_.Dispose()
               End Sub)
    End Sub

    ''' <summary>The main window, cleared and ready for the run button (which ignores presses within 0.4 s of the last).</summary>
    Private Shared Function Ready() As frmMain
        Dim m = Ui.MainWindow()
        Ui.Answer = "OK"
        m.mnNuevo.PerformClick()
        test_Name = "RUN_001"
        ' Peaks left high by earlier runs would hide the new ones from a fresh setup dialog.
        max_peak_speed = 0 : max_peak_force = 0 : min_peak_force = 0
        Dim last = CDbl(GetType(frmMain).GetField("ultimo_ensayo", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(m))
        Ui.WaitFor(Function() Microsoft.VisualBasic.Timer > last + 0.5, 3000)
        Return m
    End Function

    ''' <summary>Presses Run; once the setup dialog shows values, runs action from its own loop (so its message boxes get answered).</summary>
    Private Shared Sub Setup(ByVal m As frmMain, ByVal action As Action(Of frmData))
        Dim failure As Exception = Nothing
        Ui.OnForm(Of frmData)(Sub(f) f.BeginInvoke(Sub()
                                                       Try
                                                           Ui.Pump(300)
                                                           action(f)
                                                       Catch ex As Exception
                                                           failure = ex
                                                           f.Close()
                                                       End Try
                                                   End Sub))
        m.cmdMenu_4.PerformClick()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Types rows of (speed, wait, record) into the sequence grid as a user does, cell by cell.</summary>
    Private Shared Sub Type(ByVal g As DataGridView, ByVal ParamArray rows()() As String)
        g.Rows.Clear()
        For r = 0 To rows.Length - 1
            For c = 0 To 2
                g.CurrentCell = g(c, r)
                g.BeginEdit(True)
                g.EditingControl.Text = rows(r)(c)
                g.EndEdit()
            Next
        Next
    End Sub

    Private Shared Sub Press(ByVal f As Form, ByVal k As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f, {New KeyEventArgs(k)})
    End Sub

    Private Shared Function Position() As Single
        Return commsDLL.COMM_Get_CH_Value(0, 0)
    End Function

    ''' <summary>True once the rod has stopped moving.</summary>
    Private Shared Function Stopped() As Boolean
        Return Ui.WaitFor(Function()
                              Dim p = Position()
                              Ui.Pump(300)
                              Return Math.Abs(Position() - p) < 0.05
                          End Function, 5000)
    End Function

    ''' <summary>Red pixels of the main graph.</summary>
    Private Shared Function Ink(ByVal m As frmMain) As Integer
        Dim b = CType(m.curva.Image, Bitmap), n = 0
        For x = 0 To b.Width - 1 Step 2
            For y = 0 To b.Height - 1 Step 2
                Dim c = b.GetPixel(x, y)
                If c.R > 150 And c.G < 100 Then n += 1
            Next
        Next
        Return n
    End Function

    Private Shared Function Values(ByVal cell As DataGridViewCell) As Double()
        Return CStr(cell.Value).Split(";"c).Select(Function(v) Val(v)).ToArray()
    End Function

    ''' <summary>
    ''' A user zeroes the load cell and runs a three-step profile: it runs to the end by itself and
    ''' leaves a row with each step's own speed and forces (a slower step too, and the last one after
    ''' a slower step), the stroke limits and a drawn graph; a step chosen in the Multi speed combo
    ''' leaves the row's results; the file is written to the data folder and the next test name advances.
    ''' </summary>
    <Fact>
    Public Sub ProfileRunsToTheEnd()
        Ui.Run(Sub()
                   Dim m = Ready(), zero = loadcell_zero, blank = Ink(m), name = test_Name
                   Setup(m, Sub(f)
                                Assert.True(Stopped(), "moving")
                                f.btnZero.PerformClick()
                                Type(f.grd, {"250", "1", "2"}, {"100", "1", "2"}, {"250", "1", "2"})
                                f.cmdEmpezar.PerformClick()
                            End Sub)
                   Dim r = m.grd.Rows(0), file = IO.Path.Combine(CurDir(), name & ".shkx")
                   Try
                       Assert.Equal(name, r.Cells("name").Value)
                       Dim v = Values(r.Cells("Vmax")), ften = Values(r.Cells("Ften")), fcom = Values(r.Cells("Fcom"))
                       Assert.Equal(3, v.Length)
                       For i = 0 To 2
                           Dim s = {250, 100, 250}(i)
                           Assert.InRange(v(i), s * 0.95, s * 1.05)
                           Assert.InRange(ften(i), 0.3 * s * 0.9, 0.3 * s * 1.1)
                           Assert.InRange(fcom(i), 0.15 * s * 0.9, 0.15 * s * 1.1)
                       Next
                       Dim results = Function() {"Vmax", "Ften", "Fcom", "tmax", "Time"}.Select(Function(c) CStr(r.Cells(c).Value)).ToArray()
                       Dim all = results()
                       Assert.Equal(4, m.cmbViewSpeed.Items.Count)
                       m.cmbViewSpeed.SelectedIndex = 2
                       Assert.Equal(all, results())
                       m.cmbViewSpeed.SelectedIndex = 0
                       Assert.InRange(Val(r.Cells("Lmax").Value), 84, 86)
                       Assert.InRange(Val(r.Cells("Lmin").Value), 34, 36)
                       Assert.True(IO.File.Exists(file))
                       Assert.True(Ink(m) > blank + 500)
                       Assert.Equal(name.Substring(0, name.Length - 3) & Format(Val(name.Substring(name.Length - 3)) + 1, "000"), test_Name)
                       Assert.False(running)
                       Assert.True(m.cmdMenu_4.CanSelect)
                   Finally
                       test_view_speed = 0
                       IO.File.Delete(file)
                       loadcell_zero = zero
                       SetDataScales()
                       SaveSetting("ShockAnalyzer20", "channels", "ch01_zero", Str(zero))
                       m.mnNuevo.PerformClick()
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' The setup dialog shows live values; Zero takes the live raw load-cell reading as ch01_zero
    ''' and applies it; Test runs the motor at the typed speed, which the gauge and peak boxes show,
    ''' and Stop stops it.
    ''' </summary>
    <Fact>
    Public Sub SetupShowsLiveValuesZeroesAndTestsSpeed()
        Ui.Run(Sub()
                   Dim m = Ready(), zero = loadcell_zero, raw As Long
                   Setup(m, Sub(f)
                                Assert.InRange(Val(f.txtTemp.Text), 24, 30)
                                Assert.Equal("RPM", f.relRPM.Texto0)
                                Assert.True(Stopped(), "moving")
                                raw = ch_raw(1)
                                f.btnZero.PerformClick()
                                Assert.InRange(raw, 1990, 2010)
                                Assert.Equal(raw, loadcell_zero)
                                Assert.Equal(raw, CLng(GetSetting("ShockAnalyzer20", "channels", "ch01_zero")))
                                Assert.True(Ui.WaitFor(Function() Math.Abs(Val(f.relRPM.Value1)) < 0.5), f.relRPM.Value1)

                                f.txtSpeed.Text = "150"
                                f.cmdRun.PerformClick()
                                Assert.Equal("Stop", f.cmdRun.Text)
                                Assert.True(Ui.WaitFor(Function() Math.Abs(Val(f.txtPeakSpeed.Text) - 150) < 8 And Math.Abs(Val(f.relRPM.Value) - 57) < 5, 10000), f.txtPeakSpeed.Text & " " & f.relRPM.Value)
                                Assert.InRange(Val(f.txtPeakRecoil.Text), 40, 50)
                                Assert.InRange(Val(f.txtPeakCompresion.Text), 19, 26)
                                f.cmdRun.PerformClick()
                                Assert.Equal("Test", f.cmdRun.Text)
                                Assert.True(Stopped())
                                Press(f, Keys.Escape)
                            End Sub)
                   loadcell_zero = zero
                   SetDataScales()
                   SaveSetting("ShockAnalyzer20", "channels", "ch01_zero", Str(zero))
               End Sub)
    End Sub

    ''' <summary>
    ''' Profiles: a new one starts empty (also at a later opening), typed steps and a rename in the
    ''' combo are kept in the settings and come back at the next opening, and Remove (confirmed)
    ''' drops one. A feature value typed for the file name builds the test name at once; a feature
    ''' whose name is cleared leaves the later ones kept.
    ''' </summary>
    <Fact>
    Public Sub ProfilesAndFeaturesAreKept()
        Ui.Run(Sub()
                   Dim m = Ready(), name = test_Name, n = 0
                   Try
                       Setup(m, Sub(f)
                                    n = f.cmbProfiles.Items.Count
                                    f.cmbProfiles.SelectedIndex = 0
                                    Type(f.grd, {"50", "1", "1"})
                                    f.cmdAddProfile.PerformClick()
                                    Assert.Equal("PROFILE " & (n + 1), f.cmbProfiles.Text)
                                    Assert.Equal(1, f.grd.RowCount)
                                    Type(f.grd, {"120", "1", "2"}, {"240", "2", "1"})
                                    Assert.Equal("PROFILE " & (n + 1) & "|120,1,2;240,2,1;", GetSetting("ShockAnalyzer20", "profiles", "profile_" & n))
                                    f.cmbProfiles.Focus()
                                    f.cmbProfiles.Text = "SOFT"
                                    f.grd.Focus()
                                    Assert.Equal("SOFT|120,1,2;240,2,1;", GetSetting("ShockAnalyzer20", "profiles", "profile_" & n))
                                    Assert.Equal(CStr(n + 1), GetSetting("ShockAnalyzer20", "profiles", "number"))

                                    Dim g = f.grdFeatures
                                    g.CurrentCell = g(1, 0)
                                    g.BeginEdit(True)
                                    g.EditingControl.Text = "acme"
                                    g(0, 1).Value = ""
                                    g.CurrentCell = g(1, 1)
                                    Assert.StartsWith("ACME_", f.txtTestName.Text)
                                    Assert.EndsWith("_" & name.Substring(name.Length - 3), f.txtTestName.Text)
                                    Press(f, Keys.Escape)
                                End Sub)
                       Assert.StartsWith("ACME_", test_Name)
                       Assert.StartsWith("Type|", GetSetting("ShockAnalyzer20", "features", "feature2"))
                       Ui.Pump(500)
                       Ui.Answer = "Yes"
                       Setup(m, Sub(f)
                                    Assert.Equal("SOFT", f.cmbProfiles.Text)
                                    Assert.Equal("240", CStr(f.grd(0, 1).Value))
                                    f.cmdAddProfile.PerformClick()
                                    Assert.Equal(1, f.grd.RowCount)
                                    Assert.Equal("PROFILE " & (n + 2) & "|", GetSetting("ShockAnalyzer20", "profiles", "profile_" & (n + 1)))
                                    f.cmdRemoveProfile.PerformClick()
                                    f.cmbProfiles.SelectedIndex = n
                                    f.cmdRemoveProfile.PerformClick()
                                    Assert.Equal(2, Ui.Messages.Count)
                                    Assert.Equal(n, f.cmbProfiles.Items.Count)
                                    Assert.Equal(CStr(n), GetSetting("ShockAnalyzer20", "profiles", "number"))
                                    Press(f, Keys.Escape)
                                End Sub)
                   Finally
                       If GetAllSettings("ShockAnalyzer20", "features") IsNot Nothing Then DeleteSetting("ShockAnalyzer20", "features")
                       test_Name = name
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' A run ends early on Esc in the running window, and by itself with its message once it passes
    ''' maxLengthTime; both stop the machine and keep the row. An empty sequence gets its message
    ''' and no run.
    ''' </summary>
    <Fact>
    Public Sub RunEndsOnEscOrMaxLengthAndNeedsASequence()
        Ui.Run(Sub()
                   Dim m = Ready(), longest = maxLengthTime, files As New List(Of String)
                   Try
                       Setup(m, Sub(f)
                                    f.grd.Rows.Clear()
                                    f.cmdEmpezar.PerformClick()
                                    Assert.Single(Ui.Messages)
                                    Assert.True(f.Visible)
                                    Press(f, Keys.Escape)
                                End Sub)
                       Assert.Equal(0, m.grd.RowCount)
                       Assert.True(m.cmdMenu_4.CanSelect)

                       Ui.Pump(500)
                       Ui.OnForm(Of frmRunning)(Sub(f)
                                                    Ui.Pump(1500)
                                                    Press(f, Keys.Escape)
                                                End Sub)
                       Setup(m, Sub(f)
                                    Type(f.grd, {"150", "1", "20"})
                                    f.cmdEmpezar.PerformClick()
                                End Sub)
                       files.Add(CStr(m.grd("name", 0).Value))
                       Assert.False(running)
                       Assert.InRange(CInt(m.grd("length", 0).Value), 300, 3000)
                       Assert.True(Stopped())

                       Ui.Pump(500)
                       Ui.Messages.Clear()
                       maxLengthTime = 2
                       Setup(m, Sub(f) f.cmdEmpezar.PerformClick())
                       files.Add(CStr(m.grd("name", 0).Value))
                       Assert.Single(Ui.Messages)
                       Assert.Equal(2000, CInt(m.grd("length", 0).Value))
                       Assert.False(running)
                       Assert.True(Stopped())
                   Finally
                       maxLengthTime = longest
                       For Each f In files
                           IO.File.Delete(IO.Path.Combine(CurDir(), f & ".shkx"))
                       Next
                       m.mnNuevo.PerformClick()
                   End Try
               End Sub)
    End Sub

    ''' <summary>Calibrate runs the motor at 50% PWM and offers the detected full speed as vfd_maxspeed_ms.</summary>
    <Fact>
    Public Sub CalibrateOffersTheDetectedFullSpeed()
        Ui.Run(Sub()
                   Dim m = Ready(), full = vfd_maxspeed_ms
                   vfd_maxspeed_ms = 1000
                   Try
                       Setup(m, Sub(f)
                                    ' A first opening swings the real-time filter up from 0, and the peak display shows that
                                    ' speed for two clearing periods: a user calibrates once it is gone.
                                    Ui.WaitFor(Function() max_peak_speed < 1000) : Ui.Pump(500) : Ui.WaitFor(Function() max_peak_speed < 1000)
                                    f.cmdCalibrateMax.PerformClick()
                                    Assert.Equal(msg(147), f.cmdCalibrateMax.Text)
                                    Assert.True(Ui.WaitFor(Function() f.cmdCalibrateMax.Text = "Calibrate", 30000), "calibrating")
                                    Assert.Equal(2, Ui.Messages.Count)
                                    Assert.InRange(vfd_maxspeed_ms, 380, 420)
                                    Assert.True(Stopped())
                                    Press(f, Keys.Escape)
                                End Sub)
                   Finally
                       vfd_maxspeed_ms = full
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' The spring test records loops at minimum PWM, fits and saves offset and slope, which the
    ''' setup dialog then shows; offset and slope typed in the dialog are taken as well.
    ''' </summary>
    <Fact>
    Public Sub SpringTestSavesItsLineAndTypedValuesAreTaken()
        Ui.Run(Sub()
                   Dim m = Ready(), pwm = min_PWM, offset = latest_spring_offset, slope = latest_spring_slope
                   min_PWM = 400
                   Try
                       Setup(m, Sub(f)
                                    Dim before = Now.AddSeconds(-1)
                                    Ui.OnForm(Of frmSpringTest)(Sub(s) s.BeginInvoke(Sub()
                                                                                         Ui.WaitFor(Function() s.cmdClose.Enabled, 20000)
                                                                                         s.cmdClose.PerformClick()
                                                                                     End Sub))
                                    f.cmdSpringTest.PerformClick()
                                    Assert.False(spring_test)
                                    Assert.NotEqual(0!, latest_spring_slope)
                                    Assert.Equal(Str(latest_spring_slope), GetSetting("ShockAnalyzer20", "main", "spring_slope"))
                                    Assert.Equal(Str(latest_spring_offset), GetSetting("ShockAnalyzer20", "main", "spring_offset"))
                                    Assert.True(CDate(GetSetting("ShockAnalyzer20", "main", "spring_test_date")) >= before)
                                    Assert.Equal(Format(latest_spring_offset, "0.000"), f.txtSpringOffset.Text)
                                    Assert.True(f.Visible And f.Enabled)

                                    f.txtSpringOffset.Text = "1.5"
                                    f.txtSpringSlope.Text = "0.25"
                                    f.ValidateChildren()
                                    Assert.Equal(1.5!, latest_spring_offset)
                                    Assert.Equal(0.25!, latest_spring_slope)
                                    Press(f, Keys.Escape)
                                End Sub)
                   Finally
                       min_PWM = pwm
                       latest_spring_offset = offset
                       latest_spring_slope = slope
                   End Try
               End Sub)
    End Sub

    ''' <summary>The main window's move button runs the machine slowly while down and stops it when released.</summary>
    <Fact>
    Public Sub MoveButtonMovesWhileDown()
        Ui.Run(Sub()
                   Dim m = Ready()
                   Assert.True(Stopped())
                   Dim p = Position()
                   m.chkMove.Checked = True
                   Assert.True(Ui.WaitFor(Function() Math.Abs(Position() - p) > 1, 3000))
                   m.chkMove.Checked = False
                   Assert.True(Stopped())
               End Sub)
    End Sub
End Class
