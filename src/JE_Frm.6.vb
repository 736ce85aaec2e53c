' Handles the transaction register behind this form: it works out the first, last, next and
' previous transaction numbers for the current fiscal year and type, and drives the buttons that
' copy, reverse, edit, validate, save, cancel and delete an entry. The members share form-level
' state, chiefly FiscalYear, TransType, TransID, EditMode, Origin and the navigation numbers
' FirstTrans, LastTrans, NextTrans, PreviousTrans and CurrTrans. Copy clears the transaction ID
' and number, so a later Save click goes to Save rather than SaveChanges, and Reverse relies on
' Copy having run first. Delete removes GL lines and the transaction header in one database
' transaction, commits, and only then recalculates the affected accounts. Error paths call
' DBCheckCommunicated and dispose the form when DBConnected is False; otherwise they show a
' generic message.
Partial Public Class JE_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the navigation numbers from the Transactions rows that match FiscalYear and TransType,
    ''' ordered by Trans_No, and positions them around the number shown in TransNo_Txt.
    ''' </summary>
    Public Sub TransNavigation()
        On Error GoTo ErrorHandler
        ' These are zeroed first so that an empty register or an early error never leaves numbers
        ' from a previous fiscal year or type.
        FirstTrans = 0
        LastTrans = 0
        NextTrans = 0
        PreviousTrans = 0
        Dim cnNavigation As New ADODB.Connection
        Dim cnTrans As New ADODB.Connection
        Dim rsNavigation As New ADODB.Recordset
        Dim rs As New ADODB.Recordset
        Dim strSQL As String
        Dim i As Integer

        'Determine first, last, next and previous docs in the register
        strSQL = "select * from Transactions where Transactions.Fiscal_Year='" & Replace(FiscalYear, "'", "''") & "' and Transactions.Type='" & Replace(TransType, "'", "''") & "' order by Transactions.Trans_No"

        cnNavigation.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        cnNavigation.Open()

        ' A static cursor is used because RecordCount, MoveLast and MovePrevious are needed below,
        ' and a forward-only ADO cursor reports RecordCount as -1.
        rsNavigation.Open(strSQL, cnNavigation, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)

        ' If the register is empty, the first, last, next and previous numbers stay at the zero
        ' values set at the start, and the current number keeps its earlier value.
        If rsNavigation.RecordCount > 0 Then
            ' Because the query orders by Trans_No, the last and first rows give the highest and
            ' lowest numbers in the register.
            rsNavigation.MoveLast()
            LastTrans = rsNavigation.Fields("Trans_No").Value
            rsNavigation.MoveFirst()
            FirstTrans = rsNavigation.Fields("Trans_No").Value

            If Me.TransNo_Txt.Text <> "" Then
                ' These defaults wrap around, so Next points to the first record and Previous to
                ' the last unless a match below replaces them.
                NextTrans = FirstTrans
                PreviousTrans = LastTrans
                ' The first pass finds NextTrans: on a match that is not the last row it steps one
                ' row forward, reads the number and stops. If the match is the last row, NextTrans
                ' stays on LastTrans.
                For i = 0 To rsNavigation.RecordCount - 1
                    ' The match is against the text in TransNo_Txt, so unless the box holds a
                    ' number in the register, Next and Previous stay on the first and last records.
                    If rsNavigation.Fields("Trans_No").Value = Me.TransNo_Txt.Text Then
                        CurrTrans = rsNavigation.Fields("Trans_No").Value
                        If i < rsNavigation.RecordCount - 1 Then
                            rsNavigation.MoveNext()
                            NextTrans = rsNavigation.Fields("Trans_No").Value
                            Exit For
                        Else
                            NextTrans = LastTrans
                            If i > 1 Then
                                rsNavigation.MovePrevious()
                                rsNavigation.MovePrevious()
                                PreviousTrans = rsNavigation.Fields("Trans_No").Value
                            Else
                                If i > 0 Then
                                    rsNavigation.MovePrevious()
                                    PreviousTrans = rsNavigation.Fields("Trans_No").Value
                                Else
                                    PreviousTrans = FirstTrans
                                End If
                            End If
                        End If
                    End If
                    ' Advancing to the next row on each pass keeps the cursor in step with i; the
                    ' loop ends by count, so leaving the last row is never read.
                    rsNavigation.MoveNext()
                Next
100:            rsNavigation.MoveFirst()
                ' The second pass restarts from the first row and sets PreviousTrans. For a
                ' register of 3, 5 and 8, a box holding 5 gives Next 8 and Previous 3, 8 gives
                ' Next 8 and Previous 5, and 3 gives Next 5 and Previous 3.
                For i = 0 To rsNavigation.RecordCount - 1
                    If rsNavigation.Fields("Trans_No").Value = Me.TransNo_Txt.Text Then
                        CurrTrans = rsNavigation.Fields("Trans_No").Value
                        If i > 0 Then
                            rsNavigation.MovePrevious()
                            PreviousTrans = rsNavigation.Fields("Trans_No").Value
                            Exit For
                        Else
                            PreviousTrans = FirstTrans
                        End If
                    End If
                    rsNavigation.MoveNext()
                Next
            Else
                ' With no number in the box the current record is taken to be the first, so Next
                ' stays on the first and Previous wraps to the last.
                CurrTrans = FirstTrans
                NextTrans = FirstTrans
                PreviousTrans = LastTrans
            End If
200:
        End If

        rsNavigation.Close()
        cnNavigation.Close()
        Exit Sub

ErrorHandler:
        ' The state checks are needed because the error may come before the connection or
        ' recordset was opened.
        If rsNavigation.State = ADODB.ObjectStateEnum.adStateOpen Then rsNavigation.Close()
        If cnNavigation.State = ADODB.ObjectStateEnum.adStateOpen Then cnNavigation.Close()
        'Checks whether the DB connection is intact
        DBCheckCommunicated()
        ' A lost database connection closes the form outright rather than leaving it showing stale
        ' data.
        If DBConnected = False Then
            Me.Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", vbOKOnly, Me.Text)
        End If

    End Sub
    ''' <summary>
    ''' While the fiscal year box has focus, its label is shown in bold white on an orange
    ''' background; LostFocus below puts it back.
    ''' </summary>
    Private Sub FiscalYear_Cbx_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles FiscalYear_Cbx.GotFocus
        On Error Resume Next
        Dim LblFont1 As New Font("Level0f", 8.25!, FontStyle.Bold)

        Me.FiscalYear_Lbl.Font = LblFont1
        Me.FiscalYear_Lbl.BackColor = Color.FromArgb(242, 180, 9)
        Me.FiscalYear_Lbl.ForeColor = Color.White

    End Sub
    Private Sub FiscalYear_Cbx_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles FiscalYear_Cbx.LostFocus
        On Error Resume Next
        Dim LblFont1 As New Font("Level0f", 8.25!, FontStyle.Regular)

        Me.FiscalYear_Lbl.Font = LblFont1

        Me.FiscalYear_Lbl.BackColor = Color.Transparent
        Me.FiscalYear_Lbl.ForeColor = Color.Black

    End Sub
    Private Sub FiscalYear_Cbx_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FiscalYear_Cbx.SelectedIndexChanged
        On Error Resume Next

        ' Copy disables this box before clearing its selection, so this check keeps that
        ' programmatic change from resetting the form.
        If Me.FiscalYear_Cbx.Enabled = True Then
            ' The "...Setup..." item is not a real year: it opens the control form and clicks
            ' through to the fiscal year settings.
            If Me.FiscalYear_Cbx.Text = "...Setup..." Then
                Main_Frm.Control_Btm.PerformClick()
                Control_Frm.Focus()
                Control_Frm.Activate()
                Control_Frm.InitialSetup_Btm.PerformClick()
                Control_Frm.FiscalYear_Btm.PerformClick()
                Control_Frm.FYSettings_Btm.PerformClick()
                ' Reselecting index 0 raises this handler again, so whatever item 0 holds goes
                ' through the same checks.
                Me.FiscalYear_Cbx.SelectedIndex = 0
            Else

                ' Reset runs before the new year is stored in FiscalYear.
                Reset()
                Me.FiscalYear = Me.FiscalYear_Cbx.Text
            End If
        End If
    End Sub
    Private Sub TransDate_Dtp_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransDate_Dtp.ValueChanged
        Try
            ' In edit mode a date change disables Save and enables Validate, so the entry has to
            ' be validated again before it can be saved.
            If Me.EditMode = True Then
                Me.Validate_Btm.Enabled = True
                Me.Save_Btm.Enabled = False
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub DG_Entry_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DG_Entry.LostFocus
        On Error Resume Next
        DG_Entry.ClearSelection()
    End Sub

    Private Sub CreateNew_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles New_Btm.Click
        On Error Resume Next
        Me.CreateNew()
    End Sub
    Private Sub Save_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Save_Btm.Click
        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor
        ' An empty transaction ID means the entry has never been stored, so it is inserted;
        ' otherwise the stored entry is updated.
        If TransID_Txt.Text = "" Then
            Save()
        Else
            SaveChanges()
        End If

        Me.Cursor = Cursors.Default
    End Sub
    Private Sub Validate_Btm_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Validate_Btm.Click
        On Error Resume Next
        Validate()
    End Sub
    Private Sub Cancel_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Btm.Click
        On Error Resume Next
        ' Only Yes runs CancelDone; both No and Cancel leave the entry as it is.
        If Not MsgBox("Are you sure you want to cancel this entry?", MsgBoxStyle.YesNoCancel, Me.Text) = MsgBoxResult.Yes Then
        Else
            CancelDone()
        End If
    End Sub
    Private Sub Info_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Info_Btm.Click
        On Error Resume Next
        If Me.Info_Pnl.Visible = True Then
            Me.Info_Pnl.Visible = False
        Else
            Me.Info_Pnl.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Turns the entry on screen into a new, unsaved entry: the grid lines are kept, but the ID,
    ''' number and record details are cleared and the date becomes today.
    ''' </summary>
    Public Sub Copy()
        On Error GoTo ErrorHandler

        'Checks whether the DB connection is intact
        DBCheckCommunicated()
        If DBConnected = False Then
            Me.Dispose()
            GC.Collect()
            Exit Sub
        End If

        Dim j, k As Integer
        Dim GridFont As Font

        Me.EditMode = True
        Me.Origin = "Copied"
        ' Clearing TransID_Txt is what makes a later Save click insert a new transaction instead
        ' of changing the source one.
        Me.TransID_Txt.Text = ""
        Me.TransNo_Txt.Text = ""
        Me.Origin_Lbl.Text = ""
        Me.DateCreated_Lbl.Text = ""
        Me.CreatedBy_Lbl.Text = ""
        Me.LastUpdated_Lbl.Text = ""

        ' The box is disabled before its selection is cleared, so SelectedIndexChanged does
        ' nothing for this change.
        Me.FiscalYear_Cbx.Enabled = False
        Me.FiscalYear_Cbx.SelectedItem = Nothing
        Me.TransNo_Txt.Enabled = False
        Me.TransDate_Dtp.Enabled = True
        Me.TransNavigation_Pnl.Enabled = False
        Me.FindTrans_Btm.Enabled = False
        Me.TransDesc_Txt.ReadOnly = False
        Me.TransDesc_Txt.Focus()

        Me.New_Btm.Enabled = False
        Me.Validate_Btm.Enabled = True
        Me.Save_Btm.Enabled = True
        Me.Cancel_Btm.Enabled = True
        Me.Edit_Btm.Enabled = False
        Me.Delete_Btm.Enabled = False
        Me.Copy_Btm.Enabled = False
        Me.Reverse_Btm.Enabled = False

        Me.TransDesc_Txt.BackColor = Color.White
        Me.TransDate_Dtp.Value = Today
        Me.TransDate_Dtp.Focus()

        ' The copied lines stay in the grid; only their editing and colours change here, and no
        ' new rows can be added by the user.
        Me.DG_Entry.AllowUserToAddRows = False
        Me.DG_Entry.ReadOnly = False

        Me.DG_Entry.GridColor = Color.DodgerBlue
        Me.DG_Entry.BackgroundColor = Color.White
        Me.DG_Entry.DefaultCellStyle.BackColor = Color.White
        Me.DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.White
        Me.GridCtr_Pnl.Enabled = True

        For j = 0 To DG_Entry.RowCount - 1
            For k = 0 To DG_Entry.Columns.Count - 1
                Me.DG_Entry.Item(k, j).Style.BackColor = Color.White
            Next
        Next

        GridFont = New Font("Level0f", 8.25!, FontStyle.Regular)
        ' Columns are typed as Object, so the header style members are resolved at run time.
        For Each dgvC As Object In Me.DG_Entry.Columns
            dgvC.headercell.style.backcolor = Color.CadetBlue
            dgvC.HeaderCell.Style.Font = GridFont
            dgvC.HeaderCell.style.forecolor = Color.White
        Next
        If Not Me.DG_Entry.CurrentCell Is Nothing Then
            Me.DG_Entry.ClearSelection()
        End If

        Me.TransDate_Dtp.Focus()

        Exit Sub

ErrorHandler:
        MsgBox("An error has occurred. Please try again later!", vbOKOnly, Me.Text)

    End Sub
    ''' <summary>
    ''' Deletes the transaction whose ID is in TransID, with its GL lines, then recalculates the
    ''' movements and balances of every account in DeletedAcc.
    ''' </summary>
    Public Sub Delete()
        On Error GoTo ErrorHandler
        Dim rsDel As New ADODB.Recordset
        Dim cmd As New ADODB.Command
        Dim cn As New ADODB.Connection
        Dim i As Integer

        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        cn.Open()
        ' Both deletes run inside one database transaction, so a failure between them rolls back
        ' both.
        cn.BeginTrans()

        cmd.ActiveConnection = cn
        cmd.CommandText = "Delete from GL where GL.Trans_Id='" & Replace(TransID, "'", "''") & "'"
        cmd.Execute()

        cmd.CommandText = "Delete from Transactions where Transactions.Trans_Id='" & Replace(TransID, "'", "''") & "'"
        cmd.Execute()

        'Populate DeletedAcc with the Gl accounts affected by the deletion
        GetDeletedGL(FiscalYear, TransID)

        ' The commit happens only after GetDeletedGL has run; the balance recalculation below runs
        ' after the connection is closed.
        If cn.State = ConnectionState.Open Then
            cn.CommitTrans()
            cn.Close()
        End If

        'Calculate movements and balanaces of all accounts affected by the deletion
        For i = 0 To DeletedAcc.Count - 1
            CalcMovBal(FiscalYear, DeletedAcc(i))
        Next

        Me.TransID_Txt.Text = ""
        Me.TransNo_Txt.Text = ""

        Me.DeleteDone()
        MsgBox("Transaction Deleled successfully!")
        Exit Sub

ErrorHandler:
        ' Only an error raised while the connection is still open is rolled back; an error in the
        ' recalculation loop comes after the commit, so the deletion stays.
        If cn.State = ConnectionState.Open Then
            cn.RollbackTrans()
            cn.Close()
        End If
        'Checks whether the DB connection is intact
        DBCheckCommunicated()
        If DBConnected = False Then
            Me.Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", vbOKOnly, Me.Text)
        End If

    End Sub

    Private Sub DateCreated_Lbl_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateCreated_Lbl.TextChanged
        On Error Resume Next
        ' The info panel background shows whether record details are present: WhiteSmoke when the
        ' date label is empty, Snow otherwise.
        If Me.DateCreated_Lbl.Text = "" Then
            Me.Info_Pnl.BackColor = Color.WhiteSmoke
        Else
            Me.Info_Pnl.BackColor = Color.Snow
        End If
    End Sub
    Private Sub Search_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindTrans_Btm.Click
        On Error Resume Next
        Me.TransNo_Txt.Focus()
        ' The list form is told which form opened it and which fiscal year to list before it is
        ' shown modally.
        DocList_Frm.FromForm = Me.Name
        DocList_Frm.FiscalYear = Me.FiscalYear
        DocList_Frm.ShowDialog()
    End Sub
    Private Sub Copy_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Copy_Btm.Click
        Me.Copy()
    End Sub

    Private Sub Edit_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Edit_Btm.Click
        On Error Resume Next
        ' The check uses the transaction date, so an entry dated in a locked fiscal year cannot be
        ' opened for editing.
        If FYLocked(TransDate_Dtp.Value) Then
            MsgBox("This Transaction cannot be edted because Fiscal Year " & FiscalYear & " is closed!", MsgBoxStyle.Critical, Me.Text)
            TransDate_Dtp.Focus()
        Else
            Me.Edit()
        End If
    End Sub
    ''' <summary>
    ''' Copies the entry, then swaps the Dr and Cr markers in grid column 2 of each row; a row
    ''' marked Dr becomes Cr and a row marked Cr becomes Dr.
    ''' </summary>
    Private Sub Reverse_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Reverse_Btm.Click
        Dim i As Integer
        Me.Copy()
        ' This replaces the "Copied" origin that Copy sets.
        Me.Origin = "Reversal"

        For i = 0 To Me.DG_Entry.RowCount - 1
            If Me.DG_Entry.Item(2, i).Value = "Dr" Then
                Me.DG_Entry.Item(2, i).Value = "Cr"
            ElseIf Me.DG_Entry.Item(2, i).Value = "Cr" Then
                Me.DG_Entry.Item(2, i).Value = "Dr"
            End If
        Next
    End Sub
    Private Sub UploadFile_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UploadFile_Btm.Click
        On Error Resume Next

        ' The upload only runs when InitialSettings.Validated returns True.
        If InitialSettings.Validated() Then
            PopulateUploadFile()
        End If
    End Sub
End Class
