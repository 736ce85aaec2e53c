' Fills an Excel credit memo template from the form's labels, text boxes and line-item grid, then
' exports it to PDF and shuts Excel down. The workbook, application and process are shared fields
' of the form, and CheckExcelProccess runs before ExcelProcess.HasExited is read, so that an Excel
' instance already running can be reused. Grid lines beyond the template's 21 rows are added by
' inserting sheet rows. Each insert pushes the totals and footer down, so their positions depend
' on the final value of r. A missing template or any runtime error ends with a message box.
Partial Public Class CM_Frm
    Inherits System.Windows.Forms.Form

    Private Sub ExportToPdf_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToPdf_Btm.Click
        ' Declared at method level so it keeps its last value after the loop. With an empty grid
        ' it stays 0, and the fixed template positions are used.
        Dim r As Integer
        ' Any failure below, including Excel not being available, jumps to Err_ instead of raising
        ' an exception.
        On Error GoTo Err_

        Dim start_time As DateTime = DateTime.Now
        ' Set only after Workbooks.Open succeeds, so the error handler closes a workbook only when
        ' this run opened it.
        Dim WorkbookOpened As Boolean = False
        Dim template_file_name As String = LocalFolderPath & "\Credit Memo Template.xls"
        Dim Pdf_File As String = SIFolder & "\Credit Memo - " & TransID_Txt.Text & ".pdf"
        ' These locals are passed by position to ExportAsFixedFormat as type, quality, include
        ' document properties, ignore print areas, the From and To pages, and open after publish.
        ' Missing From and To export every page.
        Dim XLQualityStandard As Microsoft.Office.Interop.Excel.XlFixedFormatType = Microsoft.Office.Interop.Excel.XlFixedFormatType.xlTypePDF
        Dim XlFixedQuality As Microsoft.Office.Interop.Excel.XlFixedFormatQuality = Microsoft.Office.Interop.Excel.XlFixedFormatQuality.xlQualityStandard
        Dim BoolOpenAfterPublish As Boolean = True
        Dim BoolBoolIncludeDocProperties As Boolean = True
        Dim BoolIgnorePrintAreas As Boolean = False
        Dim MissingValue As Object = System.Type.Missing
        Dim MissingValueTo As Object = System.Type.Missing

        ' When the template is absent, the method shows a message and exits before Excel is
        ' started or touched.
        If My.Computer.FileSystem.FileExists(template_file_name) = True Then
            ' Open the template file.
            Call CheckExcelProccess()
            If ExcelProcess.HasExited = False Then
                ' The third Open argument is ReadOnly=False. The workbook is later closed without
                ' saving, so the template on disk keeps its blank layout.
                ExcelWorkbook = ExcelApplication.Workbooks.Open(template_file_name, , False)
            Else
                ExcelApplication = New Microsoft.Office.Interop.Excel.Application()
                ExcelWorkbook = ExcelApplication.Workbooks.Open(template_file_name, , False)
            End If
            WorkbookOpened = True

            ' Cells take 1-based (row, column) pairs. Column A rows 3–7 hold company data, column
            ' B rows 9–12 hold customer data, column F rows 3–5 hold the memo date, number and
            ' customer ID, and A15 holds the job.
            ExcelWorkbook.Worksheets(1).cells(3, 1).value = InitialSettings.CompanyName
            ExcelWorkbook.Worksheets(1).cells(4, 1).value = CompanyStreet_Lbl.Text
            ExcelWorkbook.Worksheets(1).cells(5, 1).value = CompanyCity_Lbl.Text & ", " & CompanyZipCode_Lbl.Text
            ExcelWorkbook.Worksheets(1).cells(6, 1).value = CompanyPhoneNo_Lbl.Text
            ExcelWorkbook.Worksheets(1).cells(7, 1).value = InitialSettings.CompanyWebsite
            ExcelWorkbook.Worksheets(1).cells(9, 2).value = CustomerName_Lbl.Text
            ExcelWorkbook.Worksheets(1).cells(10, 2).value = CustomerStreetNo_Lbl.Text
            ExcelWorkbook.Worksheets(1).cells(11, 2).value = CustomerCity_Lbl.Text & ", " & CustomerZipCode_Lbl.Text
            ExcelWorkbook.Worksheets(1).cells(12, 2).value = CustomerPhoneNo_Lbl.Text
            ExcelWorkbook.Worksheets(1).cells(3, 6).value = MemoDate_Dtp.Text
            ExcelWorkbook.Worksheets(1).cells(4, 6).value = MemoNo_Txt.Text
            ExcelWorkbook.Worksheets(1).cells(5, 6).value = CustomerID_Txt.Text
            ExcelWorkbook.Worksheets(1).cells(15, 1).value = Job_Txt.Text

            ' Grid row d is written to sheet row d + 18. A row whose first cell is DBNull writes
            ' nothing, but r still advances for it.
            For d As Integer = 0 To DG_Entry.RowCount - 1
                r = d + 1
                If IsDBNull(DG_Entry(0, d).Value) = False Then
                    ' The template holds 21 item rows, sheet rows 18 to 38. For example, d = 0
                    ' gives r = 1 and row 18, and r = 21 gives row 38.
                    If r <= 21 Then 'till first template page, so we just fill table
                        ExcelWorkbook.Worksheets(1).cells(r + 17, 1).value = DG_Entry(0, d).Value
                        ExcelWorkbook.Worksheets(1).cells(r + 17, 2).value = DG_Entry(1, d).Value
                        ExcelWorkbook.Worksheets(1).cells(r + 17, 5).value = DG_Entry(2, d).Value
                        ExcelWorkbook.Worksheets(1).cells(r + 17, 6).value = DG_Entry(3, d).Value
                    Else 'from second page on, we create new line, copy formatting from previous line and just then fill

                        ' Inserting at r + 17 shifts the totals and footer down one row. Formats
                        ' for columns A to F are then copied from the row two above. For example,
                        ' r = 22 inserts row 39 and copies from row 37.
                        ExcelWorkbook.Worksheets(1).rows(r + 17).insert
                        ExcelWorkbook.Worksheets(1).cells(r + 17 - 2, 1).copy()
                        ' PasteSpecial with xlFormats pastes only the formatting from the
                        ' clipboard, so no old values arrive before the grid values are written.
                        ExcelWorkbook.Worksheets(1).cells(r + 17, 1).pastespecial(Paste:=Microsoft.Office.Interop.Excel.Constants.xlFormats, Operation:=Microsoft.Office.Interop.Excel.Constants.xlNone,
                                                                                  SkipBlanks:=False, Transpose:=False)
                        ExcelWorkbook.Worksheets(1).cells(r + 17 - 2, 2).copy()
                        ExcelWorkbook.Worksheets(1).cells(r + 17, 2).pastespecial(Paste:=Microsoft.Office.Interop.Excel.Constants.xlFormats, Operation:=Microsoft.Office.Interop.Excel.Constants.xlNone,
                                                                                  SkipBlanks:=False, Transpose:=False)
                        ExcelWorkbook.Worksheets(1).cells(r + 17 - 2, 3).copy()
                        ExcelWorkbook.Worksheets(1).cells(r + 17, 3).pastespecial(Paste:=Microsoft.Office.Interop.Excel.Constants.xlFormats, Operation:=Microsoft.Office.Interop.Excel.Constants.xlNone,
                                                                                  SkipBlanks:=False, Transpose:=False)
                        ExcelWorkbook.Worksheets(1).cells(r + 17 - 2, 4).copy()
                        ExcelWorkbook.Worksheets(1).cells(r + 17, 4).pastespecial(Paste:=Microsoft.Office.Interop.Excel.Constants.xlFormats, Operation:=Microsoft.Office.Interop.Excel.Constants.xlNone,
                                                                                  SkipBlanks:=False, Transpose:=False)
                        ExcelWorkbook.Worksheets(1).cells(r + 17 - 2, 5).copy()
                        ExcelWorkbook.Worksheets(1).cells(r + 17, 5).pastespecial(Paste:=Microsoft.Office.Interop.Excel.Constants.xlFormats, Operation:=Microsoft.Office.Interop.Excel.Constants.xlNone,
                                                                                  SkipBlanks:=False, Transpose:=False)
                        ExcelWorkbook.Worksheets(1).cells(r + 17 - 2, 6).copy()
                        ExcelWorkbook.Worksheets(1).cells(r + 17, 6).pastespecial(Paste:=Microsoft.Office.Interop.Excel.Constants.xlFormats, Operation:=Microsoft.Office.Interop.Excel.Constants.xlNone,
                                                                                  SkipBlanks:=False, Transpose:=False)

                        ExcelWorkbook.Worksheets(1).cells(r + 17, 1).value = DG_Entry(0, d).Value
                        ExcelWorkbook.Worksheets(1).cells(r + 17, 2).value = DG_Entry(1, d).Value
                        ExcelWorkbook.Worksheets(1).cells(r + 17, 5).value = DG_Entry(2, d).Value
                        ExcelWorkbook.Worksheets(1).cells(r + 17, 6).value = DG_Entry(3, d).Value
                    End If
                End If
            Next
            ' r ends at the grid's RowCount because it is set before the DBNull check. Rows 22
            ' onward were inserted, so the totals moved down by RowCount minus 21. With 25 grid
            ' rows, the totals go to rows 43 to 45 and the footer to row 50.
            If r > 21 Then
                ' The totals sit directly below the last item row, at rows r + 18 to r + 20 in
                ' column F.
                ExcelWorkbook.Worksheets(1).cells(r + 17 + 1, 6).value = Subtotal_Lbl.Text
                ExcelWorkbook.Worksheets(1).cells(r + 17 + 2, 6).value = Tax_Txt.Text
                ExcelWorkbook.Worksheets(1).cells(r + 17 + 3, 6).value = Total_Lbl.Text

                ' Fax is added only when the second character of CompanyFaxNo is numeric. Mid
                ' returns an empty string for values shorter than two characters, and IsNumeric of
                ' that is False, so the Fax part is dropped.
                If IsNumeric(Mid(InitialSettings.CompanyFaxNo, 2, 1)) = True Then
                    ExcelWorkbook.Worksheets(1).cells(r + 17 + 8, 1).value = InitialSettings.CompanyStreet & ", " & InitialSettings.CompanyCity & ", " & InitialSettings.CompanyZipCode & ", Tel:" & InitialSettings.CompanyPhoneNo & ", Fax:" & InitialSettings.CompanyFaxNo & ", Email:" & InitialSettings.CompanyEmail
                Else
                    ExcelWorkbook.Worksheets(1).cells(r + 17 + 8, 1).value = InitialSettings.CompanyStreet & ", " & InitialSettings.CompanyCity & ", " & InitialSettings.CompanyZipCode & ", Tel:" & InitialSettings.CompanyPhoneNo & ", Email:" & InitialSettings.CompanyEmail
                End If
            Else
                ' These fixed rows equal the r + 17 offsets at r = 21: totals in F39 to F41 and
                ' the footer in A46.
                ExcelWorkbook.Worksheets(1).cells(39, 6).value = Subtotal_Lbl.Text
                ExcelWorkbook.Worksheets(1).cells(40, 6).value = Tax_Txt.Text
                ExcelWorkbook.Worksheets(1).cells(41, 6).value = Total_Lbl.Text
                If IsNumeric(Mid(InitialSettings.CompanyFaxNo, 2, 1)) = True Then
                    ExcelWorkbook.Worksheets(1).cells(46, 1).value = InitialSettings.CompanyStreet & ", " & InitialSettings.CompanyCity & ", " & InitialSettings.CompanyZipCode & ", Tel:" & InitialSettings.CompanyPhoneNo & ", Fax:" & InitialSettings.CompanyFaxNo & ", Email:" & InitialSettings.CompanyEmail
                Else
                    ExcelWorkbook.Worksheets(1).cells(46, 1).value = InitialSettings.CompanyStreet & ", " & InitialSettings.CompanyCity & ", " & InitialSettings.CompanyZipCode & ", Tel:" & InitialSettings.CompanyPhoneNo & ", Email:" & InitialSettings.CompanyEmail
                End If
            End If
        Else
            MsgBox("The credit memo template file could not be found: " & template_file_name, vbOKOnly, Me.Text)
            Exit Sub
        End If

        ' With BoolOpenAfterPublish set, Excel opens the exported PDF in the default viewer.
        ' UserControl and a normal window state are then set on the Excel instance.
        If Not ExcelWorkbook Is Nothing Then
            ' Export the workbook to PDF.
            ExcelWorkbook.ExportAsFixedFormat(XLQualityStandard, Pdf_File, XlFixedQuality, BoolBoolIncludeDocProperties, BoolIgnorePrintAreas, MissingValue, MissingValueTo, BoolOpenAfterPublish)
            ExcelApplication.UserControl = True
            ExcelApplication.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlNormal
        End If

        If Not ExcelWorkbook Is Nothing Then
            ' Closing with SaveChanges:=False throws away the filled-in values, so the next export
            ' starts again from the unchanged template.
            ExcelWorkbook.Close(SaveChanges:=False)
            ExcelWorkbook = Nothing 'clear workbook memory
        End If

        If Not ExcelApplication Is Nothing Then
            Dim end_time As DateTime = DateTime.Now
            ' The start and end times of this export are passed to End_Excel_App.
            Call End_Excel_App(start_time, end_time)
        End If

        'call garbage collector - speed up memory clearance
        System.GC.Collect()
        ' Waiting for pending finalizers after the collection lets the finalizers of released
        ' Excel interop wrappers run before the method returns.
        System.GC.WaitForPendingFinalizers()

        ' Keeps the success path from falling through into the error handler.
        Exit Sub
Err_:
        ' Every failure after On Error ends here with the same message. A workbook this run opened
        ' is closed without saving, and Excel is ended.
        On Error GoTo -1
        On Error Resume Next
        ' ExcelWorkbook is a form field, so it may hold a workbook from an earlier run. This flag
        ' limits the close to one opened here.
        If WorkbookOpened Then
            ExcelWorkbook.Close(SaveChanges:=False)
            ExcelWorkbook = Nothing
        End If
        If Not ExcelApplication Is Nothing Then
            ' DateTime.Now stands in for the end time because the failure skipped the normal
            ' end_time capture.
            Call End_Excel_App(start_time, DateTime.Now)
        End If
        ' The same generic message is shown for every failure, and the error details are not
        ' displayed.
        MsgBox("An error has occurred. Please try again later!", vbOKOnly, Me.Text)
    End Sub
End Class
