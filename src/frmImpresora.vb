''' <summary>
''' Previews and prints a report built from the main form's grid and charts. Loading sets the page
''' orientation. Attaching doc to the ppv preview control, or printing it, raises BeginPrint once
''' and then PrintPage for each page. Each page is either one summary page (report_type 0), with a
''' table of every grid row and one chart, or one detail page per grid row whose view cell is true,
''' with that row's values and two charts. The page handlers share gr, currentY, page and test
''' across calls: BeginPrint resets the counters, and each detail page moves test to the next
''' visible row and sets HasMorePages from what remains. Buttons, keys and double clicks scale the
''' preview between 10% and 1000%.
''' </summary>
Friend Class frmImpresora
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Vertical position in page units where both tables begin, below the title and name box drawn
    ''' at 14 and 28. The summary table's column rules also start here.
    ''' </summary>
    Private Const POS_TABLAS As Integer = 70
    ''' <summary>
    ''' LeftCol1 is the left margin, 3% of the page width. LeftCol2 depends on the report: half the
    ''' width in the summary, and in the detail the right edge of the charts, which values are
    ''' right-aligned to. For a width of 1000 these give 30, then 500 or 930.
    ''' </summary>
    Private LeftCol1, LeftCol2 As Integer
    ''' <summary>
    ''' page counts printed pages. test is the grid row index the next detail page prints; it is
    ''' kept between PrintPage calls so each page continues where the last stopped.
    ''' </summary>
    Private page, test As Integer
    Private antx, anty As Single
    ''' <summary>
    ''' Graphics of the page being printed, set at the start of each PrintPage; the drawing helpers
    ''' use it, so they can only run inside PrintPage.
    ''' </summary>
    Private gr As Graphics
    ''' <summary>
    ''' Vertical cursor in page units shared by the drawing helpers; each one moves it past what it
    ''' drew so the next element goes below.
    ''' </summary>
    Private currentY As Integer
    Private picTMP As Bitmap
    ''' <summary>
    ''' Whether the last mouse button pressed on the preview was the right one; DoubleClick's
    ''' EventArgs carries no button, so ppv_DoubleClick reads this.
    ''' </summary>
    Private derecho As Boolean

    ''' <summary>
    ''' Printable page size taken from PaperSize (hundredths of an inch), with width and height
    ''' swapped for landscape in doc_PrintPage.
    ''' </summary>
    Private PrinterHeight, PrinterWidth As Integer
    ' Mono's preview, Mono's printing and libgdiplus need the workarounds in Orientacion and doc_PrintPage.
    Private ReadOnly enMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing
    ''' <summary>
    ''' Errors are shown and end the handler. The preview document is attached later, in
    ''' frmImpresora_Activated, not here.
    ''' </summary>
    Private Sub frmImpresora_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.cmdLandscape.Visible = False
        ChangeLanguage(Me)
        LoadWindow(Me)
        ToolTip1.SetToolTip(cmdImprimir, msg(29))
        ToolTip1.SetToolTip(cmdLandscape, msg(36))

        ' Resume Next turns an exception from Orientacion into Err, which is checked right after.
        On Error Resume Next
        Orientacion()
        If Err.Number Then
            MsgBox(Err.Description, MsgBoxStyle.OKOnly + MsgBoxStyle.Critical)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Mono's preview draws each page on the paper as given and ignores Landscape, and Mono's
    ''' printing turns a landscape page itself and then asks CUPS to turn it again (pages 2 and
    ''' later come out turned). So landscape is asked for as the paper turned on its side, with
    ''' Landscape off. Only under Mono: elsewhere Landscape is set from apaisado.
    ''' </summary>
    Private Sub Orientacion()
        ' Landscape becomes True for any nonzero apaisado, and the paper size is left as it is.
        If Not enMono Then Me.doc.DefaultPageSettings.Landscape = apaisado : Exit Sub
        With Me.doc.DefaultPageSettings
            .Landscape = False
            ' The swap happens only when the paper's shape disagrees with apaisado, so repeated
            ' calls keep the same result. For example, 827 by 1169 with apaisado 1 becomes 1169 by
            ' 827; a second call finds both sides of <> true and leaves it.
            If (.PaperSize.Width > .PaperSize.Height) <> (apaisado <> 0) Then .PaperSize = New System.Drawing.Printing.PaperSize(.PaperSize.PaperName, .PaperSize.Height, .PaperSize.Width)
        End With
    End Sub

    ''' <summary>
    ''' Stores the window placement that LoadWindow restores on the next load.
    ''' </summary>
    Private Sub frmImpresora_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        SaveWindow(Me)
    End Sub
    Private Sub frmImpresora_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Key codes go to Teclas, which ppv_KeyPress also uses.
        Teclas(eventArgs.KeyCode)
    End Sub



    ''' <summary>
    ''' Runs before each print or preview render, so every rendering starts at page 1 and grid row
    ''' 0.
    ''' </summary>
    Private Sub doc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles doc.BeginPrint
        page = 1
        test = 0
    End Sub
    ''' <summary>
    ''' Sets gr, works out the page size, draws one page of the chosen report and restores the chart
    ''' globals the report routines change.
    ''' </summary>
    Private Sub doc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles doc.PrintPage
        Dim i_modo As Integer
        Dim b_average, b_stretch As Boolean

        gr = e.Graphics
        ' libgdiplus places printed text in points but lines and boxes in hundredths of an inch, so
        ' the printer's page is drawn in points scaled to hundredths, where both agree. Mono keeps
        ' one Graphics for all pages, so the scale is set anew on each. Only under Mono.
        If enMono AndAlso Not doc.PrintController.IsPreview Then gr.PageUnit = GraphicsUnit.Point : gr.ResetTransform() : gr.ScaleTransform(0.72!, 0.72!)
        ' On a landscape page the width is the paper's height. Under Mono, Landscape is always
        ' False and Orientacion has already turned the paper size itself.
        If Me.doc.DefaultPageSettings.Landscape = True Then
            Me.PrinterHeight = Me.doc.DefaultPageSettings.PaperSize.Width
            Me.PrinterWidth = Me.doc.DefaultPageSettings.PaperSize.Height
        Else
            Me.PrinterWidth = Me.doc.DefaultPageSettings.PaperSize.Width
            Me.PrinterHeight = Me.doc.DefaultPageSettings.PaperSize.Height
        End If

        ' modo, Average and stretch are saved because Report_Type_Detail sets modo and Average to
        ' draw its charts, and all three are put back after the page.
        i_modo = modo
        b_average = Average
        b_stretch = stretch
        If report_type = 0 Then
            Report_Type_Screenshot()
        Else
            frmMain.DefInstance.Reset_Zoom()
            ' e.HasMorePages is passed ByRef, so VB copies the value the routine sets back into
            ' the property, deciding whether another PrintPage follows.
            Call Report_Type_Detail(e.HasMorePages)
        End If
        ' imprimiendo is set True by the report routines before chart drawing and cleared here
        ' once the page is done.
        imprimiendo = False
        modo = i_modo
        Average = b_average
        stretch = b_stretch
        page = page + 1

    End Sub

    ''' <summary>
    ''' Summary page: optional logo at the top left, the title and the table of all rows, then one
    ''' chart bitmap placed under the table.
    ''' </summary>
    Private Sub Report_Type_Screenshot()
        Dim miImage, picImp As Image

        If logo Then
            On Error Resume Next
            ' If the logo fails to load, its message is shown and, under Resume Next, the later
            ' DrawImage and Dispose calls raise and skip too.
            picImp = Image.FromFile(IO.Path.Combine(appdir, "logo.gif"))
            If Err.Number Then
                MsgBox(Err.Description, MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation)
            End If
            gr.DrawImage(picImp, 0, 0)
            picImp.Dispose()
            On Error GoTo 0
        End If

        ' With a width of 1000, LeftCol1 is 30 and the title column LeftCol2 is 500.
        LeftCol1 = CInt(PrinterWidth * 0.03)
        LeftCol2 = PrinterWidth * 0.5

        ' TablaValores leaves currentY one row below the table, which is where the chart is drawn.
        TablaValores()

        imprimiendo = True

        ' For a 1000 by 1100 page with tabla set, the bitmap is 500 by 770; without tabla it is
        ' 900 wide.
        miImage = New Bitmap(CInt(PrinterWidth * IIf(tabla, 0.5, 0.9)), CInt(PrinterHeight * 0.7))
        ' The same pair of calls, first with Nothing and False, then with the bitmap and True,
        ' draws each chart in the detail report too, where the row index is passed in place of -1.
        Call frmMain.DefInstance.DrawAll(Nothing, False, -1)
        Call frmMain.DefInstance.DrawAll(miImage, True, -1)

        gr.DrawImage(miImage, LeftCol1, currentY)
        miImage.Dispose()

    End Sub
    ''' <summary>
    ''' Moves test past rows whose view cell is False. It sets more_pages False when the rows run
    ''' out and never sets it True, so the caller must do that first. With view False, True, False
    ''' and test 0, test stops at 1; after that row prints, test 2 runs to 3 and ends the pages.
    ''' </summary>
    Private Sub CheckPage(ByRef more_pages As Boolean)
        If test >= frmMain.DefInstance.grd.Rows.Count Then
            more_pages = False
            Exit Sub
        End If
        Do While frmMain.DefInstance.grd.Item("view", test).Value = False
            test = test + 1
            If test >= frmMain.DefInstance.grd.Rows.Count Then
                more_pages = False
                Exit Sub
            End If
        Loop
    End Sub
    ''' <summary>
    ''' One page per visible row. If no visible row is left when the page starts, nothing is drawn
    ''' and HasMorePages ends False. After drawing, test moves on and CheckPage decides whether
    ''' another page follows.
    ''' </summary>
    Private Sub Report_Type_Detail(ByRef more_pages As Boolean)
        Dim yLength As Integer
        Dim offset_y As Integer = 25
        Dim miImage, picImp As Image
        Dim format As StringFormat
        Dim fnt As Font
        more_pages = True
        Call CheckPage(more_pages)
        If more_pages = False Then Exit Sub

        If logo Then
            On Error Resume Next
            picImp = Image.FromFile(IO.Path.Combine(appdir, "logo.gif"))
            If Err.Number Then
                MsgBox(Err.Description, MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation)
            End If
            gr.DrawImage(picImp, 0, 0)
            picImp.Dispose()
            On Error GoTo 0
        End If

        LeftCol1 = CInt(PrinterWidth * 0.03)
        ' With a width of 1000, LeftCol2 is 900 + 30 = 930, the right edge of both charts.
        LeftCol2 = (PrinterWidth * 0.9) + LeftCol1

        TablaValores_Detail(test)

        currentY = currentY + offset_y

        ' Height left for the two charts, keeping five rows (125) free at the bottom. With a
        ' height of 1100 and currentY at 200 it is 775. Abs keeps the bitmap height positive if
        ' the table runs past that.
        yLength = PrinterHeight - currentY - (offset_y * 5)
        imprimiendo = True


        ' Each chart is yLength / 2.2 high; for 775 that is CInt(352.27) = 352, so both take 704.
        miImage = New Bitmap(CInt(PrinterWidth * 0.9), CInt(Math.Abs(yLength) / 2.2))
        ' Average is restored by doc_PrintPage; todas_las_zonas is cleared at the end of this
        ' routine.
        Average = True
        todas_las_zonas = True
        format = New StringFormat
        format.Alignment = StringAlignment.Far

        fnt = New Font("Times", 10, FontStyle.Bold)
        gr.DrawString(str_force, fnt, Brushes.Black, LeftCol1, currentY)
        ' Far alignment ends the heading at the chart's right edge, while str_force starts at its
        ' left edge.
        gr.DrawString("Force vs Displacement", fnt, Brushes.Black, LeftCol1 + miImage.Width, currentY, format)
        currentY += offset_y

        ' mode.FP selects force versus displacement and mode.FV selects force versus speed,
        ' matching the headings. modo must be set before both DrawAll calls.
        modo = mode.FP
        Call frmMain.DefInstance.DrawAll(Nothing, False, test)
        Call frmMain.DefInstance.DrawAll(miImage, True, test)
        gr.DrawImage(miImage, LeftCol1, currentY)
        currentY += miImage.Height + offset_y
        format.Alignment = StringAlignment.Center
        ' The axis label is centred at half the chart's width from LeftCol1.
        gr.DrawString("[" & str_pos & "]", fnt, Brushes.Black, LeftCol1 + miImage.Width / 2, currentY, format)
        currentY += offset_y

        ' force vs speed
        format.Alignment = StringAlignment.Far
        gr.DrawString(str_force, fnt, Brushes.Black, LeftCol1, currentY)
        gr.DrawString("Force vs Speed", fnt, Brushes.Black, LeftCol1 + miImage.Width, currentY, format)
        currentY += offset_y
        miImage.Dispose()
        ' A new bitmap of the same size holds the second chart.
        miImage = New Bitmap(CInt(PrinterWidth * 0.9), CInt(Math.Abs(yLength) / 2.2))
        modo = mode.FV
        Call frmMain.DefInstance.DrawAll(Nothing, False, test)
        Call frmMain.DefInstance.DrawAll(miImage, True, test)
        gr.DrawImage(miImage, LeftCol1, currentY)
        currentY += miImage.Height + offset_y
        format.Alignment = StringAlignment.Center
        gr.DrawString("[" & str_pos & "/s]", fnt, Brushes.Black, LeftCol1 + miImage.Width / 2, currentY, format)
        currentY += offset_y
        miImage.Dispose()


        todas_las_zonas = False
        ' CheckPage then skips hidden rows and leaves more_pages True only if a visible row
        ' remains.
        test = test + 1
        CheckPage(more_pages)
    End Sub

    ''' <summary>
    ''' Draws the title and dyno_name box at LeftCol2, then a table starting at POS_TABLAS with one
    ''' entry per grid row, whatever its view cell, and columns Test, optional TEMP, TEN, COMP, VMAX
    ''' and DATE.
    ''' </summary>
    Private Sub TablaValores()
        Dim a_cellsleft() As Integer
        Dim offset_y As Integer
        Dim max_cellwidth As Integer
        Dim r As RectangleF
        Dim i As Integer
        Dim fntParam As Font
        Dim fntValue As Font
        Dim grd As DataGridView
        Dim pen As Pen

        fntParam = New Font("Times", 8.25, FontStyle.Regular)
        fntValue = New Font("Times", 8.25, FontStyle.Bold)
        pen = New Pen(System.Drawing.Color.Black)
        offset_y = 14
        grd = frmMain.DefInstance.grd

        currentY = offset_y
        gr.DrawString(msg(37), fntValue, Brushes.Black, LeftCol2, currentY)
        currentY += offset_y
        gr.DrawString(dyno_name, fntParam, Brushes.Black, LeftCol2, currentY)
        gr.DrawRectangle(pen, LeftCol2, currentY, 325, offset_y)

        currentY = POS_TABLAS


        max_cellwidth = 240
        ReDim a_cellsleft(10)

        ' Column width follows orientation. In portrait with LeftCol1 30 and no temperature, the
        ' columns start at 30, 175, 175, 320, 465 and 610, and the table ends at 730.
        If apaisado Then
            max_cellwidth = 230
        Else
            max_cellwidth = 145
        End If
        a_cellsleft(0) = LeftCol1
        a_cellsleft(1) = a_cellsleft(0) + max_cellwidth
        ' Without temperature, columns 1 and 2 start at the same place, so the TEMP column has no
        ' width and TEN takes its place.
        a_cellsleft(2) = a_cellsleft(1) + IIf(print_temperature, 50, 0)
        a_cellsleft(3) = a_cellsleft(2) + max_cellwidth
        a_cellsleft(4) = a_cellsleft(3) + max_cellwidth
        a_cellsleft(5) = a_cellsleft(4) + max_cellwidth
        a_cellsleft(6) = a_cellsleft(5) + 120

        gr.DrawString("Test", fntValue, Brushes.Black, a_cellsleft(0), currentY)
        If print_temperature Then
            gr.DrawString("TEMP", fntValue, Brushes.Black, a_cellsleft(1), currentY)
        End If
        gr.DrawString("TEN", fntValue, Brushes.Black, a_cellsleft(2), currentY)
        gr.DrawString("COMP", fntValue, Brushes.Black, a_cellsleft(3), currentY)
        gr.DrawString("VMAX", fntValue, Brushes.Black, a_cellsleft(4), currentY)
        gr.DrawString("DATE", fntValue, Brushes.Black, a_cellsleft(5), currentY)

        currentY = currentY + offset_y

        ' The rectangle is two rows high so cell text can wrap onto a second line; X and Width are
        ' reset for each column below and only Y carries over between rows.
        r = New RectangleF(LeftCol1 + 0, currentY, IIf(print_temperature, max_cellwidth - 60.0!, max_cellwidth - 10.0!), offset_y * 2)

        ' Each row gets a rule above it, and each cell is drawn in a rectangle that stops 10 units
        ' short of the next column. A row is 28 units high.
        For i = 0 To grd.RowCount - 1
            gr.DrawLine(pen, a_cellsleft(0) - 5, currentY, a_cellsleft(6), currentY)
            With grd.Rows.Item(i)
                r.X = a_cellsleft(0)
                ' In the portrait example this is 175 - 10 - 30 = 135.
                r.Width = a_cellsleft(1) - 10 - a_cellsleft(0)
                gr.DrawString(CStr(.Cells("name").Value), fntParam, Brushes.Black, r)
                If print_temperature Then
                    r.X = a_cellsleft(1)
                    r.Width = a_cellsleft(2) - 10 - a_cellsleft(1)
                    gr.DrawString(CStr(.Cells("Tmax").Value), fntParam, Brushes.Black, r)
                End If
                r.X = a_cellsleft(2)
                r.Width = a_cellsleft(3) - 10 - a_cellsleft(2)
                gr.DrawString(CStr(.Cells("Ften").Value), fntParam, Brushes.Black, r)
                r.X = a_cellsleft(3)
                r.Width = a_cellsleft(4) - 10 - a_cellsleft(3)
                gr.DrawString(CStr(.Cells("Fcom").Value), fntParam, Brushes.Black, r)
                r.X = a_cellsleft(4)
                r.Width = a_cellsleft(5) - 10 - a_cellsleft(4)
                gr.DrawString(CStr(.Cells("Vmax").Value), fntParam, Brushes.Black, r)
                r.X = a_cellsleft(5)
                r.Width = a_cellsleft(6) - 10 - a_cellsleft(5)
                gr.DrawString(CStr(.Cells("date").Value), fntParam, Brushes.Black, r)

                r.Y = r.Y + (offset_y * 2)
                currentY = currentY + (offset_y * 2)
            End With
        Next i
        ' The closing rule goes under the last row. The vertical separators run from POS_TABLAS
        ' down to it, 5 units left of each column start.
        gr.DrawLine(pen, a_cellsleft(0) - 5, currentY, a_cellsleft(6), currentY)

        If print_temperature Then
            gr.DrawLine(pen, a_cellsleft(1) - 5, POS_TABLAS, a_cellsleft(1) - 5, currentY)
        End If
        gr.DrawLine(pen, a_cellsleft(2) - 5, POS_TABLAS, a_cellsleft(2) - 5, currentY)
        gr.DrawLine(pen, a_cellsleft(3) - 5, POS_TABLAS, a_cellsleft(3) - 5, currentY)
        gr.DrawLine(pen, a_cellsleft(4) - 5, POS_TABLAS, a_cellsleft(4) - 5, currentY)
        gr.DrawLine(pen, a_cellsleft(5) - 5, POS_TABLAS, a_cellsleft(5) - 5, currentY)
        ' Leaves one empty row between the table and the chart.
        currentY = currentY + offset_y

    End Sub
    ''' <summary>
    ''' Header for grid row i: the title and name box end at LeftCol2, the name, date and notes go
    ''' at the left, and a values table sits at the right with columns ending every xWidth units
    ''' left of LeftCol2. An empty grid draws nothing.
    ''' </summary>
    Private Sub TablaValores_Detail(ByVal i As Integer)
        Dim fntParam As Font
        Dim fntValue As Font
        Dim grd As DataGridView
        Dim multi As String
        Dim pen As Pen
        Dim offset_y, pos_y As Integer
        Dim xWidth As Integer

        Dim spring_offset, spring_slope, tmax, vmax, ften, fcom As String
        Dim format As StringFormat
        fntParam = New Font("Times", 8.25, FontStyle.Regular)
        fntValue = New Font("Times", 8.25, FontStyle.Bold)
        pen = New Pen(System.Drawing.Color.Black)
        offset_y = 14
        format = New StringFormat
        xWidth = 80

        format.Alignment = StringAlignment.Far
        grd = frmMain.DefInstance.grd


        If grd.RowCount < 1 Then Exit Sub


        currentY = offset_y
        ' The box spans five columns of 80; with LeftCol2 at 930 it runs from 530 to 930.
        gr.DrawString(msg(37), fntValue, Brushes.Black, LeftCol2 - (xWidth * 5), currentY)
        currentY += offset_y
        gr.DrawString(dyno_name, fntParam, Brushes.Black, LeftCol2 - (xWidth * 5), currentY)
        gr.DrawRectangle(pen, LeftCol2 - (xWidth * 5), currentY, xWidth * 5, offset_y)


        currentY = POS_TABLAS


        gr.DrawString("TEST DATA", fntValue, Brushes.Black, LeftCol1 + 0, currentY)
        ' currentY is an Integer, so 1.5 * 14 adds 21.
        currentY += 1.5 * offset_y
        gr.DrawString("Name", fntValue, Brushes.Black, LeftCol1 + 0, currentY)
        gr.DrawString(CStr(grd.Rows(i).Cells("name").Value), fntParam, Brushes.Black, LeftCol1 + xWidth, currentY)
        currentY = currentY + offset_y
        gr.DrawString("Date", fntValue, Brushes.Black, LeftCol1 + 0, currentY)
        gr.DrawString(CStr(grd.Rows(i).Cells("date").Value), fntParam, Brushes.Black, LeftCol1 + xWidth, currentY)
        currentY = currentY + offset_y
        gr.DrawString("Notes", fntValue, Brushes.Black, LeftCol1 + 0, currentY)
        gr.DrawString(CStr(grd.Rows(i).Cells("coment").Value), fntParam, Brushes.Black, LeftCol1 + xWidth, currentY)
        currentY = currentY + offset_y

        ' pos_y keeps the bottom of the left block, because the right table starts again at
        ' POS_TABLAS beside it.
        pos_y = currentY

        currentY = POS_TABLAS
        format.Alignment = StringAlignment.Far
        ' Headings are right-aligned to their column edges: Max speed ends 320 units left of
        ' LeftCol2 and Spring ends at LeftCol2.
        gr.DrawString("Max speed", fntValue, Brushes.Black, LeftCol2 - (xWidth * 4), currentY, format)
        gr.DrawString("Compression", fntValue, Brushes.Black, LeftCol2 - (xWidth * 3), currentY, format)
        gr.DrawString("Recoil", fntValue, Brushes.Black, LeftCol2 - (xWidth * 2), currentY, format)
        gr.DrawString("Temp", fntValue, Brushes.Black, LeftCol2 - xWidth, currentY, format)
        gr.DrawString("Spring", fntValue, Brushes.Black, LeftCol2, currentY, format)
        currentY = currentY + offset_y
        gr.DrawString("[" & str_pos & "]", fntValue, Brushes.Black, LeftCol2 - (xWidth * 2), currentY, format)
        gr.DrawString("Offset", fntValue, Brushes.Black, LeftCol2, currentY, format)
        currentY = currentY + offset_y

        ' vmax, ften and fcom go under the headings Max speed, Recoil and Compression.
        vmax = CStr(grd.Rows(i).Cells("vmax").Value)
        ften = CStr(grd.Rows(i).Cells("Ften").Value)
        fcom = CStr(grd.Rows(i).Cells("Fcom").Value)
        tmax = CStr(grd.Rows(i).Cells("tmax").Value)
        spring_offset = CStr(grd.Rows(i).Cells("spring_offset").Value)
        spring_slope = CStr(grd.Rows(i).Cells("spring_slope").Value)


        multi = CStr(grd.Rows(i).Cells("multi").Value)

        ' The rightmost column holds the spring offset, the word Slope and the slope on three
        ' rows, with boxes 70 wide ending at LeftCol2 around the two values.
        gr.DrawString(spring_offset, fntValue, Brushes.Black, LeftCol2, currentY, format)

        gr.DrawRectangle(pen, LeftCol2 - xWidth + 10, currentY, xWidth - 10, offset_y)
        gr.DrawString("Slope", fntValue, Brushes.Black, LeftCol2, currentY + offset_y, format)
        gr.DrawRectangle(pen, LeftCol2 - xWidth + 10, currentY + (2 * offset_y), xWidth - 10, offset_y)
        gr.DrawString(spring_slope, fntValue, Brushes.Black, LeftCol2, currentY + (offset_y * 2), format)
        ' Each cell holds a list separated by ";". One pass prints one entry per column. The
        ' number of passes follows the multi column and stops once multi contains no ";".
        Do
            ' Each value is right-aligned to its column edge and its box covers the 70 units
            ' ending at that edge, leaving 10 units before the previous column.
            gr.DrawString(parse(vmax, ";"), fntParam, Brushes.Black, LeftCol2 - (xWidth * 4), currentY, format)
            gr.DrawRectangle(pen, (LeftCol2 - (xWidth * 5)) + 10, currentY, xWidth - 10, offset_y)
            gr.DrawString(parse(fcom, ";"), fntParam, Brushes.Black, LeftCol2 - (xWidth * 3), currentY, format)
            gr.DrawRectangle(pen, LeftCol2 - (xWidth * 4) + 10, currentY, xWidth - 10, offset_y)
            gr.DrawString(parse(ften, ";"), fntParam, Brushes.Black, LeftCol2 - (xWidth * 2), currentY, format)
            gr.DrawRectangle(pen, LeftCol2 - (xWidth * 3) + 10, currentY, xWidth - 10, offset_y)
            gr.DrawString(parse(tmax, ";"), fntParam, Brushes.Black, LeftCol2 - xWidth, currentY, format)
            gr.DrawRectangle(pen, LeftCol2 - (xWidth * 2) + 10, currentY, xWidth - 10, offset_y)
            parse(multi, ";")
            currentY = currentY + offset_y
        Loop Until InStr(multi, ";") = 0
        ' One empty row below the values.
        currentY = currentY + offset_y

        ' assure correct position
        If currentY < pos_y Then
            currentY = pos_y
        Else
            pos_y = currentY
        End If
    End Sub
    Private Sub ppv_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ppv.DoubleClick
        If derecho Then
            ActualizaZoom(0.5!)
        Else
            ActualizaZoom(2.0!)
        End If
    End Sub
    ''' <summary>
    ''' Records the button that ppv_DoubleClick uses to choose the zoom direction.
    ''' </summary>
    Private Sub ppv_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ppv.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            derecho = True
        Else
            derecho = False
        End If
    End Sub
    Private Sub ppv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ppv.KeyDown
    End Sub

    Private Sub cmdImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImprimir.Click

        ' Printing goes ahead only when the print dialog returns OK.
        If Not dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then Exit Sub
        imprimir()
    End Sub
    ''' <summary>
    ''' Applies the orientation again and prints through a StandardPrintController, which shows no
    ''' progress dialog. Errors from either step are shown; an orientation error stops before
    ''' printing.
    ''' </summary>
    Sub imprimir()
        On Error Resume Next
        Orientacion()
        If Err.Number Then
            MsgBox(Err.Description, MsgBoxStyle.OKOnly + MsgBoxStyle.Critical)
            Exit Sub
        End If
        ppv.Document = doc
        ' Mono's preview leaves its preview controller on the document; print to the printer.
        doc.PrintController = New System.Drawing.Printing.StandardPrintController
        ppv.Document.Print()
        ' A printer that fails is told, as a failed orientation is above.
        If Err.Number Then MsgBox(Err.Description, MsgBoxStyle.OKOnly + MsgBoxStyle.Critical)

    End Sub


    Private Sub cmdZoomMenos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZoomMenos.Click
        ActualizaZoom(0.5!)
    End Sub
    Private Sub cmdZoomMas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZoomMas.Click
        ActualizaZoom(2.0!)
    End Sub
    ''' <summary>
    ''' Multiplies the zoom, then clamps it to 0.1 to 10. For example, 8 times 2 gives 16, kept at
    ''' 10 (1000%); 0.125 times 0.5 gives 0.0625, raised to 0.1.
    ''' </summary>
    Private Sub ActualizaZoom(ByVal factor As Single)
        ppv.Zoom = ppv.Zoom * factor
        If ppv.Zoom < 0.1 Then ppv.Zoom = 0.1
        If ppv.Zoom > 10 Then ppv.Zoom = 10
        Me.lblZoom.Text = myFormat(ppv.Zoom * 100, 1) & "%"
    End Sub
    Private Sub ppv_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ppv.MouseMove
    End Sub
    Private Sub ppv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ppv.KeyPress
        ' Asc gives the character's code, so on this path 107 and 109 match the characters k and
        ' m, and 27 matches Esc.
        Teclas(Asc(e.KeyChar))
    End Sub

    Private Sub Teclas(ByVal keycode As Integer)
        Select Case keycode
            Case 107 ' keypad +
                ActualizaZoom(2.0!)
            Case 109 ' keypad -
                ActualizaZoom(0.5!)
            Case 27 'Esc
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' 1 - apaisado switches between 0 and 1. The button is hidden on load.
    ''' </summary>
    Private Sub cmdLandscape_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLandscape.Click
        On Error Resume Next
        apaisado = 1 - apaisado
        Orientacion()
        ' Clearing and then setting Document again makes the preview lay out the pages anew with
        ' the new orientation.
        ppv.Document = Nothing
        ppv.Document = doc
        ppv.Show()
        If Err.Number Then
            MsgBox(Err.Description, MsgBoxStyle.OKOnly + MsgBoxStyle.Critical)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Set on the first Activated or Shown, so later activations do not rebuild the preview.
    ''' </summary>
    Dim docAttached As Boolean


    Private Sub frmImpresora_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated, MyBase.Shown
        ' The document is attached only on the first activation, or on showing, since without a
        ' window manager no Activated is raised. Attaching it builds the preview, and the factor 1
        ' call just fills in the zoom label.
        If docAttached Then Exit Sub
        docAttached = True
        ppv.Document = doc
        ActualizaZoom(1.0!)
    End Sub

    Private Sub cmdPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrev.Click
        ' StartPage is kept at 0 or above.
        If ppv.StartPage > 0 Then
            ppv.StartPage -= 1
        End If
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        ppv.StartPage += 1
    End Sub

End Class
