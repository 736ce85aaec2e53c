' Checks a journal entry, held as a debit grid and a credit grid, before it can be saved, and
' fills the account lists those grids offer. Validate runs in a set order: the transaction date,
' then the fiscal year that date falls in, then every grid row, then the totals. Only when all of
' these pass does it enable Save and disable Validate again. Messages go through the shared
' NewInfo and InfoAll fields and the status label and timer on Main_Frm. The debit grid's account
' picker and row delete act on the same grid, and row delete calls Calculate again.
' PopulateAccounts loads the combo lists, filtered by the DrAccount and CrAccount tags.
Imports ADODB
Partial Public Class GE_Frm
    Inherits System.Windows.Forms.Form

    Public Sub Validate()
        '*****************************************************
        On Error GoTo L1

        Dim Cn As New ADODB.Connection
        Dim Cn2 As New ADODB.Connection
        Dim rs As New ADODB.Recordset
        Dim rs2 As New ADODB.Recordset

        Dim SQL As String
        Dim NoneNumericExists As Boolean = False


        Dim Dx As Integer
        Dim Cx As Integer
        ' Focus moves off the grids and each current cell is flagged dirty, so a cell still being
        ' typed in is committed before its value is read below.
        Focus_Txt.Focus()
        Dr_Entry.NotifyCurrentCellDirty(True)
        Cr_Entry.NotifyCurrentCellDirty(True)

        'Looking for Empty Dr amounts rows to be excluded and removed from the grid

        If TransDate_Dtp.Text = "" Then
            NewInfo = "Please enter the transaction date!"

            Console.Beep()
            Main_Frm.Status_Lbl.Text = NewInfo
            InfoAll = Main_Frm.Status_Lbl.Text
            TransDate_Dtp.Focus()
            Main_Frm.InfoTimer.Enabled = True
            Exit Sub
        End If
        ' OBFirstDay is the earliest date allowed; a date before the opening balances is rejected
        ' before the database is opened.
        If TransDate_Dtp.Value < InitialSettings.OBFirstDay Then
            MsgBox("No Transactions can be made prior to the opening balances date!" & vbNewLine & "Please select another date post the opening balances date.", MsgBoxStyle.OkOnly, Me.Text)
            TransDate_Dtp.Focus()
            Exit Sub
        End If

        ' Rows are ordered by FY, so the row after the matching year is the next fiscal year,
        ' which the carry-forward check at label 100 relies on.
        SQL = "select * from FiscalYears order by FiscalYears.FY"
        Cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & GlobalSubs.DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        Cn.Open()
        rs.Open(SQL, Cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            For Cx = 0 To rs.RecordCount - 1
                ' The first fiscal-year row whose range holds the date decides the case: locked
                ' rejects it, open jumps to 100 with Cx and the recordset still on that row. If no
                ' row matches, the loop ends in the activation message.
                If Convert.ToDateTime(TransDate_Dtp.Value) >= rs.Fields("FirstDayinFY").Value And Convert.ToDateTime(TransDate_Dtp.Value) <= rs.Fields("LastDayinFY").Value Then
                    If rs.Fields("Status").Value <> "Locked" Then
                        ' A non-empty TransID means an existing entry is being edited, and
                        ' NoCrossFY must confirm that the new date stays in the entry's original
                        ' fiscal year.
                        If TransID_Txt.Text <> "" Then
                            If NoCrossFY(TransDate_Dtp.Value, TransID_Txt.Text) = False Then
                                MsgBox("Transaction date cannot be changed to a date in a fiscal year other than the original Fiscal Year of that entry!" & vbNewLine &
                                   vbNewLine & "Please select a date that falls under the same Fiscal Year", MsgBoxStyle.OkOnly, Me.Text)
                                Console.Beep()
                                TransDate_Dtp.Focus()
                                rs.Close()
                                Cn.Close()
                                Exit Sub
                            End If
                            GoTo 100
                        End If
                        GoTo 100
                    Else
                        MsgBox("No Transactions can be made to a locked Fiscal Year!" & vbNewLine & "Fiscal Year " & rs.Fields("FY").Value & " is locked.", MsgBoxStyle.OkOnly, Me.Text)
                        TransDate_Dtp.Focus()
                        rs.Close()
                        Cn.Close()
                        Exit Sub

                    End If
                End If
                rs.MoveNext()
            Next
            MsgBox("Activation is required for any new fiscal year! After activating the fiscal year, you will be able to post entries to it.", MsgBoxStyle.OkOnly, Me.Text)
            TransDate_Dtp.Focus()
            rs.Close()
            Cn.Close()
            Exit Sub

        End If

100:    'checking for carry forward and message display
        ' The recordset still sits on the matching year here, so FY is read before the cursor
        ' moves on.
        FiscalYear = rs.Fields("FY").Value
        'Set the Month to be saved:
        TransMonth = InitialSettings.FYMthsNoToIndex(Month(TransDate_Dtp.Value))
        FiscalYear_Cbx.Text = FiscalYear

        ' When the matching year is the last row, there is no later year to check. For example,
        ' with rows FY1 and FY2 and a date in FY2, Cx is 1 = RecordCount - 1 and the warning is
        ' skipped.
        If Cx = rs.RecordCount - 1 Then GoTo 200

        rs.MoveNext()

        ' OB_CF of "Y" on the following year means its opening balances were already carried
        ' forward from this year, so a posting here makes them stale. This only warns and does not
        ' stop validation.
        If rs.Fields("OB_CF").Value = "Y" Then
            MsgBox("Opening Balances were previously carried forward to fiscal year " & rs.Fields("FY").Value & "." & vbNewLine & "Please note that you will need to re-run the balances carry forward function (in control/tools/fiscal years) so ELLEVIO can calculate the correct opening balances for " & rs.Fields("FY").Value & ".", MsgBoxStyle.OkOnly, Me.Text)
        End If

200:    rs.Close()
        Cn.Close()
        '************************************************************
        Calculate()
        ' The loop runs backwards from RowCount - 2, leaving out the last (new) row, so RemoveAt
        ' does not shift rows not yet visited. Column 0 holds the account name, 1 the account ID
        ' and 3 the amount.
        For Dx = Dr_Entry.RowCount - 2 To 0 Step -1
            ' A row with a name and a numeric ID but a non-numeric amount is treated as a zero
            ' posting and stops validation at that amount cell.
            If Dr_Entry.Item(0, Dx).Value <> "" And IsNumeric(Dr_Entry.Item(1, Dx).Value) = True And IsNumeric(Dr_Entry.Item(3, Dx).Value) = False Then
                MsgBox("Posted amounts cannot be equal to zero!", MsgBoxStyle.OkOnly, Me.Text)
                Dr_Entry.CurrentCell = Dr_Entry.Item(3, Dx)
                Dr_Entry.CurrentCell.Selected = True
                Exit Sub
            End If

            ' With a numeric amount, both name and ID are required. Lookups that fail do not exit:
            ' they turn the cell red and set NoneNumericExists, so every bad cell is marked before
            ' the summary message at the end.
            If IsNumeric(Dr_Entry.Item(3, Dx).Value) = True Then
                If Dr_Entry.Item(0, Dx).Value = "" Or IsNumeric(Dr_Entry.Item(1, Dx).Value) = False Then
                    NewInfo = "Please enter the GL account for the entered amount in this selected row!"
                    Console.Beep()
                    Main_Frm.Status_Lbl.Text = NewInfo
                    Main_Frm.InfoTimer.Enabled = True
                    InfoAll = Main_Frm.Status_Lbl.Text
                    Dr_Entry.Focus()
                    Dr_Entry.CurrentCell = Dr_Entry.Rows(Dx).Cells(0)
                    Dr_Entry.CurrentCell.Selected = True
                    Exit Sub
                Else
                    If GetAccount(Dr_Entry.Item(1, Dx).Value) = "" Then
                        NoneNumericExists = True
                        Dr_Entry.Item(1, Dx).Style.ForeColor = Color.Red
                        NewInfo = "Please enter Valid account IDs in all rows!"
                        Main_Frm.Status_Lbl.Text = NewInfo
                        Main_Frm.InfoTimer.Enabled = True
                    End If
                    If GetAcc_ID(Dr_Entry.Item(0, Dx).Value) = "" Then
                        NoneNumericExists = True
                        Dr_Entry.Item(0, Dx).Style.ForeColor = Color.Red
                        NewInfo = "Please enter Valid account names in all rows!"
                        Main_Frm.Status_Lbl.Text = NewInfo
                        Main_Frm.InfoTimer.Enabled = True
                    End If
                End If
            Else
                ' No amount but some account data means a half-filled row. A row with no name, no
                ' numeric ID and no amount falls through to the removal below.
                If Dr_Entry.Item(0, Dx).Value <> "" Or IsNumeric(Dr_Entry.Item(1, Dx).Value) = True Then
                    NewInfo = "Please enter all required details in the grid!"
                    Console.Beep()
                    Main_Frm.Status_Lbl.Text = NewInfo
                    Main_Frm.InfoTimer.Enabled = True
                    InfoAll = Main_Frm.Status_Lbl.Text
                    Dr_Entry.Focus()
                    Dr_Entry.CurrentCell = Dr_Entry.Rows(Dx).Cells(0)
                    Dr_Entry.CurrentCell.Selected = True
                    Exit Sub
                End If
            End If
            ' Example: a row left entirely blank passes both checks above and is deleted here, so
            ' only complete rows remain for saving.
            If Dr_Entry.Item(0, Dx).Value = "" And IsNumeric(Dr_Entry.Item(1, Dx).Value) = False And IsNumeric(Dr_Entry.Item(3, Dx).Value) = False Then
                Dr_Entry.Rows.RemoveAt(Dx)
            End If
        Next

        ' Same rules as the debit loop, applied to the credit grid. Cx is reused as the row index,
        ' since the fiscal-year lookup is finished.
        For Cx = Cr_Entry.RowCount - 2 To 0 Step -1
            If Cr_Entry.Item(0, Cx).Value <> "" And IsNumeric(Cr_Entry.Item(1, Cx).Value) = True And IsNumeric(Cr_Entry.Item(3, Cx).Value) = False Then
                MsgBox("Posted amounts cannot be equal to zero!", MsgBoxStyle.OkOnly, Me.Text)
                Cr_Entry.CurrentCell = Cr_Entry.Item(3, Cx)
                Cr_Entry.CurrentCell.Selected = True
                Exit Sub
            End If

            If IsNumeric(Cr_Entry.Item(3, Cx).Value) = True Then
                If Cr_Entry.Item(0, Cx).Value = "" Or IsNumeric(Cr_Entry.Item(1, Cx).Value) = False Then
                    NewInfo = "Please enter the GL account for the entered amount in this selected row!"
                    Console.Beep()
                    Main_Frm.Status_Lbl.Text = NewInfo
                    Main_Frm.InfoTimer.Enabled = True
                    InfoAll = Main_Frm.Status_Lbl.Text
                    Cr_Entry.Focus()
                    Cr_Entry.CurrentCell = Cr_Entry.Rows(Cx).Cells(0)
                    Cr_Entry.CurrentCell.Selected = True
                    Exit Sub
                Else
                    If GetAccount(Cr_Entry.Item(1, Cx).Value) = "" Then
                        NoneNumericExists = True
                        Cr_Entry.Item(1, Cx).Style.ForeColor = Color.Red
                        NewInfo = "Please enter Valid account IDs in all rows!"
                        Main_Frm.Status_Lbl.Text = NewInfo
                        Main_Frm.InfoTimer.Enabled = True
                    End If
                    If GetAcc_ID(Cr_Entry.Item(0, Cx).Value) = "" Then
                        NoneNumericExists = True
                        Cr_Entry.Item(0, Cx).Style.ForeColor = Color.Red
                        NewInfo = "Please enter Valid account names in all rows!"
                        Main_Frm.Status_Lbl.Text = NewInfo
                        Main_Frm.InfoTimer.Enabled = True
                    End If
                End If
            Else
                If Cr_Entry.Item(0, Cx).Value <> "" Or IsNumeric(Cr_Entry.Item(1, Cx).Value) = True Then
                    NewInfo = "Please enter all required details in the grid!"
                    Console.Beep()
                    Main_Frm.Status_Lbl.Text = NewInfo
                    Main_Frm.InfoTimer.Enabled = True
                    InfoAll = Main_Frm.Status_Lbl.Text
                    Cr_Entry.Focus()
                    Cr_Entry.CurrentCell = Cr_Entry.Rows(Cx).Cells(0)
                    Cr_Entry.CurrentCell.Selected = True
                    Exit Sub
                End If
            End If
            If Cr_Entry.Item(0, Cx).Value = "" And IsNumeric(Cr_Entry.Item(1, Cx).Value) = False And IsNumeric(Cr_Entry.Item(3, Cx).Value) = False Then
                Cr_Entry.Rows.RemoveAt(Cx)
            End If
        Next

        'Checking total of Debit and Credits
        If TotalDr <> TotalCr Or TotalDr = 0 Or TotalCr = 0 Then
            MsgBox("Total Debit amounts has to be equal total credit amounts. Please check all lines and try again!", MsgBoxStyle.OkOnly, Me.Text)
            Exit Sub
        End If

        'Checking to make sure that the total amounts are zero
        If CDbl(TotalAmounts) <> 0 Then
            NewInfo = "Total Debits have to be equal total Credits. Please check the amounts entered!"
            Main_Frm.Status_Lbl.Text = NewInfo
            Console.Beep()
            Main_Frm.InfoTimer.Enabled = True
            InfoAll = Main_Frm.Status_Lbl.Text
            Exit Sub
        End If

        ' Invalid account lookups are reported only after the balance checks, so an unbalanced
        ' entry shows that message first.
        If NoneNumericExists = True Then
            MsgBox("This entry couldn't be validated. Please check all of your inputs and try again!", MsgBoxStyle.OkOnly, Me.Text)
            Exit Sub
        End If

        ' Save becomes usable only on this path. Validate is disabled, so it has to be run again
        ' before the state changes back.
        Dr_Entry.ClearSelection()
        Cr_Entry.ClearSelection()
        Save_Btm.Enabled = True
        Validate_Btm.Enabled = False
        NewInfo = "The transaction is validated. Please press the Save Button to save the Entry!"
        Main_Frm.Status_Lbl.Text = NewInfo
        InfoAll = Main_Frm.Status_Lbl.Text
        Exit Sub

' Any runtime error in Validate lands here. Connection and recordset are closed only if their
' state shows them open, since the error may come before Open or after Close.
L1:     MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)
        If (rs.State And ObjectStateEnum.adStateOpen) <> 0 Then rs.Close()
        If (Cn.State And ObjectStateEnum.adStateOpen) <> 0 Then Cn.Close()
        Exit Sub

    End Sub

    ''' <summary>
    ''' Opens the account list as a modal dialog, but only when the current debit cell is the name
    ''' or ID column. The dialog is told which form called it and which tag to filter on.
    ''' </summary>
    Private Sub SelectAcc_Btm_Click(sender As Object, e As EventArgs) Handles SelectDrAcc_Btm.Click
        On Error Resume Next
        If Dr_Entry.CurrentCell.ColumnIndex = 1 Then
            AccountList_Frm.FromForm = Me.Name
            AccountList_Frm.AccTag = DrAccount
            ' A non-empty DrAccount tag locks the dialog's group filter, so the choice stays
            ' within that tag.
            If DrAccount <> "" Then AccountList_Frm.GroupFilter_Cbx.Enabled = False

            AccountList_Frm.ShowDialog()
        ElseIf Dr_Entry.CurrentCell.ColumnIndex = 0 Then
            ' Picking from the name column sets ShowAccID to False; the ID column leaves it
            ' unchanged.
            ShowAccID = False
            AccountList_Frm.FromForm = Me.Name
            AccountList_Frm.AccTag = DrAccount
            If DrAccount <> "" Then AccountList_Frm.GroupFilter_Cbx.Enabled = False
            AccountList_Frm.ShowDialog()
        End If
        ' Set after ShowDialog returns, whichever column was current, so it always marks the debit
        ' grid as the last one used.
        GridType = "DrGrid"

    End Sub

    ''' <summary>
    ''' Deletes the current debit row. The last grid row is cleared cell by cell instead of removed,
    ''' and totals are recomputed afterwards.
    ''' </summary>
    Private Sub DeleteRow_Btm_Click(sender As Object, e As EventArgs) Handles DeleteDrRow_Btm.Click
        On Error Resume Next

        ' With a single row, the grid is cleared and Calculate is not called.
        If Dr_Entry.RowCount = 1 Then
            Dr_Entry.Rows.Clear()
        Else
            If Dr_Entry.CurrentRow.Index < Dr_Entry.RowCount - 1 Then
                If Not Dr_Entry.CurrentRow Is Nothing Then
                    Dr_Entry.CancelEdit()
                    Dr_Entry.Rows.RemoveAt(Dr_Entry.CurrentRow.Index)
                    NewInfo = "Row Deleted"
                    Main_Frm.InfoTimer.Enabled = True
                    Main_Frm.Status_Lbl.Text = NewInfo
                    InfoAll = Main_Frm.Status_Lbl.Text
                End If
            Else
                ' The current row is the last one here, so its five cells are emptied instead of
                ' removing the row.
                Dr_Entry(0, Dr_Entry.RowCount - 1).Value = Nothing
                Dr_Entry(1, Dr_Entry.RowCount - 1).Value = Nothing
                Dr_Entry(2, Dr_Entry.RowCount - 1).Value = Nothing
                Dr_Entry(3, Dr_Entry.RowCount - 1).Value = Nothing
                Dr_Entry(4, Dr_Entry.RowCount - 1).Value = Nothing
            End If
            Calculate()
        End If

    End Sub

    ''' <summary>
    ''' Hides the status label on Main_Frm.
    ''' </summary>
    Private Sub Close_Lbl_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        Main_Frm.Status_Lbl.Visible = False
    End Sub

    ''' <summary>
    ''' Fills the item lists of the debit columns (AccID, Account) and then the credit columns
    ''' (AccID2, Account2). Each list gets only COA rows of type Account other than ProfitAccID, in
    ''' level order.
    ''' </summary>
    Public Sub PopulateAccounts()
        On Error Resume Next
        Dim Filter As String
        Dim SQL As String
        Dim i As Integer

        Dim cn As New ADODB.Connection
        Dim rs As New ADODB.Recordset

        ' Lists are cleared first, so repeated calls do not duplicate entries.
        AccID.Items.Clear()
        Account.Items.Clear()
        If DrAccount <> "" Then
            ' The filter ends in "and" so it joins straight onto the ID condition. Single quotes
            ' in the tag are doubled so the SQL literal stays intact. An empty tag drops the
            ' filter and loads all accounts.
            Filter = "COA.Tag='" & Replace(DrAccount, "'", "''") & "' and"
        Else
            Filter = ""
        End If
        SQL = "Select * from COA where COA.Type ='Account' and " & Filter & " COA.Acc_ID <> '" & Replace(ProfitAccID, "'", "''") & "' Order by COA.levelA,COA.Level0, COA.Level1, COA.Level2, COA.Level3 , COA.Level"
        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & GlobalSubs.DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        cn.Open()
        rs.Open(SQL, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            For i = 0 To rs.RecordCount - 1
                ' IDs and names are added in pairs from the same record, so an ID and its name
                ' share the same index in both lists.
                AccID.Items.Add(rs.Fields("Acc_ID").Value)
                Account.Items.Add(rs.Fields("Account").Value)
                rs.MoveNext()
            Next
        End If
        rs.Close()
        cn.Close()
        AccID2.Items.Clear()
        Account2.Items.Clear()
        If CrAccount <> "" Then
            Filter = "COA.Tag='" & Replace(CrAccount, "'", "''") & "' and"
        Else
            Filter = ""
        End If
        SQL = "Select * from COA where COA.Type ='Account' and " & Filter & " COA.Acc_ID <> '" & Replace(ProfitAccID, "'", "''") & "' Order by COA.levelA,COA.Level0, COA.Level1, COA.Level2, COA.Level3 , COA.Level"
        ' The same connection and recordset objects are reopened for the credit query after being
        ' closed above.
        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & GlobalSubs.DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        cn.Open()
        rs.Open(SQL, cn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            For i = 0 To rs.RecordCount - 1
                AccID2.Items.Add(rs.Fields("Acc_ID").Value)
                Account2.Items.Add(rs.Fields("Account").Value)
                rs.MoveNext()
            Next
        End If
        rs.Close()
        cn.Close()

    End Sub

End Class
