' Drives the journal-entry form's edit mode, transaction-number entry, first/previous/next/last
' browsing, fiscal-year switching, clearing and save dispatch. Each navigation button first calls
' TransNavigation, which queries the Transactions table for the current FiscalYear and TransType
' and fills the shared FirstTrans, LastTrans, NextTrans, PreviousTrans and CurrTrans. The button
' then writes the chosen number into TransNo_Txt and TransNo and calls FindEntry. Edit unlocks the
' fields that fit the transaction type and records OldPeriod, OldTaxAmount, LineDrAmount and
' LineCrAmount before the user changes anything. The Save button chooses Save or SaveChanges
' depending on whether TransID_Txt is empty.
Imports ADODB
Imports Microsoft.Office.Interop 'Office.interop.excel 'by adding Microsoft.Office.interob.excel into references you can manipulate the excel worksheet
Imports System.IO 'by adding this you can access txt files


Partial Public Class GE_Frm
    Inherits System.Windows.Forms.Form

#Region "Subs"

    'SubRoutine for Editing a transaction
    Sub Edit()
        ' On Error Resume Next

        'Get Origin after edit is done....
        If Origin_Lbl.Text <> "" Then
            ' Origin is only overwritten when the label shows a value, so an empty label keeps
            ' whatever Origin already held.
            Origin = Origin_Lbl.Text
        End If

        ' TransDate_Dtp_ValueChanged and txtEdit_KeyDown both test this flag, so from here on date
        ' changes and grid keys are handled as edits.
        EditMode = True

        ' Captures the period of the date as loaded, before the date picker is unlocked below; the
        ' month number, e.g. 3 for March, is passed to FYMthsNoToIndex to pick the PeriodCol
        ' entry.
        OldPeriod = PeriodCol(InitialSettings.FYMthsNoToIndex(TransDate_Dtp.Value.Month))

        ' The number, fiscal year, navigation and find controls are locked so a different
        ' transaction cannot be loaded while this one is being edited.
        TransNo_Txt.Enabled = False
        TransDate_Dtp.Enabled = True
        FiscalYear_Cbx.Enabled = False
        TransNavigation_Pnl.Enabled = False
        FindTrans_Btm.Enabled = False

        TransDesc_Txt.ReadOnly = False
        ' This focus does not last: the routine ends by focusing TransDate_Dtp.
        TransDesc_Txt.Focus()

        ' Only Validate, Save and Cancel stay usable during an edit; New, Edit, Delete and Copy
        ' are blocked.
        New_Btm.Enabled = False
        Validate_Btm.Enabled = True
        Save_Btm.Enabled = True
        Cancel_Btm.Enabled = True
        Edit_Btm.Enabled = False
        Delete_Btm.Enabled = False
        Copy_Btm.Enabled = False

        ' Turned off here and switched back on below only for "Vendor Invoice".
        InvoiceDueDate_Dtp.Enabled = False

        TransNo_Txt.BackColor = Color.WhiteSmoke
        TransDesc_Txt.BackColor = Color.White

        ' Each branch resets the locked due dates to today and clears the locked check or invoice
        ' numbers. Fields left open for the type keep their stored values.
        If TransactionType_Cbx.Text = "Depreciation" Then
            ' The type tests compare exact text. "Depreciation", "Accruals/Payables" and any type
            ' none of the tests match (final Else) lock both reference numbers and both due dates.
            ' "Vendor Invoice" opens only the invoice fields, and the payment types open only the
            ' check number and payment due date.
            CheckNo_Txt.ReadOnly = True
            CheckNo_Txt.BackColor = Color.WhiteSmoke

            InvoiceNo_Txt.ReadOnly = True
            InvoiceNo_Txt.BackColor = Color.WhiteSmoke

            PaymentDueDate_Dtp.Enabled = False
            InvoiceDueDate_Dtp.Enabled = False

            PaymentDueDate_Dtp.Value = Today
            InvoiceDueDate_Dtp.Value = Today

            CheckNo_Txt.Text = ""
            InvoiceNo_Txt.Text = ""

        ElseIf TransactionType_Cbx.Text = "Accruals/Payables" Then
            CheckNo_Txt.ReadOnly = True
            CheckNo_Txt.BackColor = Color.WhiteSmoke

            InvoiceNo_Txt.ReadOnly = True
            InvoiceNo_Txt.BackColor = Color.WhiteSmoke

            PaymentDueDate_Dtp.Enabled = False
            InvoiceDueDate_Dtp.Enabled = False

            PaymentDueDate_Dtp.Value = Today
            InvoiceDueDate_Dtp.Value = Today

            CheckNo_Txt.Text = ""
            InvoiceNo_Txt.Text = ""

        ElseIf TransactionType_Cbx.Text = "Vendor Invoice" Then
            CheckNo_Txt.ReadOnly = True
            CheckNo_Txt.BackColor = Color.WhiteSmoke

            InvoiceNo_Txt.ReadOnly = False
            InvoiceNo_Txt.BackColor = Color.White

            PaymentDueDate_Dtp.Enabled = False
            InvoiceDueDate_Dtp.Enabled = True

            PaymentDueDate_Dtp.Value = Today

            CheckNo_Txt.Text = ""

        ElseIf TransactionType_Cbx.Text = "Prepaid Expenses" Then
            CheckNo_Txt.ReadOnly = False
            CheckNo_Txt.BackColor = Color.White

            InvoiceNo_Txt.ReadOnly = True
            InvoiceNo_Txt.BackColor = Color.WhiteSmoke

            PaymentDueDate_Dtp.Enabled = True
            InvoiceDueDate_Dtp.Enabled = False

            InvoiceDueDate_Dtp.Value = Today

            InvoiceNo_Txt.Text = ""

        ElseIf TransactionType_Cbx.Text = "Expenses Payment" Or TransactionType_Cbx.Text = "Expenses Paid by Shareholders" Then
            CheckNo_Txt.ReadOnly = False
            CheckNo_Txt.BackColor = Color.White

            InvoiceNo_Txt.ReadOnly = True
            InvoiceNo_Txt.BackColor = Color.WhiteSmoke

            PaymentDueDate_Dtp.Enabled = True
            InvoiceDueDate_Dtp.Enabled = False

            InvoiceDueDate_Dtp.Value = Today

            InvoiceNo_Txt.Text = ""

        ElseIf TransactionType_Cbx.Text = "Payment to Vendor" Then
            CheckNo_Txt.ReadOnly = False
            CheckNo_Txt.BackColor = Color.White

            InvoiceNo_Txt.ReadOnly = True
            InvoiceNo_Txt.BackColor = Color.WhiteSmoke

            PaymentDueDate_Dtp.Enabled = True
            InvoiceDueDate_Dtp.Enabled = False

            InvoiceDueDate_Dtp.Value = Today

            InvoiceNo_Txt.Text = ""

        ElseIf TransactionType_Cbx.Text = "Other Payments" Then
            CheckNo_Txt.ReadOnly = False
            CheckNo_Txt.BackColor = Color.White

            InvoiceNo_Txt.ReadOnly = True
            InvoiceNo_Txt.BackColor = Color.WhiteSmoke

            PaymentDueDate_Dtp.Enabled = True
            InvoiceDueDate_Dtp.Enabled = False

            InvoiceDueDate_Dtp.Value = Today

            InvoiceNo_Txt.Text = ""

        Else
            CheckNo_Txt.ReadOnly = True
            CheckNo_Txt.BackColor = Color.WhiteSmoke

            InvoiceNo_Txt.ReadOnly = True
            InvoiceNo_Txt.BackColor = Color.WhiteSmoke

            PaymentDueDate_Dtp.Enabled = False
            InvoiceDueDate_Dtp.Enabled = False

            PaymentDueDate_Dtp.Value = Today
            InvoiceDueDate_Dtp.Value = Today

            CheckNo_Txt.Text = ""
            InvoiceNo_Txt.Text = ""
        End If

        GridCtr_Pnl.Enabled = False
        GridCtr2_Pnl.Enabled = False

        Dr_Entry.ClearSelection()

        ' The new-row placeholder is turned off before the loop, because while it is on RowCount
        ' includes that empty last row and its cells would be read as well.
        Dr_Entry.AllowUserToAddRows = False
        Dr_Entry.ReadOnly = False
        Dr_Entry.GridColor = Color.DodgerBlue
        Dr_Entry.BackgroundColor = Color.White
        Dr_Entry.DefaultCellStyle.BackColor = Color.White
        Dr_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.White
        ' These cells stay read-only during an edit; the loop below shades columns 0 to 2 grey and
        ' every other column white.
        AccID.ReadOnly = True
        Account.ReadOnly = True
        DrCR.ReadOnly = True

        Dim I As Integer
        Dim C As Integer
        ' OldTaxAmount, LineDrAmount and LineCrAmount are rebuilt from scratch on every call, so
        ' they hold the amounts as loaded, not those from an earlier edit.
        OldTaxAmount = 0

        LineDrAmount.Clear()

        For I = 0 To Dr_Entry.RowCount - 1
            For C = 0 To Dr_Entry.Columns.Count - 1
                If C <> 0 And C <> 1 And C <> 2 Then
                    Dr_Entry(C, I).Style.BackColor = Color.White
                Else
                    Dr_Entry(C, I).Style.BackColor = Color.WhiteSmoke
                End If
            Next

            ' Keyed by row index with the column-3 value, e.g. rows of 100 and 40 give entries
            ' 0→100 and 1→40.
            LineDrAmount.Add(I, Dr_Entry(3, I).Value)
            ' Column 5 is summed only when the Tax column is editable. Tax cells of 10 and 5 give
            ' OldTaxAmount 15; otherwise it stays 0.
            If Tax.ReadOnly = False Then OldTaxAmount += Dr_Entry(5, I).Value
        Next

        ' One font object serves the header cells of both grids.
        Dim HCellFont As New Font("Level0f", 8.25, FontStyle.Regular)

        For Each DataCol In Dr_Entry.Columns
            DataCol.headercell.style.backcolor = Color.CadetBlue
            DataCol.HeaderCell.Style.Font = HCellFont
            DataCol.HeaderCell.style.forecolor = Color.White
        Next

        Cr_Entry.ClearSelection()
        Cr_Entry.ReadOnly = False

        Account2.ReadOnly = True
        AccID2.ReadOnly = True
        DrCr2.ReadOnly = True

        ' Same snapshot for the credit grid, with no tax total.
        LineCrAmount.Clear()

        ' Placeholder row turned off before the loop for the same reason as on the debit grid.
        Cr_Entry.AllowUserToAddRows = False
        Cr_Entry.GridColor = Color.DodgerBlue
        Cr_Entry.BackgroundColor = Color.White
        Cr_Entry.DefaultCellStyle.BackColor = Color.White
        Cr_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.White

        For I = 0 To Cr_Entry.RowCount - 1
            For C = 0 To Cr_Entry.Columns.Count - 1
                If C <> 0 And C <> 1 And C <> 2 Then
                    Cr_Entry(C, I).Style.BackColor = Color.White
                Else
                    Cr_Entry(C, I).Style.BackColor = Color.WhiteSmoke
                End If
            Next
            LineCrAmount.Add(I, Cr_Entry(3, I).Value)
        Next

        For Each DataCol In Cr_Entry.Columns
            DataCol.headercell.style.backcolor = Color.CadetBlue
            DataCol.HeaderCell.Style.Font = HCellFont
            DataCol.HeaderCell.style.forecolor = Color.White
        Next

        ' A second clear after the restyling, so no cell shows as selected when editing starts.
        If Dr_Entry.CurrentCell IsNot Nothing Then
            Dr_Entry.ClearSelection()
        End If

        If Cr_Entry.CurrentCell IsNot Nothing Then
            Cr_Entry.ClearSelection()
        End If

        ' This is the last focus call, so the date picker, not the description, has focus when
        ' Edit returns.
        TransDate_Dtp.Focus()

    End Sub

#End Region

#Region "Find Trans No"

    Private Sub TransNo_Txt_GotFocus(sender As Object, e As EventArgs) Handles TransNo_Txt.GotFocus
        ' On Error Resume Next
        Dim HLabelFont As Font = BoldLevelFont
        ' The label is shown in bold with an amber background while the box has focus; LostFocus
        ' puts back the regular font and colours.
        TransNo_Lbl.Font = HLabelFont

        TransNo_Lbl.BackColor = Color.FromArgb(242, 180, 9)
        TransNo_Lbl.ForeColor = Color.White
    End Sub
    Private Sub TransNo_Txt_KeyDown(sender As Object, e As KeyEventArgs) Handles TransNo_Txt.KeyDown
        ' On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            ' Enter with an empty box does nothing. Otherwise Val reads the digits (e.g. "42"
            ' gives 42) and FindEntry loads that number.
            If TransNo_Txt.Text <> "" Then
                TransNo = Val(TransNo_Txt.Text)

                FindEntry()

            End If
        End If

        ' F2 triggers the find button whether or not the box has text.
        If e.KeyCode = Keys.F2 Then
            FindTrans_Btm.PerformClick()
        End If

    End Sub
    Private Sub TransNo_Txt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TransNo_Txt.KeyPress
        ' On Error Resume Next
        If Char.IsDigit(e.KeyChar) = False Then
            ' Backspace, Enter and Escape (character 27) pass through; any other non-digit is
            ' swallowed.
            If e.KeyChar = Chr(Keys.Back) Or e.KeyChar = Chr(Keys.Enter) Then
                e.Handled = False
            ElseIf e.KeyChar = Chr(27) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        Else
            ' A "0" is blocked whenever the text already starts with "0", so "00" cannot be typed.
            ' A first "0", or a "0" after text starting with "1", is accepted.
            If e.KeyChar = "0" Then
                If TransNo_Txt.Text.StartsWith("0") Then
                    e.Handled = True
                End If
            Else
                e.Handled = False
            End If
        End If
    End Sub
    Private Sub TransNo_Txt_LostFocus(sender As Object, e As EventArgs) Handles TransNo_Txt.LostFocus
        ' On Error Resume Next
        Dim HLabelFont As Font = RegularLevelFont
        TransNo_Lbl.Font = HLabelFont

        TransNo_Lbl.BackColor = Color.Transparent
        TransNo_Lbl.ForeColor = Color.Black
    End Sub

#End Region

#Region "Editing Part of the Datagridview"

    Private Sub txtEdit_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEdit.KeyDown
        ' On Error Resume Next
        If Dr_Entry.ReadOnly = False And Dr_Entry.CurrentCell IsNot Nothing Then
            ' GridType is set only in edit mode, with an editable debit grid and a current cell.
            If EditMode = True Then
                'SCRIPT FOR EDITING
                If Dr_Entry.CurrentCell.ColumnIndex = 1 And Dr_Entry.Columns(0).ReadOnly = False Then
                ElseIf Dr_Entry.CurrentCell.ColumnIndex = 0 And Dr_Entry.Columns(1).ReadOnly = False Then
                End If

                GridType = "DrGrid"
            End If
        End If
    End Sub

#End Region

#Region "Trans Navigation Buttons"

    ''' <summary>
    ''' Has no Handles clause, so this declaration binds it to no event; it reloads whatever TransNo
    ''' already holds.
    ''' </summary>
    Private Sub ViewTrans_Btm_Click(sender As Object, e As EventArgs)
        FindEntry()
    End Sub

    Private Sub TransFirst_Btm_Click(sender As Object, e As EventArgs) Handles TransFirst_Btm.Click
        ' On Error Resume Next
        TransNavigation()

        ' A zero from TransNavigation means no transaction exists for this fiscal year and type,
        ' or the query failed.
        If FirstTrans <> 0 Then
            ' The number passes through the text box because TransNavigation searches for the
            ' box's text on the next click; TransNo is then read back from the box.
            TransNo_Txt.Text = FirstTrans
            TransNo = TransNo_Txt.Text

            FindEntry()

        Else
            NewInfo = "No Transactions found!"
            Main_Frm.InfoTimer.Enabled = True
            Main_Frm.Status_Lbl.Text = NewInfo
            TransNo_Txt.Focus()
        End If
    End Sub
    Private Sub TransNext_Btm_Click(sender As Object, e As EventArgs) Handles TransNext_Btm.Click
        ' On Error Resume Next
        TransNavigation()

        ' At the last transaction NextTrans equals it, so Next reloads the same entry without
        ' wrapping. A number not found in the set sends Next to the first transaction.
        If NextTrans <> 0 Then
            TransNo_Txt.Text = NextTrans
            TransNo = TransNo_Txt.Text

            FindEntry()

        Else
            NewInfo = "No Transactions found!"
            Main_Frm.InfoTimer.Enabled = True
            Main_Frm.Status_Lbl.Text = NewInfo
            TransNo_Txt.Focus()
        End If
    End Sub
    Private Sub TransLast_Btm_Click(sender As Object, e As EventArgs) Handles TransLast_Btm.Click
        ' On Error Resume Next
        TransNavigation()

        If LastTrans <> 0 Then
            TransNo_Txt.Text = LastTrans
            TransNo = TransNo_Txt.Text

            FindEntry()

        Else
            NewInfo = "No Transactions found!"
            Main_Frm.InfoTimer.Enabled = True
            Main_Frm.Status_Lbl.Text = NewInfo
            TransNo_Txt.Focus()
        End If
    End Sub
    Private Sub TransPrevious_Btm_Click(sender As Object, e As EventArgs) Handles TransPrevious_Btm.Click
        'Moving to previous transaction
        ' On Error Resume Next
        TransNavigation()

        ' At the first transaction PreviousTrans equals it, so the same entry reloads. A number
        ' not found sends Previous to the last transaction.
        If PreviousTrans <> 0 Then
            TransNo_Txt.Text = PreviousTrans
            TransNo = TransNo_Txt.Text

            FindEntry()

        Else
            NewInfo = "No Transactions found!"
            Main_Frm.InfoTimer.Enabled = True
            Main_Frm.Status_Lbl.Text = NewInfo
            TransNo_Txt.Focus()
        End If
    End Sub

    Sub TransNavigation()
        'By this routine you can scroll through all transaction in database
        On Error GoTo Err_Handler
        ' Zeroed first, so an empty result leaves the buttons reporting that no transactions were
        ' found.
        FirstTrans = 0
        LastTrans = 0
        NextTrans = 0
        PreviousTrans = 0

        Dim CN As ADODB.Connection
        CN = New ADODB.Connection
        Dim CN2 As ADODB.Connection
        CN2 = New ADODB.Connection

        Dim RS As ADODB.Recordset
        RS = New ADODB.Recordset
        Dim RS2 As ADODB.Recordset
        RS2 = New ADODB.Recordset

        ' Sorting by Trans_No makes First and Last the smallest and largest numbers, and Next and
        ' Previous the numeric neighbours within the same fiscal year and type.
        Dim SQL As String = "select * from Transactions where Transactions.Fiscal_Year=? and Transactions.Type=? order by Transactions.Trans_No"

        CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
        CN.Open()

        Dim Cmd As New ADODB.Command
        Cmd.ActiveConnection = CN
        Cmd.CommandText = SQL
        ' The ? placeholders are bound by position, so FiscalYear must be appended before
        ' TransType; the & "" turns a Nothing value into an empty string.
        Cmd.Parameters.Append(Cmd.CreateParameter("FiscalYear", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, FiscalYear & ""))
        Cmd.Parameters.Append(Cmd.CreateParameter("TransType", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, TransType & ""))
        ' A static cursor gives a real RecordCount and allows MovePrevious; a forward-only cursor
        ' reports RecordCount as -1.
        RS.Open(Cmd, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        ' With no matching rows, First, Last, Next and Previous stay at the zero values set at the
        ' start, and CurrTrans is not assigned here.
        If RS.RecordCount > 0 Then
            RS.MoveLast()
            LastTrans = RS.Fields("Trans_No").Value
            RS.MoveFirst()
            FirstTrans = RS.Fields("Trans_No").Value
            ' When the box is empty, the Else further down makes the first transaction current.
            If TransNo_Txt.Text <> "" Then
                NextTrans = FirstTrans
                PreviousTrans = LastTrans

                ' This first pass finds the typed number and sets NextTrans to the row after it,
                ' or leaves it on the number itself at the last row. For numbers 3, 5, 8: typing 5
                ' gives Next 8, and typing 8 gives Next 8.
                For i As Integer = 0 To RS.RecordCount - 1

                    If RS.Fields("Trans_No").Value = TransNo_Txt.Text Then
                        CurrTrans = RS.Fields("Trans_No").Value

                        If i < RS.RecordCount - 1 Then
                            RS.MoveNext()
                            NextTrans = RS.Fields("Trans_No").Value

                            Exit For

                        Else
                            NextTrans = LastTrans

                            ' Whenever the number is found, the second pass below assigns
                            ' PreviousTrans again, replacing any value set in this branch.
                            If i > 1 Then
                                RS.MovePrevious()
                                RS.MovePrevious()
                                PreviousTrans = RS.Fields("Trans_No").Value

                            Else
                                If i > 0 Then

                                    RS.MovePrevious()
                                    PreviousTrans = RS.Fields("Trans_No").Value

                                Else
                                    PreviousTrans = FirstTrans

                                End If

                            End If

                        End If

                    End If

                    RS.MoveNext()
                Next

100:
                ' The second pass starts again from the top and sets PreviousTrans to the row
                ' before the match. For 3, 5, 8: typing 5 gives Previous 3, and typing 3 gives
                ' Previous 3 itself.
                RS.MoveFirst()

                For i As Integer = 0 To RS.RecordCount - 1

                    ' If the typed number is not in the set, neither pass changes CurrTrans, and
                    ' Next and Previous stay on the first and the last transaction.
                    If RS.Fields("Trans_No").Value = TransNo_Txt.Text Then
                        CurrTrans = RS.Fields("Trans_No").Value

                        If i > 0 Then
                            RS.MovePrevious()
                            PreviousTrans = RS.Fields("Trans_No").Value

                            Exit For

                        Else
                            PreviousTrans = FirstTrans

                        End If

                    End If

                    RS.MoveNext()
                Next

            Else
                ' With no typed number, the first transaction is current and Next and Previous
                ' point to the first and last.
                CurrTrans = FirstTrans
                NextTrans = FirstTrans
                PreviousTrans = LastTrans
            End If
200:
        End If

        RS.Close()
        CN.Close()
        Exit Sub

' Closes whatever is still open, then rechecks the database link. If DBConnected is False the form
' is disposed; otherwise a general message is shown and the navigation numbers keep whatever was
' set before the error.
Err_Handler:
        If RS IsNot Nothing AndAlso RS.State <> ADODB.ObjectStateEnum.adStateClosed Then RS.Close()
        If CN IsNot Nothing AndAlso CN.State <> ADODB.ObjectStateEnum.adStateClosed Then CN.Close()
        DBCheckCommunicated()
        If DBConnected = False Then
            Me.Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", , Me.Text)
        End If
        Exit Sub
    End Sub

#End Region

#Region "Fiscal Year"

    Private Sub FiscalYear_Cbx_GotFocus(sender As Object, e As EventArgs) Handles FiscalYear_Cbx.GotFocus
        ' Same amber highlight as the transaction-number label, undone on LostFocus.
        Dim HLabelFont As Font = BoldLevelFont
        FiscalYear_Lbl.Font = HLabelFont

        FiscalYear_Lbl.BackColor = Color.FromArgb(242, 180, 9)
        FiscalYear_Lbl.ForeColor = Color.White
    End Sub
    Private Sub FiscalYear_Cbx_LostFocus(sender As Object, e As EventArgs) Handles FiscalYear_Cbx.LostFocus
        Dim HLabelFont As Font = RegularLevelFont
        FiscalYear_Lbl.Font = HLabelFont

        FiscalYear_Lbl.BackColor = Color.Transparent
        FiscalYear_Lbl.ForeColor = Color.Black
    End Sub
    Private Sub FiscalYear_Cbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FiscalYear_Cbx.SelectedIndexChanged
        ' On Error Resume Next
        If FiscalYear_Cbx.Enabled = True Then
            ' Reacts only while the combo is enabled, so selections made while Edit keeps it
            ' disabled are ignored. The setup entry opens the fiscal-year settings through a chain
            ' of button clicks, then selects item 0. If that changes the index, the handler runs
            ' again and, through the Else branch, resets the form for the first year.
            If FiscalYear_Cbx.Text = "...Setup..." Then

                Main_Frm.Control_Btm.PerformClick()
                Control_Frm.Focus()
                Control_Frm.Activate()
                Control_Frm.InitialSetup_Btm.PerformClick()
                Control_Frm.FiscalYear_Btm.PerformClick()
                Control_Frm.FYSettings_Btm.PerformClick()
                FiscalYear_Cbx.SelectedIndex = 0
            Else
                ' Reset runs before FiscalYear changes, so the form is empty when the new year
                ' takes effect.
                Reset()
                FiscalYear = FiscalYear_Cbx.Text
            End If
        End If
    End Sub

#End Region

#Region "Reset Button"

    Sub Reset()
        ' On Error Resume Next
        TransID_Txt.Text = ""
        ' Clearing TransID_Txt makes the next Save click go through Save instead of SaveChanges.
        TransNo_Txt.Text = ""
        ' Setting today's date raises ValueChanged only when the date actually differs.
        TransDate_Dtp.Value = Today
        TransDesc_Txt.Text = ""
        TransactionType_Cbx.Text = ""
        InvoiceNo_Txt.Text = ""
        InvoiceDueDate_Dtp.Value = Today
        CheckNo_Txt.Text = ""
        PaymentDueDate_Dtp.Value = Today
        Origin_Lbl.Text = ""
        DateCreated_Lbl.Text = ""
        CreatedBy_Lbl.Text = ""
        LastUpdated_Lbl.Text = ""
        Dr_Entry.Rows.Clear()
        Cr_Entry.Rows.Clear()
        ' Recomputed after both grids are emptied, so any totals Calculate shows reflect no lines.
        Calculate()
    End Sub

#End Region

#Region "Validatebutton"
    Private Sub TransDate_Dtp_ValueChanged(sender As Object, e As EventArgs) Handles TransDate_Dtp.ValueChanged
        Try
            If EditMode Then
                ' In edit mode any date change switches Save off and Validate on, so a moved date
                ' must be validated again before saving.
                Validate_Btm.Enabled = True
                Save_Btm.Enabled = False
            End If
        Catch ex As Exception
            'Do nothing
        End Try
    End Sub
#End Region

#Region "Deselect Rows"
    Private Sub Dr_Entry_LostFocus(sender As Object, e As EventArgs) Handles Dr_Entry.LostFocus
        ' On Error Resume Next
        Dr_Entry.ClearSelection()
    End Sub


#End Region

#Region "Save,new,Save and new"

    Private Sub CreateNew_Btm_Click(sender As Object, e As EventArgs) Handles New_Btm.Click
        CreateNew()
    End Sub
    Private Sub Save_Btm_Click(sender As Object, e As EventArgs) Handles Save_Btm.Click
        ' On Error Resume Next
        Cursor = Cursors.WaitCursor
        ' An empty TransID_Txt, as left by Reset, means the form holds no stored transaction, so
        ' Save runs; a loaded ID routes to SaveChanges.
        If TransID_Txt.Text = "" Then    'this save depending  whether you want to save  new or editing of data
            Save()

        Else : SaveChanges()

        End If

        Cursor = Cursors.Default
    End Sub

#End Region


End Class
