' Event handlers for a credit memo entry form: they guard edits and deletes with a fiscal-year
' lock check, switch the form into edit mode, and route the memo's values to shared print
' variables and lookup dialogs. EditMode is the shared switch. Edit_Btm_Click sets it, and the
' TextChanged, RowLeave and checkbox handlers only act while it is True. While editing, a change
' to the sales account, the tax text or the tax link turns Save off and Validate on, so Validate
' must run before the entry can be saved again. Every toolbar button whose Enabled value changes
' calls ActivateMainMenu, so each enable or disable in these handlers also reaches the main menu.
' Nearly every handler starts with On Error Resume Next, so a failing statement is skipped and the
' handler carries on.
Partial Public Class CM_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Regular-style font created once and shared by the header-cell and label restyling below, so
    ''' no new Font object is built on each click.
    ''' </summary>
    Private ReadOnly RegularLevel0fFont As New Font("Level0f", 8.25, FontStyle.Regular)
    Private ReadOnly BoldLevel0fFont As New Font("Level0f", 8.25, FontStyle.Bold)

    Private Sub Edit_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Edit_Btm.Click
        On Error Resume Next
        ' The lock check comes first, so a memo dated in a locked fiscal year never reaches edit
        ' mode or changes any control.
        If FYLocked(TransDate_Dtp.Value) = True Then
            MsgBox("This entry cannot be edited because Fiscal Year " & FiscalYear & " is locked!", MsgBoxStyle.Critical, Me.Text)
            TransDate_Dtp.Focus()
            Exit Sub
        End If

        ' Setting EditMode early means the Enabled and BackColor changes below run with edit-mode
        ' gating already on for any handler they trigger.
        EditMode = True
        ' Keeps the displayed subtotal, tax and total as they were before editing, taken from the
        ' label and textbox text rather than recomputed.
        BeforeEditMemoSubtotal = Subtotal_Lbl.Text
        BeforeEditMemoTax = Tax_Txt.Text
        BeforeEditMemoTotal = Total_Lbl.Text
        ' The period the memo sits in before editing, found by mapping the transaction month to a
        ' fiscal-month index and reading PeriodCol at that index.
        OldPeriod = PeriodCol(InitialSettings.FYMthsNoToIndex(TransDate_Dtp.Value.Month))

        MemoDate_Dtp.Enabled = True
        MemoNo_Txt.ReadOnly = False : MemoNo_Txt.BackColor = Color.White
        CustomerID_Txt.ReadOnly = False : CustomerID_Txt.BackColor = Color.White
        Job_Txt.ReadOnly = False : Job_Txt.BackColor = Color.White
        TransDate_Dtp.Enabled = True
        TransNo_Txt.ReadOnly = True
        FiscalYear_Cbx.Enabled = False
        ' Navigation, fiscal-year selection and transaction search are locked while editing, so
        ' the user cannot move to another memo partway through an edit.
        TransNavigation_Pnl.Enabled = False
        MemoNo_Txt.ReadOnly = False
        CustomerID_Txt.ReadOnly = False
        FindTrans_Btm.Enabled = False
        TransDesc_Txt.ReadOnly = False
        TransDesc_Txt.Focus()

        ' Each of these Enabled changes that actually flips a value raises that button's
        ' EnabledChanged handler, which calls ActivateMainMenu.
        New_Btm.Enabled = False
        Save_Btm.Enabled = True
        Cancel_Btm.Enabled = True
        Edit_Btm.Enabled = False
        Delete_Btm.Enabled = False
        ExportToExcel_Btm.Enabled = False
        ExportToPdf_Btm.Enabled = False

        TransDesc_Txt.BackColor = Color.White
        MemoDate_Dtp.Enabled = True : MemoNo_Txt.BackColor = Color.White : CustomerID_Txt.BackColor = Color.White
        TaxOverride_Chx.Enabled = True
        ' The tax box is only writable when the override is already checked. Otherwise it stays
        ' read-only and gray, and Override_Chx_CheckedChanged changes it later.
        If TaxOverride_Chx.Checked = True Then
            Tax_Txt.BackColor = Color.White
            Tax_Txt.ReadOnly = False
        Else
            Tax_Txt.BackColor = Color.WhiteSmoke
            Tax_Txt.ReadOnly = True
        End If
        Job_Txt.ReadOnly = False
        Job_Txt.ReadOnly = False : Job_Txt.BackColor = Color.White
        Job_Lbl.BackColor = Color.CadetBlue
        Job_Lbl.ForeColor = Color.White
        Item.HeaderCell.Style.BackColor = Color.CadetBlue
        Item.HeaderCell.Style.ForeColor = Color.White
        Desc.HeaderCell.Style.BackColor = Color.CadetBlue
        Desc.HeaderCell.Style.ForeColor = Color.White
        Qty.HeaderCell.Style.BackColor = Color.CadetBlue
        Qty.HeaderCell.Style.ForeColor = Color.White
        UnitPrice.HeaderCell.Style.BackColor = Color.CadetBlue
        UnitPrice.HeaderCell.Style.ForeColor = Color.White
        Total.HeaderCell.Style.BackColor = Color.CadetBlue
        Total.HeaderCell.Style.ForeColor = Color.White
        DG_Entry.AllowUserToAddRows = True
        DG_Entry.ReadOnly = False : DG_Entry.GridColor = Color.LightSteelBlue
        DG_Entry.BackgroundColor = Color.White : DG_Entry.DefaultCellStyle.BackColor = Color.White : DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.White
        ' Paints every existing cell white, which clears any per-cell highlight colours left on
        ' the grid. Item takes the column index first and the row index second.
        For R = 0 To DG_Entry.RowCount - 1 : For C = 0 To DG_Entry.Columns.Count - 1 : DG_Entry.Item(C, R).Style.BackColor = Color.White : Next : Next
        Dim F As Font = RegularLevel0fFont
        Item.HeaderCell.Style.Font = F
        UnitPrice.HeaderCell.Style.Font = F
        Qty.HeaderCell.Style.Font = F
        Total.HeaderCell.Style.Font = F
        Desc.HeaderCell.Style.Font = F
        ' Clears any selection so no cell shows as highlighted when editing starts.
        If DG_Entry.CurrentCell IsNot Nothing Then
            DG_Entry.ClearSelection()
        End If

        ' Focus ends on the transaction date even though the description box was focused above.
        TransDate_Dtp.Focus()
    End Sub
    Private Sub Delete_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Delete_Btm.Click
        On Error Resume Next
        If FYLocked(TransDate_Dtp.Value) = True Then
            MsgBox("This Transaction cannot be deleted because Fiscal Year " & FiscalYear & " is locked!", MsgBoxStyle.Critical, Me.Text)
            TransDate_Dtp.Focus()
            Exit Sub
        Else
            ' Only a Yes answer deletes. No and Cancel both leave the memo untouched.
            Select Case MsgBox("Are you sure you want to delete this Credit Memo?", MsgBoxStyle.YesNoCancel, "Credit Memo")
                Case MsgBoxResult.Yes
                    Delete()
            End Select
        End If

    End Sub
    Private Sub Validate_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Validate_Btm.Click
        On Error Resume Next
        Validate()
    End Sub
    Private Sub Cancel_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Btm.Click
        On Error Resume Next
        ' Only Yes calls CancelDone. Any other answer leaves the form in its current mode.
        Select Case MsgBox("Are you sure you want to cancel this entry?", MsgBoxStyle.YesNoCancel, Me.Text)
            Case MsgBoxResult.Yes
                CancelDone()
            Case Else
                Exit Sub
        End Select
    End Sub

    Private Sub SalesAcc_Cbx_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SalesAcc_Cbx.TextChanged
        On Error Resume Next
        ' While editing, any change to the sales account turns Save off until Validate runs again.
        If EditMode = True Then
            Save_Btm.Enabled = False
            Validate_Btm.Enabled = True
        End If
    End Sub

    Private Sub DG_Entry_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DG_Entry.LostFocus
        On Error Resume Next
        ' Deselects the current cell when the grid loses focus, so no highlighted cell stays
        ' visible.
        If DG_Entry.CurrentCell IsNot Nothing Then
            DG_Entry.CurrentCell.Selected = False
        End If
    End Sub

    Private Sub Info_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Info_Btm.Click
        On Error Resume Next
        ' Toggles the info panel's visibility on each click.
        If Info_Pnl.Visible = True Then
            Info_Pnl.Visible = False
        Else
            Info_Pnl.Visible = True
        End If
    End Sub

    Private Sub SalesAcc_Cbx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SalesAcc_Cbx.KeyDown
        ' F2 in the sales account box opens the account finder by simulating a click on its
        ' button, so it uses the same FromForm setup as a real click.
        If e.KeyCode = Keys.F2 Then
            FindAccount_Btm.PerformClick()
        End If
    End Sub

    Private Sub DateCreated_Lbl_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateCreated_Lbl.TextChanged
        On Error Resume Next
        ' The info panel is tinted WhiteSmoke when there is no creation date to show and Snow once
        ' one is loaded.
        If DateCreated_Lbl.Text = "" Then
            Info_Pnl.BackColor = Color.WhiteSmoke
        Else
            Info_Pnl.BackColor = Color.Snow
        End If
    End Sub
    Private Sub Override_Chx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TaxOverride_Chx.CheckedChanged
        On Error Resume Next
        ' Only acts in edit mode, so loading a memo with the override flag set does not unlock the
        ' tax box.
        If EditMode = True Then
            If TaxOverride_Chx.Checked = True Then
                Tax_Txt.ReadOnly = False
                Tax_Txt.Focus()
                Tax_Txt.BackColor = Color.White
            Else
                ' Turning the override off makes the tax box read-only again and calls
                ' Calculations.
                Tax_Txt.ReadOnly = True
                Tax_Txt.BackColor = Color.WhiteSmoke
                Calculations()
            End If
        End If
    End Sub
    Private Sub TransNo_Txt_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TransNo_Txt.LostFocus
        On Error Resume Next
        Dim F As Font = RegularLevel0fFont
        ' Resets the transaction-number label to its plain look once focus leaves the number box.
        TransNo_Lbl.BackColor = Color.Transparent
        TransNo_Lbl.Font = F
        TransNo_Lbl.ForeColor = Color.Black
    End Sub

    Private Sub Tax_Txt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tax_Txt.TextChanged
        On Error Resume Next
        ' While editing, a tax edit requires a fresh Validate before Save is offered again.
        If EditMode = True Then
            Validate_Btm.Enabled = True
            Save_Btm.Enabled = False
        End If
    End Sub

    Private Sub SearchTransNo_Lbl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FindTrans_Btm.Click
        On Error Resume Next
        TransNo_Txt.Focus()
        ' The list form's properties are set before ShowDialog, so the modal list opens with this
        ' form's name, the "CM" type and the current fiscal year already in place.
        SO_SI_List_Frm.FromForm = Me.Name
        SO_SI_List_Frm.TransType = "CM"
        SO_SI_List_Frm.FiscalYear = FiscalYear
        SO_SI_List_Frm.ShowDialog()
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error Resume Next
        ' The check runs before the increment. Starting from zero, ten ticks bring the counter to
        ' 1000 and the eleventh tick repaints the grid white and stops the timer. The final += 100
        ' still runs after the reset, leaving the counter at 100.
        If TimerCounter >= 1000 Then
            For R = 0 To DG_Entry.RowCount - 1
                For C = 0 To DG_Entry.ColumnCount - 1
                    DG_Entry.Item(C, R).Style.BackColor = Color.White
                Next
            Next
            TimerCounter = 0
            Timer1.Enabled = False
        End If
        TimerCounter += 100
    End Sub

    Private Sub DG_Entry_RowLeave(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Entry.RowLeave
        On Error Resume Next
        ' Leaving a row in edit mode calls Calculations. Rows left outside edit mode trigger
        ' nothing.
        If EditMode = True Then
            Calculations()
        End If
    End Sub

    Private Sub PrintPreview_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreview_Btm.Click
        On Error Resume Next
        ' Fills the shared print variables before starting the preview. For a form captioned
        ' "Credit Memo", EntryType becomes "CREDIT MEMO". EntryAmt comes from MemoTotal, not from
        ' the total label.
        GridToPrint = DG_Entry
        DocType = "Entry"
        EntryType = UCase(Me.Text)
        EntryID = TransID_Txt.Text
        EntryDate = TransDate_Dtp.Text
        EntryAmt = MemoTotal
        Account1 = Customer_Cbx.Text
        Account2 = SalesAcc_Cbx.Text
        EntryDescr = TransDesc_Txt.Text
        InitiatePrintPreview()
    End Sub
    Private Sub Total_Lbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Total_Lbl.Click
    End Sub
    Private Sub Print_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Print_Btm.Click
        On Error Resume Next
        ' Fills the same shared print variables as the preview handler, then opens the print
        ' dialog.
        GridToPrint = DG_Entry
        DocType = "Entry"
        EntryType = UCase(Me.Text)
        EntryID = TransID_Txt.Text
        EntryDate = TransDate_Dtp.Text
        EntryAmt = MemoTotal
        Account1 = Customer_Cbx.Text
        Account2 = SalesAcc_Cbx.Text
        EntryDescr = TransDesc_Txt.Text
        InitiatePrintDialog()
    End Sub
    Private Sub PageSetup_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSetup_Btm.Click
        On Error Resume Next
        ' Fills the shared print variables before showing page setup modally, so the setup form
        ' sees this memo's values.
        GridToPrint = DG_Entry
        DocType = "Entry"
        EntryType = UCase(Me.Text)
        EntryID = TransID_Txt.Text
        EntryDate = TransDate_Dtp.Text
        EntryAmt = MemoTotal
        Account1 = Customer_Cbx.Text
        Account2 = SalesAcc_Cbx.Text
        EntryDescr = TransDesc_Txt.Text
        PageSetup_Frm.ShowDialog()
    End Sub

    Private Sub FormHelp_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormHelp_Btm.Click
        On Error Resume Next
        ' Opens the help page by appending "/entries.html" to URL. If Process.Start fails, the
        ' error is skipped and nothing opens.
        Process.Start(URL & "/entries.html")
    End Sub

    Private Sub FindCustomer_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindCustomer_Btm.Click
        On Error Resume Next
        ' Tells the customer list which form opened it before showing it modally.
        CustomerList_Frm.FromForm = Me.Name
        CustomerList_Frm.ShowDialog()
    End Sub

    Private Sub FindAccount_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindAccount_Btm.Click
        On Error Resume Next
        ' Tells the account list which form opened it before showing it modally.
        AccountList_Frm.FromForm = Me.Name
        AccountList_Frm.ShowDialog()
    End Sub
    Private Sub Copy_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Copy()
    End Sub
    Private Sub TransID_Txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransID_Txt.TextChanged
        On Error Resume Next
        ' Export is offered only when a transaction ID is loaded and the form is not in edit mode.
        ' In every other case, export is turned off and the status text is cleared.
        If TransID_Txt.Text <> "" And EditMode = False Then
            ExportToExcel_Btm.Enabled = True
            ExportToPdf_Btm.Enabled = True
        Else
            ExportToExcel_Btm.Enabled = False
            ExportToPdf_Btm.Enabled = False
            Status_Lbl.Text = ""
        End If
        ' TransID is updated only for a non-empty ID, so clearing the box keeps the last loaded
        ' value.
        If TransID_Txt.Text <> "" Then
            TransID = TransID_Txt.Text
        End If
    End Sub
    Private Sub New_Btm_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles New_Btm.EnabledChanged
        On Error Resume Next
        ' Each Enabled change on a toolbar button re-syncs the main menu through ActivateMainMenu.
        ' The handlers below do the same for the other buttons.
        ActivateMainMenu()
    End Sub

    Private Sub Edit_Btm_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Edit_Btm.EnabledChanged
        On Error Resume Next
        ActivateMainMenu()
    End Sub
    Private Sub Copy_Btm_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        ActivateMainMenu()
    End Sub

    Private Sub Delete_Btm_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Delete_Btm.EnabledChanged
        On Error Resume Next
        ActivateMainMenu()
    End Sub

    Private Sub Validate_Btm_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Validate_Btm.EnabledChanged
        On Error Resume Next
        ActivateMainMenu()
    End Sub

    Private Sub Save_Btm_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Save_Btm.EnabledChanged
        On Error Resume Next
        ActivateMainMenu()
    End Sub

    Private Sub Cancel_Btm_EnabledChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Btm.EnabledChanged
        On Error Resume Next
        ActivateMainMenu()
    End Sub

    Private Sub ExportToExl_Btm_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToExcel_Btm.EnabledChanged
        On Error Resume Next
        ActivateMainMenu()
    End Sub

    Private Sub ExportToPdf_Btm_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToPdf_Btm.EnabledChanged
        On Error Resume Next
        ActivateMainMenu()
    End Sub

    Private Sub Tax_Lbl_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Tax_Lbl.LinkClicked
        On Error Resume Next
        ' In edit mode, visiting the tax settings counts as a tax change, so Save is turned off
        ' until Validate runs again.
        If EditMode = True Then
            Validate_Btm.Enabled = True
            Save_Btm.Enabled = False
        End If

        ' Closing first means the next use of Control_Frm gets a fresh instance. It is then shown
        ' as an MDI child of Main_Frm before its buttons are clicked.
        Control_Frm.Close()
        Control_Frm.MdiParent = Main_Frm
        Control_Frm.Show()
        Control_Frm.Activate()
        ' Clicks the initial setup button and then the local settings button, in that order, and
        ' finally puts focus on the tax rate box.
        Control_Frm.InitialSetup_Btm.PerformClick()
        Control_Frm.LocalSettings_Btm.PerformClick()
        Control_Frm.TaxRate_Txt.Focus()

    End Sub

End Class
