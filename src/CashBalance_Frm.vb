' Builds a cash balance report for one cash account in a grid: an opening balance, inflows split
' into receipts and other deposits, outflows split by general-entry type and other withdrawals,
' and an ending balance equal to opening plus inflow plus outflow. Load fills the fiscal year,
' period and cash account pickers and sets FormLoaded last. After that, the picker, radio-button
' and expand-level handlers call Run when AutoRefresh is on. Run reads the GL, Balances and GE
' tables through fresh ADODB connections to the Jet database, and finds the account through
' CashDic using the combo box's selected index. ExpandLevel decides how much detail Run writes,
' and double-clicking or pressing Enter on a transaction ID opens its source entry through
' JumpToDoc.
Imports ADODB
Imports Microsoft.Office.Interop
Imports Microsoft.Office
Imports System.Data
Imports System.Object
Imports System.Data.OleDb
Imports System.Math
Imports System.Windows.Forms.DataVisualization.Charting

Public Class CashBalance_Frm


    ''' <summary>
    ''' Set to True only at the very end of Load, so the handlers that test it do not rebuild the
    ''' report while the pickers are still being filled.
    ''' </summary>
    Public FormLoaded As Boolean = False
    ''' <summary>
    ''' Per-form copy of the auto refresh setting, seeded from Settings on load and flipped by
    ''' AutoRefresh_Btm. Most picker handlers call Run only when it is True.
    ''' </summary>
    Public AutoRefresh As Boolean

    Public Enable3D As Boolean
    ''' <summary>
    ''' Built in Run as "n" plus Decimals; for example, Decimals = 2 gives "n2". CurrFormat becomes
    ''' "c2" instead when ShowAsCurr is on, and that format is applied to the Amount and Total
    ''' columns.
    ''' </summary>
    Public NumFormat As String
    Public CurrFormat As String
    Public Decimals As Integer
    Public ShowAsCurr As Boolean
    Public FiscalYear As String
    Public ToPeriod As Date
    Public FromPeriod As Date
    ''' <summary>
    ''' Zero-based index of the fiscal period the report starts in. Zero makes the opening balance
    ''' come from Balances.OB; any other value makes it come from the period column that
    ''' GlobalSubs.PeriodCol returns for that index.
    ''' </summary>
    Public OBPeriodNo As Integer
    Public PercColIndex As Integer
    Public TotalColIndex As Integer
    Public TotalRowIndex As Integer
    Public LastMonthCol As Integer
    Public TopCount As Integer = 0
    ''' <summary>
    ''' Maps each CashAccounts_Cbx item index to its Acc_ID. It is filled in the same loop as the
    ''' combo items, so key n always matches item n; Run depends on this when it looks up
    ''' CashDic(CashAccounts_Cbx.SelectedIndex).
    ''' </summary>
    Public CashDic As New Dictionary(Of Integer, String)
    Public Acc_IDDic As New Dictionary(Of Integer, String)
    ''' <summary>
    ''' Detail depth for Run. At 0 only the Opening, Inflow, Outflow and Ending rows appear. At 1
    ''' the Receipts, Deposits, general-entry type and Withdrawals subtotal rows are added. At 2 or
    ''' more each transaction line is also listed under its subtotal.
    ''' </summary>
    Public ExpandLevel As Integer
    Public Chart1 As New Chart


    ''' <summary>
    ''' Each time this form comes to the front it puts its title and navigation state back on the
    ''' main form, because other child forms change the same controls.
    ''' </summary>
    Private Sub CashBalance_Frm_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            Main_Frm.FormTxt.Text = Text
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
    ''' Turns off the main form's save and copy menu items and clears the shared title, so they do
    ''' not stay active for a report that is no longer open.
    ''' </summary>
    Private Sub CashBalance_Frm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Main_Frm.Save_Tsm.Enabled = False
            Main_Frm.Copy_Tsm.Enabled = False
            Main_Frm.FormTxt.Text = ""

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Load order matters here. Layout and settings come first, then the fiscal year and period
    ''' pickers, then the cash list, and FormLoaded is set last. Picker events raised along the way
    ''' reach Run while no cash account is chosen yet, and Run returns at once in that case.
    ''' </summary>
    Private Sub CashBalance_Frm_Load(sender As Object, e As EventArgs) Handles Me.Load
        On Error Resume Next
        Dock = DockStyle.Fill
        Main_Frm.FormTxt.Text = Text

        Main_Frm.CloseAllToolStripMenuItem.Enabled = True

        Main_Pnl.Width = Width
        Main_Pnl.Height = Height
        ' The grid panel is 40 pixels narrower than the main panel and 115 pixels shorter, which
        ' leaves a band for the selection controls. Grid_Pnl_SizeChanged keeps the grid the same
        ' size as the panel afterwards.
        Grid_Pnl.Width = Main_Pnl.Width - 40
        Grid_Pnl.Height = Main_Pnl.Height - 40 - 75
        DG_Report.Width = Grid_Pnl.Width - 3
        DG_Report.Height = Grid_Pnl.Height - 3

        GetSettings()
        AutoRefresh = Settings.AutoRefresh
        If AutoRefresh Then
            AutoRefresh_Btm.Checked = True
            AutoRefresh_Btm.ToolTipText = "Turn Automatic Refresh Off"
        Else
            AutoRefresh_Btm.Checked = False
            AutoRefresh_Btm.ToolTipText = "Turn Automatic Refresh On"
        End If
        ' The default depth is subtotals without transaction lines, and the Level2 menu item is
        ' checked to match.
        ExpandLevel = 1
        Level2.Checked = True


        PopulateFiscalYear()

        DBCheckCommunicated()
        ' The cash account list is only queried while the database is reachable. If it is not, the
        ' combo stays empty and Run exits early.
        If DBConnected Then
            PopulatedCashList()
        End If

        FormLoaded = True
    End Sub
    ''' <summary>
    ''' Refills the fiscal year and period pickers from InitialSettings. When fiscal years are not
    ''' set up, the only item is "...Setup...", and choosing it sends the user to the fiscal year
    ''' settings screens.
    ''' </summary>
    Sub PopulateFiscalYear()
        On Error Resume Next
        FiscalYear_Cbx.Items.Clear()
        FromPeriod_Cbx.Items.Clear()
        ToPeriod_Cbx.Items.Clear()
        If InitialSettings.FYSet Then
            ' The period combos hold exactly the 12 fiscal month names in fiscal order. Run turns
            ' a combo's SelectedIndex + 1 back into a calendar month through FYMthsNo, so the item
            ' order must stay the same as FYMthsName.
            For i = 1 To 12
                FromPeriod_Cbx.Items.Add(InitialSettings.FYMthsName(i).ToString)
                ToPeriod_Cbx.Items.Add(InitialSettings.FYMthsName(i).ToString)
            Next
            ' The defaults cover the whole current fiscal year, both as periods (first to last
            ' month) and as dates (first to last day).
            FromPeriod_Cbx.Text = InitialSettings.FYMthsName(1).ToString
            ToPeriod_Cbx.Text = InitialSettings.FYMthsName(12).ToString
            FromDate_Dtp.Value = InitialSettings.FirstDayinCurrFY
            ToDate_Dtp.Value = InitialSettings.LastDayinCurrFY
            For i = 0 To InitialSettings.FYs.Count - 1
                FiscalYear_Cbx.Items.Add(InitialSettings.FYs(i))
                If InitialSettings.CurrentFY <> "" Then
                    FiscalYear_Cbx.Text = InitialSettings.CurrentFY
                    FiscalYear = FiscalYear_Cbx.Text
                End If
            Next i
            ' When no current fiscal year is recorded, the last year in the list is chosen.
            If FiscalYear_Cbx.Text = "" Then
                FiscalYear_Cbx.SelectedIndex = InitialSettings.FYs.Count - 1
            End If
        Else
            FiscalYear_Cbx.Items.Add("...Setup...")
        End If
    End Sub
    ''' <summary>
    ''' Loads every chart-of-accounts row tagged 'Cash' into CashAccounts_Cbx as an indented "Acc_ID
    ''' - Account" label, and records each row's Acc_ID in CashDic under the same index. The text is
    ''' left blank afterwards, so no report runs until the user picks an account.
    ''' </summary>
    Sub PopulatedCashList()
        On Error GoTo Hell
        Dim Cnt As Integer = 0
        Dim SqlStr As String
        Dim CashRs As New ADODB.Recordset
        Dim CashCon As New ADODB.Connection
        CashAccounts_Cbx.Items.Clear()
        CashDic.Clear()
        SqlStr = "select * from COA where COA.Tag ='Cash' order by COA.LevelA, COA.Level0, COA.Acc_ID"
        CashCon.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        CashCon.Open()
        CashRs.Open(SqlStr, CashCon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If CashRs.RecordCount > 0 Then
            CashRs.MoveFirst()
            For Cnt = 0 To CashRs.RecordCount - 1
                ' The indent is (Level - 2) * 4 spaces put in front of the Acc_ID. For example, a
                ' Level 3 account "1110" becomes "    1110", and a Level 2 account gets no
                ' padding.
                CashAccounts_Cbx.Items.Add((CashRs.Fields("Acc_ID").Value).PadLeft(Len(CashRs.Fields("Acc_ID").Value) + (CashRs.Fields("Level").Value - 2) * 4) & " - " & CashRs.Fields("Account").Value)
                CashDic.Add(Cnt, CashRs.Fields("Acc_ID").Value)
                CashRs.MoveNext()
            Next Cnt
        End If
        CashRs.Close()
        CashCon.Close()
        CashAccounts_Cbx.Text = ""
        Exit Sub
' On any error the connection is closed if open (State 1) and the link is rechecked. If the
' database is gone, the form disposes itself; otherwise the error passes silently and the list
' keeps whatever was added.
Hell:
        If CashCon.State = 1 Then CashCon.Close()
        DBCheckCommunicated()
        If DBConnected = False Then
            Dispose()
            GC.Collect()
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Copies the chosen fiscal year into FiscalYear and rebuilds only if both the stored setting
    ''' and this form's toggle allow it, and loading has finished.
    ''' </summary>
    Private Sub FiscalYear_Cbx_SelectedIndexChanged(sender As Object, e As EventArgs)
        On Error Resume Next
        If FiscalYear_Cbx.Text <> "" Then
            FiscalYear = FiscalYear_Cbx.Text
        End If


        If Settings.AutoRefresh And FiscalYear_Cbx.Text <> "" Then
            If AutoRefresh And FormLoaded Then
                Run()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the whole report from scratch. The columns are recreated with the current number
    ''' settings, the date range comes from either the period pickers or the date pickers, and the
    ''' opening balance, inflow and outflow sections are written top to bottom. Row 1 (Inflow) and
    ''' the Outflow row are written before their totals are known and are filled in after their
    ''' sections. Any error goes to Hell, which disposes the form if the database link is lost.
    ''' </summary>
    Public Sub Run()
        On Error GoTo Hell
        Dim CashRs As ADODB.Recordset = New ADODB.Recordset
        Dim CashCon As ADODB.Connection = New ADODB.Connection
        Dim CashRs2 As ADODB.Recordset = New ADODB.Recordset
        Dim CashCon2 As ADODB.Connection = New ADODB.Connection
        Dim SqlStr As String
        Dim Cnt As Integer
        Dim Cnt2 As Integer
        Dim FYNo As String
        Dim ToFYNo As String
        Dim PeriodCol As String
        Dim PeriodDate As Date
        Dim FromDate, ToDate As Date
        Dim TransDate As Date
        Dim CashOut As Decimal = 0
        Dim OP_Cash As Decimal = 0
        Dim TotalInFlow As Decimal = 0
        Dim RCIN As Decimal = 0
        Dim GETot As Decimal = 0
        Dim GEOUT As Decimal = 0
        Dim OtherOut As Decimal = 0
        ' Blue underlined style for transaction ID cells, marking them as the cells that JumpToDoc
        ' can open.
        Dim Font1 As New System.Drawing.Font("Level0f", 8.25, FontStyle.Underline)
        ' A blank period, fiscal year or cash account leaves the current grid untouched, because
        ' these checks come before Rows.Clear.
        If FromPeriod_Cbx.Text = "" Or ToPeriod_Cbx.Text = "" Or FiscalYear_Cbx.Text = "" Then Exit Sub
        If CashAccounts_Cbx.Text = "" Then
            Exit Sub
        End If
        DG_Report.Rows.Clear()
        GetSettings()
        Decimals = Settings.Decimals
        ShowAsCurr = Settings.ShowAsCurr
        NumFormat = "n" & Decimals
        DG_Report.Columns.Clear()
        ' Column 0 holds section and subtotal labels, columns 1 to 3 hold a transaction's ID, date
        ' and amount, and column 4 holds the section totals and balances. Later code addresses
        ' them by these fixed indexes.
        DG_Report.Columns.Add("", "")
        DG_Report.Columns.Item(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DG_Report.Columns.Item(0).Width = 300

        DG_Report.Columns.Add("Transaction_ID", "Transaction ID")
        DG_Report.Columns.Add("Transaction_Date", "Transaction Date")
        DG_Report.Columns.Add("Amount", "Amount")
        DG_Report.Columns.Add("Total", "Total")
        GetSettings()
        Decimals = Settings.Decimals
        ShowAsCurr = Settings.ShowAsCurr

        NumFormat = "n" & Decimals

        ' For example, Decimals = 2 gives "c2" when shown as currency and "n2" otherwise.
        If ShowAsCurr Then
            CurrFormat = "c" & Decimals
        Else
            CurrFormat = "n" & Decimals
        End If
        DG_Report.Columns.Item(2).DefaultCellStyle.Format = "d"

        DG_Report.Columns.Item(3).DefaultCellStyle.Format = CurrFormat

        DG_Report.Columns.Item(4).DefaultCellStyle.Format = CurrFormat
        DG_Report.Columns.Item(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DG_Report.Columns.Item(0).SortMode = DataGridViewColumnSortMode.NotSortable
        DG_Report.Columns.Item(1).SortMode = DataGridViewColumnSortMode.NotSortable
        DG_Report.Columns.Item(2).SortMode = DataGridViewColumnSortMode.NotSortable
        DG_Report.Columns.Item(3).SortMode = DataGridViewColumnSortMode.NotSortable
        DG_Report.Columns.Item(4).SortMode = DataGridViewColumnSortMode.NotSortable

        DG_Report.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        Dim font1Bold As New System.Drawing.Font("OB", 8.5, FontStyle.Bold)
        ' In period mode a month before the fiscal year's first month belongs to the following
        ' calendar year. For example, with a July start (FYMthsNo(1) = 7) and FiscalYear "2023",
        ' February (2 < 7) falls in 2024.
        If Period_Rbn.Checked Then
            OBPeriodNo = FromPeriod_Cbx.SelectedIndex
            If InitialSettings.FYMthsNo(FromPeriod_Cbx.SelectedIndex + 1).ToString < InitialSettings.FYMthsNo(1) Then
                FYNo = FiscalYear + 1
            Else
                FYNo = FiscalYear
            End If
            If InitialSettings.FYMthsNo(ToPeriod_Cbx.SelectedIndex + 1).ToString < InitialSettings.FYMthsNo(1) Then
                ToFYNo = FiscalYear + 1
            Else
                ToFYNo = FiscalYear
            End If
            FromDate = DateSerial(FYNo, InitialSettings.FYMthsNo(FromPeriod_Cbx.SelectedIndex + 1).ToString, 1)
            ' Day 0 of the month after the To period is that period's last day. For example, with
            ' June (6) and year 2024, DateSerial(2024, 7, 0) gives 30 June 2024, so the whole
            ' month is included.
            ToDate = DateSerial(ToFYNo, InitialSettings.FYMthsNo(ToPeriod_Cbx.SelectedIndex + 1).ToString + 1, 0)
        Else
            ' In date mode the start period is the fiscal period that contains the From date.
            ' PeriodDate (the first of that month) and TransDate (the From date itself) limit the
            ' query below to the days of that month before the report starts.
            OBPeriodNo = InitialSettings.FYMthsNoToIndex(DateAndTime.Month(FromDate_Dtp.Value)) - 1
            If FromDate_Dtp.Value.Month < InitialSettings.FYMthsNo(1) Then
                FYNo = FiscalYear + 1
            Else
                FYNo = FiscalYear
            End If
            PeriodDate = DateSerial(FYNo, FromDate_Dtp.Value.Month, 1)
            TransDate = FromDate_Dtp.Value
            FromDate = FromDate_Dtp.Value
            ToDate = ToDate_Dtp.Value
        End If

        ' Gives the Balances column to sum for the opening balance whenever OBPeriodNo is not
        ' zero.
        PeriodCol = GlobalSubs.PeriodCol(OBPeriodNo)

        '*******************************************************************
        'Get OP Cash
        '*******************************************************************
        SqlStr = "select * from GL where instr(GL.Acc_ID,'" & Replace(CashDic(CashAccounts_Cbx.SelectedIndex), "'", "''") & "') =1  and GL.Fiscal_Year = '" & Replace(FiscalYear, "'", "''") & "' and GL.Trans_Date >= #" & PeriodDate.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# and GL.Trans_Date < #" & TransDate.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# order by GL.Trans_Date, GL.Trans_ID, GL.Line_Position"
        CashCon.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        CashCon.Open()
        CashRs.Open(SqlStr, CashCon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If CashRs.RecordCount > 0 Then
            CashRs.MoveFirst()
            For Cnt = 0 To CashRs.RecordCount - 1
                OP_Cash = OP_Cash + CashRs.Fields("Debit").Value - CashRs.Fields("Credit").Value
                CashRs.MoveNext()

            Next Cnt
        End If
        CashRs.Close()

        CashCon.Close()

        ' The stored balance for the starting period is added to the partial-month sum from above.
        ' The account's IDs are matched by prefix in the same way as the GL query.
        If OBPeriodNo = 0 Then
            SqlStr = "select sum(Balances.OB) from Balances where instr(balances.Acc_ID,'" & Replace(CashDic(CashAccounts_Cbx.SelectedIndex), "'", "''") & "') =1  and Balances.FiscalYear = '" & Replace(FiscalYear, "'", "''") & "' "
        Else
            SqlStr = "select Sum(Balances." & PeriodCol & ") from Balances where instr(balances.Acc_ID,'" & Replace(CashDic(CashAccounts_Cbx.SelectedIndex), "'", "''") & "') =1  and Balances.FiscalYear = '" & Replace(FiscalYear, "'", "''") & "' "
        End If
        CashCon.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        CashCon.Open()
        CashRs.Open(SqlStr, CashCon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If CashRs.RecordCount > 0 Then
            CashRs.MoveFirst()
            DG_Report.Rows.Add()
            DG_Report.Item(0, 0).Value = "Opening Balance as of " & FromDate
            DG_Report.Item(0, 0).Style.Font = font1Bold
            ' A sum over no matching rows comes back as DBNull, and that counts as zero here.
            If Not IsDBNull(CashRs.Fields(0).Value) Then
                OP_Cash = CashRs.Fields(0).Value + OP_Cash
            Else
                OP_Cash = 0 + OP_Cash
            End If


            DG_Report.Item(4, 0).Value = OP_Cash
            DG_Report.Item(4, 0).Style.Font = font1Bold
            DG_Report.Rows(0).DefaultCellStyle.BackColor = Color.Yellow
        Else
            Main_Frm.Status_Lbl.Text = "No Transactions found!"
            Main_Frm.InfoTimer.Enabled = True
            Exit Sub
        End If
        CashRs.Close()

        CashCon.Close()


        '******************************************************************************
        'IN Flow Section
        '******************************************************************************
        DG_Report.Rows.Add()

        ' Row 1 is the Inflow heading. Its total, TotalInFlow, is written only after the receipt
        ' and deposit rows below have been added.
        DG_Report.Item(0, 1).Value = "Inflow"

        DG_Report.Rows((DG_Report.RowCount) - 1).DefaultCellStyle.Font = font1Bold

        DG_Report.Rows(1).DefaultCellStyle.BackColor = Color.LightGreen


        '*******************************************************************
        'Get IN Flow from Cash Receipts
        '*******************************************************************
        SqlStr = "select * from GL where instr(GL.Acc_ID,'" & Replace(CashDic(CashAccounts_Cbx.SelectedIndex), "'", "''") & "') =1  and GL.Trans_Date >= #" & FromDate.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# and GL.Trans_Date <= #" & ToDate.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# order by GL.Trans_Date, GL.Trans_ID, GL.Line_Position"
        CashCon.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        CashCon.Open()
        CashRs.Open(SqlStr, CashCon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If CashRs.RecordCount > 0 Then
            CashRs.MoveFirst()
            For Cnt = 0 To CashRs.RecordCount - 1
                ' Receipt-type lines ("RC") add their net debit minus credit, so a credit on a
                ' receipt line lowers the receipts total.
                If CashRs.Fields("Trans_type").Value = "RC" Then
                    RCIN = RCIN + CashRs.Fields("Debit").Value - CashRs.Fields("Credit").Value
                End If
                CashRs.MoveNext()

            Next Cnt

            ' At depth 1 or more, row 2 is always the Receipts subtotal, because rows 0 and 1 are
            ' already in place.
            If ExpandLevel > 0 Then
                DG_Report.Rows.Add()
                DG_Report.Item(0, 2).Value = "Receipts"

                DG_Report.Rows(2).DefaultCellStyle.BackColor = Color.AliceBlue

                DG_Report.Item(4, 2).Value = RCIN

            End If

            ' At depth 2 or more, one line is listed for each RC entry: its ID in column 1, its
            ' date in column 2 and its net amount in column 3.
            If ExpandLevel > 1 Then
                CashRs.MoveFirst()
                For Cnt = 0 To CashRs.RecordCount - 1
                    If CashRs.Fields("Trans_type").Value = "RC" Then
                        DG_Report.Rows.Add()


                        DG_Report.Item(1, (DG_Report.RowCount) - 1).Value = CashRs.Fields("Trans_ID").Value

                        DG_Report.Item(1, (DG_Report.RowCount) - 1).Style.Font = Font1
                        DG_Report.Item(1, (DG_Report.RowCount) - 1).Style.ForeColor = Color.Blue
                        DG_Report.Item(2, (DG_Report.RowCount) - 1).Value = CashRs.Fields("Trans_Date").Value
                        DG_Report.Item(3, (DG_Report.RowCount) - 1).Value = CashRs.Fields("Debit").Value - CashRs.Fields("Credit").Value
                    End If
                    CashRs.MoveNext()

                Next Cnt
            End If

            '*******************************************************************
            'Get IN Flow from Sales Sections (sections other than RC or GE)
            '*******************************************************************
            CashRs.MoveFirst()

            For Cnt = 0 To CashRs.RecordCount - 1
                ' Deposits are lines of any type other than RC or GE that carry a positive debit,
                ' and only their debit is counted. For example, a sales line with Debit 200 and
                ' Credit 0 adds 200.
                If CashRs.Fields("Trans_type").Value <> "RC" And CashRs.Fields("Trans_type").Value <> "GE" And CashRs.Fields("Debit").Value > 0 Then
                    GETot = GETot + CashRs.Fields("Debit").Value
                End If
                CashRs.MoveNext()

            Next Cnt
            If ExpandLevel > 0 Then
                DG_Report.Rows.Add()

                DG_Report.Item(0, (DG_Report.RowCount) - 1).Value = "Deposits"
                DG_Report.Item(4, (DG_Report.RowCount) - 1).Value = GETot

                DG_Report.Rows((DG_Report.RowCount) - 1).DefaultCellStyle.BackColor = Color.AliceBlue
            End If
            ' These detail lines use the same filter as the deposit total above, so the listed
            ' amounts add up to GETot.
            If ExpandLevel > 1 Then
                CashRs.MoveFirst()
                For Cnt = 0 To CashRs.RecordCount - 1
                    If CashRs.Fields("Trans_type").Value <> "RC" And CashRs.Fields("Trans_type").Value <> "GE" And CashRs.Fields("Debit").Value > 0 Then
                        DG_Report.Rows.Add()

                        DG_Report.Item(1, (DG_Report.RowCount) - 1).Value = CashRs.Fields("Trans_ID").Value

                        DG_Report.Item(1, (DG_Report.RowCount) - 1).Style.Font = Font1
                        DG_Report.Item(1, (DG_Report.RowCount) - 1).Style.ForeColor = Color.Blue
                        DG_Report.Item(2, (DG_Report.RowCount) - 1).Value = CashRs.Fields("Trans_Date").Value
                        DG_Report.Item(3, (DG_Report.RowCount) - 1).Value = CashRs.Fields("Debit").Value
                    End If
                    CashRs.MoveNext()

                Next Cnt
            End If
        End If
        CashRs.Close()

        CashCon.Close()

        ' If the account has no GL lines in the range, the block above is skipped and both parts
        ' stay 0, so Inflow shows 0 and no Receipts or Deposits rows appear.
        TotalInFlow = RCIN + GETot
        DG_Report.Item(4, 1).Value = TotalInFlow
        '******************************************************************************
        'OUT Flow Section
        '******************************************************************************
        DG_Report.Rows.Add()

        DG_Report.Item(0, (DG_Report.RowCount) - 1).Value = "Outflow"

        DG_Report.Rows((DG_Report.RowCount) - 1).DefaultCellStyle.Font = font1Bold
        ' Stores the Outflow heading's row index so CashOut can be written into it after the
        ' outflow rows are added below it.
        Dim row1 As Integer = (DG_Report.RowCount) - 1
        DG_Report.Rows(DG_Report.RowCount - 1).DefaultCellStyle.BackColor = Color.LightPink


        ' General entries on the cash account are grouped by the Trans_Type of their matching GE
        ' row. Each group produces one subtotal of summed debits minus summed credits, so money
        ' paid out shows as a negative number.
        SqlStr = "select B.Trans_Type, Sum(A.Debit), Sum(A.Credit) from GL A Left Join GE B ON A.Trans_ID = B.Trans_ID where instr(A.Acc_ID,'" & Replace(CashDic(CashAccounts_Cbx.SelectedIndex), "'", "''") & "') =1  and A.Trans_Type = 'GE' and A.Trans_Date >= #" & FromDate.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# and A.Trans_Date <= #" & ToDate.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "#  group by B.Trans_Type"
        CashCon.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        CashCon.Open()
        CashRs.Open(SqlStr, CashCon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If CashRs.RecordCount > 0 Then
            CashRs.MoveFirst()
            For Cnt = 0 To CashRs.RecordCount - 1
                If ExpandLevel > 0 Then
                    DG_Report.Rows.Add()
                    DG_Report.Item(0, (DG_Report.RowCount) - 1).Value = CashRs.Fields(0).Value

                    ' Each general-entry group gets its own subtotal row at depth 1 or more,
                    ' labelled with the group's type.
                    DG_Report.Item(4, (DG_Report.RowCount) - 1).Value = CashRs.Fields(1).Value - CashRs.Fields(2).Value

                    DG_Report.Rows((DG_Report.RowCount) - 1).DefaultCellStyle.BackColor = Color.AliceBlue

                End If
                ' GEOUT adds up every group at every depth, so the Outflow total is the same
                ' whether or not the group rows are shown.
                GEOUT = GEOUT + CashRs.Fields(1).Value - CashRs.Fields(2).Value
                If ExpandLevel > 1 Then
                    ' At depth 2 or more, the lines of each group are read through a second
                    ' connection while the grouped recordset stays open on the first. A Null group
                    ' type becomes an empty string through the & "" before it is quoted.
                    SqlStr = "select A.Trans_ID, A.Trans_Date, A.Debit, A.Credit from GL A Left Join GE B ON A.Trans_ID = B.Trans_ID where instr(A.Acc_ID,'" & Replace(CashDic(CashAccounts_Cbx.SelectedIndex), "'", "''") & "') =1  and A.Trans_Type = 'GE' and A.Trans_Date >= #" & FromDate.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# and A.Trans_Date <= #" & ToDate.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "#  and B.Trans_Type = '" & Replace(CashRs.Fields(0).Value & "", "'", "''") & "'"
                    CashCon2.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
                    CashCon2.Open()
                    CashRs2.Open(SqlStr, CashCon2, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                    If CashRs2.RecordCount > 0 Then
                        CashRs2.MoveFirst()
                        For Cnt2 = 0 To CashRs2.RecordCount - 1

                            DG_Report.Rows.Add()

                            DG_Report.Item(1, (DG_Report.RowCount) - 1).Value = CashRs2.Fields(0).Value

                            DG_Report.Item(1, (DG_Report.RowCount) - 1).Style.Font = Font1
                            DG_Report.Item(1, (DG_Report.RowCount) - 1).Style.ForeColor = Color.Blue
                            DG_Report.Item(2, (DG_Report.RowCount) - 1).Value = CashRs2.Fields(1).Value
                            DG_Report.Item(3, (DG_Report.RowCount) - 1).Value = CashRs2.Fields(2).Value - CashRs2.Fields(3).Value
                            CashRs2.MoveNext()
                        Next Cnt2
                    End If
                    CashRs2.Close()
                    CashCon2.Close()
                End If
                CashRs.MoveNext()


            Next Cnt
        End If
        CashRs.Close()
        CashCon.Close()
        '*******************************************************************
        'Get OUT Flow from C Payment
        '*******************************************************************
        SqlStr = "select * from GL where instr(GL.Acc_ID,'" & Replace(CashDic(CashAccounts_Cbx.SelectedIndex), "'", "''") & "') =1  and GL.Trans_Date >= #" & FromDate.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# and GL.Trans_Date <= #" & ToDate.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# order by GL.Trans_Date, GL.Trans_ID, GL.Line_Position"
        CashCon.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        CashCon.Open()
        CashRs.Open(SqlStr, CashCon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If CashRs.RecordCount > 0 Then
            For Cnt = 0 To CashRs.RecordCount - 1
                If CashRs.Fields("Trans_type").Value <> "RC" And CashRs.Fields("Trans_type").Value <> "GE" And CashRs.Fields("Credit").Value > 0 Then
                    ' Unlike deposits, a withdrawal adds its net debit minus credit, so it comes
                    ' out negative. For example, Credit 150 and Debit 0 adds -150.
                    OtherOut = OtherOut + CashRs.Fields("Debit").Value - CashRs.Fields("Credit").Value
                End If
                CashRs.MoveNext()

            Next Cnt
            If ExpandLevel > 0 Then
                DG_Report.Rows.Add()

                DG_Report.Item(0, (DG_Report.RowCount) - 1).Value = "Withdrawals"

                DG_Report.Item(4, (DG_Report.RowCount) - 1).Value = OtherOut

                DG_Report.Rows((DG_Report.RowCount) - 1).DefaultCellStyle.BackColor = Color.AliceBlue
            End If

            If ExpandLevel > 1 Then
                CashRs.MoveFirst()
                For Cnt = 0 To CashRs.RecordCount - 1
                    If CashRs.Fields("Trans_type").Value <> "RC" And CashRs.Fields("Trans_type").Value <> "GE" And CashRs.Fields("Credit").Value > 0 Then
                        DG_Report.Rows.Add()


                        DG_Report.Item(1, (DG_Report.RowCount) - 1).Value = CashRs.Fields("Trans_ID").Value

                        DG_Report.Item(1, (DG_Report.RowCount) - 1).Style.Font = Font1
                        DG_Report.Item(1, (DG_Report.RowCount) - 1).Style.ForeColor = Color.Blue
                        DG_Report.Item(2, (DG_Report.RowCount) - 1).Value = CashRs.Fields("Trans_Date").Value
                        DG_Report.Item(3, (DG_Report.RowCount) - 1).Value = CashRs.Fields("Debit").Value - CashRs.Fields("Credit").Value
                    End If
                    CashRs.MoveNext()

                Next Cnt
            End If
        End If
        ' Outflow is the general-entry groups plus the other withdrawals, both normally negative,
        ' and it goes into the Outflow heading row saved in row1.
        CashOut = GEOUT + OtherOut
        DG_Report.Item(4, (row1)).Value = CashOut

        DG_Report.Rows.Add()

        DG_Report.Item(0, (DG_Report.RowCount) - 1).Value = "Ending Balance as of " & ToDate

        ' The ending balance is opening plus inflow plus outflow, and it works because outflow is
        ' negative. For example, 1,000 + 500 + (-300) = 1,200.
        DG_Report.Item(4, (DG_Report.RowCount) - 1).Value = OP_Cash + TotalInFlow + CashOut

        DG_Report.Rows((DG_Report.RowCount) - 1).DefaultCellStyle.Font = font1Bold
        DG_Report.Rows((DG_Report.RowCount) - 1).DefaultCellStyle.BackColor = Color.Yellow
        DG_Report.ClearSelection()
        Exit Sub
' Same recovery as in PopulatedCashList: the form disposes itself if the database is unreachable.
' Otherwise the user sees a general error message, and the grid keeps whatever rows were written
' before the failure.
Hell:
        If CashCon.State = 1 Then CashCon.Close()
        DBCheckCommunicated()
        If DBConnected = False Then
            Dispose()
            GC.Collect()
            Exit Sub
        End If
        MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)

    End Sub

    ''' <summary>
    ''' Opens the account list dialog and tells it, through FromForm, which form it was opened from.
    ''' </summary>
    Private Sub Find_Btm_Click(sender As Object, e As EventArgs)
        On Error Resume Next
        AccountList_Frm.FromForm = Name
        AccountList_Frm.ShowDialog()

    End Sub

    Private Sub Run_Btm_Click(sender As Object, e As EventArgs) Handles Run_Btm.Click
        On Error Resume Next
        If FormLoaded Then
            Run()
        End If
    End Sub

    ''' <summary>
    ''' Flips only this form's auto refresh toggle along with its checked state and tooltip. The
    ''' stored Settings value does not change.
    ''' </summary>
    Private Sub AutoRefresh_Btm_Click(sender As Object, e As EventArgs) Handles AutoRefresh_Btm.Click
        On Error Resume Next
        If AutoRefresh Then
            AutoRefresh = False
            AutoRefresh_Btm.Checked = False
            AutoRefresh_Btm.ToolTipText = "Turn Automatic Refresh On"
        Else
            AutoRefresh = True
            AutoRefresh_Btm.Checked = True
            AutoRefresh_Btm.ToolTipText = "Turn Automatic Refresh Off"
        End If

    End Sub

    Private Sub ShowMonths_Chx_CheckedChanged(sender As Object, e As EventArgs)
        On Error Resume Next
        If AutoRefresh And FormLoaded Then
            Run()
        End If
    End Sub

    ''' <summary>
    ''' The "...Setup..." item opens the main form's control screen and clicks through to fiscal
    ''' year settings, then the selection goes back to index 0. A real year is copied into
    ''' FiscalYear.
    ''' </summary>
    Private Sub FiscalYear_Cbx_SelectedIndexChanged1(sender As Object, e As EventArgs)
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

        ' This variant checks the stored Settings value instead of the form's own AutoRefresh
        ' toggle before rebuilding.
        If Settings.AutoRefresh And FormLoaded Then
            Run()
        End If


    End Sub


    ''' <summary>
    ''' Depth 0 shows headings only. The report is rebuilt with the new depth first, and then the
    ''' toolbar buttons and the Level menu items are updated to match.
    ''' </summary>
    Private Sub ExpandLevel1_Btm_Click(sender As Object, e As EventArgs) Handles ExpandLevel1_Btm.Click
        On Error Resume Next
        ExpandLevel = 0


        If AutoRefresh And FormLoaded Then
            Run()
        End If


        ExpandLevel1_Btm.Checked = True
        ExpandLevel2_Btm.Checked = False
        ExpandLevel3_Btm.Checked = False

        Level1.Checked = True
        Level2.Checked = False
        Level3.Checked = False
        DG_Report.Focus()

        DG_Report.ClearSelection()
    End Sub


    ''' <summary>
    ''' Depth 1 adds the subtotal rows. This button mirrors the Level2 menu item.
    ''' </summary>
    Private Sub ExpandLevel2_Btm_Click(sender As Object, e As EventArgs) Handles ExpandLevel2_Btm.Click
        On Error Resume Next
        ExpandLevel = 1

        If AutoRefresh And FormLoaded Then
            Run()
        End If

        ExpandLevel2_Btm.Checked = True
        ExpandLevel1_Btm.Checked = False
        ExpandLevel3_Btm.Checked = False

        Level1.Checked = False
        Level2.Checked = True
        Level3.Checked = False
        DG_Report.Focus()
        DG_Report.ClearSelection()

    End Sub

    ''' <summary>
    ''' Depth 2 adds the individual transaction lines under each subtotal. This button mirrors the
    ''' Level3 menu item.
    ''' </summary>
    Private Sub ExpandLevel3_Btm_Click(sender As Object, e As EventArgs) Handles ExpandLevel3_Btm.Click
        On Error Resume Next
        ExpandLevel = 2

        If AutoRefresh And FormLoaded Then
            Run()
        End If

        ExpandLevel3_Btm.Checked = True
        ExpandLevel1_Btm.Checked = False
        ExpandLevel2_Btm.Checked = False

        Level1.Checked = False
        Level2.Checked = False
        Level3.Checked = True
        DG_Report.Focus()
        DG_Report.ClearSelection()

    End Sub

    ''' <summary>
    ''' Depth 3 behaves like depth 2 in Run, which only checks for greater than 0 and greater than
    ''' 1. All three toolbar buttons are left unchecked.
    ''' </summary>
    Private Sub ExpandLevel4_Btm_Click(sender As Object, e As EventArgs)
        On Error Resume Next
        ExpandLevel = 3

        If AutoRefresh And FormLoaded Then
            Run()
        End If

        ExpandLevel1_Btm.Checked = False
        ExpandLevel2_Btm.Checked = False
        ExpandLevel3_Btm.Checked = False
        DG_Report.Focus()
        DG_Report.ClearSelection()

    End Sub


    ''' <summary>
    ''' Passes the grid, report name and period labels to the shared printing settings, then opens
    ''' page setup. A period range is labelled like "July-2023" and a date range by its dates.
    ''' </summary>
    Private Sub PageSetup_Btm_Click(sender As Object, e As EventArgs) Handles PageSetup_Btm.Click
        On Error Resume Next
        GridToPrint = DG_Report
        IsChart = False
        DocType = "Analysis"
        ReportName = UCase(Me.Text)
        If Period_Rbn.Checked Then
            Printing.FromPeriod = FromPeriod_Cbx.Text & "-" & FiscalYear_Cbx.Text
            Printing.ToPeriod = ToPeriod_Cbx.Text & "-" & FiscalYear_Cbx.Text
        Else
            Printing.FromPeriod = FromDate_Dtp.Value.Date
            Printing.ToPeriod = ToDate_Dtp.Value.Date
        End If
        PageSetup_Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Sets the same shared printing values as page setup and opens the same PageSetup_Frm dialog.
    ''' </summary>
    Private Sub PrintPreview_Btm_Click(sender As Object, e As EventArgs) Handles PrintPreview_Btm.Click
        On Error Resume Next
        GridToPrint = DG_Report
        IsChart = False
        DocType = "Analysis"
        ReportName = UCase(Me.Text)
        If Period_Rbn.Checked Then
            Printing.FromPeriod = FromPeriod_Cbx.Text & "-" & FiscalYear_Cbx.Text
            Printing.ToPeriod = ToPeriod_Cbx.Text & "-" & FiscalYear_Cbx.Text
        Else
            Printing.FromPeriod = FromDate_Dtp.Value.Date
            Printing.ToPeriod = ToDate_Dtp.Value.Date
        End If
        PageSetup_Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Unlike the two handlers above, this one also passes the chosen account's text as AccName and
    ''' goes straight to the print dialog.
    ''' </summary>
    Private Sub Print_Btm_Click(sender As Object, e As EventArgs) Handles Print_Btm.Click
        On Error Resume Next
        GridToPrint = DG_Report
        DocType = "Analysis"
        ReportName = UCase(Me.Text)
        AccName = CashAccounts_Cbx.Text
        If Period_Rbn.Checked Then
            Printing.FromPeriod = FromPeriod_Cbx.Text & "-" & FiscalYear_Cbx.Text
            Printing.ToPeriod = ToPeriod_Cbx.Text & "-" & FiscalYear_Cbx.Text
        Else
            Printing.FromPeriod = FromDate_Dtp.Value.Date
            Printing.ToPeriod = ToDate_Dtp.Value.Date
        End If
        InitiatePrintDialog()
    End Sub

    ''' <summary>
    ''' This is the handler wired to the fiscal year combo. It behaves like the one above, but it
    ''' moves focus to the grid and rebuilds whenever the form's own AutoRefresh is on, without
    ''' checking FormLoaded.
    ''' </summary>
    Private Sub FiscalYear_Cbx_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles FiscalYear_Cbx.SelectedIndexChanged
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
        DG_Report.Focus()
        If AutoRefresh Then
            Run()
        End If

    End Sub

    ''' <summary>
    ''' Keeps From no later than To. If To is moved before From, From is moved to To's month and the
    ''' status bar shows a warning. Changing From's text can fire its own handler, so with auto
    ''' refresh on the report may be rebuilt more than once.
    ''' </summary>
    Private Sub ToPeriod_Cbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToPeriod_Cbx.SelectedIndexChanged
        On Error Resume Next
        If FromPeriod_Cbx.SelectedIndex > ToPeriod_Cbx.SelectedIndex Then
            FromPeriod_Cbx.Text = ToPeriod_Cbx.Text
            Main_Frm.Status_Lbl.Text = "Invalid Date Selection!"
            Main_Frm.InfoTimer.Enabled = True
        End If
        If AutoRefresh Then
            Run()
        End If

    End Sub

    ''' <summary>
    ''' Writes the grid into a new, visible Excel workbook: bold headers of the visible columns in
    ''' row 1, and each grid row n in sheet row n + 2.
    ''' </summary>
    Private Sub ExportToExcel_Btm_Click(sender As Object, e As EventArgs) Handles ExportToExcel_Btm.Click
        On Error GoTo Hell
        ExcelApplication.Visible = True

        ExcelWorkbook = ExcelApplication.Workbooks.Add

        Dim ExcelWorksheet As Excel.Worksheet = ExcelWorkbook.ActiveSheet
        Dim Num As Integer 'row counter
        Dim Hnum As Integer
        Dim NN As Integer

        For Hnum = 0 To DG_Report.Columns.Count - 1
            If DG_Report.Columns(Hnum).Visible Then
                NN = NN + 1
                ' NN counts only visible columns, so hidden grid columns leave no empty sheet
                ' columns.
                ExcelWorksheet.Cells(1, (NN)).Value = DG_Report.Columns(Hnum).HeaderText
                ExcelWorksheet.Cells(1, (NN)).font.Bold = True
            End If

        Next

        ExcelWorksheet.Rows(2).select()


        '************************************************************************
        '************************************************************************
        'Export Grid Data
        '************************************************************************
        '************************************************************************

        NN = 0
        For Num = 0 To DG_Report.Rows.Count - 1
            Hnum = 0
            NN = 0

            ' Cnum only counts the passes. Hnum is the grid column actually read, and it moves
            ' forward once per pass.
            For Cnum = 0 To DG_Report.Columns.Count - 1

                If DG_Report.Columns(Hnum).Visible Then
                    NN = NN + 1
                    If DG_Report.Item(Hnum, Num).Value Is Nothing Then
                        ExcelWorksheet.Cells(Num + 2, NN).value = ""
                    Else
                        ' FormattedValue is exported as text, so the cells keep the grid's date
                        ' and currency formatting. Empty cells are written as blank strings.
                        ExcelWorksheet.Cells(Num + 2, NN).value = DG_Report.Item(Hnum, Num).FormattedValue.ToString
                    End If
                End If
                Hnum = Hnum + 1
            Next
        Next
        For Hnum = 0 To DG_Report.Columns.Count - 1
            NN = Hnum + 1
            If DG_Report.Columns(Hnum).Visible Then
                ExcelWorksheet.Columns(NN).AutoFit
            End If
        Next
        ExcelApplication.Visible = True
        ExcelApplication.UserControl = True
        Exit Sub
' Any Excel or COM failure ends the export with a general message, and the workbook is left with
' whatever rows were written before the error.
Hell:
        MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)

    End Sub

    Private Sub Grid_Pnl_SizeChanged(sender As Object, e As EventArgs) Handles Grid_Pnl.SizeChanged
        DG_Report.Size = Grid_Pnl.Size
    End Sub


    Private Sub Customer_Cbx_Click(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Checks the new From date against the selected fiscal year's FirstDayinFY and LastDayinFY. An
    ''' out-of-range date is reset to the first day, which raises this handler again with a valid
    ''' value. After that, To is moved forward if it is now earlier than From.
    ''' </summary>
    Private Sub FromDate_Dtp_ValueChanged(sender As Object, e As EventArgs) Handles FromDate_Dtp.ValueChanged
        On Error Resume Next
        Dim SqlStr As String
        Dim ProdRs As New ADODB.Recordset
        Dim ProdCon As New ADODB.Connection
        If FiscalYear_Cbx.Text <> "" Then
            SqlStr = "select * from FiscalYears where FiscalYears.FY='" & Replace(FiscalYear, "'", "''") & "' "
            ProdCon.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
            ProdCon.Open()
            ProdRs.Open(SqlStr, ProdCon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            If ProdRs.RecordCount > 0 Then
                ProdRs.MoveFirst()
                If FromDate_Dtp.Value < ProdRs.Fields("FirstDayinFY").Value Or FromDate_Dtp.Value > ProdRs.Fields("LastDayinFY").Value Then
                    MsgBox("Please select a date that falls in the " & FiscalYear & " Fiscal Year!", MsgBoxStyle.Critical, "Cash Balance")
                    FromDate_Dtp.Value = ProdRs.Fields("FirstDayinFY").Value
                    ProdRs.Close()
                    ProdCon.Close()
                    Exit Sub
                End If
            End If
            ProdRs.Close()
            ProdCon.Close()
        End If
        If FromDate_Dtp.Value > ToDate_Dtp.Value Then
            ToDate_Dtp.Value = FromDate_Dtp.Value
            Main_Frm.Status_Lbl.Text = "Invalid Date Selection!"
            Main_Frm.InfoTimer.Enabled = True
        End If
        If AutoRefresh Then
            Run()
        End If

    End Sub


    ''' <summary>
    ''' Same checks as the From date handler, in the opposite order: To is first kept no earlier
    ''' than From, then an out-of-range To date is reset to the fiscal year's last day.
    ''' </summary>
    Private Sub ToDate_Dtp_ValueChanged(sender As Object, e As EventArgs) Handles ToDate_Dtp.ValueChanged
        On Error Resume Next
        If ToDate_Dtp.Value < FromDate_Dtp.Value Then
            ToDate_Dtp.Value = FromDate_Dtp.Value
            Main_Frm.Status_Lbl.Text = "Invalid Date Selection!"
            Main_Frm.InfoTimer.Enabled = True
        End If
        Dim SqlStr As String
        Dim ProdRs As New ADODB.Recordset
        Dim ProdCon As New ADODB.Connection
        If FiscalYear_Cbx.Text <> "" Then
            SqlStr = "select * from FiscalYears where FiscalYears.FY='" & Replace(FiscalYear, "'", "''") & "' "
            ProdCon.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
            ProdCon.Open()
            ProdRs.Open(SqlStr, ProdCon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            If ProdRs.RecordCount > 0 Then
                ProdRs.MoveFirst()
                If ToDate_Dtp.Value < ProdRs.Fields("FirstDayinFY").Value Or ToDate_Dtp.Value > ProdRs.Fields("LastDayinFY").Value Then
                    Console.Beep()
                    MsgBox("Please select a date that falls in the " & FiscalYear & " Fiscal Year!", MsgBoxStyle.Critical, "Cash Balance")
                    ToDate_Dtp.Value = ProdRs.Fields("LastDayinFY").Value
                    ProdRs.Close()
                    ProdCon.Close()
                    Exit Sub
                End If
            End If
            ProdRs.Close()
            ProdCon.Close()
        End If

        If AutoRefresh Then
            Run()
        End If
    End Sub

    ''' <summary>
    ''' Date mode enables the date pickers and disables the period combos. Run tests Period_Rbn to
    ''' choose which pair it reads.
    ''' </summary>
    Private Sub Date_Rbn_CheckedChanged(sender As Object, e As EventArgs) Handles Date_Rbn.CheckedChanged
        On Error Resume Next
        On Error Resume Next
        FromDate_Dtp.Enabled = True
        ToDate_Dtp.Enabled = True
        FromPeriod_Cbx.Enabled = False
        ToPeriod_Cbx.Enabled = False
        If AutoRefresh Then
            Run()
        End If
    End Sub


    Private Sub FromPeriod_Cbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FromPeriod_Cbx.SelectedIndexChanged
        On Error Resume Next
        If FromPeriod_Cbx.SelectedIndex > ToPeriod_Cbx.SelectedIndex Then
            ToPeriod_Cbx.Text = FromPeriod_Cbx.Text
            Main_Frm.Status_Lbl.Text = "Invalid Date Selection!"
            Main_Frm.InfoTimer.Enabled = True
        End If
        If AutoRefresh Then
            Run()
        End If

    End Sub

    ''' <summary>
    ''' Auto refresh is paused while the account is blanked and the pickers are refilled, so the
    ''' change events fired along the way do not each rebuild. Run is then called once. With no
    ''' account selected, Run returns before it touches the grid.
    ''' </summary>
    Private Sub Reset_Btm_Click(sender As Object, e As EventArgs) Handles Reset_Btm.Click
        On Error Resume Next
        If AutoRefresh Then
            AutoRefresh = False
            CashAccounts_Cbx.Text = ""
            PopulateFiscalYear()
            AutoRefresh = True
        Else
            CashAccounts_Cbx.Text = ""
            PopulateFiscalYear()
        End If
        If AutoRefresh And FormLoaded Then
            Run()
        End If

    End Sub


    ''' <summary>
    ''' Period mode enables the period combos and disables the date pickers, the opposite of
    ''' Date_Rbn.
    ''' </summary>
    Private Sub Period_Rbn_CheckedChanged(sender As Object, e As EventArgs) Handles Period_Rbn.CheckedChanged
        On Error Resume Next
        FromDate_Dtp.Enabled = False
        ToDate_Dtp.Enabled = False
        FromPeriod_Cbx.Enabled = True
        ToPeriod_Cbx.Enabled = True
        If AutoRefresh Then
            Run()
        End If
    End Sub


    Private Sub DG_Report_Sorted(sender As Object, e As EventArgs) Handles DG_Report.Sorted
        On Error Resume Next

    End Sub

    ''' <summary>
    ''' Choosing a cash account rebuilds the report with the selected index, which Run uses as the
    ''' key into CashDic.
    ''' </summary>
    Private Sub CashAccounts_Cbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CashAccounts_Cbx.SelectedIndexChanged
        On Error Resume Next
        If AutoRefresh Then
            Run()
        End If

    End Sub

    ''' <summary>
    ''' The copy context menu is attached only when the grid has more than one row, so a cleared
    ''' grid has no menu.
    ''' </summary>
    Private Sub DG_Report_MouseDown(sender As Object, e As MouseEventArgs) Handles DG_Report.MouseDown
        Try
            If DG_Report.Rows.Count > 1 Then
                DG_Report.ContextMenuStrip = ContextMenuStrip1
            Else
                DG_Report.ContextMenuStrip = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DG_Report_MouseUp(sender As Object, e As MouseEventArgs) Handles DG_Report.MouseUp
        Try
            If DG_Report.Rows.Count > 1 Then
                DG_Report.ContextMenuStrip = ContextMenuStrip1
                If e.Button = MouseButtons.Right Then
                    ' Removing the handler before adding it back means repeated right-clicks do
                    ' not stack extra subscriptions from AddHandler.
                    RemoveHandler ContextMenuStrip1.Click, AddressOf Me.ContextMenuStrip1_Click
                    AddHandler ContextMenuStrip1.Click, AddressOf Me.ContextMenuStrip1_Click
                End If
            Else
                DG_Report.ContextMenuStrip = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ContextMenuStrip1_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip1.Click


    End Sub

    Private Sub CashAccounts_Cbx_Click(sender As Object, e As EventArgs) Handles CashAccounts_Cbx.Click

    End Sub

    ''' <summary>
    ''' Menu version of ExpandLevel1_Btm: the same depth 0, and the same syncing of the buttons and
    ''' menu items.
    ''' </summary>
    Private Sub Level1_Click(sender As Object, e As EventArgs) Handles Level1.Click
        On Error Resume Next
        ExpandLevel = 0


        If AutoRefresh And FormLoaded Then
            Run()
        End If


        ExpandLevel1_Btm.Checked = True
        ExpandLevel2_Btm.Checked = False
        ExpandLevel3_Btm.Checked = False

        Level1.Checked = True
        Level2.Checked = False
        Level3.Checked = False
        DG_Report.Focus()

        DG_Report.ClearSelection()
    End Sub

    Private Sub DG_Report_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG_Report.CellContentClick

    End Sub


    ''' <summary>
    ''' Menu version of ExpandLevel2_Btm.
    ''' </summary>
    Private Sub Level2_Click(sender As Object, e As EventArgs) Handles Level2.Click
        On Error Resume Next
        ExpandLevel = 1

        If AutoRefresh And FormLoaded Then
            Run()
        End If

        ExpandLevel2_Btm.Checked = True
        ExpandLevel1_Btm.Checked = False
        ExpandLevel3_Btm.Checked = False

        Level1.Checked = False
        Level2.Checked = True
        Level3.Checked = False
        DG_Report.Focus()
        DG_Report.ClearSelection()

    End Sub

    ''' <summary>
    ''' Menu version of ExpandLevel3_Btm.
    ''' </summary>
    Private Sub Level3_Click(sender As Object, e As EventArgs) Handles Level3.Click
        On Error Resume Next
        ExpandLevel = 2

        If AutoRefresh And FormLoaded Then
            Run()
        End If

        ExpandLevel3_Btm.Checked = True
        ExpandLevel1_Btm.Checked = False
        ExpandLevel2_Btm.Checked = False

        Level1.Checked = False
        Level2.Checked = False
        Level3.Checked = True
        DG_Report.Focus()
        DG_Report.ClearSelection()

    End Sub

    ''' <summary>
    ''' Opens the source entry for the transaction ID in the current row's column 1. Two characters
    ''' of the ID, starting at zero-based position 5, choose the receipt (RC), journal (JE) or
    ''' general entry (GE) form. The Transactions row supplies the fiscal year and number that the
    ''' form's FindEntry loads. Other type codes open nothing, and an ID shorter than 7 characters
    ''' raises an error that goes to Hell.
    ''' </summary>
    Public Sub JumpToDoc()
        On Error GoTo Hell
        Dim DocRs As ADODB.Recordset = New ADODB.Recordset
        Dim DocCon As ADODB.Connection = New ADODB.Connection
        Dim SqlStr As String
        DocCon.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        DocCon.Open()
        If DG_Report.RowCount > 0 Then
            ' The last row is the ending balance, and it is never treated as a document.
            If DG_Report.CurrentRow.Index <> DG_Report.RowCount - 1 Then
                If DG_Report.CurrentCell.ColumnIndex = 1 And DG_Report.Item(1, DG_Report.CurrentRow.Index).Value <> "" Then
                    Dim TranType As String
                    TranType = DG_Report.Item(1, DG_Report.CurrentRow.Index).Value.ToString.Substring(5, 2)
                    SqlStr = "select * from Transactions where Transactions.Trans_ID='" & Replace(DG_Report.Item(1, DG_Report.CurrentRow.Index).Value.ToString, "'", "''") & "'"
                    DocRs.Open(SqlStr, DocCon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                    If TranType = "RC" Then
                        ' A form that is in edit mode is not overwritten. The user may switch to
                        ' it instead, and either way this call ends there.
                        If RC_Frm.EditMode Then
                            If MsgBox("This document can't be displayed now as another entry is currently in progress! Please save or cancel this entry first." & vbCrLf & vbCrLf & "Would like to go to this entry?", MsgBoxStyle.YesNoCancel, "Receipt") = MsgBoxResult.Yes Then
                                RC_Frm.MdiParent = Main_Frm
                                RC_Frm.Show()
                                RC_Frm.Activate()
                            End If
                            Exit Sub
                        End If
                        If DocRs.RecordCount > 0 Then
                            DocRs.MoveFirst()
                            RC_Frm.MdiParent = Main_Frm
                            RC_Frm.Show()

                            ' The fiscal year and number must be in place before FindEntry is
                            ' called, because FindEntry is what loads the entry into the form.
                            RC_Frm.FiscalYear_Cbx.Text = DocRs.Fields("Fiscal_Year").Value
                            RC_Frm.TransNo_Txt.Text = DocRs.Fields("Trans_No").Value
                            RC_Frm.TransNo = DocRs.Fields("Trans_No").Value
                            RC_Frm.FindEntry()
                            RC_Frm.Activate()

                            DocRs.Close()
                        End If
                    Else
                        If TranType = "JE" Then
                            If JE_Frm.EditMode Then
                                If MsgBox("This document can't be displayed now as another entry is currently in progress! Please save or cancel this entry first." & vbCrLf & vbCrLf & "Would like to go to this entry?", MsgBoxStyle.YesNoCancel, "Receipt") = MsgBoxResult.Yes Then
                                    JE_Frm.MdiParent = Main_Frm
                                    JE_Frm.Show()
                                    JE_Frm.Activate()
                                End If
                                Exit Sub
                            End If
                            If DocRs.RecordCount > 0 Then
                                DocRs.MoveFirst()
                                JE_Frm.MdiParent = Main_Frm
                                JE_Frm.Show()

                                JE_Frm.FiscalYear_Cbx.Text = DocRs.Fields("Fiscal_Year").Value
                                JE_Frm.TransNo_Txt.Text = DocRs.Fields("Trans_No").Value
                                JE_Frm.TransNo = DocRs.Fields("Trans_No").Value
                                JE_Frm.FindEntry()
                                JE_Frm.Activate()

                                DocRs.Close()
                            End If
                        Else
                            If TranType = "GE" Then
                                If GE_Frm.EditMode Then
                                    If MsgBox("This document can't be displayed now as another entry is currently in progress! Please save or cancel this entry first." & vbCrLf & vbCrLf & "Would like to go to this entry?", MsgBoxStyle.YesNoCancel, "Receipt") = MsgBoxResult.Yes Then
                                        GE_Frm.MdiParent = Main_Frm
                                        GE_Frm.Show()
                                        GE_Frm.Activate()
                                    End If
                                    Exit Sub
                                End If
                                If DocRs.RecordCount > 0 Then
                                    DocRs.MoveFirst()
                                    GE_Frm.MdiParent = Main_Frm
                                    GE_Frm.Show()

                                    GE_Frm.FiscalYear_Cbx.Text = DocRs.Fields("Fiscal_Year").Value
                                    GE_Frm.TransNo_Txt.Text = DocRs.Fields("Trans_No").Value
                                    GE_Frm.TransNo = DocRs.Fields("Trans_No").Value
                                    GE_Frm.FindEntry()
                                    GE_Frm.Activate()


                                    DocRs.Close()
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        DocCon.Close()
        Exit Sub
Hell:
        If DocCon.State = 1 Then DocCon.Close()
        DBCheckCommunicated()
        If DBConnected = False Then
            Dispose()
            GC.Collect()
            Exit Sub
        End If
        MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)

    End Sub


    ''' <summary>
    ''' Only a double-click on a non-empty transaction ID cell opens a document. Row index -1, the
    ''' header, is excluded. JumpToDoc reads the grid's current cell, which the click has already
    ''' moved to this cell.
    ''' </summary>
    Private Sub DG_Report_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG_Report.CellDoubleClick
        On Error Resume Next
        If e.ColumnIndex = 1 And e.RowIndex >= 0 Then
            If DG_Report.Item(e.ColumnIndex, e.RowIndex).Value <> "" Then
                DG_Report.Cursor = Cursors.AppStarting
                JumpToDoc()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The hand cursor marks cells in the ID column that hold a value. The mouse-up and mouse-move
    ''' handlers below switch back to the default cursor everywhere else.
    ''' </summary>
    Private Sub DG_Report_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DG_Report.CellMouseDown
        On Error Resume Next
        If e.ColumnIndex = 1 Then
            If DG_Report.Item(e.ColumnIndex, e.RowIndex).Value <> "" Then
                DG_Report.Cursor = Cursors.Hand
            End If
        End If
    End Sub

    Private Sub DG_Report_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DG_Report.CellMouseUp
        On Error Resume Next
        If e.ColumnIndex = 1 Then
            If DG_Report.Item(e.ColumnIndex, e.RowIndex).Value <> "" Then
                DG_Report.Cursor = Cursors.Hand
            Else
                DG_Report.Cursor = Cursors.Default
            End If
        Else
            DG_Report.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub DG_Report_CellMouseMove(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DG_Report.CellMouseMove
        On Error Resume Next
        If e.ColumnIndex = 1 Then
            If DG_Report.Item(e.ColumnIndex, e.RowIndex).Value <> "" Then
                DG_Report.Cursor = Cursors.Hand
            Else
                DG_Report.Cursor = Cursors.Default
            End If
        Else
            DG_Report.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Enter opens the document for the current cell. JumpToDoc itself checks that the cell is in
    ''' the ID column and is not empty.
    ''' </summary>
    Private Sub DG_Report_KeyDown(sender As Object, e As KeyEventArgs) Handles DG_Report.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            JumpToDoc()
        End If
    End Sub

    ''' <summary>
    ''' Both copy handlers send the whole grid to CopyToClipboard and differ only in the second
    ''' argument, False here and True in the handler below.
    ''' </summary>
    Private Sub CopyAll_Click(sender As Object, e As EventArgs) Handles CopyAll.Click
        CopyToClipboard(DG_Report, False, True)
    End Sub

    Private Sub CopyAllWithHeaders_Click(sender As Object, e As EventArgs) Handles CopyAllWithHeaders.Click
        CopyToClipboard(DG_Report, True, True)
    End Sub
End Class
