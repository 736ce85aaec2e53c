' Fills a sheet opened from an invoice template with the form's company, customer, header, line
' items and totals, then shows Excel to the user and, when set, saves the result under the invoice
' folder. The class's shared ExcelApplication and ExcelWorkbook are reused across clicks: a
' still-running Excel process receives the workbook, otherwise a new Excel instance is started. Up
' to 21 items fill the template's fixed item block from sheet row 18. More items insert rows and
' move the totals and footer down by the overflow. Cleanup after a failure depends on a flag that
' covers only the sheet-filling stage.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel

Partial Public Class SI_Frm

    Private Sub ExportToExcel_Btm_Click(sender As Object, e As EventArgs) Handles ExportToExcel_Btm.Click
        ' After the loop, i holds the 1-based number of the last grid row visited, and the totals
        ' are placed from it.
        Dim i As Integer
        ' Set just after the workbook opens and cleared once the sheet is filled. A failure while
        ' showing or saving therefore leaves the workbook open and only shows the message.
        Dim WorkbookOpened As Boolean = False
' Any failure in the export shows a generic message. A failure while the sheet is filled also
' closes the workbook unsaved and ends an Excel started by this click.
On Error GoTo ErrorHandler

        ' Passed to End_Excel_App when a failure happens during filling.
        Dim StartTime As DateTime = DateTime.Now
        Dim ExcelTemplatePath As String = LocalFolderPath & "\Sales Invoice Template.xls"
        ' The file name uses TransID_Txt, not the invoice number, so exporting the same
        ' transaction again targets the same path.
        Dim ExcelOutputPath As String = Settings.SIFolder & "\Invoice - " & TransID_Txt.Text & ".xls"

        ' When the template file is missing, the click only says so.
        If My.Computer.FileSystem.FileExists(ExcelTemplatePath) Then

            'Start a new workbook in Excel.
            CheckExcelProccess()
            ' ExcelProcess must already be set when this runs. Once it has exited, the shared
            ' ExcelApplication is replaced by a new instance.
            If Not ExcelProcess.HasExited Then
                ExcelWorkbook = ExcelApplication.Workbooks.Open(ExcelTemplatePath, ReadOnly:=False)
            Else
                ExcelApplication = New Excel.Application
                ExcelWorkbook = ExcelApplication.Workbooks.Open(ExcelTemplatePath, ReadOnly:=False)
            End If
            ' From here on, a failure closes this workbook without saving.
            WorkbookOpened = True

            ' Worksheets(1) is returned as Object, so the cells and value calls inside this block
            ' are resolved at run time.
            With ExcelWorkbook.Worksheets(1)
                .cells(3, 1).value = InitialSettings.CompanyName
                .cells(4, 1).value = CompanyStreet_Lbl.Text
                .cells(5, 1).value = CompanyCity_Lbl.Text & ", " & CompanyZipCode_Lbl.Text
                .cells(6, 1).value = CompanyPhoneNo_Lbl.Text
                .cells(7, 1).value = InitialSettings.CompanyWebsite

                ' Customer details go in column B, rows 9 to 12, beside the template's labels.
                .cells(9, 2).value = CustomerName_Lbl.Text
                .cells(10, 2).value = CustomerStreetNo_Lbl.Text
                .cells(11, 2).value = CustomerCity_Lbl.Text & ", " & CustomerZipCode_Lbl.Text
                .cells(12, 2).value = CustomerPhoneNo_Lbl.Text

                ' Date pickers supply their displayed Text, so the cells receive formatted
                ' strings, not dates.
                .cells(3, 6).value = InvoiceDate_Dtp.Text
                .cells(4, 6).value = InvoiceNo_Txt.Text
                .cells(5, 6).value = CustomerID_Txt.Text

                .cells(15, 1).value = Job_Txt.Text
                .cells(15, 3).value = Salesperson_Txt.Text
                .cells(15, 4).value = PaymentTerms_Txt.Text
                .cells(15, 6).value = DueDate_Dtp.Text

                ' Grid row j maps to sheet row j + 18. A row whose first cell is DBNull writes
                ' nothing but still advances i, leaving a blank sheet row.
                For j As Integer = 0 To DG_Entry.RowCount - 1
                    i = j + 1
                    If Not IsDBNull(DG_Entry(0, j).Value) Then ' the first column contains a value
                        ' Items 1 to 21 occupy the template's rows 18 to 38, which already carry
                        ' formatting.
                        If i <= 21 Then
                            .cells(i + 17, 1).value = DG_Entry(0, j).Value
                            .cells(i + 17, 2).value = DG_Entry(1, j).Value
                            .cells(i + 17, 5).value = DG_Entry(2, j).Value
                            .cells(i + 17, 6).value = DG_Entry(3, j).Value
                        Else
                            ' Item 22 inserts a new row 39, which pushes the totals down. It then
                            ' copies the formats of row 37, two rows above, column by column onto
                            ' the new row.
                            .rows(i + 17).insert()
                            .cells(i + 17 - 2, 1).copy
                            ' Only formats are pasted, so the values written below are the only
                            ' content in the inserted row.
                            .cells(i + 17, 1).PasteSpecial(Paste:=XlPasteType.xlPasteFormats, _
                                                                         Operation:=XlPasteSpecialOperation.xlPasteSpecialOperationNone, _
                                                                         SkipBlanks:=False, _
                                                                         Transpose:=False)
                            .cells(i + 17 - 2, 2).copy
                            .cells(i + 17, 2).PasteSpecial(Paste:=XlPasteType.xlPasteFormats, _
                                                                         Operation:=XlPasteSpecialOperation.xlPasteSpecialOperationNone, _
                                                                         SkipBlanks:=False, _
                                                                         Transpose:=False)
                            .cells(i + 17 - 2, 3).copy
                            .cells(i + 17, 3).PasteSpecial(Paste:=XlPasteType.xlPasteFormats, _
                                                                         Operation:=XlPasteSpecialOperation.xlPasteSpecialOperationNone, _
                                                                         SkipBlanks:=False, _
                                                                         Transpose:=False)
                            .cells(i + 17 - 2, 4).copy
                            .cells(i + 17, 4).PasteSpecial(Paste:=XlPasteType.xlPasteFormats, _
                                                                         Operation:=XlPasteSpecialOperation.xlPasteSpecialOperationNone, _
                                                                         SkipBlanks:=False, _
                                                                         Transpose:=False)
                            .cells(i + 17 - 2, 5).copy
                            .cells(i + 17, 5).PasteSpecial(Paste:=XlPasteType.xlPasteFormats, _
                                                                         Operation:=XlPasteSpecialOperation.xlPasteSpecialOperationNone, _
                                                                         SkipBlanks:=False, _
                                                                         Transpose:=False)
                            .cells(i + 17 - 2, 6).copy
                            .cells(i + 17, 6).PasteSpecial(Paste:=XlPasteType.xlPasteFormats, _
                                                                         Operation:=XlPasteSpecialOperation.xlPasteSpecialOperationNone, _
                                                                         SkipBlanks:=False, _
                                                                         Transpose:=False)
                            ' Values go to the same columns 1, 2, 5 and 6 as in the fixed block.
                            ' Columns 3 and 4 receive formatting only.
                            .cells(i + 17, 1).value = DG_Entry(0, j).Value
                            .cells(i + 17, 2).value = DG_Entry(1, j).Value
                            .cells(i + 17, 5).value = DG_Entry(2, j).Value
                            .cells(i + 17, 6).value = DG_Entry(3, j).Value
                        End If
                    End If
                Next

                ' i ends as the grid's row count, whether or not the last row had a value. For 25
                ' grid rows, items fill rows 18 to 42 and totals land at 43 to 45.
                If i > 21 Then
                    ' Totals sit one to three rows below the last item row (i + 17), the payee
                    ' line five rows below and the address line eight rows below. For i = 21 this
                    ' gives 39, 40, 41, 43 and 46, the same positions as the fixed branch.
                    .cells(i + 17 + 1, 6).value = Subtotal_Lbl.Text
                    .cells(i + 17 + 2, 6).value = Tax_Txt.Text
                    .cells(i + 17 + 3, 6).value = Total_Lbl.Text
                    .cells(i + 17 + 5, 1).value = "Make all checks payable to " & InitialSettings.CompanyName

                    ' The Fax part is added only when the fax value's second character is numeric.
                    If IsNumeric(Mid(InitialSettings.CompanyFaxNo, 2, 1)) Then
                        .cells(i + 17 + 8, 1).value = InitialSettings.CompanyStreet & ", " &
                                                      InitialSettings.CompanyCity & ", " &
                                                      InitialSettings.CompanyZipCode & ", " &
                                                      "Tel:" & InitialSettings.CompanyPhoneNo & ", " &
                                                      "Fax:" & InitialSettings.CompanyFaxNo & ", " &
                                                      "Email:" & InitialSettings.CompanyEmail
                    Else
                        .cells(i + 17 + 8, 1).value = InitialSettings.CompanyStreet & ", " &
                                                      InitialSettings.CompanyCity & ", " &
                                                      InitialSettings.CompanyZipCode & ", " &
                                                      "Tel:" & InitialSettings.CompanyPhoneNo & ", " &
                                                      "Email:" & InitialSettings.CompanyEmail
                    End If

                Else
                    ' With 21 or fewer items, the template's own totals and footer rows are used
                    ' unchanged.
                    .cells(39, 6).value = Subtotal_Lbl.Text
                    .cells(40, 6).value = Tax_Txt.Text
                    .cells(41, 6).value = Total_Lbl.Text
                    .cells(43, 1).value = "Make all checks payable to " & InitialSettings.CompanyName

                    If IsNumeric(Mid(InitialSettings.CompanyFaxNo, 2, 1)) Then
                        .cells(46, 1).value = InitialSettings.CompanyStreet & ", " &
                                              InitialSettings.CompanyCity & ", " &
                                              InitialSettings.CompanyZipCode & ", " &
                                              "Tel:" & InitialSettings.CompanyPhoneNo & ", " &
                                              "Fax:" & InitialSettings.CompanyFaxNo & ", " &
                                              "Email:" & InitialSettings.CompanyEmail
                    Else
                        .cells(46, 1).value = InitialSettings.CompanyStreet & ", " &
                                              InitialSettings.CompanyCity & ", " &
                                              InitialSettings.CompanyZipCode & ", " &
                                              "Tel:" & InitialSettings.CompanyPhoneNo & ", " &
                                              "Email:" & InitialSettings.CompanyEmail
                    End If
                End If
            End With
            ' Past this point, a failure only shows the message. Excel and the filled workbook
            ' stay open.
            WorkbookOpened = False

            ExcelApplication.Visible = True
            ' With UserControl set to True, Excel stays open under the user's control once this
            ' code's references are released.
            ExcelApplication.UserControl = True
            ExcelApplication.WindowState = Excel.XlWindowState.xlMaximized

            ' Without this setting, the workbook is left open and unsaved for the user to handle.
            If Settings.SaveInSIFolder Then
                ExcelWorkbook.SaveAs(ExcelOutputPath)
            End If

            ' Forces collection so that COM wrappers created by the late-bound cell calls are
            ' finalized and release their Excel references.
            GC.Collect()
            GC.WaitForPendingFinalizers()
        Else
            MsgBox("The invoice template file could not be found: " & ExcelTemplatePath, MsgBoxStyle.OkOnly, Me.Text)
        End If

        ' Keeps the success path from falling into the handler.
        Exit Sub

ErrorHandler:
        ' Clears the active error so the following On Error takes effect. Resume Next then lets
        ' cleanup continue past any further failure.
        On Error GoTo -1
        On Error Resume Next
        If WorkbookOpened Then
            ExcelWorkbook.Close(SaveChanges:=False)
            ExcelWorkbook = Nothing
            ' Receives this click's start time and the current time.
            End_Excel_App(StartTime, DateTime.Now)
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End If
        ' Also shown when the failure came before the workbook opened; in that case nothing is
        ' closed.
        MsgBox(("An error has occurred. Please try again later!"), MsgBoxStyle.OkOnly, Me.Text)
    End Sub
End Class
