' Loads and edits journal entries held in a password-protected Jet database through ADODB, showing
' each entry's lines in the DG_Entry grid and keeping debit and credit totals in step with the
' grid. FindEntry reads the header row from Transactions, then the GL lines, and looks up each
' line's account name in COA before filling the grid. Calculate is the shared routine that
' rebuilds TotalDr, TotalCr, TotalAmounts and TransAmount; the plug, clear, reset, find and new
' actions all call it after changing rows. CreateNew and Edit set EditMode to True and unlock
' different controls and columns, while FindEntry sets EditMode back to False. The navigation
' buttons depend on TransNavigation setting FirstTrans, NextTrans, LastTrans or PreviousTrans,
' which is copied into TransNo before FindEntry builds TransID from FiscalYear, TransType and
' TransNo.
Imports ADODB

Partial Public Class JE_Frm
    Inherits System.Windows.Forms.Form

#Region "Grid Buttons"
    ''' <summary>
    ''' Writes the balancing difference into the current row's amount, but only when that row sits
    ''' on the side that is short. Example: the current row is Dr, and after zeroing it the totals
    ''' are Dr 100 and Cr 250, so Cr - Dr = 150 and 150 is written. If that row were Cr, Dr - Cr =
    ''' -150 and nothing is written.
    ''' </summary>
    Private Sub PLugDiff_Btm_Click(sender As Object, e As EventArgs) Handles PLugDiff_Btm.Click
        'Calculate the total diff
        On Error Resume Next
        ' Zeroing the amount here keeps the old amount of the current row out of the totals,
        ' so the plug amount replaces that value instead of being added to it.
        DG_Entry.Item(3, DG_Entry.CurrentCell.RowIndex).Value = 0 'Temp fix for not being able to type in a value in the credit/amount cell
        ' The totals must be rebuilt after zeroing the row, so the differences below are worked
        ' out without this row's own amount.
        Calculate()
        ' A TotalAmounts of zero means the entry already balances, so the row keeps the 0 written
        ' above.
        If TotalAmounts <> 0 Then
            If DG_Entry.Item(2, DG_Entry.CurrentCell.RowIndex).Value = "Dr" Then 'Determine if it is a Dr or a Cr and then add the diff depending on whether it is more a Dr or a Cr
                If (TotalCr - TotalDr) > 0 Then DG_Entry.Item(3, DG_Entry.CurrentCell.RowIndex).Value = TotalCr - TotalDr
            Else
                If DG_Entry.Item(2, DG_Entry.CurrentCell.RowIndex).Value = "Cr" Then
                    If (TotalDr - TotalCr) > 0 Then DG_Entry.Item(3, DG_Entry.CurrentCell.RowIndex).Value = TotalDr - TotalCr
                End If
            End If
        End If
        DG_Entry.CurrentCell.Selected = False 'Removing the background colour that is being praised 
        DG_Entry.ClearSelection() ' of the Plug button click

        ' Runs again so the total labels show the balanced figures that include the plug amount.
        Calculate() 'Recalculating Dr-Cr amouts
    End Sub

    ''' <summary>
    ''' Empties the grid and turns off the buttons that need rows to act on. The status text is also
    ''' copied into InfoAll.
    ''' </summary>
    Private Sub ClearGrid_Btm_Click(sender As Object, e As EventArgs) Handles ClearGrid_Btm.Click
        On Error Resume Next
        ' Any cell edit still in progress is dropped, so it cannot be committed into rows that are
        ' about to be removed.
        DG_Entry.CancelEdit()
        DG_Entry.Rows.Clear()
        ClearGrid_Btm.Enabled = False
        DeleteRow_Btm.Enabled = False
        PLugDiff_Btm.Enabled = False
        SelectAcc_Btm.Enabled = False
        NewInfo = "Grid Cleared"
        Main_Frm.InfoTimer.Enabled = True
        Main_Frm.Status_Lbl.Text = NewInfo
        InfoAll = Main_Frm.Status_Lbl.Text
        ' With no rows, every total comes back as zero and the labels show zero currency.
        Calculate()
    End Sub

    Private Sub DG_Entry_GotFocus(sender As Object, e As EventArgs) Handles DG_Entry.GotFocus
        On Error Resume Next
    End Sub

    Private Sub Close_Lbl_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        On Error Resume Next
        Main_Frm.Status_Lbl.Visible = False
    End Sub
#End Region

    ''' <summary>
    ''' Adds each row's column 3 amount to TotalDr when column 2 is "Dr", and to TotalCr in every
    ''' other case, so a row with no side set counts as a credit. Each running sum is rounded to 2
    ''' decimals. Example: rows Dr 120.50, Cr 100 and Cr 20.50 give TotalDr 120.5, TotalCr 120.5 and
    ''' TotalAmounts 0.
    ''' </summary>
    Sub Calculate()
        ' If an amount is not numeric, the addition for that row fails and is skipped, so the row
        ' adds nothing to the totals.
        On Error Resume Next
        TransAmount = 0
        TotalAmounts = 0
        TotalDr = 0
        TotalCr = 0

        For I As Integer = 0 To DG_Entry.RowCount - 1
            ' Rows with an empty account name or account ID are left out. In VB a Nothing value
            ' compares equal to "", so the grid's blank new row is also skipped.
            If DG_Entry.Item(0, I).Value <> "" And DG_Entry.Item(1, I).Value <> "" Then
                If DG_Entry.Item(2, I).Value = "Dr" Then
                    TotalDr = Math.Round(TotalDr + DG_Entry.Item(3, I).Value, 2)
                Else : TotalCr = Math.Round(TotalCr + DG_Entry.Item(3, I).Value, 2)
                End If
                ' TransAmount always follows the debit total, and TotalAmounts is positive when
                ' debits exceed credits.
                TransAmount = TotalDr
                TotalAmounts = TotalDr - TotalCr
            End If
        Next

        ' The TriState arguments turn on a leading zero, parentheses for negative values and digit
        ' grouping.
        TotalDr_Lbl.Text = FormatCurrency(TotalDr, , TriState.True, TriState.True, TriState.True)
        TotalCr_Lbl.Text = FormatCurrency(TotalCr, , TriState.True, TriState.True, TriState.True)
    End Sub

    ''' <summary>
    ''' Blanks the header fields and footer labels, sets the date to today and empties the grid.
    ''' FindEntry calls this when no transaction matches.
    ''' </summary>
    Sub Reset()
        On Error Resume Next
        TransID_Txt.Text = ""
        TransNo_Txt.Text = ""
        TransDate_Dtp.Value = Today()
        TransDesc_Txt.Text = ""
        DG_Entry.Rows.Clear()
        Origin_Lbl.Text = ""
        DateCreated_Lbl.Text = ""
        CreatedBy_Lbl.Text = ""
        LastUpdated_Lbl.Text = ""
        Calculate()
    End Sub

    ''' <summary>
    ''' Works in two steps. It first reads the header row for TransID; if none exists, it clears the
    ''' form and skips the line loading. It then reads the GL lines in Line_Position order and opens
    ''' a COA lookup for each line to get its account name. Any runtime error goes to ErrorHandler.
    ''' </summary>
    Sub FindEntry()
        On Error GoTo ErrorHandler 'Enable error handling
        ' Turning EditMode off stops txtEdit_KeyDown from enabling the account-select button while
        ' a saved entry is shown.
        EditMode = False
        Dim NewConnection1 As New Connection
        Dim NewConnection2 As New Connection
        Dim NewRecordset1 As New Recordset
        Dim NewRecordset2 As New Recordset
        Dim strSQL1, strSQL2 As String 'Var to hold the str for the SQL query

        'Check that FY is not null
        If FiscalYear_Cbx.Text = "" Then
            ' With no fiscal year, the method returns before TransID is built or any connection is
            ' opened.
            MsgBox("Please select a Fiscal Year!",, Text)
            Exit Sub
        End If
        'Set criteria
        TransID = FiscalYear & "-" & TransType & "-" & TransNo

        'Retrieve transaction details from the database for the given period's table 
        strSQL1 = "select * from Transactions where Transactions.Trans_ID ='" & Replace(TransID, "'", "''") & "' and Transactions.Type='" & Replace(TransType, "'", "''") & "'"
        ' The query doubles single quotes in TransID and TransType so they stay inside the SQL
        ' literals. The static cursor lets RecordCount return a real row count for the tests
        ' below.
        NewConnection1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<db-password>"
        NewConnection1.Open()
        NewRecordset1.Open(strSQL1, NewConnection1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        If NewRecordset1.RecordCount() > 0 Then 'If exists, then read and populate the form with the according values
            ' The old header and lines are cleared before the found entry is loaded, so no earlier
            ' values are left mixed in.
            TransID_Txt.Text = ""
            TransDesc_Txt.Text = ""
            DG_Entry.Rows.Clear()
            Delete_Btm.Enabled = True
            Edit_Btm.Enabled = True
            Copy_Btm.Enabled = True
            Reverse_Btm.Enabled = True
            NewRecordset1.MoveFirst()
            'Header
            TransDate_Dtp.Value = NewRecordset1.Fields("Trans_Date").Value
            TransID_Txt.Text = NewRecordset1.Fields("Trans_ID").Value
            FiscalYear_Cbx.Text = NewRecordset1.Fields("Fiscal_Year").Value
            TransDesc_Txt.Text = NewRecordset1.Fields("Trans_Desc").Value
            TransNo_Txt.Text = NewRecordset1.Fields("Trans_No").Value
            ' Origin, Created_By and Last_Updated may be null and are shown as empty text. The
            ' other fields are assigned directly, so a null in one of them raises an error that
            ' goes to ErrorHandler.
            If Not IsDBNull(NewRecordset1.Fields("Origin").Value) Then Origin_Lbl.Text = NewRecordset1.Fields("Origin").Value Else Origin_Lbl.Text = ""
            'Footer
            DateCreated_Lbl.Text = NewRecordset1.Fields("Date_Created").Value
            If Not IsDBNull(NewRecordset1.Fields("Created_By").Value) Then CreatedBy_Lbl.Text = NewRecordset1.Fields("Created_By").Value Else CreatedBy_Lbl.Text = ""
            If Not IsDBNull(NewRecordset1.Fields("Last_Updated").Value) Then LastUpdated_Lbl.Text = NewRecordset1.Fields("Last_Updated").Value Else LastUpdated_Lbl.Text = ""
        Else
            NewInfo = "Please enter a valid Transaction number!"
            Console.Beep()
            Main_Frm.InfoTimer.Enabled = True
            Main_Frm.Status_Lbl.Text = NewInfo
            NewRecordset1.Close()
            NewConnection1.Close()
            ' Reset has already cleared the grid and zeroed the totals, so GoTo 100 skips loading
            ' lines and goes straight to the focus handling.
            Reset()
            GoTo 100
        End If
        NewRecordset1.Close()
        NewConnection1.Close()
        PopulateAccounts()

        'Retrieve Entries
        strSQL2 = "select * from GL where GL.Trans_ID ='" & Replace(FiscalYear & "-" & TransType & "-" & TransNo_Txt.Text, "'", "''") & "' and GL.Trans_type='" & Replace(TransType, "'", "''") & "' and GL.Line_Position is not null order by GL.Line_Position"
        ' Open a connection to the database by selecting provider
        NewConnection2.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<db-password>"
        ' This query uses the transaction number read back from the header. Lines with a null
        ' Line_Position are left out, and the ordering makes the grid rows follow line order.
        NewConnection2.Open()
        NewRecordset2.Open(strSQL2, NewConnection2, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        If NewRecordset2.RecordCount() > 0 Then
            NewRecordset2.MoveFirst()

            ' A serves both as the record position and as the grid row index. This works because
            ' the grid was cleared and one row is added per record, in order.
            For A As Integer = 0 To NewRecordset2.RecordCount - 1
                ' NewConnection1 and NewRecordset1 are reused for every line, so each must be
                ' closed at the end of the loop before the next Open.
                strSQL1 = "select * from COA where COA.Acc_ID ='" & NewRecordset2.Fields("Acc_ID").Value & "'"
                NewConnection1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<db-password>"
                NewConnection1.Open()
                NewRecordset1.Open(strSQL1, NewConnection1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                ' If a line's Acc_ID has no COA row, MoveFirst on the empty recordset raises an
                ' error, which ends in ErrorHandler.
                NewRecordset1.MoveFirst()
                DG_Entry.Rows.Add()
                DG_Entry.Rows(A).Cells(0).Value = NewRecordset1.Fields("Account").Value
                DG_Entry.Rows(A).Cells(1).Value = NewRecordset2.Fields("Acc_ID").Value
                ' A nonzero Debit marks the line as Dr. Otherwise it is Cr and takes the Credit
                ' value. Example: Debit 0 and Credit 75 give Cr 75, and a line with both values at
                ' 0 shows as Cr 0.
                If NewRecordset2.Fields("Debit").Value <> 0 Then
                    DG_Entry.Rows(A).Cells(2).Value = "Dr"
                    DG_Entry.Rows(A).Cells(3).Value = NewRecordset2.Fields("Debit").Value
                Else
                    DG_Entry.Rows(A).Cells(2).Value = "Cr"
                    DG_Entry.Rows(A).Cells(3).Value = NewRecordset2.Fields("Credit").Value
                End If
                DG_Entry.Rows(A).Cells(4).Value = NewRecordset2.Fields("Line_Desc").Value
                NewRecordset1.Close()
                NewConnection1.Close()
                NewRecordset2.MoveNext()
            Next A
        End If
        NewRecordset2.Close()
        NewConnection2.Close()
        Calculate()
100:
        ' When the grid has a current cell, it scrolls to the top and highlights only the first
        ' row.
        If DG_Entry.CurrentCell IsNot Nothing Then
            DG_Entry.FirstDisplayedScrollingRowIndex = 0
            DG_Entry.ClearSelection()
            DG_Entry.Rows(0).Selected = True
        End If
        ' The transaction number is focused and selected so the next number can be typed straight
        ' over it.
        TransNo_Txt.Focus()
        TransNo_Txt.SelectAll()
        Exit Sub
ErrorHandler:
        ' The error can occur at any step, so each object's State is checked and only the open
        ' ones are closed.
        If NewRecordset1.State = ObjectStateEnum.adStateOpen Then NewRecordset1.Close()
        If NewRecordset2.State = ObjectStateEnum.adStateOpen Then NewRecordset2.Close()
        If NewConnection1.State = ObjectStateEnum.adStateOpen Then NewConnection1.Close()
        If NewConnection2.State = ObjectStateEnum.adStateOpen Then NewConnection2.Close()
        ' DBCheckCommunicated sets DBConnected. If the database is not reachable, the form is
        ' disposed; otherwise a general error message is shown.
        DBCheckCommunicated()
        If DBConnected = False Then
            Me.Dispose()
            GC.Collect()
            Exit Sub
        Else
            MsgBox("An error has occurred. Please try again later!",, Text)
        End If
    End Sub

    ''' <summary>
    ''' Opens the form for a new entry, but only once the database answers and the fiscal years are
    ''' set. It clears all fields, turns on EditMode with Origin "New", and lets the grid accept new
    ''' rows.
    ''' </summary>
    Sub CreateNew()
        On Error Resume Next
        DBCheckCommunicated()
        If DBConnected = False Then
            Me.Dispose()
            GC.Collect()
            Exit Sub
        Else
            If FYSet = False Then 'First check that Fisacal years have been set
                If MsgBox("Fiscal Years settings need to be completed first before posting any entries!" & vbNewLine & vbNewLine & "The setup will take just few seconds. Would you like to start it now?",
                          MsgBoxStyle.YesNoCancel, Text) = MsgBoxResult.Yes Then
                    ' The clicks run in this order to open the control form and step through to
                    ' the fiscal year settings. With any answer, the method still exits without
                    ' creating an entry.
                    Main_Frm.Control_Btm.PerformClick()
                    Control_Frm.Focus()
                    Control_Frm.Activate()
                    Control_Frm.InitialSetup_Btm.PerformClick()
                    Control_Frm.FiscalYear_Btm.PerformClick()
                    Control_Frm.FYSettings_Btm.PerformClick()
                End If
                Exit Sub
            End If
            PopulateAccounts()
            EditMode = True
            Origin = "New"
            ' The fiscal year selection is cleared and locked, so a new entry cannot be started
            ' from a year chosen earlier.
            FiscalYear_Cbx.SelectedItem = Nothing
            FiscalYear_Cbx.Enabled = False
            TransNo_Txt.Enabled = False
            DG_Entry.ReadOnly = False
            TransDate_Dtp.Enabled = True
            TransDesc_Txt.ReadOnly = False
            FindTrans_Btm.Enabled = False
            New_Btm.Enabled = False
            TransNavigation_Pnl.Enabled = False
            FindTrans_Btm.Enabled = False
            Validate_Btm.Enabled = True
            Cancel_Btm.Enabled = True
            DeleteRow_Btm.Enabled = False
            Edit_Btm.Enabled = False
            Copy_Btm.Enabled = False
            Reverse_Btm.Enabled = False
            UploadFile_Btm.Enabled = True
            Upload_Btm.Enabled = True
            GridCtr_Pnl.Enabled = True
            TransNo_Txt.BackColor = Color.WhiteSmoke
            TransDesc_Txt.BackColor = Color.White
            TransDate_Dtp.Focus()
            Account.HeaderCell.Style.BackColor = Color.CadetBlue
            Account.HeaderCell.Style.ForeColor = Color.White
            AccID.HeaderCell.Style.BackColor = Color.CadetBlue
            AccID.HeaderCell.Style.ForeColor = Color.White
            DrCR.HeaderCell.Style.BackColor = Color.CadetBlue
            DrCR.HeaderCell.Style.ForeColor = Color.White
            Amount.HeaderCell.Style.BackColor = Color.CadetBlue
            Amount.HeaderCell.Style.ForeColor = Color.White
            Desc.HeaderCell.Style.BackColor = Color.CadetBlue
            Desc.HeaderCell.Style.ForeColor = Color.White
            DG_Entry.GridColor = Color.DodgerBlue
            DG_Entry.BackgroundColor = Color.White
            DG_Entry.DefaultCellStyle.BackColor = Color.White
            DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.White
            ' New entries may add lines. Edit sets this to False, so existing entries can only
            ' change amounts and descriptions.
            DG_Entry.AllowUserToAddRows = True
            AccID.ReadOnly = False : Account.ReadOnly = False : DrCR.ReadOnly = False ' Edit locks them; Mono keeps a column's lock when the grid is unlocked.
            GridCtr_Pnl.BackColor = Color.LightGray
            ' Each control is accessed late-bound, so a control with no FlatAppearance raises an
            ' error that Resume Next skips.
            For Each Ctrl As Object In GridCtr_Pnl.Controls
                Ctrl.FlatAppearance.BorderColor = Color.SkyBlue
            Next Ctrl
            Dim newFont As New System.Drawing.Font("Level0f", 8.25!, System.Drawing.FontStyle.Regular)
            Account.HeaderCell.Style.Font = newFont
            AccID.HeaderCell.Style.Font = newFont
            DrCR.HeaderCell.Style.Font = newFont
            Amount.HeaderCell.Style.Font = newFont
            Desc.HeaderCell.Style.Font = newFont
            TransID_Txt.Text = ""
            TransDesc_Txt.Text = ""
            DG_Entry.Rows.Clear()
            TransNo_Txt.Text = ""
            TransDate_Dtp.Value = Today()
            Origin_Lbl.Text = ""
            DateCreated_Lbl.Text = ""
            CreatedBy_Lbl.Text = ""
            LastUpdated_Lbl.Text = ""
            ' Rebuilds the totals from the now empty grid, so both labels show zero.
            Calculate()
            NewInfo = "Please click on the Validate button after you are done entering all details"
            Main_Frm.Status_Lbl.Text = NewInfo
        End If
    End Sub

    ''' <summary>
    ''' Puts a loaded entry into edit mode. The account, account ID and side columns and the grid
    ''' button panel stay locked, so only the date, description, amounts and line descriptions can
    ''' change. Each row's starting amount is stored in LineAmount under its row index.
    ''' </summary>
    Public Sub Edit()
        On Error Resume Next
        If Origin_Lbl.Text <> "" Then Origin = Origin_Lbl.Text
        EditMode = True
        ' OldPeriod is taken from the current date's month before the date picker is enabled, so
        ' the period of the saved entry is kept even if the date is changed.
        OldPeriod = PeriodCol(InitialSettings.FYMthsNoToIndex(TransDate_Dtp.Value.Month))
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
        Reverse_Btm.Enabled = False
        TransNo_Txt.BackColor = Color.WhiteSmoke
        TransDesc_Txt.BackColor = Color.White
        DG_Entry.AllowUserToAddRows = False
        DG_Entry.ReadOnly = False
        DG_Entry.GridColor = Color.DodgerBlue
        DG_Entry.BackgroundColor = Color.White
        DG_Entry.DefaultCellStyle.BackColor = Color.White
        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.White
        AccID.ReadOnly = True
        Account.ReadOnly = True
        DrCR.ReadOnly = True
        GridCtr_Pnl.Enabled = False
        ' Clearing first keeps row keys from an earlier edit out of LineAmount before the rows are
        ' added again.
        LineAmount.Clear()
        For I As Integer = 0 To DG_Entry.RowCount - 1
            For J As Integer = 0 To DG_Entry.Columns.Count - 1
                ' Columns 0 to 2 are shaded WhiteSmoke to match their locked state, and the
                ' editable columns are shown white.
                If J <> 0 And J <> 1 And J <> 2 Then
                    DG_Entry.Item(J, I).Style.BackColor = Color.White
                Else : DG_Entry.Item(J, I).Style.BackColor = Color.WhiteSmoke
                End If
            Next
            LineAmount.Add(I, DG_Entry.Item(3, I).Value)
        Next
        Dim newFont As New System.Drawing.Font("Level0f", 8.25!, System.Drawing.FontStyle.Regular)
        For Each Col As Object In DG_Entry.Columns
            Col.headercell.style.backcolor = Color.CadetBlue
            Col.HeaderCell.Style.Font = newFont
            Col.HeaderCell.style.forecolor = Color.White
        Next Col
        If DG_Entry.CurrentCell IsNot Nothing Then DG_Entry.ClearSelection()
        TransDate_Dtp.Focus()
    End Sub

    ''' <summary>
    ''' Highlights the label beside the number box while the box has focus. LostFocus puts the label
    ''' back to its normal look.
    ''' </summary>
    Private Sub TransNo_Txt_GotFocus(sender As Object, e As EventArgs) Handles TransNo_Txt.GotFocus
        On Error Resume Next
        Dim newFont As New System.Drawing.Font("Level0f", 8.25!, System.Drawing.FontStyle.Bold)
        TransNo_Lbl.Font = newFont
        TransNo_Lbl.BackColor = Color.FromArgb(242, 180, 9)
        TransNo_Lbl.ForeColor = Color.White
    End Sub

    ''' <summary>
    ''' Enter with text present parses the number with Val and loads that entry, and F2 opens the
    ''' find dialog.
    ''' </summary>
    Private Sub TransNo_Txt_KeyDown(sender As Object, e As KeyEventArgs) Handles TransNo_Txt.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            If TransNo_Txt.Text <> "" Then
                TransNo = Val(TransNo_Txt.Text)
                FindEntry()
            End If
        End If
        If e.KeyCode = Keys.F2 Then FindTrans_Btm.PerformClick()
    End Sub

    ''' <summary>
    ''' Lets through digits plus Backspace, Enter and Escape, and blocks every other key. A "0" is
    ''' blocked only when the text already starts with 0, wherever the caret is. Example: "0" then 0
    ''' is refused, while "5" then 0 gives "50".
    ''' </summary>
    Private Sub TransNo_Txt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TransNo_Txt.KeyPress
        On Error Resume Next
        If Char.IsDigit(e.KeyChar) = False Then
            If e.KeyChar = ChrW(Keys.Back) Or e.KeyChar = ChrW(Keys.Enter) Then
                e.Handled = False
            ElseIf e.KeyChar = ChrW(Keys.Escape) Then
                e.Handled = False
            Else : e.Handled = True
            End If
        Else
            If e.KeyChar = "0" Then
                If TransNo_Txt.Text.StartsWith("0") Then e.Handled = True
            Else : e.Handled = False
            End If
        End If
    End Sub

    Private Sub TransNo_Txt_LostFocus(sender As Object, e As EventArgs) Handles TransNo_Txt.LostFocus
        On Error Resume Next
        Dim newFont As New System.Drawing.Font("Level0f", 8.25!, System.Drawing.FontStyle.Regular)
        TransNo_Lbl.Font = newFont
        TransNo_Lbl.BackColor = Color.Transparent
        TransNo_Lbl.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' In edit mode with an editable grid, typing in the account name or account ID column enables
    ''' the account-select button.
    ''' </summary>
    Private Sub txtEdit_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEdit.KeyDown
        On Error Resume Next
        If EditMode = True Then
            If DG_Entry.ReadOnly = False And DG_Entry.CurrentCell IsNot Nothing Then
                If DG_Entry.CurrentCell.ColumnIndex = 0 Then SelectAcc_Btm.Enabled = True
                If DG_Entry.CurrentCell.ColumnIndex = 1 Then SelectAcc_Btm.Enabled = True
            End If
        End If
    End Sub

    Private Sub ViewTrans_Btm_Click(sender As Object, e As EventArgs)
        FindEntry()
    End Sub

    ''' <summary>
    ''' TransNavigation sets FirstTrans first. A value equal to Nothing (empty or zero, depending on
    ''' its type) means there is no transaction to show, so only a status message appears.
    ''' </summary>
    Private Sub TransFirst_Btm_Click(sender As Object, e As EventArgs) Handles TransFirst_Btm.Click
        On Error Resume Next
        TransNavigation()
        If FirstTrans <> Nothing Then
            TransNo_Txt.Text = FirstTrans
            TransNo = CInt(TransNo_Txt.Text)
            FindEntry()
        Else
            NewInfo = "No Transactions found!"
            Main_Frm.InfoTimer.Enabled = True
            Main_Frm.Status_Lbl.Text = NewInfo
            TransNo_Txt.Focus()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as the first-transaction button, using NextTrans.
    ''' </summary>
    Private Sub TransNext_Btm_Click(sender As Object, e As EventArgs) Handles TransNext_Btm.Click
        On Error Resume Next
        TransNavigation()
        If NextTrans <> Nothing Then
            TransNo_Txt.Text = NextTrans
            TransNo = CInt(TransNo_Txt.Text)
            FindEntry()
        Else
            NewInfo = "No Transactions found!"
            Main_Frm.InfoTimer.Enabled = True
            Main_Frm.Status_Lbl.Text = NewInfo
            TransNo_Txt.Focus()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Works the same way, using LastTrans.
    ''' </summary>
    Private Sub TransLast_Btm_Click(sender As Object, e As EventArgs) Handles TransLast_Btm.Click
        On Error Resume Next
        TransNavigation()
        If LastTrans <> Nothing Then
            TransNo_Txt.Text = LastTrans
            TransNo = CInt(TransNo_Txt.Text)
            FindEntry()
        Else
            NewInfo = "No Transactions found!"
            Main_Frm.InfoTimer.Enabled = True
            Main_Frm.Status_Lbl.Text = NewInfo
            TransNo_Txt.Focus()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Works the same way, using PreviousTrans.
    ''' </summary>
    Private Sub TransPrevious_Btm_Click(sender As Object, e As EventArgs) Handles TransPrevious_Btm.Click
        On Error Resume Next
        TransNavigation()
        If PreviousTrans <> Nothing Then
            TransNo_Txt.Text = PreviousTrans
            TransNo = CInt(TransNo_Txt.Text)
            FindEntry()
        Else
            NewInfo = "No Transactions found!"
            Main_Frm.InfoTimer.Enabled = True
            Main_Frm.Status_Lbl.Text = NewInfo
            TransNo_Txt.Focus()
            Exit Sub
        End If
    End Sub
End Class
