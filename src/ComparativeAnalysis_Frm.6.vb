' Event handlers for a comparative report form whose visible grid DG_Report is kept row for row in
' step with a second grid, DG_Details, which holds extra data for each row. Filtering,
' accounts-only, reset and refresh handlers set shared form state such as AccFiltered,
' AccountsOnly and AutoRefresh. They then rebuild the account tree with Populate_Filtered_TV or
' Populate_AccSelection_TV, chosen by AccFiltered, before calling Run. The print, preview and
' page-setup handlers fill shared fields (GridToPrint, DocType, ReportName, ReportFY,
' ReportPeriod) before opening the dialogs that read them. Many handlers use On Error Resume Next,
' so a failing step is skipped and the rest of the handler still runs.
Imports ADODB
Imports System.ComponentModel
Partial Public Class ComparativeAnalysis_Frm
    Inherits System.Windows.Forms.Form

    Private Sub KeepOnlySelectedItemsCMItem_Click(sender As Object, e As EventArgs) Handles KeepOnlySelectedItemsCMItem.Click
        On Error Resume Next
        ' A grid with one row or none is left unchanged.
        If DG_Report.RowCount <= 1 Then Exit Sub
        Dim Index As Integer
        ' The loop walks from the last row to the first so that removing a row never shifts rows
        ' still to be visited. For example, with rows 0 to 4 and rows 1 and 3 selected, it removes
        ' rows 4, 2 and 0, and the old rows 1 and 3 end up at indices 0 and 1.
        Index = DG_Report.RowCount - 1
        While Index >= 0
            If Not DG_Report.Rows(Index).Selected Then
                DG_Report.Rows.RemoveAt(Index)
                ' The same index is removed from DG_Details so both grids stay aligned; later code
                ' reads DG_Details by DG_Report row index.
                DG_Details.Rows.RemoveAt(Index)
            End If
            Index -= 1
        End While
        ' For each remaining row whose DG_Details column 5 reads "Group", DG_Details column 7 is
        ' blanked and the report row header is set to "+".
        For Index = 0 To DG_Report.RowCount - 1
            If DG_Details.Item(5, Index).Value = "Group" Then
                DG_Details.Item(7, Index).Value = ""
                DG_Report.Rows(Index).HeaderCell.Value = "+"
            End If
        Next
        ' These lines switch the form into the filtered state: image 1 goes on the filter button,
        ' the accounts-only options are disabled, and AccFiltered is set so that later Run and
        ' Reset paths use Populate_Filtered_TV.
        FilterAccounts_Btm.Image = ImageList1.Images(1)
        AccountsOnly_Mitem.Enabled = False
        AccountsOnly_CMItem.Enabled = False
        AccFiltered = True
        Financials_Lst.SelectedItem = Nothing
        Populate_Filtered_TV()
        ExpandLevel_Btm.Enabled = False
        ClearFilterToolStripMenuItem.Enabled = True
        DG_Report.ClearSelection()
    End Sub

    Private Sub AccountsOnly_CMItem_Click(sender As Object, e As EventArgs) Handles AccountsOnly_CMItem.Click
        On Error Resume Next
        ' The tree is first rebuilt for the current filter state, then Run is called. Afterwards
        ' AccFiltered is forced to True and the filtered tree is built again, so the tree always
        ' ends in the filtered state.
        AccountsOnly = True
        ClearFilterToolStripMenuItem.Enabled = True
        If AccFiltered Then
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
        Financials_Lst.Text = ""
        DG_Report.Focus()
        DG_Report.ClearSelection()
    End Sub

    Private Sub DG_Details_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG_Details.CellContentClick

    End Sub


    Private Sub Find_Btm_Click(sender As Object, e As EventArgs)
        On Error Resume Next
        AccountList_Frm.ShowDialog()
    End Sub

    Private Sub Print_Btm_Click(sender As Object, e As EventArgs) Handles Print_Btm.Click
        On Error Resume Next
        ' The report context is copied into shared fields before InitiatePrintDialog, which comes
        ' after them. The period comes from the month combo when the month option is checked, and
        ' from the predefined-period combo otherwise.
        GridToPrint = DG_Report
        DocType = "Report"
        ReportName = UCase(Financials_Lst.Text)
        ReportFY = FiscalYearP1_Cbx.Text
        If MonthP1_Rbt.Checked = True Then
            ReportPeriod = MonthP1_Cbx.Text
        Else
            ReportPeriod = PredefinedP1_Cbx.Text
        End If
        InitiatePrintDialog()
    End Sub

    Private Sub PrintPreview_Btm_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub PrintPreview_Btm_Click_1(sender As Object, e As EventArgs)
        On Error Resume Next
        ' Fills the same shared fields as Print_Btm_Click, then opens the preview instead of the
        ' print dialog.
        GridToPrint = DG_Report
        DocType = "Report"
        ReportName = UCase(Financials_Lst.Text)
        ReportFY = FiscalYearP1_Cbx.Text
        If MonthP1_Rbt.Checked = True Then
            ReportPeriod = MonthP1_Cbx.Text
        Else
            ReportPeriod = PredefinedP1_Cbx.Text
        End If
        InitiatePrintPreview()
    End Sub

    Private Sub PageSetup_Btm_Click(sender As Object, e As EventArgs) Handles PageSetup_Btm.Click
        On Error Resume Next
        GridToPrint = DG_Report
        DocType = "Report"
        ReportName = UCase(Financials_Lst.Text)
        ReportFY = FiscalYearP1_Cbx.Text
        If MonthP1_Rbt.Checked = True Then
            ReportPeriod = MonthP1_Cbx.Text
        Else
            ReportPeriod = PredefinedP1_Cbx.Text
        End If
        ' These assignments overwrite DocType and ReportName, which were set just above, with
        ' "Analysis" and the upper-cased form caption. They also supply FromPeriod and ToPeriod
        ' from the two period text boxes before the page-setup dialog opens.
        DocType = "Analysis"
        ReportName = UCase(Text)
        FromPeriod = Period1_Txt.Text
        ToPeriod = Period2_Txt.Text
        PageSetup_Frm.ShowDialog()
    End Sub

    Private Sub MonthP2_Rbt_CheckedChanged(sender As Object, e As EventArgs) Handles MonthP2_Rbt.CheckedChanged
        On Error Resume Next
        ' Only one of the two period-2 combos is enabled at a time, depending on which option
        ' button is checked.
        If MonthP2_Rbt.Checked = True Then
            On Error Resume Next
            MonthP2_Cbx.Enabled = True
            PredefinedP2_Cbx.Enabled = False
        Else
            MonthP2_Cbx.Enabled = False
            PredefinedP2_Cbx.Enabled = True
        End If
        ' The report is re-run only when auto-refresh is on and FormLoaded is set, so option
        ' changes made while the form is loading do not trigger Run.
        If AutoRefresh = True And FormLoaded Then
            Run()
        End If
    End Sub

    Private Sub MonthP1_Rbt_CheckedChanged(sender As Object, e As EventArgs) Handles MonthP1_Rbt.CheckedChanged
        On Error Resume Next
        ' This mirrors MonthP2_Rbt_CheckedChanged for the period-1 controls.
        If MonthP1_Rbt.Checked = True Then
            On Error Resume Next
            MonthP1_Cbx.Enabled = True
            PredefinedP1_Cbx.Enabled = False
        Else
            MonthP1_Cbx.Enabled = False
            PredefinedP1_Cbx.Enabled = True
        End If
        If AutoRefresh = True And FormLoaded Then
            Run()
        End If
    End Sub


    ''' <summary>
    ''' Builds tab-separated text from the visible columns, walking them with GetFirstColumn and
    ''' GetNextColumn, which return columns in display order. The header line comes first, then one
    ''' line per row. Cells holding Nothing become empty fields.
    ''' </summary>
    Private Sub CopyAllGridToClipboard(ByRef dgv As DataGridView)

        Dim sTmp As String
        sTmp = ""
        Dim columnIndex As DataGridViewColumn
        Dim rowIndex As DataGridViewRow
        'Generate the header
        columnIndex = dgv.Columns.GetFirstColumn(DataGridViewElementStates.Visible)
        Do
            sTmp = sTmp & columnIndex.HeaderText & vbTab
            columnIndex = dgv.Columns.GetNextColumn(columnIndex, DataGridViewElementStates.Visible, DataGridViewElementStates.None)
        Loop While Not columnIndex Is Nothing
        ' Trims the trailing tab left by the loop; for example, "A" Tab "B" Tab becomes "A" Tab
        ' "B".
        sTmp = sTmp.Substring(0, sTmp.Length - 1)
        sTmp = sTmp & Environment.NewLine
        For Each rowIndex In dgv.Rows
            columnIndex = dgv.Columns.GetFirstColumn(DataGridViewElementStates.Visible)
            Do
                If Not rowIndex.Cells(columnIndex.Index).Value Is Nothing Then
                    sTmp = sTmp & rowIndex.Cells(columnIndex.Index).Value.ToString()
                End If
                sTmp = sTmp & vbTab

                columnIndex = dgv.Columns.GetNextColumn(columnIndex, DataGridViewElementStates.Visible, DataGridViewElementStates.None)
            Loop While Not columnIndex Is Nothing
            sTmp = sTmp.Substring(0, sTmp.Length - 1)
            sTmp = sTmp & Environment.NewLine
        Next

        Dim res As New DataObject
        res.SetText(sTmp)
        ' Passing True to SetDataObject keeps the text on the clipboard after the application
        ' exits.
        Clipboard.SetDataObject(res, True)
    End Sub

    Private Sub Copy_Click(sender As Object, e As EventArgs)
        ' The copy handlers differ only in the two Boolean flags they pass to CopyToClipboard.
        CopyToClipboard(DG_Report, False, True)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        ' Collects each row index that has at least one selected cell, adding each index only
        ' once.
        Dim CopySelectionList As New List(Of Integer)
        For c = 1 To DG_Report.SelectedCells.Count
            If CopySelectionList.Contains(DG_Report.SelectedCells(c - 1).RowIndex) = False Then CopySelectionList.Add(DG_Report.SelectedCells(c - 1).RowIndex)
        Next
        For r = 1 To CopySelectionList.Count
            If DG_Report.Rows(CopySelectionList(r - 1)).Cells(0).Selected = True Or DG_Report.Rows(CopySelectionList(r - 1)).Cells(1).Selected = True Or DG_Report.Rows(CopySelectionList(r - 1)).Cells(2).Selected = True Or DG_Report.Rows(CopySelectionList(r - 1)).Cells(3).Selected = True Then
            End If
            ' From column 4 onward, columns form blocks of six. If any cell in a block is
            ' selected, the whole block in that row is selected. For example, selecting column 11
            ' selects columns 10 through 15. The row list was built beforehand, so new selections
            ' do not add rows.
            For Col = 4 To DG_Report.ColumnCount - 1 Step 6
                If DG_Report.Rows(CopySelectionList(r - 1)).Cells(Col + 0).Selected = True Or DG_Report.Rows(CopySelectionList(r - 1)).Cells(Col + 1).Selected = True Or DG_Report.Rows(CopySelectionList(r - 1)).Cells(Col + 2).Selected = True Or DG_Report.Rows(CopySelectionList(r - 1)).Cells(Col + 3).Selected = True Or DG_Report.Rows(CopySelectionList(r - 1)).Cells(Col + 4).Selected = True Or DG_Report.Rows(CopySelectionList(r - 1)).Cells(Col + 5).Selected = True Then
                    DG_Report.Rows(CopySelectionList(r - 1)).Cells(Col + 0).Selected = True
                    DG_Report.Rows(CopySelectionList(r - 1)).Cells(Col + 1).Selected = True
                    DG_Report.Rows(CopySelectionList(r - 1)).Cells(Col + 2).Selected = True
                    DG_Report.Rows(CopySelectionList(r - 1)).Cells(Col + 3).Selected = True
                    DG_Report.Rows(CopySelectionList(r - 1)).Cells(Col + 4).Selected = True
                    DG_Report.Rows(CopySelectionList(r - 1)).Cells(Col + 5).Selected = True
                End If
            Next
        Next

    End Sub

    Private Sub ExportToExcel_Btm_Click(sender As Object, e As EventArgs) Handles ExportToExcel_Btm.Click
        Dim iCol, iRow As Integer
        Dim XCol As Integer
        ' Sends the visible columns of DG_Report to a new Excel workbook through interop. Row 1
        ' holds the headers in bold, and the data rows start at row 2.
        Dim XL_WS As Microsoft.Office.Interop.Excel.Worksheet
        Try
            'Open Ms Excel.
            ExcelApplication.Visible = True
            'Add a workbook.
            ExcelWorkbook = ExcelApplication.Workbooks.Add
            XL_WS = ExcelWorkbook.ActiveSheet

            'Export headers
            iCol = 0
            'write the visible column headers into the first row of the spreadsheet
            For col = 0 To DG_Report.Columns.Count - 1
                If DG_Report.Columns(iCol).Visible Then
                    ' XCol counts only visible columns, so hidden grid columns leave no empty
                    ' Excel column.
                    XCol += 1
                    XL_WS.Cells(1, XCol).Value = DG_Report.Columns(iCol).HeaderText
                    XL_WS.Cells(1, XCol).font.bold = True
                End If
                iCol += 1
            Next
            XL_WS.Rows(2).select

            'Export contents.
            XCol = 0
            For iRow = 0 To DG_Report.Rows.Count - 1
                iCol = 0
                XCol = 0
                'write the data table
                For col = 0 To DG_Report.Columns.Count - 1
                    If DG_Report.Columns(iCol).Visible Then
                        XCol += 1
                        If DG_Report.Item(iCol, iRow).Value Is Nothing Then
                            XL_WS.Cells(iRow + 2, XCol).value = ""
                        Else
                            ' FormattedValue is used so the exported text matches what the grid
                            ' displays, including its number formatting.
                            XL_WS.Cells(iRow + 2, XCol).value = DG_Report.Item(iCol, iRow).FormattedValue.ToString
                        End If

                    End If
                    If DG_Report.Columns(iCol).Visible Then
                        XL_WS.Columns(XCol).AutoFit()
                    End If
                    iCol += 1
                Next
            Next

            ExcelApplication.Visible = True
            ' Hands the Excel window over to the user once the export is done.
            ExcelApplication.UserControl = True
        Catch ex As Exception
            ' Any exception shows one generic message; whatever was already written stays in the
            ' open workbook.
            MsgBox("An error has occurred. Please try again later!", vbOKOnly, Me.Text)
        End Try
    End Sub

    Private Sub Run_Btm_Click(sender As Object, e As EventArgs) Handles Run_Btm.Click
        On Error Resume Next
        ' Chooses the tree-building routine that matches the current filter state, then rebuilds
        ' the report.
        If AccFiltered Then
            Populate_Filtered_TV()
        Else
            Populate_AccSelection_TV()
        End If
        Run()
    End Sub

    Private Sub AutoRefresh_Btm_Click(sender As Object, e As EventArgs) Handles AutoRefresh_Btm.Click
        On Error Resume Next
        ' Auto-refresh is turned off only when it is on and the form is loaded; in every other
        ' case a click turns it on.
        If AutoRefresh = True And FormLoaded Then
            AutoRefresh = False
            AutoRefresh_Btm.Checked = False
            AutoRefresh_Btm.ToolTipText = "Turn Automatic Refresh On"
        Else
            AutoRefresh = True
            AutoRefresh_Btm.Checked = True
            AutoRefresh_Btm.ToolTipText = "Turn Automatic Refresh Off"
        End If
    End Sub

    Private Sub DG_Report_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG_Report.CellContentClick

    End Sub

    Private Sub Reset_Btm_Click(sender As Object, e As EventArgs) Handles Reset_Btm.Click
        On Error Resume Next
        ' Reloads the stored settings into the form's formatting fields and syncs the
        ' zero-exclusion check box before reformatting.
        Settings.GetSettings()
        Decimals = Settings.Decimals
        ShowAsCurr = Settings.ShowAsCurr
        ExcludeZeros = Settings.ExcludeZeros
        ExpandLevel = Settings.ExpandLevel
        If ExcludeZeros = True Then
            ExcludeZeros_Chx.Checked = True
        Else
            ExcludeZeros_Chx.Checked = False
        End If
        ResetFormat()
        ' When a filter is active, the reset goes through the Clear Filter menu item's click
        ' handler; otherwise the full account tree is rebuilt and the report is re-run.
        If AccFiltered Then
            ClearFilterToolStripMenuItem.PerformClick()
        Else
            Populate_AccSelection_TV()
            Run()
        End If
        ' ExpandLevel values 0 to 3 check buttons ExpandLevel1 to ExpandLevel4 respectively. Any
        ' other value leaves the check marks as they were.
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
        ' Keeps the report grid filling its panel whenever the panel is resized.
        DG_Report.Size = Grid_Pnl.Size
    End Sub

    Private Sub CopyAll_Click(sender As Object, e As EventArgs) Handles CopyAll.Click
        CopyToClipboard(DG_Report, False, True)
    End Sub

    Private Sub CopyAllWithHeaders_Click(sender As Object, e As EventArgs) Handles CopyAllWithHeaders.Click
        CopyToClipboard(DG_Report, True, True)
    End Sub

    Private Sub CopySelectedOnly_Click(sender As Object, e As EventArgs) Handles CopySelectedOnly.Click
        CopyToClipboard(DG_Report, False, False)
    End Sub


End Class
