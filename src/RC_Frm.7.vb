' Handles a receipt form's record navigation, lookup and edit mode, reading an Access database
' through ADODB with a fresh connection per call. TransNavigation scans the Transactions rows for
' the current fiscal year and type, then stores the first, last, current, next and previous
' transaction numbers in form-level fields. The four navigation buttons call it, put the chosen
' number into TransNo_Txt and TransNo, and then call FindEntry. Edit unlocks the form and refills
' DG_Entry with the selected customer's invoices, marking those this receipt already pays and
' adding the Total Applied and Total Unapplied rows.
Imports ADODB
Partial Public Class RC_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets FirstTrans, LastTrans, CurrTrans, NextTrans and PreviousTrans from the rows sorted by
    ''' Trans_No. If TransNo_Txt matches no row, NextTrans stays FirstTrans and PreviousTrans stays
    ''' LastTrans, so navigation wraps around. Example with numbers 5, 8, 12: current 8 gives next
    ''' 12 and previous 5; current 12 gives next 12 and previous 8; current 5 gives next 8 and
    ''' previous 5.
    ''' </summary>
    Public Sub TransNavigation()
        ' Any failure is skipped, so First, Last, Next and Previous stay at the zero values set
        ' at the start of the call.
        On Error Resume Next
        FirstTrans = 0
        LastTrans = 0
        NextTrans = 0
        PreviousTrans = 0
        Dim TransNavSQLStr As String
        Dim NavCnt As Integer
        Dim TransNavConn As New ADODB.Connection
        Dim TransNavCn As New ADODB.Connection
        Dim TransNavRst As New ADODB.Recordset
        Dim TransNavRs As New ADODB.Recordset
        ' Single quotes in FiscalYear and TransType are doubled so they stay inside the SQL string
        ' literals.
        TransNavSQLStr = "select * from Transactions where Transactions.Fiscal_Year='" & Replace(FiscalYear, "'", "''") &
            "' and Transactions.Type='" & Replace(TransType, "'", "''") & "' order by Transactions.Trans_No"

        With TransNavConn
            .ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
            .Open()
        End With
        ' A static cursor is used so RecordCount is known and the cursor can move both forward and
        ' back, which both scans below need.
        TransNavRst.Open(TransNavSQLStr, TransNavConn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        With TransNavRst
            If .RecordCount > 0 Then
                .MoveLast()
                LastTrans = .Fields("Trans_No").Value
                .MoveFirst()
                FirstTrans = .Fields("Trans_No").Value
                If TransNo_Txt.Text <> "" Then
                    NextTrans = FirstTrans
                    PreviousTrans = LastTrans
                    ' The first pass finds the row whose Trans_No equals the text in TransNo_Txt
                    ' and reads the next row's number. When the match is the last row, NextTrans
                    ' stays on LastTrans.
                    For NavCnt = 0 To .RecordCount - 1
                        If TransNavRst.Fields("Trans_No").Value = TransNo_Txt.Text Then
                            CurrTrans = .Fields("Trans_No").Value
                            If NavCnt < .RecordCount - 1 Then
                                .MoveNext()
                                NextTrans = .Fields("Trans_No").Value
                                Exit For
                            Else
                                NextTrans = LastTrans
                                If NavCnt > 1 Then
                                    .MovePrevious()
                                    .MovePrevious()
                                    PreviousTrans = .Fields("Trans_No").Value
                                Else
                                    If NavCnt > 0 Then
                                        .MovePrevious()
                                        PreviousTrans = .Fields("Trans_No").Value
                                    Else
                                        PreviousTrans = FirstTrans
                                    End If
                                End If
                            End If
                        End If
                        .MoveNext()
                    Next
100:
                    ' The second pass starts from the first row again and sets PreviousTrans to
                    ' the row just before the match, overriding any value from the first pass.
                    ' When the match is the first row, PreviousTrans is FirstTrans.
                    .MoveFirst()
                    For NavCnt = 0 To .RecordCount - 1
                        If TransNavRst.Fields("Trans_No").Value = TransNo_Txt.Text Then
                            CurrTrans = .Fields("Trans_No").Value
                            If NavCnt > 0 Then
                                .MovePrevious()
                                PreviousTrans = .Fields("Trans_No").Value
                                Exit For
                            Else
                                PreviousTrans = FirstTrans
                            End If
                        End If
                        .MoveNext()
                    Next
                Else
                    ' An empty TransNo_Txt is treated as sitting on the first transaction, so Next
                    ' goes to the first record and Previous wraps to the last.
                    CurrTrans = FirstTrans
                    NextTrans = FirstTrans
                    PreviousTrans = LastTrans
                End If
200:
            End If

        End With
        TransNavRst.Close()
        TransNavConn.Close()
    End Sub
    Private Sub TransLast_Btm_Click(sender As Object, e As EventArgs) Handles TransLast_Btm.Click
        On Error Resume Next
        TransNavigation()
        ' A zero NextTrans is the only sign of no navigation data. If no records are found, the
        ' values stay at zero.
        If NextTrans <> 0 Then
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
    ''' Moves to NextTrans, which TransNavigation sets to the current number when the current row is
    ''' the last one, so at the end the same record is loaded again.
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
    ''' PreviousTrans is zero only when TransNavigation found no rows or failed, which is when the
    ''' status message is shown instead.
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

    ''' <summary>
    ''' NextTrans is tested instead of FirstTrans; it is nonzero whenever rows were found, as in the
    ''' Last button.
    ''' </summary>
    Private Sub TransFirst_Btm_Click(sender As Object, e As EventArgs) Handles TransFirst_Btm.Click
        On Error Resume Next
        TransNavigation()
        If NextTrans <> 0 Then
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
    ''' "...Setup..." in FiscalYear_Cbx stands for fiscal years not yet configured. A Yes answer
    ''' opens the control form and clicks its setup buttons in the order shown. In edit mode, any
    ''' date change turns Save off and Validate on, so the entry has to be validated again before it
    ''' can be saved.
    ''' </summary>
    Private Sub TransDate_Dtp_ValueChanged(sender As Object, e As EventArgs) Handles TransDate_Dtp.ValueChanged
        Try
            If FiscalYear_Cbx.Text = "...Setup..." Then
                If MsgBox("Fiscal Years settings need to be completed first before posting any entries!" & vbCrLf & vbCrLf &
                          "The setup will take just few seconds. Would you like to start it now?", MsgBoxStyle.YesNoCancel, "Journal Entries") = vbYes Then
                    Main_Frm.Control_Btm.PerformClick()
                    Control_Frm.Focus()
                    Control_Frm.Activate()
                    Control_Frm.InitialSetup_Btm.PerformClick()
                    Control_Frm.FiscalYear_Btm.PerformClick()
                    Control_Frm.FYSettings_Btm.PerformClick()
                End If
            Else
                If EditMode Then
                    Validate_Btm.Enabled = True
                    Save_Btm.Enabled = False
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' The list form receives the calling form's name, the "RC" type and the fiscal year before it
    ''' opens modally. Its selection is handled by the list form itself.
    ''' </summary>
    Private Sub Find_Btm_Click(sender As Object, e As EventArgs) Handles FindTrans_Btm.Click
        On Error Resume Next
        TransNo_Txt.Focus()
        SO_SI_List_Frm.FromForm = Me.Name
        SO_SI_List_Frm.TransType = "RC"
        SO_SI_List_Frm.FiscalYear = FiscalYear
        SO_SI_List_Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Errors are skipped one statement at a time, so a failed step such as CDec on an empty amount
    ''' leaves its target unchanged while the rest still runs.
    ''' </summary>
    Public Sub Edit()
        On Error Resume Next
        Dim InvNavSQLStr As String
        Dim RCDetailsSQLStr As String
        Dim NextRow As Integer
        Dim Row As Integer
        Dim Col As Integer
        Dim NavData As New ADODB.Connection
        Dim RCData As New ADODB.Connection
        Dim RCDetailsData As New ADODB.Connection
        Dim NavRst As New ADODB.Recordset
        Dim RCDetailsRst As New ADODB.Recordset
        Dim TransListRs As New ADODB.Recordset


        NextRow = 0
        ' The period and the amount are captured before the date picker and the amount box become
        ' editable, so they hold the values as loaded.
        OldPeriod = PeriodCol(InitialSettings.FYMthsNoToIndex(TransDate_Dtp.Value.Month))
        BeforeEditTransAmount = CDec(Amount_Txt.Text)
        EditMode = True
        TransDate_Dtp.Enabled = True
        ReceiptDate_Dtp.Enabled = True
        DueDate_Dtp.Enabled = True
        FiscalYear_Cbx.Enabled = False
        TransNavigation_Pnl.Enabled = False
        FindTrans_Btm.Enabled = False
        TransDesc_Txt.ReadOnly = False
        DG_Entry.Enabled = True
        TransDate_Dtp.Focus()
        New_Btm.Enabled = False
        Save_Btm.Enabled = False
        Validate_Btm.Enabled = True
        Cancel_Btm.Enabled = True
        Edit_Btm.Enabled = False
        Delete_Btm.Enabled = False
        ReceiptType_Cbx.Enabled = True
        CheckNo_Txt.ReadOnly = False
        ReceiptNo_Txt.ReadOnly = False
        CustomerBank_Txt.ReadOnly = False
        FindTrans_Btm.Enabled = False
        TransDesc_Txt.ReadOnly = False
        Amount_Txt.ReadOnly = False
        CheckNo_Txt.BackColor = Color.White
        ReceiptNo_Txt.BackColor = Color.White
        CustomerBank_Txt.BackColor = Color.White
        Amount_Txt.BackColor = Color.White
        ReceiptType_Cbx.BackColor = Color.White
        TransDesc_Txt.BackColor = Color.White
        DG_Entry.Enabled = True
        DG_Entry.GridColor = Color.Silver
        DG_Entry.BackgroundColor = Color.White
        DG_Entry.DefaultCellStyle.BackColor = Color.White
        DG_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.White

        Dim HeaderCellStyle As New Font("Level0f", 8.25, FontStyle.Bold)

        ' Every column header gets the CadetBlue and white bold style for edit mode.
        For Each GridCol As Object In DG_Entry.Columns
            GridCol.HeaderCell.Style.BackColor = Color.CadetBlue
            GridCol.HeaderCell.Style.ForeColor = Color.White
            GridCol.HeaderCell.Style.Font = HeaderCellStyle
        Next
        ' Rows below RowCount - 2 are reset to white; the last two rows are left with their own
        ' colours.
        For Row = 0 To DG_Entry.RowCount - 1
            If Row < DG_Entry.RowCount - 2 Then
                For Col = 0 To DG_Entry.ColumnCount - 1
                    DG_Entry(Col, Row).Style.BackColor = Color.White
                Next
            End If
        Next
        ' The pre-edit amount list and the Applied total are cleared so repeated calls to Edit do
        ' not add to old values.
        BeforeEditInvAmount.Clear()
        Applied = 0
        With RCData
            .ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
            .Open()
        End With
        If Customer_Cbx.Text <> "" Then
            DG_Entry.Rows.Clear()
            ' Lists every sales invoice of the selected customer by date. Each invoice is then
            ' checked for a RC_Details line that ties it to this receipt's TransID.
            InvNavSQLStr = "select * from SI where SI.CustomerAcc_ID='" & Replace(GlobalSubs.GetAcc_ID(Customer_Cbx.Text), "'", "''") & "' order by SI.Trans_Date"
            With NavData
                .ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
                .Open()
            End With
            NavRst.Open(InvNavSQLStr, NavData, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            If NavRst.RecordCount > 0 Then
                NavRst.MoveFirst()
                For Row = 0 To NavRst.RecordCount - 1
                    RCDetailsSQLStr = "select * from RC_Details where RC_Details.Trans_ID ='" & Replace(TransID, "'", "''") &
                "' and RC_Details.Inv_Trans_ID='" & Replace(NavRst.Fields("Trans_ID").Value & "", "'", "''") & "' " & " order by RC_Details.Line_Index"
                    RCDetailsRst.Open(RCDetailsSQLStr, RCData, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                    ' When this receipt already pays the invoice, the row is ticked and column 7
                    ' holds the amount received. Column 6 adds that amount back to the open
                    ' balance, so it shows what was due before this receipt. Example: Total 1000,
                    ' AmtPaid 600 including 400 from this receipt gives a balance of 800 and an
                    ' applied amount of 400.
                    If RCDetailsRst.RecordCount > 0 Then
                        RCDetailsRst.MoveFirst()
                        DG_Entry.Rows.Add()
                        DG_Entry(0, NextRow).Value = True
                        DG_Entry(1, NextRow).Value = NavRst.Fields("Trans_ID").Value
                        DG_Entry(2, NextRow).Value = NavRst.Fields("SI_No").Value
                        DG_Entry(3, NextRow).Value = NavRst.Fields("Trans_Date").Value
                        DG_Entry(4, NextRow).Value = NavRst.Fields("Due_Date").Value
                        DG_Entry(5, NextRow).Value = NavRst.Fields("Total").Value
                        DG_Entry(5, NextRow).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        If NavRst.Fields("AmtPaid").Value IsNot DBNull.Value Then
                            DG_Entry(6, NextRow).Value = NavRst.Fields("Total").Value - NavRst.Fields("AmtPaid").Value + RCDetailsRst.Fields("AmtReceived").Value
                        Else
                            DG_Entry(6, NextRow).Value = NavRst.Fields("Total").Value + RCDetailsRst.Fields("AmtReceived").Value
                        End If
                        DG_Entry(6, NextRow).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        DG_Entry(7, NextRow).Value = RCDetailsRst.Fields("AmtReceived").Value
                        DG_Entry(7, NextRow).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        Applied += RCDetailsRst.Fields("AmtReceived").Value
                        NextRow = NextRow + 1
                    Else
                        ' Invoices this receipt does not touch are listed unticked with zero
                        ' applied, and only when their Status is not "Paid".
                        If NavRst.Fields("Status").Value <> "Paid" Then
                            DG_Entry.Rows.Add()
                            DG_Entry(1, NextRow).Value = NavRst.Fields("Trans_ID").Value
                            DG_Entry(2, NextRow).Value = NavRst.Fields("SI_No").Value
                            DG_Entry(3, NextRow).Value = NavRst.Fields("Trans_Date").Value
                            DG_Entry(4, NextRow).Value = NavRst.Fields("Due_Date").Value
                            DG_Entry(5, NextRow).Value = NavRst.Fields("Total").Value
                            DG_Entry(5, NextRow).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                            If NavRst.Fields("AmtPaid").Value IsNot DBNull.Value Then
                                DG_Entry(6, NextRow).Value = NavRst.Fields("Total").Value - NavRst.Fields("AmtPaid").Value
                            Else
                                DG_Entry(6, NextRow).Value = NavRst.Fields("Total").Value
                            End If
                            DG_Entry(6, NextRow).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                            DG_Entry(7, NextRow).Value = 0
                            DG_Entry(7, NextRow).Style.Alignment = DataGridViewContentAlignment.MiddleRight
                            NextRow += 1
                        End If
                    End If

                    ' RCDetailsRst is reused for each invoice, so it must be closed before the
                    ' next Open on the same object.
                    RCDetailsRst.Close()
                    NavRst.MoveNext()
                Next
            End If
            RCData.Close()
            NavRst.Close()
            NavData.Close()
            ' Each invoice row's pre-edit applied amount is stored under its row index, before the
            ' two total rows are appended.
            If DG_Entry.RowCount > 0 Then
                For Row = 0 To DG_Entry.RowCount - 1
                    BeforeEditInvAmount.Add(Row, DG_Entry(7, Row).Value)
                Next
            End If

            ' Row holds the value left by the last For loop that ran; after the loop above it
            ' equals the number of invoice rows. The two total rows are added only when it is
            ' greater than zero.
            If Row > 0 Then
                DG_Entry.Rows.Add()
                Row = DG_Entry.RowCount - 1
                DG_Entry(1, Row).Value = "Total Applied"
                DG_Entry(1, Row).Style.BackColor = Color.CornflowerBlue
                DG_Entry(2, Row).Style.BackColor = Color.CornflowerBlue
                DG_Entry(3, Row).Style.BackColor = Color.CornflowerBlue
                DG_Entry(4, Row).Style.BackColor = Color.CornflowerBlue
                DG_Entry(5, Row).Style.BackColor = Color.CornflowerBlue
                DG_Entry(6, Row).Style.BackColor = Color.CornflowerBlue
                DG_Entry(7, Row).Style.BackColor = Color.CornflowerBlue
                DG_Entry(1, Row).Style.ForeColor = Color.Yellow
                DG_Entry(7, Row).Style.ForeColor = Color.Yellow
                ' The Total Applied row shows AppliedAmount, and both total rows are made
                ' read-only in the tick and amount columns.
                DG_Entry(7, Row).Value = AppliedAmount
                DG_Entry(0, Row).ReadOnly = True
                DG_Entry(7, Row).ReadOnly = True
                DG_Entry(7, Row).Style.Alignment = DataGridViewContentAlignment.MiddleRight

                DG_Entry.Rows.Add()
                Row = DG_Entry.RowCount - 1
                DG_Entry(1, Row).Value = "Total Unapplied"
                DG_Entry(1, Row).Style.BackColor = Color.Yellow
                DG_Entry(2, Row).Style.BackColor = Color.Yellow
                DG_Entry(3, Row).Style.BackColor = Color.Yellow
                DG_Entry(4, Row).Style.BackColor = Color.Yellow
                DG_Entry(5, Row).Style.BackColor = Color.Yellow
                DG_Entry(6, Row).Style.BackColor = Color.Yellow
                DG_Entry(7, Row).Style.BackColor = Color.Yellow
                DG_Entry(1, Row).Style.ForeColor = Color.Blue
                DG_Entry(7, Row).Style.ForeColor = Color.Blue
                DG_Entry(7, Row).Value = 0
                DG_Entry(0, Row).ReadOnly = True
                DG_Entry(7, Row).ReadOnly = True
                DG_Entry(7, Row).Style.Alignment = DataGridViewContentAlignment.MiddleRight

            End If

            ' Row now points at the Total Unapplied row, which receives the receipt amount minus
            ' the amounts already applied. Example: a receipt of 1000 with 400 and 300 applied
            ' shows 300 unapplied.
            If Amount_Txt.Text <> "" Then
                If DG_Entry.RowCount > 0 Then
                    TransAmount = CDec(Amount_Txt.Text)
                    UnappliedAmount = TransAmount
                    UnappliedAmount = TransAmount - Applied
                    DG_Entry(7, Row).Value = UnappliedAmount
                    AutoApply_Btm.Enabled = True
                    DG_Entry.ClearSelection()
                End If
            End If
        End If

        With RCDetailsData
            .ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
            .Open()
        End With
        RCDetailsData.Close()
        ' RCData stays open when Customer_Cbx is empty, because only the customer branch closes
        ' it, so it is closed here when still open.
        If RCData.State = ObjectStateEnum.adStateOpen Then RCData.Close()
        If DG_Entry.CurrentCell IsNot Nothing Then
            DG_Entry.ClearSelection()
        End If

    End Sub

End Class
