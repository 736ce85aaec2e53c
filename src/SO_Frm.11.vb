' Fills a sales order Excel template from the form's labels, text boxes, date pickers and grid,
' then saves it as a PDF in the sales order folder. The workbook and Excel application live in
' shared ExcelSubs fields. A still-running Excel instance is reused, otherwise a new one is
' started, and both are released at the end. Header cells sit at fixed template positions. Grid
' lines start at sheet row 18, and lines past the twenty-first insert extra rows, which pushes the
' totals and footer down. The success path and the error path both close the workbook and pass the
' start time to End_Excel_App.
Imports Microsoft.Office.Interop

Partial Public Class SO_Frm
    Inherits System.Windows.Forms.Form

    Private Sub ExportToPdf_Btm_Click(sender As Object, e As EventArgs) Handles ExportToPdf_Btm.Click
        ' Any error jumps straight to Err_, which shows a generic message, closes the workbook
        ' opened here and ends Excel.
        On Error GoTo Err_
        Dim x As Integer
        ' Taken before Excel is touched and passed with an end time to End_Excel_App on both the
        ' success and the error path.
        Dim st As DateTime = DateTime.Now
        ' Set only after Workbooks.Open succeeds, so the error handler closes the workbook only
        ' when one was opened.
        Dim WorkbookOpened As Boolean = False
        Dim filename = GlobalSubs.LocalFolderPath & "\Sales Order Template.xls"
        Dim filename2 As String
        ' The PDF name comes from the transaction ID text box; for example, "105" gives "Order -
        ' 105.pdf" inside Settings.SOFolder.
        filename2 = Settings.SOFolder & "\Order - " & Me.TransID_Txt.Text & ".pdf"
        Dim type As Excel.XlFixedFormatType = Excel.XlFixedFormatType.xlTypePDF
        Dim quality As Excel.XlFixedFormatQuality = Excel.XlFixedFormatQuality.xlQualityStandard
        Dim includeDocProps As Boolean = True
        Dim ignorePrintAreas As Boolean = True
        Dim openAfterPublish As Boolean = False
        ' Type.Missing passes these as omitted optional arguments, so ExportAsFixedFormat applies
        ' its own page range.
        Dim fromPage As Object = System.Type.Missing
        Dim toPage As Object = System.Type.Missing
        Dim tt As DateTime

        ' When the template is missing, the click only says so.
        If My.Computer.FileSystem.FileExists(filename) Then
            ExcelSubs.CheckExcelProccess()
            ' If the tracked Excel process is still alive, its application object opens the
            ' template; otherwise a new Excel.Application is created and stored back in ExcelSubs
            ' first.
            If ExcelSubs.ExcelProcess.HasExited = False Then
                ' The third argument opens the template writable, though the values written here
                ' are discarded when the workbook is closed.
                ExcelSubs.ExcelWorkbook = ExcelSubs.ExcelApplication.Workbooks.Open(filename, , False)
            Else
                ExcelSubs.ExcelApplication = New Excel.Application
                ExcelSubs.ExcelWorkbook = ExcelSubs.ExcelApplication.Workbooks.Open(filename, , False)
            End If
            WorkbookOpened = True

            ' Header block: company details in column A rows 3–7, customer in column B rows 9–12,
            ' order data in column F rows 3–5, and job, salesperson, terms and due date on row 15.
            ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(3, 1).value = InitialSettings.CompanyName
            ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(4, 1).value = Me.CompanyStreet_Lbl.Text
            ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(5, 1).value = Me.CompanyCity_Lbl.Text & ", " & Me.CompanyZipCode_Lbl.Text
            ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(6, 1).value = Me.CompanyPhoneNo_Lbl.Text
            ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(7, 1).value = InitialSettings.CompanyWebsite
            ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(9, 2).value = Me.CustomerName_Lbl.Text
            ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(10, 2).value = Me.CustomerStreetNo_Lbl.Text
            ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(11, 2).value = Me.CustomerCity_Lbl.Text & ", " & Me.CustomerZipCode_Lbl.Text
            ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(12, 2).value = Me.CustomerPhoneNo_Lbl.Text
            ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(3, 6).value = Me.OrderDate_Dtp.Text
            ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(4, 6).value = Me.OrderNo_Txt.Text
            ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(5, 6).value = Me.CustomerID_Txt.Text
            ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(15, 1).value = Me.Job_Txt.Text
            ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(15, 3).value = Me.Salesperson_Txt.Text
            ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(15, 4).value = Me.PaymentTerms_Txt.Text
            ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(15, 6).value = Me.DueDate_Dtp.Text


            ' Grid row o goes to sheet row o + 18, so o = 0 writes row 18 and o = 20 writes row
            ' 38. A row whose first cell is DBNull is skipped but still advances x, which leaves
            ' that sheet row blank.
            For o = 0 To Me.DG_Entry.RowCount - 1
                x = o + 1
                If IsDBNull(Me.DG_Entry.Item(0, o).Value) = False Then
                    ' The template has 21 line slots, rows 18 through 38, which are filled
                    ' directly without inserting rows.
                    If x <= 21 Then
                        ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(x + 17, 1).value = Me.DG_Entry.Item(0, o).Value
                        ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(x + 17, 2).value = Me.DG_Entry.Item(1, o).Value
                        ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(x + 17, 5).value = Me.DG_Entry.Item(2, o).Value
                        ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(x + 17, 6).value = Me.DG_Entry.Item(3, o).Value
                    Else
                        ' For x = 22, a row is inserted at 39 and the formats of columns 1–6 are
                        ' copied from row 37 (x + 17 − 2) onto it. Only columns 1, 2, 5 and 6 then
                        ' receive values.
                        ExcelSubs.ExcelWorkbook.Worksheets(1).rows(x + 17).insert
                        ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(x + 17 - 2, 1).copy
                        ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(x + 17, 1).PasteSpecial(Paste:=Excel.Constants.xlFormats, Operation:=Excel.Constants.xlNone, SkipBlanks:=False, Transpose:=False)
                        ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(x + 17 - 2, 2).copy
                        ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(x + 17, 2).PasteSpecial(Paste:=Excel.Constants.xlFormats, Operation:=Excel.Constants.xlNone, SkipBlanks:=False, Transpose:=False)
                        ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(x + 17 - 2, 3).copy
                        ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(x + 17, 3).PasteSpecial(Paste:=Excel.Constants.xlFormats, Operation:=Excel.Constants.xlNone, SkipBlanks:=False, Transpose:=False)
                        ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(x + 17 - 2, 4).copy
                        ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(x + 17, 4).PasteSpecial(Paste:=Excel.Constants.xlFormats, Operation:=Excel.Constants.xlNone, SkipBlanks:=False, Transpose:=False)
                        ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(x + 17 - 2, 5).copy()
                        ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(x + 17, 5).PasteSpecial(Paste:=Excel.Constants.xlFormats, Operation:=Excel.Constants.xlNone, SkipBlanks:=False, Transpose:=False)
                        ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(x + 17 - 2, 6).copy()
                        ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(x + 17, 6).PasteSpecial(Paste:=Excel.Constants.xlFormats, Operation:=Excel.Constants.xlNone, SkipBlanks:=False, Transpose:=False)
                        ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(x + 17, 1).value = Me.DG_Entry.Item(0, o).Value
                        ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(x + 17, 2).value = Me.DG_Entry.Item(1, o).Value
                        ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(x + 17, 5).value = Me.DG_Entry.Item(2, o).Value
                        ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(x + 17, 6).value = Me.DG_Entry.Item(3, o).Value
                    End If
                End If
            Next

            ' x now holds the grid's row count, including skipped rows. x = 21 gives 21 + 17 = 38,
            ' so the offsets +1, +2, +3, +5 and +8 land on rows 39, 40, 41, 43 and 46, the same
            ' rows as the fixed layout; each row inserted past 21 moves them down by one.
            If x > 21 Then
                ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(x + 17 + 1, 6).value = Me.Subtotal_Lbl.Text
                ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(x + 17 + 2, 6).value = Me.Tax_Txt.Text
                ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(x + 17 + 3, 6).value = Me.Total_Lbl.Text
                ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(x + 17 + 5, 1).value = "Make all checks payable to " & InitialSettings.CompanyName
                ' The fax number is added only when its second character is a digit; an empty fax
                ' number gives an empty Mid result, which IsNumeric rejects.
                If IsNumeric(Mid(InitialSettings.CompanyFaxNo, 2, 1)) Then
                    ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(x + 17 + 8, 1).value = InitialSettings.CompanyStreet & ", " & InitialSettings.CompanyCity & ", " & InitialSettings.CompanyZipCode & ", Tel:" & InitialSettings.CompanyPhoneNo & ", Fax:" & InitialSettings.CompanyFaxNo & ", Email:" & InitialSettings.CompanyEmail
                Else
                    ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(x + 17 + 8, 1).value = InitialSettings.CompanyStreet & ", " & InitialSettings.CompanyCity & ", " & InitialSettings.CompanyZipCode & ", Tel:" & InitialSettings.CompanyPhoneNo & ", Email:" & InitialSettings.CompanyEmail
                End If
            Else
                ' With 21 or fewer grid rows no rows were inserted, so the totals and footer use
                ' the template's own row numbers.
                ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(39, 6).value = Me.Subtotal_Lbl.Text
                ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(40, 6).value = Me.Tax_Txt.Text
                ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(41, 6).value = Me.Total_Lbl.Text
                ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(43, 1).value = "Make all checks payable to " & InitialSettings.CompanyName
                If IsNumeric(Mid(InitialSettings.CompanyFaxNo, 2, 1)) Then
                    ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(46, 1).value = InitialSettings.CompanyStreet & ", " & InitialSettings.CompanyCity & ", " & InitialSettings.CompanyZipCode & ", Tel:" & InitialSettings.CompanyPhoneNo & ", Fax:" & InitialSettings.CompanyFaxNo & ", Email:" & InitialSettings.CompanyEmail
                Else
                    ExcelSubs.ExcelWorkbook.Worksheets(1).Cells(46, 1).value = InitialSettings.CompanyStreet & ", " & InitialSettings.CompanyCity & ", " & InitialSettings.CompanyZipCode & ", Tel:" & InitialSettings.CompanyPhoneNo & ", Email:" & InitialSettings.CompanyEmail
                End If
            End If
        Else
            ' Excel is never started on this path.
            MsgBox("The sales order template file could not be found: " & filename, MsgBoxStyle.OkOnly, Me.Text)
            Exit Sub
        End If

        If Not ExcelSubs.ExcelWorkbook Is Nothing Then
            ' Both ignorePrintAreas and includeDocProps are passed as True; the PDF is written to
            ' filename2 and is not opened afterwards.
            ExcelSubs.ExcelWorkbook.ExportAsFixedFormat(type, filename2, quality, ignorePrintAreas, openAfterPublish, fromPage, toPage, includeDocProps)
            ' Control of the Excel application is handed to the user and its window restored
            ' before the workbook is closed.
            ExcelSubs.ExcelApplication.UserControl = True
            ExcelSubs.ExcelApplication.WindowState = Excel.XlWindowState.xlNormal
        End If

        If Not ExcelSubs.ExcelWorkbook Is Nothing Then
            ' Closing without saving discards the filled-in values, so the template file stays
            ' blank for the next export.
            ExcelSubs.ExcelWorkbook.Close(False)
            ExcelSubs.ExcelWorkbook = Nothing
        End If

        If Not ExcelSubs.ExcelApplication Is Nothing Then
            tt = DateTime.Now
            ' The end time marks when cleanup starts and is handed to End_Excel_App together with
            ' st.
            End_Excel_App(st, tt)
        End If

        ' Forces collection and waits for finalizers so the runtime wrappers around the Excel COM
        ' objects are released.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Exit Sub

Err_:
        ' Clears the active error so that the following On Error Resume Next takes effect inside
        ' this handler; a failure during cleanup then moves on instead of escaping.
        On Error GoTo -1
        On Error Resume Next
        If WorkbookOpened Then
            ExcelSubs.ExcelWorkbook.Close(SaveChanges:=False)
            ExcelSubs.ExcelWorkbook = Nothing
        End If
        ' Excel is ended even when the workbook never opened, as long as an application object
        ' exists.
        If Not ExcelSubs.ExcelApplication Is Nothing Then
            End_Excel_App(st, DateTime.Now)
        End If
        ' The generic message comes only after cleanup has been attempted.
        MsgBox("An error has occurred. Please try again later!", , Me.Text)
    End Sub
End Class
