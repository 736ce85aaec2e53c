' Fills a credit memo spreadsheet from an Excel template using the form's company, customer and
' memo fields and the rows of DG_Entry, then shows the workbook to the user. Excel is reused when
' the process checked by CheckExcelProccess is still running, and a new Excel.Application is
' started otherwise. ExcelApplication and ExcelWorkbook are shared with other parts of the form.
' The WorkbookOpened flag decides whether the error handler closes the workbook and calls
' End_Excel_App.
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class CM_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Template rows 18 to 38 hold up to 21 lines, with totals at rows 39 to 41 and the footer at
    ''' row 46. Longer grids push these down one row per extra line.
    ''' </summary>
    Private Sub ExportToExcel_Btm_Click(sender As Object, e As EventArgs) Handles ExportToExcel_Btm.Click

        Dim iRowIndex As Integer

        ' Any failure jumps to a generic message. A failure before Excel is shown closes the
        ' workbook without saving and ends the Excel instance started here.
        On Error GoTo ErrHandler
        ' Records when the export started, so the error handler can pass End_Excel_App the span
        ' between this time and the failure.
        Dim DefaultTime As DateTime = DateTime.Now
        Dim WorkbookOpened As Boolean = False
        Dim TemplateFile As String = (String.Concat(GlobalSubs.LocalFolderPath, "\Credit Memo Template.xls"))
        ' The saved copy is named after the transaction ID, so exporting the same transaction
        ' again targets the same file.
        Dim NewFile As String = (String.Concat(Settings.SIFolder, "\Credit Memo - ", Me.TransID_Txt.Text, ".xls"))

        ' If the template is missing, nothing is written and a message says so.
        If My.Computer.FileSystem.FileExists(TemplateFile) = True Then
            CheckExcelProccess()
            If ExcelProcess.HasExited = False Then
                ' The third argument opens the template read-only, so filling it never alters the
                ' template; saving goes through SaveAs to NewFile.
                ExcelWorkbook = ExcelApplication.Workbooks.Open(TemplateFile, , True)
            Else
                ExcelApplication = New Excel.Application
                ExcelWorkbook = ExcelApplication.Workbooks.Open(TemplateFile, , True)
            End If
            WorkbookOpened = True

            ExcelWorkbook.Worksheets(1).cells(3, 1).value = InitialSettings.CompanyName
            ExcelWorkbook.Worksheets(1).cells(4, 1).value = CompanyStreet_Lbl.Text
            ExcelWorkbook.Worksheets(1).cells(5, 1).value = CompanyCity_Lbl.Text & ", " & CompanyZipCode_Lbl.Text
            ExcelWorkbook.Worksheets(1).cells(6, 1).value = CompanyPhoneNo_Lbl.Text
            ExcelWorkbook.Worksheets(1).cells(7, 1).value = InitialSettings.CompanyWebsite

            ExcelWorkbook.Worksheets(1).cells(9, 2).value = CustomerName_Lbl.Text
            ExcelWorkbook.Worksheets(1).cells(10, 2).value = CustomerStreetNo_Lbl.Text
            ExcelWorkbook.Worksheets(1).cells(11, 2).value = CustomerCity_Lbl.Text & ", " & CustomerZipCode_Lbl.Text
            ExcelWorkbook.Worksheets(1).cells(12, 2).value = CustomerPhoneNo_Lbl.Text

            ExcelWorkbook.Worksheets(1).cells(3, 6).value = Me.MemoDate_Dtp.Text
            ExcelWorkbook.Worksheets(1).cells(4, 6).value = Me.MemoNo_Txt.Text
            ExcelWorkbook.Worksheets(1).cells(5, 6).value = Me.CustomerID_Txt.Text
            ExcelWorkbook.Worksheets(1).cells(15, 1).value = Me.Job_Txt.Text

            'The insert statement doesn't add temporarily fix the increment by 1
            For i = 0 To DG_Entry.RowCount - 1
                ' iRowIndex is one-based, so grid row i goes to sheet row i + 18. After the loop
                ' it equals DG_Entry.RowCount, or stays 0 for an empty grid, and that value picks
                ' the totals layout below.
                iRowIndex = i + 1
                ' A row whose first cell is DBNull is not written. Within the first 21 rows its
                ' sheet row is left blank.
                If IsDBNull(DG_Entry.Item(0, i).Value) = False Then
                    If iRowIndex <= 21 Then
                        ExcelWorkbook.Worksheets(1).cells(iRowIndex + 17, 1).value = DG_Entry.Item(0, i).Value
                        ExcelWorkbook.Worksheets(1).cells(iRowIndex + 17, 2).value = DG_Entry.Item(1, i).Value
                        ExcelWorkbook.Worksheets(1).cells(iRowIndex + 17, 5).value = DG_Entry.Item(2, i).Value
                        ExcelWorkbook.Worksheets(1).cells(iRowIndex + 17, 6).value = DG_Entry.Item(3, i).Value
                    Else
                        ' Past 21 lines a new sheet row is inserted at the current position.
                        ' Formats for each of columns 1 to 6 are copied from the row two above.
                        ' For example, the 22nd line inserts row 39 with formats from row 37, so
                        ' the totals move from rows 39–41 to 40–42.
                        ExcelWorkbook.Worksheets(1).rows(iRowIndex + 17).insert()
                        ExcelWorkbook.Worksheets(1).cells(iRowIndex + 17 - 2, 1).copy()
                        ExcelWorkbook.Worksheets(1).cells(iRowIndex + 17, 1).PasteSpecial(Paste:=Excel.Constants.xlFormats, Operation:=Excel.Constants.xlNone, SkipBlanks:=False, Transpose:=False)
                        ExcelWorkbook.Worksheets(1).cells(iRowIndex + 17 - 2, 2).copy()
                        ExcelWorkbook.Worksheets(1).cells(iRowIndex + 17, 2).PasteSpecial(Paste:=Excel.Constants.xlFormats, Operation:=Excel.Constants.xlNone, SkipBlanks:=False, Transpose:=False)
                        ExcelWorkbook.Worksheets(1).cells(iRowIndex + 17 - 2, 3).copy()
                        ExcelWorkbook.Worksheets(1).cells(iRowIndex + 17, 3).PasteSpecial(Paste:=Excel.Constants.xlFormats, Operation:=Excel.Constants.xlNone, SkipBlanks:=False, Transpose:=False)
                        ExcelWorkbook.Worksheets(1).cells(iRowIndex + 17 - 2, 4).copy()
                        ExcelWorkbook.Worksheets(1).cells(iRowIndex + 17, 4).PasteSpecial(Paste:=Excel.Constants.xlFormats, Operation:=Excel.Constants.xlNone, SkipBlanks:=False, Transpose:=False)
                        ExcelWorkbook.Worksheets(1).cells(iRowIndex + 17 - 2, 5).copy()
                        ExcelWorkbook.Worksheets(1).cells(iRowIndex + 17, 5).PasteSpecial(Paste:=Excel.Constants.xlFormats, Operation:=Excel.Constants.xlNone, SkipBlanks:=False, Transpose:=False)
                        ExcelWorkbook.Worksheets(1).cells(iRowIndex + 17 - 2, 6).copy()
                        ExcelWorkbook.Worksheets(1).cells(iRowIndex + 17, 6).PasteSpecial(Paste:=Excel.Constants.xlFormats, Operation:=Excel.Constants.xlNone, SkipBlanks:=False, Transpose:=False)

                        ExcelWorkbook.Worksheets(1).cells(iRowIndex + 17, 1).value = DG_Entry.Item(0, i).Value
                        ExcelWorkbook.Worksheets(1).cells(iRowIndex + 17, 2).value = DG_Entry.Item(1, i).Value
                        ExcelWorkbook.Worksheets(1).cells(iRowIndex + 17, 5).value = DG_Entry.Item(2, i).Value
                        ExcelWorkbook.Worksheets(1).cells(iRowIndex + 17, 6).value = DG_Entry.Item(3, i).Value
                    End If
                End If
            Next

            ' With more than 21 lines the totals follow the last line, and the footer sits eight
            ' rows below it. For 22 lines the totals go in rows 40 to 42 and the footer in row 47,
            ' which matches the fixed rows 39 and 46 shifted by one.
            If iRowIndex > 21 Then
                ExcelWorkbook.Worksheets(1).cells(iRowIndex + 17 + 1, 6).value = Me.Subtotal_Lbl.Text
                ExcelWorkbook.Worksheets(1).cells(iRowIndex + 17 + 2, 6).value = Me.Tax_Txt.Text
                ExcelWorkbook.Worksheets(1).cells(iRowIndex + 17 + 3, 6).value = Me.Total_Lbl.Text
                ' The fax number is included only when its second character is a digit. A fax
                ' value shorter than two characters gives an empty Mid result, which is not
                ' numeric, so the fax is left out.
                If IsNumeric(Mid(InitialSettings.CompanyFaxNo, 2, 1)) = True Then
                    ExcelWorkbook.Worksheets(1).cells(iRowIndex + 17 + 8, 1).value = InitialSettings.CompanyStreet & ", " & InitialSettings.CompanyCity & ", " & InitialSettings.CompanyZipCode & ", Tel:" & InitialSettings.CompanyPhoneNo & ", Fax:" & InitialSettings.CompanyFaxNo & ", Email:" & InitialSettings.CompanyEmail
                Else
                    ExcelWorkbook.Worksheets(1).cells(iRowIndex + 17 + 8, 1).value = InitialSettings.CompanyStreet & ", " & InitialSettings.CompanyCity & ", " & InitialSettings.CompanyZipCode & ", Tel:" & InitialSettings.CompanyPhoneNo & ", Email:" & InitialSettings.CompanyEmail
                End If
            Else
                ExcelWorkbook.Worksheets(1).cells(39, 6).value = Me.Subtotal_Lbl.Text
                ExcelWorkbook.Worksheets(1).cells(40, 6).value = Me.Tax_Txt.Text
                ExcelWorkbook.Worksheets(1).cells(41, 6).value = Me.Total_Lbl.Text
                If IsNumeric(Mid(InitialSettings.CompanyFaxNo, 2, 1)) = True Then
                    ExcelWorkbook.Worksheets(1).cells(46, 1).value = InitialSettings.CompanyStreet & ", " & InitialSettings.CompanyCity & ", " & InitialSettings.CompanyZipCode & ", Tel:" & InitialSettings.CompanyPhoneNo & ", Fax:" & InitialSettings.CompanyFaxNo & ", Email:" & InitialSettings.CompanyEmail
                Else
                    ExcelWorkbook.Worksheets(1).cells(46, 1).value = InitialSettings.CompanyStreet & ", " & InitialSettings.CompanyCity & ", " & InitialSettings.CompanyZipCode & ", Tel:" & InitialSettings.CompanyPhoneNo & ", Email:" & InitialSettings.CompanyEmail
                End If
            End If

            ' From here on the workbook belongs to the user, so a later failure such as SaveAs no
            ' longer closes it or ends Excel.
            WorkbookOpened = False
            ExcelApplication.Visible = True
            ' UserControl hands the visible instance to the user, so it stays open after this
            ' code's references are dropped.
            ExcelApplication.UserControl = True
            ExcelApplication.WindowState = Excel.XlWindowState.xlMaximized

            If Settings.SaveInSIFolder = True Then
                ExcelWorkbook.SaveAs(NewFile)
            End If

            ' The collection and the wait on finalizers let unreferenced COM wrapper objects be
            ' finalized right away.
            GC.Collect()
            GC.WaitForPendingFinalizers()
        Else
            MsgBox("The credit memo template file could not be found: " & TemplateFile, MsgBoxStyle.OkOnly, Me.Text)
        End If

        Exit Sub

ErrHandler:
        ' Clears the active error so that Resume Next takes effect. Without it, a second error
        ' inside the handler would not be caught.
        On Error GoTo -1
        On Error Resume Next
        If WorkbookOpened Then
            ExcelWorkbook.Close(SaveChanges:=False)
            ExcelWorkbook = Nothing
            Call End_Excel_App(DefaultTime, DateTime.Now)
        End If
        MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)

    End Sub

End Class
