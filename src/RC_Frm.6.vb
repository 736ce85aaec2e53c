' Posts and reverses customer receipts in a Jet database through ADO. Save takes a new transaction
' number, then inside one transaction writes a debit/credit GL pair, a receipt header (RC), a
' Transactions row, an RC_Details row for each grid line with a nonzero amount, and raises AmtPaid
' and Status on the matching SI invoices. Delete snapshots the grid amounts into
' BeforeEditInvAmount, deletes the four receipt tables' rows for the shown ID, subtracts the
' snapshot from SI, and recalculates balances for the accounts in DeletedAcc. On error, both
' methods roll back and check the database connection. SavedDone puts the form into read-only view
' mode.
Imports ADODB

Partial Public Class RC_Frm
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Save"
    ''' <summary>
    ''' Any runtime error after the On Error line jumps to Err_Hand, which rolls back every write
    ''' made since BeginTrans.
    ''' </summary>
    Public Sub Save()
        Dim LineIndex As Integer
        On Error GoTo Err_Hand

        Dim CustomerAcc_ID As String
        Dim CashAcc_ID As String
        Dim ExtraAmount As Decimal = 0
        Dim i As Integer

        Dim rst As Recordset
        Dim cnn As Connection
        Dim Cmd As Command
        Dim SQL As String

        cnn = New Connection
        Cmd = New Command
        rst = New Recordset

        ' Account IDs are resolved from the combo texts before the connection opens, so the GL and
        ' RC rows share the same pair.
        CustomerAcc_ID = GetAcc_ID(Customer_Cbx.Text)
        CashAcc_ID = GetAcc_ID(CashAcc_Cbx.Text)

        ' TransID joins the fiscal year, type and number with hyphens; for example, FiscalYear
        ' "A", TransType "RC" and TransNo 7 give "A-RC-7". The number is taken before BeginTrans,
        ' so a rollback does not undo that call.
        TransNo = GetNewTransNo(FiscalYear, TransType)
        TransID = FiscalYear & "-" & TransType & "-" & TransNo
        ' FYMthsNoToIndex gets the calendar month number (1–12) of the transaction date.
        TransMonth = FYMthsNoToIndex(Month(TransDate_Dtp.Value))

        cnn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                               "Data Source=" & FolderPath & DBFileName & _
                               ";" & "Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        cnn.Open()

        cnn.BeginTrans()

        'GL- Debit entry (Cash Acc)
        SQL = "select * from GL where GL.Trans_ID ='" & TransID & "'"
        ' For a new TransID this query returns no rows. It is opened only to get an updatable
        ' static recordset for AddNew.
        rst.Open(SQL, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        ' The debit line goes to the cash account and the credit line to the customer account for
        ' the same TransAmount, so the entry balances. Line_Position 0 and 1 order the two lines.
        rst.AddNew()
        rst.Fields("Acc_ID").Value = CashAcc_ID
        rst.Fields("Trans_Type").Value = TransType
        rst.Fields("Trans_ID").Value = TransID
        rst.Fields("Description").Value = TransDesc_Txt.Text
        rst.Fields("Trans_Date").Value = TransDate_Dtp.Value
        rst.Fields("Fiscal_Year").Value = FiscalYear
        rst.Fields("TransMonth").Value = TransMonth
        rst.Fields("Debit").Value = TransAmount
        rst.Fields("Credit").Value = 0
        rst.Fields("Line_Position").Value = 0
        rst.Fields("DrCr").Value = "Dr"

        rst.Update()

        'GL- Credit entry (Customer Acc)
        rst.AddNew()
        rst.Fields("Acc_ID").Value = CustomerAcc_ID
        rst.Fields("Trans_Type").Value = TransType
        rst.Fields("Trans_ID").Value = TransID
        rst.Fields("Description").Value = TransDesc_Txt.Text
        rst.Fields("Trans_Date").Value = TransDate_Dtp.Value
        rst.Fields("Fiscal_Year").Value = FiscalYear
        rst.Fields("TransMonth").Value = TransMonth
        rst.Fields("Debit").Value = 0
        rst.Fields("Credit").Value = TransAmount
        rst.Fields("Line_Position").Value = 1
        rst.Fields("DrCr").Value = "Cr"

        rst.Update()
        rst.Close()

        'Let's save the Rs
        SQL = "select * from RC where RC.Trans_ID ='" & TransID & "'"
        rst.Open(SQL, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        ' A static cursor gives an exact RecordCount, so the header is inserted only when no RC
        ' row exists for this TransID.
        If rst.RecordCount = 0 Then
            rst.AddNew()
            rst.Fields("Trans_ID").Value = TransID
            rst.Fields("Trans_No").Value = TransNo
            rst.Fields("Trans_Date").Value = TransDate_Dtp.Value
            rst.Fields("Fiscal_Year").Value = FiscalYear
            rst.Fields("Trans_Desc").Value = TransDesc_Txt.Text
            rst.Fields("ReceiptType").Value = ReceiptType_Cbx.Text
            rst.Fields("RC_NO").Value = ReceiptNo_Txt.Text
            rst.Fields("RC_Date").Value = ReceiptDate_Dtp.Value
            rst.Fields("CustomerAcc_ID").Value = CustomerAcc_ID
            rst.Fields("CashAcc_ID").Value = CashAcc_ID
            rst.Fields("CheckNo").Value = CheckNo_Txt.Text
            rst.Fields("CustomerBank").Value = CustomerBank_Txt.Text
            rst.Fields("Due_Date").Value = DueDate_Dtp.Value
            rst.Fields("Status").Value = Status
            rst.Fields("Amount").Value = TransAmount
            rst.Update()
        End If
        rst.Close()


        'Let's save transaction info into the Transactions table
        SQL = "select * from Transactions where Transactions.Trans_ID ='" & TransID & "'"
        rst.Open(SQL, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If rst.RecordCount = 0 Then
            rst.AddNew()
            rst.Fields("Trans_ID").Value = TransID
            rst.Fields("Trans_No").Value = TransNo
            rst.Fields("Fiscal_Year").Value = FiscalYear
            rst.Fields("Type").Value = TransType
            rst.Fields("Date_Created").Value = Now
            rst.Fields("Created_By").Value = Username
            rst.Fields("Trans_Date").Value = TransDate_Dtp.Value
            rst.Fields("Amount").Value = TransAmount
            rst.Fields("Trans_Desc").Value = TransDesc_Txt.Text
            rst.Update()
        End If
        rst.Close()

        'Let's save the Rs line items
        If DG_Entry.RowCount > 0 Then
            ' The last two grid rows are never read. With RowCount 5, rows 0 to 2 are processed,
            ' and with RowCount 2 or less the loop body never runs.
            For i = 0 To DG_Entry.RowCount - 3
                'skip lines without an amount received
                If DG_Entry.Item(7, i).Value <> 0 Then
                    SQL = "select * from RC_Details where RC_Details.Trans_ID = '" & TransID & "'"
                    rst.Open(SQL, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

                    rst.AddNew()
                    rst.Fields("Trans_ID").Value = TransID
                    rst.Fields("Trans_Date").Value = TransDate_Dtp.Value
                    rst.Fields("Fiscal_Year").Value = FiscalYear
                    rst.Fields("Inv_Trans_ID").Value = DG_Entry.Item(1, i).Value
                    rst.Fields("Balance").Value = DG_Entry.Item(6, i).Value
                    rst.Fields("AmtReceived").Value = DG_Entry.Item(7, i).Value
                    ' LineIndex starts at 0 and grows once per grid row, even for skipped rows. If
                    ' only rows 0 and 2 have amounts, their Line_Index values are 0 and 2.
                    rst.Fields("Line_Index").Value = LineIndex
                    rst.Update()
                    rst.Close()
                End If

                'Let's update the Sales Invoices with the amount recieved and status
                SQL = "select * from SI where SI.Trans_ID = '" & Replace(DG_Entry.Item(1, i).Value & "", "'", "''") & "'"
                rst.Open(SQL, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

                If rst.RecordCount > 0 Then
                    rst.MoveFirst()
                    ' The new AmtPaid is the stored amount plus this row's received amount. For
                    ' example, Total 500, AmtPaid 200 and 300 received give 500, which is greater
                    ' than or equal to Total, so the status becomes Paid. Had only 100 been
                    ' received, the total would be 300 and the status Partially Paid.
                    If rst.Fields("AmtPaid").Value = 0 Then
                        ExtraAmount = DG_Entry.Item(7, i).Value
                    Else
                        ExtraAmount = rst.Fields("AmtPaid").Value + DG_Entry.Item(7, i).Value
                    End If

                    rst.Fields("AmtPaid").Value = ExtraAmount
                    If ExtraAmount = 0 Then
                        rst.Fields("Status").Value = "Open"
                    Else
                        If ExtraAmount >= rst.Fields("Total").Value Then
                            rst.Fields("Status").Value = "Paid"
                        Else
                            rst.Fields("Status").Value = "Partially Paid"
                        End If
                    End If
                    rst.Update()
                End If
                rst.Close()
                ' ExtraAmount is reset so that no value carries into the next row.
                ExtraAmount = 0
                LineIndex = LineIndex + 1
            Next
        End If



        ' The GL, RC, Transactions, RC_Details and SI writes
        ' are committed together as one transaction.
        If cnn.State = ADODB.ObjectStateEnum.adStateOpen Then
            ' All GL, RC, Transactions, RC_Details and SI changes become permanent here together.
            cnn.CommitTrans()
            cnn.Close()
        End If

        ' Balances are recalculated only after the commit. An error earlier jumps past this call,
        ' so it runs only after every write has succeeded.
        FromGLtoBalances(FiscalYear, TransID)

        TransNo_Txt.Text = TransNo
        ' The combo shows the FiscalYear value used to build TransID.
        FiscalYear_Cbx.Text = FiscalYear
        TransID_Txt.Text = TransID
        ' SavedDone stamps the created or updated labels and locks the form before the user sees
        ' the success message.
        SavedDone()
        MsgBox("Receipt saved successfully!", MsgBoxStyle.OkOnly, "Receipt")
        NewInfo = "Receipt saved!"
        ' The same text is shown in Main_Frm's status label and stored in InfoAll, and InfoTimer
        ' is started.
        Main_Frm.Status_Lbl.Text = NewInfo
        Main_Frm.InfoTimer.Enabled = True
        InfoAll = Main_Frm.Status_Lbl.Text
        Exit Sub

Err_Hand:
        ' On the error path a failed save always shows this message first. A second message
        ' follows only when the connection check passes.
        MsgBox("One of your entries caused an error. Please check your inputs and try again!", MsgBoxStyle.OkOnly, "Error on Invoice")
        ' The rollback runs only if the connection is open. An error before cnn.Open() leaves
        ' nothing to undo.
        If cnn.State = ADODB.ObjectStateEnum.adStateOpen Then
            cnn.RollbackTrans()
            cnn.Close()
        End If

        DBCheckCommunicated()
        ' If the connection check fails, the form disposes itself instead of retrying.
        If DBConnected = False Then
            Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Text)
        End If

    End Sub
#End Region

#Region "Delete"
    Public Sub Delete()
        Dim LineIndex As Integer
        On Error GoTo Err_Hand

        Dim CustomerAcc_ID As String
        Dim CashAcc_ID As String
        Dim ExtraAmount As Decimal = 0
        Dim SQL As String
        Dim i As Integer

        Dim rst As Recordset
        Dim cnn As Connection
        Dim Cmd As Command

        cnn = New Connection
        Cmd = New Command
        rst = New Recordset

        ' The snapshot is taken before anything is deleted. It holds each row's column 7 amount,
        ' keyed by row index i, for the SI reversal. CDec fails on a cell that is not numeric,
        ' which jumps to Err_Hand before the connection opens.
        BeforeEditInvAmount.Clear()
        BeforeEditTransAmount = Amount_Txt.Text
        If DG_Entry.RowCount > 0 Then
            For i = 0 To DG_Entry.RowCount - 1
                BeforeEditInvAmount.Add(i, CDec(DG_Entry.Item(7, i).Value))
            Next
        End If

        CustomerAcc_ID = GetAcc_ID(Customer_Cbx.Text)
        CashAcc_ID = GetAcc_ID(CashAcc_Cbx.Text)

        cnn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                               "Data Source=" & FolderPath & DBFileName & _
                               ";" & "Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        cnn.Open()

        cnn.BeginTrans()

        Cmd.ActiveConnection = cnn
        ' The deletes use the ID shown in TransID_Txt, with quotes doubled. GetDeletedGL below is
        ' passed the TransID variable instead.
        Cmd.CommandText = "Delete from GL where GL.Trans_Id='" & Replace(TransID_Txt.Text, "'", "''") & "'"
        Cmd.Execute()

        Cmd.CommandText = "Delete from RC where RC.Trans_Id='" & Replace(TransID_Txt.Text, "'", "''") & "'"
        Cmd.Execute()

        Cmd.CommandText = "Delete from Transactions where Transactions.Trans_Id='" & Replace(TransID_Txt.Text, "'", "''") & "'"
        Cmd.Execute()

        Cmd.CommandText = "Delete from RC_DeTails where RC_DeTails.Trans_Id='" & Replace(TransID_Txt.Text, "'", "''") & "'"
        Cmd.Execute()

        'Let's update the Sales Invoices with the amount recieved and status

        For i = 0 To DG_Entry.RowCount - 3
            SQL = "select * from SI where SI.Trans_ID = '" & Replace(DG_Entry.Item(1, i).Value & "", "'", "''") & "'"
            rst.Open(SQL, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

            If rst.RecordCount > 0 Then
                rst.MoveFirst()
                ' This subtracts the snapshot amount from the invoice's AmtPaid. For example,
                ' AmtPaid 500 minus 300 gives 200, so the status becomes Partially Paid. Only
                ' exactly 0 gives Open, and Paid is never set here.
                ExtraAmount = rst.Fields("AmtPaid").Value - BeforeEditInvAmount.Item(i)

                rst.Fields("AmtPaid").Value = ExtraAmount
                If ExtraAmount = 0 Then
                    rst.Fields("Status").Value = "Open"
                Else
                    rst.Fields("Status").Value = "Partially Paid"
                End If
                rst.Update()
            End If
            rst.Close()
            ExtraAmount = 0
            LineIndex = LineIndex + 1
        Next

        ' GetDeletedGL is called after the GL rows are deleted but before the commit.
        GetDeletedGL(FiscalYear, TransID)

        If cnn.State = ADODB.ObjectStateEnum.adStateOpen Then
            cnn.CommitTrans()
            cnn.Close()
        End If

        ' DeletedAcc is read with the string keys "0" through Count-1, so it must be filled with
        ' those keys. Balances are recalculated only after the commit has closed the connection.
        For i = 0 To DeletedAcc.Count - 1
            CalcMovBal(FiscalYear, DeletedAcc.Item(CStr(i)))
        Next
        DeleteDone()
        MsgBox("Receipt deleted successfully!", MsgBoxStyle.OkOnly, Text)
        NewInfo = "Receipt deleted!"
        Main_Frm.Status_Lbl.Text = NewInfo
        Main_Frm.InfoTimer.Enabled = True
        InfoAll = Main_Frm.Status_Lbl.Text
        Exit Sub

Err_Hand:
        ' Unlike Save, a failed delete shows no message before the connection check.
        If cnn.State = ADODB.ObjectStateEnum.adStateOpen Then
            cnn.RollbackTrans()
            cnn.Close()
        End If

        DBCheckCommunicated()
        If DBConnected = False Then
            Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Text)
        End If

    End Sub
#End Region

#Region "Save Done"
    ''' <summary>
    ''' With Resume Next, any failing statement is skipped and the rest of the view-mode setup still
    ''' runs.
    ''' </summary>
    Public Sub SavedDone()
        On Error Resume Next

        Focus_Txt.Focus()
        EditMode = False
        New_Btm.Enabled = True
        Edit_Btm.Enabled = True
        Delete_Btm.Enabled = True
        ' Only navigation, New, Edit, Delete and Find Transaction remain usable. Save, Validate,
        ' Cancel and the entry finders are disabled until another mode re-enables them.
        Save_Btm.Enabled = False
        Validate_Btm.Enabled = False
        TransNo_Txt.Enabled = True
        TransNavigation_Pnl.Enabled = True
        FindTrans_Btm.Enabled = True
        FindCustomer_Btm.Enabled = False
        FindAccount_Btm.Enabled = False
        Cancel_Btm.Enabled = False

        Reset_Btm.Enabled = False
        AutoApply_Btm.Enabled = False
        Amount_Txt.BackColor = Color.WhiteSmoke


        ' The fiscal-year combo stays enabled with a white background, while every entry field is
        ' greyed out and made read-only or disabled.
        FiscalYear_Cbx.Enabled = True
        TransDate_Dtp.Enabled = False

        TransDesc_Txt.ReadOnly = True
        Amount_Txt.ReadOnly = True
        DueDate_Dtp.Enabled = False
        ReceiptDate_Dtp.Enabled = False

        CheckNo_Txt.ReadOnly = True
        ReceiptNo_Txt.ReadOnly = True
        CustomerBank_Txt.ReadOnly = True

        Customer_Cbx.Enabled = False
        CashAcc_Cbx.Enabled = False
        ReceiptType_Cbx.Enabled = False
        FiscalYear_Cbx.BackColor = Color.White
        TransDesc_Txt.BackColor = Color.WhiteSmoke
        TransDate_Dtp.BackColor = Color.WhiteSmoke
        CheckNo_Txt.BackColor = Color.WhiteSmoke
        ReceiptNo_Txt.BackColor = Color.WhiteSmoke
        CustomerBank_Txt.BackColor = Color.WhiteSmoke
        Customer_Cbx.BackColor = Color.WhiteSmoke
        CashAcc_Cbx.BackColor = Color.WhiteSmoke
        ReceiptType_Cbx.BackColor = Color.WhiteSmoke

        Dim dgvcolumn As DataGridViewColumn
        Dim Font As New System.Drawing.Font("Level0f", 8.25, FontStyle.Regular)

        DG_Entry.Enabled = False
        DG_Entry.BackgroundColor = Color.WhiteSmoke
        DG_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.GridColor = Color.Silver

        DG_Entry.ClearSelection()
        ' Each header cell gets the same Font instance, which is created once per call.
        For Each dgvcolumn In DG_Entry.Columns
            dgvcolumn.HeaderCell.Style.BackColor = Color.WhiteSmoke
            dgvcolumn.HeaderCell.Style.ForeColor = Color.Black
            dgvcolumn.HeaderCell.Style.Font = Font
        Next

        TransNo_Txt.Focus()
        Status_Lbl.Text = Status
        ' An empty created label means this is the first save in this session view, so the
        ' creation stamp and user are set. Otherwise only the last-updated time changes.
        If DateCreated_Lbl.Text = "" Then
            DateCreated_Lbl.Text = Today & " " & TimeOfDay
            CreatedBy_Lbl.Text = Username
        Else
            LastUpdated_Lbl.Text = Today & " " & TimeOfDay
        End If

    End Sub
#End Region

#Region "Mouse Move"
    ''' <summary>
    ''' All four navigation buttons share this handler. It highlights the transaction-number label
    ''' while any of them has focus.
    ''' </summary>
    Private Sub TransFront_Btm_GotFocus(sender As Object, e As System.EventArgs) Handles TransFirst_Btm.GotFocus, TransPrevious_Btm.GotFocus, TransNext_Btm.GotFocus, TransLast_Btm.GotFocus
        On Error Resume Next
        ' The Static font is created on the first call and reused on later calls.
        Static Font As New System.Drawing.Font("Level0f", 8.25, FontStyle.Bold)
        TransNo_Lbl.BackColor = Color.FromArgb(242, 180, 9)
        TransNo_Lbl.Font = Font
        TransNo_Lbl.ForeColor = Color.White
    End Sub

    ''' <summary>
    ''' This restores the label's transparent background, regular font and black text when a
    ''' navigation button loses focus.
    ''' </summary>
    Private Sub TransBack_Btm_LostFocus(sender As Object, e As System.EventArgs) Handles TransFirst_Btm.LostFocus, TransPrevious_Btm.LostFocus, TransNext_Btm.LostFocus, TransLast_Btm.LostFocus
        On Error Resume Next
        Static Font As New System.Drawing.Font("Level0f", 8.25, FontStyle.Regular)
        TransNo_Lbl.BackColor = Color.Transparent
        TransNo_Lbl.Font = Font
        TransNo_Lbl.ForeColor = Color.Black
    End Sub
#End Region

End Class
