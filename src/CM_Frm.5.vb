' Drives the credit memo entry form through starting a new memo and validating it before it can be
' saved. CreateNew checks the database connection and fiscal year setup, then resets and unlocks
' the input controls, restyles the line-item grid, clears the totals and can prefill the next memo
' number through GetMemoNo. Validate checks the date, customer and sales account against the Jet
' database and cleans up the grid rows. It then recomputes totals and enables Save only when every
' check passes, so entry runs CreateNew, then Validate, then Save. Both methods share form-level
' state such as EditMode, MemoSubtotal, MemoTax, MemoTotal, FiscalYear, TransMonth, NewInfo and
' ColorAlert.
Imports ADODB
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Partial Public Class CM_Frm
    Inherits System.Windows.Forms.Form

    Sub CreateNew()
        ' With Resume Next, a failing statement is skipped and the rest of the setup still runs,
        ' so a partly reset form is possible rather than an exception.
        On Error Resume Next
        GlobalSubs.DBCheckCommunicated()

        ' Without a working connection the form is disposed instead of opening an entry that could
        ' never be saved.
        If DBConnected = False Then
            Me.Dispose()
            GC.Collect()
            Exit Sub
        End If


        ' No entry can start before fiscal years are configured. A Yes answer walks the user to
        ' the settings screen by clicking the Main_Frm and Control_Frm buttons in that order. Any
        ' answer then leaves without entering edit mode.
        If FYSet = False Then

            If MsgBox("Fiscal Years settings need to be completed first before posting any entries!" & vbNewLine & vbNewLine & _
            "The setup will take just few seconds. Would you like to start it now?", MsgBoxStyle.YesNoCancel, Me.Text) = MsgBoxResult.Yes Then


                Main_Frm.Control_Btm.PerformClick()
                Control_Frm.Focus()
                Control_Frm.Activate()
                Control_Frm.InitialSetup_Btm.PerformClick()
                Control_Frm.FiscalYear_Btm.PerformClick()
                Control_Frm.FYSettings_Btm.PerformClick()
            End If

            Exit Sub

        End If

        ' Reset runs before EditMode is raised and before the controls below are unlocked, so the
        ' new entry starts from Reset's state.
        Call Reset()

        EditMode = True


        Memo_Pnl.BackColor = System.Drawing.Color.LightSteelBlue

        FindAccount_Btm.Enabled = True
        FindCustomer_Btm.Enabled = True

        Status_Lbl.Text = ""

        DateCreated_Lbl.Text = ""

        CreatedBy_Lbl.Text = ""

        LastUpdated_Lbl.Text = ""

        TransID_Txt.Text = ""
        TransID_Txt.BackColor = System.Drawing.Color.WhiteSmoke

        FiscalYear_Cbx.Text = ""
        FiscalYear_Cbx.Enabled = False
        FiscalYear_Cbx.BackColor = System.Drawing.Color.WhiteSmoke

        ' TransNo_Txt and the navigation panel stay locked while a new memo is entered, so the
        ' user cannot jump to another transaction mid-entry.
        TransNo_Txt.ReadOnly = True

        TransNavigation_Pnl.Enabled = False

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
        ' New stays disabled and Validate is enabled, which makes Validate the only way forward
        ' besides Cancel.
        New_Btm.Enabled = False
        Main_Frm.New_Tsm.Enabled = False
        Validate_Btm.Enabled = True


        NewInfo = "Please click on the Validate button after you are done entering all details"
        Main_Frm.Status_Lbl.Text = NewInfo
        Cancel_Btm.Enabled = True
        Edit_Btm.Enabled = False
        Delete_Btm.Enabled = False
        TransDesc_Txt.BackColor = System.Drawing.Color.White

        TransDate_Dtp.Value = Today
        TransDate_Dtp.Focus()
        TransDesc_Txt.Text = ""
        Populate_Customers()
        Customer_Cbx.Text = ""
        Populate_SalesAcc()
        ' Index 0 preselects the first sales account that Populate_SalesAcc loaded.
        SalesAcc_Cbx.SelectedIndex = 0

        MemoDate_Dtp.Value = Today

        MemoNo_Txt.Text = ""
        CustomerID_Txt.Text = ""
        Job_Txt.Text = ""

        TaxOverride_Chx.Checked = False
        MemoSubtotal = 0
        MemoTax = 0
        MemoTotal = 0
        ' FormatCurrency with -1 uses the regional default decimal places, and the three
        ' TriState.True flags add a leading zero, put negatives in parentheses and group digits,
        ' so 0 shows in the local currency format.
        Subtotal_Lbl.Text = FormatCurrency(MemoSubtotal, -1, TriState.True, TriState.True, TriState.True)
        Tax_Txt.Text = FormatCurrency(MemoTax, -1, TriState.True, TriState.True, TriState.True)
        Total_Lbl.Text = FormatCurrency(MemoTotal, -1, TriState.True, TriState.True, TriState.True)


        Customer_Cbx.BackColor = System.Drawing.Color.White
        SalesAcc_Cbx.BackColor = System.Drawing.Color.White
        MemoNo_Txt.BackColor = System.Drawing.Color.White
        CustomerID_Txt.BackColor = System.Drawing.Color.White
        Tax_Txt.BackColor = System.Drawing.Color.White

        Item.HeaderCell.Style.BackColor = Color.CadetBlue
        Item.HeaderCell.Style.ForeColor = Color.White

        Desc.HeaderCell.Style.BackColor = Color.CadetBlue
        Desc.HeaderCell.Style.ForeColor = Color.White

        Qty.HeaderCell.Style.BackColor = Color.CadetBlue
        Qty.HeaderCell.Style.ForeColor = Color.White

        UnitPrice.HeaderCell.Style.BackColor = Color.CadetBlue
        UnitPrice.HeaderCell.Style.ForeColor = Color.White

        Total.HeaderCell.Style.BackColor = Color.CadetBlue
        Total.HeaderCell.Style.ForeColor = Color.White

        Job_Txt.ReadOnly = False

        Job_Txt.ReadOnly = False

        Job_Txt.BackColor = System.Drawing.Color.White

        Job_Lbl.BackColor = System.Drawing.Color.CadetBlue
        Job_Lbl.ForeColor = System.Drawing.Color.White


        ' AllowUserToAddRows keeps a blank new-row placeholder at the bottom of the grid, which is
        ' why Validate's row loop starts at RowCount - 2.
        DG_Entry.AllowUserToAddRows = True
        DG_Entry.ReadOnly = False
        DG_Entry.GridColor = System.Drawing.Color.DodgerBlue
        DG_Entry.BackgroundColor = Color.White
        DG_Entry.DefaultCellStyle.BackColor = Color.White


        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.White
        Dim style1 As New System.Drawing.Font("Level0f", 8.25, FontStyle.Regular)


        Item.HeaderCell.Style.Font = style1
        UnitPrice.HeaderCell.Style.Font = style1
        Qty.HeaderCell.Style.Font = style1
        Total.HeaderCell.Style.Font = style1
        Desc.HeaderCell.Style.Font = style1

        TransDesc_Txt.Text = ""

        DG_Entry.Rows.Clear()

        TransNo_Txt.Text = ""

        CustomerName_Lbl.Text = ""
        CustomerStreetNo_Lbl.Text = ""
        CustomerCity_Lbl.Text = ""
        CustomerZipCode_Lbl.Text = ""
        CustomerPhoneNo_Lbl.Text = ""
        Call Populate_SalesAcc()

        ' The memo number is prefilled only when automatic numbering is on; otherwise MemoNo_Txt
        ' stays empty for manual input.
        If AutoOrderNo = True Then
            Call GetMemoNo()
        End If

        Customer_Cbx.Focus()

    End Sub

    ''' <summary>
    ''' Proposes the next memo number as one more than the highest CM_No already stored; for example
    ''' a maximum of 1041 gives 1042.
    ''' </summary>
    Sub GetMemoNo()

        Try

            Dim ConnectionString As String
            Dim SQLStatement As String
            Dim i As Integer
            Dim m, n, o As Integer
            Dim myConnection1 As New ADODB.Connection
            Dim myConnection2 As New ADODB.Connection
            Dim rs1 As New ADODB.Recordset
            Dim rs2 As New ADODB.Recordset

            SQLStatement = "select Max(CM.CM_No) from  CM"

            myConnection1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
            myConnection1.Open()
            rs1.Open(SQLStatement, myConnection1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

            ' On an empty CM table Max returns Null, so the text box keeps its current value,
            ' which is empty when called from CreateNew.
            If Not IsDBNull(rs1.Fields(0).Value) Then
                MemoNo_Txt.Text = rs1.Fields(0).Value + 1

            End If

            rs1.Close()
            myConnection1.Close()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Restricts TransNo_Txt to digits, while Backspace, Enter and Escape still pass through. Every
    ''' other key is discarded by setting Handled.
    ''' </summary>
    Private Sub TransID_Txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TransNo_Txt.KeyPress
        On Error Resume Next

        If Not Char.IsDigit(e.KeyChar) Then
            If e.KeyChar = vbBack Or e.KeyChar = vbCr Then
                e.Handled = False
            ElseIf e.KeyChar = ChrW(Keys.Escape) Then

                e.Handled = False

            Else
                e.Handled = True

            End If
        ElseIf e.KeyChar = "0" Then
            ' A zero is rejected when the text already starts with "0", so "0" cannot become "00".
            ' "10" can still become "100", because the check looks at the first character, not the
            ' caret position.
            If TransNo_Txt.Text.StartsWith("0") Then
                e.Handled = True
            End If
        Else
            e.Handled = False
        End If
    End Sub


    ''' <summary>
    ''' Each time a row is entered, column 0 is centered and columns 2 and 3 are right-aligned, so
    ''' numeric cells line up.
    ''' </summary>
    Private Sub DG_Entry_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Entry.RowEnter
        On Error Resume Next

        DG_Entry.Rows(e.RowIndex).Cells(0).Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DG_Entry.Rows(e.RowIndex).Cells(2).Style.Alignment = DataGridViewContentAlignment.MiddleRight
        DG_Entry.Rows(e.RowIndex).Cells(3).Style.Alignment = DataGridViewContentAlignment.MiddleRight

    End Sub

    ''' <summary>
    ''' Returns the tax label to its normal look when the tax box loses focus.
    ''' </summary>
    Private Sub Tax_Txt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tax_Txt.LostFocus
        On Error Resume Next


        Dim style1 As New System.Drawing.Font("Level0f", 8.25, FontStyle.Regular)

        Tax_Lbl.BackColor = System.Drawing.Color.Transparent
        Tax_Lbl.Font = style1
        Tax_Lbl.ForeColor = Color.Black

        ' Totals are recomputed only while editing, so browsing a saved memo does not change its
        ' figures.
        If EditMode = True Then

            Call Calculations()
        End If


    End Sub

    ''' <summary>
    ''' Runs the checks in order (date, fiscal year, customer, sales account, grid rows, total) and
    ''' stops at the first failure with focus on the offending control. Any runtime error jumps to
    ''' L1.
    ''' </summary>
    Sub Validate()
        On Error GoTo L1

        Dim yearnow As Integer
        Dim ConnectionString As String
        Dim SQLStatement As String
        Dim i As Integer
        Dim m, n As Integer
        Dim myConnection As New ADODB.Connection
        Dim myCommand As New ADODB.Command
        Dim rs As New ADODB.Recordset
        Dim condition1 As String
        Dim dd As Date
        Dim EmptyString As String = ""
        Dim EmptyCount As Integer = 0
        Dim EmptyNum As Decimal = 0


        ' Committing the pending edit first makes the checks below read what the user just typed,
        ' not the cell's previous value.
        If DG_Entry.CurrentCell IsNot Nothing Then
            DG_Entry.CommitEdit(DataGridViewDataErrorContexts.Commit)
            DG_Entry.CurrentCell.Selected = False
        End If


        '------------------- Check For Date Range --------------------------
        If TransDate_Dtp.Text = "" Then
            NewInfo = "Please enter the transaction date!"
            Console.Beep()
            Main_Frm.Status_Lbl.Text = NewInfo
            InfoAll = Main_Frm.Status_Lbl.Text

            TransDate_Dtp.Focus()


            Main_Frm.InfoTimer.Enabled = True
            Exit Sub
        End If

        ' The single connection and recordset objects are reused for every lookup, so each one is
        ' closed before the next Open.
        SQLStatement = "select * from FiscalYears"

        myConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        myConnection.Open()
        rs.Open(SQLStatement, myConnection, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        If rs.RecordCount > 0 Then
            rs.MoveFirst()

            For i = 0 To rs.RecordCount - 1

                ' A fiscal year matches when the date falls on or between FirstDayinFY and
                ' LastDayinFY, inclusive at both ends.
                If (Convert.ToDateTime(TransDate_Dtp.Value) >= rs.Fields("FirstDayinFY").Value And Convert.ToDateTime(TransDate_Dtp.Value) <= rs.Fields("LastDayinFY").Value) Then


                    If rs.Fields("Status").Value <> "Locked" Then

                        ' A non-empty TransID_Txt means an existing entry is being edited, and
                        ' NoCrossFY must accept the new date for that transaction.
                        If TransID_Txt.Text <> "" Then


                            If NoCrossFY(TransDate_Dtp.Value, TransID_Txt.Text) = False Then
                                MsgBox("Transaction date cannot be changed to a date in a fiscal year other than the original Fiscal Year of that entry!" & vbNewLine & vbNewLine & "Please select a date that falls under the same Fiscal Year", MsgBoxStyle.OkOnly, Me.Text)
                                Console.Beep()
                                TransDate_Dtp.Focus()
                                rs.Close()
                                myConnection.Close()
                                Exit Sub
                            End If
                        End If

                        ' On the first open matching fiscal year, the jump leaves rs positioned on
                        ' that row for the code at 100.
                        GoTo 100
                    Else

                        MsgBox("The selected date falls in a close Fscal Year. No Entries can be made to a close Fiscal Year!" & vbNewLine & "Please select another date in an open Fiscal year", MsgBoxStyle.OkOnly, Me.Text)
                        TransDate_Dtp.Focus()
                        rs.Close()
                        myConnection.Close()

                        Exit Sub
                    End If

                End If
                rs.MoveNext()

            Next i


            ' Reached only when no fiscal year row contains the date.
            MsgBox("Please select a valid date that falls in an open Fiscal Year!", MsgBoxStyle.OkOnly, Me.Text)
            TransDate_Dtp.Focus()
            rs.Close()
            myConnection.Close()

            Exit Sub

        End If
100:
        ' rs still points at the matched fiscal year row, and i holds its position in the loop.
        FiscalYear = rs.Fields("FY").Value
        FiscalYear_Cbx.Text = FiscalYear

        ' The calendar month of the date is mapped by FYMthsNoToIndex to the month index used for
        ' TransMonth.
        TransMonth = InitialSettings.FYMthsNoToIndex(Month(TransDate_Dtp.Value))
        ' When the matched year is not the last row, the following row is checked. If its OB_CF
        ' flag is "Y", opening balances were already carried into it, so the user is told to
        ' re-run the carry-forward.
        If i <> rs.RecordCount - 1 Then
            rs.MoveNext()

            If rs.Fields("OB_CF").Value = "Y" Then
                MsgBox("Opening Balances were previously carried forward to fiscal year " & rs.Fields("FY").Value & "." & vbNewLine & _
                "Please note that you will need to re-run the balances carry forward function (in control/tools/fiscal years) so ELLEVIO can calculate the correct opening balances for " & rs.Fields("FY").Value & ".", _
                MsgBoxStyle.OkOnly, Me.Text)
            End If
        End If

        rs.Close()
        myConnection.Close()

        If Customer_Cbx.Text = "" Then

            MsgBox("Please select customer account!", MsgBoxStyle.OkOnly, Me.Text)

            Customer_Cbx.Focus()

            Exit Sub
        End If


        ' The customer name is passed through ReplaceApost before it is embedded in the quoted SQL
        ' literal. A name with no COA row is rejected.
        SQLStatement = "select * from COA where COA.Account ='" & ReplaceApost(Customer_Cbx.Text) & "' "

        myConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        myConnection.Open()


        rs.Open(SQLStatement, myConnection, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)


        If rs.RecordCount = 0 Then
            MsgBox("Please enter a valid Customer Name!", MsgBoxStyle.OkOnly, Me.Text)
            Customer_Cbx.Focus()

            rs.Close()
            myConnection.Close()
            Exit Sub

        End If

        rs.Close()
        myConnection.Close()

        ' The sales account gets the same COA existence check as the customer.
        SQLStatement = "select * from COA where COA.Account ='" & ReplaceApost(SalesAcc_Cbx.Text) & "'"

        myConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        myConnection.Open()
        rs.Open(SQLStatement, myConnection, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        If rs.RecordCount = 0 Then
            MsgBox("Please enter a valid Sales account!", MsgBoxStyle.OkOnly, Me.Text)
            SalesAcc_Cbx.Focus()

            rs.Close()
            myConnection.Close()
            Exit Sub
        End If
        rs.Close()
        myConnection.Close()

        '------------------ Fill in the blanks---------------------------
        For i = DG_Entry.RowCount - 2 To 0 Step -1

            EmptyCount = 0
            EmptyNum = 0
            If IsDBNull(DG_Entry.Item(1, i).Value) Then DG_Entry.Item(1, i).Value = EmptyString

            ' A blank description is flagged pink and ColorAlert is raised even when the row's
            ' numbers are kept.
            If DG_Entry.Item(1, i).Value = "" Then
                DG_Entry.Item(1, i).Style.BackColor = Color.Pink

                ColorAlert = True
            End If

            ' A row is dropped only when its description is blank and none of Qty (0), Price (2)
            ' or Total (3) holds a number.
            If DG_Entry.Item(1, i).Value = "" And Not IsNumeric(DG_Entry.Item(0, i).Value) And Not IsNumeric(DG_Entry.Item(2, i).Value) And Not IsNumeric(DG_Entry.Item(3, i).Value) Then


                DG_Entry.Rows.RemoveAt(i)


            Else
                ' A non-numeric Qty becomes 0 and is flagged, so the row total works out to 0.
                If Not IsNumeric(DG_Entry.Item(0, i).Value) Or IsDBNull(DG_Entry.Item(0, i).Value) Then

                    DG_Entry.Item(0, i).Value = 0
                    NewInfo = "Qty field cannot be blank and it was replaced by Zero!"
                    DG_Entry.Item(0, i).Style.BackColor = Color.Pink

                    ColorAlert = True
                    Main_Frm.InfoTimer.Enabled = True
                    Main_Frm.Status_Lbl.Text = NewInfo

                Else

                    If IsNumeric(DG_Entry.Item(2, i).Value) Then DG_Entry.Item(3, i).Value = DG_Entry.Item(0, i).Value * DG_Entry.Item(2, i).Value

                    DG_Entry.Item(0, i).Style.BackColor = Color.White

                End If

                ' A non-numeric price is likewise replaced with zero and flagged.
                If Not IsNumeric(DG_Entry.Item(2, i).Value) Or IsDBNull(DG_Entry.Item(2, i).Value) Then

                    DG_Entry.Item(2, i).Value = EmptyNum
                    NewInfo = "Price field cannot be blank and it was replaced by Zero!"
                    DG_Entry.Item(2, i).Style.BackColor = Color.Pink
                    ColorAlert = True
                    Main_Frm.InfoTimer.Enabled = True

                    Main_Frm.Status_Lbl.Text = NewInfo
                    InfoAll = Main_Frm.Status_Lbl.Text

                    Main_Frm.InfoTimer.Enabled = True
                Else

                    EmptyNum = DG_Entry.Item(2, i).Value
                    DG_Entry.Item(2, i).Value = EmptyNum

                    DG_Entry.Item(3, i).Value = DG_Entry.Item(0, i).Value * DG_Entry.Item(2, i).Value

                    DG_Entry.Item(2, i).Style.BackColor = Color.White

                End If

                ' The line total is always rewritten as Qty times Price; for example Qty 3 and
                ' Price 12.50 store 37.50 in column 3.
                DG_Entry.Item(3, i).Value = DG_Entry.Item(0, i).Value * DG_Entry.Item(2, i).Value
            End If
200:
        Next

        '-------------------------------------------
        If ColorAlert = True Then
            Console.Beep()
            TimerCounter = 0
            Timer1.Enabled = True
        End If

        Focus_Txt.Focus()



        ' MemoTotal is read right after Calculations runs on the cleaned rows.
        Call Calculations()

        If MemoTotal = 0 Then
            ' Any answer other than Yes, including Cancel, stops here and leaves Save disabled.
            If MsgBox("The Memo total is equal to zero! Are you sure you want to proceed?", MsgBoxStyle.YesNoCancel, "Credit Memo") <> MsgBoxResult.Yes Then Exit Sub
        End If

        If DG_Entry.CurrentCell IsNot Nothing Then
            DG_Entry.CommitEdit(DataGridViewDataErrorContexts.Commit)

            DG_Entry.ClearSelection()
        End If

        ' Passing every check swaps the buttons, so Save becomes available and Validate cannot be
        ' run again until re-enabled elsewhere.
        Save_Btm.Enabled = True

        Validate_Btm.Enabled = False

        NewInfo = "The entry is validated. Please press the Save Button to save the entry!"
        Main_Frm.Status_Lbl.Text = NewInfo
        InfoAll = Main_Frm.Status_Lbl.Text


        Main_Frm.InfoTimer.Enabled = True
        Exit Sub

L1:
        ' The recordset and connection are closed only if they are still open, since the error can
        ' occur before or after either was opened.
        If rs.State <> ObjectStateEnum.adStateClosed Then rs.Close()
        If myConnection.State <> ObjectStateEnum.adStateClosed Then myConnection.Close()
        MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)
    End Sub

End Class
