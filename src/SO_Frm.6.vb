' Validates and prepares sales-order entries on a form backed by a Jet database through ADO.
' Validate checks the transaction date against the FiscalYears table and confirms the customer and
' sales accounts exist in COA. It then cleans and totals the grid lines before enabling Save. Each
' failed check shows a message, focuses the offending control and returns early. Copy puts the
' form back into edit mode with the current grid lines kept, clearing the transaction identity and
' resetting dates so the entry can be validated as a new one. Both methods drive the same
' form-level state (EditMode, ColorAlert, NewInfo, InfoAll) and the Validate/Save button pair.
Partial Public Class SO_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The checks run in a fixed order (date, fiscal year, customer, sales account, grid lines,
    ''' total) and stop at the first failure, so each later check only sees input that passed the
    ''' earlier ones.
    ''' </summary>
    Public Sub Validate()
        ' Any runtime error jumps to L1, which closes whichever of rs and cn is still open before
        ' showing a generic message.
        On Error GoTo L1

        Dim cn As New ADODB.Connection
        Dim com As New ADODB.Command
        Dim rs As New ADODB.Recordset
        Dim SQL As String
        Dim TheText As String = ""
        Dim NewQty As Integer = 0
        Dim NewPrice As Decimal = 0

        If DG_Entry.CurrentCell IsNot Nothing Then
            ' Committing the pending cell edit first makes the value still being typed in the
            ' current cell visible to the row checks below.
            Call Me.DG_Entry.CommitEdit(DataGridViewDataErrorContexts.Commit)
            DG_Entry.CurrentCell.Selected = False
        End If

        'Check if Transacytion Date is Blank
        If TransDate_Dtp.Text = "" Then
            NewInfo = "Please enter the transaction date!"

            System.Console.Beep()
            Main_Frm.Status_Lbl.Text = NewInfo
            InfoAll = Main_Frm.Status_Lbl.Text
            TransDate_Dtp.Focus()
            Main_Frm.InfoTimer.Enabled = True
            Exit Sub

        End If

        'Check Transaction Date is in Valid Fiscal Year and the Fiscal Year is Open
        SQL = "select * from FiscalYears"

        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Folderpath & DBfilename & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
        cn.Open()

        ' Cursor type 3 (static) and lock type 3 (optimistic) are used for every query here; the
        ' static cursor is what gives RecordCount the real row count that the loops and empty
        ' checks rely on.
        rs.Open(SQL, cn, 3, 3)

        If rs.RecordCount > 0 Then
            rs.MoveFirst()


            ' Walks the fiscal year rows in order; the first one whose FirstDayinFY to LastDayinFY
            ' range contains the date decides the outcome, and if none matches, the message after
            ' the loop is shown.
            For i = 0 To rs.RecordCount - 1

                If Convert.ToDateTime(TransDate_Dtp.Value) >= rs.Fields("FirstDayinFY").Value And
                        Convert.ToDateTime(TransDate_Dtp.Value) <= rs.Fields("LastDayinFY").Value Then
                    ' Any status other than exactly "Locked" counts as open.
                    If rs.Fields("Status").Value <> "Locked" Then

                        ' Only an entry that already has a TransID is checked by NoCrossFY, which
                        ' must return True for the new date; a copied entry has an empty TransID
                        ' and skips this check.
                        If TransID_Txt.Text <> "" Then
                            If NoCrossFY(TransDate_Dtp.Value, TransID_Txt.Text) = False Then
                                MsgBox("Transaction date cannot be changed to a date in a fiscal year other than the original Fiscal Year of that entry!" & vbNewLine & vbNewLine _
                                       & "Please select a date that falls under the same Fiscal Year", MsgBoxStyle.OkOnly, Me.Text)
                                System.Console.Beep()
                                TransDate_Dtp.Focus()
                                rs.Close()
                                cn.Close()
                                Exit Sub
                            End If
                        End If

                        ' Leaves the loop with rs still positioned on the matching row, which is
                        ' where label 100 reads FY from.
                        GoTo 100
                    Else
                        MsgBox("The selected date falls in a close Fscal Year. No Entries can be made to a close Fiscal Year!" & vbNewLine & "Please select another date in an open Fiscal year", MsgBoxStyle.OkOnly, Me.Text)
                        TransDate_Dtp.Focus()
                        rs.Close()
                        cn.Close()
                        Exit Sub
                    End If
                End If
                rs.MoveNext()
            Next
            MsgBox("Please select a valid date that falls in an open Fiscal Year!", MsgBoxStyle.OkOnly, Me.Text)
            TransDate_Dtp.Focus()
            rs.Close()
            cn.Close()
            Exit Sub
        End If

100:

        ' FY comes from the current record, so it is the fiscal year that contained the date, and
        ' the combo box is set to show it.
        FiscalYear = rs.Fields("FY").Value
        FiscalYear_Cbx.Text = FiscalYear
        rs.Close()
        cn.Close()

        If Customer_Cbx.Text = "" Then
            MsgBox("Please select customer account!", MsgBoxStyle.OkOnly, Me.Text)
            Customer_Cbx.Focus()
            Exit Sub
        End If

        ' The customer passes if COA returns at least one row whose Account equals the combo box
        ' text.
        SQL = "select * from COA where COA.Account ='" & ReplaceApost(Customer_Cbx.Text) & "' "

        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Folderpath & DBfilename & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
        cn.Open()

        rs.Open(SQL, cn, 3, 3)

        If rs.RecordCount = 0 Then
            MsgBox("Please enter a valid Customer Name!", MsgBoxStyle.OkOnly, Me.Text)
            Customer_Cbx.Focus()
            rs.Close()
            cn.Close()
            Exit Sub
        End If

        rs.Close()
        cn.Close()

        ' Same existence test against COA, this time for the sales account text.
        SQL = "select * from COA where COA.Account ='" & ReplaceApost(SalesAcc_Cbx.Text) & "'"

        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Folderpath & DBfilename & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
        cn.Open()

        rs.Open(SQL, cn, 3, 3)


        If rs.RecordCount = 0 Then
            MsgBox("Please enter a valid Sales account!", MsgBoxStyle.OkOnly, Me.Text)

            SalesAcc_Cbx.Focus()
            rs.Close()
            cn.Close()
            Exit Sub
        End If

        rs.Close()
        cn.Close()


        ' Rows are visited from last to first so RemoveAt never shifts a row that has not been
        ' visited yet. The start skips the new-row placeholder: with 5 rows and NewRowIndex 4 it
        ' starts at 3, and with NewRowIndex -1 it starts at 4.
        Dim RowIndex As Integer
        'Check if entry is not completely blank or other conditions else delete row
        For RowIndex = DG_Entry.RowCount - If(DG_Entry.NewRowIndex >= 0, 2, 1) To 0 Step -1

            ' Reset for each row so a missing price becomes 0 rather than the previous row's
            ' price.
            NewQty = 0
            NewPrice = 0

            ' A DBNull in the text column (1) is turned into an empty string so the string
            ' comparisons below can run.
            If IsDBNull(DG_Entry.Item(1, RowIndex).Value) Then
                DG_Entry.Item(1, RowIndex).Value = TheText
            End If

            ' A blank text cell is marked pink and sets ColorAlert, but does not stop validation.
            If (DG_Entry.Item(1, RowIndex).Value = "") Or IsDBNull(DG_Entry.Item(1, RowIndex).Value) Then
                DG_Entry.Item(1, RowIndex).Style.BackColor = Color.Pink
                DG_Entry.Item(1, RowIndex).Value = ""
                ColorAlert = True
            End If

            ' A row with blank text and no numeric Qty (column 0), price (2) or total (3) is
            ' treated as empty and deleted instead of being reported.
            If DG_Entry.Item(1, RowIndex).Value = "" And Not IsNumeric(DG_Entry.Item(0, RowIndex).Value) _
                    And Not IsNumeric(DG_Entry.Item(2, RowIndex).Value) And Not IsNumeric(DG_Entry.Item(3, RowIndex).Value) Then

                DG_Entry.Rows.RemoveAt(RowIndex)


            Else


                ' A non-numeric or zero Qty stops validation at this row, and the remaining rows are
                ' left unchecked.
                If Not IsNumeric(DG_Entry.Item(0, RowIndex).Value) Or IsDBNull(DG_Entry.Item(0, RowIndex).Value) OrElse CDec(DG_Entry.Item(0, RowIndex).Value) = 0 Then

                    MsgBox("Qty field cannot be blank or zero!", MsgBoxStyle.Critical, "Sales Order")
                    NewInfo = "Entry couldn't be validated!"
                    DG_Entry.Item(0, RowIndex).Style.BackColor = Color.Pink
                    ColorAlert = True
                    Main_Frm.Status_Lbl.Text = NewInfo
                    InfoAll = Main_Frm.Status_Lbl.Text
                    Exit Sub

                Else

                    ' The line total in column 3 is Qty times price; for Qty 3 and price 2.5 it
                    ' becomes 7.5.
                    If IsNumeric(DG_Entry.Item(2, RowIndex).Value) Then DG_Entry.Item(3, RowIndex).Value = DG_Entry.Item(0, RowIndex).Value * DG_Entry.Item(2, RowIndex).Value
                    DG_Entry.Item(0, RowIndex).Style.BackColor = Color.White
                    ' A missing or non-numeric price is set to 0 and flagged, so the total below
                    ' becomes 0 instead of raising an error.
                    If Not IsNumeric(DG_Entry.Item(2, RowIndex).Value) Or IsDBNull(DG_Entry.Item(2, RowIndex).Value) Then

                        DG_Entry.Item(2, RowIndex).Value = NewPrice
                        NewInfo = "Price field cannot be blank and it was replaced by Zero!"
                        DG_Entry.Item(2, RowIndex).Style.BackColor = Color.Pink
                        ColorAlert = True
                        Main_Frm.Status_Lbl.Text = NewInfo
                        InfoAll = Main_Frm.Status_Lbl.Text
                    Else
                        ' Reading the price into a Decimal and writing it back stores the cell as
                        ' a Decimal; text "2.50" becomes 2.5.
                        NewPrice = DG_Entry.Item(2, RowIndex).Value
                        DG_Entry.Item(2, RowIndex).Value = NewPrice
                        DG_Entry.Item(3, RowIndex).Value = DG_Entry.Item(0, RowIndex).Value * DG_Entry.Item(2, RowIndex).Value
                        DG_Entry.Item(2, RowIndex).Style.BackColor = Color.White
                    End If

                    DG_Entry.Item(3, RowIndex).Value = DG_Entry.Item(0, RowIndex).Value * DG_Entry.Item(2, RowIndex).Value

                End If
            End If
200:
        Next

        ' A highlighted cell beeps and restarts Timer1 with TimerCounter at 0.
        If ColorAlert = True Then
            System.Console.Beep()
            TimerCounter = 0
            Timer1.Enabled = True

        End If

        Focus_Txt.Focus()
        ' Calculations runs after the grid is cleaned, and the InvTotal check that follows reads
        ' its result.
        Call Calculations()

        'Check if InvTotal is zero then give user option to exit the function
        If InvTotal = 0 Then
            ' Both No and Cancel abort and leave Save disabled; only Yes lets a zero total
            ' through.
            If MsgBox("The Order total is equal to zero! Are you sure you want to proceed?", MsgBoxStyle.YesNoCancel, Me.Text) <> MsgBoxResult.Yes Then Exit Sub


        End If

        If DG_Entry.CurrentCell IsNot Nothing Then
            Call DG_Entry.CommitEdit(DataGridViewDataErrorContexts.Commit)
            DG_Entry.ClearSelection()
        End If

        ' Enabling Save only here, and disabling Validate, means an entry can be saved only after
        ' a successful validation.
        Save_Btm.Enabled = True
        Validate_Btm.Enabled = False
        NewInfo = "The entry is validated. Please press the Save Button to save the entry!"
        Main_Frm.Status_Lbl.Text = NewInfo
        InfoAll = Main_Frm.Status_Lbl.Text
        Main_Frm.InfoTimer.Enabled = True
        Exit Sub
L1:
        ' Bit 1 of State marks an open object, so only what is still open is closed, the recordset
        ' before the connection it uses.
        If (rs.State And 1) = 1 Then rs.Close()
        If (cn.State And 1) = 1 Then cn.Close()
        MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)
    End Sub


    ''' <summary>
    ''' Turns the displayed order into a new unsaved entry. The grid lines, customer and account
    ''' fields stay, the transaction ID, number and audit labels are cleared, dates are set to
    ''' today, and only Validate and Cancel stay enabled among the action buttons.
    ''' </summary>
    Sub Copy()

        ' A failing statement is skipped and the rest of the setup still runs, so one failed step
        ' leaves the form partly reset rather than aborting the copy.
        On Error Resume Next

        Dim F As Font

        EditMode = True
        ' With TransID empty, Validate treats the copy as new and skips the NoCrossFY check.
        TransID_Txt.Text = ""
        TransNo_Txt.Text = ""

        FiscalYear_Cbx.SelectedIndex = 0

        Status_Lbl.Text = ""
        DateCreated_Lbl.Text = ""
        CreatedBy_Lbl.Text = ""
        LastUpdated_Lbl.Text = ""
        TransNo_Txt.Enabled = False
        TransDate_Dtp.Enabled = True
        FiscalYear_Cbx.Enabled = False
        ' The selection is cleared after index 0 is set; Validate later writes the matching fiscal
        ' year into this box.
        FiscalYear_Cbx.SelectedItem = Nothing
        TransNavigation_Pnl.Enabled = False
        FindTrans_Btm.Enabled = False

        TransDesc_Txt.ReadOnly = False
        TransDesc_Txt.Focus()

        New_Btm.Enabled = False
        Main_Frm.New_Tsm.Enabled = False

        Validate_Btm.Enabled = True
        Save_Btm.Enabled = False
        Cancel_Btm.Enabled = True
        Edit_Btm.Enabled = False
        Copy_Btm.Enabled = False
        Delete_Btm.Enabled = False
        Copy_Btm.Enabled = False
        TransDesc_Txt.BackColor = Color.White


        Dim RowIndex, ColIndex As Integer

        ' With adding rows turned off, NewRowIndex is -1, and Validate's row loop then starts at
        ' the last row.
        DG_Entry.AllowUserToAddRows = False
        DG_Entry.ReadOnly = False
        DG_Entry.GridColor = Color.DodgerBlue
        DG_Entry.BackgroundColor = Color.White
        DG_Entry.DefaultCellStyle.BackColor = Color.White
        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.White


        ' Clears any pink highlights left on the cells by an earlier validation.
        For RowIndex = 0 To DG_Entry.RowCount - 1 Step 1
            For ColIndex = 0 To DG_Entry.Columns.Count - 1
                DG_Entry.Item(ColIndex, RowIndex).Style.BackColor = Color.White
            Next
        Next

        F = New Font("Level0f", 8.25, FontStyle.Regular)

        For Each column In DG_Entry.Columns
            column.headercell.style.backcolor = Color.CadetBlue
            column.HeaderCell.Style.Font = F
            column.HeaderCell.style.forecolor = Color.White
        Next


        TransDate_Dtp.Enabled = True
        OrderDate_Dtp.Enabled = True
        Customer_Cbx.Enabled = True
        SalesAcc_Cbx.Enabled = True
        OrderNo_Txt.ReadOnly = False
        CustomerID_Txt.ReadOnly = False
        FindTrans_Btm.Enabled = False
        TransDesc_Txt.ReadOnly = False

        TransDesc_Txt.ReadOnly = False
        TaxOverride_Chx.Enabled = True

        New_Btm.Enabled = False
        Main_Frm.New_Tsm.Enabled = False


        Validate_Btm.Enabled = True
        NewInfo = "Please click on the Validate button after you are done entering all details"
        Main_Frm.Status_Lbl.Text = NewInfo

        Cancel_Btm.Enabled = True
        Edit_Btm.Enabled = False
        Copy_Btm.Enabled = False
        Delete_Btm.Enabled = False

        TransDesc_Txt.BackColor = Color.White

        ' The copy is redated to today, so Validate checks today against the fiscal years rather
        ' than the source entry's date.
        TransDate_Dtp.Value = Today()


        TransDate_Dtp.Focus()

        Populate_Customers()
        Populate_SalesAcc()

        OrderDate_Dtp.Value = Today()
        DueDate_Dtp.Value = Today()
        TaxOverride_Chx.Checked = False

        ' These show whatever InvSubtotal, InvTax and InvTotal currently hold until Validate calls
        ' Calculations again.
        Subtotal_Lbl.Text = FormatCurrency(InvSubtotal)
        Tax_Txt.Text = FormatCurrency(InvTax)
        Total_Lbl.Text = FormatCurrency(InvTotal)

        'Reset cell backcolor
        Customer_Cbx.BackColor = Color.White
        SalesAcc_Cbx.BackColor = Color.White
        OrderNo_Txt.BackColor = Color.White
        CustomerID_Txt.BackColor = Color.White
        Tax_Txt.BackColor = Color.White
        Job_Txt.ReadOnly = False
        Job_Txt.ReadOnly = False
        Job_Txt.BackColor = Color.White
        Salesperson_Txt.ReadOnly = False
        Salesperson_Txt.BackColor = Color.White
        Salesperson_Txt.ReadOnly = False
        PaymentTerms_Txt.ReadOnly = False
        PaymentTerms_Txt.ReadOnly = False
        PaymentTerms_Txt.BackColor = Color.White
        DueDate_Dtp.Enabled = True
        DueDate_Dtp.BackColor = Color.White

        Job_Lbl.BackColor = Color.CadetBlue
        Job_Lbl.ForeColor = Color.White

        Salesperson_Lbl.BackColor = Color.CadetBlue
        Salesperson_Lbl.ForeColor = Color.White

        PaymentTerms_Lbl.BackColor = Color.CadetBlue
        PaymentTerms_Lbl.ForeColor = Color.White

        DueDate_Lbl.BackColor = Color.CadetBlue
        DueDate_Lbl.ForeColor = Color.White

        Item.HeaderCell.Style.Font = F
        UnitPrice.HeaderCell.Style.Font = F
        Qty.HeaderCell.Style.Font = F
        Total.HeaderCell.Style.Font = F
        Desc.HeaderCell.Style.Font = F

        ' A new order number is fetched only when AutoOrderNo is on; otherwise OrderNo_Txt keeps
        ' the copied value.
        If Settings.AutoOrderNo = True Then GetOrderNo()

        If DG_Entry.CurrentCell IsNot Nothing Then
            DG_Entry.ClearSelection()
        End If



        TransDate_Dtp.Focus()


    End Sub

End Class
