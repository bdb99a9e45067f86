Imports System.Reflection
Imports System.Drawing.Printing

''' <summary>
''' File > Preview and File > Print with two tests recorded through Test > Run, printing to the
''' CUPS-PDF queue that test.sh makes the default printer (PDFs land in PDF/ under the user's home).
''' </summary>
Public Class PrintTests
    Private Shared ReadOnly PdfDir As String = IO.Path.Combine(IO.File.ReadAllLines("/etc/passwd").Select(Function(l) l.Split(":"c)).First(Function(p) p(0) = Environment.UserName)(5), "PDF")

    ''' <summary>Records two two-loop tests through Test > Run, kept side by side; runs body; clears the list.</summary>
    Private Shared Sub WithTwoTests(ByVal body As Action(Of frmMain))
        Ui.Run(Sub()
                   Dim m = Ui.MainWindow(), single_ As Short = single_test, type As Integer = report_type
                   Try
                       For i = 1 To 2
                           Ui.OnForm(Of frmData)(Sub(d)
                                                     d.chkBorrar.CheckState = CheckState.Unchecked
                                                     d.grd.Rows.Clear()
                                                     d.grd.Rows.Add("300", "1", "2")
                                                     d.cmdEmpezar.PerformClick()
                                                 End Sub)
                           Ui.Pump(1500)
                           m.mnRun.PerformClick()
                       Next
                       Assert.Equal(2, m.grd.RowCount)
                       Assert.False(m.grd.Rows.Cast(Of DataGridViewRow)().Any(Function(r) CStr(r.Cells("Vmax").Value) = ""), "a run recorded no data")
                       body(m)
                       Assert.Empty(Ui.Messages)
                   Finally
                       single_test = single_
                       report_type = type
                       m.mnNuevo.PerformClick()
                   End Try
               End Sub)
    End Sub

    ''' <summary>
    ''' Opens the preview with the toolbar button and, once its pages are laid out, runs check on
    ''' it and closes it. A timer of its own does this, so the harness still answers message boxes.
    ''' </summary>
    Private Shared Function Preview(ByVal m As frmMain, Optional ByVal check As Action(Of frmImpresora) = Nothing) As PreviewPageInfo()
        Dim pages As PreviewPageInfo() = Nothing, failure As Exception = Nothing
        Dim field = GetType(PrintPreviewControl).GetField("page_infos", BindingFlags.Instance Or BindingFlags.NonPublic)
        Dim t As New Timer With {.Interval = 50}, sw = Stopwatch.StartNew()
        AddHandler t.Tick, Sub()
                               Dim f = Application.OpenForms.OfType(Of frmImpresora)().FirstOrDefault(Function(x) x.Visible)
                               If f Is Nothing OrElse (field.GetValue(f.ppv) Is Nothing AndAlso sw.ElapsedMilliseconds < 15000) Then Return
                               t.Dispose()
                               pages = CType(field.GetValue(f.ppv), PreviewPageInfo())
                               Try
                                   If pages IsNot Nothing AndAlso check IsNot Nothing Then check(f)
                               Catch ex As Exception
                                   failure = ex
                               End Try
                               If f.Visible Then f.Close()
                           End Sub
        t.Start()
        m.cmdMenu_5.PerformClick()
        If failure IsNot Nothing Then Throw failure
        Assert.NotNull(pages)
        Return pages
    End Function

    ''' <summary>Pixels (every second one) in x, y, w, h that are red (curves) or else grey to black (text, lines).</summary>
    Private Shared Function Pixels(ByVal im As Image, ByVal x0 As Integer, ByVal y0 As Integer, ByVal w As Integer, ByVal h As Integer, ByVal red As Boolean) As Integer
        Dim b = CType(im, Bitmap), n = 0
        For y = y0 To y0 + h - 1 Step 2
            For x = x0 To x0 + w - 1 Step 2
                Dim c = b.GetPixel(x, y)
                If If(red, c.R > 150 AndAlso c.G < 100, c.R < 200 AndAlso c.R = c.G AndAlso c.G = c.B) Then n += 1
            Next
        Next
        Return n
    End Function

    Private Shared Sub Raise(ByVal c As Control, ByVal name As String, ByVal e As EventArgs)
        c.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    Private Shared Function Pdfs() As String()
        Return If(IO.Directory.Exists(PdfDir), IO.Directory.GetFiles(PdfDir, "*.pdf"), New String() {})
    End Function

    ''' <summary>
    ''' Waits for a PDF not in before to be complete, checks that no page is turned, deletes it and
    ''' returns its page count; words gets pdftotext's words with their places in points. The
    ''' finalizers then run at once, as they would some time after printing.
    ''' </summary>
    Private Shared Function NewPdfPages(ByVal before As String(), Optional ByRef words As String = Nothing) As Integer
        Dim file As String = Nothing
        Assert.True(Ui.WaitFor(Function()
                                   file = Pdfs().Except(before).FirstOrDefault()
                                   Return file IsNot Nothing AndAlso IO.File.ReadAllText(file).TrimEnd().EndsWith("%%EOF")
                               End Function, 30000), "no PDF in " & PdfDir)
        Dim text = IO.File.ReadAllText(file)
        words = Process.Start(New ProcessStartInfo("pdftotext", "-bbox """ & file & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd()
        IO.File.Delete(file)
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Assert.DoesNotMatch("/Rotate\s*[1-9]", text)
        Return System.Text.RegularExpressions.Regex.Matches(text, "/Type\s*/Page[^s]").Count
    End Function

    ''' <summary>
    ''' One page per viewed test, each with its data, the force-position chart and the force-speed
    ''' chart, with no error box (the logo loads), drawn with the main window's zoom reset and its
    ''' graph mode kept. Zoom doubles and halves by button, keypad key and left/right double-click,
    ''' within 10% to 1000%; the page buttons step and stop at the first page; Esc closes. A test
    ''' whose view box is cleared gets no page.
    ''' </summary>
    <Fact>
    Public Sub PreviewShowsAPagePerViewedTestAndMovesThroughIt()
        WithTwoTests(AddressOf PreviewDetail)
    End Sub
    Private Shared Sub PreviewDetail(ByVal m As frmMain)
        report_type = 1
        Dim mode = modo, zoom = GetType(frmMain).GetField("zoom", BindingFlags.Instance Or BindingFlags.NonPublic)
        Raise(m, "OnKeyDown", New KeyEventArgs(Keys.Add))
        Dim pages = Preview(m, Sub(f)
                                   Assert.Equal("90.0%", f.lblZoom.Text)
                                   f.cmdZoomMas.PerformClick()
                                   Assert.Equal(1.8, f.ppv.Zoom, 3)
                                   Raise(f, "OnKeyDown", New KeyEventArgs(Keys.Subtract))
                                   Raise(f.ppv, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 9, 9, 0))
                                   Raise(f.ppv, "OnDoubleClick", EventArgs.Empty)
                                   Assert.Equal(0.45, f.ppv.Zoom, 3)
                                   Raise(f.ppv, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 9, 9, 0))
                                   Raise(f.ppv, "OnDoubleClick", EventArgs.Empty)
                                   Raise(f, "OnKeyDown", New KeyEventArgs(Keys.Add))
                                   Assert.Equal("180.0%", f.lblZoom.Text)
                                   For i = 1 To 4 : f.cmdZoomMas.PerformClick() : Next
                                   Assert.Equal("1000.0%", f.lblZoom.Text)
                                   For i = 1 To 8 : f.cmdZoomMenos.PerformClick() : Next
                                   Assert.Equal("10.0%", f.lblZoom.Text)
                                   f.cmdNext.PerformClick()
                                   Assert.Equal(1, f.ppv.StartPage)
                                   f.cmdPrev.PerformClick()
                                   f.cmdPrev.PerformClick()
                                   Assert.Equal(0, f.ppv.StartPage)
                                   Raise(f, "OnKeyDown", New KeyEventArgs(Keys.Escape))
                                   Assert.False(f.Visible)
                               End Sub)
        Assert.Equal(2, pages.Length)
        For Each p In pages
            Assert.True(p.Image.Width > p.Image.Height, "preview page not landscape")
            Assert.True(Pixels(p.Image, 30, 60, 300, 60, False) > 20, "no test data")
            Assert.True(Pixels(p.Image, 100, 150, 720, 300, True) > 100, "no force-position curve")
            Assert.True(Pixels(p.Image, 100, 480, 720, 320, True) > 100, "no force-speed curve")
        Next
        Assert.Equal(mode, modo)
        Assert.Equal(1.0F, CSng(zoom.GetValue(m)))

        m.grd.Item("view", 0).Value = False
        Assert.Single(Preview(m))
    End Sub

    ''' <summary>report_type 0: one page with a table row per test and the current graph; F12 prints the rows' names.</summary>
    <Fact>
    Public Sub SummaryPreviewIsOnePageWithBothTestsAndTheGraph()
        WithTwoTests(Sub(m)
                         report_type = 0
                         Dim page = Assert.Single(Preview(m)).Image
                         ' Rows are 28 high below the header at 70; a third band stays empty.
                         Assert.True(Pixels(page, 30, 86, 200, 24, False) > 3, "no row for test 1")
                         Assert.True(Pixels(page, 30, 114, 200, 24, False) > 3, "no row for test 2")
                         Assert.Equal(0, Pixels(page, 30, 142, 200, 10, False))
                         Assert.True(Pixels(page, 100, 160, 720, 600, True) > 100, "no graph")
                         Dim before = Pdfs(), words As String = Nothing
                         Raise(m, "OnKeyDown", New KeyEventArgs(Keys.F12))
                         Assert.Equal(1, NewPdfPages(before, words))
                         For Each r As DataGridViewRow In m.grd.Rows
                             Assert.Contains(">" & CStr(r.Cells("name").Value) & "<", words)
                         Next
                     End Sub)
    End Sub

    ''' <summary>
    ''' The preview's Print button (after the print dialog's OK) and F12 in the main window each
    ''' leave a PDF with a page per test; after F12 the main window shows its graph again.
    ''' </summary>
    <Fact>
    Public Sub PrintButtonAndF12LeaveAPdfWithThePages()
        WithTwoTests(Sub(m)
                         report_type = 1
                         Dim before = Pdfs()
                         Preview(m, Sub(f)
                                        Dim t As New Timer With {.Interval = 50}
                                        AddHandler t.Tick, Sub()
                                                               Dim d = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso x.GetType().Name = "DialogForm")
                                                               If d Is Nothing Then Return
                                                               t.Dispose()
                                                               Ui.AllControls(d).OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                                                           End Sub
                                        t.Start()
                                        f.cmdImprimir.PerformClick()
                                    End Sub)
                         Assert.Equal(2, NewPdfPages(before))

                         Raise(m, "OnKeyDown", New KeyEventArgs(Keys.F12))
                         Dim words As String = Nothing
                         Assert.Equal(2, NewPdfPages(before, words))
                         ' TEST DATA is drawn at 35, 70 hundredths of an inch: 25.2, 50.4 points.
                         Dim at = System.Text.RegularExpressions.Regex.Match(words, "xMin=""([\d.]+)"" yMin=""([\d.]+)""[^>]*>TEST<").Groups
                         Assert.InRange(Val(at(1).Value), 24, 27)
                         Assert.InRange(Val(at(2).Value), 49, 52)
                         Dim g = m.curva.Image
                         Assert.True(Pixels(g, 0, 0, g.Width, g.Height, True) > 100, "main graph left blank")
                     End Sub)
    End Sub
End Class
