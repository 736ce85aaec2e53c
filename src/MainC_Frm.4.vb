' Click handlers on this form send the user to other MDI child forms hosted by Main_Frm. Shortcuts
' into Control_Frm first check that it is neither editing nor creating a record. If it is free,
' Control_Frm is closed and reshown, then its navigation buttons are clicked in order to reach a
' settings page; if it is busy, it is brought forward with a beep and a status message. Report and
' document shortcuts only parent the target form to Main_Frm, show it and activate it. Most
' handlers use On Error Resume Next, so any failing step is skipped silently and the rest still
' run.
Partial Class MainC_Frm
    Inherits System.Windows.Forms.Form

    Private Sub FiscalYear_Btm_Click(sender As Object, e As EventArgs) Handles FiscalYear_Btm.Click
        On Error Resume Next

        ' Both flags must be False. And evaluates both sides, so when either mode is set, the Else
        ' branch leaves the open entry untouched instead of closing the form under it.
        If Control_Frm.EditMode = False And Control_Frm.CreateMode = False Then

            ' Closing a default-instance form disposes it, so the next reference builds a fresh
            ' Control_Frm. The MdiParent must then be set again before Show, or the form opens
            ' outside Main_Frm.
            Control_Frm.Close()
            Control_Frm.MdiParent = Main_Frm
            Control_Frm.Show()
            Control_Frm.Activate()
            ' The section button is clicked before the page button, matching the clicks a user
            ' would make, so the page is chosen only after its section is open.
            Control_Frm.InitialSetup_Btm.PerformClick()
            Control_Frm.FYSettings_Btm.PerformClick()

        Else
            Control_Frm.Activate()

            Console.Beep()
            ' The message goes to Main_Frm's shared status label, and enabling InfoTimer hands it
            ' to that form's timer. Control_Frm itself is only activated, so the user sees the
            ' unsaved entry.
            Main_Frm.Status_Lbl.Text = "An entry is currently in progress! Please save your entry and try again."
            Main_Frm.InfoTimer.Enabled = True
        End If

    End Sub

    Private Sub ImportCustomers_Btm_Click(sender As Object, e As EventArgs) Handles ImportCustomers_Btm.Click
        On Error Resume Next

        If Control_Frm.EditMode = False And Control_Frm.CreateMode = False Then

            Control_Frm.Close()
            Control_Frm.MdiParent = Main_Frm
            Control_Frm.Show()
            Control_Frm.Activate()

            Control_Frm.InitialSetup_Btm.PerformClick()
            Control_Frm.Imports_Btm.PerformClick()
            ' Customer import sits two levels deep, so three clicks are needed: setup section,
            ' imports group, then the customer-account page.
            Control_Frm.ImportCustAcc_Btm.PerformClick()

        Else
            Control_Frm.Activate()

            Console.Beep()
            Main_Frm.Status_Lbl.Text = "An entry is currently in progress! Please save your entry and try again."
            Main_Frm.InfoTimer.Enabled = True
        End If

    End Sub

    Private Sub ViewUnappliedRC_Btm_Click(sender As Object, e As EventArgs) Handles ViewUnappliedRC_Btm.Click
        On Error Resume Next

        ' DBCheckCommunicated is expected to refresh DBConnected. When it reads False the form is
        ' never shown.
        DBCheckCommunicated()

        If DBConnected = False Then Exit Sub

        InvoicingCollection_Frm.MdiParent = Main_Frm
        InvoicingCollection_Frm.Show()
        ' Reset runs before the filters are written, so the "Receipts" and "Unapplied" values are
        ' not overwritten by it.
        InvoicingCollection_Frm.Reset()
        InvoicingCollection_Frm.Type_Cbx.Text = "Receipts"
        InvoicingCollection_Frm.Status_Cbx.Text = "Unapplied"
        InvoicingCollection_Frm.Activate()

    End Sub

    Private Sub ImportOB_Btm_Click_1(sender As Object, e As EventArgs) Handles ImportOB_Btm.Click
        On Error Resume Next

        If Control_Frm.EditMode = False And Control_Frm.CreateMode = False Then

            Control_Frm.Close()
            Control_Frm.MdiParent = Main_Frm
            Control_Frm.Show()
            Control_Frm.Activate()

            Control_Frm.InitialSetup_Btm.PerformClick()
            Control_Frm.Imports_Btm.PerformClick()
            ' Same three-step path as the customer import, ending on the OB page instead.
            Control_Frm.OB_Btm.PerformClick()

        Else
            Control_Frm.Activate()

            Console.Beep()
            Main_Frm.Status_Lbl.Text = "An entry is currently in progress! Please save your entry and try again."
            Main_Frm.InfoTimer.Enabled = True
        End If

    End Sub

    Private Sub DBConnection_Btm_Click(sender As Object, e As EventArgs) Handles DBConnection_Btm.Click
        On Error Resume Next

        If Control_Frm.EditMode = False And Control_Frm.CreateMode = False Then

            Control_Frm.Close()
            Control_Frm.MdiParent = Main_Frm
            Control_Frm.Show()
            Control_Frm.Activate()

            Control_Frm.InitialSetup_Btm.PerformClick()
            Control_Frm.DBConfig_Btm.PerformClick()

        Else
            Control_Frm.Activate()

            Console.Beep()
            Main_Frm.Status_Lbl.Text = "An entry is currently in progress! Please save your entry and try again."
            Main_Frm.InfoTimer.Enabled = True
        End If

    End Sub

    Private Sub AccStatement_Btm_Click(sender As Object, e As EventArgs) Handles AccStatement_Btm.Click
        On Error Resume Next

        AccStatement_Frm.MdiParent = Main_Frm
        AccStatement_Frm.Show()
        AccStatement_Frm.Activate()

    End Sub

    Private Sub FinancialStatements_Btm_Click(sender As Object, e As EventArgs) Handles FinancialStatements_Btm.Click
        On Error Resume Next

        FinancialStatements_Frm.MdiParent = Main_Frm
        FinancialStatements_Frm.Show()
        FinancialStatements_Frm.Activate()

    End Sub

    Private Sub MainC_Frm_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        On Error Resume Next

        ' Runs whenever this form loses focus. With one or more MDI children open the opened-forms
        ' button is shown; with zero it is hidden.
        If Main_Frm.MdiChildren.Count >= 1 Then
            Main_Frm.OpenedForms_Btm.Visible = True
        Else
            Main_Frm.OpenedForms_Btm.Visible = False
        End If

    End Sub

    Private Sub CreditMemo_Btm2_Click(sender As Object, e As EventArgs) Handles CreditMemo_Btm2.Click
        On Error Resume Next

        CM_Frm.MdiParent = Main_Frm
        CM_Frm.Show()
        CM_Frm.Activate()

    End Sub

    Private Sub BackupRestore_Btm_Click(sender As Object, e As EventArgs) Handles BackupRestore_Btm.Click
        On Error Resume Next

        If Control_Frm.EditMode = False And Control_Frm.CreateMode = False Then

            Control_Frm.Close()
            Control_Frm.MdiParent = Main_Frm
            Control_Frm.Show()
            Control_Frm.Activate()

            ' Backup and restore is reached through the Tools section rather than InitialSetup,
            ' but the busy check and reset are the same.
            Control_Frm.Tools_Btm.PerformClick()
            Control_Frm.BackupRestore_Btm.PerformClick()

        Else
            Control_Frm.Activate()

            Console.Beep()
            Main_Frm.Status_Lbl.Text = "An entry is currently in progress! Please save your entry and try again."
            Main_Frm.InfoTimer.Enabled = True
        End If

    End Sub

    Private Sub ARAging_Btm_Click(sender As Object, e As EventArgs) Handles ARAging_Btm.Click
        On Error Resume Next

        ARAging_Frm.MdiParent = Main_Frm
        ARAging_Frm.Show()
        ARAging_Frm.Activate()

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Shows Settings.Dir and the user's Documents folder on separate lines. There is no error
        ' trap here, so any exception reaches the caller.
        MsgBox(Settings.Dir & vbNewLine & Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments))
    End Sub

    Private Sub QuickSummary_Btm_Click(sender As Object, e As EventArgs) Handles FinancialSummary_Btm.Click
        On Error Resume Next

        FinancialSummary_Frm.MdiParent = Main_Frm
        FinancialSummary_Frm.Show()
        FinancialSummary_Frm.Activate()

    End Sub

    Private Sub SalesReport_Btm_Click_1(sender As Object, e As EventArgs)

    End Sub

    Private Sub CustActivitySum_Btm_Click(sender As Object, e As EventArgs) Handles CustActivitySum_Btm.Click
        On Error Resume Next

        CustActivitySummary_Frm.MdiParent = Main_Frm
        CustActivitySummary_Frm.Show()
        CustActivitySummary_Frm.Activate()
    End Sub

    Private Sub CashBalance_Btm_Click(sender As Object, e As EventArgs) Handles CashBalance_Btm.Click
        On Error Resume Next

        CashBalance_Frm.MdiParent = Main_Frm
        CashBalance_Frm.Show()
        CashBalance_Frm.Activate()
    End Sub

    Private Sub ComparitiveAnalysis_Btm_Click(sender As Object, e As EventArgs) Handles ComparitiveAnalysis_Btm.Click
        On Error Resume Next

        ComparativeAnalysis_Frm.MdiParent = Main_Frm
        ComparativeAnalysis_Frm.Show()
        ComparativeAnalysis_Frm.Activate()
    End Sub
End Class
