' Loads stored sales-order entries from the Jet database through ADODB and shows them on the form.
' FindEntry is the main path. It uses FiscalYear, TransType and TransNo to read the Transactions
' header, then the SO order fields, then the SO_Details line items into DG_Entry. TransNavigation
' takes the number shown in TransNo_Txt, which FindEntry fills, and works out the neighbouring
' transaction numbers among entries of the same year and type. The remaining handlers cover the
' grid tools, the customer lookup, and highlighting each input's label while it has focus.
Imports ADODB

Partial Public Class SO_Frm
    Inherits Form

    ''' <summary>
    ''' Leaves FirstTrans, LastTrans, NextTrans and PreviousTrans set for the number in TransNo_Txt,
    ''' among transactions of the current FiscalYear and TransType ordered by Trans_No. With numbers
    ''' 3, 5 and 9: showing 5 gives Next 9 and Previous 3; showing 3 gives Next 5 and Previous 3;
    ''' showing 9 gives Next 9 and Previous 5.
    ''' </summary>
    Public Sub TransNavigation()
        On Error Resume Next
        ' The four results start at zero. An empty list, or a query that fails while Resume Next
        ' skips the error, therefore leaves them all zero and CurrTrans untouched.
        FirstTrans = 0
        LastTrans = 0
        NextTrans = 0
        PreviousTrans = 0
        Dim recSO As New ADODB.Recordset
        Dim recSelect As New ADODB.Recordset
        Dim conn As New ADODB.Connection
        Dim cnnSO As New ADODB.Connection
        Dim strSelect As String

        ' Quotes in FiscalYear and TransType are doubled so each value stays inside its SQL
        ' literal. The Trans_No ordering is what gives first, last, next and previous their
        ' meaning.
        strSelect = "select * from Transactions where Transactions.Fiscal_Year='" & Replace(FiscalYear, "'", "''") & "' and Transactions.Type='" & Replace(TransType, "'", "''") & "'" & " order by Transactions.Trans_No"
        conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & FolderPath & DBFileName & ";" & "Jet OLEDB:Database Password=<DB_PASSWORD>"
        conn.Open()
        recSelect.Open(strSelect, conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        If recSelect.RecordCount > 0 Then
            recSelect.MoveLast()
            LastTrans = recSelect("Trans_No").Value

            recSelect.MoveFirst()
            FirstTrans = recSelect("Trans_No").Value

            ' These defaults remain when no row matches the typed number. With 3, 5 and 9, typing
            ' 7 leaves Next at 3, Previous at 9 and CurrTrans as it was.
            If TransNo_Txt.Text <> "" Then
                NextTrans = FirstTrans
                PreviousTrans = LastTrans
                ' The first pass decides NextTrans: the cursor steps one row past the match. A
                ' match on the last row keeps Next on that same row, so navigation never runs past
                ' the end.
                For i = 0 To recSelect.RecordCount - 1
                    If recSelect("Trans_No").Value = TransNo_Txt.Text Then
                        CurrTrans = recSelect("Trans_No").Value
                        If i < recSelect.RecordCount - 1 Then
                            recSelect.MoveNext()
                            NextTrans = recSelect("Trans_No").Value
                            Exit For
                        Else
                            NextTrans = LastTrans
                            If i > 1 Then
                                recSelect.MovePrevious()
                                recSelect.MovePrevious()
                                PreviousTrans = recSelect("Trans_No").Value
                            Else
                                If i > 0 Then
                                    recSelect.MovePrevious()
                                    PreviousTrans = recSelect("Trans_No").Value
                                Else
                                    PreviousTrans = FirstTrans
                                End If
                            End If
                        End If
                    End If
                    ' The cursor advances in step with i, so the field read at the top of the loop
                    ' is always record i.
                    recSelect.MoveNext()
                Next
100:
                ' The second pass rescans from the top and decides PreviousTrans whenever the
                ' number is found. It takes the row just before the match, or FirstTrans when the
                ' match is the first row.
                recSelect.MoveFirst()
                For i = 0 To recSelect.RecordCount - 1
                    If recSelect("Trans_No").Value = TransNo_Txt.Text Then
                        CurrTrans = recSelect("Trans_No").Value
                        If i > 0 Then
                            recSelect.MovePrevious()
                            PreviousTrans = recSelect("Trans_No").Value
                            Exit For
                        Else
                            PreviousTrans = FirstTrans
                        End If
                    End If
                    recSelect.MoveNext()
                Next
            Else
                ' With an empty box the current position is the first number. Next also points at
                ' it, and Previous points at the last.
                CurrTrans = FirstTrans
                NextTrans = FirstTrans
                PreviousTrans = LastTrans
            End If
200:
        End If
        recSelect.Close()
        conn.Close()
    End Sub
    ''' <summary>
    ''' One handler serves the three date pickers and chooses the label by the sender's control
    ''' name, so the names in these tests must match the pickers' Name properties.
    ''' </summary>
    Private Sub Date_Dtp_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TransDate_Dtp.GotFocus, DueDate_Dtp.GotFocus, OrderDate_Dtp.GotFocus
        On Error Resume Next
        Dim CustomFontB As New Font("Level0f", 8.25, FontStyle.Bold)
        Dim BtnPressed As Control = CType(sender, Control)

        If BtnPressed.Name = "TransDate_Dtp" Then
            TransDate_Lbl.BackColor = Color.FromArgb(242, 180, 9)
            TransDate_Lbl.Font = CustomFontB
            TransDate_Lbl.ForeColor = Color.White
        ElseIf BtnPressed.Name = "OrderDate_Dtp" Then
            OrderDate_Lbl.BackColor = Color.FromArgb(242, 180, 9)
            OrderDate_Lbl.Font = CustomFontB
            OrderDate_Lbl.ForeColor = Color.White
        ElseIf BtnPressed.Name = "DueDate_Dtp" Then
            DueDate_Lbl.BackColor = Color.FromArgb(242, 180, 9)
            DueDate_Lbl.Font = CustomFontB
            DueDate_Lbl.ForeColor = Color.White
        End If

        ' When FromAccSelection is set, focus moves straight on to the entry grid, after the label
        ' has already been highlighted.
        If FromAccSelection Then
            DG_Entry.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Highlights Customer_Lbl, not a description label. TransDesc_Lbl is highlighted by the shared
    ''' handler Job_Txt_GotFocus.
    ''' </summary>
    Private Sub TransDesc_Txt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)            '-- Edited 13/7/18
        On Error Resume Next
        Dim CustomFontB As New Font("Level0f", 8.25, FontStyle.Bold)

        Customer_Lbl.Font = CustomFontB
        Customer_Lbl.BackColor = Color.FromArgb(242, 180, 9)
    End Sub
    ''' <summary>
    ''' Undoes the bold font and background set by the GotFocus handler above; ForeColor is left as
    ''' it is.
    ''' </summary>
    Private Sub TransDesc_Txt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim CustomFontR As New Font("Level0f", 8.25, FontStyle.Regular)

        Customer_Lbl.Font = CustomFontR
        Customer_Lbl.BackColor = Color.Transparent
    End Sub

    Private Sub PLugDiff_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim Bal As Decimal
        Dim TotalDr As Decimal
        Dim TotalCr As Decimal

        ' Bal ends as debits minus credits. Column 0 marks the side and column 2 holds the amount;
        ' any row not marked exactly "Dr", blank rows included, counts as a credit.
        For i = 0 To DG_Entry.RowCount - 1
            If DG_Entry.Item(0, i).Value = "Dr" Then
                Bal += DG_Entry.Item(2, i).Value : TotalDr += DG_Entry.Item(2, i).Value
            Else
                Bal -= DG_Entry.Item(2, i).Value : TotalCr += DG_Entry.Item(2, i).Value
            End If
        Next

        ' Nothing is written when the two sides already agree, or when no row has a zero amount to
        ' receive the difference.
        If Bal <> 0 Then
            For i = 0 To DG_Entry.RowCount - 1
                If DG_Entry.Item(0, i).Value = "Dr" And DG_Entry.Item(2, i).Value = 0 Then
                    ' The first zero-amount row receives the whole difference, so the balance goes
                    ' into one empty row rather than being spread. Example: Dr 100, Cr 60 and one
                    ' empty Cr row gives that row 40; with an empty Dr row instead, it gets -40.
                    DG_Entry.Item(2, i).Value = TotalCr - TotalDr
                    Exit For
                ElseIf DG_Entry.Item(0, i).Value = "Cr" And DG_Entry.Item(2, i).Value = 0 Then
                    DG_Entry.Item(2, i).Value = TotalDr - TotalCr
                    Exit For
                End If
            Next
        End If
    End Sub
    Private Sub ClearGrid_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        DG_Entry.Rows.Clear()
        ' Status messages follow one pattern here: store the text in NewInfo, start
        ' Main_Frm.InfoTimer, show the text in Main_Frm.Status_Lbl and copy it to InfoAll.
        NewInfo = "Grid Cleared"
        Main_Frm.InfoTimer.Enabled = True
        Main_Frm.Status_Lbl.Text = NewInfo
        InfoAll = Main_Frm.Status_Lbl.Text
    End Sub
    Private Sub DeleteRow_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        ' The grid's last row can never be removed here, because the current index must be below
        ' RowCount - 1.
        If DG_Entry.CurrentRow.Index < DG_Entry.RowCount - 1 Then
            ' If CurrentRow is Nothing, the test above raises an error and Resume Next carries on
            ' into this block, so this check is what actually stops the removal.
            If DG_Entry.CurrentRow IsNot Nothing Then
                ' Any edit in progress is cancelled first, so no pending cell edit is left on the
                ' row being removed.
                DG_Entry.CancelEdit()
                DG_Entry.Rows.RemoveAt(DG_Entry.CurrentRow.Index)
                NewInfo = "Row Deleted"
                Main_Frm.InfoTimer.Enabled = True
                Main_Frm.Status_Lbl.Text = NewInfo
                InfoAll = Main_Frm.Status_Lbl.Text
            End If
        End If
    End Sub
    Private Sub Close_Lbl_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        On Error Resume Next
        ' Hides the main form's status message.
        Main_Frm.Status_Lbl.Visible = False
    End Sub

    ''' <summary>
    ''' Loads the entry in three reads: the Transactions header, then the SO order fields, then the
    ''' SO_Details line items. Each read uses a connection that is closed before the next step
    ''' starts, and any runtime error jumps to label 1.
    ''' </summary>
    Public Sub FindEntry()
        On Error GoTo 1
        ' Loading always leaves the form out of edit mode, which also turns off the edit-only
        ' label highlights in Job_Txt_GotFocus.
        EditMode = False

        ' Nothing is cleared or read while no fiscal year is chosen.
        If FiscalYear_Cbx.Text = vbNullString Then
            MsgBox("Please select a Fiscal Year!", vbOKOnly, MyBase.Text)
            Return
        End If

        'CLEAR FORMS
        TransID_Txt.Text = vbNullString
        TransDesc_Txt.Text = vbNullString
        DG_Entry.Rows.Clear()

        ' The key joins the three parts with hyphens. Fiscal year 2020, type X and number 15 give
        ' "2020-X-15".
        TransID = FiscalYear & "-" & TransType & "-" & TransNo

        Dim rstD As New Recordset
        Dim rstR As New Recordset
        Dim conn1 As New Connection
        Dim conn2 As New Connection
        Dim strSelect As String = vbNullString

        strSelect = "select * from Transactions where Transactions.Trans_ID ='" & Replace(TransID, "'", "''") & "' and Transactions.Type='" & Replace(TransType, "'", "''") & "'"
        conn1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & FolderPath & DBFileName & ";" & "Jet OLEDB:Database Password=<DB_PASSWORD>"
        conn1.Open()
        rstR.Open(strSelect, conn1, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        If rstR.RecordCount > 0 Then
            Delete_Btm.Enabled = True
            Edit_Btm.Enabled = True              '---19/04/2018
            Copy_Btm.Enabled = True
            rstR.MoveFirst()

            TransDate_Dtp.Value = rstR("Trans_Date").Value
            TransID_Txt.Text = rstR("Trans_ID").Value
            FiscalYear_Cbx.Text = rstR("Fiscal_Year").Value
            TransDesc_Txt.Text = rstR("Trans_Desc").Value
            TransNo_Txt.Text = rstR("Trans_No").Value
            DateCreated_Lbl.Text = rstR("Date_Created").Value
            ' Created_By and Last_Updated may be Null. A Null shows as an empty label rather than
            ' raising the error that would send control to label 1.
            If Not IsDBNull(rstR("Created_By").Value) Then CreatedBy_Lbl.Text = rstR("Created_By").Value Else CreatedBy_Lbl.Text = vbNullString
            If Not IsDBNull(rstR("Last_Updated").Value) Then LastUpdated_Lbl.Text = rstR("Last_Updated").Value Else LastUpdated_Lbl.Text = vbNullString
        Else
            ' An unknown number empties the box, beeps and reports in the status bar. It then
            ' closes its own recordset and connection before Reset and the jump to 100, which puts
            ' focus back in TransNo_Txt.
            TransNo_Txt.Text = ""
            Console.Beep()
            NewInfo = "Please enter a valid transaction number!"
            Main_Frm.InfoTimer.Enabled = True
            Main_Frm.Status_Lbl.Text = NewInfo
            rstR.Close()
            conn1.Close()
            Reset()
            GoTo 100
        End If

        rstR.Close()
        conn1.Close()
        ' Order fields overwrite the date, ID and description just read from Transactions; if
        ' there is no SO row, those header values remain and the order fields are cleared.
        strSelect = "select * from SO where SO.Trans_ID ='" & Replace(TransID, "'", "''") & "'"
        conn1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & FolderPath & DBFileName & ";" & "Jet OLEDB:Database Password=<DB_PASSWORD>"
        conn1.Open()
        rstR.Open(strSelect, conn1, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        ' A matching SO row keeps Edit, Copy and Delete enabled, as the header read already did.
        If rstR.RecordCount > 0 Then
            Edit_Btm.Enabled = True
            Copy_Btm.Enabled = True              '---19/04/2018

            Delete_Btm.Enabled = True
            TransID_Txt.Text = rstR("Trans_ID").Value
            TransDate_Dtp.Value = rstR("Trans_Date").Value
            TransDesc_Txt.Text = rstR("Trans_Desc").Value
            ' The customer and sales account combos show the stored account IDs passed through
            ' GetAccount.
            Customer_Cbx.Text = GetAccount(rstR("CustomerAcc_ID").Value)
            SalesAcc_Cbx.Text = GetAccount(rstR("SalesAcc_ID").Value)
            OrderNo_Txt.Text = rstR("SO_No").Value
            OrderDate_Dtp.Text = rstR("SO_Date").Value
            CustomerID_Txt.Text = rstR("Customer_ID").Value
            Job_Txt.Text = rstR("Job").Value
            Salesperson_Txt.Text = rstR("Salesperson").Value
            PaymentTerms_Txt.Text = rstR("Payment_Terms").Value
            DueDate_Dtp.Value = rstR("Due_Date").Value
            ' CDec raises on a Null amount, which sends control to label 1. The three amounts are
            ' only shown on screen at the end of the method.
            InvSubtotal = CDec(rstR("Subtotal").Value)
            InvTotal = CDec(rstR("Total").Value)
            InvTax = CDec(rstR("Tax").Value)
            Status_Lbl.Text = rstR("Status").Value
            ' Tax counts as overridden when it differs from the default rate. Example: a subtotal
            ' of 200 at TaxRate 7.5 expects 15, so a stored 16 ticks the box. The expected tax is
            ' rounded to cents, as Calculations rounds it.
            If InvTax <> Math.Round(InvSubtotal * (InitialSettings.TaxRate / 100), 2) Then TaxOverride_Chx.Checked = True Else TaxOverride_Chx.Checked = False
        Else
            ' Without an SO row every order field and amount is reset, so nothing from a
            ' previously loaded entry stays on screen.
            Customer_Cbx.Text = ""
            CustomerName_Lbl.Text = ""
            CustomerStreetNo_Lbl.Text = ""
            CustomerCity_Lbl.Text = ""
            CustomerZipCode_Lbl.Text = ""
            CustomerPhoneNo_Lbl.Text = ""
            SalesAcc_Cbx.Text = ""
            OrderNo_Txt.Text = ""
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
        rstR.Close()
        conn1.Close()

        PopulateServiceDesc()

        ' Line items come back in Line_Index order, so the grid rows follow the stored line order.
        strSelect = "select * from SO_Details where SO_Details.Trans_ID ='" & Replace(TransID, "'", "''") & "' order by SO_Details.Line_Index"
        conn2.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & FolderPath & DBFileName & ";" & "Jet OLEDB:Database Password=<DB_PASSWORD>"
        conn2.Open()
        rstD.Open(strSelect, conn2, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        If rstD.RecordCount > 0 Then
            rstD.MoveFirst()
            ' Row i of the grid is filled from record i; this relies on the grid having been
            ' emptied at the start of the method. Column 0 holds Qty, 1 Item_Desc, 2 Unit_Price
            ' and 3 Item_Total.
            For i = 0 To rstD.RecordCount - 1
                DG_Entry.Rows.Add()
                DG_Entry.Item(1, i).Value = rstD("Item_Desc").Value
                DG_Entry.Item(0, i).Value = rstD("Qty").Value
                DG_Entry.Item(0, i).Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                DG_Entry.Item(2, i).Value = rstD("Unit_Price").Value
                DG_Entry.Item(2, i).Style.Alignment = DataGridViewContentAlignment.MiddleRight


                DG_Entry.Item(3, i).Value = rstD("Item_Total").Value
                DG_Entry.Item(3, i).Style.Alignment = DataGridViewContentAlignment.MiddleRight

                rstD.MoveNext()
            Next
        End If
        rstD.Close()
        conn2.Close()

        ' Totals come from the stored SO amounts, not from summing the grid. The three
        ' TriState.True arguments ask for a leading zero, parentheses for negatives and digit
        ' grouping, so a tax of -5 shows in parentheses in the regional currency format.
        Subtotal_Lbl.Text = FormatCurrency(InvSubtotal, , TriState.True, TriState.True, TriState.True)
        Tax_Txt.Text = FormatCurrency(InvTax, , TriState.True, TriState.True, TriState.True)
        Total_Lbl.Text = FormatCurrency(InvTotal, , TriState.True, TriState.True, TriState.True)

100:
        ' Both the success path and the not-found path end here, leaving the number selected so
        ' the next one can be typed over it.
        If DG_Entry.CurrentCell IsNot Nothing Then DG_Entry.ClearSelection()
        TransNo_Txt.Focus()
        TransNo_Txt.SelectAll()
        ' Exit Sub stops a successful load from falling into the error handler below.
        Exit Sub
1:
        ' Each object is closed only while its State still has the open bit, because the error may
        ' come at a point where any mix of them is open.
        If rstR IsNot Nothing AndAlso (rstR.State And ObjectStateEnum.adStateOpen) <> 0 Then rstR.Close()
        If rstD IsNot Nothing AndAlso (rstD.State And ObjectStateEnum.adStateOpen) <> 0 Then rstD.Close()
        If conn1 IsNot Nothing AndAlso (conn1.State And ObjectStateEnum.adStateOpen) <> 0 Then conn1.Close()
        If conn2 IsNot Nothing AndAlso (conn2.State And ObjectStateEnum.adStateOpen) <> 0 Then conn2.Close()
        ' If DBConnected is False after DBCheckCommunicated runs, the form disposes itself;
        ' otherwise the error is only reported.
        DBCheckCommunicated()
        If DBConnected = False Then
            MyBase.Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", vbOKOnly, MyBase.Text)
        End If
    End Sub

    Private Sub TransNo_Txt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TransNo_Txt.GotFocus       '-- Edited 13/07/18
        On Error Resume Next
        Dim CustomFontB As New Font("Level0f", 8.25, FontStyle.Bold)
        TransNo_Lbl.BackColor = Color.FromArgb(242, 180, 9)
        TransNo_Lbl.Font = CustomFontB
        TransNo_Lbl.ForeColor = Color.White
    End Sub
    ''' <summary>
    ''' Enter loads the typed number. Val reads leading digits, so "12a" loads 12 and text without
    ''' leading digits gives 0. F2 opens the transaction search through FindTrans_Btm, and any
    ''' exception is swallowed.
    ''' </summary>
    Private Sub TransID_Txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TransNo_Txt.KeyDown     '-- Edited 13/07/18
        Try
            If e.KeyCode = Keys.Enter Then
                If TransNo_Txt.Text <> vbNullString Then
                    TransNo = Val(TransNo_Txt.Text)
                    FindEntry()
                End If
            ElseIf e.KeyCode = Keys.F2 Then
                FindTrans_Btm.PerformClick()
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub txtEdit_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEdit.KeyDown
        On Error Resume Next
        If DG_Entry.CurrentCell.ColumnIndex = 0 Or DG_Entry.CurrentCell.ColumnIndex = 1 Then
            If e.KeyCode = Keys.Enter Then

            End If
        End If
    End Sub
    Private Sub ViewTrans_Btm_Click(sender As Object, e As EventArgs)
        On Error Resume Next
        ' Uses TransNo as it already stands; unlike the Enter key, this does not read TransNo_Txt
        ' first.
        FindEntry()
    End Sub
    Private Sub Customer_Cbx_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Customer_Cbx.GotFocus          '-- Edited 13/07/18
        On Error Resume Next
        Dim CustomFontB As New Font("Level0f", 8.25, FontStyle.Bold)
        Customer_Lbl.BackColor = Color.FromArgb(242, 180, 9)
        Customer_Lbl.Font = CustomFontB
        Customer_Lbl.ForeColor = Color.White
    End Sub
    Private Sub Customer_Cbx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Customer_Cbx.KeyDown           '-- Edited 13/07/18
        On Error Resume Next
        If e.KeyCode = Keys.F2 Then
            ' F2 opens the customer search through FindCustomer_Btm.
            FindCustomer_Btm.PerformClick()
        End If
    End Sub
    Private Sub Customer_Cbx_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Customer_Cbx.LostFocus                   '-- Edited 13/07/18
        On Error Resume Next
        Dim CustomFontR As New Font("Level0f", 8.25, FontStyle.Regular)
        Customer_Lbl.BackColor = Color.Transparent
        Customer_Lbl.Font = CustomFontR
        Customer_Lbl.ForeColor = Color.Black
        ' In a single-line If, both statements after Then depend on EditMode. Changing the
        ' customer while editing disables Save and enables Validate, so the entry must be
        ' validated again before it can be saved.
        If EditMode Then Save_Btm.Enabled = False : Validate_Btm.Enabled = True     '---- added 6/08/19

        ' A non-empty customer fetches its details through GetCustomersInfo. An empty one blanks
        ' the customer labels and CustomerID_Txt.
        If Customer_Cbx.Text <> vbNullString Then
            GetCustomersInfo()
        Else
            CustomerName_Lbl.Text = vbNullString
            CustomerStreetNo_Lbl.Text = vbNullString
            CustomerCity_Lbl.Text = vbNullString
            CustomerZipCode_Lbl.Text = vbNullString
            CustomerPhoneNo_Lbl.Text = vbNullString
            CustomerID_Txt.Text = vbNullString
        End If
    End Sub
    ''' <summary>
    ''' Follows the same rules as LostFocus but leaves the label style alone. Picking a customer and
    ''' then leaving the box runs GetCustomersInfo twice, once here and once in LostFocus.
    ''' </summary>
    Private Sub Customer_Cbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Customer_Cbx.SelectedIndexChanged                       '-- Edited 13/07/18
        On Error Resume Next
        If EditMode Then Save_Btm.Enabled = False : Validate_Btm.Enabled = True     '---- added 6/08/19

        If Customer_Cbx.Text <> vbNullString Then

            GetCustomersInfo()

        Else
            CustomerName_Lbl.Text = vbNullString
            CustomerStreetNo_Lbl.Text = vbNullString
            CustomerCity_Lbl.Text = vbNullString
            CustomerZipCode_Lbl.Text = vbNullString
            CustomerPhoneNo_Lbl.Text = vbNullString
            CustomerID_Txt.Text = vbNullString
        End If
    End Sub

    Private Sub SalesAcc_Cbx_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SalesAcc_Cbx.GotFocus            '-- Edited 13/07/18
        On Error Resume Next
        Dim CustomFontB As New Font("Level0f", 8.25, FontStyle.Bold)        ' Font OnFocus
        SalesAcc_Lbl.BackColor = Color.FromArgb(242, 180, 9)
        SalesAcc_Lbl.Font = CustomFontB
        SalesAcc_Lbl.ForeColor = Color.White
    End Sub
    Private Sub SalesAcc_Cbx_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles SalesAcc_Cbx.LostFocus                 '-- Edited 13/07/18
        On Error Resume Next
        Dim CustomFontR As New Font("Level0f", 8.25, FontStyle.Regular)
        SalesAcc_Lbl.BackColor = Color.Transparent
        SalesAcc_Lbl.Font = CustomFontR
        SalesAcc_Lbl.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Serves six inputs and chooses the label by the sender's name. Labels are highlighted only in
    ''' EditMode, so these fields get no highlight while a loaded entry is being browsed.
    ''' </summary>
    Private Sub Job_Txt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles OrderNo_Txt.GotFocus, CustomerID_Txt.GotFocus, Job_Txt.GotFocus, Salesperson_Txt.GotFocus, PaymentTerms_Txt.GotFocus, TransDesc_Txt.GotFocus            '-- Edited
        On Error Resume Next
        Dim BtnPressed As Control = CType(sender, Control)
        Dim CustomFontB As New Font("Level0f", 8.25, FontStyle.Bold)

        If EditMode Then
            If BtnPressed.Name = "TransDesc_Txt" Then '---18/10/2018
                TransDesc_Lbl.BackColor = Color.FromArgb(242, 180, 9)
                TransDesc_Lbl.Font = CustomFontB
                TransDesc_Lbl.ForeColor = Color.White                        '---Coded 23/4/2018 //TransDesc//
            ElseIf BtnPressed.Name = "OrderNo_Txt" Then                      '---13/07/18
                OrderNo_Lbl.BackColor = Color.FromArgb(242, 180, 9)
                OrderNo_Lbl.Font = CustomFontB
                OrderNo_Lbl.ForeColor = Color.White
            ElseIf BtnPressed.Name = "CustomerID_Txt" Then
                CustomerID_Lbl.BackColor = Color.FromArgb(242, 180, 9)
                CustomerID_Lbl.Font = CustomFontB
                CustomerID_Lbl.ForeColor = Color.White
            ElseIf BtnPressed.Name = "Job_Txt" Then
                Job_Lbl.BackColor = Color.FromArgb(242, 180, 9)
                Job_Lbl.Font = CustomFontB
                Job_Lbl.ForeColor = Color.White
            ElseIf BtnPressed.Name = "Salesperson_Txt" Then
                Salesperson_Lbl.BackColor = Color.FromArgb(242, 180, 9)
                Salesperson_Lbl.Font = CustomFontB
                Salesperson_Lbl.ForeColor = Color.White
            ElseIf BtnPressed.Name = "PaymentTerms_Txt" Then
                PaymentTerms_Lbl.BackColor = Color.FromArgb(242, 180, 9)
                PaymentTerms_Lbl.Font = CustomFontB
                PaymentTerms_Lbl.ForeColor = Color.White
            End If
        End If
    End Sub

End Class
