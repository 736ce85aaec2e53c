' Sales order form logic that saves a new order, steps through stored transactions, highlights
' focused fields and unlocks the form for editing. Save checks the customer and the grid rows,
' builds the transaction ID and writes one Transactions row, one SO row and the SO_Details lines
' inside a single database transaction, rolling all of it back on any error. The navigation
' buttons call TransNavigation, read the first, last, next or previous number it leaves behind,
' and load that entry through FindEntry. State such as TransNo, TransID, FiscalYear, InvTotal and
' EditMode is shared with the rest of the class.
Partial Public Class SO_Frm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Any runtime error after the next line jumps to FunctionError, which rolls back whatever this
    ''' call has written and either shows a message or disposes the form.
    ''' </summary>
    Sub Save()
        On Error GoTo FunctionError
        Dim cnn As New ADODB.Connection
        Dim cmd As New ADODB.Command
        Dim rs As New ADODB.Recordset
        Dim strCmd As String
        Dim CustomerAcc_ID As String
        Dim SalesAcc_ID As String
        Dim TaxAcc_ID As String
        Dim i As Integer

        If Customer_Cbx.Text = "" Then
            MsgBox("Please select customer account!", MsgBoxStyle.OkOnly, "Order")
            Customer_Cbx.Focus()
            Exit Sub
        End If

        ' A row is checked when its Qty (column 0) or its Price (column 2) is nonzero. The three
        ' checks below report a missing Price, a missing Qty, or both. Each selects the empty
        ' cell, opens it for editing and stops the save at the first bad row.
        For i = 0 To (DG_Entry.RowCount - 1)
            If DG_Entry.Item(0, i).Value <> 0 Or DG_Entry.Item(2, i).Value <> 0 Then

                If Not (IsDBNull(DG_Entry.Item(2, i).Value) Or IsNothing(DG_Entry.Item(2, i).Value)) And (IsDBNull(DG_Entry.Item(0, i).Value) Or IsNothing(DG_Entry.Item(0, i).Value)) Then
                    MsgBox("Please enter the Qty for all items in the grid!")
                    DG_Entry.Focus()
                    DG_Entry.Item(0, i).Selected = True
                    DG_Entry.BeginEdit(True)
                    Exit Sub
                End If

                If Not (IsDBNull(DG_Entry.Item(0, i).Value) Or IsNothing(DG_Entry.Item(0, i).Value)) And (IsDBNull(DG_Entry.Item(2, i).Value) Or IsNothing(DG_Entry.Item(2, i).Value)) Then
                    MsgBox("Please enter the Price for all items in the grid!")
                    DG_Entry.Focus()
                    DG_Entry.Item(2, i).Selected = True
                    DG_Entry.BeginEdit(True)
                    Exit Sub
                End If

                If (IsDBNull(DG_Entry.Item(2, i).Value) Or IsNothing(DG_Entry.Item(2, i).Value)) And (IsDBNull(DG_Entry.Item(0, i).Value) Or IsNothing(DG_Entry.Item(0, i).Value)) Then
                    MsgBox("Please enter the Qty and the Price for all items in the grid!")
                    DG_Entry.Focus()
                    DG_Entry.Item(0, i).Selected = True
                    DG_Entry.BeginEdit(True)
                    Exit Sub
                End If

            End If
        Next i

        ' Any answer other than Yes, including Cancel, ends the save before anything is written.
        If InvTotal = 0 Then
            If Not (MsgBox("The Order total is equal to zero! Are you sure you want to proceed?", vbYesNoCancel, "Order") = vbYes) Then Exit Sub
        End If

        CustomerAcc_ID = GetAcc_ID(Customer_Cbx.Text)
        SalesAcc_ID = GetAcc_ID(SalesAcc_Cbx.Text)
        TaxAcc_ID = TaxAccID


        ' TransID joins the fiscal year, the type and the new number with dashes, so FiscalYear
        ' "FY1", TransType "SO" and TransNo 7 give "FY1-SO-7". The same ID keys the header, order
        ' and detail rows.
        TransNo = GetNewTransNo(FiscalYear, TransType)

        TransID = FiscalYear & "-" & TransType & "-" & TransNo

        ' The connection opens the database file at FolderPath & DBFileName. BeginTrans runs
        ' before any write, so the three inserts below are committed or rolled back together.
        cnn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        cnn.Open()
        cnn.BeginTrans()

        cmd.ActiveConnection = cnn
        cmd.CommandType = ADODB.CommandTypeEnum.adCmdText
        ' This one parameter is appended once and reused for all three queries, because each
        ' command text below has exactly one ? placeholder bound to TransID.
        cmd.Parameters.Append(cmd.CreateParameter("TransID", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, TransID))

        strCmd = "select * from Transactions where Transactions.Trans_ID = ?"
        cmd.CommandText = strCmd
        ' A static cursor gives a real RecordCount, and optimistic locking allows AddNew on the
        ' opened set.
        rs.Open(cmd, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        ' The header row is added only when no Transactions row has this ID yet. An existing row
        ' is left as it is.
        If rs.RecordCount = 0 Then
            rs.AddNew()
            rs("Trans_ID").Value = TransID
            rs("Trans_No").Value = TransNo
            rs("Fiscal_Year").Value = FiscalYear
            rs("Type").Value = TransType
            rs("Date_Created").Value = Now
            rs("Created_By").Value = Username
            rs("Trans_Date").Value = TransDate_Dtp.Value
            rs("Amount").Value = InvTotal
            rs("Trans_Desc").Value = TransDesc_Txt.Text
            rs.Update()
        End If
        rs.Close()

        strCmd = "select * from SO where SO.Trans_ID = ?"
        cmd.CommandText = strCmd
        rs.Open(cmd, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        ' The order row is likewise written only when none exists for this TransID. Its Status
        ' always starts as "Open".
        If rs.RecordCount = 0 Then
            rs.AddNew()
            rs("Trans_ID").Value = TransID
            rs("Trans_No").Value = TransNo
            rs("Trans_Date").Value = TransDate_Dtp.Value
            rs("Fiscal_Year").Value = FiscalYear
            rs("Trans_Desc").Value = TransDesc_Txt.Text
            rs("SO_No").Value = OrderNo_Txt.Text
            rs("SO_Date").Value = OrderDate_Dtp.Value
            rs("Customer_ID").Value = CustomerID_Txt.Text
            rs("CustomerAcc_ID").Value = CustomerAcc_ID
            rs("SalesAcc_ID").Value = SalesAcc_ID
            rs("Salesperson").Value = Salesperson_Txt.Text
            rs("Job").Value = Job_Txt.Text
            rs("Payment_Terms").Value = PaymentTerms_Txt.Text
            rs("Due_Date").Value = DueDate_Dtp.Value
            rs("Subtotal").Value = InvSubtotal
            rs("Tax").Value = InvTax
            rs("Total").Value = InvTotal
            rs("Status").Value = "Open"
            rs.Update()
        End If
        rs.Close()

        strCmd = "select * from SO_Details where SO_Details.Trans_ID = ?"
        cmd.CommandText = strCmd
        rs.Open(cmd, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        ' A detail line is written only when Qty, Price and Total are all nonzero. Unlike the
        ' header and order rows, lines are added without checking for existing ones. Line_Index
        ' stores the grid row number, so saving rows 0 and 2 but skipping row 1 stores indexes 0
        ' and 2.
        For i = 0 To (DG_Entry.RowCount - 1)
            If DG_Entry.Item(0, i).Value <> 0 And DG_Entry.Item(2, i).Value <> 0 And DG_Entry.Item(3, i).Value <> 0 Then
                rs.AddNew()
                rs("Trans_ID").Value = TransID
                rs("Fiscal_Year").Value = FiscalYear
                rs("Item_Desc").Value = DG_Entry.Item(1, i).Value
                rs("Qty").Value = DG_Entry.Item(0, i).Value
                rs("Unit_Price").Value = DG_Entry.Item(2, i).Value
                rs("Item_Total").Value = DG_Entry.Item(3, i).Value
                rs("Line_Index").Value = i
                rs.Update()
            End If
        Next i
        rs.Close()

        ' The commit runs only if the connection is still open. Nothing above closes it, so on
        ' this path it always commits.
        If cnn.State = ADODB.ObjectStateEnum.adStateOpen Then
            cnn.CommitTrans()
            cnn.Close()
        End If

        ' These screen updates run after CommitTrans, so they are shown only once the rows are
        ' stored.
        SavedDone()

        ' The number, year and ID fields are filled only after the commit, so the screen shows the
        ' identifiers of rows that were stored.
        TransNo_Txt.Text = TransNo
        FiscalYear_Cbx.Text = FiscalYear
        TransID_Txt.Text = TransID
        MsgBox("Order saved successfully!", MsgBoxStyle.OkOnly, "Sales Order")
        NewInfo = "Sales Order saved!"
        Main_Frm.Status_Lbl.Text = NewInfo
        ' Enabling InfoTimer on the main form starts its status-message cycle. InfoAll keeps a
        ' copy of the text just shown.
        Main_Frm.InfoTimer.Enabled = True
        InfoAll = Main_Frm.Status_Lbl.Text

        Exit Sub

FunctionError:
        ' The rollback removes every row this call inserted, because all three writes share the
        ' transaction started before them.
        If cnn.State = ADODB.ObjectStateEnum.adStateOpen Then
            cnn.RollbackTrans()
            cnn.Close()
        End If
        ' After DBCheckCommunicated, DBConnected decides the outcome: a lost connection disposes
        ' the form, and a live one only shows a retry message.
        DBCheckCommunicated()
        If DBConnected = False Then
            Me.Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)
        End If
    End Sub


    ''' <summary>
    ''' One handler covers all four navigation buttons and highlights the transaction number label
    ''' while any of them has focus.
    ''' </summary>
    Private Sub TransFront_Btm_GotFocus(sender As Object, e As EventArgs) Handles TransFirst_Btm.GotFocus, TransLast_Btm.GotFocus, TransNext_Btm.GotFocus, TransPrevious_Btm.GotFocus
        On Error Resume Next
        ' Because the font is Static, it is created on the first focus event and reused on later
        ' ones, for all four buttons.
        Static F As New Font("Level0f", 8.25!, FontStyle.Bold)
        TransNo_Lbl.BackColor = Color.FromArgb(242, 180, 9)
        TransNo_Lbl.Font = F
        TransNo_Lbl.ForeColor = Color.White
    End Sub

    Private Sub TransBack_Btm_LostFocus(sender As Object, e As EventArgs) Handles TransFirst_Btm.LostFocus, TransLast_Btm.LostFocus, TransNext_Btm.LostFocus, TransPrevious_Btm.LostFocus
        On Error Resume Next
        ' This is the matching Static regular font, used to restore the label when a navigation
        ' button loses focus.
        Static F As New Font("Level0f", 8.25!, FontStyle.Regular)
        TransNo_Lbl.BackColor = Color.Transparent
        TransNo_Lbl.Font = F
        TransNo_Lbl.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' TransNavigation is expected to fill FirstTrans, NextTrans, LastTrans and PreviousTrans, and
    ''' a value of 0 means there is nothing to move to. The number goes into the text box, is parsed
    ''' back into TransNo, and FindEntry loads that entry. With Resume Next, a failing step is
    ''' skipped rather than stopping the handler.
    ''' </summary>
    Private Sub TransFirst_Btm_Click(sender As Object, e As EventArgs) Handles TransFirst_Btm.Click
        On Error Resume Next
        TransNavigation()
        If FirstTrans <> 0 Then
            TransNo_Txt.Text = FirstTrans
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
    ''' This does the same as the First button, using NextTrans.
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
    ''' This does the same as the First button, using LastTrans.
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
    ''' This does the same as the First button, using PreviousTrans.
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

    Private Sub FiscalYear_Cbx_GotFocus(sender As Object, e As EventArgs) Handles FiscalYear_Cbx.GotFocus
        On Error Resume Next
        ' Unlike the navigation handlers, these year-label handlers build a new Font on every
        ' focus change.
        Dim F As New Font("Level0f", 8.25!, FontStyle.Bold)
        FiscalYear_Lbl.BackColor = Color.FromArgb(242, 180, 9)
        FiscalYear_Lbl.Font = F
        FiscalYear_Lbl.ForeColor = Color.White
    End Sub

    Private Sub FiscalYear_Cbx_LostFocus(sender As Object, e As EventArgs) Handles FiscalYear_Cbx.LostFocus
        On Error Resume Next
        Dim F As New Font("Level0f", 8.25!, FontStyle.Regular)
        FiscalYear_Lbl.BackColor = Color.Transparent
        FiscalYear_Lbl.Font = F
        FiscalYear_Lbl.ForeColor = Color.Black
    End Sub

    Private Sub FiscalYear_Cbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FiscalYear_Cbx.SelectedIndexChanged
        On Error Resume Next

        ' The Enabled check ignores selection changes made while the box is disabled, which Edit
        ' does for the whole of an edit.
        If FiscalYear_Cbx.Enabled = True Then
            If FiscalYear_Cbx.Text = "...Setup..." Then

                ' The "...Setup..." entry opens the control form and clicks through to the
                ' fiscal-year settings page in order. The following lines depend on each earlier
                ' click having shown the next button's page.
                Main_Frm.Control_Btm.PerformClick()
                Control_Frm.Focus()
                Control_Frm.Activate()
                Control_Frm.InitialSetup_Btm.PerformClick()
                Control_Frm.FiscalYear_Btm.PerformClick()
                Control_Frm.FYSettings_Btm.PerformClick()

                ' Setting index 0 moves the box off the setup entry. The change raises this
                ' handler again, which takes the Else branch unless item 0 is itself the setup
                ' entry.
                FiscalYear_Cbx.SelectedIndex = 0

            Else
                ' A real year becomes the working FiscalYear, and Reset runs so the form no longer
                ' shows data from the previous year.
                FiscalYear = FiscalYear_Cbx.Text
                Reset()

            End If
        End If

    End Sub

    Private Sub Cancel_Btm_EnabledChanged(sender As Object, e As EventArgs) Handles Cancel_Btm.EnabledChanged
        On Error Resume Next
        ' Export and invoice creation are offered only when a saved transaction is shown (TransID
        ' not empty) and Cancel is off, meaning no edit is in progress. Edit turns Cancel on, so
        ' these buttons go off through this handler as well as directly.
        If Not TransID_Txt.Text = "" And Cancel_Btm.Enabled = False Then
            ExportToExcel_Btm.Enabled = True
            ExportToPdf_Btm.Enabled = True
            CreateInv_Btm.Enabled = True
        Else
            ExportToExcel_Btm.Enabled = False
            ExportToPdf_Btm.Enabled = False
            CreateInv_Btm.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Edit puts the form into edit mode. It sets EditMode and records the totals shown before
    ''' editing so later code can compare with them.
    ''' </summary>
    Sub Edit()
        On Error Resume Next
        EditMode = True
        ' These values are copied from the displayed texts, not from InvSubtotal, InvTax or
        ' InvTotal.
        BeforeEditInvSubtotal = Subtotal_Lbl.Text
        BeforeEditInvTax = Tax_Txt.Text
        BeforeEditInvTotal = Total_Lbl.Text
        TransDate_Dtp.Enabled = True
        OrderDate_Dtp.Enabled = True
        OrderNo_Txt.ReadOnly = False
        OrderNo_Txt.BackColor = Color.White
        CustomerID_Txt.ReadOnly = False
        CustomerID_Txt.BackColor = Color.White
        Job_Txt.ReadOnly = False
        Job_Txt.BackColor = Color.White

        ' The identity of the transaction is locked: the number, the year and navigation can't
        ' change while editing, so the later save targets the entry that was loaded.
        TransNo_Txt.ReadOnly = True
        FiscalYear_Cbx.Enabled = False
        TransNavigation_Pnl.Enabled = False
        OrderNo_Txt.ReadOnly = False
        CustomerID_Txt.ReadOnly = False
        FindTrans_Btm.Enabled = False
        TransDesc_Txt.ReadOnly = False
        TransDesc_Txt.Focus()

        ' This is the reverse of the button state after a save. Only Save and Cancel stay
        ' available while editing.
        New_Btm.Enabled = False
        Main_Frm.New_Tsm.Enabled = False
        Save_Btm.Enabled = True
        Cancel_Btm.Enabled = True
        Edit_Btm.Enabled = False
        Copy_Btm.Enabled = False
        Delete_Btm.Enabled = False
        CreateInv_Btm.Enabled = False
        ExportToExcel_Btm.Enabled = False
        ExportToPdf_Btm.Enabled = False


        TransDesc_Txt.BackColor = Color.White
        OrderDate_Dtp.Enabled = True
        OrderNo_Txt.BackColor = Color.White
        CustomerID_Txt.BackColor = Color.White

        TaxOverride_Chx.Enabled = True
        ' The tax box can be typed in only while the override is on.
        If TaxOverride_Chx.Checked Then
            Tax_Txt.BackColor = Color.White
            Tax_Txt.ReadOnly = False
        Else
            Tax_Txt.BackColor = Color.WhiteSmoke
            Tax_Txt.ReadOnly = True
        End If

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

        ' The grid becomes editable and can take new rows, so lines can be added in edit mode.
        DG_Entry.AllowUserToAddRows = True
        DG_Entry.ReadOnly = False
        DG_Entry.GridColor = Color.LightSteelBlue
        DG_Entry.BackgroundColor = Color.White
        DG_Entry.DefaultCellStyle.BackColor = Color.White
        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.White

        Dim i As Integer
        Dim j As Integer

        ' Each existing cell's own style is set to white as well, because a colour set on a cell's
        ' style takes precedence over DefaultCellStyle and RowTemplate.
        For i = 0 To (DG_Entry.RowCount - 1)
            For j = 0 To DG_Entry.Columns.Count - 1
                DG_Entry.Item(j, i).Style.BackColor = Color.White
            Next j
        Next i


        Dim F As New Font("Level0f", 8.25!, FontStyle.Regular)
        Item.HeaderCell.Style.Font = F
        UnitPrice.HeaderCell.Style.Font = F
        Qty.HeaderCell.Style.Font = F
        Total.HeaderCell.Style.Font = F
        Desc.HeaderCell.Style.Font = F

        ' Clearing the selection when there is a current cell means no line starts out highlighted
        ' before focus moves to the transaction date.
        If Not DG_Entry.CurrentCell Is Nothing Then
            DG_Entry.ClearSelection()
        End If

        TransDate_Dtp.Focus()
    End Sub


End Class
