' Lets a user keep, change, delete, print and copy a sales order, and start an invoice from it.
' The order lives in an Access database in three tables, Transactions, SO and SO_Details, all
' keyed by the transaction ID. SaveChanges and Delete each change all three tables in one ADODB
' transaction: any error rolls every change back, then the database link is checked. Edit and
' Delete are refused when a row in SI points to the order. In edit mode, any change to the date,
' sales account or tax disables Save and enables Validate, so the order must be validated again
' before it can be saved.
Imports ADODB
Partial Public Class SO_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the open order back to the database in one transaction. The Transactions row gets the
    ''' header fields and the total, the SO row gets the order fields, and the SO_Details lines are
    ''' deleted and then rebuilt from the grid. If no Transactions or SO row matches, that table is
    ''' left as it is without an error.
    ''' </summary>
    Public Sub SaveChanges()
        On Error GoTo err_

        Dim conn As New ADODB.Connection
        Dim cmd As New ADODB.Command
        Dim rs As New ADODB.Recordset
        Dim strSQL As String

        conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & _
                                ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        conn.Open()
        conn.BeginTrans()

        ' Doubling single quotes keeps an ID that contains an apostrophe from ending the SQL
        ' literal early.
        strSQL = "select * from Transactions where Transactions.Trans_ID ='" & Replace(TransID, "'", "''") & "'"
        ' A static cursor lets RecordCount give the real row count, which the check below and the
        ' delete loop rely on.
        rs.Open(strSQL, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            rs.Fields("Trans_Date").Value = TransDate_Dtp.Value
            rs.Fields("Fiscal_Year").Value = FiscalYear
            rs.Fields("Amount").Value = InvTotal
            rs.Fields("Trans_Desc").Value = TransDesc_Txt.Text
            rs.Fields("Last_Updated").Value = Now
            rs.Update()
        End If
        rs.Close()

        strSQL = "select * from SO where SO.Trans_ID ='" & Replace(TransID, "'", "''") & "'"
        rs.Open(strSQL, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If rs.RecordCount > 0 Then
            rs.Fields("Trans_Date").Value = TransDate_Dtp.Value
            rs.Fields("Fiscal_Year").Value = FiscalYear
            rs.Fields("Trans_Desc").Value = TransDesc_Txt.Text
            rs.Fields("SO_No").Value = OrderNo_Txt.Text
            rs.Fields("SO_Date").Value = OrderDate_Dtp.Value
            rs.Fields("Customer_ID").Value = CustomerID_Txt.Text
            rs.Fields("Salesperson").Value = Salesperson_Txt.Text
            rs.Fields("Job").Value = Job_Txt.Text
            rs.Fields("Payment_Terms").Value = PaymentTerms_Txt.Text
            rs.Fields("Due_Date").Value = DueDate_Dtp.Value
            rs.Fields("Subtotal").Value = InvSubtotal
            rs.Fields("Tax").Value = InvTax
            rs.Fields("Total").Value = InvTotal
            rs.Update()
        End If
        rs.Close()

        Dim row, n As Integer
        ' The detail lines are looked up by the ID shown in TransID_Txt, while the header and
        ' order above use TransID.
        strSQL = "select * from SO_Details where SO_Details.Trans_ID = '" & Replace(TransID_Txt.Text, "'", "''") & "'"
        rs.Open(strSQL, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        ' RecordCount is read once, so the loop runs once per existing line. Each pass deletes the
        ' current record and then steps to the next one.
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            For row = 0 To rs.RecordCount - 1
                rs.Delete(AffectEnum.adAffectCurrent)
                rs.MoveNext()
            Next
        End If
        ' A grid row is saved only when its Qty (column 0), Unit_Price (column 2) and Item_Total
        ' (column 3) are all nonzero. Rows that fail this test, such as a blank last row, are
        ' skipped.
        For row = 0 To DG_Entry.RowCount - 1
            If DG_Entry.Item(0, row).Value <> 0 And DG_Entry.Item(2, row).Value <> 0 _
            And DG_Entry.Item(3, row).Value <> 0 Then
                rs.AddNew()
                rs.Fields("Trans_ID").Value = TransID_Txt.Text
                rs.Fields("Fiscal_Year").Value = FiscalYear
                rs.Fields("Item_Desc").Value = DG_Entry.Item(1, row).Value
                ' A DBNull cell is not written, so that field keeps its default value in the new
                ' record.
                If DG_Entry.Item(0, row).Value IsNot DBNull.Value Then rs.Fields("Qty").Value = DG_Entry.Item(0, row).Value
                If DG_Entry.Item(2, row).Value IsNot DBNull.Value Then rs.Fields("Unit_Price").Value = DG_Entry.Item(2, row).Value
                If DG_Entry.Item(3, row).Value IsNot DBNull.Value Then rs.Fields("Item_Total").Value = DG_Entry.Item(3, row).Value
                ' Line_Index stores the grid row position, not a running count. For example, if
                ' rows 0 and 2 are kept and row 1 is skipped, the saved indexes are 0 and 2.
                rs.Fields("Line_Index").Value = row
                rs.Update()
            End If
        Next
        rs.Close()

        ' The commit is the last database step, so a failure in any of the three tables comes
        ' before it and is rolled back below.
        If conn.State = ADODB.ObjectStateEnum.adStateOpen Then
            conn.CommitTrans()
            conn.Close()
        End If

        ' The status text goes to the main form's label, and its timer is started, presumably so
        ' the message can be cleared later.
        SavedDone()
        MsgBox("Order saved successfully!", , "Sales Order")
        NewInfo = "Order saved!"
        Main_Frm.Status_Lbl.Text = NewInfo
        Main_Frm.InfoTimer.Enabled = True
        InfoAll = Main_Frm.Status_Lbl.Text
        Exit Sub
err_:
        ' Rolling back here undoes any header or order update made
        ' before the failure.
        If conn.State = ADODB.ObjectStateEnum.adStateOpen Then
            conn.RollbackTrans()
            conn.Close()
        End If
        ' If the database can no longer be reached, the form is disposed instead of showing the
        ' retry message.
        DBCheckCommunicated()
        If DBConnected = False Then
            Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", , Me.Text)
        End If
    End Sub

    ''' <summary>
    ''' Calls ReleaseComObject until the count it returns reaches zero, so all runtime references to
    ''' the COM object are released. Any error while releasing is ignored.
    ''' </summary>
    Private Sub NAR(ByVal o As Object)
        Try
            While (System.Runtime.InteropServices.Marshal.ReleaseComObject(o) > 0)
            End While
        Catch
        Finally
            o = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Copies the format of one source cell and pastes it over the whole destination row. Only the
    ''' first worksheet of each workbook is used. Errors are ignored, so a bad row or column number
    ''' just leaves the row unchanged.
    ''' </summary>
    Public Sub CopyFormat(ByRef rwbkDst As Microsoft.Office.Interop.Excel.Workbook, ByVal vlngDstRowNum As Integer, _
                          ByRef rwbkSrc As Microsoft.Office.Interop.Excel.Workbook, ByVal vlngSrcRowNum As Integer, _
                                     ByVal vlngSrcColNum As Integer)
        On Error Resume Next
        rwbkSrc.Worksheets(1).Cells(vlngSrcRowNum, vlngSrcColNum).Copy()
        rwbkDst.Worksheets(1).Rows.Item(vlngDstRowNum).PasteSpecial(Paste:=Microsoft.Office.Interop.Excel.XlPasteType.xlPasteFormats, _
                                                                    Operation:=Microsoft.Office.Interop.Excel.XlPasteSpecialOperation.xlPasteSpecialOperationNone, _
                                                                    SkipBlanks:=False, Transpose:=False)
    End Sub

    ''' <summary>
    ''' Ends the first running Excel process whose start time falls within the given range,
    ''' including both ends. Only one process is ended, even if several match.
    ''' </summary>
    Private Sub End_Excel_App(ByVal datestart As Date, ByVal dateEnd As Date)

        On Error Resume Next

        For Each prProcess As Process In Process.GetProcessesByName("EXCEL")
            If prProcess.StartTime >= datestart And prProcess.StartTime <= dateEnd Then
                prProcess.Kill()
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Removes the order from Transactions, SO and SO_Details in one transaction. It refuses to do
    ''' so when an invoice already references the order.
    ''' </summary>
    Public Sub Delete()
        On Error GoTo err_

        Dim strCustID, strSalesAccID, strTaxAccID As String
        Dim conn As New ADODB.Connection
        Dim cmd As New ADODB.Command
        Dim rs As New ADODB.Recordset
        Dim strSQL As String

        ' The current totals are stored in the BeforeEdit values before anything is deleted.
        BeforeEditInvSubtotal = Subtotal_Lbl.Text
        BeforeEditInvTax = Tax_Txt.Text
        BeforeEditInvTotal = Total_Lbl.Text

        ' SI.SO_ID links an invoice to this order, so any matching row means the order has been
        ' invoiced.
        strSQL = "select * from SI where SI.SO_ID ='" & Replace(TransID_Txt.Text, "'", "''") & "'"

        conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & _
                                ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        conn.Open()
        rs.Open(strSQL, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            MsgBox("This order cannot be deleted because it is already invoiced!" & vbNewLine & vbNewLine & _
                   "This order is linked to invoice " & rs.Fields("Trans_ID").Value & ". Please edit this invoice or delete " & _
                   "it and try again!")
            rs.Close()
            conn.Close()
            ' When deletion is refused, any pending changes are cancelled and the order is loaded
            ' again with FindEntry.
            CancelDone()
            FindEntry()
            Exit Sub
        End If

        rs.Close()
        conn.Close()

        strCustID = GetAcc_ID(Customer_Cbx.Text)
        strSalesAccID = GetAcc_ID(SalesAcc_Cbx.Text)
        strTaxAccID = TaxAccID

        conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & _
                                ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        conn.Open()
        conn.BeginTrans()

        cmd.ActiveConnection = conn

        ' The three deletes share one transaction, so an error in a later delete also undoes the
        ' earlier ones.
        cmd.CommandText = "Delete from Transactions where Transactions.Trans_Id='" & Replace(TransID, "'", "''") & "'"
        cmd.Execute()
        cmd.CommandText = "Delete from SO where SO.Trans_Id='" & Replace(TransID, "'", "''") & "'"
        cmd.Execute()
        cmd.CommandText = "Delete from SO_Details where SO_Details.Trans_Id='" & Replace(TransID, "'", "''") & "'"
        cmd.Execute()

        If conn.State = ADODB.ObjectStateEnum.adStateOpen Then
            conn.CommitTrans()
            conn.Close()
        End If

        ' The ID fields are cleared so that a later Save treats the form as a new order and does
        ' not try to update the deleted one.
        TransID_Txt.Text = ""
        TransNo_Txt.Text = ""


        DeleteDone()
        MsgBox("Order Deleled successfully!")
        Exit Sub
err_:
        If conn.State = ADODB.ObjectStateEnum.adStateOpen Then
            conn.RollbackTrans()
            conn.Close()
        End If
        DBCheckCommunicated()
        If DBConnected = False Then
            Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", , Me.Text)
        End If
    End Sub

    ''' <summary>
    ''' Empties every order field and resets the dates to today. Because errors are resumed, one
    ''' failing assignment does not stop the remaining fields from being cleared.
    ''' </summary>
    Public Sub Reset()
        On Error Resume Next
        TransID_Txt.Text = ""
        TransNo_Txt.Text = ""
        TransDesc_Txt.Text = ""
        OrderDate_Dtp.Text = ""
        OrderNo_Txt.Text = ""
        CustomerID_Txt.Text = ""
        Customer_Cbx.Text = ""
        SalesAcc_Cbx.SelectedItem = Nothing
        Job_Txt.Text = ""
        Salesperson_Txt.Text = ""
        PaymentTerms_Txt.Text = ""
        CustomerName_Lbl.Text = ""
        CustomerStreetNo_Lbl.Text = ""
        CustomerCity_Lbl.Text = ""
        CustomerZipCode_Lbl.Text = ""
        CustomerPhoneNo_Lbl.Text = ""
        Tax_Txt.Text = ""
        Subtotal_Lbl.Text = ""
        Total_Lbl.Text = ""
        DG_Entry.Rows.Clear()
        TransDate_Dtp.Value = Today
        OrderDate_Dtp.Value = Today
        DueDate_Dtp.Value = Today
        Status_Lbl.Text = ""
        DateCreated_Lbl.Text = ""
        CreatedBy_Lbl.Text = ""
        LastUpdated_Lbl.Text = ""
    End Sub

    Private Sub Status_Lbl_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Status_Lbl.TextChanged
        On Error Resume Next
        ' An invoice can be created only when the status text is exactly "Open".
        If Status_Lbl.Text = "Open" Then
            CreateInv_Btm.Enabled = True
        Else
            CreateInv_Btm.Enabled = False
        End If
    End Sub

    Private Sub TransDate_Dtp_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransDate_Dtp.ValueChanged
        Try
            ' "...Setup..." in the fiscal-year box means fiscal years are not set up yet.
            ' Accepting the prompt clicks through the Control form to its fiscal-year settings
            ' page, in that order.
            If FiscalYear_Cbx.Text = "...Setup..." Then
                If _
                    MsgBox(
                        "Fiscal Years settings need to be completed first before posting any entries!" & vbNewLine &
                        vbNewLine &
                        "The setup will take just few seconds. Would you like to start it now?",
                        MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton1, Me.Text) = MsgBoxResult.Yes Then
                    Main_Frm.Control_Btm.PerformClick()
                    Control_Frm.Focus()
                    Control_Frm.Activate()
                    Control_Frm.InitialSetup_Btm.PerformClick()
                    Control_Frm.FiscalYear_Btm.PerformClick()
                    Control_Frm.FYSettings_Btm.PerformClick()
                End If
                Exit Sub
            End If
            ' In edit mode, a date change requires the order to be validated again before it can
            ' be saved.
            If EditMode Then
                Validate_Btm.Enabled = True
                Save_Btm.Enabled = False
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub Save_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Save_Btm.Click
        On Error Resume Next
        ' An empty TransID_Txt means the order has never been stored, so Save inserts it.
        ' Otherwise, SaveChanges updates the existing order.
        If TransID_Txt.Text = "" Then
            Save()
        Else
            SaveChanges()
        End If
    End Sub

    Private Sub New_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles New_Btm.Click
        On Error Resume Next
        CreateNew()
    End Sub

    Private Sub Edit_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Edit_Btm.Click
        On Error Resume Next
        Dim conn As New ADODB.Connection
        Dim cmd As New ADODB.Command
        Dim rs As New ADODB.Recordset
        Dim strSQL As String

        ' Runs the same invoice-link check as Delete. Editing is allowed only when no SI row
        ' references this order.
        strSQL = "select * from SI where SI.SO_ID ='" & Replace(TransID_Txt.Text, "'", "''") & "'"

        conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & _
                                ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        conn.Open()
        rs.Open(strSQL, conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            MsgBox("This order cannot be edited because it is already invoiced!" & vbNewLine & vbNewLine & _
                   "This order is linked to invoice " & rs.Fields("Trans_ID").Value & ". Please edit this invoice or delete " & _
                   "it and try again!")
        Else
            Edit()
        End If
        rs.Close()
        conn.Close()
    End Sub

    Private Sub Delete_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Delete_Btm.Click
        On Error Resume Next
        ' Only a Yes answer deletes the order. No or Cancel does nothing.
        If _
            MsgBox("Are you sure you want to delete this Order?", MsgBoxStyle.YesNoCancel,
                   "Order") = MsgBoxResult.Yes Then
            Delete()
        End If
    End Sub

    Private Sub Validate_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles Validate_Btm.Click
        On Error Resume Next
        Validate()
    End Sub

    Private Sub Cancel_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Btm.Click
        On Error Resume Next
        If _
            MsgBox("Are you sure you want to cancel this entry?", MsgBoxStyle.YesNoCancel,
                   Me.Text) = MsgBoxResult.Yes Then
            CancelDone()
        End If
    End Sub

    Private Sub SalesAcc_Cbx_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles SalesAcc_Cbx.TextChanged
        On Error Resume Next
        If EditMode Then
            Save_Btm.Enabled = False
            Validate_Btm.Enabled = True
        End If
    End Sub

    Private Sub CreateInv_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles CreateInv_Btm.Click
        On Error Resume Next
        ' The invoice form is opened and started as a new invoice. This order's ID is then put in
        ' its sales-order field before FindSO runs, so FindSO works on this order.
        SI_Frm.MdiParent = Main_Frm
        SI_Frm.Show()
        SI_Frm.Activate()
        SI_Frm.CreateNew()
        SI_Frm.SalesOrder_Txt.Text = TransID_Txt.Text
        SI_Frm.FindSO()
    End Sub

    Private Sub DG_Entry_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DG_Entry.LostFocus
        On Error Resume Next
        If DG_Entry.CurrentCell IsNot Nothing Then
            DG_Entry.CurrentCell.Selected = False
        End If
    End Sub

    Private Sub Info_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Info_Btm.Click
        On Error Resume Next
        If Info_Pnl.Visible = True Then
            Info_Pnl.Visible = False
        Else
            Info_Pnl.Visible = True
        End If
    End Sub

    Private Sub SalesAcc_Cbx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SalesAcc_Cbx.KeyDown
        If e.KeyCode = Keys.F2 Then FindAccount_Btm.PerformClick()
    End Sub

    Private Sub DateCreated_Lbl_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles DateCreated_Lbl.TextChanged
        On Error Resume Next
        If DateCreated_Lbl.Text = "" Then
            Info_Pnl.BackColor = Color.WhiteSmoke
        Else
            Info_Pnl.BackColor = Color.Snow
        End If
    End Sub

    ''' <summary>
    ''' Outside edit mode the checkbox has no effect. Clearing it locks the tax field again and runs
    ''' Calculations, so the tax is worked out again.
    ''' </summary>
    Private Sub Override_Chx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles TaxOverride_Chx.CheckedChanged
        On Error Resume Next
        If EditMode Then
            If TaxOverride_Chx.Checked Then
                Tax_Txt.ReadOnly = False
                Tax_Txt.Focus()
                Tax_Txt.BackColor = Color.White
            Else
                Tax_Txt.ReadOnly = True
                Tax_Txt.BackColor = Color.WhiteSmoke
                Calculations()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Puts the transaction-number label back to its normal look when the number box loses focus.
    ''' </summary>
    Private Sub TransNo_Txt_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles TransNo_Txt.LostFocus
        On Error Resume Next
        Dim lblFont As Font
        lblFont = New Font("Level0f", 8.25, FontStyle.Regular)
        TransNo_Lbl.BackColor = Color.Transparent
        TransNo_Lbl.Font = lblFont
        TransNo_Lbl.ForeColor = Color.Black
    End Sub

    Private Sub Tax_Txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles Tax_Txt.TextChanged
        On Error Resume Next
        If EditMode Then
            Validate_Btm.Enabled = True
            Save_Btm.Enabled = False
        End If
    End Sub

    Private Sub SearchTransNo_Lbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles FindTrans_Btm.Click
        On Error Resume Next
        TransNo_Txt.Focus()
        ' The list form is told which form opened it, to list sales orders only, and which fiscal
        ' year to use. It opens as a modal dialog.
        SO_SI_List_Frm.FromForm = Me.Name
        SO_SI_List_Frm.TransType = "SO"
        SO_SI_List_Frm.FiscalYear = FiscalYear
        SO_SI_List_Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Each tick adds 100 to TimerCounter. When the counter has reached 1000, every grid cell is
    ''' set back to a white background and the timer stops. Starting from 0, this happens on the
    ''' 11th tick. The counter is set to 0 and then gets 100, so the next run starts at 100 and
    ''' finishes on its 10th tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error Resume Next
        If TimerCounter >= 1000 Then
            Dim n, m As Integer
            For n = 0 To DG_Entry.RowCount - 1
                For m = 0 To DG_Entry.ColumnCount - 1
                    DG_Entry.Item(m, n).Style.BackColor = Color.White
                Next
            Next
            TimerCounter = 0
            Timer1.Enabled = False
        End If
        TimerCounter += 100
    End Sub

    ''' <summary>
    ''' In edit mode, leaving a grid row runs Calculations again, so the totals follow the edited
    ''' line.
    ''' </summary>
    Private Sub DG_Entry_RowLeave(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Entry.RowLeave
        On Error Resume Next
        If EditMode Then
            Calculations()
        End If
    End Sub

    Private Sub FindCustomer_Btm_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles FindCustomer_Btm.Click
        On Error Resume Next
        CustomerList_Frm.FromForm = Me.Name
        CustomerList_Frm.ShowDialog()
    End Sub

    Private Sub FindAccount_Btm_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles FindAccount_Btm.Click
        On Error Resume Next
        AccountList_Frm.FromForm = Me.Name
        AccountList_Frm.ShowDialog()
    End Sub


    Private Sub PrintPreview_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreview_Btm.Click
        On Error Resume Next
        ' The preview, page-setup and print handlers load the same shared Printing settings from
        ' this form before their own final call.
        Printing.GridToPrint = DG_Entry
        Printing.DocType = "Entry"
        Printing.EntryType = UCase(Me.Text)
        Printing.EntryID = TransID_Txt.Text
        Printing.EntryDate = TransDate_Dtp.Text
        Printing.EntryAmt = InvTotal
        Printing.Account1 = Customer_Cbx.Text
        Printing.Account2 = SalesAcc_Cbx.Text
        Printing.EntryDescr = TransDesc_Txt.Text
        Printing.InitiatePrintPreview()
    End Sub

    Private Sub PageSetup_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSetup_Btm.Click
        On Error Resume Next
        Printing.GridToPrint = DG_Entry
        Printing.DocType = "Entry"
        Printing.EntryType = UCase(Me.Text)
        Printing.EntryID = TransID_Txt.Text
        Printing.EntryDate = TransDate_Dtp.Text
        Printing.EntryAmt = InvTotal
        Printing.Account1 = Customer_Cbx.Text
        Printing.Account2 = SalesAcc_Cbx.Text
        Printing.EntryDescr = TransDesc_Txt.Text
        PageSetup_Frm.ShowDialog()
    End Sub

    Private Sub Print_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Print_Btm.Click
        On Error Resume Next
        Printing.GridToPrint = DG_Entry
        Printing.DocType = "Entry"
        Printing.EntryType = UCase(Me.Text)
        Printing.EntryID = TransID_Txt.Text
        Printing.EntryDate = TransDate_Dtp.Text
        Printing.EntryAmt = InvTotal
        Printing.Account1 = Customer_Cbx.Text
        Printing.Account2 = SalesAcc_Cbx.Text
        Printing.EntryDescr = TransDesc_Txt.Text
        Printing.InitiatePrintDialog()
    End Sub

    Private Sub Copy_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Copy_Btm.Click
        On Error Resume Next
        Copy()
    End Sub

End Class
