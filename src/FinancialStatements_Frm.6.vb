' Event handlers for a financial statement form: they save per-user report formatting to a
' Settings table in a Jet database, preview level colors, set how deep the account tree expands,
' remove rows from the report grid, and print, copy or export the grid to Excel. Most handlers
' change shared form state (ExpandLevel, AccFiltered, AccountsOnly, AutoRefresh, FormLoaded). They
' then rebuild the account tree with Populate_Filtered_TV or Populate_AccSelection_TV and call Run
' to regenerate the report. DG_Report and DG_Details are kept row-aligned, so a row removed from
' one is removed from the other at the same index. Print handlers fill the shared fields
' GridToPrint, DocType, ReportName, ReportFY and ReportPeriod before opening the print dialog,
' preview or page setup.
Imports Microsoft.Office.Interop
Imports ADODB

Partial Public Class FinancialStatements_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the current in-memory format values over the rows that already exist in Settings for
    ''' this user, one row per setting name. Names with no row are not inserted, and unknown names
    ''' are left untouched.
    ''' </summary>
    Private Sub FormatSaveDefault_Lbl_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles FormatSaveDefault_Lbl.LinkClicked
        On Error Resume Next
        Dim CN As New Connection
        Dim RS As New Recordset
        Dim CMD As New Command
        Dim sqlstring As String

        ' Both format links are disabled before the save, and this handler does not enable them
        ' again.
        FormatReset_Lbl.Enabled = False
        FormatSaveDefault_Lbl.Enabled = False

        ' The user name is passed as a parameter rather than joined into the SQL text.
        sqlstring = "select * from Settings where Settings.UserName = ?"

        CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        CN.Open()
        CMD.ActiveConnection = CN
        CMD.CommandText = sqlstring
        ' Concatenating with "" turns a Nothing Username into an empty string, so the parameter
        ' never receives Nothing.
        CMD.Parameters.Append(CMD.CreateParameter("UserName", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, Username & ""))
        ' A static cursor gives an accurate RecordCount. The optimistic lock makes the rows
        ' writable, and ADO commits each edited row when MoveNext leaves it.
        RS.Open(CMD, , CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        ' With no matching rows, nothing is written and the connection is simply closed.
        If RS.RecordCount > 0 Then
            RS.MoveFirst()

            Do While RS.EOF = False

                ' Each setting row stores its value in exactly one typed column: TBoolean for
                ' flags, TInteger for the decimal count and colors, TString for the alignment.
                If RS.Fields("Name").Value = "ExcludeZeros" Then
                    RS.Fields("TBoolean").Value = ExcludeZeros
                ElseIf RS.Fields("Name").Value = "ShowAsCurr" Then
                    RS.Fields("TBoolean").Value = ShowAsCurr

                ElseIf RS.Fields("Name").Value = "Decimals" Then
                    RS.Fields("TInteger").Value = Decimals
                ElseIf RS.Fields("Name").Value = "ReportNumAlignment" Then
                    RS.Fields("TString").Value = ReportNumAlignment
                ElseIf RS.Fields("Name").Value = "Level1Color" Then
                    ' Colors are stored as signed 32-bit ARGB integers. For example, Color.White
                    ' gives &HFFFFFFFF, which is -1.
                    RS.Fields("TInteger").Value = Level1Color.ToArgb
                ElseIf RS.Fields("Name").Value = "Level1FontColor" Then
                    RS.Fields("TInteger").Value = Level1FontColor.ToArgb
                ElseIf RS.Fields("Name").Value = "Level2Color" Then
                    RS.Fields("TInteger").Value = Level2Color.ToArgb
                ElseIf RS.Fields("Name").Value = "Level2FontColor" Then
                    RS.Fields("TInteger").Value = Level2FontColor.ToArgb
                ElseIf RS.Fields("Name").Value = "Level3Color" Then
                    RS.Fields("TInteger").Value = Level3Color.ToArgb
                ElseIf RS.Fields("Name").Value = "Level3FontColor" Then
                    RS.Fields("TInteger").Value = Level3FontColor.ToArgb
                ElseIf RS.Fields("Name").Value = "Level4Color" Then
                    RS.Fields("TInteger").Value = Level4Color.ToArgb
                ElseIf RS.Fields("Name").Value = "Level4FontColor" Then
                    RS.Fields("TInteger").Value = Level4FontColor.ToArgb
                ElseIf RS.Fields("Name").Value = "PLCalcColor" Then
                    RS.Fields("TInteger").Value = PLCalcColor.ToArgb
                ElseIf RS.Fields("Name").Value = "PLCalcFontColor" Then
                    RS.Fields("TInteger").Value = PLCalcFontColor.ToArgb

                End If

                RS.MoveNext()
            Loop
        End If
        RS.Close()
        CN.Close()

    End Sub

    ''' <summary>
    ''' Shows the chosen level's font and background colors on LevelColor_Lbl as a preview.
    ''' </summary>
    Private Sub LevelSelection_Cbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LevelSelection_Cbx.SelectedIndexChanged
        On Error Resume Next
        ' In label text a single & is a mnemonic marker, so "P&L Calc." is doubled to "P&&L Calc."
        ' to show a literal ampersand. The color lookup below compares against this escaped label
        ' text, not the combo text.
        If LevelSelection_Cbx.Text = "P&L Calc." Then
            LevelColor_Lbl.Text = "P&&L Calc."
        Else
            LevelColor_Lbl.Text = LevelSelection_Cbx.Text
        End If

        If LevelColor_Lbl.Text = "Level1" Then
            LevelColor_Lbl.ForeColor = Level1FontColor
            LevelColor_Lbl.BackColor = Level1Color
        ElseIf LevelColor_Lbl.Text = "Level2" Then
            LevelColor_Lbl.ForeColor = Level2FontColor
            LevelColor_Lbl.BackColor = Level2Color
        ElseIf LevelColor_Lbl.Text = "Level3" Then
            LevelColor_Lbl.ForeColor = Level3FontColor
            LevelColor_Lbl.BackColor = Level3Color
        ElseIf LevelColor_Lbl.Text = "Account" Then
            LevelColor_Lbl.ForeColor = Level4FontColor
            LevelColor_Lbl.BackColor = Level4Color
        ElseIf LevelColor_Lbl.Text = "P&&L Calc." Then
            LevelColor_Lbl.ForeColor = PLCalcFontColor
            LevelColor_Lbl.BackColor = PLCalcColor
        End If

    End Sub

    Private Sub ShowAccountID_Chx_CheckedChanged(sender As Object, e As EventArgs) Handles ShowAccountID_Chx.CheckedChanged
        On Error Resume Next
        ' The report is regenerated only when auto-refresh is on and the form has finished
        ' loading. Checkbox changes made while FormLoaded is False do not trigger Run.
        If AutoRefresh = True And FormLoaded = True Then
            Run()
            DG_Report.Focus()
            DG_Report.ClearSelection()
        End If
    End Sub

    ''' <summary>
    ''' The four ExpandLevel buttons share one pattern. ExpandLevel is zero-based (button 1 sets 0,
    ''' button 4 sets 3), the tree is rebuilt from the filtered or unfiltered source, the report is
    ''' rerun if auto-refresh applies, and the buttons' Checked states are set so exactly one is
    ''' checked.
    ''' </summary>
    Private Sub ExpandLevel1_Btm_Click(sender As Object, e As EventArgs) Handles ExpandLevel1_Btm.Click
        On Error Resume Next
        ExpandLevel = 0
        ClearFilterToolStripMenuItem.Enabled = True
        If AccFiltered = True Then
            Populate_Filtered_TV()
        Else
            Populate_AccSelection_TV()
        End If
        If AutoRefresh = True And FormLoaded = True Then
            Run()
        End If
        ExpandLevel1_Btm.Checked = True
        ExpandLevel2_Btm.Checked = False
        ExpandLevel3_Btm.Checked = False
        ExpandLevel4_Btm.Checked = False
        DG_Report.Focus()
        DG_Report.ClearSelection()
    End Sub

    Private Sub ExpandLevel2_Btm_Click(sender As Object, e As EventArgs) Handles ExpandLevel2_Btm.Click
        On Error Resume Next
        ExpandLevel = 1
        ClearFilterToolStripMenuItem.Enabled = True

        If AccFiltered = True Then
            Populate_Filtered_TV()
        Else
            Populate_AccSelection_TV()
        End If
        If AutoRefresh = True And FormLoaded = True Then
            Run()
        End If

        ExpandLevel2_Btm.Checked = True
        ExpandLevel1_Btm.Checked = False
        ExpandLevel3_Btm.Checked = False
        ExpandLevel4_Btm.Checked = False
        DG_Report.Focus()
        DG_Report.ClearSelection()
    End Sub

    Private Sub ExpandLevel3_Btm_Click(sender As Object, e As EventArgs) Handles ExpandLevel3_Btm.Click
        On Error Resume Next
        ExpandLevel = 2
        ClearFilterToolStripMenuItem.Enabled = True

        If AccFiltered = True Then
            Populate_Filtered_TV()
        Else
            Populate_AccSelection_TV()
        End If
        If AutoRefresh = True And FormLoaded = True Then
            Run()
        End If
        ExpandLevel3_Btm.Checked = True
        ExpandLevel1_Btm.Checked = False
        ExpandLevel2_Btm.Checked = False
        ExpandLevel4_Btm.Checked = False
        DG_Report.Focus()
        DG_Report.ClearSelection()
    End Sub

    Private Sub ExpandLevel4_Btm_Click(sender As Object, e As EventArgs) Handles ExpandLevel4_Btm.Click
        On Error Resume Next
        ExpandLevel = 3
        ClearFilterToolStripMenuItem.Enabled = True

        If AccFiltered = True Then
            Populate_Filtered_TV()
        Else
            Populate_AccSelection_TV()
        End If
        If AutoRefresh = True And FormLoaded = True Then
            Run()
        End If
        ExpandLevel4_Btm.Checked = True
        ExpandLevel1_Btm.Checked = False
        ExpandLevel2_Btm.Checked = False
        ExpandLevel3_Btm.Checked = False
        DG_Report.Focus()
        DG_Report.ClearSelection()
    End Sub

    ''' <summary>
    ''' Turns on accounts-only mode. The first tree rebuild uses the filter state from before the
    ''' click, and Run produces the accounts-only report. The form is then marked as filtered and
    ''' the filtered tree is rebuilt again, so the tree matches the new state.
    ''' </summary>
    Private Sub AccountOnly_Mitem_Click(sender As Object, e As EventArgs) Handles AccountsOnly_Mitem.Click
        On Error Resume Next
        AccountsOnly = True

        ClearFilterToolStripMenuItem.Enabled = True

        If AccFiltered = True Then
            Populate_Filtered_TV()
        Else
            Populate_AccSelection_TV()
        End If

        Run()
        AccountsOnly_Mitem.Checked = True
        FilterAccounts_Btm.Image = ImageList1.Images(1)
        ' After this point the form counts as filtered, so ExpandLevel_Btm is disabled and
        ' ClearFilter stays available for undoing it.
        AccFiltered = True
        Populate_Filtered_TV()
        ExpandLevel_Btm.Enabled = False
        ClearFilterToolStripMenuItem.Enabled = True
        ' Clears the statement type text, so the report no longer shows as one of the listed
        ' statement types.
        Stat_Type_Lst.Text = ""
        DG_Report.Focus()
        DG_Report.ClearSelection()
    End Sub

    Private Sub AccountsOnly_Mitem_EnabledChanged(sender As Object, e As EventArgs) Handles AccountsOnly_Mitem.EnabledChanged

    End Sub

    Private Sub ExpandLevel_Btm_Click(sender As Object, e As EventArgs) Handles ExpandLevel_Btm.Click

    End Sub


    Private Sub ContextMenuStrip1_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip1.Click

    End Sub

    ''' <summary>
    ''' Removes the selected report rows and their matching detail rows, then marks the form as
    ''' filtered. Nothing happens unless the grid has more than one row.
    ''' </summary>
    Private Sub Hideselecteditems_CMItem_Click(sender As Object, e As EventArgs) Handles Hideselecteditems_CMItem.Click
        On Error Resume Next
        If DG_Report.RowCount > 1 Then
            ' The loop runs from the last row to the first, so each RemoveAt shifts only rows
            ' already visited. For example, with rows 0 to 4 and rows 1 and 3 selected, row 3 is
            ' removed first and row 1 still has index 1.
            For r = DG_Report.RowCount - 1 To 0 Step -1
                If DG_Report.Rows(r).Selected = True Then
                    DG_Report.Rows.RemoveAt(r)
                    ' The same index is removed from DG_Details to keep it aligned with DG_Report.
                    DG_Details.Rows.RemoveAt(r)
                End If
            Next

            For r = 0 To DG_Report.RowCount - 1
                ' For rows whose detail column 5 is "Group", detail column 7 is cleared and the
                ' row header is reset to "+".
                If DG_Details.Item(5, r).Value = "Group" Then
                    DG_Details.Item(7, r).Value = ""
                    DG_Report.Rows(r).HeaderCell.Value = "+"
                End If
            Next
            FilterAccounts_Btm.Image = ImageList1.Images(1)
            AccFiltered = True

            ' Accounts-only is switched off in both menus once rows have been removed by hand.
            AccountsOnly_Mitem.Enabled = False
            AccountsOnly_CMItem.Enabled = False

            Populate_Filtered_TV()
            ExpandLevel_Btm.Enabled = False
            ClearFilterToolStripMenuItem.Enabled = True
            Stat_Type_Lst.SelectedItem = Nothing
            DG_Report.ClearSelection()
        End If

    End Sub

    ''' <summary>
    ''' The inverse of Hideselecteditems_CMItem_Click: it keeps the selected rows and removes the
    ''' unselected ones. It uses the same backward loop, the same DG_Details alignment, the same
    ''' "Group" header reset and the same filtered-state updates.
    ''' </summary>
    Private Sub KeepOnlySelectedItemsCMItem_Click(sender As Object, e As EventArgs) Handles KeepOnlySelectedItemsCMItem.Click
        On Error Resume Next
        If DG_Report.RowCount > 1 Then
            For r = DG_Report.RowCount - 1 To 0 Step -1
                If DG_Report.Rows(r).Selected = False Then
                    DG_Report.Rows.RemoveAt(r)
                    DG_Details.Rows.RemoveAt(r)
                End If
            Next

            For r = 0 To DG_Report.RowCount - 1
                If DG_Details.Item(5, r).Value = "Group" Then
                    DG_Details.Item(7, r).Value = ""
                    DG_Report.Rows(r).HeaderCell.Value = "+"
                End If
            Next

            FilterAccounts_Btm.Image = ImageList1.Images(1)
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

    ''' <summary>
    ''' Context-menu counterpart of AccountOnly_Mitem_Click, with identical steps. It checks
    ''' AccountsOnly_Mitem, so both menus show the same state.
    ''' </summary>
    Private Sub AccountsOnly_CMItem_Click(sender As Object, e As EventArgs) Handles AccountsOnly_CMItem.Click
        On Error Resume Next
        AccountsOnly = True

        ClearFilterToolStripMenuItem.Enabled = True
        If AccFiltered = True Then
            Populate_Filtered_TV()
        Else
            Populate_AccSelection_TV()
        End If

        Run()
        AccountsOnly_Mitem.Checked = True
        FilterAccounts_Btm.Image = ImageList1.Images(1)
        AccFiltered = True
        Populate_Filtered_TV()
        ExpandLevel_Btm.Enabled = False
        ClearFilterToolStripMenuItem.Enabled = True
        Stat_Type_Lst.Text = ""
        DG_Report.Focus()
        DG_Report.ClearSelection()
    End Sub

    Private Sub DG_Details_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG_Details.CellContentClick

    End Sub

    Private Sub Find_Btm_Click(sender As Object, e As EventArgs)
        On Error Resume Next
        AccountList_Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' The three print handlers fill the same shared print fields before handing off. The report
    ''' name is upper-cased, and the period comes from Month_Cbx when the month option is chosen,
    ''' otherwise from Predefined_Cbx.
    ''' </summary>
    Private Sub Print_Btm_Click(sender As Object, e As EventArgs) Handles Print_Btm.Click
        On Error Resume Next
        GridToPrint = DG_Report
        DocType = "Report"
        ReportName = UCase(Stat_Type_Lst.Text)
        ReportFY = FiscalYear_Cbx.Text
        If Month_Rbt.Checked = True Then
            ReportPeriod = Month_Cbx.Text
        Else
            ReportPeriod = Predefined_Cbx.Text
        End If

        ' InitiatePrintDialog reads the shared fields set above, so they must be assigned first.
        InitiatePrintDialog()

    End Sub

    Private Sub PrintPreview_Btm_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub PrintPreview_Btm_Click_1(sender As Object, e As EventArgs)
        On Error Resume Next
        GridToPrint = DG_Report
        DocType = "Report"
        ReportName = UCase(Stat_Type_Lst.Text)
        ReportFY = FiscalYear_Cbx.Text
        If Month_Rbt.Checked = True Then
            ReportPeriod = Month_Cbx.Text
        Else
            ReportPeriod = Predefined_Cbx.Text
        End If

        InitiatePrintPreview()
    End Sub

    Private Sub PageSetup_Btm_Click(sender As Object, e As EventArgs) Handles PageSetup_Btm.Click
        On Error Resume Next
        GridToPrint = DG_Report
        DocType = "Report"
        ReportName = UCase(Stat_Type_Lst.Text)
        ReportFY = FiscalYear_Cbx.Text
        If Month_Rbt.Checked = True Then
            ReportPeriod = Month_Cbx.Text
        Else
            ReportPeriod = Predefined_Cbx.Text
        End If
        ' The page setup form is opened after the shared print fields are set, so it sees the
        ' current grid and report details.
        PageSetup_Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' The three copy handlers pass the same grid and differ only in the two flags: (False, True),
    ''' (True, True) and (False, False).
    ''' </summary>
    Private Sub CopyAll_Click(sender As Object, e As EventArgs) Handles CopyAll.Click
        CopyToClipboard(DG_Report, False, True)
    End Sub

    Private Sub CopyAllWithHeaders_Click(sender As Object, e As EventArgs) Handles CopyAllWithHeaders.Click
        CopyToClipboard(DG_Report, True, True)
    End Sub

    Private Sub CopySelectedOnly_Click(sender As Object, e As EventArgs) Handles CopySelectedOnly.Click
        CopyToClipboard(DG_Report, False, False)
    End Sub

    ''' <summary>
    ''' Builds a new visible Excel workbook from DG_Report. Header text goes in row 1, and each grid
    ''' row r goes in sheet row r + 2, because Excel rows start at 1 and row 1 holds the headers.
    ''' </summary>
    Private Sub ExportToExcel_Btm_Click(sender As Object, e As EventArgs) Handles ExportToExcel_Btm.Click
        Try
            ExcelApplication.Visible = True
            ExcelWorkbook = ExcelApplication.Workbooks.Add
            Dim ExcelSheet As Excel.Worksheet = ExcelWorkbook.ActiveSheet

            ' h is the grid column index and advances with every column. j counts only visible
            ' columns, so hidden columns leave no gaps. For example, if grid columns 0 and 2 are
            ' visible and column 1 is hidden, they land in Excel columns 1 and 2.
            Dim h As Integer = 0
            Dim j As Integer = 0
            For c = 0 To DG_Report.Columns.Count - 1
                If DG_Report.Columns(h).Visible = True Then
                    j += 1
                    ExcelSheet.Cells(1, j).Value = DG_Report.Columns(h).HeaderText
                    ExcelSheet.Cells(1, j).font.bold = True
                End If
                h += 1
            Next

            ExcelSheet.rows(2).select

            j = 0

            For r = 0 To DG_Report.Rows.Count - 1
                h = 0
                j = 0
                For c = 0 To DG_Report.Columns.Count - 1
                    If DG_Report.Columns(h).Visible = True Then
                        j += 1
                        ' Empty grid cells become empty strings in the sheet.
                        If DG_Report.Item(h, r).Value Is Nothing Then
                            ExcelSheet.Cells(r + 2, j).value = ""
                        Else
                            ' FormattedValue.ToString writes the text as the grid displays it,
                            ' including any currency or decimal formatting, rather than the raw
                            ' value.
                            ExcelSheet.Cells(r + 2, j).value = DG_Report.Item(h, r).FormattedValue.ToString()
                        End If

                    End If
                    ' Each visible column is auto-fitted again after every row is written, so the
                    ' final widths fit all the data.
                    If DG_Report.Columns(h).Visible = True Then ExcelSheet.Columns(j).AutoFit
                    h += 1
                Next
            Next

            ExcelApplication.Visible = True
            ' UserControl = True leaves the Excel instance open under the user's control after the
            ' export.
            ExcelApplication.UserControl = True

        Catch ex As Exception
            ' Any failure during the export shows one generic message titled with the form
            ' caption. Rows already written stay in the workbook.
            MsgBox("An error has occurred. Please try again later!", , Me.Text)
        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the tree from the source matching the current filter state, then reruns the report,
    ''' whatever the AutoRefresh setting.
    ''' </summary>
    Private Sub Run_Btm_Click(sender As Object, e As EventArgs) Handles Run_Btm.Click
        On Error Resume Next
        If AccFiltered = True Then
            Populate_Filtered_TV()
        Else
            Populate_AccSelection_TV()
        End If
        Run()
    End Sub

    Private Sub AutoRefresh_Btm_Click(sender As Object, e As EventArgs) Handles AutoRefresh_Btm.Click
        On Error Resume Next
        ' When the form has not finished loading, a click always turns auto-refresh on. It is
        ' turned off only when it is on and FormLoaded is True.
        If AutoRefresh = True And FormLoaded = True Then
            AutoRefresh = False
            AutoRefresh_Btm.Checked = False
            AutoRefresh_Btm.ToolTipText = "Turn Automatic Refresh On"
        Else
            AutoRefresh = True
            AutoRefresh_Btm.Checked = True
            AutoRefresh_Btm.ToolTipText = "Turn Automatic Refresh Off"
        End If
    End Sub

    ''' <summary>
    ''' Restores the saved defaults. GetSettings reloads Settings, and the display flags and expand
    ''' level are copied from it before the controls are updated to match.
    ''' </summary>
    Private Sub Reset_Btm_Click(sender As Object, e As EventArgs) Handles Reset_Btm.Click
        On Error Resume Next
        GetSettings()

        Decimals = Settings.Decimals
        ShowAsCurr = Settings.ShowAsCurr
        ExcludeZeros = Settings.ExcludeZeros
        ExpandLevel = Settings.ExpandLevel

        If ShowAsCurr = True Then
            ShowAsCurr_Btm.BackColor = Color.White
        Else
            ShowAsCurr_Btm.BackColor = Color.LightGray
        End If

        If ExcludeZeros = True Then
            ExcludeZeros_Chx.Checked = True
        Else
            ExcludeZeros_Chx.Checked = False
        End If

        ' ResetFormat runs before the report is rebuilt, so the rerun uses the restored
        ' formatting.
        ResetFormat()

        If AccFiltered = True Then
            ' When filtered, the reset goes through the ClearFilter menu item's own handler.
            ' Otherwise the tree is rebuilt and the report rerun directly.
            ClearFilterToolStripMenuItem.PerformClick()
        Else
            Populate_AccSelection_TV()
            Run()
        End If

        ' The expand buttons are checked to match the restored level. An ExpandLevel outside 0 to
        ' 3 leaves their Checked states unchanged.
        If ExpandLevel = 0 Then
            ExpandLevel1_Btm.Checked = True
            ExpandLevel2_Btm.Checked = False
            ExpandLevel3_Btm.Checked = False
            ExpandLevel4_Btm.Checked = False
        ElseIf ExpandLevel = 1 Then
            ExpandLevel1_Btm.Checked = False
            ExpandLevel2_Btm.Checked = True
            ExpandLevel3_Btm.Checked = False
            ExpandLevel4_Btm.Checked = False
        ElseIf ExpandLevel = 2 Then
            ExpandLevel1_Btm.Checked = False
            ExpandLevel2_Btm.Checked = False
            ExpandLevel3_Btm.Checked = True
            ExpandLevel4_Btm.Checked = False
        ElseIf ExpandLevel = 3 Then
            ExpandLevel1_Btm.Checked = False
            ExpandLevel2_Btm.Checked = False
            ExpandLevel3_Btm.Checked = False
            ExpandLevel4_Btm.Checked = True
        End If
    End Sub

    Private Sub Grid_Pnl_SizeChanged(sender As Object, e As EventArgs) Handles Grid_Pnl.SizeChanged
        On Error Resume Next
        ' Keeps the report grid the same size as its panel whenever the panel is resized.
        DG_Report.Size = Grid_Pnl.Size
    End Sub

End Class
