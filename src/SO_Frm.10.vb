' Fills a copy of the sales order template in Excel with the form's company, customer, order and
' grid data, shows Excel to the user, and saves the workbook to the sales order folder when
' SaveInSOFolder is set. The shared ExcelApplication, ExcelWorkbook and ExcelProcess fields carry
' state between calls: an existing Excel instance is reused when ExcelProcess has not exited after
' CheckExcelProccess runs, and a new one is started otherwise. Header cells are written first,
' then the grid rows, then the totals and footer, whose rows depend on how many grid rows were
' reached. Every error goes to one handler at the end.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Microsoft.Office.Interop


Partial Public Class SO_Frm
    Inherits System.Windows.Forms.Form

    Private Sub ExportToExcel_Btm_Click(sender As System.Object, e As System.EventArgs) Handles ExportToExcel_Btm.Click
        Dim i As Integer
        ' Any failure jumps to the generic message. A failure before Excel is shown closes the
        ' workbook without saving and ends the Excel instance started here.
        On Error GoTo EndSub
        ' Start time of the export, which the error handler passes to End_Excel_App together with
        ' the time of the failure.
        Dim dtpData As Date = Date.Now
        ' True only from opening the template until just before Excel is shown, which is the span
        ' in which the handler closes the workbook.
        Dim WorkbookOpened As Boolean = False

        Dim TemplatePath As String = LocalFolderPath & "\Sales Order Template.xls"
        ' Named after the transaction ID text; used only when SaveInSOFolder is True.
        Dim SaveFilePath As String = SOFolder & "\Order - " & TransID_Txt.Text & ".xls"

        ' If the template is missing, the click only says so.
        If My.Computer.FileSystem.FileExists(TemplatePath) Then

            CheckExcelProccess()

            If ExcelProcess.HasExited = False Then
                ' The third argument opens the template read-only, so the filled copy can only be
                ' written elsewhere through SaveAs.
                ExcelWorkbook = ExcelApplication.Workbooks.Open(TemplatePath, Type.Missing, True)
            Else
                ExcelApplication = New Excel.ApplicationClass
                ExcelWorkbook = ExcelApplication.Workbooks.Open(TemplatePath, Type.Missing, True)
            End If
            WorkbookOpened = True

            ' Header layout: company in column 1, rows 3 to 7; customer in column 2, rows 9 to 12;
            ' date, order number and customer ID in column 6, rows 3 to 5; job line on row 15.
            ExcelWorkbook.Worksheets(1).cells(3, 1).value = InitialSettings.CompanyName
            ExcelWorkbook.Worksheets(1).cells(4, 1).value = CompanyStreet_Lbl.Text
            ExcelWorkbook.Worksheets(1).cells(5, 1).value = CompanyCity_Lbl.Text & ", " & CompanyZipCode_Lbl.Text
            ExcelWorkbook.Worksheets(1).cells(6, 1).value = CompanyPhoneNo_Lbl.Text
            ExcelWorkbook.Worksheets(1).cells(7, 1).value = InitialSettings.CompanyWebsite
            ExcelWorkbook.Worksheets(1).cells(9, 2).value = CustomerName_Lbl.Text
            ExcelWorkbook.Worksheets(1).cells(10, 2).value = CustomerStreetNo_Lbl.Text
            ExcelWorkbook.Worksheets(1).cells(11, 2).value = CustomerCity_Lbl.Text & ", " & CustomerZipCode_Lbl.Text
            ExcelWorkbook.Worksheets(1).cells(12, 2).value = CustomerPhoneNo_Lbl.Text
            ExcelWorkbook.Worksheets(1).cells(3, 6).value = OrderDate_Dtp.Text
            ExcelWorkbook.Worksheets(1).cells(4, 6).value = OrderNo_Txt.Text
            ExcelWorkbook.Worksheets(1).cells(5, 6).value = CustomerID_Txt.Text
            ExcelWorkbook.Worksheets(1).cells(15, 1).value = Job_Txt.Text
            ExcelWorkbook.Worksheets(1).cells(15, 3).value = Salesperson_Txt.Text
            ExcelWorkbook.Worksheets(1).cells(15, 4).value = PaymentTerms_Txt.Text
            ExcelWorkbook.Worksheets(1).cells(15, 6).value = DueDate_Dtp.Text

            ' Grid row c goes to sheet row c + 18, so c = 0 lands on row 18 and c = 20 on row 38.
            ' Because i follows c, a row skipped for a DBNull first cell leaves its sheet row
            ' blank.
            For c = 0 To DG_Entry.RowCount - 1
                i = c + 1

                If Not IsDBNull(DG_Entry(0, c).Value) Then
                    If i <= 21 Then
                        ExcelWorkbook.Worksheets(1).cells(i + 17, 1).value = DG_Entry(0, c).Value 'Items
                        ExcelWorkbook.Worksheets(1).cells(i + 17, 2).value = DG_Entry(1, c).Value 'Description
                        ExcelWorkbook.Worksheets(1).cells(i + 17, 5).value = DG_Entry(2, c).Value 'Qty
                        ExcelWorkbook.Worksheets(1).cells(i + 17, 6).value = DG_Entry(3, c).Value 'Amount
                    Else
                        ' Past row 21 a sheet row is inserted, which pushes totals and footer
                        ' down, and the formats of the row two above are pasted into columns 1 to
                        ' 6. For example, i = 22 inserts row 39 and copies formats from row 37.
                        ' Values are written after the pastes so the formats do not overwrite
                        ' them.
                        ExcelWorkbook.Worksheets(1).rows(i + 17).insert
                        ExcelWorkbook.Worksheets(1).cells(i + 17 - 2, 1).copy
                        ExcelWorkbook.Worksheets(1).cells(i + 17, 1).PasteSpecial(Paste:=Excel.Constants.xlFormats, Operation:=Excel.Constants.xlNone, SkipBlanks:=False, Transpose:=False)
                        ExcelWorkbook.Worksheets(1).cells(i + 17 - 2, 2).copy
                        ExcelWorkbook.Worksheets(1).cells(i + 17, 2).PasteSpecial(Paste:=Excel.Constants.xlFormats, Operation:=Excel.Constants.xlNone, SkipBlanks:=False, Transpose:=False)
                        ExcelWorkbook.Worksheets(1).cells(i + 17 - 2, 3).copy
                        ExcelWorkbook.Worksheets(1).cells(i + 17, 3).PasteSpecial(Paste:=Excel.Constants.xlFormats, Operation:=Excel.Constants.xlNone, SkipBlanks:=False, Transpose:=False)
                        ExcelWorkbook.Worksheets(1).cells(i + 17 - 2, 4).copy
                        ExcelWorkbook.Worksheets(1).cells(i + 17, 4).PasteSpecial(Paste:=Excel.Constants.xlFormats, Operation:=Excel.Constants.xlNone, SkipBlanks:=False, Transpose:=False)
                        ExcelWorkbook.Worksheets(1).cells(i + 17 - 2, 5).copy
                        ExcelWorkbook.Worksheets(1).cells(i + 17, 5).PasteSpecial(Paste:=Excel.Constants.xlFormats, Operation:=Excel.Constants.xlNone, SkipBlanks:=False, Transpose:=False)
                        ExcelWorkbook.Worksheets(1).cells(i + 17 - 2, 6).copy
                        ExcelWorkbook.Worksheets(1).cells(i + 17, 6).PasteSpecial(Paste:=Excel.Constants.xlFormats, Operation:=Excel.Constants.xlNone, SkipBlanks:=False, Transpose:=False)
                        ExcelWorkbook.Worksheets(1).cells(i + 17, 1).value = DG_Entry(0, c).Value 'Items
                        ExcelWorkbook.Worksheets(1).cells(i + 17, 2).value = DG_Entry(1, c).Value 'Description
                        ExcelWorkbook.Worksheets(1).cells(i + 17, 5).value = DG_Entry(2, c).Value 'Qty
                        ExcelWorkbook.Worksheets(1).cells(i + 17, 6).value = DG_Entry(3, c).Value 'Amount
                    End If
                End If
            Next

            ' The offsets 1, 2, 3, 5 and 8 match the fixed rows 39, 40, 41, 43 and 46 when i is
            ' 21, because 21 + 17 = 38; each row inserted past 21 moves them down by one.
            If i > 21 Then
                ' i holds the index of the last grid row. For example, 25 rows put the subtotal on
                ' row 25 + 18 = 43. An empty grid leaves i at 0 and takes the fixed-row branch.
                ExcelWorkbook.Worksheets(1).cells(i + 17 + 1, 6).value = Subtotal_Lbl.Text
                ExcelWorkbook.Worksheets(1).cells(i + 17 + 2, 6).value = Tax_Txt.Text
                ExcelWorkbook.Worksheets(1).cells(i + 17 + 3, 6).value = Total_Lbl.Text
                ExcelWorkbook.Worksheets(1).cells(i + 17 + 5, 1).value = "Make all checks payable to " & InitialSettings.CompanyName
                ' Fax is included only when its second character is a digit; an empty fax gives an
                ' empty Mid result, which fails IsNumeric.
                If IsNumeric(Mid(CompanyFaxNo, 2, 1)) Then
                    ExcelWorkbook.Worksheets(1).cells(i + 17 + 8, 1).value = CompanyStreet & ", " & CompanyCity & ", " & CompanyZipCode & ", Tel:" & CompanyPhoneNo & ", Fax:" & CompanyFaxNo & ", Email:" & CompanyEmail
                Else
                    ExcelWorkbook.Worksheets(1).cells(i + 17 + 8, 1).value = CompanyStreet & ", " & CompanyCity & ", " & CompanyZipCode & ", Tel:" & CompanyPhoneNo & ", Email:" & CompanyEmail
                End If
            Else
                ' Fixed rows of the template when no rows were inserted.
                ExcelWorkbook.Worksheets(1).cells(39, 6).value = Subtotal_Lbl.Text
                ExcelWorkbook.Worksheets(1).cells(40, 6).value = Tax_Txt.Text
                ExcelWorkbook.Worksheets(1).cells(41, 6).value = Total_Lbl.Text
                ExcelWorkbook.Worksheets(1).cells(43, 1).value = "Make all checks payable to " & InitialSettings.CompanyName
                If IsNumeric(Mid(CompanyFaxNo, 2, 1)) Then
                    ExcelWorkbook.Worksheets(1).cells(46, 1).value = CompanyStreet & ", " & CompanyCity & ", " & CompanyZipCode & ", Tel:" & CompanyPhoneNo & ", Fax:" & CompanyFaxNo & ", Email:" & CompanyEmail
                Else
                    ExcelWorkbook.Worksheets(1).cells(46, 1).value = CompanyStreet & ", " & CompanyCity & ", " & CompanyZipCode & ", Tel:" & CompanyPhoneNo & ", Email:" & CompanyEmail
                End If
            End If

            ' Cleared before showing Excel, so a later failure, for example in SaveAs, leaves the
            ' workbook open for the user instead of closing it.
            WorkbookOpened = False
            ExcelApplication.Visible = True
            ' UserControl hands the instance to the user, so Excel stays open after this code
            ' drops its references.
            ExcelApplication.UserControl = True
            ExcelApplication.WindowState = Excel.XlWindowState.xlMaximized

            If SaveInSOFolder = True Then
                ExcelWorkbook.SaveAs(SaveFilePath)
            End If

            ' Forces collection and finalization of the COM wrappers created by the many
            ' Worksheets and cells calls.
            GC.Collect()
            GC.WaitForPendingFinalizers()
        Else
            MsgBox("The sales order template file could not be found: " & TemplatePath, MsgBoxStyle.OkOnly, Me.Text)
        End If

        Exit Sub
EndSub:
        ' Clears the active error; without it On Error Resume Next would not take effect inside
        ' the handler, and a second error here would go unhandled.
        On Error GoTo -1
        On Error Resume Next
        If WorkbookOpened Then
            ExcelWorkbook.Close(SaveChanges:=False)
            ExcelWorkbook = Nothing
            End_Excel_App(dtpData, Date.Now)
        End If
        ' Shown for every failure, including one after Excel became visible.
        MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)
    End Sub

End Class
