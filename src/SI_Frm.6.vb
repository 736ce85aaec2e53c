' Drives data entry on a sales invoice form. Keystroke filters keep the invoice number,
' transaction number and tax boxes numeric. While EditMode is set, focus handlers highlight a
' field's label on entry and restore it on exit. CreateNew checks the database connection and
' fiscal-year setup, then clears the fields and opens the line grid for editing. Leaving an
' editable sales-order box that holds text calls FindSO, which copies the order header from SO and
' its lines from SO_Details, then locks the order box so it is not loaded again. FindSO and
' CreateNew set InvSubtotal, InvTax and InvTotal, the tax box shows InvTax, and leaving the tax
' box in edit mode runs Calculations.
Partial Public Class SI_Frm
    Inherits Form

    Private Sub Tax_Txt_GotFocus(sender As Object, e As System.EventArgs) Handles Tax_Txt.GotFocus
        On Error Resume Next

        ' Highlighting and reformatting happen only in edit mode, so a read-only invoice keeps its
        ' currency-formatted tax text.
        If EditMode = True Then
            Dim BoldFont As New Font("Level0f", 8.25F, FontStyle.Bold)
            Tax_Lbl.BackColor = Color.FromArgb(242, 180, 9)
            Tax_Lbl.Font = BoldFont
            Tax_Lbl.ForeColor = Color.White

            ' The currency text from FindSO or CreateNew is replaced by a plain number so the
            ' keystroke filter below can work on it. With two decimal digits and comma grouping,
            ' an InvTax of 1234.5 shows as 1,234.50, and a negative value is shown in parentheses.
            Tax_Txt.Text = FormatNumber(InvTax, -1, TriState.True, TriState.True, TriState.True)
            ' All the text is selected and kept visible, so the first key typed replaces the whole
            ' value.
            Tax_Txt.HideSelection = False
            Tax_Txt.SelectionStart = 0
            Tax_Txt.SelectionLength = Tax_Txt.TextLength
            Tax_Txt.Select()
        End If

    End Sub

    Private Sub Tax_Txt_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Tax_Txt.KeyPress
        On Error Resume Next

        ' Only digits, one decimal point, a minus sign, Backspace, Enter and Escape reach the box.
        ' Any other key is marked handled and dropped.
        If Char.IsDigit(e.KeyChar) = False Then
            ' The minus sign is accepted wherever the caret is, with no check on its position or
            ' on an existing minus.
            If e.KeyChar = "-" Then
                e.Handled = False
            ElseIf e.KeyChar = "." Then
                ' A dot in the selection does not count, as typing replaces the selection.
                If Tax_Txt.Text.Contains(".") = True AndAlso Not Tax_Txt.SelectedText.Contains(".") Then
                    e.Handled = True
                Else
                    e.Handled = False
                End If
            Else
                ' Backspace and Enter are let through so editing and confirming still work.
                If e.KeyChar = ControlChars.Back Or e.KeyChar = ControlChars.Cr Then
                    e.Handled = False
                ElseIf e.KeyChar = Chr(27) Then
                    e.Handled = False
                Else
                    e.Handled = True
                End If
            End If
        Else
            ' A 0 is discarded only when the resulting text would start with 00. For example,
            ' with 0.5 shown, typing 0 after the dot gives 0.05 and is accepted.
            If e.KeyChar = "0" Then
                ' The check builds the text as it would look after the keystroke, with the
                ' selection removed and "0" inserted at the caret. For example, with 0 shown and
                ' the caret after it, the result is 00 and the key is dropped. If the whole box is
                ' selected, the result is just 0, which is accepted.
                If Tax_Txt.Text.Remove(Tax_Txt.SelectionStart, Tax_Txt.SelectionLength).Insert(Tax_Txt.SelectionStart, "0").StartsWith("00") Then
                    e.Handled = True
                End If
            Else
                e.Handled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The invoice number box takes digits plus Backspace, Enter and Escape. There is no zero rule,
    ''' so leading zeros can be typed.
    ''' </summary>
    Private Sub OrderNo_Txt_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles InvoiceNo_Txt.KeyPress
        On Error Resume Next

        If Char.IsDigit(e.KeyChar) = False Then
            If e.KeyChar = ControlChars.Back Or e.KeyChar = ControlChars.Cr Then
                e.Handled = False
            ElseIf e.KeyChar = Chr(27) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        Else
            e.Handled = False
        End If

    End Sub

    ''' <summary>
    ''' One handler serves several boxes and picks the label to restore by the sender's Name. Job,
    ''' Salesperson, PaymentTerms and DueDate labels return to CadetBlue, the edit-mode colour
    ''' CreateNew gives them, while the others return to transparent with black text.
    ''' </summary>
    Private Sub Job_Txt_LostFocus(sender As Object, e As System.EventArgs) Handles DueDate_Dtp.LostFocus, PaymentTerms_Txt.LostFocus, Salesperson_Txt.LostFocus, Job_Txt.LostFocus, CustomerID_Txt.LostFocus, InvoiceNo_Txt.LostFocus, SalesOrder_Txt.LostFocus
        On Error Resume Next
        Dim c As Control = DirectCast(sender, Control)
        Dim NormalFont As New Font("Level0f", 8.25F, FontStyle.Regular)

        ' Outside edit mode nothing was highlighted, so nothing is restored.
        If EditMode = True Then
            If c.Name = "TransDesc_Txt" Then
                TransDesc_Lbl.BackColor = Color.Transparent
                TransDesc_Lbl.Font = NormalFont
                TransDesc_Lbl.ForeColor = Color.Black

            ElseIf c.Name = "TransID_Txt" Then
                TransNo_Lbl.BackColor = Color.Transparent
                TransNo_Lbl.Font = NormalFont
                TransNo_Lbl.ForeColor = Color.Black

            ElseIf c.Name = "InvoiceNo_Txt" Then
                InvoiceNo_Lbl.BackColor = Color.Transparent
                InvoiceNo_Lbl.Font = NormalFont
                InvoiceNo_Lbl.ForeColor = Color.Black

            ElseIf c.Name = "CustomerID_Txt" Then
                CustomerID_Lbl.BackColor = Color.Transparent
                CustomerID_Lbl.Font = NormalFont
                CustomerID_Lbl.ForeColor = Color.Black

            ElseIf c.Name = "Tax_Txt" Then
                Tax_Lbl.BackColor = Color.Transparent
                Tax_Lbl.Font = NormalFont
                Tax_Lbl.ForeColor = Color.Black

            ElseIf c.Name = "SalesOrder_Txt" Then
                If SalesOrder_Txt.ReadOnly = False Then
                    SalesOrder_Lbl.BackColor = Color.Transparent
                    SalesOrder_Lbl.Font = NormalFont
                    SalesOrder_Lbl.ForeColor = Color.Black
                End If
                ' Leaving an editable, non-empty order box loads that order. FindSO sets
                ' SalesOrder_Txt to ReadOnly after a successful load, so later exits from the box
                ' skip this branch and do not reload it.
                If SalesOrder_Txt.ReadOnly = False And SalesOrder_Txt.Text <> "" Then FindSO()

            ElseIf c.Name = "TransNo_Txt" Then
                TransNo_Lbl.BackColor = Color.Transparent
                TransNo_Lbl.Font = NormalFont
                TransNo_Lbl.ForeColor = Color.Black

            ElseIf c.Name = "Job_Txt" Then
                Job_Lbl.BackColor = Color.CadetBlue
                Job_Lbl.Font = NormalFont

            ElseIf c.Name = "Salesperson_Txt" Then
                Salesperson_Lbl.BackColor = Color.CadetBlue
                Salesperson_Lbl.Font = NormalFont

            ElseIf c.Name = "PaymentTerms_Txt" Then
                PaymentTerms_Lbl.BackColor = Color.CadetBlue
                PaymentTerms_Lbl.Font = NormalFont

            ElseIf c.Name = "DueDate_Dtp" Then
                DueDate_Lbl.BackColor = Color.CadetBlue
                DueDate_Lbl.Font = NormalFont

            End If
        End If

    End Sub

    ''' <summary>
    ''' This handler is not gated by EditMode, so the date labels are restored in any mode.
    ''' DueDate_Dtp is also in the list of the handler above, and both set the same CadetBlue style.
    ''' </summary>
    Private Sub Date_Dtp_LostFocus(sender As Object, e As System.EventArgs) Handles DueDate_Dtp.LostFocus, InvoiceDate_Dtp.LostFocus
        On Error Resume Next

        Dim NormalFont As New Font("Level0f", 8.25F, FontStyle.Regular)
        Dim c As Control = DirectCast(sender, Control)

        If c.Name = "TransDate_Dtp" Then
            TransDate_Lbl.BackColor = Color.Transparent
            TransDate_Lbl.Font = NormalFont
            TransDate_Lbl.ForeColor = Color.Black

        ElseIf c.Name = "InvoiceDate_Dtp" Then
            InvoiceDate_Lbl.BackColor = Color.Transparent
            InvoiceDate_Lbl.Font = NormalFont
            InvoiceDate_Lbl.ForeColor = Color.Black

        ElseIf c.Name = "DueDate_Dtp" Then
            DueDate_Lbl.BackColor = Color.CadetBlue
            DueDate_Lbl.Font = NormalFont

        End If
    End Sub


    ''' <summary>
    ''' Loads one sales order in two steps. It first reads the header row from SO, asks for
    ''' confirmation, and fills the header fields and totals. It then reads the lines from
    ''' SO_Details in Line_Index order into the grid. On a database error it checks the connection,
    ''' and if the connection is lost it disposes the form.
    ''' </summary>
    Public Sub FindSO()
        On Error GoTo ErrorHandler

        Dim cnn1 As ADODB.Connection
        cnn1 = New ADODB.Connection
        Dim cnn2 As ADODB.Connection
        cnn2 = New ADODB.Connection
        Dim rst1 As ADODB.Recordset
        rst1 = New ADODB.Recordset
        Dim rst2 As ADODB.Recordset
        rst2 = New ADODB.Recordset

        ' Single quotes in the order ID are doubled before being placed in the SQL literal, so
        ' O'Neil is sent as O''Neil.
        Dim strSQL1 As String = "select * from SO where SO.Trans_ID ='" & SalesOrder_Txt.Text.Replace("'", "''") & "'"

        cnn1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
        cnn1.Open()
        rst1.Open(strSQL1, cnn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If rst1.RecordCount > 0 Then
            ' With AllowUserToAddRows on, as CreateNew sets it, the grid always holds the empty
            ' new-row placeholder. A count above 1 therefore means at least one line has been
            ' entered and would be lost.
            If DG_Entry.RowCount > 1 Then
                ' Any answer other than Yes, meaning No or Cancel, clears the order box and leaves
                ' the form unchanged.
                If MsgBox("Loading this Sales Order will override your existing Invoice items. Would you like to proceed and upload this Sales Order?", MsgBoxStyle.YesNoCancel, Me.Text) <> MsgBoxResult.Yes Then
                    SalesOrder_Txt.Text = ""
                    Exit Sub
                End If
            End If

            ' An order whose Status is Invoiced can still be loaded, but only after a second
            ' confirmation.
            If rst1.Fields("Status").Value = "Invoiced" Then
                If MsgBox("This Sales Order was invoiced before. Would you like to proceed and upload this Sales Order?", MsgBoxStyle.YesNoCancel, Me.Text) <> MsgBoxResult.Yes Then
                    SalesOrder_Txt.Text = ""
                    Exit Sub
                End If
            End If

            ' The grid is cleared before any line is added, so row i in the loop below matches the
            ' i-th detail record.
            TransID_Txt.Text = ""
            TransDesc_Txt.Text = ""
            DG_Entry.Rows.Clear()
            TransDate_Dtp.Value = Today
            TransDesc_Txt.Text = rst1.Fields("Trans_Desc").Value
            Customer_Cbx.Text = GetAccount(rst1.Fields("CustomerAcc_ID").Value)
            SalesAcc_Cbx.Text = GetAccount(rst1.Fields("SalesAcc_ID").Value)
            CustomerID_Txt.Text = rst1.Fields("Customer_ID").Value
            Job_Txt.Text = rst1.Fields("Job").Value
            Salesperson_Txt.Text = rst1.Fields("Salesperson").Value
            PaymentTerms_Txt.Text = rst1.Fields("Payment_Terms").Value
            DueDate_Dtp.Value = rst1.Fields("Due_Date").Value
            ' The totals are taken from the stored header, not recalculated from the lines loaded
            ' below.
            InvTax = rst1.Fields("Tax").Value
            InvSubtotal = rst1.Fields("Subtotal").Value
            InvTotal = rst1.Fields("Total").Value

            ' Locking the customer and the order box ties the invoice to the loaded order.
            Customer_Cbx.Enabled = False
            SalesOrder_Txt.ReadOnly = True
            TransNo_Txt.ReadOnly = True

        Else
            ' An empty box reaches this branch silently. Only a non-empty ID that matches no
            ' header produces the message, and the box is then cleared and refocused.
            If SalesOrder_Txt.Text <> "" Then
                MsgBox("Please enter a valid Sales Order ID!", MsgBoxStyle.OkOnly)
                SalesOrder_Txt.Text = ""
                SalesOrder_Txt.Focus()
            End If

            rst1.Close()
            cnn1.Close()
            ' Jumps to the label 100 code, which only clears the grid's current cell, and skips
            ' loading the lines.
            GoTo 100
        End If

        rst1.Close()
        cnn1.Close()

        Dim strSQL2 As String = "select * from SO_Details where SO_Details.Trans_ID ='" & SalesOrder_Txt.Text.Replace("'", "''") & "' order by SO_Details.Line_Index"

        cnn2.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
        cnn2.Open()
        rst2.Open(strSQL2, cnn2, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If rst2.RecordCount > 0 Then
            rst2.MoveFirst()
            ' Column layout is Qty in column 0, centred; description in 1; unit price in 2,
            ' right-aligned; and line total in 3, right-aligned. DG_Entry_RowEnter applies the
            ' same alignment.
            For i As Integer = 0 To rst2.RecordCount - 1
                DG_Entry.Rows.Add()
                DG_Entry.Item(1, i).Value = rst2.Fields("Item_Desc").Value
                DG_Entry.Item(0, i).Value = rst2.Fields("Qty").Value
                DG_Entry.Item(0, i).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                DG_Entry.Item(2, i).Value = rst2.Fields("Unit_Price").Value
                DG_Entry.Item(2, i).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                DG_Entry.Item(3, i).Value = rst2.Fields("Item_Total").Value
                DG_Entry.Item(3, i).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                rst2.MoveNext()
            Next
        End If

        rst2.Close()
        cnn2.Close()

        Subtotal_Lbl.Text = FormatCurrency(InvSubtotal, -1, TriState.True, TriState.True, TriState.True)
        Tax_Txt.Text = FormatCurrency(InvTax, -1, TriState.True, TriState.True, TriState.True)
        Total_Lbl.Text = FormatCurrency(InvTotal, -1, TriState.True, TriState.True, TriState.True)

        ' Cancelling the edit and clearing the current cell leaves no grid cell active, so focus
        ' can go cleanly to the invoice date.
        If Not DG_Entry.CurrentCell Is Nothing Then
            DG_Entry.CancelEdit()
            DG_Entry.CurrentCell.Selected = False
            DG_Entry.CurrentCell = Nothing
        End If

        InvoiceDate_Dtp.Focus()

        Exit Sub

100:
        If Not DG_Entry.CurrentCell Is Nothing Then
            DG_Entry.CurrentCell.Selected = False
            DG_Entry.CurrentCell = Nothing
        End If

        Exit Sub

ErrorHandler:
        ' The error handler checks the connection first. If DBConnected is false the form is
        ' disposed; otherwise the user gets a generic message and the sub exits.
        DBCheckCommunicated()

        If DBConnected = False Then
            Me.Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", , Me.Text)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Prepares the form for a new invoice. Without a database connection the form is disposed.
    ''' Without fiscal-year settings it offers the setup and exits either way. Otherwise it resets
    ''' the form, turns EditMode on and puts every field into its editable, empty state.
    ''' </summary>
    Public Sub CreateNew()
        On Error Resume Next

        DBCheckCommunicated()

        If DBConnected = False Then
            Me.Dispose()
            GC.Collect()
        Else
            If FYSet = False Then
                ' Yes opens the setup by clicking, in order, the control button on Main_Frm, then
                ' the initial-setup, fiscal-year and settings buttons on Control_Frm.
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

            Reset()

            ' EditMode gates the focus handlers in this class and the Calculations call when the
            ' tax box loses focus.
            EditMode = True

            ToolTip2.SetToolTip(SalesOrder_Txt, "")
            SalesOrder_Txt.ForeColor = Color.Black
            SalesOrder_Txt.Cursor = Cursors.IBeam
            Order_Pnl.BackColor = System.Drawing.Color.LightSteelBlue
            FindAccount_Btm.Enabled = True
            FindCustomer_Btm.Enabled = True
            Status_Lbl.Text = ""
            DateCreated_Lbl.Text = ""
            CreatedBy_Lbl.Text = ""
            LastUpdated_Lbl.Text = ""
            TransID_Txt.Text = ""
            TransID_Txt.BackColor = Color.WhiteSmoke
            SalesOrder_Txt.Text = ""
            SalesOrder_Txt.ReadOnly = False
            FiscalYear_Cbx.Text = ""
            FiscalYear_Cbx.Enabled = False
            FiscalYear_Cbx.BackColor = Color.WhiteSmoke
            TransNo_Txt.ReadOnly = True
            TransNavigation_Pnl.Enabled = False
            TransDate_Dtp.Enabled = True
            InvoiceDate_Dtp.Enabled = True
            Customer_Cbx.Enabled = True
            FindSO_Btm.Enabled = True
            SalesAcc_Cbx.Enabled = True
            InvoiceNo_Txt.ReadOnly = False
            CustomerID_Txt.ReadOnly = False
            FindTrans_Btm.Enabled = False
            TransDesc_Txt.ReadOnly = False
            TransDesc_Txt.ReadOnly = False
            TaxOverride_Chx.Enabled = True
            New_Btm.Enabled = False
            Validate_Btm.Enabled = True
            NewInfo = "Please click on the Validate button after you are done entering all details"
            Main_Frm.Status_Lbl.Text = NewInfo
            Cancel_Btm.Enabled = True
            Edit_Btm.Enabled = False
            Delete_Btm.Enabled = False
            TransDesc_Txt.BackColor = Color.White
            TransDate_Dtp.Value = Today
            TransDate_Dtp.Focus()
            TransDesc_Txt.Text = ""
            Populate_Customers()
            Customer_Cbx.Text = ""
            Populate_SalesAcc()
            ' If Populate_SalesAcc leaves the list empty, setting index 0 raises an error, which
            ' On Error Resume Next passes over.
            SalesAcc_Cbx.SelectedIndex = 0
            InvoiceDate_Dtp.Value = Today
            InvoiceNo_Txt.Text = ""
            CustomerID_Txt.Text = ""
            Job_Txt.Text = ""
            Salesperson_Txt.Text = ""
            PaymentTerms_Txt.Text = ""
            DueDate_Dtp.Value = Today
            TaxOverride_Chx.Checked = False
            ' The shared totals are zeroed here so that the tax box and Calculations start from 0
            ' for a new invoice.
            InvSubtotal = 0
            InvTax = 0
            InvTotal = 0
            Subtotal_Lbl.Text = FormatCurrency(InvSubtotal, -1, TriState.True, TriState.True, TriState.True)
            Tax_Txt.Text = FormatCurrency(InvTax, -1, TriState.True, TriState.True, TriState.True)
            Total_Lbl.Text = FormatCurrency(InvTotal, -1, TriState.True, TriState.True, TriState.True)
            SalesOrder_Txt.BackColor = Color.White
            Customer_Cbx.BackColor = Color.White
            SalesAcc_Cbx.BackColor = Color.White
            InvoiceNo_Txt.BackColor = Color.White
            CustomerID_Txt.BackColor = Color.White
            Tax_Txt.BackColor = Color.White
            PopulateServiceDesc()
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
            ' Allowing added rows creates the placeholder row that the row-count check in FindSO
            ' relies on.
            DG_Entry.AllowUserToAddRows = True
            DG_Entry.ReadOnly = False
            DG_Entry.GridColor = Color.DodgerBlue
            DG_Entry.BackgroundColor = Color.White
            DG_Entry.DefaultCellStyle.BackColor = Color.White
            DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.White

            Dim NormalFont As New Font("Level0f", 8.25F, FontStyle.Regular)
            Item.HeaderCell.Style.Font = NormalFont
            UnitPrice.HeaderCell.Style.Font = NormalFont
            Qty.HeaderCell.Style.Font = NormalFont
            Total.HeaderCell.Style.Font = NormalFont
            Desc.HeaderCell.Style.Font = NormalFont
            TransDesc_Txt.Text = ""
            DG_Entry.Rows.Clear()
            TransNo_Txt.Text = ""
            CustomerName_Lbl.Text = ""
            CustomerStreetNo_Lbl.Text = ""
            CustomerCity_Lbl.Text = ""
            CustomerZipCode_Lbl.Text = ""
            CustomerPhoneNo_Lbl.Text = ""
            Populate_SalesAcc()
            ' When automatic numbering is on, the invoice number comes from GetDocNo for the
            ' current TransType. Otherwise the user types it in the box filtered above.
            If AutoInvoiceNo = True Then
                GetDocNo(TransType)
                InvoiceNo_Txt.Text = GetDocNo(TransType)
            End If

            Customer_Cbx.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Fills the invoice number with one more than the highest SI_No in SI. If the highest is 41,
    ''' the box shows 42. When SI is empty, Max returns NULL and the box is left unchanged. Any
    ''' exception is caught and ignored.
    ''' </summary>
    Public Sub GetInvoiceNo()

        Dim cnn1 As ADODB.Connection
        Dim cnn2 As ADODB.Connection
        Dim rst1 As ADODB.Recordset
        Dim rst2 As ADODB.Recordset

        Try
            cnn1 = New ADODB.Connection
            cnn2 = New ADODB.Connection
            rst1 = New ADODB.Recordset
            rst2 = New ADODB.Recordset
            Dim strSQL1 As String = ""

            strSQL1 = "select Max(SI.SI_No) from SI"

            cnn1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
            cnn1.Open()
            rst1.Open(strSQL1, cnn1, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If Not IsDBNull(rst1.Fields(0).Value) Then InvoiceNo_Txt.Text = rst1.Fields(0).Value + 1

            rst1.Close()
            cnn1.Close()

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Transaction numbers take digits plus Backspace, Enter and Escape. A 0 is dropped whenever
    ''' the text already starts with 0, whatever the caret position, so with 05 shown no further 0
    ''' can be typed.
    ''' </summary>
    Private Sub TransID_Txt_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TransNo_Txt.KeyPress
        On Error Resume Next

        If Char.IsDigit(e.KeyChar) = False Then
            If e.KeyChar = ControlChars.Back Or e.KeyChar = ControlChars.Cr Then
                e.Handled = False
            ElseIf e.KeyChar = Chr(27) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        Else
            If e.KeyChar = "0" Then
                If TransNo_Txt.Text.StartsWith("0") Then
                    e.Handled = True
                End If
            Else
                e.Handled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Alignment is set on each row as it is entered, so rows the user adds get the same Qty and
    ''' money alignment as rows loaded by FindSO.
    ''' </summary>
    Private Sub DG_Entry_RowEnter(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Entry.RowEnter
        On Error Resume Next

        DG_Entry.Rows(e.RowIndex).Cells(0).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DG_Entry.Rows(e.RowIndex).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleRight
        DG_Entry.Rows(e.RowIndex).Cells(3).Style.Alignment = DataGridViewContentAlignment.MiddleRight

    End Sub

    Private Sub Tax_Txt_LostFocus(sender As Object, e As System.EventArgs) Handles Tax_Txt.LostFocus
        On Error Resume Next

        Dim NormalFont As New Font("Level0f", 8.25F, FontStyle.Regular)

        ' Undoes the label highlight from Tax_Txt_GotFocus whether or not the form is in edit
        ' mode.
        Tax_Lbl.BackColor = Color.Transparent
        Tax_Lbl.Font = NormalFont
        Tax_Lbl.ForeColor = Color.Black

        ' Calculations runs only in edit mode, after the user may have changed the tax value.
        If EditMode = True Then Calculations()

    End Sub

End Class
