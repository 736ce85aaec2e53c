' Fills a local Excel invoice template from the form's labels, text boxes and line-item grid,
' exports the workbook to PDF in the invoice folder, then closes the workbook unsaved and passes
' Excel to End_Excel_App. CheckExcelProccess is called before ExcelProcess.HasExited is read, and
' that test decides whether the shared ExcelApplication is reused or a new Excel is started. Up to
' 21 items fit the template's rows 18 to 38. Further items insert rows, which moves the totals and
' footer down. Cell access through Worksheets(1) is late bound.
Imports ADODB
Imports Microsoft.Office.Interop

Partial Public Class SI_Frm
    Inherits System.Windows.Forms.Form

    Private Sub ExportToPdf_Btm_Click(sender As Object, e As EventArgs) Handles ExportToPdf_Btm.Click
        ' j is declared before the handler and read after the loop: it holds the last 1-based grid
        ' row number, or stays 0 when the grid has no rows, which selects the fixed footer rows 39
        ' to 46.
        Dim j As Integer
        ' Any runtime error below jumps to EH, which shows a generic message, closes the workbook
        ' opened here and ends an Excel started here.
        On Error GoTo EH

        Dim i As Integer
        Dim StartTime As Date = Date.Now
        Dim WorkbookOpened As Boolean = False
        ' The template is opened writable but closed without saving, so each export starts from
        ' the same unchanged file.
        Dim NewFileName As String = GlobalSubs.LocalFolderPath & "\Sales Invoice Template.xls"

        ' The PDF is named after TransID_Txt, not InvoiceNo_Txt, so two invoices sharing a
        ' transaction ID write to the same path.
        Dim SaveAsPDFFilePath As String = Settings.SIFolder & "\Invoice - " & TransID_Txt.Text & ".pdf"

        Dim fileFormat As Excel.XlFixedFormatType = Excel.XlFixedFormatType.xlTypePDF
        Dim ExcelQuality As Excel.XlFixedFormatQuality = Excel.XlFixedFormatQuality.xlQualityStandard
        Dim OpenAfterPublish As Boolean = True
        Dim ensureAccessible As Boolean = True
        Dim BackgroundQuality As Boolean = False
        ' Leaving the page range as Type.Missing lets Excel export every page.
        Dim FromPage As Object = Type.Missing
        Dim ToPage As Object = Type.Missing

        If My.Computer.FileSystem.FileExists(NewFileName) Then
            '******************************START CREATE/OPEN INVOICE WORKSHEET TEMPLATE*********************************
            CheckExcelProccess()
            ' The shared ExcelApplication is reused while ExcelProcess is still running; once that
            ' process has exited, a new Excel instance is created before the template is opened.
            ' Both branches open it with ReadOnly set to False.
            If Not ExcelProcess.HasExited Then
                ExcelWorkbook = ExcelApplication.Workbooks.Open(NewFileName, , False)
            Else
                ExcelApplication = New Excel.Application
                ExcelWorkbook = ExcelApplication.Workbooks.Open(NewFileName, , False)
            End If
            WorkbookOpened = True

            '******************************START WRITING INVOICE WORKSHEET TEMPLATE*********************************
            ExcelWorkbook.Worksheets(1).cells(3, 1).value = InitialSettings.CompanyName
            ' Cells take (row, column) counted from 1: company details go to A3:A7, customer
            ' details to B9:B12, date, invoice number and customer ID to F3:F5, and job,
            ' salesperson, terms and due date to row 15. Date pickers are written as their
            ' displayed text.
            ExcelWorkbook.Worksheets(1).cells(4, 1).value = CompanyStreet_Lbl.Text
            ExcelWorkbook.Worksheets(1).cells(5, 1).value = CompanyCity_Lbl.Text & ", " & CompanyZipCode_Lbl.Text
            ExcelWorkbook.Worksheets(1).cells(6, 1).value = CompanyPhoneNo_Lbl.Text
            ExcelWorkbook.Worksheets(1).cells(7, 1).value = InitialSettings.CompanyWebsite

            ExcelWorkbook.Worksheets(1).cells(9, 2).value = CustomerName_Lbl.Text
            ExcelWorkbook.Worksheets(1).cells(10, 2).value = CustomerStreetNo_Lbl.Text
            ExcelWorkbook.Worksheets(1).cells(11, 2).value = CustomerCity_Lbl.Text & ", " & CustomerZipCode_Lbl.Text
            ExcelWorkbook.Worksheets(1).cells(12, 2).value = CustomerPhoneNo_Lbl.Text

            ExcelWorkbook.Worksheets(1).cells(3, 6).value = InvoiceDate_Dtp.Text
            ExcelWorkbook.Worksheets(1).cells(4, 6).value = InvoiceNo_Txt.Text
            ExcelWorkbook.Worksheets(1).cells(5, 6).value = CustomerID_Txt.Text

            ExcelWorkbook.Worksheets(1).cells(15, 1).value = Job_Txt.Text
            ExcelWorkbook.Worksheets(1).cells(15, 3).value = Salesperson_Txt.Text
            ExcelWorkbook.Worksheets(1).cells(15, 4).value = PaymentTerms_Txt.Text
            ExcelWorkbook.Worksheets(1).cells(15, 6).value = DueDate_Dtp.Text

            For i = 0 To DG_Entry.RowCount - 1
                '******************************DRAW DETAIL ROWS(UP TO 21 ROWS IN THE DEFAULT TEMPLATE)*********************************
                j = i + 1

                ' Rows whose first cell is DBNull are skipped, yet j still advances, so a skipped
                ' grid row leaves its sheet row blank instead of closing the gap.
                If Not IsDBNull(DG_Entry.Item(0, i).Value) Then
                    '******************************ONLY CREATE DETAIL ROWS HAVE DATA*********************************
                    If j <= 21 Then
                        '******************************IF DETAIL ROWS NOT EXCEED THE DEFAULT VALUE, ADD VALUE TO CORRESPONDING CELL*********************************
                        ExcelWorkbook.Worksheets(1).cells(j + 17, 1).value = DG_Entry.Item(0, i).Value
                        ' Grid columns 0 to 3 go to sheet columns A, B, E and F; grid index 0
                        ' lands on row 18 and index 20 on row 38, the last template item row.
                        ExcelWorkbook.Worksheets(1).cells(j + 17, 2).value = DG_Entry.Item(1, i).Value
                        ExcelWorkbook.Worksheets(1).cells(j + 17, 5).value = DG_Entry.Item(2, i).Value
                        ExcelWorkbook.Worksheets(1).cells(j + 17, 6).value = DG_Entry.Item(3, i).Value
                    Else
                        '******************************IF DETAIL ROWS EXCEED THE DEFAULT VALUE, INSERT NEW ROW, RE-WRITE AND RE-SET FORMAT*********************************
                        ExcelWorkbook.Worksheets(1).rows(j + 17).insert
                        ' Inserting at row j+17 pushes the totals and footer down one row. Formats
                        ' for A to F are then pasted from two rows above, so j = 22 inserts row 39
                        ' and copies from row 37, repeating any two-row pattern of the item area.
                        ' Pasting only xlFormats carries no values across.
                        ExcelWorkbook.Worksheets(1).cells(j + 17 - 2, 1).copy
                        ExcelWorkbook.Worksheets(1).cells(j + 17, 1).PasteSpecial(Paste:=Excel.Constants.xlFormats, Operation:=Excel.Constants.xlNone, SkipBlanks:=False, Transpose:=False)
                        ExcelWorkbook.Worksheets(1).cells(j + 17 - 2, 2).copy
                        ExcelWorkbook.Worksheets(1).cells(j + 17, 2).PasteSpecial(Paste:=Excel.Constants.xlFormats, Operation:=Excel.Constants.xlNone, SkipBlanks:=False, Transpose:=False)
                        ExcelWorkbook.Worksheets(1).cells(j + 17 - 2, 3).copy
                        ExcelWorkbook.Worksheets(1).cells(j + 17, 3).PasteSpecial(Paste:=Excel.Constants.xlFormats, Operation:=Excel.Constants.xlNone, SkipBlanks:=False, Transpose:=False)
                        ExcelWorkbook.Worksheets(1).cells(j + 17 - 2, 4).copy
                        ExcelWorkbook.Worksheets(1).cells(j + 17, 4).PasteSpecial(Paste:=Excel.Constants.xlFormats, Operation:=Excel.Constants.xlNone, SkipBlanks:=False, Transpose:=False)

                        ExcelWorkbook.Worksheets(1).cells(j + 17 - 2, 5).copy
                        ExcelWorkbook.Worksheets(1).cells(j + 17, 5).PasteSpecial(Paste:=Excel.Constants.xlFormats, Operation:=Excel.Constants.xlNone, SkipBlanks:=False, Transpose:=False)

                        ExcelWorkbook.Worksheets(1).cells(j + 17 - 2, 6).copy
                        ExcelWorkbook.Worksheets(1).cells(j + 17, 6).PasteSpecial(Paste:=Excel.Constants.xlFormats, Operation:=Excel.Constants.xlNone, SkipBlanks:=False, Transpose:=False)

                        ExcelWorkbook.Worksheets(1).cells(j + 17, 1).value = DG_Entry.Item(0, i).Value
                        ExcelWorkbook.Worksheets(1).cells(j + 17, 2).value = DG_Entry.Item(1, i).Value
                        ExcelWorkbook.Worksheets(1).cells(j + 17, 5).value = DG_Entry.Item(2, i).Value
                        ExcelWorkbook.Worksheets(1).cells(j + 17, 6).value = DG_Entry.Item(3, i).Value
                    End If
                End If
            Next

            '******************************WRITE SUBTOTAL, TAX AND TOTAL BELOW THE ADDED ROWS AS NEW RECORDS(BEYOND 21) WERE ADDED*********************************
            If j > 21 Then
                ' After the loop j equals DG_Entry.RowCount, empty rows included. For example,
                ' with 25 rows, rows for items 22 to 25 are inserted, so Subtotal moves from row 39
                ' to 43.
                ' The offsets +1, +2, +3, +5 and +8 mirror the default rows 39 to 41, 43 and 46,
                ' counted from row 38, the last default item row.
                ExcelWorkbook.Worksheets(1).cells(j + 17 + 1, 6).value = Subtotal_Lbl.Text
                ExcelWorkbook.Worksheets(1).cells(j + 17 + 2, 6).value = Tax_Txt.Text
                ExcelWorkbook.Worksheets(1).cells(j + 17 + 3, 6).value = Total_Lbl.Text

                ExcelWorkbook.Worksheets(1).cells(j + 17 + 5, 1).value = "Make all checks payable to " & InitialSettings.CompanyName

                ' Fax is added only when its second character is a digit. An empty fax gives an
                ' empty Mid result, which IsNumeric rejects, so the line then ends with the email.
                If IsNumeric(Mid(InitialSettings.CompanyFaxNo, 2, 1)) Then
                    ExcelWorkbook.Worksheets(1).cells(j + 17 + 8, 1).value = InitialSettings.CompanyStreet & ", " & InitialSettings.CompanyCity & ", " & InitialSettings.CompanyZipCode & ", Tel:" & InitialSettings.CompanyPhoneNo & ", Fax:" & InitialSettings.CompanyFaxNo & ", Email:" & InitialSettings.CompanyEmail
                Else
                    ExcelWorkbook.Worksheets(1).cells(j + 17 + 8, 1).value = InitialSettings.CompanyStreet & ", " & InitialSettings.CompanyCity & ", " & InitialSettings.CompanyZipCode & ", Tel:" & InitialSettings.CompanyPhoneNo & ", Email:" & InitialSettings.CompanyEmail
                End If
            Else
                '******************************WRITE SUBTOTAL, TAX AND TOTAL INTO THE DEFAULT CELLS 39 TO 41*********************************
                ExcelWorkbook.Worksheets(1).cells(39, 6).value = Subtotal_Lbl.Text
                ExcelWorkbook.Worksheets(1).cells(40, 6).value = Tax_Txt.Text
                ExcelWorkbook.Worksheets(1).cells(41, 6).value = Total_Lbl.Text

                ExcelWorkbook.Worksheets(1).cells(43, 1).value = "Make all checks payable to " & InitialSettings.CompanyName

                ' Same fax test as in the shifted layout, written to the fixed footer row 46.
                If IsNumeric(Mid(InitialSettings.CompanyFaxNo, 2, 1)) Then
                    ExcelWorkbook.Worksheets(1).cells(46, 1).value = InitialSettings.CompanyStreet & ", " & InitialSettings.CompanyCity & ", " & InitialSettings.CompanyZipCode & ", Tel:" & InitialSettings.CompanyPhoneNo & ", Fax:" & InitialSettings.CompanyFaxNo & ", Email:" & InitialSettings.CompanyEmail
                Else
                    ExcelWorkbook.Worksheets(1).cells(46, 1).value = InitialSettings.CompanyStreet & ", " & InitialSettings.CompanyCity & ", " & InitialSettings.CompanyZipCode & ", Tel:" & InitialSettings.CompanyPhoneNo & ", Email:" & InitialSettings.CompanyEmail
                End If
            End If
        Else
            ' A missing template ends the click here, before Excel is checked or started.
            MsgBox("The invoice template file could not be found: " & NewFileName, MsgBoxStyle.OkOnly, Me.Text)
            Exit Sub
        End If

        If Not ExcelWorkbook Is Nothing Then
            ' By Excel's positional order the fourth and fifth arguments are IncludeDocProperties
            ' and IgnorePrintAreas, so document properties are included and the template's print
            ' areas are honored. OpenAfterPublish opens the PDF in the default viewer once it is
            ' written.
            ExcelWorkbook.ExportAsFixedFormat(fileFormat, SaveAsPDFFilePath, ExcelQuality, ensureAccessible, BackgroundQuality, FromPage, ToPage, OpenAfterPublish)
            ExcelApplication.UserControl = True
            ExcelApplication.WindowState = Excel.XlWindowState.xlMaximized
        End If

        If Not ExcelWorkbook Is Nothing Then
            ' The PDF is already on disk, so closing unsaved only discards the edits made to the
            ' template.
            ExcelWorkbook.Close(SaveChanges:=False)
            ExcelWorkbook = Nothing
        End If
        If Not ExcelApplication Is Nothing Then
            Dim EndTime As Date = Date.Now
            ' StartTime, taken before the template was opened, and this end time bracket the
            ' export for End_Excel_App.
            End_Excel_App(StartTime, EndTime)
        End If

        ' Forcing a collection and waiting for finalizers lets the runtime wrappers behind the
        ' many late-bound Worksheets and cells calls release their COM references sooner.
        GC.Collect()
        GC.WaitForPendingFinalizers()

        Exit Sub
EH:
        MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)
        ' GoTo -1 clears the error being handled. Without it, an error inside the cleanup below
        ' would be raised to the caller instead of being skipped by Resume Next.
        On Error GoTo -1
        On Error Resume Next
        ' Only a workbook opened by this click is closed; if the error came from Open itself,
        ' WorkbookOpened is still False.
        If WorkbookOpened Then
            ExcelWorkbook.Close(SaveChanges:=False)
            ExcelWorkbook = Nothing
        End If
        If Not ExcelApplication Is Nothing Then
            End_Excel_App(StartTime, Date.Now)
        End If
    End Sub
End Class
