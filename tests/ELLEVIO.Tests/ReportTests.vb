''' <summary>
''' The account statement, the customer statement, the profit and loss analysis and the
''' financial statements, run from the main window on entries made in two months.
''' </summary>
Public Class ReportTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so Program.Reset runs before every test in this
    ''' class.
    ''' </summary>
    Public Sub New()
        Program.Reset()
    End Sub

    ''' <summary>
    ''' Every entry is dated in the current year, and FY, the same year as text, keys the Movements
    ''' and Balances rows that the tests write and read.
    ''' </summary>
    Private Shared ReadOnly Y As Integer = Today.Year
    Private Shared ReadOnly FY As String = CStr(Today.Year)

    ''' <summary>A new account of its own under Parent (group Acc_ID), so other tests' entries never reach it.</summary>
    Private Shared Function NewAccount(ByVal Parent As String, ByVal Tag As String) As String
        ' The first eight hex digits of a new GUID give each call an account name of its own.
        Return Data.NewAccount("Report test " & Guid.NewGuid().ToString("N").Substring(0, 8), Parent, Tag)
    End Function

    ''' <summary>
    ''' Posts an entry through GE_Frm as a user does: New, the date, each line ({Acc_ID, "Dr"/"Cr",
    ''' amount}) in the debit or the credit grid, Validate, Save.
    ''' </summary>
    Private Shared Sub PostEntry(ByVal d As Date, ParamArray lines()() As Object)
        ' The whole entry runs as one piece of work on the UI thread, and a failed assertion or
        ' exception inside it comes back out of Ui.Run.
        Ui.Run(Sub()
                   Program.Main.GE_Btm.PerformClick()
                   Dim ge = Global.ELLEVIO.My.MyProject.Forms.GE_Frm
                   ge.New_Btm.PerformClick()
                   ge.TransDate_Dtp.Value = d
                   ge.TransDesc_Txt.Text = "Report test"
                   For Each l In lines
                       ' Any side other than "Dr" goes to the credit grid; the tests always pass
                       ' equal debit and credit totals, e.g. 1000 against 1000.
                       Dim g = If(l(1) = "Dr", ge.Dr_Entry, ge.Cr_Entry)
                       Dim r = g.Rows.Add()
                       ' Column 0 takes what GlobalSubs.GetAccount returns for the ID, column 1
                       ' the ID, column 2 the side and column 3 the amount.
                       g(0, r).Value = GlobalSubs.GetAccount(l(0))
                       g(1, r).Value = l(0)
                       g(2, r).Value = l(1)
                       g(3, r).Value = CDec(l(2))
                       g(4, r).Value = "line"
                       ' Only debit rows also get the amount in column 6.
                       If g Is ge.Dr_Entry Then g(6, r).Value = CDec(l(2))
                   Next
                   ' Validate is clicked before Save, and a non-empty transaction ID afterwards
                   ' shows that the save went through.
                   ge.Validate_Btm.PerformClick()
                   ge.Save_Btm.PerformClick()
                   Assert.NotEqual("", ge.TransID_Txt.Text)
               End Sub)
    End Sub

    ''' <summary>
    ''' Each grid row becomes an array of its cell values, so rows(i)(j) is column j of row i.
    ''' </summary>
    Private Shared Function Grid(ByVal g As DataGridView) As List(Of Object())
        Return g.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value).ToArray()).ToList()
    End Function

    Private Shared Function AccountStatement(ByVal Acc As String, ByVal FromMonth As String) As List(Of Object())
        Return Ui.Run(Function()
                          Program.Main.AccountStatement_Btm.PerformClick()
                          Dim f = Global.ELLEVIO.My.MyProject.Forms.AccStatement_Frm
                          ' FromMonth is typed into the period box as text, e.g. "Jan".
                          f.FromPeriod_Cbx.Text = FromMonth
                          f.AccID_Txt.Text = Acc
                          f.Run_Btm.PerformClick()
                          Return Grid(f.DG_Report)
                      End Function)
    End Function

    <Fact>
    Public Sub AccountStatementRunsTheBalanceThroughTwoMonths()
        Program.Start()
        Data.OpenCalendarYear()
        Dim acc = NewAccount("102", "Cash")
        ' The opening balance of 250 is written straight into Movements rather than posted.
        Data.Execute("insert into Movements (Acc_ID, FiscalYear, OB) values (?, ?, 250)", acc, FY)
        PostEntry(New Date(Y, 1, 15), {acc, "Dr", 1000}, {"5010001", "Cr", 1000})
        PostEntry(New Date(Y, 2, 10), {"6010001", "Dr", 300}, {acc, "Cr", 300})

        ' Opening 250, then a 1000 debit gives 1250, then a 300 credit gives 950; columns 2 to 6
        ' hold type, description, debit, credit and running balance.
        Dim rows = AccountStatement(acc, "Jan")
        Assert.Equal(4, rows.Count)
        Assert.Equal({"Opening Balance", 250D}, {rows(0)(3), rows(0)(6)})
        Assert.Equal({"GE", 1000D, 0D, 1250D}, {rows(1)(2), rows(1)(4), rows(1)(5), rows(1)(6)})
        Assert.Equal({"GE", 0D, 300D, 950D}, {rows(2)(2), rows(2)(4), rows(2)(5), rows(2)(6)})
        Assert.Equal({"Total", 1000D, 300D, 950D}, {rows(3)(3), rows(3)(4), rows(3)(5), rows(3)(6)})
        ' Period12 in Balances holds the same 950, so the posted entries reached the stored
        ' balances up to the last period.
        Assert.Equal(950D, Data.Value("select Period12 from Balances where Acc_ID = ? and FiscalYear = ?", acc, FY))
    End Sub

    <Fact>
    Public Sub AccountWithoutMovementShowsItsOpeningBalanceOnly()
        Program.Start()
        Data.OpenCalendarYear()
        Dim acc = NewAccount("102", "Cash")
        Data.Execute("insert into Movements (Acc_ID, FiscalYear, OB) values (?, ?, 400)", acc, FY)
        ' Nothing is posted here, so CalculateBalance is called directly for this account after
        ' its opening amount is inserted.
        Ui.Run(Sub() GlobalSubs.CalculateBalance(FY, acc))

        ' With no movement from March on, only the opening row and a total of 0 debit, 0 credit
        ' and 400 closing are expected.
        Dim rows = AccountStatement(acc, "Mar")
        Assert.Equal(2, rows.Count)
        Assert.Equal({"Opening Balance", 400D}, {rows(0)(3), rows(0)(6)})
        Assert.Equal({"Total", 0D, 0D, 400D}, {rows(1)(3), rows(1)(4), rows(1)(5), rows(1)(6)})
    End Sub

    <Fact>
    Public Sub CustomerStatementShowsInvoiceReceiptAndBalance()
        Program.Start()
        Data.OpenCalendarYear()
        Dim cust = NewAccount("1010001", "Customer")
        ' The GL lines SI_Frm.Save and RC_Frm.Save write, then the balance routine both call.
        Dim si = FY & "-SI-T" & cust, rc = FY & "-RC-T" & cust
        Dim gl = "insert into GL (Acc_ID, Trans_Type, Trans_ID, Trans_Date, Fiscal_Year, TransMonth, Debit, Credit, Line_Desc, Line_Position, DrCr) values (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
        ' The invoice debits the customer 108 against credits of 100 and 8, so it balances.
        Data.Execute(gl, cust, "SI", si, Y & "-01-20 00:00:00", FY, "1", "108", "0", "Invoice # T1", "0", "Dr")
        Data.Execute(gl, "5010001", "SI", si, Y & "-01-20 00:00:00", FY, "1", "0", "100", "Invoice # T1", "1", "Cr")
        Data.Execute(gl, "2030003", "SI", si, Y & "-01-20 00:00:00", FY, "1", "0", "8", "Sales Tax Received: Invoice # T1", "2", "Cr")
        ' The receipt's lines carry no description, so the update below gives the whole
        ' transaction one for the statement to show.
        Data.Execute(gl, "1020001", "RC", rc, Y & "-02-05 00:00:00", FY, "2", "50", "0", Nothing, "0", "Dr")
        Data.Execute(gl, cust, "RC", rc, Y & "-02-05 00:00:00", FY, "2", "0", "50", Nothing, "1", "Cr")
        Data.Execute("update GL set Description = 'Receipt T1' where Trans_ID = ?", rc)
        ' FromGLtoBalances is called once for each transaction ID.
        Ui.Run(Sub()
                   GlobalSubs.FromGLtoBalances(FY, si)
                   GlobalSubs.FromGLtoBalances(FY, rc)
               End Sub)

        Dim rows = Ui.Run(Function()
                              Program.Main.CustomerStatement_Btm.PerformClick()
                              Dim f = Global.ELLEVIO.My.MyProject.Forms.CustStatement_Frm
                              f.AccID_Txt.Text = cust
                              f.Run_Btm.PerformClick()
                              Return Grid(f.DG_Report)
                          End Function)
        ' Opening 0, then +108 gives 108, then -50 gives 58; column 1 shows the transaction ID.
        Assert.Equal(4, rows.Count)
        Assert.Equal({"Opening Balance", 0D}, {rows(0)(3), rows(0)(6)})
        Assert.Equal({si, "Invoice # T1", 108D, 0D, 108D}, {rows(1)(1), rows(1)(3), rows(1)(4), rows(1)(5), rows(1)(6)})
        Assert.Equal({rc, "Receipt T1", 0D, 50D, 58D}, {rows(2)(1), rows(2)(3), rows(2)(4), rows(2)(5), rows(2)(6)})
        Assert.Equal({"Total", 108D, 50D, 58D}, {rows(3)(3), rows(3)(4), rows(3)(5), rows(3)(6)})
        Assert.Equal(58D, Data.Value("select Period12 from Balances where Acc_ID = ? and FiscalYear = ?", cust, FY))
    End Sub

    <Fact>
    Public Sub CustomerStatementRefusesAnAccountThatIsNoCustomer()
        Program.Start()
        Data.OpenCalendarYear()
        Dim result = Ui.Run(Function()
                                Program.Main.CustomerStatement_Btm.PerformClick()
                                Dim f = Global.ELLEVIO.My.MyProject.Forms.CustStatement_Frm
                                ' 1020001 is not a customer, and the name box is emptied so the
                                ' test can check that it stays empty.
                                f.AccID_Txt.Text = "1020001"
                                f.AccName_Txt.Text = ""
                                f.Run_Btm.PerformClick()
                                Return {f.DG_Report.Rows.Count, f.AccName_Txt.Text, Program.Main.Status_Lbl.Text}
                            End Function)
        ' The refusal leaves the report empty and the name blank, and it puts its message in the
        ' main window's status label.
        Assert.Equal({0, "", "Please enter a valid customer!"}, result)
    End Sub

    ''' <summary>Net income after tax of January, February and the year, as the P&amp;L shows them.</summary>
    Private Shared Function NetIncome() As Decimal()
        Return Ui.Run(Function()
                          Program.Main.ProfitAndLoss_Btm.PerformClick()
                          Dim f = Global.ELLEVIO.My.MyProject.Forms.ProfitAndLoss_Frm
                          f.Run_Btm.PerformClick()
                          ' Row 6 must be the net income row: column 0 is its label, columns 1 and
                          ' 2 are January and February, and column 13 is the year.
                          Assert.Equal("Net Income After Tax", f.DG_Report.Item(0, 6).Value)
                          Return {CDec(f.DG_Report.Item(1, 6).Value), CDec(f.DG_Report.Item(2, 6).Value), CDec(f.DG_Report.Item(13, 6).Value)}
                      End Function)
    End Function

    <Fact>
    Public Sub ProfitAndLossShowsEachMonthsNetIncome()
        Program.Start()
        Data.OpenCalendarYear()
        ' Figures are read before and after posting, and only the differences are checked, so
        ' entries already in these accounts do not matter.
        Dim before = NetIncome()
        PostEntry(New Date(Y, 1, 12), {"1020001", "Dr", 900}, {"5010001", "Cr", 900}, {"6010001", "Dr", 250}, {"1020001", "Cr", 250})
        PostEntry(New Date(Y, 2, 12), {"1020001", "Dr", 400}, {"5010001", "Cr", 400}, {"4010001", "Dr", 100}, {"7010001", "Dr", 30}, {"1020001", "Cr", 130})
        Dim after = NetIncome()
        ' January: 900 credit less 250 debit gives 650; February: 400 less debits of 100 and 30
        ' gives 270; the year gains 920.
        Assert.Equal({650D, 270D, 920D}, {after(0) - before(0), after(1) - before(1), after(2) - before(2)})
    End Sub

    <Fact>
    Public Sub FinancialStatementsShowPostedFigures()
        Program.Start()
        Data.OpenCalendarYear()
        Dim expenses = Function() Ui.Run(Function()
                                             Program.Main.MonthlyResults_Btm.PerformClick()
                                             Dim f = Global.ELLEVIO.My.MyProject.Forms.FinancialStatements_Frm
                                             ' Statement type 1, the predefined FY range and the
                                             ' month columns choose the report that is read here.
                                             f.Stat_Type_Lst.SelectedIndex = 1
                                             f.PredefinedDate_Rbt.Checked = True
                                             f.Predefined_Cbx.Text = "FY"
                                             f.ShowMonths_Chx.Checked = True
                                             f.Run_Btm.PerformClick()
                                             ' The row is found in DG_Details by "6" in column 0
                                             ' and read at the same index in DG_Report, so the two
                                             ' grids must keep the same row order.
                                             Dim i = Enumerable.Range(0, f.DG_Details.Rows.Count).First(Function(r) CStr(f.DG_Details.Item(0, r).Value) = "6")
                                             ' Column 3 is March, the month of the entry below,
                                             ' and column 13 is the year.
                                             Return {CDec(f.DG_Report.Item(3, i).Value), CDec(f.DG_Report.Item(13, i).Value)}
                                         End Function)
        Dim before = expenses()
        PostEntry(New Date(Y, 3, 5), {"6010001", "Dr", 75}, {"1020001", "Cr", 75})
        Dim after = expenses()
        ' The 75 debit to 6010001 raises both the March figure and the year figure by 75.
        Assert.Equal({75D, 75D}, {after(0) - before(0), after(1) - before(1)})
    End Sub

End Class
