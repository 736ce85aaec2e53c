' Builds and maintains the list of accounts behind the comparative report and lets the user open
' and close its groups. The two PreDefined functions turn each period combo box choice into a
' range of month numbers. Populate_AccSelection_TV fills DG_Details, either from the COA table or
' from the rows saved in DG_Filter when a filter is active. Populate_Filtered_TV copies DG_Details
' back into DG_Filter. Expand reads DG_Details at the index of DG_Report's current row, so it
' relies on the two grids keeping the same row order; after each change it saves a snapshot and
' calls Run. DG_Details columns are 0 Acc_ID, 1 Account, 2 Acc_Desc, 3 LevelA, 4 Level, 5 Type, 6
' Parent, 7 expanded flag and 8 CAT.
Imports ADODB

Partial Public Class ComparativeAnalysis_Frm
    Inherits Form

    ''' <summary>
    ''' Returns the first month of the period chosen in the first combo box (ColNo = 1) or the
    ''' second (any other ColNo). For example "Q3" gives 7, "H2" gives 7, and "FY" and "FY/Quarters"
    ''' give 1. Any other text, including an empty box, matches no branch and returns the Integer
    ''' default 0.
    ''' </summary>
    Public Function PreDefinedFirst(ColNo As Integer) As Integer
        If ColNo = 1 Then
            If PredefinedP1_Cbx.Text = "Q1" Then
                PreDefinedFirst = 1
            ElseIf PredefinedP1_Cbx.Text = "Q2" Then
                PreDefinedFirst = 4
            ElseIf PredefinedP1_Cbx.Text = "Q3" Then
                PreDefinedFirst = 7
            ElseIf PredefinedP1_Cbx.Text = "Q4" Then
                PreDefinedFirst = 10
            ElseIf PredefinedP1_Cbx.Text = "H1" Then
                PreDefinedFirst = 1
            ElseIf PredefinedP1_Cbx.Text = "H2" Then
                PreDefinedFirst = 7
            ElseIf PredefinedP1_Cbx.Text = "FY" Then
                PreDefinedFirst = 1
            ElseIf PredefinedP1_Cbx.Text = "FY/Quarters" Then
                PreDefinedFirst = 1
            End If
        Else
            If PredefinedP2_Cbx.Text = "Q1" Then
                PreDefinedFirst = 1
            ElseIf PredefinedP2_Cbx.Text = "Q2" Then
                PreDefinedFirst = 4
            ElseIf PredefinedP2_Cbx.Text = "Q3" Then
                PreDefinedFirst = 7
            ElseIf PredefinedP2_Cbx.Text = "Q4" Then
                PreDefinedFirst = 10
            ElseIf PredefinedP2_Cbx.Text = "H1" Then
                PreDefinedFirst = 1
            ElseIf PredefinedP2_Cbx.Text = "H2" Then
                PreDefinedFirst = 7
            ElseIf PredefinedP2_Cbx.Text = "FY" Then
                PreDefinedFirst = 1
            ElseIf PredefinedP2_Cbx.Text = "FY/Quarters" Then
                PreDefinedFirst = 1
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the last month of the same choice, so together with PreDefinedFirst "Q2" spans
    ''' months 4 to 6 and "H1" spans 1 to 6. Unmatched text returns 0.
    ''' </summary>
    Public Function PreDefinedLast(ColNo As Integer) As Integer
        If ColNo = 1 Then
            If PredefinedP1_Cbx.Text = "Q1" Then
                PreDefinedLast = 3
            ElseIf PredefinedP1_Cbx.Text = "Q2" Then
                PreDefinedLast = 6
            ElseIf PredefinedP1_Cbx.Text = "Q3" Then
                PreDefinedLast = 9
            ElseIf PredefinedP1_Cbx.Text = "Q4" Then
                PreDefinedLast = 12
            ElseIf PredefinedP1_Cbx.Text = "H1" Then
                PreDefinedLast = 6
            ElseIf PredefinedP1_Cbx.Text = "H2" Then
                PreDefinedLast = 12
            ElseIf PredefinedP1_Cbx.Text = "FY" Then
                PreDefinedLast = 12
            ElseIf PredefinedP1_Cbx.Text = "FY/Quarters" Then
                PreDefinedLast = 12
            End If
        Else
            If PredefinedP2_Cbx.Text = "Q1" Then
                PreDefinedLast = 3
            ElseIf PredefinedP2_Cbx.Text = "Q2" Then
                PreDefinedLast = 6
            ElseIf PredefinedP2_Cbx.Text = "Q3" Then
                PreDefinedLast = 9
            ElseIf PredefinedP2_Cbx.Text = "Q4" Then
                PreDefinedLast = 12
            ElseIf PredefinedP2_Cbx.Text = "H1" Then
                PreDefinedLast = 6
            ElseIf PredefinedP2_Cbx.Text = "H2" Then
                PreDefinedLast = 12
            ElseIf PredefinedP2_Cbx.Text = "FY" Then
                PreDefinedLast = 12
            ElseIf PredefinedP2_Cbx.Text = "FY/Quarters" Then
                PreDefinedLast = 12
            End If
        End If
    End Function

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a '...' SQL literal; for example
    ''' Acc'1 becomes Acc''1.
    ''' </summary>
    Private Function SqlText(Value As Object) As String
        Return Replace(Convert.ToString(Value), "'", "''")
    End Function

    ''' <summary>
    ''' Clears DG_Details and refills it, either from COA when AccFiltered is False or from
    ''' DG_Filter's saved rows when it is True. The hide and keep menu items are disabled because
    ''' the refill leaves nothing selected.
    ''' </summary>
    Public Sub Populate_AccSelection_TV()
        Dim SQLX, SQLY As String, H As Integer, I As Integer, L As Integer
        Dim CN1 As New ADODB.Connection
        Dim CN As New ADODB.Connection

        Try
            ' With no fiscal year chosen, the sub returns before anything is cleared, so the grid
            ' keeps its old rows.
            If FiscalYearP1_Cbx.Text = "" Then Exit Sub

            DG_Details.Rows.Clear()
            HideSelectedItemsToolStripMenuItem.Enabled = False
            Hideselecteditems_CMItem.Enabled = False
            KeepOnlySelectedItemsToolStripMenuItem.Enabled = False
            KeepOnlySelectedItemsCMItem.Enabled = False

            Dim Reco As New ADODB.Recordset
            Dim Reco2 As New ADODB.Recordset

            Dim CurrentFieldName As String
            ' The two statement names are matched on COA.Stat_Type; every other list entry is
            ' treated as a category and matched on COA.CAT.
            If Financials_Lst.Text = "Balance Sheet" Or Financials_Lst.Text = "Profit & Loss" Then
                CurrentFieldName = "COA.Stat_Type"
            Else
                ' The dash entries are separator lines, and their lengths tell them apart. Setting
                ' Text selects the neighbouring statement, which raises SelectedIndexChanged, and
                ' that handler reloads the grid, so this call stops here.
                If Financials_Lst.Text = "---------------" Then
                    Financials_Lst.Text = "Balance Sheet"
                    Exit Sub
                End If
                If Financials_Lst.Text = "--------------" Then
                    Financials_Lst.Text = "Profit & Loss"
                    Exit Sub
                End If
                CurrentFieldName = "COA.CAT"
            End If

            ' CN1 serves the per-account Balances checks, while CN holds the COA recordset open
            ' during the loop.
            CN1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & GlobalSubs.DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
            CN1.Open()

            ' Normally rows deeper than ExpandLevel are left out. With AccountsOnly, every row of
            ' Type 'Account' is listed at any level, and no group rows appear.
            If AccFiltered = False Then
                If AccountsOnly = False Then
                    SQLX = "select * from COA where " & CurrentFieldName & "= '" & SqlText(Financials_Lst.Text) & "'  and COA.Level <= " & ExpandLevel & " Order by COA.Level0, COA.Level1, COA.Level2, COA.Level3, COA.level"
                Else
                    SQLX = "select * from COA where " & CurrentFieldName & "= '" & SqlText(Financials_Lst.Text) & "' and COA.Type ='Account' Order by COA.Level0, COA.Level1, COA.Level2, COA.Level3, COA.level"
                End If

                CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & GlobalSubs.DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
                CN.Open()

                Reco.Open(SQLX, CN, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                If Reco.RecordCount > 0 Then
                    Reco.MoveFirst()
                    I = 0
                    For H = 0 To Reco.RecordCount - 1
                        ' For Profit & Loss, a caption row goes in just before the accounts with
                        ' Acc_ID 6 and 7. These rows have no Acc_ID and have Level -1, so Expand
                        ' ignores them.
                        If Financials_Lst.Text = "Profit & Loss" Then
                            If Reco.Fields("Acc_ID").Value = 6 Then
                                DG_Details.Rows.Add()
                                DG_Details.Item(1, I).Value = "Gross Margin"
                                DG_Details.Item(4, I).Value = -1
                                I = I + 1
                            ElseIf Reco.Fields("Acc_ID").Value = 7 Then
                                DG_Details.Rows.Add()
                                DG_Details.Item(1, I).Value = "Net Income Before Tax"
                                DG_Details.Item(4, I).Value = -1
                                I = I + 1
                            End If
                        End If

                        ' With Exclude zeros ticked, an account above level 0 is kept only if some
                        ' Balances row for the first fiscal year has an Acc_ID starting with its
                        ' id. For example, id 4 is kept by a balance on 41. Level 0 rows are
                        ' always kept.
                        If ExcludeZeros_Chx.Checked = True And Reco.Fields("Level").Value > 0 Then
                            SQLY = "select * from Balances where instr(Balances.Acc_ID, '" & SqlText(Reco.Fields("Acc_ID").Value) & "')=1 and Balances.FiscalYear = '" & SqlText(FiscalYearP1) & "'"
                            Reco2.Open(SQLY, CN1, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                            If Reco2.RecordCount = 0 Then
                                ' Jumping to 100 advances the recordset without adding a row.
                                Reco2.Close() : GoTo 100
                            Else
                                Reco2.Close()
                            End If
                        End If
                        DG_Details.Rows.Add()
                        DG_Details.Item(0, I).Value = Reco.Fields("Acc_ID").Value
                        DG_Details.Item(1, I).Value = Reco.Fields("Account").Value
                        DG_Details.Item(2, I).Value = Reco.Fields("Acc_Desc").Value
                        DG_Details.Item(3, I).Value = Reco.Fields("LevelA").Value
                        DG_Details.Item(4, I).Value = Reco.Fields("Level").Value
                        DG_Details.Item(5, I).Value = Reco.Fields("Type").Value
                        DG_Details.Item(6, I).Value = Reco.Fields("Parent").Value
                        ' "Y" marks a group whose children this query already loaded, which holds
                        ' for groups above ExpandLevel. With ExpandLevel 2, a level 1 group gets
                        ' "Y" and a level 2 group stays blank, so Expand will load its children on
                        ' demand instead of inserting duplicates.
                        If Reco.Fields("Type").Value = "Group" Then
                            If Reco.Fields("Level").Value < ExpandLevel Then DG_Details.Item(7, I).Value = "Y"
                        End If
                        DG_Details.Item(8, I).Value = Reco.Fields("CAT").Value
                        I = I + 1
100:                    Reco.MoveNext()
                    Next H
                    ' CN1 is closed once the loop ends; the Finally block then sees it closed and
                    ' skips it.
                    CN1.Close()
                    ' The closing caption goes after the last account row, but not in Accounts
                    ' only mode.
                    If Financials_Lst.Text = "Profit & Loss" And AccountsOnly = False Then
                        DG_Details.Rows.Add()
                        DG_Details.Item(1, I).Value = "Net Income After Tax"
                        DG_Details.Item(4, I).Value = -1
                    End If

                End If
                Reco.Close() : CN.Close() : Settings.NewfromAccSelect = ""
            Else
                ' Filtered branch: rebuilds from DG_Filter by copying every column, so rows come
                ' back with the expanded flags they had when the snapshot was taken.
                DG_Details.Rows.Clear() : I = 0

                CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & GlobalSubs.DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>" : CN.Open()
                For H = 0 To DG_Filter.Rows.Count - 1
                    ' Here the ExcludeZeros field is tested, not the check box, and a balance in
                    ' either fiscal year keeps the row.
                    If ExcludeZeros = True Then
                        SQLY = "select * from Balances where instr(Balances.Acc_ID, '" & SqlText(DG_Filter.Item(0, H).Value) & "')=1 and " & _
                        "(Balances.FiscalYear = '" & SqlText(FiscalYearP1) & "' or Balances.FiscalYear = '" & SqlText(FiscalYearP2) & "')"
                        Reco.Open(SQLY, CN, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                        ' Jumping to 200 moves on to the next filter row without adding it.
                        If Reco.RecordCount = 0 Then Reco.Close() : GoTo 200 Else Reco.Close()
                    End If

                    DG_Details.Rows.Add()
                    For L = 0 To DG_Filter.Columns.Count - 1
                        DG_Details.Item(L, I).Value = DG_Filter.Item(L, H).Value
                    Next L
                    I = I + 1
200:            Next H
                CN.Close()
            End If
            Exit Sub
        Catch ex As Exception
            ' The connection is checked again. If the database is unreachable the form is
            ' disposed; otherwise a message is shown. Either way, Finally closes any connection
            ' left open.
            GlobalSubs.DBCheckCommunicated()
            If GlobalSubs.DBConnected = False Then
                Dispose()
                GC.Collect()
            Else
                MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)
            End If
            Exit Sub
        Finally
            If CN1.State <> ObjectStateEnum.adStateClosed Then CN1.Close()
            If CN.State <> ObjectStateEnum.adStateClosed Then CN.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Copies DG_Details into DG_Filter cell by cell, so a later filtered reload restores the same
    ''' rows and their expanded state.
    ''' </summary>
    Public Sub Populate_Filtered_TV()
        On Error Resume Next
        Dim CN As New ADODB.Connection, CN1 As New ADODB.Connection, Reco1 As New ADODB.Recordset, Reco2 As New ADODB.Recordset

        CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & GlobalSubs.DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>" : CN.Open()
        DG_Filter.Rows.Clear()

        For h = 0 To DG_Details.Rows.Count - 1
            DG_Filter.Rows.Add()
            For l = 0 To DG_Details.Columns.Count - 1
                DG_Filter.Item(l, h).Value = DG_Details.Item(l, h).Value
            Next l
        Next h
        CN.Close()
    End Sub

    ''' <summary>
    ''' Toggles the group at DG_Report's current row. A group with a blank flag gets its direct
    ''' children from COA inserted below it and is marked "Y". Any other row that has an Acc_ID,
    ''' whether a flagged group or a plain account, takes the collapse branch. Afterwards the
    ''' snapshot is refreshed, the report is rebuilt with Run, and the current row and scroll
    ''' position are restored.
    ''' </summary>
    Public Sub Expand()
        On Error Resume Next
        Dim SQLX, SQLY As String, I As Integer, J As Integer
        Dim CN As New ADODB.Connection, CN1 As New ADODB.Connection, Reco As New ADODB.Recordset, Reco2 As New ADODB.Recordset

        If DG_Report.CurrentRow Is Nothing Then Exit Sub

        Dim RC As Integer = DG_Report.CurrentRow.Index
        ' Rows with no Acc_ID, such as Profit & Loss captions, do nothing.
        If DG_Details.Item(0, RC).Value <> "" Then
            If DG_Details.Item(5, RC).Value = "Group" And DG_Details.Item(7, RC).Value = "" Then
                ' A failing query takes back the children inserted so far and leaves the group
                ' collapsed.
                On Error GoTo Err_
                CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & GlobalSubs.DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>" : CN.Open()
                CN1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & GlobalSubs.DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>" : CN1.Open()

                SQLX = "select * from  COA  where COA.Parent='" & SqlText(DG_Details.Item(0, DG_Report.CurrentRow.Index).Value) & "' Order by COA.Level0, COA.Level1, COA.Level2, COA.Level3, COA.level"
                Reco.Open(SQLX, CN, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                If Reco.RecordCount > 0 Then
                    Reco.MoveFirst()
                    ' Children go directly under the parent; J advances after each insert so they
                    ' keep the query's order.
                    J = DG_Report.CurrentRow.Index + 1
                    For I = 0 To Reco.RecordCount - 1
                        ' Same zero-balance rule as the initial load, checked against the first
                        ' fiscal year.
                        If ExcludeZeros_Chx.Checked = True And Reco.Fields("Level").Value > 0 Then
                            SQLY = "select * from Balances where instr(Balances.Acc_ID, '" & SqlText(Reco.Fields("Acc_ID").Value) & "')=1 and Balances.FiscalYear = '" & SqlText(FiscalYearP1) & "'"
                            Reco2.Open(SQLY, CN1, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                            If Reco2.RecordCount = 0 Then Reco2.Close() : GoTo 100 Else Reco2.Close()
                        End If

                        DG_Details.Rows.Insert(J)
                        DG_Details.Item(0, J).Value = Reco.Fields("Acc_ID").Value
                        DG_Details.Item(1, J).Value = Reco.Fields("Account").Value
                        DG_Details.Item(2, J).Value = Reco.Fields("Acc_Desc").Value
                        DG_Details.Item(3, J).Value = Reco.Fields("LevelA").Value
                        DG_Details.Item(4, J).Value = Reco.Fields("Level").Value
                        DG_Details.Item(5, J).Value = Reco.Fields("Type").Value
                        DG_Details.Item(6, J).Value = Reco.Fields("Parent").Value
                        ' Child groups get a blank flag so they can be expanded in turn.
                        If Reco.Fields("Type").Value = "Group" Then DG_Details.Item(7, J).Value = ""
                        J = J + 1
100:                    Reco.MoveNext()
                    Next I
                    ' The flag is set only when children were found, so a group with none stays
                    ' blank and is queried again next time.
                    DG_Details.Item(7, RC).Value = "Y"
                End If

                Reco.Close() : CN.Close() : CN1.Close()
                On Error Resume Next
            Else
                ' Walks bottom-up so RemoveAt does not shift rows still to be checked. A row goes
                ' when its Parent starts with this row's Acc_ID; for group 12, rows with Parent 12
                ' or 123 are both removed.
                For I = DG_Details.RowCount - 1 To 0 Step -1
                    If IsDBNull(DG_Details.Item(6, I).Value) Then GoTo 200
                    If InStr(DG_Details.Item(6, I).Value, DG_Details.Item(0, RC).Value) = 1 Then DG_Details.Rows.RemoveAt(I)
200:            Next I
                DG_Details.Item(7, RC).Value = ""
            End If
            ' Both branches end with a new snapshot and a rebuilt report.
            Populate_Filtered_TV()
            Run()
            DG_Report.CurrentCell = DG_Report.Rows(RC).Cells(0)
            DG_Report.Rows(RC).Selected = True
            DG_Report.FirstDisplayedScrollingRowIndex = RC
        End If
        Exit Sub

Err_:
        ' Removes rows RC+1 to J-1, which are the children this call inserted. If the error came
        ' before J was set, J-1 is below RC+1 and nothing is removed.
        For I = J - 1 To RC + 1 Step -1
            DG_Details.Rows.RemoveAt(I)
        Next I
        If Reco2.State <> ObjectStateEnum.adStateClosed Then Reco2.Close()
        If Reco.State <> ObjectStateEnum.adStateClosed Then Reco.Close()
        If CN1.State <> ObjectStateEnum.adStateClosed Then CN1.Close()
        If CN.State <> ObjectStateEnum.adStateClosed Then CN.Close()
    End Sub

    Private Sub Expand_Btm_Click(sender As System.Object, e As System.EventArgs)
        On Error Resume Next
        ' Expand runs from this button only while a filter is active.
        If AccFiltered = True Then Expand()
    End Sub

    Private Sub AdvanceFilterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AdvanceFilterToolStripMenuItem.Click
        On Error Resume Next
        ' Tells the account screen which form opened it before showing it modally.
        AccountScr2_Frm.CallingForm = Me.Name
        AccountScr2_Frm.ShowDialog()
    End Sub

    Private Sub Stat_Type_Lst_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Financials_Lst.SelectedIndexChanged
        On Error Resume Next
        If Financials_Lst.SelectedItem Is Nothing = False Then
            ' A new statement resets the filter: the default icon, AccFiltered False, and
            ' ExpandLevel enabled again. It also stores the statement in FilterStatType so
            ' clearing a filter can return to it. The report reruns only when AutoRefresh is on.
            FilterAccounts_Btm.Image = ImageList1.Images(0) : FilterStatType = Financials_Lst.Text : AccFiltered = False
            ExpandLevel_Btm.Enabled = True
            Populate_AccSelection_TV() : DG_Report.Focus() : DG_Report.ClearSelection()
            If AutoRefresh = True Then Run()
        End If
    End Sub

    Private Sub ClearFilterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearFilterToolStripMenuItem.Click
        On Error Resume Next
        ' Restores the statement saved when the filter was set: index 0 for Balance Sheet (and for
        ' the blank entry "Accounts only" selects), otherwise that statement by name (index 1 is a
        ' separator line in this list).
        If FilterStatType = "Balance Sheet" Or FilterStatType = "" Then
            Financials_Lst.SelectedIndex = 0
        Else
            Financials_Lst.Text = FilterStatType
        End If
        ' Clearing the filter also turns Accounts only off and makes it available again, so the
        ' reload below lists groups and accounts from COA.
        ClearFilterToolStripMenuItem.Enabled = False : FilterAccounts_Btm.Image = ImageList1.Images(0) : AccFiltered = False : AccountsOnly_Mitem.Checked = False : AccountsOnly_Mitem.Enabled = True : AccountsOnly_CMItem.Enabled = True : AccountsOnly = False
        ExpandLevel_Btm.Enabled = True
        Populate_AccSelection_TV()
        If AutoRefresh = True Then Run()
    End Sub

    Private Sub DG_Report_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG_Report.CellDoubleClick
        On Error Resume Next
        ' Only rows whose header cell has text respond to a double-click.
        If DG_Report.CurrentRow Is Nothing = False And DG_Report.CurrentRow.HeaderCell.Value <> "" Then Expand()
    End Sub

    Private Sub DG_Report_KeyDown(sender As Object, e As KeyEventArgs) Handles DG_Report.KeyDown
        On Error Resume Next
        ' Escape clears every selected row and disables the hide and keep items. Enter selects the
        ' current row, marks the key handled and toggles its expansion.
        If e.KeyCode = Keys.Escape Then
            If DG_Report.SelectedRows Is Nothing = False Then
                For I = 0 To DG_Report.RowCount - 1
                    If DG_Report.Rows(I).Selected = True Then
                        DG_Report.Rows(I).Selected = False
                    End If
                Next
                HideSelectedItemsToolStripMenuItem.Enabled = False : Hideselecteditems_CMItem.Enabled = False : KeepOnlySelectedItemsToolStripMenuItem.Enabled = False : KeepOnlySelectedItemsCMItem.Enabled = False
            End If
            Exit Sub
        ElseIf e.KeyCode = Keys.Enter Then
            If DG_Report.CurrentRow Is Nothing = False Then
                DG_Report.CurrentRow.Selected = True : e.Handled = True
                Expand()
            End If
        End If
    End Sub

    Private Sub DG_Report_MouseDown(sender As Object, e As MouseEventArgs) Handles DG_Report.MouseDown
        Try
            ' The context menu is attached only when the grid holds more than one row.
            If DG_Report.Rows.Count > 1 Then
                DG_Report.ContextMenuStrip = ContextMenuStrip1
            Else
                DG_Report.ContextMenuStrip = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DG_Report_MouseUp(sender As Object, e As MouseEventArgs) Handles DG_Report.MouseUp
        Try
            If DG_Report.Rows.Count > 1 Then
                DG_Report.ContextMenuStrip = ContextMenuStrip1
                If e.Button = System.Windows.Forms.MouseButtons.Right Then
                    ' Removing the handler before adding it keeps exactly one Click subscription,
                    ' however many right-clicks occur.
                    RemoveHandler ContextMenuStrip1.Click, AddressOf ContextMenuStrip1_Click
                    AddHandler ContextMenuStrip1.Click, AddressOf ContextMenuStrip1_Click
                End If
            Else
                DG_Report.ContextMenuStrip = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DG_Report_RowEnter(sender As Object, e As DataGridViewCellEventArgs) Handles DG_Report.RowEnter
        On Error Resume Next
        ' Entering a row enables the hide and keep items once the grid has more than one row.
        If DG_Report.RowCount > 1 Then HideSelectedItemsToolStripMenuItem.Enabled = True : Hideselecteditems_CMItem.Enabled = True : KeepOnlySelectedItemsToolStripMenuItem.Enabled = True : KeepOnlySelectedItemsCMItem.Enabled = True
    End Sub

    Private Sub DG_Report_RowHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DG_Report.RowHeaderMouseClick
        On Error Resume Next
        If DG_Report.CurrentRow Is Nothing = False And DG_Report.CurrentRow.HeaderCell.Value <> "" Then Expand()
    End Sub

    Private Sub DG_Report_RowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles DG_Report.RowLeave
        On Error Resume Next
        If DG_Report.SelectedRows Is Nothing Then HideSelectedItemsToolStripMenuItem.Enabled = False : Hideselecteditems_CMItem.Enabled = False : KeepOnlySelectedItemsToolStripMenuItem.Enabled = False : KeepOnlySelectedItemsCMItem.Enabled = False
    End Sub

    Private Sub Control_Pnl_Click(sender As Object, e As EventArgs) Handles Control_Pnl.Click
        On Error Resume Next
        ' Clicking the panel clears the selection the same way Escape does.
        If DG_Report.SelectedRows Is Nothing = False Then
            For I = 0 To DG_Report.RowCount - 1
                If DG_Report.Rows(I).Selected = True Then
                    DG_Report.Rows(I).Selected = False
                End If
            Next
            HideSelectedItemsToolStripMenuItem.Enabled = False : Hideselecteditems_CMItem.Enabled = False : KeepOnlySelectedItemsToolStripMenuItem.Enabled = False : KeepOnlySelectedItemsCMItem.Enabled = False
        End If
    End Sub
End Class
