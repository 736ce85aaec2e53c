' Handles focus highlighting, key filtering and the end-of-edit actions of a receipt entry form.
' Labels switch between a bold amber highlight and a plain WhiteSmoke look as their inputs gain
' and lose focus, and the transaction-number box accepts only digits and a few control keys.
' CancelDone and DeleteDone both leave edit mode, lock and clear the inputs, empty the grid and
' hand control back to navigation. CancelDone then reloads the shown transaction through
' FindEntry, while DeleteDone calls Reset and clears the number. Validate checks the date against
' the opening-balance day and the fiscal years table, then the amount and the customer account,
' and only when all pass does it enable Save and set Status from the applied and unapplied totals.
Imports ADODB

Partial Public Class RC_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filters keystrokes so the number box takes digits plus Backspace, Enter and Escape, and
    ''' every other character is swallowed by setting Handled.
    ''' </summary>
    Private Sub TransNo_Txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TransNo_Txt.KeyPress
        On Error Resume Next
        If Not Char.IsDigit(e.KeyChar) Then

            If (e.KeyChar = ChrW(Keys.Back)) Or (e.KeyChar = ChrW(Keys.Enter)) Then
                e.Handled = False
            ElseIf e.KeyChar = Chr(27) Then   'Cancel key
                e.Handled = False
            Else
                e.Handled = True

            End If
        Else
            ' A zero is blocked only when the text already begins with zero, so a second leading
            ' zero cannot be typed: with "0" in the box another 0 is rejected, but with "10" it is
            ' accepted. When a zero is accepted, Handled is simply left unset.
            If (e.KeyChar) = "0" Then
                If TransNo_Txt.Text.StartsWith("0") Then
                    e.Handled = True
                End If
            Else
                e.Handled = False

            End If
        End If
    End Sub

    ''' <summary>
    ''' Restores the plain label style once the box loses focus. Every LostFocus handler here uses
    ''' the same regular font, WhiteSmoke background and black text.
    ''' </summary>
    Private Sub TransNo_Txt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TransNo_Txt.LostFocus
        On Error Resume Next
        Dim f As New Font("Level0f", 8.25, FontStyle.Regular)
        TransNo_Lbl.Font = f
        TransNo_Lbl.BackColor = Color.WhiteSmoke
        TransNo_Lbl.ForeColor = Color.Black
    End Sub

    Private Sub TransNo_Txt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Highlights the year label with a bold font, white text and an amber background while the
    ''' combo has focus, and FiscalYear_Cbx_LostFocus undoes it.
    ''' </summary>
    Private Sub FiscalYear_Cbx_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles FiscalYear_Cbx.GotFocus
        On Error Resume Next
        Dim f As New Font("Level0f", 8.25, FontStyle.Bold)
        FiscalYear_Lbl.Font = f
        FiscalYear_Lbl.BackColor = Color.FromArgb(242, 180, 9)
        FiscalYear_Lbl.ForeColor = Color.White
    End Sub

    Private Sub FiscalYear_Cbx_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles FiscalYear_Cbx.LostFocus
        On Error Resume Next
        Dim f As New Font("Level0f", 8.25, FontStyle.Regular)
        FiscalYear_Lbl.Font = f
        FiscalYear_Lbl.BackColor = Color.WhiteSmoke
        FiscalYear_Lbl.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Only reacts while the combo is enabled, so selection changes made while it is disabled
    ''' neither open setup nor call Reset.
    ''' </summary>
    Private Sub FiscalYear_Cbx_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FiscalYear_Cbx.SelectedIndexChanged
        On Error Resume Next
        If FiscalYear_Cbx.Enabled = True Then
            ' Choosing the "...Setup..." entry opens the fiscal year settings by clicking
            ' Main_Frm's control button and then Control_Frm's buttons in this order. The combo is
            ' then set back to index 0, which raises this handler again and, unless index 0 is
            ' itself the setup entry, runs the Else branch for that year.
            If FiscalYear_Cbx.Text = "...Setup..." Then
                Main_Frm.Control_Btm.PerformClick()
                Control_Frm.Focus()
                Control_Frm.Activate()
                Control_Frm.InitialSetup_Btm.PerformClick()
                Control_Frm.FiscalYear_Btm.PerformClick()
                Control_Frm.FYSettings_Btm.PerformClick()
                FiscalYear_Cbx.SelectedIndex = 0
            Else
                ' Reset runs before the shared FiscalYear value is updated from the chosen text.
                Reset()
                FiscalYear = FiscalYear_Cbx.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' The amber highlight is applied only in edit mode. The LostFocus handler always restores the
    ''' plain style, which does nothing visible when no highlight was applied.
    ''' </summary>
    Private Sub DueDate_Dtp_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DueDate_Dtp.GotFocus
        On Error Resume Next
        If EditMode = True Then
            Dim f As New Font("Level0f", 8.25, FontStyle.Bold)
            DueDate_Lbl.Font = f
            DueDate_Lbl.BackColor = Color.FromArgb(242, 180, 9)
            DueDate_Lbl.ForeColor = Color.White
        End If
    End Sub

    Private Sub DueDate_Dtp_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DueDate_Dtp.LostFocus
        On Error Resume Next
        Dim f As New Font("Level0f", 8.25, FontStyle.Regular)
        DueDate_Lbl.Font = f
        DueDate_Lbl.BackColor = Color.WhiteSmoke
        DueDate_Lbl.ForeColor = Color.Black
    End Sub

    Private Sub DueDate_Dtp_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Same plain-style restore as the other LostFocus handlers, applied to the check number label.
    ''' </summary>
    Private Sub CheckNo_Txt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckNo_Txt.LostFocus
        On Error Resume Next
        Dim f As New Font("Level0f", 8.25, FontStyle.Regular)
        CheckNo_Lbl.Font = f
        CheckNo_Lbl.BackColor = Color.WhiteSmoke
        CheckNo_Lbl.ForeColor = Color.Black
    End Sub

    Private Sub CustomerBank_Txt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomerBank_Txt.LostFocus
        On Error Resume Next
        Dim f As New Font("Level0f", 8.25, FontStyle.Regular)
        CustomerBank_Lbl.Font = f
        CustomerBank_Lbl.BackColor = Color.WhiteSmoke
        CustomerBank_Lbl.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Returns the form to browse mode after an edit is cancelled. It locks the inputs, clears the
    ''' fields and totals, greys the grid and, if a transaction number is shown, reloads that
    ''' transaction.
    ''' </summary>
    Public Sub CancelDone()
        On Error Resume Next
        ' Moving focus to Focus_Txt first makes the active input's LostFocus handler run, so its
        ' label returns to the plain style before the control is locked.
        Focus_Txt.Focus()
        EditMode = False
        New_Btm.Enabled = True
        Save_Btm.Enabled = False
        Cancel_Btm.Enabled = False
        Validate_Btm.Enabled = False


        TransNo_Txt.Enabled = True
        TransNavigation_Pnl.Enabled = True
        FindTrans_Btm.Enabled = True
        Cancel_Btm.Enabled = False
        FindCustomer_Btm.Enabled = False
        FindAccount_Btm.Enabled = False
        Reset_Btm.Enabled = False
        AutoApply_Btm.Enabled = False

        Amount_Txt.BackColor = Color.WhiteSmoke

        ' The combo is enabled before its text is set below, so if that assignment changes the
        ' selected item, the SelectedIndexChanged handler runs and calls Reset.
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


        FiscalYear_Cbx.Text = FiscalYear
        ' Validate reads an empty TransDate_Dtp.Text as no date entered.
        TransDate_Dtp.Text = ""
        TransDesc_Txt.Text = ""
        DueDate_Dtp.Value = Today
        ReceiptDate_Dtp.Value = Today
        CheckNo_Txt.Text = ""
        ReceiptNo_Txt.Text = ""
        CustomerBank_Txt.Text = ""

        Customer_Cbx.Text = ""
        CashAcc_Cbx.Text = ""

        Amount_Txt.Text = ""
        ' The running totals are zeroed along with the fields, so a later Validate sees a zero
        ' TransAmount until an amount is entered again.
        TransAmount = 0
        UnappliedAmount = 0
        AppliedAmount = 0

        ReceiptType_Cbx.Text = ""
        ReceiptType_Cbx.SelectedItem = Nothing

        FiscalYear_Cbx.BackColor = Color.White
        TransDesc_Txt.BackColor = Color.WhiteSmoke
        TransDate_Dtp.BackColor = Color.WhiteSmoke
        DueDate_Dtp.BackColor = Color.WhiteSmoke
        CheckNo_Txt.BackColor = Color.WhiteSmoke
        ReceiptNo_Txt.BackColor = Color.WhiteSmoke
        CustomerBank_Txt.BackColor = Color.WhiteSmoke
        Customer_Cbx.BackColor = Color.WhiteSmoke
        CashAcc_Cbx.BackColor = Color.WhiteSmoke
        ReceiptType_Cbx.BackColor = Color.WhiteSmoke

        ' One regular font is built here and reused for every column header in the loop below.
        Dim f As New Font("Level0f", 8.25, FontStyle.Regular)

        DG_Entry.ClearSelection()
        DG_Entry.Rows.Clear()
        DG_Entry.Enabled = False
        DG_Entry.BackgroundColor = System.Drawing.Color.WhiteSmoke
        DG_Entry.DefaultCellStyle.BackColor = System.Drawing.Color.WhiteSmoke
        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.WhiteSmoke
        DG_Entry.GridColor = System.Drawing.Color.Silver

        Dim c As DataGridViewColumn
        For Each c In DG_Entry.Columns
            c.HeaderCell.Style.BackColor = System.Drawing.Color.WhiteSmoke
            c.HeaderCell.Style.ForeColor = System.Drawing.Color.Black
            c.HeaderCell.Style.Font = f
        Next

        ' The message goes to the main form's status label, and its InfoTimer is switched on.
        NewInfo = "Transaction is cancelled!"
        Main_Frm.Status_Lbl.Text = NewInfo
        Main_Frm.InfoTimer.Enabled = True
        TransNo_Txt.Focus()
        ' EditMode was already set False at the start, so this reload depends only on a number
        ' being shown. TransNo_Txt is refilled from the stored TransNo before FindEntry looks the
        ' transaction up.
        If TransNo_Txt.Text <> "" And EditMode = False Then
            TransNo_Txt.Text = TransNo
            FindEntry()
        End If

        ' The year combo is enabled again after FindEntry, so it stays usable whatever state that
        ' lookup leaves.
        FiscalYear_Cbx.Enabled = True
        ' -- End CancelDone
    End Sub

    ''' <summary>
    ''' Runs the same teardown as CancelDone. Instead of reloading a transaction, it calls Reset and
    ''' empties the number box, so no entry is shown afterwards.
    ''' </summary>
    Public Sub DeleteDone()
        On Error Resume Next
        Focus_Txt.Focus()
        EditMode = False
        New_Btm.Enabled = True
        Save_Btm.Enabled = False
        Cancel_Btm.Enabled = False
        Validate_Btm.Enabled = False


        TransNo_Txt.Enabled = True
        TransNavigation_Pnl.Enabled = True
        FindTrans_Btm.Enabled = True
        Cancel_Btm.Enabled = False
        FindCustomer_Btm.Enabled = False
        FindAccount_Btm.Enabled = False
        Reset_Btm.Enabled = False
        AutoApply_Btm.Enabled = False

        Amount_Txt.BackColor = Color.WhiteSmoke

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


        FiscalYear_Cbx.Text = FiscalYear
        TransDate_Dtp.Text = ""
        TransDesc_Txt.Text = ""
        DueDate_Dtp.Value = Today
        ReceiptDate_Dtp.Value = Today
        CheckNo_Txt.Text = ""
        ReceiptNo_Txt.Text = ""
        CustomerBank_Txt.Text = ""

        Customer_Cbx.Text = ""
        CashAcc_Cbx.Text = ""

        Amount_Txt.Text = ""
        TransAmount = 0
        UnappliedAmount = 0
        AppliedAmount = 0

        ReceiptType_Cbx.Text = ""
        ReceiptType_Cbx.SelectedItem = Nothing

        FiscalYear_Cbx.BackColor = Color.White
        TransDesc_Txt.BackColor = Color.WhiteSmoke
        TransDate_Dtp.BackColor = Color.WhiteSmoke
        DueDate_Dtp.BackColor = Color.WhiteSmoke
        CheckNo_Txt.BackColor = Color.WhiteSmoke
        ReceiptNo_Txt.BackColor = Color.WhiteSmoke
        CustomerBank_Txt.BackColor = Color.WhiteSmoke
        Customer_Cbx.BackColor = Color.WhiteSmoke
        CashAcc_Cbx.BackColor = Color.WhiteSmoke
        ReceiptType_Cbx.BackColor = Color.WhiteSmoke

        Dim f As New Font("Level0f", 8.25, FontStyle.Regular)

        DG_Entry.ClearSelection()
        DG_Entry.Rows.Clear()
        DG_Entry.Enabled = False
        DG_Entry.BackgroundColor = System.Drawing.Color.WhiteSmoke
        DG_Entry.DefaultCellStyle.BackColor = System.Drawing.Color.WhiteSmoke
        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.WhiteSmoke
        DG_Entry.GridColor = System.Drawing.Color.Silver

        Dim c As DataGridViewColumn
        For Each c In DG_Entry.Columns
            c.HeaderCell.Style.BackColor = System.Drawing.Color.WhiteSmoke
            c.HeaderCell.Style.ForeColor = System.Drawing.Color.Black
            c.HeaderCell.Style.Font = f
        Next

        Reset()
        TransNo_Txt.Focus()
        TransNo_Txt.Text = ""
        FiscalYear_Cbx.Enabled = True

        ' -- End DeleteDone
    End Sub

    ''' <summary>
    ''' Checks the entry before it can be saved. Each failed check shows a message, focuses the
    ''' field at fault, closes any open recordset and connection and exits before Save is enabled.
    ''' </summary>
    Public Sub Validate()
        ' Any runtime error jumps to errHandler, which closes whatever ADO objects are still open
        ' and shows a generic message.
        On Error GoTo errHandler
        Dim db As New Connection
        Dim cmm As New Command
        Dim rs As New Recordset
        Dim fnd As Integer
        With db
            Dim I As String
            Dim id As Integer
            Dim StrTrans As String = ""
            Dim transID As Integer = 0
            Dim max As Decimal = 0
            Dim FirstFiscalDay As Date
            Focus_Txt.Focus()
            ' Committing a pending grid edit first makes a value still being typed in a cell part
            ' of the grid before the checks run.
            If DG_Entry.CurrentCell IsNot Nothing Then
                DG_Entry.CommitEdit(DataGridViewDataErrorContexts.Commit)
                DG_Entry.CurrentCell.Selected = False
            End If
            If TransDate_Dtp.Text = "" Then
                NewInfo = "Please enter the transaction date!"
                System.Console.Beep()
                Main_Frm.Status_Lbl.Text = NewInfo
                InfoAll = Main_Frm.Status_Lbl.Text
                TransDate_Dtp.Focus()
                Main_Frm.InfoTimer.Enabled = True
                Exit Sub
            End If
            ' Dates before the opening balances day are refused before the database is opened.
            If TransDate_Dtp.Value < InitialSettings.OBFirstDay Then
                MsgBox("No Transactions can be made prior to the opening balances date!" + vbCrLf + "Please select another date post the opening balances date.", MsgBoxStyle.OkOnly, Me.Text)
                TransDate_Dtp.Focus()
                Exit Sub
            End If
            'Making sure the transaction date falls in a year that is not locked
            I = "select * from FiscalYears order by FiscalYears.FY"
            ' The same Jet OLE DB connection string is used for both lookups, and the connection
            ' is closed and reopened between them.
            .ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + GlobalSubs.FolderPath + GlobalSubs.DBFileName + ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
            .Open()
            ' The arguments 3, 3 are ADO's adOpenStatic cursor and adLockOptimistic lock. The
            ' static cursor gives the real RecordCount that the loop and the last-record test
            ' below depend on.
            rs.Open(I, db, 3, 3)

            If rs.RecordCount > 0 Then
                rs.MoveFirst()
                ' Walks the fiscal years in FY order, looking for the one whose first and last
                ' days enclose the date. The first match jumps to label 100 with the recordset
                ' still on that row and id holding its position.
                For id = 0 To rs.RecordCount - 1
                    If TransDate_Dtp.Value >= rs.Fields("FirstDayinFY").Value And TransDate_Dtp.Value <= rs.Fields("LastDayinFY").Value Then
                        If rs.Fields("Status").Value <> "Locked" Then
                            ' For a saved transaction (non-empty TransID_Txt), NoCrossFY must also
                            ' accept the new date, so an existing entry cannot be moved into
                            ' another fiscal year.
                            If TransID_Txt.Text <> "" Then
                                If NoCrossFY(TransDate_Dtp.Value, TransID_Txt.Text) = False Then
                                    MsgBox("Transaction date cannot be changed to a date in a fiscal year other than the original Fiscal Year of that entry!" + vbCrLf + vbCrLf + "Please select a date that falls under the same Fiscal Year", vbOKOnly, Me.Text)
                                    System.Console.Beep()
                                    TransDate_Dtp.Focus()
                                    rs.Close()
                                    db.Close()
                                    Exit Sub
                                End If
                            End If
                            GoTo 100
                        Else
                            MsgBox("The selected date falls in a closed Fscal Year. No Entries can be made to a closed Fiscal Year!" + vbCrLf + "Please select another date in an open Fiscal year", vbOKOnly, Me.Text)
                            TransDate_Dtp.Focus()
                            rs.Close()
                            db.Close()
                            Exit Sub
                        End If
                    End If
                    rs.MoveNext()
                Next
                ' Reached only when no year's range contains the date.
                MsgBox("Please select a valid date that falls in an open Fiscal Year!", vbOKOnly, Me.Text)
                TransDate_Dtp.Focus()
                rs.Close()
                db.Close()
                Exit Sub
            Else
                MsgBox("Please select a valid date that falls in an open Fiscal Year!", vbOKOnly, Me.Text)
                TransDate_Dtp.Focus()
                rs.Close()
                db.Close()
                Exit Sub
            End If
100:        FiscalYear = rs.Fields("FY").Value
            ' The combo follows the year found for the date. TransMonth is the calendar month
            ' converted to a fiscal-month index by InitialSettings.FYMthsNoToIndex.
            FiscalYear_Cbx.Text = FiscalYear
            TransMonth = InitialSettings.FYMthsNoToIndex(Month(TransDate_Dtp.Value))

            ' Looks at the next year in FY order to warn that its carried-forward opening balances
            ' need recalculating. With three years and a date in the second, id is 1 and
            ' RecordCount - 1 is 2, so the next row is read. With a date in the third, id equals 2
            ' and the step is skipped, so MoveNext never goes past the last row.
            If id <> (rs.RecordCount - 1) Then 'Ignore for last record
                rs.MoveNext()
                If rs.Fields("OB_CF").Value = "Y" Then
                    MsgBox("Opening Balances were previously carried forward to fiscal year " & rs.Fields("FY").Value & "." & vbCrLf & "Please note that you will need to re-run the balances carry forward function (in control/tools/fiscal years) so ELLEVIO can calculate the correct opening balances for " & rs.Fields("FY").Value & ".", vbOKOnly, Me.Text)
                End If
            End If


            rs.Close()
            db.Close()
            ' A zero TransAmount counts as no amount entered.
            If TransAmount = 0 Then
                MsgBox("Please enter Receipt Amount!", MsgBoxStyle.OkOnly, Me.Text)
                Amount_Txt.Focus()
                Exit Sub
            End If
            If Customer_Cbx.Text = "" Then 'Money in Account
                MsgBox("Please select customer account!", MsgBoxStyle.OkOnly, Me.Text)
                Customer_Cbx.Focus()
                Exit Sub
            End If

            ' The customer name is passed through ReplaceApost before being placed inside the
            ' quoted SQL literal, and it must match an Account row in COA.
            I = "select * from COA where COA.Account ='" + ReplaceApost(Customer_Cbx.Text) + "' "
            .ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + GlobalSubs.FolderPath + GlobalSubs.DBFileName + ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
            .Open()
            rs.Open(I, db, 3, 3)

            If rs.RecordCount = 0 Then 'If it does not exist in the database then send an error message
                MsgBox("Please enter a valid Customer Name!", MsgBoxStyle.OkOnly, Me.Text)
                Customer_Cbx.Focus()
                rs.Close()
                db.Close()
                Exit Sub

            End If
            rs.Close()
            db.Close()
            ' Save becomes available only after every check has passed, and Validate is disabled
            ' until the next edit.
            Save_Btm.Enabled = True
            Validate_Btm.Enabled = False
            ' Status comes from the two totals: with nothing unapplied it is Applied, with nothing
            ' applied it is Unapplied, and otherwise it is Partially Applied. For example, 200
            ' applied and 300 unapplied gives Partially Applied.
            If UnappliedAmount = 0 Then
                Status = "Applied"
            Else
                If AppliedAmount = 0 Then
                    Status = "Unapplied"
                Else
                    Status = "Partially Applied"

                End If
            End If
            NewInfo = "The entry is validated. Please press the Save Button to save the entry!"
            Main_Frm.Status_Lbl.Text = NewInfo
            InfoAll = Main_Frm.Status_Lbl.Text
            Main_Frm.InfoTimer.Enabled = True
        End With
        Exit Sub
errHandler:
        ' State is checked before each Close because the error can occur before the objects were
        ' opened or after they were already closed.
        If rs.State <> ObjectStateEnum.adStateClosed Then rs.Close()
        If db.State <> ObjectStateEnum.adStateClosed Then db.Close()
        MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)


    End Sub
End Class
