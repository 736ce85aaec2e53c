Imports System.IO
Imports NPOI.SS.UserModel
Imports ELLEVIO.My

''' <summary>The spreadsheet jobs, driven through the forms' own buttons: a report grid to a
''' workbook, a saved sales invoice to .xls and PDF, and the entry upload file shown, filled and
''' imported. Workbooks the program shows are written to the temp folder.</summary>
Public Class ExcelTests

    Public Sub New()
        Program.Reset()
    End Sub

    ''' <summary>An open year, a company name, a 10% tax rate, and the templates where CopySysFiles
    ''' puts them (it copies from the start-up folder, which is the test runner's here).</summary>
    Private Shared Sub Prepare()
        Program.Start()
        Data.OpenCalendarYear()
        Data.Execute("update InitialSettings set CompanyName = 'Ellevio Test Co' where CompanyName is null or CompanyName = ''")
        Data.Execute("update InitialSettings set TaxRate = 10")
        Ui.Run(Sub() InitialSettings.GetInitialSettings())
        Dim local = Ui.Run(Function() GlobalSubs.LocalFolderPath)
        For Each f In Directory.GetFiles(Path.GetDirectoryName(GetType(ExcelTests).Assembly.Location), "*.xls")
            If Not File.Exists(Path.Combine(local, Path.GetFileName(f))) Then File.Copy(f, Path.Combine(local, Path.GetFileName(f)))
        Next
    End Sub

    ''' <summary>Enters and saves, on the invoice form, an invoice to a new customer with lines
    ''' "Item tag n" of 2 at 5.00, numbered INV-tag, with the option to save documents in a folder of the test's own;
    ''' returns tag and that folder. The form then shows the saved invoice.</summary>
    Private Shared Function SaveInvoice(ByVal lines As Integer) As String()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim acc = Data.NewAccount("Cust " & tag, "1010001", "Customer")
        Data.Execute("insert into Customers_Details (Acc_ID, Customer_ID, CustCompanyName, CustStreet, CustCity, CustZipCode, CustPhoneNo) values (?, ?, ?, '1 Main St', 'Springfield', '12345', '555-0100')", acc, "C" & tag, "Company " & tag)
        Dim folder = Path.Combine(Path.GetTempPath(), "si-" & tag)
        Directory.CreateDirectory(folder)
        Ui.Run(Sub()
                   Settings.SaveSettings(GlobalSubs.Username, "SIFolder", False, folder, 0, 0)
                   Settings.SaveSettings(GlobalSubs.Username, "SaveInSIFolder", True, "", 0, 0)
                   Settings.GetSettings()
                   MyProject.Forms.Main_Frm.SI_Btm2.PerformClick()
                   Dim si = MyProject.Forms.SI_Frm
                   si.New_Btm.PerformClick()
                   si.Customer_Cbx.SelectedIndex = si.Customer_Cbx.Items.IndexOf("Cust " & tag)
                   si.InvoiceNo_Txt.Text = "INV-" & tag
                   For i = 0 To lines - 1
                       TypeCell(si.DG_Entry, 0, i, "2")
                       TypeCell(si.DG_Entry, 2, i, "5")
                       TypeCell(si.DG_Entry, 1, i, "Item " & tag & " " & (i + 1))
                   Next
                   si.Validate_Btm.PerformClick()
                   si.Save_Btm.PerformClick()
               End Sub)
        Return {tag, folder}
    End Function

    ''' <summary>Runs a job and returns the one workbook it shows whose name starts with prefix.</summary>
    Private Shared Function Shown(ByVal prefix As String, ByVal job As Action) As ISheet
        Dim before = Directory.GetFiles(Path.GetTempPath(), prefix & "*.xls")
        Ui.Run(job)
        Return Sheet(Directory.GetFiles(Path.GetTempPath(), prefix & "*.xls").Except(before).Single())
    End Function

    Private Shared Function Sheet(ByVal file As String) As ISheet
        Using fs = IO.File.OpenRead(file)
            Return WorkbookFactory.Create(fs).GetSheetAt(0)
        End Using
    End Function

    ''' <summary>The cell's value as Excel reads it (number or text), Nothing when empty.</summary>
    Private Shared Function Cell(ByVal sh As ISheet, ByVal r As Integer, ByVal c As Integer) As Object
        Dim x = sh.GetRow(r - 1)?.GetCell(c - 1)
        If x Is Nothing OrElse x.CellType = CellType.Blank Then Return Nothing
        If x.CellType = CellType.Numeric Then Return x.NumericCellValue
        Return x.StringCellValue
    End Function

    ''' <summary>Answers the next file dialog (Mono's is a form) as a user does: the file's path in
    ''' "File name", then Open. It waits two seconds first: Mono's dialog deadlocks when Open is
    ''' clicked while it still makes the thumbnails of the folder's pictures.</summary>
    Private Shared Sub PickFile(ByVal file As String)
        Dim seen As Date = Nothing
        Ui.OnDialog = Function(d)
                          Dim name = d.Controls.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                          If name Is Nothing Then Return False
                          If seen = Nothing Then seen = Now
                          If Now < seen.AddSeconds(2) Then Return False
                          name.Text = file
                          d.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                          Return True
                      End Function
    End Sub

    <Fact>
    Public Sub ReportGridExportedGivesAWorkbookOfItsHeadersAndRows()
        Prepare()
        SaveInvoice(1)
        Dim sh = Shown("Book", Sub()
                                   MyProject.Forms.Main_Frm.ARAging_Btm.PerformClick()
                                   MyProject.Forms.ARAging_Frm.Run_Btm.PerformClick()
                                   MyProject.Forms.ARAging_Frm.ExportToExcel_Btm.PerformClick()
                               End Sub)
        ' Row 1 holds the visible columns' headers, then one row a grid row, as the grid shows them.
        Dim grid = Ui.Run(Function()
                              Dim g = MyProject.Forms.ARAging_Frm.DG_Report
                              Dim cols = g.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).ToList()
                              Dim rows As New List(Of String()) From {cols.Select(Function(c) c.HeaderText).ToArray()}
                              For Each row As DataGridViewRow In g.Rows
                                  rows.Add(cols.Select(Function(c) If(row.Cells(c.Index).Value Is Nothing, "", row.Cells(c.Index).FormattedValue.ToString())).ToArray())
                              Next
                              Return rows
                          End Function)
        Assert.True(grid.Count > 2)
        For r = 1 To grid.Count
            Dim sheetRow = r
            Assert.Equal(grid(r - 1), grid(r - 1).Select(Function(x, c) CStr(If(Cell(sh, sheetRow, c + 1), ""))).ToArray())
        Next
    End Sub

    <Fact>
    Public Sub SavedInvoiceExportedToExcelAndPdfHoldsTheInvoice()
        Prepare()
        Dim saved = SaveInvoice(2)
        Dim tag = saved(0)
        Dim si = Ui.Run(Function() MyProject.Forms.SI_Frm)
        Ui.Run(Sub()
                   si.ExportToExcel_Btm.PerformClick()
                   si.ExportToPdf_Btm.PerformClick()
               End Sub)
        Dim shown = Ui.Run(Function() {si.TransID_Txt.Text, si.InvoiceNo_Txt.Text, si.Subtotal_Lbl.Text, si.Tax_Txt.Text, si.Total_Lbl.Text, InitialSettings.CompanyName})
        Dim sh = Sheet(Path.Combine(saved(1), "Invoice - " & shown(0) & ".xls"))
        Assert.Equal({shown(5), "Company " & tag, shown(1)}, {Cell(sh, 3, 1), Cell(sh, 9, 2), Cell(sh, 4, 6)})
        Assert.Equal({"2", "Item " & tag & " 2", "5", "10"}, {CStr(Cell(sh, 19, 1)), CStr(Cell(sh, 19, 2)), CStr(Cell(sh, 19, 5)), CStr(Cell(sh, 19, 6))})
        Assert.Equal({shown(2), shown(3), shown(4)}, {Cell(sh, 39, 6), Cell(sh, 40, 6), Cell(sh, 41, 6)})
        Using pdf = UglyToad.PdfPig.PdfDocument.Open(Path.Combine(saved(1), "Invoice - " & shown(0) & ".pdf"))
            Dim text = String.Join(" ", pdf.GetPages().SelectMany(Function(p) p.GetWords()).Select(Function(w) w.Text))
            For Each s In {shown(5), "Company " & tag, shown(1), "Item " & tag & " 1", "Item " & tag & " 2", "20.00", "22.00"}
                Assert.Contains(s, text)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub MoreLinesThanTemplateRowsInsertRowsAndKeepTheTotalsBelow()
        Prepare()
        Dim saved = SaveInvoice(23)
        Dim si = Ui.Run(Function() MyProject.Forms.SI_Frm)
        Ui.Run(Sub() si.ExportToExcel_Btm.PerformClick())
        Dim sh = Sheet(Path.Combine(saved(1), "Invoice - " & Ui.Run(Function() si.TransID_Txt.Text) & ".xls"))
        ' The template holds 21 line rows (18 to 38) and the totals' labels in rows 39 to 41.
        Assert.Equal({"Item " & saved(0) & " 23", "10"}, {CStr(Cell(sh, 40, 2)), CStr(Cell(sh, 40, 6))})
        Assert.Equal({"Subtotal", "Tax", "Total"}, {Cell(sh, 41, 5), Cell(sh, 42, 5), Cell(sh, 43, 5)})
        Assert.Equal(Ui.Run(Function() {si.Subtotal_Lbl.Text, si.Tax_Txt.Text, si.Total_Lbl.Text}), {Cell(sh, 41, 6), Cell(sh, 42, 6), Cell(sh, 43, 6)})
    End Sub

    <Fact>
    Public Sub FilledEntryUploadImportedIntoGuidedEntryGivesItsLines()
        Prepare()
        Dim sh = Shown("EntryUpload", Sub()
                                          MyProject.Forms.Main_Frm.GE_Btm.PerformClick()
                                          MyProject.Forms.GE_Frm.New_Btm.PerformClick()
                                          MyProject.Forms.GE_Frm.UploadFile_Btm.PerformClick()
                                      End Sub)
        ' The shown upload file lists the accounts; the user fills in the entry's lines.
        Assert.Contains(CObj("1020001"), Enumerable.Range(2, sh.LastRowNum).Select(Function(r) Cell(sh, r, 10)))
        Dim r2 = sh.CreateRow(1), r3 = sh.CreateRow(2)
        r2.CreateCell(0).SetCellValue("Cash on Hand") : r2.CreateCell(1).SetCellValue(1020001) : r2.CreateCell(2).SetCellValue(100) : r2.CreateCell(4).SetCellValue("Cash sale") : r2.CreateCell(5).SetCellValue(15)
        r3.CreateCell(0).SetCellValue("Sales") : r3.CreateCell(1).SetCellValue(5010001) : r3.CreateCell(3).SetCellValue(115) : r3.CreateCell(4).SetCellValue("Sale")
        Dim file = Path.Combine(Path.GetTempPath(), "entry-" & Guid.NewGuid().ToString("N") & ".xls")
        Using fs = IO.File.Create(file)
            sh.Workbook.Write(fs)
        End Using
        PickFile(file)
        Ui.Run(Sub() MyProject.Forms.GE_Frm.Upload_Btm.PerformClick())
        Dim ge = Ui.Run(Function() MyProject.Forms.GE_Frm)
        Assert.Equal({"Cash on Hand", "1020001", "Dr", "100", "Cash sale", "15", "115"}, Ui.Run(Function() Enumerable.Range(0, 7).Select(Function(c) CStr(ge.Dr_Entry(c, 0).Value)).ToArray()))
        Assert.Equal({"Sales", "5010001", "Cr", "115", "Sale"}, Ui.Run(Function() Enumerable.Range(0, 5).Select(Function(c) CStr(ge.Cr_Entry(c, 0).Value)).ToArray()))
    End Sub

    <Fact>
    Public Sub UploadFileWithAWrongHeaderIsRefused()
        Prepare()
        Dim book = New NPOI.HSSF.UserModel.HSSFWorkbook()
        Dim sh = book.CreateSheet("Sheet1")
        sh.CreateRow(0).CreateCell(1).SetCellValue("Account")
        For r = 1 To 2
            sh.CreateRow(r).CreateCell(1).SetCellValue(1020001)
            sh.GetRow(r).CreateCell(2).SetCellValue(50)
        Next
        Dim file = Path.Combine(Path.GetTempPath(), "entry-" & Guid.NewGuid().ToString("N") & ".xls")
        Using fs = IO.File.Create(file)
            book.Write(fs)
        End Using
        Ui.Run(Sub()
                   MyProject.Forms.Main_Frm.JE_Btm.PerformClick()
                   MyProject.Forms.JE_Frm.New_Btm.PerformClick()
               End Sub)
        Dim rows = Ui.Run(Function() MyProject.Forms.JE_Frm.DG_Entry.RowCount)
        PickFile(file)
        Ui.Run(Sub() MyProject.Forms.JE_Frm.Upload_Btm.PerformClick())
        Assert.Contains("Invalid upload file format!", Ui.Messages.Last())
        Assert.Equal(rows, Ui.Run(Function() MyProject.Forms.JE_Frm.DG_Entry.RowCount))
    End Sub

End Class
