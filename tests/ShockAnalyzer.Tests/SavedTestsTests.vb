Imports System.Reflection
Imports System.IO

''' <summary>Saved tests and the main window's views, on .shkx files the program itself recorded and saved.</summary>
Public Class SavedTestsTests
    Private Shared stash As String
    Private Shared ReadOnly recorded As New Dictionary(Of String, String())
    Private Shared ReadOnly cols As String() = {"Vmax", "Ften", "Fcom", "length"}
    Private Const Any As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic

    ''' <summary>Runs body on the main window, cleared before and after.</summary>
    Private Shared Sub Go(ByVal body As Action(Of frmMain))
        Ui.Run(Sub()
                   Dim m = Ui.MainWindow()
                   Ui.ClearTests(m)
                   Try
                       body(m)
                   Finally
                       Ui.ClearTests(m)
                   End Try
               End Sub)
    End Sub

    ''' <summary>Records a test through Test > Run (frmData, frmRunning); autosave writes name.shkx.</summary>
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

    ''' <summary>Copies of two tests recorded once (one speed step; two) into the data folder.</summary>
    Private Shared Sub Copies(ByVal m As frmMain, ByVal ParamArray names() As String)
        If stash Is Nothing Then
            Record(m, "RECA", "300,1,2")
            Record(m, "RECB", "150,1,2", "300,0,2")
            stash = Path.Combine(Path.GetTempPath(), "recorded")
            Directory.CreateDirectory(stash)
            For Each n In {"RECA", "RECB"}
                File.Copy(n & ".shkx", Path.Combine(stash, n & ".shkx"), True)
            Next
            Ui.ClearTests(m)
        End If
        For i = 0 To names.Length - 1
            File.Copy(Path.Combine(stash, If(i Mod 2 = 0, "RECA", "RECB") & ".shkx"), names(i) & ".shkx", True)
        Next
    End Sub

    ''' <summary>Once a file or folder dialog shows, runs act on it (from inside its modal loop).</summary>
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

    ''' <summary>In a file dialog: to the data folder, then each text typed as file name, Open/Save.</summary>
    Private Shared Sub Choose(ByVal f As Form, ByVal ParamArray texts() As String)
        Dim all = Ui.AllControls(f)
        For Each t In {CurDir()}.Concat(texts)
            all.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = t
            all.OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
        Next
    End Sub

    Private Shared Sub Open(ByVal m As frmMain, ByVal ParamArray names() As String)
        OnDialog(Sub(f) Choose(f, String.Join(" ", names.Select(Function(n) """" & n & ".shkx"""))))
        m.mnAbrir.PerformClick()
    End Sub

    ''' <summary>Calls a control's protected On... method, as its window messages do.</summary>
    Private Shared Sub Raise(ByVal c As Object, ByVal name As String, ByVal e As EventArgs)
        c.GetType().GetMethod(name, Any, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    ''' <summary>A key pressed on control c, through its key message.</summary>
    Private Shared Sub Press(ByVal c As Control, ByVal k As Keys)
        Dim msg = Message.Create(c.Handle, &H100, New IntPtr(CInt(k)), IntPtr.Zero)
        If Not c.PreProcessMessage(msg) Then GetType(Control).GetMethod("WndProc", Any).Invoke(c, {msg})
    End Sub

    ''' <summary>A mouse click at p, its events in Mono's order.</summary>
    Private Shared Sub Click(ByVal c As Control, ByVal p As Point, Optional ByVal b As MouseButtons = MouseButtons.Left)
        Dim e As New MouseEventArgs(b, 1, p.X, p.Y, 0)
        For Each ev In {"OnMouseMove", "OnMouseDown", "OnClick", "OnMouseClick", "OnMouseUp"}
            Raise(c, ev, e)
        Next
    End Sub

    ''' <summary>A click on a grid cell (row -1: its header).</summary>
    Private Shared Sub Click(ByVal g As DataGridView, ByVal col As String, ByVal row As Integer, Optional ByVal b As MouseButtons = MouseButtons.Left)
        Dim r = g.GetCellDisplayRectangle(g.Columns(col).Index, row, False)
        Click(g, New Point(r.X + r.Width \ 2, r.Y + r.Height \ 2), b)
    End Sub

    ''' <summary>A right click on a grid cell; the row popup (modal) is closed from inside, then item clicked.</summary>
    Private Shared Sub RightClick(ByVal m As frmMain, ByVal col As String, ByVal row As Integer, Optional ByVal item As MenuItem = Nothing)
        Dim th As New Threading.Timer(Sub(o) m.BeginInvoke(New Action(
            Sub()
                Dim t = GetType(Menu).GetField("tracker", Any).GetValue(m.popup)
                If t Is Nothing Then Exit Sub
                t.GetType().GetMethod("Deactivate", Any, Nothing, Type.EmptyTypes, Nothing).Invoke(t, Nothing)
                If item IsNot Nothing AndAlso item.Visible Then item.PerformClick()
            End Sub)), Nothing, 500, Threading.Timeout.Infinite)
        Click(m.grd, col, row, MouseButtons.Right)
        Ui.Pump(600)
        th.Dispose()
    End Sub

    Private Shared Function Names(ByVal m As frmMain) As IEnumerable(Of String)
        Return m.grd.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("name").Value))
    End Function

    Private Shared Function Field(ByVal m As frmMain, ByVal name As String) As Object
        Return GetType(frmMain).GetField(name, Any).GetValue(m)
    End Function

    ''' <summary>Pixels of the graph in colour c above and below its zero force line.</summary>
    Private Shared Function Halves(ByVal m As frmMain, ByVal c As Color) As Integer()
        Dim b = CType(m.curva.Image, Bitmap), oy = CInt(Field(m, "oy")), n(1) As Integer
        For x = 0 To b.Width - 1
            For y = 0 To b.Height - 1
                If b.GetPixel(x, y).ToArgb() = c.ToArgb() Then n(If(y < oy, 0, 1)) += 1
            Next
        Next
        Return n
    End Function

    ''' <summary>Pixels in the colour of test row's curve (pen 0) or other pen (1).</summary>
    Private Shared Function Pixels(ByVal m As frmMain, ByVal row As Short, Optional ByVal pen As Integer = 0) As Integer
        Return Halves(m, ColorTranslator.FromOle(CInt(ColorCanal(row, pen)))).Sum()
    End Function

    Private Shared Function Header(ByVal name As String) As String
        Dim s = File.ReadAllText(name & ".shkx")
        Return s.Substring(0, s.IndexOf("#"c))
    End Function

    Private Shared Sub SetDir(ByVal m As frmMain, ByVal d As String)
        GetType(frmMain).GetMethod("Cambiar_dir", Any).Invoke(m, {d})
    End Sub

    ''' <summary>
    ''' File > Open (its toolbar button) with several files: a row each, its values recomputed as
    ''' recorded, a curve each in its colour; another file type is skipped; the data folder follows.
    ''' </summary>
    <Fact>
    Public Sub OpenReadsSeveralFilesIntoRowsAndCurves()
        Go(Sub(m)
               Dim home = CurDir(), other = Path.Combine(CurDir(), "opened")
               Copies(m, "OPA", "OPB")
               Directory.CreateDirectory(other)
               For Each n In {"OPA.shkx", "OPB.shkx"}
                   File.Copy(n, Path.Combine(other, n), True)
               Next
               File.WriteAllText(Path.Combine(other, "notes.txt"), "not a test")
               Try
                   OnDialog(Sub(f) Choose(f, other, """OPA.shkx"" ""notes.txt"" ""OPB.shkx"""))
                   m.cmdMenu_1.PerformClick()
                   Assert.Equal({"OPA", "OPB"}, Names(m))
                   For r As Short = 0 To 1
                       Dim row = r
                       Assert.Equal(recorded(If(r = 0, "RECA", "RECB")), cols.Select(Function(c) CStr(m.grd(c, row).Value)))
                       Assert.True(Pixels(m, r) > 100, "curve " & r)
                   Next
                   Assert.Equal(other, CurDir())
                   Assert.EndsWith(other, m.Text)
               Finally
                   SetDir(m, home)
               End Try
           End Sub)
    End Sub

    ''' <summary>
    ''' An opened test's values come out the same whatever the peak detector held before: here a
    ''' maximum taken at sample 0 and left at the stroke's top, as a fresh start's readout leaves it.
    ''' </summary>
    <Fact>
    Public Sub ValuesDoNotDependOnThePeakDetectorsLastState()
        Go(Sub(m)
               Copies(m, "PKA")
               Open(m, "PKA")
               counter = 0
               Dim top = Val(m.grd("Lmax", 0).Value)
               For Each p In {-1000, top + 10, top}
                   For i = 1 To 60
                       IsPositionMax(p)
                   Next
               Next
               m.DrawGraphs(Nothing, Nothing, False, 0)
               Assert.Equal(recorded("RECA"), cols.Select(Function(c) CStr(m.grd(c, 0).Value)))
           End Sub)
    End Sub

    ''' <summary>
    ''' File > Save as (its toolbar button): header lines (max_time the test's time), '#', the three channel blocks; opened again,
    ''' also under a maximum length shorter than the test, the same samples and values. A sample cut short at a file's end is left out.
    ''' </summary>
    <Fact>
    Public Sub SaveAsThenOpenGivesTheSameTest()
        Go(Sub(m)
               Copies(m, "SVA")
               Open(m, "SVA")
               Dim samples = CType(CType(ensayos(1), Single(,)).Clone(), Single(,)), n = CInt(m.grd("length", 0).Value)
               OnDialog(Sub(f) Choose(f, "SVB.shkx"))
               m.cmdMenu_2.PerformClick()
               Assert.Equal("SVB", m.grd("name", 0).Value)
               Dim h = Header("SVB"), size = New FileInfo("SVB.shkx").Length
               Assert.StartsWith("ShockAnalyzer V", h)
               Assert.Contains(vbCrLf & "name=SVB" & vbCrLf, h)
               Assert.Contains(vbCrLf & "length=" & n & vbCrLf, h)
               Assert.Contains(vbCrLf & "max_time=" & m.grd("Time", 0).Value & vbCrLf, h)
               Assert.Equal(h.Length + 1 + 3 * n * 4, size)
               Ui.ClearTests(m)
               File.WriteAllBytes("SVC.shkx", File.ReadAllBytes("SVB.shkx").Take(CInt(size) - 2).ToArray())
               Dim max = maxLengthTime : maxLengthTime = 1
               Open(m, "SVB", "SVC")
               maxLengthTime = max
               Assert.Equal(recorded("RECA"), cols.Select(Function(c) CStr(m.grd(c, 0).Value)))
               Dim again = CType(ensayos(1), Single(,)), cut = CType(ensayos(2), Single(,))
               For c = 0 To 2
                   For i = 0 To n - 1
                       Assert.Equal(samples(i, c), again(i, c))
                       If c < 2 Or i < n - 1 Then Assert.Equal(samples(i, c), cut(i, c))
                   Next
               Next
           End Sub)
    End Sub

    ''' <summary>
    ''' Grid edits: a comment typed in frmComments and a spring offset typed in its cell are kept, the
    ''' graph redrawn, and with autosave the edited test (not another) is saved again, deleting no other
    ''' test's file; a comment given on a second click of its cell stays; a name typed in its cell renames
    ''' the file; a comment keeps its lines and commas through the dialog; with autosave off, File > New saves a
    ''' renamed test in place of its old file and another changed one under its own name.
    ''' </summary>
    <Fact>
    Public Sub GridEditsAreKeptAndSaved()
        Go(Sub(m)
               Dim g = m.grd
               Copies(m, "EDA", "EDB")
               Open(m, "EDA", "EDB")
               Dim b = File.ReadAllBytes("EDB.shkx"), img = m.curva.Image
               Ui.OnForm(Of frmComments)(Sub(f)
                                             f.txtComments.Text = "first" & vbLf & "1,5 mm"
                                             f.cmdOK.PerformClick()
                                         End Sub)
               Click(g, "coment", 0)
               Assert.Equal("first" & vbCrLf & "1,5 mm", g("coment", 0).Value)
               Assert.Contains(vbCrLf & "comments=first|1,5 mm" & vbCrLf, Header("EDA"))
               g.Columns("spring_offset").Visible = True
               Click(g, "spring_offset", 0)
               g.BeginEdit(True)
               g.EditingControl.Text = "7"
               Click(g, "name", 1)
               g.Columns("spring_offset").Visible = False
               Assert.NotSame(img, m.curva.Image)
               Assert.Equal(" 7", g("spring_offset", 0).Value)
               Assert.Equal("", g("changed", 0).Value)
               Assert.Contains(vbCrLf & "spring_offset= 7" & vbCrLf, Header("EDA"))
               Assert.Equal(b, File.ReadAllBytes("EDB.shkx"))
               For Each comment In {"old", "rebuilt valve"}
                   Ui.OnForm(Of frmComments)(Sub(f)
                                                 f.txtComments.Text = comment
                                                 f.cmdOK.PerformClick()
                                             End Sub)
                   Click(g, "coment", 1)
               Next
               Click(g, "name", 0)
               Assert.True(File.Exists("EDA.shkx"))
               Assert.Equal("rebuilt valve", g("coment", 1).Value)
               Assert.Contains(vbCrLf & "comments=rebuilt valve" & vbCrLf, Header("EDB"))
               Click(g, "name", 1)
               g.BeginEdit(True)
               g.EditingControl.Text = "EDR"
               Click(g, "name", 0)
               Assert.Equal({True, False}, {File.Exists("EDR.shkx"), File.Exists("EDB.shkx")})
               Ui.ClearTests(m)
               Open(m, "EDA", "EDR")
               Assert.Equal("first" & vbCrLf & "1,5 mm", g("coment", 0).Value)
               Assert.Equal(" 7", g("spring_offset", 0).Value)
               Ui.OnForm(Of frmComments)(Sub(f) f.cmdOK.PerformClick())
               Click(g, "coment", 0)
               Assert.Contains(vbCrLf & "comments=first|1,5 mm" & vbCrLf, Header("EDA"))
               autosave = 0
               Click(g, "name", 0)
               g.BeginEdit(True)
               g.EditingControl.Text = "EDN"
               Click(g, "k", 1)
               g.BeginEdit(True)
               g.EditingControl.Text = "9"
               Click(g, "name", 0)
               Ui.Answer = "Yes"
               m.mnNuevo.PerformClick()
               autosave = 1
               Assert.Equal({True, False, True}, {File.Exists("EDN.shkx"), File.Exists("EDA.shkx"), File.Exists("EDR.shkx")})
               Assert.Contains(vbCrLf & "k=9" & vbCrLf, Header("EDR"))
           End Sub)
    End Sub

    ''' <summary>
    ''' Test > Remove keeps the file and the spring values of the rows below; Delete (Delete key in the grid
    ''' on a row selected by its header, the popup's Delete) asks, then deletes the selected test's file
    ''' and row once; File > New (its button) asks first about a changed
    ''' test: Cancel keeps all, Yes saves it.
    ''' </summary>
    <Fact>
    Public Sub RemoveDeleteAndNew()
        Go(Sub(m)
               Dim g = m.grd
               Copies(m, "RMA", "RMB", "RMC")
               Open(m, "RMA", "RMB", "RMC")
               CType(Field(m, "spring_offsets"), Single())(2) = 5
               Click(g, "name", 1)
               m.mnQuitar.PerformClick()
               Assert.Equal({"RMA", "RMC"}, Names(m))
               Assert.Equal(5, CType(Field(m, "spring_offsets"), Single())(1))
               Assert.True(File.Exists("RMB.shkx"))
               Click(g, New Point(5, g.GetRowDisplayRectangle(0, False).Y + 5))
               Assert.True(g.Rows(0).Selected)
               Ui.Answer = "No"
               Press(g, Keys.Delete)
               Assert.Equal(1, Ui.Messages.Count)
               Assert.Equal(2, g.RowCount)
               Ui.Answer = "Yes"
               Press(g, Keys.Delete)
               Assert.Equal({"RMC"}, Names(m))
               Assert.Equal(1, ensayos.Count)
               Assert.False(File.Exists("RMA.shkx"))
               Assert.True(File.Exists("RMC.shkx"))
               Open(m, "RMB")
               Click(g, "name", 1)
               RightClick(m, "name", 1, m.pmDelete)
               Assert.False(File.Exists("RMB.shkx"))
               Assert.Equal({"RMC"}, Names(m))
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
               Assert.Equal(0, g.RowCount + ensayos.Count)
               Assert.Contains("comments=edited", Header("RMC"))
           End Sub)
    End Sub

    ''' <summary>
    ''' File > Change directory (its button): the chosen folder becomes the data folder, shown in the
    ''' title; it is kept in the settings at exit and taken again at the next start.
    ''' </summary>
    <Fact>
    Public Sub ChangeDirectoryIsKeptInTheSettings()
        Ui.Run(Sub()
                   Dim m = Ui.MainWindow(), home = CurDir(), target = Path.Combine(CurDir(), "chosen")
                   Ui.ClearTests(m)
                   Directory.CreateDirectory(target)
                   OnDialog(Sub(f)
                                CType(f.GetType().GetField("owner", Any).GetValue(f), FolderBrowserDialog).SelectedPath = target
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

    ''' <summary>File > Export to Excel writes the selected test as CSV: its header, then one line per sample.</summary>
    <Fact>
    Public Sub ExportToExcelWritesOneLinePerSample()
        Go(Sub(m)
               Copies(m, "XLA")
               Open(m, "XLA")
               Dim n = CInt(m.grd("length", 0).Value), first = "0; " & CStr(CType(ensayos(1), Single(,))(0, 0)) & "; "
               OnDialog(Sub(f) Choose(f, "XLA.csv"))
               m.mnExportExcel.PerformClick()
               Dim lines = File.ReadAllLines("XLA.csv"), at = Array.FindIndex(lines, Function(l) l.StartsWith("SAMPLE; POSITION"))
               Assert.StartsWith("ShockAnalyzer V", lines(0))
               Assert.Equal(n, lines.Length - at - 1)
               Assert.StartsWith(first, lines(at + 1))
               Assert.StartsWith(CStr(n - 1) & "; ", lines.Last())
               Assert.Equal(1, Ui.Messages.Count)
           End Sub)
    End Sub

    ''' <summary>
    ''' File > Export Speed Report: for rebound and for compression, the force at each speed of
    ''' speed_data.ini the test reached, in its order.
    ''' </summary>
    <Fact>
    Public Sub ExportSpeedListsForceAtTheSpeedsOfSpeedData()
        Go(Sub(m)
               Copies(m, "SPA")
               Open(m, "SPA")
               OnDialog(Sub(f) Choose(f, "SPA.txt"))
               m.mnExportSpeed.PerformClick()
               Dim parts = File.ReadAllText("SPA.txt").Split({New String("-"c, 28) & vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
               Assert.Equal(2, parts.Length)
               For k = 0 To 1
                   Dim lines = parts(k).Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                   Dim values = lines.Skip(2).Select(Function(l) l.Split(vbTab(0)).Select(Function(v) CSng(Val(v))).ToArray()).ToArray()
                   Assert.Equal("SPEED" & vbTab & "FORCE", lines(0))
                   Assert.EndsWith("(" & msg(143 + k) & ")", lines(1))
                   Assert.True(values.Length >= 5, parts(k))
                   Assert.Equal(speed_data.Take(values.Length), values.Select(Function(v) v(0)))
                   If k = 0 Then Assert.True(values.Last()(1) > values.First()(1) + 20, parts(k))
               Next
           End Sub)
    End Sub

    ''' <summary>Test > Glitch Filter smooths a spike of the selected test (not the last drawn) to its neighbours' mean and reports it.</summary>
    <Fact>
    Public Sub GlitchFilterSmoothsSpikes()
        Go(Sub(m)
               Copies(m, "GLA", "GLB")
               Open(m, "GLA", "GLB")
               Click(m.grd, "name", 0)
               Dim data = CType(ensayos(1), Single(,)), mean = (data(299, 0) + data(301, 0)) / 2, lmax = CStr(m.grd("Lmax", 0).Value)
               data(300, 0) *= 40
               m.mnGlitchFilter.PerformClick()
               Assert.Equal(mean, data(300, 0))
               Assert.Equal(lmax, CStr(m.grd("Lmax", 0).Value))
               Assert.Equal(1, Ui.Messages.Count)
           End Sub)
    End Sub

    ''' <summary>
    ''' Grid: the view box hides and shows a curve; a right click on the header opens the column
    ''' chooser, which hides and shows columns, widths kept in the settings (hidden: 0); the popup's
    ''' "Set From Last Spring Data", offered on the spring columns, puts the last calibration on the row.
    ''' </summary>
    <Fact>
    Public Sub GridViewBoxColumnChooserAndSpringPopup()
        Go(Sub(m)
               Dim g = m.grd
               Copies(m, "GVA", "GVB")
               Open(m, "GVA", "GVB")
               Click(g, "view", 0)
               Assert.False(CBool(g("view", 0).Value))
               Assert.Equal(0, Pixels(m, 0))
               Assert.True(Pixels(m, 1) > 100)
               Click(g, "view", 0)
               Assert.True(Pixels(m, 0) > 100)
               For Each visible In {False, True}
                   RightClick(m, "name", -1)
                   Assert.True(m.popup2.Visible)
                   Dim it = CType(m.popup2.Items("Time"), ToolStripMenuItem)
                   Assert.Equal(Not visible, it.Checked)
                   Click(m.popup2, New Point(it.Bounds.X + 5, it.Bounds.Y + 3))
                   Assert.Equal(visible, g.Columns("Time").Visible)
                   m.SaveConfig()
                   Assert.Equal(If(visible, CStr(g.Columns("Time").Width), "0"), GetSetting("ShockAnalyzer20", "columns", "Time"))
               Next
               latest_spring_offset = 4
               latest_spring_slope = 0.5
               RightClick(m, "Vmax", 1, m.pmSpring)
               Assert.Equal(" 0", g("spring_offset", 1).Value)
               g.Columns("spring_offset").Visible = True
               RightClick(m, "spring_offset", 1, m.pmSpring)
               g.Columns("spring_offset").Visible = False
               latest_spring_offset = 0
               latest_spring_slope = 0
               Assert.Equal({" 0", " 4"}, {g("spring_offset", 0).Value, g("spring_offset", 1).Value})
               Assert.Equal(" .5", g("spring_slope", 1).Value)
           End Sub)
    End Sub

    ''' <summary>
    ''' Graph: each of the six views draws; multi-colour per speed step, the speed-step filter, the
    ''' inverted load cell, the temperature curve, the spring line, spring compensation and Average
    ''' each change the drawing as they say.
    ''' </summary>
    <Fact>
    Public Sub EachViewAndOptionDraws()
        Go(Sub(m)
               Copies(m, "VWA", "VWB")
               Open(m, "VWB")
               Dim c0 = ColorTranslator.FromOle(CInt(ColorCanal(0, 0))), c1 = ColorTranslator.FromOle(CInt(ColorCanal(1, 0)))
               For Each o In {m.optX_FVP, m.optX_FV, m.optX_FPT, m.optX_FVT, m.optX_PFV, m.optX_FP}
                   o.PerformClick()
                   Assert.True(Pixels(m, 0) + Pixels(m, 1) > 20, o.Name)
               Next
               Assert.Equal(CInt(mode.FP), modo)
               Dim both = Pixels(m, 0) + Pixels(m, 1), h = Halves(m, c0)
               Assert.True(Pixels(m, 1) > 20)
               m.chkMulticolor.Checked = False
               Assert.Equal(0, Pixels(m, 1))
               m.chkMulticolor.Checked = True
               m.cmbViewSpeed.SelectedIndex = 1
               Assert.True(Pixels(m, 0) + Pixels(m, 1) < both * 0.8)
               m.cmbViewSpeed.SelectedIndex = 0
               Raise(m.chkInvert, "OnClick", EventArgs.Empty)
               Dim inv = Halves(m, c0)
               Raise(m.chkInvert, "OnClick", EventArgs.Empty)
               Assert.True(h(0) > h(1) And inv(1) > inv(0))
               Raise(m.chkThermocouple, "OnClick", EventArgs.Empty)
               Assert.True(Halves(m, ColorTranslator.FromOle(CInt(temp_color))).Sum() > 100)
               Raise(m.chkThermocouple, "OnClick", EventArgs.Empty)
               Assert.Equal(0, Pixels(m, 0, 1))
               m.chkSpring.Checked = True
               Assert.True(Pixels(m, 0, 1) > 20)
               CType(Field(m, "spring_offsets"), Single())(0) = 30
               m.chkCompensate.Checked = True
               Assert.True(Halves(m, c0)(1) > h(1))
               m.chkCompensate.Checked = False
               m.chkSpring.Checked = False
               CType(Field(m, "spring_offsets"), Single())(0) = 0
               Dim plain = Pixels(m, 0)
               m.chkAverage.Checked = True
               Assert.True(Pixels(m, 0) > plain)
               m.chkAverage.Checked = False
           End Sub)
    End Sub

    ''' <summary>
    ''' Graph keys and mouse: + / Page Down zoom in, - / Page Up zoom out (back to 1 below it), a drag
    ''' pans, moving shows the cursor readout, F9 and a double click redraw, Ctrl+Z shows the points.
    ''' </summary>
    <Fact>
    Public Sub ZoomPanCursorAndRedrawKeys()
        Go(Sub(m)
               Copies(m, "ZMA")
               Open(m, "ZMA")
               Dim key = Sub(k As Keys) Press(m, k)
               For Each k In {Keys.Add, Keys.Next, Keys.Oemplus}
                   key(k)
               Next
               Assert.Equal(2.744F, CSng(Field(m, "zoom")), 3)
               key(Keys.Subtract)
               Assert.Equal(1.372F, CSng(Field(m, "zoom")), 3)
               key(Keys.Prior)
               Assert.Equal(1.0F, CSng(Field(m, "zoom")), 3)
               Dim img = m.curva.Image
               key(Keys.F9)
               Assert.NotSame(img, m.curva.Image)
               img = m.curva.Image
               Raise(m.curva, "OnDoubleClick", EventArgs.Empty)
               Assert.NotSame(img, m.curva.Image)
               Dim y0 = CSng(Field(m, "oy"))
               Raise(m.curva, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 300, 20, 0))
               Raise(m.curva, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 300, 60, 0))
               Assert.Equal(y0 + 40, CSng(Field(m, "oy")), 0)
               Raise(m.curva, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 400, 50, 0))
               Assert.Equal(400, m.panel.Left)
               Assert.StartsWith("X=", m.lblCursor.Text)
               Raise(m, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.Z))
               Assert.Equal(1, ver_puntos)
               Raise(m, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.Z))
               Assert.Equal(0, ver_puntos)
               m.Reset_Zoom()
           End Sub)
    End Sub
End Class
