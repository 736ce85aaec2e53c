' Handles the journal entry grid on this form, then saves the entries and returns the form to
' browse mode. While EditMode is on, each finished cell edit resets the header styling, looks up
' the typed account name or account id in the COA table, fills in the other of the two, updates
' the Clear Grid button and recalculates totals. The KeyPress filter limits what can be typed in
' the Amount and id columns. Save writes every complete grid row to GL and one header row to
' Transactions inside a single ADODB transaction, then updates balances. Afterwards SavedDone
' makes the grid read-only, turns off EditMode and calls FindEntry. TotalAmounts drives the total
' labels and their colour.
Partial Public Class JE_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because of On Error Resume Next, a failing statement is skipped and the handler carries on
    ''' with the next one, so one bad conversion or lookup does not stop the header, button and
    ''' total updates below.
    ''' </summary>
    Private Sub DG_Entry_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DG_Entry.CellEndEdit
        On Error Resume Next
        ' Everything here depends on EditMode; in browse mode the handler does nothing, including
        ' the lookup and Calculate.
        If EditMode Then
            ' Make sure column is a COA Account column and remove error background depicting user error attempt (red color)

            If (DG_Entry.CurrentCell.ColumnIndex = 0 And Not DG_Entry.Columns(0).ReadOnly) Then
                ' Each branch puts the normal header colours back only on the column the current
                ' cell is in, and only when that column is editable.
                Account.HeaderCell.Style.BackColor = Color.CadetBlue
                Account.HeaderCell.Style.ForeColor = Color.White
            ElseIf (DG_Entry.CurrentCell.ColumnIndex = 1 And Not DG_Entry.Columns(1).ReadOnly) Then
                AccID.HeaderCell.Style.BackColor = Color.CadetBlue
                AccID.HeaderCell.Style.ForeColor = Color.White
            ElseIf (DG_Entry.CurrentCell.ColumnIndex = 2 And Not DG_Entry.Columns(2).ReadOnly) Then
                DrCR.HeaderCell.Style.BackColor = Color.CadetBlue
                DrCR.HeaderCell.Style.ForeColor = Color.White
            ElseIf (DG_Entry.CurrentCell.ColumnIndex = 3 And Not DG_Entry.Columns(3).ReadOnly) Then
                Amount.HeaderCell.Style.BackColor = Color.CadetBlue
                Amount.HeaderCell.Style.ForeColor = Color.White
                'Accounting format value in Gridview.cell "Amount"
                If IsNumeric(DG_Entry(3, e.RowIndex).Value) Then
                    ' Passing the cell value through a Decimal replaces typed text with a number,
                    ' e.g. "1200.5" becomes 1200.5, so the column's numeric format can apply; this
                    ' also undoes the string that CellEnter writes into the Amount cell.
                    Dim AmountCell As Decimal = DG_Entry(3, e.RowIndex).Value
                    DG_Entry(3, e.RowIndex).Value = AmountCell
                End If

                'Enable or disable Plug button "PLgDiff_Btm"
                If DG_Entry.Item(2, DG_Entry.CurrentCell.RowIndex).Value <> "" Then
                    ' An empty or Nothing Dr/Cr cell compares equal to "", so the Plug button
                    ' stays off until the row has a side chosen.
                    PLugDiff_Btm.Enabled = True
                Else
                    PLugDiff_Btm.Enabled = False
                End If

            ElseIf (DG_Entry.CurrentCell.ColumnIndex = 4 And Not DG_Entry.Columns(4).ReadOnly) Then
                Desc.HeaderCell.Style.BackColor = Color.CadetBlue
                Desc.HeaderCell.Style.ForeColor = Color.White
            End If

            ' Remove accounts validation column name after tab move to non-COA account column
            Dim Newfont As New Font("Level0f", 8.25, FontStyle.Regular)

            ' All five headers get the regular font on every edit, whichever column was edited.
            Account.HeaderCell.Style.Font = Newfont
            AccID.HeaderCell.Style.Font = Newfont
            DrCR.HeaderCell.Style.Font = Newfont
            Amount.HeaderCell.Style.Font = Newfont
            Desc.HeaderCell.Style.Font = Newfont

            ' Enable Clear Grid button if any data filled in Data grid
            Dim Conn As ADODB.Connection = New ADODB.Connection
            Dim RS As ADODB.Recordset = New ADODB.Recordset
            Dim strSQL As String

            ' The button starts disabled and is turned on by the first filled cell the scan finds.
            ClearGrid_Btm.Enabled = False

            Dim i, J As Integer

            ' Every cell is checked. Text columns 0, 2 and 4 count when not "", and columns 1 and
            ' 3 count when not 0, so a row holding only an Amount of 50 is enough to enable Clear
            ' Grid. DBNull and Nothing values never count.
            For i = DG_Entry.RowCount - 1 To 0 Step -1
                For J = 0 To DG_Entry.ColumnCount - 1
                    If DG_Entry(J, i).Value IsNot DBNull.Value Then

                        If J = 0 Or J = 2 Or J = 4 Then

                            If DG_Entry(J, i).Value <> "" Then
                                ClearGrid_Btm.Enabled = True
                            End If
                        Else

                            If DG_Entry(J, i).Value <> 0 Then
                                ClearGrid_Btm.Enabled = True
                            End If
                        End If
                    End If
                Next
            Next

            ' Populate blank corresponding field, AccID or Account Name based on validated Account
            ' On Mono the edited cell of the new row reads Nothing until the row is committed, after
            ' this event, so the lookup runs again then (sender Nothing), on the cell edited.
            If sender IsNot Nothing AndAlso DG_Entry.Rows(e.RowIndex).IsNewRow Then DG_Entry.BeginInvoke(New DataGridViewCellEventHandler(AddressOf DG_Entry_CellEndEdit), Nothing, e) : Exit Sub
            ' Only the account name (column 0) and account id (column 1) trigger a lookup. Each
            ' opens its own connection, queries COA limited to type 'Account' and copies the
            ' matching value into the other column.
            If e.ColumnIndex = 0 Then
                If DG_Entry(e.ColumnIndex, e.RowIndex).Value <> "" Then

                    strSQL = "select * from COA where COA.Account ='" & ReplaceApost(DG_Entry(e.ColumnIndex, e.RowIndex).Value) & "' and COA.type = 'Account'"

                    Conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
                    Conn.Open()

                    ' The static cursor gives a real RecordCount, which the branches below rely on
                    ' to tell a match from no match.
                    RS.Open(strSQL, Conn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic) ' open recordset in edit mode
                    If RS.State <> ADODB.ObjectStateEnum.adStateOpen Then
                        ' The lookup did not run, so the row is left as it was.
                    ElseIf RS.RecordCount = 0 Then
                        ' An unknown account is cleared and marked red. The empty cell then makes
                        ' Save skip this row, because Save needs a non-empty column 0.
                        DG_Entry(e.ColumnIndex, e.RowIndex).Style.ForeColor = Color.Red
                        DG_Entry(e.ColumnIndex, e.RowIndex).Value = Nothing
                    Else
                        ' On a match, only the first returned record's Acc_Id is copied into
                        ' column 1.
                        DG_Entry(e.ColumnIndex, e.RowIndex).Style.ForeColor = Color.Black

                        ' Get data into datagrid
                        DG_Entry(1, e.RowIndex).Value = RS.Fields("Acc_Id").Value
                    End If
                    RS.Close()
                    Conn.Close()

                Else
                    ' Blanking the account name clears the rest of the row, so no partial entry is
                    ' left that Save could pick up.
                    DG_Entry(1, e.RowIndex).Value = Nothing
                    DG_Entry(2, e.RowIndex).Value = Nothing
                    DG_Entry(3, e.RowIndex).Value = Nothing
                    DG_Entry(4, e.RowIndex).Value = Nothing
                End If

            ElseIf e.ColumnIndex = 1 Then
                ' An empty id reads as Nothing, and both Nothing and "0" compare equal to 0, so
                ' either one clears the row instead of looking it up.
                If DG_Entry(e.ColumnIndex, e.RowIndex).Value <> 0 Then

                    ' Appending "" turns a Nothing value into an empty string before the
                    ' apostrophes are doubled; the id is then compared as quoted text.
                    strSQL = "select * from COA where COA.Acc_ID ='" & Replace(DG_Entry(e.ColumnIndex, e.RowIndex).Value & "", "'", "''") & "' and COA.type = 'Account'"

                    Conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
                    Conn.Open()

                    RS.Open(strSQL, Conn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic) ' open recordset in edit mode
                    If RS.State <> ADODB.ObjectStateEnum.adStateOpen Then
                        ' The lookup did not run, so the row is left as it was.
                    ElseIf RS.RecordCount = 0 Then
                        DG_Entry(e.ColumnIndex, e.RowIndex).Style.ForeColor = Color.Red
                        DG_Entry(e.ColumnIndex, e.RowIndex).Value = Nothing
                    Else
                        ' A match copies the account name into column 0 from the first returned
                        ' record.
                        DG_Entry(e.ColumnIndex, e.RowIndex).Style.ForeColor = Color.Black

                        ' Get data into datagrid
                        DG_Entry(0, e.RowIndex).Value = RS.Fields("Account").Value
                    End If
                    RS.Close()
                    Conn.Close()

                Else
                    DG_Entry(0, e.RowIndex).Value = Nothing
                    DG_Entry(2, e.RowIndex).Value = Nothing
                    DG_Entry(3, e.RowIndex).Value = Nothing
                    DG_Entry(4, e.RowIndex).Value = Nothing
                End If

            End If

            ' Tab may have moved on into a cell written here and opened its editor with the old value.
            If sender Is Nothing Then DG_Entry.RefreshEdit()
            ' Calculate Column totals
            Calculate()

        End If

    End Sub

    ''' <summary>
    ''' When the credit total is shown, the check label displays TotalAmounts as currency: -1 means
    ''' the locale's default decimals, and the TriState arguments ask for a leading zero,
    ''' parentheses for negatives and digit grouping, so -25 appears as (25.00) with the currency
    ''' symbol.
    ''' </summary>
    Private Sub TotalCr_Lbl_TextChanged(sender As Object, e As EventArgs) Handles TotalCr_Lbl.TextChanged
        ' Format currency
        On Error Resume Next
        If TotalCr_Lbl.Text <> "" Then
            TotalCheck_Lbl.Text = FormatCurrency(TotalAmounts, -1, TriState.True, TriState.True, TriState.True)
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the credit handler, so a change to either total refreshes the difference label.
    ''' </summary>
    Private Sub TotalDr_Lbl_TextChanged(sender As Object, e As EventArgs) Handles TotalDr_Lbl.TextChanged
        ' Format currency
        On Error Resume Next
        If TotalDr_Lbl.Text <> "" Then
            TotalCheck_Lbl.Text = FormatCurrency(TotalAmounts, -1, TriState.True, TriState.True, TriState.True)
        End If

    End Sub

    ''' <summary>
    ''' Fired by the two handlers above: red while debits and credits differ, green when the
    ''' difference is exactly zero.
    ''' </summary>
    Private Sub TotalCheck_Lbl_TextChanged(sender As Object, e As EventArgs) Handles TotalCheck_Lbl.TextChanged

        ' Color depending if total Debit or Credit != 0
        On Error Resume Next
        If CDbl(TotalAmounts) <> 0 Then
            TotalCheck_Lbl.ForeColor = Color.Red
        Else
            TotalCheck_Lbl.ForeColor = Color.Green
        End If

    End Sub

    ''' <summary>
    ''' Chooses which helper buttons can be used for the cell just entered. Account picking works on
    ''' columns 0 and 1, the Plug button on column 3 once Dr/Cr is set, and both are off elsewhere.
    ''' </summary>
    Private Sub DG_Entry_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DG_Entry.CellEnter
        On Error Resume Next
        If EditMode Then

            If Not DG_Entry.ReadOnly Then
                ' Enable or disable SelectAcc button
                If e.ColumnIndex = 0 Then
                    SelectAcc_Btm.Enabled = True
                ElseIf e.ColumnIndex = 1 Then
                    SelectAcc_Btm.Enabled = True
                ElseIf e.ColumnIndex = 3 Then
                    SelectAcc_Btm.Enabled = False
                    'Enable or disable Plug button "PLgDiff_Btm"
                    If DG_Entry.Item(2, DG_Entry.CurrentCell.RowIndex).Value <> "" Then
                        PLugDiff_Btm.Enabled = True
                    Else
                        PLugDiff_Btm.Enabled = False
                    End If
                Else
                    SelectAcc_Btm.Enabled = False
                    PLugDiff_Btm.Enabled = False
                End If

                ' The shared flag is reset on every cell entry while the grid is editable.
                FromAccSelection = False

            End If
        End If

        ' Runs outside EditMode too. A non-empty Amount is rewritten as grouped text, e.g. 1234.5
        ' becomes 1,234.50 in an en-US locale, and CellEndEdit later turns it back into a number.
        If DG_Entry.CurrentCell.ColumnIndex = 3 Then
            If Len(DG_Entry(3, DG_Entry.CurrentCell.RowIndex).Value) > 0 Then
                DG_Entry.CurrentCell.Value = FormatNumber(DG_Entry.CurrentCell.Value, -1, TriState.True, TriState.True, TriState.True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Any value change turns the current cell's text black again, which undoes the red set by a
    ''' failed lookup.
    ''' </summary>
    Private Sub DG_Entry_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DG_Entry.CellValueChanged
        On Error Resume Next
        If DG_Entry.CurrentCell IsNot Nothing Then DG_Entry.CurrentCell.Style.ForeColor = Color.Black

        ' Enable Validate button and disable Save button after cell change if edit mode
        If EditMode Then
            ' In EditMode, changing a value requires validating again before Save is possible.
            Validate_Btm.Enabled = True
            Save_Btm.Enabled = False
        End If

        ' Move focus to Amount cell when Dr or Cr is selected
        If DG_Entry.CurrentCell IsNot Nothing And e.ColumnIndex = 2 And Not DG_Entry.IsCurrentCellInEditMode Then
            ' Once a Dr/Cr choice is committed and the grid is no longer editing, focus jumps to
            ' that row's Amount cell and editing starts with its text selected.
            DG_Entry(3, e.RowIndex).Selected = True
            DG_Entry.CurrentCell = DG_Entry(3, e.RowIndex)
            DG_Entry.BeginEdit(True)
        End If

    End Sub

    Private Sub DG_Entry_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles DG_Entry.EditingControlShowing
        On Error Resume Next
        If TypeOf e.Control Is DataGridViewComboBoxEditingControl Then
            ' DropDown style lets the user type into combo cells, with suggestions drawn from the
            ' list items.
            DirectCast(e.Control, ComboBox).DropDownStyle = ComboBoxStyle.DropDown
            DirectCast(e.Control, ComboBox).AutoCompleteSource = AutoCompleteSource.ListItems
            DirectCast(e.Control, ComboBox).AutoCompleteMode = AutoCompleteMode.Suggest
        End If

        ' The text box editor can be reused from cell to cell, so removing the handler before
        ' adding it keeps it attached only once and stops keys from being filtered twice.
        If DG_Entry.CurrentCell.ColumnIndex = 3 Then ' assuming fourth column

            Dim txt As TextBox = DirectCast(e.Control, TextBox)
            RemoveHandler txt.KeyPress, New KeyPressEventHandler(AddressOf txtEdit_KeyPress)
            AddHandler txt.KeyPress, New KeyPressEventHandler(AddressOf txtEdit_KeyPress)

        End If
    End Sub

    ''' <summary>
    ''' Setting e.Handled to True throws the key away. Column 3 accepts digits, one ".", Backspace,
    ''' Enter and Escape; column 1 accepts the same keys except ".".
    ''' </summary>
    Private Sub txtEdit_KeyPress(sender As Object, e As KeyPressEventArgs)
        On Error Resume Next
        If DG_Entry.CurrentCell.ColumnIndex = 3 Then
            If (Not Char.IsDigit(e.KeyChar)) Then

                ' Testing for decimal point and make sure only one decimal point can be entered
                If e.KeyChar = "." Then
                    ' InStr returns the position of an existing dot, and any non-zero position
                    ' counts as True, so a second "." is refused.
                    If InStr(DG_Entry.EditingControl.Text, ".", CompareMethod.Text) Then
                        e.Handled = True
                    Else
                        e.Handled = False
                    End If
                Else
                    If e.KeyChar = ControlChars.Back Or e.KeyChar = ControlChars.Cr Then
                        ' Back and enter allowed!
                        e.Handled = False

                    ElseIf e.KeyChar = ChrW(27) Then
                        ' Escape allowed!
                        e.Handled = False
                    Else
                        ' Do not allow any other character!
                        e.Handled = True
                    End If
                End If

            Else
                ' A "0" is refused only when the text is exactly "0", so "00" cannot be typed but
                ' "10" and "0.5" can.
                If e.KeyChar = "0" Then
                    If DG_Entry.EditingControl.Text = "0" Then
                        e.Handled = True
                    End If
                Else
                    e.Handled = False
                End If
            End If
        ElseIf DG_Entry.CurrentCell.ColumnIndex = 1 Then
            If (Not Char.IsDigit(e.KeyChar)) Then
                If e.KeyChar = ControlChars.Back Or e.KeyChar = ControlChars.Cr Then
                    ' Back and enter allowed!
                    e.Handled = False

                ElseIf e.KeyChar = ChrW(27) Then
                    ' Escape allowed!
                    e.Handled = False
                Else
                    ' Do not allow any other character!
                    e.Handled = True
                End If
            Else
                ' Same single-zero rule for account ids: "0" is kept and "00" is blocked.
                If e.KeyChar = "0" Then
                    If DG_Entry.EditingControl.Text = "0" Then
                        e.Handled = True
                    End If
                Else
                    e.Handled = False
                End If


            End If

        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the fiscal year list from FYs, or shows a single placeholder item when fiscal years
    ''' have not been set up.
    ''' </summary>
    Public Sub PopulateFiscalYear()
        On Error Resume Next
        FiscalYear_Cbx.Items.Clear()
        If FYSet Then
            ' Populate FiscalYear combobox
            For i As Integer = 0 To FYs.Count - 1
                FiscalYear_Cbx.Items.Add(FYs.Item(i))
                ' This runs on every pass, so by the last pass all items exist, the combo shows
                ' CurrentFY and FiscalYear follows the combo text.
                If CurrentFY <> "" Then
                    FiscalYear_Cbx.Text = CurrentFY
                    FiscalYear = FiscalYear_Cbx.Text
                End If
            Next


            If FiscalYear_Cbx.Text = "" Then
                ' With no current year, the last entry in FYs is selected, e.g. index 2 for three
                ' years. An empty FYs gives index -1, which leaves nothing selected.
                FiscalYear_Cbx.SelectedIndex = FYs.Count - 1
            End If


        Else
            FiscalYear_Cbx.Items.Add("...Setup...")
        End If

    End Sub

    Public Sub Save()

        ' Any error jumps to label 1, which rolls back whatever was written in the open
        ' transaction.
        On Error GoTo 1

        ' Declare variables
        Dim Conn As ADODB.Connection = New ADODB.Connection
        Dim CMD As ADODB.Command = New ADODB.Command
        Dim RST As ADODB.Recordset = New ADODB.Recordset
        Dim strSQL As String
        Dim J As Integer
        Dim Dr As Decimal
        Dim Cr As Decimal

        ' A fresh number is fetched for this fiscal year and type, and the id joins the three with
        ' dashes, e.g. year FY1, type JE and number 7 give "FY1-JE-7".
        TransNo = GetNewTransNo(FiscalYear, TransType)
        TransID = FiscalYear & "-" & TransType & "-" & TransNo
        TransMonth = FYMthsNoToIndex(Month(TransDate_Dtp.Value))

        ' Open connection
        Conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
        Conn.Open()
        ' GL lines and the Transactions header are written in one transaction, so they are
        ' committed or rolled back together.
        Conn.BeginTrans()
        ' define command connection
        CMD.ActiveConnection = Conn


        'Open recordset in edit mode of GL with actual TransID
        strSQL = "select * from GL where GL.Trans_ID ='" & Replace(TransID, "'", "''") & "'"
        ' The query on the new id is used as an updatable static recordset for AddNew.
        RST.Open(strSQL, Conn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic) ' open recordset in edit mode

        ' A row is written only when account, id, Dr/Cr and a non-zero amount are all present; the
        ' line description is optional.
        For J = 0 To DG_Entry.RowCount - 1
            ' Nothing is 0 for a Decimal, so both sides reset on each row and only one of them
            ' takes the amount, e.g. Cr 40 is stored as Debit 0 and Credit 40.
            Dr = Nothing
            Cr = Nothing
            If DG_Entry(0, J).Value <> "" And DG_Entry(1, J).Value <> 0 And DG_Entry(2, J).Value <> "" And DG_Entry(3, J).Value <> 0 Then

                ' add a record
                RST.AddNew()
                RST.Fields("Acc_ID").Value = DG_Entry.Rows(J).Cells(1).Value
                RST.Fields("Trans_Type").Value = TransType
                RST.Fields("Trans_ID").Value = TransID
                RST.Fields("Description").Value = TransDesc_Txt.Text
                RST.Fields("Trans_Date").Value = TransDate_Dtp.Value
                RST.Fields("Fiscal_Year").Value = FiscalYear
                RST.Fields("TransMonth").Value = TransMonth
                ' Any value other than "Dr" is posted as a credit.
                If DG_Entry(2, J).Value = "Dr" Then
                    Dr = DG_Entry(3, J).Value
                Else
                    Cr = DG_Entry(3, J).Value
                End If
                RST.Fields("Debit").Value = Dr
                RST.Fields("Credit").Value = Cr
                RST.Fields("Line_Desc").Value = DG_Entry(4, J).Value
                ' The grid row index is stored, so positions can have gaps where rows were
                ' skipped.
                RST.Fields("Line_Position").Value = J
                RST.Fields("DrCr").Value = DG_Entry(2, J).Value

                ' update
                RST.Update()

            End If

        Next

        RST.Close()


        'Open the recordset in edit mode of Transaction with actual TransID
        strSQL = "select * from Transactions where Transactions.Trans_ID ='" & Replace(TransID, "'", "''") & "'"
        RST.Open(strSQL, Conn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic) ' Open recordset in edit mode of Transactions

        ' The header is inserted only when no Transactions row with this id exists yet.
        If RST.RecordCount = 0 Then

            ' add a record
            RST.AddNew()
            RST.Fields("Trans_ID").Value = TransID
            RST.Fields("Trans_No").Value = TransNo
            RST.Fields("Fiscal_Year").Value = FiscalYear
            RST.Fields("Type").Value = TransType
            RST.Fields("Date_Created").Value = Now
            RST.Fields("Created_By").Value = Username
            RST.Fields("Trans_Date").Value = TransDate_Dtp.Value
            RST.Fields("Amount").Value = TransAmount
            RST.Fields("Trans_Desc").Value = TransDesc_Txt.Text
            RST.Fields("Origin").Value = Origin

            ' update
            RST.Update()

        End If

        RST.Close()

        ' The commit happens before FromGLtoBalances, so the balance update runs outside this
        ' transaction.
        If Conn.State = ADODB.ObjectStateEnum.adStateOpen Then
            Conn.CommitTrans()
            Conn.Close()
        End If

        ' Update Balances
        FromGLtoBalances(FiscalYear, TransID)

        ' Do not change the order of following instructions!!
        TransNo_Txt.Text = TransNo
        FiscalYear_Cbx.Text = FiscalYear
        SavedDone()

        ' The same text is shown in a message box and in the main form's status bar, where
        ' enabling InfoTimer starts its timer.
        MsgBox("Transaction saved successfully!", vbOKOnly, Me.Text)
        NewInfo = "Transaction saved successfully!"
        TransID_Txt.Text = TransID

        Main_Frm.Status_Lbl.Text = NewInfo
        Main_Frm.InfoTimer.Enabled = True
        InfoAll = Main_Frm.Status_Lbl.Text
        Exit Sub

1:
        ' Errors raised after the commit also land here. By then the connection is closed, so
        ' nothing is rolled back and the saved rows stay.
        If Conn.State = ADODB.ObjectStateEnum.adStateOpen Then
            Conn.RollbackTrans()
            Conn.Close()
        End If

        ' Check DB connection and get information on what error is occurring if DB connection IS communicated
        DBCheckCommunicated()

        ' DBConnected is read after DBCheckCommunicated runs. Without a connection the form
        ' disposes itself; otherwise only a generic message is shown.
        If Not DBConnected Then


            ' Close
            Dispose()
            GC.Collect()

        Else

            MsgBox("An error has occurred. Please try again later!", vbOKOnly, Me.Text)

        End If
    End Sub

    ''' <summary>
    ''' Switches the form into browse mode: EditMode off, the grid read-only with no new row,
    ''' navigation and search on, and every editing button off.
    ''' </summary>
    Public Sub SavedDone()
        On Error Resume Next
        Focus_Txt.Focus()
        EditMode = False
        TransDesc_Txt.BackColor = Color.WhiteSmoke
        TransNo_Txt.BackColor = Color.White
        TransDate_Lbl.BackColor = Color.Transparent
        TransDesc_Lbl.BackColor = Color.Transparent
        TransDate_Dtp.BackColor = Color.WhiteSmoke
        TransDate_Lbl.BackColor = Color.Transparent
        FiscalYear_Cbx.BackColor = Color.White
        TransNo_Txt.ReadOnly = False


        ' Enable all controls according to EditMode
        DG_Entry.CancelEdit() ' Before new rows go off: Mono otherwise keeps the entry row's addition pending, and New then shows no entry row.
        ' The edit is cancelled before new rows are turned off, following the note above.
        DG_Entry.AllowUserToAddRows = False
        TransNavigation_Pnl.Enabled = True
        FindTrans_Btm.Enabled = True
        TransDate_Dtp.Enabled = False
        FiscalYear_Cbx.Enabled = True
        DG_Entry.ReadOnly = True
        Cancel_Btm.Enabled = False
        New_Btm.Enabled = True
        Save_Btm.Enabled = False
        Validate_Btm.Enabled = False
        DeleteRow_Btm.Enabled = False
        ClearGrid_Btm.Enabled = False
        SelectAcc_Btm.Enabled = False
        PLugDiff_Btm.Enabled = False
        UploadFile_Btm.Enabled = False
        Upload_Btm.Enabled = False

        ' Remove grey background in GridView
        DG_Entry.BackgroundColor = Color.WhiteSmoke
        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.GridColor = Color.Silver

        ' Remove grey background in Right Grid panel
        GridCtr_Pnl.BackColor = Color.WhiteSmoke

        ' The loop variable is Object, so FlatAppearance is resolved at run time; a control
        ' without it raises an error that Resume Next skips.
        For Each row As Object In GridCtr_Pnl.Controls
            row.FlatAppearance.BorderColor = Color.Silver
        Next

        ' Disable save button
        Save_Btm.Enabled = False

        Dim Newfont As New Font("Level0f", 8.25, FontStyle.Regular)

        For Each col As DataGridViewColumn In DG_Entry.Columns
            col.HeaderCell.Style.BackColor = Color.WhiteSmoke
            col.HeaderCell.Style.ForeColor = Color.Black
            col.HeaderCell.Style.Font = Newfont
        Next

        ' Each cell gets its own background style, which takes priority over the grid's default
        ' cell style set above.
        For i As Integer = 0 To DG_Entry.ColumnCount - 1

            For J As Integer = 0 To DG_Entry.RowCount - 1

                DG_Entry(i, J).Style.BackColor = Color.WhiteSmoke

            Next
        Next
        ' Only clears the selection when there is a current cell.
        If DG_Entry.CurrentCell IsNot Nothing Then DG_Entry.ClearSelection()

        'Disable Grid and color in WhiteSmoke
        GridCtr_Pnl.Enabled = False
        GridCtr_Pnl.BackColor = Color.WhiteSmoke

        TransNo_Txt.Enabled = True
        TransNo_Txt.ReadOnly = False
        TransNo_Txt.BackColor = Color.White
        FindTrans_Btm.Enabled = True
        TransNo_Txt.Focus()
        ' The lookup runs last, after the transaction number field is enabled and focused.
        FindEntry()

    End Sub

End Class
