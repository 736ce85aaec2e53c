' Loads one credit-memo transaction into the form, and handles the form's focus highlighting and
' keystroke filtering. FindEntry builds TransID from FiscalYear, TransType and TransNo. It then
' reads the matching Transactions row, the CM row and the CM_Details lines in that order, opening
' and closing a connection for each, and fills the header controls, the DG_Entry grid and the
' MemoSubtotal, MemoTax and MemoTotal fields that feed the formatted totals. Pressing Enter in
' TransNo_Txt stores the typed number in TransNo before calling FindEntry, so the lookup depends
' on that order. The GotFocus and LostFocus handlers restyle the label beside each control, and
' several act only while EditMode is True, which FindEntry sets to False.
Imports ADODB

Partial Public Class CM_Frm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Shows the record keyed by the current TransNo. A missing Transactions row stops before the
    ''' CM and detail queries, and any runtime error jumps to ErrHandler, which closes whatever is
    ''' still open.
    ''' </summary>
    Public Sub FindEntry()

        On Error GoTo ErrHandler
        Dim dbConnection1 As ADODB.Connection
        Dim dbConnection2 As ADODB.Connection
        Dim dbCommand As String
        Dim dbRecordset1 As ADODB.Recordset
        Dim dbRecordset2 As ADODB.Recordset

        ' Each lookup leaves the form in view mode, so the EditMode-dependent focus handlers below
        ' stop highlighting until something sets EditMode again.
        EditMode = False

        ' With no fiscal year chosen the method returns before clearing any field, so the previous
        ' entry stays on screen.
        If FiscalYear_Cbx.Text = "" Then
            MsgBox("Please select a Fiscal Year!", MsgBoxStyle.OkOnly, Me.Text)
            Exit Sub
        End If

        ' Clearing the grid here is what lets the detail loop below address each new row by the
        ' loop index n.
        TransID_Txt.Text = ""
        TransDesc_Txt.Text = ""
        DG_Entry.Rows.Clear()


        'Creating TransID as Fiscal Year + Sales Type + Sales ID
        'This will serve as Entry's unique ID number.

        TransID = FiscalYear & "-" & TransType & "-" & CStr(TransNo)


        ' Two connection and recordset pairs are created. The first pair serves the Transactions
        ' and CM queries one after the other, and the second pair serves the detail lines.
        dbConnection1 = New ADODB.Connection
        dbConnection2 = New ADODB.Connection
        dbRecordset1 = New ADODB.Recordset
        dbRecordset2 = New ADODB.Recordset

        ' The TransID built above goes into the SQL as a quoted literal: FiscalYear "A", TransType
        ' "B" and TransNo 42 give "A-B-42". Replace doubles every single quote, so O'Neil becomes
        ' O''Neil and stays inside the literal. The Type filter also requires the row's type to
        ' equal TransType.
        dbCommand = "select * from Transactions where Transactions.Trans_ID ='" & Replace(TransID, "'", "''") & "' " & _
                    "and Transactions.Type='" & Replace(TransType, "'", "''") & "'"


        'Retrieving Entry Info.

        dbConnection1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                                        FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
        ' The database file path is FolderPath followed directly by DBFileName, so FolderPath must
        ' end with a path separator.
        dbConnection1.Open()

        dbRecordset1.Open(dbCommand, dbConnection1, ADODB.CursorTypeEnum.adOpenDynamic, _
                            ADODB.LockTypeEnum.adLockOptimistic)

        ' RecordCount is the existence test. A count of zero takes the Else branch, which reports
        ' an invalid number.
        If dbRecordset1.RecordCount > 0 Then
            Delete_Btm.Enabled = True
            Edit_Btm.Enabled = True

            ' Only the first matching row is read; any later rows with the same Trans_ID and Type
            ' are ignored.
            dbRecordset1.MoveFirst()
            TransDate_Dtp.Value = dbRecordset1.Fields.Item("Trans_Date").Value
            TransID_Txt.Text = dbRecordset1.Fields.Item("Trans_ID").Value

            ' The fiscal year combo is overwritten with the stored value, so the displayed year
            ' follows the record rather than the earlier selection.
            FiscalYear_Cbx.Text = dbRecordset1.Fields.Item("Fiscal_Year").Value

            TransDesc_Txt.Text = dbRecordset1.Fields.Item("Trans_Desc").Value
            TransNo_Txt.Text = dbRecordset1.Fields.Item("Trans_No").Value
            DateCreated_Lbl.Text = dbRecordset1.Fields.Item("Date_Created").Value
            ' Created_By and Last_Updated may be DBNull and then show an empty label; Date_Created
            ' and the fields above are assigned directly.
            If Not IsDBNull(dbRecordset1.Fields.Item("Created_By").Value) Then
                CreatedBy_Lbl.Text = dbRecordset1.Fields.Item("Created_By").Value
            Else
                CreatedBy_Lbl.Text = ""
            End If
            If Not IsDBNull(dbRecordset1.Fields.Item("Last_Updated").Value) Then
                LastUpdated_Lbl.Text = dbRecordset1.Fields.Item("Last_Updated").Value
            Else
                LastUpdated_Lbl.Text = ""
            End If


        Else
            ' Not found: the typed number is cleared and the message goes to Main_Frm's status
            ' label with its InfoTimer enabled. Both objects are then closed, and the jump to
            ' ExitHandler skips the CM and detail queries and returns focus to TransNo_Txt.
            TransNo_Txt.Text = ""
            Console.Beep()
            NewInfo = "Please enter a valid transaction number!"
            Main_Frm.InfoTimer.Enabled = True
            Main_Frm.Status_Lbl.Text = NewInfo
            dbRecordset1.Close()
            dbConnection1.Close()
            Reset()
            GoTo ExitHandler
        End If

        ' Closing here lets the same recordset and connection objects be reopened for the CM
        ' query.
        dbRecordset1.Close()
        dbConnection1.Close()

        'Retrieving Sales Info.

        dbCommand = "select * from  CM where CM.Trans_ID ='" & Replace(TransID, "'", "''") & "'"

        ' Same database, opened again on the closed connection object.
        dbConnection1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                                        FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
        dbConnection1.Open()

        dbRecordset1.Open(dbCommand, dbConnection1, ADODB.CursorTypeEnum.adOpenDynamic, _
                            ADODB.LockTypeEnum.adLockOptimistic)

        ' When there is no CM row, the memo fields are cleared and MemoSubtotal, MemoTax and
        ' MemoTotal are set to zero before the totals below are formatted.
        If dbRecordset1.RecordCount > 0 Then
            ' A CM row re-enables Edit and Delete. It also overwrites the Trans_ID, Trans_Date and
            ' Trans_Desc already filled from Transactions with the CM table's copies.
            Edit_Btm.Enabled = True
            Delete_Btm.Enabled = True

            TransID_Txt.Text = dbRecordset1.Fields.Item("Trans_ID").Value
            TransDate_Dtp.Value = dbRecordset1.Fields.Item("Trans_Date").Value
            TransDesc_Txt.Text = dbRecordset1.Fields.Item("Trans_Desc").Value
            ' GetAccount turns the stored CustomerAcc_ID and SalesAcc_ID values into the text
            ' shown in the two account combos.
            Customer_Cbx.Text = GetAccount(dbRecordset1.Fields.Item("CustomerAcc_ID").Value)
            SalesAcc_Cbx.Text = GetAccount(dbRecordset1.Fields.Item("SalesAcc_ID").Value)
            MemoNo_Txt.Text = dbRecordset1.Fields.Item("CM_No").Value
            MemoDate_Dtp.Text = dbRecordset1.Fields.Item("CM_Date").Value
            CustomerID_Txt.Text = dbRecordset1.Fields.Item("Customer_ID").Value
            Job_Txt.Text = dbRecordset1.Fields.Item("Job").Value
            ' These three fields keep the stored amounts as numbers; they feed the tax-override
            ' test below and the formatted totals at the end.
            MemoSubtotal = dbRecordset1.Fields.Item("Subtotal").Value
            MemoTotal = dbRecordset1.Fields.Item("Total").Value
            MemoTax = dbRecordset1.Fields.Item("Tax").Value
            Status_Lbl.Text = dbRecordset1.Fields.Item("Status").Value

            ' The tax counts as overridden when it differs from subtotal × TaxRate / 100, rounded
            ' to cents as Calculations rounds it. For example, a subtotal of 200.00 at a rate of
            ' 7.5 gives 15.00, so a stored 15.00 leaves the box unchecked and 14.99 checks it.
            If MemoTax <> Math.Round(MemoSubtotal * (InitialSettings.TaxRate / 100), 2) Then
                TaxOverride_Chx.Checked = True
            Else
                TaxOverride_Chx.Checked = False
            End If

        Else
            ' This branch clears the customer detail labels, which the found branch does not set.
            Customer_Cbx.Text = ""
            CustomerName_Lbl.Text = ""
            CustomerStreetNo_Lbl.Text = ""
            CustomerCity_Lbl.Text = ""
            CustomerZipCode_Lbl.Text = ""
            CustomerPhoneNo_Lbl.Text = ""
            SalesAcc_Cbx.Text = ""
            MemoNo_Txt.Text = ""
            CustomerID_Txt.Text = ""
            Job_Txt.Text = ""
            Status_Lbl.Text = ""
            MemoSubtotal = 0
            MemoTotal = 0
            MemoTax = 0
            TaxOverride_Chx.Checked = False
        End If

        dbRecordset1.Close()
        dbConnection1.Close()

        'Retrieving Items
        dbCommand = "select * from  CM_Details where CM_Details.Trans_ID ='" & Replace(TransID, "'", "''") & "' " & _
                    "order by CM_Details.Line_Index"

        ' Detail lines use the second connection, opened with the same connection string.
        dbConnection2.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                                        FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
        dbConnection2.Open()

        ' The ORDER BY on Line_Index fixes the grid order, so the first grid row holds the lowest
        ' Line_Index.
        dbRecordset2.Open(dbCommand, dbConnection2, ADODB.CursorTypeEnum.adOpenDynamic, _
                            ADODB.LockTypeEnum.adLockOptimistic)

        Dim n As Integer

        If dbRecordset2.RecordCount > 0 Then
            dbRecordset2.MoveFirst()

            ' The loop runs RecordCount times and moves forward once per pass. With three detail
            ' rows, n takes 0, 1 and 2, and each pass fills the row just added at that index.
            For n = 0 To dbRecordset2.RecordCount - 1
                DG_Entry.Rows.Add()
                ' Grid columns by index are 0 quantity, 1 description, 2 unit price and 3 line
                ' total; quantity is centred and the two amounts are right-aligned.
                DG_Entry.Item(1, n).Value = dbRecordset2.Fields.Item("Item_Desc").Value
                DG_Entry.Item(0, n).Value = dbRecordset2.Fields.Item("Qty").Value
                DG_Entry.Item(0, n).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                DG_Entry.Item(2, n).Value = dbRecordset2.Fields.Item("Unit_Price").Value
                DG_Entry.Item(2, n).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                DG_Entry.Item(3, n).Value = dbRecordset2.Fields.Item("Item_Total").Value
                DG_Entry.Item(3, n).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                dbRecordset2.MoveNext()

            Next n

        End If

        dbRecordset2.Close()
        dbConnection2.Close()


        'subtotal,tax,total
        Subtotal_Lbl.Text = FormatCurrency(MemoSubtotal, -1, TriState.True, TriState.True, TriState.True)
        ' In FormatCurrency, -1 uses the regional number of decimals, and the three TriState.True
        ' flags give a leading zero, parentheses for negatives and digit grouping. A MemoTax of
        ' -0.5 therefore shows in parentheses with a leading zero. The tax goes into an editable
        ' text box, while subtotal and total go to labels.
        Tax_Txt.Text = FormatCurrency(MemoTax, -1, TriState.True, TriState.True, TriState.True)
        Total_Lbl.Text = FormatCurrency(MemoTotal, -1, TriState.True, TriState.True, TriState.True)


' Both the normal finish and the not-found jump land here.
ExitHandler:
100:
        ' ClearSelection is called only when a current cell exists, so no grid row is left
        ' highlighted after loading.
        If Not DG_Entry.CurrentCell Is Nothing Then
            DG_Entry.ClearSelection()
        End If
        ' Focus and a full selection go back to TransNo_Txt, so the next number typed replaces the
        ' current one.
        TransNo_Txt.Focus()
        TransNo_Txt.SelectAll()
        Exit Sub

ErrHandler:
        ' Each object is closed only when it exists and is not already closed, since the error can
        ' occur before or after any of the Open calls.
        If Not dbRecordset1 Is Nothing AndAlso dbRecordset1.State <> ADODB.ObjectStateEnum.adStateClosed Then dbRecordset1.Close()
        If Not dbRecordset2 Is Nothing AndAlso dbRecordset2.State <> ADODB.ObjectStateEnum.adStateClosed Then dbRecordset2.Close()
        If Not dbConnection1 Is Nothing AndAlso dbConnection1.State <> ADODB.ObjectStateEnum.adStateClosed Then dbConnection1.Close()
        If Not dbConnection2 Is Nothing AndAlso dbConnection2.State <> ADODB.ObjectStateEnum.adStateClosed Then dbConnection2.Close()
        ' DBCheckCommunicated runs after cleanup. When DBConnected is False afterwards, the form
        ' disposes itself and returns without a message; otherwise a generic error message is
        ' shown.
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
    ''' Highlights the transaction-number label with the shared BoldLevel0fFont and white text,
    ''' whatever EditMode is.
    ''' </summary>
    Private Sub TransNo_Txt_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransNo_Txt.GotFocus
        On Error Resume Next
        Dim NewFont As Font
        NewFont = BoldLevel0fFont
        TransNo_Lbl.BackColor = Color.FromArgb(242, 180, 9)
        TransNo_Lbl.Font = NewFont
        TransNo_Lbl.ForeColor = Color.White

    End Sub

    ''' <summary>
    ''' Handles TransNo_Txt. Enter with non-empty text converts the text with Val, which reads the
    ''' leading number ("12ab" gives 12, "ab" gives 0), stores it in TransNo and then calls
    ''' FindEntry, which reads TransNo. F2 clicks FindTrans_Btm instead.
    ''' </summary>
    Private Sub TransID_Txt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TransNo_Txt.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                If TransNo_Txt.Text <> "" Then
                    TransNo = Val(TransNo_Txt.Text)
                    FindEntry()
                End If
            ElseIf e.KeyCode = Keys.F2 Then
                FindTrans_Btm.PerformClick()
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub txtEdit_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEdit.KeyDown
        On Error Resume Next
        If DG_Entry.CurrentCell.ColumnIndex = 0 Or DG_Entry.CurrentCell.ColumnIndex = 1 Then
            If e.KeyCode = Keys.Enter Then

            End If
        End If

    End Sub

    ''' <summary>
    ''' Reloads the entry for whatever TransNo currently holds, without reading TransNo_Txt.
    ''' </summary>
    Private Sub ViewTrans_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        FindEntry()

    End Sub

    ''' <summary>
    ''' The bold label font is built as a new Font on each focus.
    ''' </summary>
    Private Sub Customer_Cbx_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Customer_Cbx.GotFocus
        On Error Resume Next
        Dim NewFont As Font
        NewFont = New Font("Level0f", 8.25!, FontStyle.Bold)
        Customer_Lbl.BackColor = Color.FromArgb(242, 180, 9)
        Customer_Lbl.Font = NewFont
        Customer_Lbl.ForeColor = Color.White

    End Sub

    ''' <summary>
    ''' F2 in the customer combo clicks FindCustomer_Btm.
    ''' </summary>
    Private Sub Customer_Cbx_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Customer_Cbx.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.F2 Then FindCustomer_Btm.PerformClick()
    End Sub

    ''' <summary>
    ''' Restores the label, then repeats the SelectedIndexChanged logic so text typed without
    ''' picking a list item still refreshes the customer details.
    ''' </summary>
    Private Sub Customer_Cbx_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Customer_Cbx.LostFocus
        On Error Resume Next
        Dim NewFont As Font
        NewFont = New Font("Level0f", 8.25!, FontStyle.Regular)
        Customer_Lbl.BackColor = System.Drawing.Color.Transparent
        Customer_Lbl.Font = NewFont
        Customer_Lbl.ForeColor = System.Drawing.Color.Black

        ' In edit mode, a customer change disables Save and enables Validate.
        If EditMode = True Then
            Save_Btm.Enabled = False
            Validate_Btm.Enabled = True
        End If

        ' Non-empty text fetches details through GetCustomersInfo; empty text clears the detail
        ' labels and CustomerID_Txt instead.
        If Customer_Cbx.Text <> "" Then
            GetCustomersInfo()
        Else
            CustomerName_Lbl.Text = ""
            CustomerStreetNo_Lbl.Text = ""
            CustomerCity_Lbl.Text = ""
            CustomerZipCode_Lbl.Text = ""
            CustomerPhoneNo_Lbl.Text = ""
            CustomerID_Txt.Text = ""

        End If

    End Sub

    ''' <summary>
    ''' Same logic as the LostFocus handler, run when a list item is picked.
    ''' </summary>
    Private Sub Customer_Cbx_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Customer_Cbx.SelectedIndexChanged
        On Error Resume Next
        If EditMode = True Then
            Save_Btm.Enabled = False
            Validate_Btm.Enabled = True
        End If

        If Customer_Cbx.Text <> "" Then
            GetCustomersInfo()
        Else
            CustomerName_Lbl.Text = ""
            CustomerStreetNo_Lbl.Text = ""
            CustomerCity_Lbl.Text = ""
            CustomerZipCode_Lbl.Text = ""
            CustomerPhoneNo_Lbl.Text = ""
            CustomerID_Txt.Text = ""

        End If
    End Sub

    ''' <summary>
    ''' Highlights the sales-account label; unlike the customer combo, leaving this combo triggers
    ''' no lookup.
    ''' </summary>
    Private Sub SalesAcc_Cbx_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalesAcc_Cbx.GotFocus

        On Error Resume Next
        Dim NewFont As Font
        NewFont = New Font("Level0f", 8.25!, FontStyle.Bold)
        SalesAcc_Lbl.BackColor = Color.FromArgb(242, 180, 9)
        SalesAcc_Lbl.Font = NewFont
        SalesAcc_Lbl.ForeColor = Color.White

    End Sub
    Private Sub SalesAcc_Cbx_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalesAcc_Cbx.LostFocus

        On Error Resume Next
        Dim NewFont As Font
        NewFont = New Font("Level0f", 8.25!, FontStyle.Regular)
        SalesAcc_Lbl.BackColor = System.Drawing.Color.Transparent
        SalesAcc_Lbl.Font = NewFont
        SalesAcc_Lbl.ForeColor = System.Drawing.Color.Black

    End Sub
    ''' <summary>
    ''' One handler serves four text boxes, told apart by the sender's Name. The label is
    ''' highlighted only in edit mode, so in view mode focusing these boxes changes nothing.
    ''' </summary>
    Private Sub Job_Txt_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CustomerID_Txt.GotFocus, MemoNo_Txt.GotFocus, TransDesc_Txt.GotFocus, Job_Txt.GotFocus

        On Error Resume Next
        Dim temp As Control

        temp = CType(sender, Control)
        Dim NewFont As Font
        NewFont = New Font("Level0f", 8.25!, FontStyle.Bold)

        If EditMode = True Then
            If temp.Name = "TransDesc_Txt" Then
                TransDesc_Lbl.BackColor = Color.FromArgb(242, 180, 9)
                TransDesc_Lbl.Font = NewFont
                TransDesc_Lbl.ForeColor = Color.White

            ElseIf temp.Name = "MemoNo_Txt" Then
                MemoNo_Lbl.BackColor = Color.FromArgb(242, 180, 9)
                MemoNo_Lbl.Font = NewFont
                MemoNo_Lbl.ForeColor = Color.White

            ElseIf temp.Name = "CustomerID_Txt" Then
                CustomerID_Lbl.BackColor = Color.FromArgb(242, 180, 9)
                CustomerID_Lbl.Font = NewFont
                CustomerID_Lbl.ForeColor = Color.White
            ElseIf temp.Name = "Job_Txt" Then
                Job_Lbl.BackColor = Color.FromArgb(242, 180, 9)
                Job_Lbl.Font = NewFont
                Job_Lbl.ForeColor = Color.White

            End If
        End If
    End Sub
    ''' <summary>
    ''' In edit mode, the currency text set by FindEntry is replaced with FormatNumber of MemoTax,
    ''' which has no currency symbol, and then fully selected. For a MemoTax of 15 the user edits 15
    ''' with regional decimals, and the first key typed replaces it. Outside edit mode the box keeps
    ''' its currency text.
    ''' </summary>
    Private Sub Tax_Txt_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Tax_Txt.GotFocus
        On Error Resume Next
        If EditMode = True Then
            Dim NewFont As Font
            NewFont = New Font("Level0f", 8.25!, FontStyle.Bold)
            Tax_Lbl.BackColor = Color.FromArgb(242, 180, 9)
            Tax_Lbl.Font = NewFont
            Tax_Lbl.ForeColor = Color.White
            Tax_Txt.Text = FormatNumber(MemoTax, -1, TriState.True, TriState.True, TriState.True)
            Tax_Txt.HideSelection = False
            Tax_Txt.SelectionStart = 0
            Tax_Txt.SelectionLength = Tax_Txt.TextLength
            Tax_Txt.Select()

        End If
    End Sub
    ''' <summary>
    ''' Accepts digits, '-', a single '.', Backspace, Enter and Escape, and drops every other key. A
    ''' '.' is rejected when the text keeps one outside the selection. A '0' is rejected when the
    ''' resulting text would start with '00'.
    ''' </summary>
    Private Sub Tax_Txt_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Tax_Txt.KeyPress
        On Error Resume Next

        If Char.IsDigit(e.KeyChar) = False Then
            If e.KeyChar = "-" Then
                e.Handled = False
            ElseIf e.KeyChar = "." Then
                If Tax_Txt.Text.Contains(".") AndAlso Not Tax_Txt.SelectedText.Contains(".") Then
                    e.Handled = True
                Else
                    e.Handled = False
                End If
            Else
                If e.KeyChar = ChrW(Keys.Back) Or e.KeyChar = ChrW(Keys.Enter) Then
                    e.Handled = False
                ElseIf e.KeyChar = ChrW(Keys.Escape) Then
                    e.Handled = False
                Else
                    e.Handled = True
                End If
            End If
        Else
            If e.KeyChar = "0" Then
                ' The resulting text is simulated by removing the selection and inserting '0' at
                ' the caret. With "" typing 0 gives "0" and is accepted, a second 0 gives "00" and
                ' is dropped, while 0 typed before "5" gives "05" and is accepted.
                If Tax_Txt.Text.Remove(Tax_Txt.SelectionStart, Tax_Txt.SelectionLength).Insert(Tax_Txt.SelectionStart, "0").StartsWith("00") Then
                    e.Handled = True
                End If
            Else
                e.Handled = False
            End If
        End If


    End Sub

    ''' <summary>
    ''' Accepts only digits plus Backspace, Enter and Escape; any other typed character is dropped
    ''' by setting Handled.
    ''' </summary>
    Private Sub MemoNo_Txt_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MemoNo_Txt.KeyPress
        On Error Resume Next

        If Char.IsDigit(e.KeyChar) = False Then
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

    ''' <summary>
    ''' Reverses the GotFocus highlighting for the same four boxes, again only in edit mode and
    ''' matched on the sender's Name. Job_Lbl gets a CadetBlue background and keeps its current fore
    ''' colour.
    ''' </summary>
    Private Sub Job_Txt_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CustomerID_Txt.LostFocus, MemoNo_Txt.LostFocus, TransDesc_Txt.LostFocus, Job_Txt.LostFocus
        On Error Resume Next
        Dim temp As Control

        temp = CType(sender, Control)
        Dim NewFont As Font
        NewFont = New Font("Level0f", 8.25!, FontStyle.Regular)

        If EditMode = True Then
            If temp.Name = "TransDesc_Txt" Then
                TransDesc_Lbl.BackColor = System.Drawing.Color.Transparent
                TransDesc_Lbl.Font = NewFont
                TransDesc_Lbl.ForeColor = System.Drawing.Color.Black

            ElseIf temp.Name = "TransID_Txt" Then
                TransNo_Lbl.BackColor = System.Drawing.Color.Transparent
                TransNo_Lbl.Font = NewFont
                TransNo_Lbl.ForeColor = System.Drawing.Color.Black

            ElseIf temp.Name = "MemoNo_Txt" Then
                MemoNo_Lbl.BackColor = System.Drawing.Color.Transparent
                MemoNo_Lbl.Font = NewFont
                MemoNo_Lbl.ForeColor = System.Drawing.Color.Black

            ElseIf temp.Name = "CustomerID_Txt" Then
                CustomerID_Lbl.BackColor = System.Drawing.Color.Transparent
                CustomerID_Lbl.Font = NewFont
                CustomerID_Lbl.ForeColor = System.Drawing.Color.Black
            ElseIf temp.Name = "Tax_Txt" Then
                Tax_Lbl.BackColor = System.Drawing.Color.Transparent
                Tax_Lbl.Font = NewFont
                Tax_Lbl.ForeColor = System.Drawing.Color.Black

            ElseIf temp.Name = "TransNo_Txt" Then
                TransNo_Lbl.BackColor = System.Drawing.Color.Transparent
                TransNo_Lbl.Font = NewFont
                TransNo_Lbl.ForeColor = System.Drawing.Color.Black
            ElseIf temp.Name = "Job_Txt" Then
                Job_Lbl.BackColor = System.Drawing.Color.CadetBlue
                Job_Lbl.Font = NewFont


            End If
        End If
    End Sub

    ''' <summary>
    ''' Restores either date label to the regular font and black text when its date picker loses
    ''' focus, regardless of edit mode.
    ''' </summary>
    Private Sub Date_Dtp_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MemoDate_Dtp.LostFocus, TransDate_Dtp.LostFocus
        On Error Resume Next
        Dim newFont As Font
        Dim temp As Control

        newFont = New Font("Level0f", 8.25!, FontStyle.Regular)
        temp = CType(sender, Control)

        If temp.Name = "TransDate_Dtp" Then
            TransDate_Lbl.BackColor = System.Drawing.Color.Transparent
            TransDate_Lbl.Font = newFont
            TransDate_Lbl.ForeColor = System.Drawing.Color.Black

        ElseIf temp.Name = "MemoDate_Dtp" Then
            memoDate_Lbl.BackColor = System.Drawing.Color.Transparent
            memoDate_Lbl.Font = newFont
            memoDate_Lbl.ForeColor = System.Drawing.Color.Black

        End If

    End Sub
End Class
