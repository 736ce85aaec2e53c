' Posts, validates and resets a journal-entry form backed by an Access database through ADODB.
' Validate checks the date against the FiscalYears table and the grid lines, and enables the Save
' button only when every check passes. SaveChanges then writes the grid back onto the existing GL
' lines and the Transactions header inside one transaction, and afterwards runs FromGLtoBalances.
' DeleteDone and CancelDone return the form to a read-only browsing state. The focus handlers for
' the date and description disable Save again while editing, so any change to those fields forces
' another Validate before saving.
Imports ADODB

Partial Public Class JE_Frm
    Inherits System.Windows.Forms.Form

#Region "JE Module Methods"
    Public Sub SaveChanges()
        On Error GoTo Err_Error
        Dim JEcnn As New Connection
        Dim JEcmd As New Command
        Dim JErst As New Recordset
        ' The calendar month of the chosen date is converted into the fiscal-month index with
        ' FYMthsNoToIndex before any record is written, so the GL lines and the header agree on
        ' the period.
        TransMonth = FYMthsNoToIndex(Month(TransDate_Dtp.Value))
        Dim StrSQL As String = "select * from GL where GL.Trans_ID = ? and GL.Line_Position is not null order by GL.Line_Position"
        JEcnn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<database-password>"
        JEcnn.Open()
        ' Both the GL update and the Transactions update run inside this one transaction; a
        ' failure at any point jumps to Err_Error, which rolls back both together.
        JEcnn.BeginTrans()
        JEcmd.ActiveConnection = JEcnn
        JEcmd.CommandText = StrSQL
        ' This TransID parameter stays on the command and is reused by the second query below,
        ' which also has a single placeholder.
        JEcmd.Parameters.Append(JEcmd.CreateParameter("TransID", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, TransID))
        JErst.Open(JEcmd, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            ' Grid row G is written onto the G-th GL record in Line_Position order, so the grid
            ' must hold the lines in that same order with at least as many rows as there are
            ' records. For example, with three stored lines, grid rows 0, 1 and 2 overwrite them
            ' in turn.
            If JErst.RecordCount > 0 Then
                JErst.MoveFirst()
                For G As Integer = 0 To JErst.RecordCount - 1
                    JErst.Fields("Trans_Date").Value = TransDate_Dtp.Value
                    JErst.Fields("Description").Value = TransDesc_Txt.Text
                    JErst.Fields("TransMonth").Value = TransMonth
                    ' Column 2 holds "Dr" or "Cr" and column 3 holds the amount. Only the matching
                    ' Debit or Credit field is assigned on each record.
                    If DG_Entry.Item(2, G).Value = "Dr" Then
                        JErst.Fields("Debit").Value = DG_Entry.Item(3, G).Value
                    Else
                        JErst.Fields("Credit").Value = DG_Entry.Item(3, G).Value
                    End If
                    JErst.Fields("Line_Desc").Value = DG_Entry.Item(4, G).Value
                ' Each record is saved on its own Update before the cursor moves on, while the
                ' enclosing transaction is still open.
                JErst.Update()
                JErst.MoveNext()
            Next
        End If
        JErst.Close()
        
        StrSQL = "select * from Transactions where Transactions.Trans_ID = ?"
        JEcmd.CommandText = StrSQL
        JErst.Open(JEcmd, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' The header keeps TransAmount and FiscalYear as they currently stand; Validate sets
        ' FiscalYear from the table row whose date range contains the transaction date.
        If JErst.RecordCount > 0 Then
            JErst.MoveFirst()
            JErst.Fields("Trans_Date").Value = TransDate_Dtp.Value
            JErst.Fields("Fiscal_Year").Value = FiscalYear
            JErst.Fields("Amount").Value = TransAmount
            JErst.Fields("Trans_Desc").Value = TransDesc_Txt.Text
            JErst.Fields("Last_Updated").Value = Now()
            JErst.Update()
        End If
        JErst.Close()
        
        ' The commit happens only while the connection is still open. Balances are rebuilt after
        ' the commit, so FromGLtoBalances runs outside this transaction and reads the committed GL
        ' lines.
        If JEcnn.State = ObjectStateEnum.adStateOpen Then
            
            JEcnn.CommitTrans()
            JEcnn.Close()
        End If
        FromGLtoBalances(FiscalYear, TransID)
        
        TransNo_Txt.Text = TransNo
        FiscalYear_Cbx.Text = FiscalYear
        SavedDone()
        MsgBox("Transaction updated successfully!", MsgBoxStyle.OkOnly, Me.Text)
        NewInfo = "Transaction saved!"
        TransID_Txt.Text = TransID
        Main_Frm.Status_Lbl.Text = NewInfo
        Main_Frm.InfoTimer.Enabled = True
        InfoAll = Main_Frm.Status_Lbl.Text
        Exit Sub
' On any error, uncommitted changes are rolled back. If DBCheckCommunicated leaves DBConnected
' False, the form is disposed instead of showing the generic message.
Err_Error:
        If JEcnn.State = ObjectStateEnum.adStateOpen Then
            JEcnn.RollbackTrans()
            JEcnn.Close()
        End If
        DBCheckCommunicated()
        If DBConnected = False Then
            Me.Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)
        End If
    End Sub
    ''' <summary>
    ''' Resets the form after a delete. Unlike CancelDone, it always clears the date, description
    ''' and info labels, and it leaves nothing loaded.
    ''' </summary>
    Sub DeleteDone()
        ' With Resume Next, a failing statement is skipped and the reset carries on. This matters
        ' in the late-bound panel loop below, where a control without FlatAppearance is simply
        ' passed over.
        On Error Resume Next
        Focus_Txt.Focus()
        EditMode = False
        New_Btm.Enabled = True
        Save_Btm.Enabled = False
        Cancel_Btm.Enabled = False
        Validate_Btm.Enabled = False
        UploadFile_Btm.Enabled = False
        Upload_Btm.Enabled = False
        TransDate_Dtp.Enabled = False
        DG_Entry.ReadOnly = True
        TransNavigation_Pnl.Enabled = True
        FindTrans_Btm.Enabled = True
        FiscalYear_Cbx.Enabled = True
        TransNo_Txt.Enabled = True

        PopulateFiscalYear()
        TransDate_Dtp.Value = Today
        TransDesc_Txt.Text = ""
        TransDesc_Txt.BackColor = Color.WhiteSmoke
        TransDate_Dtp.BackColor = Color.WhiteSmoke
        TransDesc_Lbl.BackColor = Color.Transparent
        TransDate_Lbl.BackColor = Color.Transparent
        TransNo_Txt.BackColor = Color.White
        Origin_Lbl.Text = ""
        DateCreated_Lbl.Text = ""
        CreatedBy_Lbl.Text = ""
        LastUpdated_Lbl.Text = ""
        GridCtr_Pnl.Enabled = False
        GridCtr_Pnl.BackColor = Color.WhiteSmoke
        For Each ctl As Object In GridCtr_Pnl.Controls
            ctl.FlatAppearance.BorderColor = Color.Silver
        Next
        FindTrans_Btm.Enabled = True
        DeleteRow_Btm.Enabled = False
        ClearGrid_Btm.Enabled = False
        SelectAcc_Btm.Enabled = False
        PLugDiff_Btm.Enabled = False
        Dim LabelFont As Font
        LabelFont = New Font("Level0f", 8.25, FontStyle.Regular)
        ' New-row creation is turned off before Rows.Clear, which leaves the grid with zero rows
        ' and no placeholder row for the user to type into.
        DG_Entry.AllowUserToAddRows = False
        DG_Entry.CancelEdit()
        DG_Entry.ClearSelection()
        DG_Entry.Rows.Clear()
        DG_Entry.AllowUserToAddRows = False
        DG_Entry.ReadOnly = True
        DG_Entry.BackgroundColor = Color.WhiteSmoke
        DG_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.GridColor = Color.Silver
        For Each col As DataGridViewColumn In DG_Entry.Columns

            col.HeaderCell.Style.BackColor = Color.WhiteSmoke
            col.HeaderCell.Style.ForeColor = Color.Black
            col.HeaderCell.Style.Font = LabelFont
        Next
        TransNo_Txt.Text = ""
        TransNo_Txt.Focus()
        Validate_Btm.Enabled = False
    End Sub

    ''' <summary>
    ''' Leaves edit mode without saving. Header fields are cleared only when TransID_Txt is empty,
    ''' meaning nothing has been stored yet. Otherwise the header is kept and the stored entry is
    ''' reloaded below.
    ''' </summary>
    Sub CancelDone()
        On Error Resume Next
        Focus_Txt.Focus()
        EditMode = False
        New_Btm.Enabled = True
        Save_Btm.Enabled = False
        Cancel_Btm.Enabled = False
        Validate_Btm.Enabled = False
        UploadFile_Btm.Enabled = False
        Upload_Btm.Enabled = False
        TransDate_Dtp.Enabled = False
        DG_Entry.ReadOnly = True
        TransNavigation_Pnl.Enabled = True
        FindTrans_Btm.Enabled = True
        FiscalYear_Cbx.Enabled = True
        TransNo_Txt.Enabled = True
        TransDesc_Txt.ReadOnly = True
        TransDesc_Txt.BackColor = Color.WhiteSmoke
        TransDate_Dtp.BackColor = Color.WhiteSmoke
        TransDesc_Lbl.BackColor = Color.Transparent
        TransDate_Lbl.BackColor = Color.Transparent
        TransNo_Txt.BackColor = Color.White
        If TransID_Txt.Text = "" Then
            PopulateFiscalYear()
            TransDate_Dtp.Value = Today
            TransDesc_Txt.Text = ""
            Origin_Lbl.Text = ""
            DateCreated_Lbl.Text = ""
            CreatedBy_Lbl.Text = ""
            LastUpdated_Lbl.Text = ""
        End If
        GridCtr_Pnl.Enabled = False
        GridCtr_Pnl.BackColor = Color.WhiteSmoke
        For Each ctl As Object In GridCtr_Pnl.Controls
            ctl.FlatAppearance.BorderColor = Color.Silver
        Next
        FindTrans_Btm.Enabled = True
        DeleteRow_Btm.Enabled = False
        ClearGrid_Btm.Enabled = False
        SelectAcc_Btm.Enabled = False
        PLugDiff_Btm.Enabled = False
        Dim LabelFont As Font
        LabelFont = New Font("Level0f", 8.25, FontStyle.Regular)
        DG_Entry.AllowUserToAddRows = False
        DG_Entry.CancelEdit()
        DG_Entry.ClearSelection()
        DG_Entry.Rows.Clear()
        DG_Entry.AllowUserToAddRows = False
        DG_Entry.ReadOnly = True
        DG_Entry.BackgroundColor = Color.WhiteSmoke
        DG_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.GridColor = Color.Silver
        For Each col As DataGridViewColumn In DG_Entry.Columns

            col.HeaderCell.Style.BackColor = Color.WhiteSmoke
            col.HeaderCell.Style.ForeColor = Color.Black
            col.HeaderCell.Style.Font = LabelFont
        Next

        NewInfo = "Transaction is cancelled!"
        Main_Frm.Status_Lbl.Text = NewInfo
        Main_Frm.InfoTimer.Enabled = True
        TransNo_Txt.Focus()
        ' EditMode was already set to False at the top, so only a non-empty TransNo_Txt decides
        ' this. FindEntry then reloads the saved entry for TransNo, discarding any grid edits.
        If TransNo_Txt.Text <> "" And EditMode = False Then
            TransNo_Txt.Text = TransNo
            FindEntry()
        End If
        Validate_Btm.Enabled = False
    End Sub

    ''' <summary>
    ''' Highlights the date label while the picker has focus.
    ''' </summary>
    Private Sub DateTimePicker1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TransDate_Dtp.GotFocus
        On Error Resume Next
        ' In a single-line If, both statements after Then depend on EditMode. Entering the date
        ' while editing re-enables Validate and disables Save, so a changed date must be validated
        ' again.
        If EditMode = True Then Validate_Btm.Enabled = True : Save_Btm.Enabled = False
        TransDate_Lbl.BackColor = Color.FromArgb(242, 180, 9)
        TransDate_Lbl.ForeColor = Color.White
        Dim LabelFont As Font
        LabelFont = New Font("Level0f", 8.25, FontStyle.Bold)
        TransDate_Lbl.Font = LabelFont
        ' When FromAccSelection is set, focus moves straight on to the grid instead of staying on
        ' the date picker.
        If FromAccSelection = True Then
            DG_Entry.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Returns the date label to its normal transparent, black, regular look when the picker loses
    ''' focus.
    ''' </summary>
    Private Sub DateTimePicker1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TransDate_Dtp.LostFocus
        On Error Resume Next
        TransDate_Lbl.BackColor = Color.Transparent
        TransDate_Lbl.ForeColor = Color.Black
        Dim LabelFont As Font
        LabelFont = New Font("Level0f", 8.25, FontStyle.Regular)
        TransDate_Lbl.Font = LabelFont
    End Sub

    ''' <summary>
    ''' The description label is highlighted only in edit mode. In that mode, focusing the
    ''' description also forces revalidation by swapping Save for Validate.
    ''' </summary>
    Private Sub TransDesc_Txt_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TransDesc_Txt.GotFocus
        On Error Resume Next
        Dim LabelFont As Font
        LabelFont = New Font("Level0f", 8.25, FontStyle.Bold)
        DG_Entry.ClearSelection()
        If EditMode = True Then
            TransDesc_Lbl.Font = LabelFont
            TransDesc_Lbl.BackColor = Color.FromArgb(242, 180, 9)
            TransDesc_Lbl.ForeColor = Color.White
            Validate_Btm.Enabled = True : Save_Btm.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Returns the description label to its normal look, whatever the edit mode.
    ''' </summary>
    Private Sub TransDesc_Txt_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles TransDesc_Txt.LostFocus
        On Error Resume Next
        Dim LabelFont As Font
        LabelFont = New Font("Level0f", 8.25, FontStyle.Regular)
        TransDesc_Lbl.Font = LabelFont
        TransDesc_Lbl.BackColor = Color.Transparent
        TransDesc_Lbl.ForeColor = Color.Black
    End Sub
    
    ''' <summary>
    ''' Runs the checks in a fixed order and returns at the first one that blocks: the date is
    ''' present and not before OBFirstDay, the fiscal year is active and unlocked, there are at
    ''' least two grid rows, debits and credits balance, and every line is complete. Save_Btm is
    ''' enabled only when the method reaches its end.
    ''' </summary>
    Public Sub Validate()
        On Error GoTo VErr
        Dim ContAcc As New Connection
        Dim JEcnn As New Connection
        Dim JErst As New Recordset
        Dim TestErst As New Recordset
        Dim StrSQL As String
        Dim InvalidInput As Boolean = False
        Dim G As Integer
        Focus_Txt.Focus()
        If TransDate_Dtp.Text = "" Then
            NewInfo = "Please enter the transaction date!"
            Console.Beep()
            Main_Frm.Status_Lbl.Text = NewInfo
            InfoAll = Main_Frm.Status_Lbl.Text
            TransDate_Dtp.Focus()
            Main_Frm.InfoTimer.Enabled = True
            Exit Sub
        End If
        If TransDate_Dtp.Value < OBFirstDay Then
            MsgBox("No Transactions can be made prior to the opening balances date!" + ControlChars.CrLf + "Please select another date post the opening balances date.", MsgBoxStyle.OkOnly, Me.Text)
            TransDate_Dtp.Focus()
            Exit Sub
        End If

        
        StrSQL = "select * from FiscalYears order by FiscalYears.FY"
        ContAcc.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<database-password>"
        ContAcc.Open()
        JErst.Open(StrSQL, ContAcc, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If JErst.RecordCount > 0 Then
            JErst.MoveFirst()
            ' The fiscal years are scanned in FY order for the one whose FirstDayinFY to
            ' LastDayinFY range contains the date. Exit For leaves G at the matching index, and
            ' the recordset stays on that row.
            For G = 0 To JErst.RecordCount - 1
                If TransDate_Dtp.Value >= JErst.Fields("FirstDayinFY").Value And TransDate_Dtp.Value <= JErst.Fields("LastDayinFY").Value Then

                    If JErst.Fields("Status").Value <> "Locked" Then
                        ' For a transaction that is already stored (TransID_Txt not empty),
                        ' NoCrossFY must approve the new date. Otherwise the entry would be moved
                        ' into a different fiscal year.
                        If TransID_Txt.Text <> "" Then
                            If NoCrossFY(TransDate_Dtp.Value, TransID_Txt.Text) = False Then
                                MsgBox("Transaction date cannot be changed to a date in a fiscal year other than the original Fiscal Year of that entry!" & ControlChars.CrLf & ControlChars.CrLf & "Please select a date that falls under the same Fiscal Year",
                                       MsgBoxStyle.OkOnly, Me.Text)
                                Console.Beep()
                                TransDate_Dtp.Focus()
                                JErst.Close()
                                ContAcc.Close()
                                Exit Sub
                            End If

                        End If
                        
                        Exit For
                    Else
                        MsgBox("No Transactions can be made to a locked Fiscal Year! Fiscal Year " & JErst.Fields("FY").Value & " is locked." & ControlChars.CrLf & "To unlock a fiscal year go to control/tools/fiscal years ", MsgBoxStyle.OkOnly, Me.Text)
                        TransDate_Dtp.Focus()
                        JErst.Close()
                        ContAcc.Close()
                        Exit Sub
                    End If
                End If
                JErst.MoveNext()
            Next
            ' When no row matched, the For loop ends with G equal to RecordCount. For example,
            ' with three fiscal years and no match, G is 3, so the date lies in a year that is not
            ' in the table yet.
            If G = JErst.RecordCount Then
                MsgBox("Activation is required for any new fiscal year! After activating the fiscal year, you will be able to post entries to it.", MsgBoxStyle.OkOnly, Me.Text)
                TransDate_Dtp.Focus()
                JErst.Close()
                ContAcc.Close()
                Exit Sub
            End If
        End If

        ' The fiscal year is read from the matched row while the cursor is still on it, before any
        ' MoveNext.
        FiscalYear = JErst.Fields("FY").Value
        TransMonth = FYMthsNoToIndex(Month(TransDate_Dtp.Value))

        FiscalYear_Cbx.Text = FiscalYear
        ' If the matched year is not the last one, the cursor steps to the following year. For
        ' example, with three years and a match at index 1, it moves to index 2. If that year
        ' already has carried-forward opening balances (OB_CF = "Y"), the user is warned, but
        ' validation continues.
        If G <> JErst.RecordCount - 1 Then
            JErst.MoveNext()
            If JErst.Fields("OB_CF").Value = "Y" Then
                MsgBox("Opening Balances were previously carried forward to fiscal year " & JErst.Fields("FY").Value & "." & ControlChars.CrLf & "Please note that you will need to re-run the balances carry forward function (in control/tools/fiscal years) so ELLEVIO can calculate the correct opening balances for " & JErst.Fields("FY").Value & ".", MsgBoxStyle.OkOnly, Me.Text)
            End If
        End If
        JErst.Close()
        ContAcc.Close()
        
        ' RowCount below 2 means the entry cannot have both a debit and a credit side.
        If DG_Entry.RowCount < 2 Then
            NewInfo = "Please enter both sides of the entry!"
            Console.Beep()
            Main_Frm.InfoTimer.Enabled = True
            Main_Frm.Status_Lbl.Text = NewInfo
            InfoAll = Main_Frm.Status_Lbl.Text
            Main_Frm.InfoTimer.Enabled = True
            Exit Sub
        End If
        ' Calculate fills TotalDr, TotalCr and TotalAmounts from the grid, and the checks below
        ' read those totals.
        Calculate()
        If TotalDr <> TotalCr Or TotalDr = 0 Or TotalCr = 0 Then
            MsgBox("Total Debit amounts has to be equal total credit amounts. Please check all lines and try again!", MsgBoxStyle.OkOnly, Me.Text)
        End If
        ' Validation stops here when TotalAmounts is nonzero or the entry has no value. The
        ' message above does not return by itself.
        If TotalAmounts <> 0 Or TotalDr = 0 Or TotalCr = 0 Then
            NewInfo = "Total Debits have to be equal total Credits. Please check the amounts entered!"
            Main_Frm.Status_Lbl.Text = NewInfo
            Console.Beep()
            Main_Frm.InfoTimer.Enabled = True
            InfoAll = Main_Frm.Status_Lbl.Text
            DG_Entry.Focus()
            DG_Entry.CurrentCell = DG_Entry.Rows(0).Cells(3)
            DG_Entry.CurrentCell.Selected = True
            Exit Sub
        End If
        
        ' Every grid row is checked. A row with a numeric amount must have an account name, a
        ' numeric account ID and a Dr/Cr choice. A row without an amount must be completely blank
        ' in columns 0, 1, 2 and 4.
        For G = 0 To DG_Entry.RowCount - 1
        If IsNumeric(DG_Entry.Item(3, G).Value) = True Then
            If DG_Entry.Item(0, G).Value = "" Or IsNumeric(DG_Entry.Item(1, G).Value) = False Or DG_Entry.Item(2, G).Value = "" Then
                NewInfo = "Please enter the GL account and select either Dr or Cr for the entered amount in this selected row!"
                Console.Beep()
                Main_Frm.Status_Lbl.Text = NewInfo
                Main_Frm.InfoTimer.Enabled = True
                InfoAll = Main_Frm.Status_Lbl.Text
                DG_Entry.Focus()
                DG_Entry.CurrentCell = DG_Entry.Rows(G).Cells(0)
                DG_Entry.CurrentCell.Selected = True
                Exit Sub
            Else
                ' Lookup failures do not stop the loop. Each bad ID or name is turned red and
                ' InvalidInput is set, so every faulty row gets marked in a single pass.
                If GetAccount(DG_Entry.Item(1, G).Value) = "" Then
                        InvalidInput = True
                        DG_Entry.Item(1, G).Style.ForeColor = Color.Red
                        NewInfo = "Please enter Valid account IDs in all rows!"
                    Main_Frm.Status_Lbl.Text = NewInfo
                    Main_Frm.InfoTimer.Enabled = True

                End If
                ' The name in column 0 is checked separately with GetAcc_ID, so a valid ID paired
                ' with an unknown name is still flagged.
                If GetAcc_ID(DG_Entry.Item(0, G).Value) = "" Then
                        InvalidInput = True
                        DG_Entry.Item(0, G).Style.ForeColor = Color.Red
                        NewInfo = "Please enter Valid account names in all rows!"
                    Main_Frm.Status_Lbl.Text = NewInfo
                    Main_Frm.InfoTimer.Enabled = True
                End If
            End If
        Else
            If DG_Entry.Item(0, G).Value <> "" Or IsNumeric(DG_Entry.Item(1, G).Value) = True Or DG_Entry.Item(2, G).Value <> "" Or DG_Entry.Item(4, G).Value <> "" Then
                NewInfo = "Please enter all required details in the grid!"
                Console.Beep()
                Main_Frm.Status_Lbl.Text = NewInfo
                Main_Frm.InfoTimer.Enabled = True
                InfoAll = Main_Frm.Status_Lbl.Text
                DG_Entry.Focus()
                DG_Entry.CurrentCell = DG_Entry.Rows(G).Cells(0)
                DG_Entry.CurrentCell.Selected = True
                Exit Sub
            End If
        End If
        Next
        ' Invalid accounts are reported only after the whole grid has been scanned, and Save stays
        ' disabled.
        If InvalidInput = True Then
            MsgBox("This entry couldn't be validated. Please check all of your inputs and try again!", MsgBoxStyle.OkOnly, Me.Text)
            Exit Sub
        End If
            DG_Entry.ClearSelection()
            ' Reaching this point is the only way Save_Btm becomes enabled, which is what lets
            ' SaveChanges be triggered.
            Save_Btm.Enabled = True
            Validate_Btm.Enabled = False
            NewInfo = "The transaction is validated. Please press the Save Button to save the Entry!"
            Main_Frm.Status_Lbl.Text = NewInfo
            InfoAll = Main_Frm.Status_Lbl.Text
            Exit Sub
' Any runtime error closes the fiscal-year recordset and its connection if they are open, then
' shows a generic message. Save stays disabled.
VErr:
        If JErst.State = ObjectStateEnum.adStateOpen Then JErst.Close()
        If ContAcc.State = ObjectStateEnum.adStateOpen Then ContAcc.Close()
        MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)
    End Sub

    ''' <summary>
    ''' Opens the account list only when the current cell is in column 1 (account ID) or column 0
    ''' (account name). FromForm passes this form's name to the list. Other columns do nothing.
    ''' </summary>
    Private Sub SelectAcc_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SelectAcc_Btm.Click
        On Error Resume Next
        If DG_Entry.CurrentCell.ColumnIndex = 1 Then
            AccountList_Frm.FromForm = Me.Name
            AccountList_Frm.ShowDialog()
        ElseIf DG_Entry.CurrentCell.ColumnIndex = 0 Then
            ' For the name column, ShowAccID is cleared before the dialog opens. The ID-column
            ' branch leaves ShowAccID as it was.
            ShowAccID = False
            AccountList_Frm.FromForm = Me.Name
            AccountList_Frm.ShowDialog()
        End If
    End Sub
#End Region
End Class
