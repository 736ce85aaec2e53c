' Loads a receipt into the receipt form and supports changing how it is applied to invoices.
' FindEntry reads the Transactions header, the RC receipt row and its RC_Details lines from an
' Access database through ADO, joins each line to its SI invoice, and fills the controls and the
' DG_Entry grid. Choosing a customer in edit mode instead lists that customer's unpaid invoices
' for applying the receipt. Both paths end the grid with two summary rows, "Total Applied" then
' "Total Unapplied", and the click handler skips the last two rows for that reason. OpenRecordset
' is the shared query helper, and the other handlers highlight labels on focus and limit the
' amount box to numeric keys.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class RC_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works in three stages: the Transactions header, then the RC receipt row, then the RC_Details
    ''' lines, each looked up in SI. If no header matches, it beeps, posts a status message through
    ''' Main_Frm, resets the form and jumps to label 100. On any error it closes every recordset and
    ''' connection and then either disposes the form or shows a message, depending on whether the
    ''' database is still reachable.
    ''' </summary>
    Public Sub FindEntry()
        On Error GoTo Lbl_Err
        ' Edit mode is switched off first, so Customer_Cbx_SelectedIndexChanged, which acts only
        ' in edit mode, does not rebuild the grid when the customer combo is filled in below.
        EditMode = False
        If FiscalYear_Cbx.Text = "" Then
            MsgBox("Please select a Fiscal Year!", vbOKOnly, Me.Text)
            Exit Sub
        End If
        If FiscalYear_Cbx.Text = "" Then
            MsgBox("Please select a Fiscal Year!", vbOKOnly, Me.Text)
            Exit Sub
        End If
        ' The key joins fiscal year, type and number with hyphens; for example, fiscal year F,
        ' type T and number 15 give "F-T-15".
        TransID = FiscalYear & "-" & TransType & "-" & TransNo
        Dim Conn As New ADODB.Connection
        Dim Conn1 As New ADODB.Connection
        Dim Conn2 As New ADODB.Connection
        Dim rs As New ADODB.Recordset
        Dim rs1 As New ADODB.Recordset
        Dim rs2 As New ADODB.Recordset
        Dim SQL As String
        Dim SQL1 As String
        Dim j As Integer
        SQL = "select * from Transactions where Transactions.Trans_ID = ? and Transactions.Type = ?"
        Conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
        Conn.Open()
        ' Both the ID and the type must match, so a number stored under another transaction type
        ' is reported as not found.
        OpenRecordset(rs, Conn, SQL, TransID, TransType)
        If rs.RecordCount > 0 Then
            'transactions table
            Delete_Btm.Enabled = True
            ' The grid is cleared and the running totals are zeroed before loading, so figures
            ' from a receipt shown earlier cannot carry into the new totals rows.
            Edit_Btm.Enabled = True
            TransID_Txt.Text = ""
            TransDesc_Txt.Text = ""
            DG_Entry.Rows.Clear()
            TransAmount = 0
            UnappliedAmount = 0
            AppliedAmount = 0
            rs.MoveFirst()
            TransDate_Dtp.Value = rs.Fields("Trans_Date").Value
            TransID_Txt.Text = rs.Fields("Trans_ID").Value
            FiscalYear_Cbx.Text = rs.Fields("Fiscal_Year").Value
            TransDesc_Txt.Text = rs.Fields("Trans_Desc").Value
            TransNo_Txt.Text = rs.Fields("Trans_No").Value
            DateCreated_Lbl.Text = rs.Fields("Date_Created").Value
            ' Created_By and Last_Updated may be NULL, and assigning DBNull to a Text property
            ' raises a conversion error, so these two labels are blanked instead.
            If IsDBNull(rs.Fields("Created_By").Value) = False Then
                CreatedBy_Lbl.Text = rs.Fields("Created_By").Value
            Else
                CreatedBy_Lbl.Text = ""
            End If
            If Not IsDBNull(rs.Fields("Last_Updated").Value) Then
                LastUpdated_Lbl.Text = rs.Fields("Last_Updated").Value
            Else
                LastUpdated_Lbl.Text = ""
            End If
        Else
            TransNo_Txt.Text = ""
            Console.Beep()
            NewInfo = "Please enter a valid Transaction number!"
            Main_Frm.InfoTimer.Enabled = True
            Main_Frm.Status_Lbl.Text = NewInfo
            rs.Close()
            Conn.Close()
            Reset()
            ' Jumping to label 100 skips the receipt and detail queries but still runs the final
            ' focus step, so the number is left selected for retyping.
            GoTo 100
        End If
        rs.Close()
        Conn.Close()
        'RC table
        SQL = "select * from RC where RC.Trans_ID = ?"
        Conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
        Conn.Open()
        ' RC is matched on Trans_ID only. When no RC row exists, the controls keep the header
        ' values loaded above.
        OpenRecordset(rs, Conn, SQL, TransID)
        If rs.RecordCount > 0 Then
            Edit_Btm.Enabled = True
            Delete_Btm.Enabled = True
            TransID_Txt.Text = rs.Fields("Trans_ID").Value
            TransDate_Dtp.Value = rs.Fields("Trans_Date").Value
            DueDate_Dtp.Value = rs.Fields("Due_Date").Value
            ReceiptDate_Dtp.Value = rs.Fields("RC_Date").Value
            TransDesc_Txt.Text = rs.Fields("Trans_Desc").Value
            ' The row stores account IDs, and GetAccount turns each one into the text the combo
            ' shows.
            Customer_Cbx.Text = GetAccount(rs.Fields("CustomerAcc_ID").Value)
            CashAcc_Cbx.Text = GetAccount(rs.Fields("CashAcc_ID").Value)
            ReceiptType_Cbx.Text = rs.Fields("ReceiptType").Value
            ReceiptNo_Txt.Text = rs.Fields("RC_No").Value
            ReceiptDate_Dtp.Value = rs.Fields("RC_Date").Value
            CheckNo_Txt.Text = rs.Fields("CheckNo").Value
            CustomerBank_Txt.Text = rs.Fields("CustomerBank").Value
            Status_Lbl.Text = rs.Fields("Status").Value
            Amount_Txt.Text = FormatCurrency(rs.Fields("Amount").Value, , TriState.True, TriState.True, TriState.True)
            ' TransAmount keeps the raw amount for the unapplied total, while Amount_Txt holds
            ' only the currency-formatted text.
            TransAmount = rs.Fields("Amount").Value
        End If
        rs.Close()
        Conn.Close()
        'payments table
        Dim SQL2 As String
        ' Two connections stay open together here: Conn1 carries rs1 across the detail lines,
        ' while Conn2 serves a new SI query for each line. This lets rs1 keep its position while
        ' rs2 opens and closes.
        Conn2.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
        Conn2.Open()
        SQL2 = "select * from RC_Details where RC_Details.Trans_ID = ? order by RC_Details.Line_Index"
        Conn1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
        Conn1.Open()
        ' The detail key is rebuilt from the fiscal year and number now in the controls, which
        ' were just filled from the loaded header.
        OpenRecordset(rs1, Conn1, SQL2, FiscalYear_Cbx.Text & "-" & TransType & "-" & TransNo_Txt.Text)
        If rs1.RecordCount > 0 Then
            'DG field
            rs1.MoveFirst()
            ' Each detail line becomes one grid row with the checkbox in column 0 ticked, because
            ' these invoices are already applied. Column 6 holds the balance and column 7 the
            ' amount received.
            For j = 0 To rs1.RecordCount - 1
                DG_Entry.Rows.Add()
                DG_Entry.Item(0, j).Value = True
                DG_Entry.Item(1, j).Value = rs1.Fields("Inv_Trans_ID").Value
                DG_Entry.Item(6, j).Value = rs1.Fields("Balance").Value
                DG_Entry.Item(6, j).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                DG_Entry.Item(7, j).Value = rs1.Fields("AmtReceived").Value
                DG_Entry.Item(7, j).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                ' AppliedAmount adds up AmtReceived across all lines; for example, lines of 100
                ' and 40 give 140.
                AppliedAmount += rs1.Fields("AmtReceived").Value
                SQL1 = "select * from SI where SI.Trans_ID = ? order by SI.Trans_Date"
                ' The invoice number, dates and total come from SI. If no invoice row is found,
                ' columns 2 to 5 stay empty but the line is still shown.
                OpenRecordset(rs2, Conn2, SQL1, rs1.Fields("Inv_Trans_ID").Value)
                If rs2.RecordCount > 0 Then
                    rs2.MoveFirst()
                    DG_Entry.Item(2, j).Value = rs2.Fields("SI_No").Value
                    DG_Entry.Item(3, j).Value = rs2.Fields("Trans_Date").Value
                    DG_Entry.Item(4, j).Value = rs2.Fields("Due_Date").Value
                    DG_Entry.Item(5, j).Value = rs2.Fields("Total").Value
                    DG_Entry.Item(5, j).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                End If
                rs2.Close()
                rs1.MoveNext()
            Next
            ' The two summary rows are appended only when detail rows exist. Their positions at
            ' RowCount-2 and RowCount-1 are what DG_Entry_CellContentClick relies on to leave them
            ' alone.
            If DG_Entry.RowCount > 0 Then
                DG_Entry.Rows.Add()
                j = DG_Entry.RowCount - 1
                DG_Entry.Item(1, j).Value = "Total Applied"
                DG_Entry.Item(1, j).Style.BackColor = Color.CornflowerBlue
                DG_Entry.Item(2, j).Style.BackColor = Color.CornflowerBlue
                DG_Entry.Item(3, j).Style.BackColor = Color.CornflowerBlue
                DG_Entry.Item(4, j).Style.BackColor = Color.CornflowerBlue
                DG_Entry.Item(5, j).Style.BackColor = Color.CornflowerBlue
                DG_Entry.Item(6, j).Style.BackColor = Color.CornflowerBlue
                DG_Entry.Item(7, j).Style.BackColor = Color.CornflowerBlue
                DG_Entry.Item(1, j).Style.ForeColor = Color.Yellow
                DG_Entry.Item(7, j).Style.ForeColor = Color.Yellow
                DG_Entry.Item(7, j).Value = AppliedAmount
                ' The checkbox and amount cells of the totals rows are read-only, so they cannot
                ' be toggled or typed into like invoice rows.
                DG_Entry.Item(0, j).ReadOnly = True
                DG_Entry.Item(7, j).ReadOnly = True
                DG_Entry.Item(7, j).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                'add total blank unapplied row here
                DG_Entry.Rows.Add()
                j = DG_Entry.RowCount - 1
                DG_Entry.Item(1, j).Value = "Total Unapplied"
                DG_Entry.Item(1, j).Style.BackColor = Color.Yellow
                DG_Entry.Item(2, j).Style.BackColor = Color.Yellow
                DG_Entry.Item(3, j).Style.BackColor = Color.Yellow
                DG_Entry.Item(4, j).Style.BackColor = Color.Yellow
                DG_Entry.Item(5, j).Style.BackColor = Color.Yellow
                DG_Entry.Item(6, j).Style.BackColor = Color.Yellow
                DG_Entry.Item(7, j).Style.BackColor = Color.Yellow
                DG_Entry.Item(1, j).Style.ForeColor = Color.Blue
                DG_Entry.Item(7, j).Style.ForeColor = Color.Blue
                ' Unapplied equals the receipt amount minus the applied total; for example, 200
                ' received with 140 applied shows 60, and it goes negative if more was applied
                ' than received.
                DG_Entry.Item(7, j).Value = TransAmount - AppliedAmount
                DG_Entry.Item(0, j).ReadOnly = True
                DG_Entry.Item(7, j).ReadOnly = True
                DG_Entry.Item(7, j).Style.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
        End If
        Conn2.Close()
        rs1.Close()
        Conn1.Close()
100:
        ' Clearing the selection leaves no cell highlighted once loading is done.
        If Not DG_Entry.CurrentCell Is Nothing Then
            DG_Entry.ClearSelection()
        End If
        TransNo_Txt.Focus()
        TransNo_Txt.SelectAll()
        Exit Sub
Lbl_Err:
        ' The error path passes every recordset and connection to CloseIfOpen, however far the
        ' lookup got, starting with the innermost recordset and finishing with the connections.
        CloseIfOpen(rs2)
        CloseIfOpen(rs1)
        CloseIfOpen(rs)
        CloseIfOpen(Conn2)
        CloseIfOpen(Conn1)
        CloseIfOpen(Conn)
        ' DBCheckCommunicated sets DBConnected. A lost database disposes the whole form, while a
        ' reachable one only reports the error and keeps the form open.
        DBCheckCommunicated()
        If DBConnected = False Then
            Me.Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", vbOKOnly, Me.Text)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Binds the values in order to the ? placeholders as input adVarWChar parameters. Each value
    ''' is converted with "" &amp; Value, so Nothing becomes an empty string and numbers become
    ''' text. The size is the text length but at least 1, so an empty value still gets a positive
    ''' size. Opening with 3, 3 gives a static cursor with optimistic locking, which supplies the
    ''' RecordCount that every caller loops on.
    ''' </summary>
    Private Sub OpenRecordset(rs As ADODB.Recordset, Conn As ADODB.Connection, SQL As String, ParamArray Values() As Object)
        Dim Cmd As New ADODB.Command
        Cmd.ActiveConnection = Conn
        Cmd.CommandText = SQL
        Cmd.CommandType = ADODB.CommandTypeEnum.adCmdText
        For Each Value As Object In Values
            Dim Text As String = "" & Value
            Cmd.Parameters.Append(Cmd.CreateParameter(, ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Text)), Text))
        Next
        rs.Open(Cmd, , 3, 3)
    End Sub
    ''' <summary>
    ''' Highlights the customer label only in edit mode. LostFocus restores the plain look every
    ''' time, whatever the mode.
    ''' </summary>
    Private Sub Customer_Cbx_GotFocus(sender As Object, e As EventArgs) Handles Customer_Cbx.GotFocus
        On Error Resume Next
        If EditMode = True Then
            Dim newFont As New Font("Level0f", 8.25, FontStyle.Bold)
            Customer_Lbl.Font = newFont
            Customer_Lbl.BackColor = Color.FromArgb(242, 180, 9)
            Customer_Lbl.ForeColor = Color.White
        End If
    End Sub
    Private Sub Customer_Cbx_LostFocus(sender As Object, e As EventArgs) Handles Customer_Cbx.LostFocus
        On Error Resume Next
        Dim newFont As New Font("Level0f", 8.25, FontStyle.Regular)
        Customer_Lbl.Font = newFont
        Customer_Lbl.BackColor = Color.WhiteSmoke
        Customer_Lbl.ForeColor = Color.Black
        ' Leaving the customer box empty clears the grid and disables auto-apply, because the
        ' listed invoices belonged to the previous customer.
        If Customer_Cbx.Text = "" Then
            Reset_Btm_Click(Reset_Btm, AcceptButton)
            DG_Entry.Rows.Clear()
            AutoApply_Btm.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' In edit mode, lists the chosen customer's SI invoices whose Status is not 'Paid', oldest
    ''' first. Column 6 shows the open balance and column 7 starts at zero. Save is disabled and
    ''' Validate enabled, so the new application must be validated before saving. On error the form
    ''' is disposed.
    ''' </summary>
    Private Sub Customer_Cbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Customer_Cbx.SelectedIndexChanged
        Dim Conn, Conn1 As New ADODB.Connection
        Dim rs, rs1 As New ADODB.Recordset
        Try
            If EditMode Then
                Save_Btm.Enabled = False
                Validate_Btm.Enabled = True
                Dim SQL As String
                Dim CTR As Integer
                If Customer_Cbx.Text <> "" Then
                    DG_Entry.Rows.Clear()
                    SQL = "select * from SI where SI.CustomerAcc_ID = ? and SI.Status <> 'Paid' order by SI.Trans_Date"
                    Conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
                    Conn.Open()
                    OpenRecordset(rs, Conn, SQL, GetAcc_ID(Customer_Cbx.Text))
                    If rs.RecordCount > 0 Then
                        rs.MoveFirst()
                        For CTR = 0 To rs.RecordCount - 1
                            DG_Entry.Rows.Add()
                            DG_Entry.Item(1, CTR).Value = rs.Fields("Trans_ID").Value
                            DG_Entry.Item(2, CTR).Value = rs.Fields("SI_No").Value
                            DG_Entry.Item(3, CTR).Value = rs.Fields("Trans_Date").Value
                            DG_Entry.Item(4, CTR).Value = rs.Fields("Due_Date").Value
                            DG_Entry.Item(5, CTR).Value = rs.Fields("Total").Value
                            DG_Entry.Item(5, CTR).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                            ' A NULL AmtPaid means nothing has been paid, so the balance is the
                            ' full total; otherwise, for example, a total of 500 with 200 paid
                            ' gives 300.
                            If rs.Fields("AmtPaid").Value Is DBNull.Value Then
                                DG_Entry.Item(6, CTR).Value = rs.Fields("Total").Value
                            Else
                                DG_Entry.Item(6, CTR).Value = rs.Fields("Total").Value - rs.Fields("AmtPaid").Value
                            End If
                            DG_Entry.Item(6, CTR).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                            DG_Entry.Item(7, CTR).Value = 0
                            DG_Entry.Item(7, CTR).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                            rs.MoveNext()
                        Next
                    End If
                    rs.Close()
                    Conn.Close()
                    ' After the loop, CTR equals the number of invoice rows, or 0 when none were
                    ' found, so the totals rows are added only when at least one invoice was
                    ' listed.
                    If CTR > 0 Then
                        DG_Entry.Rows.Add()
                        CTR = DG_Entry.RowCount - 1
                        DG_Entry.Item(1, CTR).Value = "Total Applied"
                        DG_Entry.Item(1, CTR).Style.BackColor = Color.CornflowerBlue
                        DG_Entry.Item(2, CTR).Style.BackColor = Color.CornflowerBlue
                        DG_Entry.Item(3, CTR).Style.BackColor = Color.CornflowerBlue
                        DG_Entry.Item(4, CTR).Style.BackColor = Color.CornflowerBlue
                        DG_Entry.Item(5, CTR).Style.BackColor = Color.CornflowerBlue
                        DG_Entry.Item(6, CTR).Style.BackColor = Color.CornflowerBlue
                        DG_Entry.Item(7, CTR).Style.BackColor = Color.CornflowerBlue
                        DG_Entry.Item(1, CTR).Style.ForeColor = Color.Yellow
                        DG_Entry.Item(7, CTR).Style.ForeColor = Color.Yellow
                        DG_Entry.Item(7, CTR).Value = 0
                        DG_Entry.Item(0, CTR).ReadOnly = True
                        DG_Entry.Item(7, CTR).ReadOnly = True
                        DG_Entry.Item(7, CTR).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        DG_Entry.Rows.Add()
                        CTR = DG_Entry.RowCount - 1
                        DG_Entry.Item(1, CTR).Value = "Total Unapplied"
                        DG_Entry.Item(1, CTR).Style.BackColor = Color.Yellow
                        DG_Entry.Item(2, CTR).Style.BackColor = Color.Yellow
                        DG_Entry.Item(3, CTR).Style.BackColor = Color.Yellow
                        DG_Entry.Item(4, CTR).Style.BackColor = Color.Yellow
                        DG_Entry.Item(5, CTR).Style.BackColor = Color.Yellow
                        DG_Entry.Item(6, CTR).Style.BackColor = Color.Yellow
                        DG_Entry.Item(7, CTR).Style.BackColor = Color.Yellow
                        DG_Entry.Item(1, CTR).Style.ForeColor = Color.Blue
                        DG_Entry.Item(7, CTR).Style.ForeColor = Color.Blue
                        DG_Entry.Item(7, CTR).Value = 0
                        DG_Entry.Item(0, CTR).ReadOnly = True
                        DG_Entry.Item(7, CTR).ReadOnly = True
                        DG_Entry.Item(7, CTR).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                    End If
                    ' An amount already typed starts out fully unapplied. CTR now points at the
                    ' Total Unapplied row, so entering 250 shows 250 unapplied next to 0 applied.
                    If Amount_Txt.Text <> "" Then
                        If DG_Entry.RowCount > 0 Then
                            TransAmount = CDec(Amount_Txt.Text)
                            UnappliedAmount = TransAmount
                            UnappliedAmount = TransAmount
                            DG_Entry.Item(7, CTR).Value = UnappliedAmount
                            ' Auto-apply is offered only while the customer combo is enabled.
                            If Customer_Cbx.Enabled Then AutoApply_Btm.Enabled = True
                            DG_Entry.ClearSelection()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox("An error has occurred. Please try again later!", vbOKOnly, Me.Text)
            CloseIfOpen(rs)
            CloseIfOpen(Conn)
            Me.Dispose()
            GC.Collect()
        End Try
    End Sub
    ''' <summary>
    ''' Before an amount-received cell is edited, a numeric value is reformatted with digit
    ''' grouping, the column header is highlighted, and the value before the edit is stored in
    ''' CurrentCellAmt.
    ''' </summary>
    Private Sub DG_Entry_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles DG_Entry.CellBeginEdit
        On Error Resume Next
        If DG_Entry.CurrentCell.ColumnIndex = 7 Then
            If IsNumeric(DG_Entry.CurrentCell.Value) Then
                DG_Entry.CurrentCell.Value = FormatNumber(DG_Entry.CurrentCell.Value, , TriState.True, TriState.True, TriState.True)
            End If
            AmtRec.HeaderCell.Style.BackColor = Color.FromArgb(242, 180, 9)
            AmtRec.HeaderCell.Style.ForeColor = Color.White
            Dim newFont As New Font("Level0f", 8.25, FontStyle.Bold)
            AmtRec.HeaderCell.Style.Font = newFont
            CurrentCellAmt = DG_Entry.CurrentRow.Cells(7).Value
        End If
    End Sub
    ''' <summary>
    ''' Clicking an invoice row's checkbox toggles it: unticking sets the amount received to 0, and
    ''' ticking copies the row's balance into it, so a balance of 300 becomes 300 applied. The last
    ''' two rows are the totals and are ignored.
    ''' </summary>
    Private Sub DG_Entry_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG_Entry.CellContentClick
        On Error Resume Next
        If e.ColumnIndex = 0 Then
            If e.RowIndex <> DG_Entry.RowCount - 1 And e.RowIndex <> DG_Entry.RowCount - 2 Then
                If DG_Entry.CurrentRow.Cells(0).Value = True Then
                    DG_Entry.CurrentRow.Cells(0).Value = False
                    DG_Entry.CurrentRow.Cells(7).Value = 0
                    ' The current cell moves to the amount cell and back to the checkbox before
                    ' CommitEdit, so the grid ends with the checkbox current and the change
                    ' committed.
                    DG_Entry.CurrentCell = DG_Entry.CurrentRow.Cells(7)
                    DG_Entry.CurrentCell.Selected = True
                    DG_Entry.CurrentCell = DG_Entry.CurrentRow.Cells(0)
                    DG_Entry.CurrentCell.Selected = True
                    DG_Entry.CommitEdit(DataGridViewDataErrorContexts.Commit)
                Else
                    DG_Entry.CurrentRow.Cells(0).Value = True
                    DG_Entry.CurrentRow.Cells(7).Value = DG_Entry.CurrentRow.Cells(6).Value
                    DG_Entry.CurrentCell = DG_Entry.CurrentRow.Cells(7)
                    DG_Entry.CurrentCell.Selected = True
                    DG_Entry.CurrentCell = DG_Entry.CurrentRow.Cells(0)
                    DG_Entry.CurrentCell.Selected = True
                    DG_Entry.CommitEdit(DataGridViewDataErrorContexts.Commit)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' In edit mode, the amount box is refilled from TransAmount with FormatNumber, which drops the
    ''' currency symbol that FindEntry puts in.
    ''' </summary>
    Private Sub Amount_Txt_GotFocus(sender As Object, e As EventArgs) Handles Amount_Txt.GotFocus
        On Error Resume Next
        If EditMode = True Then
            Dim newFont As New Font("Level0f", 8.25, FontStyle.Bold)
            Amount_Lbl.Font = newFont
            Amount_Lbl.BackColor = Color.FromArgb(242, 180, 9)
            Amount_Lbl.ForeColor = Color.White
            If Amount_Txt.Text <> "" Then Amount_Txt.Text = FormatNumber(TransAmount, , TriState.True, TriState.True, TriState.True)
        End If
    End Sub
    Private Sub Amount_Txt_KeyDown(sender As Object, e As KeyEventArgs)
    End Sub
    ''' <summary>
    ''' Digits pass through, and a decimal point passes only if the text has none yet. Backspace,
    ''' Enter and Escape, ChrW(27), are allowed, and every other key is suppressed.
    ''' </summary>
    Private Sub Amount_Txt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Amount_Txt.KeyPress
        On Error Resume Next
        Dim digittext As System.Windows.Forms.TextBox
        digittext = CType(sender, System.Windows.Forms.TextBox)
        If Char.IsDigit(e.KeyChar) = False Then
            e.Handled = True
            If CStr(e.KeyChar) = "." Then
                If digittext.Text.Contains(".") Then
                    e.Handled = True
                Else
                    e.Handled = False
                End If
            Else
                If e.KeyChar <> ControlChars.Back And e.KeyChar <> ControlChars.Cr And e.KeyChar <> ChrW(27) Then
                    e.Handled = True
                End If
            End If
        End If
        ' Limits leading zeros: a 0 typed at position 0 is allowed, and one typed at position 1 is
        ' blocked when the existing text's value is zero, so "00" cannot be entered. A 0 after
        ' "-0" is also blocked.
        If CStr(e.KeyChar) = "0" Then
            If digittext.SelectionStart = 0 Then
                e.Handled = False
            ElseIf digittext.SelectionStart = 1 Then
                If CDbl(Mid(digittext.Text, 1)) = 0 Then
                    e.Handled = True
                End If
            ElseIf digittext.SelectionStart = 2 Then
                If Mid(digittext.Text, 1, 2) = "-0" Then
                    e.Handled = True
                End If
            End If
        End If
        ' Backspace, Escape and Enter are allowed again at the end, so none of the earlier rules
        ' can block them.
        If e.KeyChar = ControlChars.Back Or e.KeyChar = ChrW(27) Then
            e.Handled = False
        End If
        If e.KeyChar = ControlChars.Cr Then
            e.Handled = False
        End If
    End Sub
End Class
