''' <summary>The shipped database read and written through the program's own routines.</summary>
Public Class DatabaseTests

    ''' <summary>
    ''' xUnit makes a new instance of the class for each test, so Program.Reset runs before every
    ''' test here.
    ''' </summary>
    Public Sub New()
        Program.Reset()
    End Sub

    <Fact>
    Public Sub GetInitialSettingsReadsTheShippedSettings()
        ' The settings are read inside Program.OnNewDatabase, so the values asserted are those of
        ' the shipped database rather than any a test has written, such as the tax rate that
        ' EntryFormTests sets.
        Program.OnNewDatabase(Sub()
                                  Ui.Run(Sub() InitialSettings.GetInitialSettings())
                                  Assert.Equal("10020", InitialSettings.Old_DB_Version)
                                  Assert.False(InitialSettings.FYSet)
                                  Assert.Equal("", InitialSettings.CompanyName)
                                  Assert.Equal(0D, InitialSettings.TaxRate)
                                  ' FYMthsName is indexed from 1. With the shipped January start
                                  ' it holds twelve names, index 1 is Jan and index 12 is Dec.
                                  Assert.Equal(12, InitialSettings.FYMthsName.Count)
                                  Assert.Equal("Jan", InitialSettings.FYMthsName(1))
                                  Assert.Equal("Dec", InitialSettings.FYMthsName(12))
                              End Sub)
    End Sub

    <Fact>
    Public Sub PostingGivesMonthlyMovementsAndRunningBalances()
        Program.OnNewDatabase(Sub()
                                  ' OpenCalendarYear must run first. It makes the current calendar
                                  ' year the open fiscal year, so fiscal month 1 is January and
                                  ' month 2 is February, and the Period columns below follow the
                                  ' calendar months.
                                  Data.OpenCalendarYear()
                                  Dim fy = CStr(Today.Year)
                                  ' Two cash sales are posted, 100 in month 1 and 50 in month 2.
                                  ' Each is a Dr line on 1020001 and a Cr line on 5010001 under
                                  ' one Trans_ID.
                                  Post(fy, fy & "-JE-1", 1, 100D)
                                  Post(fy, fy & "-JE-2", 2, 50D)
                                  ' Movements holds each month's own movement: 100 in Period1 and
                                  ' 50 in Period2, not added together.
                                  Dim cash = Data.Rows("select Period1, Period2 from Movements where Acc_ID = '1020001'")(0)
                                  Assert.Equal(100D, CDec(cash("Period1")))
                                  Assert.Equal(50D, CDec(cash("Period2")))
                                  ' Balances runs on from month to month: Period2 = 100 + 50 =
                                  ' 150. Period12 still shows 150 because no later month has a
                                  ' posting.
                                  Dim cashBalance = Data.Rows("select Period1, Period2, Period12 from Balances where Acc_ID = '1020001'")(0)
                                  Assert.Equal(100D, CDec(cashBalance("Period1")))
                                  Assert.Equal(150D, CDec(cashBalance("Period2")))
                                  Assert.Equal(150D, CDec(cashBalance("Period12")))
                                  ' Sales is credit-normal, and the profit goes to ProfitAccID.
                                  Assert.Equal(150D, CDec(Data.Value("select Period12 from Balances where Acc_ID = '5010001'")))
                                  Assert.Equal(150D, CDec(Data.Value("select Period12 from Balances where Acc_ID = ?", GlobalSubs.ProfitAccID)))
                              End Sub)
    End Sub

    <Fact>
    Public Sub BalancesThatCannotBeUpdatedAreReported()
        Program.OnNewDatabase(Sub()
                                  ' count marks the messages already recorded, so only the
                                  ' messages this test causes are checked below.
                                  Dim fy = CStr(Today.Year), count = Ui.Messages.Count
                                  ' A fiscal year that is no number, and a GL line without its date.
                                  Ui.Run(Sub() GlobalSubs.CalcMovBal("FY one", "1020001"))
                                  ' This GL line leaves out Trans_Date. The second expected
                                  ' message depends on that.
                                  Data.Execute("insert into GL (Acc_ID, Trans_Type, Trans_ID, Fiscal_Year, TransMonth, Debit, Credit, DrCr, Line_Position) values ('1020001', 'JE', 'JE-NoDate', ?, 1, 10, 0, 'Dr', 1)", fy)
                                  Ui.Run(Sub() GlobalSubs.FromGLtoBalances(fy, "JE-NoDate"))
                                  Dim said = Ui.Messages.Skip(count).ToList()
                                  Assert.Contains(said, Function(m) m.Contains("The balances of account 1020001 for fiscal year FY one could not be updated"))
                                  Assert.Contains(said, Function(m) m.Contains("The balances of transaction JE-NoDate could not be updated"))
                              End Sub)
    End Sub

    ''' <summary>A sale for cash in fiscal month TransMonth, posted to Movements and Balances.</summary>
    Private Sub Post(ByVal fy As String, ByVal transId As String, ByVal month As Integer, ByVal amount As Decimal)
        ' Day 10 of the given month in the current year, as text in the same pattern
        ' OpenCalendarYear writes. For example, month 2 gives the year followed by -02-10
        ' 00:00:00.
        Dim day = New Date(Today.Year, month, 10).ToString("yyyy-MM-dd 00:00:00")
        ' The Dr line here and the Cr line below share Trans_ID and amount, so the entry balances.
        ' Line_Position numbers them 1 and 2.
        Data.Execute("insert into GL (Acc_ID, Trans_Type, Trans_ID, Trans_Date, Fiscal_Year, TransMonth, Debit, Credit, DrCr, Line_Position) values ('1020001', 'JE', ?, ?, ?, ?, ?, 0, 'Dr', 1)", transId, day, fy, month, amount)
        Data.Execute("insert into GL (Acc_ID, Trans_Type, Trans_ID, Trans_Date, Fiscal_Year, TransMonth, Debit, Credit, DrCr, Line_Position) values ('5010001', 'JE', ?, ?, ?, ?, 0, ?, 'Cr', 2)", transId, day, fy, month, amount)
        ' Balances are updated only after both lines exist, from the GL rows of this one
        ' transaction.
        Ui.Run(Sub() GlobalSubs.FromGLtoBalances(fy, transId))
    End Sub

    <Fact>
    Public Sub DocumentsAreNumberedPerTypeAndYear()
        Program.OnNewDatabase(Sub()
                                  Dim fy = CStr(Today.Year)
                                  ' With no JE rows the next JE number is 1, and with no SI rows
                                  ' the next SI document number is an empty string.
                                  Assert.Equal(1, Ui.Run(Function() GlobalSubs.GetNewTransNo(fy, "JE")))
                                  Assert.Equal("", Ui.Run(Function() GlobalSubs.GetDocNo("SI")))
                                  Data.Execute("insert into Transactions (Trans_ID, Trans_No, Fiscal_Year, Type) values (?, 4, ?, 'JE')", fy & "-JE-4", fy)
                                  Data.Execute("insert into SI (Trans_ID, SI_No, Fiscal_Year) values (?, '7', ?)", fy & "-SI-1", fy)
                                  ' Numbers carry on from the stored row of the same type and
                                  ' year: JE 4 gives 5. GE has no rows, so it still starts at 1.
                                  ' The text SI_No '7' gives '8'.
                                  Assert.Equal(5, Ui.Run(Function() GlobalSubs.GetNewTransNo(fy, "JE")))
                                  Assert.Equal(1, Ui.Run(Function() GlobalSubs.GetNewTransNo(fy, "GE")))
                                  Assert.Equal("8", Ui.Run(Function() GlobalSubs.GetDocNo("SI")))
                              End Sub)
    End Sub

    <Fact>
    Public Sub LockedYearsAndFiscalYearCrossings()
        Program.OnNewDatabase(Sub()
                                  Data.OpenCalendarYear()
                                  Dim fy = CStr(Today.Year)
                                  ' These are mid-year dates, one inside the opened year and one
                                  ' in the year after it.
                                  Dim inYear = New Date(Today.Year, 6, 15)
                                  Dim nextYear = New Date(Today.Year + 1, 6, 15)
                                  Assert.False(Ui.Run(Function() GlobalSubs.FYLocked(inYear)))
                                  ' Only Status changes. The same in-year date goes from unlocked
                                  ' to locked, while the date in the following year stays
                                  ' unlocked.
                                  Data.Execute("update FiscalYears set Status = 'Locked' where FY = ?", fy)
                                  Assert.True(Ui.Run(Function() GlobalSubs.FYLocked(inYear)))
                                  Assert.False(Ui.Run(Function() GlobalSubs.FYLocked(nextYear)))
                                  Data.Execute("insert into Transactions (Trans_ID, Trans_No, Fiscal_Year, Type) values (?, 1, ?, 'JE')", fy & "-JE-1", fy)
                                  ' The transaction's Fiscal_Year is fy. NoCrossFY gives True for
                                  ' a date inside fy and False for one in the next year.
                                  Assert.True(Ui.Run(Function() GlobalSubs.NoCrossFY(inYear, fy & "-JE-1")))
                                  Assert.False(Ui.Run(Function() GlobalSubs.NoCrossFY(nextYear, fy & "-JE-1")))
                              End Sub)
    End Sub

End Class
