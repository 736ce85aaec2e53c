' Finds a transaction by fiscal year, type and number, loads its Transactions header, SI invoice
' record and SI_Details lines into the controls and the DG_Entry grid, and works out first, last,
' next and previous transaction numbers. Each query opens an ADODB connection to the Jet file at
' FolderPath & DBFileName, runs one parameterized command, copies the fields out and closes it.
' Form-level values (FiscalYear, TransType, TransNo, EditMode, the invoice totals) carry state
' between methods, and FindEntry reads TransNo, so TransNo must be set first. The other handlers
' restyle labels on focus, edit the grid and refresh customer details.
Imports System.Math
Imports System.Data.OleDb
Partial Public Class SI_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets FirstTrans and LastTrans to the first and last Trans_No for the current FiscalYear and
    ''' TransType, then places NextTrans, PreviousTrans and CurrTrans around the number typed in
    ''' TransNo_Txt. Unlike FindEntry, it reads the number from the text box, not from TransNo.
    ''' </summary>
    Public Sub TransNavigation()
        ' Any failed call is skipped and execution continues. A failed open or read leaves the
        ' navigation values at the zero set at the start of this call.
        On Error Resume Next
        FirstTrans = 0
        LastTrans = 0
        NextTrans = 0
        PreviousTrans = 0
        Dim DBConnTransNav As New ADODB.Connection
        Dim DBConnInfoTransNav As New ADODB.Connection
        Dim RSTransNav As New ADODB.Recordset
        Dim RSInfoTransNav As New ADODB.Recordset
        ' Rows are ordered by Trans_No, so a row's neighbours in the recordset are the
        ' neighbouring transaction numbers that the loops below pick.
        Dim L_STRSQLTransNav As String = "select * from Transactions where Transactions.Fiscal_Year=? and Transactions.Type=? order by Transactions.Trans_No"

        DBConnTransNav.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";" _
                                 & "Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        DBConnTransNav.Open()

        Dim CmdTransNav As New ADODB.Command
        CmdTransNav.ActiveConnection = DBConnTransNav
        CmdTransNav.CommandText = L_STRSQLTransNav
        CmdTransNav.Parameters.Append(CmdTransNav.CreateParameter("Fiscal_Year", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, FiscalYear))
        CmdTransNav.Parameters.Append(CmdTransNav.CreateParameter("Type", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, TransType))
        RSTransNav.Open(CmdTransNav, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        ' The static cursor reports a real RecordCount, which the index loops below depend on.
        ' With no rows for this year and type, all the navigation values stay at zero.
        If RSTransNav.RecordCount > 0 Then
            ' Reading the last row and then the first leaves the cursor on the first row, where
            ' both scan loops start.
            RSTransNav.MoveLast()
            LastTrans = RSTransNav.Fields("Trans_No").Value
            RSTransNav.MoveFirst()
            FirstTrans = RSTransNav.Fields("Trans_No").Value
            ' With a number in the box, the defaults wrap around: Next is the first transaction
            ' and Previous is the last. These defaults stand if the number is not found, and
            ' CurrTrans then keeps its earlier value.
            If TransNo_Txt.Text <> "" Then
                NextTrans = FirstTrans
                PreviousTrans = LastTrans

                Dim Row As Integer
                ' The first pass finds NextTrans. Example with Trans_No 3, 5, 9 and the box at 5:
                ' the match is on row 1, the cursor steps to row 2, and NextTrans becomes 9 before
                ' the jump past the loop.
                For Row = 0 To RSTransNav.RecordCount - 1
                    If RSTransNav.Fields("Trans_No").Value = TransNo_Txt.Text Then
                        CurrTrans = RSTransNav.Fields("Trans_No").Value
                        If Row < RSTransNav.RecordCount - 1 Then
                            RSTransNav.MoveNext()
                            NextTrans = RSTransNav.Fields("Trans_No").Value
                            GoTo 100
                        End If
                        ' A match on the final row leaves NextTrans at the last number, so Next
                        ' does not wrap past the end. The PreviousTrans set here is replaced when
                        ' the second pass finds the same row.
                        NextTrans = LastTrans
                        If Row > 1 Then
                            RSTransNav.MovePrevious()
                            RSTransNav.MovePrevious()
                            PreviousTrans = RSTransNav.Fields("Trans_No").Value
                        ElseIf Row > 0 Then
                            RSTransNav.MovePrevious()
                            PreviousTrans = RSTransNav.Fields("Trans_No").Value
                        Else
                            PreviousTrans = FirstTrans
                        End If
                    End If
                    RSTransNav.MoveNext()

                Next
100:
                ' Rewinds so the second pass counts rows from the start again.
                RSTransNav.MoveFirst()

                ' The second pass takes PreviousTrans from the row before the match. With 3, 5, 9
                ' and the box at 9, it steps back to 5. At 3, the first row, PreviousTrans stays
                ' 3, so Previous does not wrap either.
                For Row = 0 To RSTransNav.RecordCount - 1
                    If RSTransNav.Fields("Trans_No").Value = TransNo_Txt.Text Then
                        CurrTrans = RSTransNav.Fields("Trans_No").Value
                        If Row > 0 Then
                            RSTransNav.MovePrevious()
                            PreviousTrans = RSTransNav.Fields("Trans_No").Value
                            GoTo 200
                        End If
                        PreviousTrans = FirstTrans
                    End If
                    RSTransNav.MoveNext()
                Next

            Else
                ' An empty box makes the first transaction current, with Next on it and Previous
                ' wrapping to the last.
                CurrTrans = FirstTrans
                NextTrans = FirstTrans
                PreviousTrans = LastTrans

            End If
200:
        End If
        ' Reached whether or not the query worked, because On Error Resume Next carries on; a
        ' close that fails here is skipped too.
        RSTransNav.Close()
        DBConnTransNav.Close()

    End Sub
    ''' <summary>
    ''' Highlights the label of the date picker that took focus, chosen by the sender's Name. When
    ''' FromAccSelection is set, focus is passed straight on to DG_Entry after the label is styled.
    ''' </summary>
    Private Sub Date_Dtp_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DueDate_Dtp.GotFocus, InvoiceDate_Dtp.GotFocus
        On Error Resume Next
        Dim Lbl_Font As Font
        Lbl_Font = New Font("Level0f", 8.25, FontStyle.Bold)

        Dim ActiveControl As Control = DirectCast(sender, Control)
        If ActiveControl.Name = "TransDate_Dtp" Then
            TransDate_Lbl.BackColor = Color.FromArgb(242, 180, 9)
            TransDate_Lbl.Font = Lbl_Font
            TransDate_Lbl.ForeColor = Color.White

        ElseIf ActiveControl.Name = "InvoiceDate_Dtp" Then
            InvoiceDate_Lbl.BackColor = Color.FromArgb(242, 180, 9)
            InvoiceDate_Lbl.Font = Lbl_Font
            InvoiceDate_Lbl.ForeColor = Color.White

        ElseIf ActiveControl.Name = "DueDate_Dtp" Then
            DueDate_Lbl.BackColor = Color.FromArgb(242, 180, 9)
            DueDate_Lbl.Font = Lbl_Font
            DueDate_Lbl.ForeColor = Color.White
        End If

        If FromAccSelection Then
            DG_Entry.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Bolds and highlights TransDesc_Lbl while the description box has focus; the LostFocus
    ''' handler below restores the regular font and a transparent background.
    ''' </summary>
    Private Sub TransDesc_Txt_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransDesc_Txt.GotFocus
        Dim Lbl_Font As Font
        Lbl_Font = New Font("Level0f", 8.25, FontStyle.Bold)

        On Error Resume Next
        TransDesc_Lbl.Font = Lbl_Font
        TransDesc_Lbl.BackColor = Color.FromArgb(242, 180, 9)
    End Sub

    Private Sub TransDesc_Txt_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransDesc_Txt.LostFocus
        Dim Lbl_Font As Font
        Lbl_Font = New Font("Level0f", 8.25, FontStyle.Regular)

        On Error Resume Next
        TransDesc_Lbl.Font = Lbl_Font
        TransDesc_Lbl.BackColor = Color.Transparent

    End Sub

    ''' <summary>
    ''' Puts the difference between debit and credit rows into the first row whose amount is zero.
    ''' As this method reads the grid, column 0 holds the Dr/Cr marker and column 2 the amount.
    ''' </summary>
    Private Sub PLugDiff_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim TotDr As Decimal
        Dim TotCr As Decimal
        Dim TotFinal As Decimal

        ' After this loop, TotDr is debits minus credits, TotCr is the debit total and TotFinal is
        ' the credit total.
        For I As Integer = 0 To DG_Entry.RowCount - 1
            If DG_Entry.Item(0, I).Value = "Dr" Then
                TotDr = TotDr + DG_Entry.Item(2, I).Value
                TotCr = TotCr + DG_Entry.Item(2, I).Value
            Else
                TotDr = TotDr - DG_Entry.Item(2, I).Value
                TotFinal = TotFinal + DG_Entry.Item(2, I).Value
            End If
        Next

        ' Only an unbalanced grid is changed, and Exit For limits the change to the first zero
        ' row. Example: Dr 100, Cr 60 and an empty Cr row give TotDr 40, TotCr 100 and TotFinal
        ' 60. The empty row gets 100 − 60 = 40, and the totals balance.
        If TotDr <> 0 Then
            For J As Integer = 0 To DG_Entry.RowCount - 1
                If DG_Entry.Item(0, J).Value = "Dr" And DG_Entry.Item(2, J).Value = 0 Then
                    DG_Entry.Item(2, J).Value = TotFinal - TotCr
                    Exit For
                ElseIf DG_Entry.Item(0, J).Value = "Cr" And DG_Entry.Item(2, J).Value = 0 Then
                    DG_Entry.Item(2, J).Value = TotCr - TotFinal
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Empties the grid and posts a status message on Main_Frm, enabling its InfoTimer and copying
    ''' the text into InfoAll. The delete handler uses the same pattern.
    ''' </summary>
    Private Sub ClearGrid_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        DG_Entry.Rows.Clear()
        NewInfo = "Grid Cleared"
        Main_Frm.InfoTimer.Enabled = True
        Main_Frm.Status_Lbl.Text = NewInfo
        InfoAll = Main_Frm.Status_Lbl.Text
    End Sub

    Private Sub DeleteRow_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        ' The current row is removed only when it is not the grid's last row.
        If DG_Entry.CurrentRow.Index < DG_Entry.RowCount - 1 Then
            If DG_Entry.CurrentRow IsNot Nothing Then
                ' An unfinished cell edit is discarded rather than committed before the row is
                ' removed.
                DG_Entry.CancelEdit()
                DG_Entry.Rows.RemoveAt(DG_Entry.CurrentRow.Index)
                NewInfo = "Row Deleted"
                Main_Frm.InfoTimer.Enabled = True
                Main_Frm.Status_Lbl.Text = NewInfo
                InfoAll = Main_Frm.Status_Lbl.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hides Main_Frm's status label when the close link is clicked.
    ''' </summary>
    Private Sub Close_Lbl_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        On Error Resume Next
        Main_Frm.Status_Lbl.Visible = False

    End Sub

    ''' <summary>
    ''' Loads the transaction named by FiscalYear, TransType and TransNo in three steps, each on a
    ''' freshly opened connection: the Transactions header, then the SI invoice record, then the
    ''' SI_Details lines into DG_Entry. Found and not-found lookups both end at label 100, which
    ''' returns focus to TransNo_Txt.
    ''' </summary>
    Public Sub FindEntry()
        On Error GoTo Error_NoDBConnection
        ' Each lookup clears EditMode, so handlers that check it treat the loaded record as not
        ' being edited.
        EditMode = False

        ' A fiscal year must be selected; without one, nothing is cleared or queried.
        If FiscalYear_Cbx.Text = "" Then
            MsgBox("Please select a Fiscal Year!", , Me.Text)
            Exit Sub
        End If
        TransID_Txt.Text = ""
        TransDesc_Txt.Text = ""
        ' The grid is emptied here so the detail loop below can address new rows by its own
        ' counter, starting at 0.
        DG_Entry.Rows.Clear()


        Dim DBConnTrans As New ADODB.Connection
        Dim DBConnDetails As New ADODB.Connection
        Dim RSTrans As New ADODB.Recordset
        Dim RSDetails As New ADODB.Recordset
        Dim Row As Integer

        ' The key is the three parts joined with hyphens. For example, FiscalYear A, TransType SI
        ' and TransNo 7 give A-SI-7. The same TransID then keys the SI and SI_Details queries.
        TransID = FiscalYear & "-" & TransType & "-" & TransNo

        Dim L_STRSQL As String = "select * from Transactions where Transactions.Trans_ID = ? and Transactions.Type = ?"

        DBConnTrans.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";" _
                                 & "Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        DBConnTrans.Open()

        Dim CmdTrans As New ADODB.Command
        CmdTrans.ActiveConnection = DBConnTrans
        CmdTrans.CommandText = L_STRSQL
        CmdTrans.Parameters.Append(CmdTrans.CreateParameter("Trans_ID", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, TransID))
        CmdTrans.Parameters.Append(CmdTrans.CreateParameter("Type", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, TransType))
        RSTrans.Open(CmdTrans, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        ' A found header enables Edit and Delete and copies its fields. Created_By and
        ' Last_Updated may be null and then show as empty.
        If RSTrans.RecordCount > 0 Then
            Delete_Btm.Enabled = True
            Edit_Btm.Enabled = True
            RSTrans.MoveFirst()

            TransDate_Dtp.Value = RSTrans.Fields("Trans_Date").Value
            TransID_Txt.Text = RSTrans.Fields("Trans_ID").Value
            FiscalYear_Cbx.Text = RSTrans.Fields("Fiscal_Year").Value
            TransDesc_Txt.Text = RSTrans.Fields("Trans_Desc").Value
            TransNo_Txt.Text = RSTrans.Fields("Trans_No").Value
            DateCreated_Lbl.Text = RSTrans.Fields("Date_Created").Value
            If Not IsDBNull(RSTrans.Fields("Created_By").Value) Then
                CreatedBy_Lbl.Text = RSTrans.Fields("Created_By").Value
            Else
                CreatedBy_Lbl.Text = ""
            End If

            If Not IsDBNull(RSTrans.Fields("Last_Updated").Value) Then
                LastUpdated_Lbl.Text = RSTrans.Fields("Last_Updated").Value
            Else
                LastUpdated_Lbl.Text = ""
            End If
        Else
            ' With no matching header, the number box is cleared, a beep and a status message are
            ' given, and both ADO objects are closed before Reset() runs. The jump to 100 skips
            ' the SI and detail queries.
            TransNo_Txt.Text = ""
            Console.Beep()
            NewInfo = "Please enter a valid transaction number!"
            Main_Frm.InfoTimer.Enabled = True
            Main_Frm.Status_Lbl.Text = NewInfo


            RSTrans.Close()
            DBConnTrans.Close()
            Reset()
            GoTo 100
        End If

        RSTrans.Close()
        DBConnTrans.Close()

        ' The same connection and recordset objects are reopened for the SI query, which is why
        ' both were closed just above.
        L_STRSQL = "select * from SI where SI.Trans_ID = ?"

        DBConnTrans.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";" _
                                 & "Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        DBConnTrans.Open()

        Dim CmdSI As New ADODB.Command
        CmdSI.ActiveConnection = DBConnTrans
        CmdSI.CommandText = L_STRSQL
        CmdSI.Parameters.Append(CmdSI.CreateParameter("Trans_ID", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, TransID))
        RSTrans.Open(CmdSI, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        ' Invoice fields come from the SI row. The customer and sales account boxes show
        ' GetAccount's result for each stored ID.
        If RSTrans.RecordCount > 0 Then
            Edit_Btm.Enabled = True
            Delete_Btm.Enabled = True

            TransID_Txt.Text = RSTrans.Fields("Trans_ID").Value
            TransDate_Dtp.Value = RSTrans.Fields("Trans_Date").Value
            TransDesc_Txt.Text = RSTrans.Fields("Trans_Desc").Value
            Customer_Cbx.Text = GetAccount(RSTrans.Fields("CustomerAcc_ID").Value)
            SalesAcc_Cbx.Text = GetAccount(RSTrans.Fields("SalesAcc_ID").Value)
            SalesOrder_Txt.Text = RSTrans.Fields("SO_ID").Value
            InvoiceNo_Txt.Text = RSTrans.Fields("SI_No").Value
            InvoiceDate_Dtp.Text = RSTrans.Fields("SI_Date").Value
            CustomerID_Txt.Text = RSTrans.Fields("Customer_ID").Value
            Job_Txt.Text = RSTrans.Fields("Job").Value
            Salesperson_Txt.Text = RSTrans.Fields("Salesperson").Value
            PaymentTerms_Txt.Text = RSTrans.Fields("Payment_Terms").Value
            DueDate_Dtp.Value = RSTrans.Fields("Due_Date").Value
            InvSubtotal = RSTrans.Fields("Subtotal").Value
            InvTotal = RSTrans.Fields("Total").Value
            InvTax = RSTrans.Fields("Tax").Value
            Status_Lbl.Text = RSTrans.Fields("Status").Value

            ' The override box is ticked when the stored tax differs from subtotal × rate / 100.
            ' Example: subtotal 200 at rate 8 expects 16. A stored 16 leaves the box clear; any
            ' other value ticks it. The expected tax is rounded to cents, as Calculations rounds it.
            If Not InvTax = Math.Round(InvSubtotal * (InitialSettings.TaxRate / 100), 2) Then
                TaxOverride_Chx.Checked = True
            Else
                TaxOverride_Chx.Checked = False
            End If

        Else
            ' A transaction with no SI row clears every invoice field and zeroes the totals, so
            ' the formatted totals below show zero.
            Customer_Cbx.Text = ""
            CustomerName_Lbl.Text = ""
            CustomerStreetNo_Lbl.Text = ""
            CustomerCity_Lbl.Text = ""
            CustomerZipCode_Lbl.Text = ""
            CustomerPhoneNo_Lbl.Text = ""
            SalesAcc_Cbx.Text = ""
            SalesOrder_Txt.Text = ""
            InvoiceNo_Txt.Text = ""
            CustomerID_Txt.Text = ""
            Job_Txt.Text = ""
            Salesperson_Txt.Text = ""
            PaymentTerms_Txt.Text = ""
            Status_Lbl.Text = ""
            InvSubtotal = 0
            InvTotal = 0
            InvTax = 0
            TaxOverride_Chx.Checked = False
        End If

        RSTrans.Close()
        DBConnTrans.Close()

        PopulateServiceDesc()
        L_STRSQL = "select * from SI_Details where SI_Details.Trans_ID = ? order by SI_Details.Line_Index"

        DBConnDetails.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";" _
                                 & "Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        DBConnDetails.Open()

        Dim CmdDetails As New ADODB.Command
        CmdDetails.ActiveConnection = DBConnDetails
        CmdDetails.CommandText = L_STRSQL
        CmdDetails.Parameters.Append(CmdDetails.CreateParameter("Trans_ID", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, TransID))
        RSDetails.Open(CmdDetails, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        If RSDetails.RecordCount > 0 Then
            RSDetails.MoveFirst()
            ' Each record fills one new grid row: description in column 1, quantity centred in
            ' column 0, and unit price and line total right-aligned in columns 2 and 3.
            For Row = 0 To RSDetails.RecordCount - 1
                DG_Entry.Rows.Add()

                DG_Entry.Item(1, Row).Value = RSDetails.Fields("Item_Desc").Value
                DG_Entry.Item(0, Row).Value = RSDetails.Fields("Qty").Value
                DG_Entry.Item(0, Row).Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                DG_Entry.Item(2, Row).Value = RSDetails.Fields("Unit_Price").Value
                DG_Entry.Item(2, Row).Style.Alignment = DataGridViewContentAlignment.MiddleRight

                DG_Entry.Item(3, Row).Value = RSDetails.Fields("Item_Total").Value
                DG_Entry.Item(3, Row).Style.Alignment = DataGridViewContentAlignment.MiddleRight

                RSDetails.MoveNext()
            Next

        End If

        RSDetails.Close()
        DBConnDetails.Close()

        ' FormatCurrency with −1 digits uses the regional default number of decimals, with a
        ' leading zero, parentheses for negatives and digit grouping. These show the totals loaded
        ' from SI, not sums of the grid rows.
        Subtotal_Lbl.Text = FormatCurrency(InvSubtotal, -1, TriState.True, TriState.True, TriState.True)
        Tax_Txt.Text = FormatCurrency(InvTax, -1, TriState.True, TriState.True, TriState.True)
        Total_Lbl.Text = FormatCurrency(InvTotal, -1, TriState.True, TriState.True, TriState.True)

100:
        ' Clears any selected cell and reselects the number text so the next number can be typed
        ' straight over it.
        If Not DG_Entry.CurrentCell Is Nothing Then DG_Entry.ClearSelection()
        TransNo_Txt.Focus()
        TransNo_Txt.SelectAll()
        Exit Sub

' On any error, each of the four ADO objects is closed only if it is open, then
' DBCheckCommunicated runs and DBConnected is read. Without a connection the form disposes itself;
' otherwise the user gets a retry message and the method ends.
Error_NoDBConnection:
        If RSTrans IsNot Nothing AndAlso RSTrans.State = ADODB.ObjectStateEnum.adStateOpen Then RSTrans.Close()
        If DBConnTrans IsNot Nothing AndAlso DBConnTrans.State = ADODB.ObjectStateEnum.adStateOpen Then DBConnTrans.Close()
        If RSDetails IsNot Nothing AndAlso RSDetails.State = ADODB.ObjectStateEnum.adStateOpen Then RSDetails.Close()
        If DBConnDetails IsNot Nothing AndAlso DBConnDetails.State = ADODB.ObjectStateEnum.adStateOpen Then DBConnDetails.Close()
        DBCheckCommunicated()
        If Not DBConnected Then
            Me.Dispose()
            System.GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", , Me.Text)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Highlights TransNo_Lbl while the number box has focus.
    ''' </summary>
    Private Sub TransNo_Txt_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransNo_Txt.GotFocus
        On Error Resume Next
        Dim LabelFont As Font
        LabelFont = New Font("Level0f", 8.25, FontStyle.Bold)

        TransNo_Lbl.BackColor = Color.FromArgb(242, 180, 9)
        TransNo_Lbl.Font = LabelFont
        TransNo_Lbl.ForeColor = Color.White
    End Sub

    ''' <summary>
    ''' Enter loads the typed number. Val keeps only the leading numeric part, so 12abc gives 12 and
    ''' text starting with a letter gives 0; that value becomes TransNo before FindEntry runs. F2
    ''' acts as a click on FindTrans_Btm.
    ''' </summary>
    Private Sub TransID_Txt_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TransNo_Txt.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            If Not TransNo_Txt.Text = "" Then
                TransNo = Val(TransNo_Txt.Text)
                FindEntry()
            End If
        ElseIf e.KeyCode = Keys.F2 Then
            FindTrans_Btm.PerformClick()
        End If
    End Sub
    Private Sub txtEdit_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEdit.KeyDown
        On Error Resume Next
        With DG_Entry
            If .CurrentCell.ColumnIndex = 0 Or .CurrentCell.ColumnIndex = 1 Then
                If e.KeyCode = Keys.Enter Then
                    Return
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Re-runs FindEntry with the TransNo already set; it does not re-read TransNo_Txt.
    ''' </summary>
    Private Sub ViewTrans_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        FindEntry()
    End Sub
    ''' <summary>
    ''' Highlights Customer_Lbl while the customer box has focus.
    ''' </summary>
    Private Sub Customer_Cbx_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Customer_Cbx.GotFocus
        On Error Resume Next
        Dim LabelFont As Font
        LabelFont = New Font("Level0f", 8.25, FontStyle.Bold)

        Customer_Lbl.BackColor = Color.FromArgb(242, 180, 9)
        Customer_Lbl.Font = LabelFont
        Customer_Lbl.ForeColor = Color.White
    End Sub

    ''' <summary>
    ''' F2 acts as a click on FindCustomer_Btm.
    ''' </summary>
    Private Sub Customer_Cbx_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Customer_Cbx.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.F2 Then
            FindCustomer_Btm.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Restores the customer label and refreshes customer details from Customer_Cbx. In edit mode,
    ''' Save is disabled and Validate enabled, so after a customer change only Validate_Btm of the
    ''' two can be clicked.
    ''' </summary>
    Private Sub Customer_Cbx_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Customer_Cbx.LostFocus
        On Error Resume Next
        Dim LabelFont As Font
        LabelFont = New Font("Level0f", 8.25, FontStyle.Regular)

        Customer_Lbl.BackColor = Color.Transparent
        Customer_Lbl.Font = LabelFont
        Customer_Lbl.ForeColor = Color.Black
        If EditMode Then
            Save_Btm.Enabled = False
            Validate_Btm.Enabled = True
        End If
        ' A non-empty customer is looked up with GetCustomersInfo; an empty one clears the shown
        ' name, address, phone and CustomerID_Txt.
        If Not Customer_Cbx.Text = "" Then
            GetCustomersInfo()
        Else
            CustomerName_Lbl.Text = ""
            CustomerStreetNo_Lbl.Text = ""
            CustomerCity_Lbl.Text = ""
            CustomerZipCode_Lbl.Text = ""
            CustomerPhoneNo_Lbl.Text = ""
            CustomerID_Txt.Text = ""

        End If
    End Sub

    ''' <summary>
    ''' Same Save/Validate toggling and refresh as LostFocus, so picking from the list updates the
    ''' details at once, without leaving the box.
    ''' </summary>
    Private Sub Customer_Cbx_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Customer_Cbx.SelectedIndexChanged
        On Error Resume Next
        If EditMode Then
            Save_Btm.Enabled = False
            Validate_Btm.Enabled = True
        End If
        If Not Customer_Cbx.Text = "" Then
            GetCustomersInfo()
        Else
            CustomerName_Lbl.Text = ""
            CustomerStreetNo_Lbl.Text = ""
            CustomerCity_Lbl.Text = ""
            CustomerZipCode_Lbl.Text = ""
            CustomerPhoneNo_Lbl.Text = ""
            CustomerID_Txt.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Highlights SalesAcc_Lbl on focus; the LostFocus handler below restores the regular font,
    ''' transparent background and black text.
    ''' </summary>
    Private Sub SalesAcc_Cbx_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalesAcc_Cbx.GotFocus
        On Error Resume Next
        Dim LabelFont As Font
        LabelFont = New Font("Level0f", 8.25, FontStyle.Bold)

        SalesAcc_Lbl.BackColor = Color.FromArgb(242, 180, 9)
        SalesAcc_Lbl.Font = LabelFont
        SalesAcc_Lbl.ForeColor = Color.White
    End Sub

    Private Sub SalesAcc_Cbx_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalesAcc_Cbx.LostFocus
        On Error Resume Next
        Dim LabelFont As Font
        LabelFont = New Font("Level0f", 8.25, FontStyle.Regular)

        SalesAcc_Lbl.BackColor = Color.Transparent
        SalesAcc_Lbl.Font = LabelFont
        SalesAcc_Lbl.ForeColor = Color.Black
    End Sub
    ''' <summary>
    ''' Shared GotFocus handler for six invoice text boxes. It highlights the matching label, chosen
    ''' by the sender's Name, and only in edit mode.
    ''' </summary>
    Private Sub Job_Txt_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CustomerID_Txt.GotFocus, Job_Txt.GotFocus, SalesOrder_Txt.GotFocus, Salesperson_Txt.GotFocus, InvoiceNo_Txt.GotFocus, PaymentTerms_Txt.GotFocus
        On Error Resume Next
        Dim ActiveControl As Control = DirectCast(sender, Control)
        Dim LabelFont As Font
        LabelFont = New Font("Level0f", 8.25, FontStyle.Bold)

        If EditMode Then
            If ActiveControl.Name = "TransDesc_Txt" Then
                TransDesc_Lbl.BackColor = Color.FromArgb(242, 180, 9)
                TransDesc_Lbl.Font = LabelFont
                TransDesc_Lbl.ForeColor = Color.White
            ElseIf ActiveControl.Name = "InvoiceNo_Txt" Then
                InvoiceNo_Lbl.BackColor = Color.FromArgb(242, 180, 9)
                InvoiceNo_Lbl.Font = LabelFont
                InvoiceNo_Lbl.ForeColor = Color.White
            ElseIf ActiveControl.Name = "CustomerID_Txt" Then
                CustomerID_Lbl.BackColor = Color.FromArgb(242, 180, 9)
                CustomerID_Lbl.Font = LabelFont
                CustomerID_Lbl.ForeColor = Color.White
            ElseIf ActiveControl.Name = "Job_Txt" Then
                Job_Lbl.BackColor = Color.FromArgb(242, 180, 9)
                Job_Lbl.Font = LabelFont
                Job_Lbl.ForeColor = Color.White
            ElseIf ActiveControl.Name = "SalesOrder_Txt" Then
                ' The sales order label is highlighted only when the box can be edited.
                If Not SalesOrder_Txt.ReadOnly Then
                    SalesOrder_Lbl.BackColor = Color.FromArgb(242, 180, 9)
                    SalesOrder_Lbl.Font = LabelFont
                    SalesOrder_Lbl.ForeColor = Color.White
                End If
            ElseIf ActiveControl.Name = "Salesperson_Txt" Then
                Salesperson_Lbl.BackColor = Color.FromArgb(242, 180, 9)
                Salesperson_Lbl.Font = LabelFont
                Salesperson_Lbl.ForeColor = Color.White
            ElseIf ActiveControl.Name = "PaymentTerms_Txt" Then
                PaymentTerms_Lbl.BackColor = Color.FromArgb(242, 180, 9)
                PaymentTerms_Lbl.Font = LabelFont
                PaymentTerms_Lbl.ForeColor = Color.White
            End If
        End If
    End Sub
End Class
