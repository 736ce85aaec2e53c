' Builds a sales tracking report in the DG_Report grid for one transaction kind picked in
' Type_Cbx: orders, invoices or receipts. Run turns the date, customer, status, job, salesperson
' and wildcard controls into a SQL WHERE clause and runs it against the Jet database. It writes
' one parent row per transaction, then child rows for linked records: the invoices of an order,
' the receipt lines paying an invoice, or the invoices a receipt was applied to. A final pass sums
' only parent rows into a highlighted Total row, using the fields OverAllTotal, AmtReceived and
' Balance, which are not declared in Run. CustomerCondition supplies the wildcard clause when the
' chosen field is the customer.
Partial Public Class InvoicingCollection_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the whole report on each call. Every branch follows the same order: pick the sort
    ''' column, build ConditionStr, reset the running totals, query the parent table, add detail
    ''' rows per parent, then append the Total row.
    ''' </summary>
    Public Sub Run()
        ' Any runtime error from here on, whether in opening a connection, running a query or
        ' writing a grid cell, jumps to Err_ at the end of the method instead of propagating to
        ' the caller.
        On Error GoTo Err_

        ' Conn1/Rs1 stay open over the parent query for the whole loop. Conn2/Rs2 are reopened and
        ' closed once per parent row for its detail query, so the two recordsets can be read at
        ' the same time.
        Dim Conn1 As New ADODB.Connection, Rs1 As New ADODB.Recordset
        Dim Conn2 As New ADODB.Connection, Rs2 As New ADODB.Recordset
        Dim Conn3 As New ADODB.Connection, Rs3 As New ADODB.Recordset
        Dim Sql, ConditionStr, OrderStr, Sql1, TField As String
        Dim I, Y, K, S, Z As Integer
        Dim ChildRow As Integer
        ' Filt becomes True only when the wildcard field, operator and criteria are all filled in.
        ' It decides whether any wildcard clause is appended in the branch below.
        Dim Filt As Boolean = False
        ' Underlined font given to transaction ID cells, together with a blue fore colour, on
        ' parent rows and child rows alike.
        Dim CurrFnt As New Font("Level0f", 8.25!, FontStyle.Underline)
        Dim Condition As String

        ' With no report type chosen, the method returns before the grid is cleared, so the
        ' previous report stays visible. Rows.Clear removes only rows; the columns and their cell
        ' formats remain.
        If Type_Cbx.Text = "" Then
            MsgBox("Please select either Orders or Invoices from the drop down list", MsgBoxStyle.OkOnly, "Sales/Collection Tracking")
            Type_Cbx.Focus()
            Exit Sub
        Else
            DG_Report.Rows.Clear()
        End If

        'this code is for advanced format modification
        Settings.GetSettings()
        ' The settings are reloaded on every run, so a change to the decimal count or the currency
        ' option shows up the next time the report is built.
        Decimals = Settings.Decimals
        ShowAsCurr = Settings.ShowAsCurr

        ' Builds a standard .NET numeric format string. For example, Decimals 2 with ShowAsCurr
        ' True gives "c2", which shows 1234.5 as a currency amount with two decimals in the
        ' current culture. With ShowAsCurr False it gives "n2", which shows 1,234.50.
        If ShowAsCurr Then
            CurrFormat = "c" & Decimals
        Else
            CurrFormat = "n" & Decimals
        End If

        ' The format applies to every money column, including the cells of the Total row. It
        ' changes only how values are displayed; the cell values stay numeric, which the Total
        ' pass relies on for its arithmetic.
        Total.DefaultCellStyle.Format = CurrFormat
        TotalSI.DefaultCellStyle.Format = CurrFormat
        Receipt.DefaultCellStyle.Format = CurrFormat
        Received.DefaultCellStyle.Format = CurrFormat
        Applied.DefaultCellStyle.Format = CurrFormat
        Unapplied.DefaultCellStyle.Format = CurrFormat
        BalanceCol.DefaultCellStyle.Format = CurrFormat

        'Checking For search condition
        If WildCard_Cbx.Text <> "" And WCOperator_Cbx.Text <> "" And WCCriteria_Txt.Text <> "" Then
            Filt = True
            ' Turns the operator word into a SQL comparison operator: "Is" and "=" both become
            ' "=", while "Not =" and "Is not" both become "<>". "Contains" and "Doesn't contain"
            ' leave Condition unset, because each branch turns them into LIKE clauses instead.
            Select Case WCOperator_Cbx.Text
                Case "="
                    Condition = "="
                Case "Not ="
                    Condition = "<>"
                Case "Is"
                    Condition = "="
                Case "Is not"
                    Condition = "<>"
                Case ">"
                    Condition = ">"
                Case "<"
                    Condition = "<"
            End Select
        Else
            Filt = False
        End If

        ' Maps the label of the wildcard field to a column name. All three ID labels map to
        ' Trans_ID. "Total" maps to Amount for receipts, because the RC table stores the receipt
        ' value as Amount. A label not listed here leaves TField empty.
        Select Case WildCard_Cbx.Text
            Case "Invoice ID"
                TField = "Trans_ID"
            Case "Invoice No."
                TField = "SI_No"
            Case "Order ID"
                TField = "Trans_ID"
            Case "Order No."
                TField = "SO_No"
            Case "Receipt ID"
                TField = "Trans_ID"
            Case "Receipt No."
                TField = "RC_No"
            Case "Customer"
                TField = "CustomerAcc_ID"
            Case "Trans. Description"
                TField = "Trans_Desc"
            Case "Status"
                TField = "Status"
            Case "Total"
                If Type_Cbx.Text = "Receipts" Then
                    TField = "Amount"
                Else
                    TField = "Total"
                End If
        End Select

        'code for looping transactions and inserting them to grid
        If Type_Cbx.Text = "Orders" Then
            'Sort by
            Select Case Sort_Btm.Text
                ' "SO/SI/RC Date" maps to the document date column of the table being queried:
                ' SO_Date here, SI_Date for invoices and RC_Date for receipts.
                Case "Trans Date"
                    OrderStr = "Trans_Date"
                Case "Trans ID"
                    OrderStr = "Trans_ID"
                Case "Customer ID"
                    OrderStr = "CustomerAcc_ID"
                Case "Due Date"
                    OrderStr = "Due_Date"
                Case "SO/SI/RC Date"
                    OrderStr = "SO_Date"
            End Select
            ' The tooltip text of Sort_Btm is appended after the column name in ORDER BY, so it
            ' holds the sort direction. For example, "Trans Date" with tooltip "DESC" becomes
            ' "order by SO.Trans_Date DESC".
            OrderStr = OrderStr & " " & Sort_Btm.ToolTipText

            'Filtering by date
            If TransDate_Rbn.Checked = True Then
                ' Each date is written in invariant yyyy/MM/dd form between # marks, which is a
                ' Jet date literal. The query therefore reads the same whatever the machine's
                ' regional date format is. Both ends of the range are inclusive.
                ConditionStr = " Where SO.Trans_Date >= #" & FromDate_Dtp.Value.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# and SO.Trans_Date <= #" & ToDate_Dtp.Value.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# "
            End If

            If DueDate_Rbn.Checked = True Then
                ConditionStr = " Where SO.Due_Date >= #" & FromDate_Dtp.Value.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# and SO.Due_Date <= #" & ToDate_Dtp.Value.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# "
            End If

            If NoDate_Rbn.Checked = True Then
                ' The always-true "1=1" gives a WHERE keyword to attach to, so every later filter
                ' can start with " and" whichever date option is chosen. Each of the three radio
                ' checks replaces ConditionStr rather than appending to it.
                ConditionStr = " Where 1=1 "
            End If

            If Customer_Cbx.Text <> "" Then
                ' For orders, the customer filter matches any account whose COA name contains the
                ' typed text. Invoices and receipts instead require an exact match on the ID that
                ' GetAcc_ID returns.
                ConditionStr = ConditionStr & " and SO.CustomerAcc_ID In (Select Acc_ID from COA where COA.Account Like '%" & ReplaceApost(Customer_Cbx.Text) & "%')"
            End If

            If Status_Cbx.Text <> "" Then
                ConditionStr = ConditionStr & " and SO.Status = '" & ReplaceApost(Status_Cbx.Text) & "'"
            End If

            If Job_Cbx.Text <> "" Then
                ' Job and salesperson for orders also use LIKE with % on both sides, so part of a
                ' name is enough. The invoice branch compares the same fields with "=".
                ConditionStr = ConditionStr & " and SO.Job like  '%" & ReplaceApost(Job_Cbx.Text) & "%'"
            End If

            If Salesperson_Cbx.Text <> "" Then
                ConditionStr = ConditionStr & " and SO.Salesperson Like '%" & ReplaceApost(Salesperson_Cbx.Text) & "%'"
            End If

            'Filtering by FilterCriteria
            If Filt = True Then
                ' When the wildcard field is the customer, every operator is handled by
                ' CustomerCondition with the table alias SO, so the user can type a name rather
                ' than an account ID.
                If TField = "CustomerAcc_ID" Then
                    ConditionStr = ConditionStr & CustomerCondition("SO", Condition)
                Else
                    Select Case WCOperator_Cbx.Text
                        Case "Contains"
                            ConditionStr = ConditionStr & " and SO." & TField & " like '%" & ReplaceApost(WCCriteria_Txt.Text) & "%'"
                        Case "Doesn't contain"
                            ConditionStr = ConditionStr & " and SO." & TField & " not like '%" & ReplaceApost(WCCriteria_Txt.Text) & "%'"
                        Case Else
                            ' Numeric fields get an unquoted literal. Val reads the leading
                            ' number, so "12.5abc" becomes 12.5 and "abc" becomes 0. The invariant
                            ' culture keeps "." as the decimal separator in the SQL.
                            If TField = "Total" Or TField = "Trans_No" Then
                                ConditionStr = ConditionStr & " and SO." & TField & " " & Condition & " " & Val(WCCriteria_Txt.Text).ToString(Globalization.CultureInfo.InvariantCulture) & ""
                            Else
                                ' Every other field is compared as a quoted text literal. The
                                ' criteria pass through ReplaceApost before being placed inside
                                ' the quotes.
                                ConditionStr = ConditionStr & " and SO." & TField & " " & Condition & " '" & ReplaceApost(WCCriteria_Txt.Text) & "'"
                            End If
                    End Select
                End If
            End If

            ' The totals are fields that accumulate with +=, so they must be zeroed before each
            ' run, or the Total row would include figures from the previous report.
            K = 0
            OverAllTotal = 0
            AmtReceived = 0
            Balance = 0

            ' Column order in the SELECT matters, because the loop reads Fields by index. Index 0
            ' is Trans_Date and index 1 is Trans_ID. Index 4 is the customer ID, which goes
            ' through GetAccount, and index 6 is the order Total, which goes to grid column 9.
            Sql = "select SO.Trans_Date, SO.Trans_ID, SO.SO_Date, SO.SO_NO, SO.CustomerAcc_ID, SO.Status,SO.Total from SO" & ConditionStr & " order by SO." & OrderStr

            ' Jet OLEDB connection to the database file found at FolderPath plus DBFileName. Each
            ' branch and each detail query builds the same string.
            Conn1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
            FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
            Conn1.Open()
            ' The ADO arguments 3, 3 are adOpenStatic and adLockOptimistic. A static cursor
            ' reports a real RecordCount, which the For loop needs for its bound; a forward-only
            ' cursor would report -1.
            Rs1.Open(Sql, Conn1, 3, 3)
            If Rs1.RecordCount > 0 Then
                Rs1.MoveFirst()
                ' Runs once per order. Rs1.MoveNext at the end of the body keeps the recordset in
                ' step with I. K is set to the row just added, so it always points at the current
                ' parent row while its detail rows are appended below it.
                For I = 0 To Rs1.RecordCount - 1
                    DG_Report.Rows.Add()
                    K = DG_Report.RowCount - 1
                    DG_Report.Item(0, K).Value = Rs1.Fields(0).Value
                    DG_Report.Item(1, K).Value = Rs1.Fields(1).Value
                    DG_Report.Item(1, K).Style.Font = CurrFnt
                    DG_Report.Item(1, K).Style.ForeColor = Color.Blue
                    DG_Report.Item(2, K).Value = Rs1.Fields(2).Value
                    DG_Report.Item(3, K).Value = Rs1.Fields(3).Value
                    DG_Report.Item(4, K).Value = GetAccount(Rs1.Fields(4).Value)
                    DG_Report.Item(5, K).Value = Rs1.Fields(5).Value
                    DG_Report.Item(9, K).Value = Rs1.Fields(6).Value
                    DG_Report.Item(9, K).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    '*********************************ChildRow*******************************************
                    Sql1 = "select SI.Trans_Date, SI.Trans_ID, SI.SI_No, SI.Total from SI where SI.SO_ID='" & Rs1.Fields(1).Value & "' "
                    Conn2.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                    FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
                    Conn2.Open()
                    Rs2.Open(Sql1, Conn2, 3, 3)
                    If Rs2.RecordCount > 0 Then
                        Rs2.MoveFirst()
                        ' A single invoice is written onto the order's own row in columns 6 to 8.
                        ' Its total is not shown, because column 9 already holds the order total.
                        ' Several invoices each get a separate GhostWhite child row, which does
                        ' carry the invoice total in column 9.
                        If Rs2.RecordCount = 1 Then
                            DG_Report.Item(6, K).Style.Font = CurrFnt
                            DG_Report.Item(6, K).Value = Rs2.Fields("Trans_ID").Value
                            DG_Report.Item(6, K).Style.ForeColor = Color.Blue
                            DG_Report.Item(7, K).Value = Rs2.Fields("Trans_Date").Value
                            DG_Report.Item(8, K).Value = Rs2.Fields("SI_No").Value
                        Else
                            ' Child rows leave column 1 empty. The Total pass relies on this to
                            ' tell them apart from parent rows.
                            For Y = 0 To Rs2.RecordCount - 1
                                DG_Report.Rows.Add()
                                ChildRow = DG_Report.RowCount - 1
                                DG_Report.Item(6, ChildRow).Style.Font = CurrFnt
                                DG_Report.Item(6, ChildRow).Style.ForeColor = Color.Blue
                                DG_Report.Item(6, ChildRow).Value = Rs2.Fields("Trans_ID").Value
                                DG_Report.Item(7, ChildRow).Value = Rs2.Fields("Trans_Date").Value
                                DG_Report.Item(8, ChildRow).Value = Rs2.Fields("SI_No").Value
                                DG_Report.Item(9, ChildRow).Value = Rs2.Fields("Total").Value
                                DG_Report.Item(9, ChildRow).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                                For Z = 0 To DG_Report.ColumnCount - 1
                                    DG_Report.Item(Z, ChildRow).Style.BackColor = Color.GhostWhite
                                Next
                                Rs2.MoveNext()
                            Next
                        End If
                    End If
                    ' Rs2 and Conn2 are closed before the next order, so that the next iteration
                    ' can reopen them with a new query.
                    Rs2.Close()
                    Conn2.Close()
                    '*********************************End ChildRow*********************************************
                    Rs1.MoveNext()
                    For S = 0 To DG_Report.ColumnCount - 1
                    Next
                Next
                '*****************************Calculating the é sum for amount received and total sales order amount**************************
                DG_Report.Rows.Add()
                ' The Total row goes last. The loop stops at RowCount - 2 so that the Total row
                ' itself is left out of the sum.
                DG_Report.Item(0, DG_Report.RowCount - 1).Value = "Total"
                ' Only rows with a transaction ID in column 1 are summed; an empty cell compares
                ' equal to "" in VB, so child rows are skipped. Example: order A of 100 with
                ' invoices of 60 and 40 on child rows, and order B of 50, give 150. The 60 and 40
                ' are never added.
                For I = 0 To DG_Report.RowCount - 2
                    If DG_Report.Item(1, I).Value <> "" Then
                        OverAllTotal += DG_Report.Item(9, I).Value
                    End If
                Next
                DG_Report.Item(9, DG_Report.RowCount - 1).Value = OverAllTotal
                DG_Report.Item(9, DG_Report.RowCount - 1).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                ' Every cell of the Total row gets white text on CornflowerBlue, which sets it
                ' apart from parent rows and GhostWhite child rows.
                For I = 0 To DG_Report.ColumnCount - 1
                    DG_Report.Item(I, DG_Report.RowCount - 1).Style.BackColor = Color.CornflowerBlue
                    DG_Report.Item(I, DG_Report.RowCount - 1).Style.ForeColor = Color.White
                Next
                ' Clears the default selection, so no cell of the finished report appears
                ' highlighted.
                DG_Report.ClearSelection()
            Else
                ' With no matching orders the method returns with an empty grid and no Total row.
                Exit Sub
            End If
            Rs1.Close()
            Conn1.Close()

        ElseIf Type_Cbx.Text = "Invoices" Then

            'Sort by
            Select Case Sort_Btm.Text
                Case "Trans Date"
                    OrderStr = "Trans_Date"
                Case "Trans ID"
                    OrderStr = "Trans_ID"
                Case "Customer ID"
                    OrderStr = "CustomerAcc_ID"
                Case "Due Date"
                    OrderStr = "Due_Date"
                Case "SO/SI/RC Date"
                    OrderStr = "SI_Date"
            End Select
            OrderStr = OrderStr & " " & Sort_Btm.ToolTipText

            'Filtering by date
            If TransDate_Rbn.Checked = True Then
                ConditionStr = " Where SI.Trans_Date >= #" & FromDate_Dtp.Value.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# and SI.Trans_Date <= #" & ToDate_Dtp.Value.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# "
            End If

            If DueDate_Rbn.Checked = True Then
                ConditionStr = " Where SI.Due_Date >= #" & FromDate_Dtp.Value.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# and SI.Due_Date <= #" & ToDate_Dtp.Value.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# "
            End If

            If NoDate_Rbn.Checked = True Then
                ConditionStr = " Where 1=1 "
            End If

            If Customer_Cbx.Text <> "" Then
                ' The invoice customer filter needs the ID that GetAcc_ID returns for the chosen
                ' text to match exactly. A partial name does not match here, unlike in the order
                ' branch.
                ConditionStr = ConditionStr & " and SI.CustomerAcc_ID = '" & GetAcc_ID(Customer_Cbx.Text) & "'"
            End If

            If Status_Cbx.Text <> "" Then
                If Status_Cbx.Text <> "Paid" And Status_Cbx.Text <> "Partially Paid" Then
                    If Status_Cbx.Text = "Outstanding" Then
                        ' Outstanding and Overdue are not stored statuses here; they come from
                        ' comparing the due date with today as the grid labels an Open invoice
                        ' below, so one due today is Outstanding. Any other status text adds no
                        ' clause at all.
                        ConditionStr = ConditionStr & " and SI.Due_Date >= #" & Today.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# and SI.Status not in ('Paid', 'Partially Paid') "
                    ElseIf Status_Cbx.Text = "Overdue" Then
                        ' Both derived statuses exclude Paid and Partially Paid rather than
                        ' requiring Open. Any other stored status with a matching due date
                        ' therefore also passes the filter.
                        ConditionStr = ConditionStr & " and SI.Due_Date < #" & Today.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# and SI.Status not in ('Paid', 'Partially Paid') "
                    End If
                Else
                    ' Paid and Partially Paid are stored values, so they are compared directly
                    ' with the status column.
                    ConditionStr = ConditionStr & " and SI.Status = '" & ReplaceApost(Status_Cbx.Text) & "'"
                End If
            End If

            If Job_Cbx.Text <> "" Then
                ConditionStr = ConditionStr & " and SI.Job = '" & ReplaceApost(Job_Cbx.Text) & "'"
            End If

            If Salesperson_Cbx.Text <> "" Then
                ConditionStr = ConditionStr & " and SI.Salesperson = '" & ReplaceApost(Salesperson_Cbx.Text) & "'"
            End If
            'Filtering by FilterCriteria
            If Filt = True And TField = "CustomerAcc_ID" Then
                ConditionStr = ConditionStr & CustomerCondition("SI", Condition)
            ElseIf Filt = True Then
                Select Case WCOperator_Cbx.Text
                    Case "Contains"
                        ConditionStr = ConditionStr & " and SI." & TField & " like '%" & ReplaceApost(WCCriteria_Txt.Text) & "%'"
                    Case "Doesn't contain"
                        ConditionStr = ConditionStr & " and SI." & TField & " not like '%" & ReplaceApost(WCCriteria_Txt.Text) & "%'"
                    Case Else
                        If TField = "Total" Or TField = "Trans_No" Then
                            ConditionStr = ConditionStr & " and SI." & TField & " " & Condition & " " & Val(WCCriteria_Txt.Text).ToString(Globalization.CultureInfo.InvariantCulture) & ""
                        Else
                            ConditionStr = ConditionStr & " and SI." & TField & " " & Condition & " '" & ReplaceApost(WCCriteria_Txt.Text) & "'"
                        End If
                End Select
            End If

            K = 0
            OverAllTotal = 0
            AmtReceived = 0
            Balance = 0

            ' Field indices read below: 0 SI_Date, 1 Trans_ID, 2 SI_No, 3 customer ID, 4 Due_Date,
            ' 5 Status, 6 Total (grid column 8), 7 AmtPaid (grid column 9). Grid column 10 is
            ' filled later with the balance.
            Sql = "select SI.SI_Date, SI.Trans_ID, SI.SI_No, SI.CustomerAcc_ID,  SI.Due_Date, SI.Status, SI.Total, SI.AmtPaid from SI" & ConditionStr & " order by SI." & OrderStr
            Conn1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
            FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
            Conn1.Open()
            Rs1.Open(Sql, Conn1, 3, 3)
            If Rs1.RecordCount > 0 Then
                Rs1.MoveFirst()
                For I = 0 To Rs1.RecordCount - 1
                    DG_Report.Rows.Add()
                    K = DG_Report.RowCount - 1
                    DG_Report.Item(0, K).Value = Rs1.Fields(0).Value
                    DG_Report.Item(1, K).Value = Rs1.Fields(1).Value
                    DG_Report.Item(1, K).Style.Font = CurrFnt
                    DG_Report.Item(1, K).Style.ForeColor = Color.Blue
                    DG_Report.Item(2, K).Value = Rs1.Fields(2).Value
                    DG_Report.Item(3, K).Value = GetAccount(Rs1.Fields(3).Value)
                    DG_Report.Item(4, K).Value = Rs1.Fields(4).Value
                    DG_Report.Item(8, K).Value = Rs1.Fields(6).Value
                    DG_Report.Item(8, K).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    ' Column 9 starts with the AmtPaid stored on the invoice. When exactly one
                    ' receipt line exists, that line's AmtReceived overwrites it. With several
                    ' lines it keeps AmtPaid, and the lines go to child rows.
                    DG_Report.Item(9, K).Value = Rs1.Fields(7).Value
                    DG_Report.Item(9, K).Style.Alignment = DataGridViewContentAlignment.MiddleRight

                    ' A stored "Open" status is shown as Overdue or Outstanding by comparing the
                    ' due date with today. For example, an Open invoice due yesterday shows
                    ' Overdue. An Open invoice with no due date leaves the status cell blank, and
                    ' any other status is shown as stored.
                    If Rs1.Fields(5).Value = "Open" Then
                        If Rs1.Fields(4).Value IsNot DBNull.Value Then
                            If Convert.ToDateTime(Rs1.Fields(4).Value) < Today Then
                                DG_Report.Item(5, K).Value = "Overdue"
                            Else
                                DG_Report.Item(5, K).Value = "Outstanding"
                            End If
                        End If
                    Else
                        DG_Report.Item(5, K).Value = Rs1.Fields(5).Value
                    End If

                    ' Receipt lines applied to this invoice, matched through Inv_Trans_ID.
                    ' Ordering by Line_Index keeps the child rows in the order the lines were
                    ' entered.
                    Sql1 = "select RC_Details.Trans_ID, RC_Details.Trans_Date, RC_Details.AmtReceived from RC_Details where RC_Details.Inv_Trans_ID='" & Rs1.Fields(1).Value & "' order by RC_Details.Line_Index"
                    Conn2.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                    FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
                    Conn2.Open()
                    Rs2.Open(Sql1, Conn2, 3, 3)
                    If Rs2.RecordCount > 0 Then
                        Rs2.MoveFirst()
                        If Rs2.RecordCount = 1 Then
                            DG_Report.Item(6, K).Value = Rs2.Fields("Trans_ID").Value
                            DG_Report.Item(6, K).Style.Font = CurrFnt
                            DG_Report.Item(6, K).Style.ForeColor = Color.Blue
                            DG_Report.Item(7, K).Value = Rs2.Fields("Trans_Date").Value
                            DG_Report.Item(9, K).Value = Rs2.Fields("AmtReceived").Value
                            DG_Report.Item(9, K).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        Else
                            ' Each receipt line gets a GhostWhite child row with its amount in
                            ' column 9. Unlike the receipt branch, the parent's column 9 is not
                            ' summed from these lines.
                            For Y = 0 To Rs2.RecordCount - 1
                                DG_Report.Rows.Add()
                                ChildRow = DG_Report.RowCount - 1
                                DG_Report.Item(6, ChildRow).Value = Rs2.Fields("Trans_ID").Value
                                DG_Report.Item(6, ChildRow).Style.Font = CurrFnt
                                DG_Report.Item(6, ChildRow).Style.ForeColor = Color.Blue
                                DG_Report.Item(7, ChildRow).Value = Rs2.Fields("Trans_Date").Value
                                DG_Report.Item(9, ChildRow).Value = Rs2.Fields("AmtReceived").Value
                                DG_Report.Item(9, ChildRow).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                                For Z = 0 To DG_Report.ColumnCount - 1
                                    DG_Report.Item(Z, ChildRow).Style.BackColor = Color.GhostWhite
                                Next
                                Rs2.MoveNext()
                            Next
                        End If
                    End If
                    Rs2.Close()
                    Conn2.Close()
                    Rs1.MoveNext()
                    For S = 0 To DG_Report.ColumnCount - 1
                    Next
                Next
                '*****************************Calculating the é sum for amount received and total sales order amount**************************
                DG_Report.Rows.Add()
                DG_Report.Item(0, DG_Report.RowCount - 1).Value = "Total"
                ' For each invoice row, column 10 becomes Total minus received, and the running
                ' totals grow. Example: invoices of 500 with 200 received and 300 with 300
                ' received give row balances 300 and 0. The totals are then 800 and 500, and
                ' Balance is 300.
                For I = 0 To DG_Report.RowCount - 2
                    If DG_Report.Item(1, I).Value <> "" Then
                        OverAllTotal += DG_Report.Item(8, I).Value
                        AmtReceived += DG_Report.Item(9, I).Value
                        DG_Report.Item(10, I).Value = DG_Report.Item(8, I).Value - DG_Report.Item(9, I).Value
                        DG_Report.Item(10, I).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        ' Balance is recomputed on every parent row, so after the loop it equals
                        ' OverAllTotal - AmtReceived.
                        Balance = OverAllTotal - AmtReceived
                    End If
                Next
                ' The three sums go into the Total row under the same columns as the per-invoice
                ' figures they came from.
                DG_Report.Item(8, DG_Report.RowCount - 1).Value = OverAllTotal
                DG_Report.Item(8, DG_Report.RowCount - 1).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                DG_Report.Item(9, DG_Report.RowCount - 1).Value = AmtReceived
                DG_Report.Item(9, DG_Report.RowCount - 1).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                DG_Report.Item(10, DG_Report.RowCount - 1).Value = Balance
                DG_Report.Item(10, DG_Report.RowCount - 1).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                For I = 0 To DG_Report.ColumnCount - 1
                    DG_Report.Item(I, DG_Report.RowCount - 1).Style.BackColor = Color.CornflowerBlue
                    DG_Report.Item(I, DG_Report.RowCount - 1).Style.ForeColor = Color.White
                Next
                DG_Report.ClearSelection()
            Else
                Exit Sub
            End If

        ElseIf Type_Cbx.Text = "Receipts" Then
            'Sort by
            Select Case Sort_Btm.Text
                Case "Trans Date"
                    OrderStr = "Trans_Date"
                Case "Trans ID"
                    OrderStr = "Trans_ID"
                Case "Customer ID"
                    OrderStr = "CustomerAcc_ID"
                Case "Due Date"
                    OrderStr = "Due_Date"
                Case "SO/SI/RC Date"
                    ' Receipts sort by RC_Date for the document-date option. The other sort
                    ' choices use the same column names as the order and invoice branches.
                    OrderStr = "RC_Date"
            End Select
            OrderStr = OrderStr & " " & Sort_Btm.ToolTipText

            'Filtering by date
            If TransDate_Rbn.Checked = True Then
                ConditionStr = " Where RC.Trans_Date >= #" & FromDate_Dtp.Value.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# and RC.Trans_Date <= #" & ToDate_Dtp.Value.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# "
            End If

            If DueDate_Rbn.Checked = True Then
                ConditionStr = " Where RC.Due_Date >= #" & FromDate_Dtp.Value.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# and RC.Due_Date <= #" & ToDate_Dtp.Value.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# "
            End If

            If NoDate_Rbn.Checked = True Then
                ConditionStr = " Where 1=1 "
            End If

            If Customer_Cbx.Text <> "" Then
                ' Same exact-ID customer match as for invoices. Status below is compared as
                ' stored, because receipts have no derived Outstanding or Overdue statuses.
                ConditionStr = ConditionStr & " and RC.CustomerAcc_ID = '" & GetAcc_ID(Customer_Cbx.Text) & "'"
            End If
            If Status_Cbx.Text <> "" Then
                ConditionStr = ConditionStr & " and RC.Status = '" & ReplaceApost(Status_Cbx.Text) & "'"
            End If
            'Filtering by FilterCriteria
            If Filt = True And TField = "CustomerAcc_ID" Then
                ConditionStr = ConditionStr & CustomerCondition("RC", Condition)
            ElseIf Filt = True Then
                Select Case WCOperator_Cbx.Text
                    Case "Contains"
                        ConditionStr = ConditionStr & " and RC." & TField & " like '%" & ReplaceApost(WCCriteria_Txt.Text) & "%'"
                    Case "Doesn't contain"
                        ConditionStr = ConditionStr & " and RC." & TField & " not like '%" & ReplaceApost(WCCriteria_Txt.Text) & "%'"
                    Case Else
                        ' For receipts the numeric field is Amount, because the "Total" label
                        ' mapped to Amount earlier. The other filters use the same rules as the
                        ' other branches.
                        If TField = "Amount" Or TField = "Trans_No" Then
                            ConditionStr = ConditionStr & " and RC." & TField & " " & Condition & " " & Val(WCCriteria_Txt.Text).ToString(Globalization.CultureInfo.InvariantCulture) & ""
                        Else
                            ConditionStr = ConditionStr & " and RC." & TField & " " & Condition & " '" & ReplaceApost(WCCriteria_Txt.Text) & "'"
                        End If
                End Select
            End If

            K = 0
            OverAllTotal = 0
            AmtReceived = 0
            Balance = 0
            ' Field indices read below: 0 RC_Date, 1 Trans_ID, 2 RC_No, 3 customer ID, 4
            ' ReceiptType, 5 Status, 6 Amount (grid column 6). Columns 7 to 10 hold the invoice
            ' applied to, and column 11 the unapplied amount.
            Sql = "select RC.RC_Date,  RC.Trans_ID, RC.RC_No, RC.CustomerAcc_ID,  RC.ReceiptType, RC.Status, RC.Amount from RC" & ConditionStr & " order by RC." & OrderStr
            Conn1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
            FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
            Conn1.Open()
            Rs1.Open(Sql, Conn1, 3, 3)
            If Rs1.RecordCount > 0 Then
                Rs1.MoveFirst()
                For I = 0 To Rs1.RecordCount - 1
                    DG_Report.Rows.Add()
                    K = DG_Report.RowCount - 1
                    DG_Report.Item(0, K).Value = Rs1.Fields(0).Value
                    DG_Report.Item(1, K).Value = Rs1.Fields(1).Value
                    DG_Report.Item(1, K).Style.Font = CurrFnt
                    DG_Report.Item(1, K).Style.ForeColor = Color.Blue
                    DG_Report.Item(2, K).Value = Rs1.Fields(2).Value
                    DG_Report.Item(3, K).Value = GetAccount(Rs1.Fields(3).Value)
                    DG_Report.Item(4, K).Value = Rs1.Fields(4).Value
                    DG_Report.Item(5, K).Value = Rs1.Fields(5).Value
                    DG_Report.Item(6, K).Value = Rs1.Fields(6).Value
                    DG_Report.Item(6, K).Style.Alignment = DataGridViewContentAlignment.MiddleRight

                    ' Lines of this receipt with the invoice each one pays. The LEFT OUTER JOIN
                    ' keeps a line even when no SI row matches its Inv_Trans_ID; SI_No and SI_Date
                    ' are then empty.
                    Sql1 = "select RC_Details.Inv_Trans_ID, SI.SI_No, SI.SI_Date, RC_Details.AmtReceived from RC_Details LEFT OUTER JOIN SI ON RC_Details.Inv_Trans_ID = SI.Trans_ID where RC_Details.Trans_ID ='" & Rs1.Fields(1).Value & "' order by RC_Details.Line_Index"
                    Conn2.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                    FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
                    Conn2.Open()
                    Rs2.Open(Sql1, Conn2, 3, 3)
                    If Rs2.RecordCount > 0 Then
                        Rs2.MoveFirst()
                        ' A single line is shown on the receipt's own row: the invoice ID in 7,
                        ' SI_No in 8, SI_Date in 9 and the applied amount in 10.
                        If Rs2.RecordCount = 1 Then
                            DG_Report.Item(7, K).Value = Rs2.Fields(0).Value
                            DG_Report.Item(7, K).Style.Font = CurrFnt
                            DG_Report.Item(7, K).Style.ForeColor = Color.Blue
                            DG_Report.Item(8, K).Value = Rs2.Fields(1).Value
                            DG_Report.Item(9, K).Value = Rs2.Fields(2).Value
                            DG_Report.Item(10, K).Value = Rs2.Fields(3).Value
                            DG_Report.Item(10, K).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        Else
                            ' Each line gets its own child row. Column 10 of the parent row starts
                            ' empty and accumulates the lines, so lines of 70 and 30 leave 100 on
                            ' the parent row.
                            For Y = 0 To Rs2.RecordCount - 1
                                DG_Report.Rows.Add()
                                ChildRow = DG_Report.RowCount - 1
                                DG_Report.Item(7, ChildRow).Value = Rs2.Fields(0).Value
                                DG_Report.Item(7, ChildRow).Style.Font = CurrFnt
                                DG_Report.Item(7, ChildRow).Style.ForeColor = Color.Blue
                                DG_Report.Item(8, ChildRow).Value = Rs2.Fields(1).Value
                                DG_Report.Item(9, ChildRow).Value = Rs2.Fields(2).Value
                                DG_Report.Item(10, ChildRow).Value = Rs2.Fields(3).Value
                                DG_Report.Item(10, ChildRow).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                                ' The receipt's own row carries the sum applied over all its lines.
                                DG_Report.Item(10, K).Value += Rs2.Fields(3).Value
                                DG_Report.Item(10, K).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                                For Z = 0 To DG_Report.ColumnCount - 1
                                    DG_Report.Item(Z, ChildRow).Style.BackColor = Color.GhostWhite
                                Next
                                Rs2.MoveNext()
                            Next
                        End If
                    End If
                    Rs2.Close()
                    Conn2.Close()
                    Rs1.MoveNext()
                Next
                '*****************************Calculating the é sum for amount received and total sales order amount**************************
                DG_Report.Rows.Add()
                DG_Report.Item(0, DG_Report.RowCount - 1).Value = "Total"
                ' The same pass for receipts: column 6 is the receipt amount and column 10 the
                ' amount applied on the parent row. With several detail lines the parent's column
                ' 10 holds their sum and the child rows are skipped, so no amount is counted twice.
                For I = 0 To DG_Report.RowCount - 2
                    If DG_Report.Item(1, I).Value <> "" Then
                        OverAllTotal += DG_Report.Item(6, I).Value
                        AmtReceived += DG_Report.Item(10, I).Value
                        ' Column 11 is the receipt amount less what was applied. Example: a
                        ' receipt of 150 with lines totalling 100 shows 50. The Total row then
                        ' carries the sums of both columns and their difference.
                        DG_Report.Item(11, I).Value = DG_Report.Item(6, I).Value - DG_Report.Item(10, I).Value
                        DG_Report.Item(11, I).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        Balance = OverAllTotal - AmtReceived
                    End If
                Next
                DG_Report.Item(6, DG_Report.RowCount - 1).Value = OverAllTotal
                DG_Report.Item(6, DG_Report.RowCount - 1).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                DG_Report.Item(10, DG_Report.RowCount - 1).Value = AmtReceived
                DG_Report.Item(10, DG_Report.RowCount - 1).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                DG_Report.Item(11, DG_Report.RowCount - 1).Value = Balance
                DG_Report.Item(11, DG_Report.RowCount - 1).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                For I = 0 To DG_Report.ColumnCount - 1
                    DG_Report.Item(I, DG_Report.RowCount - 1).Style.BackColor = Color.CornflowerBlue
                    DG_Report.Item(I, DG_Report.RowCount - 1).Style.ForeColor = Color.White
                Next
                ' Leaves the finished receipt report with no highlighted cell, as the other two
                ' branches do.
                DG_Report.ClearSelection()
            Else
                ' No matching receipts leaves the grid empty with no Total row.
                Exit Sub
            End If
        End If
        ' Ends the normal path here so that execution does not fall into the error handler below.
        Exit Sub
Err_:
        ' After DBCheckCommunicated runs, DBConnected decides the outcome. When it is False the
        ' form is disposed and a garbage collection is forced. Otherwise a general message is
        ' shown, and the grid keeps whatever rows were added before the failure.
        DBCheckCommunicated()
        If DBConnected = False Then
            Me.Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)
        End If
    End Sub

    ''' <summary>
    ''' The wildcard filter's clause on the customer of the orders, invoices or receipts table named
    ''' Table. Contains and Doesn't contain match the customer by account name through COA rather
    ''' than by ID. The remaining operators compare the stored account ID, by the SQL operator
    ''' Condition, with the ID that GetAcc_ID returns for the typed text.
    ''' </summary>
    Private Function CustomerCondition(ByVal Table As String, ByVal Condition As String) As String
        Select Case WCOperator_Cbx.Text
            Case "Contains"
                ' Example: criteria "north" with Table "SI" gives " and SI.CustomerAcc_ID in
                ' (Select Acc_ID from COA where COA.Account like '%north%')".
                Return " and " & Table & ".CustomerAcc_ID in (Select Acc_ID from COA where COA.Account like '%" & ReplaceApost(WCCriteria_Txt.Text) & "%')"
            Case "Doesn't contain"
                Return " and " & Table & ".CustomerAcc_ID not in (Select Acc_ID from COA where COA.Account like '%" & ReplaceApost(WCCriteria_Txt.Text) & "%')"
            Case Else
                ' Condition comes from Run's operator mapping, so "Is" and "=" give "=", while
                ' "Not =" and "Is not" give "<>". The ID from GetAcc_ID is placed inside quotes as
                ' a text literal.
                Return " and " & Table & ".CustomerAcc_ID " & Condition & " '" & GetAcc_ID(WCCriteria_Txt.Text) & "'"
        End Select
    End Function
End Class
