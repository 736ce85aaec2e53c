Partial Public Class GE_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when an edit in the credit grid ends, and only in EditMode. It restyles the edited
    ''' column's header, tidies amount entries, decides whether the clear button has anything to
    ''' clear, and fills a row from the COA table by account name (column 0) or ID (column 1). It
    ''' ends with Calculate. Under On Error Resume Next, a failing step is skipped and the handler
    ''' carries on with the next line.
    ''' </summary>
    Private Sub Cr_Entry_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Cr_Entry.CellEndEdit
        On Error Resume Next
        If EditMode Then
            Dim Rate As Decimal

            ' The branch is chosen by the current cell and applies only to writable columns. A
            ' CadetBlue header with white text marks a column that has been edited.
            If Cr_Entry.CurrentCell.ColumnIndex = 0 And Cr_Entry.Columns(0).ReadOnly = False Then
                Account2.HeaderCell.Style.BackColor = Color.CadetBlue
                Account2.HeaderCell.Style.ForeColor = Color.White
            ElseIf Cr_Entry.CurrentCell.ColumnIndex = 1 And Cr_Entry.Columns(1).ReadOnly = False Then
                AccID2.HeaderCell.Style.BackColor = Color.CadetBlue
                AccID2.HeaderCell.Style.ForeColor = Color.White
            ElseIf Cr_Entry.CurrentCell.ColumnIndex = 3 And Cr_Entry.Columns(3).ReadOnly = False Then
                Amount2.HeaderCell.Style.BackColor = Color.CadetBlue
                Amount2.HeaderCell.Style.ForeColor = Color.White
                ' A numeric amount is read into a Decimal and written back, so the cell holds a
                ' number rather than the typed text. For example, "1200.5" becomes 1200.5 and the
                ' row is marked "Cr" in column 2. Non-numeric text is left as typed.
                If IsNumeric(Cr_Entry.Item(3, e.RowIndex).Value) Then
                    Rate = Cr_Entry.Item(3, e.RowIndex).Value
                    Cr_Entry.Item(3, e.RowIndex).Value = Rate
                    Cr_Entry.Item(2, e.RowIndex).Value = "Cr"
                End If
            ElseIf Cr_Entry.CurrentCell.ColumnIndex = 4 And Cr_Entry.Columns(4).ReadOnly = False Then
                Desc2.HeaderCell.Style.BackColor = Color.CadetBlue
                Desc2.HeaderCell.Style.ForeColor = Color.White
            End If

            ' All five headers go back to RegularLevelFont whichever branch ran above, so only the
            ' colour marks an edited column.
            Dim HeadFont As Font = RegularLevelFont
            Account2.HeaderCell.Style.Font = HeadFont
            AccID2.HeaderCell.Style.Font = HeadFont
            DrCr2.HeaderCell.Style.Font = HeadFont
            Amount2.HeaderCell.Style.Font = HeadFont
            Desc2.HeaderCell.Style.Font = HeadFont

            Dim conn As New ADODB.Connection
            Dim rs As New ADODB.Recordset
            Dim str As String

            ' The button starts disabled and is enabled by any cell with content. That means
            ' non-empty text in columns 0, 2 or 4, or a non-zero value in the other columns.
            ' DBNull cells are skipped. The scan runs bottom to top over every row, including the
            ' new row.
            ClearCrGrid_Btm.Enabled = False
            For m As Integer = Cr_Entry.RowCount - 1 To 0 Step -1
                For n As Integer = 0 To Cr_Entry.ColumnCount - 1
                    If Cr_Entry.Item(n, m).Value IsNot System.DBNull.Value Then
                        If n = 0 Or n = 2 Or n = 4 Then
                            If Cr_Entry.Item(n, m).Value <> "" Then
                                ClearCrGrid_Btm.Enabled = True
                            End If
                        Else
                            If Cr_Entry.Item(n, m).Value <> 0 Then
                                ClearCrGrid_Btm.Enabled = True
                            End If
                        End If
                    End If
                Next
            Next

            ' On Mono the edited cell of the new row reads Nothing until the row is committed, after
            ' this event, so the lookup runs again then (sender Nothing), on the cell edited.
            If sender IsNot Nothing AndAlso Cr_Entry.Rows(e.RowIndex).IsNewRow Then Cr_Entry.BeginInvoke(New DataGridViewCellEventHandler(AddressOf Cr_Entry_CellEndEdit), Nothing, e) : Exit Sub
            ' Name lookup. ReplaceApost is applied to the typed name before it goes inside the
            ' quoted SQL literal. Only COA rows whose type is 'Account' can match.
            If e.ColumnIndex = 0 And Cr_Entry.Columns(0).ReadOnly = False Then
                If Cr_Entry.Item(e.ColumnIndex, e.RowIndex).Value <> "" Then
                    str = "select * from COA where COA.Account ='" & GlobalSubs.ReplaceApost(Cr_Entry.Item(e.ColumnIndex, e.RowIndex).Value) & "' and COA.type = 'Account'"
                    ' A fresh connection to the Jet database file at FolderPath plus DBFileName is
                    ' opened for this one lookup and closed right after it.
                    conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" _
                                            & GlobalSubs.FolderPath & GlobalSubs.DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
                    conn.Open()
                    ' Cursor type 3 (static) and lock type 3 (optimistic) are ADO values. A static
                    ' cursor is what makes RecordCount report the real number of matching rows.
                    rs.Open(str, conn, 3, 3)
                    If rs.State <> ADODB.ObjectStateEnum.adStateOpen Then
                        ' The lookup did not run, so the row is left as it was.
                    ElseIf rs.RecordCount = 0 Then
                        ' An unknown name is turned red and the cell is emptied, so no ID is
                        ' filled for it.
                        Cr_Entry.Item(e.ColumnIndex, e.RowIndex).Style.ForeColor = Color.Red
                        Cr_Entry.Item(e.ColumnIndex, e.RowIndex).Value = Nothing
                    Else
                        ' On a match, the row's ID comes from the first matching record's Acc_Id
                        ' and the row is marked "Cr".
                        Cr_Entry.Item(e.ColumnIndex, e.RowIndex).Style.ForeColor = Color.Black
                        Cr_Entry.Item(1, e.RowIndex).Value = rs.Fields("Acc_Id").Value
                        Cr_Entry.Item(2, e.RowIndex).Value = "Cr"
                    End If
                    rs.Close()
                    conn.Close()
                Else

                    ' An emptied name clears the ID, amount and description of the row. The Dr/Cr
                    ' column is kept as it was.
                    Cr_Entry.Item(1, e.RowIndex).Value = Nothing
                    Cr_Entry.Item(3, e.RowIndex).Value = Nothing
                    Cr_Entry.Item(4, e.RowIndex).Value = Nothing
                End If
            ElseIf e.ColumnIndex = 1 Then
                ' ID lookup. Unlike the name branch, it does not check whether column 1 is
                ' read-only. Only numeric input is looked up; anything else clears the name,
                ' amount and description.
                If IsNumeric(Cr_Entry.Item(e.ColumnIndex, e.RowIndex).Value) Then
                    str = "select * from COA where COA.Acc_ID ='" & Cr_Entry.Item(e.ColumnIndex, e.RowIndex).Value & "' and COA.type = 'Account'"
                    conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" _
                                            & GlobalSubs.FolderPath & GlobalSubs.DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
                    conn.Open()
                    rs.Open(str, conn, 3, 3)
                    If rs.State <> ADODB.ObjectStateEnum.adStateOpen Then
                        ' The lookup did not run, so the row is left as it was.
                    ElseIf rs.RecordCount = 0 Then
                        Cr_Entry.Item(e.ColumnIndex, e.RowIndex).Style.ForeColor = Color.Red
                        ' An unknown ID stays in the cell, shown red, and is copied into
                        ' Settings.SearchTxt.
                        Settings.SearchTxt = Cr_Entry.Item(e.ColumnIndex, e.RowIndex).Value
                    Else
                        Cr_Entry.Item(e.ColumnIndex, e.RowIndex).Style.ForeColor = Color.Black
                        ' On a match, the account name is taken from the record's Account field.
                        Cr_Entry.Item(0, e.RowIndex).Value = rs.Fields("Account").Value
                        Cr_Entry.Item(2, e.RowIndex).Value = "Cr"
                    End If
                    rs.Close()
                    conn.Close()
                Else
                    Cr_Entry.Item(0, e.RowIndex).Value = Nothing
                    Cr_Entry.Item(3, e.RowIndex).Value = Nothing
                    Cr_Entry.Item(4, e.RowIndex).Value = Nothing
                End If
            End If
            ' Tab may have moved on into a cell written here and opened its editor with the old value.
            If sender Is Nothing Then Cr_Entry.RefreshEdit()
            ' Totals are recomputed after every edit. For a new row this happens only on the
            ' deferred second run, because the first run exits before reaching here.
            Calculate()
        End If
    End Sub
    ''' <summary>
    ''' Entering a cell clears the debit grid's selection and records "CrGrid" as the active grid.
    ''' It enables the account picker only on the name and ID columns. The plug button is enabled
    ''' only on the amount column, and only when that row has an account name. Any entry into a cell
    ''' in EditMode turns Validate on and Save off.
    ''' </summary>
    Private Sub Cr_Entry_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Cr_Entry.CellEnter
        On Error Resume Next
        Dr_Entry.ClearSelection()
        If EditMode Then
            GridType = "CrGrid"
            If Cr_Entry.ReadOnly = False Then
                If e.ColumnIndex = 0 Then
                    SelectCrAcc_Btm.Enabled = True
                ElseIf e.ColumnIndex = 1 Then
                    SelectCrAcc_Btm.Enabled = True
                ElseIf e.ColumnIndex = 3 Then
                    SelectCrAcc_Btm.Enabled = False
                    If Cr_Entry.Item(0, Cr_Entry.CurrentCell.RowIndex).Value <> "" Then
                        PLugCrDiff_Btm.Enabled = True
                    Else
                        PLugCrDiff_Btm.Enabled = False
                    End If
                Else
                    SelectCrAcc_Btm.Enabled = False
                    PLugCrDiff_Btm.Enabled = False
                End If
                Settings.FromAccSelection = False
            End If
            Validate_Btm.Enabled = True
            Save_Btm.Enabled = False
        End If

        ' This runs outside EditMode too. A non-empty amount is reformatted using the region's
        ' default decimals, a leading zero, parentheses for negatives and digit grouping. On a
        ' two-decimal locale, 1234.5 becomes "1,234.50" and -5 becomes "(5.00)".
        If Cr_Entry.CurrentCell.ColumnIndex = 3 Then
            If Len(Cr_Entry.Item(3, Cr_Entry.CurrentCell.RowIndex).Value) > 0 Then
                Cr_Entry.CurrentCell.Value = FormatNumber(Cr_Entry.CurrentCell.Value, -1, TriState.True, TriState.True, TriState.True)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The colour reset applies to the current cell, not to the cell in e. So a value written by
    ''' code into another cell recolours whichever cell has focus.
    ''' </summary>
    Private Sub Cr_Entry_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Cr_Entry.CellValueChanged
        On Error Resume Next
        If Cr_Entry.CurrentCell IsNot Nothing Then
            Cr_Entry.CurrentCell.Style.ForeColor = Color.Black
        End If
        If EditMode Then
            Validate_Btm.Enabled = True
            Save_Btm.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Combo-box editors accept typed text and suggest-append from their own list items.
    ''' </summary>
    Private Sub Cr_Entry_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles Cr_Entry.EditingControlShowing
        On Error Resume Next
        If TypeOf e.Control Is DataGridViewComboBoxEditingControl Then
            With DirectCast(e.Control, ComboBox)
                .DropDownStyle = ComboBoxStyle.DropDown
                .AutoCompleteSource = AutoCompleteSource.ListItems
                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
            End With
        End If

        ' The grid can reuse one TextBox editor across cells. Removing the KeyPress handler before
        ' adding it keeps txtEdit2_KeyPress attached at most once, however often the amount column
        ' is edited.
        If Cr_Entry.CurrentCell.ColumnIndex = 3 Then
            Dim textDecimal As TextBox = e.Control
            RemoveHandler textDecimal.KeyPress, AddressOf txtEdit2_KeyPress
            AddHandler textDecimal.KeyPress, AddressOf txtEdit2_KeyPress
        End If
    End Sub

    ''' <summary>
    ''' Leaving the grid drops its highlight, matching how CellEnter clears the debit grid.
    ''' </summary>
    Private Sub Cr_Entry_LostFocus(sender As Object, e As System.EventArgs) Handles Cr_Entry.LostFocus
        Cr_Entry.ClearSelection()
    End Sub

    ''' <summary>
    ''' F2 only records the credit grid as active, and only when the grid is editable, has a current
    ''' cell and the form is in EditMode.
    ''' </summary>
    Private Sub txtEdit2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEdit2.KeyDown
        On Error Resume Next
        If Cr_Entry.ReadOnly = False And Cr_Entry.CurrentCell IsNot Nothing Then
            If e.KeyCode = Keys.F2 Then
                If EditMode Then
                    GridType = "CrGrid"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens AccountList_Frm modally with this form's name and CrAccount as its tag. When CrAccount
    ''' is set, the group filter is locked. The name column also sets ShowAccID to False before
    ''' showing the list. Other columns open nothing, but GridType is still set afterwards.
    ''' </summary>
    Private Sub SelectCrAcc_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectCrAcc_Btm.Click
        On Error Resume Next
        If Cr_Entry.CurrentCell.ColumnIndex = 1 Then
            AccountList_Frm.FromForm = Me.Name
            AccountList_Frm.AccTag = CrAccount

            If CrAccount <> "" Then
                AccountList_Frm.GroupFilter_Cbx.Enabled = False
            End If

            AccountList_Frm.ShowDialog()

        ElseIf Cr_Entry.CurrentCell.ColumnIndex = 0 Then
            Settings.ShowAccID = False
            AccountList_Frm.FromForm = Me.Name
            AccountList_Frm.AccTag = CrAccount

            If CrAccount <> "" Then
                AccountList_Frm.GroupFilter_Cbx.Enabled = False
            End If

            AccountList_Frm.ShowDialog()
        End If
        GridType = "CrGrid"
    End Sub

    ''' <summary>
    ''' The credit and debit total labels share one rule. Whenever either one gets non-empty text,
    ''' TotalCheck_Lbl shows TotalAmounts formatted as currency.
    ''' </summary>
    Private Sub TotalCr_Lbl_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TotalCr_Lbl.TextChanged
        On Error Resume Next
        If TotalCr_Lbl.Text <> "" Then
            TotalCheck_Lbl.Text = FormatCurrency(TotalAmounts, -1, TriState.True, TriState.True, TriState.True)
        End If
    End Sub

    Private Sub TotalDr_Lbl_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TotalDr_Lbl.TextChanged
        On Error Resume Next
        If TotalDr_Lbl.Text <> "" Then
            TotalCheck_Lbl.Text = FormatCurrency(TotalAmounts, -1, TriState.True, TriState.True, TriState.True)
        End If
    End Sub

    ''' <summary>
    ''' The upload runs only when InitialSettings.Validated() returns True. Otherwise the click does
    ''' nothing.
    ''' </summary>
    Private Sub UploadFile_Btm_Click(sender As Object, e As EventArgs) Handles UploadFile_Btm.Click
        On Error Resume Next
        If InitialSettings.Validated() Then
            PopulateUploadFile()
        End If
    End Sub
End Class
