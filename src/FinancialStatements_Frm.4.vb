' Builds and maintains the account rows behind the financial statement report, kept in DG_Details
' with one row per DG_Report row and columns 0 to 7 holding Acc_ID, Account, Acc_Desc, LevelA,
' Level, Type, Parent and a "Y" expanded flag. Populate_AccSelection_TV loads rows from the COA
' table, or from the DG_Filter copy once the user has hidden or kept rows. Expand inserts or
' removes child rows under a group, then refreshes DG_Filter through Populate_Filtered_TV and
' calls Run. Event handlers change the shared state (AccFiltered, AccountsOnly, ExcludeZeros,
' FiscalYear) before reloading, and OpenRecordset runs every query with positional ? parameters.
Imports ADODB
Imports ELLEVIO.Main_Frm
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class FinancialStatements_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' k is the next DG_Details row and runs apart from i, because label rows are added and
    ''' zero-balance accounts are skipped, so k can be larger or smaller than the record index.
    ''' </summary>
    Public Sub Populate_AccSelection_TV()
        'check wheter the year is entered------------------------------------------------------------------------------
        On Error GoTo Err_
        ' With no fiscal year chosen the method returns before clearing, so the grid keeps its
        ' previous rows.
        If FiscalYear_Cbx.Text = "" Then
            Exit Sub
        End If
        Dim Conn1 As ADODB.Connection
        Dim Conn2 As ADODB.Connection
        Dim Rs As ADODB.Recordset
        Dim rs2 As ADODB.Recordset
        Dim strsql As String, strsql2 As String, DelAccount As String
        Dim i, j, k As Integer

        ' The old selection no longer refers to valid rows, so the hide and keep menu items stay
        ' disabled until a row is entered again.
        DG_Details.Rows.Clear()
        HideSelectedItemsToolStripMenuItem.Enabled = False
        Hideselecteditems_CMItem.Enabled = False
        KeepOnlySelectedItemsToolStripMenuItem.Enabled = False
        KeepOnlySelectedItemsCMItem.Enabled = False

        Conn1 = New ADODB.Connection
        Conn2 = New ADODB.Connection
        Rs = New ADODB.Recordset
        rs2 = New ADODB.Recordset
        ' Conn2 serves the balance lookups, and it is opened before the branch so that both paths
        ' can use or close it.
        Conn2.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        Conn2.Open()

        If AccFiltered = False Then
            If AccountsOnly = False Then
                ' Level is compared against ExpandLevel, so ExpandLevel 1 returns level 0 and
                ' level 1 rows, and the Level0 to Level3 ordering places each child under its
                ' parent.
                strsql = "select * from COA where COA.Stat_Type=? and COA.Level <= " & ExpandLevel & " Order by COA.Level0, COA.Level1, COA.Level2, COA.Level3, COA.level"
            Else
                ' Accounts-only mode lists every Type 'Account' row of the statement type and
                ' ignores ExpandLevel.
                strsql = "select * from COA where COA.Stat_Type=? and COA.Type ='Account' Order by COA.Level0, COA.Level1, COA.Level2, COA.Level3, COA.level"
            End If

            Conn1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
            Conn1.Open()
            OpenRecordset(Rs, Conn1, strsql, Stat_Type_Lst.Text)
            If Rs.RecordCount > 0 Then
                Rs.MoveFirst()
                k = 0
                ' The loop count comes from RecordCount, which OpenRecordset makes usable by
                ' opening a static cursor.
                For i = 0 To Rs.RecordCount - 1
                    ' Add a "blank line" if necessary
                    If Rs.Fields("Acc_ID").Value = 6 Then
                        DG_Details.Rows.Add()
                        DG_Details.Item(1, k).Value = "Gross Margin"
                        DG_Details.Item(4, k).Value = -1
                        k = k + 1
                    ElseIf Rs.Fields("Acc_ID").Value = 7 Then
                        DG_Details.Rows.Add()
                        DG_Details.Item(1, k).Value = "Net Income Before Tax"
                        DG_Details.Item(4, k).Value = -1
                        k = k + 1
                    End If
                    ' instr(Acc_ID, ?)=1 matches balance rows whose ID starts with this account's
                    ' ID, so an account "41" stays listed when "41" or "4105" has a balance for
                    ' the year; level 0 rows are never dropped.
                    If ExcludeZeros_Chx.Checked = True And Rs.Fields("Level").Value > 0 Then
                        strsql2 = "select * from Balances where instr(Balances.Acc_ID, ?)=1 and Balances.FiscalYear = ?"
                        OpenRecordset(rs2, Conn2, strsql2, Rs.Fields("Acc_ID").Value, FiscalYear)
                        If rs2.RecordCount = 0 Then
                            rs2.Close()
                            ' Jumping to 100 skips the row and the k increment but still advances
                            ' the recordset.
                            GoTo 100
                        Else
                            rs2.Close()
                        End If
                    End If
                    DG_Details.Rows.Add()
                    DG_Details.Item(0, k).Value = Rs.Fields("Acc_ID").Value
                    DG_Details.Item(1, k).Value = Rs.Fields("Account").Value
                    DG_Details.Item(2, k).Value = Rs.Fields("Acc_Desc").Value
                    DG_Details.Item(3, k).Value = Rs.Fields("LevelA").Value
                    DG_Details.Item(4, k).Value = Rs.Fields("Level").Value
                    DG_Details.Item(5, k).Value = Rs.Fields("Type").Value
                    DG_Details.Item(6, k).Value = Rs.Fields("Parent").Value
                    If Rs.Fields("Type").Value = "Group" Then
                        ' A group above the expand depth already has its children loaded, so it is
                        ' flagged "Y"; with ExpandLevel 2, a level 1 group gets "Y" and a level 2
                        ' group does not, and Expand reads this flag to choose between collapsing
                        ' and expanding.
                        If Rs.Fields("Level").Value < ExpandLevel Then
                            DG_Details.Item(7, k).Value = "Y"
                        End If
                    End If
                    k = k + 1
100:
                    Rs.MoveNext()
                Next i
                Conn2.Close()
                ' The closing label row is written at index k, which is already one past the last
                ' row added.
                If Stat_Type_Lst.Text = "Profit & Loss" And AccountsOnly = False Then
                    DG_Details.Rows.Add()
                    DG_Details.Item(1, k).Value = "Net Income After Tax"
                    DG_Details.Item(4, k).Value = -1
                End If
            End If
            Rs.Close()
            Conn1.Close()
            Settings.NewfromAccSelect = ""
        Else
            ' The filtered path rebuilds DG_Details from the DG_Filter copy, column by column, and
            ' applies the same prefix balance test to each row's ID when ExcludeZeros is set.
            DG_Details.Rows.Clear()
            k = 0
            Conn1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
            Conn1.Open()
            For i = 0 To DG_Filter.Rows.Count - 1
                If ExcludeZeros = True Then
                    strsql = "select * from Balances where instr(Balances.Acc_ID, ?)=1 and Balances.FiscalYear = ?"
                    OpenRecordset(Rs, Conn1, strsql, DG_Filter.Item(0, i).Value, FiscalYear)
                    If Rs.RecordCount = 0 Then
                        Rs.Close()
                        GoTo 200
                    Else
                        Rs.Close()
                    End If
                End If
                DG_Details.Rows.Add()
                For j = 0 To DG_Filter.Columns.Count - 1
                    DG_Details.Item(j, k).Value = DG_Filter.Item(j, i).Value
                Next j
                k = k + 1
200:
            Next i
            Conn1.Close()
        End If
        ' In the filtered path Conn2 is still open from the start, so it is closed here.
        If Conn2.State = ADODB.ObjectStateEnum.adStateOpen Then Conn2.Close()
        Exit Sub

Err_:
        ' Each recordset and connection is closed only if it exists and is open, because the error
        ' can come at any step.
        If Not rs2 Is Nothing AndAlso rs2.State <> ADODB.ObjectStateEnum.adStateClosed Then rs2.Close()
        If Not Rs Is Nothing AndAlso Rs.State <> ADODB.ObjectStateEnum.adStateClosed Then Rs.Close()
        If Not Conn2 Is Nothing AndAlso Conn2.State <> ADODB.ObjectStateEnum.adStateClosed Then Conn2.Close()
        If Not Conn1 Is Nothing AndAlso Conn1.State <> ADODB.ObjectStateEnum.adStateClosed Then Conn1.Close()
        DBCheckCommunicated()
        ' DBConnected is tested after DBCheckCommunicated; when it is False the form is disposed
        ' instead of showing the retry message.
        If DBConnected = False Then
            Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", , Me.Text)
        End If
    End Sub

    ''' <summary>
    ''' Copies every DG_Details cell into DG_Filter, the copy that Populate_AccSelection_TV reads
    ''' back while AccFiltered is True, so it runs after each hide, keep or expand.
    ''' </summary>
    Public Sub Populate_Filtered_TV()
        On Error Resume Next
        Dim i, j As Integer
        Dim Conn1 As New ADODB.Connection
        Dim Conn2 As New ADODB.Connection
        Dim Rs As New ADODB.Recordset
        Dim rs2 As New ADODB.Recordset

        Conn1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        Conn1.Open()
        DG_Filter.Rows.Clear()
        For i = 0 To DG_Details.Rows.Count - 1
            DG_Filter.Rows.Add()
            For j = 0 To DG_Details.Columns.Count - 1
                DG_Filter.Item(j, i).Value = DG_Details.Item(j, i).Value
            Next
        Next
        Conn1.Close()
    End Sub
    ''' <summary>
    ''' The current DG_Report row index is used straight as a DG_Details index, so this works only
    ''' while both grids hold the same rows in the same order.
    ''' </summary>
    Public Sub Expand()
        On Error Resume Next
        Dim Conn1 As New ADODB.Connection
        Dim Conn2 As New ADODB.Connection
        Dim Rs As New ADODB.Recordset
        Dim rs2 As New ADODB.Recordset
        Dim r As Integer
        Dim strsql, strsql2 As String
        Dim i As Integer
        Dim j As Integer


        If DG_Report.CurrentRow Is Nothing Then
            Exit Sub
        End If

        Dim Selected_row As Integer = DG_Report.CurrentRow.Index
        ' Label rows and empty rows have no ID and cannot be toggled.
        If DG_Details.Item(0, Selected_row).Value = "" Then
            Exit Sub
        End If
        ' An empty flag on a group means its children are not loaded yet, so they are fetched; any
        ' other row goes to the collapse branch.
        If DG_Details.Item(5, Selected_row).Value = "Group" And DG_Details.Item(7, Selected_row).Value = "" Then
            Conn1 = New ADODB.Connection
            Conn2 = New ADODB.Connection
            ' The Err_ handler takes over only from here, once rows may be inserted, so that it
            ' can remove them.
            On Error GoTo Err_

            ' Set connecting string for COA_Table
            Conn1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
            Conn1.Open()
            ' Set connecting string for Balances_Table
            Conn2.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
            Conn2.Open()
            ' Only the direct children of the group are fetched, so each expand opens a single
            ' level.
            strsql2 = "select * from  COA  where COA.Parent=? Order by COA.Level0, COA.Level1, COA.Level2, COA.Level3, COA.level"
            OpenRecordset(Rs, Conn1, strsql2, DG_Details.Item(0, DG_Report.CurrentRow.Index).Value)
            If Rs.RecordCount > 0 Then
                Rs.MoveFirst()
                ' r starts just below the group and moves down after each insert, which keeps the
                ' children in query order.
                r = DG_Report.CurrentRow.Index + 1
                For i = 0 To Rs.RecordCount - 1
                    If ExcludeZeros_Chx.Checked And Rs.Fields("Level").Value > 0 Then
                        strsql = "select * from Balances where instr(Balances.Acc_ID, ?)=1 and Balances.FiscalYear = ?"
                        OpenRecordset(rs2, Conn2, strsql, Rs.Fields("Acc_ID").Value, FiscalYear)
                        If rs2.RecordCount = 0 Then
                            rs2.Close()
                            GoTo 100
                        Else
                            rs2.Close()
                        End If
                    End If
                    ' For a group at row 4 with children A and B, A goes to row 5, B to row 6, and
                    ' r ends at 7.
                    DG_Details.Rows.Insert(r)
                    DG_Details.Item(0, r).Value = Rs.Fields("Acc_ID").Value
                    DG_Details.Item(1, r).Value = Rs.Fields("Account").Value
                    DG_Details.Item(2, r).Value = Rs.Fields("Acc_Desc").Value
                    DG_Details.Item(3, r).Value = Rs.Fields("LevelA").Value
                    DG_Details.Item(4, r).Value = Rs.Fields("Level").Value
                    DG_Details.Item(5, r).Value = Rs.Fields("Type").Value
                    DG_Details.Item(6, r).Value = Rs.Fields("Parent").Value
                    If Rs.Fields("Type").Value = "Group" Then
                        ' Child groups are inserted collapsed, so expanding them later runs this
                        ' branch again.
                        DG_Details.Item(7, r).Value = ""
                    End If
                    r = r + 1
100:
                    Rs.MoveNext()
                Next i
                ' The flag is set only when at least one child was returned; a group with no
                ' children keeps an empty flag and queries again on the next toggle.
                DG_Details.Item(7, Selected_row).Value = "Y"
            End If
            Rs.Close()
            Conn2.Close()
            Conn1.Close()
            On Error Resume Next
        Else
            ' Rows are walked from the bottom so that RemoveAt never shifts a row still to be
            ' checked; every row whose Parent starts with the group ID is removed, which takes
            ' deeper levels too when child IDs extend the parent ID.
            For j = DG_Details.RowCount - 1 To 0 Step -1
                If IsDBNull(DG_Details.Item(6, j).Value) Then
                Else
                    If InStr(CStr(DG_Details.Item(6, j).Value), CStr(DG_Details.Item(0, Selected_row).Value)) = 1 Then
                        DG_Details.Rows.RemoveAt(j)
                    End If
                End If
200:
            Next j
            DG_Details.Item(7, Selected_row).Value = ""
        End If
        ' After either branch the filtered copy is refreshed, the report is rebuilt, and the
        ' toggled row is selected and scrolled back into view.
        Populate_Filtered_TV()
        Run()
        DG_Report.CurrentCell = DG_Report.Rows(Selected_row).Cells(0)
        DG_Report.Rows(Selected_row).Selected = True
        DG_Report.FirstDisplayedScrollingRowIndex = Selected_row
        Exit Sub

Err_:
        ' Rolls back the rows inserted so far, from r - 1 down to the row just below the group,
        ' leaving DG_Details as it was before the expand.
        For j = r - 1 To Selected_row + 1 Step -1
            DG_Details.Rows.RemoveAt(j)
        Next j
        If rs2.State <> ADODB.ObjectStateEnum.adStateClosed Then rs2.Close()
        If Rs.State <> ADODB.ObjectStateEnum.adStateClosed Then Rs.Close()
        If Conn2.State <> ADODB.ObjectStateEnum.adStateClosed Then Conn2.Close()
        If Conn1.State <> ADODB.ObjectStateEnum.adStateClosed Then Conn1.Close()
    End Sub

    ''' <summary>
    ''' Does nothing unless the grid is in filtered mode.
    ''' </summary>
    Private Sub Expand_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        If AccFiltered = False Then
            Exit Sub
        End If
        Expand()

    End Sub

    Private Sub AdvanceFilterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdvanceFilterToolStripMenuItem.Click
        On Error Resume Next
        ' The dialog is given this form's name before it opens modally.
        AccountScr2_Frm.CallingForm = Me.Name
        AccountScr2_Frm.ShowDialog()

    End Sub

    Private Sub Stat_Type_Lst_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Stat_Type_Lst.SelectedIndexChanged
        On Error Resume Next
        ' The hide and keep handlers clear the selected item, which raises this event with no
        ' selection, and that case must not reload.
        If Stat_Type_Lst.SelectedItem Is Nothing Then
            Exit Sub
        End If
        FilterAccounts_Btm.Image = ImageList1.Images.Item(0)
        FilterStatType = Stat_Type_Lst.Text
        ' Choosing a statement type leaves filtered mode and reloads from COA at the current
        ' expand depth.
        AccFiltered = False
        ExpandLevel_Btm.Enabled = True
        Populate_AccSelection_TV()
        DG_Report.Focus()
        DG_Report.ClearSelection()
        If AutoRefresh Then
            Run()
        End If
    End Sub

    Private Sub ClearFilterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearFilterToolStripMenuItem.Click
        On Error Resume Next
        ' The statement type saved in FilterStatType is restored, index 0 for "Balance Sheet" and
        ' index 1 for any other value.
        If FilterStatType = "Balance Sheet" Then
            Stat_Type_Lst.SelectedIndex = 0
        Else
            Stat_Type_Lst.SelectedIndex = 1
        End If

        ClearFilterToolStripMenuItem.Enabled = False
        FilterAccounts_Btm.Image = ImageList1.Images.Item(0)
        AccFiltered = False
        AccountsOnly_Mitem.Checked = False
        AccountsOnly_Mitem.Enabled = True
        AccountsOnly_CMItem.Enabled = True
        ' All filter state is reset before the reload, so Populate_AccSelection_TV takes the
        ' unfiltered COA path at ExpandLevel.
        AccountsOnly = False
        ExpandLevel_Btm.Enabled = True
        Populate_AccSelection_TV()
        If AutoRefresh Then
            Run()
        End If
    End Sub

    Private Sub DG_Report_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Report.CellDoubleClick
        On Error Resume Next
        ' Rows with an empty row header are not toggled.
        If Not DG_Report.CurrentRow Is Nothing And Not DG_Report.CurrentRow.HeaderCell.Value = "" Then
            Expand()
        End If

    End Sub

    Private Sub DG_Report_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG_Report.KeyDown
        On Error Resume Next
        ' Escape clears every selected row and disables the hide and keep items, since no
        ' selection is left for them to act on.
        If e.KeyCode = Keys.Escape Then
            If DG_Report.SelectedRows Is Nothing = False Then
                For i = 0 To DG_Report.RowCount - 1
                    If DG_Report.Rows(i).Selected Then
                        DG_Report.Rows(i).Selected = False
                    End If
                Next
                HideSelectedItemsToolStripMenuItem.Enabled = False
                Hideselecteditems_CMItem.Enabled = False
                KeepOnlySelectedItemsToolStripMenuItem.Enabled = False
                KeepOnlySelectedItemsCMItem.Enabled = False
            End If
        ElseIf e.KeyCode = Keys.Enter Then
            If DG_Report.CurrentRow Is Nothing = False Then
                DG_Report.CurrentRow.Selected = True
                ' e.Handled stops the grid's own Enter handling, so the toggled row stays current.
                e.Handled = True
                Expand()
            End If
        End If
    End Sub


    Private Sub DG_Report_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DG_Report.MouseDown
        'added for new Context Menu strip on right.
        Try
            ' The context menu is attached only when the grid has more than one row.
            If DG_Report.Rows.Count > 1 Then
                DG_Report.ContextMenuStrip = ContextMenuStrip1
            Else
                DG_Report.ContextMenuStrip = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DG_Report_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DG_Report.MouseUp
        'added for new Context Menu strip on right.
        Try
            If DG_Report.Rows.Count > 1 Then
                DG_Report.ContextMenuStrip = ContextMenuStrip1
                If e.Button = Windows.Forms.MouseButtons.Right Then
                    ' Removing the handler before adding it keeps ContextMenuStrip1_Click
                    ' subscribed once, however many right-clicks happen.
                    RemoveHandler ContextMenuStrip1.Click, AddressOf ContextMenuStrip1_Click
                    AddHandler ContextMenuStrip1.Click, AddressOf ContextMenuStrip1_Click
                End If
            Else
                DG_Report.ContextMenuStrip = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub DG_Report_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Report.RowEnter
        On Error Resume Next
        ' Entering a row enables the hide and keep items whenever the grid has more than one row.
        If DG_Report.RowCount > 1 Then
            HideSelectedItemsToolStripMenuItem.Enabled = True
            Hideselecteditems_CMItem.Enabled = True
            KeepOnlySelectedItemsToolStripMenuItem.Enabled = True
            KeepOnlySelectedItemsCMItem.Enabled = True
        End If
    End Sub

    Private Sub DG_Report_RowHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DG_Report.RowHeaderMouseClick
        On Error Resume Next
        If Not DG_Report.CurrentRow Is Nothing And Not DG_Report.CurrentRow.HeaderCell.Value = "" Then
            Expand()
        End If
    End Sub

    Private Sub DG_Report_RowLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Report.RowLeave
        On Error Resume Next
        If DG_Report.SelectedRows Is Nothing Then
            HideSelectedItemsToolStripMenuItem.Enabled = False
            Hideselecteditems_CMItem.Enabled = False
            KeepOnlySelectedItemsToolStripMenuItem.Enabled = False
            KeepOnlySelectedItemsCMItem.Enabled = False
        End If
    End Sub

    Private Sub Control_Pnl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Control_Pnl.Click
        On Error Resume Next
        ' Clicking the panel clears the report selection, in the same way as Escape.
        If DG_Report.SelectedRows Is Nothing = False Then

            For i = 0 To DG_Report.RowCount - 1
                If DG_Report.Rows(i).Selected Then
                    DG_Report.Rows(i).Selected = False
                End If
            Next
            HideSelectedItemsToolStripMenuItem.Enabled = False
            Hideselecteditems_CMItem.Enabled = False
            KeepOnlySelectedItemsToolStripMenuItem.Enabled = False
            KeepOnlySelectedItemsCMItem.Enabled = False
        End If
    End Sub

    Private Sub HideSelectedItemsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HideSelectedItemsToolStripMenuItem.Click
        On Error Resume Next
        If DG_Report.RowCount > 1 Then
            ' Rows are removed bottom-up at the same index in DG_Report and DG_Details, which
            ' keeps both grids aligned for Expand.
            For i = DG_Report.RowCount - 1 To 0 Step -1
                If DG_Report.Rows(i).Selected Then
                    DG_Report.Rows.RemoveAt(i)
                    DG_Details.Rows.RemoveAt(i)
                End If
            Next

            FilterAccounts_Btm.Image = ImageList1.Images.Item(1)
            ' Hiding rows puts the form in filtered mode; expand level and accounts-only are
            ' disabled until the filter is cleared, and the DG_Filter copy now holds only the
            ' remaining rows.
            AccFiltered = True
            AccountsOnly_Mitem.Enabled = False
            AccountsOnly_CMItem.Enabled = False
            Populate_Filtered_TV()
            ExpandLevel_Btm.Enabled = False
            ClearFilterToolStripMenuItem.Enabled = True
            Stat_Type_Lst.SelectedItem = Nothing
            DG_Report.ClearSelection()
        End If
    End Sub

    Private Sub ShowOnlySelectedItemsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles KeepOnlySelectedItemsToolStripMenuItem.Click
        On Error Resume Next
        If DG_Report.RowCount > 1 Then
            ' This is the reverse of hiding: every unselected row is removed from both grids at
            ' the same index, working from the bottom.
            For i = DG_Report.RowCount - 1 To 0 Step -1
                If DG_Report.Rows(i).Selected = False Then
                    DG_Report.Rows.RemoveAt(i)
                    DG_Details.Rows.RemoveAt(i)
                End If
            Next
            FilterAccounts_Btm.Image = ImageList1.Images.Item(1)
            AccountsOnly_Mitem.Enabled = False
            AccountsOnly_CMItem.Enabled = False
            AccFiltered = True
            Stat_Type_Lst.SelectedItem = Nothing
            Populate_Filtered_TV()
            ExpandLevel_Btm.Enabled = False
            ClearFilterToolStripMenuItem.Enabled = True
            DG_Report.ClearSelection()
        End If
    End Sub

    Private Sub ShowMonths_Chx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowMonths_Chx.CheckedChanged
        On Error Resume Next
        ' FormLoaded stops these events from running the report while the form is still setting
        ' its controls.
        If AutoRefresh And FormLoaded Then
            Run()
            DG_Report.Focus()
            DG_Report.ClearSelection()
        End If

    End Sub

    Private Sub YTD_Chx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles YTD_Chx.CheckedChanged
        On Error Resume Next
        If AutoRefresh And FormLoaded Then
            Run()
            DG_Report.Focus()
            DG_Report.ClearSelection()
        End If
    End Sub
    Private Sub FiscalYear_Cbx_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FiscalYear_Cbx.SelectedIndexChanged
        On Error Resume Next
        If FiscalYear_Cbx.Text = "" Then
            GoTo Leave
        End If
        ' The setup entry clicks through Main_Frm and Control_Frm to the fiscal-year settings,
        ' then selects index 0, which raises this event again with a real year.
        If FiscalYear_Cbx.Text = "...Setup..." Then
            Main_Frm.Control_Btm.PerformClick()
            Control_Frm.Focus()
            Control_Frm.Activate()
            Control_Frm.InitialSetup_Btm.PerformClick()
            Control_Frm.FiscalYear_Btm.PerformClick()
            Control_Frm.FYSettings_Btm.PerformClick()
            FiscalYear_Cbx.SelectedIndex = 0
        Else
            ' FiscalYear is the value the balance queries bind for Balances.FiscalYear.
            FiscalYear = FiscalYear_Cbx.Text
        End If
Leave:
        If AutoRefresh And FormLoaded Then
            Run()
            DG_Report.Focus()
            DG_Report.ClearSelection()
        End If

    End Sub

    Private Sub Month_Cbx_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Month_Cbx.SelectedIndexChanged
        On Error Resume Next
        If AutoRefresh And FormLoaded Then
            Run()
            DG_Report.Focus()
            DG_Report.ClearSelection()
        End If
    End Sub

    Private Sub Predefined_Cbx_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Predefined_Cbx.SelectedIndexChanged
        On Error Resume Next
        If AutoRefresh And FormLoaded Then
            Run()
            DG_Report.Focus()
            DG_Report.ClearSelection()
        End If
    End Sub
    Private Sub PredefinedDate_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PredefinedDate_Rbt.CheckedChanged
        On Error Resume Next
        If AutoRefresh And FormLoaded Then
            Run()
            DG_Report.Focus()
            DG_Report.ClearSelection()
        End If
    End Sub
    Private Sub ExcludeZeros_Chx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExcludeZeros_Chx.CheckedChanged
        On Error Resume Next
        ' ExcludeZeros mirrors the check box for the filtered path of Populate_AccSelection_TV.
        If ExcludeZeros_Chx.Checked = False Then
            ExcludeZeros = False
        Else
            ExcludeZeros = True
        End If
        If AutoRefresh And FormLoaded Then
            ' Zero balances are skipped while rows are loaded, so the rows are rebuilt before Run,
            ' and only once a fiscal year is set.
            If FiscalYear_Cbx.Text <> "" Then
                Populate_AccSelection_TV()
                Run()
                DG_Report.Focus()
                DG_Report.ClearSelection()
            End If
        End If
    End Sub
    Private Sub IncreaseDec_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IncreaseDec_Btm.Click
        Try
            FormatReset_Lbl.Enabled = True
            FormatSaveDefault_Lbl.Enabled = True
            ' Each click adds one decimal up to 5, so going from 2 to 3 gives "n3", which shows
            ' 1234.5678 as 1,234.568, or "c3" when ShowAsCurr is set.
            If Decimals < 5 Then
                Decimals += 1
            ElseIf Settings.Decimals = 5 Then
                Decimals = 5  'Number of decimals.
            End If
            If ShowAsCurr Then
                NumFormat = "c" & Decimals
            Else
                NumFormat = "n" & Decimals
            End If


            ' The format goes on every column except column 0.
            For i = 1 To DG_Report.ColumnCount - 1
                DG_Report.Columns(i).DefaultCellStyle.Format = NumFormat
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' Opens a recordset for a query whose ? placeholders are filled with the given values
    Private Sub OpenRecordset(ByVal Rs As ADODB.Recordset, ByVal Conn As ADODB.Connection, ByVal Sql As String, ByVal ParamArray Values() As Object)
        Dim Cmd As New ADODB.Command
        Dim ParamText As String
        Cmd.ActiveConnection = Conn
        Cmd.CommandText = Sql
        For Each Value As Object In Values
            ' Nothing and DBNull values are bound as empty text.
            If Value Is Nothing OrElse IsDBNull(Value) Then
                ParamText = ""
            Else
                ParamText = CStr(Value)
            End If
            ' Each value is bound in order to the next ? as input text, with the size set to the
            ' text length but never below 1.
            Cmd.Parameters.Append(Cmd.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(Len(ParamText), 1), ParamText))
        Next
        ' CursorType 3 is adOpenStatic and LockType 3 is adLockOptimistic; the static cursor gives
        ' the RecordCount that the calling loops depend on.
        Rs.Open(Cmd, , 3, 3)
    End Sub
End Class
