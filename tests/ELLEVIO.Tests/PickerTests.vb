''' <summary>
''' The account and customer pickers, opened by the forms that use them: the choice lands in the
''' caller, and a list closed by one caller starts clean for the next.
''' </summary>
Public Class PickerTests

    ''' <summary>
    ''' xUnit builds a new instance for each fact, so this reset runs ahead of every test in the
    ''' class.
    ''' </summary>
    Public Sub New()
        Program.Reset()
    End Sub

    <Fact>
    Public Sub ChoosingAnAccountFromTheJournalGridFillsTheLine()
        Program.Start()
        Data.OpenCalendarYear()
        Dim Name = UniqueName("JE account")
        Dim ID = AddAccount(Name, "601", "Expense")
        ' The picker is opened modally from inside Ui.Run, so the handler that answers it has to
        ' be installed before the form that opens it is touched.
        ChooseNext(Name)
        Dim Line = Ui.Run(Function()
                              Dim JE = Global.ELLEVIO.My.MyProject.Forms.JE_Frm
                              JE.MdiParent = Global.ELLEVIO.My.MyProject.Forms.Main_Frm
                              JE.Show()
                              JE.New_Btm.PerformClick()
                              ' Column 1 of row 0 is made current because the pick fills the line
                              ' the cursor is on; the assert then expects the account name in
                              ' column 0 and its ID in column 1.
                              JE.DG_Entry.CurrentCell = JE.DG_Entry(1, 0)
                              JE.SelectAcc_Btm.PerformClick()
                              Return {CStr(JE.DG_Entry(0, 0).Value), CStr(JE.DG_Entry(1, 0).Value)}
                          End Function)
        ' The values are read inside Ui.Run, then the entry is cancelled, and only then compared,
        ' so a failing assert still leaves the entry cancelled.
        CancelEntry(Sub() Global.ELLEVIO.My.MyProject.Forms.JE_Frm.Cancel_Btm.PerformClick())
        Assert.Equal({Name, ID}, Line)
    End Sub

    <Fact>
    Public Sub ChoosingACustomerFillsTheOrdersCustomerAndAddress()
        Program.Start()
        Data.OpenCalendarYear()
        Dim Name = UniqueName("Customer"), Company = UniqueName("Company")
        Dim ID = AddAccount(Name, "1010001", "Customer")
        ' The details row is keyed by the new Acc_ID, with "C" and that ID as its Customer_ID;
        ' Springfield is the city the assert expects on the order's city label.
        Data.Execute("insert into Customers_Details (Acc_ID, Customer_ID, CustCompanyName, CustStreet, CustCity, CustZipCode, CustCountry, CustPhoneNo, CustFaxNo) values (?, ?, ?, '1 Main St', 'Springfield', '1000', 'Nowhere', '555', '556')", ID, "C" & ID, Company)
        ' The list is searched by company name, yet the order's customer box is expected to show
        ' the account name and its name label the company.
        ChooseNext(Company)
        Dim Shown = Ui.Run(Function()
                               Dim SO = Global.ELLEVIO.My.MyProject.Forms.SO_Frm
                               SO.MdiParent = Global.ELLEVIO.My.MyProject.Forms.Main_Frm
                               SO.Show()
                               SO.New_Btm.PerformClick()
                               SO.FindCustomer_Btm.PerformClick()
                               Return {SO.Customer_Cbx.Text, SO.CustomerName_Lbl.Text, SO.CustomerCity_Lbl.Text}
                           End Function)
        CancelEntry(Sub() Global.ELLEVIO.My.MyProject.Forms.SO_Frm.Cancel_Btm.PerformClick())
        Assert.Equal({Name, Company, "Springfield"}, Shown)
    End Sub

    <Fact>
    Public Sub TheAdvanceFilterKeepsOnlyTheTickedAccounts()
        Program.Start()
        Data.OpenCalendarYear()
        ' The handler ticks column 0 only on rows whose column 1 holds 1020001 or 1020002, so
        ' every other account is unticked before OK.
        Ui.OnDialog = Function(f)
                          f.BeginInvoke(Sub()
                                            For Each R As DataGridViewRow In CType(f, AccountScr2_Frm).DG_Accounts.Rows
                                                R.Cells(0).Value = R.Cells(1).Value = "1020001" Or R.Cells(1).Value = "1020002"
                                            Next
                                            CType(f, AccountScr2_Frm).OK_Btm.PerformClick()
                                        End Sub)
                          Return True
                      End Function
        Dim Kept = Ui.Run(Function()
                              Dim FS = Global.ELLEVIO.My.MyProject.Forms.FinancialStatements_Frm
                              FS.MdiParent = Global.ELLEVIO.My.MyProject.Forms.Main_Frm
                              FS.Show()
                              ' Zero balances are kept in so the report rows depend only on the
                              ' ticks; the assert expects exactly the two ticked accounts, in
                              ' report order.
                              FS.Stat_Type_Lst.SelectedItem = "Balance Sheet"
                              FS.ExcludeZeros_Chx.Checked = False
                              FS.AdvanceFilterToolStripMenuItem.PerformClick()
                              ' Trim drops the padding around the report's account names so they
                              ' compare with the plain names.
                              Return FS.DG_Report.Rows.Cast(Of DataGridViewRow).Select(Function(R) Trim(R.Cells(0).Value)).ToList()
                          End Function)
        Assert.Equal({"Cash on Hand", "Bank Account"}, Kept)
    End Sub

    <Fact>
    Public Sub ANewExpenseAccountFromTheCreditCardUploadIsInTheChart()
        Program.Start()
        Dim Name = UniqueName("Card expense")
        ' The helper's result tells whether the upload's account list picked up the new name; the
        ' chart itself is checked through the Tag of its Type 'Account' row.
        Dim Listed = NewExpenseAccount(Name)
        Assert.Equal("Expense", Data.Value("select Tag from COA where Account = ? and Type = 'Account'", Name))
        Assert.True(Listed)
    End Sub

    <Fact>
    Public Sub AnAccountNameInUseIsRefused()
        Program.Start()
        ' Messages are cleared first so the check below sees only what this refusal showed.
        Ui.Messages.Clear()
        NewExpenseAccount("General Expenses")
        ' A count of 1 shows that no second row with the seeded name was added.
        Assert.Equal(1, CInt(Data.Value("select count(*) as n from COA where Account = 'General Expenses'")))
        Assert.Contains(Ui.Messages, Function(M) M.Contains("already exists"))
    End Sub

    <Fact>
    Public Sub AnEmptySearchFromTheMainWindowListsAllAccountsAfterALimitedCaller()
        Program.Start()
        Data.OpenCalendarYear()
        Dim Listed As New List(Of Integer)
        ' The limited caller runs first; if its filter were kept, the main window's empty search
        ' would also list only revenue accounts and the second count would fail.
        For Each Open As Action In {Sub()
                                        Global.ELLEVIO.My.MyProject.Forms.Main_Frm.SalesAnalysis_Btm.PerformClick()
                                        Global.ELLEVIO.My.MyProject.Forms.SalesAnalysis_Frm.Find_Btm.PerformClick()
                                    End Sub,
                                    Sub() Global.ELLEVIO.My.MyProject.Forms.Main_Frm.AccountsList_Btm.PerformClick()}
            ' The handler records how many rows the list holds when shown, then closes it so the
            ' modal call returns and the loop goes on.
            Ui.OnDialog = Function(f)
                              Listed.Add(CType(f, AccountList_Frm).DG_Accounts.Rows.Count)
                              f.Close()
                              Return True
                          End Function
            Ui.Run(Open)
        Next
        ' Expected counts come straight from COA: revenue accounts for the sales analysis, every
        ' row for the main window.
        Assert.Equal({CInt(Data.Value("select count(*) as n from COA where Cat = 'Revenue'")), CInt(Data.Value("select count(*) as n from COA"))}, Listed)
    End Sub

    <Fact>
    Public Sub AGridClickLeavesNothingForTheListsOtherCallers()
        Program.Start()
        Data.OpenCalendarYear()
        ' The forms collection is read once on the UI thread and reused by every action below.
        Dim Forms = Ui.Run(Function() Global.ELLEVIO.My.MyProject.Forms)
        Dim Listed As New List(Of Integer)
        ' Here the unrestricted caller comes first; before each caller a grid click on the guided
        ' entry runs, and the list must still show what that caller asks for.
        For Each Open As Action In {Sub() Forms.Main_Frm.AccountsList_Btm.PerformClick(),
                                    Sub()
                                        Forms.MainC_Frm.Sales_Btm.PerformClick()
                                        Forms.MainC_Frm.SalesInvoice_Btm.PerformClick()
                                        Forms.SI_Frm.New_Btm.PerformClick()
                                        Forms.SI_Frm.FindAccount_Btm.PerformClick()
                                    End Sub}
            ' A click on an empty account cell of the guided entry's credit grid, in a new entry.
            Ui.Run(Sub()
                       Forms.MainC_Frm.Entries_Btm.PerformClick()
                       Forms.MainC_Frm.Button4.PerformClick()
                       Forms.GE_Frm.New_Btm.PerformClick()
                       Forms.GE_Frm.TransactionType_Cbx.SelectedItem = "Expenses Payment"
                       Forms.GE_Frm.Cr_Entry.CurrentCell = Forms.GE_Frm.Cr_Entry(1, 0)
                       ' OnCellClick is protected, so it is called by reflection on cell (1, 0) to
                       ' raise the grid's CellClick as a mouse click would.
                       GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Forms.GE_Frm.Cr_Entry, {New DataGridViewCellEventArgs(1, 0)})
                   End Sub)
            Ui.OnDialog = Function(f)
                              Listed.Add(CType(f, AccountList_Frm).DG_Accounts.Rows.Count)
                              f.Close()
                              Return True
                          End Function
            Ui.Run(Open)
        Next
        CancelEntry(Sub() Forms.SI_Frm.Cancel_Btm.PerformClick())
        CancelEntry(Sub() Forms.GE_Frm.Cancel_Btm.PerformClick())
        ' The second caller, the sales invoice's account search, is expected to list only Type
        ' 'Account' rows in Revenue.
        Assert.Equal({CInt(Data.Value("select count(*) as n from COA")), CInt(Data.Value("select count(*) as n from COA where Type = 'Account' and Cat = 'Revenue'"))}, Listed)
    End Sub

    <Fact>
    Public Sub ChoosingFromTheMainWindowOpensTheAccountStatement()
        Program.Start()
        Data.OpenCalendarYear()
        Dim Name = UniqueName("Browsed account")
        Dim ID = AddAccount(Name, "601", "Expense")
        ChooseNext(Name)
        Dim Shown = Ui.Run(Function()
                               Global.ELLEVIO.My.MyProject.Forms.Main_Frm.AccountsList_Btm.PerformClick()
                               ' From the main window the choice opens the account statement,
                               ' whose ID box must hold the chosen account's ID.
                               Return Global.ELLEVIO.My.MyProject.Forms.AccStatement_Frm.AccID_Txt.Text
                           End Function)
        Assert.Equal(ID, Shown)
    End Sub

    Private Shared Function UniqueName(ByVal Prefix As String) As String
        ' The first 8 of the GUID's 32 hex digits are appended, so each run adds a name no earlier
        ' run left in the data.
        Return Prefix & " " & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ''' <summary>Adds an account (Type 'Account') under a seeded group; gives back its Acc_ID.</summary>
    Private Shared Function AddAccount(ByVal Name As String, ByVal Parent As String, ByVal Tag As String) As String
        Return Data.NewAccount(Name, Parent, Tag)
    End Function

    ''' <summary>On the next list shown: type the text, click the first row, then Select.</summary>
    Private Shared Sub ChooseNext(ByVal Text As String)
        Ui.OnDialog = Function(f)
                          ' Run after the timer tick, so that what the choice shows can be answered.
                          f.BeginInvoke(Sub()
                                            ' The search box is the form's first TextBox and the
                                            ' list its first DataGridView; the rows are filtered
                                            ' by the text just typed.
                                            f.Controls.OfType(Of TextBox)().First().Text = Text
                                            Dim G = f.Controls.OfType(Of DataGridView)().First()
                                            ' With no match no row is made current and OK is still
                                            ' clicked, which leaves the dialog open until the next
                                            ' line.
                                            If G.Rows.Count > 0 Then G.CurrentCell = G(0, 0)
                                            CType(f.Controls("OK_Btm"), Button).PerformClick()
                                            ' The form is closed if OK did not close it, so the
                                            ' modal call that opened it always returns.
                                            If f.Visible Then f.Close()
                                        End Sub)
                          Return True
                      End Function
    End Sub

    ''' <summary>Creates an expense account through the credit-card upload's New button; tells
    ''' whether the upload's account list shows it after.</summary>
    Private Shared Function NewExpenseAccount(ByVal Name As String) As Boolean
        Ui.OnDialog = Function(f)
                          f.BeginInvoke(Sub()
                                            ' Only the account name is filled in; the expense tag
                                            ' comes from the upload's New button.
                                            CType(f, NewAccount_Frm).Account_Txt.Text = Name
                                            CType(f, NewAccount_Frm).Save_Btm.PerformClick()
                                            If f.Visible Then f.Close()
                                        End Sub)
                          Return True
                      End Function
        Return Ui.Run(Function()
                          Dim CC = Global.ELLEVIO.My.MyProject.Forms.CreditCard_Frm
                          CC.Show()
                          CC.New_Btm.PerformClick()
                          ' The check is on the upload's Account list, made after the New dialog
                          ' has closed.
                          Dim Listed = CC.Account.Items.Contains(Name)
                          CC.Close()
                          Return Listed
                      End Function)
    End Function

    ''' <summary>Cancels the entry in progress (the Cancel button), answering Yes to its question.</summary>
    Private Shared Sub CancelEntry(ByVal Cancel As Action)
        ' Yes holds only for the cancel's question; setting No back afterwards leaves any later
        ' question answered No.
        Ui.Answer = DialogResult.Yes
        Ui.Run(Cancel)
        Ui.Answer = DialogResult.No
    End Sub
End Class
