' Loads journal-entry lines from an Excel upload sheet into the DG_Entry grid, and fills the
' EntryUpload.xls template with the chart-of-accounts list so users can copy account IDs into it.
' Both Excel paths call CheckExcelProccess first, then reuse the running ExcelApplication or
' create a new one, and keep the open workbook in the shared ExcelWorkbook. After an upload the
' form recalculates, enables Validate and disables Save, so the uploaded lines must be validated
' before they can be saved. The print buttons copy the grid and header fields into Printing before
' opening a dialog, and the transaction-ID box and grid row events switch the action buttons on
' and off.
Option Explicit On

Imports System.Windows.Forms
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.FileIO.FileSystem


Partial Public Class JE_Frm
    Inherits System.Windows.Forms.Form

    Private Sub Upload_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Upload_Btm.Click

        On Error GoTo Err
        ' Stops the upload before any file dialog appears when InitialSettings.Validated() returns
        ' False.
        If InitialSettings.Validated() = False Then
            Exit Sub
        End If

        Dim path As String
        Dim temp As Integer
        Dim row As Integer
        Dim uploadBook As Excel.Workbook = Nothing

        With OpenFileDialog1
            .Title = "Locate the upload file"
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                path = (OpenFileDialog1.FileName)

            End If
        End With
        ' A cancelled dialog leaves path empty, so the sub exits without a message; any other
        ' missing path gets the error box.
        If (FileExists(path) = False) Then
            If path = "" Then Exit Sub
            MsgBox("Please enter a valid path for the upload file", MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End If

        'sets excel app/workbook object
        CheckExcelProccess()
        ' Workbooks.Add with a file path creates a new workbook that uses the file as a template,
        ' so the user's upload file is only read.
        If ExcelProcess.HasExited = False Then
            ExcelWorkbook = ExcelApplication.Workbooks.Add(path)
        Else
            ExcelApplication = New Excel.ApplicationClass
            ExcelWorkbook = ExcelApplication.Workbooks.Add(path)
        End If
        ' uploadBook holds the workbook so each exit path, including the error handler, can pass
        ' it to CloseUploadBook.
        uploadBook = ExcelWorkbook

        ' Cell B1 must hold the header "Account ID"; this is the only check that the workbook is
        ' an upload file.
        If ExcelWorkbook.Worksheets(1).cells(1, 2).value <> "Account ID" Then
            MsgBox("Invalid upload file format!" & vbNewLine & vbNewLine & _
           "Please click on the U.File button to open the upload file that should be used to upload the entry details!", MsgBoxStyle.Critical, Me.Text)
            CloseUploadBook(uploadBook)
            Exit Sub
        End If

        Me.DG_Entry.Rows.Clear()
        ' Finds the last data row: the scan stops at the first row whose column B is not numeric
        ' and whose column A is empty. For example, if rows 2–4 are filled and row 5 is blank,
        ' temp becomes 4.
        For i = 2 To 50000
            If IsNumeric(ExcelWorkbook.Worksheets(1).cells(i, 2).value) = False Then
                If ExcelWorkbook.Worksheets(1).cells(i, 1).value = "" Then
                    temp = i - 1
                    GoTo 10
                End If
            End If
        Next

10:     If temp = 1 Or temp = 2 Then
            MsgBox("Please use the Entry Upload file and populate it with the account IDs and amounts needed for this entry!", MsgBoxStyle.Critical, Me.Text)
            CloseUploadBook(uploadBook)
            Exit Sub
        End If

        ' Each grid row is built from five new cells added in the grid's column order: account,
        ' account ID, Dr/Cr, amount and description.
        For row = 2 To temp
            Dim DG_Acc As New DataGridViewComboBoxCell
            Dim DG_AccID As New DataGridViewComboBoxCell
            Dim DG_DrCr As New DataGridViewComboBoxCell
            Dim DG_dramt As New DataGridViewTextBoxCell
            Dim DG_Desc As New DataGridViewTextBoxCell
            Dim NewRow As New DataGridViewRow

            Main_Frm.Updates_PB.Visible = True
            Main_Frm.Status_Lbl.Text = "Uploading..."
            ' Progress is the share of rows done. With temp = 4, row 3 sets the bar to 75, and the
            ' check keeps the value at 100 or below.
            If (row / temp) * 100 <= 100 Then Main_Frm.Updates_PB.Value = (row / temp) * 100
            Main_Frm.Updates_PB.PerformStep()
            DG_Acc.FlatStyle = FlatStyle.Flat
            DG_AccID.FlatStyle = FlatStyle.Flat
            DG_DrCr.FlatStyle = FlatStyle.Flat
            DG_dramt.Style.Format = "C"
            NewRow.Cells.Add(DG_Acc)
            NewRow.Cells.Add(DG_AccID)
            NewRow.Cells.Add(DG_DrCr)
            NewRow.Cells.Add(DG_dramt)
            NewRow.Cells.Add(DG_Desc)
            NewRow.DefaultCellStyle.BackColor = Drawing.Color.White
            ' A row whose column B is not numeric is still added to the grid, but with empty
            ' cells. This covers a row that has only a name in column A.
            If IsNumeric(ExcelWorkbook.Worksheets(1).cells(row, 2).value) Then
                ' Each combo cell gets its own value as its only item, because a
                ' DataGridViewComboBoxCell needs its value to be in its item list.
                DG_Acc.Items.Add(ExcelWorkbook.Worksheets(1).cells(row, 1).value)
                DG_Acc.Value = ExcelWorkbook.Worksheets(1).cells(row, 1).value
                DG_AccID.Items.Add(ExcelWorkbook.Worksheets(1).cells(row, 2).value)
                DG_AccID.Value = ExcelWorkbook.Worksheets(1).cells(row, 2).value
                ' A numeric debit in column C takes priority. Column D is read as a credit only
                ' when C is not numeric. If neither is numeric, Dr/Cr and the amount stay empty.
                If IsNumeric(ExcelWorkbook.Worksheets(1).cells(row, 3).value) Then
                    DG_DrCr.Items.Add("Dr")
                    DG_DrCr.Value = "Dr"
                    DG_dramt.Value = ExcelWorkbook.Worksheets(1).cells(row, 3).value
                ElseIf IsNumeric(ExcelWorkbook.Worksheets(1).cells(row, 4).value) Then
                    DG_DrCr.Items.Add("Cr")
                    DG_DrCr.Value = "Cr"
                    DG_dramt.Value = ExcelWorkbook.Worksheets(1).cells(row, 4).value
                End If
                DG_Desc.Value = ExcelWorkbook.Worksheets(1).cells(row, 5).value

            End If
            Me.DG_Entry.Rows.Add(NewRow)
        Next
        Main_Frm.Updates_PB.Visible = False
        Main_Frm.Status_Lbl.Text = "Ready"

        ' Calculate runs once after all rows are added rather than once per row. Save stays
        ' disabled until Validate succeeds.
        Calculate()
        Validate_Btm.Enabled = True
        Save_Btm.Enabled = False
        Me.DG_Entry.CurrentCell.Selected = False
        Me.DG_Entry.ClearSelection()
        CloseUploadBook(uploadBook)

        Exit Sub

' Shows the error text, then resets the main form's progress bar and status, and closes the
' workbook the same way a normal exit does.
Err:    If Err.Number = 0 Then
            MsgBox("Please select the correct Upload file!")
        Else
            MsgBox(Err.Description)

        End If
        Main_Frm.Updates_PB.Visible = False
        Main_Frm.Status_Lbl.Text = "Ready"
        CloseUploadBook(uploadBook)
    End Sub

    Private Sub DG_Entry_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Entry.CellContentClick

    End Sub
    ''' <summary>
    ''' Opens EntryUpload.xls from LocalFolderPath as read-only, writes the account list into it,
    ''' and then hands Excel to the user. If the file is absent, nothing happens.
    ''' </summary>
    Sub PopulateUploadFile()
        On Error GoTo Err
        Dim x As Integer = 2
        Dim xlWSheet As Excel.Worksheet
        Dim dbConA As New ADODB.Connection
        Dim dbConB As New ADODB.Connection
        Dim dbRsA, dbRsB As New ADODB.Recordset
        Dim sql As String

        'open the file
        Dim myFile As String = LocalFolderPath & "\" & "EntryUpload.xls"
        If My.Computer.FileSystem.FileExists(myFile) Then
            CheckExcelProccess()
            If ExcelProcess.HasExited = False Then
                ' The third argument of Workbooks.Open is ReadOnly, so the template on disk is not
                ' overwritten by these writes.
                ExcelWorkbook = ExcelApplication.Workbooks.Open(myFile, , True)
            Else
                ExcelApplication = New Excel.ApplicationClass
                ExcelWorkbook = ExcelApplication.Workbooks.Open(myFile, , True)
            End If
10:         xlWSheet = ExcelWorkbook.Worksheets(1)
            dbConB.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                 "Data Source=" & GlobalSubs.FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"

            ' Selects only rows of type 'Account' and leaves out the account whose ID equals
            ' ProfitAccID, which is passed as the parameter. The results are sorted by the level
            ' columns so the list follows the account hierarchy.
            sql = "select * from COA where COA.Type ='Account' and COA.Acc_ID <> ?" & " Order by COA.levelA,COA.Level0, COA.Level1, COA.Level2, COA.Level3 , COA.Level"
            dbConA.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                  "Data Source=" & GlobalSubs.FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
            dbConA.Open()
            Dim cmdA As New ADODB.Command
            cmdA.ActiveConnection = dbConA
            cmdA.CommandText = sql
            cmdA.Parameters.Append(cmdA.CreateParameter("AccID", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, ProfitAccID))
            ' A static cursor is used so RecordCount gives the real row count, which sets the loop
            ' bound below.
            dbRsA.Open(cmdA, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            'populate rows with account info
            If dbRsA.RecordCount > 0 Then
                dbRsA.MoveFirst()
                For j = 0 To dbRsA.RecordCount - 1
                    xlWSheet.Cells(x, 9).Value = dbRsA.Fields("Account").Value
                    xlWSheet.Cells(x, 10).Value = dbRsA.Fields("Acc_ID").Value
                    xlWSheet.Cells(x, 10).HorizontalAlignment = Excel.Constants.xlLeft
                    dbRsA.MoveNext()
                    x = x + 1

                Next
            End If
            dbRsA.Close()
            dbConA.Close()
            ' Making Excel visible and setting UserControl leaves the workbook open for the user
            ' after the sub returns, so it is not closed here.
            ExcelApplication.Visible = True
            ExcelApplication.WindowState = Excel.XlWindowState.xlMaximized
            ExcelApplication.UserControl = True
        End If
        Exit Sub
' The error box appears only when DBCheckCommunicated reports the database as connected. The
' recordset and connection are closed only if they are still open.
Err:    DBCheckCommunicated()
        If DBConnected Then MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)
        If dbRsA.State <> ADODB.ObjectStateEnum.adStateClosed Then dbRsA.Close()
        If dbConA.State <> ADODB.ObjectStateEnum.adStateClosed Then dbConA.Close()

    End Sub

    ''' <summary>
    ''' The three print handlers fill the same Printing fields, and differ only in the dialog they
    ''' open last. Errors are ignored, so a failed assignment does not stop the dialog from opening.
    ''' </summary>
    Private Sub PageSetup_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSetup_Btm.Click

        On Error Resume Next
        Printing.GridToPrint = Me.DG_Entry
        Printing.DocType = "Entry"
        ' The form caption, in upper case, is used as the entry type on the printout.
        Printing.EntryType = UCase(Me.Text)
        Printing.EntryID = Me.TransID_Txt.Text
        Printing.EntryDate = Me.TransDate_Dtp.Text
        Printing.EntryAmt = Me.TransAmount
        Printing.EntryDescr = Me.TransDesc_Txt.Text

        PageSetup_Frm.ShowDialog()
    End Sub

    Private Sub PrintPreview_Btm_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreview_Btm.Click

        On Error Resume Next
        Printing.GridToPrint = Me.DG_Entry
        Printing.DocType = "Entry"
        Printing.EntryType = UCase(Me.Text)
        Printing.EntryID = Me.TransID_Txt.Text
        Printing.EntryDate = Me.TransDate_Dtp.Text
        Printing.EntryAmt = Me.TransAmount
        Printing.EntryDescr = Me.TransDesc_Txt.Text
        Printing.InitiatePrintPreview()
    End Sub

    Private Sub Print_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Print_Btm.Click

        On Error Resume Next
        Printing.GridToPrint = Me.DG_Entry
        Printing.DocType = "Entry"
        Printing.EntryType = UCase(Me.Text)
        Printing.EntryID = Me.TransID_Txt.Text
        Printing.EntryDate = Me.TransDate_Dtp.Text
        Printing.EntryAmt = Me.TransAmount
        Printing.EntryDescr = Me.TransDesc_Txt.Text

        Printing.InitiatePrintDialog()
    End Sub

    ''' <summary>
    ''' Edit, Delete, Copy and Reverse are available only while a transaction ID is shown.
    ''' </summary>
    Private Sub TransactionID_Txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransID_Txt.TextChanged
        On Error Resume Next
        If Me.TransID_Txt.Text <> "" Then
            Me.Edit_Btm.Enabled = True
            Me.Delete_Btm.Enabled = True
            Me.Copy_Btm.Enabled = True
            Me.Reverse_Btm.Enabled = True
        Else
            Me.Edit_Btm.Enabled = False
            Me.Delete_Btm.Enabled = False
            Me.Copy_Btm.Enabled = False
            Me.Reverse_Btm.Enabled = False
        End If

        ' TransID is updated only for a non-empty ID, so clearing the box keeps the last ID.
        If Me.TransID_Txt.Text <> "" Then
            TransID = Me.TransID_Txt.Text
        End If

    End Sub
    Private Sub FormHelp_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormHelp_Btm.Click

    End Sub

    Private Sub EntryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EntryToolStripMenuItem.Click
        On Error Resume Next
        ' Opens the entries help page under the base URL in the default handler, and ignores any
        ' error.
        Process.Start(URL & "/entries.html")

    End Sub

    Private Sub UploadFunctionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UploadFunctionToolStripMenuItem.Click
        On Error Resume Next

        Process.Start(URL & "/entry-advanced-functions.html")
    End Sub

    Private Sub Delete_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Delete_Btm.Click

        ' Deleting is refused when FYLocked reports that the fiscal year of the transaction date
        ' is closed.
        If FYLocked(Me.TransDate_Dtp.Value) Then MsgBox("This Transaction cannot be deleted because Fiscal Year " & Me.FiscalYear & " is closed!", MsgBoxStyle.Critical, Me.Text) : Exit Sub
        ' Any answer other than Yes, including Cancel, ends the sub without deleting.
        If MsgBox("Are you sure you want to delete this transaction?", MsgBoxStyle.YesNoCancel, Me.Text) <> MsgBoxResult.Yes Then Exit Sub
        Delete()

    End Sub

    Private Sub DG_Entry_RowEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Entry.RowEnter
        On Error Resume Next

        ' Entering any grid row enables the delete-row button.
        DeleteRow_Btm.Enabled = True

    End Sub

    Private Sub DG_Entry_RowLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Entry.RowLeave

    End Sub


End Class
