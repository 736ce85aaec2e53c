' Handlers for the general entry form: exporting the chart of accounts into an Excel upload
' template, colouring the balance check label, preparing print jobs, opening help pages and
' switching the form between transaction types. PopulateUploadFile opens a local workbook, fills
' two columns from a parameterised Access query and hands Excel over to the user. The print,
' preview and page setup handlers copy the same entry fields into shared variables before handing
' control to the printing routines. The transaction type handler keeps CurrentTransType and the
' RestoringTransType flag in step, so a change the user rejects can be undone without its own
' logic running a second time; each change it accepts ends with PopulateAccounts.
Imports Microsoft.Office.Interop

Partial Public Class GE_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the first worksheet of EntryUpload.xls in the local folder with every COA row of type
    ''' Account except the profit account, then shows Excel to the user. If the file does not exist,
    ''' nothing happens and no message is shown.
    ''' </summary>
    Public Sub PopulateUploadFile()
        On Error GoTo Err_Renamed
        Dim GEWS As Excel.Worksheet
        ' Data starts on row 2, which leaves row 1 of the sheet free for headings.
        Dim RowCounter As Integer = 2
        Dim DBCon, DCon1 As New ADODB.Connection
        Dim Rs, Rs1 As New ADODB.Recordset
        Dim Sql As String

        Dim Path As String = LocalFolderPath & "\EntryUpload.xls"

        ' Once the file is found, any error in the steps below jumps to Err_Renamed.
        If My.Computer.FileSystem.FileExists(Path) Then
            ' CheckExcelProccess is expected to refresh ExcelProcess. A running process lets the
            ' existing ExcelApplication be reused; otherwise a new Excel instance is started
            ' before the workbook is opened.
            CheckExcelProccess()

            If ExcelProcess.HasExited = False Then
                ' The workbook opens read-only, so the user's changes cannot overwrite the
                ' template in place and must be saved under another name.
                ExcelWorkbook = ExcelApplication.Workbooks.Open(Path, ReadOnly:=True)
            Else
                ExcelApplication = New Excel.Application
                ExcelWorkbook = ExcelApplication.Workbooks.Open(Path, ReadOnly:=True)
            End If


10:         GEWS = ExcelWorkbook.Worksheets(1)

            'Populate the Back-End lists for the General Entry Page Accounts:
            DCon1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
            ' Only the excluded account ID goes through the "?" placeholder. It is bound by
            ' position to the AccID parameter added below, so the ID text never becomes part of
            ' the SQL string. The ORDER BY sorts by the level columns so the accounts appear in
            ' hierarchy order.
            Sql = "select * from COA where COA.Type ='" & "Account" & "' and COA.Acc_ID <> ? Order by COA.levelA,COA.Level0, COA.Level1, COA.Level2, COA.Level3 , COA.Level"
            DBCon.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"

            ' The connection is opened here and is closed either after the loop or in the error
            ' handler.
            DBCon.Open()
            Dim Cmd As New ADODB.Command
            Cmd.ActiveConnection = DBCon
            Cmd.CommandText = Sql
            Cmd.Parameters.Append(Cmd.CreateParameter("AccID", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, ProfitAccID))
            ' Cursor type 3 (adOpenStatic) and lock type 3 (adLockOptimistic) are used. A static
            ' cursor reports an accurate RecordCount, and the loop below depends on that count.
            Rs.Open(Cmd, , 3, 3)

            If Rs.RecordCount > 0 Then

                Rs.MoveFirst()

                ' The loop runs RecordCount times and writes one account per row. For example,
                ' with three accounts the names go to I2:I4 and the IDs to J2:J4.
                For CountAcc As Integer = 0 To Rs.RecordCount - 1

                    GEWS.Cells(RowCounter, 9).Value = Rs.Fields("Account").Value
                    GEWS.Cells(RowCounter, 10).Value = Rs.Fields("Acc_ID").Value
                    ' IDs are aligned to the left, so numeric-looking IDs line up with the text
                    ' around them.
                    GEWS.Cells(RowCounter, 10).HorizontalAlignment = Excel.Constants.xlLeft

                    Rs.MoveNext()
                    RowCounter = RowCounter + 1
                Next

            End If
            Rs.Close()
            DBCon.Close()

            ' Excel is made visible and maximised. UserControl = True leaves the Excel window in
            ' the user's hands, so it stays open after this code is done with it.
            ExcelApplication.Visible = True
            ExcelApplication.WindowState = Excel.XlWindowState.xlMaximized
            ExcelApplication.UserControl = True

        End If
        Exit Sub

' The handler closes the recordset and connection only if they are still open, so it can run at
' any point in the sequence. DBCheckCommunicated then refreshes DBConnected, and the generic
' message is shown only when the database is reachable.
Err_Renamed:
        If Rs.State <> ADODB.ObjectStateEnum.adStateClosed Then Rs.Close()
        If DBCon.State <> ADODB.ObjectStateEnum.adStateClosed Then DBCon.Close()
        DBCheckCommunicated()
        If DBConnected Then
            MsgBox("An error has occurred. Please try again later!", , Me.Text)
        End If

    End Sub
    ''' <summary>
    ''' The label turns red while TotalAmounts converts to any nonzero value and green when it is
    ''' exactly zero. With On Error Resume Next, a failed conversion skips to the next statement and
    ''' may still change the colour.
    ''' </summary>
    Private Sub TotalCheck_Lbl_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TotalCheck_Lbl.TextChanged
        On Error Resume Next

        If Convert.ToDouble(TotalAmounts) <> 0 Then
            TotalCheck_Lbl.ForeColor = Color.Red
        Else
            TotalCheck_Lbl.ForeColor = Color.Green
        End If

    End Sub

    Private Sub CheckNo_Txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckNo_Txt.TextChanged
    End Sub

    ''' <summary>
    ''' Stops early if InitialSettings.Validated() is False. If either grid has more than one row,
    ''' anything other than Yes cancels the upload. The credit card form then opens modally.
    ''' </summary>
    Private Sub CreditCard_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreditCard_Btm.Click
        On Error Resume Next
        If InitialSettings.Validated() = False Then Exit Sub

        If Dr_Entry.RowCount > 1 Or Cr_Entry.RowCount > 1 Then
            If MsgBox("Uploading a credit card statement will clear any data that was already entered! Are you sure you want to proceed?" & vbCrLf & "Click yes to clear the grids and proceed with the upload.", MsgBoxStyle.YesNoCancel, Me.Text) <> MsgBoxResult.Yes Then Exit Sub
        End If
        ' Tax is read-only only under the Depreciation, Wages Payable, Income Tax, Payment to
        ' Vendor and Other Payments types. In those cases the type text is blanked before the
        ' credit card upload begins.
        If Tax.ReadOnly = True Then TransactionType_Cbx.Text = ""
        CreditCard_Frm.ShowDialog()


    End Sub
    ''' <summary>
    ''' Loads the shared print variables with the current entry and opens the preview. The page
    ''' setup and print handlers below assign the same values, so a field added here must be added
    ''' to all three. The debit grid is the one passed as the grid to print.
    ''' </summary>
    Private Sub PrintPreview_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreview_Btm.Click
        On Error Resume Next

        GridToPrint = Dr_Entry
        DocType = "Entry"
        EntryType = UCase(Me.Text)
        EntryID = TransID_Txt.Text
        EntryDate = TransDate_Dtp.Text
        EntryAmt = TransAmount
        EntryDescr = TransDesc_Txt.Text
        DrDesc = "Dr " & DrAccount_Lbl.Text
        CrDesc = "Cr " & CrAccount_Lbl.Text

        InitiatePrintPreview()
    End Sub

    ''' <summary>
    ''' Assigns the same print variables as the preview handler before showing the page setup
    ''' dialog, so the dialog works with the current entry.
    ''' </summary>
    Private Sub PageSetup_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSetup_Btm.Click
        On Error Resume Next

        GridToPrint = Dr_Entry
        DocType = "Entry"
        EntryType = UCase(Me.Text)
        EntryID = TransID_Txt.Text
        EntryDate = TransDate_Dtp.Text
        EntryAmt = TransAmount
        EntryDescr = TransDesc_Txt.Text
        DrDesc = "Dr " & DrAccount_Lbl.Text
        CrDesc = "Cr " & CrAccount_Lbl.Text

        PageSetup_Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Assigns the same print variables again, then opens the print dialog.
    ''' </summary>
    Private Sub Print_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Print_Btm.Click
        On Error Resume Next

        GridToPrint = Dr_Entry
        DocType = "Entry"
        EntryType = UCase(Me.Text)
        EntryID = TransID_Txt.Text
        EntryDate = TransDate_Dtp.Text
        EntryAmt = TransAmount
        EntryDescr = TransDesc_Txt.Text
        DrDesc = "Dr " & DrAccount_Lbl.Text
        CrDesc = "Cr " & CrAccount_Lbl.Text

        InitiatePrintDialog()

    End Sub

    ''' <summary>
    ''' Opens a help page under URL with the system's default handler. The upload and credit card
    ''' menu items both point to the same advanced functions page.
    ''' </summary>
    Private Sub UploadFunctionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UploadFunctionToolStripMenuItem.Click
        On Error Resume Next
        System.Diagnostics.Process.Start(URL & "/entry-advanced-functions.html")
    End Sub
    Private Sub CreditCardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreditCardToolStripMenuItem.Click
        On Error Resume Next
        System.Diagnostics.Process.Start(URL & "/entry-advanced-functions.html")
    End Sub

    Private Sub EntryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EntryToolStripMenuItem.Click
        On Error Resume Next
        System.Diagnostics.Process.Start(URL & "/entries.html")
    End Sub

    ''' <summary>
    ''' Set only while the handler below puts the combo back to its previous type. Changing the text
    ''' raises SelectedIndexChanged again, and this flag makes that nested call exit at once.
    ''' </summary>
    Private RestoringTransType As Boolean

    ''' <summary>
    ''' When in edit mode with more than one row in either grid, a real type change asks for
    ''' confirmation. Declining restores CurrentTransType; accepting clears both grids and
    ''' recalculates. The chosen type then sets the account labels and whether Tax, Total and
    ''' AutoCalculateAmt can be edited. Only in edit mode does it also set the DrAccount and
    ''' CrAccount keys, enable or lock the check and invoice fields, clear them and reset both due
    ''' dates to today.
    ''' </summary>
    Private Sub TransactionType_Cbx_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransactionType_Cbx.SelectedIndexChanged
        On Error Resume Next
        If RestoringTransType Then Exit Sub

        If EditMode = True Then
            If Dr_Entry.RowCount > 1 Or Cr_Entry.RowCount > 1 Then
                ' Re-selecting the type that is already current never prompts and never clears the
                ' grids.
                If CurrentTransType <> TransactionType_Cbx.SelectedItem.ToString Then
                    If MsgBox("Changing the transaction type will clear all accounts entered already in the grids! Are you sure you want to proceed?" & vbCrLf & "Click yes to clear the grids and change the transaction type or click no/cancel to continue with the current entry.", MsgBoxStyle.YesNoCancel, Me.Text) <> MsgBoxResult.Yes Then
                        RestoringTransType = True
                        TransactionType_Cbx.Text = CurrentTransType
                        RestoringTransType = False
                        Exit Sub
                    End If
                    Dr_Entry.ClearSelection()
                    Dr_Entry.Rows.Clear()
                    Cr_Entry.ClearSelection()
                    Cr_Entry.Rows.Clear()
                    ' Calculate runs after the rows are cleared, so the totals reflect the
                    ' now-empty grids.
                    Calculate()
                End If
            End If
        End If

        ' Depreciation, Wages Payable and Income Tax share the same layout: Tax, Total and
        ' AutoCalculateAmt are locked, and so are both number fields and both due dates.
        If TransactionType_Cbx.Text = "Depreciation" Then
            TransTypeInfo_Lbl.Text = "Depreciation of fixed assets"
            CrAccount_Lbl.Text = "Accumulated Depreciation"
            DrAccount_Lbl.Text = "Depreciation Expenses"
            Tax.ReadOnly = True
            Total.ReadOnly = True
            AutoCalculateAmt.ReadOnly = True
            If EditMode = True Then
                DrAccount = "Dep"
                CrAccount = "Acc Dep"
                CheckNo_Txt.ReadOnly = True : CheckNo_Txt.BackColor = Color.WhiteSmoke
                InvoiceNo_Txt.ReadOnly = True : InvoiceNo_Txt.BackColor = Color.WhiteSmoke
                PaymentDueDate_Dtp.Enabled = False : InvoiceDueDate_Dtp.Enabled = False
                PaymentDueDate_Dtp.Value = Today : InvoiceDueDate_Dtp.Value = Today
                CheckNo_Txt.Text = "" : InvoiceNo_Txt.Text = ""
            End If
        ElseIf TransactionType_Cbx.Text = "Wages Payable" Then
            TransTypeInfo_Lbl.Text = "Recording of due Wages and salaries"
            CrAccount_Lbl.Text = "Wages Payable/Taxes Payable"
            DrAccount_Lbl.Text = "Salaries And Wages, Employee Benefits, etc.."
            Tax.ReadOnly = True
            Total.ReadOnly = True
            AutoCalculateAmt.ReadOnly = True
            If EditMode = True Then
                DrAccount = "Wages"
                CrAccount = "Payable"
                CheckNo_Txt.ReadOnly = True : CheckNo_Txt.BackColor = Color.WhiteSmoke
                InvoiceNo_Txt.ReadOnly = True : InvoiceNo_Txt.BackColor = Color.WhiteSmoke
                PaymentDueDate_Dtp.Enabled = False : InvoiceDueDate_Dtp.Enabled = False
                PaymentDueDate_Dtp.Value = Today : InvoiceDueDate_Dtp.Value = Today
                CheckNo_Txt.Text = "" : InvoiceNo_Txt.Text = ""
            End If
        ElseIf TransactionType_Cbx.Text = "Income Tax" Then
            TransTypeInfo_Lbl.Text = "Recording of Income Taxes Payable to the Government"
            CrAccount_Lbl.Text = "Withholding Taxes Payable"
            DrAccount_Lbl.Text = "Income Tax"
            Tax.ReadOnly = True
            Total.ReadOnly = True
            AutoCalculateAmt.ReadOnly = True
            If EditMode = True Then
                DrAccount = "Tax"
                CrAccount = "Taxes Payable"
                CheckNo_Txt.ReadOnly = True : CheckNo_Txt.BackColor = Color.WhiteSmoke
                InvoiceNo_Txt.ReadOnly = True : InvoiceNo_Txt.BackColor = Color.WhiteSmoke
                PaymentDueDate_Dtp.Enabled = False : InvoiceDueDate_Dtp.Enabled = False
                PaymentDueDate_Dtp.Value = Today : InvoiceDueDate_Dtp.Value = Today
                CheckNo_Txt.Text = "" : InvoiceNo_Txt.Text = ""
            End If
        ElseIf TransactionType_Cbx.Text = "Accruals/Payables" Then
            Tax.ReadOnly = False
            Total.ReadOnly = False
            AutoCalculateAmt.ReadOnly = False
            TransTypeInfo_Lbl.Text = "Expense related to current period but will be paid in future periods"
            CrAccount_Lbl.Text = "Accrued Liabilies/Payable Account"
            DrAccount_Lbl.Text = "Expenses"
            If EditMode = True Then
                CrAccount = "Payable"
                DrAccount = "Expense"
                CheckNo_Txt.ReadOnly = True : CheckNo_Txt.BackColor = Color.WhiteSmoke
                InvoiceNo_Txt.ReadOnly = True : InvoiceNo_Txt.BackColor = Color.WhiteSmoke
                PaymentDueDate_Dtp.Enabled = False : InvoiceDueDate_Dtp.Enabled = False
                PaymentDueDate_Dtp.Value = Today : InvoiceDueDate_Dtp.Value = Today
                CheckNo_Txt.Text = "" : InvoiceNo_Txt.Text = ""
            End If
        ElseIf TransactionType_Cbx.Text = "Vendor Invoice" Then
            Tax.ReadOnly = False
            Total.ReadOnly = False
            AutoCalculateAmt.ReadOnly = False
            TransTypeInfo_Lbl.Text = "Invoice received from a vendor related to a service cost, expense or purchase of an asset"
            CrAccount_Lbl.Text = "Vendor"
            DrAccount_Lbl.Text = "Cost or Expense or Asset Account, and Tax (if applicable)"
            If EditMode = True Then
                CrAccount = "Vendor" : DrAccount = ""
                CheckNo_Txt.ReadOnly = True : CheckNo_Txt.BackColor = Color.WhiteSmoke
                InvoiceNo_Txt.ReadOnly = False : InvoiceNo_Txt.BackColor = Color.White
                PaymentDueDate_Dtp.Enabled = False : InvoiceDueDate_Dtp.Enabled = True
                PaymentDueDate_Dtp.Value = Today : InvoiceDueDate_Dtp.Value = Today
                CheckNo_Txt.Text = "" : InvoiceNo_Txt.Text = ""
            End If
        ElseIf TransactionType_Cbx.Text = "Prepaid Expenses" Then
            Tax.ReadOnly = False
            Total.ReadOnly = False
            AutoCalculateAmt.ReadOnly = False
            CrAccount_Lbl.Text = "Cash Account"
            DrAccount_Lbl.Text = "Prepaid Expense"
            TransTypeInfo_Lbl.Text = "Expenses paid this period but they relate to future period(s)"
            If EditMode = True Then
                CrAccount = "Cash" : DrAccount = "Prepaid"
                CheckNo_Txt.ReadOnly = False : CheckNo_Txt.BackColor = Color.White
                InvoiceNo_Txt.ReadOnly = True : InvoiceNo_Txt.BackColor = Color.WhiteSmoke
                PaymentDueDate_Dtp.Enabled = True : InvoiceDueDate_Dtp.Enabled = False
                PaymentDueDate_Dtp.Value = Today : InvoiceDueDate_Dtp.Value = Today
                CheckNo_Txt.Text = "" : InvoiceNo_Txt.Text = ""
            End If
        ElseIf TransactionType_Cbx.Text = "Expenses Payment" Then
            Tax.ReadOnly = False
            Total.ReadOnly = False
            AutoCalculateAmt.ReadOnly = False
            CrAccount_Lbl.Text = "Cash Account"
            DrAccount_Lbl.Text = "Expense Accounts"
            TransTypeInfo_Lbl.Text = "Expenses paid related to current period (example: Petty Cash, phone bills, utility bills, etc..)"
            If EditMode = True Then
                CrAccount = "Cash" : DrAccount = "Expense"
                CheckNo_Txt.ReadOnly = False : CheckNo_Txt.BackColor = Color.White
                InvoiceNo_Txt.ReadOnly = True : InvoiceNo_Txt.BackColor = Color.WhiteSmoke
                PaymentDueDate_Dtp.Enabled = True : InvoiceDueDate_Dtp.Enabled = False
                PaymentDueDate_Dtp.Value = Today : InvoiceDueDate_Dtp.Value = Today
                CheckNo_Txt.Text = "" : InvoiceNo_Txt.Text = ""
            End If
        ElseIf TransactionType_Cbx.Text = "Expenses Paid by Shareholders" Then
            Tax.ReadOnly = False
            Total.ReadOnly = False
            AutoCalculateAmt.ReadOnly = False
            CrAccount_Lbl.Text = "Dues to Shareholder(s)"
            DrAccount_Lbl.Text = "Expense Accounts"
            TransTypeInfo_Lbl.Text = "Expenses paid by shareholder(s)"
            If EditMode = True Then
                CrAccount = "S.H." : DrAccount = "Expense"
                CheckNo_Txt.ReadOnly = False : CheckNo_Txt.BackColor = Color.White
                InvoiceNo_Txt.ReadOnly = True : InvoiceNo_Txt.BackColor = Color.WhiteSmoke
                PaymentDueDate_Dtp.Enabled = True : InvoiceDueDate_Dtp.Enabled = False
                PaymentDueDate_Dtp.Value = Today : InvoiceDueDate_Dtp.Value = Today
                CheckNo_Txt.Text = "" : InvoiceNo_Txt.Text = ""
            End If
        ElseIf TransactionType_Cbx.Text = "Payment to Vendor" Then
            Tax.ReadOnly = True
            Total.ReadOnly = True
            AutoCalculateAmt.ReadOnly = True
            CrAccount_Lbl.Text = "Cash Account"
            DrAccount_Lbl.Text = "Vendor"
            TransTypeInfo_Lbl.Text = "Payment of an outstanding invoice to a vendor"
            If EditMode = True Then
                CrAccount = "Cash" : DrAccount = "Vendor"
                CheckNo_Txt.ReadOnly = False : CheckNo_Txt.BackColor = Color.White
                InvoiceNo_Txt.ReadOnly = True : InvoiceNo_Txt.BackColor = Color.WhiteSmoke
                PaymentDueDate_Dtp.Enabled = True : InvoiceDueDate_Dtp.Enabled = False
                PaymentDueDate_Dtp.Value = Today : InvoiceDueDate_Dtp.Value = Today
                CheckNo_Txt.Text = "" : InvoiceNo_Txt.Text = ""
            End If
        ElseIf TransactionType_Cbx.Text = "Other Payments" Then
            Tax.ReadOnly = True
            Total.ReadOnly = True
            AutoCalculateAmt.ReadOnly = True
            CrAccount_Lbl.Text = "Cash Account"
            DrAccount_Lbl.Text = ""
            TransTypeInfo_Lbl.Text = ""
            If EditMode = True Then
                CrAccount = "Cash" : DrAccount = ""
                DrAccount_Lbl.Text = ""
                TransTypeInfo_Lbl.Text = ""
                CheckNo_Txt.ReadOnly = False : CheckNo_Txt.BackColor = Color.White
                InvoiceNo_Txt.ReadOnly = True : InvoiceNo_Txt.BackColor = Color.WhiteSmoke
                PaymentDueDate_Dtp.Enabled = True : InvoiceDueDate_Dtp.Enabled = False
                PaymentDueDate_Dtp.Value = Today : InvoiceDueDate_Dtp.Value = Today
                CheckNo_Txt.Text = "" : InvoiceNo_Txt.Text = ""
            End If

        Else
            Tax.ReadOnly = False
            Total.ReadOnly = False
            AutoCalculateAmt.ReadOnly = False
            CrAccount_Lbl.Text = ""
            DrAccount_Lbl.Text = ""
            TransTypeInfo_Lbl.Text = ""
            If EditMode = True Then
                CrAccount = "" : DrAccount = ""
                CheckNo_Txt.ReadOnly = True : CheckNo_Txt.BackColor = Color.WhiteSmoke
                InvoiceNo_Txt.ReadOnly = True : InvoiceNo_Txt.BackColor = Color.WhiteSmoke
                PaymentDueDate_Dtp.Enabled = False : InvoiceDueDate_Dtp.Enabled = False
                PaymentDueDate_Dtp.Value = Today : InvoiceDueDate_Dtp.Value = Today
                CheckNo_Txt.Text = "" : InvoiceNo_Txt.Text = ""
            End If
        End If

        ' PopulateAccounts runs after DrAccount and CrAccount are set. CurrentTransType is
        ' recorded last, so the next change is compared against this type. The restore path exits
        ' before this point and leaves CurrentTransType unchanged.
        PopulateAccounts()
        CurrentTransType = TransactionType_Cbx.Text
    End Sub

End Class
