Imports ADODB

''' <summary>
''' The receipt's load, its New button and its fiscal year list, as the sibling entry forms have
''' them.
''' </summary>
Partial Public Class RC_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the receipt form up on load. With On Error Resume Next, any step that fails is skipped
    ''' and the rest still run, so a broken column or status label does not stop the form from
    ''' opening.
    ''' </summary>
    Private Sub RC_FrmLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Me.Dock = DockStyle.Fill
        Main_Frm.FormTxt.Text = Me.Text
        Main_Frm.CloseAllToolStripMenuItem.Enabled = True
        ' ShowInfo is the persisted option from the Settings module (default True). It decides
        ' whether the info panel shows on every receipt form.
        If ShowInfo Then Info_Pnl.Visible = True Else Info_Pnl.Visible = False
        ' "RC" is the same type code the document list uses for receipts.
        TransType = "RC"
        Resizing()

        ' The add order fixes the indices used by the whole form: 0 apply box, 1 invoice ID,
        ' 2 invoice no., 3 date, 4 due date, 5 total, 6 balance, 7 amount applied.
        Selection.HeaderText = "Apply"
        Selection.Width = 50
        InvTransID.HeaderText = "Invoice ID"
        InvoiceNo.HeaderText = "Invoice No."
        InvDate.HeaderText = "Invoice Date"
        InvDueDate.HeaderText = "Due Date"
        Amount.HeaderText = "Total"
        Balance.HeaderText = "Balance"
        AmtRec.HeaderText = "Amount Applied"
        ' With header visual styles off, the header back and fore colours that CreateNew sets
        ' (CadetBlue on White) are drawn instead of the system theme's.
        DG_Entry.EnableHeadersVisualStyles = False
        DG_Entry.Columns.AddRange(Selection, InvTransID, InvoiceNo, InvDate, InvDueDate, Amount, Balance, AmtRec)
        For Each C As DataGridViewColumn In DG_Entry.Columns
            ' Only the amount applied is typed; the apply box is toggled by the click handlers.
            C.ReadOnly = C IsNot AmtRec
        Next
        ' C2 formats only the displayed text as currency with two decimals in the current culture,
        ' for example 1234.5 as $1,234.50 under en-US. The cell values stay numbers.
        Amount.DefaultCellStyle.Format = "C2"
        Balance.DefaultCellStyle.Format = "C2"
        AmtRec.DefaultCellStyle.Format = "C2"

        ' Filling the fiscal year list here also sets FiscalYear to CurrentFY, when one is set,
        ' before TransNavigation runs.
        PopulateFiscalYear()
        TransNavigation()
        ' The status text is kept in NewInfo and copied into InfoAll, so both hold the prompt
        ' shown in the main form's status bar.
        NewInfo = "Click the New Button to create a new Receipt"
        Main_Frm.Status_Lbl.Text = NewInfo
        InfoAll = Main_Frm.Status_Lbl.Text
        TransNo_Txt.Focus()
    End Sub

    ''' <summary>
    ''' Rebuilds the fiscal year combo from FYs. If the fiscal years are not set up, the only item
    ''' is the "...Setup..." placeholder.
    ''' </summary>
    Public Sub PopulateFiscalYear()
        On Error Resume Next
        FiscalYear_Cbx.Items.Clear()
        If FYSet = True Then
            For i = 0 To FYs.Count - 1
                FiscalYear_Cbx.Items.Add(FYs(i))
            Next
            If CurrentFY <> "" Then
                FiscalYear_Cbx.Text = CurrentFY
                FiscalYear = FiscalYear_Cbx.Text
            End If
            ' When CurrentFY is empty or leaves the text empty, the last year in FYs is selected;
            ' with three years that is index 2. FiscalYear is not assigned in this fallback. With
            ' no years the loop adds nothing and index -1 leaves no selection.
            If FiscalYear_Cbx.Text = "" Then FiscalYear_Cbx.SelectedIndex = FYs.Count - 1
        Else
            FiscalYear_Cbx.Items.Add("...Setup...")
        End If
    End Sub

    ''' <summary>
    ''' Puts the form into a blank, editable new-receipt state in the current fiscal year. It stops
    ''' when the database is not connected or the fiscal years are not set up.
    ''' </summary>
    Public Sub CreateNew()
        On Error Resume Next
        DBCheckCommunicated()
        ' If the connection check leaves DBConnected False, the form is disposed instead of
        ' staying open on a database it cannot reach.
        If DBConnected = False Then
            Me.Dispose()
            GC.Collect()
            Exit Sub
        End If
        ' Without fiscal years no receipt is started, whatever the answer. On Yes, the control
        ' form's buttons are clicked in order, from the control page through initial setup and
        ' fiscal year, ending on the fiscal year settings.
        If FYSet = False Then
            If MsgBox("Fiscal Years settings need to be completed first before posting any entries!" & vbNewLine & vbNewLine & _
            "The setup will take just few seconds. Would you like to start it now?", MsgBoxStyle.YesNoCancel, Me.Text) = MsgBoxResult.Yes Then
                Main_Frm.Control_Btm.PerformClick()
                Control_Frm.Focus()
                Control_Frm.Activate()
                Control_Frm.InitialSetup_Btm.PerformClick()
                Control_Frm.FiscalYear_Btm.PerformClick()
                Control_Frm.FYSettings_Btm.PerformClick()
            End If
            Exit Sub
        End If

        ' Cleared before EditMode is set, so the field handlers do not react to the clearing.
        FiscalYear_Cbx.Enabled = False
        ' The fiscal year combo stays disabled and is refilled, so a new receipt always starts in
        ' CurrentFY.
        PopulateFiscalYear()
        ' Customers and cash accounts are both COA rows of Type 'Account', told apart only by Tag.
        Populate(Customer_Cbx, "select * from COA where COA.Tag ='Customer' and COA.Type= 'Account'")
        Populate(CashAcc_Cbx, "select * from COA where COA.Tag ='Cash' and COA.Type= 'Account'")
        Reset()
        ' The receipt's totals restart at zero so amounts from the previously shown receipt do not
        ' carry over.
        TransAmount = 0
        AppliedAmount = 0
        UnappliedAmount = 0

        EditMode = True
        ' Navigation and the receipt lookup are locked while entering, so the user cannot move to
        ' another receipt mid-entry.
        TransNo_Txt.Enabled = False
        TransNavigation_Pnl.Enabled = False
        FindTrans_Btm.Enabled = False
        FindCustomer_Btm.Enabled = True
        FindAccount_Btm.Enabled = True
        TransDate_Dtp.Enabled = True
        ReceiptDate_Dtp.Enabled = True
        DueDate_Dtp.Enabled = True
        Customer_Cbx.Enabled = True
        CashAcc_Cbx.Enabled = True
        ReceiptType_Cbx.Enabled = True
        TransDesc_Txt.ReadOnly = False
        Amount_Txt.ReadOnly = False
        CheckNo_Txt.ReadOnly = False
        ReceiptNo_Txt.ReadOnly = False
        CustomerBank_Txt.ReadOnly = False
        ' A white background marks the fields that are now editable.
        For Each C As Control In New Control() {TransDesc_Txt, Amount_Txt, CheckNo_Txt, ReceiptNo_Txt, CustomerBank_Txt, Customer_Cbx, CashAcc_Cbx, ReceiptType_Cbx}
            C.BackColor = Color.White
        Next
        DG_Entry.Enabled = True
        DG_Entry.GridColor = Color.Silver
        DG_Entry.BackgroundColor = Color.White
        DG_Entry.DefaultCellStyle.BackColor = Color.White
        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.White
        For Each C As DataGridViewColumn In DG_Entry.Columns
            C.HeaderCell.Style.BackColor = Color.CadetBlue
            C.HeaderCell.Style.ForeColor = Color.White
        Next

        ' Only Validate and Cancel are left on. Save stays off, so a new receipt must pass
        ' Validate before it can be saved.
        New_Btm.Enabled = False
        Edit_Btm.Enabled = False
        Delete_Btm.Enabled = False
        Save_Btm.Enabled = False
        Reset_Btm.Enabled = False
        AutoApply_Btm.Enabled = False
        Validate_Btm.Enabled = True
        Cancel_Btm.Enabled = True

        NewInfo = "Please click on the Validate button after you are done entering all details"
        Main_Frm.Status_Lbl.Text = NewInfo
        Customer_Cbx.Focus()
    End Sub

    ''' <summary>
    ''' Clears the receipt's fields and grid; the dates go back to today.
    ''' </summary>
    Public Sub Reset()
        ' Errors are skipped line by line, so a failing field does not keep the others from
        ' clearing.
        On Error Resume Next
        TransID_Txt.Text = ""
        TransNo_Txt.Text = ""
        TransDesc_Txt.Text = ""
        Amount_Txt.Text = ""
        CheckNo_Txt.Text = ""
        ReceiptNo_Txt.Text = ""
        CustomerBank_Txt.Text = ""
        Customer_Cbx.Text = ""
        CashAcc_Cbx.Text = ""
        ReceiptType_Cbx.SelectedItem = Nothing
        ' Rows.Clear removes the invoice lines but keeps the columns added on load.
        DG_Entry.Rows.Clear()
        TransDate_Dtp.Value = Today
        ReceiptDate_Dtp.Value = Today
        DueDate_Dtp.Value = Today
        Status_Lbl.Text = ""
        DateCreated_Lbl.Text = ""
        CreatedBy_Lbl.Text = ""
        LastUpdated_Lbl.Text = ""
    End Sub

    ''' <summary>
    ''' Refills a combo with the Account names the query returns.
    ''' </summary>
    Private Sub Populate(ByVal Cbx As ComboBox, ByVal SQL As String)
        ' Each call opens its own connection. The static cursor makes RecordCount known, so an
        ' empty result adds nothing and leaves the combo empty. Any exception is swallowed, which
        ' can leave the combo empty or partly filled.
        Try
            Dim CN As New Connection
            Dim RS As New Recordset
            Cbx.Items.Clear()
            CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=" & DBPass
            CN.Open()
            RS.Open(SQL, CN, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            Do While RS.RecordCount > 0 And RS.EOF = False
                ' The query must return an Account field; every name read is added as it comes,
                ' duplicates included.
                Cbx.Items.Add(RS.Fields("Account").Value)
                RS.MoveNext()
            Loop
            RS.Close()
            CN.Close()
        Catch ex As Exception
        End Try
    End Sub

End Class
