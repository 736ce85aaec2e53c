' Loads journal lines from a chosen Excel sheet into the debit and credit grids, replacing
' whatever they held. The click handler checks the settings and asks for confirmation. It then
' opens the file through a running or new Excel instance, checks the header and finds the last
' data row. Each row goes to one grid according to which amount column is numeric, and the handler
' then recalculates and resets the buttons. Every exit path, including the error handler, closes
' the upload workbook with CloseUploadBook.
Partial Public Class GE_Frm
    Inherits System.Windows.Forms.Form

    Private Sub Upload_Btm_Click(sender As System.Object, e As System.EventArgs) Handles Upload_Btm.Click
        On Error GoTo Catch_Err

        Dim PathStr As String, LRow As Integer
        Dim UploadBook As Microsoft.Office.Interop.Excel.Workbook = Nothing

        If InitialSettings.Validated = False Then Exit Sub

        ' Any answer but Yes, including Cancel, leaves both grids as they are.
        If Dr_Entry.RowCount > 1 Or Cr_Entry.RowCount > 1 Then
            If (MsgBox("Uploading an entry will clear any data that was already entered! Are you sure you want to proceed?" & vbNewLine & "Click yes to clear the grids and upload the entry from the upload file.", MsgBoxStyle.YesNoCancel, Me.Text) <> MsgBoxResult.Yes) Then Exit Sub
        End If

        OpenFileDialog1.Title = "Locate the upload file"
        ' If the dialog is cancelled, PathStr is never assigned, so the existence check below ends
        ' the upload.
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then PathStr = OpenFileDialog1.FileName

        If FileIO.FileSystem.FileExists(PathStr) = False Then
            MsgBox("Please enter a valid path for the upload file", MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End If

        ' An Excel process that is still running is reused; otherwise a new Excel application is
        ' created. Workbooks.Add opens a new workbook based on the file rather than the file
        ' itself.
        CheckExcelProccess()
        If ExcelSubs.ExcelProcess.HasExited = False Then
            ExcelWorkbook = ExcelApplication.Workbooks.Add(PathStr)
        Else
            ExcelApplication = New Microsoft.Office.Interop.Excel.ApplicationClass
            ExcelWorkbook = ExcelApplication.Workbooks.Add(PathStr)
        End If
        ' UploadBook keeps the reference that every later exit passes to CloseUploadBook.
        UploadBook = ExcelWorkbook

        ' Cell B1 must read exactly "Account ID", or the sheet is rejected before the grids are
        ' touched.
        If ExcelWorkbook.Worksheets(1).cells(1, 2).value <> "Account ID" Then
            MsgBox("Invalid upload file format!" & vbNewLine & vbNewLine & "Please click on the U.File button to open the upload file that should be used to upload the entry details!", MsgBoxStyle.Critical, Me.Text)
            CloseUploadBook(UploadBook)
            Exit Sub
        End If

        Dr_Entry.Rows.Clear()
        Cr_Entry.Rows.Clear()

        ' The last data row is found at the first row where column B is not numeric and column A
        ' is empty. For example, with data in rows 2 to 5 and row 6 blank, LRow = 5. If no such
        ' row is found by row 50000, LRow stays 0 and the loop below runs no rows.
        For Ln = 2 To 50000
            If IsNumeric(ExcelWorkbook.Worksheets(1).cells(Ln, 2).value) = False Then
                If ExcelWorkbook.Worksheets(1).cells(Ln, 1).value = "" Then
                    LRow = Ln - 1
                    GoTo 10
                End If
            End If
        Next Ln
10:
        ' LRow = 1 means row 2 is already blank. LRow = 2 means only row 2 holds data, and that
        ' case is rejected as well.
        If LRow = 1 Or LRow = 2 Then
            MsgBox("Please use the Entry Upload file and populate it with the account IDs and amounts needed for this entry!", MsgBoxStyle.Critical, Me.Text)
            CloseUploadBook(UploadBook)
            Exit Sub
        End If

        ' Fresh cells and rows are built for both grids on every pass, but at most one of the two
        ' rows is added.
        For Ln = 2 To LRow
            Dim DrAccName As New DataGridViewComboBoxCell
            Dim DrAccID As New DataGridViewComboBoxCell
            Dim CrAccName As New DataGridViewComboBoxCell
            Dim CrAccID As New DataGridViewComboBoxCell
            Dim DrAmount As New DataGridViewTextBoxCell
            Dim DrTax As New DataGridViewTextBoxCell
            Dim DrLineDesc As New DataGridViewTextBoxCell
            Dim CrAmount As New DataGridViewTextBoxCell
            Dim CrLineDesc As New DataGridViewTextBoxCell
            Dim DrSide As New DataGridViewTextBoxCell
            Dim CrSide As New DataGridViewTextBoxCell
            Dim DrTotal As New DataGridViewTextBoxCell
            Dim Dr_Entries As New DataGridViewRow
            Dim Cr_Entries As New DataGridViewRow

            Main_Frm.Updates_PB.Visible = True
            Main_Frm.Status_Lbl.Text = "Uploading..."

            ' The bar shows the share of rows reached; for example, Ln = 3 of LRow = 6 gives 50.
            If ((Ln / LRow) * 100) <= 100 Then Main_Frm.Updates_PB.Value = (Ln / LRow) * 100
            Main_Frm.Updates_PB.PerformStep()

            DrAccName.FlatStyle = FlatStyle.Flat
            DrAccID.FlatStyle = FlatStyle.Flat
            CrAccName.FlatStyle = FlatStyle.Flat
            CrAccID.FlatStyle = FlatStyle.Flat
            DrAmount.Style.Format = "C"
            DrTax.Style.Format = "C"
            CrAmount.Style.Format = "C"
            DrTotal.Style.Format = "C"

            ' Cells are added in grid column order: name, ID, side, amount, description, tax,
            ' total. The credit row stops after description.
            Dr_Entries.Cells.Add(DrAccName)
            Dr_Entries.Cells.Add(DrAccID)
            Dr_Entries.Cells.Add(DrSide)
            Dr_Entries.Cells.Add(DrAmount)
            Dr_Entries.Cells.Add(DrLineDesc)
            Dr_Entries.Cells.Add(DrTax)
            Dr_Entries.Cells.Add(DrTotal)

            Cr_Entries.Cells.Add(CrAccName)
            Cr_Entries.Cells.Add(CrAccID)
            Cr_Entries.Cells.Add(CrSide)
            Cr_Entries.Cells.Add(CrAmount)
            Cr_Entries.Cells.Add(CrLineDesc)
            Dr_Entries.DefaultCellStyle.BackColor = Color.White
            Cr_Entries.DefaultCellStyle.BackColor = Color.White

            ' A row needs a numeric account ID in column B. A numeric column C makes it a debit;
            ' otherwise a numeric column D makes it a credit. A row with neither is skipped.
            If IsNumeric(ExcelWorkbook.Worksheets(1).cells(Ln, 2).value) = True Then
                If IsNumeric(ExcelWorkbook.Worksheets(1).cells(Ln, 3).value) = True Then

                    ' Each value is added to the combo's item list before it is set as the cell
                    ' value, so the value is one of the combo's choices.
                    DrAccName.Items.Add(ExcelWorkbook.Worksheets(1).cells(Ln, 1).value)
                    DrAccName.Value = ExcelWorkbook.Worksheets(1).cells(Ln, 1).value
                    DrAccID.Items.Add(ExcelWorkbook.Worksheets(1).cells(Ln, 2).value)
                    DrAccID.Value = ExcelWorkbook.Worksheets(1).cells(Ln, 2).value
                    DrSide.Value = "Dr"
                    DrAmount.Value = ExcelWorkbook.Worksheets(1).cells(Ln, 3).value
                    DrLineDesc.Value = ExcelWorkbook.Worksheets(1).cells(Ln, 5).value
                    DrTax.Value = ExcelWorkbook.Worksheets(1).cells(Ln, 6).value
                    ' The total is amount plus tax; for example, 100 and 15 give 115.
                    DrTotal.Value = DrAmount.Value + DrTax.Value

                    Dr_Entry.Rows.Add(Dr_Entries)

                Else

                    If IsNumeric(ExcelWorkbook.Worksheets(1).cells(Ln, 4).value) = True Then
                        CrAccName.Items.Add(ExcelWorkbook.Worksheets(1).cells(Ln, 1).value)
                        CrAccName.Value = ExcelWorkbook.Worksheets(1).cells(Ln, 1).value
                        CrAccID.Items.Add(ExcelWorkbook.Worksheets(1).cells(Ln, 2).value)
                        CrAccID.Value = ExcelWorkbook.Worksheets(1).cells(Ln, 2).value
                        CrSide.Value = "Cr"

                        CrAmount.Value = ExcelWorkbook.Worksheets(1).cells(Ln, 4).value
                        CrLineDesc.Value = ExcelWorkbook.Worksheets(1).cells(Ln, 5).value

                        Cr_Entry.Rows.Add(Cr_Entries)
                    End If

                End If
            End If
        Next
        Main_Frm.Updates_PB.Visible = False
        Main_Frm.Status_Lbl.Text = "Ready"
        ' Grid totals are recomputed from the uploaded lines. Validate is enabled and Save is
        ' disabled.
        Calculate()
        Validate_Btm.Enabled = True
        Save_Btm.Enabled = False
        Dr_Entry.CurrentCell.Selected = False
        Dr_Entry.ClearSelection()
        Cr_Entry.CurrentCell.Selected = False
        Cr_Entry.ClearSelection()
        CloseUploadBook(UploadBook)
        Exit Sub

Catch_Err:
        ' A zero error number shows a generic wrong-file message; any other error shows its own
        ' description.
        If Err.Number = 0 Then
            MsgBox("Please select the correct Upload file!")
        Else
            MsgBox(Err.Description)
        End If
        Main_Frm.Updates_PB.Visible = False
        Main_Frm.Status_Lbl.Text = "Ready"
        CloseUploadBook(UploadBook)
        Exit Sub
    End Sub

    Private Sub Cr_Entry_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Cr_Entry.CellContentClick

    End Sub

End Class
