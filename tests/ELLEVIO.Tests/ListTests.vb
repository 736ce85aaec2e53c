''' <summary>The document lists: SO_SI_List_Frm (orders, invoices) and DocList_Frm (transactions).</summary>
Public Class ListTests

    Public Sub New()
        Program.Reset()
    End Sub

    ''' <summary>
    ''' These are the program's default form instances; Visual Basic's My.Forms gives a new instance
    ''' once the old one has been closed and disposed.
    ''' </summary>
    Private Shared ReadOnly Property Forms As Global.ELLEVIO.My.MyProject.MyForms
        Get
            Return Global.ELLEVIO.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>A customer account of the test's own, under General Customers.</summary>
    Private Shared Function NewCustomer() As String
        ' A year is opened before the account is made, and the eight GUID characters keep each
        ' test's customer name apart in the shared database.
        Data.OpenCalendarYear()
        Dim name = "Customer " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim id = Data.NewAccount(name, "1010001", "Customer")
        ' The account ID serves as both Acc_ID and Customer_ID, and the list filters match on the
        ' name stored as CustCompanyName.
        Data.Execute("insert into Customers_Details (Acc_ID, Customer_ID, CustCompanyName) values (?, ?, ?)", id, id, name)
        Return name
    End Function

    ''' <summary>Enters a new order (a line of 2 x 10) in SO_Frm, saves it and closes the form.</summary>
    Private Shared Function SaveOrder(ByVal customer As String) As String
        Return Ui.Run(Function()
                          Dim f = Forms.SO_Frm
                          f.MdiParent = Program.Main
                          f.Show()
                          f.New_Btm.PerformClick()
                          f.Customer_Cbx.Text = customer
                          ' One line of quantity 2 in column 0 and price 10 in column 2, so the
                          ' document totals 20.
                          Dim r = f.DG_Entry.Rows.Add()
                          f.DG_Entry.Item(0, r).Value = 2
                          f.DG_Entry.Item(2, r).Value = 10
                          ' Validate comes before Save, in the order a user clicks them.
                          f.Validate_Btm.PerformClick()
                          f.Save_Btm.PerformClick()
                          ' The ID is read before Close, since the closed default instance may be
                          ' disposed.
                          Dim id = f.TransID_Txt.Text
                          f.Close()
                          Return id
                      End Function)
    End Function

    ''' <summary>Enters a new invoice (a line of 2 x 10) in SI_Frm, saves it and closes the form.</summary>
    Private Shared Function SaveInvoice(ByVal customer As String) As String
        Return Ui.Run(Function()
                          Dim f = Forms.SI_Frm
                          f.MdiParent = Program.Main
                          f.Show()
                          f.New_Btm.PerformClick()
                          f.Customer_Cbx.Text = customer
                          Dim r = f.DG_Entry.Rows.Add()
                          f.DG_Entry.Item(0, r).Value = 2
                          f.DG_Entry.Item(2, r).Value = 10
                          f.Validate_Btm.PerformClick()
                          f.Save_Btm.PerformClick()
                          Dim id = f.TransID_Txt.Text
                          f.Close()
                          Return id
                      End Function)
    End Function

    ''' <summary>Opens a list with click and hands it to act, which closes it.</summary>
    Private Shared Sub OnList(Of T As Form)(ByVal click As Action, ByVal act As Action(Of T))
        ' Whatever dialog appears is cast to T, and DirectCast throws if it is another form; the
        ' handler answers once and returns True.
        Ui.OnDialog = Function(f)
                          act(DirectCast(f, T))
                          Return True
                      End Function
        Ui.Run(click)
    End Sub

    ''' <summary>Trans_ID and Status of the rows an order/invoice list shows for a customer.</summary>
    Private Shared Function Listed(ByVal click As Action, ByVal customer As String) As Dictionary(Of String, String)
        ' Rows are keyed by Trans_ID, so a transaction listed twice keeps the Status of its last
        ' row.
        Dim rows As New Dictionary(Of String, String)
        OnList(Of SO_SI_List_Frm)(click, Sub(l)
                                             ' The tests depend on this text filtering the grid:
                                             ' an empty text leaves rows, an unknown name leaves
                                             ' none.
                                             l.Customer_Cbx.Text = customer
                                             For Each r As DataGridViewRow In l.DG_List.Rows
                                                 rows(r.Cells("Trans_ID").Value) = r.Cells("Status").Value
                                             Next
                                             ' Cancel closes the list without choosing anything.
                                             l.Cancel_Btm.PerformClick()
                                         End Sub)
        Return rows
    End Function

    ''' <summary>Makes the row of transId current and presses OK (once the dialog handler has
    ''' returned, so that the message boxes the choice shows are answered).</summary>
    Private Shared Sub Choose(ByVal grid As DataGridView, ByVal ok As Button, ByVal transId As String)
        ' If several rows match, the last one becomes current; if none matches, the current cell
        ' is left as it was and OK acts on that row.
        For Each r As DataGridViewRow In grid.Rows
            If r.Cells("Trans_ID").Value = transId Then grid.CurrentCell = r.Cells(0)
        Next
        ' BeginInvoke runs the click after the dialog handler has returned, so the message boxes
        ' raised by the choice reach the handler and get answered.
        ok.BeginInvoke(Sub() ok.PerformClick())
    End Sub

    <Fact>
    Public Sub ListsShowOrdersAndInvoicesWithTheirStatus()
        Program.Start()
        Dim customer = NewCustomer()
        Dim so1 = SaveOrder(customer), so2 = SaveOrder(customer)
        Dim si1 = SaveInvoice(customer), si2 = SaveInvoice(customer)
        ' so2's Status is changed straight in the database, so the list must show the stored
        ' status: so1 Open, so2 Invoiced.
        Data.Execute("update SO set Status = 'Invoiced' where Trans_ID = ?", so2)

        Dim orders = Listed(Sub() Program.Main.SalesOrderList_Btm.PerformClick(), customer)
        Dim invoices = Listed(Sub() Program.Main.SalesInvoiceList_Btm.PerformClick(), customer)

        Assert.Equal(New Dictionary(Of String, String) From {{so1, "Open"}, {so2, "Invoiced"}}, orders)
        Assert.Equal(New Dictionary(Of String, String) From {{si1, "Open"}, {si2, "Open"}}, invoices)
    End Sub

    <Fact>
    Public Sub ChoosingAnInvoiceLoadsItIntoTheInvoiceForm()
        Program.Start()
        Dim customer = NewCustomer()
        Dim si = SaveInvoice(customer)

        OnList(Of SO_SI_List_Frm)(Sub() Program.Main.SalesInvoiceList_Btm.PerformClick(), Sub(l) Choose(l.DG_List, l.Ok_Btm, si))

        Assert.Equal(si, Ui.Run(Function() Forms.SI_Frm.TransID_Txt.Text))
        Assert.Equal(customer, Ui.Run(Function() Forms.SI_Frm.Customer_Cbx.Text))
        Ui.Run(Sub() Forms.SI_Frm.Close())
    End Sub

    <Fact>
    Public Sub AnEntryInProgressIsNotReplaced()
        Program.Start()
        ' A new entry is started on the invoice form, and the message log is cleared so that only
        ' messages caused by the choice are checked.
        Dim si = SaveInvoice(NewCustomer())
        Ui.Run(Sub()
                   Forms.SI_Frm.MdiParent = Program.Main
                   Forms.SI_Frm.Show()
                   Forms.SI_Frm.New_Btm.PerformClick()
               End Sub)
        Ui.Messages.Clear()

        OnList(Of SO_SI_List_Frm)(Sub() Program.Main.SalesInvoiceList_Btm.PerformClick(), Sub(l) Choose(l.DG_List, l.Ok_Btm, si))

        Assert.Contains(Ui.Messages, Function(m) m.Contains("another entry is currently in progress"))
        ' An empty TransID shows that the chosen invoice was not loaded over the entry in
        ' progress.
        Assert.Equal("", Ui.Run(Function() Forms.SI_Frm.TransID_Txt.Text))
        Ui.Run(Sub()
                   ' The new entry is ended with CancelDone before the form is closed.
                   Forms.SI_Frm.CancelDone()
                   Forms.SI_Frm.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub ANewInvoiceTakesTheChosenOpenOrder()
        Program.Start()
        Dim customer = NewCustomer()
        Dim so = SaveOrder(customer)
        Dim locked As Boolean
        Ui.Run(Sub()
                   Forms.SI_Frm.MdiParent = Program.Main
                   Forms.SI_Frm.Show()
                   Forms.SI_Frm.New_Btm.PerformClick()
                   Forms.SI_Frm.Customer_Cbx.Text = customer
               End Sub)

        OnList(Of SO_SI_List_Frm)(Sub() Forms.SI_Frm.FindSO_Btm.PerformClick(), Sub(l)
                                                                                      ' Captured inside the handler while the list is
                                                                                      ' open: called from the invoice form, the customer
                                                                                      ' box must be disabled and the status fixed at Open;
                                                                                      ' And evaluates both sides.
                                                                                      locked = Not l.Customer_Cbx.Enabled And l.Status_Cbx.Text = "Open"
                                                                                      Choose(l.DG_List, l.Ok_Btm, so)
                                                                                  End Sub)

        Assert.True(locked)
        Assert.Equal(so, Ui.Run(Function() Forms.SI_Frm.SalesOrder_Txt.Text))
        ' The order's one line of 2 × 10 gives the invoice a total of 20.
        Assert.Equal(20D, Ui.Run(Function() Forms.SI_Frm.InvTotal))
        Assert.Equal(2, Ui.Run(Function() CInt(Forms.SI_Frm.DG_Entry.Item(0, 0).Value)))
        ' The next caller finds the list unlocked.
        Assert.True(Ui.Run(Function() Forms.SO_SI_List_Frm.Customer_Cbx.Enabled And Forms.SO_SI_List_Frm.Status_Cbx.Text = ""))
        Ui.Run(Sub()
                   Forms.SI_Frm.CancelDone()
                   Forms.SI_Frm.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub AnUnknownCustomerListsNothing()
        Program.Start()
        SaveOrder(NewCustomer())

        ' An empty customer lists every customer's orders, so at least the order just saved
        ' appears.
        Assert.NotEmpty(Listed(Sub() Program.Main.SalesOrderList_Btm.PerformClick(), ""))
        Assert.Empty(Listed(Sub() Program.Main.SalesOrderList_Btm.PerformClick(), "No such customer"))
    End Sub

    <Fact>
    Public Sub TheTransactionsListOpensAJournalEntry()
        Program.Start()
        Data.OpenCalendarYear()
        ' A GUID makes the description unique, so the search in the transactions list finds only
        ' this entry.
        Dim desc = "List test " & Guid.NewGuid().ToString("N")
        Dim je = Ui.Run(Function()
                            Dim f = Forms.JE_Frm
                            f.MdiParent = Program.Main
                            f.Show()
                            f.New_Btm.PerformClick()
                            f.TransDesc_Txt.Text = desc
                            ' Two lines of 100, Cash on Hand Dr and Sales Cr, so the entry
                            ' balances.
                            For Each line In {({"Cash on Hand", "1020001", "Dr"}), ({"Sales", "5010001", "Cr"})}
                                Dim r = f.DG_Entry.Rows.Add()
                                ' The amount cell is current, as after a user picks Dr or Cr.
                                f.DG_Entry.CurrentCell = f.DG_Entry(3, r)
                                f.DG_Entry.Item(0, r).Value = line(0)
                                f.DG_Entry.Item(1, r).Value = line(1)
                                f.DG_Entry.Item(2, r).Value = line(2)
                                f.DG_Entry.Item(3, r).Value = 100D
                            Next
                            f.Validate_Btm.PerformClick()
                            f.Save_Btm.PerformClick()
                            Dim id = f.TransID_Txt.Text
                            f.Close()
                            Return id
                        End Function)

        OnList(Of DocList_Frm)(Sub() Program.Main.TransactionsList_Btm.PerformClick(), Sub(l)
                                                                                            ' The search text narrows the list to the entry with
                                                                                            ' this description before it is chosen.
                                                                                            l.Search_Txt.Text = desc
                                                                                            Choose(l.DG_List, l.Ok_Btm, je)
                                                                                        End Sub)

        ' The ID begins with the four-digit year and "-JE-", which is eight characters.
        Assert.Equal(CStr(Today.Year) & "-JE-", je.Substring(0, 8))
        Assert.Equal(je, Ui.Run(Function() Forms.JE_Frm.TransID_Txt.Text))
        Assert.Equal(desc, Ui.Run(Function() Forms.JE_Frm.TransDesc_Txt.Text))
    End Sub

End Class
