Imports System.Reflection
Imports System.IO

''' <summary>
''' Saved tests and the main window's views, on .shkx files the program itself recorded (Test > Run)
''' and saved (autosave).
''' </summary>
Public Class SavedTestsTests
    Private Shared stash As String
    Private Shared ReadOnly recorded As New Dictionary(Of String, String())
    Private Shared ReadOnly cols As String() = {"Vmax", "Ften", "Fcom", "length"}

    ''' <summary>Records one short test through Test > Run (frmData, frmRunning); autosave writes name.shkx.</summary>
    Private Shared Sub Record(ByVal m As frmMain, ByVal name As String, ByVal ParamArray steps() As String)
        Dim started = False
        single_test = 1
        Ui.OnForm(Of frmData)(Sub(d)
                                  started = True
                                  d.txtTestName.Text = name
                                  d.grd.Rows.Clear()
                                  For Each st In steps
                                      d.grd.Rows.Add(st.Split(","c))
                                  Next
                                  d.cmdEmpezar.PerformClick()
                              End Sub)
        For i = 1 To 20
            If started Then Exit For
            Ui.Pump(200)
            m.mnRun.PerformClick()
        Next
        recorded(name) = cols.Select(Function(c) CStr(m.grd(c, 0).Value)).ToArray()
    End Sub

    ''' <summary>
    ''' Copies of two recorded tests (recorded once per run: one speed step, then two) into the data
    ''' folder, as name.shkx, alternately.
    ''' </summary>
    Private Shared Sub Copies(ByVal m As frmMain, ByVal ParamArray names() As String)
        If stash Is Nothing Then
            Dim s = Path.Combine(Path.GetTempPath(), "recorded")
            Directory.CreateDirectory(s)
            Record(m, "RECA", "300,1,2")
            Record(m, "RECB", "150,1,2", "300,0,2")
            For Each n In {"RECA", "RECB"}
                File.Copy(n & ".shkx", Path.Combine(s, n & ".shkx"), True)
            Next
            m.mnNuevo.PerformClick()
            stash = s
        End If
        For i = 0 To names.Length - 1
            File.Copy(Path.Combine(stash, If(i Mod 2 = 0, "RECA", "RECB") & ".shkx"), names(i) & ".shkx", True)
        Next
    End Sub

    ''' <summary>Once a file or folder dialog shows, runs act on its form (from a timer inside its modal loop).</summary>
    Private Shared Sub OnDialog(ByVal act As Action(Of Form))
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               Dim f = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso x.GetType().Name = "DialogForm")
                               If f Is Nothing Then Exit Sub
                               t.Dispose()
                               act(f)
                           End Sub
        t.Start()
    End Sub

    ''' <summary>In a file dialog, goes to the data folder, then types each text as the file name and presses Open/Save.</summary>
    Private Shared Sub Choose(ByVal f As Form, ByVal ParamArray texts() As String)
        Dim all = Ui.AllControls(f)
        For Each t In {CurDir()}.Concat(texts)
            all.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = t
            all.OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
        Next
    End Sub

    Private Shared Sub Open(ByVal m As frmMain, ByVal ParamArray names() As String)
        OnDialog(Sub(f) Choose(f, String.Join(" ", names.Select(Function(n) """" & n & """"))))
        m.mnAbrir.PerformClick()
    End Sub

    ''' <summary>Calls a control's protected On... method, as its window messages do.</summary>
    Private Shared Sub Raise(ByVal c As Object, ByVal name As String, ByVal e As EventArgs)
        c.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    ''' <summary>A click on a grid cell (row -1: its header), its events in Mono's order.</summary>
    Private Shared Sub Click(ByVal g As DataGridView, ByVal col As String, ByVal row As Integer, Optional ByVal b As MouseButtons = MouseButtons.Left)
        Dim r = g.GetCellDisplayRectangle(g.Columns(col).Index, row, False)
        Dim e As New MouseEventArgs(b, 1, r.X + r.Width \ 2, r.Y + r.Height \ 2, 0)
        For Each ev In {"OnMouseDown", "OnClick", "OnMouseClick", "OnMouseUp"}
            Raise(g, ev, e)
        Next
    End Sub

    ''' <summary>
    ''' A right click on a grid cell. The row popup it may show is modal under Mono: it is closed from
    ''' inside its loop and then item (if any) clicked, as a click on it would.
    ''' </summary>
    Private Shared Sub RightClick(ByVal m As frmMain, ByVal col As String, ByVal row As Integer, Optional ByVal item As MenuItem = Nothing)
        Dim th As New Threading.Timer(Sub(o) m.BeginInvoke(New Action(
            Sub()
                Dim t = GetType(Menu).GetField("tracker", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(m.popup)
                If t Is Nothing Then Exit Sub
                t.GetType().GetMethod("Deactivate", BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic, Nothing, Type.EmptyTypes, Nothing).Invoke(t, Nothing)
                If item IsNot Nothing AndAlso item.Visible Then item.PerformClick()
            End Sub)), Nothing, 500, Threading.Timeout.Infinite)
        Click(m.grd, col, row, MouseButtons.Right)
        Ui.Pump(600)
        th.Dispose()
    End Sub

    ''' <summary>Pixels of the graph drawn in the colour of test row's curve (i = 0) or second pen (i = 1).</summary>
    Private Shared Function Pixels(ByVal m As frmMain, ByVal row As Short, Optional ByVal i As Integer = 0) As Integer
        Dim c = ColorTranslator.FromOle(CInt(ColorCanal(row, i))).ToArgb(), b = CType(m.curva.Image, Bitmap), n = 0
        For x = 0 To b.Width - 1
            For y = 0 To b.Height - 1
                If b.GetPixel(x, y).ToArgb() = c Then n += 1
            Next
        Next
        Return n
    End Function

    Private Shared Function Header(ByVal name As String) As String
        Dim s = File.ReadAllText(name & ".shkx", Text.Encoding.GetEncoding(28591))
        Return s.Substring(0, s.IndexOf("#"c))
    End Function

    Private Shared Sub Clear(ByVal m As frmMain)
        Ui.Answer = "No"
        m.mnNuevo.PerformClick()
        Ui.Answer = "OK"
    End Sub

    ''' <summary>
    ''' File > Open with several files: each .shkx becomes a row, its values recomputed as recorded,
    ''' each drawn in its own colour; a file of another type is skipped; the data folder follows.
    ''' </summary>
    <Fact>
    Public Sub OpenReadsSeveralFilesIntoRowsAndCurves()
        Ui.Run(Sub()
                   Dim m = Ui.MainWindow(), home = CurDir()
                   Clear(m)
                   Copies(m, "OPA", "OPB")
                   Dim sub_ = Path.Combine(home, "opened")
                   Directory.CreateDirectory(sub_)
                   For Each n In {"OPA.shkx", "OPB.shkx"}
                       File.Copy(n, Path.Combine(sub_, n), True)
                   Next
                   File.WriteAllText(Path.Combine(sub_, "notes.txt"), "not a test")
                   Try
                       OnDialog(Sub(f) Choose(f, sub_, """OPA.shkx"" ""notes.txt"" ""OPB.shkx"""))
                       m.cmdMenu_1.PerformClick()
                       Assert.Equal(2, m.grd.RowCount)
                       Assert.Equal({"OPA", "OPB"}, m.grd.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("name").Value)))
                       For r = 0 To 1
                           Dim row = r
                           Assert.Equal(recorded(If(r = 0, "RECA", "RECB")), cols.Select(Function(c) CStr(m.grd(c, row).Value)))
                           Assert.True(Pixels(m, CShort(r)) > 100, "curve " & r)
                       Next
                       Assert.Equal(sub_, CurDir())
                       Assert.EndsWith(sub_, m.Text)
                   Finally
                       Clear(m)
                       GetType(frmMain).GetMethod("Cambiar_dir", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(m, {home})
                   End Try
               End Sub)
    End Sub

    Private Shared Sub SetDir(ByVal m As frmMain, ByVal d As String)
        GetType(frmMain).GetMethod("Cambiar_dir", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(m, {d})
    End Sub

    ''' <summary>
    ''' File > Save as (its toolbar button) writes the selected test under the new name: header
    ''' lines, '#', then the three channel blocks; opening it again gives the same samples and values.
    ''' A sample cut short at the end of a file is left out instead of stopping the opening.
    ''' </summary>
    <Fact>
    Public Sub SaveAsThenOpenGivesTheSameTest()
        Ui.Run(Sub()
                   Dim m = Ui.MainWindow()
                   Clear(m)
                   Copies(m, "SVA")
                   Open(m, "SVA.shkx")
                   Dim samples = CType(CType(ensayos(1), Single(,)).Clone(), Single(,)), n = CInt(m.grd("length", 0).Value)
                   OnDialog(Sub(f) Choose(f, "SVB.shkx"))
                   m.cmdMenu_2.PerformClick()
                   Assert.Equal("SVB", m.grd("name", 0).Value)
                   Dim h = Header("SVB"), size = New FileInfo("SVB.shkx").Length
                   Assert.StartsWith("ShockAnalyzer V", h)
                   Assert.Contains(vbCrLf & "name=SVB" & vbCrLf, h)
                   Assert.Contains(vbCrLf & "length=" & n & vbCrLf, h)
                   Assert.Equal(h.Length + 1 + 3 * n * 4, size)
                   Clear(m)
                   File.WriteAllBytes("SVC.shkx", File.ReadAllBytes("SVB.shkx").Take(CInt(size) - 2).ToArray())
                   Open(m, "SVB.shkx", "SVC.shkx")
                   Assert.Equal(2, m.grd.RowCount)
                   Assert.Equal(recorded("RECA"), cols.Select(Function(c) CStr(m.grd(c, 0).Value)))
                   Dim again = CType(ensayos(1), Single(,)), cut = CType(ensayos(2), Single(,))
                   For c = 0 To 2
                       For i = 0 To n - 1
                           Assert.Equal(samples(i, c), again(i, c))
                           If c < 2 Or i < n - 1 Then Assert.Equal(samples(i, c), cut(i, c))
                       Next
                   Next
                   Clear(m)
               End Sub)
    End Sub

    ''' <summary>
    ''' Grid edits: a comment typed in frmComments and a spring offset typed in its cell are kept,
    ''' the graph redrawn, and with autosave the edited test (not another) is saved again.
    ''' </summary>
    <Fact>
    Public Sub GridEditsAreKeptAndSaved()
        Ui.Run(Sub()
                   Dim m = Ui.MainWindow(), g = m.grd
                   Clear(m)
                   Copies(m, "EDA", "EDB")
                   Open(m, "EDA.shkx", "EDB.shkx")
                   Dim b = File.ReadAllBytes("EDB.shkx"), img = m.curva.Image
                   Ui.OnForm(Of frmComments)(Sub(f)
                                                 f.txtComments.Text = "first" & vbLf & "second"
                                                 f.cmdOK.PerformClick()
                                             End Sub)
                   Click(g, "coment", 0)
                   Assert.Equal("first|second", g("coment", 0).Value)
                   Assert.Contains(vbCrLf & "comments=first|second" & vbCrLf, Header("EDA"))
                   g.Columns("spring_offset").Visible = True
                   Click(g, "spring_offset", 0)
                   g.BeginEdit(True)
                   g.EditingControl.Text = "7"
                   Click(g, "name", 1)
                   Assert.NotSame(img, m.curva.Image)
                   Assert.Equal(" 7", g("spring_offset", 0).Value)
                   Assert.Equal("", g("changed", 0).Value)
                   Assert.Contains(vbCrLf & "spring_offset= 7" & vbCrLf, Header("EDA"))
                   Assert.Equal(b, File.ReadAllBytes("EDB.shkx"))
                   Clear(m)
                   Open(m, "EDA.shkx")
                   Assert.Equal("first" & vbCrLf & "second", g("coment", 0).Value)
                   Assert.Equal(" 7", g("spring_offset", 0).Value)
                   g.Columns("spring_offset").Visible = False
                   Clear(m)
               End Sub)
    End Sub

    ''' <summary>
    ''' Test > Remove takes a test out of the list and keeps its file; Delete (the Delete key in the
    ''' grid, the popup's Delete) asks, then deletes the selected test's file and row; File > New
    ''' (its toolbar button) first asks about a changed test: Cancel keeps all, Yes saves it.
    ''' </summary>
    <Fact>
    Public Sub RemoveDeleteAndNew()
        Ui.Run(Sub()
                   Dim m = Ui.MainWindow(), g = m.grd
                   Clear(m)
                   Copies(m, "RMA", "RMB", "RMC")
                   Open(m, "RMA.shkx", "RMB.shkx", "RMC.shkx")
                   Click(g, "name", 1)
                   m.mnQuitar.PerformClick()
                   Assert.Equal({"RMA", "RMC"}, g.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("name").Value)))
                   Assert.True(File.Exists("RMB.shkx"))
                   Click(g, "name", 0)
                   Ui.Answer = "No"
                   Raise(g, "OnKeyDown", New KeyEventArgs(Keys.Delete))
                   Assert.Equal(1, Ui.Messages.Count)
                   Assert.Equal(2, g.RowCount)
                   Ui.Answer = "Yes"
                   Raise(g, "OnKeyDown", New KeyEventArgs(Keys.Delete))
                   Assert.False(File.Exists("RMA.shkx"))
                   Assert.True(File.Exists("RMC.shkx"))
                   Assert.Equal("RMC", g("name", 0).Value)
                   Open(m, "RMB.shkx")
                   Click(g, "name", 1)
                   RightClick(m, "name", 1, m.pmDelete)
                   Assert.False(File.Exists("RMB.shkx"))
                   Assert.Equal(1, g.RowCount)
                   autosave = 0
                   Ui.OnForm(Of frmComments)(Sub(f)
                                                 f.txtComments.Text = "edited"
                                                 f.cmdOK.PerformClick()
                                             End Sub)
                   Click(g, "coment", 0)
                   autosave = 1
                   Assert.Equal("*", g("changed", 0).Value)
                   Ui.Messages.Clear()
                   Ui.Answer = "Cancel"
                   m.cmdMenu_0.PerformClick()
                   Assert.Equal(1, Ui.Messages.Count)
                   Assert.Equal(1, g.RowCount)
                   Ui.Answer = "Yes"
                   m.cmdMenu_0.PerformClick()
                   Assert.Equal(0, g.RowCount)
                   Assert.Equal(0, ensayos.Count)
                   Assert.Contains("comments=edited", Header("RMC"))
                   Ui.Answer = "OK"
               End Sub)
    End Sub

    ''' <summary>
    ''' File > Change directory (its toolbar button): the chosen folder becomes the data folder, shown
    ''' in the title; it is kept in the settings at exit and taken again at the next start.
    ''' </summary>
    <Fact>
    Public Sub ChangeDirectoryIsKeptInTheSettings()
        Ui.Run(Sub()
                   Dim m = Ui.MainWindow(), home = CurDir(), target = Path.Combine(CurDir(), "chosen")
                   Clear(m)
                   Directory.CreateDirectory(target)
                   OnDialog(Sub(f)
                                CType(f.GetType().GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), FolderBrowserDialog).SelectedPath = target
                                Ui.AllControls(f).OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                            End Sub)
                   m.cmdMenu_3.PerformClick()
                   Assert.Equal(target, CurDir())
                   Assert.EndsWith(target, m.Text)
                   m.mnSalir.PerformClick()
                   Assert.Equal(target, GetSetting("ShockAnalyzer20", "main", "path"))
                   ChDir(home)
                   m = Ui.MainWindow()
                   Assert.Equal(target, CurDir())
                   SetDir(m, home)
                   m.SaveConfig()
               End Sub)
    End Sub

    ''' <summary>File > Export to Excel writes the selected test as CSV: the header, then one line per sample.</summary>
    <Fact>
    Public Sub ExportToExcelWritesOneLinePerSample()
        Ui.Run(Sub()
                   Dim m = Ui.MainWindow()
                   Clear(m)
                   Copies(m, "XLA")
                   Open(m, "XLA.shkx")
                   Dim n = CInt(m.grd("length", 0).Value), first = CType(ensayos(1), Single(,))(0, 0)
                   OnDialog(Sub(f) Choose(f, "XLA.csv"))
                   m.mnExportExcel.PerformClick()
                   Dim lines = File.ReadAllLines("XLA.csv")
                   Dim at = Array.FindIndex(lines, Function(l) l.StartsWith("SAMPLE; POSITION"))
                   Assert.StartsWith("ShockAnalyzer V", lines(0))
                   Assert.Equal(n, lines.Length - at - 1)
                   Assert.Equal("0; " & CStr(first) & "; ", lines(at + 1).Substring(0, ("0; " & CStr(first) & "; ").Length))
                   Assert.StartsWith(CStr(n - 1) & "; ", lines.Last())
                   Assert.Equal(1, Ui.Messages.Count)
                   Clear(m)
               End Sub)
    End Sub

    ''' <summary>
    ''' File > Export Speed Report writes, for rebound and for compression, the force at each speed
    ''' of speed_data.ini the test reached, in its order.
    ''' </summary>
    <Fact>
    Public Sub ExportSpeedListsForceAtTheSpeedsOfSpeedData()
        Ui.Run(Sub()
                   Dim m = Ui.MainWindow()
                   Clear(m)
                   Copies(m, "SPA")
                   Open(m, "SPA.shkx")
                   OnDialog(Sub(f) Choose(f, "SPA.txt"))
                   m.mnExportSpeed.PerformClick()
                   Dim parts = File.ReadAllText("SPA.txt").Split({"----------------------------" & vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                   Assert.Equal(2, parts.Length)
                   For Each p In parts
                       Dim lines = p.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                       Assert.Equal("SPEED" & vbTab & "FORCE", lines(0))
                       Assert.Contains(If(p Is parts(0), msg(143), msg(144)), lines(1))
                       Dim speeds = lines.Skip(2).Select(Function(l) CSng(Val(l.Split(vbTab(0))(0)))).ToArray()
                       Assert.True(speeds.Length >= 5, p)
                       Assert.Equal(speed_data.Take(speeds.Length), speeds)
                   Next
                   Dim comp = parts(1).Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries).Skip(2).Select(Function(l) Val(l.Split(vbTab(0))(1))).ToArray()
                   Assert.True(comp.Last() > comp.First(), parts(1))
                   Clear(m)
               End Sub)
    End Sub

    ''' <summary>Test > Glitch Filter smooths a spike of the current test into its neighbours' mean and reports it.</summary>
    <Fact>
    Public Sub GlitchFilterSmoothsSpikes()
        Ui.Run(Sub()
                   Dim m = Ui.MainWindow()
                   Clear(m)
                   Copies(m, "GLA")
                   Open(m, "GLA.shkx")
                   Dim data = CType(ensayos(1), Single(,))
                   Dim before = data(299, 0), after = data(301, 0)
                   data(300, 0) = before * 40
                   m.mnGlitchFilter.PerformClick()
                   Assert.Equal((before + after) / 2, data(300, 0))
                   Assert.Equal(1, Ui.Messages.Count)
                   Clear(m)
               End Sub)
    End Sub

    ''' <summary>
    ''' Grid: the view box hides and shows a test's curve; a right click on the header opens the
    ''' column chooser, which hides and shows columns, and widths are kept in the settings (hidden:
    ''' 0); the popup's "Set From Last Spring Data" puts the last spring calibration on the row.
    ''' </summary>
    <Fact>
    Public Sub GridViewBoxColumnChooserAndSpringPopup()
        Ui.Run(Sub()
                   Dim m = Ui.MainWindow(), g = m.grd
                   Clear(m)
                   Copies(m, "GVA", "GVB")
                   Open(m, "GVA.shkx", "GVB.shkx")
                   Click(g, "view", 0)
                   Assert.False(CBool(g("view", 0).Value))
                   Assert.Equal(0, Pixels(m, 0))
                   Assert.True(Pixels(m, 1) > 100)
                   Click(g, "view", 0)
                   Assert.True(Pixels(m, 0) > 100)
                   For Each visible In {False, True}
                       RightClick(m, "name", -1)
                       Assert.True(m.popup2.Visible)
                       Dim it = CType(m.popup2.Items("Time"), ToolStripMenuItem), p = New Point(it.Bounds.X + 5, it.Bounds.Y + 3)
                       Assert.Equal(Not visible, it.Checked)
                       Raise(m.popup2, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, p.X, p.Y, 0))
                       Raise(m.popup2, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0))
                       Raise(m.popup2, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, p.X, p.Y, 0))
                       Assert.Equal(visible, g.Columns("Time").Visible)
                       m.SaveConfig()
                       Assert.Equal(If(visible, CStr(g.Columns("Time").Width), "0"), GetSetting("ShockAnalyzer20", "columns", "Time"))
                   Next
                   latest_spring_offset = 4
                   latest_spring_slope = 0.5
                   RightClick(m, "Vmax", 1, m.pmSpring)
                   Assert.Equal(" 0", g("spring_offset", 1).Value)         ' offered on the spring columns only
                   g.Columns("spring_offset").Visible = True
                   RightClick(m, "spring_offset", 1, m.pmSpring)
                   g.Columns("spring_offset").Visible = False
                   Assert.Equal(" 4", g("spring_offset", 1).Value)
                   Assert.Equal(" .5", g("spring_slope", 1).Value)
                   Assert.Equal(" 0", g("spring_offset", 0).Value)
                   latest_spring_offset = 0
                   latest_spring_slope = 0
                   Clear(m)
               End Sub)
    End Sub

    ''' <summary>Pixels of a colour above and below the graph's zero force line.</summary>
    Private Shared Function Halves(ByVal m As frmMain, ByVal c As Color) As Integer()
        Dim b = CType(m.curva.Image, Bitmap), oy = CInt(GetType(frmMain).GetField("oy", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(m)), n(1) As Integer
        For x = 0 To b.Width - 1
            For y = 0 To b.Height - 1
                If b.GetPixel(x, y).ToArgb() = c.ToArgb() Then n(If(y < oy, 0, 1)) += 1
            Next
        Next
        Return n
    End Function

    ''' <summary>
    ''' Graph: each of the six views draws the test; Average, the temperature curve, the spring line,
    ''' spring compensation, the inverted load cell, multi-colour per speed step and the speed-step
    ''' filter each change the drawing as they say.
    ''' </summary>
    <Fact>
    Public Sub EachViewAndOptionDraws()
        Ui.Run(Sub()
                   Dim m = Ui.MainWindow()
                   Clear(m)
                   Copies(m, "VWA", "VWB")
                   Open(m, "VWB.shkx")
                   Dim c0 = ColorTranslator.FromOle(CInt(ColorCanal(0, 0))), c1 = ColorTranslator.FromOle(CInt(ColorCanal(1, 0)))
                   For Each o In {m.optX_FVP, m.optX_FV, m.optX_FPT, m.optX_FVT, m.optX_PFV, m.optX_FP}
                       o.PerformClick()
                       Assert.True(Pixels(m, 0) + Pixels(m, 1) > 20, o.Name)
                   Next
                   Assert.Equal(CInt(mode.FP), modo)
                   Dim all = Halves(m, c0).Sum() + Halves(m, c1).Sum()
                   Assert.True(Halves(m, c1).Sum() > 20)              ' the second step in its own colour
                   m.chkMulticolor.Checked = False
                   Assert.Equal(0, Halves(m, c1).Sum())
                   m.chkMulticolor.Checked = True
                   m.cmbViewSpeed.SelectedIndex = 1
                   Assert.True(Halves(m, c0).Sum() + Halves(m, c1).Sum() < all * 0.8)
                   m.cmbViewSpeed.SelectedIndex = 0
                   Dim h = Halves(m, c0)
                   Assert.True(h(0) > h(1))
                   Raise(m.chkInvert, "OnClick", EventArgs.Empty)
                   Dim inv = Halves(m, c0)
                   Assert.True(inv(1) > inv(0))
                   Raise(m.chkInvert, "OnClick", EventArgs.Empty)
                   Raise(m.chkThermocouple, "OnClick", EventArgs.Empty)
                   Assert.True(Halves(m, ColorTranslator.FromOle(CInt(temp_color))).Sum() > 100)
                   Raise(m.chkThermocouple, "OnClick", EventArgs.Empty)
                   Assert.Equal(0, Pixels(m, 0, 1))
                   m.chkSpring.Checked = True
                   Assert.True(Pixels(m, 0, 1) > 20)
                   g_offset(m, 30)
                   m.chkCompensate.Checked = True
                   Dim comp = Halves(m, c0)
                   Assert.True(comp(1) > h(1))
                   m.chkCompensate.Checked = False
                   m.chkSpring.Checked = False
                   g_offset(m, 0)
                   Dim plain = Pixels(m, 0)
                   m.chkAverage.Checked = True
                   Assert.True(Pixels(m, 0) > plain)                  ' the average is drawn thick
                   m.chkAverage.Checked = False
                   Clear(m)
               End Sub)
    End Sub

    Private Shared Sub g_offset(ByVal m As frmMain, ByVal kg As Single)
        Dim a = CType(GetType(frmMain).GetField("spring_offsets", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(m), Single())
        a(0) = kg
    End Sub

    ''' <summary>
    ''' Graph keys and mouse: + / Page Down zoom in, - / Page Up zoom out (back to 1 below it), a drag
    ''' pans, moving shows the cursor readout, F9 and a double click redraw, Ctrl+Z shows the points.
    ''' </summary>
    <Fact>
    Public Sub ZoomPanCursorAndRedrawKeys()
        Ui.Run(Sub()
                   Dim m = Ui.MainWindow()
                   Clear(m)
                   Copies(m, "ZMA")
                   Open(m, "ZMA.shkx")
                   Dim zoom = GetType(frmMain).GetField("zoom", BindingFlags.Instance Or BindingFlags.NonPublic)
                   Dim key = Sub(k As Keys) Raise(m, "OnKeyDown", New KeyEventArgs(k))
                   For Each k In {Keys.Add, Keys.Next, Keys.Oemplus}
                       key(k)
                   Next
                   Assert.Equal(2.744F, CSng(zoom.GetValue(m)), 3)
                   key(Keys.Subtract)
                   Assert.Equal(1.372F, CSng(zoom.GetValue(m)), 3)
                   key(Keys.Prior)
                   Assert.Equal(1.0F, CSng(zoom.GetValue(m)), 3)
                   Dim img = m.curva.Image
                   key(Keys.F9)
                   Assert.NotSame(img, m.curva.Image)
                   img = m.curva.Image
                   Raise(m.curva, "OnDoubleClick", EventArgs.Empty)
                   Assert.NotSame(img, m.curva.Image)
                   Dim oy = GetType(frmMain).GetField("oy", BindingFlags.Instance Or BindingFlags.NonPublic), y0 = CSng(oy.GetValue(m))
                   Raise(m.curva, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 300, 20, 0))
                   Raise(m.curva, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 300, 60, 0))
                   Assert.Equal(y0 + 40, CSng(oy.GetValue(m)), 0)
                   Raise(m.curva, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 400, 50, 0))
                   Assert.Equal(400, m.panel.Left)
                   Assert.StartsWith("X=", m.lblCursor.Text)
                   key(Keys.Control Or Keys.Z)
                   Assert.Equal(1, ver_puntos)
                   key(Keys.Control Or Keys.Z)
                   Assert.Equal(0, ver_puntos)
                   m.Reset_Zoom()
                   Clear(m)
               End Sub)
    End Sub
End Class
