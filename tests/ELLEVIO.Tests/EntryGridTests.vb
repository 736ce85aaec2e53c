Imports ELLEVIO.My
Imports EntryForms = ELLEVIO.Tests.EntryFormTests

''' <summary>The line grids of the invoice, journal and guided entry forms on Mono: the entry row
''' after a save in the same window, and the account typed or picked in the entry row.</summary>
Public Class EntryGridTests

    Public Sub New()
        Program.Reset()
        Data.OpenCalendarYear()
    End Sub

    <Fact>
    Public Sub OrderLoadedIntoAnInvoiceWindowThatSavedOneKeepsAllItsLines()
        Dim cust = EntryForms.NewCustomer()
        EntryForms.SaveOrder(cust(0))
        Dim shown = Ui.Run(Function()
                               ' An invoice saved and a new one cancelled, each left with the user in the entry row.
                               Dim si = EntryForms.OpenNew(Of SI_Frm)(Function(h) h.Sales_Btm, Function(h) h.SalesInvoice_Btm)
                               si.Customer_Cbx.SelectedIndex = si.Customer_Cbx.Items.IndexOf(cust(0))
                               TypeCell(si.DG_Entry, 0, 0, "1")
                               TypeCell(si.DG_Entry, 2, 0, "10")
                               si.DG_Entry.CurrentCell = si.DG_Entry(0, 1)
                               EntryForms.Press(si.Validate_Btm)
                               EntryForms.Press(si.Save_Btm)
                               EntryForms.Press(si.New_Btm)
                               si.DG_Entry.CurrentCell = si.DG_Entry(0, 0)
                               EntryForms.Press(si.Cancel_Btm, DialogResult.Yes)
                               EntryForms.Press(MyProject.Forms.SO_Frm.CreateInv_Btm)
                               Dim rows = si.DG_Entry.RowCount
                               EntryForms.Press(si.Validate_Btm)
                               EntryForms.Press(si.Save_Btm)
                               Return {CStr(rows), si.TransID_Txt.Text}
                           End Function)
        Assert.Equal("3", shown(0))
        Assert.Equal({"2 Widget 50", "1 Gadget 30"}, Data.Rows("select Qty, Item_Desc, Unit_Price from SI_Details where Trans_ID = ? order by Line_Index", shown(1)).Select(Function(r) String.Join(" ", r.Values.Select(Function(v) CStr(v)))).ToArray())
    End Sub

    <Fact>
    Public Sub JournalEntryNewAfterASaveHasItsEntryRow()
        Dim exp = EntryForms.NewAccount("601", "Expense", "Expense"), cash = EntryForms.NewAccount("102", "Asset", "Cash")
        EntryForms.SaveJournal(exp(0), cash(0), "75", "70")
        Dim row = Ui.Run(Function()
                             ' The refused entry is corrected, and Enter takes the user to the entry row.
                             Dim je = MyProject.Forms.JE_Frm
                             TypeCell(je.DG_Entry, 3, 1, "75")
                             je.DG_Entry.CurrentCell = je.DG_Entry(0, 2)
                             EntryForms.Press(je.Validate_Btm)
                             EntryForms.Press(je.Save_Btm)
                             EntryForms.Press(je.New_Btm)
                             Return je.DG_Entry.NewRowIndex
                         End Function)
        Assert.Equal(0, row)
    End Sub

    <Fact>
    Public Sub AccountIdTypedIntoTheJournalsEntryRowIsLookedUp()
        Dim exp = EntryForms.NewAccount("601", "Expense", "Expense")
        Dim name = Ui.Run(Function()
                              Dim je = EntryForms.OpenNew(Of JE_Frm)(Function(h) h.Entries_Btm, Function(h) h.Button3)
                              TypeCell(je.DG_Entry, 1, 0, exp(1))
                              Application.DoEvents()
                              Return je.DG_Entry(0, 0).Value
                          End Function)
        Assert.Equal(exp(0), name)
    End Sub

    <Fact>
    Public Sub AccountsTypedOrPickedInTheGuidedEntrysEntryRowsAreLookedUp()
        Dim exp = EntryForms.NewAccount("601", "Expense", "Expense"), cash = EntryForms.NewAccount("102", "Asset", "Cash")
        Dim found = Ui.Run(Function()
                               Dim ge = EntryForms.OpenNew(Of GE_Frm)(Function(h) h.Entries_Btm, Function(h) h.Button4)
                               ge.TransactionType_Cbx.SelectedItem = "Expenses Payment"
                               TypeCell(ge.Dr_Entry, 1, 0, exp(1))
                               TypeCell(ge.Cr_Entry, 0, 0, cash(0))
                               Application.DoEvents()
                               Return {ge.Dr_Entry(0, 0).Value, ge.Cr_Entry(1, 0).Value}
                           End Function)
        Assert.Equal({exp(0), cash(1)}, found)
    End Sub

    ''' <summary>An account name typed or picked in the entry row and left with Tab: the ID that the
    ''' lookup writes into the cell Tab has opened stays once the user leaves that cell.</summary>
    <Fact>
    Public Sub AccountNamesLeftWithTabFromTheEntryRowsKeepTheirIds()
        Dim ids = Ui.Run(Function()
                             Dim je = EntryForms.OpenNew(Of JE_Frm)(Function(h) h.Entries_Btm, Function(h) h.Button3)
                             Dim typed = TabFromName(je.DG_Entry, "Cash on Hand", False)
                             Dim ge = EntryForms.OpenNew(Of GE_Frm)(Function(h) h.Entries_Btm, Function(h) h.Button4)
                             ge.TransactionType_Cbx.SelectedItem = "Expenses Payment"
                             Return {typed, TabFromName(ge.Dr_Entry, "General Expenses", True), TabFromName(ge.Cr_Entry, "Bank Account", False)}
                         End Function)
        Assert.Equal({"1020001", "6010001", "1020002"}, ids)
    End Sub

    ''' <summary>As a user does: enters the entry row's name cell, types or picks the name, presses Tab
    ''' and leaves the ID cell it moves to; gives back that cell's value.</summary>
    Private Shared Function TabFromName(ByVal grid As DataGridView, ByVal name As String, ByVal pick As Boolean) As String
        Dim row = grid.NewRowIndex
        grid.Focus()
        grid.CurrentCell = grid(0, row)
        grid.BeginEdit(True)
        Dim box = CType(grid.EditingControl, ComboBox)
        If pick Then box.SelectedIndex = box.Items.IndexOf(name) Else box.Text = name
        GetType(DataGridView).GetMethod("ProcessDialogKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {Keys.Tab})
        Application.DoEvents()
        grid.CurrentCell = grid(3, row)
        Return CStr(grid(1, row).Value)
    End Function

End Class
