' Sales invoice form logic for printing, linking to sales orders, lookups and keeping the main
' menu in step with the toolbar. The print, preview and page-setup handlers copy the invoice's
' header fields and grid into shared print variables such as GridToPrint, EntryType and EntryAmt,
' then hand off to InitiatePrintPreview, InitiatePrintDialog or PageSetup_Frm, so those variables
' must be set before that call. EditMode gates whether the linked sales order can be opened, and
' TransID_Txt gates both that and the export buttons. Lookup dialogs get their settings before
' ShowDialog is called.
Partial Public Class SI_Frm
    Inherits System.Windows.Forms.Form

    Private Sub Print_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        PageSetup_Frm.GridToPrint = DG_Entry
        PageSetup_Frm.EntryType = "SALES INVOICE"
        PageSetup_Frm.EntryID = TransID_Txt.Text
        PageSetup_Frm.EntryDate = TransDate_Dtp.Text
        PageSetup_Frm.EntryDescr = TransDesc_Txt.Text
        PageSetup_Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' On Error Resume Next means a failing assignment is skipped and the preview still starts with
    ''' whatever values were already set.
    ''' </summary>
    Private Sub PrintPreview_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreview_Btm.Click
        On Error Resume Next

        GridToPrint = DG_Entry
        DocType = "Entry"
        ' EntryType is the form caption in upper case; a caption "Sales Invoice" gives "SALES
        ' INVOICE".
        EntryType = UCase(Text)
        EntryID = TransID_Txt.Text
        EntryDate = TransDate_Dtp.Text
        EntryAmt = InvTotal
        ' Account1 carries the customer and Account2 the sales account, as shown in their combo
        ' boxes.
        Account1 = Customer_Cbx.Text
        SO_ID = SalesOrder_Txt.Text
        Account2 = SalesAcc_Cbx.Text
        EntryDescr = TransDesc_Txt.Text
        InitiatePrintPreview()
    End Sub

    ''' <summary>
    ''' Uses the same assignments as the preview and print handlers, so PageSetup_Frm sees this
    ''' invoice; a new print field has to be added to all three handlers.
    ''' </summary>
    Private Sub PageSetup_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSetup_Btm.Click
        On Error Resume Next

        GridToPrint = DG_Entry
        DocType = "Entry"
        EntryType = UCase(Text)
        EntryID = TransID_Txt.Text
        EntryDate = TransDate_Dtp.Text
        EntryAmt = InvTotal
        Account1 = Customer_Cbx.Text
        SO_ID = SalesOrder_Txt.Text
        Account2 = SalesAcc_Cbx.Text
        EntryDescr = TransDesc_Txt.Text

        PageSetup_Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' This handler is the one wired to Print_Btm; it ends in the print dialog rather than a
    ''' preview.
    ''' </summary>
    Private Sub Print_Btm_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Print_Btm.Click
        On Error Resume Next

        GridToPrint = DG_Entry
        DocType = "Entry"
        EntryType = UCase(Text)
        EntryID = TransID_Txt.Text
        EntryDate = TransDate_Dtp.Text
        EntryAmt = InvTotal
        Account1 = Customer_Cbx.Text
        SO_ID = SalesOrder_Txt.Text
        Account2 = SalesAcc_Cbx.Text
        EntryDescr = TransDesc_Txt.Text

        InitiatePrintDialog()
    End Sub

    Private Sub InvoiceNo_Txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InvoiceNo_Txt.TextChanged

    End Sub

    Private Sub InvoiceDate_Dtp_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InvoiceDate_Dtp.ValueChanged

    End Sub

    ''' <summary>
    ''' Limits the list to open sales orders. When a customer is already chosen, the list is fixed
    ''' to that customer too. All settings are made before the modal ShowDialog.
    ''' </summary>
    Private Sub SelectSO_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindSO_Btm.Click
        On Error Resume Next
        SO_SI_List_Frm.FromForm = Name
        SO_SI_List_Frm.TransType = "SI_SO"
        SO_SI_List_Frm.FiscalYear = FiscalYear
        If Customer_Cbx.Text <> "" Then
            SO_SI_List_Frm.Customer_Cbx.Text = Customer_Cbx.Text
            SO_SI_List_Frm.Customer_Cbx.Enabled = False
        End If
        SO_SI_List_Frm.Status_Cbx.Text = "Open"
        SO_SI_List_Frm.Status_Cbx.Enabled = False
        SO_SI_List_Frm.ShowDialog()
    End Sub

    Private Sub SalesOrder_Txt_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalesOrder_Txt.DoubleClick
        Dim _SOTransNo As Integer
        Dim _SOFiscalYear As String
        On Error GoTo L0

        Dim sql As String
        Dim DBConnection As New ADODB.Connection
        Dim DBRecordset As New ADODB.Recordset

        ' Navigation to the sales order is allowed only outside edit mode, only after the invoice
        ' has an ID, and only when it names an order. This matches when SalesOrder_Txt shows the
        ' hand cursor.
        If Not EditMode And TransID_Txt.Text <> "" Then
            If SalesOrder_Txt.Text <> "" Then

                ' This check runs before any database work, so an order being edited in SO_Frm is
                ' left as it is.
                If SO_Frm.EditMode Then
                    MsgBox("Sales Orders can't be displayed now as another entry is currently in progress. Please save or cancel this entry and then try again!!", , "Selection")
                    Exit Sub
                End If

                ' The order ID is bound as a parameter of up to 255 wide characters rather than
                ' joined into the SQL text, so quotes in the ID are read as data.
                sql = "select * from SO where SO.Trans_ID = ?"

                DBConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
                DBConnection.Open()
                Dim DBCommand As New ADODB.Command
                DBCommand.ActiveConnection = DBConnection
                DBCommand.CommandText = sql
                DBCommand.Parameters.Append(DBCommand.CreateParameter("Trans_ID", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, SalesOrder_Txt.Text))
                ' A static cursor gives a real RecordCount; a forward-only cursor can report -1.
                DBRecordset.Open(DBCommand, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

                ' If no order matches, _SOTransNo stays 0 and _SOFiscalYear stays Nothing. SO_Frm
                ' is still opened and FindEntry is called with those values.
                If DBRecordset.RecordCount > 0 Then
                    DBRecordset.MoveFirst()
                    _SOTransNo = DBRecordset.Fields("Trans_No").Value
                    _SOFiscalYear = DBRecordset.Fields("Fiscal_Year").Value
                End If

                DBRecordset.Close()
                DBConnection.Close()

                ' The form is shown inside the main MDI window first. TransNo, FiscalYear and
                ' TransType are then set before FindEntry runs.
                SO_Frm.MdiParent = Main_Frm
                SO_Frm.Show()
                SO_Frm.Activate()
                SO_Frm.TransNo = _SOTransNo
                SO_Frm.FiscalYear = _SOFiscalYear
                SO_Frm.TransType = "SO"
                SO_Frm.FindEntry()
                Settings.Back1 = "SI_Frm"
            End If

        End If

        Exit Sub

' On any error, DBCheckCommunicated runs before DBConnected is read. If DBConnected is false, the
' form disposes itself and forces a collection. Otherwise the user sees a generic message and the
' form stays open.
L0:

        DBCheckCommunicated()

        If Not DBConnected Then
            Dispose()
            GC.Collect()

        Else
            MsgBox("An error has occurred. Please try again later!", , Text)
        End If

    End Sub

    ''' <summary>
    ''' Shows the double-click hint with a hand cursor and tooltip only outside edit mode and only
    ''' when an order ID is present.
    ''' </summary>
    Private Sub SalesOrder_Txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalesOrder_Txt.TextChanged
        On Error Resume Next

        If Not EditMode Then
            If SalesOrder_Txt.Text <> "" Then
                ToolTip2.SetToolTip(SalesOrder_Txt, "Doubleclick to go to Sales Order")
                SalesOrder_Txt.Cursor = Cursors.Hand
            Else
                ToolTip2.SetToolTip(SalesOrder_Txt, "")
                SalesOrder_Txt.Cursor = Cursors.IBeam
            End If
        Else
            ToolTip2.SetToolTip(SalesOrder_Txt, "")
            ' In edit mode the text is also reset to black.
            SalesOrder_Txt.ForeColor = Color.Black
            SalesOrder_Txt.Cursor = Cursors.IBeam
        End If

    End Sub

    Private Sub FormHelp_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormHelp_Btm.Click
        On Error Resume Next
        ' If the help page can't be opened, for example because no browser is available, the error
        ' is ignored.
        System.Diagnostics.Process.Start(URL & "/entries.html")
    End Sub

    Private Sub FindAccount_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindAccount_Btm.Click
        On Error Resume Next

        AccountList_Frm.FromForm = Name
        AccountList_Frm.ShowDialog()
    End Sub

    Private Sub FindCustomer_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindCustomer_Btm.Click
        On Error Resume Next
        CustomerList_Frm.FromForm = Name
        CustomerList_Frm.ShowDialog()
    End Sub

    Private Sub TransID_Txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransID_Txt.TextChanged
        On Error Resume Next
        ' Export is offered only for an entry that has an ID and is not being edited. In every
        ' other case the status label is cleared as well.
        If TransID_Txt.Text <> "" And Not EditMode Then
            ExportToExcel_Btm.Enabled = True
            ExportToPdf_Btm.Enabled = True
        Else
            ExportToExcel_Btm.Enabled = False
            ExportToPdf_Btm.Enabled = False
            Status_Lbl.Text = ""
        End If

        ' TransID changes only for a non-empty ID, so clearing the box keeps the last ID.
        If TransID_Txt.Text <> "" Then TransID = TransID_Txt.Text
    End Sub

    ''' <summary>
    ''' This and the handlers below call ActivateMainMenu whenever any toolbar button changes its
    ''' enabled state, so the main menu mirrors the toolbar.
    ''' </summary>
    Private Sub New_Btm_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles New_Btm.EnabledChanged
        On Error Resume Next
        ActivateMainMenu()

    End Sub

    Private Sub Edit_Btm_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Edit_Btm.EnabledChanged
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

    Private Sub ExportToExcel_Btm_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToExcel_Btm.EnabledChanged
        On Error Resume Next
        ActivateMainMenu()

    End Sub

    Private Sub ExportToPdf_Btm_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToPdf_Btm.EnabledChanged
        On Error Resume Next
        ActivateMainMenu()

    End Sub

    Private Sub Tax_Lbl_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Tax_Lbl.LinkClicked
        On Error Resume Next

        ' If an invoice is being edited, it must be validated again before Save becomes available.
        If EditMode Then
            Validate_Btm.Enabled = True
            Save_Btm.Enabled = False
        End If

        ' Closing first means the next reference to the default instance creates a new form, which
        ' opens in its initial state.
        Control_Frm.Close()
        Control_Frm.MdiParent = Main_Frm
        Control_Frm.Show()
        Control_Frm.Activate()
        ' The two clicks run in this order to move through InitialSetup to LocalSettings, so that
        ' TaxRate_Txt is on screen before it gets focus.
        Control_Frm.InitialSetup_Btm.PerformClick()
        Control_Frm.LocalSettings_Btm.PerformClick()
        Control_Frm.TaxRate_Txt.Focus()

    End Sub

End Class
