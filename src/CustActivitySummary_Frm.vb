' Builds a customer activity report in a grid, with one row per customer account read from the COA
' table, giving order, invoice and receipt totals, counts and latest dates within a chosen period.
' Load sizes the panels, reads settings and fills the fiscal-year, period and customer combos
' before setting FormLoaded. Every change handler runs the report only once FormLoaded and
' AutoRefresh are both true, and the Run button runs it whenever FormLoaded is set. The two
' dictionaries link combo positions to Acc_ID values for Run's filter. Printing, Excel export and
' clipboard copy all work from the grid as Run last filled it.
Imports System.Windows.Forms.DataVisualization.Charting
Imports Microsoft.Office.Interop


Public Class CustActivitySummary_Frm
    ''' <summary>
    ''' Becomes True only at the end of Load. Filling the combos during Load raises their change
    ''' events, and the handlers test this flag so the report is not built half-initialised.
    ''' </summary>
    Public FormLoaded As Boolean = False
    ''' <summary>
    ''' Local switch, seeded from Settings.AutoRefresh at load. Several handlers clear it for a
    ''' moment so that changing one combo from code does not start a run.
    ''' </summary>
    Public AutoRefresh As Boolean
    Public Enable3D As Boolean
    ''' <summary>
    ''' Format strings built in Run from Settings.Decimals: for example, 2 decimals gives "n2", or
    ''' "c2" in CurrFormat when ShowAsCurr is set.
    ''' </summary>
    Public NumFormat As String
    Public CurrFormat As String
    Public Decimals As Integer
    Public ShowAsCurr As Boolean
    Public FiscalYear As String
    Public ToPeriod As Date
    Public FromPeriod As Date
    Public PercColIndex As Integer
    Public TotalColIndex As Integer
    Public TotalRowIndex As Integer
    Public LastMonthCol As Integer
    Public TopCount As Integer = 0
    ''' <summary>
    ''' The key is the combo index. Item 0 of each combo is a blank entry, so the first account read
    ''' is stored under key 1 and lines up with its SelectedIndex.
    ''' </summary>
    Public CustGroupDic As Dictionary(Of Integer, String) = New Dictionary(Of Integer, String)
    Public CustomerDic As Dictionary(Of Integer, String) = New Dictionary(Of Integer, String)
    Public Acc_IDDic As Dictionary(Of Integer, String) = New Dictionary(Of Integer, String)
    Public Chart1 As New DataVisualization.Charting.Chart

    ''' <summary>
    ''' Shows this form's title on the main window and enables its navigation buttons. Any exception
    ''' is caught and ignored.
    ''' </summary>
    Private Sub CustActivitySummary_Frm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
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

    ''' <summary>
    ''' Turns off the main window's save and copy menu items and clears the title when this form
    ''' closes.
    ''' </summary>
    Private Sub CustActivitySummary_Frm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Main_Frm.Save_Tsm.Enabled = False
            Main_Frm.Copy_Tsm.Enabled = False
            Main_Frm.FormTxt.Text = ""
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' On Error Resume Next lets a failing step be skipped so the later setup still runs.
    ''' </summary>
    Private Sub CustActivitySummary_Frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next

        Me.Dock = System.Windows.Forms.DockStyle.Fill
        Main_Frm.FormTxt.Text = Me.Text
        Main_Frm.CloseAllToolStripMenuItem.Enabled = True

        Main_Pnl.Width = Me.Width
        Main_Pnl.Height = Me.Height
        ' The grid panel keeps a 40-pixel margin on both axes and gives up a further 75 pixels of
        ' height.
        Grid_Pnl.Width = Main_Pnl.Width - 40
        Grid_Pnl.Height = Main_Pnl.Height - 40 - 75


        ' The grid starts 3 pixels smaller than its panel. Grid_Pnl_SizeChanged later makes it
        ' match the panel exactly.
        DG_Report.Width = Grid_Pnl.Width - 3
        DG_Report.Height = Grid_Pnl.Height - 3

        ' GetSettings has to run first so that Settings.AutoRefresh holds current values when it
        ' is read below.
        GetSettings()
        AutoRefresh = Settings.AutoRefresh
        If AutoRefresh = True Then
            AutoRefresh_Btm.Checked = True
            AutoRefresh_Btm.ToolTipText = "Turn Automatic Refresh Off"
        Else
            AutoRefresh_Btm.Checked = False
            AutoRefresh_Btm.ToolTipText = "Turn Automatic Refresh On"
        End If

        ' The combos are filled before FormLoaded is set, so the change events they raise cannot
        ' call Run.
        PopulateFiscalYear()
        PopulatedCustGroupList()
        PopulatedCustomerList()
        FormLoaded = True
    End Sub

    ''' <summary>
    ''' Clears and refills the fiscal-year and period combos from InitialSettings. Month names are
    ''' indexed 1 to 12. From defaults to fiscal month 1 and To to month 12, and the date pickers
    ''' default to the bounds of the current fiscal year.
    ''' </summary>
    Sub PopulateFiscalYear()
        On Error Resume Next
        Dim I As Integer
        FiscalYear_Cbx.Items.Clear()
        FromPeriod_Cbx.Items.Clear()
        ToPeriod_Cbx.Items.Clear()
        If InitialSettings.FYSet Then

            For I = 1 To 12
                FromPeriod_Cbx.Items.Add(InitialSettings.FYMthsName(I).ToString)
                ToPeriod_Cbx.Items.Add(InitialSettings.FYMthsName(I).ToString)
            Next

            FromPeriod_Cbx.Text = InitialSettings.FYMthsName(1).ToString
            ToPeriod_Cbx.Text = InitialSettings.FYMthsName(12).ToString
            FromDate_Dtp.Value = InitialSettings.FirstDayinCurrFY
            ToDate_Dtp.Value = InitialSettings.LastDayinCurrFY

            ' CurrentFY is applied on each pass, so it ends up as the combo text once the list is
            ' complete.
            For I = 0 To InitialSettings.FYs.Count - 1
                FiscalYear_Cbx.Items.Add(InitialSettings.FYs.Item(I))

                If InitialSettings.CurrentFY <> "" Then
                    FiscalYear_Cbx.Text = InitialSettings.CurrentFY
                    FiscalYear = FiscalYear_Cbx.Text
                End If
            Next

            ' This applies only when CurrentFY is empty. It then selects the last fiscal year in
            ' the list. With an empty list the index is -1, which means no selection.
            If FiscalYear_Cbx.Text = "" Then
                FiscalYear_Cbx.SelectedIndex = InitialSettings.FYs.Count - 1
            End If
        Else
            ' Until the fiscal year is set up, the combo holds only the "...Setup..." entry and
            ' the period combos stay empty, so Run exits at its first check.
            FiscalYear_Cbx.Items.Add("...Setup...")
        End If


    End Sub

    ''' <summary>
    ''' Loads the customer group accounts, which are COA rows of type Group under parent 101. Their
    ''' names go into the combo and their Acc_IDs go into CustGroupDic.
    ''' </summary>
    Sub PopulatedCustGroupList()
        On Error GoTo L0
        Dim SQLStr As String
        Dim RS As New ADODB.Recordset
        Dim CN As New ADODB.Connection
        Dim I As Integer
        CustomerGroup_Cbx.Items.Clear()
        CustGroupDic.Clear()
        ' The blank first entry means "no group filter" and moves every group down by one
        ' position, which the dictionary keys match.
        CustomerGroup_Cbx.Items.Add("")
        SQLStr = "select * from COA where COA.Tag ='Customer' and COA.Type='Group' " _
            & " and COA.Parent ='101' order by COA.Acc_ID"
        CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
        CN.Open()
        ' Cursor type 3 and lock type 3 are ADO's static cursor and optimistic locking. With a
        ' static cursor RecordCount gives the real row count that the loop depends on.
        RS.Open(SQLStr, CN, 3, 3)
        If RS.RecordCount > 0 Then
            RS.MoveFirst()

            For I = 0 To RS.RecordCount - 1
                CustomerGroup_Cbx.Items.Add(RS.Fields("Account").Value)
                CustGroupDic.Add(I + 1, RS.Fields("Acc_ID").Value)
                RS.MoveNext()
            Next
        End If
        RS.Close()
        CN.Close()
        CustomerGroup_Cbx.Text = ""
        Exit Sub
' State 1 is ADO's open state. After any failure the connection is closed, the database link is
' checked, and the form disposes itself when the link is down.
L0:
        If CN.State = 1 Then CN.Close()
        DBCheckCommunicated()
        If Not DBConnected Then
            Me.Dispose()
            GC.Collect()
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the group list, but it loads every customer account of type Account into
    ''' Customer_Cbx and CustomerDic.
    ''' </summary>
    Sub PopulatedCustomerList()
        On Error GoTo L0
        Dim SQLStr As String
        Dim RS As New ADODB.Recordset
        Dim CN As New ADODB.Connection
        Dim I As Integer
        Customer_Cbx.Items.Clear()
        CustomerDic.Clear()
        Customer_Cbx.Items.Add("")
        SQLStr = "select * from COA where COA.Tag ='Customer' and COA.Type='Account' order by COA.Acc_ID"

        CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
        CN.Open()
        RS.Open(SQLStr, CN, 3, 3)
        If RS.RecordCount > 0 Then
            RS.MoveFirst()

            For I = 0 To RS.RecordCount - 1
                Customer_Cbx.Items.Add(RS.Fields("Account").Value)
                CustomerDic.Add(I + 1, RS.Fields("Acc_ID").Value)
                RS.MoveNext()
            Next
        End If
        RS.Close()
        CN.Close()
        Customer_Cbx.Text = ""
        Exit Sub
L0:
        If CN.State = 1 Then CN.Close()
        DBCheckCommunicated()
        If Not DBConnected Then
            Me.Dispose()
            GC.Collect()
        End If
    End Sub

    Private Sub FiscalYear_Cbx_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        If FiscalYear_Cbx.Text <> "" Then
            FiscalYear = FiscalYear_Cbx.Text
        End If

        If (Settings.AutoRefresh = True And FiscalYear_Cbx.Text <> "") Then

            If AutoRefresh = True And FormLoaded = True Then
                Run()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from scratch on every call. It creates twelve fixed columns, and their
    ''' positions (0 to 11) are relied on by the formats below, by the cell writes and by
    ''' DG_Report_SortCompare. It then adds a row for each selected account and runs five aggregate
    ''' queries per account on CN2, reusing RS2 for each one.
    ''' </summary>
    Public Sub Run()
        On Error GoTo L0

        Dim SQLStr As String
        Dim RS1 As New ADODB.Recordset
        Dim RS2 As New ADODB.Recordset
        Dim CN1 As New ADODB.Connection
        Dim CN2 As New ADODB.Connection
        Dim AccStr As String
        Dim I As Integer
        Dim FY As String
        Dim FromDate, ToDate As Date

        ' Returns without touching the grid if any of the three combos is blank, even when date
        ' mode is chosen.
        If FromPeriod_Cbx.Text = "" Or ToPeriod_Cbx.Text = "" Or FiscalYear_Cbx.Text = "" Then Exit Sub
        DG_Report.Rows.Clear()
        DG_Report.Columns.Clear()
        DG_Report.Columns.Add("Customer", "Customer")
        DG_Report.Columns.Add("Customer_Group", "Customer Group")
        DG_Report.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DG_Report.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DG_Report.Columns(0).Width = 200
        DG_Report.Columns.Add("Orders_Total", "Orders Total")
        DG_Report.Columns.Add("Orders_Count", "Orders Count")
        DG_Report.Columns.Add("Last_Order_Date", "Last Order Date")
        DG_Report.Columns.Add("Invoices_Total", "Invoices Total")
        DG_Report.Columns.Add("Invoices_Count", "Invoices Count")
        DG_Report.Columns.Add("Last_Invoice_Date", "Last Invoice Date")
        DG_Report.Columns.Add("Last_Invoice_Amount", "Last Invoice Amount")
        DG_Report.Columns.Add("Receipts_Total", "Receipts Total")
        DG_Report.Columns.Add("Last_Receipt_Date", "Last Receipt Date")
        DG_Report.Columns.Add("Last_Receipt_Amount", "Last Receipt Amount")

        GetSettings()
        Decimals = Settings.Decimals
        ShowAsCurr = Settings.ShowAsCurr
        NumFormat = "n" & Decimals
        If ShowAsCurr Then
            CurrFormat = "c" & Decimals
        Else
            CurrFormat = "n" & Decimals
        End If

        ' Amount columns use CurrFormat, count columns use "n0" (whole numbers with group
        ' separators) and date columns use "d" (short date).
        DG_Report.Columns(2).DefaultCellStyle.Format = CurrFormat
        DG_Report.Columns(3).DefaultCellStyle.Format = "n0"
        DG_Report.Columns(4).DefaultCellStyle.Format = "d"
        DG_Report.Columns(5).DefaultCellStyle.Format = CurrFormat
        DG_Report.Columns(6).DefaultCellStyle.Format = "n0"
        DG_Report.Columns(7).DefaultCellStyle.Format = "d"
        DG_Report.Columns(8).DefaultCellStyle.Format = CurrFormat
        DG_Report.Columns(9).DefaultCellStyle.Format = CurrFormat
        DG_Report.Columns(10).DefaultCellStyle.Format = "d"
        DG_Report.Columns(11).DefaultCellStyle.Format = CurrFormat
        DG_Report.ClearSelection()


        DG_Report.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

        DG_Report.Columns(0).Width = 200
        Dim Str1 As String
        If Period_Rbn.Checked Then
            ' FY is passed to DateSerial as the year, so the combo text has to convert to a
            ' number. Text that does not convert raises an error and goes to L0.
            FY = FiscalYear_Cbx.Text
            ' Combo index 0 is fiscal month 1. Both ends count months on from fiscal month 1 in
            ' the fiscal-year text's calendar year; DateSerial carries months past 12 into the
            ' next year.
            FromDate = DateSerial(FY, InitialSettings.FYMthsNo(1) + FromPeriod_Cbx.SelectedIndex, 1)
            ' Day 0 of the next month is the last day of this one. Example: with fiscal month 1 in
            ' April, To index 11 gives DateSerial(FY, 16, 0), which rolls over to 31 March of the
            ' next year.
            ToDate = DateSerial(FY, InitialSettings.FYMthsNo(1) + ToPeriod_Cbx.SelectedIndex + 1, 0)
        Else
            ' Date mode takes the pickers as they are. Any time of day they hold is dropped when
            ' the dates are formatted into the queries.
            FromDate = FromDate_Dtp.Value
            ToDate = ToDate_Dtp.Value
        End If

        CN2.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
        CN2.Open()
        ' Chooses which accounts get rows. With no filter, every customer account is listed. With
        ' a group, the accounts whose parent is that group are listed. With a customer, only that
        ' account is listed, and this check comes second, so it wins if both were set.
        If CustomerGroup_Cbx.Text = "" And Customer_Cbx.Text = "" Then
            SQLStr = "select * from COA where COA.Tag ='Customer' and COA.Type='Account' Order by COA.ACC_ID "
        Else
            If CustomerGroup_Cbx.Text <> "" Then
                ' The lookup relies on the +1 key offset. Text typed into the combo that matches
                ' no item leaves SelectedIndex at -1, and the lookup then throws and goes to L0.
                SQLStr = "select * from COA where COA.parent ='" &
                SqlText(CustGroupDic.Item(CustomerGroup_Cbx.SelectedIndex)) & "' Order by COA.ACC_ID"
            End If
            If Customer_Cbx.Text <> "" Then
                SQLStr = "select * from COA where COA.Acc_ID ='" & SqlText(CustomerDic.Item(Customer_Cbx.SelectedIndex)) & "'"
            End If
        End If


        CN1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
        CN1.Open()
        ' RecordCount is valid here only because of the static cursor (type 3).
        RS1.Open(SQLStr, CN1, 3, 3)

        If RS1.RecordCount > 0 Then
            RS1.MoveFirst()

            For I = 0 To RS1.RecordCount - 1
                AccStr = RS1.Fields("Account").Value
                DG_Report.Rows.Add()
                DG_Report.Item(0, I).Value = RS1.Fields("Account").Value
                DG_Report.Item(1, I).Value = RS1.Fields("ParentName").Value
                ' Dates are written as invariant yyyy/MM/dd between # signs so Jet reads them the
                ' same way under any locale. Between includes both end dates. instr(...) = 1 is a
                ' prefix match, so ID 1011 also matches a CustomerAcc_ID that starts with 10110.
                Str1 = "select Sum(Total), count(*), max(Trans_Date) from SO where SO.Trans_Date Between #" & FromDate.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# and #" & ToDate.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) _
                    & "# and instr(SO.CustomerAcc_ID, '" & SqlText(RS1.Fields("Acc_ID").Value) & "') = 1"
                RS2.Open(Str1, CN2, 3, 3)
                ' An aggregate query with no GROUP BY always returns one row. Sum is Null when
                ' nothing matches, so the Null test detects an empty period, and the total and
                ' count are then set to zero with the date left blank.
                If Not IsDBNull(RS2.Fields(0).Value) Then
                    RS2.MoveFirst()
                    DG_Report.Item(2, I).Value = RS2.Fields(0).Value
                    DG_Report.Item(3, I).Value = RS2.Fields(1).Value
                    DG_Report.Item(4, I).Value = RS2.Fields(2).Value
                Else
                    DG_Report.Item(2, I).Value = 0
                    DG_Report.Item(3, I).Value = 0
                End If
                RS2.Close()

                Str1 = "select Sum(Total), count(*), max(Trans_Date) from SI where SI.Trans_Date Between #" & FromDate.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# and #" & ToDate.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) _
                   & "# and instr(SI.CustomerAcc_ID, '" & SqlText(RS1.Fields("Acc_ID").Value) & "') = 1"
                RS2.Open(Str1, CN2, 3, 3)
                If Not IsDBNull(RS2.Fields(0).Value) Then
                    RS2.MoveFirst()
                    DG_Report.Item(5, I).Value = RS2.Fields(0).Value
                    DG_Report.Item(6, I).Value = RS2.Fields(1).Value
                    DG_Report.Item(7, I).Value = RS2.Fields(2).Value
                Else
                    DG_Report.Item(5, I).Value = 0
                    DG_Report.Item(6, I).Value = 0
                End If

                RS2.Close()

                ' The inner query finds this customer's latest invoice date in the period. The
                ' outer query then takes the largest invoice total on that date. For example, two
                ' invoices of 100 and 250 on the same last day report 250.
                Str1 = "select max(SI.Total) from SI where SI.Trans_Date = (select max(B.Trans_Date) from SI B where B.Trans_Date Between #" & FromDate.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# and #" & ToDate.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) _
                   & "# and instr(B.CustomerAcc_ID, '" & SqlText(RS1.Fields("Acc_ID").Value) & "') = 1)" _
                   & " and instr(SI.CustomerAcc_ID, '" & SqlText(RS1.Fields("Acc_ID").Value) & "') = 1"
                RS2.Open(Str1, CN2, 3, 3)
                If Not IsDBNull(RS2.Fields(0).Value) Then
                    RS2.MoveFirst()
                    DG_Report.Item(8, I).Value = RS2.Fields(0).Value
                Else
                    DG_Report.Item(8, I).Value = 0
                End If
                RS2.Close()

                ' Receipts have no count column, so this query returns only the sum and the latest
                ' date, which go into columns 9 and 10.
                Str1 = "select Sum(Amount), max(Trans_Date) from RC where RC.Trans_Date Between #" & FromDate.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# and #" & ToDate.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) _
                  & "# and instr(RC.CustomerAcc_ID, '" & SqlText(RS1.Fields("Acc_ID").Value) & "') = 1"

                RS2.Open(Str1, CN2, 3, 3)
                If Not IsDBNull(RS2.Fields(0).Value) Then
                    RS2.MoveFirst()
                    DG_Report.Item(9, I).Value = RS2.Fields(0).Value
                    DG_Report.Item(10, I).Value = RS2.Fields(1).Value
                Else
                    DG_Report.Item(9, I).Value = 0
                End If
                RS2.Close()

                ' Uses the same latest-date pattern as the invoices: the largest receipt amount on
                ' the customer's last receipt date in the period.
                Str1 = "select max(RC.Amount) from RC where RC.Trans_Date = (select max(B.Trans_Date) from RC B where B.Trans_Date Between #" & FromDate.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# and #" & ToDate.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) _
                  & "# and instr(B.CustomerAcc_ID, '" & SqlText(RS1.Fields("Acc_ID").Value) & "') = 1)" _
                  & " and instr(RC.CustomerAcc_ID, '" & SqlText(RS1.Fields("Acc_ID").Value) & "') = 1"

                RS2.Open(Str1, CN2, 3, 3)
                If Not IsDBNull(RS2.Fields(0).Value) Then
                    RS2.MoveFirst()
                    DG_Report.Item(11, I).Value = RS2.Fields(0).Value
                Else
                    DG_Report.Item(11, I).Value = 0
                End If
                RS2.Close()

                RS1.MoveNext()
            Next
        End If

        RS1.Close()
        CN1.Close()
        CN2.Close()
        DG_Report.ClearSelection()
        Exit Sub
' Closes the recordsets and connections that are still open (State 1), checks the database, and
' disposes the form if the link is down. Otherwise it shows a generic message and leaves the grid
' partly filled.
L0:
        If RS2.State = 1 Then RS2.Close()
        If RS1.State = 1 Then RS1.Close()
        If CN2.State = 1 Then CN2.Close()
        If CN1.State = 1 Then CN1.Close()
        DBCheckCommunicated()
        If Not DBConnected Then
            Me.Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)
        End If
    End Sub

    ''' <summary>
    ''' Makes a value safe to place inside a single-quoted SQL literal by doubling each quote, so
    ''' O'Neil becomes O''Neil. Nothing and DBNull both become "".
    ''' </summary>
    Private Function SqlText(ByVal Value As Object) As String
        If Value Is Nothing OrElse IsDBNull(Value) Then Return ""
        Return CStr(Value).Replace("'", "''")
    End Function

    Private Sub Find_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        On Error Resume Next

        AccountList_Frm.FromForm = Me.Name
        AccountList_Frm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Runs whether or not auto refresh is on. It only needs Load to have finished.
    ''' </summary>
    Private Sub Run_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Run_Btm.Click

        On Error Resume Next
        If FormLoaded = True Then Run()
    End Sub

    Private Sub FromPeriod_Cbx_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next

        If AutoRefresh = True And FormLoaded = True Then Run()

        If ToPeriod_Cbx.SelectedIndex < FromPeriod_Cbx.SelectedIndex Then
            ToPeriod_Cbx.SelectedIndex = FromPeriod_Cbx.SelectedIndex
        End If
    End Sub

    Private Sub ToPeriod_Cbx_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next

        If AutoRefresh = True And FormLoaded = True Then Run()
        If FromPeriod_Cbx.SelectedIndex > ToPeriod_Cbx.SelectedIndex Then
            FromPeriod_Cbx.SelectedIndex = ToPeriod_Cbx.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' Flips only this form's flag. Settings.AutoRefresh is left as it was.
    ''' </summary>
    Private Sub AutoRefresh_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoRefresh_Btm.Click
        On Error Resume Next
        If AutoRefresh = True Then
            AutoRefresh = False
            AutoRefresh_Btm.Checked = False
            AutoRefresh_Btm.ToolTipText = "Turn Automatic Refresh On"
        Else
            AutoRefresh = True
            AutoRefresh_Btm.Checked = True
            AutoRefresh_Btm.ToolTipText = "Turn Automatic Refresh Off"
        End If
    End Sub

    Private Sub ShowMonths_Chx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then Run()
    End Sub

    Private Sub FiscalYear_Cbx_SelectedIndexChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next

        If FiscalYear_Cbx.Text <> "" Then
            If FiscalYear_Cbx.Text = "...Setup..." Then
                Main_Frm.Control_Btm.PerformClick()
                Control_Frm.Focus()
                Control_Frm.Activate()
                Control_Frm.InitialSetup_Btm.PerformClick()
                Control_Frm.FiscalYear_Btm.PerformClick()
                Control_Frm.FYSettings_Btm.PerformClick()
                FiscalYear_Cbx.SelectedIndex = 0
            Else
                FiscalYear = FiscalYear_Cbx.Text
            End If
        End If
        If (Settings.AutoRefresh = True And FormLoaded = True) Then
            Run()
        End If

    End Sub

    ''' <summary>
    ''' Copies the grid and period labels into the shared printing variables before the page setup
    ''' dialog opens. In period mode the labels read as the month name, a hyphen and the fiscal
    ''' year.
    ''' </summary>
    Private Sub PageSetup_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSetup_Btm.Click

        On Error Resume Next
        GridToPrint = DG_Report
        IsChart = False
        DocType = "Analysis"
        ReportName = UCase(Me.Text)
        If Period_Rbn.Checked Then
            Printing.FromPeriod = FromPeriod_Cbx.Text & "-" & FiscalYear_Cbx.Text
            Printing.ToPeriod = ToPeriod_Cbx.Text & "-" & FiscalYear_Cbx.Text
        Else
            Printing.FromPeriod = CStr(FromDate_Dtp.Value.Date)
            Printing.ToPeriod = CStr(ToDate_Dtp.Value.Date)
        End If
        PageSetup_Frm.ShowDialog()
    End Sub

    Private Sub PrintPreview_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreview_Btm.Click
        On Error Resume Next

        GridToPrint = DG_Report
        IsChart = False
        DocType = "Analysis"
        ReportName = UCase(Me.Text)
        If Period_Rbn.Checked Then
            Printing.FromPeriod = FromPeriod_Cbx.Text & "-" & FiscalYear_Cbx.Text
            Printing.ToPeriod = ToPeriod_Cbx.Text & "-" & FiscalYear_Cbx.Text
        Else
            Printing.FromPeriod = CStr(FromDate_Dtp.Value.Date)
            Printing.ToPeriod = CStr(ToDate_Dtp.Value.Date)
        End If

        PageSetup_Frm.ShowDialog()

    End Sub

    Private Sub CustomerGroup_Cbx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomerGroup_Cbx.Click

    End Sub

    ''' <summary>
    ''' Like page setup, but it also passes the group combo text as AccName and opens the print
    ''' dialog directly.
    ''' </summary>
    Private Sub Print_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Print_Btm.Click

        On Error Resume Next

        GridToPrint = DG_Report

        DocType = "Analysis"
        ReportName = UCase(Me.Text)
        AccName = CustomerGroup_Cbx.Text
        If Period_Rbn.Checked Then
            Printing.FromPeriod = FromPeriod_Cbx.Text & "-" & FiscalYear_Cbx.Text
            Printing.ToPeriod = ToPeriod_Cbx.Text & "-" & FiscalYear_Cbx.Text
        Else
            Printing.FromPeriod = CStr(FromDate_Dtp.Value.Date)
            Printing.ToPeriod = CStr(ToDate_Dtp.Value.Date)
        End If

        Printing.InitiatePrintDialog()

    End Sub

    ''' <summary>
    ''' Only runs the report. The FiscalYear field is not updated here, because Run reads the combo
    ''' text directly.
    ''' </summary>
    Private Sub FiscalYear_Cbx_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FiscalYear_Cbx.SelectedIndexChanged
        If AutoRefresh = True And FormLoaded = True Then Run()
    End Sub

    ''' <summary>
    ''' Keeps From no later than To by selecting To's month in the From combo and showing a status
    ''' message. That change raises From's own change handler, so with auto refresh on, the report
    ''' can be built there and again here.
    ''' </summary>
    Private Sub ToPeriod_Cbx_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToPeriod_Cbx.SelectedIndexChanged
        On Error Resume Next
        If FromPeriod_Cbx.SelectedIndex > ToPeriod_Cbx.SelectedIndex Then
            FromPeriod_Cbx.Text = ToPeriod_Cbx.Text
            Main_Frm.Status_Lbl.Text = "Invalid Date Selection!"
            Main_Frm.InfoTimer.Enabled = True
        End If
        If AutoRefresh = True And FormLoaded = True Then Run()
    End Sub

    Private Sub ExportToExcel_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToExcel_Btm.Click
        On Error GoTo L0
        Dim CurrentCol, CurrentRow As Integer
        ExcelApplication.Visible = True
        ExcelWorkbook = ExcelApplication.Workbooks.Add()
        Dim ExcelSheet As Excel.Worksheet = ExcelWorkbook.ActiveSheet
        Dim I, J As Integer
        CurrentCol = 0
        I = 0
        For J = 0 To DG_Report.Columns.Count - 1
            If DG_Report.Columns(I).Visible = True Then
                CurrentCol = CurrentCol + 1
                ExcelSheet.Cells(1, CurrentCol).Value = DG_Report.Columns.Item(I).HeaderText
                ExcelSheet.Cells(1, CurrentCol).font.bold = True
            End If
            I = I + 1
        Next
        ExcelSheet.Rows(2).select()
        CurrentCol = 0
        For CurrentRow = 0 To DG_Report.Rows.Count - 1
            I = 0
            CurrentCol = 0
            For J = 0 To DG_Report.Columns.Count - 1
                If DG_Report.Columns(I).Visible = True Then
                    CurrentCol = CurrentCol + 1
                    If DG_Report.Item(I, CurrentRow).Value Is Nothing Then
                        ExcelSheet.Cells(CurrentRow + 2, CurrentCol).value = ""
                    Else
                        ' FormattedValue is written as text, so Excel shows the grid's number,
                        ' currency and date formatting rather than the raw values.
                        ExcelSheet.Cells(CurrentRow + 2, CurrentCol).value = DG_Report.Item(I, CurrentRow).FormattedValue.ToString
                    End If
                End If
                I = I + 1
            Next
        Next

        For I = 0 To DG_Report.Columns.Count - 1
            CurrentCol = I + 1
            If DG_Report.Columns.Item(I).Visible = True Then ExcelSheet.Columns(CurrentCol).AutoFit()
        Next

        ExcelApplication.Visible = True
        ExcelApplication.UserControl = True
        Exit Sub
L0:
        MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)
    End Sub

    ''' <summary>
    ''' Keeps the grid filling its panel whenever the panel is resized.
    ''' </summary>
    Private Sub Grid_Pnl_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid_Pnl.SizeChanged
        DG_Report.Size = Grid_Pnl.Size
    End Sub

    Private Sub Customer_Cbx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Customer_Cbx.Click

    End Sub

    ''' <summary>
    ''' Picking a group clears the customer filter. Auto refresh is switched off around that change
    ''' so that clearing Customer_Cbx does not start its own run, and the report is then built once
    ''' at the end.
    ''' </summary>
    Private Sub CustomerGroup_Cbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CustomerGroup_Cbx.SelectedIndexChanged
        On Error Resume Next
        If CustomerGroup_Cbx.Text <> "" Then
            If AutoRefresh = True Then
                AutoRefresh = False
                Customer_Cbx.Text = ""
                AutoRefresh = True
            Else
                Customer_Cbx.Text = ""
            End If
        End If
        If AutoRefresh = True And FormLoaded = True Then Run()
    End Sub


    Private Sub FromDate_Dtp_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FromDate_Dtp.ValueChanged
        On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then Run()
    End Sub

    Private Sub ToDate_Dtp_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToDate_Dtp.ValueChanged
        On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then Run()
    End Sub

    Private Sub Date_Rbn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Date_Rbn.CheckedChanged
        On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then Run()
    End Sub

    Private Sub FromPeriod_Cbx_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then Run()
    End Sub

    ''' <summary>
    ''' Clears both filters and reloads the fiscal-year, period and date defaults with auto refresh
    ''' held off, so that only the single run at the end takes place.
    ''' </summary>
    Private Sub Reset_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Reset_Btm.Click
        On Error Resume Next

        If AutoRefresh = True Then
            AutoRefresh = False
            CustomerGroup_Cbx.Text = ""
            Customer_Cbx.Text = ""
            PopulateFiscalYear()
            AutoRefresh = True
        Else
            CustomerGroup_Cbx.Text = ""
            Customer_Cbx.Text = ""
            PopulateFiscalYear()
        End If
        If AutoRefresh = True And FormLoaded = True Then Run()
    End Sub

    Private Sub DG_Report_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles DG_Report.Sorted
        On Error Resume Next

    End Sub

    ''' <summary>
    ''' Compares the two cells as numbers. Any parse failure, for example on the name columns or on
    ''' blank cells, jumps to L0 with Handled still False, so the grid falls back to its own
    ''' comparison. Columns 4, 7 and 10 are compared as strings.
    ''' </summary>
    Private Sub DG_Report_SortCompare(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles DG_Report.SortCompare
        On Error GoTo L0


        If Double.Parse(e.CellValue1) > Double.Parse(e.CellValue2) Then
            e.SortResult = 1
        ElseIf Double.Parse(e.CellValue1) < Double.Parse(e.CellValue2) Then
            e.SortResult = -1
        Else
            e.SortResult = 0
        End If

        If (e.Column.Index = 4 Or e.Column.Index = 7 Or e.Column.Index = 10) Then
            e.SortResult = String.Compare(e.CellValue1, e.CellValue2)
        End If
        e.Handled = True

L0:
    End Sub

    ''' <summary>
    ''' Mirror of the group handler: picking a customer clears the group filter without starting a
    ''' second run.
    ''' </summary>
    Private Sub Customer_Cbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Customer_Cbx.SelectedIndexChanged
        On Error Resume Next
        If Customer_Cbx.Text <> "" Then
            If AutoRefresh = True Then
                AutoRefresh = False
                CustomerGroup_Cbx.Text = ""
                AutoRefresh = True
            Else
                CustomerGroup_Cbx.Text = ""
            End If
        End If
        If AutoRefresh = True And FormLoaded = True Then Run()
    End Sub

    ''' <summary>
    ''' The three copy handlers differ only in the two flags passed to CopyToClipboard.
    ''' </summary>
    Private Sub CopyAll_Click(sender As Object, e As EventArgs) Handles CopyAll.Click
        CopyToClipboard(DG_Report, False, True)
    End Sub

    Private Sub CopyAllWithHeaders_Click(sender As Object, e As EventArgs) Handles CopyAllWithHeaders.Click
        CopyToClipboard(DG_Report, True, True)
    End Sub

    Private Sub CopySelectedOnly_Click(sender As Object, e As EventArgs) Handles CopySelectedOnly.Click
        CopyToClipboard(DG_Report, False, False)
    End Sub

    Private Sub Period_Rbn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Period_Rbn.CheckedChanged
        On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then Run()
    End Sub

    ''' <summary>
    ''' Mirror of the To handler: if From moves past To, To is set to the same month and a status
    ''' message is shown.
    ''' </summary>
    Private Sub FromPeriod_Cbx_SelectedIndexChanged_2(sender As Object, e As System.EventArgs) Handles FromPeriod_Cbx.SelectedIndexChanged
        On Error Resume Next
        If FromPeriod_Cbx.SelectedIndex > ToPeriod_Cbx.SelectedIndex Then
            ToPeriod_Cbx.Text = FromPeriod_Cbx.Text
            Main_Frm.Status_Lbl.Text = "Invalid Date Selection!"
            Main_Frm.InfoTimer.Enabled = True
        End If

        If AutoRefresh = True And FormLoaded = True Then Run()
    End Sub

    Private Sub DG_Report_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles DG_Report.MouseDown
        Try
            ' The copy menu is attached only when the grid has more than one row.
            If DG_Report.Rows.Count > 1 Then
                DG_Report.ContextMenuStrip = ContextMenuStrip1
            Else
                DG_Report.ContextMenuStrip = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DG_Report_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles DG_Report.MouseUp
        Try
            If DG_Report.Rows.Count > 1 Then

                DG_Report.ContextMenuStrip = ContextMenuStrip1
                If e.Button = MouseButtons.Right Then
                    ' Removing the handler before adding it keeps it attached at most once,
                    ' however many right-clicks occur.
                    RemoveHandler ContextMenuStrip1.Click, AddressOf ContextMenuStrip1_Click
                    AddHandler ContextMenuStrip1.Click, AddressOf ContextMenuStrip1_Click
                End If

            Else
                DG_Report.ContextMenuStrip = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ContextMenuStrip1_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip1.Click

    End Sub

End Class
