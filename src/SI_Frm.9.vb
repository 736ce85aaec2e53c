' Edits, deletes and resets a sales invoice stored in a Jet database through ADO, and wires the
' form's buttons to those actions. SaveChanges and Delete both first look in RC_Details for a
' receipt applied to the invoice and stop if one exists. Otherwise they reopen the connection,
' begin a transaction, work through the GL, SI, SO, Transactions and SI_Details tables, and
' commit. Account balances are recomputed only after the commit. Two Excel helpers copy a cell's
' format onto a row and kill an Excel process started within a time window.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.VisualBasic.PowerPacks
Partial Public Class SI_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the form's current values over an existing invoice. GL, SI and Transactions rows are
    ''' found by TransID, while RC_Details and SI_Details rows are found by the text in TransID_Txt.
    ''' </summary>
    Public Sub SaveChanges()
        On Error GoTo Err_

        Dim SqlSt, salesacc_id, customer_id, taxacc_id As String

        Dim cn As New ADODB.Connection
        Dim cmd As New ADODB.Command
        Dim rset As New ADODB.Recordset


        ' FYMthsNoToIndex turns the calendar month of the transaction date into the fiscal month
        ' index that is stored on every GL row below.
        TransMonth = FYMthsNoToIndex(Month(TransDate_Dtp.Value))

        SqlSt = "select * from RC_Details where RC_Details.Inv_Trans_ID ='" & Replace(TransID_Txt.Text, "'", "''") & "'"
        With cn
            .ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
            .Open()
        End With
        ' Cursor type 3 with lock type 3 (static, optimistic) makes RecordCount return a real
        ' count, and every check and loop below relies on that count.
        rset.Open(SqlSt, cn, 3, 3)

        ' Any receipt line pointing at this invoice blocks the edit. Only the first receipt's
        ' Trans_ID is named in the message, and CancelDone and FindEntry run before leaving, so
        ' nothing is written.
        If rset.RecordCount > 0 Then

            rset.MoveFirst()

            MsgBox("This Invoice cannot be edited because a receipt is already applied to it!" & vbCrLf & vbCrLf & "This invoice is linked to receipt " & rset.Fields("Trans_ID").Value & ". Please edit this receipt or delete it and try again!")

            rset.Close()
            cn.Close()

            CancelDone()
            FindEntry()

            Exit Sub

        End If

        rset.Close()
        cn.Close()

        ' These IDs decide which amount each GL line receives. With subtotal 100 and tax 8, the
        ' customer line is debited 108, the sales line is credited 100 and the tax line is
        ' credited 8. Lines for any other account only get the new date, description and month.
        customer_id = GetAcc_ID(Customer_Cbx.Text)
        salesacc_id = GetAcc_ID(SalesAcc_Cbx.Text)
        taxacc_id = TaxAccID

        SqlSt = "select * from GL where GL.Trans_ID ='" & Replace(TransID, "'", "''") & "' order by GL.Line_Position"

        With cn
            .ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
            .Open()
        End With

        cmd.ActiveConnection = cn
        ' The transaction is begun on cn, so every recordset update opened on cn below stays
        ' pending until CommitTrans, or is undone by RollbackTrans in Err_.
        cn.BeginTrans()

        rset.Open(SqlSt, cn, 3, 3)

        If rset.RecordCount > 0 Then

            rset.MoveFirst()

            For i = 0 To rset.RecordCount - 1

                rset.Fields("Trans_Date").Value = TransDate_Dtp.Value
                rset.Fields("Description").Value = TransDesc_Txt.Text
                rset.Fields("TransMonth").Value = TransMonth

                ' The branches are tested in order, so if two of the IDs are equal, only the first
                ' matching amount is written to that line.
                If rset.Fields("Acc_ID").Value = customer_id Then
                    rset.Fields("Debit").Value = InvTotal
                ElseIf rset.Fields("Acc_ID").Value = salesacc_id Then
                    rset.Fields("Credit").Value = InvSubtotal
                ElseIf rset.Fields("Acc_ID").Value = taxacc_id Then
                    rset.Fields("Credit").Value = InvTax
                End If

                rset.Update()
                rset.MoveNext()

            Next

        End If

        rset.Close()

        ''''''''''''''''''''''''''''''''''''''''''''
        ''''' Edit SI table
        ''''''''''''''''''''''''''''''''''''''''''''

        SqlSt = "select * from SI where SI.Trans_ID ='" & Replace(TransID, "'", "''") & "'"
        rset.Open(SqlSt, cn, 3, 3)

        ' Only the current SI record is updated. If no SI row matches, this step writes nothing
        ' and the method goes on.
        If rset.RecordCount > 0 Then

            rset.Fields("Trans_Date").Value = TransDate_Dtp.Value
            rset.Fields("Fiscal_Year").Value = FiscalYear
            rset.Fields("Trans_Desc").Value = TransDesc_Txt.Text

            rset.Fields("SI_NO").Value = InvoiceNo_Txt.Text
            rset.Fields("SI_Date").Value = InvoiceDate_Dtp.Value
            rset.Fields("Customer_ID").Value = CustomerID_Txt.Text
            rset.Fields("Salesperson").Value = Salesperson_Txt.Text
            rset.Fields("Job").Value = Job_Txt.Text
            rset.Fields("Payment_Terms").Value = PaymentTerms_Txt.Text
            rset.Fields("Due_Date").Value = DueDate_Dtp.Value

            rset.Fields("Subtotal").Value = InvSubtotal
            rset.Fields("Tax").Value = InvTax
            rset.Fields("Total").Value = InvTotal

            rset.Update()

        End If

        rset.Close()

        'Check SO ID then change its status to invoiced
        If SalesOrder_Txt.Text <> "" Then

            SqlSt = "select * from SO where SO.Trans_ID = '" & Replace(SalesOrder_Txt.Text, "'", "''") & "'"
            rset.Open(SqlSt, cn, 3, 3)

            If rset.RecordCount > 0 Then

                rset.MoveFirst()
                rset.Fields("Status").Value = "Invoiced"
                rset.Update()

            End If

            rset.Close()

        End If

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ''''' Edit Transactions Table
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        SqlSt = "select * from Transactions where Transactions.Trans_ID ='" & Replace(TransID, "'", "''") & "'"
        rset.Open(SqlSt, cn, 3, 3)

        ' Last_Updated is set to Now, so it records the time of this save rather than the
        ' transaction date.
        If rset.RecordCount > 0 Then

            rset.MoveFirst()
            rset.Fields("Trans_Date").Value = TransDate_Dtp.Value
            rset.Fields("Fiscal_Year").Value = FiscalYear
            rset.Fields("Amount").Value = InvTotal
            rset.Fields("Trans_Desc").Value = TransDesc_Txt.Text
            rset.Fields("Last_Updated").Value = Now
            rset.Update()

        End If

        rset.Close()

        '''''''''''''''''''''''''''''''''''''''''''
        '''''Edit invoice details
        '''''''''''''''''''''''''''''''''''''''''''

        SqlSt = "select * from SI_Details where SI_Details.Trans_ID = '" & Replace(TransID_Txt.Text, "'", "''") & "'"
        rset.Open(SqlSt, cn, 3, 3)

        ' The invoice's existing detail lines are deleted one by one. The grid rows are then added
        ' on the same recordset, so the stored lines are replaced as a whole, and each line's
        ' Line_Index is its grid row position.
        If rset.RecordCount > 0 Then

            rset.MoveFirst()

            For i = 0 To rset.RecordCount - 1
                rset.Delete()
                rset.MoveNext()
            Next

        End If

        For i = 0 To DG_Entry.RowCount - 1
            ' A grid row is stored only if quantity, unit price and line total (columns 0, 2 and
            ' 3) are all nonzero. For example, a row with quantity 2 and price 0 is skipped.
            ' Column 1 holds the description.
            If DG_Entry(0, i).Value <> 0 And DG_Entry(2, i).Value <> 0 And DG_Entry(3, i).Value <> 0 Then
                rset.AddNew()
                rset.Fields("Trans_ID").Value = TransID_Txt.Text
                rset.Fields("Fiscal_Year").Value = FiscalYear
                rset.Fields("Item_Desc").Value = DG_Entry.Item(1, i).Value
                If Not DG_Entry(0, i).Value Is DBNull.Value Then
                    rset.Fields("Qty").Value = DG_Entry.Item(0, i).Value
                End If
                If Not DG_Entry(2, i).Value Is DBNull.Value Then
                    rset.Fields("Unit_Price").Value = DG_Entry.Item(2, i).Value
                End If
                If Not DG_Entry(3, i).Value Is DBNull.Value Then
                    rset.Fields("Item_Total").Value = DG_Entry.Item(3, i).Value
                End If
                rset.Fields("Line_Index").Value = i
                rset.Update()
            End If
        Next


        rset.Close()

        ' The commit happens only while the connection that holds the
        ' transaction is still open.
        If cn.State = ADODB.ObjectStateEnum.adStateOpen Then
            cn.CommitTrans()
            cn.Close()
        End If

        ' This runs after cn is committed and closed. An error from here on reaches Err_ while cn
        ' is closed, so the invoice changes already written are not rolled back.
        FromGLtoBalances(FiscalYear, TransID)

        SavedDone()

        MsgBox("Invoice saved successfully!", vbOKOnly, "Invoice")

        ' The status text is shown on the main form, and InfoTimer is enabled to handle the
        ' message from there.
        NewInfo = "Invoice saved!"
        Main_Frm.Status_Lbl.Text = NewInfo
        Main_Frm.InfoTimer.Enabled = True

        Exit Sub

' Rollback happens only while cn is still open, which means only for errors raised between Open
' and CommitTrans. The form disposes itself when DBConnected is False after DBCheckCommunicated.
' Otherwise it shows a generic message.
Err_:
        If cn.State = ADODB.ObjectStateEnum.adStateOpen Then
            cn.RollbackTrans()
            cn.Close()
        End If
        DBCheckCommunicated()
        If DBConnected = False Then
            Me.Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", vbOKOnly, Me.Text)
        End If
    End Sub
    ''' <summary>
    ''' Calls ReleaseComObject repeatedly until the COM reference count reaches zero, and swallows
    ''' any exception. Because o is passed ByVal, setting it to Nothing clears only the local copy.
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
    ''' Copies one cell from the first sheet of the source workbook and pastes only its formats
    ''' across a whole row of the destination's first sheet. The copy goes through the clipboard,
    ''' and failures are skipped silently.
    ''' </summary>
    Public Sub CopyFormat(ByRef rwbkDst As Excel.Workbook, vlngDstRowNum As Integer, ByRef rwbkSrc As Excel.Workbook, vlngSrcRowNum As Integer, vlngSrcColNum As Integer)
        On Error Resume Next

        'copy format from source to destination workbooks
        rwbkSrc.Worksheets(1).Cells(vlngSrcRowNum, vlngSrcColNum).Copy    ' copy format from source workbook
        rwbkDst.Worksheets(1).Rows.Item(vlngDstRowNum).PasteSpecial(Paste:=Excel.Constants.xlFormats, Operation:=Excel.Constants.xlNone, SkipBlanks:=False, Transpose:=False) ' paste to destination workbook

    End Sub
    ''' <summary>
    ''' Kills at most one EXCEL process: the first one whose start time lies between datestart and
    ''' dateEnd, inclusive. Processes whose StartTime cannot be read are skipped by On Error Resume
    ''' Next.
    ''' </summary>
    Private Sub End_Excel_App(ByVal datestart As Date, ByVal dateEnd As Date)
        ' This routine can be used to quit Excel properly – run this to kill "undead pipes"
        On Error Resume Next

        Dim pa() As Process
        Dim p As Process
        'Search for the Excel process
        pa = Process.GetProcessesByName("EXCEL")
        'Look for the Excel process started within the given time range
        For Each p In pa
            ' If the start time falls in the range, then close the application
            If p.StartTime >= datestart And p.StartTime <= dateEnd Then
                p.Kill()
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Removes the invoice after the same receipt check as SaveChanges. The GL, SI, Transactions
    ''' and SI_Details rows are deleted, and a linked sales order is set back to Open, all in one
    ''' transaction.
    ''' </summary>
    Public Sub Delete()
        On Error GoTo Err_

        Dim debit_id, credit_id, taxacc_id As String

        Dim cn As New ADODB.Connection
        Dim cmd As New ADODB.Command
        Dim rset As New ADODB.Recordset
        Dim SqlSt As String

        SqlSt = "select * from RC_Details where RC_Details.Inv_Trans_ID ='" & Replace(TransID_Txt.Text, "'", "''") & "'"
        With cn
            .ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
            .Open()
        End With
        rset.Open(SqlSt, cn, 3, 3)

        If rset.RecordCount > 0 Then

            rset.MoveFirst()

            MsgBox("This Invoice cannot be deleted because a receipt is already applied to it!" & vbCrLf & vbCrLf & "This invoice is linked to receipt " & rset.Fields("Trans_ID").Value & ". Please edit this receipt or delete it and try again!")

            rset.Close()
            cn.Close()

            CancelDone()
            FindEntry()

            Exit Sub

        End If

        rset.Close()
        cn.Close()


        debit_id = GetAcc_ID(Customer_Cbx.Text)
        credit_id = GetAcc_ID(SalesAcc_Cbx.Text)
        taxacc_id = TaxAccID

        With cn
            .ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
            .Open()
        End With
        ' Every cmd.Execute and recordset update below belongs to this transaction, so a failure
        ' in any of them rolls back all the deletions.
        cn.BeginTrans()

        cmd.ActiveConnection = cn


        ''''''''''''''''''''''''''''''''''''''''''''
        '''''Delete from GL
        ''''''''''''''''''''''''''''''''''''''''''''

        cmd.CommandText = "Delete from GL where GL.Trans_Id='" & Replace(TransID_Txt.Text, "'", "''") & "'"
        cmd.Execute()

        ''''''''''''''''''''''
        'Delete from SI
        ''''''''''''''''''''''

        cmd.CommandText = "Delete from SI where SI.Trans_Id='" & Replace(TransID_Txt.Text, "'", "''") & "'"
        cmd.Execute()

        'Check SO ID then change its status to Open
        If SalesOrder_Txt.Text <> "" Then

            SqlSt = "select * from SO where SO.Trans_ID = '" & Replace(SalesOrder_Txt.Text, "'", "''") & "'"
            rset.Open(SqlSt, cn, 3, 3)

            If rset.RecordCount > 0 Then

                rset.MoveFirst()
                rset.Fields("Status").Value = "Open"
                rset.Update()

            End If

            rset.Close()

        End If

        cmd.CommandText = "Delete from Transactions where Transactions.Trans_Id='" & Replace(TransID_Txt.Text, "'", "''") & "'"
        cmd.Execute()


        ''''''''''''''''''''''''''''''''''''''''''''
        '''''Delete from SI_DeTails
        ''''''''''''''''''''''''''''''''''''''''''''

        cmd.CommandText = "Delete from SI_DeTails where SI_DeTails.Trans_Id='" & Replace(TransID_Txt.Text, "'", "''") & "'"
        cmd.Execute()

        ' GetDeletedGL is called before the commit. After the commit, DeletedAcc is walked and
        ' CalcMovBal recomputes the balance for each account it lists.
        GetDeletedGL(FiscalYear, TransID)

        If cn.State = ADODB.ObjectStateEnum.adStateOpen Then
            cn.CommitTrans()
            cn.Close()
        End If

        ' An empty DeletedAcc means no balances are recomputed.
        For i = 0 To DeletedAcc.Count - 1

            CalcMovBal(FiscalYear, DeletedAcc.Item(i))

        Next

        DeleteDone()

        MsgBox("Invoice Deleled successfully!")

        Exit Sub

Err_:
        If cn.State = ADODB.ObjectStateEnum.adStateOpen Then
            cn.RollbackTrans()
            cn.Close()
        End If
        DBCheckCommunicated()
        If DBConnected = False Then
            Me.Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", vbOKOnly, Me.Text)
        End If
    End Sub
    ''' <summary>
    ''' Clears every input and label and empties the grid. The three date pickers go back to today.
    ''' On Error Resume Next lets the remaining lines run if one assignment fails.
    ''' </summary>
    Public Sub Reset()
        On Error Resume Next


        TransID_Txt.Text = ""
        TransNo_Txt.Text = ""
        SalesOrder_Txt.Text = ""
        TransDesc_Txt.Text = ""
        TransDesc_Txt.Text = ""
        InvoiceDate_Dtp.Text = ""
        InvoiceNo_Txt.Text = ""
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
        InvoiceDate_Dtp.Value = Today
        DueDate_Dtp.Value = Today
        Status_Lbl.Text = ""
        DateCreated_Lbl.Text = ""
        CreatedBy_Lbl.Text = ""
        LastUpdated_Lbl.Text = ""

    End Sub
    ''' <summary>
    ''' While the fiscal year box shows "...Setup...", a date change only offers to open the fiscal
    ''' year settings. On Yes, it clicks through the Control_Frm buttons in that order, and then it
    ''' exits whatever the answer.
    ''' </summary>
    Private Sub TransDate_Dtp_ValueChanged(sender As Object, e As EventArgs) Handles TransDate_Dtp.ValueChanged
        Try
            If FiscalYear_Cbx.Text = "...Setup..." Then
                If MsgBox("Fiscal Years settings need to be completed first before posting any entries!" & vbCrLf & vbCrLf & _
                          "The setup will take just few seconds. Would you like to start it now?", vbYesNoCancel, "Journal Entries") = vbYes Then
                    Main_Frm.Control_Btm.PerformClick()
                    Control_Frm.Focus()
                    Control_Frm.Activate()
                    Control_Frm.InitialSetup_Btm.PerformClick()
                    Control_Frm.FiscalYear_Btm.PerformClick()
                    Control_Frm.FYSettings_Btm.PerformClick()
                End If
                Exit Sub
            End If
            ' In edit mode, changing the date disables Save and enables Validate, so the entry has
            ' to be validated again before it can be saved.
            If EditMode Then
                Validate_Btm.Enabled = True
                Save_Btm.Enabled = False
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Save_Btm_Click(sender As Object, e As EventArgs) Handles Save_Btm.Click
        On Error Resume Next

        Me.Cursor = Cursors.WaitCursor

        ' An empty TransID_Txt means the invoice has never been stored, so Save inserts it.
        ' Otherwise SaveChanges updates the existing invoice.
        If TransID_Txt.Text = "" Then
            Save()
        Else
            SaveChanges()
        End If

        Me.Cursor = Cursors.Default

    End Sub
    Private Sub New_Btm_Click(sender As Object, e As EventArgs) Handles New_Btm.Click
        On Error Resume Next
        CreateNew()
    End Sub
    Private Sub Edit_Btm_Click(sender As Object, e As EventArgs) Handles Edit_Btm.Click
        On Error Resume Next

        ' A locked fiscal year for the transaction date blocks editing before the database is
        ' opened.
        If FYLocked(TransDate_Dtp.Value) Then
            MsgBox("This entry cannot be edited because Fiscal Year " & FiscalYear & " is locked!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Me.Text)
            TransDate_Dtp.Focus()
        Else

            Dim SqlSt As String
            Dim cn As New ADODB.Connection
            Dim cmd As New ADODB.Command
            Dim rset As New ADODB.Recordset


            SqlSt = "select * from RC_Details where RC_Details.Inv_Trans_ID ='" & Replace(TransID_Txt.Text, "'", "''") & "'"
            With cn
                .ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
                .Open()
            End With
            rset.Open(SqlSt, cn, 3, 3)

            ' Edit is entered only when no receipt references the invoice. In both cases the
            ' recordset and connection are closed afterwards.
            If rset.RecordCount > 0 Then

                rset.MoveFirst()

                MsgBox("This Invoice cannot be edited because a receipt is already applied to it!" & vbCrLf & vbCrLf & "This invoice is linked to receipt " & rset.Fields("Trans_ID").Value & ". Please edit this receipt or delete it and try again!")


            Else

                Edit()

            End If

            rset.Close()
            cn.Close()

        End If

    End Sub
    Private Sub Delete_Btm_Click(sender As Object, e As EventArgs) Handles Delete_Btm.Click
        On Error Resume Next

        If FYLocked(TransDate_Dtp.Value) Then
            MsgBox("This Transaction cannot be deleted because Fiscal Year " & FiscalYear & " is locked!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Me.Text)
            TransDate_Dtp.Focus()
        Else

            ' Only Yes goes ahead with the deletion. No and Cancel both leave the invoice
            ' unchanged.
            If MsgBox("Are you sure you want to delete this Invoice?", vbYesNoCancel, "Order") = MsgBoxResult.Yes Then
                Delete()
            End If

        End If

    End Sub
    Private Sub Validate_Btm_Click(sender As Object, e As EventArgs) Handles Validate_Btm.Click
        On Error Resume Next
        Validate()
    End Sub
    Private Sub Cancel_Btm_Click(sender As Object, e As EventArgs) Handles Cancel_Btm.Click
        On Error Resume Next

        ' Any answer other than Yes keeps the entry as it is. Yes calls CancelDone.
        If MsgBox("Are you sure you want to cancel this entry?", vbYesNoCancel, Me.Text) <> MsgBoxResult.Yes Then
            Exit Sub
        Else
            CancelDone()
        End If
    End Sub
End Class
