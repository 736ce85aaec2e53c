Imports System.IO

''' <summary>
''' Control_Frm, the control and setup centre, driven as the program opens it (the main window's
''' menu items and buttons) and as a user fills it in.
''' </summary>
Public Class ControlTests

    Public Sub New()
        Program.Reset()
    End Sub

    ''' <summary>The program's Control_Frm (use on the UI thread).</summary>
    Private Shared ReadOnly Property Frm As Control_Frm
        Get
            Return Global.ELLEVIO.My.MyProject.Forms.Control_Frm
        End Get
    End Property

    Private Shared Function Unique(ByVal name As String) As String
        ' Eight hex digits of a new GUID keep each name apart from names saved by other tests or
        ' runs against the shared database.
        Return name & " " & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    Private Shared Function ConnFile() As String
        Return Path.Combine(Ui.Run(Function() GlobalSubs.LocalFolderPath), "ConnString.txt")
    End Function

    ''' <summary>Points the program at the database in folder, as the connection-string file does.</summary>
    Private Shared Sub Connect(ByVal folder As String)
        File.WriteAllText(ConnFile(), folder & vbNewLine)
        Ui.Run(Sub()
                   GlobalSubs.DBCheck()
                   InitialSettings.GetInitialSettings()
               End Sub)
    End Sub

    ''' <summary>Runs work on a new copy of the shipped database, then goes back to the shared one.</summary>
    Private Shared Sub OnNewDatabase(ByVal work As Action)
        Program.Start()
        Connect(Program.NewDataFolder())
        Try
            work()
        Finally
            ' Reconnecting in Finally means a failing work still leaves later tests on the shared
            ' database.
            Connect(Ui.DataFolder)
        End Try
    End Sub

    ''' <summary>The messages shown since count were.</summary>
    Private Shared Function Said(ByVal count As Integer) As String
        ' Skip(count) drops the messages present before the step, so Assert.Contains sees only
        ' what the step itself showed. Joining them with " | " makes one searchable string.
        Return String.Join(" | ", Ui.Messages.Skip(count))
    End Function

    Private Shared Sub Pick(ByVal box As ComboBox, ByVal text As String)
        ' Items are matched by their trimmed text. When none matches, FindIndex gives -1, which
        ' leaves the box with no selection.
        box.SelectedIndex = box.Items.Cast(Of Object).ToList().FindIndex(Function(i) i.ToString().Trim() = text)
    End Sub

    Private Shared Sub SelectRow(ByVal grid As DataGridView, ByVal id As String)
        ' First throws when no row's first cell holds id, so a missing account fails the test at
        ' this point.
        grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = id).Cells(0)
    End Sub

    ''' <summary>Main window, New Account, then the parent group, name and type.</summary>
    Private Shared Sub NewAccount(ByVal parent As String, ByVal name As String)
        Ui.Run(Sub()
                   ' The form is opened through the main window's menu item, so its fields are
                   ' filled in the state that item leaves them.
                   Program.Main.NewAccount_Tsm.PerformClick()
                   Pick(Frm.Parent_Cbx, parent)
                   Frm.Account_Txt.Text = name
                   Frm.Type_Cbx.SelectedItem = "Account"
                   Frm.Save_Btm.PerformClick()
               End Sub)
    End Sub

    ''' <summary>An .xls file of the rows, written through the spreadsheet stand-in.</summary>
    Private Shared Function Workbook(ByVal ParamArray rows()() As Object) As String
        ' A GUID file name in the temp folder keeps the files of repeated tests apart.
        Dim file = Path.Combine(Path.GetTempPath(), "ellevio-" & Guid.NewGuid().ToString("N") & ".xls")
        Dim book = New Microsoft.Office.Interop.Excel.Application().Workbooks.Add()
        For r = 0 To rows.Length - 1
            For c = 0 To rows(r).Length - 1
                ' Sheet rows and columns are 1-based, so rows(0)(0) lands in cell A1.
                book.Worksheets(1).Cells(r + 1, c + 1).Value = rows(r)(c)
            Next
        Next
        book.SaveAs(file)
        ' SaveAs has already written the file and cleared the changed flag, so closing without
        ' saving loses nothing.
        book.Close(False)
        Return file
    End Function

    <Fact>
    Public Sub DatabaseSetupConnectsANewFolder()
        Program.Start()
        Dim folder = Path.Combine(Path.GetTempPath(), Unique("ellevio-setup"))
        Directory.CreateDirectory(folder)
        ' Yes answers the prompts this step raises. Finally sets it back to No so later tests are
        ' not confirmed by accident.
        Ui.Answer = DialogResult.Yes
        Try
            Ui.Run(Sub()
                       GlobalSubs.PFFolderPath = Path.GetDirectoryName(GetType(Control_Frm).Assembly.Location)
                       Program.Main.DBConnection_Tsm.PerformClick()
                       Frm.Folder_Txt.Text = folder
                       Frm.Connect_Btm.PerformClick()
                   End Sub)
            Assert.True(File.Exists(Path.Combine(folder, "ETARDB", "ELLEVIO.mdb")))
            Assert.Equal(folder, File.ReadAllLines(ConnFile())(0))
            Assert.True(Ui.Run(Function() GlobalSubs.DBConnected AndAlso Frm.DBState_Lbl.Text.Contains(folder)))
        Finally
            Ui.Answer = DialogResult.No
            Connect(Ui.DataFolder)
        End Try
    End Sub

    <Fact>
    Public Sub DatabaseSetupRefusesAnEmptyFolder()
        Program.Start()
        Dim count = Ui.Messages.Count
        Ui.Run(Sub()
                   Program.Main.DBConnection_Tsm.PerformClick()
                   Frm.Folder_Txt.Text = ""
                   Frm.Connect_Btm.PerformClick()
               End Sub)
        Assert.Contains("choose an existing folder", Said(count))
        ' A refused empty folder must leave the connection file still naming the shared data
        ' folder.
        Assert.Equal(Ui.DataFolder, File.ReadAllLines(ConnFile())(0))
    End Sub

    <Fact>
    Public Sub CompanyInformationIsSavedAndTitlesTheMainWindow()
        Program.Start()
        Dim name = Unique("Company")
        Ui.Run(Sub()
                   Program.Main.CompanyInfo_Tsm.PerformClick()
                   Frm.CompanyName_Txt.Text = name
                   Frm.CompanyCity_Txt.Text = "Springfield"
                   Frm.CompanySave_Btm.PerformClick()
                   ' Clearing the name in memory first means the assertions below pass only if
                   ' GetInitialSettings reads the saved name back.
                   InitialSettings.CompanyName = ""
                   InitialSettings.GetInitialSettings()
               End Sub)
        Assert.Equal(name, Ui.Run(Function() InitialSettings.CompanyName))
        Assert.Equal("Springfield", Ui.Run(Function() InitialSettings.CompanyCity))
        Assert.True(Ui.Run(Function() InitialSettings.CompanySet))
        Assert.Equal(name & " - ELLEVIO", Ui.Run(Function() Program.Main.Text))
    End Sub

    ''' <summary>Saves local settings; gives back the culture they put in effect (a culture set
    ''' on the UI thread lasts to the end of that Ui.Run).</summary>
    Private Shared Function SaveLocalSettings(ByVal rate As String, ByVal currency As String) As String
        Return Ui.Run(Function()
                          Program.Main.Control_Btm.PerformClick()
                          Frm.InitialSetup_Btm.PerformClick()
                          Frm.LocalSettings_Btm.PerformClick()
                          Frm.TaxRate_Txt.Text = rate
                          If currency IsNot Nothing Then Frm.Curr_Cbx.SelectedItem = currency
                          Frm.LocalSave_Btm.PerformClick()
                          Return Threading.Thread.CurrentThread.CurrentCulture.Name
                      End Function)
    End Function

    <Fact>
    Public Sub LocalSettingsSaveTheTaxRateAndCurrency()
        Program.Start()
        Dim rate = Ui.Run(Function() InitialSettings.TaxRate)
        Try
            ' Choosing Canada - CAD is expected to switch the UI thread to the en-CA culture and
            ' to store the currency text in Country_Curr.
            Assert.Equal("en-CA", SaveLocalSettings("7.5", "Canada - CAD"))
            Assert.Equal(7.5D, Ui.Run(Function() InitialSettings.TaxRate))
            Assert.Equal("Canada - CAD", Data.Value("select Country_Curr from InitialSettings"))
        Finally
            ' The old rate is written as an invariant string, so a culture with a decimal comma
            ' cannot alter it. Country_Curr is emptied, and GetInitialSettings then reloads both.
            Data.Execute("update InitialSettings set TaxRate = ?, Country_Curr = ''", rate.ToString(Globalization.CultureInfo.InvariantCulture))
            Ui.Run(Sub() InitialSettings.GetInitialSettings())
        End Try
    End Sub

    <Fact>
    Public Sub LocalSettingsRefuseATaxRateThatIsNoNumber()
        Program.Start()
        Dim count = Ui.Messages.Count
        Dim rate = Ui.Run(Function() InitialSettings.TaxRate)
        ' Nothing leaves the currency box untouched, so only the bad rate is tried.
        SaveLocalSettings("seven", Nothing)
        Assert.Contains("enter the tax rate", Said(count))
        ' The stored rate must still equal the one read before the attempt.
        Assert.Equal(rate, CDec(Data.Value("select TaxRate from InitialSettings")))
    End Sub

    Private Shared Sub SaveFiscalYearSettings(ByVal year As String)
        Ui.Run(Sub()
                   Program.Main.FiscalYear_Tsm.PerformClick()
                   ' An April start, year 2024 and June for opening balances give the dates
                   ' asserted in the test below.
                   Frm.FirstMonth_Cbx.SelectedItem = "Apr"
                   Frm.FYYear_Txt.Text = year
                   Frm.OBMonth_Cbx.SelectedItem = "Jun"
                   Frm.FYSave_Btm.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub FiscalYearSettingsStartingInAprilGiveTheFiscalMonths()
        ' The test runs on a fresh database copy, since saved fiscal year settings turn the save
        ' button off and would change the shared data.
        OnNewDatabase(Sub()
                          SaveFiscalYearSettings("2024")
                          Ui.Run(Sub()
                                     Assert.True(InitialSettings.FYSet)
                                     ' Fiscal month 1 is calendar month 4 (April), and fiscal
                                     ' month 12 is March.
                                     Assert.Equal(4, InitialSettings.FYMthsNo(1))
                                     Assert.Equal("Mar", InitialSettings.FYMthsName(12))
                                     ' Q2 at index 7 fits July, the fourth month of a year
                                     ' starting in April.
                                     Assert.Equal("Q2", InitialSettings.FYQ(7))
                                     Assert.Equal("2024", InitialSettings.CurrentFY)
                                     ' A fiscal year named 2024 that starts in April ends on 31
                                     ' March 2025.
                                     Assert.Equal(New Date(2025, 3, 31), InitialSettings.LastDayinCurrFY)
                                     ' Opening balances start on the first day of the chosen
                                     ' month, June, in 2024.
                                     Assert.Equal(New Date(2024, 6, 1), InitialSettings.OBFirstDay)
                                     ' 10 February 2025 comes before April, so it belongs to
                                     ' fiscal year 2024.
                                     Assert.Equal("2024", GlobalSubs.GetFY(New Date(2025, 2, 10)))
                                     ' Once saved, the fiscal year settings cannot be saved again
                                     ' from the form.
                                     Assert.False(Frm.FYSave_Btm.Enabled)
                                 End Sub)
                      End Sub)
    End Sub

    <Fact>
    Public Sub FiscalYearSettingsRefuseAYearThatIsNoNumber()
        OnNewDatabase(Sub()
                          Dim count = Ui.Messages.Count
                          SaveFiscalYearSettings("20x4")
                          Assert.Contains("enter the year", Said(count))
                          ' A refused year leaves FYSet false and no row at all in FiscalYears.
                          Assert.False(Ui.Run(Function() InitialSettings.FYSet))
                          Assert.Equal(0, CInt(Data.Value("select count(*) as n from FiscalYears")))
                      End Sub)
    End Sub

    Private Shared Sub OpenFiscalYears()
        Ui.Run(Sub()
                   Program.Main.Control_Btm.PerformClick()
                   Frm.Tools_Btm.PerformClick()
                   Frm.FiscalYear_Btm.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub NextFiscalYearTakesTheBalancesCarriedForward()
        OnNewDatabase(Sub()
                          Data.OpenCalendarYear()
                          Dim y = Today.Year
                          ' A closing Period12 balance of 250 in year y is the amount expected as
                          ' the opening balance of year y + 1.
                          Data.Execute("insert into Balances (Acc_ID, FiscalYear, OB, Period12) values ('1020001', ?, 0, 250)", CStr(y))
                          OpenFiscalYears()
                          Ui.Run(Sub()
                                     ' NextFY adds year y + 1, and the carry-forward then runs
                                     ' from the selected row for year y.
                                     Frm.NextFY_Btm.PerformClick()
                                     SelectRow(Frm.DG_FY, CStr(y))
                                     Frm.CarryForward_Btm.PerformClick()
                                 End Sub)
                          Assert.Contains(CStr(y + 1), Ui.Run(Function() InitialSettings.FYs.ToList()))
                          ' In a calendar-year setup, the new year ends on 31 December of y + 1.
                          ' OB_CF = Y shows that balances were carried into it.
                          Assert.Equal(New Date(y + 1, 12, 31), CDate(Data.Value("select LastDayinFY from FiscalYears where FY = ?", CStr(y + 1))))
                          Assert.Equal("Y", Data.Value("select OB_CF from FiscalYears where FY = ?", CStr(y + 1)))
                          Assert.Equal(250D, CDec(Data.Value("select OB from Balances where Acc_ID = '1020001' and FiscalYear = ?", CStr(y + 1))))
                      End Sub)
    End Sub

    <Fact>
    Public Sub ALockedFiscalYearRefusesEntriesDatedInIt()
        OnNewDatabase(Sub()
                          Data.OpenCalendarYear()
                          ' Mid-June of the current year always lies inside the calendar fiscal
                          ' year opened above, whatever today is.
                          Dim day = New Date(Today.Year, 6, 15)
                          OpenFiscalYears()
                          Ui.Run(Sub() Frm.Lock_Btm.PerformClick())
                          Assert.True(Ui.Run(Function() GlobalSubs.FYLocked(day)))
                          Ui.Run(Sub() Frm.Unlock_Btm.PerformClick())
                          Assert.False(Ui.Run(Function() GlobalSubs.FYLocked(day)))
                      End Sub)
    End Sub

    <Fact>
    Public Sub NewAccountIsFoundAndCountedInItsGroupsTotal()
        OnNewDatabase(Sub()
                          Data.OpenCalendarYear()
                          Dim name = Unique("Rent"), y = CStr(Today.Year)
                          NewAccount("Operating Expenses", name)
                          Dim id = Ui.Run(Function() GlobalSubs.GetAcc_ID(name))
                          ' On a fresh copy the new id is fixed, so the first account added under
                          ' Operating Expenses can be expected as 6010002.
                          Assert.Equal("6010002", id)
                          Assert.Equal(name, Ui.Run(Function() GlobalSubs.GetAccount(id)))
                          Assert.Equal("Expense", Ui.Run(Function() GlobalSubs.GetAccountCat(id)))
                          ' A debit of 40 is posted in month 1 of year y. CalcMovBal for group 601
                          ' must then show it as the group's Period1 movement.
                          Data.Execute("insert into GL (Acc_ID, Trans_ID, Fiscal_Year, TransMonth, Debit, Credit, DrCr) values (?, 'T-1', ?, 1, 40, 0, 'Dr')", id, y)
                          Ui.Run(Sub() GlobalSubs.CalcMovBal(y, "601"))
                          Assert.Equal(40D, CDec(Data.Value("select Period1 from Movements where Acc_ID = '601' and FiscalYear = ?", y)))
                      End Sub)
    End Sub

    <Fact>
    Public Sub ADuplicateAccountNameIsRefused()
        Program.Start()
        Dim count = Ui.Messages.Count
        ' Cash on Hand already exists under Cash and Banks, so saving it again must be refused and
        ' the count stay at 1.
        NewAccount("Cash and Banks", "Cash on Hand")
        Ui.Run(Sub() Frm.CancelAcc_Btm.PerformClick())
        Assert.Contains("already exists", Said(count))
        Assert.Equal(1, CInt(Data.Value("select count(*) as n from COA where Account = 'Cash on Hand'")))
    End Sub

    <Fact>
    Public Sub OnlyAnAccountWithoutPostingsIsDeleted()
        Program.Start()
        Dim used = Unique("Used"), unused = Unique("Unused"), count = Ui.Messages.Count
        NewAccount("Operating Expenses", used)
        NewAccount("Operating Expenses", unused)
        Dim usedID = Ui.Run(Function() GlobalSubs.GetAcc_ID(used)), unusedID = Ui.Run(Function() GlobalSubs.GetAcc_ID(unused))
        ' A single posting, even in year 2000, is enough to mark usedID as used.
        Data.Execute("insert into GL (Acc_ID, Trans_ID, Fiscal_Year, TransMonth, Debit, Credit, DrCr) values (?, ?, '2000', 1, 5, 0, 'Dr')", usedID, Unique("T"))
        ' Yes confirms both deletions, so only the posting check can stop the used one.
        Ui.Answer = DialogResult.Yes
        Try
            Ui.Run(Sub()
                       SelectRow(Frm.DG_COA, usedID)
                       Frm.Delete_Btm.PerformClick()
                       SelectRow(Frm.DG_COA, unusedID)
                       Frm.Delete_Btm.PerformClick()
                   End Sub)
        Finally
            Ui.Answer = DialogResult.No
        End Try
        Assert.Contains("cannot be deleted", Said(count))
        Assert.Equal(1, CInt(Data.Value("select count(*) as n from COA where Acc_ID = ?", usedID)))
        Assert.Equal(0, CInt(Data.Value("select count(*) as n from COA where Acc_ID = ?", unusedID)))
    End Sub

    <Fact>
    Public Sub NewCustomerIsListedInTheSalesInvoiceWithItsAddress()
        Program.Start()
        Dim name = Unique("Customer")
        Ui.Run(Sub()
                   Program.Main.NewCustomer_Tsm.PerformClick()
                   Frm.CustName_Txt.Text = name
                   Frm.CustCompany_Txt.Text = name & " Ltd"
                   Frm.CustStreet_Txt.Text = "1 Main Street"
                   Frm.CustSave_Btm.PerformClick()
               End Sub)
        Dim shown = Ui.Run(Function()
                               ' A new SI_Frm is made and disposed here. Populate_Customers fills
                               ' its list, and GetCustomersInfo fills the address labels from the
                               ' name typed.
                               Dim si As New SI_Frm()
                               si.Populate_Customers()
                               si.Customer_Cbx.Text = name
                               si.GetCustomersInfo()
                               ' The results are turned into strings so that one array compares
                               ' all three.
                               Dim result = {CStr(si.Customer_Cbx.Items.Contains(name)), si.CustomerName_Lbl.Text, si.CustomerStreetNo_Lbl.Text}
                               si.Dispose()
                               Return result
                           End Function)
        Assert.Equal({"True", name & " Ltd", "1 Main Street"}, shown)
        Assert.StartsWith("1010001", Ui.Run(Function() GlobalSubs.GetAcc_ID(name)))
    End Sub

    <Fact>
    Public Sub ImportedCustomersFileAddsCustomersAndTheirGroup()
        Program.Start()
        Dim name = Unique("Imported"), group = Unique("Importers"), count = Ui.Messages.Count
        ' The sheet holds a header row, one new customer in a new group, and a row named Cash on
        ' Hand, which the import is expected to skip. The zip code is written as the number 12345.
        Dim file = Workbook({"Customer Name", "Customer Group", "Company Name", "Street", "City", "Zip Code", "Country", "Phone No", "Fax No"},
                            {name, group, "Imported Ltd", "2 High Street", "Town", 12345, "Land", "555 0100", ""},
                            {"Cash on Hand", "", "", "", "", "", "", "", ""})
        Ui.Run(Sub()
                   Program.Main.ImportCustomers_Tsm.PerformClick()
                   Frm.CustFile_Txt.Text = file
                   Frm.CustImport_Btm.PerformClick()
               End Sub)
        Dim id = Ui.Run(Function() GlobalSubs.GetAcc_ID(name))
        Assert.Contains("1 customers imported; 1 skipped", Said(count))
        Assert.Equal(group, Data.Value("select ParentName from COA where Acc_ID = ?", id))
        ' The new group is expected under parent 101.
        Assert.Equal("101", Data.Value("select Parent from COA where Account = ? and Type = 'Group'", group))
        ' The zip code written as a number in the sheet is stored as the text 12345.
        Assert.Equal("12345", Data.Value("select CustZipCode from Customers_Details where Acc_ID = ?", id))
    End Sub

    <Fact>
    Public Sub OpeningBalancesAreImportedOnlyWhenBalanced()
        OnNewDatabase(Sub()
                          Data.OpenCalendarYear()
                          Dim y = CStr(Today.Year), count = Ui.Messages.Count
                          Dim head = New Object() {"Account ID", "Account", "Debit", "Credit"}
                          Ui.Run(Sub()
                                     Program.Main.ImportOB_Tsm.PerformClick()
                                     ' Debits of 100 against credits of 90 are refused as
                                     ' unbalanced. A row may name its account by ID or, as the
                                     ' second row does, by name alone.
                                     Frm.OBFile_Txt.Text = Workbook(head, {"1020001", "", 100, ""}, {"", "Owner's Capital", "", 90})
                                     Frm.OBImport_Btm.PerformClick()
                                 End Sub)
                          Assert.Contains("not balanced", Said(count))
                          ' Nothing is written to Movements for the refused file.
                          Assert.Null(Data.Value("select OB from Movements where Acc_ID = '1020001' and FiscalYear = ?", y))
                          Ui.Run(Sub()
                                     ' With 100 against 100 the import goes through, and the
                                     ' Owner's Capital credit is expected on account 3000001.
                                     Frm.OBFile_Txt.Text = Workbook(head, {"1020001", "", 100, ""}, {"", "Owner's Capital", "", 100})
                                     Frm.OBImport_Btm.PerformClick()
                                 End Sub)
                          Assert.Equal(100D, CDec(Data.Value("select OB from Balances where Acc_ID = '1020001' and FiscalYear = ?", y)))
                          Assert.Equal(100D, CDec(Data.Value("select Period12 from Balances where Acc_ID = '3000001' and FiscalYear = ?", y)))
                          Assert.True(Ui.Run(Function() InitialSettings.OBSet))
                      End Sub)
    End Sub

    Private Shared Sub BackupOrRestore(ByVal file As String, ByVal restore As Boolean)
        ' Yes answers the backup or restore confirmation, and Finally sets it back to No.
        Ui.Answer = DialogResult.Yes
        Try
            Ui.Run(Sub()
                       Program.Main.BackupRestore_Btm.PerformClick()
                       Frm.BackupFile_Txt.Text = file
                       If restore Then Frm.Restore_Btm.PerformClick() Else Frm.Backup_Btm.PerformClick()
                   End Sub)
        Finally
            Ui.Answer = DialogResult.No
        End Try
    End Sub

    <Fact>
    Public Sub RestoreBringsBackTheBackedUpData()
        OnNewDatabase(Sub()
                          Dim backup = Path.Combine(Path.GetTempPath(), Unique("ellevio-backup") & ".mdb")
                          Data.Execute("update InitialSettings set CompanyName = 'Before Backup'")
                          BackupOrRestore(backup, False)
                          ' The name changes between backup and restore, so only a real restore
                          ' brings back Before Backup, both in the table and in the settings in
                          ' memory.
                          Data.Execute("update InitialSettings set CompanyName = 'After Backup'")
                          BackupOrRestore(backup, True)
                          Assert.Equal("Before Backup", Data.Value("select CompanyName from InitialSettings"))
                          Assert.Equal("Before Backup", Ui.Run(Function() InitialSettings.CompanyName))
                      End Sub)
    End Sub

    <Fact>
    Public Sub RestoreRefusesAFileThatIsNoDatabase()
        OnNewDatabase(Sub()
                          Dim text = Path.Combine(Path.GetTempPath(), Unique("ellevio-notes") & ".txt"), count = Ui.Messages.Count
                          ' A text file given as the backup must be refused, and the current data
                          ' kept.
                          File.WriteAllText(text, "not a database")
                          Data.Execute("update InitialSettings set CompanyName = 'Kept'")
                          BackupOrRestore(text, True)
                          Assert.Contains("not an ELLEVIO database", Said(count))
                          Assert.Equal("Kept", Data.Value("select CompanyName from InitialSettings"))
                      End Sub)
    End Sub

    ''' <summary>Control > Initial Setup > Local Settings, Sales > Sales Invoice, Control > Options,
    ''' the Sales Invoice again (the home screen for its button): then the toolbar's Control button
    ''' (which the Control menu's items click) and the home screen's Control button bring Control to the front.</summary>
    <Fact>
    Public Sub AnOpenControlWindowComesToTheFront()
        Program.Start()
        Dim front = Ui.Run(Function()
                               Dim m = Program.Main, home = Global.ELLEVIO.My.MyProject.Forms.MainC_Frm.Control_Btm
                               ' Select runs the same steps once per button. Each run starts with
                               ' CloseAllToolStripMenuItem, so the second run does not inherit
                               ' windows from the first. ToArray makes both runs happen inside
                               ' this Ui.Run.
                               Return New Object() {m.Control_Btm, home}.Select(Function(button)
                                                                                    m.CloseAllToolStripMenuItem.PerformClick()
                                                                                    m.InitialSetup_Smn.PerformClick()
                                                                                    Frm.LocalSettings_Btm.Focus()
                                                                                    Frm.LocalSettings_Btm.PerformClick()
                                                                                    m.SI_Btm.PerformClick()
                                                                                    m.OptionsToolStripMenuItem.PerformClick()
                                                                                    m.OpenedForms_Btm.PerformClick()
                                                                                    m.OpenedForms_Btm.DropDownItems("SI_Frm").PerformClick()
                                                                                    ' For the home screen's button, Home_Btm is clicked
                                                                                    ' first so that screen is showing.
                                                                                    If button Is home Then m.Home_Btm.PerformClick()
                                                                                    button.PerformClick()
                                                                                    ' The run passes only when the Control form is the
                                                                                    ' active MDI child.
                                                                                    Return m.ActiveMdiChild Is Frm
                                                                                End Function).ToArray()
                           End Function)
        Assert.Equal({True, True}, front)
    End Sub

    <Fact>
    Public Sub AnOptionSavedIsReadBackByGetSettings()
        Program.Start()
        ' ShowInfo is read first so that the test can flip it and later put it back.
        Dim shown = Ui.Run(Function() Global.ELLEVIO.Settings.ShowInfo)
        Try
            Ui.Run(Sub()
                       Program.Main.OptionsToolStripMenuItem.PerformClick()
                       Frm.General_Btm.PerformClick()
                       Frm.ShowInfo_Chx.Checked = Not shown
                       Frm.OptionsSave_Btm.PerformClick()
                       ' Resetting the value in memory before GetSettings means the check passes
                       ' only if the saved option is read back.
                       Global.ELLEVIO.Settings.ShowInfo = shown
                       Global.ELLEVIO.Settings.GetSettings()
                   End Sub)
            Assert.Equal(Not shown, Ui.Run(Function() Global.ELLEVIO.Settings.ShowInfo))
        Finally
            Ui.Run(Sub()
                       ' Saving the old value again restores the option for later tests.
                       Frm.ShowInfo_Chx.Checked = shown
                       Frm.OptionsSave_Btm.PerformClick()
                   End Sub)
        End Try
    End Sub

End Class
