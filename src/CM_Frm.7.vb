' Handles a credit memo on a Windows form backed by a password-protected Jet database through ADO,
' and includes two Excel helpers and one COM release helper. Edit unlocks the form and sets
' EditMode. The Save button then sends a memo that has no transaction ID to Save and any other
' memo to SaveChanges. SaveChanges and Delete each open their own connection and work on the GL,
' Transactions, CM and CM_Details tables inside one transaction. After commit they recompute
' account balances outside that transaction. Shared form state such as TransID, FiscalYear,
' MemoSubtotal, MemoTax and MemoTotal supplies the values that get written.
Imports Microsoft.Office
Imports Microsoft.Office.Interop
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Runtime.InteropServices

Partial Public Class CM_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Switches the form into editing. It unlocks the header fields and the grid, disables
    ''' navigation, New, Delete and both exports so only Save and Cancel stay usable, and repaints
    ''' the editable areas white.
    ''' </summary>
    Public Sub Edit()

        ' Any failing statement is skipped and the rest of the setup still runs, so a partial
        ' failure can leave some controls unchanged.
        On Error Resume Next

        ' TransDate_Dtp_ValueChanged reads this flag to force revalidation when the date changes
        ' during editing.
        EditMode = True

        ' Keeps the displayed amounts as they stood before editing. They are kept as label and
        ' text strings, not numbers.
        BeforeEditMemoSubtotal = Subtotal_Lbl.Text
        BeforeEditMemoTax = Tax_Txt.Text
        BeforeEditMemoTotal = Total_Lbl.Text

        TransDate_Dtp.Enabled = True
        MemoDate_Dtp.Enabled = True
        MemoNo_Txt.ReadOnly = False
        MemoNo_Txt.BackColor = Color.White
        CustomerID_Txt.ReadOnly = False
        CustomerID_Txt.BackColor = Color.White
        Job_Txt.ReadOnly = False
        Job_Txt.BackColor = Color.White
        TransNo_Txt.ReadOnly = True
        FiscalYear_Cbx.Enabled = False
        TransNavigation_Pnl.Enabled = False
        MemoNo_Txt.ReadOnly = False
        CustomerID_Txt.ReadOnly = False
        FindTrans_Btm.Enabled = False
        TransDesc_Txt.ReadOnly = False
        TransDesc_Txt.Focus()
        New_Btm.Enabled = False
        Main_Frm.New_Tsm.Enabled = False
        Save_Btm.Enabled = True
        Cancel_Btm.Enabled = True
        Edit_Btm.Enabled = False
        Delete_Btm.Enabled = False
        ExportToExcel_Btm.Enabled = False
        ExportToPdf_Btm.Enabled = False
        TransDesc_Txt.BackColor = Color.White
        MemoDate_Dtp.Enabled = True
        MemoNo_Txt.BackColor = Color.White
        CustomerID_Txt.BackColor = Color.White
        TaxOverride_Chx.Enabled = True
        ' The tax box is editable only while the override is checked. Otherwise it stays read-only
        ' and grey.
        If TaxOverride_Chx.Checked = True Then Tax_Txt.BackColor = Color.White : Tax_Txt.ReadOnly = False Else Tax_Txt.BackColor = Color.WhiteSmoke : Tax_Txt.ReadOnly = True
        Job_Txt.ReadOnly = False
        Job_Txt.ReadOnly = False
        Job_Txt.BackColor = Color.White
        Job_Lbl.BackColor = Color.CadetBlue
        Job_Lbl.ForeColor = Color.White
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
        ' With adding allowed, the grid shows an extra new-row placeholder, which RowCount also
        ' counts.
        DG_Entry.AllowUserToAddRows = True
        DG_Entry.ReadOnly = False
        DG_Entry.GridColor = Color.LightSteelBlue
        DG_Entry.BackgroundColor = Color.White
        DG_Entry.DefaultCellStyle.BackColor = Color.White
        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.White
        ' Per-cell styles take precedence over DefaultCellStyle, so each existing cell is painted
        ' white explicitly.
        For i = 0 To DG_Entry.RowCount - 1
            For w = 0 To DG_Entry.Columns.Count - 1
                DG_Entry.Item(w, i).Style.BackColor = Color.White
            Next
        Next

        ' A single font object is shared by all five column headers.
        Dim isf As New Font("Level0f", 8.25, FontStyle.Regular)
        Item.HeaderCell.Style.Font = isf
        UnitPrice.HeaderCell.Style.Font = isf
        Qty.HeaderCell.Style.Font = isf
        Total.HeaderCell.Style.Font = isf
        Desc.HeaderCell.Style.Font = isf

        ' Leaves no cell highlighted when editing starts. It only runs when the grid has a current
        ' cell.
        If Not DG_Entry.CurrentCell Is Nothing Then
            DG_Entry.ClearSelection()
        End If

        ' Final focus goes to the transaction date, replacing the earlier focus on the
        ' description.
        TransDate_Dtp.Focus()

    End Sub

    ''' <summary>
    ''' Writes an edited memo back to the database. It updates its GL lines, the transaction header
    ''' and the CM header, and replaces all CM_Details rows with the grid contents. It then commits,
    ''' recomputes balances and reports success.
    ''' </summary>
    Public Sub SaveChanges()

        On Error GoTo Err_
        Dim EntryQRY As String, Acc_ID As String, CustomerID As String, SalesID As String, TaxID As String
        Dim Adocon As New ADODB.Connection
        Dim adoCom As New ADODB.Command
        Dim adors As New ADODB.Recordset

        ' Resolves account IDs from the combo box texts. These IDs decide which GL line receives
        ' which amount further down.
        CustomerID = GetAcc_ID(Customer_Cbx.Text)
        SalesID = GetAcc_ID(SalesAcc_Cbx.Text)
        TaxID = TaxAccID
        ' Turns the calendar month of the transaction date into a fiscal-year month index, which
        ' is stored on every GL line.
        TransMonth = FYMthsNoToIndex(Month(TransDate_Dtp.Value))

        EntryQRY = "select * from GL where GL.Trans_ID = ? order by GL.Line_Position"

        With Adocon
            .ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
            .Open()
            adoCom.ActiveConnection = Adocon
            ' The transaction starts before any write, so the four table updates commit or roll
            ' back together.
            .BeginTrans()
        End With

        'Updating General Ledger
        adoCom.CommandText = EntryQRY
        ' This one parameter is appended once and reused by every later query. A Nothing TransID
        ' is sent as an empty string.
        adoCom.Parameters.Append(adoCom.CreateParameter("Trans_ID", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, If(TransID, "")))
        ' The static cursor makes RecordCount known up front, so the loop visits exactly that many
        ' rows. Optimistic locking lets each row be updated in turn.
        adors.Open(adoCom, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        If adors.RecordCount > 0 Then
            adors.MoveFirst()
            For x = 0 To adors.RecordCount - 1
                adors.Fields("Trans_Date").Value = TransDate_Dtp.Value
                adors.Fields("Description").Value = TransDesc_Txt.Text
                adors.Fields("TransMonth").Value = TransMonth

                ' For example, with MemoSubtotal 100, MemoTax 8 and MemoTotal 108, the customer
                ' line gets Credit 108, the sales line Debit 100 and the tax line Debit 8. Lines
                ' for any other account keep their amounts but still get the new date, description
                ' and month.
                If adors.Fields("Acc_ID").Value = CustomerID Then
                    adors.Fields("Credit").Value = MemoTotal
                ElseIf adors.Fields("Acc_ID").Value = SalesID Then
                    adors.Fields("Debit").Value = MemoSubtotal
                ElseIf adors.Fields("Acc_ID").Value = TaxID Then
                    adors.Fields("Debit").Value = MemoTax
                End If
                adors.Update()

                adors.MoveNext()
            Next
        End If
        adors.Close()

        'Updating Transactions
        EntryQRY = "select * from Transactions where Transactions.Trans_ID = ?"
        adoCom.CommandText = EntryQRY
        adors.Open(adoCom, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        ' Only the first matching transaction record is changed.
        If adors.RecordCount > 0 Then
            adors.MoveFirst()
            adors.Fields("Trans_Date").Value = TransDate_Dtp.Value
            adors.Fields("Fiscal_Year").Value = FiscalYear
            adors.Fields("Amount").Value = MemoTotal
            adors.Fields("Trans_Desc").Value = TransDesc_Txt.Text
            adors.Fields("Last_Updated").Value = Now
            adors.Update()
        End If
        adors.Close()

        'Updating Credit Memo Details
        EntryQRY = "select * from CM where CM.Trans_ID = ?"
        adoCom.CommandText = EntryQRY
        adors.Open(adoCom, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        ' A freshly opened recordset is already on its first record, so no MoveFirst is needed
        ' here.
        If adors.RecordCount > 0 Then
            adors.Fields("Trans_Date").Value = TransDate_Dtp.Value
            adors.Fields("Fiscal_Year").Value = FiscalYear
            adors.Fields("Trans_Desc").Value = TransDesc_Txt.Text
            adors.Fields("CM_NO").Value = MemoNo_Txt.Text
            adors.Fields("CM_Date").Value = MemoDate_Dtp.Value
            adors.Fields("Customer_ID").Value = CustomerID_Txt.Text
            adors.Fields("Job").Value = Job_Txt.Text
            adors.Fields("Subtotal").Value = MemoSubtotal
            adors.Fields("Tax").Value = MemoTax
            adors.Fields("Total").Value = MemoTotal
            adors.Update()
        End If
        adors.Close()

        'Updating Credit Memo Subform and adding new entries if any
        EntryQRY = "select * from CM_Details where CM_Details.Trans_ID = ?"
        adoCom.CommandText = EntryQRY
        ' Only this query takes its key from the text box instead of TransID.
        adoCom.Parameters(0).Value = TransID_Txt.Text
        adors.Open(adoCom, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        If adors.RecordCount > 0 Then
            adors.MoveFirst()
            ' Every stored detail row is deleted and the grid rows are re-added. Details are
            ' therefore replaced wholesale rather than matched.
            For i = 0 To adors.RecordCount - 1
                adors.Delete()
                adors.MoveNext()
            Next
        End If

        ' A row is stored only when quantity, unit price and total are all nonzero; the
        ' description is not tested. Line_Index is the grid row number, so skipping row 1 of three
        ' stores indices 0 and 2.
        For i = 0 To DG_Entry.RowCount - 1
            If DG_Entry.Item(0, i).Value <> 0 And DG_Entry.Item(2, i).Value <> 0 And DG_Entry.Item(3, i).Value <> 0 Then
                adors.AddNew()
                adors.Fields("Trans_ID").Value = TransID_Txt.Text
                adors.Fields("Fiscal_Year").Value = FiscalYear
                adors.Fields("Item_Desc").Value = DG_Entry.Item(1, i).Value
                If DG_Entry.Item(0, i).Value IsNot DBNull.Value Then adors.Fields("Qty").Value = DG_Entry.Item(0, i).Value
                If DG_Entry.Item(2, i).Value IsNot DBNull.Value Then adors.Fields("Unit_Price").Value = DG_Entry.Item(2, i).Value
                If DG_Entry.Item(3, i).Value IsNot DBNull.Value Then adors.Fields("Item_Total").Value = DG_Entry.Item(3, i).Value
                adors.Fields("Line_Index").Value = i
                adors.Update()
            End If
        Next
        adors.Close()

        ' The commit happens only while the connection is still open, and the connection closes
        ' right after it.
        If Adocon.State = ADODB.ObjectStateEnum.adStateOpen Then Adocon.CommitTrans() : Adocon.Close()

        ' Balances are rebuilt after the commit, so they read the committed GL lines.
        FromGLtoBalances(FiscalYear, TransID)
        SavedDone()

        MsgBox("Credit Memo saved successfully!", vbOKOnly, "Credit Memo")

        NewInfo = "Credit Memo saved!"
        Main_Frm.Status_Lbl.Text = NewInfo
        Main_Frm.InfoTimer.Enabled = True

        Exit Sub
' Any runtime error after the On Error GoTo lands here, including errors from the balance update,
' the save notifier and the messages.
Err_:
        ' The rollback undoes every table touched so far.
        If Adocon.State = ADODB.ObjectStateEnum.adStateOpen Then Adocon.RollbackTrans() : Adocon.Close()
        ' DBCheckCommunicated sets DBConnected. If the database is unreachable the form is
        ' disposed; otherwise a generic message is shown.
        DBCheckCommunicated()
        If DBConnected = False Then
            Me.Dispose() : GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", vbOKOnly, Me.Text)
        End If

    End Sub

    ''' <summary>
    ''' Calls ReleaseComObject repeatedly until the reference count reaches zero, and swallows any
    ''' exception. Because o is ByVal, setting it to Nothing clears only the local copy, so the
    ''' caller must drop its own reference.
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
    ''' Copies the format of one source cell onto the whole destination row, both on the first
    ''' worksheet, through the clipboard. Errors are ignored.
    ''' </summary>
    Public Sub CopyFormat(ByRef rwbkDst As Excel.Workbook, ByVal vlngDstRowNum As Integer, ByRef rwbkSrc As Excel.Workbook, ByVal vlngSrcRowNum As Integer, ByVal vlngSrcColNum As Integer)

        On Error Resume Next
        rwbkSrc.Worksheets(1).Cells(vlngSrcRowNum, vlngSrcColNum).Copy()
        rwbkDst.Worksheets(1).Rows.Item(vlngDstRowNum).PasteSpecial(Paste:=Excel.XlPasteType.xlPasteFormats, Operation:=Excel.XlPasteSpecialOperation.xlPasteSpecialOperationNone, SkipBlanks:=False, Transpose:=False)

    End Sub

    ''' <summary>
    ''' Kills the first Excel process whose start time lies within the given range, bounds included.
    ''' At most one process is ended even when several match.
    ''' </summary>
    Private Sub End_Excel_App(ByVal datestart As System.DateTime, ByVal dateEnd As System.DateTime)

        On Error Resume Next
        Dim XL_prc As Process() = System.Diagnostics.Process.GetProcessesByName("EXCEL")
        For Each prc As Process In XL_prc
            If prc.StartTime >= datestart And prc.StartTime <= dateEnd Then
                prc.Kill()
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Removes the memo from all four tables in one transaction. The single parameter holding
    ''' TransID_Txt.Text is reused by each delete statement.
    ''' </summary>
    Public Sub Delete()

        On Error GoTo Err_
        Dim DeleteQRY As String, Acc_ID As String, CustomerID As String, SalesID As String, TaxID As String
        Dim Adocon As New ADODB.Connection
        Dim adoCom As New ADODB.Command
        Dim adors As New ADODB.Recordset

        CustomerID = GetAcc_ID(Customer_Cbx.Text)
        SalesID = GetAcc_ID(SalesAcc_Cbx.Text)
        TaxID = TaxAccID

        With Adocon
            .ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
            .Open()
            .BeginTrans()
            adoCom.ActiveConnection = Adocon
        End With

        'Deleting Credit Memo from General Ledger
        adoCom.CommandText = "Delete from GL where GL.Trans_Id=?"
        adoCom.Parameters.Append(adoCom.CreateParameter("Trans_Id", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, TransID_Txt.Text))
        adoCom.Execute()

        'Deleting Credit Memo From Transactions
        adoCom.CommandText = "Delete from Transactions where Transactions.Trans_Id=?"
        adoCom.Execute()

        'Deleting Credit Memo From the Credit Memo Subform
        adoCom.CommandText = "Delete from CM where CM.Trans_Id=?"
        adoCom.Execute()

        'Deleting Credit Memo From the Credit Memo Item Subform
        adoCom.CommandText = "Delete from CM_DeTails where CM_DeTails.Trans_Id=?"
        adoCom.Execute()

        ' This call runs before the commit. DeletedAcc is read only after the commit, by the loop
        ' below.
        GetDeletedGL(FiscalYear, TransID)
        If Adocon.State = ADODB.ObjectStateEnum.adStateOpen Then Adocon.CommitTrans() : Adocon.Close()

        'update balances for affected acc
        For i = 0 To DeletedAcc.Count - 1
            Call CalcMovBal(FiscalYear, DeletedAcc.Item(i))
        Next

        DeleteDone()
        MsgBox("Credit Memo Deleled successfully!")

        Exit Sub
Err_:
        If Adocon.State = ADODB.ObjectStateEnum.adStateOpen Then Adocon.RollbackTrans() : Adocon.Close()
        DBCheckCommunicated()
        If DBConnected = False Then
            Me.Dispose() : GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", vbOKOnly, Me.Text)
        End If

    End Sub

    ''' <summary>
    ''' Clears every field, empties the grid and resets both dates to today. Errors are ignored, so
    ''' blanking a date control cannot stop the reset.
    ''' </summary>
    Public Sub Reset()

        On Error Resume Next
        TransID_Txt.Text = ""
        TransNo_Txt.Text = ""
        TransDesc_Txt.Text = ""
        MemoDate_Dtp.Text = ""
        MemoNo_Txt.Text = ""
        CustomerID_Txt.Text = ""
        Customer_Cbx.Text = ""
        SalesAcc_Cbx.SelectedItem = Nothing
        Job_Txt.Text = ""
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
        MemoDate_Dtp.Value = Today
        Status_Lbl.Text = ""
        DateCreated_Lbl.Text = ""
        CreatedBy_Lbl.Text = ""
        LastUpdated_Lbl.Text = ""

    End Sub

    ''' <summary>
    ''' Before fiscal years are configured, a date change only offers to start the setup and then
    ''' exits. During editing, changing the date disables Save and re-enables Validate.
    ''' </summary>
    Private Sub TransDate_Dtp_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransDate_Dtp.ValueChanged
        Try
            If FiscalYear_Cbx.Text = "...Setup..." Then
                If MsgBox("Fiscal Years settings need to be completed first before posting any entries!" & vbCrLf & vbCrLf & _
                             "The setup will take just few seconds. Would you like to start it now?", vbYesNoCancel, "Journal Entries") = vbYes Then
                    ' The clicks run in this order: open the control form, start the initial
                    ' setup, open the fiscal year section, then open its settings.
                    Main_Frm.Control_Btm.PerformClick()
                    Control_Frm.Focus()
                    Control_Frm.Activate()
                    Control_Frm.InitialSetup_Btm.PerformClick()
                    Control_Frm.FiscalYear_Btm.PerformClick()
                    Control_Frm.FYSettings_Btm.PerformClick()
                End If
                Exit Sub
            End If
            If EditMode = True Then
                Validate_Btm.Enabled = True
                Save_Btm.Enabled = False
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub Save_Btm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Save_Btm.Click
        On Error Resume Next
        ' An empty transaction ID means the memo has never been stored, so Save creates it.
        ' Otherwise SaveChanges updates it.
        If TransID_Txt.Text = "" Then Save() Else SaveChanges()
    End Sub

    Private Sub New_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles New_Btm.Click
        On Error Resume Next
        ' Errors from CreateNew are ignored.
        CreateNew()
    End Sub

End Class
