' Fills the customer details block from the database, loads the sales account list, and returns
' the form from edit mode to browse mode after a save, delete or cancel. GetCustomersInfo turns
' the typed customer name into a COA Acc_ID and then reads Customers_Details by that ID. If no
' account matches, it opens the customer list dialog instead. Populate_SalesAcc fills SalesAcc_Cbx
' from the Revenue accounts. SavedDone keeps the entered values on screen but locks the fields,
' while DeleteDone and CancelDone also clear the fields and the entry grid. CancelDone then
' reloads the transaction through FindEntry.
Imports ADODB

Partial Public Class SI_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs a two-step lookup: the Customer_Cbx text selects a COA row, that row's Acc_ID selects a
    ''' Customers_Details row, and the detail fields go into the labels. Each step opens its own
    ''' connection to the same Jet file built from FolderPath and DBFileName. On the success path
    ''' each step closes its recordset and connection before the method returns.
    ''' </summary>
    Sub GetCustomersInfo()
        Dim cnCOA, cnCustDetails As ADODB.Connection
        Dim rsCOA, rsCustDetails As ADODB.Recordset
        Dim SQLSelect, CustomerAccountSelect As String
        Dim Qty, i, j As Integer
        Dim CustomerAccountID, CanceledTrans As String
        Try
            cnCOA = New ADODB.Connection
            cnCustDetails = New ADODB.Connection
            rsCOA = New ADODB.Recordset
            rsCustDetails = New ADODB.Recordset

            ' The name must match COA.Account exactly and the row's Type must be 'Account'. The
            ' combo text passes through ReplaceApost before it is placed inside the quotes.
            SQLSelect = "select * from COA where COA.Account='" & ReplaceApost(Customer_Cbx.Text) &
                        "' and COA.Type='Account'"

            With cnCOA
                .ConnectionString =
                    "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & _
                    ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
                .Open()
            End With

            With rsCOA
                ' A static cursor makes RecordCount a real row count, which the tests below rely
                ' on. With an ADO forward-only cursor, RecordCount can come back as -1.
                .Open(SQLSelect, cnCOA, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                If .RecordCount > 0 Then
                    .MoveFirst()
                    ' Only the first matching row is read. If several COA rows share the name, the
                    ' first one the cursor returns decides the customer.
                    CustomerAccountID = (rsCOA.Fields("Acc_ID").Value)
                    ' Acc_ID is compared as quoted text.
                    CustomerAccountSelect = "select * from Customers_Details where Customers_Details.Acc_ID='" & CustomerAccountID & "'"
                    With cnCustDetails
                        .ConnectionString =
                    "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & _
                    ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
                        .Open()
                    End With
                    With rsCustDetails
                        ' Uses the same static, optimistic cursor as the COA query, so RecordCount
                        ' is an actual count here too.
                        .Open(CustomerAccountSelect, cnCustDetails, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                        If .RecordCount > 0 Then
                            .MoveFirst()
                            Me.CustomerName_Lbl.Text = (rsCustDetails.Fields("CustCompanyName").Value)
                            Me.CustomerStreetNo_Lbl.Text = (rsCustDetails.Fields("CustStreet").Value)
                            Me.CustomerCity_Lbl.Text = (rsCustDetails.Fields("CustCity").Value)
                            Me.CustomerZipCode_Lbl.Text = (rsCustDetails.Fields("CustZipCode").Value)
                            Me.CustomerPhoneNo_Lbl.Text = (rsCustDetails.Fields("CustPhoneNo").Value)
                            ' The ID always follows the customer found, so picking a different
                            ' customer name replaces it. CustomerID_Txt is cleared only on a failed
                            ' lookup or an error.
                            CustomerID_Txt.Text = (rsCustDetails.Fields("Customer_ID").Value)
                        Else
                            ' COA matched but no detail row exists: the five labels are blanked
                            ' and CustomerID_Txt keeps whatever it already held.
                            CustomerName_Lbl.Text = ""
                            CustomerStreetNo_Lbl.Text = ""
                            CustomerCity_Lbl.Text = ""
                            CustomerZipCode_Lbl.Text = ""
                            CustomerPhoneNo_Lbl.Text = ""
                        End If
                        ' The inner recordset and connection close first, while the outer ones are
                        ' still open, and the outer ones close after this block.
                        .Close()
                        cnCustDetails.Close()
                    End With
                Else
                    ' No COA row matched the typed name, so the customer list opens as a dialog
                    ' seeded with that text. The labels and CustomerID_Txt are blanked before
                    ' ShowDialog opens, so whatever the dialog sets on them survives this call.
                    CustomerName_Lbl.Text = ""
                    CustomerStreetNo_Lbl.Text = ""
                    CustomerCity_Lbl.Text = ""
                    CustomerZipCode_Lbl.Text = ""
                    CustomerPhoneNo_Lbl.Text = ""
                    CustomerID_Txt.Text = ""
                    ' Seeds the list form's search box with the unmatched text and passes this
                    ' form's Name in FromForm before the list is shown.
                    CustomerList_Frm.Search_Txt.Text = Customer_Cbx.Text
                    CustomerList_Frm.FromForm = Me.Name
                    ' ShowDialog blocks until the list form closes. rsCOA and cnCOA stay open for
                    ' that whole time and are closed only afterwards, below.
                    CustomerList_Frm.ShowDialog()
                End If
                .Close()
                cnCOA.Close()
            End With
        Catch ex As Exception
            ' Any failure lands here, blanks the whole customer block and the ID, and shows the
            ' error. This includes a Null column in Customers_Details that cannot convert to String.
            CustomerName_Lbl.Text = ""
            CustomerStreetNo_Lbl.Text = ""
            CustomerCity_Lbl.Text = ""
            CustomerZipCode_Lbl.Text = ""
            CustomerPhoneNo_Lbl.Text = ""
            CustomerID_Txt.Text = ""
            ' Each object is closed only if it was created and is still open, because closing an
            ' ADO object that is already closed raises its own error inside this handler. Inner
            ' objects close before outer ones, as on the normal path.
            If Not rsCustDetails Is Nothing AndAlso rsCustDetails.State = ObjectStateEnum.adStateOpen Then rsCustDetails.Close()
            If Not cnCustDetails Is Nothing AndAlso cnCustDetails.State = ObjectStateEnum.adStateOpen Then cnCustDetails.Close()
            If Not rsCOA Is Nothing AndAlso rsCOA.State = ObjectStateEnum.adStateOpen Then rsCOA.Close()
            If Not cnCOA Is Nothing AndAlso cnCOA.State = ObjectStateEnum.adStateOpen Then cnCOA.Close()
            ' The error text is shown in a message box that uses the form caption as its title.
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Loads every COA row with Cat 'Revenue' and Type 'Account' into SalesAcc_Cbx, in the order
    ''' the query returns them, then selects the first one. Any exception goes to the empty Catch,
    ''' so the method returns quietly, and the combo keeps whatever items were added before the
    ''' failure.
    ''' </summary>
    Sub Populate_SalesAcc()
        Dim cnSalesAcc, cnRevAcc As ADODB.Connection
        Dim rsSalesAcc, rsRevAcc As ADODB.Recordset
        Dim SQLSelect, SalesAccSelect, RevAccSelect As String
        Dim i As Integer
        Try
            cnSalesAcc = New ADODB.Connection
            cnRevAcc = New ADODB.Connection
            rsSalesAcc = New ADODB.Recordset
            rsRevAcc = New ADODB.Recordset

            ' Clearing first keeps repeated calls from adding the accounts twice.
            SalesAcc_Cbx.Items.Clear()

            'Populate Sales Account
            SalesAccSelect = "select * from COA where COA.Cat='Revenue' and COA.Type='Account'"

            With cnSalesAcc
                .ConnectionString =
                    "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & _
                    ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
                .Open()
            End With

            With rsSalesAcc
                .Open(SalesAccSelect, cnSalesAcc, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                If .RecordCount > 0 Then
                    .MoveFirst()
                    ' The loop runs exactly RecordCount times and calls MoveNext each pass. For
                    ' example, with three revenue accounts i takes 0, 1 and 2, three names are
                    ' added, and the cursor finishes at EOF.
                    For i = 0 To .RecordCount - 1
                        SalesAcc_Cbx.Items.Add(rsSalesAcc.Fields("Account").Value)
                        .MoveNext()
                    Next
                End If
                .Close()
                cnSalesAcc.Close()
                ' The selection is set after the connection is already closed. With no Revenue
                ' rows the list is empty, and selecting index 0 raises an exception that the empty
                ' Catch absorbs.
                SalesAcc_Cbx.SelectedIndex = 0
            End With
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs after a save and keeps the saved values on screen. It sets EditMode to False, locks and
    ''' greys every entry control, makes the grid read-only with no entry row, re-enables
    ''' navigation, New, Edit and Delete, and stamps the audit labels.
    ''' </summary>
    Sub SavedDone()
        ' With On Error Resume Next, a statement that fails is skipped and the next one still
        ' runs, so one control's error cannot leave the form half locked.
        On Error Resume Next
        ' Focus moves to Focus_Txt before any entry control is disabled or made read-only. It
        ' moves to TransNo_Txt once the locking is done.
        Focus_Txt.Focus()
        Me.EditMode = False
        FiscalYear_Cbx.Enabled = True
        FindAccount_Btm.Enabled = False
        FindCustomer_Btm.Enabled = False
        TransDesc_Txt.ReadOnly = True
        SalesOrder_Txt.ReadOnly = True
        TransDate_Dtp.Enabled = False
        Customer_Cbx.Enabled = False
        SalesAcc_Cbx.Enabled = False
        InvoiceDate_Dtp.Enabled = False
        CustomerID_Txt.ReadOnly = True
        InvoiceNo_Txt.ReadOnly = True
        Tax_Txt.ReadOnly = True
        DueDate_Dtp.Enabled = False
        Order_Pnl.BackColor = Color.WhiteSmoke
        FiscalYear_Cbx.BackColor = Color.White
        SalesOrder_Txt.BackColor = Color.WhiteSmoke
        TransDesc_Txt.BackColor = Color.WhiteSmoke
        TransDate_Lbl.BackColor = Color.Transparent
        Customer_Lbl.BackColor = Color.Transparent
        TransDate_Dtp.BackColor = Color.WhiteSmoke
        TransDate_Lbl.BackColor = Color.Transparent
        Customer_Cbx.BackColor = Color.WhiteSmoke
        SalesAcc_Cbx.BackColor = Color.WhiteSmoke
        CustomerID_Txt.BackColor = Color.WhiteSmoke
        InvoiceNo_Txt.BackColor = Color.WhiteSmoke
        Tax_Txt.BackColor = Color.WhiteSmoke
        TransDesc_Lbl.BackColor = Color.Transparent
        DG_Entry.CancelEdit() ' Before new rows go off: Mono otherwise keeps the entry row's addition pending, and New then shows no entry row.
        DG_Entry.AllowUserToAddRows = False
        DG_Entry.BackgroundColor = Color.WhiteSmoke
        DG_Entry.RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.GridColor = Color.Silver
        Cancel_Btm.Enabled = False
        New_Btm.Enabled = True
        Save_Btm.Enabled = False
        Edit_Btm.Enabled = True
        Delete_Btm.Enabled = True
        Job_Txt.ReadOnly = True
        Job_Txt.BackColor = Color.WhiteSmoke
        Salesperson_Txt.ReadOnly = True
        Salesperson_Txt.BackColor = Color.WhiteSmoke
        PaymentTerms_Txt.ReadOnly = True
        PaymentTerms_Txt.BackColor = Color.WhiteSmoke
        DueDate_Dtp.BackColor = Color.WhiteSmoke
        Job_Lbl.BackColor = Color.Transparent
        Job_Lbl.ForeColor = Color.Black
        Salesperson_Lbl.BackColor = Color.Transparent
        Salesperson_Lbl.ForeColor = Color.Black
        PaymentTerms_Lbl.BackColor = Color.Transparent
        PaymentTerms_Lbl.ForeColor = Color.Black
        DueDate_Lbl.BackColor = Color.Transparent
        DueDate_Lbl.ForeColor = Color.Black
        DG_Entry.ReadOnly = True
        DG_Entry.BackgroundColor = Color.WhiteSmoke
        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke
        Save_Btm.Enabled = False
        Dim TmpFont As System.Drawing.Font
        Dim tmpColumn As DataGridViewColumn
        ' A single Font object is shared by every column header cell in the loop below.
        TmpFont = New Font("Level0f", 8.25, FontStyle.Regular)
        For Each tmpColumn In DG_Entry.Columns
            tmpColumn.HeaderCell.Style.BackColor = Color.WhiteSmoke
            tmpColumn.HeaderCell.Style.ForeColor = Color.Black
            tmpColumn.HeaderCell.Style.Font = TmpFont
        Next
        Dim i, j As Integer
        ' Item takes the column index first and the row index second. With 5 columns and 3 rows,
        ' 15 cells are repainted. A cell's own Style overrides the grid defaults, so changing only
        ' DefaultCellStyle would leave cells that carry their own colour unchanged.
        For i = 0 To DG_Entry.ColumnCount - 1
            For j = 0 To DG_Entry.RowCount - 1
                DG_Entry.Item(i, j).Style.BackColor = Color.WhiteSmoke
            Next
        Next
        ' ClearSelection runs only when the grid has a current cell.
        If Not DG_Entry.CurrentCell Is Nothing Then
            DG_Entry.ClearSelection()
        End If
        TransNo_Txt.ReadOnly = False
        TransNavigation_Pnl.Enabled = True
        FindTrans_Btm.Enabled = True
        TransNo_Txt.Focus()
        TaxOverride_Chx.Enabled = False
        Status_Lbl.Text = "Open"
        ' An empty DateCreated_Lbl marks the record's first save, so the creation time and
        ' Username are stamped. On any later save only LastUpdated_Lbl changes. The text joins
        ' Today and TimeOfDay, both formatted by the current culture.
        If DateCreated_Lbl.Text = "" Then
            DateCreated_Lbl.Text = Today & " " & TimeOfDay
            CreatedBy_Lbl.Text = Username
        Else
            LastUpdated_Lbl.Text = Today & " " & TimeOfDay
        End If
    End Sub

    ''' <summary>
    ''' Runs after a delete. It clears every header field, the customer block, the totals and the
    ''' grid rows, resets the fiscal year to FiscalYear, and disables Edit, Delete, Validate and
    ''' Cancel because no record is displayed. Only navigation and New remain available.
    ''' </summary>
    Sub DeleteDone()
        ' As in SavedDone, a failing statement is skipped so the remaining reset steps still run.
        On Error Resume Next
        Focus_Txt.Focus()
        Me.EditMode = False
        Order_Pnl.BackColor = Color.WhiteSmoke
        TransNo_Txt.ReadOnly = False
        TransNavigation_Pnl.Enabled = True
        FindTrans_Btm.Enabled = True
        FindAccount_Btm.Enabled = False
        FindCustomer_Btm.Enabled = False
        New_Btm.Enabled = True
        Save_Btm.Enabled = False
        Edit_Btm.Enabled = False
        Delete_Btm.Enabled = False
        Validate_Btm.Enabled = False
        Cancel_Btm.Enabled = False
        FindSO_Btm.Enabled = False
        SalesOrder_Txt.ReadOnly = True
        FiscalYear_Cbx.Enabled = True
        TransDate_Dtp.Enabled = False
        TransDesc_Txt.ReadOnly = True
        InvoiceDate_Dtp.Enabled = False
        InvoiceNo_Txt.ReadOnly = True
        CustomerID_Txt.ReadOnly = True
        Customer_Cbx.Enabled = False
        SalesAcc_Cbx.Enabled = False
        Tax_Txt.ReadOnly = True
        TaxOverride_Chx.Enabled = False
        Job_Txt.ReadOnly = True
        Salesperson_Txt.ReadOnly = True
        PaymentTerms_Txt.ReadOnly = True
        DueDate_Dtp.Enabled = False
        TaxOverride_Chx.Checked = False
        ' Resets the year selector to the FiscalYear value.
        FiscalYear_Cbx.Text = FiscalYear
        TransDate_Dtp.Text = ""
        SalesOrder_Txt.Text = ""
        TransDesc_Txt.Text = ""
        InvoiceDate_Dtp.Text = ""
        InvoiceNo_Txt.Text = ""
        CustomerID_Txt.Text = ""
        Customer_Cbx.Text = ""
        ' Clearing SelectedItem leaves the loaded account list in place with nothing selected, so
        ' Populate_SalesAcc does not have to run again.
        SalesAcc_Cbx.SelectedItem = Nothing
        Job_Txt.Text = ""
        Salesperson_Txt.Text = ""
        PaymentTerms_Txt.Text = ""
        ' The due date picker goes back to Today.
        DueDate_Dtp.Value = Today
        CustomerName_Lbl.Text = ""
        CustomerStreetNo_Lbl.Text = ""
        CustomerCity_Lbl.Text = ""
        CustomerZipCode_Lbl.Text = ""
        CustomerPhoneNo_Lbl.Text = ""
        Subtotal_Lbl.Text = ""
        Tax_Txt.Text = ""
        Total_Lbl.Text = ""
        Job_Txt.BackColor = Color.WhiteSmoke
        Salesperson_Txt.BackColor = Color.WhiteSmoke
        PaymentTerms_Txt.BackColor = Color.WhiteSmoke
        DueDate_Dtp.BackColor = Color.WhiteSmoke
        Job_Lbl.BackColor = Color.Transparent
        Job_Lbl.ForeColor = Color.Black
        Salesperson_Lbl.BackColor = Color.Transparent
        Salesperson_Lbl.ForeColor = Color.Black
        PaymentTerms_Lbl.BackColor = Color.Transparent
        PaymentTerms_Lbl.ForeColor = Color.Black
        DueDate_Lbl.BackColor = Color.Transparent
        DueDate_Lbl.ForeColor = Color.Black
        InvoiceNo_Lbl.BackColor = Color.Transparent
        InvoiceNo_Lbl.ForeColor = Color.Black
        CustomerID_Lbl.BackColor = Color.Transparent
        CustomerID_Lbl.ForeColor = Color.Black
        FiscalYear_Cbx.BackColor = Color.White
        SalesOrder_Txt.BackColor = Color.WhiteSmoke
        TransDesc_Txt.BackColor = Color.WhiteSmoke
        TransDate_Dtp.BackColor = Color.WhiteSmoke
        InvoiceDate_Dtp.BackColor = Color.WhiteSmoke
        InvoiceNo_Txt.BackColor = Color.WhiteSmoke
        CustomerID_Txt.BackColor = Color.WhiteSmoke
        Customer_Cbx.BackColor = Color.WhiteSmoke
        SalesAcc_Cbx.BackColor = Color.WhiteSmoke
        Tax_Txt.BackColor = Color.WhiteSmoke
        Dim TmpFont As System.Drawing.Font
        ' Puts these field labels back to a regular 8.25-point font.
        TmpFont = New Font("Level0f", 8.25, FontStyle.Regular)
        TransDesc_Lbl.Font = TmpFont
        CustomerID_Lbl.Font = TmpFont
        Tax_Lbl.Font = TmpFont
        Job_Lbl.Font = TmpFont
        Salesperson_Lbl.Font = TmpFont
        PaymentTerms_Lbl.Font = TmpFont
        DueDate_Lbl.Font = TmpFont
        Dim tmpColumn As DataGridViewColumn
        Dim TmpFont1 As System.Drawing.Font
        TmpFont1 = New Font("Level0f", 8.25, FontStyle.Regular)
        ' Entry-row addition is switched off and any pending edit cancelled before Rows.Clear, so
        ' the grid empties with no uncommitted entry row left behind.
        DG_Entry.AllowUserToAddRows = False
        DG_Entry.CancelEdit()
        DG_Entry.ClearSelection()
        DG_Entry.Rows.Clear()
        DG_Entry.ReadOnly = True
        DG_Entry.BackgroundColor = Color.WhiteSmoke
        DG_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.GridColor = Color.Silver
        For Each tmpColumn In DG_Entry.Columns
            tmpColumn.HeaderCell.Style.BackColor = Color.WhiteSmoke
            tmpColumn.HeaderCell.Style.ForeColor = Color.Black
            tmpColumn.HeaderCell.Style.Font = TmpFont1
        Next
        ' Reset is called only after the fields and the grid have been cleared.
        Reset()
        ' TransNo_Txt is cleared last so that no transaction number stays on screen after the
        ' delete.
        TransNo_Txt.Text = ""
        TransNo_Txt.Focus()
        FiscalYear_Cbx.Enabled = True
    End Sub

    ''' <summary>
    ''' Runs when an edit or a new entry is abandoned. It clears and locks the form exactly as
    ''' DeleteDone does, posts a cancel message on Main_Frm, and then reloads the stored transaction
    ''' if a number is still shown.
    ''' </summary>
    Sub CancelDone()
        ' Statements that fail are skipped, so the message and the reload below still run.
        On Error Resume Next
        Focus_Txt.Focus()
        Me.EditMode = False
        Order_Pnl.BackColor = Color.WhiteSmoke
        TransNo_Txt.ReadOnly = False
        TransNavigation_Pnl.Enabled = True
        FindTrans_Btm.Enabled = True
        FindAccount_Btm.Enabled = False
        FindCustomer_Btm.Enabled = False
        New_Btm.Enabled = True
        Save_Btm.Enabled = False
        Edit_Btm.Enabled = False
        Delete_Btm.Enabled = False
        Validate_Btm.Enabled = False
        Cancel_Btm.Enabled = False
        FindSO_Btm.Enabled = False
        SalesOrder_Txt.ReadOnly = True
        FiscalYear_Cbx.Enabled = True
        TransDate_Dtp.Enabled = False
        TransDesc_Txt.ReadOnly = True
        InvoiceDate_Dtp.Enabled = False
        InvoiceNo_Txt.ReadOnly = True
        CustomerID_Txt.ReadOnly = True
        Customer_Cbx.Enabled = False
        SalesAcc_Cbx.Enabled = False
        Tax_Txt.ReadOnly = True
        TaxOverride_Chx.Enabled = False
        Job_Txt.ReadOnly = True
        Salesperson_Txt.ReadOnly = True
        PaymentTerms_Txt.ReadOnly = True
        DueDate_Dtp.Enabled = False
        TaxOverride_Chx.Checked = False
        FiscalYear_Cbx.Text = FiscalYear
        TransDate_Dtp.Text = ""
        SalesOrder_Txt.Text = ""
        TransDesc_Txt.Text = ""
        InvoiceDate_Dtp.Text = ""
        InvoiceNo_Txt.Text = ""
        CustomerID_Txt.Text = ""
        Customer_Cbx.Text = ""
        SalesAcc_Cbx.SelectedItem = Nothing
        Job_Txt.Text = ""
        Salesperson_Txt.Text = ""
        PaymentTerms_Txt.Text = ""
        DueDate_Dtp.Value = Today
        CustomerName_Lbl.Text = ""
        CustomerStreetNo_Lbl.Text = ""
        CustomerCity_Lbl.Text = ""
        CustomerZipCode_Lbl.Text = ""
        CustomerPhoneNo_Lbl.Text = ""
        Subtotal_Lbl.Text = ""
        Tax_Txt.Text = ""
        Total_Lbl.Text = ""
        Job_Txt.BackColor = Color.WhiteSmoke
        Salesperson_Txt.BackColor = Color.WhiteSmoke
        PaymentTerms_Txt.BackColor = Color.WhiteSmoke
        DueDate_Dtp.BackColor = Color.WhiteSmoke
        Job_Lbl.BackColor = Color.Transparent
        Job_Lbl.ForeColor = Color.Black
        Salesperson_Lbl.BackColor = Color.Transparent
        Salesperson_Lbl.ForeColor = Color.Black
        PaymentTerms_Lbl.BackColor = Color.Transparent
        PaymentTerms_Lbl.ForeColor = Color.Black
        DueDate_Lbl.BackColor = Color.Transparent
        DueDate_Lbl.ForeColor = Color.Black
        InvoiceNo_Lbl.BackColor = Color.Transparent
        InvoiceNo_Lbl.ForeColor = Color.Black
        CustomerID_Lbl.BackColor = Color.Transparent
        CustomerID_Lbl.ForeColor = Color.Black
        FiscalYear_Cbx.BackColor = Color.White
        SalesOrder_Txt.BackColor = Color.WhiteSmoke
        TransDesc_Txt.BackColor = Color.WhiteSmoke
        TransDate_Dtp.BackColor = Color.WhiteSmoke
        InvoiceDate_Dtp.BackColor = Color.WhiteSmoke
        InvoiceNo_Txt.BackColor = Color.WhiteSmoke
        CustomerID_Txt.BackColor = Color.WhiteSmoke
        Customer_Cbx.BackColor = Color.WhiteSmoke
        SalesAcc_Cbx.BackColor = Color.WhiteSmoke
        Tax_Txt.BackColor = Color.WhiteSmoke
        Dim TmpFont As System.Drawing.Font
        TmpFont = New Font("Level0f", 8.25, FontStyle.Regular)
        TransDesc_Lbl.Font = TmpFont
        CustomerID_Lbl.Font = TmpFont
        Tax_Lbl.Font = TmpFont
        Job_Lbl.Font = TmpFont
        Salesperson_Lbl.Font = TmpFont
        PaymentTerms_Lbl.Font = TmpFont
        DueDate_Lbl.Font = TmpFont
        Dim tmpColumn As DataGridViewColumn
        Dim TmpFont1 As System.Drawing.Font
        TmpFont1 = New Font("Level0f", 8.25, FontStyle.Regular)
        ' Here the pending edit is cancelled before AllowUserToAddRows is switched off, and both
        ' happen before the rows are cleared.
        DG_Entry.CancelEdit()
        DG_Entry.AllowUserToAddRows = False
        DG_Entry.ClearSelection()
        DG_Entry.Rows.Clear()
        DG_Entry.ReadOnly = True
        DG_Entry.BackgroundColor = Color.WhiteSmoke
        DG_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.GridColor = Color.Silver
        For Each tmpColumn In DG_Entry.Columns
            tmpColumn.HeaderCell.Style.BackColor = Color.WhiteSmoke
            tmpColumn.HeaderCell.Style.ForeColor = Color.Black
            tmpColumn.HeaderCell.Style.Font = TmpFont1
        Next
        ' The message goes to Main_Frm's status label through NewInfo, and InfoTimer is switched
        ' on.
        NewInfo = "Transaction is cancelled!"
        Main_Frm.Status_Lbl.Text = NewInfo
        Main_Frm.InfoTimer.Enabled = True
        TransNo_Txt.Focus()
        ' EditMode was already set to False at the top, so the test turns on TransNo_Txt alone,
        ' which this method never clears. If a number is shown, TransNo is written back into the
        ' box and FindEntry refills the fields cleared above. If the box is empty, as for an
        ' unsaved new entry, the form stays blank.
        If TransNo_Txt.Text <> "" And EditMode = False Then
            TransNo_Txt.Text = TransNo
            FindEntry()
        End If
        ' The year selector is enabled again after any FindEntry call.
        FiscalYear_Cbx.Enabled = True
    End Sub
End Class
