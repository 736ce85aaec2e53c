' Saves edits to an existing general-entry transaction and returns the form to read-only browsing
' after a delete or a cancel. SaveChanges writes the edited header, the grid amounts and the
' invoice and check details back to the Transactions, GL and GE tables inside one ADO transaction.
' It then calls FromGLtoBalances and SavedDone and posts a status message on Main_Frm. DeleteDone
' and CancelDone both disable the editing controls and blank the Dr_Entry and Cr_Entry grids, and
' CancelDone can reload the shown transaction through FindEntry. The focus handlers highlight the
' date and description labels, and while EditMode is on they disable Save and enable Validate, so
' an edited field must be validated before it can be saved.
Imports ADODB
Imports System.Security
Partial Public Class GE_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only updates rows that already exist for TransID and never inserts any. If a query finds no
    ''' rows, that table is skipped with no message. Each GL row finds its grid row through its
    ''' stored Line_Position, so the grids must still be laid out as when they were loaded.
    ''' </summary>
    Public Sub SaveChanges()
        ' Any runtime error jumps to DBError, which rolls back everything written since
        ' BeginTrans, so the three tables change together or not at all.
        On Error GoTo DBError
        Dim newcon As New ADODB.Connection, newcmd As New ADODB.Command, rs As New ADODB.Recordset
        Dim SQLcmd As String
        Dim TotalTax As Decimal

        ' The calendar month of the picked date is the key, and FYMthsNoToIndex supplies the
        ' fiscal month index. For a March date the key is 3, and the index stored for 3 is written
        ' to every GL row below.
        TransMonth = InitialSettings.FYMthsNoToIndex.Item(Month(TransDate_Dtp.Value))

        newcon.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & GlobalSubs.DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        newcon.Open()
        ' A single transaction covers all three recordsets below. It is committed after the GE
        ' update, or rolled back in DBError.
        newcon.BeginTrans()
        'tabTrans table
        SQLcmd = "select * from Transactions where Transactions.Trans_ID ='" & Replace(TransID, "'", "''") & "'"
        ' A static cursor lets RecordCount report the real row count, which the checks and the GL
        ' loop rely on. The optimistic lock lets rs.Update write the row back.
        rs.Open(SQLcmd, newcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            rs("Trans_Date").Value = TransDate_Dtp.Value
            rs("Amount").Value = TransAmount
            rs("Trans_Desc").Value = TransDesc_Txt.Text
            rs("Last_Updated").Value = Now

            rs.Update()
        End If
        rs.Close()
        'tabGL table
        SQLcmd = "select * from GL where GL.Trans_ID ='" & Replace(TransID, "'", "''") & "' and GL.Line_Position is not null order by GL.DrCr, GL.Line_Position, GL.Tax_Position"
        rs.Open(SQLcmd, newcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            'save all
            For i = 0 To rs.RecordCount - 1
                rs("Trans_Date").Value = TransDate_Dtp.Value
                rs("Description").Value = TransDesc_Txt.Text
                rs("Fiscal_Year").Value = FiscalYear
                rs("TransMonth").Value = TransMonth
                If rs("DrCr").Value = "Dr" Then
                    ' A debit grid row can own two GL rows. For example, a row with 100 in column
                    ' 3 and 8 in column 5 gives the Tax_Position 0 row a Debit of 100 and the
                    ' description from column 4. The other row gets a Debit of 8 and "Sales Tax
                    ' Paid: " followed by the column 0 text.
                    If rs("Tax_Position").Value = 0 Then
                        rs("Debit").Value = Dr_Entry.Item(3, rs("Line_Position").Value).Value
                        rs("Line_Desc").Value = Dr_Entry.Item(4, rs("Line_Position").Value).Value
                    Else
                        rs("Debit").Value = Dr_Entry.Item(5, rs("Line_Position").Value).Value
                        TotalTax += (Dr_Entry.Item(5, rs("Line_Position").Value).Value)
                        rs("Line_Desc").Value = "Sales Tax Paid: " & Dr_Entry.Item(0, rs("Line_Position").Value).Value
                    End If
                Else
                    ' Credit rows ignore Tax_Position and always take the amount and description
                    ' from columns 3 and 4 of Cr_Entry.
                    rs("Credit").Value = Cr_Entry.Item(3, rs("Line_Position").Value).Value
                    rs("Line_Desc").Value = Cr_Entry.Item(4, rs("Line_Position").Value).Value
                End If
                rs.Update()
50:
                rs.MoveNext()
            Next
        End If
        rs.Close()
        'tabGE table
        SQLcmd = "select * from GE where GE.Trans_ID ='" & Replace(TransID, "'", "''") & "'"
        rs.Open(SQLcmd, newcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            rs("Trans_Date").Value = TransDate_Dtp.Value
            rs("Trans_Desc").Value = TransDesc_Txt.Text
            rs("Fiscal_Year").Value = FiscalYear
            rs("Invoice_No").Value = InvoiceNo_Txt.Text
            rs("InvoiceDue_Date").Value = InvoiceDueDate_Dtp.Value
            rs("Check_No").Value = CheckNo_Txt.Text
            rs("CheckDue_Date").Value = PaymentDueDate_Dtp.Value
            rs.Update()
        End If
        rs.Close()
        ' Commits only while the connection is still open.
        If newcon.State = ObjectStateEnum.adStateOpen Then
            newcon.CommitTrans()
            newcon.Close()
        End If
        ' Balances are rebuilt after the commit, so they read the saved GL rows. A failure from
        ' here on still jumps to DBError, but the connection is already closed, so nothing is
        ' rolled back.
        FromGLtoBalances(FiscalYear, TransID)
        TransNo_Txt.Text = TransNo
        FiscalYear_Cbx.Text = FiscalYear
        SavedDone()
        MsgBox("Transaction updated successfully!", , Me.Text)
        NewInfo = "Transaction saved!"

        TransID_Txt.Text = TransID

        Main_Frm.Status_Lbl.Text = NewInfo
        Main_Frm.InfoTimer.Enabled = True
        InfoAll = Main_Frm.Status_Lbl.Text
        Exit Sub
' DBCheckCommunicated sets DBConnected. If the database is unreachable the form is disposed,
' otherwise the user is asked to retry.
DBError:
        If newcon.State = ObjectStateEnum.adStateOpen Then
            newcon.RollbackTrans()
            newcon.Close()
        End If
        DBCheckCommunicated()
        If DBConnected = False Then
            Me.Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", , Me.Text)
        End If
    End Sub
    ''' <summary>
    ''' Resets the form after a delete. Unlike CancelDone, it always clears the date, the
    ''' description and the audit labels, empties TransNo_Txt and reloads nothing.
    ''' </summary>
    Public Sub DeleteDone()
        ' With Resume Next, a failing control update is skipped and the rest of the reset still
        ' runs.
        On Error Resume Next
        Dim colm As DataGridViewColumn
        Focus_Txt.Focus()
        EditMode = False
        New_Btm.Enabled = True
        Save_Btm.Enabled = False
        Cancel_Btm.Enabled = False
        Validate_Btm.Enabled = False
        TransDate_Dtp.Enabled = False
        Dr_Entry.ReadOnly = True
        TransNavigation_Pnl.Enabled = True
        FindTrans_Btm.Enabled = True
        TransNo_Txt.Enabled = True

        'date and descriptions
        'populate fiscal years combo box
        PopulateFiscalYear()
        TransDate_Dtp.Value = Today
        TransDesc_Txt.Text = ""

        'back to normal
        TransDesc_Txt.BackColor = Color.WhiteSmoke
        TransDate_Dtp.BackColor = Color.WhiteSmoke
        TransDesc_Lbl.BackColor = Color.Transparent
        TransDate_Lbl.BackColor = Color.Transparent
        TransNo_Txt.BackColor = Color.White
        TransactionType_Cbx.Enabled = False

        Origin_Lbl.Text = ""
        DateCreated_Lbl.Text = ""
        CreatedBy_Lbl.Text = ""
        LastUpdated_Lbl.Text = ""

        'Dr_Entry grid
        GridCtr_Pnl.Enabled = False
        GridCtr_Pnl.BackColor = Color.WhiteSmoke
        ' CntlDr is late-bound, so a control without FlatAppearance raises an error here, and that
        ' error is skipped by Resume Next.
        For Each CntlDr In GridCtr_Pnl.Controls
            CntlDr.FlatAppearance.BorderColor = Color.Silver
        Next
        GridCtr2_Pnl.Enabled = False
        GridCtr2_Pnl.BackColor = Color.WhiteSmoke
        For Each CntlDr2 In GridCtr2_Pnl.Controls
            CntlDr2.FlatAppearance.BorderColor = Color.Silver
        Next

        FindTrans_Btm.Enabled = True
        DeleteDrRow_Btm.Enabled = False
        ClearDrGrid_Btm.Enabled = False
        SelectDrAcc_Btm.Enabled = False
        PLugDrDiff_Btm.Enabled = False

        Dim fntHeaders As New Font("Level0f", 8.25, FontStyle.Regular)
        Dr_Entry.CancelEdit()
        Dr_Entry.ClearSelection()
        ' Dr_Entry loses all its rows, but Cr_Entry below keeps its rows and only has each cell's
        ' value and colour blanked, so its row count stays the same.
        Dr_Entry.Rows.Clear()
        Dr_Entry.AllowUserToAddRows = False
        Dr_Entry.ReadOnly = True
        Dr_Entry.BackgroundColor = Color.WhiteSmoke
        Dr_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke
        Dr_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.WhiteSmoke
        Dr_Entry.GridColor = Color.Silver
        For Each colm In Dr_Entry.Columns
            colm.HeaderCell.Style.BackColor = Color.WhiteSmoke
            colm.HeaderCell.Style.ForeColor = Color.Black
            colm.HeaderCell.Style.Font = fntHeaders
        Next

        'Cr_Entry grid
        Cr_Entry.AllowUserToAddRows = False
        Cr_Entry.CancelEdit()
        For j = 0 To Cr_Entry.ColumnCount - 1
            For i = 0 To Cr_Entry.RowCount - 1
                Cr_Entry.Item(j, i).Value = Nothing
                Cr_Entry.Item(j, i).Style.BackColor = Color.WhiteSmoke
            Next
        Next
        Cr_Entry.ClearSelection()
        Cr_Entry.AllowUserToAddRows = False
        Cr_Entry.ReadOnly = True
        Cr_Entry.BackgroundColor = Color.WhiteSmoke
        Cr_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke
        Cr_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.WhiteSmoke
        Cr_Entry.GridColor = Color.Silver
        For Each colm In Cr_Entry.Columns
            colm.HeaderCell.Style.BackColor = Color.WhiteSmoke
            colm.HeaderCell.Style.ForeColor = Color.Black
            colm.HeaderCell.Style.Font = fntHeaders
        Next

        TransNo_Txt.Text = ""
        TransNo_Txt.Focus()
        FiscalYear_Cbx.Enabled = True
    End Sub
    ''' <summary>
    ''' Resets the form after a cancelled edit. Compared with DeleteDone, it also locks the upload,
    ''' credit card, invoice and check controls and may reload the saved transaction.
    ''' </summary>
    Public Sub CancelDone()
        On Error Resume Next
        Dim colm As DataGridViewColumn
        Focus_Txt.Focus()
        EditMode = False
        New_Btm.Enabled = True
        Save_Btm.Enabled = False
        Cancel_Btm.Enabled = False
        Validate_Btm.Enabled = False
        UploadFile_Btm.Enabled = False
        Upload_Btm.Enabled = False
        CreditCard_Btm.Enabled = False
        TransDate_Dtp.Enabled = False

        Dr_Entry.ReadOnly = True

        TransNavigation_Pnl.Enabled = True

        FindTrans_Btm.Enabled = True

        FiscalYear_Cbx.Enabled = True
        TransDesc_Txt.ReadOnly = True
        TransNo_Txt.Enabled = True
        PaymentDueDate_Dtp.Enabled = False

        CheckNo_Txt.ReadOnly = True
        InvoiceDueDate_Dtp.Enabled = False
        InvoiceNo_Txt.ReadOnly = True

        TransDesc_Txt.BackColor = Color.WhiteSmoke
        TransDate_Dtp.BackColor = Color.WhiteSmoke
        TransDesc_Lbl.BackColor = Color.Transparent
        TransDate_Lbl.BackColor = Color.Transparent

        CheckNo_Txt.BackColor = Color.WhiteSmoke
        InvoiceNo_Txt.BackColor = Color.WhiteSmoke

        TransNo_Txt.BackColor = Color.White

        TransactionType_Cbx.Enabled = False

        ' Header fields are cleared only when no transaction ID is shown. Otherwise they stay
        ' until FindEntry reloads them below.
        If TransID_Txt.Text = "" Then
            PopulateFiscalYear()
            TransDate_Dtp.Value = Today
            TransDesc_Txt.Text = ""
            Origin_Lbl.Text = ""
            DateCreated_Lbl.Text = ""
            CreatedBy_Lbl.Text = ""
            LastUpdated_Lbl.Text = ""
        End If
        TransactionType_Cbx.SelectedIndex = 0

        GridCtr_Pnl.Enabled = False
        GridCtr_Pnl.BackColor = Color.WhiteSmoke
        For Each CntlDr In GridCtr_Pnl.Controls
            CntlDr.FlatAppearance.BorderColor = Color.Silver
        Next
        GridCtr2_Pnl.Enabled = False
        GridCtr2_Pnl.BackColor = Color.WhiteSmoke
        For Each CntlDr2 In GridCtr2_Pnl.Controls
            CntlDr2.FlatAppearance.BorderColor = Color.Silver
        Next

        FindTrans_Btm.Enabled = True
        DeleteDrRow_Btm.Enabled = False
        ClearDrGrid_Btm.Enabled = False
        SelectDrAcc_Btm.Enabled = False
        PLugDrDiff_Btm.Enabled = False

        Dim fntHeaders As New Font("Level0f", 8.25, FontStyle.Regular)
        Dr_Entry.CancelEdit()
        Dr_Entry.ClearSelection()
        Dr_Entry.Rows.Clear()
        Dr_Entry.AllowUserToAddRows = False
        Dr_Entry.ReadOnly = True
        Dr_Entry.BackgroundColor = Color.WhiteSmoke
        Dr_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke
        Dr_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.WhiteSmoke
        Dr_Entry.GridColor = Color.Silver
        For Each colm In Dr_Entry.Columns
            colm.HeaderCell.Style.BackColor = Color.WhiteSmoke
            colm.HeaderCell.Style.ForeColor = Color.Black
            colm.HeaderCell.Style.Font = fntHeaders
        Next
        'Cr_Entry grid
        Cr_Entry.AllowUserToAddRows = False
        Cr_Entry.CancelEdit()
        For j = 0 To Cr_Entry.ColumnCount - 1
            For i = 0 To Cr_Entry.RowCount - 1
                Cr_Entry.Item(j, i).Value = Nothing
                Cr_Entry.Item(j, i).Style.BackColor = Color.WhiteSmoke
            Next
        Next
        Cr_Entry.ClearSelection()
        Cr_Entry.AllowUserToAddRows = False
        Cr_Entry.ReadOnly = True
        Cr_Entry.BackgroundColor = Color.WhiteSmoke
        Cr_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke
        Cr_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.WhiteSmoke
        Cr_Entry.GridColor = Color.Silver
        For Each colm In Cr_Entry.Columns
            colm.HeaderCell.Style.BackColor = Color.WhiteSmoke
            colm.HeaderCell.Style.ForeColor = Color.Black
            colm.HeaderCell.Style.Font = fntHeaders
        Next

        NewInfo = "Transaction is cancelled!"
        Main_Frm.Status_Lbl.Text = NewInfo
        Main_Frm.InfoTimer.Enabled = True
        TransNo_Txt.Focus()
        ' EditMode was set False above, so this test comes down to a non-empty TransNo_Txt.
        ' FindEntry then reloads the stored transaction into the grids just blanked, which drops
        ' any unsaved edits.
        If TransNo_Txt.Text <> "" And Not EditMode Then
            TransNo_Txt.Text = TransNo
            FindEntry()
        End If
        FiscalYear_Cbx.Enabled = True
    End Sub
    ''' <summary>
    ''' Shared by all three date pickers, but it always highlights TransDate_Lbl whatever the sender
    ''' is. While FromAccSelection is set, focus is sent straight on to Dr_Entry.
    ''' </summary>
    Private Sub DateTimePicker1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TransDate_Dtp.GotFocus, InvoiceDueDate_Dtp.GotFocus, PaymentDueDate_Dtp.GotFocus
        On Error Resume Next
        If EditMode Then
            Validate_Btm.Enabled = True
            Save_Btm.Enabled = False
        End If

        Dim fntDT As Font = BoldLevelFont
        TransDate_Lbl.BackColor = Color.FromArgb(242, 180, 9)     'Yellow
        TransDate_Lbl.ForeColor = Color.White
        TransDate_Lbl.Font = fntDT
        If FromAccSelection Then
            Dr_Entry.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Only the transaction date picker resets the label when it loses focus.
    ''' </summary>
    Private Sub DateTimePicker1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TransDate_Dtp.LostFocus
        On Error Resume Next
        Dim fntDT As Font = RegularLevelFont
        TransDate_Lbl.BackColor = Color.Transparent
        TransDate_Lbl.ForeColor = Color.Black
        TransDate_Lbl.Font = fntDT
    End Sub

    ''' <summary>
    ''' Clears both grid selections on every focus. The highlight and the switch to Validate happen
    ''' only in EditMode.
    ''' </summary>
    Private Sub TransDesc_Txt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TransDesc_Txt.GotFocus
        On Error Resume Next
        Dim fntDT As Font = BoldLevelFont
        Dr_Entry.ClearSelection()
        Cr_Entry.ClearSelection()
        If EditMode Then
            TransDesc_Lbl.Font = fntDT
            TransDesc_Lbl.BackColor = Color.FromArgb(242, 180, 9)     'Yellow
            TransDesc_Lbl.ForeColor = Color.White
            Validate_Btm.Enabled = True
            Save_Btm.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Resets the label whether or not EditMode is on.
    ''' </summary>
    Private Sub TransDesc_Txt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TransDesc_Txt.LostFocus
        On Error Resume Next
        Dim fntDT As Font = RegularLevelFont
        TransDesc_Lbl.Font = fntDT
        TransDesc_Lbl.BackColor = Color.Transparent
        TransDesc_Lbl.ForeColor = Color.Black
    End Sub
End Class
