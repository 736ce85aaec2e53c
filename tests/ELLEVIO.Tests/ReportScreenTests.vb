Imports ELLEVIO.My

''' <summary>
''' The reports opened from the main window (AR aging, cash balance, comparative and sales analysis,
''' customer activity, financial summary), the home screen's quick views and the main window's
''' navigation, on entries made for each test.
''' </summary>
Public Class ReportScreenTests

    ''' <summary>
    ''' xUnit makes a new instance of the class for each test, so this runs before every test.
    ''' Program.Reset closes windows left open by an earlier test, restores the start culture, sets
    ''' TaxRate back to 0 and leaves Ui.Answer at No.
    ''' </summary>
    Public Sub New()
        Program.Reset()
    End Sub

    ''' <summary>
    ''' Read once, when the class is first used. FY is the fiscal-year text that every insert below
    ''' writes, and every test date is built from Y.
    ''' </summary>
    Private Shared ReadOnly Y As Integer = Today.Year
    Private Shared ReadOnly FY As String = CStr(Today.Year)

    ''' <summary>A new account of its own under Parent, so other tests' entries never reach it.</summary>
    Private Shared Function NewAccount(ByVal Parent As String, ByVal Tag As String) As String
        ' The name is Tag, a space and 8 hex digits of a new GUID, so each call makes a distinct
        ' account. The returned text is used as the Acc_ID in GL, SI and RC rows and in the report
        ' filters.
        Return Data.NewAccount(Tag & " " & Guid.NewGuid().ToString("N").Substring(0, 8), Parent, Tag)
    End Function

    ''' <summary>The GL lines of one transaction ({Acc_ID, debit, credit} each) as the entry forms
    ''' save them, TransMonth the date's month in the fiscal year, then the balances their save
    ''' brings up to date.</summary>
    Private Shared Sub Post(ByVal id As String, ByVal d As Date, ByVal type As String, ParamArray lines()() As Object)
        ' Each line becomes one GL row. Line_Position is the line's index, and DrCr is "Dr" only
        ' when the debit is above zero. TransMonth comes from FYMthsNoToIndex, so June gives a
        ' different index in a calendar year than in an April year.
        For i = 0 To lines.Length - 1
            Data.Execute("insert into GL (Acc_ID, Trans_Type, Trans_ID, Trans_Date, Fiscal_Year, TransMonth, Debit, Credit, Line_Desc, Line_Position, DrCr) values (?, ?, ?, ?, ?, ?, ?, ?, 'line', ?, ?)",
                         lines(i)(0), type, id, d.ToString("yyyy-MM-dd 00:00:00"), FY, CStr(Ui.Run(Function() InitialSettings.FYMthsNoToIndex(d.Month))), CStr(lines(i)(1)), CStr(lines(i)(2)), CStr(i), If(lines(i)(1) > 0, "Dr", "Cr"))
        Next
        ' Runs after all the lines are inserted, so the balances are brought up to date once, from
        ' the whole transaction.
        Ui.Run(Sub() GlobalSubs.FromGLtoBalances(FY, id))
    End Sub

    ''' <summary>An invoice of subtotal plus 10% tax, due 30 days after d, as SI_Frm saves it.</summary>
    Private Shared Function Invoice(ByVal cust As String, ByVal d As Date, ByVal subtotal As Decimal, ByVal paid As Decimal) As String
        ' The id also serves as SI_No, so a report row can be matched back to this call's result.
        Dim id = FY & "-SI-T" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' For subtotal 200 and paid 40: Tax 20, Total 220, AmtPaid 40, Status "Partially Paid".
        ' With paid 0 the Status is "Open". The due date is always 30 days after d, and the sales
        ' account is always 5010001.
        Data.Execute("insert into SI (Trans_ID, Trans_No, Fiscal_Year, Trans_Date, SI_No, SI_Date, Due_Date, CustomerAcc_ID, SalesAcc_ID, Subtotal, Tax, Total, AmtPaid, Status) values (?, 0, ?, ?, ?, ?, ?, ?, '5010001', ?, ?, ?, ?, ?)",
                     id, FY, d.ToString("yyyy-MM-dd 00:00:00"), id, d.ToString("yyyy-MM-dd 00:00:00"), d.AddDays(30).ToString("yyyy-MM-dd 00:00:00"), cust, CStr(subtotal), CStr(subtotal / 10), CStr(subtotal * 1.1D), CStr(paid), If(paid = 0, "Open", "Partially Paid"))
        ' The lines balance. For subtotal 200, the customer is debited 220, sales 5010001 is
        ' credited 200 and 2030003 is credited 20.
        Post(id, d, "SI", {cust, subtotal * 1.1D, 0}, {"5010001", 0, subtotal}, {"2030003", 0, subtotal / 10})
        Return id
    End Function

    ''' <summary>A receipt into cash from the customer, as RC_Frm saves it.</summary>
    Private Shared Function Receipt(ByVal cust As String, ByVal cash As String, ByVal d As Date, ByVal amount As Decimal, ByVal status As String) As String
        Dim id = FY & "-RC-T" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' Status is stored as given. "Applied" and "Unapplied" are the values the tests pass.
        Data.Execute("insert into RC (Trans_ID, Trans_No, Fiscal_Year, Trans_Date, RC_No, RC_Date, CustomerAcc_ID, CashAcc_ID, Amount, Status) values (?, 0, ?, ?, ?, ?, ?, ?, ?, ?)",
                     id, FY, d.ToString("yyyy-MM-dd 00:00:00"), id, d.ToString("yyyy-MM-dd 00:00:00"), cust, cash, CStr(amount), status)
        ' Cash is debited and the customer credited by the same amount.
        Post(id, d, "RC", {cash, amount, 0}, {cust, 0, amount})
        Return id
    End Function

    ''' <summary>The cells of the grid's first row whose first cell reads label (trimmed).</summary>
    Private Shared Function Row(ByVal g As DataGridView, ByVal label As String) As Object()
        ' First throws if no row has that label. The returned values include the label cell at
        ' index 0, so callers skip it or start at index 1.
        Return g.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value).Trim() = label).Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value).ToArray()
    End Function

    <Fact>
    Public Sub ARAgingSplitsTheCustomersBalanceByInvoiceAge()
        ' Start does nothing after its first call, so this only makes sure the program is up when
        ' the test runs alone.
        Program.Start()
        Data.OpenCalendarYear()
        Dim cust = NewAccount("1010001", "Customer")
        ' Today's invoice is 110 with nothing paid, so 110 falls in the "<= 30 days" bucket.
        Invoice(cust, Today, 100, 0)
        ' The invoice 45 days old totals 220, less 40 paid, so 180 falls in "31 days - 60 days".
        ' The customer's total is 110 + 180 = 290.
        Invoice(cust, Today.AddDays(-45), 200, 40)
        Dim shown = Ui.Run(Function()
                               Program.Main.ARAging_Btm.PerformClick()
                               Dim f = MyProject.Forms.ARAging_Frm
                               ' The customer is picked by the display text GetAccount gives for
                               ' the new Acc_ID, the same text the first report cell is expected
                               ' to hold.
                               f.Customer_Txt.Text = GlobalSubs.GetAccount(cust)
                               f.Run_Btm.PerformClick()
                               ' Only the chosen customer is in the report, so row 0 is that
                               ' customer's row.
                               Dim r = f.DG_Report.Rows(0).Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value).ToArray()
                               f.Chart_Btn.Checked = True
                               ' Each point reads as "axis label=value", so the four buckets
                               ' compare as one joined string.
                               Dim points = f.Chart1.Series(0).Points.Select(Function(p) p.AxisLabel & "=" & p.YValues(0)).ToArray()
                               f.Close()
                               ' Cells 4 and 5 stay as they are: the empty 61–90 and over-90
                               ' buckets are expected as Nothing in the grid, though the chart
                               ' shows them as 0.
                               Return {r(0), r(1), CDec(r(2)), CDec(r(3)), r(4), r(5), CDec(r(6)), String.Join(";", points)}
                           End Function)
        Assert.Equal({GlobalSubs.GetAccount(cust), "General Customers", 110D, 180D, Nothing, Nothing, 290D, "<= 30 days=110;31 days - 60 days=180;61 days - 90 days=0;> 90 days=0"}, shown)
    End Sub

    <Fact>
    Public Sub CashBalanceRunsFromOpeningThroughInflowAndOutflow()
        Program.Start()
        Data.OpenCalendarYear()
        ' A cash account of its own, so the balance counts only this test's entries.
        Dim cash = NewAccount("102", "Cash")
        ' 250 is the account's opening balance for FY.
        Data.Execute("insert into Movements (Acc_ID, FiscalYear, OB) values (?, ?, 250)", cash, FY)
        ' The 40 received on 5 March is the only inflow.
        Dim rc = Receipt(NewAccount("1010001", "Customer"), cash, New Date(Y, 3, 5), 40, "Applied")
        Dim je = FY & "-JE-T" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' The journal credits the cash account 100 on 2 April, which makes it the only outflow.
        Post(je, New Date(Y, 4, 2), "JE", {"6010001", 100, 0}, {cash, 0, 100})
        Dim rows = Ui.Run(Function()
                              Program.Main.CashBalance_Btm.PerformClick()
                              Dim f = MyProject.Forms.CashBalance_Frm
                              ' CashDic maps a combo-box index to an Acc_ID, so the index is
                              ' looked up by the new account's Acc_ID.
                              f.CashAccounts_Cbx.SelectedIndex = f.CashDic.First(Function(k) k.Value = cash).Key
                              ' Expanding to level 3 shows the single transaction rows checked at
                              ' rows 3 and 7.
                              f.ExpandLevel3_Btm.PerformClick()
                              Dim g = f.DG_Report.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value).ToArray()).ToList()
                              f.Close()
                              Return g
                          End Function)
        ' Column 4 holds the opening, group and ending amounts. Column 1 holds a transaction id
        ' and column 3 its amount. The expected label joins the date in the current culture, which
        ' Reset puts back.
        Assert.Equal({"Opening Balance as of " & New Date(Y, 1, 1), 250D}, {rows(0)(0), CDec(rows(0)(4))})
        Assert.Equal({"Inflow", 40D}, {rows(1)(0), CDec(rows(1)(4))})
        Assert.Equal({rc, 40D}, {rows(3)(1), CDec(rows(3)(3))})
        Assert.Equal({"Outflow", -100D}, {rows(5)(0), CDec(rows(5)(4))})
        Assert.Equal({"Withdrawals", -100D}, {rows(6)(0), CDec(rows(6)(4))})
        Assert.Equal({je, -100D}, {rows(7)(1), CDec(rows(7)(3))})
        ' 250 + 40 − 100 = 190.
        Assert.Equal({"Ending Balance as of " & New Date(Y, 12, 31), 190D}, {rows.Last()(0), CDec(rows.Last()(4))})
    End Sub

    <Fact>
    Public Sub CashBalanceFromDateOutOfTheYearIsBroughtBackWithOneMessage()
        Program.Start()
        Data.OpenCalendarYear()
        ' Messages already recorded are skipped, so only this test's messages are counted.
        Dim count = Ui.Messages.Count
        Dim from = Ui.Run(Function()
                              Program.Main.CashBalance_Btm.PerformClick()
                              Dim f = MyProject.Forms.CashBalance_Frm
                              ' Any account will do, because the test checks only the from-date
                              ' handling.
                              f.CashAccounts_Cbx.SelectedIndex = 0
                              f.Date_Rbn.Checked = True
                              ' A second message means the loop: the date is then put back by hand, so that the test ends.
                              Dim guard As New Timer With {.Interval = 50, .Enabled = True}
                              ' The Tick handler runs only while the UI thread pumps messages, for
                              ' example inside a message box. count + 1 allows the one expected
                              ' message before the date is forced back to 1 June.
                              AddHandler guard.Tick, Sub() If Ui.Messages.Count > count + 1 Then f.FromDate_Dtp.Value = New Date(Y, 6, 1)
                              ' March of the next calendar year lies outside a calendar fiscal
                              ' year, so the form should warn once and bring the date back to 1
                              ' January.
                              f.FromDate_Dtp.Value = New Date(Y + 1, 3, 1)
                              ' Stops the guard before the date is read, so no later tick can
                              ' change it.
                              guard.Dispose()
                              Dim d = f.FromDate_Dtp.Value
                              f.Close()
                              Return d
                          End Function)
        ' Exactly one of the new messages must name the fiscal year.
        Assert.Equal(1, Ui.Messages.Skip(count).Count(Function(text) text.Contains("Fiscal Year!")))
        Assert.Equal(New Date(Y, 1, 1), from)
    End Sub

    ''' <summary>Revenue and net income after tax of June and May, as the comparative P&amp;L shows
    ''' them; then a filter to one selected row, cleared, gives back the P&amp;L.</summary>
    Private Shared Function ComparativeProfitAndLoss() As Decimal()
        Return Ui.Run(Function()
                          Program.Main.Comparative_Analysis_Btm.PerformClick()
                          Dim f = MyProject.Forms.ComparativeAnalysis_Frm
                          ' P1 is June and P2 is May. In the grid, column 1 is P1 and column 2 is
                          ' P2.
                          f.Financials_Lst.Text = "Profit & Loss"
                          f.MonthP1_Cbx.Text = "Jun"
                          f.MonthP2_Cbx.Text = "May"
                          f.Run_Btm.PerformClick()
                          Dim revenue = Row(f.DG_Report, "Revenue"), net = Row(f.DG_Report, "Net Income After Tax")
                          ' Row 1 is made both the current cell and the selected row before "keep
                          ' only selected items" is clicked, so the filter leaves exactly that
                          ' row.
                          f.DG_Report.CurrentCell = f.DG_Report(0, 1)
                          f.DG_Report.Rows(1).Selected = True
                          f.KeepOnlySelectedItemsCMItem.PerformClick()
                          Assert.Equal(1, f.DG_Report.RowCount)
                          f.ClearFilterToolStripMenuItem.PerformClick()
                          ' Clearing the filter must give back the full P&L, with Revenue again
                          ' the first row.
                          Assert.Equal({"Profit & Loss", "Revenue"}, {f.Financials_Lst.Text, CStr(f.DG_Report(0, 0).Value)})
                          f.Close()
                          Return {CDec(revenue(1)), CDec(revenue(2)), CDec(net(1)), CDec(net(2))}
                      End Function)
    End Function

    <Fact>
    Public Sub ComparativeAnalysisComparesTwoMonthsProfitAndLoss()
        Program.Start()
        Data.OpenCalendarYear()
        ' The test compares differences from these figures, so entries other tests left on the
        ' shared database cancel out.
        Dim before = ComparativeProfitAndLoss()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 8)
        ' Cash 1020001 is debited and sales 5010001 credited 700 in June, so June revenue and June
        ' net income each rise by 700.
        Post(FY & "-GE-J" & tag, New Date(Y, 6, 8), "GE", {"1020001", 700, 0}, {"5010001", 0, 700})
        ' An expense of 200 in May, paid from cash, lowers May net income by 200 and leaves May
        ' revenue unchanged.
        Post(FY & "-GE-M" & tag, New Date(Y, 5, 8), "GE", {"6010001", 200, 0}, {"1020001", 0, 200})
        Dim after = ComparativeProfitAndLoss()
        ' The four differences are June revenue, May revenue, June net and May net: 700, 0, 700
        ' and −200.
        Assert.Equal({700D, 0D, 700D, -200D}, Enumerable.Range(0, 4).Select(Function(i) after(i) - before(i)).ToArray())
    End Sub

    <Fact>
    Public Sub SalesAnalysisShowsTheCustomersSalesByMonth()
        Program.Start()
        Data.OpenCalendarYear()
        Dim cust = NewAccount("1010001", "Customer")
        ' The invoices total 330 for April and 165 for June, but the expected cells are 300 and
        ' 150, the subtotals.
        Invoice(cust, New Date(Y, 4, 10), 300, 0)
        Invoice(cust, New Date(Y, 6, 20), 150, 0)
        Dim r = Ui.Run(Function()
                           Program.Main.SalesAnalysis_Btm.PerformClick()
                           Dim f = MyProject.Forms.SalesAnalysis_Frm
                           ' The period ends at the last fiscal month's name, so all twelve months
                           ' are in range.
                           f.ToPeriod_Cbx.Text = InitialSettings.FYMthsName(12)
                           f.ReportBy_Cbx.Text = "Customer"
                           Dim found = Row(f.DG_Report, GlobalSubs.GetAccount(cust))
                           f.Close()
                           Return found
                       End Function)
        ' After the label come 12 month cells and a total. April is index 3, June index 5 and the
        ' total, 450, is index 12.
        Assert.Equal({0D, 0D, 0D, 300D, 0D, 150D, 0D, 0D, 0D, 0D, 0D, 0D, 450D}, r.Skip(1).Take(13).Select(Function(v) CDec(v)).ToArray())
    End Sub

    <Fact>
    Public Sub SalesAnalysisByJobShowsInvoicesWithoutAJobAsUnassigned()
        Program.Start()
        Data.OpenCalendarYear()
        Invoice(NewAccount("1010001", "Customer"), New Date(Y, 4, 10), 300, 0)
        ' Messages recorded from here on must stay empty while the report is built by job.
        Dim count = Ui.Messages.Count
        Dim r = Ui.Run(Function()
                           Program.Main.SalesAnalysis_Btm.PerformClick()
                           Dim f = MyProject.Forms.SalesAnalysis_Frm
                           f.ToPeriod_Cbx.Text = InitialSettings.FYMthsName(12)
                           f.ReportBy_Cbx.Text = "Job"
                           Dim found = Row(f.DG_Report, "Unassigned")
                           f.Close()
                           Return found
                       End Function)
        ' The row of the invoices without a job has their April sales, and its months add up to its total.
        Assert.Empty(Ui.Messages.Skip(count))
        Dim cells = r.Skip(1).Take(13).Select(Function(v) CDec(v)).ToArray()
        ' At least 300, because invoices without a job that other tests saved on the shared
        ' database also fall into this row.
        Assert.True(cells(3) >= 300D)
        Assert.Equal(cells(12), cells.Take(12).Sum())
    End Sub

    <Fact>
    Public Sub CustomerActivitySummaryCountsInvoicesAndReceipts()
        Program.Start()
        Data.OpenCalendarYear()
        Dim cust = NewAccount("1010001", "Customer")
        ' Open invoice totalling 110.
        Invoice(cust, New Date(Y, 3, 1), 100, 0)
        ' Invoice totalling 220, with 50 marked as paid.
        Invoice(cust, New Date(Y, 5, 1), 200, 50)
        ' The receipt credits the customer 50 and goes into the shared cash account 1020001.
        Receipt(cust, "1020001", New Date(Y, 6, 1), 50, "Applied")
        Dim r = Ui.Run(Function()
                           Program.Main.CustActivitySum_Btm.PerformClick()
                           Dim f = MyProject.Forms.CustActivitySummary_Frm
                           f.Customer_Cbx.Text = GlobalSubs.GetAccount(cust)
                           Dim cells = f.DG_Report.Rows(0).Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value).ToArray()
                           f.Close()
                           Return cells
                       End Function)
        ' Expected values: 330 = 110 + 220 invoiced, 2 invoices, the last one on 1 May for 220,
        ' and a last receipt of 50 on 1 June. Cells 1 and 4 are not compared.
        Assert.Equal({GlobalSubs.GetAccount(cust), "0", "0", "330", "2", CStr(New Date(Y, 5, 1)), "220", "50", CStr(New Date(Y, 6, 1)), "50"},
                     {r(0), CStr(CDec(r(2))), CStr(r(3)), CStr(CDec(r(5))), CStr(r(6)), CStr(CDate(r(7))), CStr(CDec(r(8))), CStr(CDec(r(9))), CStr(CDate(r(10))), CStr(CDec(r(11)))})
    End Sub

    ''' <summary>Runs work on a new database whose fiscal year FY runs from April to March, as the
    ''' fiscal-year settings save it.</summary>
    Private Shared Sub OnAprilYear(ByVal work As Action)
        EntryFormTests.OnNewDatabase(Sub()
                                         Dim names = {"Jan", "Feb", "Mar", "Apr", "May", "Jun", "Jul", "Aug", "Sep", "Oct", "Nov", "Dec"}
                                         For i = 1 To 12
                                             ' Index i gets month number (i + 2) Mod 12 + 1. So i
                                             ' = 1 gives 4 "Apr", i = 9 gives 12 "Dec", i = 10
                                             ' gives 1 "Jan" and i = 12 gives 3 "Mar": index 1 to
                                             ' 12 runs April to March.
                                             Data.Execute("update TimePeriod set MthNo = ?, Mth = ? where [Index] = ?", CStr((i + 2) Mod 12 + 1), names((i + 2) Mod 12), CStr(i))
                                         Next
                                         ' FY keeps the text of calendar year Y, but its days run
                                         ' from 1 April of Y to 31 March of Y + 1.
                                         Data.Execute("insert into FiscalYears (FY, Status, FirstDayinFY, LastDayinFY, OB_CF, OB_Refresh) values (?, 'Open', ?, ?, 'N', 'N')", FY, Y & "-04-01 00:00:00", (Y + 1) & "-03-31 00:00:00")
                                         Data.Execute("update InitialSettings set FYSet = 1, OBMth = 'Apr', OBYear = ?, OBFirstDay = ?", FY, Y & "-04-01 00:00:00")
                                         ' The settings are reloaded before work, because Post's
                                         ' month index and the report forms read them.
                                         Ui.Run(Sub() InitialSettings.GetInitialSettings())
                                         work()
                                     End Sub)
    End Sub

    <Fact>
    Public Sub CustomerActivitySummaryOfAnAprilYearRunsIntoTheNextCalendarYear()
        Program.Start()
        ' Set inside the callback, since OnAprilYear takes an Action and returns nothing.
        Dim r As Object() = Nothing
        OnAprilYear(Sub()
                        Dim cust = NewAccount("1010001", "Customer")
                        ' May of Y is fiscal month 2.
                        Invoice(cust, New Date(Y, 5, 1), 100, 0)
                        ' February of Y + 1 is fiscal month 11 and still carries Fiscal_Year FY.
                        ' Together the two invoices total 110 + 220 = 330.
                        Invoice(cust, New Date(Y + 1, 2, 1), 200, 0)
                        r = Ui.Run(Function()
                                       Program.Main.CustActivitySum_Btm.PerformClick()
                                       Dim f = MyProject.Forms.CustActivitySummary_Frm
                                       f.Customer_Cbx.Text = GlobalSubs.GetAccount(cust)
                                       Dim cells = f.DG_Report.Rows(0).Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value).ToArray()
                                       f.Close()
                                       Return cells
                                   End Function)
                    End Sub)
        ' April to March takes both invoices, the last one in February of the next calendar year.
        Assert.Equal({"330", "2", CStr(New Date(Y + 1, 2, 1))}, {CStr(CDec(r(5))), CStr(r(6)), CStr(CDate(r(7)))})
    End Sub

    ''' <summary>A new cash account of an April year with cash in on 10 April (100), 5 May (40) and
    ''' 5 June (30), out on 10 July (60) and in again on 10 September (500); its Acc_ID.</summary>
    Private Shared Function AprilYearCash() As String
        Dim cash = NewAccount("102", "Cash")
        ' A positive value is cash in and a negative value is cash out. Dates are the keys, so
        ' each date can carry only one move.
        Dim moves As New Dictionary(Of Date, Decimal) From {{New Date(Y, 4, 10), 100}, {New Date(Y, 5, 5), 40}, {New Date(Y, 6, 5), 30}, {New Date(Y, 7, 10), -60}, {New Date(Y, 9, 10), 500}}
        For Each m In moves
            ' Math.Max leaves one side of each line at zero. For 100, cash is debited and 6010001
            ' credited 100. For −60, cash is credited and 6010001 debited 60.
            Post(FY & "-JE-T" & Guid.NewGuid().ToString("N").Substring(0, 8), m.Key, "JE", {cash, Math.Max(m.Value, 0), Math.Max(-m.Value, 0)}, {"6010001", Math.Max(-m.Value, 0), Math.Max(m.Value, 0)})
        Next
        Return cash
    End Function

    <Fact>
    Public Sub CashBalanceFromADateOfAnAprilYearOpensWithTheCashBeforeIt()
        Program.Start()
        Dim opening As Object() = Nothing
        OnAprilYear(Sub()
                        ' No opening balance is inserted in Movements, so every figure comes from
                        ' the posted moves.
                        Dim cash = AprilYearCash()
                        opening = Ui.Run(Function()
                                             Program.Main.CashBalance_Btm.PerformClick()
                                             Dim f = MyProject.Forms.CashBalance_Frm
                                             f.CashAccounts_Cbx.SelectedIndex = f.CashDic.First(Function(k) k.Value = cash).Key
                                             f.Date_Rbn.Checked = True
                                             ' The 15th falls between the 5 June inflow and the 10
                                             ' July outflow.
                                             f.FromDate_Dtp.Value = New Date(Y, 6, 15)
                                             f.Run_Btm.PerformClick()
                                             ' Cell (0, 0) is the opening label and cell (4, 0)
                                             ' its amount, read before the form is closed.
                                             Dim cells = {f.DG_Report(0, 0).Value, f.DG_Report(4, 0).Value}
                                             f.Close()
                                             Return cells
                                         End Function)
                    End Sub)
        ' May's month-end balance (fiscal month 2) plus the June cash before the 15th.
        Assert.Equal({"Opening Balance as of " & New Date(Y, 6, 15), 170D}, {opening(0), CDec(opening(1))})
    End Sub

    <Fact>
    Public Sub FinancialSummaryOfAnAprilYearShowsTheChosenMonthsAssets()
        Program.Start()
        Dim assets As Decimal
        OnAprilYear(Sub()
                        AprilYearCash()
                        assets = Ui.Run(Function()
                                            Program.Main.FinancialSummary_Btm.PerformClick()
                                            Dim f = MyProject.Forms.FinancialSummary_Frm
                                            ' June is fiscal month 3: 100 + 40 + 30 = 170.
                                            f.Month_Cbx.Text = "Jun"
                                            ' The label text is parsed in the current culture, the
                                            ' one Reset restores.
                                            Dim a = CDec(f.AssetsAmt_Lbl.Text)
                                            f.Close()
                                            Return a
                                        End Function)
                    End Sub)
        ' The cash at the end of June, fiscal month 3: neither July's outflow nor September's inflow.
        Assert.Equal(170D, assets)
    End Sub

    ''' <summary>Assets, equity, sales, expenses and net profit at the year's last month, as the
    ''' financial summary and its balance-sheet panel show them.</summary>
    Private Shared Function Summary() As Decimal()
        Return Ui.Run(Function()
                          Program.Main.FinancialSummary_Btm.PerformClick()
                          Dim f = MyProject.Forms.FinancialSummary_Frm
                          ' FYMthsName(12) is the last month of the open fiscal year, so every
                          ' entry of the year is included.
                          f.Month_Cbx.Text = InitialSettings.FYMthsName(12)
                          ' The five values keep this order: assets, equity, sales, expenses and
                          ' net profit. The asserted differences follow the same order.
                          Dim s = {f.AssetsAmt_Lbl, f.EquityAmt_Lbl, f.SalesAmt_Lbl, f.ExpensesAmt_Lbl, f.NetProfitAmt_Lbl}.Select(Function(l) CDec(l.Text)).ToArray()
                          f.Close()
                          Return s
                      End Function)
    End Function

    <Fact>
    Public Sub FinancialSummaryShowsPostedFigures()
        Program.Start()
        Data.OpenCalendarYear()
        Dim before = Summary()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 8)
        ' A June sale of 500 paid into cash.
        Post(FY & "-GE-S" & tag, New Date(Y, 6, 3), "GE", {"1020001", 500, 0}, {"5010001", 0, 500})
        ' A July expense of 120 paid from cash.
        Post(FY & "-GE-E" & tag, New Date(Y, 7, 3), "GE", {"6010001", 120, 0}, {"1020001", 0, 120})
        Dim after = Summary()
        ' Assets change by 500 − 120 = 380, sales by 500, expenses by 120 and net profit by 380.
        ' Equity is expected to move with the net profit.
        Assert.Equal({380D, 380D, 500D, 120D, 380D}, Enumerable.Range(0, 5).Select(Function(i) after(i) - before(i)).ToArray())
    End Sub

    <Fact>
    Public Sub HomeScreenQuickViewsOpenTheirReports()
        Program.Start()
        Data.OpenCalendarYear()
        Dim cust = NewAccount("1010001", "Customer")
        ' Subtotal 900000 gives a total of 990000, all unpaid, so this customer is expected as the
        ' first top customer. The invoice is 40 days old, past its 30-day due date.
        Dim overdue = Invoice(cust, Today.AddDays(-40), 900000, 0)
        ' "Unapplied" is the status the unapplied-receipts view should list.
        Dim unapplied = Receipt(cust, "1020001", Today, 25, "Unapplied")
        Dim view = Function(button As String) Ui.Run(Function()
                                                          Dim home = MyProject.Forms.MainC_Frm
                                                          home.Activate()
                                                          home.ToDo_Btm.PerformClick()
                                                          home.View_Btm.PerformClick()
                                                          ' Indexing (0) throws if no control has that name.
                                                          CType(home.Controls.Find(button, True)(0), Button).PerformClick()
                                                          Return Program.Main.ActiveMdiChild
                                                      End Function)
        Dim top = CType(view("ViewTopCustomers_Btm"), SalesAnalysis_Frm)
        ' At most 11 rows are allowed in the top-customers grid.
        Assert.Equal({GlobalSubs.GetAccount(cust), True}, Ui.Run(Function() New Object() {top.DG_Report(0, 0).Value, top.DG_Report.RowCount <= 11}))
        Dim bs = CType(view("ViewBS_Btm"), FinancialStatements_Frm)
        Assert.Equal("Assets", Ui.Run(Function() CStr(bs.DG_Report(0, 0).Value).Trim()))
        Dim pl = CType(view("ViewPnL_Btm"), FinancialStatements_Frm)
        Assert.Equal("Revenue", Ui.Run(Function() CStr(pl.DG_Report(0, 0).Value).Trim()))
        Dim chart = CType(view("ViewChartMtlySalesr_Btm"), SalesAnalysis_Frm)
        Dim points = Ui.Run(Function() chart.Chart1.Series(0).Points.Select(Function(p) p.YValues(0)).ToArray())
        ' The chart's points must equal row 0 of the grid, from column 1 through LastMonthCol,
        ' read as Double.
        Assert.Equal(Ui.Run(Function() Enumerable.Range(1, chart.LastMonthCol).Select(Function(c) CDbl(chart.DG_Report(c, 0).Value)).ToArray()), points)
        Dim unpaid = CType(view("ViewUnpaidSI_Btm"), InvoicingCollection_Frm)
        ' Cell 1 holds the transaction id, which the test's invoice id is matched against.
        Assert.Contains(overdue, Ui.Run(Function() unpaid.DG_Report.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToList()))
        Dim rc = CType(view("ViewUnappliedRC_Btm"), InvoicingCollection_Frm)
        Assert.Contains(unapplied, Ui.Run(Function() rc.DG_Report.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToList()))
        ' top and chart are both SalesAnalysis_Frm, bs and pl both FinancialStatements_Frm, and
        ' unpaid and rc both InvoicingCollection_Frm. Only one of each pair is closed here, and
        ' the next test's Reset closes any MDI child still open.
        Ui.Run(Sub()
                   chart.Close()
                   rc.Close()
                   bs.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub MainWindowBackHomeAndOpenedFormsMoveBetweenWindows()
        Program.Start()
        Dim seen = Ui.Run(Function()
                              Dim m = Program.Main, active As New List(Of String)
                              ' Opening AR aging and then cash balance leaves cash balance active.
                              m.ARAging_Btm.PerformClick()
                              m.CashBalance_Btm.PerformClick()
                              active.Add(m.ActiveMdiChild.Name)
                              m.OpenedForms_Btm.PerformClick()
                              ' The dropdown item named after a form brings that form to the
                              ' front.
                              m.OpenedForms_Btm.DropDownItems("ARAging_Frm").PerformClick()
                              active.Add(m.ActiveMdiChild.Name)
                              m.Home_Btm.PerformClick()
                              ' On the home screen, Back is expected to be disabled.
                              active.Add(m.ActiveMdiChild.Name & "|" & m.Back_Btm.Enabled)
                              m.OpenedForms_Btm.PerformClick()
                              m.OpenedForms_Btm.DropDownItems("CashBalance_Frm").PerformClick()
                              ' Back is clicked with cash balance active.
                              m.Back_Btm.PerformClick()
                              ' Only ARAging_Frm is expected here, so after Back the cash-balance
                              ' window is no longer an MDI child.
                              active.Add(String.Join(",", m.MdiChildren.Select(Function(f) f.Name).Where(Function(n) n.EndsWith("Balance_Frm") Or n.StartsWith("ARAging"))))
                              m.CloseAllToolStripMenuItem.PerformClick()
                              ' "Close all" is expected to keep the home screen, MainC_Frm, and
                              ' close AR aging.
                              active.Add(String.Join(",", m.MdiChildren.Select(Function(f) f.Name).Where(Function(n) n = "MainC_Frm" Or n.StartsWith("ARAging"))))
                              Return active
                          End Function)
        Assert.Equal({"CashBalance_Frm", "ARAging_Frm", "MainC_Frm|False", "ARAging_Frm", "MainC_Frm"}, seen)
    End Sub

End Class
