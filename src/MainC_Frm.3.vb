Partial Class MainC_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Empties every transaction table and keeps the setup data. Each Delete commits as it runs,
    ''' and there is no On Error here. A failing statement therefore raises to the caller, the
    ''' tables after it keep their rows and the connection is closed.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs)
        'Delete Balances Table
        Dim CN As New ADODB.Connection
        Dim CMD As New ADODB.Command

        Dim RST As New ADODB.Recordset

        ' FolderPath and DBFileName are joined with no separator between them, so one of the two
        ' values has to supply the path separator.
        CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";" & _
                              "Jet OLEDB:Database Password=<DB_PASSWORD>"
        CN.Open()
        ' The Try starts after Open, so if Open fails the exception leaves before the Finally and
        ' Close is never called on a connection that did not open.
        Try

        ' One Command object is reused for every statement; only CommandText changes between the
        ' Execute calls, and the deletes run in the order written.
        CMD.ActiveConnection = CN
        CMD.CommandText = "Delete * from Balances"
        CMD.Execute()

        CMD.CommandText = "Delete * from Movements"
        CMD.Execute()

        CMD.CommandText = "Delete * from GL"
        CMD.Execute()

        CMD.CommandText = "Delete * from Transactions"
        CMD.Execute()

        CMD.CommandText = "Delete * from SI"
        CMD.Execute()

        CMD.CommandText = "Delete * from SI_Details"
        CMD.Execute()

        CMD.CommandText = "Delete * from SO"
        CMD.Execute()

        CMD.CommandText = "Delete * from SO_Details"
        CMD.Execute()

        CMD.CommandText = "Delete * from RC"
        CMD.Execute()

        CMD.CommandText = "Delete * from RC_Details"
        CMD.Execute()

        CMD.CommandText = "Delete * from GE"
        CMD.Execute()

        Finally
            CN.Close()
        End Try

    End Sub

    Private Sub CustStatement_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CustStatement_Btm.Click
        ' If MdiParent or Show fails, the next lines still run. Clicking again reuses the same
        ' default instance and brings it to the front instead of opening a second copy.
        On Error Resume Next
        CustStatement_Frm.MdiParent = Main_Frm
        CustStatement_Frm.Show()
        CustStatement_Frm.Activate()
    End Sub

    ''' <summary>
    ''' Both GE_Btm and Button4 are wired to this handler, so they open the same GE_Frm instance.
    ''' </summary>
    Private Sub DE_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GE_Btm.Click, Button4.Click
        On Error Resume Next
        GE_Frm.MdiParent = Main_Frm
        GE_Frm.Show()
        GE_Frm.Activate()
    End Sub

    Private Sub SalesReport_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalesAnalysis_Btm.Click
        On Error Resume Next
        SalesAnalysis_Frm.MdiParent = Main_Frm
        SalesAnalysis_Frm.Show()
        SalesAnalysis_Frm.Activate()
    End Sub

    ''' <summary>
    ''' ClearControl has to run before any Visible = True line here, because it hides the frame and
    ''' the controls inside it. The frame takes the button's Left and the panel's size plus 3; for
    ''' example, a 200 by 120 Analysis_Pnl gives a 203 by 123 frame. Focus then lands on the first
    ''' sub-button.
    ''' </summary>
    Private Sub Analysis_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Analysis_Btm.Click
        On Error Resume Next
        Call ClearControl()
        HorSelection_Pnl.Visible = True
        HorSelection_Pnl.Left = Analysis_Btm.Left
        HorSelection_Pnl.BackColor = Color.LightGray
        HorSelection_Pnl.Width = Analysis_Pnl.Width + 3
        HorSelection_Pnl.Height = Analysis_Pnl.Height + 3
        Analysis_Btm.BackColor = Color.LightSkyBlue
        Analysis_Pnl.Visible = True
        ProfitAndLoss_Btm.Focus()
    End Sub

    ''' <summary>
    ''' This is a second entry point to the same SalesAnalysis_Frm instance that SalesAnalysis_Btm
    ''' opens.
    ''' </summary>
    Private Sub SalesReport_Btm2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalesAnalysis_Btm2.Click
        On Error Resume Next
        SalesAnalysis_Frm.MdiParent = Main_Frm
        SalesAnalysis_Frm.Show()
        SalesAnalysis_Frm.Activate()
    End Sub

    Private Sub ProfitAndLoss_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProfitAndLoss_Btm.Click
        On Error Resume Next
        ProfitAndLoss_Frm.MdiParent = Main_Frm
        ProfitAndLoss_Frm.Show()
        ProfitAndLoss_Frm.Activate()
    End Sub

    Private Sub SalesOrder_Btm2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalesOrder_Btm2.Click
        On Error Resume Next
        SO_Frm.MdiParent = Main_Frm
        SO_Frm.Show()
        SO_Frm.Activate()
    End Sub

    Private Sub SalesInvoice_Btm2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalesInvoice_Btm2.Click
        On Error Resume Next
        SI_Frm.MdiParent = Main_Frm
        SI_Frm.Show()
        SI_Frm.Activate()
    End Sub

    Private Sub Receipt_Btm2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Receipt_Btm2.Click
        On Error Resume Next
        RC_Frm.MdiParent = Main_Frm
        RC_Frm.Show()
        RC_Frm.Activate()
    End Sub

    Private Sub CustStatement_Btm2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CustStatement_Btm2.Click
        On Error Resume Next
        CustStatement_Frm.MdiParent = Main_Frm
        CustStatement_Frm.Show()
        CustStatement_Frm.Activate()
    End Sub

    Private Sub InvoicingCollection_Btm2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InvoicingCollection_Btm2.Click
        On Error Resume Next
        InvoicingCollection_Frm.MdiParent = Main_Frm
        InvoicingCollection_Frm.Show()
        InvoicingCollection_Frm.Activate()
    End Sub

    ''' <summary>
    ''' ShowDialog blocks until the list closes, so FromForm has to be set before the call for the
    ''' dialog to see it. Focus runs only after the dialog returns.
    ''' </summary>
    Private Sub Accounts_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Accounts_Btm.Click
        On Error Resume Next
        AccountList_Frm.FromForm = ""
        AccountList_Frm.ShowDialog()
        AccountList_Frm.Focus()
    End Sub

    Private Sub Customers_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Customers_Btm.Click
        On Error Resume Next
        CustomerList_Frm.ShowDialog()
        CustomerList_Frm.Focus()
    End Sub

    Private Sub Transactions_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Transactions_Btm.Click
        On Error Resume Next
        DocList_Frm.ShowDialog()
        DocList_Frm.Focus()
    End Sub

    ''' <summary>
    ''' SO_SI_List_Frm is shared with the invoice list. TransType is set before ShowDialog, and the
    ''' next caller overwrites it.
    ''' </summary>
    Private Sub SalesOrderList_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalesOrderList_Btm.Click
        On Error Resume Next
        SO_SI_List_Frm.TransType = "SO"
        SO_SI_List_Frm.ShowDialog()
    End Sub

    Private Sub SalesInvoiceList_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalesInvoiceList_Btm.Click
        On Error Resume Next
        SO_SI_List_Frm.TransType = "SI"
        SO_SI_List_Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' This follows the same sequence as Analysis_Btm_Click, using Lists_Pnl, and leaves focus on
    ''' Transactions_Btm.
    ''' </summary>
    Private Sub Lists_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Lists_Btm.Click
        On Error Resume Next
        Call ClearControl()
        HorSelection_Pnl.Visible = True
        HorSelection_Pnl.Left = Lists_Btm.Left
        HorSelection_Pnl.BackColor = Color.LightGray
        HorSelection_Pnl.Width = Lists_Pnl.Width + 3
        HorSelection_Pnl.Height = Lists_Pnl.Height + 3
        Lists_Btm.BackColor = Color.LightSkyBlue
        Lists_Pnl.Visible = True
        Transactions_Btm.Focus()
    End Sub

    Private Sub ToDo_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToDo_Btm.Click
        On Error Resume Next
        Call ClearControl()
        VerSelection_Pnl.Visible = True
        VerSelection_Pnl.BackColor = Color.LightGray
        ToDo_Btm.BackColor = Color.LightSkyBlue
        ToDo_Pnl.Visible = True
        VerSelection_Pnl.Width = ToDo_Pnl.Width + 3
        VerSelection_Pnl.Height = ToDo_Pnl.Height + 3
    End Sub

    Private Sub CreateNew_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateNew_Btm.Click
        On Error Resume Next
        View_Btm.BackColor = Color.White
        View_Pnl.Visible = False
        InitialSetup_Btm.BackColor = Color.White
        InitialSetup_Pnl.Visible = False
        VerSelection2_Pnl.Visible = True
        VerSelection2_Pnl.BackColor = Color.LightGray
        CreateNew_Btm.BackColor = Color.LightSkyBlue
        CreateNew_Pnl.Visible = True
        VerSelection2_Pnl.Width = CreateNew_Pnl.Width + 3
        VerSelection2_Pnl.Height = CreateNew_Pnl.Height + 3
        VerSelection2_Pnl.Top = VerSelection_Pnl.Top + CreateNew_Btm.Top
    End Sub

    ''' <summary>
    ''' This mirrors CreateNew_Btm_Click with the roles swapped, so that only one of the three
    ''' second-level panels is shown at a time.
    ''' </summary>
    Private Sub View_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles View_Btm.Click
        On Error Resume Next
        CreateNew_Btm.BackColor = Color.White
        CreateNew_Pnl.Visible = False
        InitialSetup_Btm.BackColor = Color.White
        InitialSetup_Pnl.Visible = False
        VerSelection2_Pnl.Visible = True
        VerSelection2_Pnl.BackColor = Color.LightGray
        View_Btm.BackColor = Color.LightSkyBlue
        View_Pnl.Visible = True
        VerSelection2_Pnl.Width = View_Pnl.Width + 3
        VerSelection2_Pnl.Height = View_Pnl.Height + 3
        VerSelection2_Pnl.Top = VerSelection_Pnl.Top + View_Btm.Top
    End Sub

    Public Sub ClearControl()
        On Error Resume Next
        'Control Button
        Dim CO As Control
        For Each CO In Control_Pnl.Controls
            CO.BackColor = Color.White
        Next

        'Sub Buttons
        HorSelection_Pnl.Visible = False
        For Each CO In HorSelection_Pnl.Controls
            CO.Visible = False
        Next

        'ToDo Group
        ToDo_Pnl.Visible = False
        For Each CO In ToDo_Pnl.Controls
            CO.BackColor = Color.White
        Next

        VerSelection_Pnl.Visible = False
        For Each CO In VerSelection_Pnl.Controls
            CO.Visible = False
        Next

        'CreateNew/View Versions
        VerSelection2_Pnl.Visible = False
        For Each CO In VerSelection2_Pnl.Controls
            CO.Visible = False
        Next
    End Sub

    ''' <summary>
    ''' The icons for company and fiscal year are set only when their flags are True; otherwise they
    ''' keep whatever image they already had. The database icon is always refreshed from DBConnected
    ''' after DBCheck runs.
    ''' </summary>
    Private Sub InitialSetup_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InitialSetup_Btm.Click
        On Error Resume Next

        If CompanySet = True Then CompanyInfo_Btm.Image = ImageList1.Images(0)
        If FYSet = True Then FiscalYear_Btm.Image = ImageList1.Images(0)

        Call DBCheck()
        If DBConnected = True Then
            DBConnection_Btm.Image = ImageList1.Images(1)
        Else
            DBConnection_Btm.Image = ImageList1.Images(2)
        End If

        CreateNew_Btm.BackColor = Color.White
        CreateNew_Pnl.Visible = False
        View_Btm.BackColor = Color.White
        View_Pnl.Visible = False
        VerSelection2_Pnl.Visible = True
        VerSelection2_Pnl.BackColor = Color.LightGray
        InitialSetup_Btm.BackColor = Color.LightSkyBlue
        InitialSetup_Pnl.Visible = True
        VerSelection2_Pnl.Width = InitialSetup_Pnl.Width + 3
        VerSelection2_Pnl.Height = InitialSetup_Pnl.Height + 3
        VerSelection2_Pnl.Top = VerSelection_Pnl.Top + InitialSetup_Btm.Top
    End Sub

    ''' <summary>
    ''' The form is shown before its controls are set. ShowTop_Txt receives the integer 10, which VB
    ''' converts to the text "10".
    ''' </summary>
    Private Sub ViewDicList_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewTopCustomers_Btm.Click
        On Error Resume Next
        Call DBCheckCommunicated()
        If DBConnected = False Then Exit Sub
        SalesAnalysis_Frm.MdiParent = Main_Frm
        SalesAnalysis_Frm.Show()
        SalesAnalysis_Frm.Table_Rbn.Checked = True
        SalesAnalysis_Frm.ReportBy_Cbx.Text = "Customer"
        SalesAnalysis_Frm.ShowTop_Txt.Text = 10
        SalesAnalysis_Frm.Activate()
    End Sub

    ''' <summary>
    ''' Reset_Btm is clicked before the statement type is chosen, so whatever the reset does cannot
    ''' overwrite the selection. This handler selects list index 1, and ViewBS_Btm_Click selects
    ''' index 0.
    ''' </summary>
    Private Sub ViewPnL_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewPnL_Btm.Click
        On Error Resume Next
        Call DBCheckCommunicated()
        If DBConnected = False Then Exit Sub

        FinancialStatements_Frm.MdiParent = Main_Frm
        FinancialStatements_Frm.Show()
        FinancialStatements_Frm.Reset_Btm.PerformClick()
        FinancialStatements_Frm.Stat_Type_Lst.SelectedIndex = 1
        FinancialStatements_Frm.Activate()
    End Sub

    Private Sub ViewBS_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewBS_Btm.Click
        On Error Resume Next
        Call DBCheckCommunicated()
        If DBConnected = False Then Exit Sub

        FinancialStatements_Frm.MdiParent = Main_Frm
        FinancialStatements_Frm.Show()
        FinancialStatements_Frm.Reset_Btm.PerformClick()
        FinancialStatements_Frm.Stat_Type_Lst.SelectedIndex = 0
        FinancialStatements_Frm.Activate()
    End Sub

    ''' <summary>
    ''' When the database is connected, this opens SalesAnalysis_Frm with ReportBy set to "Account"
    ''' and the chart option checked.
    ''' </summary>
    Private Sub ChartMonthlySalesr_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewChartMtlySalesr_Btm.Click
        On Error Resume Next
        Call DBCheckCommunicated()
        If DBConnected = False Then Exit Sub

        SalesAnalysis_Frm.MdiParent = Main_Frm
        SalesAnalysis_Frm.Show()
        SalesAnalysis_Frm.ReportBy_Cbx.Text = "Account"
        SalesAnalysis_Frm.Chart_Btn.Checked = True
        SalesAnalysis_Frm.Activate()
    End Sub

    ''' <summary>
    ''' Reset runs before the filters are written, so the filter values set afterwards are the ones
    ''' the form keeps.
    ''' </summary>
    Private Sub UnpaidInvoices_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewUnpaidSI_Btm.Click
        On Error Resume Next
        Call DBCheckCommunicated()
        If DBConnected = False Then Exit Sub

        InvoicingCollection_Frm.MdiParent = Main_Frm
        InvoicingCollection_Frm.Show()
        InvoicingCollection_Frm.Reset()
        InvoicingCollection_Frm.Type_Cbx.Text = "Invoices"
        InvoicingCollection_Frm.Status_Cbx.Text = "Overdue"
        InvoicingCollection_Frm.Activate()
    End Sub

    ''' <summary>
    ''' The new account is started only when Control_Frm is neither editing nor creating; otherwise
    ''' the message goes to Main_Frm's status label and its InfoTimer is enabled. PerformClick does
    ''' nothing on a button that cannot be selected, so the click order matters wherever an earlier
    ''' click is what shows a later button.
    ''' </summary>
    Private Sub NewAccount_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewAccount_Btm.Click
        On Error Resume Next
        Call DBCheckCommunicated()
        If DBConnected = False Then Exit Sub

        Control_Frm.MdiParent = Main_Frm
        Control_Frm.Show()
        Control_Frm.Activate()
        If Control_Frm.EditMode = False And Control_Frm.CreateMode = False Then
            Control_Frm.Tools_Btm.PerformClick()
            Control_Frm.Accounts_Btm.PerformClick()
            Control_Frm.COA_Btm.PerformClick()
            Control_Frm.New_Btm.PerformClick()
        Else
            Main_Frm.Status_Lbl.Text = "A new account is already in progress!"
            Main_Frm.InfoTimer.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' This follows the same guard and click chain as NewAccount_Btm_Click, ending on CustNew_Btm,
    ''' and it shows the same status message.
    ''' </summary>
    Private Sub NewCustomer_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewCustomer_Btm.Click
        On Error Resume Next
        Call DBCheckCommunicated()
        If DBConnected = False Then Exit Sub

        Control_Frm.MdiParent = Main_Frm
        Control_Frm.Show()
        Control_Frm.Activate()
        If Control_Frm.EditMode = False And Control_Frm.CreateMode = False Then
            Control_Frm.Tools_Btm.PerformClick()
            Control_Frm.Accounts_Btm.PerformClick()
            Control_Frm.Customer_Btm.PerformClick()
            Control_Frm.CustNew_Btm.PerformClick()
        Else
            Main_Frm.Status_Lbl.Text = "A new account is already in progress!"
            Main_Frm.InfoTimer.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Only EditMode is checked here. When it is False, New_Btm starts a blank sales order;
    ''' otherwise the entry in progress is left untouched.
    ''' </summary>
    Private Sub NewSO_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewSO_Btm.Click
        On Error Resume Next
        Call DBCheckCommunicated()
        If DBConnected = False Then Exit Sub

        SO_Frm.MdiParent = Main_Frm
        SO_Frm.Show()
        SO_Frm.Activate()
        If SO_Frm.EditMode = False Then
            SO_Frm.New_Btm.PerformClick()
        Else
            Main_Frm.Status_Lbl.Text = "A new entry is already in progress!"
            Main_Frm.InfoTimer.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' This is the same pattern as NewSO_Btm_Click, applied to SI_Frm.
    ''' </summary>
    Private Sub NewSI_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewSI_Btm.Click
        On Error Resume Next
        Call DBCheckCommunicated()
        If DBConnected = False Then Exit Sub

        SI_Frm.MdiParent = Main_Frm
        SI_Frm.Show()
        SI_Frm.Activate()
        If SI_Frm.EditMode = False Then
            SI_Frm.New_Btm.PerformClick()
        Else
            Main_Frm.Status_Lbl.Text = "A new entry is already in progress!"
            Main_Frm.InfoTimer.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' This is the same pattern as NewSO_Btm_Click, applied to RC_Frm.
    ''' </summary>
    Private Sub NewRC_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewRC_Btm.Click
        On Error Resume Next
        Call DBCheckCommunicated()
        If DBConnected = False Then Exit Sub

        RC_Frm.MdiParent = Main_Frm
        RC_Frm.Show()
        RC_Frm.Activate()
        If RC_Frm.EditMode = False Then
            RC_Frm.New_Btm.PerformClick()
        Else
            Main_Frm.Status_Lbl.Text = "A new entry is already in progress!"
            Main_Frm.InfoTimer.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' This is the same pattern as NewSO_Btm_Click, applied to JE_Frm.
    ''' </summary>
    Private Sub NewJE_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewJE_Btm.Click
        On Error Resume Next
        Call DBCheckCommunicated()
        If DBConnected = False Then Exit Sub

        JE_Frm.MdiParent = Main_Frm
        JE_Frm.Show()
        JE_Frm.Activate()
        If JE_Frm.EditMode = False Then
            JE_Frm.New_Btm.PerformClick()
        Else
            Main_Frm.Status_Lbl.Text = "A new entry is already in progress!"
            Main_Frm.InfoTimer.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' This is the same pattern as NewSO_Btm_Click, applied to GE_Frm.
    ''' </summary>
    Private Sub NewGE_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewGE_Btm.Click
        On Error Resume Next
        Call DBCheckCommunicated()
        If DBConnected = False Then Exit Sub

        GE_Frm.MdiParent = Main_Frm
        GE_Frm.Show()
        GE_Frm.Activate()
        If GE_Frm.EditMode = False Then
            GE_Frm.New_Btm.PerformClick()
        Else
            Main_Frm.Status_Lbl.Text = "A new entry is already in progress!"
            Main_Frm.InfoTimer.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other Control_Frm shortcuts, there is no database check here. When nothing is in
    ''' progress, Close disposes the shown default instance, so the next reference creates a fresh
    ''' Control_Frm, which is then opened on the company name field. Otherwise the existing form is
    ''' brought forward and the user hears a beep and sees a message.
    ''' </summary>
    Private Sub CompanyInfo_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompanyInfo_Btm.Click
        On Error Resume Next
        If Control_Frm.EditMode = False And Control_Frm.CreateMode = False Then
            Control_Frm.Close()
            Control_Frm.MdiParent = Main_Frm
            Control_Frm.Show()
            Control_Frm.Activate()
            Control_Frm.InitialSetup_Btm.PerformClick()
            Control_Frm.CompanyInfo_Btm.PerformClick()
            Control_Frm.CompanyName_Txt.Focus()
        Else
            Control_Frm.Activate()
            Console.Beep()
            Main_Frm.Status_Lbl.Text = "An entry is currently in progress! Please save your entry and try again."
            Main_Frm.InfoTimer.Enabled = True
        End If
    End Sub

End Class
