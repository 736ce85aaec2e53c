Imports System.IO
Imports ELLEVIO.My

''' <summary>The sales entry forms (invoice, receipt, credit memo, order), the invoicing and
''' collection report and the home screen, driven through their own buttons and fields.</summary>
Public Class EntryTests

    ''' <summary>
    ''' xUnit builds a new instance of the test class for each test, so this reset runs before every
    ''' test here; nothing a test leaves in the program's forms or settings is meant to carry into
    ''' the next one.
    ''' </summary>
    Public Sub New()
        Program.Reset()
    End Sub

    ''' <summary>An open year and the tax rate, as the program reads them.</summary>
    Private Shared Sub Prepare(ByVal taxRate As Decimal)
        ' The program is started before the year is opened and the tax rate is written, so the
        ' tests that follow run against a started program.
        Program.Start()
        Data.OpenCalendarYear()
        ' The tax rate is written straight into the settings table; on its own this changes only
        ' the stored row.
        Data.Execute("update InitialSettings set TaxRate = ?", taxRate)
        ' The settings are read back so that the tax rate just written is the one the forms use.
        ' With 10 it turns a 100 line into a 110 total.
        Ui.Run(Sub() InitialSettings.GetInitialSettings())
    End Sub

    Private Shared Sub Pick(ByVal box As ComboBox, ByVal item As String)
        ' IndexOf gives -1 when the item is missing, and a ComboBox takes -1 as no selection. A
        ' misspelt name therefore leaves the box empty and raises no error here.
        box.SelectedIndex = box.Items.IndexOf(item)
    End Sub

    ''' <summary>New invoice for the customer, opened from the home screen.</summary>
    Private Shared Function NewInvoice(ByVal customer As String) As SI_Frm
        ' Sales is clicked before SalesInvoice, in the order a user would click them on the home
        ' screen. The form is then taken from MyProject.Forms, which gives back the same default
        ' instance on each access.
        MyProject.Forms.MainC_Frm.Sales_Btm.PerformClick()
        MyProject.Forms.MainC_Frm.SalesInvoice_Btm.PerformClick()
        Dim si = MyProject.Forms.SI_Frm
        ' New is pressed before the customer is picked, so the pick lands on a fresh invoice and
        ' not on whatever the form showed last.
        si.New_Btm.PerformClick()
        Pick(si.Customer_Cbx, customer)
        Return si
    End Function

    ''' <summary>New sales order for the customer, opened from the home screen.</summary>
    Private Shared Function NewOrder(ByVal customer As String) As SO_Frm
        ' This follows the same path as NewInvoice, but through the SalesOrder button, and it
        ' returns the order form's default instance.
        MyProject.Forms.MainC_Frm.Sales_Btm.PerformClick()
        MyProject.Forms.MainC_Frm.SalesOrder_Btm.PerformClick()
        Dim so = MyProject.Forms.SO_Frm
        so.New_Btm.PerformClick()
        Pick(so.Customer_Cbx, customer)
        Return so
    End Function

    ''' <summary>New credit memo for the customer, opened from the home screen.</summary>
    Private Shared Function NewMemo(ByVal customer As String) As CM_Frm
        ' Credit memos are reached through Entries and then CreditMemo_Btm2, not through the Sales
        ' group.
        MyProject.Forms.MainC_Frm.Entries_Btm.PerformClick()
        MyProject.Forms.MainC_Frm.CreditMemo_Btm2.PerformClick()
        Dim cm = MyProject.Forms.CM_Frm
        cm.New_Btm.PerformClick()
        Pick(cm.Customer_Cbx, customer)
        Return cm
    End Function

    ''' <summary>Types a sales line: Qty, then Unit Price, then the item text.</summary>
    Private Shared Sub TypeLine(ByVal grid As DataGridView, ByVal row As Integer, ByVal qty As String, ByVal price As String, ByVal item As String)
        ' The cells are filled in column order 0, 2, 1, so quantity and price are in place before
        ' the item text. CreditMemoGridComputesLineAndTotals reads the line amount between these
        ' steps.
        TypeCell(grid, 0, row, qty)
        TypeCell(grid, 2, row, price)
        TypeCell(grid, 1, row, item)
    End Sub

    ''' <summary>Enters and saves an invoice of Qty at Price for the customer from the home screen.</summary>
    Private Shared Function SaveInvoice(ByVal customer As String, ByVal qty As String, ByVal price As String) As String
        ' Validate has to come before Save, because the validated state is what the save tests
        ' depend on. The returned TransID_Txt text is the key every later query in a test filters
        ' on.
        Return Ui.Run(Function()
                          Dim si = NewInvoice(customer)
                          TypeLine(si.DG_Entry, 0, qty, price, "Widget")
                          si.Validate_Btm.PerformClick()
                          si.Save_Btm.PerformClick()
                          Return si.TransID_Txt.Text
                      End Function)
    End Function

    <Fact>
    Public Sub SalesInvoiceNewThenSaveStoresTheInvoice()
        Prepare(10D)
        ' NewCustomer gives back the customer's display name at index 0 and its account ID at
        ' index 1. The name is what the combo boxes list; the ID is what the GL and Balances rows
        ' carry.
        Dim cust = EntryFormTests.NewCustomer(), customer = cust(0), acc = cust(1)
        Dim id = SaveInvoice(customer, "2", "50")
        ' An empty ID here means the save produced no transaction. The asserts below would then
        ' query nothing and fail with less clear messages.
        Assert.NotEqual("", id)
        ' With quantity 2 at price 50 and a tax rate of 10, the subtotal is 100 and the tax is 10,
        ' so the total is 110.
        Assert.Equal(110D, CDec(Data.Value("select Total from SI where Trans_ID = ?", id)))
        ' The customer's account is debited with the full 110. The two fixed account IDs in the
        ' next queries take the 100 subtotal and the 10 of tax as credits, so debits and credits
        ' balance.
        Assert.Equal(110D, CDec(Data.Value("select Debit from GL where Trans_ID = ? and Acc_ID = ?", id, acc)))
        Assert.Equal(100D, CDec(Data.Value("select Credit from GL where Trans_ID = ? and Acc_ID = '5010001'", id)))
        Assert.Equal(10D, CDec(Data.Value("select Credit from GL where Trans_ID = ? and Acc_ID = '2030003'", id)))
        ' The customer's Period12 balance moves by the invoice total of 110.
        Assert.Equal(110D, CDec(Data.Value("select Period12 from Balances where Acc_ID = ?", acc)))
    End Sub

    <Fact>
    Public Sub SalesInvoiceEditedThenDeletedMovesTheCustomersBalance()
        Prepare(10D)
        Dim cust = EntryFormTests.NewCustomer(), customer = cust(0), acc = cust(1)
        Dim id = SaveInvoice(customer, "2", "50")
        Ui.Run(Sub()
                   Dim si = MyProject.Forms.SI_Frm
                   si.Edit_Btm.PerformClick()
                   ' Quantity 3 at 50 gives 150, and with 10 of tax that makes 165. Both the GL
                   ' debit and the balance must be restated to this amount, not added to the
                   ' earlier 110.
                   TypeCell(si.DG_Entry, 0, 0, "3")
                   si.Validate_Btm.PerformClick()
                   si.Save_Btm.PerformClick()
               End Sub)
        Assert.Equal(165D, CDec(Data.Value("select Debit from GL where Trans_ID = ? and Acc_ID = ?", id, acc)))
        Assert.Equal(165D, CDec(Data.Value("select Period12 from Balances where Acc_ID = ?", acc)))
        Ui.Answer = DialogResult.Yes
        Ui.Run(Sub() MyProject.Forms.SI_Frm.Delete_Btm.PerformClick())
        ' After the delete there is no GL row and no invoice row, and the balance goes back to 0.
        ' The delete therefore reverses the full 165 the edit left.
        Assert.Null(Data.Value("select Trans_ID from GL where Trans_ID = ?", id))
        Assert.Null(Data.Value("select Trans_ID from SI where Trans_ID = ?", id))
        Assert.Equal(0D, CDec(Data.Value("select Period12 from Balances where Acc_ID = ?", acc)))
    End Sub

    <Fact>
    Public Sub SalesInvoiceCustomerChangedStoresTheNewCustomersID()
        Prepare(10D)
        Dim first = EntryFormTests.NewCustomer(), second = EntryFormTests.NewCustomer()
        Dim id = Ui.Run(Function()
                            Dim si = NewInvoice(first(0))
                            ' The second pick replaces the first customer before any line is
                            ' typed. The stored Customer_ID is "C" followed by the account ID, so
                            ' the assert can tell the two customers apart.
                            Pick(si.Customer_Cbx, second(0))
                            TypeLine(si.DG_Entry, 0, "2", "50", "Widget")
                            si.Validate_Btm.PerformClick()
                            si.Save_Btm.PerformClick()
                            Return si.TransID_Txt.Text
                        End Function)
        Assert.Equal("C" & second(1), CStr(Data.Value("select Customer_ID from SI where Trans_ID = ?", id)))
    End Sub

    <Fact>
    Public Sub SalesInvoiceLineOfZeroQtyIsNotValidated()
        Prepare(10D)
        Dim customer = EntryFormTests.NewCustomer()(0)
        ' The message count is taken first, so the Contains check looks only at messages raised
        ' during this run.
        Dim count = Ui.Messages.Count
        Dim saveable = Ui.Run(Function()
                                  Dim si = NewInvoice(customer)
                                  TypeLine(si.DG_Entry, 0, "2", "50", "Widget")
                                  ' The first line is valid, so the refusal can only come from the
                                  ' second line with quantity 0. Save_Btm stays disabled after
                                  ' that failed validation.
                                  TypeLine(si.DG_Entry, 1, "0", "5", "Gadget")
                                  si.Validate_Btm.PerformClick()
                                  Return si.Save_Btm.Enabled
                              End Function)
        Assert.False(saveable)
        Assert.Contains(Ui.Messages.Skip(count), Function(m) m.Contains("Qty field cannot be blank or zero!"))
    End Sub

    <Fact>
    Public Sub ReceiptIsAppliedToTheInvoice()
        Prepare(10D)
        Dim cust = EntryFormTests.NewCustomer(), customer = cust(0), acc = cust(1)
        Dim invoice = SaveInvoice(customer, "2", "50")
        Dim receipt = Ui.Run(Function()
                                 MyProject.Forms.MainC_Frm.Sales_Btm.PerformClick()
                                 MyProject.Forms.MainC_Frm.Receipt_Btm.PerformClick()
                                 Dim rc = MyProject.Forms.RC_Frm
                                 rc.New_Btm.PerformClick()
                                 ' The 40 received covers less than the 110 invoice. Auto-apply
                                 ' therefore gives the whole 40 to that invoice.
                                 rc.Amount_Txt.Text = "40"
                                 Pick(rc.CashAcc_Cbx, "Cash on Hand")
                                 rc.ReceiptType_Cbx.SelectedIndex = 0
                                 Pick(rc.Customer_Cbx, customer)
                                 rc.AutoApply_Btm.PerformClick()
                                 rc.Validate_Btm.PerformClick()
                                 rc.Save_Btm.PerformClick()
                                 Return rc.TransID_Txt.Text
                             End Function)
        ' Because 110 minus 40 leaves 70, the invoice shows 40 paid and is Partially Paid. The
        ' receipt's own status is Applied, its detail row points at the invoice, and the
        ' customer's balance falls to 70.
        Assert.Equal(40D, CDec(Data.Value("select AmtPaid from SI where Trans_ID = ?", invoice)))
        Assert.Equal("Partially Paid", Data.Value("select Status from SI where Trans_ID = ?", invoice))
        Assert.Equal("Applied", Data.Value("select Status from RC where Trans_ID = ?", receipt))
        Assert.Equal(invoice, Data.Value("select Inv_Trans_ID from RC_Details where Trans_ID = ?", receipt))
        Assert.Equal(40D, CDec(Data.Value("select Credit from GL where Trans_ID = ? and Acc_ID = ?", receipt, acc)))
        Assert.Equal(70D, CDec(Data.Value("select Period12 from Balances where Acc_ID = ?", acc)))
    End Sub

    ''' <summary>New receipt of Amount for the customer, its invoices listed in the grid, left for the test to apply.</summary>
    Private Shared Function NewReceipt(ByVal customer As String, ByVal amount As String) As RC_Frm
        MyProject.Forms.MainC_Frm.Sales_Btm.PerformClick()
        MyProject.Forms.MainC_Frm.Receipt_Btm.PerformClick()
        Dim rc = MyProject.Forms.RC_Frm
        rc.New_Btm.PerformClick()
        ' The amount is set before the customer is picked. Picking the customer is the last step,
        ' and the test then works on the invoice rows this helper leaves in the grid.
        rc.Amount_Txt.Text = amount
        Pick(rc.CashAcc_Cbx, "Cash on Hand")
        rc.ReceiptType_Cbx.SelectedIndex = 0
        Pick(rc.Customer_Cbx, customer)
        Return rc
    End Function

    <Fact>
    Public Sub ReceiptAmountTypedOverTheReceiptGetsTheInvoiceBalanceThatFits()
        ' A tax rate of 0 keeps each invoice total equal to the plain amounts inserted below.
        Prepare(0D)
        Dim cust = EntryFormTests.NewCustomer(), customer = cust(0), acc = cust(1)
        ' Each entry reads suffix|total|days ago. Invoice A is 30 and dated yesterday, and invoice
        ' B is 50 and dated today. The test types into row 0 and then row 1, expecting A first and
        ' B second.
        For Each inv In {"A|30|1", "B|50|0"}
            ' The dates are written as text at midnight in the layout the other inserts use, with
            ' the day moved back by the third field.
            Dim f = inv.Split("|"c), day = Today.AddDays(-CInt(f(2))).ToString("yyyy-MM-dd 00:00:00")
            Data.Execute("insert into SI (Trans_ID, SI_No, Fiscal_Year, Trans_Date, SI_Date, Due_Date, CustomerAcc_ID, Status, Total, AmtPaid) values (?, ?, ?, ?, ?, ?, ?, 'Open', ?, 0)", acc & "-" & f(0), f(0), CStr(Today.Year), day, day, day, acc, f(1))
        Next
        Dim receipt = Ui.Run(Function()
                                 Dim rc = NewReceipt(customer, "100")
                                 ' Column 7 is the amount cell of each invoice row. Row 0 takes
                                 ' 30, which exactly covers invoice A and leaves 70 of the
                                 ' receipt's 100.
                                 TypeCell(rc.DG_Entry, 7, 0, "30")
                                 ' 80 is more than invoice B's 50, and 50 still fits in the 70 left.
                                 TypeCell(rc.DG_Entry, 7, 1, "80")
                                 rc.Validate_Btm.PerformClick()
                                 rc.Save_Btm.PerformClick()
                                 Return rc.TransID_Txt.Text
                             End Function)
        ' The 80 typed for B is cut to B's own balance of 50, and that payment marks B as Paid.
        Assert.Equal(50D, CDec(Data.Value("select AmtReceived from RC_Details where Trans_ID = ? and Inv_Trans_ID = ?", receipt, acc & "-B")))
        Assert.Equal("Paid", Data.Value("select Status from SI where Trans_ID = ?", acc & "-B"))
    End Sub

    <Fact>
    Public Sub ReceiptOverManyInvoicesIsSavedInLineOrderAndDeleted()
        Prepare(0D)
        Dim cust = EntryFormTests.NewCustomer(), customer = cust(0), acc = cust(1)
        Dim day = Today.ToString("yyyy-MM-dd 00:00:00")
        ' Thirty-two invoices of 10 each add up to 320. That exactly matches the receipt below, so
        ' auto-apply fills every line.
        For i = 1 To 32
            Data.Execute("insert into SI (Trans_ID, SI_No, Fiscal_Year, Trans_Date, SI_Date, Due_Date, CustomerAcc_ID, Status, Total, AmtPaid) values (?, ?, ?, ?, ?, ?, ?, 'Open', 10, 0)", acc & "-" & i, CStr(i), CStr(Today.Year), day, day, day, acc)
        Next
        Dim receipt = Ui.Run(Function()
                                 Dim rc = NewReceipt(customer, "320")
                                 rc.AutoApply_Btm.PerformClick()
                                 rc.Validate_Btm.PerformClick()
                                 rc.Save_Btm.PerformClick()
                                 Return rc.TransID_Txt.Text
                             End Function)
        ' Range(0, 32) yields 0 through 31. The detail rows must keep that unbroken line order,
        ' with no gaps and no repeats, across all 32 lines.
        Assert.Equal(Enumerable.Range(0, 32).ToArray(), Data.Rows("select Line_Index from RC_Details where Trans_ID = ? order by Line_Index", receipt).Select(Function(r) CInt(r("Line_Index"))).ToArray())
        Ui.Answer = DialogResult.Yes
        Ui.Run(Sub() MyProject.Forms.RC_Frm.Delete_Btm.PerformClick())
        Assert.Null(Data.Value("select Trans_ID from RC where Trans_ID = ?", receipt))
        ' After the receipt is deleted, no invoice of this customer may be left in any status
        ' other than Open. Every one of the 32 applications is therefore undone.
        Assert.Equal(0, CInt(Data.Value("select count(*) as n from SI where CustomerAcc_ID = ? and Status <> 'Open'", acc)))
    End Sub

    <Fact>
    Public Sub ReceiptOnTheFirstDayOfALockedYearCannotBeEdited()
        Prepare(0D)
        Dim cust = EntryFormTests.NewCustomer(), customer = cust(0)
        Dim editing As String
        Try
            editing = Ui.Run(Function()
                                 Dim rc = NewReceipt(customer, "40")
                                 ' The receipt is dated 1 January of the current year. The year is
                                 ' locked only after the save, so the save itself is still
                                 ' allowed.
                                 rc.TransDate_Dtp.Value = New Date(Today.Year, 1, 1)
                                 rc.Validate_Btm.PerformClick()
                                 rc.Save_Btm.PerformClick()
                                 Data.Execute("update FiscalYears set Status = 'Locked' where FY = ?", CStr(Today.Year))
                                 rc.Edit_Btm.PerformClick()
                                 ' A non-empty ID shows that the save worked, and EditMode False
                                 ' shows that Edit refused the locked year. Together they yield
                                 ' "True|False".
                                 Return (rc.TransID_Txt.Text <> "") & "|" & rc.EditMode
                             End Function)
        Finally
            ' The year is reopened in Finally, so it is open again for later work even when the
            ' run throws.
            Data.Execute("update FiscalYears set Status = 'Open' where FY = ?", CStr(Today.Year))
        End Try
        Assert.Equal("True|False", editing)
    End Sub

    <Fact>
    Public Sub NewReceiptStartsEmptyInTheCurrentYear()
        Prepare(0D)
        Dim shown = Ui.Run(Function()
                               MyProject.Forms.MainC_Frm.Sales_Btm.PerformClick()
                               MyProject.Forms.MainC_Frm.Receipt_Btm.PerformClick()
                               Dim rc = MyProject.Forms.RC_Frm
                               rc.New_Btm.PerformClick()
                               ' The fields are joined with "|" and compared as a whole. The
                               ' assert below builds the expected text with the same separator,
                               ' including the Boolean text for each button.
                               Dim s = String.Join("|", rc.FiscalYear_Cbx.Text, rc.Customer_Cbx.Text, rc.Amount_Txt.Text, rc.DG_Entry.RowCount, rc.Validate_Btm.Enabled, rc.Save_Btm.Enabled, rc.New_Btm.Enabled, rc.CashAcc_Cbx.Items.Contains("Cash on Hand"))
                               rc.Cancel_Btm.PerformClick()
                               Return s
                           End Function)
        ' A new receipt must show the current year, with an empty customer, an empty amount and no
        ' rows. Validate is enabled while Save and New are disabled, and Cash on Hand is already
        ' listed.
        Assert.Equal(String.Join("|", Today.Year, "", "", 0, True, False, False, True), shown)
    End Sub

    <Fact>
    Public Sub CreditMemoGridComputesLineAndTotals()
        Prepare(8D)
        Dim cust = EntryFormTests.NewCustomer(), customer = cust(0), acc = cust(1)
        Dim shown = Ui.Run(Function()
                               Dim cm = NewMemo(customer)
                               TypeCell(cm.DG_Entry, 0, 0, "3")
                               TypeCell(cm.DG_Entry, 2, 0, "12.5")
                               ' The line amount is read before the item text is typed. This shows
                               ' that quantity 3 times price 12.5 gives 37.5 as soon as both cells
                               ' hold values.
                               Dim line = cm.DG_Entry(3, 0).Value
                               TypeCell(cm.DG_Entry, 1, 0, "Returned widget")
                               cm.Validate_Btm.PerformClick()
                               Dim s = String.Join("|", line, cm.CustomerName_Lbl.Text, cm.Subtotal_Lbl.Text, cm.Tax_Txt.Text, cm.Total_Lbl.Text)
                               cm.Save_Btm.PerformClick()
                               Return s & "|" & cm.TransID_Txt.Text
                           End Function).Split("|"c)
        Assert.Equal(37.5D, CDec(shown(0)))
        Assert.Equal(customer & " Ltd", shown(1))
        ' At a tax rate of 8, 37.5 gives 3 of tax and a total of 40.5. The expected texts come
        ' from FormatCurrency, so the check does not depend on the culture's currency format.
        Assert.Equal({FormatCurrency(37.5), FormatCurrency(3), FormatCurrency(40.5)}, shown.Skip(2).Take(3).ToArray())
        Assert.Equal(40.5D, CDec(Data.Value("select Total from CM where Trans_ID = ?", shown(5))))
        ' A credit memo works the opposite way from an invoice. The customer's account is credited
        ' 40.5, the tax account ID is debited 3, and the balance ends at -40.5.
        Assert.Equal(40.5D, CDec(Data.Value("select Credit from GL where Trans_ID = ? and Acc_ID = ?", shown(5), acc)))
        Assert.Equal(3D, CDec(Data.Value("select Debit from GL where Trans_ID = ? and Acc_ID = '2030003'", shown(5))))
        Assert.Equal(-40.5D, CDec(Data.Value("select Period12 from Balances where Acc_ID = ?", acc)))
    End Sub

    <Fact>
    Public Sub CreditMemoWithoutItsMemoRowShowsNoFieldsOfThePreviousMemo()
        Prepare(8D)
        Dim customer = EntryFormTests.NewCustomer()(0)
        Dim id = Ui.Run(Function()
                            Dim cm = NewMemo(customer)
                            cm.Job_Txt.Text = "Job 7"
                            TypeLine(cm.DG_Entry, 0, "3", "12.5", "Returned widget")
                            cm.Validate_Btm.PerformClick()
                            cm.Save_Btm.PerformClick()
                            Return cm.TransID_Txt.Text
                        End Function)
        ' The next transaction number after the saved memo is used. The header row below copies
        ' the memo's year, type and dates, with amount 0, but gets no CM row of its own.
        Dim number = CInt(Data.Value("select Trans_No from Transactions where Trans_ID = ?", id)) + 1
        ' The ID keeps everything up to and including the last hyphen and then takes the new
        ' number. For example, an ID of P-7 would give a header of P-8.
        Dim header = id.Substring(0, id.LastIndexOf("-"c) + 1) & number
        Data.Execute("insert into Transactions (Trans_ID, Trans_No, Fiscal_Year, Type, Date_Created, Trans_Date, Amount, Trans_Desc) select ?, ?, Fiscal_Year, Type, Date_Created, Trans_Date, 0, 'Header only' from Transactions where Trans_ID = ?", header, number, id)
        Dim shown As String
        Try
            shown = Ui.Run(Function()
                               Dim cm = MyProject.Forms.CM_Frm
                               ' TransNext moves onto the header-only transaction. Every field
                               ' from the earlier memo, including the Job text, must be cleared
                               ' rather than left on screen.
                               cm.TransNext_Btm.PerformClick()
                               Return String.Join("|", cm.TransID_Txt.Text, cm.Customer_Cbx.Text, cm.CustomerName_Lbl.Text, cm.Job_Txt.Text, cm.Total_Lbl.Text)
                           End Function)
        Finally
            ' The extra header is removed in Finally, so it does not sit in the transaction
            ' sequence for later tests.
            Data.Execute("delete from Transactions where Trans_ID = ?", header)
        End Try
        Assert.Equal(String.Join("|", header, "", "", "", FormatCurrency(0)), shown)
    End Sub

    <Fact>
    Public Sub CreditMemoPriceThatIsNoNumberIsReplacedByZeroOnValidate()
        Prepare(8D)
        Dim customer = EntryFormTests.NewCustomer()(0)
        Dim count = Ui.Messages.Count
        Ui.Answer = DialogResult.Yes
        Dim shown = Ui.Run(Function()
                               Dim cm = NewMemo(customer)
                               ' The text "n/a" cannot be read as a price, so Validate must
                               ' replace it with 0. The line amount then becomes 0 while Save is
                               ' still enabled.
                               TypeLine(cm.DG_Entry, 0, "3", "n/a", "Returned widget")
                               cm.Validate_Btm.PerformClick()
                               Dim s = String.Join("|", cm.DG_Entry(2, 0).Value, cm.DG_Entry(3, 0).Value, cm.Save_Btm.Enabled)
                               cm.Cancel_Btm.PerformClick()
                               Return s
                           End Function)
        Assert.Equal("0|0|True", shown)
        ' Only messages from this run are checked, and none of them may be the general error
        ' message.
        Assert.DoesNotContain(Ui.Messages.Skip(count), Function(m) m.Contains("An error has occurred"))
    End Sub

    <Fact>
    Public Sub CreditMemoCustomerChangedStoresTheNewCustomersID()
        Prepare(8D)
        Dim first = EntryFormTests.NewCustomer(), second = EntryFormTests.NewCustomer()
        Dim id = Ui.Run(Function()
                            Dim cm = NewMemo(first(0))
                            Pick(cm.Customer_Cbx, second(0))
                            TypeLine(cm.DG_Entry, 0, "3", "12.5", "Returned widget")
                            cm.Validate_Btm.PerformClick()
                            cm.Save_Btm.PerformClick()
                            Return cm.TransID_Txt.Text
                        End Function)
        Assert.Equal("C" & second(1), CStr(Data.Value("select Customer_ID from CM where Trans_ID = ?", id)))
    End Sub

    <Fact>
    Public Sub SalesInvoiceWithoutAnOrderLeavesTheOrderInProgressOnDoubleClick()
        Prepare(0D)
        Dim customer = EntryFormTests.NewCustomer()(0)
        Ui.Run(Sub()
                   ' The order is filled in but never validated or saved, so it stays in progress
                   ' in the order form's default instance.
                   Dim so = NewOrder(customer)
                   so.TransDesc_Txt.Text = "Order in progress"
                   TypeLine(so.DG_Entry, 0, "3", "20", "Widget")
               End Sub)
        ' The invoice is saved without any order link. A double-click on its order field must then
        ' leave the unsaved order exactly as it was.
        SaveInvoice(customer, "2", "50")
        Dim order = Ui.Run(Function()
                               Dim si = MyProject.Forms.SI_Frm
                               ' OnDoubleClick is a protected member of Control. It is called
                               ' through reflection to raise the DoubleClick event as the user's
                               ' double-click would.
                               GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(si.SalesOrder_Txt, {EventArgs.Empty})
                               Dim so = MyProject.Forms.SO_Frm
                               Return String.Join("|", so.EditMode, so.TransDesc_Txt.Text, so.DG_Entry(0, 0).Value)
                           End Function)
        ' The order form must still be in edit mode, with its description and its quantity of 3
        ' intact.
        Assert.Equal("True|Order in progress|3", order)
    End Sub

    ''' <summary>The invoicing and collection report opened from the home screen, after work on it.</summary>
    Private Shared Function OnInvoicingCollection(Of T)(ByVal work As Func(Of InvoicingCollection_Frm, T)) As T
        ' The report is opened and worked on inside one Run call, so the work function sees the
        ' form as it stands right after Sales and InvoicingCollection are clicked.
        Return Ui.Run(Function()
                          MyProject.Forms.MainC_Frm.Sales_Btm.PerformClick()
                          MyProject.Forms.MainC_Frm.InvoicingCollection_Btm.PerformClick()
                          Return work(MyProject.Forms.InvoicingCollection_Frm)
                      End Function)
    End Function

    <Fact>
    Public Sub InvoicingCollectionListsAndFiltersInvoices()
        Prepare(0D)
        Dim cust = EntryFormTests.NewCustomer(), customer = cust(0), acc = cust(1)
        Dim day = Today.ToString("yyyy-MM-dd 00:00:00")
        For Each inv In {"Open", "Paid"}
            ' Both invoices share the number 1, the same day and a total of 100. The only
            ' differences are their status and the status used in their IDs.
            Data.Execute("insert into SI (Trans_ID, SI_No, Fiscal_Year, Trans_Date, SI_Date, Due_Date, CustomerAcc_ID, Status, Total, AmtPaid) values (?, '1', ?, ?, ?, ?, ?, ?, 100, 0)", acc & "-" & inv, CStr(Today.Year), day, day, day, acc, inv)
        Next
        Dim listed = OnInvoicingCollection(Function(ic)
                                               ic.Customer_Cbx.Text = customer
                                               Dim all = ic.DG_Report.RowCount
                                               ic.Status_Cbx.SelectedItem = "Paid"
                                               ' The row count is taken before and after the status
                                               ' filter. Cell 1 of row 0 holds the transaction ID
                                               ' of the first listed invoice.
                                               Return all & "|" & ic.DG_Report(1, 0).Value & "|" & ic.DG_Report.RowCount
                                           End Function)
        ' Two invoices and the totals row; then the paid one and the totals row.
        Assert.Equal("3|" & acc & "-Paid|2", listed)
    End Sub

    <Fact>
    Public Sub InvoicingCollectionReceiptAppliedToTwoInvoicesIsFullyApplied()
        Prepare(0D)
        Dim cust = EntryFormTests.NewCustomer(), customer = cust(0), acc = cust(1)
        Dim day = Today.ToString("yyyy-MM-dd 00:00:00")
        ' The receipt of 200 is marked Applied directly in the table. The detail lines below give
        ' it applications of 110 and 90, which add up to the full 200.
        Data.Execute("insert into RC (Trans_ID, RC_No, Fiscal_Year, Trans_Date, RC_Date, CustomerAcc_ID, Status, Amount) values (?, '1', ?, ?, ?, ?, 'Applied', 200)", acc & "-RC", CStr(Today.Year), day, day, acc)
        For Each amt In {"110", "90"}
            ' Each amount is used as the invoice ID suffix, as AmtReceived and as Line_Index.
            Data.Execute("insert into RC_Details (Trans_ID, Trans_Date, Inv_Trans_ID, AmtReceived, Line_Index) values (?, ?, ?, ?, ?)", acc & "-RC", day, acc & "-" & amt, amt, amt)
        Next
        Dim shown = OnInvoicingCollection(Function(ic)
                                              ic.Type_Cbx.SelectedItem = "Receipts"
                                              ic.Customer_Cbx.Text = customer
                                              ' The receipt's row and the totals row: received, applied, unapplied.
                                              Return {0, 3}.SelectMany(Function(r) {6, 10, 11}.Select(Function(c) CDec(ic.DG_Report(c, r).Value))).ToArray()
                                          End Function)
        Assert.Equal({200D, 200D, 0D, 200D, 200D, 0D}, shown)
    End Sub

    <Fact>
    Public Sub InvoicingCollectionOutstandingAndOverdueListTheRowsSoLabelled()
        Prepare(0D)
        Dim cust = EntryFormTests.NewCustomer(), customer = cust(0), acc = cust(1)
        ' Each entry reads status|due-date shift in days. The four invoices are Open due today,
        ' Open due yesterday, Partially Paid due tomorrow and Partially Paid due yesterday.
        For Each inv In {"Open|0", "Open|-1", "Partially Paid|1", "Partially Paid|-1"}
            Dim f = inv.Split("|"c)
            ' The status entry itself, pipe included, becomes part of the ID, so each row can be
            ' matched to its case.
            Data.Execute("insert into SI (Trans_ID, Fiscal_Year, Trans_Date, Due_Date, CustomerAcc_ID, Status, Total, AmtPaid) values (?, ?, ?, ?, ?, ?, 100, 0)", acc & "-" & inv, CStr(Today.Year), Today.ToString("yyyy-MM-dd 00:00:00"), Today.AddDays(CInt(f(1))).ToString("yyyy-MM-dd 00:00:00"), acc, f(0))
        Next
        Dim listed = OnInvoicingCollection(Function(ic)
                                               ic.Customer_Cbx.Text = customer
                                               Return {"Outstanding", "Overdue"}.Select(Function(status)
                                                                                           ic.Status_Cbx.SelectedItem = status
                                                                                           ' Rows with a blank cell 1 are dropped. Each
                                                                                           ' remaining row gives its ID and its column 5 label.
                                                                                           Return String.Join(",", ic.DG_Report.Rows.Cast(Of DataGridViewRow).Where(Function(r) CStr(r.Cells(1).Value) <> "").Select(Function(r) r.Cells(1).Value & " " & r.Cells(5).Value))
                                                                                       End Function).ToArray()
                                           End Function)
        ' Outstanding lists only the Open invoice due today, and Overdue lists only the Open
        ' invoice due yesterday. Neither list includes a Partially Paid invoice.
        Assert.Equal({acc & "-Open|0 Outstanding", acc & "-Open|-1 Overdue"}, listed)
    End Sub

    <Fact>
    Public Sub InvoicingCollectionJobAndSalespersonListsHoldTheCustomersOwn()
        Prepare(0D)
        Dim cust = EntryFormTests.NewCustomer(), customer = cust(0), acc = cust(1)
        Data.Execute("insert into SI (Trans_ID, Fiscal_Year, Trans_Date, CustomerAcc_ID, Status, Total, Job, Salesperson) values (?, ?, ?, ?, 'Open', 100, ?, ?)", acc & "-J", CStr(Today.Year), Today.ToString("yyyy-MM-dd 00:00:00"), acc, "Job " & acc, "Rep " & acc)
        Dim lists = OnInvoicingCollection(Function(ic)
                                              ic.Customer_Cbx.Text = customer
                                              ' The type is switched to Receipts after the
                                              ' customer is set. The job and salesperson lists
                                              ' must still hold this customer's invoice values,
                                              ' each after a leading empty item.
                                              ic.Type_Cbx.SelectedItem = "Receipts"
                                              Return String.Join("|", ic.Job_Cbx.Items.Cast(Of Object)) & "/" & String.Join("|", ic.Salesperson_Cbx.Items.Cast(Of Object))
                                          End Function)
        Assert.Equal("|Job " & acc & "/|Rep " & acc, lists)
    End Sub

    ''' <summary>The IDs listed in the report's rows, without child and totals rows.</summary>
    Private Shared Function ListedIDs(ByVal ic As InvoicingCollection_Frm) As String
        ' Rows whose cell 1 is blank are skipped, so only rows carrying an ID are joined with
        ' commas.
        Return String.Join(",", ic.DG_Report.Rows.Cast(Of DataGridViewRow).Where(Function(r) CStr(r.Cells(1).Value) <> "").Select(Function(r) r.Cells(1).Value))
    End Function

    <Fact>
    Public Sub InvoicingCollectionReceiptsByDueDateListThoseDueInTheRange()
        Prepare(0D)
        Dim cust = EntryFormTests.NewCustomer(), customer = cust(0), acc = cust(1)
        Dim y = Today.Year
        ' Due in March but entered in April, and due in April but entered in March.
        For Each rc In {"DueIn|3|4", "DueAfter|4|3"}
            Dim f = rc.Split("|"c)
            ' The second field is the due month and the third is the entry month, each on day 15.
            ' Only the due date falls in March for DueIn.
            Data.Execute("insert into RC (Trans_ID, RC_No, Fiscal_Year, Trans_Date, RC_Date, Due_Date, CustomerAcc_ID, Status, Amount) values (?, '1', ?, ?, ?, ?, ?, 'Unapplied', 50)", acc & "-" & f(0), CStr(y), New Date(y, CInt(f(2)), 15).ToString("yyyy-MM-dd 00:00:00"), New Date(y, CInt(f(2)), 15).ToString("yyyy-MM-dd 00:00:00"), New Date(y, CInt(f(1)), 15).ToString("yyyy-MM-dd 00:00:00"), acc)
        Next
        Dim listed = OnInvoicingCollection(Function(ic)
                                               ic.Type_Cbx.SelectedItem = "Receipts"
                                               ic.Customer_Cbx.Text = customer
                                               ' With the due-date option checked, the 1 to 31
                                               ' March range keeps DueIn and drops DueAfter, even
                                               ' though DueAfter was entered in March.
                                               ic.DueDate_Rbn.Checked = True
                                               ic.FromDate_Dtp.Value = New Date(y, 3, 1)
                                               ic.ToDate_Dtp.Value = New Date(y, 3, 31)
                                               Return ListedIDs(ic)
                                           End Function)
        Assert.Equal(acc & "-DueIn", listed)
    End Sub

    <Fact>
    Public Sub InvoicingCollectionCustomerFilterMatchesTheCustomersName()
        Prepare(0D)
        Dim first = EntryFormTests.NewCustomer(), second = EntryFormTests.NewCustomer()
        Dim day = Today.ToString("yyyy-MM-dd 00:00:00")
        For Each c In {first, second}
            Data.Execute("insert into SI (Trans_ID, SI_No, Fiscal_Year, Trans_Date, SI_Date, Due_Date, CustomerAcc_ID, Status, Total, AmtPaid) values (?, '1', ?, ?, ?, ?, ?, 'Open', 100, 0)", c(1) & "-SI", CStr(Today.Year), day, day, day, c(1))
            Data.Execute("insert into RC (Trans_ID, RC_No, Fiscal_Year, Trans_Date, RC_Date, CustomerAcc_ID, Status, Amount) values (?, '1', ?, ?, ?, ?, 'Unapplied', 50)", c(1) & "-RC", CStr(Today.Year), day, day, c(1))
        Next
        ' Part of the first customer's name, then the second's whole name, for invoices and receipts.
        Dim listed = OnInvoicingCollection(Function(ic)
                                               ' Each call sets the type, the Customer wildcard
                                               ' field, the operator and the text, in that order.
                                               ' It then returns the IDs the report lists.
                                               Dim filter = Function(type As String, op As String, text As String)
                                                                ic.Type_Cbx.SelectedItem = type
                                                                ic.WildCard_Cbx.SelectedItem = "Customer"
                                                                ic.WCOperator_Cbx.SelectedItem = op
                                                                ic.WCCriteria_Txt.Text = text
                                                                Return ListedIDs(ic)
                                                            End Function
                                               ' Part of the first name, taken from its tenth
                                               ' character on, must match with Contains. The second
                                               ' customer's whole name must match with Is. Each
                                               ' filter must list only that customer's row.
                                               Return {filter("Invoices", "Contains", first(0).Substring(9)), filter("Invoices", "Is", second(0)),
                                                       filter("Receipts", "Contains", first(0).Substring(9)), filter("Receipts", "Is", second(0))}
                                           End Function)
        Assert.Equal({first(1) & "-SI", second(1) & "-SI", first(1) & "-RC", second(1) & "-RC"}, listed)
    End Sub

    <Fact>
    Public Sub HomeButtonsOpenTheirForms()
        Program.Start()
        Dim opened = Ui.Run(Function()
                                Dim home = MyProject.Forms.MainC_Frm
                                home.Sales_Btm.PerformClick()
                                home.SalesOrder_Btm.PerformClick()
                                home.Entries_Btm.PerformClick()
                                ' Under Entries, Button3 is the one expected to open JE_Frm, as
                                ' the asserts below require.
                                home.Button3.PerformClick()
                                home.Analysis_Btm.PerformClick()
                                home.SalesAnalysis_Btm2.PerformClick()
                                ' The opened forms are collected by name from the main window's
                                ' MDI children. The test only checks that the three expected forms
                                ' are among them.
                                Return Program.Main.MdiChildren.Select(Function(f) f.Name).ToList()
                            End Function)
        Assert.Contains("SO_Frm", opened)
        Assert.Contains("JE_Frm", opened)
        Assert.Contains("SalesAnalysis_Frm", opened)
    End Sub

    <Fact>
    Public Sub SavedOptionIsReadBackAndNewUsersGetDefaults()
        Program.Start()
        ' The current user is kept so the Finally block can put it back and reload its settings.
        Dim user = Ui.Run(Function() GlobalSubs.Username)
        Dim got As Integer(), fresh As Integer()
        Try
            got = Ui.Run(Function()
                             ' A fresh GUID-based name makes sure no stored settings for this user
                             ' exist before Decimals is saved as 4 and read back.
                             Dim name = "U" & Guid.NewGuid().ToString("N")
                             Settings.SaveSettings(name, "Decimals", False, "", 4, 0)
                             GlobalSubs.Username = name
                             Settings.GetSettings()
                             Return {Settings.Decimals}
                         End Function)
            fresh = Ui.Run(Function()
                               ' A second new name has nothing saved, so GetSettings must fall
                               ' back to Decimals 2 and ExpandLevel 1.
                               GlobalSubs.Username = "U" & Guid.NewGuid().ToString("N")
                               Settings.GetSettings()
                               Return {Settings.Decimals, Settings.ExpandLevel}
                           End Function)
        Finally
            Ui.Run(Sub()
                       GlobalSubs.Username = user
                       Settings.GetSettings()
                   End Sub)
        End Try
        Assert.Equal({4}, got)
        Assert.Equal({2, 1}, fresh)
    End Sub

    <Fact>
    Public Sub PrintedSalesOrderCarriesTheCompanyName()
        Program.Start()
        Dim company = "Co " & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' The unique company name is written before Prepare, whose settings read picks it up for
        ' the export.
        Data.Execute("update InitialSettings set CompanyName = ?", company)
        Prepare(0D)
        Dim customer = EntryFormTests.NewCustomer()(0)
        Dim local = Ui.Run(Function() GlobalSubs.LocalFolderPath)
        Dim template = Path.Combine(local, "Sales Order Template.xls")
        ' The template is copied from the test assembly's folder into the program's local folder
        ' only when it is not there yet.
        If Not File.Exists(template) Then File.Copy(Path.Combine(Path.GetDirectoryName(GetType(EntryTests).Assembly.Location), "Sales Order Template.xls"), template)
        ' The cutoff is set one second back, so a file written within the same clock tick still
        ' passes the time filter.
        Dim since = Now.AddSeconds(-1)
        Ui.Run(Sub()
                   Dim so = NewOrder(customer)
                   TypeLine(so.DG_Entry, 0, "1", "20", "Widget")
                   so.Validate_Btm.PerformClick()
                   so.Save_Btm.PerformClick()
                   so.ExportToExcel_Btm.PerformClick()
               End Sub)
        ' Single throws if no matching file, or more than one, was written in the temp folder
        ' since the cutoff.
        Dim shown = New DirectoryInfo(Path.GetTempPath()).GetFiles("Sales Order Template*.xls").Where(Function(f) f.LastWriteTime >= since).Single()
        Using fs = shown.OpenRead()
            Dim book = NPOI.SS.UserModel.WorkbookFactory.Create(fs)
            ' Cell 0 of row index 2 on the first sheet, which is the third row, must hold the
            ' company name.
            Assert.Equal(company, book.GetSheetAt(0).GetRow(2).GetCell(0).StringCellValue)
        End Using
    End Sub

End Class
