' Manages row deletion in the DG_Entry journal grid and keeps the main menu in step with the
' form's toolbar buttons. Deleting removes the current row, or blanks the last row's first five
' cells, then runs Calculate. Any change to a button's Enabled state calls ActivateMainMenu.
Partial Public Class JE_Frm
    Inherits System.Windows.Forms.Form

    Private Sub DeleteRow_Btm_Click(sender As Object, e As EventArgs) Handles DeleteRow_Btm.Click
        On Error Resume Next
        ' A grid holding a single row is cleared outright, so no row is selected for removal and
        ' Calculate does not run.
        If (DG_Entry.RowCount = 1) Then
            DG_Entry.Rows.Clear()
        Else
            ' Only rows above the last are removed, while the last row is blanked in columns 0 to
            ' 4 instead; with RowCount 5, index 3 is removed and index 4 is blanked.
            If (DG_Entry.CurrentRow.Index < (DG_Entry.RowCount - 1)) Then
                If Not (DG_Entry.CurrentRow Is Nothing) Then
                    ' Cancelling first discards any pending cell edit in the row about to be
                    ' removed.
                    DG_Entry.CancelEdit()
                    DG_Entry.Rows.RemoveAt(DG_Entry.CurrentRow.Index)
                    NewInfo = "Row Deleted"

                    ' The status label on Main_Frm shows the message with InfoTimer enabled, and
                    ' InfoAll keeps a copy of the text.
                    Main_Frm.InfoTimer.Enabled = True
                    Main_Frm.Status_Lbl.Text = NewInfo
                    InfoAll = Main_Frm.Status_Lbl.Text
                End If
            Else
                DG_Entry.Item(0, DG_Entry.RowCount - 1).Value = Nothing
                DG_Entry.Item(1, DG_Entry.RowCount - 1).Value = Nothing
                DG_Entry.Item(2, DG_Entry.RowCount - 1).Value = Nothing
                DG_Entry.Item(3, DG_Entry.RowCount - 1).Value = Nothing
                DG_Entry.Item(4, DG_Entry.RowCount - 1).Value = Nothing
            End If
            Calculate()
        End If
    End Sub

    ''' <summary>
    ''' All eight EnabledChanged handlers below do the same thing, so menu state follows each
    ''' button's change.
    ''' </summary>
    Private Sub New_Btm_EnabledChanged(sender As Object, e As EventArgs) Handles New_Btm.EnabledChanged
        ActivateMainMenu()
    End Sub

    Private Sub Edit_Btm_EnabledChanged(sender As Object, e As EventArgs) Handles Edit_Btm.EnabledChanged
        ActivateMainMenu()
    End Sub

    Private Sub Copy_Btm_EnabledChanged(sender As Object, e As EventArgs) Handles Copy_Btm.EnabledChanged
        ActivateMainMenu()
    End Sub

    Private Sub Reverse_Btm_EnabledChanged(sender As Object, e As EventArgs) Handles Reverse_Btm.EnabledChanged
        ActivateMainMenu()
    End Sub

    Private Sub Delete_Btm_EnabledChanged(sender As Object, e As EventArgs) Handles Delete_Btm.EnabledChanged
        ActivateMainMenu()
    End Sub

    Private Sub Save_Btm_EnabledChanged(sender As Object, e As EventArgs) Handles Save_Btm.EnabledChanged
        ActivateMainMenu()
    End Sub

    Private Sub Validate_Btm_EnabledChanged(sender As Object, e As EventArgs) Handles Validate_Btm.EnabledChanged
        ActivateMainMenu()
    End Sub

    Private Sub Cancel_Btm_EnabledChanged(sender As Object, e As EventArgs) Handles Cancel_Btm.EnabledChanged
        ActivateMainMenu()
    End Sub

    ''' <summary>
    ''' Handling DataError keeps the grid from showing its default error dialog for bad cell values.
    ''' </summary>
    Private Sub DG_Entry_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DG_Entry.DataError
        On Error Resume Next
    End Sub

    Private Sub DG_Entry_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles DG_Entry.CellValidating
    End Sub

End Class
