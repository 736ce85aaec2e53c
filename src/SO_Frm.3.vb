' Handles the sales order form's lookups and the states it returns to after a save, delete or
' cancel. GetCustomersInfo and Populate_SalesAcc each open their own ADO connections to the
' database at FolderPath & DBFileName and copy query results into the form's controls. SavedDone,
' DeleteDone and CancelDone set EditMode to False, lock the entry controls, paint them WhiteSmoke
' and re-enable transaction navigation. SavedDone keeps the entered data and stamps creation or
' update details. DeleteDone and CancelDone blank every field and remove the grid rows, and
' CancelDone then reloads the transaction through FindEntry when a number is still shown.
Imports ADODB
Partial Public Class SO_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the customer address labels and CustomerID_Txt from the account named in Customer_Cbx.
    ''' On every path other than a matching Customers_Details row or a customer chosen in the
    ''' customer list, all six fields end up blank.
    ''' </summary>
    Public Sub GetCustomersInfo()
        ' All four ADO objects are declared before Try so that the Catch block can close whichever
        ' of them is still open when an error occurs.
        Dim CoA As Connection = New Connection
        Dim CD As Connection = New Connection
        Dim CRS As Recordset = New Recordset
        Dim CDRS As Recordset = New Recordset
        Try



            Dim SQL As String
            ' Only COA rows whose Type is 'Account' can match. The combo box text goes through
            ' ReplaceApost before it is placed inside the quoted literal.
            SQL = "select * from COA where COA.Account='" & ReplaceApost(Customer_Cbx.Text) & "' and COA.Type='Account'"

            CoA.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
            CoA.Open()

            ' A static cursor makes RecordCount return the real row count, which the test below
            ' depends on. A forward-only cursor would report -1.
            CRS.Open(SQL, CoA, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

            Dim CustomerID As String

            Dim SQL2 As String

            ' Only the first matching COA row is used, so if several accounts share the typed
            ' name, the first one returned supplies Acc_ID.
            If CRS.RecordCount > 0 Then
                CRS.MoveFirst()
                ' Acc_ID is the key that joins COA to Customers_Details.
                CustomerID = CRS.Fields("Acc_ID").Value
                ' Apostrophes are doubled so the ID stays inside its quoted literal. For example,
                ' A'1 becomes A''1.
                SQL2 = "select * from Customers_Details where Customers_Details.Acc_ID='" & Replace(CustomerID, "'", "''") & "'"

                ' A second connection to the same file is opened, so the outer recordset stays
                ' open while the details are read.
                CD.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
                CD.Open()

                CDRS.Open(SQL2, CD, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)


                If CDRS.RecordCount > 0 Then
                    CDRS.MoveFirst()

                    ' A Null field cannot be assigned to Text and throws, which jumps to Catch.
                    ' Catch blanks all six fields, including any already filled above.
                    CustomerName_Lbl.Text = CDRS.Fields("CustCompanyName").Value
                    CustomerStreetNo_Lbl.Text = CDRS.Fields("CustStreet").Value
                    CustomerCity_Lbl.Text = CDRS.Fields("CustCity").Value
                    CustomerZipCode_Lbl.Text = CDRS.Fields("CustZipCode").Value
                    CustomerPhoneNo_Lbl.Text = CDRS.Fields("CustPhoneNo").Value
                    CustomerID_Txt.Text = CDRS.Fields("Customer_ID").Value

                Else
                    CustomerName_Lbl.Text = ""
                    CustomerStreetNo_Lbl.Text = ""
                    CustomerCity_Lbl.Text = ""
                    CustomerZipCode_Lbl.Text = ""
                    CustomerPhoneNo_Lbl.Text = ""
                    CustomerID_Txt.Text = ""
                End If

                ' The inner recordset and connection are closed before the outer ones. This keeps
                ' the Catch path from having to handle them on success.
                CDRS.Close()
                CD.Close()


            Else
                ' With no matching account, the fields below are blanked and the customer list
                ' opens with the typed text as its search, so the customer chosen there stays.
                CustomerName_Lbl.Text = ""
                CustomerStreetNo_Lbl.Text = ""
                CustomerCity_Lbl.Text = ""
                CustomerZipCode_Lbl.Text = ""
                CustomerPhoneNo_Lbl.Text = ""
                CustomerID_Txt.Text = ""
                CustomerList_Frm.Search_Txt.Text = Customer_Cbx.Text
                CustomerList_Frm.FromForm = Me.Name
                ' ShowDialog blocks until the list closes, and CRS and CoA stay open until then.
                CustomerList_Frm.ShowDialog()
            End If

            CRS.Close()
            CoA.Close()
        Catch ex As Exception
            CustomerName_Lbl.Text = ""
            CustomerStreetNo_Lbl.Text = ""
            CustomerCity_Lbl.Text = ""
            CustomerZipCode_Lbl.Text = ""
            CustomerPhoneNo_Lbl.Text = ""
            CustomerID_Txt.Text = ""
            ' State is a bit mask, so only the adStateOpen bit is tested. Each object is closed
            ' only if it is actually open, because Close on a closed object would raise again
            ' inside Catch.
            If (CDRS.State And ObjectStateEnum.adStateOpen) <> 0 Then CDRS.Close()
            If (CD.State And ObjectStateEnum.adStateOpen) <> 0 Then CD.Close()
            If (CRS.State And ObjectStateEnum.adStateOpen) <> 0 Then CRS.Close()
            If (CoA.State And ObjectStateEnum.adStateOpen) <> 0 Then CoA.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds SalesAcc_Cbx from every COA row with Cat 'Revenue' and Type 'Account', in the order
    ''' the recordset returns them, and then selects the first entry.
    ''' </summary>
    Public Sub Populate_SalesAcc()
        Try
            Dim CoA As Connection = New Connection
            Dim CD As Connection = New Connection
            Dim LRS As Recordset = New Recordset
            Dim CDRS As Recordset = New Recordset
            Dim SQL As String
            SQL = "select * from COA where COA.Cat='Revenue' and COA.Type='Account'"
            Dim LGA, LGP As String
            Dim i As Integer
            ' The list is cleared first so that repeated calls do not add duplicate accounts.
            SalesAcc_Cbx.Items.Clear()

            CoA.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
            CoA.Open()

            ' A static cursor is used so that RecordCount can bound the loop below.
            LRS.Open(SQL, CoA, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

            If LRS.RecordCount > 0 Then
                LRS.MoveFirst()
                ' The loop runs RecordCount times and calls MoveNext after each item. For example,
                ' 3 revenue accounts give i = 0, 1, 2 and add three items.
                For i = 0 To LRS.RecordCount - 1
                    SalesAcc_Cbx.Items.Add(LRS.Fields("Account").Value)
                    LRS.MoveNext()
                Next
            End If

            LRS.Close()
            CoA.Close()

            ' If there are no revenue accounts, the list is empty and this assignment throws. The
            ' empty Catch absorbs the error, so the box is left with no selection.
            SalesAcc_Cbx.SelectedIndex = 0
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Returns the form to browsing a saved record. Inputs are locked, Save and Cancel are
    ''' disabled, Edit, Copy and Delete are enabled, and the creation or update stamp is written.
    ''' </summary>
    Public Sub SavedDone()
        ' With On Error Resume Next, a failing statement is skipped and the following ones still
        ' run, so the form still reaches its locked state as far as possible.
        On Error Resume Next

        Focus_Txt.Focus()
        EditMode = False

        FiscalYear_Cbx.Enabled = True
        ' FiscalYear_Cbx and TransNo_Txt stay usable for navigation, while the lookup buttons and
        ' data fields are locked.
        FindAccount_Btm.Enabled = False
        FindCustomer_Btm.Enabled = False

        TransNo_Txt.Enabled = True
        TransDesc_Txt.ReadOnly = True
        TransDate_Dtp.Enabled = False
        Customer_Cbx.Enabled = False
        SalesAcc_Cbx.Enabled = False
        OrderDate_Dtp.Enabled = False

        CustomerID_Txt.ReadOnly = True
        OrderNo_Txt.ReadOnly = True
        Tax_Txt.ReadOnly = True
        DueDate_Dtp.Enabled = False

        Order_Pnl.BackColor = Color.WhiteSmoke
        FiscalYear_Cbx.BackColor = Color.White
        TransDesc_Txt.BackColor = Color.WhiteSmoke
        TransDate_Lbl.BackColor = Color.Transparent
        Customer_Lbl.BackColor = Color.Transparent
        TransDate_Dtp.BackColor = Color.WhiteSmoke
        TransDate_Lbl.BackColor = Color.Transparent
        Customer_Cbx.BackColor = Color.WhiteSmoke
        SalesAcc_Cbx.BackColor = Color.WhiteSmoke

        CustomerID_Txt.BackColor = Color.WhiteSmoke
        OrderNo_Txt.BackColor = Color.WhiteSmoke
        Tax_Txt.BackColor = Color.WhiteSmoke
        TransDesc_Lbl.BackColor = Color.Transparent

        ' Turning off the new-row placeholder means RowCount in the loop below counts only real
        ' order lines.
        DG_Entry.AllowUserToAddRows = False
        DG_Entry.BackgroundColor = Color.WhiteSmoke
        DG_Entry.RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.GridColor = Color.Silver

        Cancel_Btm.Enabled = False
        New_Btm.Enabled = True
        Main_Frm.New_Tsm.Enabled = True
        Save_Btm.Enabled = False
        Edit_Btm.Enabled = True
        Copy_Btm.Enabled = True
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

        'Datagrid Font and Color
        Dim FontS As System.Drawing.FontStyle
        Dim HeadFont, ColFont As System.Drawing.Font
        Dim col As DataGridViewColumn
        ' FontS is never assigned, so it holds the default FontStyle value 0, which is Regular.
        ' Headers therefore get a plain 8.25-point font.
        HeadFont = New System.Drawing.Font("Level0f", 8.25, FontS)
        For Each col In Me.DG_Entry.Columns
            col.HeaderCell.Style.BackColor = Color.WhiteSmoke
            col.HeaderCell.Style.ForeColor = Color.Black
            col.HeaderCell.Style.Font = HeadFont
        Next
        Dim i, x As Integer
        ' Styles set on individual cells override the row and default styles set above, so every
        ' existing cell is repainted explicitly. For example, 5 columns and 3 rows repaint 15
        ' cells.
        For i = 0 To DG_Entry.ColumnCount - 1
            For x = 0 To DG_Entry.RowCount - 1
                DG_Entry.Item(i, x).Style.BackColor = Color.WhiteSmoke

            Next
        Next

        ' Selection is cleared only when the grid has a current cell.
        If DG_Entry.CurrentCell IsNot Nothing Then
            DG_Entry.ClearSelection()
        End If

        TransNo_Txt.ReadOnly = False
        TransNavigation_Pnl.Enabled = True
        FindTrans_Btm.Enabled = True
        TransNo_Txt.Focus()
        TaxOverride_Chx.Enabled = False
        ' The status is set to "Open" on every save, whatever it showed before.
        Status_Lbl.Text = "Open"

        ' An empty DateCreated_Lbl marks the first save of this record. In that case the creation
        ' time and Username are recorded. On later saves only LastUpdated_Lbl changes.
        If DateCreated_Lbl.Text = "" Then
            DateCreated_Lbl.Text = Today & " " & TimeOfDay
            CreatedBy_Lbl.Text = Username
        Else
            LastUpdated_Lbl.Text = Today & " " & TimeOfDay
        End If

    End Sub
    ''' <summary>
    ''' Returns the form to an empty browsing state after a deletion. Because no record remains on
    ''' screen, Edit, Copy, Delete and Validate are disabled along with Save and Cancel. Every field
    ''' and grid row is cleared, and then Reset is called.
    ''' </summary>
    Public Sub DeleteDone()
        On Error Resume Next

        Focus_Txt.Focus()
        EditMode = False

        Order_Pnl.BackColor = Color.WhiteSmoke
        TransNo_Txt.ReadOnly = False
        TransNavigation_Pnl.Enabled = True
        FindTrans_Btm.Enabled = True
        FindAccount_Btm.Enabled = False
        FindCustomer_Btm.Enabled = False
        New_Btm.Enabled = True
        Main_Frm.New_Tsm.Enabled = True
        Save_Btm.Enabled = False
        Edit_Btm.Enabled = False
        Copy_Btm.Enabled = False
        Delete_Btm.Enabled = False
        Validate_Btm.Enabled = False
        Cancel_Btm.Enabled = False
        FiscalYear_Cbx.Enabled = True
        TransNo_Txt.Enabled = True
        TransDate_Dtp.Enabled = False
        TransDesc_Txt.ReadOnly = True
        OrderDate_Dtp.Enabled = False
        OrderNo_Txt.ReadOnly = True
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
        ' The fiscal year box returns to the value held in FiscalYear rather than being blanked.
        FiscalYear_Cbx.Text = FiscalYear
        TransDate_Dtp.Text = ""
        TransDesc_Txt.Text = ""
        OrderDate_Dtp.Text = ""
        OrderNo_Txt.Text = ""
        CustomerID_Txt.Text = ""
        Customer_Cbx.Text = ""
        ' Only the selection is cleared. The account items loaded by Populate_SalesAcc stay in the
        ' list.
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
        OrderNo_Lbl.BackColor = Color.Transparent
        OrderNo_Lbl.ForeColor = Color.Black
        CustomerID_Lbl.BackColor = Color.Transparent
        CustomerID_Lbl.ForeColor = Color.Black




        FiscalYear_Cbx.BackColor = Color.White
        TransDesc_Txt.BackColor = Color.WhiteSmoke
        TransDate_Dtp.BackColor = Color.WhiteSmoke
        OrderDate_Dtp.BackColor = Color.WhiteSmoke
        OrderNo_Txt.BackColor = Color.WhiteSmoke
        CustomerID_Txt.BackColor = Color.WhiteSmoke
        Customer_Cbx.BackColor = Color.WhiteSmoke
        SalesAcc_Cbx.BackColor = Color.WhiteSmoke
        Tax_Txt.BackColor = Color.WhiteSmoke

        Dim HeadFont, ColFont As System.Drawing.Font
        Dim FontS As System.Drawing.FontStyle
        Dim col As DataGridViewColumn

        ' The same header font is applied to the labels, so they match the grid headers styled
        ' below.
        HeadFont = New System.Drawing.Font("Level0f", 8.25, FontS)
        TransDesc_Lbl.Font = HeadFont
        CustomerID_Lbl.Font = HeadFont
        Tax_Lbl.Font = HeadFont
        Job_Lbl.Font = HeadFont
        Salesperson_Lbl.Font = HeadFont
        PaymentTerms_Lbl.Font = HeadFont
        DueDate_Lbl.Font = HeadFont


        HeadFont = New System.Drawing.Font("Level0f", 8.25, FontS)
        DG_Entry.AllowUserToAddRows = False
        ' CancelEdit discards any cell edit in progress before the rows are removed.
        DG_Entry.CancelEdit()
        DG_Entry.ClearSelection()
        ' With AllowUserToAddRows already False, the grid is left with zero rows.
        DG_Entry.Rows.Clear()
        DG_Entry.ReadOnly = True
        DG_Entry.BackgroundColor = Color.WhiteSmoke
        DG_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.GridColor = Color.Silver

        For Each col In Me.DG_Entry.Columns
            col.HeaderCell.Style.BackColor = Color.WhiteSmoke
            col.HeaderCell.Style.ForeColor = Color.Black
            col.HeaderCell.Style.Font = HeadFont
        Next

        ' Reset runs before TransNo_Txt is cleared and focused, so the number box ends empty
        ' whatever Reset leaves in it.
        Reset()
        TransNo_Txt.Text = ""
        TransNo_Txt.Focus()
        ' EditMode is set again after Reset, so the method always finishes with EditMode False.
        EditMode = False
        FiscalYear_Cbx.Enabled = True


    End Sub
    ''' <summary>
    ''' Performs the same clearing and locking as DeleteDone, but does not call Reset or clear
    ''' TransNo_Txt. It then shows a cancellation message on Main_Frm and may reload the transaction
    ''' that was being edited.
    ''' </summary>
    Public Sub CancelDone()
        On Error Resume Next

        Focus_Txt.Focus()
        EditMode = False

        Order_Pnl.BackColor = Color.WhiteSmoke
        TransNo_Txt.ReadOnly = False
        TransNavigation_Pnl.Enabled = True
        FindTrans_Btm.Enabled = True
        FindAccount_Btm.Enabled = False
        FindCustomer_Btm.Enabled = False
        New_Btm.Enabled = True
        Main_Frm.New_Tsm.Enabled = True
        Save_Btm.Enabled = False
        Edit_Btm.Enabled = False
        Copy_Btm.Enabled = False
        Delete_Btm.Enabled = False
        Validate_Btm.Enabled = False
        Cancel_Btm.Enabled = False
        FiscalYear_Cbx.Enabled = True
        TransNo_Txt.Enabled = True
        TransDate_Dtp.Enabled = False
        TransDesc_Txt.ReadOnly = True
        OrderDate_Dtp.Enabled = False
        OrderNo_Txt.ReadOnly = True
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
        TransDesc_Txt.Text = ""
        OrderDate_Dtp.Text = ""
        OrderNo_Txt.Text = ""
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
        OrderNo_Lbl.BackColor = Color.Transparent
        OrderNo_Lbl.ForeColor = Color.Black
        CustomerID_Lbl.BackColor = Color.Transparent
        CustomerID_Lbl.ForeColor = Color.Black




        FiscalYear_Cbx.BackColor = Color.White
        TransDesc_Txt.BackColor = Color.WhiteSmoke
        TransDate_Dtp.BackColor = Color.WhiteSmoke
        OrderDate_Dtp.BackColor = Color.WhiteSmoke
        OrderNo_Txt.BackColor = Color.WhiteSmoke
        CustomerID_Txt.BackColor = Color.WhiteSmoke
        Customer_Cbx.BackColor = Color.WhiteSmoke
        SalesAcc_Cbx.BackColor = Color.WhiteSmoke
        Tax_Txt.BackColor = Color.WhiteSmoke

        Dim HeadFont, ColFont As System.Drawing.Font
        Dim FontS As System.Drawing.FontStyle
        Dim col As DataGridViewColumn

        HeadFont = New System.Drawing.Font("Level0f", 8.25, FontS)
        TransDesc_Lbl.Font = HeadFont
        CustomerID_Lbl.Font = HeadFont
        Tax_Lbl.Font = HeadFont
        Job_Lbl.Font = HeadFont
        Salesperson_Lbl.Font = HeadFont
        PaymentTerms_Lbl.Font = HeadFont
        DueDate_Lbl.Font = HeadFont

        HeadFont = New System.Drawing.Font("Level0f", 8.25, FontS)
        DG_Entry.AllowUserToAddRows = False
        DG_Entry.CancelEdit()
        DG_Entry.ClearSelection()
        DG_Entry.Rows.Clear()
        DG_Entry.ReadOnly = True
        DG_Entry.BackgroundColor = Color.WhiteSmoke
        DG_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.GridColor = Color.Silver
        For Each col In Me.DG_Entry.Columns
            col.HeaderCell.Style.BackColor = Color.WhiteSmoke
            col.HeaderCell.Style.ForeColor = Color.Black
            col.HeaderCell.Style.Font = HeadFont
        Next
        ' The message is stored in NewInfo, copied to the main form's status label, and then
        ' InfoTimer is enabled.
        NewInfo = "Transaction is cancelled!"
        Main_Frm.Status_Lbl.Text = NewInfo
        Main_Frm.InfoTimer.Enabled = True

        TransNo_Txt.Focus()
        ' EditMode was already set False at the start of the method, so this test reduces to
        ' TransNo_Txt being non-empty. If a number is still shown, the box is set to TransNo and
        ' FindEntry refills the cleared form. If the box is empty, the form stays blank.
        If TransNo_Txt.Text <> "" And EditMode = False Then
            TransNo_Txt.Text = TransNo
            FindEntry()
        End If

        ' EditMode is reset after FindEntry, so the form ends out of edit mode even if FindEntry
        ' changed it.
        EditMode = False
        FiscalYear_Cbx.Enabled = True


    End Sub


End Class
