' Moves the memo form between its editing and viewing states and supports its transaction
' navigation and entry grid. SavedDone, DeleteDone and CancelDone each run when an action
' finishes; they set which controls are enabled, which are read-only and how they are coloured,
' and they share the EditMode flag and the grid DG_Entry. CancelDone may reload the transaction
' held in TransNo through FindEntry. TransNavigation reads the Transactions table over ADODB for
' the current FiscalYear and TransType and fills the First, Last, Curr, Next and Previous
' transaction variables. The remaining handlers highlight labels on focus, balance debit and
' credit amounts in the grid, and delete grid rows.
Imports ADODB
Imports System.ComponentModel
Partial Public Class CM_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the form to viewing mode after a save: editing controls are locked and greyed, New,
    ''' Edit and Delete are enabled, and TransNo_Txt is opened for the next lookup. The grid is
    ''' reset cell by cell further down because a per-cell style overrides the grid-wide default
    ''' styles that are set here.
    ''' </summary>
    Public Sub SavedDone()
        ' With On Error Resume Next, a statement that fails is skipped and the next one runs, so
        ' the later steps still run after an earlier one fails; every handler in this class uses
        ' the same pattern.
        On Error Resume Next
        Focus_Txt.Focus()
        EditMode = False
        FiscalYear_Cbx.Enabled = True
        FindAccount_Btm.Enabled = False
        FindCustomer_Btm.Enabled = False
        TransNo_Txt.Enabled = True
        TransDesc_Txt.ReadOnly = True
        TransDate_Dtp.Enabled = False
        Customer_Cbx.Enabled = False
        SalesAcc_Cbx.Enabled = False
        MemoDate_Dtp.Enabled = False
        CustomerID_Txt.ReadOnly = True
        MemoNo_Txt.ReadOnly = True
        Tax_Txt.ReadOnly = True
        Memo_Pnl.BackColor = Color.WhiteSmoke
        FiscalYear_Cbx.BackColor = Color.White
        TransDesc_Txt.BackColor = Color.WhiteSmoke
        TransDate_Lbl.BackColor = Color.Transparent
        Customer_Lbl.BackColor = Color.Transparent
        TransDate_Dtp.BackColor = Color.WhiteSmoke
        TransDate_Lbl.BackColor = Color.Transparent
        Customer_Cbx.BackColor = Color.WhiteSmoke
        SalesAcc_Cbx.BackColor = Color.WhiteSmoke
        CustomerID_Txt.BackColor = Color.WhiteSmoke
        MemoNo_Txt.BackColor = Color.WhiteSmoke
        Tax_Txt.BackColor = Color.WhiteSmoke
        TransDesc_Lbl.BackColor = Color.Transparent
        DG_Entry.AllowUserToAddRows = False
        DG_Entry.BackgroundColor = Color.WhiteSmoke
        DG_Entry.RowsDefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.GridColor = Color.Silver
        Cancel_Btm.Enabled = False
        New_Btm.Enabled = True
        Main_Frm.New_Tsm.Enabled = True
        Save_Btm.Enabled = False
        Edit_Btm.Enabled = True
        Delete_Btm.Enabled = True
        Job_Txt.ReadOnly = True
        Job_Txt.BackColor = Color.WhiteSmoke
        Job_Lbl.BackColor = Color.Transparent
        Job_Lbl.ForeColor = Color.Black
        DG_Entry.ReadOnly = True
        DG_Entry.BackgroundColor = Color.WhiteSmoke
        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke
        Save_Btm.Enabled = False
        ' One Font object is built here and shared by every column header.
        Dim F As New Font("Level0f", 8.25, FontStyle.Regular)
        Dim C As DataGridViewColumn
        For Each C In DG_Entry.Columns
            C.HeaderCell.Style.BackColor = Color.WhiteSmoke
            C.HeaderCell.Style.ForeColor = Color.Black
            C.HeaderCell.Style.Font = F
        Next
        Dim I As Integer
        For I = 0 To DG_Entry.ColumnCount - 1
            Dim J As Integer
            For J = 0 To DG_Entry.RowCount - 1
                DG_Entry.Item(I, J).Style.BackColor = Color.WhiteSmoke
            Next
        Next
        If Not DG_Entry.CurrentCell Is Nothing Then
            DG_Entry.ClearSelection()
        End If
        TransNo_Txt.ReadOnly = False
        TransNavigation_Pnl.Enabled = True
        FindTrans_Btm.Enabled = True
        TransNo_Txt.Focus()
        TaxOverride_Chx.Enabled = False
        Status_Lbl.Text = "Open"
        ' An empty DateCreated_Lbl marks the first save, which records the creation time and
        ' Username; any later save only stamps LastUpdated_Lbl.
        If DateCreated_Lbl.Text = "" Then
            DateCreated_Lbl.Text = Today & " " & TimeOfDay
            CreatedBy_Lbl.Text = Username
        Else
            LastUpdated_Lbl.Text = Today & " " & TimeOfDay
        End If
    End Sub
    ''' <summary>
    ''' Clears every field, label and grid row after a delete and leaves the form empty, with only
    ''' New, the fiscal year and the transaction number usable. Edit, Delete and Validate are
    ''' disabled because no record is loaded.
    ''' </summary>
    Public Sub DeleteDone()
        On Error Resume Next
        Focus_Txt.Focus()
        EditMode = False
        Memo_Pnl.BackColor = Color.WhiteSmoke
        TransNo_Txt.ReadOnly = False
        TransNavigation_Pnl.Enabled = True
        FindTrans_Btm.Enabled = True
        FindAccount_Btm.Enabled = False
        FindCustomer_Btm.Enabled = False
        New_Btm.Enabled = True
        Main_Frm.New_Tsm.Enabled = True
        Save_Btm.Enabled = False
        Delete_Btm.Enabled = False
        Edit_Btm.Enabled = False
        Validate_Btm.Enabled = False
        Cancel_Btm.Enabled = False
        FiscalYear_Cbx.Enabled = True
        TransNo_Txt.Enabled = True
        TransDate_Dtp.Enabled = False
        TransDesc_Txt.ReadOnly = True
        MemoDate_Dtp.Enabled = False
        MemoNo_Txt.ReadOnly = True
        CustomerID_Txt.ReadOnly = True
        Customer_Cbx.Enabled = False
        SalesAcc_Cbx.Enabled = False
        Tax_Txt.ReadOnly = True
        TaxOverride_Chx.Enabled = False
        Job_Txt.ReadOnly = True
        TaxOverride_Chx.Checked = False
        ' The fiscal year is set back to the FiscalYear variable rather than blanked, so the next
        ' lookup or navigation still has a year to filter on.
        FiscalYear_Cbx.Text = FiscalYear
        TransDate_Dtp.Text = ""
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
        Subtotal_Lbl.Text = ""
        Tax_Txt.Text = ""
        Total_Lbl.Text = ""
        Job_Txt.BackColor = Color.WhiteSmoke
        Job_Lbl.BackColor = Color.Transparent
        Job_Lbl.ForeColor = Color.Black
        MemoNo_Lbl.BackColor = Color.Transparent
        MemoNo_Lbl.ForeColor = Color.Black
        CustomerID_Lbl.BackColor = Color.Transparent
        CustomerID_Lbl.ForeColor = Color.Black
        FiscalYear_Cbx.BackColor = Color.White
        TransDesc_Txt.BackColor = Color.WhiteSmoke
        TransDate_Dtp.BackColor = Color.WhiteSmoke
        MemoDate_Dtp.BackColor = Color.WhiteSmoke
        MemoNo_Txt.BackColor = Color.WhiteSmoke
        CustomerID_Txt.BackColor = Color.WhiteSmoke
        Customer_Cbx.BackColor = Color.WhiteSmoke
        SalesAcc_Cbx.BackColor = Color.WhiteSmoke
        Tax_Txt.BackColor = Color.WhiteSmoke
        Dim F As New Font("Level0f", 8.25, FontStyle.Regular)
        TransDesc_Lbl.Font = F
        CustomerID_Lbl.Font = F
        Tax_Lbl.Font = F
        Job_Lbl.Font = F
        Dim C As DataGridViewColumn
        Dim B As New Font("Level0f", 8.25, FontStyle.Regular)
        DG_Entry.AllowUserToAddRows = False
        ' CancelEdit discards any cell edit still in progress before the rows are removed, so that
        ' half-typed value is not committed during Rows.Clear.
        DG_Entry.CancelEdit()
        DG_Entry.ClearSelection()
        DG_Entry.Rows.Clear()
        DG_Entry.ReadOnly = True
        DG_Entry.BackgroundColor = Color.WhiteSmoke
        DG_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.GridColor = Color.Silver
        For Each C In DG_Entry.Columns
            C.HeaderCell.Style.BackColor = Color.WhiteSmoke
            C.HeaderCell.Style.ForeColor = Color.Black
            C.HeaderCell.Style.Font = B
        Next
        ' Reset runs after the grid and fields are cleared, and TransNo_Txt is emptied after it.
        Reset()
        TransNo_Txt.Text = ""
        TransNo_Txt.Focus()
        EditMode = False
        FiscalYear_Cbx.Enabled = True
    End Sub
    ''' <summary>
    ''' Does the same clearing as DeleteDone, but without calling Reset and without blanking
    ''' TransNo_Txt. It then posts a cancellation message on Main_Frm and may reload the record.
    ''' </summary>
    Public Sub CancelDone()
        On Error Resume Next
        Focus_Txt.Focus()
        EditMode = False
        Memo_Pnl.BackColor = Color.WhiteSmoke
        TransNo_Txt.ReadOnly = False
        TransNavigation_Pnl.Enabled = True
        FindTrans_Btm.Enabled = True
        FindAccount_Btm.Enabled = False
        FindCustomer_Btm.Enabled = False
        New_Btm.Enabled = True
        Main_Frm.New_Tsm.Enabled = True
        Save_Btm.Enabled = False
        Edit_Btm.Enabled = False
        Delete_Btm.Enabled = False
        Validate_Btm.Enabled = False
        Cancel_Btm.Enabled = False
        FiscalYear_Cbx.Enabled = True
        TransNo_Txt.Enabled = True
        TransDate_Dtp.Enabled = False
        TransDesc_Txt.ReadOnly = True
        MemoDate_Dtp.Enabled = False
        MemoNo_Txt.ReadOnly = True
        CustomerID_Txt.ReadOnly = True
        Customer_Cbx.Enabled = False
        SalesAcc_Cbx.Enabled = False
        Tax_Txt.ReadOnly = True
        TaxOverride_Chx.Enabled = False
        Job_Txt.ReadOnly = True
        TaxOverride_Chx.Checked = False
        FiscalYear_Cbx.Text = FiscalYear
        TransDate_Dtp.Text = ""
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
        Subtotal_Lbl.Text = ""
        Tax_Txt.Text = ""
        Total_Lbl.Text = ""
        Job_Txt.BackColor = Color.WhiteSmoke
        Job_Lbl.BackColor = Color.Transparent
        Job_Lbl.ForeColor = Color.Black
        MemoNo_Lbl.BackColor = Color.Transparent
        MemoNo_Lbl.ForeColor = Color.Black
        CustomerID_Lbl.BackColor = Color.Transparent
        CustomerID_Lbl.ForeColor = Color.Black
        FiscalYear_Cbx.BackColor = Color.White
        TransDesc_Txt.BackColor = Color.WhiteSmoke
        TransDate_Dtp.BackColor = Color.WhiteSmoke
        MemoDate_Dtp.BackColor = Color.WhiteSmoke
        MemoNo_Txt.BackColor = Color.WhiteSmoke
        CustomerID_Txt.BackColor = Color.WhiteSmoke
        Customer_Cbx.BackColor = Color.WhiteSmoke
        SalesAcc_Cbx.BackColor = Color.WhiteSmoke
        Tax_Txt.BackColor = Color.WhiteSmoke
        Dim F As New Font("Level0f", 8.25, FontStyle.Regular)
        TransDesc_Lbl.Font = F
        CustomerID_Lbl.Font = F
        Tax_Lbl.Font = F
        Job_Lbl.Font = F
        Dim C As DataGridViewColumn
        Dim B As New Font("Level0f", 8.25, FontStyle.Regular)
        DG_Entry.AllowUserToAddRows = False
        DG_Entry.CancelEdit()
        DG_Entry.ClearSelection()
        DG_Entry.Rows.Clear()
        DG_Entry.ReadOnly = True
        DG_Entry.BackgroundColor = Color.WhiteSmoke
        DG_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.GridColor = Color.Silver
        For Each C In DG_Entry.Columns
            C.HeaderCell.Style.BackColor = Color.WhiteSmoke
            C.HeaderCell.Style.ForeColor = Color.Black
            C.HeaderCell.Style.Font = B
        Next
        NewInfo = "Transaction is cancelled!"
        Main_Frm.Status_Lbl.Text = NewInfo
        ' The message goes to Main_Frm.Status_Lbl, and Main_Frm's InfoTimer is switched on after
        ' the text is set.
        Main_Frm.InfoTimer.Enabled = True
        TransNo_Txt.Focus()
        ' EditMode was already set to False at the top, so this test depends only on TransNo_Txt.
        ' When the box still holds a number, it is replaced with TransNo and FindEntry loads that
        ' transaction again, so cancelling changes to an existing record shows its saved state.
        If TransNo_Txt.Text <> "" And EditMode = False Then
            TransNo_Txt.Text = TransNo
            FindEntry()
        End If
        EditMode = False
        FiscalYear_Cbx.Enabled = True
    End Sub
    ''' <summary>
    ''' Works out FirstTrans, LastTrans, CurrTrans, NextTrans and PreviousTrans for the current
    ''' fiscal year and transaction type, in Trans_No order. With Trans_No 3, 5, 8 and "5" typed,
    ''' the result is Curr 5, Next 8, Previous 3. With "8" it is Next 8 and Previous 5, and with "3"
    ''' it is Previous 3, so navigation stops at both ends. If nothing matches, Next is the first
    ''' number, Previous the last, and Curr keeps whatever it held before. If the query returns no
    ''' rows, First, Last, Next and Previous stay at the zero set at the start.
    ''' </summary>
    Public Sub TransNavigation()
        ' Only these four values are zeroed, so an open that fails or an empty result leaves them
        ' at 0, while CurrTrans keeps its earlier value.
        On Error Resume Next
        FirstTrans = 0
        LastTrans = 0
        NextTrans = 0
        PreviousTrans = 0
        Dim CN, CN1 As New Connection
        Dim SQL As String
        Dim T, T1 As New Recordset
        Dim Cmd As New ADODB.Command
        ' The two ? placeholders are filled in the order the parameters are appended: Fiscal_Year
        ' first, then Type.
        SQL = "select * from Transactions where Transactions.Fiscal_Year=? and Transactions.Type=? order by Transactions.Trans_No"
        CN.ConnectionString = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER")
        CN.Open()
        Cmd.ActiveConnection = CN
        Cmd.CommandText = SQL
        ' If(FiscalYear, "") sends an empty string when the variable is Nothing, so the parameter
        ' value is never null.
        Cmd.Parameters.Append(Cmd.CreateParameter("Fiscal_Year", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, If(FiscalYear, "")))
        Cmd.Parameters.Append(Cmd.CreateParameter("Type", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, If(TransType, "")))
        ' A static cursor gives a usable RecordCount and allows the MoveLast, MoveFirst and
        ' MovePrevious calls below.
        T.Open(Cmd, , CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If T.RecordCount > 0 Then
            T.MoveLast()
            LastTrans = T.Fields("Trans_No").Value
            T.MoveFirst()
            FirstTrans = T.Fields("Trans_No").Value
            ' These defaults apply when no row matches the typed number: Next wraps to the first
            ' number and Previous to the last.
            If TransNo_Txt.Text <> "" Then
                NextTrans = FirstTrans
                PreviousTrans = LastTrans
                Dim I As Integer
                I = 0
                ' The first pass finds the typed number, sets CurrTrans and takes NextTrans from
                ' the row after it. The comparison is between the field value and the text as
                ' typed.
                Do While I <= T.RecordCount - 1
                    If T.Fields("Trans_No").Value = TransNo_Txt.Text Then
                        CurrTrans = T.Fields("Trans_No").Value
                        If I < T.RecordCount() - 1 Then
                            T.MoveNext()
                            NextTrans = T.Fields("Trans_No").Value
                            Exit Do
                        Else
                            NextTrans = LastTrans
                            ' Whatever PreviousTrans is set to here is overwritten by the second
                            ' pass below whenever a match exists. For "8" this branch moves back
                            ' two rows and gives 3, and the second pass then sets 5.
                            If I > 1 Then
                                T.MovePrevious()
                                T.MovePrevious()
                                PreviousTrans = T.Fields("Trans_No").Value
                            ElseIf I > 0 Then
                                T.MovePrevious()
                                PreviousTrans = T.Fields("Trans_No").Value
                            Else
                                PreviousTrans = FirstTrans
                            End If
                        End If
                    End If
                    T.MoveNext()
                    I = I + 1
                Loop
100:            T.MoveFirst()
                Dim J As Integer
                J = 0
                ' The second pass starts again from the first row and sets PreviousTrans to the
                ' row before the match. A match on row 0 keeps FirstTrans, so "3" gives Previous
                ' 3.
                Do While J <= T.RecordCount - 1
                    If T.Fields("Trans_No").Value = TransNo_Txt.Text Then
                        CurrTrans = T.Fields("Trans_No").Value
                        If J > 0 Then
                            T.MovePrevious()
                            PreviousTrans = T.Fields("Trans_No").Value
                            Exit Do
                        Else
                            PreviousTrans = FirstTrans
                        End If
                    End If
                    T.MoveNext()
                    J = J + 1
                Loop
            Else
                ' With an empty box, Curr and Next both point to the first transaction and
                ' Previous points to the last.
                CurrTrans = FirstTrans
                NextTrans = FirstTrans
                PreviousTrans = LastTrans
            End If
200:
        End If
        ' Both objects are closed whether or not any rows were returned.
        T.Close()
        CN.Close()
    End Sub
    ''' <summary>
    ''' Handles focus for both date pickers and picks which label to highlight by the sender's Name.
    ''' The label gets an explicit RGB amber background and bold white text.
    ''' </summary>
    Private Sub Date_Dtp_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TransDate_Dtp.GotFocus, MemoDate_Dtp.GotFocus
        On Error Resume Next
        Dim F As New Font("Level0f", 8.25, FontStyle.Bold)
        Dim C As Control
        C = CType(sender, Control)
        If C.Name = "TransDate_Dtp" Then
            TransDate_Lbl.BackColor = Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(9, Byte), Integer))
            TransDate_Lbl.Font = F
            TransDate_Lbl.ForeColor = Color.White
        ElseIf C.Name = "MemoDate_Dtp" Then
            memoDate_Lbl.BackColor = Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(9, Byte), Integer))
            memoDate_Lbl.Font = F
            memoDate_Lbl.ForeColor = Color.White
        End If
        ' When FromAccSelection is True, the picker passes focus straight on to DG_Entry.
        If FromAccSelection = True Then
            DG_Entry.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Highlights Customer_Lbl, not the description label, with a bold font and the amber
    ''' background; the LostFocus handler below undoes this.
    ''' </summary>
    Private Sub TransDesc_Txt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim F As New Font("Level0f", 8.25, FontStyle.Bold)
        Customer_Lbl.Font = F
        Customer_Lbl.BackColor = Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(9, Byte), Integer))
    End Sub
    ''' <summary>
    ''' Puts Customer_Lbl back to a regular font and a transparent background.
    ''' </summary>
    Private Sub TransDesc_Txt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim F As New Font("Level0f", 8.25, FontStyle.Regular)
        Customer_Lbl.Font = F
        Customer_Lbl.BackColor = Color.Transparent
    End Sub
    ''' <summary>
    ''' Column 0 holds "Dr" or "Cr" and column 2 holds the amount. Any row whose first cell is not
    ''' "Dr" counts as a credit.
    ''' Example: Dr 100, Cr 80 and a Cr row of 0 give DrTotal 20, and the zero Cr row becomes 100 -
    ''' 80 = 20, which balances the entry.
    ''' </summary>
    Private Sub PLugDiff_Btm_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Dim DrTotal, CreditSum, DebitSum As Decimal
        Dim I As Integer
        ' DebitSum and CreditSum total each side separately, while DrTotal keeps the running
        ' difference DebitSum - CreditSum.
        For I = 0 To DG_Entry.RowCount - 1
            If DG_Entry.Item(0, I).Value = "Dr" Then
                DrTotal = DrTotal + DG_Entry.Item(2, I).Value
                DebitSum = DebitSum + DG_Entry.Item(2, I).Value
            Else
                DrTotal = DrTotal - DG_Entry.Item(2, I).Value
                CreditSum = CreditSum + DG_Entry.Item(2, I).Value
            End If
        Next
        Dim J As Integer
        ' Only the first row whose amount is 0 is filled, with the whole difference; later zero
        ' rows are left as they are.
        If DrTotal <> 0 Then
            ' A zero Dr row receives CreditSum - DebitSum. Example: Dr 50, Cr 80 and a Dr 0 row
            ' give DrTotal -30; the zero row becomes 30, so both sides total 80.
            For J = 0 To DG_Entry.RowCount - 1
                If DG_Entry.Item(0, J).Value = "Dr" And DG_Entry.Item(2, J).Value = 0 Then
                    DG_Entry.Item(2, J).Value = CreditSum - DebitSum
                    Exit For
                ElseIf DG_Entry.Item(0, J).Value = "Cr" And DG_Entry.Item(2, J).Value = 0 Then
                    DG_Entry.Item(2, J).Value = DebitSum - CreditSum
                    Exit For
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Removes every grid row and posts "Grid Cleared" on Main_Frm. InfoAll keeps a copy of the
    ''' status text.
    ''' </summary>
    Private Sub ClearGrid_Btm_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        DG_Entry.Rows.Clear()
        NewInfo = "Grid Cleared"
        Main_Frm.InfoTimer.Enabled = True
        Main_Frm.Status_Lbl.Text = NewInfo
        InfoAll = Main_Frm.Status_Lbl.Text
    End Sub
    Private Sub DeleteRow_Btm_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        ' Only rows above the last index are removed. When the grid shows its new-row line, that
        ' line is the last row and so is never deleted.
        If DG_Entry.CurrentRow.Index < (DG_Entry.RowCount - 1) Then
            ' If CurrentRow is Nothing, reading its Index above fails, and Resume Next carries on
            ' into this block. This check is what then stops the removal.
            If Not DG_Entry.CurrentRow Is Nothing Then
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
    ''' Hides Main_Frm's status label.
    ''' </summary>
    Private Sub Close_Lbl_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        On Error Resume Next
        Main_Frm.Status_Lbl.Visible = False
    End Sub
End Class
