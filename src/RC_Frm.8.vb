' Backs the customer receipt form. SaveChanges rewrites an existing receipt across the GL, RC,
' Transactions, RC_Details and SI tables inside one ADODB transaction, then posts balances and
' reports on the main form's status line. The click handlers send toolbar actions to Save,
' SaveChanges, Edit, Delete, CreateNew and CancelDone. The print handlers copy the form's fields
' into shared variables that the print routines read. Form-level state such as TransID,
' TransAmount, Status, FiscalYear and BeforeEditInvAmount must already describe the receipt being
' edited before SaveChanges runs.
Imports ADODB
Partial Public Class RC_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Updates the receipt identified by TransID in place. Every write goes through one connection
    ''' and transaction, and any runtime error jumps to myerror, which rolls back whatever was
    ''' written.
    ''' </summary>
    Public Sub SaveChanges()
        On Error GoTo myerror
        Dim cn As New ADODB.Connection
        Dim cmd As New ADODB.Command
        Dim oRsGL As New ADODB.Recordset
        Dim AccReceived, AccCash As String, j, i, LineIndex As Integer, AmtINV As Decimal
        ' Account IDs are resolved from the combo box text and used below to decide which GL line
        ' receives the debit and which the credit.
        AccReceived = GetAcc_ID(Customer_Cbx.Text)
        AccCash = GetAcc_ID(CashAcc_Cbx.Text)

        ' Converts the calendar month of the transaction date into the fiscal-year month index
        ' stored on each GL line.
        TransMonth = FYMthsNoToIndex(Month(TransDate_Dtp.Value))

        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        cn.Open()
        ' The transaction makes the five table updates commit or roll back together; myerror calls
        ' RollbackTrans while the connection is still open.
        cn.BeginTrans()

        'Update GL
        Dim oRsquerystring As String = "select * from GL where GL.Trans_ID ='" & Replace(TransID, "'", "''") & "' order by GL.Line_Position"
        ' A static cursor gives a usable RecordCount, which drives the loop below. Apostrophes in
        ' TransID are doubled so they stay inside the SQL literal.
        oRsGL.Open(oRsquerystring, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        If oRsGL.RecordCount > 0 Then
            oRsGL.MoveFirst()
            ' Every GL line of the receipt gets the new date, description and month. The line on
            ' the cash account gets TransAmount as Debit and the line on the customer account gets
            ' it as Credit; other lines keep their amounts. For example, an amount of 500 gives
            ' Debit 500 on the cash line and Credit 500 on the customer line.
            For i = 0 To oRsGL.RecordCount - 1
                oRsGL.Fields("Trans_Date").Value = TransDate_Dtp.Value
                oRsGL.Fields("Description").Value = TransDesc_Txt.Text
                oRsGL.Fields("TransMonth").Value = TransMonth
                If oRsGL.Fields("Acc_ID").Value = AccCash Then
                    oRsGL.Fields("Debit").Value = TransAmount
                Else
                    If oRsGL.Fields("Acc_ID").Value = AccReceived Then
                        oRsGL.Fields("Credit").Value = TransAmount
                    End If
                End If
                oRsGL.Update()
                oRsGL.MoveNext()
            Next
        End If
        oRsGL.Close()

        'Update RC
        oRsquerystring = "select * from RC where RC.Trans_ID ='" & Replace(TransID, "'", "''") & "'"
        oRsGL.Open(oRsquerystring, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        ' Only the first matching RC row, the receipt header, is rewritten from the form fields.
        If oRsGL.RecordCount > 0 Then
            oRsGL.MoveFirst()
            oRsGL.Fields("Trans_Desc").Value = TransDesc_Txt.Text
            oRsGL.Fields("Trans_Date").Value = TransDate_Dtp.Value
            oRsGL.Fields("RC_No").Value = ReceiptNo_Txt.Text
            oRsGL.Fields("RC_Date").Value = ReceiptDate_Dtp.Value
            oRsGL.Fields("CustomerBank").Value = CustomerBank_Txt.Text
            oRsGL.Fields("ReceiptType").Value = ReceiptType_Cbx.Text
            oRsGL.Fields("CheckNo").Value = CheckNo_Txt.Text
            oRsGL.Fields("Due_Date").Value = DueDate_Dtp.Value
            oRsGL.Fields("Status").Value = Status
            oRsGL.Fields("Amount").Value = TransAmount

            oRsGL.Update()
        End If
        oRsGL.Close()

        'Update Transactions
        oRsquerystring = "select * from Transactions where Transactions.Trans_ID ='" & Replace(TransID, "'", "''") & "'"
        oRsGL.Open(oRsquerystring, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        If oRsGL.RecordCount > 0 Then
            oRsGL.MoveFirst()
            oRsGL.Fields("Amount").Value = TransAmount
            oRsGL.Fields("Trans_Date").Value = TransDate_Dtp.Value
            oRsGL.Fields("Trans_Desc").Value = TransDesc_Txt.Text
            ' Last_Updated is stored as text joining today's date and the time of day.
            oRsGL.Fields("Last_Updated").Value = CStr(Today) & " " & TimeOfDay
            oRsGL.Update()
        End If
        oRsGL.Close()

        'Update Details
        oRsquerystring = "select * from RC_Details where RC_Details.Trans_ID = '" & Replace(TransID, "'", "''") & "'"
        oRsGL.Open(oRsquerystring, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        ' All existing detail rows for this receipt are deleted first, so the rows re-added from
        ' the grid become the complete set of details.
        If oRsGL.RecordCount > 0 Then
            oRsGL.MoveFirst()
            For j = 0 To oRsGL.RecordCount - 1
                oRsGL.Delete()
                oRsGL.Update()
                oRsGL.MoveNext()
            Next
        End If
        oRsGL.Close()

        ' The loop stops two rows before the end of the grid; with RowCount 5, j runs from 0 to 2.
        ' A row whose column 7 amount is zero gets no detail row but still goes through the
        ' invoice update below.
        For j = 0 To DG_Entry.RowCount - 3
            If DG_Entry.Item(7, j).Value <> 0 Then
                oRsquerystring = "select * from RC_Details where RC_Details.Trans_ID = '" & Replace(TransID, "'", "''") & "'"
                ' The recordset is reopened for each new detail row and closed again after Update.
                ' LineIndex counts every grid row, so amounts of 100, 0 and 50 store Line_Index
                ' values 0 and 2.
                oRsGL.Open(oRsquerystring, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                oRsGL.AddNew()
                oRsGL.Fields("Trans_ID").Value = TransID
                oRsGL.Fields("Trans_Date").Value = TransDate_Dtp.Value
                oRsGL.Fields("Fiscal_Year").Value = FiscalYear
                oRsGL.Fields("Inv_Trans_ID").Value = DG_Entry.Item(1, j).Value
                oRsGL.Fields("Balance").Value = DG_Entry.Item(6, j).Value
                oRsGL.Fields("AmtReceived").Value = DG_Entry.Item(7, j).Value
                oRsGL.Fields("Line_Index").Value = LineIndex
                oRsGL.Update()
                oRsGL.Close()
            End If

            'Update SI
            oRsquerystring = "select * from SI where SI.Trans_ID = '" & Replace(Convert.ToString(DG_Entry.Item(1, j).Value), "'", "''") & "'"
            oRsGL.Open(oRsquerystring, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            If oRsGL.RecordCount > 0 Then
                oRsGL.MoveFirst()
                ' When AmtPaid is 0, the grid amount becomes the paid amount. Otherwise the amount
                ' this row held before editing, BeforeEditInvAmount(j), is backed out and the new
                ' one added. For example, AmtPaid 300, before-edit 100 and new amount 150 give
                ' 350.
                If oRsGL.Fields("AmtPaid").Value = 0 Then
                    AmtINV = DG_Entry.Item(7, j).Value
                Else
                    AmtINV = oRsGL.Fields("AmtPaid").Value - BeforeEditInvAmount(j) + DG_Entry.Item(7, j).Value
                End If
                oRsGL.Fields("AmtPaid").Value = AmtINV
                ' Status follows the paid amount: Paid at or above Total, Open at zero, otherwise
                ' Partially Paid. With Total 400 and AmtINV 350, the invoice becomes Partially
                ' Paid.
                If AmtINV >= oRsGL.Fields("Total").Value Then
                    oRsGL.Fields("Status").Value = "Paid"
                Else
                    If AmtINV = 0 Then
                        oRsGL.Fields("Status").Value = "Open"
                    Else
                        oRsGL.Fields("Status").Value = "Partially Paid"
                    End If
                End If
                oRsGL.Update()
            End If
            oRsGL.Close()
            ' Resetting AmtINV and advancing LineIndex keep each grid row independent of the one
            ' before.
            AmtINV = 0
            LineIndex += 1
        Next

        'Commit Transaction
        If cn.State = ADODB.ObjectStateEnum.adStateOpen Then
            cn.CommitTrans()
            cn.Close()
        End If

        ' Balances are posted after the commit, so they read the committed GL rows. An error from
        ' here on reaches myerror with the connection already closed, so nothing is rolled back.
        FromGLtoBalances(FiscalYear, TransID)

        SavedDone()

        MsgBox("Receipt saved successfully!", vbOKOnly, Me.Text)

        'Update Status
        NewInfo = "Receipt saved!"
        ' The status text is shown on the main form. The timer is enabled and the text is kept in
        ' InfoAll.
        Main_Frm.Status_Lbl.Text = NewInfo
        Main_Frm.InfoTimer.Enabled = True
        InfoAll = Main_Frm.Status_Lbl.Text
        Exit Sub
' Rolls back if the connection is open, then rechecks the database link. If it is gone the form is
' disposed; otherwise a second message is shown.
myerror:
        MsgBox("One of your entries caused an error. Please check your inputs and try again!", vbOKOnly, Me.Text)
        If cn.State = ADODB.ObjectStateEnum.adStateOpen Then
            cn.RollbackTrans()
            cn.Close()
        End If
        DBCheckCommunicated()
        If DBConnected = False Then
            Me.Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", vbOKOnly, Me.Text)
        End If
    End Sub


    ''' <summary>
    ''' Editing is refused when FYLocked reports the fiscal year of the transaction date as closed;
    ''' the message names the FiscalYear variable.
    ''' </summary>
    Private Sub Edit_Btm_Click(sender As Object, e As EventArgs) Handles Edit_Btm.Click
        On Error Resume Next
        If FYLocked(TransDate_Dtp.Value) = True Then
            MsgBox("This Transaction cannot be edted because Fiscal Year " & FiscalYear & " is closed!", MsgBoxStyle.Critical, Me.Text)
            TransDate_Dtp.Focus()
        Else
            Edit()
        End If
    End Sub

    ''' <summary>
    ''' Copies the form's values into the shared variables read by InitiatePrintPreview. If
    ''' Amount_Txt cannot be converted, Resume Next skips the assignment and EntryAmt keeps its
    ''' earlier value.
    ''' </summary>
    Private Sub PrintPreview_Btm_Click(sender As Object, e As EventArgs) Handles PrintPreview_Btm.Click
        On Error Resume Next
        GridToPrint = DG_Entry
        DocType = "Entry"
        EntryType = UCase(Me.Text)
        EntryID = TransID_Txt.Text
        EntryDate = TransDate_Dtp.Text
        EntryAmt = CDec(Amount_Txt.Text)
        Account1 = Customer_Cbx.Text
        Account2 = CashAcc_Cbx.Text
        EntryDescr = TransDesc_Txt.Text
        InitiatePrintPreview()
    End Sub

    ''' <summary>
    ''' Fills the same shared print variables as the preview handler before opening the print
    ''' dialog.
    ''' </summary>
    Private Sub Print_Btm_Click(sender As Object, e As EventArgs) Handles Print_Btm.Click
        On Error Resume Next
        GridToPrint = DG_Entry
        DocType = "Entry"
        EntryType = UCase(Me.Text)
        EntryID = TransID_Txt.Text
        EntryDate = TransDate_Dtp.Text
        EntryAmt = CDec(Amount_Txt.Text)
        Account1 = Customer_Cbx.Text
        Account2 = CashAcc_Cbx.Text
        EntryDescr = TransDesc_Txt.Text
        InitiatePrintDialog()
    End Sub

    ''' <summary>
    ''' Fills the same shared print variables so the page setup form works on this entry.
    ''' </summary>
    Private Sub PageSetup_Btm_Click(sender As Object, e As EventArgs) Handles PageSetup_Btm.Click
        On Error Resume Next
        GridToPrint = DG_Entry
        DocType = "Entry"
        EntryType = UCase(Me.Text)
        EntryID = TransID_Txt.Text
        EntryDate = TransDate_Dtp.Text
        EntryAmt = CDec(Amount_Txt.Text)
        Account1 = Customer_Cbx.Text
        Account2 = CashAcc_Cbx.Text
        EntryDescr = TransDesc_Txt.Text
        PageSetup_Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the help page found under the URL base.
    ''' </summary>
    Private Sub EntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EntryToolStripMenuItem.Click
        On Error Resume Next
        Process.Start(URL & "/entries.html")
    End Sub

    Private Sub UploadFunctionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UploadFunctionToolStripMenuItem.Click
        On Error Resume Next
        Process.Start(URL & "/entry-advanced-functions.html")
    End Sub

    ''' <summary>
    ''' Toggles the information panel's visibility on each click.
    ''' </summary>
    Private Sub Info_Btm_Click(sender As Object, e As EventArgs) Handles Info_Btm.Click
        On Error Resume Next
        If Info_Pnl.Visible = True Then Info_Pnl.Visible = False Else Info_Pnl.Visible = True
    End Sub

    ''' <summary>
    ''' The receipt number label is highlighted only in edit mode; the LostFocus handler restores
    ''' the normal style in every mode.
    ''' </summary>
    Private Sub ReceiptNo_Txt_GotFocus(sender As Object, e As EventArgs) Handles ReceiptNo_Txt.GotFocus
        On Error Resume Next
        If EditMode = False Then Exit Sub
        Dim FontBold As Font = New System.Drawing.Font("Level0f", 8.25!, System.Drawing.FontStyle.Bold)
        ReceiptNo_Lbl.Font = FontBold
        ReceiptNo_Lbl.BackColor = Color.FromArgb(242, 180, 9)
        ReceiptNo_Lbl.ForeColor = Color.White
    End Sub

    ''' <summary>
    ''' Only digits, Backspace, Enter and Escape reach the text box; every other typed character is
    ''' discarded by setting Handled.
    ''' </summary>
    Private Sub ReceiptNo_Txt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ReceiptNo_Txt.KeyPress
        On Error Resume Next
        If Not Char.IsDigit(e.KeyChar) Then
            If e.KeyChar = ChrW(Keys.Back) Or e.KeyChar = ChrW(Keys.Enter) Then
                e.Handled = False
            ElseIf e.KeyChar = ChrW(Keys.Escape) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        Else
            e.Handled = False
        End If
    End Sub


    Private Sub Validate_Btm_Click(sender As Object, e As EventArgs) Handles Validate_Btm.Click
        On Error Resume Next
        Validate()
    End Sub

    Private Sub ReceiptNo_Txt_LostFocus(sender As Object, e As EventArgs) Handles ReceiptNo_Txt.LostFocus
        On Error Resume Next
        Dim FontBold As Font = New System.Drawing.Font("Level0f", 8.25!, System.Drawing.FontStyle.Regular)
        ReceiptNo_Lbl.Font = FontBold
        ReceiptNo_Lbl.BackColor = Color.WhiteSmoke
        ReceiptNo_Lbl.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Highlights the receipt date label whenever the picker gets focus, whatever the edit mode.
    ''' </summary>
    Private Sub ReceiptDate_Dtp_GotFocus(sender As Object, e As EventArgs) Handles ReceiptDate_Dtp.GotFocus
        On Error Resume Next
        Dim FontBold As Font = New System.Drawing.Font("Level0f", 8.25!, System.Drawing.FontStyle.Bold)
        ReceiptDate_Lbl.Font = FontBold
        ReceiptDate_Lbl.BackColor = Color.FromArgb(242, 180, 9)
        ReceiptDate_Lbl.ForeColor = Color.White
    End Sub

    Private Sub ReceiptDate_Dtp_LostFocus(sender As Object, e As EventArgs) Handles ReceiptDate_Dtp.LostFocus
        On Error Resume Next
        Dim FontBold As Font = New System.Drawing.Font("Level0f", 8.25!, System.Drawing.FontStyle.Regular)
        ReceiptDate_Lbl.Font = FontBold
        ReceiptDate_Lbl.BackColor = Color.WhiteSmoke
        ReceiptDate_Lbl.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' FromForm tells the customer list which form to return its choice to.
    ''' </summary>
    Private Sub FindCustomer_Btm_Click(sender As Object, e As EventArgs) Handles FindCustomer_Btm.Click
        On Error Resume Next
        CustomerList_Frm.FromForm = Me.Name
        CustomerList_Frm.ShowDialog()
    End Sub

    Private Sub FindAccount_Btm_Click(sender As Object, e As EventArgs) Handles FindAccount_Btm.Click
        On Error Resume Next
        AccountList_Frm.FromForm = Me.Name
        AccountList_Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' The information panel is tinted only when a creation date is shown.
    ''' </summary>
    Private Sub DateCreated_Lbl_TextChanged(sender As Object, e As EventArgs) Handles DateCreated_Lbl.TextChanged
        On Error Resume Next
        If DateCreated_Lbl.Text = "" Then Info_Pnl.BackColor = Color.WhiteSmoke Else Info_Pnl.BackColor = Color.Snow
    End Sub

    ''' <summary>
    ''' Any change to a toolbar button's Enabled state resynchronizes the main menu through
    ''' ActivateMainMenu.
    ''' </summary>
    Private Sub New_Btm_EnabledChanged(sender As Object, e As EventArgs) Handles New_Btm.EnabledChanged
        On Error Resume Next
        ActivateMainMenu()
    End Sub

    Private Sub Edit_Btm_EnabledChanged(sender As Object, e As EventArgs) Handles Edit_Btm.EnabledChanged
        On Error Resume Next
        ActivateMainMenu()
    End Sub

    Private Sub Delete_Btm_EnabledChanged(sender As Object, e As EventArgs) Handles Delete_Btm.EnabledChanged
        On Error Resume Next
        ActivateMainMenu()
    End Sub

    Private Sub Validate_Btm_EnabledChanged(sender As Object, e As EventArgs) Handles Validate_Btm.EnabledChanged
        On Error Resume Next
        ActivateMainMenu()
    End Sub

    Private Sub Save_Btm_EnabledChanged(sender As Object, e As EventArgs) Handles Save_Btm.EnabledChanged
        On Error Resume Next
        ActivateMainMenu()
    End Sub

    Private Sub Cancel_Btm_EnabledChanged(sender As Object, e As EventArgs) Handles Cancel_Btm.EnabledChanged
        On Error Resume Next
        ActivateMainMenu()
    End Sub

    ''' <summary>
    ''' An empty transaction ID means the receipt was never stored, so Save inserts it; otherwise
    ''' SaveChanges rewrites it.
    ''' </summary>
    Private Sub Save_Btm_Click(sender As Object, e As EventArgs) Handles Save_Btm.Click
        On Error Resume Next
        Cursor = Cursors.WaitCursor
        If TransID_Txt.Text = "" Then
            Save()
        Else
            SaveChanges()
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Deletion is blocked for a closed fiscal year, and only a Yes answer deletes; No and Cancel
    ''' both leave the receipt.
    ''' </summary>
    Private Sub Delete_Btm_Click(sender As Object, e As EventArgs) Handles Delete_Btm.Click
        On Error Resume Next
        If FYLocked(TransDate_Dtp.Value) = True Then
            MsgBox("This Transaction cannot be deleted because Fiscal Year " & FiscalYear & " is closed!", MsgBoxStyle.Critical, Me.Text)
            TransDate_Dtp.Focus()
        Else
            If MsgBox("Are you sure you want to delete this receipt?", MsgBoxStyle.YesNoCancel, Me.Text) = MsgBoxResult.Yes Then Delete()
        End If
    End Sub

    Private Sub New_Btm_Click(sender As Object, e As EventArgs) Handles New_Btm.Click
        On Error Resume Next
        CreateNew()
    End Sub

    ''' <summary>
    ''' Any answer other than Yes keeps the entry as it is.
    ''' </summary>
    Private Sub Cancel_Btm_Click(sender As Object, e As EventArgs) Handles Cancel_Btm.Click
        On Error Resume Next
        If MsgBox("Are you sure you want to cancel this entry?", MsgBoxStyle.YesNoCancel, Me.Text) <> MsgBoxResult.Yes Then Exit Sub
        CancelDone()
    End Sub
End Class
