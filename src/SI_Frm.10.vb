' Event handlers for the form. In edit mode, changing the account or tax text turns off Save and
' turns on Validate, so the edit has to be validated again before it can be saved. The tax
' override box controls whether the tax field can be typed in, and grid row changes re-run
' Calculations. Timer1 uses the shared TimerCounter to paint every grid cell white again after a
' set number of ticks. Each handler uses On Error Resume Next, so a failing statement is skipped
' and the rest of the handler still runs.
Partial Public Class SI_Frm
    Inherits System.Windows.Forms.Form

    Private Sub SalesAcc_Cbx_TextChanged(sender As Object, e As System.EventArgs) Handles SalesAcc_Cbx.TextChanged
        On Error Resume Next

        If EditMode = True Then
            ' Disabling Save until Validate is used stops an edited account from being saved
            ' unchecked. Outside edit mode the buttons are left unchanged.
            Save_Btm.Enabled = False
            Validate_Btm.Enabled = True
        End If
    End Sub

    Private Sub DG_Entry_LostFocus(sender As Object, e As System.EventArgs) Handles DG_Entry.LostFocus
        On Error Resume Next

        ' Clearing the selection when focus leaves means no row stays highlighted.
        DG_Entry.ClearSelection()
    End Sub

    Private Sub Info_Btm_Click(sender As Object, e As System.EventArgs) Handles Info_Btm.Click
        On Error Resume Next

        If Info_Pnl.Visible = True Then
            Info_Pnl.Visible = False
        Else
            Info_Pnl.Visible = True
        End If
    End Sub

    Private Sub SalesAcc_Cbx_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles SalesAcc_Cbx.KeyDown
        On Error Resume Next

        ' F2 acts as a shortcut for clicking the find-account button.
        If e.KeyCode = Keys.F2 Then
            FindAccount_Btm.PerformClick()
        End If
    End Sub

    Private Sub DateCreated_Lbl_TextChanged(sender As Object, e As System.EventArgs) Handles DateCreated_Lbl.TextChanged
        On Error Resume Next

        ' The panel shading shows whether a creation date is displayed.
        If DateCreated_Lbl.Text = "" Then
            Info_Pnl.BackColor = Color.WhiteSmoke
        Else
            Info_Pnl.BackColor = Color.Snow
        End If
    End Sub

    Private Sub Override_Chx_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles TaxOverride_Chx.CheckedChanged
        On Error Resume Next

        ' Outside edit mode, toggling the override leaves the tax field as it is.
        If EditMode = True Then
            If TaxOverride_Chx.Checked = True Then
                Tax_Txt.ReadOnly = False
                Tax_Txt.Focus()
                Tax_Txt.BackColor = Color.White
            Else
                ' Turning the override off makes the field read-only again and re-runs
                ' Calculations.
                Tax_Txt.ReadOnly = True
                Tax_Txt.BackColor = Color.WhiteSmoke
                Calculations()
            End If
        End If
    End Sub

    Private Sub TransNo_Txt_LostFocus(sender As Object, e As System.EventArgs) Handles TransNo_Txt.LostFocus
        On Error Resume Next

        Dim Ft = New Drawing.Font("Level0f", 8.25, FontStyle.Regular)
        TransNo_Lbl.BackColor = Color.Transparent
        TransNo_Lbl.Font = Ft
        TransNo_Lbl.ForeColor = Color.Black
    End Sub

    Private Sub Tax_Txt_TextChanged(sender As System.Object, e As System.EventArgs) Handles Tax_Txt.TextChanged
        On Error Resume Next

        If EditMode = True Then
            Validate_Btm.Enabled = True
            Save_Btm.Enabled = False
        End If
    End Sub

    Private Sub SearchTransNo_Lbl_Click(sender As Object, e As System.EventArgs) Handles FindTrans_Btm.Click
        On Error Resume Next

        TransNo_Txt.Focus()
        ' These settings must be in place before ShowDialog, because the modal list reads them
        ' when it opens.
        SO_SI_List_Frm.FromForm = Name
        SO_SI_List_Frm.TransType = "SI"
        SO_SI_List_Frm.FiscalYear = FiscalYear
        SO_SI_List_Frm.ShowDialog()
    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        On Error Resume Next

        ' From 0, ticks add 100 each, so the eleventh tick sees 1000 and clears the colours.
        ' Because the increment runs after the reset, the counter ends at 100, not 0.
        If TimerCounter >= 1000 Then
            For R As Integer = 0 To DG_Entry.RowCount - 1
                For C As Integer = 0 To DG_Entry.ColumnCount - 1
                    DG_Entry.Item(C, R).Style.BackColor = Color.White
                Next
            Next

            TimerCounter = 0
            Timer1.Enabled = False
        End If

        TimerCounter += 100
    End Sub

    Private Sub DG_Entry_RowLeave(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Entry.RowLeave
        On Error Resume Next

        '// CATEGORY 5
        If EditMode = True Then
            ' Totals are recalculated each time the user leaves a row in edit mode.
            Calculations()
        End If
    End Sub

    Private Sub DG_Entry_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Entry.CellContentClick

    End Sub
End Class
