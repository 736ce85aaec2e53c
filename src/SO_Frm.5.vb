' Handles focus, keystroke and reset behaviour for the sales order form's header fields and line
' grid. Focus handlers highlight a field's label on entry and restore it on exit, and leaving
' Tax_Txt also runs Calculations so an edited tax flows into the totals. KeyPress filters keep the
' order, transaction and tax boxes to digits plus editing keys. CreateNew checks the database
' connection and fiscal year setup before clearing every field, unlocking inputs and setting
' EditMode. GetOrderNo separately reads the highest stored order number from the Jet database and
' proposes the next one.
Imports ADODB

Partial Public Class SO_Frm
    Inherits System.Windows.Forms.Form

    Private Sub Tax_Txt_GotFocus(sender As Object, e As System.EventArgs) Handles Tax_Txt.GotFocus
        'On Error Resume Next

        If EditMode = True Then
            ' The highlight is applied only while EditMode is on, so browsing a saved order leaves
            ' the label in its normal style; Tax_Txt_LostFocus restores it.
            Dim TempFont As New Font("Level0f", 8.25!, FontStyle.Bold)

            Tax_Lbl.BackColor = Color.FromArgb(242, 180, 9)
            Tax_Lbl.Font = TempFont
            Tax_Lbl.ForeColor = Color.White
            ' The box shows InvTax as a plain number (leading digit, parentheses for negatives,
            ' digit grouping) rather than the currency text CreateNew writes, so the user edits a
            ' bare figure.
            Tax_Txt.Text = (FormatNumber(InvTax, , TriState.True, TriState.True, TriState.True))

            ' Keeping HideSelection off and selecting the whole text means the first keystroke
            ' replaces the old tax instead of appending to it.
            Tax_Txt.HideSelection = False
            Tax_Txt.SelectionStart = 0
            Tax_Txt.SelectionLength = Tax_Txt.TextLength
            Tax_Txt.Select()
        End If
    End Sub

    ''' <summary>
    ''' Digits pass, and so do minus, Backspace, Enter and Esc. A decimal point passes only while
    ''' the text outside the selection has none, and every other character is swallowed.
    ''' </summary>
    Private Sub Tax_Txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Tax_Txt.KeyPress
        'On Error Resume Next
        If Char.IsDigit(e.KeyChar) = False Then
            If e.KeyChar = "-" Then
                e.Handled = False
            ElseIf e.KeyChar = "." Then
                ' The check ignores whatever is selected, because typing replaces the selection:
                ' with text 12.5 and .5 selected, the rest is 12, so a new point is allowed.
                If Tax_Txt.Text.Remove(Tax_Txt.SelectionStart, Tax_Txt.SelectionLength).Contains(".") Then
                    e.Handled = True
                Else
                    e.Handled = False
                End If
            ElseIf e.KeyChar = ControlChars.Back Or e.KeyChar = ControlChars.Cr Then
                e.Handled = False
            ElseIf e.KeyChar = ChrW(27) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        Else
            ' A 0 is refused when the resulting text would start with 00.
            If e.KeyChar = "0" Then
                ' The 0 is tried at the caret after removing the selection. With text 0 and the
                ' caret at the end the result is 00, so it is refused; with text 10 and the caret
                ' at the start the result is 010, so it passes. When the check fails, Handled
                ' keeps its default and the 0 is accepted.
                If Tax_Txt.Text.Remove(Tax_Txt.SelectionStart, Tax_Txt.SelectionLength).Insert(Tax_Txt.SelectionStart, "0").StartsWith("00") = True Then
                    e.Handled = True
                End If
            Else
                e.Handled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only digits, Backspace, Enter and Esc reach the order number box, so the value stays a whole
    ''' number.
    ''' </summary>
    Private Sub OrderNo_Txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles OrderNo_Txt.KeyPress
        'On Error Resume Next
        If Char.IsDigit(e.KeyChar) = False Then
            If e.KeyChar = ControlChars.Back Or e.KeyChar = ControlChars.Cr Then
                e.Handled = False
            ElseIf e.KeyChar = ChrW(27) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        Else
            e.Handled = False
        End If
    End Sub

    ''' <summary>
    ''' Restores a field's label once focus leaves, but only in EditMode. Transaction, order and
    ''' customer labels go back to transparent and black. Job, salesperson, terms and due date
    ''' labels go back to CadetBlue, the resting colour CreateNew gives those labels, and keep the
    ''' white text it set.
    ''' </summary>
    Private Sub Job_Txt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DueDate_Dtp.LostFocus, PaymentTerms_Txt.LostFocus, Salesperson_Txt.LostFocus, Job_Txt.LostFocus, CustomerID_Txt.LostFocus, OrderNo_Txt.LostFocus, TransDesc_Txt.LostFocus
        'On Error Resume Next
        Dim ctl As Control = CType(sender, Control)
        Dim TempFont As New Font("Level0f", 8.25!, FontStyle.Regular)

        If EditMode Then
            ' The branch is chosen by the sender's Name string, so renaming a control in the
            ' designer silently stops its label from being restored.
            If ctl.Name = "TransDesc_Txt" Then
                TransDesc_Lbl.BackColor = Color.Transparent
                TransDesc_Lbl.Font = TempFont
                TransDesc_Lbl.ForeColor = Color.Black
            ElseIf ctl.Name = "TransID_Txt" Then
                TransNo_Lbl.BackColor = Color.Transparent
                TransNo_Lbl.Font = TempFont
                TransNo_Lbl.ForeColor = Color.Black
            ElseIf ctl.Name = "OrderNo_Txt" Then
                OrderNo_Lbl.BackColor = Color.Transparent
                OrderNo_Lbl.Font = TempFont
                OrderNo_Lbl.ForeColor = Color.Black
            ElseIf ctl.Name = "CustomerID_Txt" Then
                CustomerID_Lbl.BackColor = Color.Transparent
                CustomerID_Lbl.Font = TempFont
                CustomerID_Lbl.ForeColor = Color.Black
            ElseIf ctl.Name = "Tax_Txt" Then
                Tax_Lbl.BackColor = Color.Transparent
                Tax_Lbl.Font = TempFont
                Tax_Lbl.ForeColor = Color.Black
            ElseIf ctl.Name = "TransNo_Txt" Then
                TransNo_Lbl.BackColor = Color.Transparent
                TransNo_Lbl.Font = TempFont
                TransNo_Lbl.ForeColor = Color.Black

            ElseIf ctl.Name = "Job_Txt" Then
                Job_Lbl.BackColor = Color.CadetBlue
                Job_Lbl.Font = TempFont

            ElseIf ctl.Name = "Salesperson_Txt" Then
                Salesperson_Lbl.BackColor = Color.CadetBlue
                Salesperson_Lbl.Font = TempFont

            ElseIf ctl.Name = "PaymentTerms_Txt" Then
                PaymentTerms_Lbl.BackColor = Color.CadetBlue
                PaymentTerms_Lbl.Font = TempFont

            ElseIf ctl.Name = "DueDate_Dtp" Then
                DueDate_Lbl.BackColor = Color.CadetBlue
                DueDate_Lbl.Font = TempFont

            End If
        End If
    End Sub
    ''' <summary>
    ''' Unlike the handler above, this one runs whether or not EditMode is set. DueDate_Dtp is also
    ''' handled there, and both handlers write the same values, so their order does not matter.
    ''' </summary>
    Private Sub Date_Dtp_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DueDate_Dtp.LostFocus, OrderDate_Dtp.LostFocus, TransDate_Dtp.LostFocus
        'On Error Resume Next
        Dim TempFont As New Font("Level0f", 8.25!, FontStyle.Regular)
        Dim ctl As Control = CType(sender, Control)

        If ctl.Name = "TransDate_Dtp" Then
            TransDate_Lbl.BackColor = Color.Transparent
            TransDate_Lbl.Font = TempFont
            TransDate_Lbl.ForeColor = Color.Black
        ElseIf ctl.Name = "OrderDate_Dtp" Then
            OrderDate_Lbl.BackColor = Color.Transparent
            OrderDate_Lbl.Font = TempFont
            OrderDate_Lbl.ForeColor = Color.Black
        ElseIf ctl.Name = "DueDate_Dtp" Then
            DueDate_Lbl.BackColor = Color.CadetBlue
            DueDate_Lbl.Font = TempFont
        End If
    End Sub
    ''' <summary>
    ''' Prepares the form for a fresh order. It runs two gates first: without a database connection
    ''' the form is disposed, and without fiscal year settings no order is started.
    ''' </summary>
    Public Sub CreateNew()
        'On Error Resume Next
        DBCheckCommunicated()
        If DBConnected = False Then
            Me.Dispose()
            GC.Collect()
            Exit Sub
        End If

        If FYSet = False Then
            ' Any answer ends CreateNew. Yes drives the setup screens by clicking, in order, the
            ' control, initial setup, fiscal year and settings buttons, since each click opens the
            ' next level.
            If MsgBox("Fiscal Years settings need to be completed first before posting any entries!" & vbNewLine & vbNewLine & "The setup will take just few seconds. Would you like to start it now?", MsgBoxStyle.YesNoCancel, Me.Text) = MsgBoxResult.Yes Then
                Main_Frm.Control_Btm.PerformClick()
                Control_Frm.Focus()
                Control_Frm.Activate()
                Control_Frm.InitialSetup_Btm.PerformClick()
                Control_Frm.FiscalYear_Btm.PerformClick()
                Control_Frm.FYSettings_Btm.PerformClick()
            End If
            Exit Sub
        End If

        Me.Reset()

        ' EditMode is what the focus and tax handlers test, so it must be set before fields are
        ' focused below.
        EditMode = True

        Order_Pnl.BackColor = Color.LightSteelBlue
        FindAccount_Btm.Enabled = True
        FindCustomer_Btm.Enabled = True

        'Reset Status Label
        Status_Lbl.Text = ""
        DateCreated_Lbl.Text = ""
        CreatedBy_Lbl.Text = ""
        LastUpdated_Lbl.Text = ""

        'Lock Transaction No
        TransID_Txt.Text = ""
        TransID_Txt.BackColor = Color.WhiteSmoke

        FiscalYear_Cbx.Text = ""
        FiscalYear_Cbx.Enabled = False
        FiscalYear_Cbx.BackColor = Color.WhiteSmoke

        TransNo_Txt.ReadOnly = True
        ' Navigation and the transaction number stay locked because a new order has no stored
        ' number until it is validated.
        TransNavigation_Pnl.Enabled = False

        'Set Enable Status
        TransDate_Dtp.Enabled = True
        OrderDate_Dtp.Enabled = True
        Customer_Cbx.Enabled = True
        SalesAcc_Cbx.Enabled = True

        OrderNo_Txt.ReadOnly = False
        CustomerID_Txt.ReadOnly = False

        FindTrans_Btm.Enabled = False
        TransDesc_Txt.ReadOnly = False
        TransDesc_Txt.ReadOnly = False

        TaxOverride_Chx.Enabled = True

        New_Btm.Enabled = False
        Main_Frm.New_Tsm.Enabled = False
        Validate_Btm.Enabled = True
        ' New stays disabled until the order is validated or cancelled, which prevents a second
        ' CreateNew from wiping half-entered data.
        NewInfo = "Please click on the Validate button after you are done entering all details"
        Main_Frm.Status_Lbl.Text = NewInfo
        Cancel_Btm.Enabled = True

        Edit_Btm.Enabled = False
        Copy_Btm.Enabled = False
        Delete_Btm.Enabled = False

        'Reset all textboxes and datagridview
        TransDesc_Txt.BackColor = Color.White
        TransDate_Dtp.Value = Today
        TransDate_Dtp.Focus()

        TransDesc_Txt.Text = ""

        ' The customer list is reloaded and then blanked so no customer is preselected. Selecting
        ' index 0 of the sales accounts assumes Populate_SalesAcc leaves at least one entry.
        Call Populate_Customers() : Customer_Cbx.Text = ""
        Call Populate_SalesAcc() : SalesAcc_Cbx.SelectedIndex = 0

        OrderDate_Dtp.Value = Today
        OrderNo_Txt.Text = ""
        CustomerID_Txt.Text = ""
        Job_Txt.Text = ""
        Salesperson_Txt.Text = ""
        PaymentTerms_Txt.Text = ""
        DueDate_Dtp.Value = Today
        TaxOverride_Chx.Checked = False

        InvSubtotal = Nothing
        InvTax = Nothing
        InvTotal = Nothing

        ' The cleared totals are shown through FormatCurrency with the same leading digit,
        ' parentheses and grouping options used elsewhere, giving a zero amount in the local
        ' currency format.
        Subtotal_Lbl.Text = FormatCurrency(InvSubtotal, , TriState.True, TriState.True, TriState.True)
        Tax_Txt.Text = FormatCurrency(InvTax, , TriState.True, TriState.True, TriState.True)
        Total_Lbl.Text = FormatCurrency(InvTotal, , TriState.True, TriState.True, TriState.True)

        'Remove any highlighted field
        Customer_Cbx.BackColor = Color.White
        SalesAcc_Cbx.BackColor = Color.White
        OrderNo_Txt.BackColor = Color.White
        CustomerID_Txt.BackColor = Color.White
        Tax_Txt.BackColor = Color.White

        'Reset DGV Colors
        Item.HeaderCell.Style.BackColor = Color.CadetBlue
        Item.HeaderCell.Style.ForeColor = Color.White
        Desc.HeaderCell.Style.BackColor = Color.CadetBlue
        Desc.HeaderCell.Style.ForeColor = Color.White
        Call PopulateServiceDesc()
        Qty.HeaderCell.Style.BackColor = Color.CadetBlue
        Qty.HeaderCell.Style.ForeColor = Color.White
        UnitPrice.HeaderCell.Style.BackColor = Color.CadetBlue
        UnitPrice.HeaderCell.Style.ForeColor = Color.White
        Total.HeaderCell.Style.BackColor = Color.CadetBlue
        Total.HeaderCell.Style.ForeColor = Color.White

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

        ' Allowing added rows and clearing ReadOnly are what make the emptied grid accept new line
        ' items.
        DG_Entry.AllowUserToAddRows = True
        DG_Entry.ReadOnly = False
        DG_Entry.GridColor = Color.DodgerBlue
        DG_Entry.BackgroundColor = Color.White
        DG_Entry.DefaultCellStyle.BackColor = Color.White
        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.White

        Dim TempFont As New Font("Level0f", 8.25!, FontStyle.Regular)

        Item.HeaderCell.Style.Font = TempFont
        UnitPrice.HeaderCell.Style.Font = TempFont
        Qty.HeaderCell.Style.Font = TempFont
        Total.HeaderCell.Style.Font = TempFont
        Desc.HeaderCell.Style.Font = TempFont

        TransDesc_Txt.Text = ""
        DG_Entry.Rows.Clear()

        'Clear all customer info
        TransNo_Txt.Text = ""
        CustomerName_Lbl.Text = ""
        CustomerStreetNo_Lbl.Text = ""
        CustomerCity_Lbl.Text = ""
        CustomerZipCode_Lbl.Text = ""
        CustomerPhoneNo_Lbl.Text = ""

        Call Populate_SalesAcc()

        ' With automatic numbering on, the order number comes from GetDocNo for this form's
        ' TransType; otherwise the user types it.
        If Settings.AutoOrderNo = True Then
            Call GetDocNo(TransType): OrderNo_Txt.Text = GetDocNo(TransType)
        End If

        ' Focus ends on the customer list even though the transaction date was focused earlier, so
        ' the user starts by picking a customer.
        Customer_Cbx.Focus()

    End Sub

    ''' <summary>
    ''' Each call opens and closes its own connection, so nothing stays held between calls.
    ''' </summary>
    Public Sub GetOrderNo()
        Try
            Dim ADOCon1 As ADODB.Connection = New ADODB.Connection
            Dim ADOCon2 As ADODB.Connection = New ADODB.Connection
            Dim ADORs As ADODB.Recordset = New ADODB.Recordset
            Dim ADORs2 As ADODB.Recordset = New ADODB.Recordset
            Dim SQL As String
            Dim SO, SOCust, SOAmount As String
            Dim RecNo, TotalRec, TotalItems As Integer

            SQL = "select Max(SO.SO_No) from SO"

            'Open Connection
            ADOCon1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
            ADOCon1.Open()

            ADORs.Open(SQL, ADOCon1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

            ' MAX returns NULL when SO has no rows. In that case OrderNo_Txt keeps its current
            ' text; otherwise a highest number of 1047 gives 1048.
            If Not IsDBNull(ADORs.Fields(0).Value) Then
                OrderNo_Txt.Text = CStr(ADORs.Fields(0).Value + 1)
            End If
            ADORs.Close()

            ADOCon1.Close()

        Catch ex As Exception
            ' Any failure, such as a missing file or a locked database, is reported to the user
            ' and leaves the order number unchanged.
            MsgBox("The next order number could not be read." & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub
    ''' <summary>
    ''' Filters the transaction number box to digits, Backspace, Enter and Esc.
    ''' </summary>
    Private Sub TransID_Txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TransNo_Txt.KeyPress
        'On Error Resume Next
        If Char.IsDigit(e.KeyChar) = False Then
            If e.KeyChar = ControlChars.Back Or e.KeyChar = ControlChars.Cr Then
                e.Handled = False
            ElseIf e.KeyChar = ChrW(27) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        Else
            If e.KeyChar = "0" Then
                ' A 0 is refused whenever the current text already starts with 0, wherever the
                ' caret is: with text 05, typing 0 anywhere is blocked, while an empty box accepts
                ' it.
                If TransNo_Txt.Text.StartsWith("0") = True Then
                    e.Handled = True
                End If
            Else
                e.Handled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Alignment is set each time a row is entered, so rows added after CreateNew get it too:
    ''' column 0 is centred and columns 2 and 3 are right-aligned as numbers.
    ''' </summary>
    Private Sub DG_Entry_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Entry.RowEnter
        'On Error Resume Next
        DG_Entry.Rows(e.RowIndex).Cells(0).Style.Alignment = DataGridViewContentAlignment.MiddleCenter

        DG_Entry.Rows(e.RowIndex).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleRight
        DG_Entry.Rows(e.RowIndex).Cells(3).Style.Alignment = DataGridViewContentAlignment.MiddleRight

    End Sub

    Private Sub Tax_Txt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tax_Txt.LostFocus
        'On Error Resume Next
        Dim TempFont As New Font("Level0f", 8.25!, FontStyle.Regular)
        Tax_Lbl.BackColor = Color.Transparent
        Tax_Lbl.Font = TempFont
        Tax_Lbl.ForeColor = Color.Black

        ' Recalculating only in EditMode lets a typed tax feed the totals while an opened order's
        ' figures stay as loaded.
        If EditMode = True Then
            Call Calculations()
        End If

    End Sub
End Class
