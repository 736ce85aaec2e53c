Imports System.IO
Imports ELLEVIO.My

''' <summary>The journal entry, guided entry, sales order and credit-card statement forms as the
''' home screen opens them, driven through their buttons and grids; the rows and balances they leave.</summary>
Public Class EntryFormTests
    Implements IDisposable

    ''' <summary>
    ''' This is the tax rate read before each test. Dispose writes it back, so the 10% set by
    ''' SaveGuided, SaveOrder and others stays within the test that set it.
    ''' </summary>
    Private ReadOnly Rate As String

    ''' <summary>Each test has an open year; the tax rate it sets is put back afterwards.</summary>
    Public Sub New()
        ' Program.Reset runs first, then OpenCalendarYear, so every test has the current year open
        ' before any entry is dated.
        Program.Reset()
        Data.OpenCalendarYear()
        ' The invariant culture writes a fractional rate with a point, whatever the machine's
        ' culture is, when the text is bound back in SetTaxRate.
        Rate = Convert.ToString(Data.Value("select TaxRate from InitialSettings"), Globalization.CultureInfo.InvariantCulture)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit calls Dispose after each test, including one that failed.
        SetTaxRate(Rate)
    End Sub

    Private Shared Sub SetTaxRate(ByVal rate As String)
        ' The update has no where clause, so every InitialSettings row gets the rate.
        ' GetInitialSettings then reads the settings again so that forms opened afterwards use the
        ' new rate.
        Data.Execute("update InitialSettings set TaxRate = ?", rate)
        Ui.Run(Sub() InitialSettings.GetInitialSettings())
    End Sub

    ''' <summary>An account (Type 'Account') under a seeded group; gives back its name and Acc_ID.</summary>
    Friend Shared Function NewAccount(ByVal parent As String, ByVal cat As String, ByVal tag As String) As String()
        ' An eight-hex-digit suffix from a new Guid keeps the name unique among the accounts that
        ' tests leave in the database. This lets PickAccount's search by name reach this account
        ' and no other.
        Dim name = cat & " " & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' Index 0, the name, is what the forms pick and show. Index 1, the Acc_ID, is what GL and
        ' Balance rows are checked against.
        Return {name, Data.NewAccount(name, parent, tag)}
    End Function

    Private Shared Function Balance(ByVal id As String) As Decimal
        ' Period12 is the balance at the last month. If no Balances row is found, Data.Value gives
        ' Nothing, and If turns that into 0.
        Return CDec(If(Data.Value("select Period12 from Balances where Acc_ID = ? and FiscalYear = ?", id, CStr(Today.Year)), 0))
    End Function

    ''' <summary>The GL lines of a transaction as "Acc_ID Debit Credit".</summary>
    Private Shared Function GL(ByVal transID As String) As String()
        ' Rows are ordered by Acc_ID and then Debit so that expected arrays can be written in a
        ' fixed order. CDec makes an amount print as 75 rather than in a column's own format.
        Return Data.Rows("select Acc_ID, Debit, Credit from GL where Trans_ID = ? order by Acc_ID, Debit", transID).Select(Function(r) CStr(r("Acc_ID")) & " " & CDec(r("Debit")) & " " & CDec(r("Credit"))).ToArray()
    End Function

    ''' <summary>Clicks a button as a user can: only while it is enabled.</summary>
    Friend Shared Sub Press(ByVal button As Object, Optional ByVal answer As DialogResult = DialogResult.No)
        ' The answer holds only for this click. It goes back to No afterwards, so later prompts
        ' are not answered Yes by a leftover value.
        Ui.Answer = answer
        ' A disabled button is left unclicked, as a user could not click it. Tests read
        ' Save_Btm.Enabled to learn whether validation passed.
        If button.Enabled Then button.PerformClick()
        Ui.Answer = DialogResult.No
    End Sub

    Private Shared Sub PressEnter(ByVal box As Control)
        ' OnKeyDown is protected, so it is invoked by reflection on Control with an Enter key, as
        ' if Enter were pressed in the box. The tests use this to load an entry by the number
        ' typed in TransNo_Txt.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {New KeyEventArgs(Keys.Enter)})
    End Sub

    ''' <summary>Picks the account of a row through the form's Select Account button and the list.</summary>
    Private Shared Sub PickAccount(ByVal grid As DataGridView, ByVal row As Integer, ByVal button As Object, ByVal name As String)
        ' The row's first cell is made current so the account picked from the list goes to that
        ' row.
        grid.CurrentCell = grid(0, row)
        ' When the account list opens, this handler finds the row whose second cell equals the
        ' name, selects it and presses OK. If no row matches, it closes the list, and the grid row
        ' is left without an account.
        Ui.OnDialog = Function(f)
                          Dim list = CType(f, AccountList_Frm)
                          Dim found = list.DG_Accounts.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) CStr(r.Cells(1).Value) = name)
                          If found Is Nothing Then list.Close() : Return True
                          list.DG_Accounts.CurrentCell = found.Cells(0)
                          list.OK_Btm.PerformClick()
                          Return True
                      End Function
        Press(button)
    End Sub

    ''' <summary>Opens a form from the home screen (its section button, then its own) and starts a new
    ''' entry, cancelling one left unsaved.</summary>
    Friend Shared Function OpenNew(Of T As Form)(ByVal section As Func(Of MainC_Frm, Button), ByVal opener As Func(Of MainC_Frm, Button)) As T
        section(MyProject.Forms.MainC_Frm).PerformClick()
        opener(MyProject.Forms.MainC_Frm).PerformClick()
        ' Single throws unless exactly one child form of type T is open under the main window, so
        ' each form type is opened once and reused across tests.
        Dim f = Program.Main.MdiChildren.OfType(Of T)().Single()
        Dim strip = CType(f.Controls.Find("Control_Stp", True)(0), ToolStrip)
        ' Cancel answered Yes throws away an entry that an earlier test left in the reused form.
        ' New then starts a blank one. Press skips either button while it is disabled.
        Press(strip.Items("Cancel_Btm"), DialogResult.Yes)
        Press(strip.Items("New_Btm"))
        Return f
    End Function

    ''' <summary>A journal entry of Dr debit / Cr credit lines; validated, saved, its Trans_ID.</summary>
    Friend Shared Function SaveJournal(ByVal debit As String, ByVal credit As String, ByVal amount As String, Optional ByVal creditAmount As String = Nothing) As String
        ' The Trans_ID is read from the form after Save. It is empty when validation left Save
        ' disabled, which UnbalancedJournalEntryIsRefused relies on.
        Return Ui.Run(Function()
                          Dim je = OpenNew(Of JE_Frm)(Function(h) h.Entries_Btm, Function(h) h.Button3)
                          je.TransDesc_Txt.Text = "Journal " & amount
                          PickAccount(je.DG_Entry, 0, je.SelectAcc_Btm, debit)
                          ' The grid columns used are 0 for the account, 2 for the Dr/Cr side and
                          ' 3 for the amount. Passing a creditAmount that differs from amount
                          ' makes the entry unbalanced.
                          TypeCell(je.DG_Entry, 2, 0, "Dr")
                          TypeCell(je.DG_Entry, 3, 0, amount)
                          PickAccount(je.DG_Entry, 1, je.SelectAcc_Btm, credit)
                          TypeCell(je.DG_Entry, 2, 1, "Cr")
                          TypeCell(je.DG_Entry, 3, 1, If(creditAmount, amount))
                          ' Validate comes before Save because Press clicks Save only once
                          ' validation has enabled it.
                          Press(je.Validate_Btm)
                          Press(je.Save_Btm)
                          Return je.TransID_Txt.Text
                      End Function)
    End Function

    <Fact>
    Public Sub JournalEntrySavedPostsItsLinesAndIsFoundAgain()
        ' Both accounts are new in each test, so their balances start at zero and count only this
        ' test's postings.
        Dim exp = NewAccount("601", "Expense", "Expense"), cash = NewAccount("102", "Asset", "Cash")
        Dim id = SaveJournal(exp(0), cash(0), "75")
        ' A two-line entry gives three GL rows, since 3010001 also takes the 75 debit. The
        ' expected order assumes the new cash account's Acc_ID sorts before 3010001 and the
        ' expense account's after it.
        Assert.Equal({cash(1) & " 0 75", "3010001 75 0", exp(1) & " 75 0"}, GL(id))
        ' Period12 shows +75 on the expense after a 75 debit and -75 on the cash account after a
        ' 75 credit.
        Assert.Equal({75D, -75D}, {Balance(exp(1)), Balance(cash(1))})
        Dim shown = Ui.Run(Function()
                               Dim je = MyProject.Forms.JE_Frm
                               ' New followed by Cancel clears the form, so the values read after
                               ' Enter come from the saved entry and not from what the form was
                               ' still showing.
                               Press(je.New_Btm)
                               Press(je.Cancel_Btm, DialogResult.Yes)
                               ' Trans_ID is the fiscal year, the type and the number joined by
                               ' '-', as in the fy & "-JE-4" ids of DatabaseTests. Index 2 is
                               ' therefore the number typed into TransNo_Txt.
                               je.TransNo_Txt.Text = id.Split("-"c)(2)
                               PressEnter(je.TransNo_Txt)
                               Return {je.TransID_Txt.Text, CStr(je.DG_Entry(0, 0).Value), CStr(je.DG_Entry(2, 0).Value), CStr(je.DG_Entry(3, 0).Value), CStr(je.DG_Entry(0, 1).Value)}
                           End Function)
        Assert.Equal({id, exp(0), "Dr", "75", cash(0)}, shown)
    End Sub

    <Fact>
    Public Sub JournalEntryEditedChangesItsLinesAndBalances()
        Dim exp = NewAccount("601", "Expense", "Expense"), cash = NewAccount("102", "Asset", "Cash")
        Dim id = SaveJournal(exp(0), cash(0), "75")
        Ui.Run(Sub()
                   Dim je = MyProject.Forms.JE_Frm
                   ' Edit works on the entry SaveJournal left shown. Both amounts become 120 so
                   ' the entry still balances, and the expected GL rows show the old lines were
                   ' replaced rather than added to.
                   Press(je.Edit_Btm)
                   TypeCell(je.DG_Entry, 3, 0, "120")
                   TypeCell(je.DG_Entry, 3, 1, "120")
                   Press(je.Validate_Btm)
                   Press(je.Save_Btm)
               End Sub)
        Assert.Equal({cash(1) & " 0 120", "3010001 120 0", exp(1) & " 120 0"}, GL(id))
        Assert.Equal({120D, -120D}, {Balance(exp(1)), Balance(cash(1))})
    End Sub

    <Fact>
    Public Sub JournalEntryReversedPostsTheOppositeEntry()
        Dim exp = NewAccount("601", "Expense", "Expense"), cash = NewAccount("102", "Asset", "Cash")
        Dim id = SaveJournal(exp(0), cash(0), "75")
        Dim reversal = Ui.Run(Function()
                                  Dim je = MyProject.Forms.JE_Frm
                                  ' Reverse builds a new entry with the sides swapped. After Save
                                  ' it has its own Trans_ID and Origin 'Reversal', while the
                                  ' original entry keeps its own lines.
                                  Press(je.Reverse_Btm)
                                  Press(je.Validate_Btm)
                                  Press(je.Save_Btm)
                                  Return je.TransID_Txt.Text
                              End Function)
        Assert.NotEqual(id, reversal)
        Assert.Equal({cash(1) & " 75 0", "3010001 0 75", exp(1) & " 0 75"}, GL(reversal))
        Assert.Equal("Reversal", Data.Value("select Origin from Transactions where Trans_ID = ?", reversal))
        ' The original 75 and its reversal cancel out, so both Period12 balances come back to 0.
        Assert.Equal({0D, 0D}, {Balance(exp(1)), Balance(cash(1))})
    End Sub

    <Fact>
    Public Sub JournalEntryDeletedLeavesNoRowsAndBalancesBack()
        Dim exp = NewAccount("601", "Expense", "Expense"), cash = NewAccount("102", "Asset", "Cash")
        Dim id = SaveJournal(exp(0), cash(0), "75")
        ' Delete asks for confirmation, and the Yes answer lets it remove the entry.
        Ui.Run(Sub() Press(MyProject.Forms.JE_Frm.Delete_Btm, DialogResult.Yes))
        Assert.Empty(GL(id))
        Assert.Null(Data.Value("select Trans_ID from Transactions where Trans_ID = ?", id))
        Assert.Equal({0D, 0D}, {Balance(exp(1)), Balance(cash(1))})
    End Sub

    <Fact>
    Public Sub UnbalancedJournalEntryIsRefused()
        Dim exp = NewAccount("601", "Expense", "Expense"), cash = NewAccount("102", "Asset", "Cash")
        Dim count = Ui.Messages.Count
        ' Dr 75 against Cr 70 keeps Save disabled. No Trans_ID is shown and no GL row reaches the
        ' new expense account.
        Dim id = SaveJournal(exp(0), cash(0), "75", "70")
        Assert.Equal("", id)
        Assert.Contains("Total Debit amounts has to be equal total credit amounts", String.Join("|", Ui.Messages.Skip(count)))
        Assert.Null(Data.Value("select Trans_ID from GL where Acc_ID = ?", exp(1)))
        ' Cancel with Yes leaves the shared JE form clear for the next test.
        Ui.Run(Sub() Press(MyProject.Forms.JE_Frm.Cancel_Btm, DialogResult.Yes))
    End Sub

    <Fact>
    Public Sub JournalEntryOfNoValueIsRefused()
        Dim exp = NewAccount("601", "Expense", "Expense"), cash = NewAccount("102", "Asset", "Cash")
        ' A zero amount balances but is still refused. The description 'Journal 0' is how the test
        ' searches for a row that should not exist.
        Dim id = SaveJournal(exp(0), cash(0), "0")
        Assert.Equal("", id)
        Assert.Null(Data.Value("select Trans_ID from Transactions where Trans_Desc = ?", "Journal 0"))
        Ui.Run(Sub() Press(MyProject.Forms.JE_Frm.Cancel_Btm, DialogResult.Yes))
    End Sub

    ''' <summary>Plug with the account cell of a row current: the row's own amount is replaced, so
    ''' the entry balances.</summary>
    <Fact>
    Public Sub PlugFromTheAccountCellBalancesTheEntry()
        Dim exp = NewAccount("601", "Expense", "Expense"), cash = NewAccount("102", "Asset", "Cash")
        Dim plugged = Ui.Run(Function()
                                 Dim je = OpenNew(Of JE_Frm)(Function(h) h.Entries_Btm, Function(h) h.Button3)
                                 PickAccount(je.DG_Entry, 0, je.SelectAcc_Btm, exp(0))
                                 TypeCell(je.DG_Entry, 2, 0, "Dr")
                                 TypeCell(je.DG_Entry, 3, 0, "100")
                                 PickAccount(je.DG_Entry, 1, je.SelectAcc_Btm, cash(0))
                                 TypeCell(je.DG_Entry, 2, 1, "Cr")
                                 TypeCell(je.DG_Entry, 3, 1, "60")
                                 ' Debits are 100 against credits of 60. With row 1's account cell
                                 ' current, the plug sets row 1's amount to 100 so both sides
                                 ' total 100.
                                 je.DG_Entry.CurrentCell = je.DG_Entry(0, 1)
                                 Press(je.PLugDiff_Btm)
                                 Dim amount = CDec(je.DG_Entry(3, 1).Value)
                                 ' The amount is read before Cancel clears the grid.
                                 Press(je.Cancel_Btm, DialogResult.Yes)
                                 Return amount
                             End Function)
        Assert.Equal(100D, plugged)
    End Sub

    ''' <summary>Runs work on a new copy of the shipped database, named in the connection-string file
    ''' as the program reads it (opening an entry or a report form reads the file again).</summary>
    Public Shared Sub OnNewDatabase(ByVal work As Action)
        ' ConnString.txt sits in the program's local folder. Its first line is the data folder
        ' that DBCheck reads.
        Dim conn = Path.Combine(Ui.Run(Function() GlobalSubs.LocalFolderPath), "ConnString.txt")
        Try
            File.WriteAllText(conn, Program.NewDataFolder() & vbNewLine)
            ' DBCheck runs straight after the file is written, so the program connects to the new
            ' copy before work starts.
            Ui.Run(Sub() GlobalSubs.DBCheck())
            work()
        Finally
            File.WriteAllText(conn, Ui.DataFolder & vbNewLine)
            Ui.Run(Sub()
                       GlobalSubs.DBCheck()
                       InitialSettings.GetInitialSettings()
                   End Sub)
        End Try
    End Sub

    <Fact>
    Public Sub EntryDatedInALockedYearOrInNoYearIsRefused()
        OnNewDatabase(Sub()
                          Data.OpenCalendarYear()
                          ' The update has no where clause, so every fiscal year is locked, the
                          ' one just opened included.
                          Data.Execute("update FiscalYears set Status = 'Locked'")
                          Dim count = Ui.Messages.Count
                          Dim saveable = Ui.Run(Function()
                                                    ' The date is checked before the lines.
                                                    Dim je = OpenNew(Of JE_Frm)(Function(h) h.Entries_Btm, Function(h) h.Button3)
                                                    ' The first Validate uses the date the form starts
                                                    ' with. The assertions show that date falls in the
                                                    ' locked year, so the first message contains 'is
                                                    ' locked'.
                                                    Press(je.Validate_Btm)
                                                    ' This date is in the next year, which the test
                                                    ' never opened, so the second message asks for
                                                    ' activation and Save stays disabled.
                                                    je.TransDate_Dtp.Value = New Date(Today.Year + 1, 1, 15)
                                                    Press(je.Validate_Btm)
                                                    Dim s = je.Save_Btm.Enabled
                                                    Press(je.Cancel_Btm, DialogResult.Yes)
                                                    Return s
                                                End Function)
                          Dim said = Ui.Messages.Skip(count).ToList()
                          Assert.False(saveable)
                          Assert.Contains("is locked", said(0))
                          Assert.Contains("Activation is required", said(1))
                      End Sub)
    End Sub

    ''' <summary>An "Expenses Payment" guided entry at 10% tax: a total of 110 split by Calc into
    ''' 100 and tax 10 on the expense, 110 from the cash account; saved, its Trans_ID.</summary>
    Private Shared Function SaveGuided(ByVal exp As String, ByVal cash As String) As String
        ' The rate is set before the form opens, so Calc splits the total at 10%.
        SetTaxRate("10")
        Return Ui.Run(Function()
                          Dim ge = OpenNew(Of GE_Frm)(Function(h) h.Entries_Btm, Function(h) h.Button4)
                          ge.TransactionType_Cbx.SelectedItem = "Expenses Payment"
                          ge.TransDesc_Txt.Text = "Guided entry"
                          PickAccount(ge.Dr_Entry, 0, ge.SelectDrAcc_Btm, exp)
                          TypeCell(ge.Dr_Entry, 6, 0, "110")
                          ' OnCellContentClick is protected, so it is raised by reflection for
                          ' column 7 of row 0, as a click on that cell. Column 5 later shows the
                          ' tax and column 6 the total.
                          GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ge.Dr_Entry, {New DataGridViewCellEventArgs(7, 0)})
                          PickAccount(ge.Cr_Entry, 0, ge.SelectCrAcc_Btm, cash)
                          ' The credit of 110 equals the expense's 100 plus the 10 of tax.
                          TypeCell(ge.Cr_Entry, 3, 0, "110")
                          Press(ge.Validate_Btm)
                          Press(ge.Save_Btm)
                          Return ge.TransID_Txt.Text
                      End Function)
    End Function

    ''' <summary>A journal entry in progress, its grid holding the focus, comes to the front again
    ''' from the home screen's Journal Entry button.</summary>
    <Fact>
    Public Sub JournalEntryInProgressComesToTheFrontFromTheHomeScreen()
        Dim front = Ui.Run(Function()
                               Dim je = OpenNew(Of JE_Frm)(Function(h) h.Entries_Btm, Function(h) h.Button3)
                               je.TransDesc_Txt.Text = "in progress"
                               ' Typing in the account cell and leaving the amount cell in edit
                               ' with the focus makes the entry busy and unsaved when Home is
                               ' pressed.
                               TypeCell(je.DG_Entry, 0, 0, "Cash on Hand")
                               je.DG_Entry.CurrentCell = je.DG_Entry(3, 0)
                               je.DG_Entry.BeginEdit(True)
                               je.DG_Entry.EditingControl.Focus()
                               ' Home goes back to the home screen. The Entries section and its
                               ' Journal Entry button are then clicked again, and the test passes
                               ' only if the same form instance is the active MDI child.
                               Program.Main.Home_Btm.PerformClick()
                               MyProject.Forms.MainC_Frm.Entries_Btm.PerformClick()
                               MyProject.Forms.MainC_Frm.Button3.PerformClick()
                               Return Program.Main.ActiveMdiChild Is je
                           End Function)
        Assert.True(front)
    End Sub

    <Fact>
    Public Sub GuidedEntryPostsItsTaxLineAndIsFoundAgain()
        Dim exp = NewAccount("601", "Expense", "Expense"), cash = NewAccount("102", "Asset", "Cash")
        Dim id = SaveGuided(exp(0), cash(0))
        ' The 10 of tax is a debit of its own on 2030003. The expense keeps 100 net, and the cash
        ' account is credited the full 110.
        Assert.Equal({cash(1) & " 0 110", "2030003 10 0", "3010001 100 0", exp(1) & " 100 0"}, GL(id))
        Assert.Equal("Expenses Payment", Data.Value("select Trans_Type from GE where Trans_ID = ?", id))
        ' The expense balance is 100, not 110, because the tax is posted off the expense account.
        Assert.Equal({100D, -110D}, {Balance(exp(1)), Balance(cash(1))})
        Dim shown = Ui.Run(Function()
                               Dim ge = MyProject.Forms.GE_Frm
                               Press(ge.New_Btm)
                               Press(ge.Cancel_Btm, DialogResult.Yes)
                               ge.TransNo_Txt.Text = id.Split("-"c)(2)
                               PressEnter(ge.TransNo_Txt)
                               ' Columns 5 and 6 hold the tax and the total. CDec followed by
                               ' ToString gives "10" and "110" whatever decimals the cells carry.
                               Return {ge.TransactionType_Cbx.Text, CStr(ge.Dr_Entry(0, 0).Value), CDec(ge.Dr_Entry(5, 0).Value).ToString(), CDec(ge.Dr_Entry(6, 0).Value).ToString(), CStr(ge.Cr_Entry(0, 0).Value)}
                           End Function)
        Assert.Equal({"Expenses Payment", exp(0), "10", "110", cash(0)}, shown)
    End Sub

    <Fact>
    Public Sub GuidedEntryEditedUpdatesItsLines()
        Dim exp = NewAccount("601", "Expense", "Expense"), cash = NewAccount("102", "Asset", "Cash")
        Dim id = SaveGuided(exp(0), cash(0))
        Ui.Run(Sub()
                   Dim ge = MyProject.Forms.GE_Frm
                   Press(ge.Edit_Btm)
                   ' The amount, tax and credit are typed straight into the cells without Calc:
                   ' 200 + 20 = 220.
                   TypeCell(ge.Dr_Entry, 3, 0, "200")
                   TypeCell(ge.Dr_Entry, 5, 0, "20")
                   TypeCell(ge.Cr_Entry, 3, 0, "220")
                   Press(ge.Validate_Btm)
                   Press(ge.Save_Btm)
               End Sub)
        Assert.Equal({cash(1) & " 0 220", "2030003 20 0", "3010001 200 0", exp(1) & " 200 0"}, GL(id))
        Assert.Equal({200D, -220D}, {Balance(exp(1)), Balance(cash(1))})
    End Sub

    <Fact>
    Public Sub GuidedEntryCopiedIsANewEntryReachedByTheNavigation()
        Dim exp = NewAccount("601", "Expense", "Expense"), cash = NewAccount("102", "Asset", "Cash")
        Dim id = SaveGuided(exp(0), cash(0))
        Dim ids = Ui.Run(Function()
                             Dim ge = MyProject.Forms.GE_Frm
                             ' Copy fills a new entry from the shown one. After Save it has a new
                             ' Trans_ID, and Previous from that newest entry lands on the
                             ' original.
                             Press(ge.Copy_Btm)
                             Press(ge.Validate_Btm)
                             Press(ge.Save_Btm)
                             Dim copy = ge.TransID_Txt.Text
                             Press(ge.TransPrevious_Btm)
                             Return {copy, ge.TransID_Txt.Text}
                         End Function)
        Assert.NotEqual(id, ids(0))
        Assert.Equal(id, ids(1))
        ' The copy's GL rows equal the original's, line for line.
        Assert.Equal(GL(id), GL(ids(0)))
        Assert.Equal("Copied", Data.Value("select Origin from Transactions where Trans_ID = ?", ids(0)))
        ' Two postings of 100 and 110 give 200 on the expense and -220 on the cash account.
        Assert.Equal({200D, -220D}, {Balance(exp(1)), Balance(cash(1))})
    End Sub

    <Fact>
    Public Sub GuidedEntryDeletedLeavesNoRows()
        Dim exp = NewAccount("601", "Expense", "Expense"), cash = NewAccount("102", "Asset", "Cash")
        Dim id = SaveGuided(exp(0), cash(0))
        Ui.Run(Sub() Press(MyProject.Forms.GE_Frm.Delete_Btm, DialogResult.Yes))
        Assert.Empty(GL(id))
        Assert.Null(Data.Value("select Trans_ID from GE where Trans_ID = ?", id))
        Assert.Equal({0D, 0D}, {Balance(exp(1)), Balance(cash(1))})
    End Sub

    <Fact>
    Public Sub GuidedEntryEditedKeepsItsCheckNumber()
        Dim exp = NewAccount("601", "Expense", "Expense"), cash = NewAccount("102", "Asset", "Cash")
        Dim id = SaveGuided(exp(0), cash(0))
        ' Check_No is written into the table directly. Enter on the number still shown reloads the
        ' entry so the form holds '1234' before Edit.
        Data.Execute("update GE set Check_No = '1234' where Trans_ID = ?", id)
        Ui.Run(Sub()
                   Dim ge = MyProject.Forms.GE_Frm
                   PressEnter(ge.TransNo_Txt)
                   Press(ge.Edit_Btm)
                   Press(ge.Validate_Btm)
                   Press(ge.Save_Btm)
               End Sub)
        Assert.Equal("1234", Data.Value("select Check_No from GE where Trans_ID = ?", id))
    End Sub

    ''' <summary>Answering no to the question on changing the type puts the type back and leaves the
    ''' check number typed.</summary>
    <Fact>
    Public Sub GuidedEntryTypeChangeRefusedKeepsItsCheckNumber()
        Dim exp = NewAccount("601", "Expense", "Expense")
        Dim count = Ui.Messages.Count
        Dim shown = Ui.Run(Function()
                               Dim ge = OpenNew(Of GE_Frm)(Function(h) h.Entries_Btm, Function(h) h.Button4)
                               ge.TransactionType_Cbx.SelectedItem = "Expenses Payment"
                               ge.CheckNo_Txt.Text = "1234"
                               PickAccount(ge.Dr_Entry, 0, ge.SelectDrAcc_Btm, exp(0))
                               ' No Press surrounds this change, so the question it raises meets
                               ' the No that Press restores. The type goes back to Expenses
                               ' Payment and the check number stays.
                               ge.TransactionType_Cbx.SelectedItem = "Prepaid Expenses"
                               Dim s = {ge.TransactionType_Cbx.Text, ge.CheckNo_Txt.Text}
                               Press(ge.Cancel_Btm, DialogResult.Yes)
                               Return s
                           End Function)
        Assert.Contains("Changing the transaction type", String.Join("|", Ui.Messages.Skip(count)))
        Assert.Equal({"Expenses Payment", "1234"}, shown)
    End Sub

    ''' <summary>Previous from a number that is not among the entries goes to the last entry, not to
    ''' the one an earlier navigation found.</summary>
    <Fact>
    Public Sub GuidedEntryPreviousFromAnUnknownNumberGoesToTheLastEntry()
        Dim exp = NewAccount("601", "Expense", "Expense"), cash = NewAccount("102", "Asset", "Cash")
        SaveGuided(exp(0), cash(0))
        ' Two entries are saved, and last is the later one.
        Dim last = SaveGuided(exp(0), cash(0))
        Dim shown = Ui.Run(Function()
                               Dim ge = MyProject.Forms.GE_Frm
                               ' The first Previous gives the navigation an entry it found. The
                               ' test then shows that a later Previous from an unknown number does
                               ' not start from that entry.
                               Press(ge.TransPrevious_Btm)
                               ' The last number plus 1000 is not among the entries, so Previous
                               ' from it lands on the last saved entry.
                               ge.TransNo_Txt.Text = CStr(CInt(last.Split("-"c)(2)) + 1000)
                               Press(ge.TransPrevious_Btm)
                               Return ge.TransID_Txt.Text
                           End Function)
        Assert.Equal(last, shown)
    End Sub

    ''' <summary>A sales order at 10% tax to a new customer: 2 × 50 and 1 × 30; saved, its Trans_ID.</summary>
    Friend Shared Function SaveOrder(ByVal customer As String) As String
        SetTaxRate("10")
        Return Ui.Run(Function()
                          Dim so = OpenNew(Of SO_Frm)(Function(h) h.Sales_Btm, Function(h) h.SalesOrder_Btm)
                          ' The customer is selected by the index of its name in the combo box.
                          so.Customer_Cbx.SelectedIndex = so.Customer_Cbx.Items.IndexOf(customer)
                          For Each line In {New String() {"2", "50", "Widget"}, New String() {"1", "30", "Gadget"}}
                              ' RowCount - 1 is the grid's last row, and typing into it adds the
                              ' next line. Each line gets its quantity in column 0, unit price in
                              ' column 2 and description in column 1.
                              Dim r = so.DG_Entry.RowCount - 1
                              TypeCell(so.DG_Entry, 0, r, line(0))
                              TypeCell(so.DG_Entry, 2, r, line(1))
                              TypeCell(so.DG_Entry, 1, r, line(2))
                          Next
                          Press(so.Validate_Btm)
                          Press(so.Save_Btm)
                          Return so.TransID_Txt.Text
                      End Function)
    End Function

    Friend Shared Function NewCustomer() As String()
        Dim name = "Customer " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Return {name, Data.NewCustomer(name)}
    End Function

    Private Shared Function Order(ByVal id As String) As String
        ' The values are joined in select-list order: customer, subtotal, tax, total, status.
        Return String.Join("|", Data.Rows("select CustomerAcc_ID, Subtotal, Tax, Total, Status from SO where Trans_ID = ?", id).Single().Values.Select(Function(v) CStr(v)))
    End Function

    Private Shared Function Lines(ByVal id As String) As String()
        Return Data.Rows("select Qty, Item_Desc, Unit_Price, Item_Total from SO_Details where Trans_ID = ? order by Line_Index", id).Select(Function(r) String.Join(" ", r.Values.Select(Function(v) CStr(v)))).ToArray()
    End Function

    <Fact>
    Public Sub SalesOrderSavedIsFoundAndReachedByTheNavigation()
        Dim cust = NewCustomer()
        Dim id = SaveOrder(cust(0))
        ' 2 × 50 + 1 × 30 = 130. Tax at 10% is 13 and the total is 143. A new order has the status
        ' Open.
        Assert.Equal(cust(1) & "|130|13|143|Open", Order(id))
        Assert.Equal({"2 Widget 50 100", "1 Gadget 30 30"}, Lines(id))
        Assert.Equal(143D, CDec(Data.Value("select Amount from Transactions where Trans_ID = ?", id)))
        ' This is the SO with the lowest Trans_No this year, which TransFirst_Btm is expected to
        ' reach. It may belong to an earlier test.
        Dim first = Data.Value("select Trans_ID from Transactions where Type = 'SO' and Fiscal_Year = ? and Trans_No = (select min(Trans_No) from Transactions where Type = 'SO' and Fiscal_Year = ?)", CStr(Today.Year), CStr(Today.Year))
        Dim shown = Ui.Run(Function()
                               Dim so = MyProject.Forms.SO_Frm
                               Press(so.New_Btm)
                               Press(so.Cancel_Btm, DialogResult.Yes)
                               so.TransNo_Txt.Text = id.Split("-"c)(2)
                               PressEnter(so.TransNo_Txt)
                               ' Total_Lbl shows the total in the current culture's currency
                               ' format, which is why FormatCurrency(143) is used in the
                               ' assertion.
                               Dim s = {so.Customer_Cbx.Text, so.CustomerName_Lbl.Text, so.Total_Lbl.Text, CStr(so.DG_Entry(1, 1).Value), "", ""}
                               Press(so.TransFirst_Btm)
                               s(4) = so.TransID_Txt.Text
                               ' Last reaches this test's order because it was saved most
                               ' recently.
                               Press(so.TransLast_Btm)
                               s(5) = so.TransID_Txt.Text
                               Return s
                           End Function)
        Assert.Equal({cust(0), cust(0) & " Ltd", FormatCurrency(143), "Gadget", CStr(first), id}, shown)
    End Sub

    <Fact>
    Public Sub SalesOrderEditedKeepsItsNewQuantity()
        Dim cust = NewCustomer()
        Dim id = SaveOrder(cust(0))
        Ui.Run(Sub()
                   Dim so = MyProject.Forms.SO_Frm
                   Press(so.Edit_Btm)
                   ' With quantity 3: 3 × 50 + 30 = 180, tax 18, total 198, and the status is
                   ' still Open.
                   TypeCell(so.DG_Entry, 0, 0, "3")
                   Press(so.Validate_Btm)
                   Press(so.Save_Btm)
               End Sub)
        Assert.Equal({"3 Widget 50 150", "1 Gadget 30 30"}, Lines(id))
        Assert.Equal(cust(1) & "|180|18|198|Open", Order(id))
    End Sub

    <Fact>
    Public Sub SalesOrderCopiedIsANewOrderAndDeletedLeavesNoRows()
        Dim cust = NewCustomer()
        Dim id = SaveOrder(cust(0))
        Dim copy = Ui.Run(Function()
                              Dim so = MyProject.Forms.SO_Frm
                              Press(so.Copy_Btm)
                              Press(so.Validate_Btm)
                              Press(so.Save_Btm)
                              Dim c = so.TransID_Txt.Text
                              ' The copy is deleted with Yes, and the original's lines are
                              ' untouched.
                              Press(so.Delete_Btm, DialogResult.Yes)
                              Return c
                          End Function)
        Assert.NotEqual(id, copy)
        Assert.Equal({"2 Widget 50 100", "1 Gadget 30 30"}, Lines(id))
        Assert.Empty(Lines(copy))
        Assert.Null(Data.Value("select Trans_ID from SO where Trans_ID = ?", copy))
    End Sub

    <Fact>
    Public Sub InvoiceMadeFromTheOrderIsPostedAndFoundAgain()
        Dim cust = NewCustomer()
        Dim order = SaveOrder(cust(0))
        Dim ids = Ui.Run(Function()
                             ' CreateInv_Btm opens the invoice form filled from the order
                             ' SaveOrder left shown. Once the invoice is saved, the order reads
                             ' Invoiced and the customer is debited 143.
                             Press(MyProject.Forms.SO_Frm.CreateInv_Btm)
                             Dim si = MyProject.Forms.SI_Frm
                             Press(si.Validate_Btm)
                             Press(si.Save_Btm)
                             Dim id = si.TransID_Txt.Text
                             Press(si.New_Btm)
                             Press(si.Cancel_Btm, DialogResult.Yes)
                             si.TransNo_Txt.Text = id.Split("-"c)(2)
                             PressEnter(si.TransNo_Txt)
                             ' SalesOrder_Txt is read after reloading by number, so the link to
                             ' the order is shown to come from the saved invoice.
                             Return {id, si.TransID_Txt.Text, si.SalesOrder_Txt.Text}
                         End Function)
        Assert.Equal({ids(0), ids(0), order}, ids)
        Assert.Equal("Invoiced", Data.Value("select Status from SO where Trans_ID = ?", order))
        Assert.Equal(143D, CDec(Data.Value("select Debit from GL where Trans_ID = ? and Acc_ID = ?", ids(0), cust(1))))
    End Sub

    <Fact>
    Public Sub SalesOrderWithoutACustomerIsRefused()
        Dim count = Ui.Messages.Count
        Dim saveable = Ui.Run(Function()
                                  Dim so = OpenNew(Of SO_Frm)(Function(h) h.Sales_Btm, Function(h) h.SalesOrder_Btm)
                                  ' The form is new, so no customer is selected. Validation
                                  ' refuses the order even though the line is valid.
                                  TypeCell(so.DG_Entry, 0, 0, "1")
                                  TypeCell(so.DG_Entry, 2, 0, "10")
                                  Press(so.Validate_Btm)
                                  Dim s = so.Save_Btm.Enabled
                                  Press(so.Cancel_Btm, DialogResult.Yes)
                                  Return s
                              End Function)
        Assert.False(saveable)
        Assert.Contains("Please select customer account!", String.Join("|", Ui.Messages.Skip(count)))
    End Sub

    <Fact>
    Public Sub SalesOrderCopiedIsSaveableOnlyOnceItsLastLinePasses()
        Dim cust = NewCustomer()
        SaveOrder(cust(0))
        Dim count = Ui.Messages.Count
        Dim saveable = Ui.Run(Function()
                                  Dim so = MyProject.Forms.SO_Frm
                                  Press(so.Copy_Btm)
                                  ' Save is disabled right after Copy. Blanking row 1's quantity
                                  ' and validating keeps it disabled and gives the quantity
                                  ' message.
                                  Dim s = {so.Save_Btm.Enabled, False}
                                  TypeCell(so.DG_Entry, 0, 1, "")
                                  Press(so.Validate_Btm)
                                  s(1) = so.Save_Btm.Enabled
                                  Press(so.Cancel_Btm, DialogResult.Yes)
                                  Return s
                              End Function)
        Assert.Equal({False, False}, saveable)
        Assert.Contains("Qty field cannot be blank or zero!", String.Join("|", Ui.Messages.Skip(count)))
    End Sub

    <Fact>
    Public Sub CreditCardStatementMappedToExpensesIsPosted()
        Dim shop = NewAccount("601", "Expense", "Expense"), fuel = NewAccount("601", "Expense", "Expense"), card = NewAccount("201", "Liability", "")
        ' The payee names carry the new Acc_IDs, so they do not match mappings left by other
        ' tests.
        Dim payees = {"Shop " & shop(1), "Fuel " & fuel(1)}
        ' The fuel payee was mapped before; the shop payee is mapped on this statement.
        Data.Execute("insert into Payee_Expense_Mapping (Payee, Expense_ID) values (?, ?)", payees(1), fuel(1))
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "card-" & Guid.NewGuid().ToString("N"))).FullName
        Dim file = Path.Combine(folder, "statement.xls")
        Dim book As New NPOI.HSSF.UserModel.HSSFWorkbook()
        Dim sheet = book.CreateSheet("Sheet1")
        ' A header row is followed by three charges as negative numbers: shop -40 and -60, and
        ' fuel -25. The header's third cell is the text 'Amount'.
        For Each line In {New String() {"Date", "Payee", ""}, New String() {"01/02", payees(0), "-40"}, New String() {"01/03", payees(0), "-60"}, New String() {"01/04", payees(1), "-25"}}
            ' PhysicalNumberOfRows is the number of rows created so far, so each line goes on the
            ' next row.
            Dim row = sheet.CreateRow(sheet.PhysicalNumberOfRows)
            row.CreateCell(0).SetCellValue(line(0)) : row.CreateCell(1).SetCellValue(line(1))
            If line(2) <> "" Then row.CreateCell(2).SetCellValue(CDbl(line(2))) Else row.CreateCell(2).SetCellValue("Amount")
        Next
        Using fs = IO.File.Create(file)
            book.Write(fs)
        End Using
        ' typedOver is filled inside the work queued on the dialog and read once the guided entry
        ' is saved.
        Dim typedOver As String() = Nothing
        Ui.OnDialog = Function(f)
                          Dim cc = CType(f, CreditCard_Frm)
                          ' Worked from the dialog's own loop, where its file dialog can open.
                          cc.BeginInvoke(Sub()
                                             ' This handler takes a dialog that has an editable
                                             ' combo box, types the file path into it and presses
                                             ' Open. It returns False for any dialog without such
                                             ' a combo box.
                                             Ui.OnDialog = Function(d)
                                                               Dim name = d.Controls.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                                                               If name Is Nothing Then Return False
                                                               name.Text = file
                                                               d.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open").PerformClick()
                                                               Return True
                                                           End Function
                                             ' A folder of its own: Mono's file dialog stalls making thumbnails of the images in /tmp.
                                             cc.OpenFileDialog1.InitialDirectory = folder
                                             Press(cc.Upload_Btm)
                                             ' Column 4 takes the expense account name for the
                                             ' shop payee. Apply then fills the other rows for the
                                             ' same payee.
                                             TypeCell(cc.DG_Entry, 4, 0, shop(0))
                                             Press(cc.Apply_Btm)
                                             ' A name not in the chart typed over a mapped row unmaps it, so the totals leave it out.
                                             TypeCell(cc.DG_Entry, 4, 0, "No such account")
                                             ' This is captured after the unknown name is typed:
                                             ' row 0 reads False in column 0 and nothing in column
                                             ' 5. The totals keep only shop's other row of -60 and
                                             ' fuel's -25.
                                             typedOver = {CStr(cc.DG_Entry(0, 0).Value), "" & cc.DG_Entry(5, 0).Value, String.Join(" ", cc.Acc_Entry.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value & "=" & CDec(r.Cells(2).Value)))}
                                             ' The shop name is typed again so all three rows are
                                             ' mapped before Save. Save stores the shop mapping
                                             ' that is asserted below.
                                             TypeCell(cc.DG_Entry, 4, 0, shop(0))
                                             Press(cc.Save_Btm)
                                             Press(cc.Ok_Btm)
                                         End Sub)
                          Return True
                      End Function
        ' The guided entry takes its debit lines from the mapped statement: shop 40 + 60 = 100 and
        ' fuel 25. The card credit of 125 balances them.
        Dim id = Ui.Run(Function()
                            Dim ge = OpenNew(Of GE_Frm)(Function(h) h.Entries_Btm, Function(h) h.Button4)
                            ge.TransDesc_Txt.Text = "Card statement"
                            Press(ge.CreditCard_Btm)
                            PickAccount(ge.Cr_Entry, 0, ge.SelectCrAcc_Btm, card(0))
                            TypeCell(ge.Cr_Entry, 3, 0, "125")
                            Press(ge.Validate_Btm)
                            Press(ge.Save_Btm)
                            Return ge.TransID_Txt.Text
                        End Function)
        Assert.Equal({"False", "", shop(1) & "=-60 " & fuel(1) & "=-25"}, typedOver)
        ' Lines on 2030003 and 3010001 are left out and both lists are sorted, so only the
        ' statement's two expenses and the card line are compared.
        Assert.Equal({card(1) & " 0 125", shop(1) & " 100 0", fuel(1) & " 25 0"}.OrderBy(Function(l) l), GL(id).Where(Function(l) Not l.StartsWith("2030003") AndAlso Not l.StartsWith("3010001")).OrderBy(Function(l) l))
        Assert.Equal(shop(1), Data.Value("select Expense_ID from Payee_Expense_Mapping where Payee = ?", payees(0)))
        ' Period12 shows 100 for shop, 25 for fuel and 125 for the card account.
        Assert.Equal({100D, 25D, 125D}, {Balance(shop(1)), Balance(fuel(1)), Balance(card(1))})
    End Sub

    ''' <summary>An order, an invoice and a credit memo of 1 × 43.75 at 10% (tax 4.375, saved as 4.38),
    ''' each found again by its number and edited to 2 × 43.75: each takes the tax of its new subtotal,
    ''' and its exports are offered again.</summary>
    <Fact>
    Public Sub SalesDocumentsFoundAndEditedTakeTheTaxOfTheirNewSubtotal()
        Dim cust = NewCustomer()
        SetTaxRate("10")
        ' The three forms have different types, so each is opened through its own function and
        ' then reached only by control names.
        Dim opens As Func(Of Form)() = {Function() OpenNew(Of SO_Frm)(Function(h) h.Sales_Btm, Function(h) h.SalesOrder_Btm),
                                        Function() OpenNew(Of SI_Frm)(Function(h) h.Sales_Btm, Function(h) h.SalesInvoice_Btm),
                                        Function() OpenNew(Of CM_Frm)(Function(h) h.Entries_Btm, Function(h) h.CreditMemo_Btm2)}
        For Each open In opens
            Dim id = Ui.Run(Function()
                                Dim f = open()
                                ' c finds a control by name at any depth and returns it as Object.
                                ' The members of all three form types are then reached by late
                                ' binding.
                                Dim c = Function(name As String) CObj(f.Controls.Find(name, True)(0))
                                Dim strip = CType(c("Control_Stp"), ToolStrip).Items
                                c("Customer_Cbx").SelectedIndex = c("Customer_Cbx").Items.IndexOf(cust(0))
                                TypeCell(c("DG_Entry"), 0, 0, "1")
                                TypeCell(c("DG_Entry"), 2, 0, "43.75")
                                TypeCell(c("DG_Entry"), 1, 0, "Widget")
                                Press(strip("Validate_Btm"))
                                Press(strip("Save_Btm"))
                                ' The number is taken from the saved Trans_ID, and Enter reloads
                                ' the document before Edit.
                                c("TransNo_Txt").Text = c("TransID_Txt").Text.Split("-"c)(2)
                                PressEnter(c("TransNo_Txt"))
                                Press(strip("Edit_Btm"))
                                TypeCell(c("DG_Entry"), 0, 0, "2")
                                Press(strip("Validate_Btm"))
                                Press(strip("Save_Btm"))
                                ' The saved edit can be exported again.
                                Assert.True(strip("ExportToExcel_Btm").Enabled)
                                Return CStr(c("TransID_Txt").Text)
                            End Function)
            ' The middle part of Trans_ID is also the table name (SO, SI or CM). 2 × 43.75 = 87.5
            ' gives tax 8.75 and total 96.25, not the saved 4.38 doubled to 8.76.
            Assert.Equal("87.5|8.75|96.25", String.Join("|", Data.Rows("select Subtotal, Tax, Total from " & id.Split("-"c)(1) & " where Trans_ID = ?", id).Single().Values))
        Next
    End Sub

    <Fact>
    Public Sub InvoiceMadeFromTheOrderKeepsItsSalespersonAndJob()
        Dim order = SaveOrder(NewCustomer()(0))
        Dim id = Ui.Run(Function()
                            Dim so = MyProject.Forms.SO_Frm
                            Press(so.Edit_Btm)
                            ' The salesperson and job are saved on the order before the invoice is
                            ' made from it, so the invoice can only take them from the stored
                            ' order.
                            so.Salesperson_Txt.Text = "Carol"
                            so.Job_Txt.Text = "Job-7"
                            Press(so.Validate_Btm)
                            Press(so.Save_Btm)
                            Press(so.CreateInv_Btm)
                            Dim si = MyProject.Forms.SI_Frm
                            Press(si.Validate_Btm)
                            Press(si.Save_Btm)
                            Return si.TransID_Txt.Text
                        End Function)
        Assert.Equal("Carol|Job-7", String.Join("|", Data.Rows("select Salesperson, Job from SI where Trans_ID = ?", id).Single().Values))
    End Sub

    ''' <summary>An "Expenses Payment" guided entry at 10% tax to a new expense account, its debit
    ''' line typed by typeLine, paid by a credit from a new cash account; saved, the GL lines of it.</summary>
    Private Shared Function SaveGuidedLine(ByVal credit As String, ByVal typeLine As Action(Of DataGridView)) As String()
        ' Each call makes new accounts, so the GL rows belong to this entry alone.
        Dim exp = NewAccount("601", "Expense", "Expense"), cash = NewAccount("102", "Asset", "Cash")
        SetTaxRate("10")
        Dim id = Ui.Run(Function()
                            Dim ge = OpenNew(Of GE_Frm)(Function(h) h.Entries_Btm, Function(h) h.Button4)
                            ge.TransactionType_Cbx.SelectedItem = "Expenses Payment"
                            ge.TransDesc_Txt.Text = "Guided entry"
                            PickAccount(ge.Dr_Entry, 0, ge.SelectDrAcc_Btm, exp(0))
                            typeLine(ge.Dr_Entry)
                            PickAccount(ge.Cr_Entry, 0, ge.SelectCrAcc_Btm, cash(0))
                            TypeCell(ge.Cr_Entry, 3, 0, credit)
                            Press(ge.Validate_Btm)
                            Press(ge.Save_Btm)
                            Return ge.TransID_Txt.Text
                        End Function)
        ' The new Acc_IDs are replaced by 'exp' and 'cash' so the expected lines can be written as
        ' literals.
        Return GL(id).Select(Function(l) l.Replace(exp(1), "exp").Replace(cash(1), "cash")).ToArray()
    End Function

    <Fact>
    Public Sub GuidedEntryWithATaxCellLeftEmptyIsSaved()
        Dim lines = SaveGuidedLine("100", Sub(g)
                                              TypeCell(g, 3, 0, "100")
                                              ' With the tax cell left blank, the entry saves with
                                              ' a 0 line on 2030003, 100 on the expense and on
                                              ' 3010001, and a credit of 100.
                                              TypeCell(g, 5, 0, "")
                                          End Sub)
        Assert.Equal({"cash 0 100", "2030003 0 0", "3010001 100 0", "exp 100 0"}, lines)
    End Sub

    <Fact>
    Public Sub GuidedEntryTotalTabbedThroughKeepsAmountAndTax()
        Dim lines = SaveGuidedLine("226", Sub(g)
                                              TypeCell(g, 3, 0, "200")
                                              TypeCell(g, 5, 0, "26")
                                              ' Typing the total 226 after an amount of 200 and
                                              ' tax of 26 keeps both values, since 200 + 26 = 226.
                                              ' They are not split again at 10%, which would give
                                              ' 205.45 and 20.55.
                                              TypeCell(g, 6, 0, "226")
                                          End Sub)
        Assert.Equal({"cash 0 226", "2030003 26 0", "3010001 200 0", "exp 200 0"}, lines)
    End Sub

End Class
