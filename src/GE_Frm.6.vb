' Saves a general-entry transaction from the form, then switches the form to a read-only view.
' Save numbers the transaction and opens one ADO connection with a transaction. It writes one GL
' row for each valid line of the Dr_Entry and Cr_Entry grids, plus a tax row for each Dr line
' while Tax is editable. It then inserts GE and Transactions rows only when none exist for that
' ID, commits, and calls FromGLtoBalances. TransNo, TransID, TransMonth and other form-level state
' are set here before they are used. After a successful save, SavedDone disables editing, restyles
' both grids and calls FindEntry.
Partial Public Class GE_Frm
    Inherits System.Windows.Forms.Form

    Public Sub Save()

        'Error Handling
        On Error GoTo RollbackTrans

        Dim DBTransConnection As New ADODB.Connection
        Dim CommandToFindX As New ADODB.Command
        Dim GlobalX As New ADODB.Recordset

        'Get new Trans No and Trans ID
        TransNo = GetNewTransNo(FiscalYear, TransType)
        ' TransID joins year, type and number with dashes, e.g. fiscal year 7, type "GE" and
        ' number 12 give "7-GE-12"; the same key is written to GL, GE and Transactions.
        TransID = FiscalYear & "-" & TransType & "-" & TransNo
        TransMonth = FYMthsNoToIndex(Month(TransDate_Dtp.Value))
        DBTransConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
        DBTransConnection.Open()

        'Start DB Transaction
        DBTransConnection.BeginTrans()

        Dim sqlX As String
        Dim CrX As Decimal
        Dim DrX As Decimal
        Dim I As Integer
        Dim TaxAmount As Decimal

        'GL
        CommandToFindX.ActiveConnection = DBTransConnection
        TaxAmount = 0
        sqlX = "select * from GL where GL.Trans_ID = ?"
        CommandToFindX.CommandText = sqlX
        ' The Trans_ID parameter is appended once and stays on the command, so the later GE and
        ' Transactions queries reuse it when only CommandText changes.
        CommandToFindX.Parameters.Append(CommandToFindX.CreateParameter("Trans_ID", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, TransID))
        ' Filtering GL on the new ID gives an updatable recordset used only for AddNew; the static
        ' cursor also makes RecordCount usable in the later existence checks.
        GlobalX.Open(CommandToFindX, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        ' While the grid still allows adding rows, RowCount includes its empty new row; the
        ' validity test below skips it.
        For I = 0 To Dr_Entry.RowCount() - 1
            CrX = 0
            DrX = 0

            ' A row is saved only when columns 0 and 2 are non-empty and columns 1 and 3 are
            ' non-zero; skipped rows keep their index, so Line_Position can have gaps.
            If Dr_Entry.Item(0, I).Value <> "" And Dr_Entry.Item(1, I).Value <> 0 And Dr_Entry.Item(2, I).Value <> "" And Dr_Entry.Item(3, I).Value <> 0 Then
                ' Save 
                GlobalX.AddNew()
                GlobalX.Fields("Acc_ID").Value = Me.Dr_Entry.Rows(I).Cells(1).Value

                GlobalX.Fields("Trans_Type").Value = TransType
                GlobalX.Fields("Trans_ID").Value = TransID
                GlobalX.Fields("Description").Value = TransDesc_Txt.Text
                GlobalX.Fields("Trans_Date").Value = TransDate_Dtp.Value
                GlobalX.Fields("Fiscal_Year").Value = FiscalYear
                GlobalX.Fields("TransMonth").Value = TransMonth

                ' Column 2 picks the side: "Dr" puts the column 3 amount in Debit, any other text
                ' puts it in Credit, and the other field stays 0 from the reset at the top of the
                ' loop.
                If Dr_Entry.Item(2, I).Value = "Dr" Then
                    DrX = Dr_Entry.Item(3, I).Value
                Else
                    CrX = Dr_Entry.Item(3, I).Value
                End If
                GlobalX.Fields("Debit").Value = DrX
                GlobalX.Fields("Credit").Value = CrX

                GlobalX.Fields("Line_Desc").Value = Dr_Entry.Item(4, I).Value
                ' Line_Position is the grid row index; the Dr and Cr grids both start at 0, so
                ' positions repeat across the two grids.
                GlobalX.Fields("Line_Position").Value = I

                ' 2 lines needed when taxable is checked
                ' 1st line: Regular Acc
                GlobalX.Fields("Tax_Position").Value = 0
                GlobalX.Fields("DrCr").Value = Dr_Entry.Item(2, I).Value

                GlobalX.Update()

                'save to GL
                If Not Tax.ReadOnly Then
                    CrX = 0
                    DrX = 0
                    ' Column 5 counts only when numeric; otherwise the tax row is still written,
                    ' with Debit 0.
                    If IsNumeric(Dr_Entry.Item(5, I).Value) Then TaxAmount = TaxAmount + Dr_Entry.Item(5, I).Value

                    If IsNumeric(Dr_Entry.Item(5, I).Value) Then DrX = Dr_Entry.Item(5, I).Value

                    GlobalX.AddNew()

                    GlobalX.Fields("Acc_ID").Value = TaxAccID

                    GlobalX.Fields("Trans_Type").Value = TransType
                    GlobalX.Fields("Trans_ID").Value = TransID
                    GlobalX.Fields("Description").Value = TransDesc_Txt.Text
                    GlobalX.Fields("Trans_Date").Value = TransDate_Dtp.Value
                    GlobalX.Fields("Fiscal_Year").Value = FiscalYear
                    GlobalX.Fields("TransMonth").Value = TransMonth

                    GlobalX.Fields("Debit").Value = DrX
                    GlobalX.Fields("Credit").Value = CrX
                    GlobalX.Fields("Line_Desc").Value = "Sales Tax Paid: " & Dr_Entry.Item(0, I).Value
                    GlobalX.Fields("Line_Position").Value = I

                    '  2nd line: Tax
                    GlobalX.Fields("Tax_Position").Value = 1
                    ' The tax row copies the main line's DrCr text, although its amount is always
                    ' placed in Debit.
                    GlobalX.Fields("DrCr").Value = Dr_Entry.Item(2, I).Value

                    GlobalX.Update()
                End If

            End If
        Next

        For I = 0 To Cr_Entry.RowCount() - 1
            CrX = 0
            DrX = 0

            ' Same validity test as the Dr grid; Cr rows get no tax row and no Tax_Position value.
            If Cr_Entry.Item(0, I).Value <> "" And Cr_Entry.Item(1, I).Value <> 0 And Cr_Entry.Item(2, I).Value <> "" And Cr_Entry.Item(3, I).Value <> 0 Then
                ' Save 
                GlobalX.AddNew()
                GlobalX.Fields("Acc_ID").Value = Me.Cr_Entry.Rows(I).Cells(1).Value

                GlobalX.Fields("Trans_Type").Value = TransType
                GlobalX.Fields("Trans_ID").Value = TransID
                GlobalX.Fields("Description").Value = TransDesc_Txt.Text
                GlobalX.Fields("Trans_Date").Value = TransDate_Dtp.Value
                GlobalX.Fields("Fiscal_Year").Value = FiscalYear
                GlobalX.Fields("TransMonth").Value = TransMonth

                ' Mirror of the Dr grid: "Cr" sends column 3 to Credit, and anything else sends it
                ' to Debit.
                If Cr_Entry.Item(2, I).Value = "Cr" Then
                    CrX = Cr_Entry.Item(3, I).Value
                Else
                    DrX = Cr_Entry.Item(3, I).Value
                End If
                GlobalX.Fields("Debit").Value = DrX
                GlobalX.Fields("Credit").Value = CrX

                GlobalX.Fields("Line_Desc").Value = Cr_Entry.Item(4, I).Value
                GlobalX.Fields("Line_Position").Value = I

                GlobalX.Fields("DrCr").Value = Cr_Entry.Item(2, I).Value

                GlobalX.Update()

            End If
        Next

        GlobalX.Close()
        sqlX = "select * from GE where GE.Trans_ID = ?"
        CommandToFindX.CommandText = sqlX
        GlobalX.Open(CommandToFindX, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        ' The GE row is added only when none has this TransID; an existing row is left unchanged.
        If GlobalX.RecordCount = 0 Then
            GlobalX.AddNew()

            GlobalX.Fields("Trans_ID").Value = TransID
            GlobalX.Fields("Trans_No").Value = TransNo
            GlobalX.Fields("Trans_Date").Value = TransDate_Dtp.Value
            GlobalX.Fields("Fiscal_Year").Value = FiscalYear
            ' GE stores the combo box text as Trans_Type, while GL and Transactions store
            ' TransType.
            GlobalX.Fields("Trans_Type").Value = TransactionType_Cbx.Text
            GlobalX.Fields("Trans_Desc").Value = TransDesc_Txt.Text

            GlobalX.Fields("Invoice_No").Value = InvoiceNo_Txt.Text
            GlobalX.Fields("InvoiceDue_Date").Value = InvoiceDueDate_Dtp.Value
            GlobalX.Fields("Check_No").Value = CheckNo_Txt.Text
            GlobalX.Fields("CheckDue_Date").Value = PaymentDueDate_Dtp.Value
            GlobalX.Update()

        End If

        GlobalX.Close()
        sqlX = "select * from Transactions where Transactions.Trans_ID = ?"
        CommandToFindX.CommandText = sqlX
        GlobalX.Open(CommandToFindX, , ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        ' Same insert-if-absent rule for the Transactions record, which carries the creator,
        ' creation time, Amount and Origin from form state.
        If GlobalX.RecordCount = 0 Then
            GlobalX.AddNew()

            GlobalX.Fields("Trans_ID").Value = TransID
            GlobalX.Fields("Trans_No").Value = TransNo
            GlobalX.Fields("Fiscal_Year").Value = FiscalYear
            GlobalX.Fields("Type").Value = TransType
            GlobalX.Fields("Date_Created").Value = Now()
            GlobalX.Fields("Created_By").Value = Username
            GlobalX.Fields("Trans_Date").Value = TransDate_Dtp.Value
            GlobalX.Fields("Amount").Value = TransAmount
            GlobalX.Fields("Trans_Desc").Value = TransDesc_Txt.Text
            GlobalX.Fields("Origin").Value = Origin
            GlobalX.Update()

        End If

        GlobalX.Close()

        ' Commit and close happen before FromGLtoBalances, so balance updating runs outside the
        ' transaction; an error there reaches RollbackTrans with the connection already closed,
        ' and the saved rows remain.
        If DBTransConnection.State = ADODB.ObjectStateEnum.adStateOpen Then
            DBTransConnection.CommitTrans()
            DBTransConnection.Close()
        End If

        FromGLtoBalances(FiscalYear, TransID)

        ' TransNo_Txt receives the new number before SavedDone runs, since SavedDone ends by
        ' calling FindEntry.
        TransNo_Txt.Text = TransNo
        FiscalYear_Cbx.Text = FiscalYear

        SavedDone()

        MsgBox("Transaction saved successfully!", , Me.Text)
        NewInfo = "Transaction saved successfully!"

        TransID_Txt.Text = TransID

        ' The message is shown on Main_Frm's status label and InfoTimer is enabled; InfoAll keeps
        ' a copy of the text.
        Main_Frm.Status_Lbl.Text = NewInfo
        Main_Frm.InfoTimer.Enabled = True
        InfoAll = Main_Frm.Status_Lbl.Text
        Exit Sub

RollbackTrans:

        ' Only an open connection is rolled back and closed; if opening failed, there is nothing
        ' to undo.
        If DBTransConnection.State = ADODB.ObjectStateEnum.adStateOpen Then
            DBTransConnection.RollbackTrans()
            DBTransConnection.Close()
        End If

        ' DBCheckCommunicated sets DBConnected; if the database is unreachable, the form is
        ' disposed instead of showing the retry message.
        DBCheckCommunicated()
        If DBConnected = False Then
            MyBase.Dispose()
            System.GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", , Me.Text)
        End If

    End Sub
    ''' <summary>
    ''' Moves the form from edit mode to view mode. It clears EditMode, makes the header fields and
    ''' both grids read-only, disables the edit buttons and grid panels, and re-enables transaction
    ''' number entry, navigation and search.
    ''' </summary>
    Public Sub SavedDone()

        ' Resume Next lets each styling line fail on its own without stopping the rest, e.g. a
        ' panel control that lacks FlatAppearance in the loops below.
        On Error Resume Next

        Focus_Txt.Focus()

        EditMode = False

        TransDesc_Txt.BackColor = Color.WhiteSmoke
        TransNo_Txt.BackColor = Color.White
        TransDate_Lbl.BackColor = Color.Transparent
        TransDesc_Lbl.BackColor = Color.Transparent
        TransDate_Dtp.BackColor = Color.WhiteSmoke
        TransDate_Lbl.BackColor = Color.Transparent
        InvoiceNo_Lbl.BackColor = Color.Transparent

        FiscalYear_Cbx.BackColor = Color.White

        CheckNo_Txt.BackColor = Color.WhiteSmoke
        InvoiceDueDate_Lbl.BackColor = Color.Transparent
        PaymentDueDate_Lbl.BackColor = Color.Transparent

        CheckNo_Txt.ReadOnly = True
        CheckNo_Txt.BackColor = Color.WhiteSmoke
        InvoiceNo_Txt.ReadOnly = True
        InvoiceNo_Txt.BackColor = Color.WhiteSmoke
        PaymentDueDate_Dtp.Enabled = False
        TransNo_Txt.ReadOnly = False
        TransNavigation_Pnl.Enabled = True
        FindTrans_Btm.Enabled = True
        TransDate_Dtp.Enabled = False
        TransactionType_Cbx.Enabled = False
        TransDesc_Txt.ReadOnly = True
        FiscalYear_Cbx.Enabled = True
        InvoiceNo_Txt.ReadOnly = True
        InvoiceDueDate_Dtp.Enabled = False
        CheckNo_Txt.ReadOnly = True
        PaymentDueDate_Dtp.Enabled = False

        Cancel_Btm.Enabled = False
        New_Btm.Enabled = True
        Save_Btm.Enabled = False
        Validate_Btm.Enabled = False

        DeleteDrRow_Btm.Enabled = False
        ClearDrGrid_Btm.Enabled = False
        SelectDrAcc_Btm.Enabled = False
        PLugDrDiff_Btm.Enabled = False

        UploadFile_Btm.Enabled = False
        Upload_Btm.Enabled = False
        CreditCard_Btm.Enabled = False

        GridCtr_Pnl.BackColor = System.Drawing.Color.WhiteSmoke
        ' ctl is typed Object, so FlatAppearance is resolved at run time for each control in the
        ' panel.
        For Each ctl As Object In GridCtr_Pnl.Controls
            ctl.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Next
        GridCtr2_Pnl.BackColor = System.Drawing.Color.WhiteSmoke
        For Each ctl As Object In GridCtr2_Pnl.Controls
            ctl.FlatAppearance.BorderColor = System.Drawing.Color.Silver
        Next

        Save_Btm.Enabled = False

        Dim fontr As Font
        fontr = New System.Drawing.Font("Level0f", 8.25F, FontStyle.Regular)

        Dim column2 As DataGridViewColumn

        Dr_Entry.ReadOnly = True
        Dr_Entry.ClearSelection()
        ' Turning off AllowUserToAddRows removes the blank new row, so RowCount in the loops below
        ' counts only real rows.
        Dr_Entry.AllowUserToAddRows = False
        Dr_Entry.BackgroundColor = Color.WhiteSmoke
        Dr_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.WhiteSmoke
        Dr_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke
        Dr_Entry.GridColor = Color.Silver

        For Each column2 In Dr_Entry.Columns
            column2.HeaderCell.Style.BackColor = Color.WhiteSmoke
            column2.HeaderCell.Style.ForeColor = Color.Black
            ' One Font instance is shared by the header cells of both grids.
            column2.HeaderCell.Style.Font = fontr
        Next

        Dim CtrCol As Integer
        Dim CtrRow As Integer
        ' Per-cell styles override the grid's default style, so each existing cell is repainted
        ' one by one as well.
        For CtrCol = 0 To Dr_Entry.ColumnCount - 1
            For CtrRow = 0 To Dr_Entry.RowCount - 1
                Dr_Entry.Item(CtrCol, CtrRow).Style.BackColor = Color.WhiteSmoke
            Next
        Next

        Cr_Entry.ReadOnly = True
        Cr_Entry.ClearSelection()
        Cr_Entry.AllowUserToAddRows = False
        Cr_Entry.BackgroundColor = Color.WhiteSmoke
        Cr_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.WhiteSmoke
        Cr_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke
        Cr_Entry.GridColor = Color.Silver

        For Each column2 In Cr_Entry.Columns
            column2.HeaderCell.Style.BackColor = Color.WhiteSmoke
            column2.HeaderCell.Style.ForeColor = Color.Black
            column2.HeaderCell.Style.Font = fontr
        Next

        Dim CtrCol2 As Integer
        Dim CtrRow2 As Integer
        For CtrCol2 = 0 To Cr_Entry.ColumnCount - 1
            For CtrRow2 = 0 To Cr_Entry.RowCount - 1
                Cr_Entry.Item(CtrCol2, CtrRow2).Style.BackColor = Color.WhiteSmoke
            Next
        Next

        ' Selection is cleared again only when a current cell exists.
        If Cr_Entry.CurrentCell IsNot Nothing Then
            Cr_Entry.ClearSelection()
        End If

        GridCtr_Pnl.Enabled = False
        GridCtr_Pnl.BackColor = System.Drawing.Color.WhiteSmoke

        GridCtr2_Pnl.Enabled = False
        GridCtr2_Pnl.BackColor = System.Drawing.Color.WhiteSmoke

        TransNo_Txt.Enabled = True
        TransNo_Txt.ReadOnly = False

        TransNo_Txt.BackColor = Color.White
        FindTrans_Btm.Enabled = True

        TransNo_Txt.Focus()

        ' FindEntry runs last, after TransNo_Txt holds the saved number and has focus.
        FindEntry()

    End Sub

End Class
