' Credit memo form logic: preparing a new memo from the one on screen, saving it to the database
' in one transaction, moving between saved transactions, switching fiscal year, and switching the
' export buttons on or off. Copy clears the memo's identity fields but leaves the grid lines and
' the MemoSubtotal, MemoTax and MemoTotal amounts in place, so Save can store them as a new memo.
' Save derives TransNo and TransID first, then writes GL, Transactions, CM and CM_Details rows on
' one connection, commits, and only then calls FromGLtoBalances and SavedDone. The navigation
' handlers call TransNavigation before reading FirstTrans, NextTrans, LastTrans or PreviousTrans,
' then load the chosen number through FindEntry.
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Data.OleDb
Imports DataTable = System.Data.DataTable


Partial Public Class CM_Frm
    Inherits System.Windows.Forms.Form

    ' Creating variables
#Region " Windows Variables "

#End Region


#Region " Windows Subroutines "

    ''' <summary>
    ''' Turns the memo on screen into a new unsaved entry: the ID, number and status fields are
    ''' blanked so Save assigns fresh ones, while grid rows and amounts stay. Because of On Error
    ''' Resume Next, a failing step is skipped and the remaining steps still run.
    ''' </summary>
    Public Sub Copy()

        On Error Resume Next ' if any error occurs, just skip that step

        EditMode = True ' sets edit mode = true

        ' clear all details displayed
        TransID_Txt.Text = ""
        TransNo_Txt.Text = ""
        ' If the combo box is still enabled here and the index actually changes,
        ' FiscalYear_Cbx_SelectedIndexChanged runs and calls Reset. It is disabled below before
        ' SelectedItem is cleared, so that second change is ignored by the handler's Enabled
        ' check.
        FiscalYear_Cbx.SelectedIndex = 0
        Status_Lbl.Text = ""
        DateCreated_Lbl.Text = ""
        CreatedBy_Lbl.Text = ""
        LastUpdated_Lbl.Text = ""

        ' Disable unwanted fields e.t.c
        TransNo_Txt.Enabled = False
        TransDate_Dtp.Enabled = True
        FiscalYear_Cbx.Enabled = False
        FiscalYear_Cbx.SelectedItem = Nothing
        TransNavigation_Pnl.Enabled = False
        FindTrans_Btm.Enabled = False
        TransDesc_Txt.ReadOnly = False
        TransDesc_Txt.Focus()
        New_Btm.Enabled = False
        Main_Frm.New_Tsm.Enabled = False
        Validate_Btm.Enabled = True
        Save_Btm.Enabled = True
        Cancel_Btm.Enabled = True
        Edit_Btm.Enabled = False
        Delete_Btm.Enabled = False
        TransDesc_Txt.BackColor = Color.White


        ' Set DataGridView options
        DG_Entry.AllowUserToAddRows = False 'Disable adding of blank rows by users themselves
        DG_Entry.ReadOnly = False
        DG_Entry.GridColor = Color.DodgerBlue
        DG_Entry.BackgroundColor = Color.White
        DG_Entry.DefaultCellStyle.BackColor = Color.White
        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.White

        ' A cell's own style overrides the default and row-template colours, so every existing
        ' cell is repainted white one by one; on an empty grid both loops run zero times.
        For r As Integer = 0 To DG_Entry.RowCount - 1
            For c As Integer = 0 To DG_Entry.Columns.Count - 1
                DG_Entry(c, r).Style.BackColor = Color.White
            Next
        Next

        Dim HeaderFont As New Font("Level0f", 8.25!, FontStyle.Regular)


        ' The loop variable has no declared type, so the header-cell members are resolved at run
        ' time. That is why their lower-case spelling still works.
        For Each dataGridColumn In DG_Entry.Columns

            dataGridColumn.headercell.style.backcolor = Color.CadetBlue
            dataGridColumn.HeaderCell.Style.Font = HeaderFont
            dataGridColumn.HeaderCell.style.forecolor = Color.White

        Next

        ' Enable fields so as to enter data

        TransDate_Dtp.Enabled = True
        MemoDate_Dtp.Enabled = True
        Customer_Cbx.Enabled = True
        SalesAcc_Cbx.Enabled = True
        MemoNo_Txt.ReadOnly = False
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
        Delete_Btm.Enabled = False
        TransDesc_Txt.BackColor = Color.White

        ' The transaction date always restarts at today, whatever date the copied memo had.
        TransDate_Dtp.Value = Today ' set the transaction date as the current date
        TransDate_Dtp.Focus() ' set the focus to the trans date

        Populate_Customers()
        Populate_SalesAcc()

        MemoDate_Dtp.Value = Today

        TaxOverride_Chx.Checked = False


        ' The amounts shown are whatever the copied memo left in MemoSubtotal, MemoTax and
        ' MemoTotal. With these TriState options a value of -1234.5 shows with a leading digit,
        ' grouping and parentheses, e.g. ($1,234.50) under a US culture.
        Subtotal_Lbl.Text = FormatCurrency(MemoSubtotal, , TriState.True, TriState.True, TriState.True)
        Tax_Txt.Text = FormatCurrency(MemoTax, , TriState.True, TriState.True, TriState.True)
        Total_Lbl.Text = FormatCurrency(MemoTotal, , TriState.True, TriState.True, TriState.True)
        Customer_Cbx.BackColor = Color.White
        SalesAcc_Cbx.BackColor = Color.White
        MemoNo_Txt.BackColor = Color.White
        CustomerID_Txt.BackColor = Color.White
        Tax_Txt.BackColor = Color.White

        Job_Txt.ReadOnly = False
        Job_Txt.ReadOnly = False
        Job_Txt.BackColor = Color.White

        Job_Lbl.BackColor = Color.CadetBlue
        Job_Lbl.ForeColor = Color.White

        ' Item, UnitPrice, Qty, Total and Desc are grid columns; their header font is set again to
        ' the same HeaderFont used in the loop above.
        Item.HeaderCell.Style.Font = HeaderFont
        UnitPrice.HeaderCell.Style.Font = HeaderFont
        Qty.HeaderCell.Style.Font = HeaderFont
        Total.HeaderCell.Style.Font = HeaderFont
        Desc.HeaderCell.Style.Font = HeaderFont


        ' Only when AutoOrderNo is set is a new memo number fetched. Otherwise MemoNo_Txt keeps
        ' the copied memo's number, since Copy never clears it.
        If AutoOrderNo Then
            GetMemoNo()
        End If

        ' Clears any highlighted cell so no row looks selected in the fresh entry.
        If DG_Entry.CurrentCell IsNot Nothing Then
            DG_Entry.ClearSelection()
        End If


        TransDate_Dtp.Focus()


    End Sub ' end of copy subroutine

    ''' <summary>
    ''' Saves the memo as one database transaction across four tables. Any error jumps to
    ''' CheckError, which rolls back only while the connection is still open.
    ''' </summary>
    Public Sub Save()

        On Error GoTo CheckError 'if any error occurs, goto check_error function

        Dim Trans_Con As New ADODB.Connection
        Dim Trans_Cmd As New ADODB.Command
        Dim Trans_Rs As New ADODB.Recordset
        Dim Acc_ID As String
        Dim Sales_ID, Tax_ID As String

        Dim SQL_Insert As String


        ' GetAcc_ID turns the account text shown in each combo box into the ID stored on the GL
        ' and CM rows.
        Acc_ID = GetAcc_ID(Customer_Cbx.Text)

        Sales_ID = GetAcc_ID(SalesAcc_Cbx.Text)

        ' Next, TransNo comes from GetNewTransNo for this fiscal year and type, and TransID joins
        ' FiscalYear, TransType and TransNo with hyphens, e.g. "FY1", "CM", 15 gives "FY1-CM-15".
        ' TransMonth maps the transaction date's calendar month through FYMthsNoToIndex.
        Tax_ID = TaxAccID

        ' Assign TransNo
        TransNo = GetNewTransNo(FiscalYear, TransType)


        ' Assign TransID
        TransID = FiscalYear & "-" & TransType & "-" & TransNo


        ' Assign TransMonth
        TransMonth = FYMthsNoToIndex(TransDate_Dtp.Value.Month)


        'Open Connection to db
        Trans_Con.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" _
                                        & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"

        ' BeginTrans follows Open so every insert below is committed together or undone together
        ' by the rollback in CheckError.
        Trans_Con.Open() ' open connection
        Trans_Con.BeginTrans() 'begin transaction

        '  Insert into GL
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        SQL_Insert = "select * from GL where GL.Trans_ID ='" & Replace(TransID, "'", "''") & "'"

        ' The ADO values 3, 3 open a static cursor with optimistic locking. Selecting by the new
        ' TransID gives an updatable recordset used only for AddNew.
        Trans_Rs.Open(SQL_Insert, Trans_Con, 3, 3)

        ' The three GL lines credit the customer account with MemoTotal and debit sales with
        ' MemoSubtotal and tax with MemoTax. They balance only when the total equals subtotal plus
        ' tax, e.g. 100 + 8 = 108 credited.
        Trans_Rs.AddNew()

        Trans_Rs.Fields("Acc_ID").Value = Acc_ID
        Trans_Rs.Fields("Trans_Type").Value = TransType
        Trans_Rs.Fields("Trans_ID").Value = TransID
        Trans_Rs.Fields("Line_Desc").Value = "Memo # " & MemoNo_Txt.Text
        Trans_Rs.Fields("Trans_Date").Value = TransDate_Dtp.Value
        Trans_Rs.Fields("Fiscal_Year").Value = FiscalYear
        Trans_Rs.Fields("TransMonth").Value = TransMonth
        Trans_Rs.Fields("Debit").Value = 0
        Trans_Rs.Fields("Credit").Value = MemoTotal
        ' Line_Position 0, 1 and 2 fix the order of the three lines within the same TransID.
        Trans_Rs.Fields("Line_Position").Value = 0
        Trans_Rs.Fields("DrCr").Value = "Cr"

        Trans_Rs.Update()


        Trans_Rs.AddNew()

        Trans_Rs.Fields("Acc_ID").Value = Sales_ID
        Trans_Rs.Fields("Trans_Type").Value = TransType
        Trans_Rs.Fields("Trans_ID").Value = TransID
        Trans_Rs.Fields("Line_Desc").Value = "Memo # " & MemoNo_Txt.Text
        Trans_Rs.Fields("Trans_Date").Value = TransDate_Dtp.Value
        Trans_Rs.Fields("Fiscal_Year").Value = FiscalYear
        Trans_Rs.Fields("TransMonth").Value = TransMonth
        Trans_Rs.Fields("Debit").Value = MemoSubtotal
        Trans_Rs.Fields("Credit").Value = 0
        Trans_Rs.Fields("Line_Position").Value = 1
        Trans_Rs.Fields("DrCr").Value = "Dr"

        Trans_Rs.Update()

        Trans_Rs.AddNew()

        Trans_Rs.Fields("Acc_ID").Value = Tax_ID
        Trans_Rs.Fields("Trans_Type").Value = TransType
        Trans_Rs.Fields("Trans_ID").Value = TransID
        ' The tax line is a debit, which its description marks as sales tax reversed for this memo
        ' number.
        Trans_Rs.Fields("Line_Desc").Value = "Sales Tax Reversed: Memo # " & MemoNo_Txt.Text
        Trans_Rs.Fields("Trans_Date").Value = TransDate_Dtp.Value
        Trans_Rs.Fields("Fiscal_Year").Value = FiscalYear
        Trans_Rs.Fields("TransMonth").Value = TransMonth
        Trans_Rs.Fields("Debit").Value = MemoTax
        Trans_Rs.Fields("Credit").Value = 0
        Trans_Rs.Fields("Line_Position").Value = 2
        Trans_Rs.Fields("DrCr").Value = "Dr"

        Trans_Rs.Update()

        Trans_Rs.Close() 'close the recordset


        ' Insert/Save data in Transactions Table
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        SQL_Insert = "select * from Transactions where Transactions.Trans_ID ='" & Replace(TransID, "'", "''") & "'"


        Trans_Rs.Open(SQL_Insert, Trans_Con, 3, 3)

        ' The header row is added only when no Transactions row with this TransID exists; an
        ' existing row is left as it is, and no error is raised.
        If (Trans_Rs.RecordCount = 0) Then

            Trans_Rs.AddNew()

            Trans_Rs.Fields("Trans_ID").Value = TransID
            Trans_Rs.Fields("Trans_No").Value = TransNo
            Trans_Rs.Fields("Fiscal_Year").Value = FiscalYear
            Trans_Rs.Fields("Type").Value = TransType
            Trans_Rs.Fields("Date_Created").Value = Now
            Trans_Rs.Fields("Created_By").Value = Username
            Trans_Rs.Fields("Trans_Date").Value = TransDate_Dtp.Value
            Trans_Rs.Fields("Amount").Value = MemoTotal
            Trans_Rs.Fields("Trans_Desc").Value = TransDesc_Txt.Text
            Trans_Rs.Update()

        End If

        Trans_Rs.Close() 'close the recordset


        ' Insert/Save data in CM Table
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        SQL_Insert = "select * from CM where CM.Trans_ID ='" & Replace(TransID, "'", "''") & "'"

        Trans_Rs.Open(SQL_Insert, Trans_Con, 3, 3)

        ' The same existence check applies to CM, and a new memo always starts with Status "Open".
        If (Trans_Rs.RecordCount = 0) Then

            Trans_Rs.AddNew()

            Trans_Rs.Fields("Trans_ID").Value = TransID
            Trans_Rs.Fields("Trans_No").Value = TransNo
            Trans_Rs.Fields("Trans_Date").Value = TransDate_Dtp.Value
            Trans_Rs.Fields("Fiscal_Year").Value = FiscalYear
            Trans_Rs.Fields("Trans_Desc").Value = TransDesc_Txt.Text
            Trans_Rs.Fields("CM_NO").Value = MemoNo_Txt.Text
            Trans_Rs.Fields("CM_Date").Value = MemoDate_Dtp.Value
            Trans_Rs.Fields("Customer_ID").Value = CustomerID_Txt.Text
            Trans_Rs.Fields("CustomerAcc_ID").Value = Acc_ID
            Trans_Rs.Fields("SalesAcc_ID").Value = Sales_ID
            Trans_Rs.Fields("Job").Value = Job_Txt.Text


            Trans_Rs.Fields("Subtotal").Value = MemoSubtotal
            Trans_Rs.Fields("Tax").Value = MemoTax

            Trans_Rs.Fields("Total").Value = MemoTotal

            ' Status is set to "Open" here and nowhere else in this file.
            Trans_Rs.Fields("Status").Value = "Open"

            Trans_Rs.Update()


        End If

        Trans_Rs.Close() 'close the recordset


        ' Insert/Save data in CM_Details Table
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        SQL_Insert = "select * from CM_Details where CM_Details.Trans_ID ='" & Replace(TransID, "'", "''") & "'"


        Trans_Rs.Open(SQL_Insert, Trans_Con, 3, 3)

        ' A grid row is saved only when column 0 (Qty), column 2 (Unit_Price) and column 3
        ' (Item_Total) are all non-zero; an empty cell compares as 0, so that row is skipped.
        ' Line_Index keeps the grid row number, so skipped rows leave gaps, e.g. rows 0 and 2
        ' saved as 0 and 2.
        For i As Integer = 0 To DG_Entry.RowCount - 1

            If DG_Entry.Item(0, i).Value <> 0 And DG_Entry.Item(2, i).Value <> 0 And DG_Entry.Item(3, i).Value <> 0 Then
                Trans_Rs.AddNew()

                Trans_Rs.Fields("Trans_ID").Value = TransID
                Trans_Rs.Fields("Fiscal_Year").Value = FiscalYear
                Trans_Rs.Fields("Item_Desc").Value = DG_Entry.Item(1, i).Value
                Trans_Rs.Fields("Qty").Value = DG_Entry.Item(0, i).Value
                Trans_Rs.Fields("Unit_Price").Value = DG_Entry.Item(2, i).Value
                Trans_Rs.Fields("Item_Total").Value = DG_Entry.Item(3, i).Value
                Trans_Rs.Fields("Line_Index").Value = i
                Trans_Rs.Update()
            End If

        Next ' end of for loop

        Trans_Rs.Close() 'close the recordset

        ' Postgl
        If Trans_Con.State = ADODB.ObjectStateEnum.adStateOpen Then

            ' The commit happens only if the connection is still open, then the connection is
            ' closed.
            Trans_Con.CommitTrans()
            Trans_Con.Close()
        End If

        ' Update of balances table
        FromGLtoBalances(FiscalYear, TransID)


        ' Reached only after FromGLtoBalances returns. That call runs after the commit, so an
        ' error raised there goes to CheckError with nothing left to roll back, and the saved rows
        ' stay.
        TransNo_Txt.Text = TransNo
        FiscalYear_Cbx.Text = FiscalYear
        SavedDone()

        TransID_Txt.Text = TransID

        ' inform user that memo is saved successfully
        MsgBox("Credit Memo saved successfully!", , Text)

        NewInfo = "Memo saved!"

        Main_Frm.Status_Lbl.Text = NewInfo
        Main_Frm.InfoTimer.Enabled = True
        ' InfoAll keeps a copy of the status text just shown on the main form.
        InfoAll = Main_Frm.Status_Lbl.Text

        ' Exit Sub stops the success path from falling into the error handler below.
        Exit Sub

        ' if error occurs, rollback and close the connection
CheckError:
        ' After a successful commit the connection is already closed, so this rollback applies
        ' only to errors raised before CommitTrans.
        If Trans_Con.State = ADODB.ObjectStateEnum.adStateOpen Then

            Trans_Con.RollbackTrans()
            Trans_Con.Close()
        End If

        DBCheckCommunicated()
        ' When DBConnected is False after the check, the form is disposed without showing the
        ' generic error message.
        If DBConnected = False Then

            Dispose()
            GC.Collect()
            Exit Sub
        End If

        MsgBox("An error has occurred. Please try again later!", , Text)

    End Sub

#End Region


#Region "Transaction Navigation subroutines " 'those that relate to transaction navigation

    ''' <summary>
    ''' Shared by all four navigation buttons: while any of them has focus, TransNo_Lbl is shown
    ''' bold and highlighted. The LostFocus handler below restores it.
    ''' </summary>
    Private Sub TransFront_Btm_GotFocus(sender As Object, e As EventArgs) Handles TransFirst_Btm.GotFocus,
        TransPrevious_Btm.GotFocus, TransNext_Btm.GotFocus, TransLast_Btm.GotFocus

        On Error Resume Next

        Dim NewFont As New Font("Level0f", 8.25!, FontStyle.Bold)

        TransNo_Lbl.BackColor = Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(9, Byte), Integer))

        TransNo_Lbl.Font = NewFont
        TransNo_Lbl.ForeColor = Color.White

    End Sub

    Private Sub TransBack_Btm_LostFocus(sender As Object, e As EventArgs) Handles _
        TransFirst_Btm.LostFocus, TransPrevious_Btm.LostFocus, TransNext_Btm.LostFocus, TransLast_Btm.LostFocus

        On Error Resume Next

        Dim NewFont As New Font("Level0f", 8.25!, FontStyle.Regular)

        TransNo_Lbl.BackColor = Color.Transparent

        TransNo_Lbl.Font = NewFont
        TransNo_Lbl.ForeColor = Color.Black

    End Sub

    ''' <summary>
    ''' TransNavigation is called first so FirstTrans is read after it runs. A value of 0 is treated
    ''' as no transaction and only updates the status text.
    ''' </summary>
    Private Sub TransFirst_Btm_Click(sender As Object, e As EventArgs) Handles TransFirst_Btm.Click

        On Error Resume Next

        TransNavigation()

        If FirstTrans <> 0 Then

            TransNo_Txt.Text = FirstTrans

            ' TransNo is set from the text box before FindEntry, which is then called with the
            ' shown number already in TransNo.
            TransNo = CInt(TransNo_Txt.Text)

            FindEntry()

        Else

            NewInfo = "No Transactions found!"
            Main_Frm.InfoTimer.Enabled = True
            Main_Frm.Status_Lbl.Text = NewInfo
            TransNo_Txt.Focus()
        End If


    End Sub

    ''' <summary>
    ''' Same pattern as the first-transaction button, using NextTrans.
    ''' </summary>
    Private Sub TransNext_Btm_Click(sender As Object, e As EventArgs) Handles TransNext_Btm.Click

        On Error Resume Next

        TransNavigation()

        If NextTrans <> 0 Then

            TransNo_Txt.Text = NextTrans

            TransNo = CInt(TransNo_Txt.Text)

            FindEntry()

        Else

            NewInfo = "No Transactions found!"
            Main_Frm.InfoTimer.Enabled = True
            Main_Frm.Status_Lbl.Text = NewInfo
            TransNo_Txt.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Same pattern, using LastTrans.
    ''' </summary>
    Private Sub TransLast_Btm_Click(sender As Object, e As EventArgs) Handles TransLast_Btm.Click

        On Error Resume Next

        TransNavigation()

        If LastTrans <> 0 Then

            TransNo_Txt.Text = LastTrans

            TransNo = CInt(TransNo_Txt.Text)

            FindEntry()

        Else

            NewInfo = "No Transactions found!"
            Main_Frm.InfoTimer.Enabled = True
            Main_Frm.Status_Lbl.Text = NewInfo
            TransNo_Txt.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Same pattern, using PreviousTrans.
    ''' </summary>
    Private Sub TransPrevious_Btm_Click(sender As Object, e As EventArgs) Handles TransPrevious_Btm.Click

        On Error Resume Next

        TransNavigation()

        If PreviousTrans <> 0 Then

            TransNo_Txt.Text = PreviousTrans

            TransNo = CInt(TransNo_Txt.Text)

            FindEntry()

        Else

            NewInfo = "No Transactions found!"
            Main_Frm.InfoTimer.Enabled = True
            Main_Frm.Status_Lbl.Text = NewInfo
            TransNo_Txt.Focus()
        End If

    End Sub

#End Region


#Region " Finance Year Combobox subroutines " 'subroutines that relate to finance year combobox

    ''' <summary>
    ''' Highlights the fiscal-year label while the combo box has focus, the same way the navigation
    ''' buttons highlight TransNo_Lbl.
    ''' </summary>
    Private Sub FiscalYear_Cbx_GotFocus(sender As Object, e As EventArgs) Handles FiscalYear_Cbx.GotFocus

        On Error Resume Next

        Dim NewFont As New Font("Level0f", 8.25!, FontStyle.Bold)

        FiscalYear_Lbl.BackColor = Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(9, Byte), Integer))

        FiscalYear_Lbl.Font = NewFont
        FiscalYear_Lbl.ForeColor = Color.White

    End Sub

    Private Sub FiscalYear_Cbx_LostFocus(sender As Object, e As EventArgs) Handles FiscalYear_Cbx.LostFocus

        On Error Resume Next

        Dim NewFont As New Font("Level0f", 8.25!, FontStyle.Regular)

        FiscalYear_Lbl.BackColor = Color.Transparent

        FiscalYear_Lbl.Font = NewFont
        FiscalYear_Lbl.ForeColor = Color.Black

    End Sub

    ''' <summary>
    ''' Changes made while the combo box is disabled, as in Copy, are ignored by the Enabled check.
    ''' </summary>
    Private Sub FiscalYear_Cbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FiscalYear_Cbx.SelectedIndexChanged

        On Error Resume Next 'this tells the pc to ignore all errors within this sub

        If FiscalYear_Cbx.Enabled = True Then 'check if controls are on or off (enabled or disabled)

            ' Choosing "...Setup..." walks the main form's control panel down to the fiscal-year
            ' settings. It then sets index 0, which fires this handler again with the box enabled,
            ' so FiscalYear becomes the first item's text and Reset runs.
            If FiscalYear_Cbx.Text = "...Setup..." Then ' check if user selected setup from the drop down menu

                Main_Frm.Control_Btm.PerformClick() 'open control panel from main form
                Control_Frm.Focus() ' set focus on control panel
                Control_Frm.Activate() 'pop control panel up in users face
                Control_Frm.InitialSetup_Btm.PerformClick() ' go to initial setup tab on control panel
                Control_Frm.FiscalYear_Btm.PerformClick() ' head to fiscal year tabe
                Control_Frm.FYSettings_Btm.PerformClick() ' head to fiscal year settings tab
                FiscalYear_Cbx.SelectedIndex = 0 ' return to the 1st record(ie the current fiscal year)

            Else

                ' FiscalYear takes the selected text before Reset is called.
                FiscalYear = FiscalYear_Cbx.Text ' open selected financr year
                Reset() ' go to reset subroutine


            End If

        End If

    End Sub

#End Region

    ''' <summary>
    ''' The export buttons are enabled only when a saved transaction is shown (TransID_Txt not
    ''' empty) and Cancel is disabled. For example, Copy clears TransID_Txt and enables Cancel, so
    ''' both export buttons go off.
    ''' </summary>
    Private Sub Cancel_Btm_EnabledChanged(sender As Object, e As EventArgs) Handles Cancel_Btm.EnabledChanged

        ' 	The following code runs  when cancel button becomes enabled or disabled

        On Error Resume Next '' if any error occurs, just skip that step

        If TransID_Txt.Text <> "" And Cancel_Btm.Enabled = False Then

            ExportToExcel_Btm.Enabled = True 'enable export to excel button
            ExportToPdf_Btm.Enabled = True ' enable export to pdf button


        Else

            ExportToExcel_Btm.Enabled = False ' disable export to excel button
            ExportToPdf_Btm.Enabled = False ' disable export to pdf button


        End If

    End Sub ' end of cancel sub

End Class
