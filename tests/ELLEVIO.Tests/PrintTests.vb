Imports System.Drawing
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.PowerPacks

Public Class PrintTests

    Public Sub New()
        Program.Reset()
    End Sub

    ''' <summary>Renders the document of an open print preview as the preview does, then closes
    ''' the preview; gives back the pages, and the settings of each page into printed.</summary>
    Private Function PreviewPages(ByVal f As Form, Optional ByVal printed As List(Of PrintPageEventArgs) = Nothing) As PreviewPageInfo()
        Dim doc = If(TryCast(f, PrintPreviewDialog)?.Document, Printing.PrintDoc)
        Dim preview As New PreviewPrintController()
        Dim record As PrintPageEventHandler = Sub(s, e) printed?.Add(e)
        Dim controller = doc.PrintController
        doc.PrintController = preview
        AddHandler doc.PrintPage, record
        ' Without a printer Print throws: no pages then, and the preview is closed all the same.
        Try
            doc.Print()
        Catch
        Finally
            RemoveHandler doc.PrintPage, record
            doc.PrintController = controller
            f.Close()
        End Try
        Return preview.GetPreviewPageInfo()
    End Function

    ''' <summary>The dialog opened last: a dialog opened from another is handled, not its caller.</summary>
    Private Function Topmost() As Form
        Return Application.OpenForms.Cast(Of Form).Last(Function(x) x.Modal AndAlso x.Visible)
    End Function

    ''' <summary>The smallest rectangle holding every non-white pixel of a page image.</summary>
    Private Function Inked(ByVal page As Bitmap) As Rectangle
        Dim left = page.Width, top = page.Height, right = 0, bottom = 0
        For y = 0 To page.Height - 1
            For x = 0 To page.Width - 1
                If page.GetPixel(x, y).ToArgb() <> Color.White.ToArgb() Then
                    left = Math.Min(left, x) : top = Math.Min(top, y) : right = Math.Max(right, x) : bottom = Math.Max(bottom, y)
                End If
            Next
        Next
        Return Rectangle.FromLTRB(left, top, right + 1, bottom + 1)
    End Function

    ''' <summary>The horizontal lines a page image has across the pixel column x.</summary>
    Private Function LinesAcross(ByVal page As Bitmap, ByVal x As Integer) As Integer
        Dim lines = 0, dark = False
        For y = 0 To page.Height - 1
            Dim nowDark = page.GetPixel(x, y).GetBrightness() < 0.5
            If nowDark AndAlso Not dark Then lines += 1
            dark = nowDark
        Next
        Return lines
    End Function

    ''' <summary>Renders the document as PreviewPages does; gives back the cells of grids whose text
    ''' the print took, as "grid row:column" in the order printed, and the number of pages.</summary>
    Private Function CellsPrinted(ByVal f As Form, ByRef pages As Integer, ByVal ParamArray grids() As DataGridView) As List(Of String)
        Dim cells As New List(Of String)
        Dim record As DataGridViewCellFormattingEventHandler = Sub(s, e) cells.Add(CType(s, Control).Name & " " & e.RowIndex & ":" & e.ColumnIndex)
        ' Only while the job runs: the grids on screen take the same texts to paint themselves.
        Dim watch As PrintEventHandler = Sub(s, e) Array.ForEach(grids, Sub(g) AddHandler g.CellFormatting, record)
        Dim unwatch As PrintEventHandler = Sub(s, e) Array.ForEach(grids, Sub(g) RemoveHandler g.CellFormatting, record)
        AddHandler Printing.PrintDoc.BeginPrint, watch
        AddHandler Printing.PrintDoc.EndPrint, unwatch
        Try
            pages = PreviewPages(f).Length
        Finally
            RemoveHandler Printing.PrintDoc.BeginPrint, watch
            RemoveHandler Printing.PrintDoc.EndPrint, unwatch
        End Try
        Return cells
    End Function

    ''' <summary>The cells of grids shown and holding a value, as CellsPrinted gives them.</summary>
    Private Function CellsWithValues(ByVal ParamArray grids() As DataGridView) As List(Of String)
        Return (From g In grids, r In g.Rows.Cast(Of DataGridViewRow), c In r.Cells.Cast(Of DataGridViewCell)
                Where c.Visible AndAlso c.Value IsNot Nothing AndAlso Not IsDBNull(c.Value)
                Select g.Name & " " & c.RowIndex & ":" & c.ColumnIndex).ToList()
    End Function

    ''' <summary>Customers named name1..nameN, each with an open invoice of 100 times its number
    ''' dated today, so that the AR Aging filtered by name has a row for each; their name.</summary>
    Private Function NewCustomers(ByVal count As Integer) As String
        Dim name = "PrintCust" & Guid.NewGuid().ToString("N").Substring(0, 6)
        For i = 1 To count
            Dim id = Data.NewAccount(name & i, "1010001", "Customer")
            Data.Execute("insert into SI (Trans_ID, SI_Date, CustomerAcc_ID, Total, AmtPaid) values (?, ?, ?, ?, 0)", name & i, Today.ToString("yyyy-MM-dd 00:00:00"), id, CStr(100 * i))
        Next
        Return name
    End Function

    ''' <summary>AR Aging opened from the main window and run, with name in its customer box (left
    ''' empty when name is Nothing).</summary>
    Private Function RunARAging(ByVal name As String) As ARAging_Frm
        Program.Main.ARAging_Btm.PerformClick()
        Dim report = Global.ELLEVIO.My.MyProject.Forms.ARAging_Frm
        If name IsNot Nothing Then report.Customer_Txt.Text = name
        report.Run_Btm.PerformClick()
        Return report
    End Function

    <Fact>
    Public Sub ReportFormsOpenWithTheirLines()
        Program.Start()
        For Each button In Ui.Run(Function() New ToolStripItem() {Program.Main.ARAging_Btm, Program.Main.MonthlyResults_Btm, Program.Main.SalesAnalysis_Btm})
            Dim drawn = Ui.Run(Function()
                                   button.PerformClick()
                                   Dim form = Program.Main.ActiveMdiChild
                                   Dim found As ShapeContainer = Nothing
                                   Dim walk As Action(Of Control) = Sub(c)
                                                                        If TypeOf c Is ShapeContainer AndAlso c.Visible Then found = c
                                                                        For Each child As Control In c.Controls : walk(child) : Next
                                                                    End Sub
                                   walk(form)
                                   Dim line = found.Shapes.OfType(Of LineShape).First()
                                   Dim image As New Bitmap(found.Width, found.Height)
                                   found.DrawToBitmap(image, New Rectangle(0, 0, found.Width, found.Height))
                                   form.Close()
                                   Return form.Name & ": " & (image.GetPixel((line.X1 + line.X2) \ 2, (line.Y1 + line.Y2) \ 2).ToArgb() = line.BorderColor.ToArgb())
                               End Function)
            Assert.EndsWith(": True", drawn)
        Next
    End Sub

    <Fact>
    Public Sub SnapshotPreviewsTheEntryFormsImage()
        Program.Start()
        Dim pages As PreviewPageInfo() = Nothing
        Ui.OnDialog = Function(f)
                          If TypeOf f IsNot PrintPreviewDialog Then Return False
                          pages = PreviewPages(f)
                          Return Not f.Visible
                      End Function
        Dim size = Ui.Run(Function()
                              Program.Main.JE_Btm.PerformClick()
                              Program.Main.Snapshot_Btm.PerformClick()
                              Dim entry = Program.Main.ActiveMdiChild
                              entry.Close()
                              Return entry.Size
                          End Function)
        ' The image of the whole window, shrunk to fit inside the Snapshot's margins (25/100 in).
        Dim image = Inked(pages(0).Image)
        Assert.Equal(New Point(25, 25), image.Location)
        Assert.Equal(size.Width / size.Height, image.Width / image.Height, 2)
    End Sub

    <Fact>
    Public Sub ReportPrintPreviewHasTheRowsOnItsPages()
        Program.Start()
        Dim name = NewCustomers(3)
        Dim pages As PreviewPageInfo() = Nothing
        Ui.OnDialog = Function(f)
                          If TypeOf f IsNot PrintPreviewDialog Then Return False
                          pages = PreviewPages(f)
                          Return Not f.Visible
                      End Function
        Dim rows = Ui.Run(Function()
                              Dim report = RunARAging(name)
                              report.PrintPreview_Btm.PerformClick()
                              Dim count = report.DG_Report.RowCount
                              report.Close()
                              Return count
                          End Function)
        ' Three customers and the totals row, each ruled across the left margin under the header.
        Assert.Equal(4, rows)
        Assert.Single(pages)
        Assert.True(LinesAcross(pages(0).Image, 26) >= rows + 2)
    End Sub

    <Fact>
    Public Sub PrintAfterPreviewSendsTheReportToTheFilePrinter()
        Program.Start()
        Dim folder = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim before = If(IO.Directory.Exists(folder), IO.Directory.GetFiles(folder).Length, 0)
        Ui.OnDialog = Function(f)
                          If TypeOf f Is PrintPreviewDialog Then
                              ' Closed on the tick after it has drawn its pages.
                              If f.Tag IsNot Nothing Then f.Close() Else f.Tag = "drawn"
                          ElseIf f.AcceptButton IsNot Nothing Then
                              f.AcceptButton.PerformClick()
                              Return True
                          End If
                          Return False
                      End Function
        Ui.Run(Sub()
                   Dim report = RunARAging(Nothing)
                   report.PrintPreview_Btm.PerformClick()
                   report.Print_Btm.PerformClick()
                   report.Close()
               End Sub)
        ' The PDF printer (cups-pdf) writes the job into the user's PDF folder.
        Dim until = Now.AddSeconds(30)
        Do Until (IO.Directory.Exists(folder) AndAlso IO.Directory.GetFiles(folder).Length > before) OrElse Now > until
            Threading.Thread.Sleep(500)
        Loop
        Assert.True(IO.Directory.GetFiles(folder).Length > before)
    End Sub

    <Fact>
    Public Sub FilePrintOfAJournalEntryPrintsWhatItsPreviewShows()
        Program.Start()
        Data.OpenCalendarYear()
        EntryFormTests.SaveJournal(Ui.Run(Function() GlobalSubs.GetAccount("6010001")), Ui.Run(Function() GlobalSubs.GetAccount("1020001")), "42")
        ' The page that OK in the print dialog would print (the dialog is closed unprinted), then the
        ' preview's; without the time and page number, which differ from one rendering to the next.
        Dim pages As New List(Of String)
        Ui.OnDialog = Function(f)
                          Dim png As New IO.MemoryStream()
                          PreviewPages(f)(0).Image.Save(png, Imaging.ImageFormat.Png)
                          pages.Add(Convert.ToBase64String(png.ToArray()))
                          Return False
                      End Function
        Try
            Ui.Run(Sub()
                       Printing.AndTime = 0 : Printing.PageNoHeader = 0
                       Program.Main.Print_Tsm.PerformClick()
                       Program.Main.PrintPreview_Tsm.PerformClick()
                   End Sub)
        Finally
            Ui.Run(Sub()
                       Printing.AndTime = 1 : Printing.PageNoHeader = 2
                   End Sub)
        End Try
        Assert.Equal(2, pages.Count)
        Assert.True(pages(0) = pages(1))
    End Sub

    ''' <summary>A report longer than a page: the row that does not fit at the foot of a page heads
    ''' the next one, so that every row is printed, and once.</summary>
    <Fact>
    Public Sub ReportOverPagesPrintsEachRowOnce()
        Program.Start()
        Dim name = NewCustomers(40)
        Dim pages = 0
        Dim printed As List(Of String) = Nothing
        Ui.OnDialog = Function(f)
                          printed = CellsPrinted(f, pages, Global.ELLEVIO.My.MyProject.Forms.ARAging_Frm.DG_Report)
                          Return True
                      End Function
        Dim cells = Ui.Run(Function()
                               Dim report = RunARAging(name)
                               report.Print_Btm.PerformClick()
                               Dim shown = CellsWithValues(report.DG_Report)
                               report.Close()
                               Return shown
                           End Function)
        Assert.True(pages >= 2)
        Assert.Equal(cells, printed)
    End Sub

    ''' <summary>A guided entry printed with one debit line more each time, so that its credit lines
    ''' come at the foot of the first page, go on to the second, then start it: each line of either
    ''' side is printed once, all its cells.</summary>
    <Fact>
    Public Sub GuidedEntryOverPagesPrintsEachLineOnce()
        Program.Start()
        Data.OpenCalendarYear()
        Dim lines = 0
        Dim expected As New List(Of String), printed As New List(Of String)
        Ui.OnDialog = Function(f)
                          Dim ge = Global.ELLEVIO.My.MyProject.Forms.GE_Frm
                          printed.AddRange(CellsPrinted(f, 0, ge.Dr_Entry, ge.Cr_Entry).Select(Function(c) lines & " debit lines, " & c))
                          Return False
                      End Function
        Ui.Run(Sub()
                   Dim ge = EntryFormTests.OpenNew(Of GE_Frm)(Function(h) h.Entries_Btm, Function(h) h.Button4)
                   ge.TransDesc_Txt.Text = "Printed over pages"
                   For i = 1 To 3
                       Dim r = ge.Cr_Entry.Rows.Add()
                       ge.Cr_Entry(0, r).Value = "Cash on Hand" : ge.Cr_Entry(1, r).Value = "1020001" : ge.Cr_Entry(2, r).Value = "Cr"
                       ge.Cr_Entry(3, r).Value = CDec(i) : ge.Cr_Entry(4, r).Value = "credit " & i
                   Next
                   ' About 25 debit lines fill the first page; from 20 to 34 the credit side comes
                   ' under them, goes on to the next page, then starts it.
                   For lines = 1 To 34
                       Dim r = ge.Dr_Entry.Rows.Add()
                       ge.Dr_Entry(0, r).Value = "General Expenses" : ge.Dr_Entry(1, r).Value = "6010001" : ge.Dr_Entry(2, r).Value = "Dr"
                       ge.Dr_Entry(3, r).Value = CDec(lines) : ge.Dr_Entry(4, r).Value = "debit " & lines : ge.Dr_Entry(6, r).Value = CDec(lines)
                       If lines >= 20 Then
                           expected.AddRange(CellsWithValues(ge.Dr_Entry, ge.Cr_Entry).Select(Function(c) lines & " debit lines, " & c))
                           ge.Print_Btm.PerformClick()
                       End If
                   Next
                   EntryFormTests.Press(ge.Cancel_Btm, DialogResult.Yes)
               End Sub)
        Assert.Equal(expected, printed)
    End Sub

    ''' <summary>Printed from the preview window once the preview has drawn its pages, the job
    ''' numbers its pages from 1 again.</summary>
    <Fact>
    Public Sub PrintFromThePreviewNumbersItsPagesFromOne()
        Program.Start()
        Dim name = NewCustomers(1)
        Dim numbers As New List(Of Integer)
        Dim number As PrintPageEventHandler = Sub(s, e) numbers.Add(Printing.PageNo)
        Ui.OnDialog = Function(f)
                          ' Its pages are drawn by the next tick; its print button prints its document again, as PreviewPages does.
                          If f.Tag Is Nothing Then f.Tag = "drawn" : Return False
                          AddHandler Printing.PrintDoc.PrintPage, number
                          Try
                              PreviewPages(f)
                          Finally
                              RemoveHandler Printing.PrintDoc.PrintPage, number
                          End Try
                          Return True
                      End Function
        Ui.Run(Sub()
                   Dim report = RunARAging(name)
                   report.PrintPreview_Btm.PerformClick()
                   report.Close()
               End Sub)
        Assert.NotEmpty(numbers)
        Assert.Equal(Enumerable.Range(1, numbers.Count), numbers)
    End Sub

    <Fact>
    Public Sub PageSetupMarginsAndOrientationTurnThePreviewPage()
        Program.Start()
        Dim printed As New List(Of PrintPageEventArgs)
        Ui.OnDialog = Function(dialog)
                          Dim f = Topmost()
                          If TypeOf f Is PageSetup_Frm AndAlso f.Tag Is Nothing Then
                              f.Tag = "set"
                              With CType(f, PageSetup_Frm)
                                  .TopMargin_Nud.Value = 1
                                  .LeftMargin_Nud.Value = 1.5D
                                  .Landscape_Rbt.Checked = True
                                  .BeginInvoke(Sub() .PrintPreview_Btm.PerformClick())
                              End With
                          ElseIf TypeOf f Is PrintPreviewDialog Then
                              PreviewPages(f, printed)
                              Return Not f.Visible
                          End If
                          Return False
                      End Function
        Try
            Ui.Run(Sub()
                       Dim report = RunARAging(Nothing)
                       report.PageSetup_Btm.PerformClick()
                       report.Close()
                   End Sub)
        Finally
            Ui.Run(Sub()
                       Printing.TopMargin = 0.5 : Printing.LeftMargin = 0.25 : Printing.Landscape = False
                   End Sub)
        End Try
        Dim page = printed(0)
        Assert.True(page.PageSettings.Landscape)
        Assert.Equal(New Point(150, 100), page.MarginBounds.Location)
        Assert.True(page.MarginBounds.Width > page.MarginBounds.Height)
    End Sub

End Class
