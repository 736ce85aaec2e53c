' Routes the main MDI window's menu and toolbar commands to child forms, opening each one as an
' MDI child of this form. Each form is then prepared either by setting its filter controls or by
' replaying button clicks on it with PerformClick. Data views first call DBCheckCommunicated and
' stop when DBConnected is False, while setup pages open without that check. Control_Frm is shared
' by many commands, and its EditMode and CreateMode must both be False before a command may close
' and reopen it; otherwise the status label reports the entry in progress and InfoTimer is
' enabled. Run, page setup and resize commands go to whichever child matches by reference against
' the My.Forms backing fields, which tests the form without creating it.
Partial Public Class Main_Frm
    Inherits System.Windows.Forms.Form

    Private Sub NewCustomer_Tsm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewCustomer_Tsm.Click

        ' With On Error Resume Next a failing statement is skipped and the next one runs, so a
        ' failed click in the chain below does not stop the clicks after it.
        On Error Resume Next

        ' The shared DBConnected flag is read right after DBCheckCommunicated; when it is False,
        ' the handler returns before any form is shown.
        Call DBCheckCommunicated()
        If DBConnected = False Then Exit Sub

        Control_Frm.MdiParent = Me
        Control_Frm.Show()
        Control_Frm.Activate()

        ' Control_Frm is not closed here, unlike in the setup commands. The existing instance is
        ' reused, and the four clicks are replayed only when it holds no edit or new entry, so an
        ' entry being worked on is left untouched.
        If Control_Frm.EditMode = False And Control_Frm.CreateMode = False Then
            Control_Frm.Tools_Btm.PerformClick()
            Control_Frm.Accounts_Btm.PerformClick()
            Control_Frm.Customer_Btm.PerformClick()
            Control_Frm.CustNew_Btm.PerformClick()
        Else
            Status_Lbl.Text = "A new account is already in progress!"
            InfoTimer.Enabled = True
        End If

    End Sub

    Private Sub ViewChartMtlySalesr_Tsm_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles ViewChartMtlySalesr_Tsm.Click

        On Error Resume Next

        Call DBCheckCommunicated()
        If DBConnected = False Then Exit Sub

        ' Show runs before the controls are set, so the Load event raised by the first Show has
        ' already happened when these values are written.
        SalesAnalysis_Frm.MdiParent = Me
        SalesAnalysis_Frm.Show()
        SalesAnalysis_Frm.ReportBy_Cbx.Text = "Account"
        ' Only ReportBy and the chart option are changed here, so the form's other filters keep
        ' their last values.
        SalesAnalysis_Frm.Chart_Btn.Checked = True
        SalesAnalysis_Frm.Activate()

    End Sub

    Private Sub ViewTopCustomers_Tsm_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles ViewTopCustomers_Tsm.Click

        On Error Resume Next

        Call DBCheckCommunicated()
        If DBConnected = False Then Exit Sub

        SalesAnalysis_Frm.MdiParent = Me
        SalesAnalysis_Frm.Show()
        SalesAnalysis_Frm.Table_Rbn.Checked = True
        SalesAnalysis_Frm.ReportBy_Cbx.Text = "Customer"
        ' The Integer 10 is assigned to Text through implicit conversion, giving the text "10".
        SalesAnalysis_Frm.ShowTop_Txt.Text = 10
        SalesAnalysis_Frm.Activate()

    End Sub

    Private Sub ViewUnpaidSI_Tsm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewUnpaidSI_Tsm.Click

        On Error Resume Next

        Call DBCheckCommunicated()
        If DBConnected = False Then Exit Sub

        InvoicingCollection_Frm.MdiParent = Me
        InvoicingCollection_Frm.Show()
        ' Reset is called before both filters are written, so the Type and Status values set next
        ' are the last ones applied.
        InvoicingCollection_Frm.Reset()
        InvoicingCollection_Frm.Type_Cbx.Text = "Invoices"
        InvoicingCollection_Frm.Status_Cbx.Text = "Overdue"
        InvoicingCollection_Frm.Activate()

    End Sub

    Private Sub ViewBS_Tsm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewBS_Tsm.Click

        On Error Resume Next

        Call DBCheckCommunicated()
        If DBConnected = False Then Exit Sub

        FinancialStatements_Frm.MdiParent = Me
        FinancialStatements_Frm.Show()
        ' Reset_Btm is clicked before the statement type is chosen. ViewPnL_Tsm_Click is identical
        ' except that it selects index 1 instead of 0.
        FinancialStatements_Frm.Reset_Btm.PerformClick()
        ' An index beyond the list's item count would raise an error, which On Error Resume Next
        ' skips, leaving the selection unchanged.
        FinancialStatements_Frm.Stat_Type_Lst.SelectedIndex = 0
        FinancialStatements_Frm.Activate()

    End Sub

    Private Sub ViewPnL_Tsm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewPnL_Tsm.Click

        On Error Resume Next

        Call DBCheckCommunicated()
        If DBConnected = False Then Exit Sub

        FinancialStatements_Frm.MdiParent = Me
        FinancialStatements_Frm.Show()
        FinancialStatements_Frm.Reset_Btm.PerformClick()
        FinancialStatements_Frm.Stat_Type_Lst.SelectedIndex = 1
        FinancialStatements_Frm.Activate()

    End Sub

    Private Sub ViewUnappliedRC_Tsm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewUnappliedRC_Tsm.Click

        On Error Resume Next

        Call DBCheckCommunicated()
        If DBConnected = False Then Exit Sub

        InvoicingCollection_Frm.MdiParent = Me
        InvoicingCollection_Frm.Show()
        InvoicingCollection_Frm.Reset()
        ' Same steps as the unpaid-invoice view, with Receipts and Unapplied as the Type and
        ' Status text.
        InvoicingCollection_Frm.Type_Cbx.Text = "Receipts"
        InvoicingCollection_Frm.Status_Cbx.Text = "Unapplied"
        InvoicingCollection_Frm.Activate()

    End Sub

    Private Sub FiscalYear_Tsm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FiscalYear_Tsm.Click

        On Error Resume Next

        ' These setup commands make no DBCheckCommunicated call, so they open even when
        ' DBConnected is False.
        If Control_Frm.EditMode = False And Control_Frm.CreateMode = False Then

            ' Closing disposes the MDI child, and the next access to the My.Forms default instance
            ' Control_Frm builds a new one. The setup page therefore starts from a fresh form
            ' rather than from whatever section was last shown.
            Control_Frm.Close()

            Control_Frm.MdiParent = Me
            Control_Frm.Show()
            Control_Frm.Activate()
            ' PerformClick raises each button's Click as if the user had pressed it, so the
            ' handlers run in exactly this order.
            Control_Frm.InitialSetup_Btm.PerformClick()
            Control_Frm.FYSettings_Btm.PerformClick()
        Else
            ' The busy form is brought to the front so the user can see the entry to save, and
            ' Console.Beep adds an audible cue to the status text.
            Control_Frm.Activate()
            Console.Beep()
            Status_Lbl.Text = _
                "An entry is currently in progress! Please save your entry and try again."
            InfoTimer.Enabled = True
        End If

    End Sub

    Private Sub COA_Tsm_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        On Error Resume Next

        ' Same guard and reopen sequence as FiscalYear_Tsm_Click, ending with Imports_Btm and then
        ' New_Btm.
        If Control_Frm.EditMode = False And Control_Frm.CreateMode = False Then

            Control_Frm.Close()

            Control_Frm.MdiParent = Me
            Control_Frm.Show()
            Control_Frm.Activate()
            Control_Frm.InitialSetup_Btm.PerformClick()
            Control_Frm.Imports_Btm.PerformClick()
            Control_Frm.New_Btm.PerformClick()
        Else
            Control_Frm.Activate()
            Console.Beep()
            Status_Lbl.Text = _
                "An entry is currently in progress! Please save your entry and try again."
            InfoTimer.Enabled = True
        End If

    End Sub

    Private Sub CompanyInfo_Tsm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompanyInfo_Tsm.Click

        On Error Resume Next

        If Control_Frm.EditMode = False And Control_Frm.CreateMode = False Then

            Control_Frm.Close()

            Control_Frm.MdiParent = Me
            Control_Frm.Show()
            Control_Frm.Activate()
            Control_Frm.InitialSetup_Btm.PerformClick()
            Control_Frm.CompanyInfo_Btm.PerformClick()
            ' Focus is set last, after both clicks, so the cursor lands in CompanyName_Txt once
            ' that page is in place.
            Control_Frm.CompanyName_Txt.Focus()
        Else
            Control_Frm.Activate()
            Console.Beep()
            Status_Lbl.Text = _
                "An entry is currently in progress! Please save your entry and try again."
            InfoTimer.Enabled = True
        End If

    End Sub

    Private Sub ImportCustomers_Tsm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportCustomers_Tsm.Click

        On Error Resume Next

        If Control_Frm.EditMode = False And Control_Frm.CreateMode = False Then

            Control_Frm.Close()

            Control_Frm.MdiParent = Me
            Control_Frm.Show()
            Control_Frm.Activate()
            Control_Frm.InitialSetup_Btm.PerformClick()
            Control_Frm.Imports_Btm.PerformClick()
            ' Imports_Btm is clicked before the specific import button, the same order used by
            ' COA_Tsm_Click and ImportOB_Tsm_Click.
            Control_Frm.ImportCustAcc_Btm.PerformClick()
        Else
            Control_Frm.Activate()
            Console.Beep()
            Status_Lbl.Text = _
                "An entry is currently in progress! Please save your entry and try again."
            InfoTimer.Enabled = True
        End If

    End Sub

    Private Sub ImportOB_Tsm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportOB_Tsm.Click

        On Error Resume Next

        If Control_Frm.EditMode = False And Control_Frm.CreateMode = False Then

            Control_Frm.Close()

            Control_Frm.MdiParent = Me
            Control_Frm.Show()
            Control_Frm.Activate()
            Control_Frm.InitialSetup_Btm.PerformClick()
            Control_Frm.Imports_Btm.PerformClick()
            Control_Frm.OB_Btm.PerformClick()
        Else
            Control_Frm.Activate()
            Console.Beep()
            Status_Lbl.Text = _
                "An entry is currently in progress! Please save your entry and try again."
            InfoTimer.Enabled = True
        End If

    End Sub

    Private Sub Run_Tsm_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        On Error Resume Next

        ' Forwards Run only when the account statement form is active; Run_Tsm_Click_1 covers that
        ' form along with others.
        If ActiveMdiChild Is My.Forms.m_AccStatement_Frm Then AccStatement_Frm.Run_Btm.PerformClick()

    End Sub

    Private Sub Run_Tsm_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Run_Tsm.Click

        On Error Resume Next

        ' The m_ backing fields are read directly, so testing a form here never creates it. The
        ' first matching branch clicks that form's Run_Btm, and an active child matching none of
        ' them gets no call.
        If ActiveMdiChild Is My.Forms.m_FinancialStatements_Frm Then
            FinancialStatements_Frm.Run_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_AccStatement_Frm Then
            AccStatement_Frm.Run_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_CustStatement_Frm Then
            CustStatement_Frm.Run_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_SalesAnalysis_Frm Then
            SalesAnalysis_Frm.Run_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_ProfitAndLoss_Frm Then
            ProfitAndLoss_Frm.Run_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_InvoicingCollection_Frm Then
            InvoicingCollection_Frm.Run_Btm.PerformClick()
        End If

    End Sub

    Private Sub Documentation_Tsm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Documentation_Tsm.Click

        On Error Resume Next

        ' Process.Start hands the combined address to the shell to open with its default handler.
        ' Any failure, such as no handler being registered, is swallowed by On Error Resume Next.
        System.Diagnostics.Process.Start(URL & "/documentation.html")

    End Sub

    Private Sub Help_Btm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Help_Btm.Click

        On Error Resume Next

        ' Clicking the documentation menu item reuses its handler, so both entry points open the
        ' same page.
        Documentation_Tsm.PerformClick()

    End Sub

    Private Sub DBConnection_Tsm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DBConnection_Tsm.Click

        On Error Resume Next

        If Control_Frm.EditMode = False And Control_Frm.CreateMode = False Then

            Control_Frm.Close()

            Control_Frm.MdiParent = Me
            Control_Frm.Show()
            Control_Frm.Activate()
            Control_Frm.InitialSetup_Btm.PerformClick()
            Control_Frm.DBConfig_Btm.PerformClick()
        Else
            Control_Frm.Activate()
            Console.Beep()
            Status_Lbl.Text = _
                "An entry is currently in progress! Please save your entry and try again."
            InfoTimer.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Activates the open form whose Name equals the clicked menu item's Name, the link that
    ''' OpenedForms_Btm_Click sets up when it builds the items. Only the first match is activated,
    ''' and if that form has closed since the list was built, nothing happens.
    ''' </summary>
    Private Sub clickeventhandler(ByVal sender As Object, ByVal e As EventArgs)

        On Error Resume Next

        Dim f As Object

        For Each f In My.Application.OpenForms

            ' f is declared as Object, so f.Name and f.Activate are resolved late-bound at run
            ' time.
            If CType(sender, ToolStripMenuItem).Name = f.Name Then

                f.Activate()
                Exit Sub

            End If

        Next f

    End Sub

    Private Sub Main_Tsp_ItemClicked( _
    ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Main_Tsp.ItemClicked

    End Sub

    Private Sub WindowsMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WindowsMenu.Click

    End Sub

    Private Sub OpenedForms_Btm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenedForms_Btm.Click

        On Error Resume Next

        Dim f As Object, op_Btm As ToolStripMenuItem

        ' The dropdown is cleared and rebuilt on every click, so it lists only the forms open at
        ' that moment, and the old items are discarded.
        OpenedForms_Btm.DropDownItems.Clear()

        Dim CuF As New Font("Level0f", 8.25, FontStyle.Bold)

        For Each f In My.Application.OpenForms

            ' The main form itself and any form named MainC_Frm are left out of the list.
            If Not f.name = Me.Name And Not f.name = "MainC_Frm" Then

                op_Btm = New ToolStripMenuItem

                ' The item's Name stores the form's Name for clickeventhandler to match, while its
                ' Text shows the form's caption.
                op_Btm.Name = f.name
                op_Btm.Text = f.text
                OpenedForms_Btm.DropDownItems.Add(op_Btm)
                AddHandler op_Btm.Click, AddressOf clickeventhandler

                ' Only the item whose form is the active MDI child gets the blue background and
                ' bold font. Is compares references, so this is an identity test.
                If ActiveMdiChild Is f Then

                    op_Btm.BackColor = Color.LightSkyBlue
                    op_Btm.Font = CuF

                End If

            End If

        Next

    End Sub

    Private Sub InitialSetup_Btm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InitialSetup_Btm.Click

        On Error Resume Next

        ' The three flags are read right after DBCheck. The company and fiscal-year images change
        ' only when their flag is True, so a False flag leaves the earlier image, while the
        ' connection entry is set to image 1 or 2 every time.
        Call DBCheck()

        If CompanySet = True Then CompanyInfo_Tsm.Image = ImageList1.Images(0)

        If FYSet = True Then FiscalYear_Tsm.Image = ImageList1.Images(0)

        If DBConnected = True Then

            DBConnection_Tsm.Image = ImageList1.Images(1)

        Else : DBConnection_Tsm.Image = ImageList1.Images(2)
        End If

    End Sub

    Private Sub CheckVersion_Tsm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckVersion_Tsm.Click

        ' ShowDialog is modal and blocks until the form closes. This handler has no On Error
        ' statement, so an exception from it is not suppressed.
        VersionUpdate_Frm.ShowDialog()

    End Sub

    Private Sub Navigation_Tsp_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Navigation_Tsp.ItemClicked

    End Sub

    Private Sub Main_Frm_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

        On Error Resume Next

        ' Each MDI child is matched by reference and told to lay itself out again through its own
        ' Resizing method. Children not listed here, such as ARAging_Frm and FinancialSummary_Frm,
        ' get no call.
        For Each child As Form In Me.MdiChildren

            If child Is My.Forms.m_Control_Frm Then

                Control_Frm.Resizing()

            ElseIf child Is My.Forms.m_InvoicingCollection_Frm Then

                InvoicingCollection_Frm.Resizing()

            ElseIf child Is My.Forms.m_ProfitAndLoss_Frm Then

                ProfitAndLoss_Frm.Resizing()

            ElseIf child Is My.Forms.m_SalesAnalysis_Frm Then

                SalesAnalysis_Frm.Resizing()

            ElseIf child Is My.Forms.m_JE_Frm Then

                JE_Frm.Resizing()

            ElseIf child Is My.Forms.m_GE_Frm Then

                GE_Frm.Resizing()

            ElseIf child Is My.Forms.m_SI_Frm Then

                SI_Frm.Resizing()

            ElseIf child Is My.Forms.m_SO_Frm Then

                SO_Frm.Resizing()

            ElseIf child Is My.Forms.m_RC_Frm Then

                RC_Frm.Resizing()

            ElseIf child Is My.Forms.m_CM_Frm Then

                CM_Frm.Resizing()

            ElseIf child Is My.Forms.m_AccStatement_Frm Then

                AccStatement_Frm.Resizing()

            ElseIf child Is My.Forms.m_CustStatement_Frm Then

                CustStatement_Frm.Resizing()

            ElseIf child Is My.Forms.m_FinancialStatements_Frm Then

                FinancialStatements_Frm.Resizing()

            End If

        Next

    End Sub

    Private Sub CM_Btm2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CM_Btm2.Click

        On Error Resume Next

        ' Opens with no database check and no edit-mode guard. Activate brings an already open
        ' instance to the front.
        CM_Frm.MdiParent = Me
        CM_Frm.Show()
        CM_Frm.Activate()

    End Sub

    Private Sub BackupRestore_Btm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BackupRestore_Btm.Click

        On Error Resume Next

        ' Same guard and reopen sequence as the setup commands, but the clicks go to Tools_Btm and
        ' then BackupRestore_Btm.
        If Control_Frm.EditMode = False And Control_Frm.CreateMode = False Then

            Control_Frm.Close()

            Control_Frm.MdiParent = Me
            Control_Frm.Show()
            Control_Frm.Activate()
            Control_Frm.Tools_Btm.PerformClick()
            Control_Frm.BackupRestore_Btm.PerformClick()
        Else
            Control_Frm.Activate()
            Console.Beep()
            Status_Lbl.Text = _
                "An entry is currently in progress! Please save your entry and try again."
            InfoTimer.Enabled = True
        End If

    End Sub

    Private Sub ARAging_Btm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ARAging_Btm.Click

        On Error Resume Next

        ' Opened the same way as CM_Frm, with no database check.
        ARAging_Frm.MdiParent = Me
        ARAging_Frm.Show()
        ARAging_Frm.Activate()

    End Sub

    Private Sub PageSetup_Tsm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PageSetup_Tsm.Click

        On Error Resume Next

        ' Page setup is forwarded to the active child in the same way as Run. This list also
        ' covers SO_Frm, SI_Frm, RC_Frm, JE_Frm, GE_Frm, CM_Frm and ARAging_Frm, which Run does
        ' not.
        If ActiveMdiChild Is My.Forms.m_SO_Frm Then
            SO_Frm.PageSetup_Btm.PerformClick()

        ElseIf ActiveMdiChild Is My.Forms.m_SI_Frm Then
            SI_Frm.PageSetup_Btm.PerformClick()

        ElseIf ActiveMdiChild Is My.Forms.m_RC_Frm Then
            RC_Frm.PageSetup_Btm.PerformClick()

        ElseIf ActiveMdiChild Is My.Forms.m_JE_Frm Then
            JE_Frm.PageSetup_Btm.PerformClick()

        ElseIf ActiveMdiChild Is My.Forms.m_GE_Frm Then
            GE_Frm.PageSetup_Btm.PerformClick()

        ElseIf ActiveMdiChild Is My.Forms.m_CM_Frm Then
            CM_Frm.PageSetup_Btm.PerformClick()

        ElseIf ActiveMdiChild Is My.Forms.m_FinancialStatements_Frm Then
            FinancialStatements_Frm.PageSetup_Btm.PerformClick()

        ElseIf ActiveMdiChild Is My.Forms.m_AccStatement_Frm Then
            AccStatement_Frm.PageSetup_Btm.PerformClick()

        ElseIf ActiveMdiChild Is My.Forms.m_CustStatement_Frm Then
            CustStatement_Frm.PageSetup_Btm.PerformClick()

        ElseIf ActiveMdiChild Is My.Forms.m_ProfitAndLoss_Frm Then
            ProfitAndLoss_Frm.PageSetup_Btm.PerformClick()

        ElseIf ActiveMdiChild Is My.Forms.m_SalesAnalysis_Frm Then
            SalesAnalysis_Frm.PageSetup_Btm.PerformClick()

        ElseIf ActiveMdiChild Is My.Forms.m_ARAging_Frm Then
            ARAging_Frm.PageSetup_Btm.PerformClick()

        ElseIf ActiveMdiChild Is My.Forms.m_InvoicingCollection_Frm Then
            InvoicingCollection_Frm.PageSetup_Btm.PerformClick()

        End If

    End Sub

    Private Sub FinancialSummary_Btm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles FinancialSummary_Btm.Click

        On Error Resume Next

        ' Opened without a database check, and this form appears in neither the resize nor the
        ' page-setup dispatch above.
        FinancialSummary_Frm.MdiParent = Me
        FinancialSummary_Frm.Show()
        FinancialSummary_Frm.Activate()

    End Sub

End Class
