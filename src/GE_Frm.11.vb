' Part of GE_Frm, a transaction entry form, holding its toolbar handlers (validate, cancel, info,
' find, copy, delete) and the styling and account-lookup handlers for the credit grid. Copy turns
' the loaded transaction into a new unsaved entry. It clears the identity fields, sets EditMode
' and Origin, picks DrAccount/CrAccount tags and which fields are editable from the transaction
' type text, and reopens Dr_Entry and Cr_Entry for input. Delete removes the transaction's rows
' from the GL, Transactions and GE tables in one ADO transaction, then recomputes balances for the
' accounts listed in DeletedAcc. The handlers share form-level state: TransID, kept in step with
' TransID_Txt, FiscalYear, EditMode, GridType and CrAccount, which the credit grid passes to
' AccountList_Frm as its account tag.
Partial Public Class GE_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared bold/regular pair used by the focus and cell-edit handlers, so those events assign an
    ''' existing Font instead of building a new one each time.
    ''' </summary>
    Private ReadOnly BoldLevelFont As New Font("Level0f", 8.25, FontStyle.Bold)
    Private ReadOnly RegularLevelFont As New Font("Level0f", 8.25, FontStyle.Regular)

    Private Sub Validate_Btm_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Validate_Btm.Click
        ' Any error raised by the Validate call is ignored here, so the click never surfaces an
        ' exception to the user.
        On Error Resume Next
        Validate()
    End Sub


    Private Sub Cancel_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Btm.Click
        ' Only a Yes answer cancels the entry; both No and Cancel leave the form as it is.
        If MsgBox("Are you sure you want to cancel this entry?", vbYesNoCancel, Text) = vbYes Then
            CancelDone()
        Else
            Exit Sub
        End If
    End Sub

    Private Sub Info_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Info_Btm.Click
        If Info_Pnl.Visible = True Then
            Info_Pnl.Visible = False
        Else
            Info_Pnl.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Reuses the currently loaded transaction as the template for a new one: identity, audit and
    ''' numbering fields are blanked while the lines stay in the grids for editing.
    ''' Reverse_Btm_Click calls this after FindReverse and then overwrites Origin.
    ''' </summary>
    Public Sub Copy()
        On Error GoTo Err_Handler
        ' DBConnected is read right after the check; when it is False the form disposes itself and
        ' forces a collection instead of entering edit mode.
        DBCheckCommunicated()
        If DBConnected = False Then
            Dispose()
            GC.Collect()
            Exit Sub
        End If
        ' EditMode True is what lets Cr_Entry_CellBeginEdit and Cr_Entry_CellClick highlight
        ' headers and prepare the account list.
        EditMode = True
        Origin = "Copied"
        '_______________________________
        TransID_Txt.Text = ""
        TransNo_Txt.Text = ""
        TransactionType_Cbx.Enabled = True
        Origin_Lbl.Text = ""
        DateCreated_Lbl.Text = ""
        CreatedBy_Lbl.Text = ""
        LastUpdated_Lbl.Text = ""
        FiscalYear_Cbx.Enabled = False
        FiscalYear_Cbx.SelectedItem = Nothing
        TransNo_Txt.Enabled = False
        TransDate_Dtp.Enabled = True
        FiscalYear_Cbx.Enabled = False
        TransNavigation_Pnl.Enabled = False
        FindTrans_Btm.Enabled = False
        TransDesc_Txt.ReadOnly = False
        TransDesc_Txt.Focus()
        New_Btm.Enabled = False
        Validate_Btm.Enabled = True
        Save_Btm.Enabled = True
        Cancel_Btm.Enabled = True
        Edit_Btm.Enabled = False
        Delete_Btm.Enabled = False
        Copy_Btm.Enabled = False
        TransDesc_Txt.BackColor = Color.White
        ' The copy is always dated today, whatever the source transaction's date was.
        TransDate_Dtp.Value = Today()
        TransDate_Dtp.Focus()


        ' Each known type text sets the debit/credit account tags and decides which document
        ' fields are editable. Check number and payment due date open only for the cash and
        ' shareholder-paid types; invoice number and invoice due date open only for "Vendor
        ' Invoice". For example "Payment to Vendor" gives CrAccount "Cash", DrAccount "Vendor", an
        ' editable check number and an enabled payment due date.
        If TransactionType_Cbx.Text = "Depreciation" Then
            DrAccount = "Dep"
            CrAccount = "Acc Dep"
            CheckNo_Txt.ReadOnly = True
            CheckNo_Txt.BackColor = Color.WhiteSmoke
            InvoiceNo_Txt.ReadOnly = True
            InvoiceNo_Txt.BackColor = Color.WhiteSmoke
            PaymentDueDate_Dtp.Enabled = False
            InvoiceDueDate_Dtp.Enabled = False
        ElseIf TransactionType_Cbx.Text = "Wages Payable" Then
            DrAccount = "Wages"
            CrAccount = "Wages Payable"
            CheckNo_Txt.ReadOnly = True
            CheckNo_Txt.BackColor = Color.WhiteSmoke
            InvoiceNo_Txt.ReadOnly = True
            InvoiceNo_Txt.BackColor = Color.WhiteSmoke
            PaymentDueDate_Dtp.Enabled = False
            InvoiceDueDate_Dtp.Enabled = False
        ElseIf TransactionType_Cbx.Text = "Income Tax" Then
            DrAccount = "Tax"
            CrAccount = "Taxes Payable"
            CheckNo_Txt.ReadOnly = True
            CheckNo_Txt.BackColor = Color.WhiteSmoke
            InvoiceNo_Txt.ReadOnly = True
            InvoiceNo_Txt.BackColor = Color.WhiteSmoke
            PaymentDueDate_Dtp.Enabled = False
            InvoiceDueDate_Dtp.Enabled = False
        ElseIf TransactionType_Cbx.Text = "Accruals/Payables" Then
            CrAccount = "Payable"
            DrAccount = "Expense"
            CheckNo_Txt.ReadOnly = True
            CheckNo_Txt.BackColor = Color.WhiteSmoke
            InvoiceNo_Txt.ReadOnly = True
            InvoiceNo_Txt.BackColor = Color.WhiteSmoke
            PaymentDueDate_Dtp.Enabled = False
            InvoiceDueDate_Dtp.Enabled = False
        ElseIf TransactionType_Cbx.Text = "Vendor Invoice" Then
            CrAccount = "Vendor"
            DrAccount = ""
            CheckNo_Txt.ReadOnly = True
            CheckNo_Txt.BackColor = Color.WhiteSmoke
            InvoiceNo_Txt.ReadOnly = False
            InvoiceNo_Txt.BackColor = Color.White
            PaymentDueDate_Dtp.Enabled = False
            InvoiceDueDate_Dtp.Enabled = True
        ElseIf TransactionType_Cbx.Text = "Prepaid Expenses" Then
            CrAccount = "Cash"
            DrAccount = "Prepaid"
            CheckNo_Txt.ReadOnly = False
            CheckNo_Txt.BackColor = Color.White
            InvoiceNo_Txt.ReadOnly = True
            InvoiceNo_Txt.BackColor = Color.WhiteSmoke
            PaymentDueDate_Dtp.Enabled = True
            InvoiceDueDate_Dtp.Enabled = False
        ElseIf TransactionType_Cbx.Text = "Expenses Payment" Then
            CrAccount = "Cash"
            DrAccount = "Expense"
            CheckNo_Txt.ReadOnly = False
            CheckNo_Txt.BackColor = Color.White
            InvoiceNo_Txt.ReadOnly = True
            InvoiceNo_Txt.BackColor = Color.WhiteSmoke
            PaymentDueDate_Dtp.Enabled = True
            InvoiceDueDate_Dtp.Enabled = False
        ElseIf TransactionType_Cbx.Text = "Expenses Paid by Shareholders" Then
            CrAccount = "S.H."
            DrAccount = "Expense"
            CheckNo_Txt.ReadOnly = False
            CheckNo_Txt.BackColor = Color.White
            InvoiceNo_Txt.ReadOnly = True
            InvoiceNo_Txt.BackColor = Color.WhiteSmoke
            PaymentDueDate_Dtp.Enabled = True
            InvoiceDueDate_Dtp.Enabled = False
        ElseIf TransactionType_Cbx.Text = "Payment to Vendor" Then
            CrAccount = "Cash"
            DrAccount = "Vendor"
            CheckNo_Txt.ReadOnly = False
            CheckNo_Txt.BackColor = Color.White
            InvoiceNo_Txt.ReadOnly = True
            InvoiceNo_Txt.BackColor = Color.WhiteSmoke
            PaymentDueDate_Dtp.Enabled = True
            InvoiceDueDate_Dtp.Enabled = False
        ElseIf TransactionType_Cbx.Text = "Other Payments" Then
            CrAccount = "Cash"
            DrAccount = ""
            DrAccount_Lbl.Text = ""
            TransTypeInfo_Lbl.Text = ""
            CheckNo_Txt.ReadOnly = False
            CheckNo_Txt.BackColor = Color.White
            InvoiceNo_Txt.ReadOnly = True
            InvoiceNo_Txt.BackColor = Color.WhiteSmoke
            PaymentDueDate_Dtp.Enabled = True
            InvoiceDueDate_Dtp.Enabled = False
        Else
            CrAccount = ""
            DrAccount = ""
            CheckNo_Txt.ReadOnly = True
            CheckNo_Txt.BackColor = Color.WhiteSmoke
            InvoiceNo_Txt.ReadOnly = True
            InvoiceNo_Txt.BackColor = Color.WhiteSmoke
            PaymentDueDate_Dtp.Enabled = False
            InvoiceDueDate_Dtp.Enabled = False
        End If

        'Grid Design================
        Dim GridStyle As New Font("Level0f", 8.25, FontStyle.Regular)

        GridCtr_Pnl.Enabled = True
        GridCtr2_Pnl.Enabled = True

        'DrGrid=============================
        Dr_Entry.AllowUserToAddRows = True
        Dr_Entry.ReadOnly = False
        Dr_Entry.GridColor = Color.DodgerBlue
        Dr_Entry.BackgroundColor = Color.White
        Dr_Entry.DefaultCellStyle.BackColor = Color.White
        Dr_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.White

        ' Cell-level BackColor takes precedence over DefaultCellStyle, so each existing cell is
        ' reset explicitly; an empty grid skips the loop.
        For i = 0 To Dr_Entry.RowCount - 1
            For j = 0 To Dr_Entry.Columns.Count - 1
                Dr_Entry.Item(j, i).Style.BackColor = Color.White
            Next
        Next


        For Each col In Dr_Entry.Columns
            col.headercell.style.backcolor = Color.CadetBlue
            col.HeaderCell.Style.Font = GridStyle
            col.HeaderCell.style.forecolor = Color.White
        Next
        ' Drops the selection so no copied row appears highlighted when editing starts.
        If Dr_Entry.CurrentCell IsNot Nothing Then
            Dr_Entry.ClearSelection()
        End If
        'CrGrid=============================================
        Cr_Entry.AllowUserToAddRows = True
        Cr_Entry.ReadOnly = False
        Cr_Entry.GridColor = Color.DodgerBlue
        Cr_Entry.BackgroundColor = Color.White
        Cr_Entry.DefaultCellStyle.BackColor = Color.White
        Cr_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.White

        For i = 0 To Cr_Entry.RowCount - 1
            For j = 0 To Cr_Entry.Columns.Count - 1
                Cr_Entry.Item(j, i).Style.BackColor = Color.White
            Next
        Next

        For Each col In Cr_Entry.Columns
            col.headercell.style.backcolor = Color.CadetBlue
            col.HeaderCell.Style.Font = GridStyle
            col.HeaderCell.style.forecolor = Color.White
        Next

        If Cr_Entry.CurrentCell IsNot Nothing Then
            Cr_Entry.ClearSelection()
        End If

        '_______________________
        TransDate_Dtp.Focus()
        Exit Sub
Err_Handler:
        MsgBox("An error has occurred. Please try again later!", , Text)
    End Sub
    ''' <summary>
    ''' Deletes the transaction identified by the form-level TransID from GL, Transactions and GE,
    ''' then recalculates movement balances for the affected accounts and resets the form through
    ''' DeleteDone.
    ''' </summary>
    Public Sub Delete()
        On Error GoTo Err_Handler
        Dim GLTrans As New ADODB.Connection
        Dim GLTransComand As New ADODB.Command
        Dim GLTransRSt As New ADODB.Recordset
        ' Opens a Jet database file built from GlobalSubs.FolderPath and DBFileName.
        GLTrans.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + GlobalSubs.FolderPath + DBFileName + ";Jet OLEDB:Database Password=<db-password>"

        GLTrans.Open()
        ' All three deletes share one transaction, so a failure in any of them is rolled back by
        ' the handler below.
        GLTrans.BeginTrans()
        GLTransComand.ActiveConnection = GLTrans
        GLTransComand.CommandText = "Delete from GL where GL.Trans_Id=?"
        ' The single Trans_Id parameter stays on the command and is reused when CommandText
        ' changes for the next two deletes.
        GLTransComand.Parameters.Append(GLTransComand.CreateParameter("Trans_Id", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, TransID))
        GLTransComand.Execute()
        '______________________________________________
        GLTransComand.CommandText = "Delete from Transactions where Transactions.Trans_Id=?"
        GLTransComand.Execute()

        GLTransComand.CommandText = "Delete from GE where GE.Trans_Id=?"
        GLTransComand.Execute()
        ' Runs with the deletes still uncommitted. DeletedAcc, read after the commit, drives the
        ' balance recalculation loop.
        GetDeletedGL(FiscalYear, TransID)
        If GLTrans.State = ADODB.ObjectStateEnum.adStateOpen Then
            GLTrans.CommitTrans()
            GLTrans.Close()
        End If
        ' Runs after commit on a closed connection, so an error here reaches the handler with
        ' nothing left to roll back and the deletes remain in place.
        For i = 0 To DeletedAcc.Count - 1
            CalcMovBal(FiscalYear, DeletedAcc(i))
        Next
        ' Clearing the ID text disables Edit, Delete and Copy through the TextChanged handler.
        TransID_Txt.Text = ""
        TransNo_Txt.Text = ""
        DeleteDone()
        MsgBox("Transaction Deleled successfully!")
        Exit Sub
Err_Handler:
        ' Rolls back only while the connection is still open, meaning the failure happened before
        ' the commit.
        If GLTrans.State = ADODB.ObjectStateEnum.adStateOpen Then
            GLTrans.RollbackTrans()
            GLTrans.Close()
        End If
        ' A lost database connection closes the form; any other failure just shows a message and
        ' leaves the form open.
        DBCheckCommunicated()
        If DBConnected = False Then
            Dispose()
            GC.Collect()
            Exit Sub
        Else
            MsgBox("An error has occurred. Please try again later!", , Text)
        End If
    End Sub

    Private Sub DateCreated_Lbl_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' An empty creation-date label, as Copy leaves it, gives WhiteSmoke; any text gives Snow.
        If DateCreated_Lbl.Text = "" Then
            Info_Pnl.BackColor = Color.WhiteSmoke
        Else
            Info_Pnl.BackColor = Color.Snow
        End If
    End Sub

    Private Sub Search_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindTrans_Btm.Click
        On Error Resume Next
        TransNo_Txt.Focus()

        ' FromForm tells the modal document list which form asked, and FiscalYear limits what it
        ' offers.
        DocList_Frm.FromForm = Me.Name
        DocList_Frm.FiscalYear = FiscalYear
        DocList_Frm.ShowDialog()
    End Sub

    Private Sub Copy_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Copy_Btm.Click
        Copy()
    End Sub

    ''' <summary>
    ''' Order matters: FindReverse runs first, then Copy sets Origin to "Copied", so Origin is
    ''' overwritten with "Reversal" afterwards.
    ''' </summary>
    Private Sub Reverse_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FindReverse()
        Copy()
        Origin = "Reversal"

    End Sub
    Private Sub TransactionID_Txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransID_Txt.TextChanged
        On Error Resume Next

        ' Edit, Delete and Copy are usable only while a transaction ID is shown.
        If TransID_Txt.Text <> "" Then
            Edit_Btm.Enabled = True
            Delete_Btm.Enabled = True
            Copy_Btm.Enabled = True
        Else
            Edit_Btm.Enabled = False
            Delete_Btm.Enabled = False
            Copy_Btm.Enabled = False
        End If
        ' TransID follows the text box only for non-empty values, so clearing the box keeps the
        ' last ID.
        If TransID_Txt.Text <> "" Then
            TransID = TransID_Txt.Text
        End If
    End Sub

    Private Sub Delete_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Delete_Btm.Click
        ' The lock test uses the transaction date, while the message names the form's FiscalYear.
        If FYLocked(TransDate_Dtp.Value) = True Then
            MsgBox("This Transaction cannot be deleted because Fiscal Year " + FiscalYear + " is closed!", MsgBoxStyle.Critical, Text)
        Else
            If MsgBox("Are you sure you want to delete this transaction?", vbYesNoCancel, Text) = vbYes Then
                Delete()
            Else
                Exit Sub
            End If
        End If
    End Sub


    Private Sub TransactionType_Cbx_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransactionType_Cbx.GotFocus
        ' Highlights the type label while the combo has focus; LostFocus restores the transparent,
        ' regular, black look.
        Dim SelectedStyle As Font = BoldLevelFont
        TransactionType_Lbl.BackColor = Color.FromArgb(242, 180, 9)
        TransactionType_Lbl.Font = SelectedStyle
        TransactionType_Lbl.ForeColor = Color.White
    End Sub

    Private Sub TransactionType_Cbx_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransactionType_Cbx.LostFocus
        Dim DeSelectedStyle As Font = RegularLevelFont
        TransactionType_Lbl.BackColor = Color.Transparent
        TransactionType_Lbl.Font = DeSelectedStyle
        TransactionType_Lbl.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Starting any credit cell edit disables Save and enables Validate, so a changed entry must be
    ''' validated before it can be saved.
    ''' </summary>
    Private Sub Cr_Entry_CellBeginEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Cr_Entry.CellBeginEdit
        On Error Resume Next
        Dim GridNonStyle As Font = RegularLevelFont
        Dim GridStyle As Font = BoldLevelFont
        Save_Btm.Enabled = False
        Validate_Btm.Enabled = True

        ' All header fonts go back to regular first, so at most one header is bold after the check
        ' below.
        Account2.HeaderCell.Style.Font = GridNonStyle
        AccID2.HeaderCell.Style.Font = GridNonStyle
        DrCr2.HeaderCell.Style.Font = GridNonStyle
        Amount2.HeaderCell.Style.Font = GridNonStyle
        Desc2.HeaderCell.Style.Font = GridNonStyle

        ' In edit mode, the header of the column being edited is highlighted only if that column
        ' is editable. For example, editing column 3 styles the Amount2 header.
        If EditMode = True Then
            If Cr_Entry.CurrentCell.ColumnIndex = 0 And Cr_Entry.Columns(0).ReadOnly = False Then
                Account2.HeaderCell.Style.BackColor = Color.FromArgb(242, 180, 9)
                Account2.HeaderCell.Style.ForeColor = Color.White
                Account2.HeaderCell.Style.Font = GridStyle
            ElseIf Cr_Entry.CurrentCell.ColumnIndex = 1 And Cr_Entry.Columns(1).ReadOnly = False Then
                AccID2.HeaderCell.Style.BackColor = Color.FromArgb(242, 180, 9)
                AccID2.HeaderCell.Style.ForeColor = Color.White
                AccID2.HeaderCell.Style.Font = GridStyle
            ElseIf Cr_Entry.CurrentCell.ColumnIndex = 2 And Cr_Entry.Columns(2).ReadOnly = False Then
                DrCr2.HeaderCell.Style.BackColor = Color.FromArgb(242, 180, 9)
                DrCr2.HeaderCell.Style.ForeColor = Color.White
                DrCr2.HeaderCell.Style.Font = GridStyle
            ElseIf Cr_Entry.CurrentCell.ColumnIndex = 3 And Cr_Entry.Columns(3).ReadOnly = False Then
                Amount2.HeaderCell.Style.BackColor = Color.FromArgb(242, 180, 9)
                Amount2.HeaderCell.Style.ForeColor = Color.White
                Amount2.HeaderCell.Style.Font = GridStyle
            ElseIf Cr_Entry.CurrentCell.ColumnIndex = 4 And Cr_Entry.Columns(4).ReadOnly = False Then
                Desc2.HeaderCell.Style.BackColor = Color.FromArgb(242, 180, 9)
                Desc2.HeaderCell.Style.ForeColor = Color.White
                Desc2.HeaderCell.Style.Font = GridStyle
            End If
            ' Records the credit grid as the one last edited, for code that reads GridType.
            GridType = "CrGrid"
        End If
    End Sub

    ''' <summary>
    ''' Clicking an empty, editable account cell (column 0 or 1) in edit mode prepares
    ''' AccountList_Frm with this form's name, CrAccount as its tag and the group filter locked; the
    ''' list itself is not shown here.
    ''' </summary>
    Private Sub Cr_Entry_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Cr_Entry.CellClick
        On Error Resume Next

        If EditMode = True Then
            Cr_Entry.CurrentCell.Selected = True
            If e.ColumnIndex = 1 And Cr_Entry.Columns(1).ReadOnly = False Then
                ' A new row's Nothing value also compares equal to "" in VB, so blank new cells
                ' qualify.
                If Cr_Entry.CurrentCell.Value = "" Then
                    AccountList_Frm.FromForm = Me.Name
                    AccountList_Frm.AccTag = CrAccount
                    AccountList_Frm.GroupFilter_Cbx.Enabled = False
                End If
            ElseIf e.ColumnIndex = 0 And Cr_Entry.Columns(0).ReadOnly = False Then
                If Cr_Entry.CurrentCell.Value = "" Then
                    ' Only the column-0 path turns ShowAccID off before preparing the list.
                    ShowAccID = False
                    AccountList_Frm.FromForm = Me.Name
                    AccountList_Frm.AccTag = CrAccount
                    AccountList_Frm.GroupFilter_Cbx.Enabled = False
                End If
            End If
            GridType = "CrGrid"
        End If
    End Sub

    Private Sub Cr_Entry_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Cr_Entry.CellContentDoubleClick
        On Error Resume Next
    End Sub


End Class
