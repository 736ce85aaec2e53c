' Event handlers for a receipt entry form that spreads one receipt amount across invoice rows in
' the DG_Entry grid. On each invoice row, column 7 holds the applied portion, column 6 is the most
' that row can take, and column 0 flags the row as applied. The last two rows hold "Total Applied"
' and "Total Unapplied". The handlers share the TransAmount, AppliedAmount, UnappliedAmount and
' Validation fields, keep UnappliedAmount equal to TransAmount minus AppliedAmount, and write both
' totals into the grid after each change. Any amount change disables Save and enables Validate, so
' the receipt has to be validated again before saving.
Partial Public Class RC_Frm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' In edit mode, parses the receipt amount, shows it as currency and recomputes the unapplied
    ''' balance. Clearing the field resets every application. If the new amount is below what is
    ''' already applied, the rows are re-spread automatically. Example: 300 applied, new amount 250,
    ''' so unapplied becomes -50, a status message shows and AutoApply refills the rows within 250.
    ''' </summary>
    Private Sub Amount_Txt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Amount_Txt.LostFocus
        On Error Resume Next
        Dim e_Al8_F As New Drawing.Font("Level0f", 8.25, FontStyle.Regular)
        Amount_Lbl.Font = e_Al8_F
        Amount_Lbl.BackColor = Color.WhiteSmoke
        Amount_Lbl.ForeColor = Color.Black
        If EditMode = True Then
            If Not Amount_Txt.Text = "" Then
                ' Under On Error Resume Next a failing CDec skips only this assignment, so
                ' TransAmount keeps its previous value and the steps below run with it.
                TransAmount = CDec(Amount_Txt.Text)
                ' A digit count of -1 uses the regional default. The three TriState.True values
                ' give a leading zero, parentheses for negatives and digit grouping.
                Amount_Txt.Text = FormatCurrency(TransAmount, -1, TriState.True, TriState.True, TriState.True)
                UnappliedAmount = (TransAmount - AppliedAmount)
                If DG_Entry.RowCount > 0 Then
                    AutoApply_Btm.Enabled = True
                End If
                If DG_Entry.RowCount > 0 Then
                    ' The last grid row is the "Total Unapplied" row, so it shows the new balance
                    ' at once.
                    DG_Entry.Item(7, DG_Entry.RowCount - 1).Value = UnappliedAmount
                End If
            Else
                TransAmount = 0
                UnappliedAmount = TransAmount
                ' Clearing the amount zeroes every applied cell and flag through the reset
                ' handler, so no row stays applied against a zero receipt.
                Call Reset_Btm_Click(Reset_Btm, AcceptButton)
                AutoApply_Btm.Enabled = False
            End If

            If TransAmount < AppliedAmount Then
                NewInfo = "Receipt amount is less than previously applied amounts! applied amount was revised!"
                Console.Beep()
                Main_Frm.Status_Lbl.Text = NewInfo
                Main_Frm.InfoTimer.Enabled = True
                ' PerformClick runs AutoAlloc_Btm_Click, which resets every row first and then
                ' reallocates within the smaller amount.
                AutoApply_Btm.PerformClick()
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any edit to the amount in edit mode invalidates a previous validation. AutoApply becomes
    ''' available only when the text is non-empty, the box is enabled and the grid has rows.
    ''' </summary>
    Private Sub Amount_Txt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Amount_Txt.TextChanged
        On Error Resume Next
        If EditMode = True Then
            If Not Amount_Txt.Text = "" Then
                If Amount_Txt.Enabled = True Then
                    If Not DG_Entry.RowCount = 0 Then
                        AutoApply_Btm.Enabled = True
                    End If
                End If
            Else
                AutoApply_Btm.Enabled = False
            End If
            Save_Btm.Enabled = False
            Validate_Btm.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking an invoice row toggles its applied flag. Unchecking sets the applied cell to
    ''' 0, and checking copies the full column 6 amount into it. The header (row -1) and the two
    ''' totals rows are excluded.
    ''' </summary>
    Private Sub DG_Entry_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Entry.CellDoubleClick
        On Error Resume Next
        If e.RowIndex >= 0 And Not e.RowIndex = DG_Entry.RowCount - 1 And Not e.RowIndex = DG_Entry.RowCount - 2 Then
            If DG_Entry.CurrentRow.Cells(0).Value = True Then
                DG_Entry.CurrentRow.Cells(0).Value = False
                DG_Entry.CurrentRow.Cells(7).Value = 0
                ' Moving the current cell through column 7 and back to column 0 ends with the
                ' row's check cell selected before the commit.
                DG_Entry.CurrentCell = DG_Entry.CurrentRow.Cells(7)
                DG_Entry.CurrentCell.Selected = True
                DG_Entry.CurrentCell = DG_Entry.CurrentRow.Cells(0)
                DG_Entry.CurrentCell.Selected = True
                DG_Entry.CommitEdit(DataGridViewDataErrorContexts.Commit)
            Else
                DG_Entry.CurrentRow.Cells(0).Value = True
                DG_Entry.CurrentRow.Cells(7).Value = DG_Entry.CurrentRow.Cells(6).Value
                DG_Entry.CurrentCell = DG_Entry.CurrentRow.Cells(7)
                DG_Entry.CurrentCell.Selected = True
                DG_Entry.CurrentCell = DG_Entry.CurrentRow.Cells(0)
                DG_Entry.CurrentCell.Selected = True
                DG_Entry.CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs after a column 7 edit on an invoice row and keeps the row within both its column 6
    ''' limit and the receipt amount. V is the sum of all applied cells including the new value x, T
    ''' is TransAmount and c is column 6. Example: T=1000, other rows 700, x=350, c=400 gives V=1050
    ''' &gt; T, and since x &gt; V-T and x &lt;= c, x becomes 1000-700=300 with 1000 applied. If c
    ''' were 300 instead, x &gt; c and c &lt;= T-(V-x) = 300, so x becomes 300 with 1000 applied.
    ''' </summary>
    Private Sub DG_Entry_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Entry.CellEndEdit
        On Error Resume Next
        If Not e.RowIndex = DG_Entry.RowCount - 1 And Not e.RowIndex = DG_Entry.RowCount - 2 Then
            If e.ColumnIndex = 7 Then
                ' Applying to an invoice before any receipt amount exists is undone and focus goes
                ' back to the amount box.
                If Amount_Txt.Text = "" And EditMode = True Then
                    DG_Entry.CurrentCell = DG_Entry.CurrentRow.Cells(7)
                    DG_Entry.CurrentRow.Cells(7).Value = 0
                    DG_Entry.CurrentRow.Cells(0).Value = False
                    DG_Entry.CommitEdit(DataGridViewDataErrorContexts.Commit)
                    MsgBox("Please enter the Receipt Amount first and then apply it to the invoices", vbOKOnly, "Receipt")
                    Amount_Txt.Focus()
                    Exit Sub
                End If
                Dim N As Integer
                ' Validation is a shared field summed with +=, and the upper bound skips the two
                ' totals rows. The reset to zero later in this handler keeps the next edit from
                ' adding to this sum.
                For N = 0 To DG_Entry.RowCount - 3
                    Validation += DG_Entry.Item(7, N).Value
                Next

                If Validation > TransAmount Then
                    ' Over-applied case. This branch is taken when lowering only the edited cell
                    ' can bring the total back to T, meaning the other rows alone sum to less than
                    ' T.
                    If DG_Entry.CurrentRow.Cells(7).Value > Validation - TransAmount Then
                        If DG_Entry.CurrentRow.Cells(7).Value <= DG_Entry.CurrentRow.Cells(6).Value Then
                            AppliedAmount = TransAmount
                            UnappliedAmount = 0
                            ' Trims x to what is left after the other rows, so the grid total
                            ' equals T exactly.
                            DG_Entry.CurrentRow.Cells(7).Value = (TransAmount - (Validation - DG_Entry.CurrentRow.Cells(7).Value))
                            DG_Entry.CurrentRow.Cells(0).Value = True
                            DG_Entry.CommitEdit(DataGridViewDataErrorContexts.Commit)
                        ElseIf DG_Entry.CurrentRow.Cells(6).Value <= TransAmount - (Validation - DG_Entry.CurrentRow.Cells(7).Value) Then
                            AppliedAmount = (Validation - DG_Entry.CurrentRow.Cells(7).Value) + DG_Entry.CurrentRow.Cells(6).Value
                            UnappliedAmount = TransAmount - AppliedAmount
                            DG_Entry.CurrentRow.Cells(7).Value = DG_Entry.CurrentRow.Cells(6).Value
                            DG_Entry.CurrentRow.Cells(0).Value = True
                            DG_Entry.CommitEdit(DataGridViewDataErrorContexts.Commit)
                        Else
                            ' Here x exceeds its limit c, and even c does not fit in what remains,
                            ' so the row is cleared instead.
                            AppliedAmount = Validation - DG_Entry.CurrentRow.Cells(7).Value
                            UnappliedAmount = TransAmount - AppliedAmount
                            DG_Entry.CurrentRow.Cells(7).Value = 0
                            DG_Entry.CurrentRow.Cells(0).Value = False
                            DG_Entry.CommitEdit(DataGridViewDataErrorContexts.Commit)
                        End If
                        NewInfo = "No sufficient balance to be applied to this invoice! applied amount was revised!"
                        Console.Beep()
                        Main_Frm.Status_Lbl.Text = NewInfo
                        Main_Frm.InfoTimer.Enabled = True
                    Else
                        ' The other rows already use up the whole receipt, so the edited row gets
                        ' nothing.
                        AppliedAmount = Validation - DG_Entry.CurrentRow.Cells(7).Value
                        UnappliedAmount = TransAmount - AppliedAmount
                        DG_Entry.CurrentRow.Cells(7).Value = 0
                        DG_Entry.CurrentRow.Cells(0).Value = False
                        DG_Entry.CommitEdit(DataGridViewDataErrorContexts.Commit)
                        NewInfo = "No sufficient balance to be applied to this invoice!"
                        Console.Beep()
                        Main_Frm.Status_Lbl.Text = NewInfo
                        Main_Frm.InfoTimer.Enabled = True
                    End If
                Else
                    ' Within the receipt: the value stands if it is within its limit, otherwise it
                    ' is capped at c. Example: T=1000, others 300, x=500, c=400 gives x=400, 700
                    ' applied and 300 unapplied.
                    If DG_Entry.CurrentRow.Cells(7).Value <= DG_Entry.CurrentRow.Cells(6).Value Then
                        AppliedAmount = Validation
                        UnappliedAmount = TransAmount - AppliedAmount
                    Else
                        AppliedAmount = (Validation - DG_Entry.CurrentRow.Cells(7).Value) + DG_Entry.CurrentRow.Cells(6).Value
                        UnappliedAmount = TransAmount - AppliedAmount
                        DG_Entry.CurrentRow.Cells(7).Value = DG_Entry.CurrentRow.Cells(6).Value
                        DG_Entry.CurrentRow.Cells(0).Value = True
                        DG_Entry.CommitEdit(DataGridViewDataErrorContexts.Commit)
                        NewInfo = "No sufficient balance to be applied to this invoice!"
                        Console.Beep()
                        Main_Frm.Status_Lbl.Text = NewInfo
                        Main_Frm.InfoTimer.Enabled = True
                    End If
                End If
                ' Shows the edited cell as currency, and a non-numeric entry is shown as zero
                ' currency.
                If IsNumeric(DG_Entry.CurrentCell.Value) Then
                    DG_Entry.CurrentCell.Value = FormatCurrency(DG_Entry.CurrentCell.Value, -1, TriState.True, TriState.True, TriState.True)
                Else
                    DG_Entry.CurrentCell.Value = FormatCurrency(0, -1, TriState.True, TriState.True, TriState.True)
                End If
            End If
        End If
100:    If DG_Entry.CurrentRow.Cells(7).Value = 0 Then
            ' This step runs for every cell edit, whatever its row or column. The applied flag
            ' follows the amount: zero clears it and anything else sets it.
            DG_Entry.CurrentRow.Cells(0).Value = False
            DG_Entry.CommitEdit(DataGridViewDataErrorContexts.Commit)
        Else
            DG_Entry.CurrentRow.Cells(0).Value = True
            DG_Entry.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If

        Validate_Btm.Enabled = True
        Save_Btm.Enabled = False

        Validation = 0
        ' The totals rows are always the last two rows, so these indexes stay valid as long as the
        ' sorted-event rebuild keeps them at the bottom.
        DG_Entry.Item(7, DG_Entry.RowCount - 2).Value = AppliedAmount
        DG_Entry.Item(7, DG_Entry.RowCount - 1).Value = UnappliedAmount

        ' Reset stays available only while something is applied.
        If AppliedAmount > 0 Then
            Reset_Btm.Enabled = True
        Else
            Reset_Btm.Enabled = False
        End If
    End Sub

    Private Sub DG_Entry_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Entry.CellEnter
        On Error Resume Next
        If DG_Entry.CurrentCell.ColumnIndex = 7 Then
            ' Records the value of a column 7 cell on entry into the shared CurrentCellAmt field.
            CurrentCellAmt = DG_Entry.CurrentCell.Value
        End If
    End Sub

    Private Sub DG_Entry_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    End Sub

    ''' <summary>
    ''' Hooks key filtering onto the grid's editing TextBox. Because the grid reuses one editing
    ''' control, each handler is removed before it is added, so it is never attached twice. A
    ''' handler added once stays attached for later columns, which is why txtEdit_KeyPress checks
    ''' the column itself. CType fails for editing controls that are not TextBoxes, and On Error
    ''' Resume Next skips that case.
    ''' </summary>
    Private Sub DG_Entry_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles DG_Entry.EditingControlShowing
        On Error Resume Next
        Dim e_TextBox As TextBox = CType(e.Control, TextBox)
        If DG_Entry.CurrentCell.ColumnIndex = 7 Then
            RemoveHandler e_TextBox.KeyPress, AddressOf txtEdit_KeyPress
            AddHandler e_TextBox.KeyPress, AddressOf txtEdit_KeyPress
        Else
            RemoveHandler e_TextBox.KeyDown, AddressOf txtEdit_KeyDown
            AddHandler e_TextBox.KeyDown, AddressOf txtEdit_KeyDown
        End If
    End Sub

    Private Sub txtEdit_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        On Error Resume Next
        If DG_Entry.CurrentCell.ColumnIndex = 0 Or DG_Entry.CurrentCell.ColumnIndex = 1 Then
            If e.KeyCode = Keys.Enter Then
            End If
        End If
    End Sub

    ''' <summary>
    ''' Key filter for applied-amount edits. It accepts digits, a single ".", Backspace, Enter and
    ''' Escape, and it blocks a second leading zero. Example: with text "0" and the caret at 1, CDbl
    ''' gives 0 and another "0" is refused, while with text "5" the "0" is accepted, giving "50". An
    ''' exception from the Try body, such as CDbl on an unparsable text, leaves e.Handled as already
    ''' set.
    ''' </summary>
    Private Sub txtEdit_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Try
            If DG_Entry.CurrentCell.ColumnIndex = 7 Then
                Dim txt As TextBox = CType(sender, TextBox)
                ' allow only digits, a single decimal point, backspace, enter and escape.
                If Not Char.IsDigit(e.KeyChar) Then
                    ' Every non-digit starts out blocked; the checks below re-allow only ".",
                    ' Backspace, Enter and Escape.
                    e.Handled = True
                    If e.KeyChar = "." Then
                        If txt.Text.Contains(".") Then
                            e.Handled = True
                        Else
                            e.Handled = False
                        End If
                    ElseIf e.KeyChar <> ControlChars.Back AndAlso e.KeyChar <> ControlChars.Cr AndAlso e.KeyChar <> ChrW(27) Then
                        e.Handled = True
                    End If
                End If

                If e.KeyChar = "0" Then
                    If txt.SelectionStart = 0 Then
                        e.Handled = False
                    ElseIf txt.SelectionStart = 1 Then
                        If CDbl(Mid$(txt.Text, 1)) = 0 Then
                            e.Handled = True
                        End If
                    ElseIf txt.SelectionStart = 2 Then
                        If Mid$(txt.Text, 1, 2) = "-0" Then
                            e.Handled = True
                        End If
                    End If
                End If

                ' Backspace and Escape are released here because the first block left them marked
                ' handled.
                If e.KeyChar = ControlChars.Back Or e.KeyChar = ChrW(27) Then
                    e.Handled = False
                End If

                If e.KeyChar = ControlChars.Cr Then
                    e.Handled = False
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sorts by numeric value instead of text, so "100" sorts after "20". Values that Double.Parse
    ''' rejects, such as empty or non-numeric cells, jump to Addrow with e.Handled still False, and
    ''' the grid then uses its default comparison for that pair.
    ''' </summary>
    Private Sub DG_Entry_SortCompare(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles DG_Entry.SortCompare
        On Error GoTo Addrow
        If Double.Parse(e.CellValue1) > Double.Parse(e.CellValue2) Then
            e.SortResult = 1
        ElseIf Double.Parse(e.CellValue1) < Double.Parse(e.CellValue2) Then
            e.SortResult = -1
        Else
            e.SortResult = 0
        End If
        e.Handled = True
        Exit Sub
Addrow:
    End Sub

    Private Sub DG_Entry_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles DG_Entry.Sorted
        On Error Resume Next
        Dim N As Integer
        ' Sorting moves the total rows in among the invoices. The loop walks backwards so that
        ' removing a row does not shift rows still to be checked. Only rows whose column 1 reads
        ' "Total", "Total Applied" or "Total Unapplied" are removed.
        For N = DG_Entry.RowCount - 1 To 0 Step -1
            If DG_Entry.Item(1, N).Value = "Total" Or DG_Entry.Item(1, N).Value = "Total Applied" Or DG_Entry.Item(1, N).Value = "Total Unapplied" Then
                DG_Entry.Rows.Remove(DG_Entry.Rows(N))
            End If
        Next
        ' Rebuilds the "Total Applied" row at the bottom. Its check and amount cells are
        ' read-only, so it can't be applied or typed into.
        DG_Entry.Rows.Add()
        N = DG_Entry.RowCount - 1
        DG_Entry.Item(1, N).Value = "Total Applied"
        DG_Entry.Item(1, N).Style.BackColor = Color.CornflowerBlue
        DG_Entry.Item(2, N).Style.BackColor = Color.CornflowerBlue
        DG_Entry.Item(3, N).Style.BackColor = Color.CornflowerBlue
        DG_Entry.Item(4, N).Style.BackColor = Color.CornflowerBlue
        DG_Entry.Item(5, N).Style.BackColor = Color.CornflowerBlue
        DG_Entry.Item(6, N).Style.BackColor = Color.CornflowerBlue
        DG_Entry.Item(7, N).Style.BackColor = Color.CornflowerBlue
        DG_Entry.Item(1, N).Style.ForeColor = Color.Yellow
        DG_Entry.Item(7, N).Style.ForeColor = Color.Yellow
        DG_Entry.Item(0, N).ReadOnly = True
        DG_Entry.Item(7, N).ReadOnly = True
        DG_Entry.Item(7, N).Style.Alignment = DataGridViewContentAlignment.MiddleRight
        ' Rebuilds the "Total Unapplied" row as the very last row, the position every other
        ' handler expects.
        DG_Entry.Rows.Add()
        N = DG_Entry.RowCount - 1
        DG_Entry.Item(1, N).Value = "Total Unapplied"
        DG_Entry.Item(1, N).Style.BackColor = Color.Yellow
        DG_Entry.Item(2, N).Style.BackColor = Color.Yellow
        DG_Entry.Item(3, N).Style.BackColor = Color.Yellow
        DG_Entry.Item(4, N).Style.BackColor = Color.Yellow
        DG_Entry.Item(5, N).Style.BackColor = Color.Yellow
        DG_Entry.Item(6, N).Style.BackColor = Color.Yellow
        DG_Entry.Item(7, N).Style.BackColor = Color.Yellow
        DG_Entry.Item(1, N).Style.ForeColor = Color.Blue
        DG_Entry.Item(7, N).Style.ForeColor = Color.Blue
        DG_Entry.Item(0, N).ReadOnly = True
        DG_Entry.Item(7, N).ReadOnly = True
        DG_Entry.Item(7, N).Style.Alignment = DataGridViewContentAlignment.MiddleRight

        ' The totals come from the shared fields rather than being summed again, because sorting
        ' reorders rows but does not change the amounts.
        DG_Entry.Item(7, DG_Entry.RowCount - 2).Value = AppliedAmount
        DG_Entry.Item(7, DG_Entry.RowCount - 1).Value = UnappliedAmount

    End Sub

    ''' <summary>
    ''' While editing, the label of the focused input is shown bold on an orange background, and the
    ''' matching LostFocus handler restores it to regular black on WhiteSmoke.
    ''' </summary>
    Private Sub ReceiptType_Cbx_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReceiptType_Cbx.GotFocus
        On Error Resume Next
        If EditMode = True Then
            Dim e_Al8_F As New Drawing.Font("Level0f", 8.25, FontStyle.Bold)
            ReceiptType_Lbl.Font = e_Al8_F
            ReceiptType_Lbl.BackColor = Color.FromArgb(242, 180, 9)
            ReceiptType_Lbl.ForeColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Restores the label whether or not edit mode is on.
    ''' </summary>
    Private Sub ReceiptType_Cbx_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReceiptType_Cbx.LostFocus
        On Error Resume Next
        Dim e_Al8_F As New Drawing.Font("Level0f", 8.25, FontStyle.Regular)
        ReceiptType_Lbl.Font = e_Al8_F
        ReceiptType_Lbl.BackColor = Color.WhiteSmoke
        ReceiptType_Lbl.ForeColor = Color.Black
    End Sub

    Private Sub ReceiptType_Cbx_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Trans_Pnl_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    ''' <summary>
    ''' Clears every applied flag and amount, leaving the whole receipt unapplied. Both totals cells
    ''' are rewritten after each row, so after the last pass Total Applied reads 0 and Total
    ''' Unapplied reads TransAmount (for example 0 and 1000), even though the loop also zeroes those
    ''' rows.
    ''' </summary>
    Private Sub Reset_Btm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Reset_Btm.Click
        On Error Resume Next
        Dim N As Integer
        For N = 0 To DG_Entry.RowCount - 1
            DG_Entry.Item(0, N).Value = False 'ApplyCol
            DG_Entry.Item(7, N).Value = 0 'AppliedCol
            AppliedAmount = 0
            UnappliedAmount = TransAmount - AppliedAmount
            UnappliedAmount = UnappliedAmount
            DG_Entry.Item(7, DG_Entry.RowCount - 2).Value = AppliedAmount
            DG_Entry.Item(7, DG_Entry.RowCount - 1).Value = UnappliedAmount
            DG_Entry.CommitEdit(DataGridViewDataErrorContexts.Commit)
        Next
        If Not DG_Entry.CurrentCell Is Nothing Then
            ' Removes any highlight left from earlier applications.
            DG_Entry.ClearSelection()
        End If
        Reset_Btm.Enabled = False
        Validate_Btm.Enabled = True
        Save_Btm.Enabled = False
    End Sub

    ''' <summary>
    ''' Clears the grid, then fills invoice rows in their current grid order, so the sort order
    ''' decides which invoices are paid first. Each row gets the lesser of its column 6 limit and
    ''' the remaining balance. Example: T=1000 and limits 600, 300, 500 give 600, 300 and 100,
    ''' leaving 0 unapplied. Rows reached after the balance runs out are zeroed and unchecked.
    ''' </summary>
    Private Sub AutoAlloc_Btm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AutoApply_Btm.Click
        On Error GoTo problem
        Call Reset_Btm_Click(Reset_Btm, AcceptButton)
        ' Only the two totals rows exist, so there is nothing to allocate.
        If DG_Entry.RowCount <= 2 Then Exit Sub
        Dim N As Integer
        For N = 0 To DG_Entry.RowCount - 3
            ' The reset just left UnappliedAmount equal to TransAmount, so the first row starts
            ' with the full receipt.
            If UnappliedAmount > 0 Then
                If DG_Entry.Item(6, N).Value <= UnappliedAmount Then
                    DG_Entry.Item(7, N).Value = DG_Entry.Item(6, N).Value
                Else
                    DG_Entry.Item(7, N).Value = UnappliedAmount
                End If
                ' Running sum of allocations; the balance is derived from it after each row.
                AppliedAmount += DG_Entry.Item(7, N).Value
                UnappliedAmount = TransAmount - AppliedAmount
                DG_Entry.CurrentCell = DG_Entry.Item(7, N)
                DG_Entry.Item(7, N).Selected = True
                DG_Entry.Item(0, N).Value = True
                DG_Entry.CommitEdit(DataGridViewDataErrorContexts.Commit)
            Else
                DG_Entry.CurrentCell = DG_Entry.Item(7, N)
                DG_Entry.Item(7, N).Selected = True
                DG_Entry.Item(7, N).Value = 0
                DG_Entry.Item(0, N).Value = False
                DG_Entry.CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
        Next
        DG_Entry.Item(7, DG_Entry.RowCount - 2).Value = AppliedAmount
        DG_Entry.Item(7, DG_Entry.RowCount - 1).Value = UnappliedAmount
        Validate_Btm.Enabled = True
        Save_Btm.Enabled = False
        Reset_Btm.Enabled = True
        If Not DG_Entry.CurrentCell Is Nothing Then
            ' Leaves the grid with no current cell, so no row stays highlighted after allocation.
            DG_Entry.CurrentCell.Selected = False
            DG_Entry.CurrentCell = Nothing
        End If
        Exit Sub
problem:
        ' Text is the form caption, used as the message title; the reset afterwards discards any
        ' partial allocation.
        MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Text)
        Call Reset_Btm_Click(Reset_Btm, AcceptButton)
    End Sub

    ''' <summary>
    ''' Highlights the check number label while it has focus in edit mode.
    ''' </summary>
    Private Sub CheckNo_Txt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckNo_Txt.GotFocus
        On Error Resume Next
        If EditMode = True Then
            Dim e_Al9_F As New Drawing.Font("Level0f", 8.25, FontStyle.Bold)
            CheckNo_Lbl.Font = e_Al9_F
            CheckNo_Lbl.BackColor = Color.FromArgb(242, 180, 9)
            CheckNo_Lbl.ForeColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Highlights the customer bank label while it has focus in edit mode.
    ''' </summary>
    Private Sub CustomerBank_Txt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomerBank_Txt.GotFocus
        On Error Resume Next
        If EditMode = True Then
            Dim e_Al9_F As New Drawing.Font("Level0f", 8.25, FontStyle.Bold)
            CustomerBank_Lbl.Font = e_Al9_F
            CustomerBank_Lbl.BackColor = Color.FromArgb(242, 180, 9)
            CustomerBank_Lbl.ForeColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Highlights the transaction number label on focus even outside edit mode.
    ''' </summary>
    Private Sub TransNo_Txt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TransNo_Txt.GotFocus
        On Error Resume Next
        Dim e_Al9_F As New Drawing.Font("Level0f", 8.25, FontStyle.Bold)
        TransNo_Lbl.Font = e_Al9_F
        TransNo_Lbl.BackColor = Color.FromArgb(242, 180, 9)
        TransNo_Lbl.ForeColor = Color.White
    End Sub

    ''' <summary>
    ''' Highlights the transaction date label while it has focus in edit mode.
    ''' </summary>
    Private Sub TransDate_Dtp_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TransDate_Dtp.GotFocus
        On Error Resume Next
        If EditMode = True Then
            Dim e_Al9_F As New Drawing.Font("Level0f", 8.25, FontStyle.Bold)
            TransDate_Lbl.Font = e_Al9_F
            TransDate_Lbl.BackColor = Color.FromArgb(242, 180, 9)
            TransDate_Lbl.ForeColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Restores the date label whether or not edit mode is on.
    ''' </summary>
    Private Sub TransDate_Dtp_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TransDate_Dtp.LostFocus
        On Error Resume Next
        Dim e_Al10_F As New Drawing.Font("Level0f", 8.25, FontStyle.Regular)
        TransDate_Lbl.Font = e_Al10_F
        TransDate_Lbl.BackColor = Color.WhiteSmoke
        TransDate_Lbl.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Highlights the cash account label while it has focus in edit mode.
    ''' </summary>
    Private Sub CashAcc_Cbx_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CashAcc_Cbx.GotFocus
        On Error Resume Next
        If EditMode = True Then
            Dim e_Al12_F As New Drawing.Font("Level0f", 8.25, FontStyle.Bold)
            CashAcc_Lbl.Font = e_Al12_F
            CashAcc_Lbl.BackColor = Color.FromArgb(242, 180, 9)
            CashAcc_Lbl.ForeColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Restores the cash account label only in edit mode.
    ''' </summary>
    Private Sub CashAcc_Cbx_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CashAcc_Cbx.LostFocus
        On Error Resume Next
        If EditMode = True Then
            Dim e_Al12_F As New Drawing.Font("Level0f", 8.25, FontStyle.Regular)
            CashAcc_Lbl.Font = e_Al12_F
            CashAcc_Lbl.BackColor = Color.WhiteSmoke
            CashAcc_Lbl.ForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Highlights the description label while it has focus in edit mode.
    ''' </summary>
    Private Sub TransDesc_Txt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TransDesc_Txt.GotFocus
        On Error Resume Next
        If EditMode = True Then
            Dim e_Al13_F As New Drawing.Font("Level0f", 8.25, FontStyle.Bold)
            TransDesc_Lbl.Font = e_Al13_F
            TransDesc_Lbl.BackColor = Color.FromArgb(242, 180, 9)
            TransDesc_Lbl.ForeColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Restores the description label whether or not edit mode is on.
    ''' </summary>
    Private Sub TransDesc_Txt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TransDesc_Txt.LostFocus
        On Error Resume Next
        Dim e_Al13_F As New Drawing.Font("Level0f", 8.25, FontStyle.Regular)
        TransDesc_Lbl.Font = e_Al13_F
        TransDesc_Lbl.BackColor = Color.WhiteSmoke
        TransDesc_Lbl.ForeColor = Color.Black
    End Sub

    Private Sub TransDesc_Txt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Enter loads the typed transaction number through FindEntry, and F2 opens the search through
    ''' FindTrans_Btm.
    ''' </summary>
    Private Sub TransNo_Txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TransNo_Txt.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            If Not TransNo_Txt.Text = "" Then
                ' Val reads only the leading numeric part, so "12ab" gives 12 and a text with no
                ' leading digits gives 0.
                TransNo = Val(TransNo_Txt.Text)
                FindEntry()
            End If
        ElseIf e.KeyCode = Keys.F2 Then
            FindTrans_Btm.PerformClick()
        End If
    End Sub

End Class
