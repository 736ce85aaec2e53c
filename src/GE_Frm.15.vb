' Event handlers for the General Entry form's debit grid (Dr_Entry) and credit grid (Cr_Entry),
' plus its toolbar buttons. Row deletes, grid clears and difference plugging all edit a grid and
' then call Calculate, so TotalAmounts, TotalDr and TotalCr are refreshed after each change.
' Status messages pass through the shared NewInfo field into Main_Frm.Status_Lbl, and
' Main_Frm.InfoTimer is enabled each time. Every EnabledChanged handler routes to ActivateMainMenu
' so the main menu follows the button states. Editing is allowed only after FYLocked clears the
' transaction date.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Security

Imports System.Data.Common
Imports System.Drawing.Drawing2D
Imports System.Data.SqlClient

Partial Public Class GE_Frm 'General Entry
    Inherits System.Windows.Forms.Form

    Private Sub DeleteCrRow_Btm_Click(sender As System.Object, e As System.EventArgs) Handles DeleteCrRow_Btm.Click
        ' With On Error Resume Next, a failing statement is skipped and the next one runs, so a
        ' missing CurrentRow does not stop the handler.
        On Error Resume Next

        ' A grid with a single row is emptied outright and Calculate is not called on this path.
        If Cr_Entry.RowCount = 1 Then
            Cr_Entry.Rows.Clear()
        Else
            ' Only rows above the last index are removed; for example, with RowCount 4, current
            ' index 1 is removed while index 3 is only blanked below.
            If Cr_Entry.CurrentRow.Index < Cr_Entry.RowCount - 1 Then
                If Not Cr_Entry.CurrentRow Is Nothing Then
                    ' The pending cell edit is cancelled before the row is removed.
                    Cr_Entry.CancelEdit()
                    Cr_Entry.Rows.RemoveAt(Cr_Entry.CurrentRow.Index)
                    NewInfo = "Row Deleted"
                    Main_Frm.InfoTimer.Enabled = True
                    Main_Frm.Status_Lbl.Text = NewInfo
                    ' InfoAll keeps a copy of the status text that was just shown.
                    InfoAll = Main_Frm.Status_Lbl.Text
                End If
            Else
                ' The last row is kept, and its first five columns (0 to 4) are set to Nothing
                ' instead.
                Cr_Entry.Item(0, Cr_Entry.RowCount - 1).Value = Nothing
                Cr_Entry.Item(1, Cr_Entry.RowCount - 1).Value = Nothing
                Cr_Entry.Item(2, Cr_Entry.RowCount - 1).Value = Nothing
                Cr_Entry.Item(3, Cr_Entry.RowCount - 1).Value = Nothing
                Cr_Entry.Item(4, Cr_Entry.RowCount - 1).Value = Nothing
            End If
            ' Totals are recalculated after either a removal or a blanking.
            Calculate()
        End If
    End Sub

    Private Sub ClearCrGrid_Btm_Click(sender As System.Object, e As System.EventArgs) Handles ClearCrGrid_Btm.Click
        On Error Resume Next

        Cr_Entry.ClearSelection()

        Cr_Entry.Rows.Clear()

        ' With the grid empty, the credit-side row, plug and account buttons are disabled until a
        ' row is entered again.
        ClearCrGrid_Btm.Enabled = False
        DeleteCrRow_Btm.Enabled = False
        PLugCrDiff_Btm.Enabled = False
        SelectCrAcc_Btm.Enabled = False

        NewInfo = "Grid Cleared"
        Main_Frm.InfoTimer.Enabled = True
        Main_Frm.Status_Lbl.Text = NewInfo
        InfoAll = Main_Frm.Status_Lbl.Text

        Calculate()

        ' Focus moves to Focus_Txt, away from the emptied grid.
        Focus_Txt.Focus()
    End Sub

    Private Sub Dr_Entry_RowEnter(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dr_Entry.RowEnter
        ' Entering any row re-enables row deletion, which the clear handler turned off.
        DeleteDrRow_Btm.Enabled = True
    End Sub

    Private Sub Cr_Entry_RowEnter(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Cr_Entry.RowEnter
        DeleteCrRow_Btm.Enabled = True
    End Sub

    Private Sub PLugCrDiff_Btm_Click(sender As System.Object, e As System.EventArgs) Handles PLugCrDiff_Btm.Click
        On Error Resume Next

        ' An existing amount in column 3 is zeroed and Calculate is run before TotalAmounts is
        ' read, so the row's own old value does not count toward the plug.
        If Cr_Entry.CurrentCell.ColumnIndex = 3 Then
            Cr_Entry.CurrentCell.Value = 0
        End If
        Calculate()

        ' The plug runs only when column 0 of the current row is filled and column 1 is numeric.
        If Cr_Entry(0, Cr_Entry.CurrentCell.RowIndex).Value <> "" And IsNumeric(Cr_Entry(1, Cr_Entry.CurrentCell.RowIndex).Value) Then
            Dim TotalAmounts2 As Decimal
            TotalAmounts2 = Math.Abs(TotalAmounts)
            ' Example: TotalAmounts -150 and TotalDr 500 give 150, which is written to column 3. A
            ' result of 600 would only post the status message.
            If TotalAmounts2 > TotalDr Then
                NewInfo = "Invalid request. Total Debit amounts is bigger than Total Credit amounts!"
                Main_Frm.InfoTimer.Enabled = True
                Main_Frm.Status_Lbl.Text = NewInfo
            ElseIf TotalAmounts2 <> 0 Then
                Cr_Entry.Item(3, Cr_Entry.CurrentCell.RowIndex).Value = TotalAmounts2
            End If
        End If
        ' Selection is cleared and the totals are recomputed with the plugged value.
        Cr_Entry.CurrentCell.Selected = False
        Cr_Entry.ClearSelection()
        Calculate()
    End Sub

    Private Sub ClearDrGrid_Btm_Click(sender As System.Object, e As System.EventArgs) Handles ClearDrGrid_Btm.Click
        On Error Resume Next

        Dr_Entry.ClearSelection()
        ' Unlike the credit clear, the debit grid also cancels any edit in progress before its
        ' rows are removed.
        Dr_Entry.CancelEdit()

        Dr_Entry.Rows.Clear()

        ClearDrGrid_Btm.Enabled = False
        DeleteDrRow_Btm.Enabled = False
        PLugDrDiff_Btm.Enabled = False
        SelectDrAcc_Btm.Enabled = False

        NewInfo = "Grid Cleared"
        Main_Frm.InfoTimer.Enabled = True
        Main_Frm.Status_Lbl.Text = NewInfo
        InfoAll = Main_Frm.Status_Lbl.Text

        Calculate()

        Focus_Txt.Focus()
    End Sub

    Private Sub DateCreated_Lbl_TextChanged1(sender As Object, e As System.EventArgs) Handles DateCreated_Lbl.TextChanged
        ' The info panel turns WhiteSmoke when no creation date is shown and Snow when one is.
        If DateCreated_Lbl.Text = "" Then Info_Pnl.BackColor = Color.WhiteSmoke Else Info_Pnl.BackColor = Color.Snow
    End Sub

    Private Sub New_Btm_EnabledChanged(sender As System.Object, e As System.EventArgs) Handles New_Btm.EnabledChanged
        ActivateMainMenu()
    End Sub

    Private Sub Edit_Btm_EnabledChanged(sender As System.Object, e As System.EventArgs) Handles Edit_Btm.EnabledChanged
        ActivateMainMenu()
    End Sub

    Private Sub Copy_Btm_EnabledChanged(sender As System.Object, e As System.EventArgs) Handles Copy_Btm.EnabledChanged
        ActivateMainMenu()
    End Sub

    ''' <summary>
    ''' Unlike its neighbours, this handler has no Handles clause, so it runs only if it is wired up
    ''' elsewhere.
    ''' </summary>
    Private Sub Reverse_Btm_EnabledChanged(sender As System.Object, e As System.EventArgs)
        ActivateMainMenu()
    End Sub

    Private Sub Validate_Btm_EnabledChanged(sender As System.Object, e As System.EventArgs) Handles Validate_Btm.EnabledChanged
        ActivateMainMenu()
    End Sub

    Private Sub Delete_Btm_EnabledChanged(sender As System.Object, e As System.EventArgs) Handles Delete_Btm.EnabledChanged
        ActivateMainMenu()
    End Sub

    Private Sub Save_Btm_EnabledChanged(sender As System.Object, e As System.EventArgs) Handles Save_Btm.EnabledChanged
        ActivateMainMenu()
    End Sub

    Private Sub Cancel_Btm_EnabledChanged(sender As System.Object, e As System.EventArgs) Handles Cancel_Btm.EnabledChanged
        ActivateMainMenu()
    End Sub

    Private Sub Edit_Btm_Click(sender As System.Object, e As System.EventArgs) Handles Edit_Btm.Click
        On Error Resume Next

        ' A transaction dated in a fiscal year that FYLocked reports as locked is refused, and
        ' focus returns to the date picker.
        If FYLocked(TransDate_Dtp.Value) = True Then
            MsgBox("This Transaction cannot be edited because Fiscal Year " & FiscalYear & " is closed!", MsgBoxStyle.Critical, Me.Text)
            TransDate_Dtp.Focus()
        Else
            Edit()
        End If
    End Sub

    Private Sub PLugDrDiff_Btm_Click(sender As System.Object, e As System.EventArgs) Handles PLugDrDiff_Btm.Click
        On Error Resume Next

        ' On the debit side, either column 3 or column 6 is zeroed before recalculating when it
        ' holds the current cell.
        If Dr_Entry.CurrentCell.ColumnIndex = 3 Or Dr_Entry.CurrentCell.ColumnIndex = 6 Then
            Dr_Entry.CurrentCell.Value = 0
        End If
        Calculate()
        If Dr_Entry(0, Dr_Entry.CurrentCell.RowIndex).Value <> "" And IsNumeric(Dr_Entry(1, Dr_Entry.CurrentCell.RowIndex).Value) Then
            Dim TotalAmounts2 As Decimal
            TotalAmounts2 = Math.Abs(TotalAmounts)
            If TotalAmounts2 > TotalCr Then
                NewInfo = "Invalid request. Total Credit amounts is bigger than Total Debit amounts!"
                Main_Frm.InfoTimer.Enabled = True
                Main_Frm.Status_Lbl.Text = NewInfo
            ElseIf TotalAmounts2 <> 0 Then
                ' The plugged amount is written to both columns 6 and 3. Total.ReadOnly then
                ' decides which of the two cells is selected.
                Dr_Entry.Item(6, Dr_Entry.CurrentCell.RowIndex).Value = TotalAmounts2
                Dr_Entry.Item(3, Dr_Entry.CurrentCell.RowIndex).Value = TotalAmounts2
                If Total.ReadOnly = False Then
                    Dr_Entry.Item(6, Dr_Entry.CurrentCell.RowIndex).Selected = True
                Else
                    Dr_Entry.Item(3, Dr_Entry.CurrentCell.RowIndex).Selected = True
                End If
            End If
        End If
        Dr_Entry.CurrentCell.Selected = False
        Dr_Entry.ClearSelection()
        Calculate()
    End Sub

    ''' <summary>
    ''' These empty DataError handlers take over the grid's data-error event, so nothing further
    ''' runs here when a cell value fails.
    ''' </summary>
    Private Sub Dr_Entry_DataError(sender As System.Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles Dr_Entry.DataError
        On Error Resume Next

    End Sub

    Private Sub Cr_Entry_DataError(sender As System.Object, e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles Cr_Entry.DataError
        On Error Resume Next

    End Sub
End Class
