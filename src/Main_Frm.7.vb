' Main_Frm is the MDI container. Its toolbar handlers open report and entry forms as MDI children,
' point the help button at a page chosen from the active child, and run a quick search from one
' text box. The search reads that box and a label that sets its mode, then queries the Jet
' database for an exact match. It either opens the matching form with the record loaded or falls
' back to a list dialog seeded through the shared SearchTxt value. Each handler with a body runs
' under On Error Resume Next, and the search checks Err explicitly only right after opening its
' recordset.
Partial Public Class Main_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks a help page by comparing the active MDI child by reference. Entry forms (SO, SI, CM,
    ''' RC, JE, GE) map to the entries page, report forms map to the reports page, and the control
    ''' form maps to one of two pages. Any other child opens nothing. The address is the shared URL
    ''' plus a relative path, handed to Process.Start so the system's handler for that address opens
    ''' it.
    ''' </summary>
    Private Sub DirectedHelp_Btm_Click(sender As Object, e As EventArgs) Handles DirectedHelp_Btm.Click
        ' Errors from Process.Start, such as having no handler for the address, are swallowed, so
        ' the click then silently does nothing.
        On Error Resume Next

        If Me.ActiveMdiChild Is My.Forms.m_SO_Frm Then
            System.Diagnostics.Process.Start(URL & "/entries.html")
        ElseIf Me.ActiveMdiChild Is My.Forms.m_SI_Frm Then
            System.Diagnostics.Process.Start(URL & "/entries.html")
        ElseIf Me.ActiveMdiChild Is My.Forms.m_CM_Frm Then
            System.Diagnostics.Process.Start(URL & "/entries.html")
        ElseIf Me.ActiveMdiChild Is My.Forms.m_RC_Frm Then
            System.Diagnostics.Process.Start(URL & "/entries.html")
        ElseIf Me.ActiveMdiChild Is My.Forms.m_JE_Frm Then
            System.Diagnostics.Process.Start(URL & "/entries.html")
        ElseIf Me.ActiveMdiChild Is My.Forms.m_GE_Frm Then
            System.Diagnostics.Process.Start(URL & "/entries.html")
        ElseIf Me.ActiveMdiChild Is My.Forms.m_ARAging_Frm Then
            System.Diagnostics.Process.Start(URL & "/reports.html")
        ElseIf Me.ActiveMdiChild Is My.Forms.m_InvoicingCollection_Frm Then
            System.Diagnostics.Process.Start(URL & "/reports.html")
        ElseIf Me.ActiveMdiChild Is My.Forms.m_ProfitAndLoss_Frm Then
            System.Diagnostics.Process.Start(URL & "/reports.html")
        ElseIf Me.ActiveMdiChild Is My.Forms.m_SalesAnalysis_Frm Then
            System.Diagnostics.Process.Start(URL & "/reports.html")
        ElseIf Me.ActiveMdiChild Is My.Forms.m_AccStatement_Frm Then
            System.Diagnostics.Process.Start(URL & "/reports.html")
        ElseIf Me.ActiveMdiChild Is My.Forms.m_CustStatement_Frm Then
            System.Diagnostics.Process.Start(URL & "/reports.html")
        ElseIf Me.ActiveMdiChild Is My.Forms.m_FinancialStatements_Frm Then
            System.Diagnostics.Process.Start(URL & "/reports.html")
        ElseIf Me.ActiveMdiChild Is My.Forms.m_FinancialSummary_Frm Then
            System.Diagnostics.Process.Start(URL & "/reports.html")
        ElseIf Me.ActiveMdiChild Is My.Forms.m_Control_Frm Then
            ' The control form serves two help pages: the setup page while its initial setup panel
            ' is showing, otherwise the control tools page.
            If Control_Frm.InitialSetup_Pnl.Visible Then
                System.Diagnostics.Process.Start(URL & "/initial-setup.html")
            Else
                System.Diagnostics.Process.Start(URL & "/control-tools.html")
            End If
        End If


    End Sub
    ''' <summary>
    ''' This is the same three-step pattern as the two handlers below. Setting MdiParent before Show
    ''' makes the form open inside this window. Activate brings it to the front, which matters when
    ''' it was already open behind other children.
    ''' </summary>
    Private Sub CustActivitySum_Btm_Click(sender As Object, e As EventArgs) Handles CustActivitySum_Btm.Click
        On Error Resume Next
        CustActivitySummary_Frm.MdiParent = Me
        CustActivitySummary_Frm.Show()
        CustActivitySummary_Frm.Activate()
    End Sub
    Private Sub CashBalance_Btm_Click(sender As Object, e As EventArgs) Handles CashBalance_Btm.Click
        On Error Resume Next
        CashBalance_Frm.MdiParent = Me
        CashBalance_Frm.Show()
        CashBalance_Frm.Activate()

    End Sub
    Private Sub Comparative_Analysis_Btm_Click(sender As Object, e As EventArgs) Handles Comparative_Analysis_Btm.Click
        On Error Resume Next
        ComparativeAnalysis_Frm.MdiParent = Me
        ComparativeAnalysis_Frm.Show()
        ComparativeAnalysis_Frm.Activate()
    End Sub

    ''' <summary>
    ''' Single clicks are handled but do nothing; the search only runs on double click.
    ''' </summary>
    Private Sub Search_Txt_Click(sender As Object, e As EventArgs) Handles Search_Txt.Click

    End Sub

    ''' <summary>
    ''' Runs the quick search in the mode named by the label. With text typed, each mode looks for
    ''' an exact match and opens the target form directly when exactly one is found; otherwise it
    ''' shows that mode's list dialog. An empty box skips the query and shows the list dialog
    ''' directly.
    ''' </summary>
    Private Sub Search_Txt_DoubleClick(sender As Object, e As EventArgs) Handles Search_Txt.DoubleClick
        On Error Resume Next
        ' The connection check runs before any query is built. Err is then cleared so that an
        ' error raised during the check cannot be mistaken for a query failure further down.
        DBCheckCommunicated()

        If DBConnected = False Then Exit Sub
        Err.Clear()

        Dim g_conn As New ADODB.Connection
        Dim g_rs As New ADODB.Recordset
        Dim g_SQL As String

        ' A label text matching none of the five modes does nothing except clear the box at the
        ' end.
        If SearchType_Lbl.Text = "Account" Then
            ' FromForm is set to an empty string before either the direct open or the list dialog,
            ' so neither path sees a value left by an earlier caller.
            AccountList_Frm.FromForm = ""
            If Search_Txt.Text <> "" Then

                ' Matches the text exactly against either the account name or the account ID.
                ' Single quotes are doubled so a name such as O'Neil stays one literal, becoming
                ' 'O''Neil' in the SQL.
                g_SQL = "select * from COA where COA.Account ='" & Replace(Search_Txt.Text, "'", "''") & "' or COA.Acc_ID ='" & Replace(Search_Txt.Text, "'", "''") & "'"
                g_conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & _
                ";Jet OLEDB:Database Password=<database-password>"

                g_conn.Open()

                g_rs.Open(g_SQL, g_conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                ' Under Resume Next a failed g_conn.Open still lets execution reach g_rs.Open,
                ' which then fails too, so this one check covers both. The Exit Sub skips the
                ' clearing at the end, leaving the typed text in place.
                If Err.Number <> 0 Then
                    MsgBox(Err.Description)
                    g_conn.Close()
                    Exit Sub
                End If

                ' Only a unique match opens the statement directly. Zero matches, or several (for
                ' example one account's name equal to another's ID), fall back to the list dialog,
                ' which receives the typed text through SearchTxt.
                If g_rs.RecordCount = 1 Then
                    AccStatement_Frm.MdiParent = Me
                    AccStatement_Frm.Show()
                    ' CheckAccount is called only after the ID from the record and AccCheckType
                    ' are both set on the statement form.
                    AccStatement_Frm.AccID_Txt.Text = g_rs!Acc_ID.Value
                    AccStatement_Frm.AccCheckType = "ID"
                    AccStatement_Frm.CheckAccount()
                Else
                    SearchTxt = Search_Txt.Text
                    AccountList_Frm.ShowDialog()
                End If

                g_rs.Close()
                g_conn.Close()
            Else
                AccountList_Frm.ShowDialog()
            End If

        ElseIf SearchType_Lbl.Text = "Customer" Then
            If Search_Txt.Text <> "" Then
                g_SQL = "select * from COA where COA.Account ='" & Replace(Search_Txt.Text, "'", "''") & "' or COA.Acc_ID ='" & Replace(Search_Txt.Text, "'", "''") & "'"
                g_conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & _
                ";Jet OLEDB:Database Password=<database-password>"

                g_conn.Open()

                g_rs.Open(g_SQL, g_conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                If Err.Number <> 0 Then
                    MsgBox(Err.Description)
                    g_conn.Close()
                    Exit Sub
                End If

                If g_rs.RecordCount = 1 Then
                    CustStatement_Frm.MdiParent = Me
                    CustStatement_Frm.Show()
                    CustStatement_Frm.Activate()
                    CustStatement_Frm.AccID_Txt.Text = g_rs!Acc_ID.Value
                    CustStatement_Frm.AccCheckType = "ID"
                    CustStatement_Frm.CheckAccount()
                Else
                    SearchTxt = Search_Txt.Text
                    CustomerList_Frm.ShowDialog()
                End If

                g_rs.Close()
                g_conn.Close()
            Else
                CustomerList_Frm.ShowDialog()
            End If
        ElseIf SearchType_Lbl.Text = "Order No." Then
            ' TransType is set before the branch so the shared order/invoice list opens for orders
            ' on both the empty path and the no-unique-match path.
            SO_SI_List_Frm.TransType = "SO"
            If Search_Txt.Text <> "" Then

                ' Matches the order number or the transaction ID exactly, with quotes doubled as
                ' in the account query.
                g_SQL = "select * from SO where SO.SO_NO ='" & Replace(Search_Txt.Text, "'", "''") & "' or SO.Trans_ID ='" & Replace(Search_Txt.Text, "'", "''") & "'"
                g_conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & _
                ";Jet OLEDB:Database Password=<database-password>"

                g_conn.Open()

                g_rs.Open(g_SQL, g_conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                If Err.Number <> 0 Then
                    MsgBox(Err.Description)
                    g_conn.Close()
                    Exit Sub
                End If

                If g_rs.RecordCount = 1 Then
                    SO_Frm.MdiParent = Me
                    SO_Frm.Show()
                    SO_Frm.Activate()
                    ' Trans_No goes into both the text box and the TransNo field, and Fiscal_Year
                    ' into the combo box, all before FindEntry, which is called last.
                    SO_Frm.TransNo_Txt.Text = g_rs!Trans_No.Value
                    SO_Frm.TransNo = g_rs!Trans_No.Value
                    SO_Frm.FiscalYear_Cbx.Text = g_rs!Fiscal_Year.Value
                    SO_Frm.FindEntry()
                Else
                    SearchTxt = Search_Txt.Text
                    SO_SI_List_Frm.ShowDialog()
                End If

                g_rs.Close()
                g_conn.Close()
            Else
                SO_SI_List_Frm.ShowDialog()
            End If
        ElseIf SearchType_Lbl.Text = "Invoice No." Then
            ' This branch mirrors the order branch, with TransType "SI" so the shared list dialog
            ' opens for invoices.
            SO_SI_List_Frm.TransType = "SI"
            If Search_Txt.Text <> "" Then

                g_SQL = "select * from SI where SI.SI_NO ='" & Replace(Search_Txt.Text, "'", "''") & "' or SI.Trans_ID ='" & Replace(Search_Txt.Text, "'", "''") & "'"
                g_conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & _
                ";Jet OLEDB:Database Password=<database-password>"

                g_conn.Open()

                g_rs.Open(g_SQL, g_conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                If Err.Number <> 0 Then
                    MsgBox(Err.Description)
                    g_conn.Close()
                    Exit Sub
                End If

                If g_rs.RecordCount = 1 Then

                    SI_Frm.MdiParent = Me
                    SI_Frm.Show()
                    SI_Frm.Activate()
                    SI_Frm.TransNo_Txt.Text = g_rs!Trans_No.Value
                    SI_Frm.TransNo = g_rs!Trans_No.Value
                    SI_Frm.FiscalYear_Cbx.Text = g_rs!Fiscal_Year.Value
                    SI_Frm.FindEntry()
                Else
                    SearchTxt = Search_Txt.Text
                    SO_SI_List_Frm.ShowDialog()
                End If

                g_rs.Close()
                g_conn.Close()
            Else
                SO_SI_List_Frm.ShowDialog()
            End If
        ElseIf SearchType_Lbl.Text = "Transaction No." Then
            If Search_Txt.Text <> "" Then

                ' Matches on the transaction ID only, with quotes escaped through ReplaceApost
                ' rather than Replace.
                g_SQL = "select * from Transactions where Transactions.Trans_ID ='" & ReplaceApost(Search_Txt.Text) & "'"
                g_conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & _
                ";Jet OLEDB:Database Password=<database-password>"

                g_conn.Open()

                g_rs.Open(g_SQL, g_conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                If Err.Number <> 0 Then
                    MsgBox(Err.Description)
                    g_conn.Close()
                    Exit Sub
                End If
                ' Any count above zero is accepted here, unlike the exactly-one rule of the other
                ' modes. The first row's Type decides which entry form opens. A Type outside the
                ' six listed opens nothing, though the recordset is still closed and the box
                ' cleared.
                If g_rs.RecordCount > 0 Then
                    g_rs.MoveFirst()
                    If g_rs!Type.Value = "JE" Then

                        JE_Frm.MdiParent = Me
                        JE_Frm.Show()
                        JE_Frm.Activate()
                        JE_Frm.TransNo_Txt.Text = g_rs!Trans_No.Value
                        JE_Frm.TransNo = g_rs!Trans_No.Value
                        JE_Frm.FiscalYear_Cbx.Text = g_rs!Fiscal_Year.Value
                        JE_Frm.FindEntry()
                    ElseIf g_rs!Type.Value = "GE" Then

                        GE_Frm.MdiParent = Me
                        GE_Frm.Show()
                        GE_Frm.Activate()
                        GE_Frm.TransNo_Txt.Text = g_rs!Trans_No.Value
                        GE_Frm.TransNo = g_rs!Trans_No.Value
                        GE_Frm.FiscalYear_Cbx.Text = g_rs!Fiscal_Year.Value
                        GE_Frm.FindEntry()
                    ElseIf g_rs!Type.Value = "SI" Then

                        SI_Frm.MdiParent = Me
                        SI_Frm.Show()
                        SI_Frm.Activate()
                        SI_Frm.TransNo_Txt.Text = g_rs!Trans_No.Value
                        SI_Frm.TransNo = g_rs!Trans_No.Value
                        SI_Frm.FiscalYear_Cbx.Text = g_rs!Fiscal_Year.Value
                        SI_Frm.FindEntry()
                    ElseIf g_rs!Type.Value = "SO" Then

                        SO_Frm.MdiParent = Me
                        SO_Frm.Show()
                        SO_Frm.Activate()
                        SO_Frm.TransNo_Txt.Text = g_rs!Trans_No.Value
                        SO_Frm.TransNo = g_rs!Trans_No.Value
                        SO_Frm.FiscalYear_Cbx.Text = g_rs!Fiscal_Year.Value
                        SO_Frm.FindEntry()
                    ElseIf g_rs!Type.Value = "RC" Then

                        RC_Frm.MdiParent = Me
                        RC_Frm.Show()
                        RC_Frm.Activate()
                        RC_Frm.TransNo_Txt.Text = g_rs!Trans_No.Value
                        RC_Frm.TransNo = g_rs!Trans_No.Value
                        RC_Frm.FiscalYear_Cbx.Text = g_rs!Fiscal_Year.Value
                        RC_Frm.FindEntry()
                    ElseIf g_rs!Type.Value = "CM" Then

                        CM_Frm.MdiParent = Me
                        CM_Frm.Show()
                        CM_Frm.Activate()
                        CM_Frm.TransNo_Txt.Text = g_rs!Trans_No.Value
                        CM_Frm.TransNo = g_rs!Trans_No.Value
                        CM_Frm.FiscalYear_Cbx.Text = g_rs!Fiscal_Year.Value
                        CM_Frm.FindEntry()
                    End If
                Else
                    ' Zero rows open the document list, seeded with the typed text.
                    SearchTxt = Search_Txt.Text
                    DocList_Frm.ShowDialog()
                End If
                ' The close is reached whether or not a form opened, since errors raised by the
                ' form calls are skipped under Resume Next.
                g_rs.Close()
                g_conn.Close()

            Else
                ' With no text, the document list opens without a query and without setting
                ' SearchTxt.
                DocList_Frm.ShowDialog()
            End If
        End If
        ' The box is cleared after every path that gets past the connection check without a
        ' database error, whether or not a record was found.
        Search_Txt.Text = ""
    End Sub

    ''' <summary>
    ''' Key presses on the form itself take no action.
    ''' </summary>
    Private Sub Main_Frm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown


    End Sub

End Class
