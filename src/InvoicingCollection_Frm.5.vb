''' <summary>
''' The report's load, window events, column layouts per type, sort menu and filter events, as
''' the sibling report forms (ARAging_Frm, SalesAnalysis_Frm) have them.
''' </summary>
Partial Public Class InvoicingCollection_Frm
    Inherits System.Windows.Forms.Form

    Private Sub InvoicingCollection_Frm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            Main_Frm.FormTxt.Text = Me.Text
            Main_Frm.Back_Btm.Enabled = True
            Main_Frm.Home_Btm.Enabled = True
            Main_Frm.Home_Tsm.Enabled = True
            Main_Frm.Back_Tsm.Enabled = True
            Main_Frm.DirectedHelp_Btm.Visible = True
            Main_Frm.Status_Lbl.Text = "Ready"
        Catch ex As Exception
        End Try
    End Sub

    Private Sub InvoicingCollection_Frm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Main_Frm.Save_Tsm.Enabled = False
            Main_Frm.Copy_Tsm.Enabled = False
            Main_Frm.FormTxt.Text = ""
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The 40 pixels are margin. The extra 75 leaves room for Control_Pnl (70 high) above the grid.
    ''' </summary>
    Public Sub Resizing()
        Main_Pnl.Width = Me.Width
        Main_Pnl.Height = Me.Height
        Grid_Pnl.Width = Main_Pnl.Width - 40
        Grid_Pnl.Height = Main_Pnl.Height - 40 - 75
        DG_Report.Width = Grid_Pnl.Width - 3
        DG_Report.Height = Grid_Pnl.Height - 3
    End Sub

    ''' <summary>
    ''' FormLoaded is set only after the defaults are in, so the change events they raise do not
    ''' run the report; the report is run once at the end.
    ''' </summary>
    Private Sub InvoicingCollection_Frm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.Dock = DockStyle.Fill
            Main_Frm.FormTxt.Text = Me.Text
            Main_Frm.CloseAllToolStripMenuItem.Enabled = True
            Resizing()
            Settings.GetSettings()
            AutoRefresh = Settings.AutoRefresh
            If AutoRefresh = True Then
                AutoRefresh_Btm.Checked = True
                AutoRefresh_Btm.ToolTipText = "Turn Automatic Refresh Off"
            Else
                AutoRefresh_Btm.Checked = False
                AutoRefresh_Btm.ToolTipText = "Turn Automatic Refresh On"
            End If
            FromDate = CStr(DateSerial(Today.Year, 1, 1))
            FromDate_Dtp.Text = FromDate
            ToDate_Dtp.Value = Today
            TransDate_Rbn.Checked = True
            Sort_Btm.Text = "Trans Date"
            Populate_Customers()
            Type_Cbx.Text = "Invoices"
            FormLoaded = True
            Run()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Lays out the grid for the chosen type in the column order Run writes: Orders 10 columns,
    ''' Invoices 11, Receipts 12. The status and wild card lists follow the type.
    ''' </summary>
    Private Sub Type_Cbx_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Type_Cbx.SelectedIndexChanged
        On Error Resume Next
        Dim Cols() As DataGridViewColumn
        Dim Heads(), Statuses(), Fields() As String
        Select Case Type_Cbx.Text
            Case "Orders"
                Cols = {TransDate, SO_ID, OrderDate, So_No, Customer, StatusCol, SI_ID, InvoiceDate, SI_No, Total}
                Heads = {"Trans Date", "Order ID", "Order Date", "Order No.", "Customer", "Status", "Invoice ID", "Invoice Date", "Invoice No.", "Total"}
                Statuses = {"", "Open", "Invoiced"}
                Fields = {"", "Order ID", "Order No.", "Customer", "Trans. Description", "Status", "Total"}
            Case "Invoices"
                Cols = {InvoiceDateSI, Invoice_IDSI, Invoice_NoSI, CustomerSI, DueDate, StatusColSI, ReceiptID, TransDateSI, TotalSI, Receipt, BalanceCol}
                Heads = {"Invoice Date", "Invoice ID", "Invoice No.", "Customer", "Due Date", "Status", "Receipt ID", "Receipt Date", "Total", "Received", "Balance"}
                Statuses = {"", "Outstanding", "Overdue", "Partially Paid", "Paid"}
                Fields = {"", "Invoice ID", "Invoice No.", "Customer", "Trans. Description", "Status", "Total"}
            Case Else
                Cols = {ReceiptDateRC, ReceiptIDRC, ReceiptNo, CustomerRC, ReceiptType, StatusColRC, Received, Invoice_IDRC, Invoice_NoRC, InvoiceDateRC, Applied, Unapplied}
                Heads = {"Receipt Date", "Receipt ID", "Receipt No.", "Customer", "Receipt Type", "Status", "Received", "Invoice ID", "Invoice No.", "Invoice Date", "Applied", "Unapplied"}
                Statuses = {"", "Applied", "Partially Applied", "Unapplied"}
                Fields = {"", "Receipt ID", "Receipt No.", "Customer", "Trans. Description", "Status", "Total"}
        End Select
        DG_Report.Columns.Clear()
        For I = 0 To Cols.Length - 1
            Cols(I).HeaderText = Heads(I)
            DG_Report.Columns.Add(Cols(I))
        Next
        Status_Cbx.Items.Clear()
        Status_Cbx.Items.AddRange(Statuses)
        WildCard_Cbx.Items.Clear()
        WildCard_Cbx.Items.AddRange(Fields)
        WCOperator_Cbx.Items.Clear()
        Populate_Job()
        Populate_salesperson()
        If AutoRefresh = True And FormLoaded = True Then Run()
    End Sub

    Private Sub Status_Cbx_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Status_Cbx.SelectedIndexChanged
        If AutoRefresh = True And FormLoaded = True Then Run()
    End Sub

    Private Sub Job_Cbx_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Job_Cbx.LostFocus
        If AutoRefresh = True And FormLoaded = True Then Run()
    End Sub

    Private Sub Job_Cbx_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Job_Cbx.TextChanged, Salesperson_Cbx.TextChanged
        If AutoRefresh = True And FormLoaded = True Then Run()
    End Sub

    ''' <summary>
    ''' A sort menu item puts its name on the sort button, whose text Run reads.
    ''' </summary>
    Private Sub SortBy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click, ToolStripMenuItem2.Click, ToolStripMenuItem3.Click, ToolStripMenuItem5.Click, ToolStripMenuItem6.Click
        Sort_Btm.Text = CType(sender, ToolStripMenuItem).Text
    End Sub

    Private Sub Sort_Btm_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Sort_Btm.TextChanged
        If AutoRefresh = True And FormLoaded = True Then Run()
    End Sub

    Private Sub Grid_Pnl_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid_Pnl.SizeChanged
        On Error Resume Next
        DG_Report.Size = Grid_Pnl.Size
    End Sub

    ''' <summary>
    ''' The copy menu is attached only when the grid holds more than the totals row.
    ''' </summary>
    Private Sub DG_Report_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DG_Report.MouseDown, DG_Report.MouseUp
        If DG_Report.Rows.Count > 1 Then
            DG_Report.ContextMenuStrip = ContextMenuStrip1
        Else
            DG_Report.ContextMenuStrip = Nothing
        End If
    End Sub

    Private Sub CopyAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyAll.Click
        CopyToClipboard(DG_Report, False, True)
    End Sub

    Private Sub CopyAllWithHeaders_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyAllWithHeaders.Click
        CopyToClipboard(DG_Report, True, True)
    End Sub

    Private Sub CopySelectedOnly_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopySelectedOnly.Click
        CopyToClipboard(DG_Report, False, False)
    End Sub

End Class
