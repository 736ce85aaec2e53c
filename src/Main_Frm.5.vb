' Routes the main window's menu and toolbar commands to MDI child forms through their default
' instances. Opening handlers make a form a child of this window, show it and bring it forward,
' while list handlers open shared dialogs modally. Commands such as New, Save or Print find the
' active child and click that child's matching button, so each child keeps its own logic and this
' class only dispatches. Home, Back, Exit and close-entry items forward to toolbar buttons, so
' each action lives in one handler. The New-entry items call DBCheckCommunicated first and stop
' when DBConnected is False.
Partial Public Class Main_Frm
    Inherits System.Windows.Forms.Form

#Region "Menu Items"

    ''' <summary>
    ''' The same form instance is reused on every click. Setting MdiParent keeps it inside this
    ''' window, Show makes it visible if it is new or hidden, and Activate brings it to the front
    ''' when it is already open behind other children.
    ''' </summary>
    Private Sub ProfitAndLoss_Btm_Click(sender As Object, e As EventArgs) Handles ProfitAndLoss_Btm.Click

        ' With On Error Resume Next, a failing statement is skipped and the next one still runs. A
        ' failure in Show therefore does not stop the Activate call, and no message reaches the
        ' user.
        On Error Resume Next
        ProfitAndLoss_Frm.MdiParent = Me
        ProfitAndLoss_Frm.Show()
        ProfitAndLoss_Frm.Activate()

    End Sub

    ''' <summary>
    ''' Same open-and-activate pattern as above, applied to InvoicingCollection_Frm.
    ''' </summary>
    Private Sub InvoicingColecTracking_Btm2_Click(sender As Object, e As EventArgs) Handles InvoicingColecTracking_Btm2.Click

        On Error Resume Next
        InvoicingCollection_Frm.MdiParent = Me
        InvoicingCollection_Frm.Show()
        InvoicingCollection_Frm.Activate()

    End Sub

    ''' <summary>
    ''' Same pattern for SO_Frm. The SI_Frm, RC_Frm and SalesAnalysis_Frm handlers below repeat it
    ''' unchanged.
    ''' </summary>
    Private Sub SO_Btm2_Click(sender As Object, e As EventArgs) Handles SO_Btm2.Click

        On Error Resume Next
        SO_Frm.MdiParent = Me
        SO_Frm.Show()
        SO_Frm.Activate()

    End Sub

    Private Sub SI_Btm2_Click(sender As Object, e As EventArgs) Handles SI_Btm2.Click

        On Error Resume Next
        SI_Frm.MdiParent = Me
        SI_Frm.Show()
        SI_Frm.Activate()

    End Sub

    Private Sub RC_Btm2_Click(sender As Object, e As EventArgs) Handles RC_Btm2.Click

        On Error Resume Next
        RC_Frm.MdiParent = Me
        RC_Frm.Show()
        RC_Frm.Activate()

    End Sub

    Private Sub SalesAnalysis_Btm2_Click(sender As Object, e As EventArgs) Handles SalesAnalysis_Btm2.Click

        On Error Resume Next
        SalesAnalysis_Frm.MdiParent = Me
        SalesAnalysis_Frm.Show()
        SalesAnalysis_Frm.Activate()

    End Sub

    ''' <summary>
    ''' Opens the account list as a modal dialog rather than an MDI child, so this handler waits
    ''' until the dialog is closed.
    ''' </summary>
    Private Sub AccountsList_Btm_Click(sender As Object, e As EventArgs) Handles AccountsList_Btm.Click

        On Error Resume Next
        ' FromForm is reset before every opening because the dialog is a shared default instance
        ' and keeps whatever value a previous caller left in it.
        AccountList_Frm.FromForm = ""
        AccountList_Frm.ShowDialog()
        ' This runs only after ShowDialog has returned, that is, once the dialog has been closed.
        AccountList_Frm.Focus()

    End Sub

    Private Sub CustomersList_Btm_Click(sender As Object, e As EventArgs) Handles CustomersList_Btm.Click

        On Error Resume Next
        CustomerList_Frm.ShowDialog()
        CustomerList_Frm.Focus()

    End Sub

    ''' <summary>
    ''' SO_SI_List_Frm serves two menu items. TransType must be set before ShowDialog, because the
    ''' value stays on the shared instance until the next handler overwrites it with "SI".
    ''' </summary>
    Private Sub SalesOrderList_Btm_Click(sender As Object, e As EventArgs) Handles SalesOrderList_Btm.Click

        On Error Resume Next
        SO_SI_List_Frm.TransType = "SO"
        SO_SI_List_Frm.ShowDialog()

    End Sub

    Private Sub SalesInvoiceList_Btm_Click(sender As Object, e As EventArgs) Handles SalesInvoiceList_Btm.Click

        On Error Resume Next
        SO_SI_List_Frm.TransType = "SI"
        SO_SI_List_Frm.ShowDialog()

    End Sub

    Private Sub TransactionsList_Btm_Click(sender As Object, e As EventArgs) Handles TransactionsList_Btm.Click

        On Error Resume Next
        DocList_Frm.ShowDialog()
        DocList_Frm.Focus()

    End Sub

    ''' <summary>
    ''' Refreshes the icons on three menu items from global flags. The company and fiscal-year items
    ''' get image 0 only when their flag is True; otherwise they keep their previous image. The
    ''' connection item always gets image 1 or 2, so it follows the current DBConnected value.
    ''' </summary>
    Private Sub ToDo_Btm_Click(sender As Object, e As EventArgs) Handles ToDo_Btm.Click

        On Error Resume Next

        If CompanySet Then
            CompanyInfo_Tsm.Image = ImageList1.Images(0)
        End If

        If FYSet Then
            FiscalYear_Tsm.Image = ImageList1.Images(0)
        End If

        If DBConnected Then
            DBConnection_Tsm.Image = ImageList1.Images(1)
        Else
            DBConnection_Tsm.Image = ImageList1.Images(2)
        End If

    End Sub

    ''' <summary>
    ''' Reuses the toolbar menu item's own handler instead of duplicating its logic.
    ''' </summary>
    Private Sub ShowFormToolbar_Btm_Click(sender As Object, e As EventArgs) Handles ShowFormToolbar_Btm.Click

        On Error Resume Next
        ToolBarToolStripMenuItem.PerformClick()

    End Sub

    ''' <summary>
    ''' Brings MainC_Frm forward and clears FormTxt, then sets OpenedForms_Btm from the child count.
    ''' With MainC_Frm and one other form open the count is 2 and the button shows; with MainC_Frm
    ''' alone it is 1 and the button is hidden.
    ''' </summary>
    Private Sub HomeBtm_Click_2(sender As Object, e As EventArgs) Handles Home_Btm.Click
        On Error Resume Next

        MainC_Frm.Activate()
        FormTxt.Text = ""

        If MdiChildren.Count > 1 Then
            OpenedForms_Btm.Visible = True
        Else
            OpenedForms_Btm.Visible = False
            FormTxt.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Closes only the active child. When that child is MainC_Frm, the main window itself is closed
    ''' instead. Any exception jumps to the empty Catch, and the button update below is then
    ''' skipped.
    ''' </summary>
    Private Sub Close_Btm_Click(sender As Object, e As EventArgs) Handles Close_Btm.Click

        Try
            ' Reads the My.Forms backing field rather than the MainC_Frm property, so the test
            ' does not create the form if it was never opened. While that field is Nothing, no
            ' child is closed.
            If My.Forms.m_MainC_Frm IsNot Nothing Then

                ' MdiChildren returns an array, so closing a child inside the loop does not
                ' disturb the iteration.
                For Each ChildForm As Form In Me.MdiChildren
                    If ChildForm Is ActiveMdiChild Then
                        If ChildForm.Name <> "MainC_Frm" Then
                            ChildForm.Close()
                        ElseIf ChildForm.Name = "MainC_Frm" Then
                            Me.Close()
                        End If
                    End If
                Next ChildForm

            End If

            ' Recounts after closing. If three children were open and the active one closed, two
            ' remain and the button stays visible; if one remains, the button is hidden and
            ' FormTxt is cleared.
            If (MdiChildren.Count > 1) Then
                OpenedForms_Btm.Visible = True
            Else
                OpenedForms_Btm.Visible = False
                FormTxt.Text = ""
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Order matters here: Control_Btm's handler runs first, and only then is Control_Frm's
    ''' InitialSetup_Btm clicked. Unlike most handlers here, an exception is shown to the user in a
    ''' message box.
    ''' </summary>
    Private Sub InitialSetup_Smn_Click(sender As Object, e As EventArgs) Handles InitialSetup_Smn.Click

        Try
            Control_Btm.PerformClick()
            Control_Frm.InitialSetup_Btm.PerformClick()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Same two-step route as above, ending at Tools_Btm. The Options handler below follows it too,
    ''' ending at Options_Btm.
    ''' </summary>
    Private Sub Tools_Smn_Click(sender As Object, e As EventArgs) Handles Tools_Smn.Click

        Try
            Control_Btm.PerformClick()
            Control_Frm.Tools_Btm.PerformClick()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub OptionsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OptionsToolStripMenuItem.Click

        Try
            Control_Btm.PerformClick()
            Control_Frm.Options_Btm.PerformClick()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Dispatches New to the active child. Comparing ActiveMdiChild with the My.Forms backing
    ''' fields tests identity without constructing a form that was never opened. Children not
    ''' listed, such as CM_Frm, get no New action.
    ''' </summary>
    Private Sub New_Tsm_Click(sender As Object, e As EventArgs) Handles New_Tsm.Click

        On Error Resume Next
        If ActiveMdiChild Is My.Forms.m_SO_Frm Then
            SO_Frm.New_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_SI_Frm Then
            SI_Frm.New_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_RC_Frm Then
            RC_Frm.New_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_JE_Frm Then
            JE_Frm.New_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_GE_Frm Then
            GE_Frm.New_Btm.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Forwards to Back_Btm, so the menu item and the toolbar button share one handler.
    ''' </summary>
    Private Sub BackInMenu_Btm_Click_1(sender As Object, e As EventArgs) Handles Back_Tsm.Click

        On Error Resume Next
        Back_Btm.PerformClick()

    End Sub

    ''' <summary>
    ''' Closes the main window. Because it is the MDI parent, its open children are closed with it.
    ''' </summary>
    Private Sub Exit_Tsm_Click(sender As Object, e As EventArgs) Handles Exit_Tsm.Click

        On Error Resume Next
        Me.Close()

    End Sub

    ''' <summary>
    ''' Runs HomeBtm_Click_2 through Home_Btm.
    ''' </summary>
    Private Sub HomeTsm_Click(sender As Object, e As EventArgs) Handles Home_Tsm.Click

        On Error Resume Next
        Home_Btm.PerformClick()

    End Sub

    ''' <summary>
    ''' Covers thirteen children, more than the editing commands, because forms such as
    ''' ProfitAndLoss_Frm, ARAging_Frm and InvoicingCollection_Frm also expose Print_Btm. Any other
    ''' active child gets no action.
    ''' </summary>
    Private Sub Print_Tsm_Click(sender As Object, e As EventArgs) Handles Print_Tsm.Click

        On Error Resume Next
        If ActiveMdiChild Is My.Forms.m_SO_Frm Then
            SO_Frm.Print_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_SI_Frm Then
            SI_Frm.Print_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_RC_Frm Then
            RC_Frm.Print_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_JE_Frm Then
            JE_Frm.Print_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_GE_Frm Then
            GE_Frm.Print_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_CM_Frm Then
            CM_Frm.Print_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_FinancialStatements_Frm Then
            FinancialStatements_Frm.Print_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_AccStatement_Frm Then
            AccStatement_Frm.Print_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_CustStatement_Frm Then
            CustStatement_Frm.Print_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_ProfitAndLoss_Frm Then
            ProfitAndLoss_Frm.Print_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_SalesAnalysis_Frm Then
            SalesAnalysis_Frm.Print_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_ARAging_Frm Then
            ARAging_Frm.Print_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_InvoicingCollection_Frm Then
            InvoicingCollection_Frm.Print_Btm.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the Print dispatch with one exception: for FinancialStatements_Frm it clicks
    ''' PageSetup_Btm rather than a PrintPreview_Btm.
    ''' </summary>
    Private Sub PrintPreview_Tsm_Click(sender As Object, e As EventArgs) Handles PrintPreview_Tsm.Click

        On Error Resume Next
        If ActiveMdiChild Is My.Forms.m_SO_Frm Then
            SO_Frm.PrintPreview_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_SI_Frm Then
            SI_Frm.PrintPreview_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_RC_Frm Then
            RC_Frm.PrintPreview_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_JE_Frm Then
            JE_Frm.PrintPreview_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_GE_Frm Then
            GE_Frm.PrintPreview_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_CM_Frm Then
            CM_Frm.PrintPreview_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_FinancialStatements_Frm Then
            FinancialStatements_Frm.PageSetup_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_AccStatement_Frm Then
            AccStatement_Frm.PrintPreview_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_CustStatement_Frm Then
            CustStatement_Frm.PrintPreview_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_ProfitAndLoss_Frm Then
            ProfitAndLoss_Frm.PrintPreview_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_SalesAnalysis_Frm Then
            SalesAnalysis_Frm.PrintPreview_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_ARAging_Frm Then
            ARAging_Frm.PrintPreview_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_InvoicingCollection_Frm Then
            InvoicingCollection_Frm.PrintPreview_Btm.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Routes through Close_Btm, so closing an entry from the menu follows the same rule. The
    ''' active child closes, or the main window closes when MainC_Frm is the active child.
    ''' </summary>
    Private Sub ExitEntry_Tsm_Click(sender As Object, e As EventArgs) Handles ExitEntry_Tsm.Click

        On Error Resume Next
        Close_Btm.PerformClick()

    End Sub

    ''' <summary>
    ''' Edit, Validate, Save, Cancel and Delete all dispatch to the same six children: SO_Frm,
    ''' SI_Frm, RC_Frm, JE_Frm, GE_Frm and CM_Frm.
    ''' </summary>
    Private Sub Edit_tsm_Click(sender As Object, e As EventArgs) Handles Edit_tsm.Click

        On Error Resume Next
        If ActiveMdiChild Is My.Forms.m_SO_Frm Then
            SO_Frm.Edit_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_SI_Frm Then
            SI_Frm.Edit_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_RC_Frm Then
            RC_Frm.Edit_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_JE_Frm Then
            JE_Frm.Edit_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_GE_Frm Then
            GE_Frm.Edit_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_CM_Frm Then
            CM_Frm.Edit_Btm.PerformClick()
        End If

    End Sub

    Private Sub Validate_Tsm_Click(sender As Object, e As EventArgs) Handles Validate_Tsm.Click

        On Error Resume Next
        If ActiveMdiChild Is My.Forms.m_SO_Frm Then
            SO_Frm.Validate_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_SI_Frm Then
            SI_Frm.Validate_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_RC_Frm Then
            RC_Frm.Validate_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_JE_Frm Then
            JE_Frm.Validate_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_GE_Frm Then
            GE_Frm.Validate_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_CM_Frm Then
            CM_Frm.Validate_Btm.PerformClick()
        End If

    End Sub

    Private Sub Save_Tsm_Click(sender As Object, e As EventArgs) Handles Save_Tsm.Click

        On Error Resume Next
        If ActiveMdiChild Is My.Forms.m_SO_Frm Then
            SO_Frm.Save_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_SI_Frm Then
            SI_Frm.Save_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_RC_Frm Then
            RC_Frm.Save_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_JE_Frm Then
            JE_Frm.Save_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_GE_Frm Then
            GE_Frm.Save_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_CM_Frm Then
            CM_Frm.Save_Btm.PerformClick()
        End If

    End Sub

    Private Sub Cancel_Tsm_Click(sender As Object, e As EventArgs) Handles Cancel_Tsm.Click

        On Error Resume Next
        If ActiveMdiChild Is My.Forms.m_SO_Frm Then
            SO_Frm.Cancel_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_SI_Frm Then
            SI_Frm.Cancel_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_RC_Frm Then
            RC_Frm.Cancel_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_JE_Frm Then
            JE_Frm.Cancel_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_GE_Frm Then
            GE_Frm.Cancel_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_CM_Frm Then
            CM_Frm.Cancel_Btm.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Only SO_Frm, JE_Frm and GE_Frm take Copy; with any other active child the command does
    ''' nothing.
    ''' </summary>
    Private Sub Copy_Tsm_Click(sender As Object, e As EventArgs) Handles Copy_Tsm.Click

        On Error Resume Next
        If ActiveMdiChild Is My.Forms.m_SO_Frm Then
            SO_Frm.Copy_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_JE_Frm Then
            JE_Frm.Copy_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_GE_Frm Then
            GE_Frm.Copy_Btm.PerformClick()

        End If

    End Sub

    Private Sub Delete_Tsm_Click(sender As Object, e As EventArgs) Handles Delete_Tsm.Click

        On Error Resume Next
        If ActiveMdiChild Is My.Forms.m_SO_Frm Then
            SO_Frm.Delete_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_SI_Frm Then
            SI_Frm.Delete_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_RC_Frm Then
            RC_Frm.Delete_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_JE_Frm Then
            JE_Frm.Delete_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_GE_Frm Then
            GE_Frm.Delete_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_CM_Frm Then
            CM_Frm.Delete_Btm.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Export to Excel, like Export to PDF below, reaches only SO_Frm, SI_Frm and CM_Frm.
    ''' </summary>
    Private Sub ExportToExcel_Tsm_Click(sender As Object, e As EventArgs) Handles ExportToExcel_Tsm.Click

        On Error Resume Next
        If ActiveMdiChild Is My.Forms.m_SO_Frm Then
            SO_Frm.ExportToExcel_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_SI_Frm Then
            SI_Frm.ExportToExcel_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_CM_Frm Then
            CM_Frm.ExportToExcel_Btm.PerformClick()
        End If

    End Sub

    Private Sub ExportToPDF_Tsm_Click(sender As Object, e As EventArgs) Handles ExportToPDF_Tsm.Click

        On Error Resume Next
        If ActiveMdiChild Is My.Forms.m_SO_Frm Then
            SO_Frm.ExportToPdf_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_SI_Frm Then
            SI_Frm.ExportToPdf_Btm.PerformClick()
        ElseIf ActiveMdiChild Is My.Forms.m_CM_Frm Then
            CM_Frm.ExportToPdf_Btm.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Only JE_Frm answers Reverse; every other active child is ignored.
    ''' </summary>
    Private Sub Reverse_Tsm_Click(sender As Object, e As EventArgs) Handles Reverse_Tsm.Click

        On Error Resume Next
        If ActiveMdiChild Is My.Forms.m_JE_Frm Then
            JE_Frm.Reverse_Btm.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' DBCheckCommunicated is called before DBConnected is read, so the flag is tested after that
    ''' call. When the flag is False, the form is not even shown.
    ''' </summary>
    Private Sub NewSO_Tsm_Click(sender As Object, e As EventArgs) Handles NewSO_Tsm.Click

        On Error Resume Next

        DBCheckCommunicated()

        If Not DBConnected Then Exit Sub

        SO_Frm.MdiParent = Me
        SO_Frm.Show()
        SO_Frm.Activate()

        ' If the form is already in edit mode, New is not clicked, so the entry in progress is
        ' left as it is. The user is told through Status_Lbl instead, and InfoTimer is enabled.
        If Not SO_Frm.EditMode Then
            SO_Frm.New_Btm.PerformClick()
        Else
            Status_Lbl.Text = "A new entry is already in progress!"
            InfoTimer.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' This handler and the RC, JE and GE handlers below repeat the NewSO_Tsm sequence for their
    ''' own forms.
    ''' </summary>
    Private Sub NewSI_Tsm_Click(sender As Object, e As EventArgs) Handles NewSI_Tsm.Click

        On Error Resume Next

        DBCheckCommunicated()

        If Not DBConnected Then Exit Sub

        SI_Frm.MdiParent = Me
        SI_Frm.Show()
        SI_Frm.Activate()

        If Not SI_Frm.EditMode Then
            SI_Frm.New_Btm.PerformClick()
        Else
            Status_Lbl.Text = "A new entry is already in progress!"
            InfoTimer.Enabled = True
        End If

    End Sub

    Private Sub NewRC_Tsm_Click(sender As Object, e As EventArgs) Handles NewRC_Tsm.Click

        On Error Resume Next

        DBCheckCommunicated()

        If Not DBConnected Then Exit Sub

        RC_Frm.MdiParent = Me
        RC_Frm.Show()
        RC_Frm.Activate()

        If Not RC_Frm.EditMode Then
            RC_Frm.New_Btm.PerformClick()
        Else
            Status_Lbl.Text = "A new entry is already in progress!"
            InfoTimer.Enabled = True
        End If

    End Sub

    Private Sub NewJE_Tsm_Click(sender As Object, e As EventArgs) Handles NewJE_Tsm.Click

        On Error Resume Next

        DBCheckCommunicated()

        If Not DBConnected Then Exit Sub

        JE_Frm.MdiParent = Me
        JE_Frm.Show()
        JE_Frm.Activate()

        If Not JE_Frm.EditMode Then
            JE_Frm.New_Btm.PerformClick()
        Else
            Status_Lbl.Text = "A new entry is already in progress!"
            InfoTimer.Enabled = True
        End If

    End Sub

    Private Sub NewGE_Tsm_Click(sender As Object, e As EventArgs) Handles NewGE_Tsm.Click

        On Error Resume Next

        DBCheckCommunicated()

        If Not DBConnected Then Exit Sub

        GE_Frm.MdiParent = Me
        GE_Frm.Show()
        GE_Frm.Activate()

        If Not GE_Frm.EditMode Then
            GE_Frm.New_Btm.PerformClick()
        Else
            Status_Lbl.Text = "A new entry is already in progress!"
            InfoTimer.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Opens Control_Frm and clicks its navigation in order: Tools, Accounts, COA, then New. Each
    ''' click runs that button's handler before the next one. Both EditMode and CreateMode must be
    ''' False; And evaluates both properties, and if either is True the status message is shown
    ''' instead.
    ''' </summary>
    Private Sub NewAccount_Tsm_Click(sender As Object, e As EventArgs) Handles NewAccount_Tsm.Click
        On Error Resume Next

        DBCheckCommunicated()

        If Not DBConnected Then Exit Sub

        Control_Frm.MdiParent = Me
        Control_Frm.Show()
        Control_Frm.Activate()

        If Not Control_Frm.EditMode And Not Control_Frm.CreateMode Then
            Control_Frm.Tools_Btm.PerformClick()
            Control_Frm.Accounts_Btm.PerformClick()
            Control_Frm.COA_Btm.PerformClick()
            Control_Frm.New_Btm.PerformClick()
        Else
            Status_Lbl.Text = "A new account is already in progress!"
            InfoTimer.Enabled = True
        End If

    End Sub
#End Region


End Class
