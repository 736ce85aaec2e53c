' Main MDI form's back button, quick-search box and the buttons that open report and entry
' windows. The back button either steps Control_Frm's panels back one level or closes the active
' child, then shows OpenedForms_Btm only while more than one child is open. Menu items put a
' search type into SearchType_Lbl. On Enter or F2 the search box reads that label to pick a table,
' then opens either the single matching record's form or a list dialog. The search uses shared
' state: DBConnected, FolderPath, DBFileName, SearchTxt and Back1.
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Excel
Partial Public Class Main_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Goes one step back in whatever MDI child is active. Control_Frm is walked back through its
    ''' panels, SO_Frm may hand focus back to SI_Frm, and any other child is simply closed.
    ''' </summary>
    Private Sub Back_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Back_Btm.Click
        Dim MN_Btm As System.Windows.Forms.Control
        ' Any exception ends the handler with no message, and the OpenedForms_Btm update at the
        ' bottom is then skipped.
        Try

            ' These compare against the My.Forms backing fields, so they check the instance that
            ' already exists and never make the default-instance property create a new form.
            If ActiveMdiChild Is My.Forms.m_MainC_Frm Then

            ElseIf ActiveMdiChild Is My.Forms.m_Control_Frm Then
                ' While Control_Frm is in edit or create mode, each visible data panel asks before
                ' its unsaved work is dropped. Answering No or Cancel on any prompt leaves
                ' everything as it is.
                If Control_Frm.EditMode Or Control_Frm.CreateMode Then
                    If Control_Frm.CompanyInfo_Pnl.Visible = True Then
                        ' MsgBoxStyle.OkOnly is zero, so the Or leaves YesNoCancel unchanged. Only
                        ' Yes lets the back step go on.
                        If MsgBox("You have to click on the save button to save the changs you made! Would you like to cancel and not save these changes?" + vbNewLine + vbNewLine + _
                        "If you clicked Yes, the changes will not be saved.", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.OkOnly, "Company Info") <> MsgBoxResult.Yes Then
                            Exit Sub
                        End If
                    End If
                    If Control_Frm.COA_Pnl.Visible = True Then
                        If MsgBox("You have to press the Save button to complete your entry! Would you like to cancel this entry? If you clicked Yes, the entry will not be saved.", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.OkOnly, "Chart of Accounts") <> MsgBoxResult.Yes Then
                            Exit Sub
                        End If
                    End If
                    If Control_Frm.Customer_Pnl.Visible = True Then
                        If MsgBox("You have to press the Save button to complete your entry! Would you like to cancel this entry? If you clicked Yes, the entry will not be saved.", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.OkOnly, "Customer Information") <> MsgBoxResult.Yes Then
                            Exit Sub
                        End If
                    End If
                End If
                ' The caption is restored from the value Control_Frm kept before its current panel
                ' was opened.
                FormTxt.Text = Control_Frm.ControlFrmBeforePnl
                ' These If blocks run in sequence rather than as ElseIf, so their order controls
                ' how far one click goes. First_Pnl is tested before the block that shows it, so
                ' that click does not also close the form. Accounts_Pnl is handled after the block
                ' that hides Tools_Pnl, so going back from Accounts stops at Tools.
                If Control_Frm.First_Pnl.Visible = True Then
                    Control_Frm.Close()
                End If
                ' From any of these three menus the click returns to First_Pnl. The buttons in
                ' each menu are repainted black, which removes any highlight left from the last
                ' selection.
                If Control_Frm.Tools_Pnl.Visible = True Or Control_Frm.Options_Pnl.Visible = True Or Control_Frm.InitialSetup_Pnl.Visible = True Then
                    Control_Frm.Tools_Pnl.Visible = False
                    Control_Frm.Options_Pnl.Visible = False
                    Control_Frm.InitialSetup_Pnl.Visible = False
                    Control_Frm.First_Pnl.Visible = True
                    For Each MN_Btm In Control_Frm.Tools_Pnl.Controls
                        MN_Btm.BackColor = Color.Black
                    Next
                    For Each MN_Btm In Control_Frm.Options_Pnl.Controls
                        MN_Btm.BackColor = Color.Black
                    Next
                    For Each MN_Btm In Control_Frm.InitialSetup_Pnl.Controls
                        MN_Btm.BackColor = Color.Black
                    Next
                End If
                ' Import screens sit under InitialSetup_Pnl, so the click steps back to that menu.
                ' Both the account and the customer entry state are then cancelled and cleared.
                If Control_Frm.Imports_Pnl.Visible = True Then
                    Control_Frm.Imports_Pnl.Visible = False
                    Control_Frm.InitialSetup_Pnl.Visible = True
                    For Each MN_Btm In Control_Frm.Imports_Pnl.Controls
                        MN_Btm.BackColor = Color.Black
                    Next
                    Control_Frm.Cancel()
                    Control_Frm.ClearAll()
                    Control_Frm.CancelCust()
                    Control_Frm.CustClearAll()
                End If
                ' Accounts_Pnl sits under Tools_Pnl. As with imports, both the account and the
                ' customer entry state are reset here.
                If Control_Frm.Accounts_Pnl.Visible = True Then
                    Control_Frm.Accounts_Pnl.Visible = False
                    Control_Frm.Tools_Pnl.Visible = True
                    For Each MN_Btm In Control_Frm.Accounts_Pnl.Controls
                        MN_Btm.BackColor = Color.Black
                    Next
                    Control_Frm.Cancel()
                    Control_Frm.ClearAll()
                    Control_Frm.CancelCust()
                    Control_Frm.CustClearAll()
                End If


                ' Every direct child of MainBody_Pnl is hidden after the panel step, so no working
                ' panel stays on screen behind the menu just shown.
                For Each MN_Btm In Control_Frm.MainBody_Pnl.Controls
                    MN_Btm.Visible = False
                Next
            ElseIf ActiveMdiChild Is My.Forms.m_SO_Frm Then
                ' Back1 set to "SI_Frm" means the order was opened from an invoice, so focus goes
                ' back there. If that invoice form no longer exists, nothing is closed and Back1
                ' is kept.
                If Back1 = "SI_Frm" Then
                    If My.Forms.m_SI_Frm IsNot Nothing Then
                        SO_Frm.Close()
                        SI_Frm.Focus()
                        Back1 = ""
                    End If
                Else
                    SO_Frm.Close()
                End If
            Else
                ' When no child is active, ActiveMdiChild is Nothing and this throws. The empty
                ' Catch then ends the handler.
                ActiveMdiChild.Close()
            End If


            ' The opened-forms button is only useful with more than one child. With one child or
            ' none the caption is also blanked.
            If Me.MdiChildren.Count > 1 Then
                OpenedForms_Btm.Visible = True
            Else
                OpenedForms_Btm.Visible = False
                FormTxt.Text = ""
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sets the label text that Search_Txt_KeyDown compares against. These three handlers carry no
    ''' Handles clause.
    ''' </summary>
    Private Sub Account_Item_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        SearchType_Lbl.Text = "Account"
    End Sub

    Private Sub Customer_Item_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        SearchType_Lbl.Text = "Customer"
    End Sub

    ''' <summary>
    ''' Search_Txt_KeyDown has no branch for the text "Transaction", so with this label Enter or F2
    ''' only clears the box.
    ''' </summary>
    Private Sub Transaction_Item_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        SearchType_Lbl.Text = "Transaction"
    End Sub

    ''' <summary>
    ''' Runs a quick search on Enter or F2, according to the type text in SearchType_Lbl. On Error
    ''' covers the whole procedure, so a failure inside an opened form's FindEntry or a dialog also
    ''' lands in SearchFailed.
    ''' </summary>
    Private Sub Search_Txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Search_Txt.KeyDown
        On Error GoTo SearchFailed
        Dim CNN01 As New ADODB.Connection, RS01 As New ADODB.Recordset
        ' The connection check runs on every key press, before the key itself is tested. When
        ' DBConnected is False, no key does anything.
        Call DBCheckCommunicated()
        If DBConnected = False Then Exit Sub

        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.F2 Then
            Dim Str01 As String
            If SearchType_Lbl.Text = "Account" Then
                AccountList_Frm.FromForm = ""
                If Search_Txt.Text <> "" Then
                    ' Doubling each apostrophe keeps the typed text inside the quoted literal. The
                    ' same text is matched against both the account name and the account ID.
                    Str01 = "select * from COA where COA.Account ='" & Replace(Search_Txt.Text, "'", "''") & "' or COA.Acc_ID ='" & Replace(Search_Txt.Text, "'", "''") & "'"
                    ' The database file is FolderPath followed by DBFileName, opened through the
                    ' Jet OLE DB provider.
                    CNN01.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
                    CNN01.Open()
                    ' A static cursor is used because ADO reports a real RecordCount for it, and
                    ' the branch below depends on that count.
                    RS01.Open(Str01, CNN01, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                    ' Exactly one match opens that account's statement directly. Zero matches or
                    ' several matches fall through to the list dialog.
                    If RS01.RecordCount = 1 Then
                        AccStatement_Frm.MdiParent = Me
                        AccStatement_Frm.Show()
                        ' The ID is written after Show, so the form's Load has already run before
                        ' CheckAccount reads these fields.
                        AccStatement_Frm.AccID_Txt.Text = RS01("Acc_ID").Value
                        AccStatement_Frm.AccCheckType = "ID"
                        AccStatement_Frm.CheckAccount()
                    Else
                        ' The typed text is passed to the list dialog through the shared SearchTxt
                        ' variable before the modal dialog opens.
                        SearchTxt = Search_Txt.Text
                        AccountList_Frm.ShowDialog()
                    End If
                    RS01.Close()
                    CNN01.Close()
                Else
                    ' With an empty box the full list opens and SearchTxt is not set here.
                    AccountList_Frm.ShowDialog()
                End If
            ElseIf SearchType_Lbl.Text = "Customer" Then
                If Search_Txt.Text <> "" Then
                    ' The customer search queries the COA table with the same name-or-ID match as
                    ' the account search, but opens the customer statement instead.
                    Str01 = "select * from COA where COA.Account ='" & Replace(Search_Txt.Text, "'", "''") & "' or COA.Acc_ID ='" & Replace(Search_Txt.Text, "'", "''") & "'"
                    CNN01.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
                    CNN01.Open()
                    RS01.Open(Str01, CNN01, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                    If RS01.RecordCount = 1 Then
                        CustStatement_Frm.MdiParent = Me
                        CustStatement_Frm.Show()
                        CustStatement_Frm.Activate()
                        CustStatement_Frm.AccID_Txt.Text = RS01("Acc_ID").Value
                        CustStatement_Frm.AccCheckType = "ID"
                        CustStatement_Frm.CheckAccount()
                    Else
                        SearchTxt = Search_Txt.Text
                        CustomerList_Frm.ShowDialog()
                    End If
                    RS01.Close()
                    CNN01.Close()
                Else
                    CustomerList_Frm.ShowDialog()
                End If
            ElseIf SearchType_Lbl.Text = "Order No." Then
                ' TransType tells the shared order/invoice list which document kind to list. It is
                ' set before either path, so it is also in place when the box is empty.
                SO_SI_List_Frm.TransType = "SO"
                If Search_Txt.Text <> "" Then
                    ' An order is found by its order number or by its transaction ID.
                    Str01 = "select * from SO where SO.SO_NO ='" & Replace(Search_Txt.Text, "'", "''") & "' or SO.Trans_ID ='" & Replace(Search_Txt.Text, "'", "''") & "'"
                    CNN01.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
                    CNN01.Open()
                    RS01.Open(Str01, CNN01, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                    If RS01.RecordCount = 1 Then
                        SO_Frm.MdiParent = Me
                        SO_Frm.Show()
                        SO_Frm.Activate()
                        ' TransNo_Txt and TransNo are both filled, together with the fiscal year,
                        ' before FindEntry is called.
                        SO_Frm.TransNo_Txt.Text = RS01("Trans_No").Value
                        SO_Frm.TransNo = RS01("Trans_No").Value
                        SO_Frm.FiscalYear_Cbx.Text = RS01("Fiscal_Year").Value
                        SO_Frm.FindEntry()
                    Else
                        SearchTxt = Search_Txt.Text
                        SO_SI_List_Frm.ShowDialog()
                    End If
                    RS01.Close()
                    CNN01.Close()
                Else
                    SO_SI_List_Frm.ShowDialog()
                End If
            ElseIf SearchType_Lbl.Text = "Invoice No." Then
                ' The same list dialog as for orders, switched to invoices.
                SO_SI_List_Frm.TransType = "SI"
                If Search_Txt.Text <> "" Then
                    Str01 = "select * from SI where SI.SI_NO ='" & Replace(Search_Txt.Text, "'", "''") & "' or SI.Trans_ID ='" & Replace(Search_Txt.Text, "'", "''") & "'"
                    CNN01.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
                    CNN01.Open()
                    RS01.Open(Str01, CNN01, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                    If RS01.RecordCount = 1 Then
                        SI_Frm.MdiParent = Me
                        SI_Frm.Show()
                        SI_Frm.Activate()
                        SI_Frm.TransNo_Txt.Text = RS01("Trans_No").Value
                        SI_Frm.TransNo = RS01("Trans_No").Value
                        SI_Frm.FiscalYear_Cbx.Text = RS01("Fiscal_Year").Value
                        SI_Frm.FindEntry()
                    Else
                        SearchTxt = Search_Txt.Text
                        SO_SI_List_Frm.ShowDialog()
                    End If
                    RS01.Close()
                    CNN01.Close()
                Else
                    SO_SI_List_Frm.ShowDialog()
                End If
            ElseIf SearchType_Lbl.Text = "Transaction No." Then
                If Search_Txt.Text <> "" Then
                    Str01 = "select * from Transactions where Transactions.Trans_ID ='" & ReplaceApost(Search_Txt.Text) & "'"
                    CNN01.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
                    CNN01.Open()
                    RS01.Open(Str01, CNN01, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                    ' Unlike the other branches, any number of rows above zero counts as found.
                    ' When several rows share the Trans_ID, only the first row's Type and numbers
                    ' are used.
                    If RS01.RecordCount > 0 Then
                        RS01.MoveFirst()
                        ' Type chooses one of six entry forms, each loaded the same way. A Type
                        ' outside JE, GE, SI, SO, RC and CM opens nothing, but the recordset is
                        ' still closed and the box cleared.
                        If RS01("Type").Value = "JE" Then
                            JE_Frm.MdiParent = Me
                            JE_Frm.Show()
                            JE_Frm.Activate()
                            JE_Frm.TransNo_Txt.Text = RS01("Trans_No").Value
                            JE_Frm.TransNo = RS01("Trans_No").Value
                            JE_Frm.FiscalYear_Cbx.Text = RS01("Fiscal_Year").Value
                            JE_Frm.FindEntry()
                        ElseIf RS01("Type").Value = "GE" Then
                            GE_Frm.MdiParent = Me
                            GE_Frm.Show()
                            GE_Frm.Activate()
                            GE_Frm.TransNo_Txt.Text = RS01("Trans_No").Value
                            GE_Frm.TransNo = RS01("Trans_No").Value
                            GE_Frm.FiscalYear_Cbx.Text = RS01("Fiscal_Year").Value
                            GE_Frm.FindEntry()
                        ElseIf RS01("Type").Value = "SI" Then
                            SI_Frm.MdiParent = Me
                            SI_Frm.Show()
                            SI_Frm.Activate()
                            SI_Frm.TransNo_Txt.Text = RS01("Trans_No").Value
                            SI_Frm.TransNo = RS01("Trans_No").Value
                            SI_Frm.FiscalYear_Cbx.Text = RS01("Fiscal_Year").Value
                            SI_Frm.FindEntry()
                        ElseIf RS01("Type").Value = "SO" Then
                            SO_Frm.MdiParent = Me
                            SO_Frm.Show()
                            SO_Frm.Activate()
                            SO_Frm.TransNo_Txt.Text = RS01("Trans_No").Value
                            SO_Frm.TransNo = RS01("Trans_No").Value
                            SO_Frm.FiscalYear_Cbx.Text = RS01("Fiscal_Year").Value
                            SO_Frm.FindEntry()
                        ElseIf RS01("Type").Value = "RC" Then
                            RC_Frm.MdiParent = Me
                            RC_Frm.Show()
                            RC_Frm.Activate()
                            RC_Frm.TransNo_Txt.Text = RS01("Trans_No").Value
                            RC_Frm.TransNo = RS01("Trans_No").Value
                            RC_Frm.FiscalYear_Cbx.Text = RS01("Fiscal_Year").Value
                            RC_Frm.FindEntry()
                        ElseIf RS01("Type").Value = "CM" Then
                            CM_Frm.MdiParent = Me
                            CM_Frm.Show()
                            CM_Frm.Activate()
                            CM_Frm.TransNo_Txt.Text = RS01("Trans_No").Value
                            CM_Frm.TransNo = RS01("Trans_No").Value
                            CM_Frm.FiscalYear_Cbx.Text = RS01("Fiscal_Year").Value
                            CM_Frm.FindEntry()
                        End If
                    Else
                        SearchTxt = Search_Txt.Text
                        DocList_Frm.ShowDialog()
                    End If
                    RS01.Close()
                    CNN01.Close()
                Else
                    DocList_Frm.ShowDialog()
                End If
            End If
            ' The box is cleared after every Enter or F2 without a database error, whatever the
            ' search found.
            Search_Txt.Text = ""
        End If
        Exit Sub
SearchFailed:
        ' Closes whichever of the recordset and connection is still open, then shows the error
        ' text. The search box is left as typed.
        If RS01 IsNot Nothing AndAlso RS01.State <> ADODB.ObjectStateEnum.adStateClosed Then RS01.Close()
        If CNN01 IsNot Nothing AndAlso CNN01.State <> ADODB.ObjectStateEnum.adStateClosed Then CNN01.Close()
        MsgBox(Err.Description, MsgBoxStyle.OkOnly, Me.Text)


    End Sub

    ''' <summary>
    ''' Sets the type text the KeyDown handler dispatches on and returns focus to the box. Exactly
    ''' one of the five menu items is left checked. The label text must match the KeyDown
    ''' comparisons exactly.
    ''' </summary>
    Private Sub Transaction_Item_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Transaction_Item.Click
        On Error Resume Next
        SearchType_Lbl.Text = "Transaction No."
        Search_Txt.Focus()
        Transaction_Item.Checked = True
        Account_Item.Checked = False
        Customer_Item.Checked = False
        Order_Item.Checked = False
        Invoice_Item.Checked = False
    End Sub

    Private Sub Account_Item_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Account_Item.Click
        On Error Resume Next
        SearchType_Lbl.Text = "Account"
        Search_Txt.Focus()
        Transaction_Item.Checked = False
        Account_Item.Checked = True
        Customer_Item.Checked = False
        Order_Item.Checked = False
        Invoice_Item.Checked = False
    End Sub

    Private Sub Customer_Item_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Customer_Item.Click
        On Error Resume Next
        SearchType_Lbl.Text = "Customer"
        Search_Txt.Focus()
        Transaction_Item.Checked = False
        Account_Item.Checked = False
        Customer_Item.Checked = True
        Order_Item.Checked = False
        Invoice_Item.Checked = False
    End Sub

    Private Sub OrderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Order_Item.Click
        On Error Resume Next
        SearchType_Lbl.Text = "Order No."
        Search_Txt.Focus()
        Transaction_Item.Checked = False
        Account_Item.Checked = False
        Customer_Item.Checked = False
        Order_Item.Checked = True
        Invoice_Item.Checked = False

    End Sub

    Private Sub Invoice_Item_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Invoice_Item.Click
        On Error Resume Next
        SearchType_Lbl.Text = "Invoice No."
        Search_Txt.Focus()
        Transaction_Item.Checked = False
        Account_Item.Checked = False
        Customer_Item.Checked = False
        Order_Item.Checked = False
        Invoice_Item.Checked = True
    End Sub

    ''' <summary>
    ''' Setting MdiParent hosts the report inside this window. Activate brings it to the front if it
    ''' was already open.
    ''' </summary>
    Private Sub MonthlyResults_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MonthlyResults_Btm.Click
        On Error Resume Next
        FinancialStatements_Frm.MdiParent = Me
        FinancialStatements_Frm.Show()
        FinancialStatements_Frm.Activate()
    End Sub

    Private Sub SalesReport_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalesAnalysis_Btm.Click
        On Error Resume Next
        SalesAnalysis_Frm.MdiParent = Me
        SalesAnalysis_Frm.Show()
        SalesAnalysis_Frm.Activate()
    End Sub

    ''' <summary>
    ''' Opens GE_Frm inside this MDI window and brings it to the front, in the same way the
    ''' Transaction No. search does for GE entries.
    ''' </summary>
    Private Sub DE_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GE_Btm.Click
        On Error Resume Next
        GE_Frm.MdiParent = Me
        GE_Frm.Show()
        GE_Frm.Activate()
    End Sub

End Class
