' Posts a sales invoice to an Access database through ADODB and drives the invoice form's
' navigation, focus highlighting and edit mode. Save opens one connection and starts a
' transaction. Inside it, Save appends three GL lines, inserts the SI header, marks any linked SO
' as Invoiced, inserts the Transactions register row and inserts SI_Details rows from the grid,
' then commits and calls FromGLtoBalances. All steps share form-level state such as TransNo,
' TransID, FiscalYear, TransType and the InvSubtotal, InvTax and InvTotal amounts. The navigation
' buttons call TransNavigation to fill FirstTrans, PreviousTrans, NextTrans and LastTrans, then
' FindEntry to load the chosen number.
Imports ADODB

Partial Public Class SI_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the key as FiscalYear-TransType-TransNo, so fiscal year 24, type SI and number 7 give
    ''' "24-SI-7". That same TransID is written into every table below, which ties the GL, SI,
    ''' Transactions and SI_Details rows together.
    ''' </summary>
    Public Sub Save()
        ' Any runtime error in Save jumps to CreateTrans_Err, which rolls back whatever this
        ' connection has written since BeginTrans.
        On Error GoTo CreateTrans_Err
        Dim SalesAccID As String
        Dim CustomerAccID As String
        Dim TaxAccountID As String
        Dim TransCon As New ADODB.Connection
        Dim TransCmd As New ADODB.Command
        Dim TransRs1 As New ADODB.Recordset
        CustomerAccID = GetAcc_ID(Customer_Cbx.Text)
        SalesAccID = GetAcc_ID(SalesAcc_Cbx.Text)
        TaxAccountID = TaxAccID
        ' A new number is drawn on every call to Save, before the connection below is opened, so
        ' getting it is not part of this method's transaction.
        TransNo = GetNewTransNo(FiscalYear, TransType)
        TransID = FiscalYear & "-" & TransType & "-" & TransNo
        ' FYMthsNoToIndex turns the calendar month of the transaction date into the fiscal-period
        ' index stored with each GL line.
        TransMonth = FYMthsNoToIndex(Month(TransDate_Dtp.Value))
        ' The Jet 4.0 provider needs the full file path. FolderPath is joined directly to
        ' DBFileName, so it must already end with a path separator.
        TransCon.ConnectionString = ("Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & FolderPath & DBFileName & ";" & "Jet OLEDB:Database Password=YOUR_DB_PASSWORD")
        TransCon.Open()
        ' Every write from here until CommitTrans belongs to one transaction, so the five tables
        ' either all change or none do.
        TransCon.BeginTrans()
        ' The filter by TransID only gives an updatable recordset on GL. AddNew appends new lines
        ' whether or not rows already match. Doubling single quotes keeps a quote in the ID from
        ' ending the SQL literal.
        Dim SelectQuery As String = "select * from GL where GL.Trans_ID ='" & Replace(TransID, "'", "''") & "'"
        ' A static cursor with optimistic locking can be updated and reports RecordCount, which
        ' the later blocks use to check whether a row already exists.
        TransRs1.Open(SelectQuery, TransCon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        ' GL line at position 0 debits the customer's account with the full invoice total.
        TransRs1.AddNew()
        'Header Transaction Entry
        'CustomerAccID or debtors Account
        TransRs1.Fields("Acc_ID").Value = CustomerAccID 'AccountID
        TransRs1.Fields("Trans_Type").Value = TransType 'Transaction Type
        TransRs1.Fields("Trans_ID").Value = TransID 'TransID
        TransRs1.Fields("Line_Desc").Value = "Invoice # " & InvoiceNo_Txt.Text 'Description
        TransRs1.Fields("Trans_Date").Value = TransDate_Dtp.Value 'Transaction Date
        TransRs1.Fields("Fiscal_Year").Value = FiscalYear
        TransRs1.Fields("TransMonth").Value = TransMonth
        TransRs1.Fields("Debit").Value = InvTotal
        TransRs1.Fields("Credit").Value = 0
        TransRs1.Fields("Line_Position").Value = 0
        TransRs1.Fields("DrCr").Value = "Dr"
        TransRs1.Update()
        ' GL line at position 1 credits the sales account with the subtotal before tax.
        TransRs1.AddNew()
        'Header Transaction Entry
        'Sales Account
        TransRs1.Fields("Acc_ID").Value = SalesAccID 'AccountID
        TransRs1.Fields("Trans_Type").Value = TransType 'Transaction Type
        TransRs1.Fields("Trans_ID").Value = TransID 'TransID
        TransRs1.Fields("Line_Desc").Value = "Invoice # " & InvoiceNo_Txt.Text 'Description
        TransRs1.Fields("Trans_Date").Value = TransDate_Dtp.Value 'Transaction Date
        TransRs1.Fields("Fiscal_Year").Value = FiscalYear
        TransRs1.Fields("TransMonth").Value = TransMonth
        TransRs1.Fields("Debit").Value = 0
        TransRs1.Fields("Credit").Value = InvSubtotal
        TransRs1.Fields("Line_Position").Value = 1
        TransRs1.Fields("DrCr").Value = "Cr"
        TransRs1.Update()
        'SalesTax Received Account Entry
        TransRs1.AddNew()
        ' GL line at position 2 credits the tax account. The three lines balance when InvTotal
        ' equals InvSubtotal plus InvTax: for example, a debit of 108 against credits of 100 and
        ' 8.
        TransRs1.Fields("Acc_ID").Value = TaxAccountID 'AccountID
        TransRs1.Fields("Trans_Type").Value = TransType 'Transaction Type
        TransRs1.Fields("Trans_ID").Value = TransID 'TransID
        TransRs1.Fields("Line_Desc").Value = "Sales Tax Received: Invoice # " & InvoiceNo_Txt.Text 'Description
        TransRs1.Fields("Trans_Date").Value = TransDate_Dtp.Value 'Transaction Date
        TransRs1.Fields("Fiscal_Year").Value = FiscalYear
        TransRs1.Fields("TransMonth").Value = TransMonth
        TransRs1.Fields("Debit").Value = 0
        TransRs1.Fields("Credit").Value = InvTax
        TransRs1.Fields("Line_Position").Value = 2
        TransRs1.Fields("DrCr").Value = "Cr"
        TransRs1.Update()


        ' The same Recordset object is reused for each table, so it must be closed before it is
        ' reopened with the next query.
        TransRs1.Close()

        SelectQuery = ("select * from SI where SI.Trans_ID ='" & Replace(TransID, "'", "''") & "'")

        TransRs1.Open(SelectQuery, TransCon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        ' The SI header is inserted only when no row with this TransID exists. An existing header
        ' is left as it is, even though the GL lines above were still appended.
        If TransRs1.RecordCount = 0 Then
            TransRs1.AddNew()
            TransRs1.Fields("Trans_ID").Value = TransID
            TransRs1.Fields("Trans_No").Value = TransNo
            TransRs1.Fields("Trans_Date").Value = TransDate_Dtp.Value
            TransRs1.Fields("Fiscal_Year").Value = FiscalYear
            TransRs1.Fields("Trans_Desc").Value = TransDesc_Txt.Text
            TransRs1.Fields("SO_ID").Value = SalesOrder_Txt.Text
            TransRs1.Fields("SI_NO").Value = InvoiceNo_Txt.Text
            TransRs1.Fields("SI_Date").Value = InvoiceDate_Dtp.Value
            TransRs1.Fields("Customer_ID").Value = CustomerID_Txt.Text
            TransRs1.Fields("CustomerAcc_ID").Value = CustomerAccID
            TransRs1.Fields("SalesAcc_ID").Value = SalesAccID
            TransRs1.Fields("Salesperson").Value = Salesperson_Txt.Text
            TransRs1.Fields("Job").Value = Job_Txt.Text
            TransRs1.Fields("Payment_Terms").Value = PaymentTerms_Txt.Text
            TransRs1.Fields("Due_Date").Value = DueDate_Dtp.Value
            TransRs1.Fields("Subtotal").Value = InvSubtotal
            TransRs1.Fields("Tax").Value = InvTax
            TransRs1.Fields("Total").Value = InvTotal
            ' A newly saved invoice starts as Open with nothing paid.
            TransRs1.Fields("Status").Value = "Open"
            TransRs1.Fields("AmtPaid").Value = 0
            TransRs1.Update()
        End If
        TransRs1.Close()

        ' The sales order is updated only when the invoice names one. The text box is matched
        ' against SO.Trans_ID, and only the first matching row is set to Invoiced. If nothing
        ' matches, no change is made.
        If SalesOrder_Txt.Text <> "" Then
            SelectQuery = ("select * from SO where SO.Trans_ID = '" & Replace(SalesOrder_Txt.Text, "'", "''") & "'")
            TransRs1.Open(SelectQuery, TransCon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            If TransRs1.RecordCount > 0 Then
                TransRs1.MoveFirst()
                TransRs1.Fields("Status").Value = "Invoiced"
                TransRs1.Update()
            End If
            TransRs1.Close()
        End If


        SelectQuery = ("select * from Transactions where Transactions.Trans_ID ='" & Replace(TransID, "'", "''") & "'")

        TransRs1.Open(SelectQuery, TransCon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        ' The shared Transactions register follows the same rule of inserting only when the ID is
        ' absent. Its Amount is the invoice total, and Date_Created comes from the clock at save
        ' time.
        If TransRs1.RecordCount = 0 Then
            TransRs1.AddNew()
            TransRs1.Fields("Trans_ID").Value = TransID
            TransRs1.Fields("Trans_No").Value = TransNo
            TransRs1.Fields("Fiscal_Year").Value = FiscalYear
            TransRs1.Fields("Type").Value = TransType
            TransRs1.Fields("Date_Created").Value = Now()
            TransRs1.Fields("Created_By").Value = Username
            TransRs1.Fields("Trans_Date").Value = TransDate_Dtp.Value
            TransRs1.Fields("Amount").Value = InvTotal
            TransRs1.Fields("Trans_Desc").Value = TransDesc_Txt.Text
            TransRs1.Update()
        End If
        TransRs1.Close()

        SelectQuery = ("select * from SI_Details where SI_Details.Trans_ID ='" & Replace(TransID, "'", "''") & "'")

        TransRs1.Open(SelectQuery, TransCon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        Dim RowCount As Integer
        ' The loop runs over every grid row, including the blank new-entry row that the grid shows
        ' while AllowUserToAddRows is on.
        For RowCount = 0 To DG_Entry.RowCount - 1
            ' A row is saved only when the values in columns 0, 2 and 3 (quantity, unit price and
            ' line total) are all non-zero. Under late binding an empty cell compares as zero, so
            ' blank rows and the new-entry row are skipped. The description in column 1 is not
            ' checked.
            If DG_Entry.Item(0, RowCount).Value <> 0 And DG_Entry.Item(2, RowCount).Value <> 0 And DG_Entry.Item(3, RowCount).Value <> 0 Then
                TransRs1.AddNew()
                TransRs1.Fields("Trans_ID").Value = TransID
                TransRs1.Fields("Fiscal_Year").Value = FiscalYear
                TransRs1.Fields("Item_Desc").Value = DG_Entry.Item(1, RowCount).Value
                TransRs1.Fields("Qty").Value = DG_Entry.Item(0, RowCount).Value
                TransRs1.Fields("Unit_Price").Value = DG_Entry.Item(2, RowCount).Value
                TransRs1.Fields("Item_Total").Value = DG_Entry.Item(3, RowCount).Value
                ' Line_Index keeps the grid position, so skipped rows leave gaps: if only grid
                ' rows 0 and 2 qualify, they are stored with indexes 0 and 2.
                TransRs1.Fields("Line_Index").Value = RowCount
                TransRs1.Update()
            End If
        Next

        TransRs1.Close()

        ' The commit happens only on an open connection. Closing it afterwards means the error
        ' handler's state check will not attempt a rollback for anything that follows.
        If TransCon.State = ObjectStateEnum.adStateOpen Then
            TransCon.CommitTrans()
            TransCon.Close()
        End If

        ' Balances are refreshed after the commit, outside the transaction. If this call fails,
        ' the handler finds the connection closed, so the saved invoice stays in place and the
        ' generic error message is shown.
        FromGLtoBalances(FiscalYear, TransID)

        ' The form is updated with the number and fiscal year that were just used, SavedDone is
        ' called, and then the form's TransID is set.
        TransNo_Txt.Text = TransNo
        FiscalYear_Cbx.Text = FiscalYear
        SavedDone()

        TransID_Txt.Text = TransID
        MsgBox("Invoice saved successfully!", MsgBoxStyle.OkOnly, "Invoice")
        NewInfo = "Invoice saved!"
        Main_Frm.Status_Lbl.Text = NewInfo
        ' The status text is shown on the main form and its InfoTimer is enabled. InfoAll keeps a
        ' copy of the same text.
        Main_Frm.InfoTimer.Enabled = True
        InfoAll = Main_Frm.Status_Lbl.Text

        ' Without this exit, a successful save would fall through into the error handler.
        Exit Sub

CreateTrans_Err:

        ' A rollback is attempted only when the connection is open. An error raised before
        ' TransCon.Open, such as one in GetNewTransNo, leaves no transaction to undo.
        If TransCon.State = ObjectStateEnum.adStateOpen Then
            TransCon.RollbackTrans()
            TransCon.Close()
        End If
        ' DBCheckCommunicated sets DBConnected. If the database is unreachable, the form is
        ' disposed and the generic error message is not shown.
        DBCheckCommunicated()
        If DBConnected = False Then
            Me.Dispose()
            GC.Collect()
            Exit Sub
        End If

        MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)
        Exit Sub
    End Sub

    ''' <summary>
    ''' One handler serves all four navigation buttons and highlights the transaction-number label
    ''' while any of them has focus. A Static font is created once and reused on later focus events.
    ''' </summary>
    Private Sub TransFront_Btm_GotFocus(sender As Object, e As EventArgs) Handles TransFirst_Btm.GotFocus, TransPrevious_Btm.GotFocus, TransNext_Btm.GotFocus, TransLast_Btm.GotFocus
        On Error Resume Next
        Static newFont As New Font("Level0f", 8.25, FontStyle.Bold)
        ' The nested CType casts only turn the literals into the Integer arguments that FromArgb
        ' expects, giving red 242, green 180 and blue 9.
        TransNo_Lbl.BackColor = Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(9, Byte), Integer))
        TransNo_Lbl.Font = newFont
        TransNo_Lbl.ForeColor = Color.White
    End Sub
    ''' <summary>
    ''' Undoes the highlight from the GotFocus handler, again using a font created once and kept in
    ''' a Static local.
    ''' </summary>
    Private Sub TransBack_Btm_LostFocus(sender As Object, e As EventArgs) Handles TransFirst_Btm.LostFocus, TransPrevious_Btm.LostFocus, TransNext_Btm.LostFocus, TransLast_Btm.LostFocus
        On Error Resume Next
        Static newFont As New Font("Level0f", 8.25, FontStyle.Regular)
        TransNo_Lbl.BackColor = Color.Transparent
        TransNo_Lbl.Font = newFont
        TransNo_Lbl.ForeColor = Color.Black
    End Sub
    ''' <summary>
    ''' TransNavigation must run first because it fills FirstTrans. A value of zero means there is
    ''' no transaction to show, so the status bar reports that and focus returns to the number box.
    ''' </summary>
    Private Sub TransFirst_Btm_Click(sender As Object, e As EventArgs) Handles TransFirst_Btm.Click
        On Error Resume Next
        TransNavigation()
        If FirstTrans <> 0 Then
            TransNo_Txt.Text = FirstTrans
            TransNo = CInt(TransNo_Txt.Text)
            FindEntry()
        Else
            NewInfo = "No Transactions found!"
            Main_Frm.InfoTimer.Enabled = True
            Main_Frm.Status_Lbl.Text = NewInfo
            TransNo_Txt.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Follows the same pattern as the First button, but reads NextTrans, which TransNavigation
    ''' fills relative to the current transaction.
    ''' </summary>
    Private Sub TransNext_Btm_Click(sender As Object, e As EventArgs) Handles TransNext_Btm.Click
        On Error Resume Next
        TransNavigation()
        If NextTrans <> 0 Then
            TransNo_Txt.Text = NextTrans
            TransNo = CInt(TransNo_Txt.Text)
            FindEntry()
        Else
            NewInfo = "No Transactions found!"
            Main_Frm.InfoTimer.Enabled = True
            Main_Frm.Status_Lbl.Text = NewInfo
            TransNo_Txt.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Follows the same pattern, reading LastTrans after TransNavigation has run.
    ''' </summary>
    Private Sub TransLast_Btm_Click(sender As Object, e As EventArgs) Handles TransLast_Btm.Click
        On Error Resume Next
        TransNavigation()
        If LastTrans <> 0 Then
            TransNo_Txt.Text = LastTrans
            TransNo = CInt(TransNo_Txt.Text)
            FindEntry()
        Else
            NewInfo = "No Transactions found!"
            Main_Frm.InfoTimer.Enabled = True
            Main_Frm.Status_Lbl.Text = NewInfo
            TransNo_Txt.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Follows the same pattern, reading PreviousTrans after TransNavigation has run.
    ''' </summary>
    Private Sub TransPrevious_Btm_Click(sender As Object, e As EventArgs) Handles TransPrevious_Btm.Click
        On Error Resume Next
        TransNavigation()
        If PreviousTrans <> 0 Then
            TransNo_Txt.Text = PreviousTrans
            TransNo = CInt(TransNo_Txt.Text)
            FindEntry()
        Else
            NewInfo = "No Transactions found!"
            Main_Frm.InfoTimer.Enabled = True
            Main_Frm.Status_Lbl.Text = NewInfo
            TransNo_Txt.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Unlike the navigation handlers, these fiscal-year focus handlers create a new Font on every
    ''' focus change.
    ''' </summary>
    Private Sub FiscalYear_Cbx_GotFocus(sender As Object, e As EventArgs) Handles FiscalYear_Cbx.GotFocus
        On Error Resume Next
        Dim newFont As New Font("Level0f", 8.25, FontStyle.Bold)
        FiscalYear_Lbl.BackColor = Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(9, Byte), Integer))
        FiscalYear_Lbl.Font = newFont
        FiscalYear_Lbl.ForeColor = Color.White
    End Sub
    Private Sub FiscalYear_Cbx_LostFocus(sender As Object, e As EventArgs) Handles FiscalYear_Cbx.LostFocus
        On Error Resume Next
        Dim newFont As New Font("Level0f", 8.25, FontStyle.Regular)
        FiscalYear_Lbl.BackColor = Color.Transparent
        FiscalYear_Lbl.Font = newFont
        FiscalYear_Lbl.ForeColor = Color.Black
    End Sub
    ''' <summary>
    ''' Changes that arrive while the combo is disabled, as it is during Edit, are ignored.
    ''' </summary>
    Private Sub FiscalYear_Cbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FiscalYear_Cbx.SelectedIndexChanged
        On Error Resume Next
        If FiscalYear_Cbx.Enabled Then
            ' Choosing the setup entry opens the main form's control screen and clicks through to
            ' the fiscal-year settings in order. Setting SelectedIndex to 0 afterwards raises this
            ' handler again for the first item.
            If FiscalYear_Cbx.Text = "...Setup..." Then
                Main_Frm.Control_Btm.PerformClick()
                Control_Frm.Focus()
                Control_Frm.Activate()
                Control_Frm.InitialSetup_Btm.PerformClick()
                Control_Frm.FiscalYear_Btm.PerformClick()
                Control_Frm.FYSettings_Btm.PerformClick()
                FiscalYear_Cbx.SelectedIndex = 0
                Exit Sub
            Else
                ' Any other item becomes the current fiscal year, and Reset is called.
                FiscalYear = FiscalYear_Cbx.Text
                Reset()
            End If
        End If
    End Sub
    Private Sub Cancel_Btm_EnabledChanged(sender As Object, e As EventArgs) Handles Cancel_Btm.EnabledChanged
        On Error Resume Next
        ' Export is offered only when a saved transaction is loaded (TransID is set) and Cancel is
        ' disabled, which means the form is not being edited.
        If TransID_Txt.Text <> "" And Cancel_Btm.Enabled = False Then
            ExportToExcel_Btm.Enabled = True
            ExportToPdf_Btm.Enabled = True
        Else
            ExportToExcel_Btm.Enabled = False
            ExportToPdf_Btm.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Edit switches the loaded invoice into edit mode. It first snapshots the amounts and the
    ''' period, then unlocks the header fields and the grid, and locks navigation and the
    ''' fiscal-year choice.
    ''' </summary>
    Public Sub Edit()
        On Error Resume Next
        EditMode = True
        ' Under On Error Resume Next, text that CDec cannot convert skips the assignment, so the
        ' previous snapshot value stays.
        BeforeEditInvSubtotal = CDec(Subtotal_Lbl.Text)
        BeforeEditInvTax = CDec(Tax_Txt.Text)
        BeforeEditInvTotal = CDec(Total_Lbl.Text)
        ' Records the period of the transaction date as it was before editing, looked up through
        ' PeriodCol with the fiscal-month index.
        OldPeriod = PeriodCol(FYMthsNoToIndex.Item(TransDate_Dtp.Value.Month))
        InvoiceDate_Dtp.Enabled = True
        InvoiceNo_Txt.ReadOnly = False
        InvoiceNo_Txt.BackColor = Color.White
        CustomerID_Txt.ReadOnly = False
        CustomerID_Txt.BackColor = Color.White
        Job_Txt.ReadOnly = False
        Job_Txt.BackColor = Color.White

        TransDate_Dtp.Enabled = True
        TransNo_Txt.ReadOnly = True
        ' Locking the fiscal year and the navigation panel keeps the loaded transaction from being
        ' swapped out mid-edit.
        FiscalYear_Cbx.Enabled = False
        TransNavigation_Pnl.Enabled = False
        InvoiceNo_Txt.ReadOnly = False
        CustomerID_Txt.ReadOnly = False
        FindTrans_Btm.Enabled = False
        TransDesc_Txt.ReadOnly = False
        TransDesc_Txt.Focus()
        New_Btm.Enabled = False
        Save_Btm.Enabled = True
        ' Enabling Cancel raises Cancel_Btm_EnabledChanged, which turns the export buttons off;
        ' they are also disabled explicitly below.
        Cancel_Btm.Enabled = True
        Edit_Btm.Enabled = False
        Delete_Btm.Enabled = False
        ExportToExcel_Btm.Enabled = False
        ExportToPdf_Btm.Enabled = False

        TransDesc_Txt.BackColor = Color.White
        InvoiceDate_Dtp.Enabled = True
        InvoiceNo_Txt.BackColor = Color.White
        CustomerID_Txt.BackColor = Color.White
        ' Tax stays computed and read-only unless the override box is checked.
        TaxOverride_Chx.Enabled = True
        If TaxOverride_Chx.Checked = True Then
            Tax_Txt.BackColor = Color.White
            Tax_Txt.ReadOnly = False
        Else
            Tax_Txt.BackColor = Color.WhiteSmoke
            Tax_Txt.ReadOnly = True
        End If
        Job_Txt.ReadOnly = False
        Job_Txt.ReadOnly = False
        Job_Txt.BackColor = Color.White
        Salesperson_Txt.ReadOnly = False
        Salesperson_Txt.BackColor = Color.White
        Salesperson_Txt.ReadOnly = False
        PaymentTerms_Txt.ReadOnly = False
        PaymentTerms_Txt.ReadOnly = False
        PaymentTerms_Txt.BackColor = Color.White
        DueDate_Dtp.Enabled = True
        DueDate_Dtp.BackColor = Color.White

        Job_Lbl.BackColor = Color.CadetBlue
        Job_Lbl.ForeColor = Color.White
        Salesperson_Lbl.BackColor = Color.CadetBlue
        Salesperson_Lbl.ForeColor = Color.White
        PaymentTerms_Lbl.BackColor = Color.CadetBlue
        PaymentTerms_Lbl.ForeColor = Color.White
        DueDate_Lbl.BackColor = Color.CadetBlue
        DueDate_Lbl.ForeColor = Color.White
        Item.HeaderCell.Style.BackColor = Color.CadetBlue
        Item.HeaderCell.Style.ForeColor = Color.White
        Desc.HeaderCell.Style.BackColor = Color.CadetBlue
        Desc.HeaderCell.Style.ForeColor = Color.White
        Qty.HeaderCell.Style.BackColor = Color.CadetBlue
        Qty.HeaderCell.Style.ForeColor = Color.White
        UnitPrice.HeaderCell.Style.BackColor = Color.CadetBlue
        UnitPrice.HeaderCell.Style.ForeColor = Color.White
        Total.HeaderCell.Style.BackColor = Color.CadetBlue
        Total.HeaderCell.Style.ForeColor = Color.White
        ' Allowing new rows adds a blank entry row to the grid. That row counts in RowCount, and
        ' Save's non-zero filter skips it.
        DG_Entry.AllowUserToAddRows = True
        DG_Entry.ReadOnly = False
        DG_Entry.GridColor = Color.LightSteelBlue
        DG_Entry.BackgroundColor = Color.White
        DG_Entry.DefaultCellStyle.BackColor = Color.White
        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.White
        Dim RowCount As Integer
        Dim ColCount As Integer

        ' Per-cell styles take precedence over the grid's default style, so each existing cell is
        ' reset to white individually.
        For RowCount = 0 To DG_Entry.RowCount - 1
            For ColCount = 0 To DG_Entry.Columns.Count - 1
                DG_Entry.Item(ColCount, RowCount).Style.BackColor = Color.White
            Next
        Next

        Dim newFont = New Font("Level0f", 8.25, FontStyle.Regular)
        Item.HeaderCell.Style.Font = newFont
        UnitPrice.HeaderCell.Style.Font = newFont
        Qty.HeaderCell.Style.Font = newFont
        Total.HeaderCell.Style.Font = newFont
        Desc.HeaderCell.Style.Font = newFont

        ' Clears any highlighted cell left from viewing, so editing starts with nothing selected.
        If DG_Entry.CurrentCell IsNot Nothing Then
            DG_Entry.ClearSelection()
        End If

        TransDate_Dtp.Focus()

    End Sub
End Class
