' Handles events for a form that compares two reporting periods in the DG_Report grid. The period,
' fiscal-year and option controls rebuild the Period1_Txt and Period2_Txt labels and call Run when
' both AutoRefresh and FormLoaded are true. DG_Details is kept row-for-row with DG_Report: its
' column 4 holds the account level, column 5 the row type and column 7 a group marker, so any row
' removal has to hit both grids at the same index. Printing runs from PrintPage through
' PrintGridView to PrepareHeader, DrawGridViewHeader and DrawGridViewRows, and column widths are
' scaled by FontAdjustmentFactor. ResetFormat reloads colours and number format from Settings,
' then reapplies the colours through RefreshColor.
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing
Imports System.Drawing
Imports Microsoft

Imports System.Drawing.Imaging
Imports System.Security.Cryptography.X509Certificates

Partial Public Class ComparativeAnalysis_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removes every selected row, then puts the form into its filtered state. Nothing happens when
    ''' the grid has one row or none.
    ''' </summary>
    Private Sub HideSelectedItemsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HideSelectedItemsToolStripMenuItem.Click
        ' Any error is skipped and the next statement runs, so the filter-state updates below
        ' still happen even if a removal throws.
        On Error Resume Next
        If DG_Report.RowCount > 1 Then
            ' Walks from the last row to the first so that a removal never shifts rows that have
            ' not been checked yet. For example, with rows 1 and 2 selected out of 4, I=2 removes
            ' one row and then I=1 removes the other, and neither is skipped.
            For I As Integer = DG_Report.RowCount - 1 To 0 Step -1
                If DG_Report.Rows(I).Selected() Then
                    DG_Report.Rows.RemoveAt(I)
                    ' Removes the same index from DG_Details so that its level and type data stay
                    ' aligned with DG_Report for RefreshColor and the group logic.
                    DG_Details.Rows.RemoveAt(I)
                End If
            Next
            ' Image 1 of the list marks the filter button as active. Accounts-only is disabled and
            ' the expand-level button is turned off while the filtered tree is shown.
            FilterAccounts_Btm.Image = ImageList1.Images(1)
            AccFiltered = True
            AccountsOnly_Mitem.Enabled = False
            AccountsOnly_CMItem.Enabled = False
            Populate_Filtered_TV()
            ExpandLevel_Btm.Enabled = False
            ClearFilterToolStripMenuItem.Enabled = True
            ' Clearing the statement selection leaves Financials_Lst empty, so a printout then
            ' labels the statement "Selected Accounts".
            Financials_Lst.SelectedItem = Nothing
            DG_Report.ClearSelection()
        End If
    End Sub

    ''' <summary>
    ''' Does the reverse of hiding: it keeps only the selected rows and applies the same filtered
    ''' state.
    ''' </summary>
    Private Sub ShowOnlySelectedItemsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KeepOnlySelectedItemsToolStripMenuItem.Click
        On Error Resume Next

        If DG_Report.RowCount > 1 Then
            For I As Integer = DG_Report.RowCount - 1 To 0 Step -1
                ' Unselected rows are removed in the same backward order and at the same index in
                ' both grids, so the indices of earlier rows stay valid.
                If DG_Report.Rows(I).Selected() = False Then
                    DG_Report.Rows.RemoveAt(I)
                    DG_Details.Rows.RemoveAt(I)
                End If
            Next

            FilterAccounts_Btm.Image = ImageList1.Images(1)
            AccountsOnly_Mitem.Enabled = False
            AccountsOnly_CMItem.Enabled = False
            AccFiltered = True
            Financials_Lst.SelectedItem = Nothing
            Populate_Filtered_TV()
            ExpandLevel_Btm.Enabled = False
            ClearFilterToolStripMenuItem.Enabled = True
            DG_Report.ClearSelection()

        End If

    End Sub

    ''' <summary>
    ''' Follows the common refresh pattern: the report is rebuilt only when both AutoRefresh and
    ''' FormLoaded are true. If either is false, the new value stays on the control until the next
    ''' Run.
    ''' </summary>
    Private Sub ShowMonths_Chx_CheckedChanged(sender As Object, e As EventArgs)
        On Error Resume Next

        If AutoRefresh And FormLoaded Then
            Run()
            DG_Report.Focus()
            DG_Report.ClearSelection()
        End If
    End Sub


    Private Sub YTD_Chx_CheckedChanged(sender As Object, e As EventArgs) Handles YTD_Chx.CheckedChanged
        On Error Resume Next

        If AutoRefresh And FormLoaded Then
            Run()
            DG_Report.Focus()
            DG_Report.ClearSelection()
        End If
    End Sub

    ''' <summary>
    ''' The "...Setup..." entry is a command rather than a fiscal year. It opens the control form
    ''' and clicks through to its fiscal-year settings, then moves the selection back to the first
    ''' entry.
    ''' </summary>
    Private Sub FiscalYearP1_Cbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FiscalYearP1_Cbx.SelectedIndexChanged
        On Error Resume Next

        If FiscalYearP1_Cbx.Text <> "" Then
            If FiscalYearP1_Cbx.Text = "...Setup..." Then
                Main_Frm.Control_Btm.PerformClick()
                Control_Frm.Focus()
                Control_Frm.Activate()
                Control_Frm.InitialSetup_Btm.PerformClick()
                Control_Frm.FiscalYear_Btm.PerformClick()
                Control_Frm.FYSettings_Btm.PerformClick()

                ' If the setup entry is not at index 0, this assignment raises
                ' SelectedIndexChanged again, so the handler re-enters with the first entry's
                ' text. That nested call can also reach Run.
                FiscalYearP1_Cbx.SelectedIndex = 0
            Else
                If MonthP1_Rbt.Checked Then
                    ' The label takes its text from whichever radio button is checked, not from
                    ' the control that fired. For example, a month of "March" and a year of "FY1"
                    ' give "March - FY1".
                    Period1_Txt.Text = MonthP1_Cbx.Text & " - " & FiscalYearP1_Cbx.Text
                Else
                    Period1_Txt.Text = PredefinedP1_Cbx.Text & " - " & FiscalYearP1_Cbx.Text
                End If
                ' Stores the chosen year for period 1. PrepareHeader prints this value and checks
                ' it to decide whether the year and period lines appear on the page.
                FiscalYearP1 = FiscalYearP1_Cbx.Text
            End If
        End If

        ' The setup branch also falls through to here, so a refresh can follow the reset to the
        ' first entry.
        If AutoRefresh And FormLoaded Then
            Run()
            DG_Report.Focus()
            DG_Report.ClearSelection()
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the period 1 handler for period 2. FiscalYearP2 is stored, but the printed header
    ''' shows only period 1 values.
    ''' </summary>
    Private Sub FiscalYearP2_Cbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FiscalYearP2_Cbx.SelectedIndexChanged
        On Error Resume Next

        If FiscalYearP2_Cbx.Text <> "" Then
            If FiscalYearP2_Cbx.Text = "...Setup..." Then
                Main_Frm.Control_Btm.PerformClick()
                Control_Frm.Focus()
                Control_Frm.Activate()
                Control_Frm.InitialSetup_Btm.PerformClick()
                Control_Frm.FiscalYear_Btm.PerformClick()
                Control_Frm.FYSettings_Btm.PerformClick()

                FiscalYearP2_Cbx.SelectedIndex = 0
            Else
                If MonthP2_Rbt.Checked Then
                    Period2_Txt.Text = MonthP2_Cbx.Text & " - " & FiscalYearP2_Cbx.Text
                Else
                    Period2_Txt.Text = PredefinedP2_Cbx.Text & " - " & FiscalYearP2_Cbx.Text
                End If
                FiscalYearP2 = FiscalYearP2_Cbx.Text
            End If
        End If


        If AutoRefresh And FormLoaded Then
            Run()
            DG_Report.Focus()
            DG_Report.ClearSelection()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the period 1 label only when a fiscal year is chosen. FiscalYearP1 is not changed
    ''' here.
    ''' </summary>
    Private Sub Month_CbxP1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles MonthP1_Cbx.SelectedIndexChanged
        On Error Resume Next

        If FiscalYearP1_Cbx.Text <> "" Then
            If MonthP1_Rbt.Checked Then
                Period1_Txt.Text = MonthP1_Cbx.Text & " - " & FiscalYearP1_Cbx.Text
            Else
                Period1_Txt.Text = PredefinedP1_Cbx.Text & " - " & FiscalYearP1_Cbx.Text
            End If
        End If

        If AutoRefresh And FormLoaded Then
            Run()
            DG_Report.Focus()
            DG_Report.ClearSelection()
        End If
    End Sub

    ''' <summary>
    ''' The label follows the radio choice, so changing the predefined list while the month button
    ''' is checked leaves the label text as it was.
    ''' </summary>
    Private Sub PredefinedP1_Cbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles PredefinedP1_Cbx.SelectedIndexChanged
        On Error Resume Next

        If FiscalYearP1_Cbx.Text <> "" Then
            If MonthP1_Rbt.Checked Then
                Period1_Txt.Text = MonthP1_Cbx.Text & " - " & FiscalYearP1_Cbx.Text
            Else
                Period1_Txt.Text = PredefinedP1_Cbx.Text & " - " & FiscalYearP1_Cbx.Text
            End If
        End If

        If AutoRefresh And FormLoaded Then
            Run()
            DG_Report.Focus()
            DG_Report.ClearSelection()
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when this button is checked and when it is unchecked, so each
    ''' switch between month and predefined mode can refresh the label and the report.
    ''' </summary>
    Private Sub PredefinedDateP1_Rbt_CheckedChanged(sender As Object, e As EventArgs) Handles PredefinedDateP1_Rbt.CheckedChanged
        On Error Resume Next


        If FiscalYearP1_Cbx.Text <> "" Then
            If MonthP1_Rbt.Checked Then
                Period1_Txt.Text = MonthP1_Cbx.Text & " - " & FiscalYearP1_Cbx.Text
            Else
                Period1_Txt.Text = PredefinedP1_Cbx.Text & " - " & FiscalYearP1_Cbx.Text
            End If
        End If

        If AutoRefresh And FormLoaded Then
            Run()
            DG_Report.Focus()
            DG_Report.ClearSelection()
        End If
    End Sub

    ''' <summary>
    ''' Period 2 version of the month-change handler, with the same rule about an empty fiscal year.
    ''' </summary>
    Private Sub Month_CbxP2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles MonthP2_Cbx.SelectedIndexChanged
        On Error Resume Next


        If FiscalYearP2_Cbx.Text <> "" Then
            If MonthP2_Rbt.Checked Then
                Period2_Txt.Text = MonthP2_Cbx.Text & " - " & FiscalYearP2_Cbx.Text
            Else
                Period2_Txt.Text = PredefinedP2_Cbx.Text & " - " & FiscalYearP2_Cbx.Text
            End If
        End If

        If AutoRefresh And FormLoaded Then
            Run()
            DG_Report.Focus()
            DG_Report.ClearSelection()
        End If
    End Sub

    ''' <summary>
    ''' Period 2 version of the predefined-list handler. The text source again depends on
    ''' MonthP2_Rbt, not on this list.
    ''' </summary>
    Private Sub PredefinedP2_Cbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles PredefinedP2_Cbx.SelectedIndexChanged
        On Error Resume Next


        If FiscalYearP2_Cbx.Text <> "" Then
            If MonthP2_Rbt.Checked Then
                Period2_Txt.Text = MonthP2_Cbx.Text & " - " & FiscalYearP2_Cbx.Text
            Else
                Period2_Txt.Text = PredefinedP2_Cbx.Text & " - " & FiscalYearP2_Cbx.Text
            End If
        End If

        If AutoRefresh And FormLoaded Then
            Run()
            DG_Report.Focus()
            DG_Report.ClearSelection()
        End If
    End Sub

    ''' <summary>
    ''' Period 2 version of the radio toggle handler. It fires on both check and uncheck.
    ''' </summary>
    Private Sub PredefinedDateP2_Rbt_CheckedChanged(sender As Object, e As EventArgs) Handles PredefinedDateP2_Rbt.CheckedChanged
        On Error Resume Next

        If FiscalYearP2_Cbx.Text <> "" Then
            If MonthP2_Rbt.Checked Then
                Period2_Txt.Text = MonthP2_Cbx.Text & " - " & FiscalYearP2_Cbx.Text
            Else
                Period2_Txt.Text = PredefinedP2_Cbx.Text & " - " & FiscalYearP2_Cbx.Text
            End If
        End If

        If AutoRefresh And FormLoaded Then
            Run()
            DG_Report.Focus()
            DG_Report.ClearSelection()
        End If
    End Sub

    ''' <summary>
    ''' Copies the checkbox state into ExcludeZeros. A refresh here also needs a period 1 fiscal
    ''' year, and it rebuilds the account selection tree before running the report.
    ''' </summary>
    Private Sub ExcludeZeros_Chx_CheckedChanged(sender As Object, e As EventArgs) Handles ExcludeZeros_Chx.CheckedChanged
        On Error Resume Next
        If ExcludeZeros_Chx.Checked = False Then
            ExcludeZeros = False
        Else
            ExcludeZeros = True
        End If

        If AutoRefresh And FormLoaded Then

            If FiscalYearP1_Cbx.Text <> "" Then
                Populate_AccSelection_TV()
                Run()
                DG_Report.Focus()
                DG_Report.ClearSelection()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Draws the whole report in one pass. e.HasMorePages is never set, so the document has a
    ''' single page and rows past the page edge are not printed.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Try
            PrintGridView(e.Graphics)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Function GetData() As DataView
        Dim ds As New DataSet
        Try
            Dim dv As DataView = ds.Tables(0).DefaultView
            GetData = dv
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Drawing starts only when the grid has at least one row, because the header and row code read
    ''' Rows(0).Height. The page header text sits at y 25 to 75, above the grid area that starts at
    ''' DG_Report.Top.
    ''' </summary>
    Private Sub PrintGridView(ByVal GxPrint As Graphics)
        Try
            If DG_Report.Rows.Count > 0 Then
                PrepareHeader(GxPrint)
                DrawGridViewHeader(GxPrint)
                DrawGridViewRows(GxPrint)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the grid's on-screen Left and Top as page coordinates. Each visible header gets its
    ''' text and a vertical line on its left edge, then x moves right by the scaled width. For
    ''' example, with Left 10, widths 200 and 100 and a factor of 0.8, headers start at 10 and 170
    ''' and the lines end at 250.
    ''' </summary>
    Private Sub DrawGridViewHeader(ByVal GxPrint As Graphics)
        Try
            Dim Hstr As String = String.Empty
            Dim GY As Integer = DG_Report.Top
            Dim Mfont As New Font(New FontFamily("Microsoft Sans Serif"), 10, FontStyle.Bold)
            Dim GFormat As New StringFormat()
            Dim RightM As Integer
            RightM = DG_Report.Left

            For Each GvCol As DataGridViewColumn In DG_Report.Columns
                If GvCol.Visible Then
                    Hstr = GvCol.HeaderText

                    GxPrint.DrawString(Hstr, Mfont, Brushes.Black, RightM, GY, GFormat)
                    GxPrint.DrawLine(Pens.Black, RightM, GY, RightM, GY + DG_Report.Rows(0).Height)

                    ' The scaled width is converted back to Integer when stored, so positions are
                    ' whole units.
                    RightM = RightM + (GvCol.Width * FontAdjustmentFactor)
                End If

            Next

            ' The top and bottom rules span from the grid's left edge to the right edge of the
            ' last visible column. Any error in this method is swallowed, so that part of the
            ' header is simply missing.
            GxPrint.DrawLine(Pens.Black, DG_Report.Left, DG_Report.Top, RightM, DG_Report.Top)
            GxPrint.DrawLine(Pens.Black, DG_Report.Left, GY + DG_Report.Rows(0).Height, RightM, GY + DG_Report.Rows(0).Height)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Draws three label and value pairs at fixed positions: labels at x 25, values at x 150, on
    ''' lines at y 25, 50 and 75.
    ''' </summary>
    Public Sub PrepareHeader(ByVal GxPrint As Graphics)

        Try
            Dim HeadFont As New Font(New FontFamily("Arial"), 10, FontStyle.Bold)
            Dim StatType, Fyear, StatTypeN, FyearN, Period, PeriodN As String
            Dim Yposit As Integer
            Yposit = DG_Report.Left

            If Financials_Lst.Text <> "" Then
                StatType = Financials_Lst.Text
            Else
                ' An empty statement list, which the hide, keep and accounts-only actions produce,
                ' prints as "Selected Accounts".
                StatType = "Selected Accounts"
            End If

            StatTypeN = "Statement Type: "
            GxPrint.DrawString(StatTypeN, HeadFont, Brushes.Black, 25, 25.0F)
            GxPrint.DrawString(StatType, HeadFont, Brushes.Black, 150, 25.0F)

            FyearN = "Fiscal Year: "
            GxPrint.DrawString(FyearN, HeadFont, Brushes.Black, 25, 50.0F)
            ' The year and period values appear only when period 1 has a fiscal year. The labels
            ' are always drawn.
            If FiscalYearP1 <> "" Then
                Fyear = FiscalYearP1
                GxPrint.DrawString(Fyear, HeadFont, Brushes.Black, 150, 50.0F)
            End If

            PeriodN = "Period: "
            GxPrint.DrawString(PeriodN, HeadFont, Brushes.Black, 25, 75.0F)
            If FiscalYearP1 <> "" Then
                ' The period shown is the month or the predefined entry, chosen by the same radio
                ' rule as the on-screen label.
                If MonthP1_Rbt.Checked Then
                    Period = MonthP1_Cbx.Text
                Else
                    Period = PredefinedP1_Cbx.Text
                End If
                GxPrint.DrawString(Period, HeadFont, Brushes.Black, 150, 75.0F)
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Draws each row of cell text with a vertical line before each visible cell and a rule under
    ''' the row, then draws a closing right border.
    ''' </summary>
    Private Sub DrawGridViewRows(ByVal GxPrint As Graphics)
        Try
            Dim RowN As Integer = 1
            Dim MFont As New Font(New FontFamily("Microsoft Sans Serif"), 10, FontStyle.Regular)
            Dim TFont As New Font(New FontFamily("Microsoft Sans Serif"), 10, FontStyle.Bold)
            Dim GY As Integer = DG_Report.Top
            Dim cellM, cellR, theRowH, theRowTotY As Integer
            Dim TextP As String
            Dim BottomL As Integer

            For Each dgvr As DataGridViewRow In DG_Report.Rows
                ' RowN starts at 1, so the first data row sits one row below Top, under the
                ' header. For example, Top 100 and height 22 put the third row at 166. The
                ' calculation uses the current row's height for every earlier row.
                theRowTotY = DG_Report.Top + (RowN * dgvr.Height)

                cellM = 0
                cellR = DG_Report.Left
                Dim GFormat As New StringFormat()
                For Each dgvc As DataGridViewCell In dgvr.Cells
                    If dgvc.Visible Then
                        TextP = String.Empty
                        'used to check for null values to avoid an exception
                        If Not IsDBNull(dgvc.Value) Then
                            ' Prints the value's plain string form, so the grid's currency or
                            ' number format from ResetFormat is not applied on paper.
                            TextP = CType(dgvc.Value, String)

                        End If

                        ' A "Total" cell switches to bold and records this row's y in theRowH.
                        ' Every later cell in the same row matches theRowH and is also bold, while
                        ' cells to its left in that row stay regular.
                        If TextP = "Total" Then
                            GxPrint.DrawString(TextP, TFont, Brushes.Black, cellR, theRowTotY)
                            theRowH = theRowTotY
                        Else
                            If theRowTotY = theRowH Then
                                GxPrint.DrawString(TextP, TFont, Brushes.Black, cellR, theRowTotY)
                            Else
                                GxPrint.DrawString(TextP, MFont, Brushes.Black, cellR, theRowTotY)
                            End If

                        End If

                        GxPrint.DrawLine(Pens.Black, cellR, theRowTotY, cellR, theRowTotY + dgvr.Height)
                        ' cellM increases for every cell, hidden or not, so it always equals the
                        ' current cell's column index.
                        If DG_Report.Columns(cellM).Visible Then
                            cellR = cellR + (DG_Report.Columns(cellM).Width * FontAdjustmentFactor)
                        End If
                    End If
                    cellM += 1
                Next

                ' BottomL keeps the right edge of the last row drawn, which is where the closing
                ' border goes.
                GxPrint.DrawLine(Pens.Black, DG_Report.Left, theRowTotY + dgvr.Height, cellR, theRowTotY + dgvr.Height)
                RowN += 1
                BottomL = cellR
            Next

            ' GY adds the header height plus the height of every row, which gives the bottom of
            ' the printed table for the right border.
            GY += DG_Report.Rows(0).Height

            For X As Integer = 0 To DG_Report.RowCount - 1
                GY += DG_Report.Rows(X).Height
            Next

            GxPrint.DrawLine(Pens.Black, BottomL, DG_Report.Top, BottomL, GY)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adds up the scaled widths of the visible columns and draws one rectangle from the grid's
    ''' top-left corner. Its height is the grid's control height, scaled the same way.
    ''' </summary>
    Private Sub DrawGridViewBox(ByVal GxPrint As Graphics)
        On Error Resume Next
        Dim BoxW As Integer
        For Each GvCol As DataGridViewColumn In DG_Report.Columns
            If GvCol.Visible Then

                BoxW = BoxW + (GvCol.Width * FontAdjustmentFactor)
            End If
        Next
        Dim GBox As Rectangle = New Rectangle(DG_Report.Left, DG_Report.Top, BoxW, (DG_Report.Height * FontAdjustmentFactor))
        GxPrint.DrawRectangle(Pens.Black, GBox)

    End Sub

    Private Sub PrintDocument1_QueryPageSettings(ByVal sender As System.Object, ByVal e As _
        System.Drawing.Printing.QueryPageSettingsEventArgs) _
        Handles PrintDocument1.QueryPageSettings
        Try
            ' ColumnCount includes hidden columns. Seven or more columns print in landscape and
            ' six or fewer in portrait.
            If DG_Report.ColumnCount > 6 Then
                e.PageSettings.Landscape = True
            Else : e.PageSettings.Landscape = False

            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Colours each DG_Report row by the level in column 4 of the matching DG_Details row. This
    ''' depends on both grids having the same row order.
    ''' </summary>
    Public Sub RefreshColor()
        On Error Resume Next

        For i As Integer = 0 To DG_Details.Rows.Count - 1

            If DG_Details.Item(4, i).Value = 0 Then  'Level 1 Accounts

                For x As Integer = 0 To DG_Report.Columns.Count - 1
                    DG_Report.Item(x, i).Style.BackColor = Level1Color
                    DG_Report.Item(x, i).Style.ForeColor = Level1FontColor
                Next

            ElseIf DG_Details.Item(4, i).Value = 1 Then  'Level 2 Accounts
                For x As Integer = 0 To DG_Report.Columns.Count - 1
                    DG_Report.Item(x, i).Style.BackColor = Level2Color
                    DG_Report.Item(x, i).Style.ForeColor = Level2FontColor
                Next

            ElseIf DG_Details.Item(4, i).Value = 2 Then  'Level 3 Accounts
                ' A level 2 row whose type is "Account" gets the level 4 colours rather than the
                ' level 3 ones.
                If DG_Details.Item(5, i).Value <> "Account" Then
                    For x As Integer = 0 To DG_Report.Columns.Count - 1
                        DG_Report.Item(x, i).Style.BackColor = Level3Color
                        DG_Report.Item(x, i).Style.ForeColor = Level3FontColor
                    Next
                Else
                    For x As Integer = 0 To DG_Report.Columns.Count - 1
                        DG_Report.Item(x, i).Style.BackColor = Level4Color
                        DG_Report.Item(x, i).Style.ForeColor = Level4FontColor
                    Next
                End If

            ElseIf DG_Details.Item(4, i).Value = 3 Then  'Level 4 Accounts

                For x As Integer = 0 To DG_Report.Columns.Count - 1
                    DG_Report.Item(x, i).Style.BackColor = Level4Color
                    DG_Report.Item(x, i).Style.ForeColor = Level4FontColor
                Next

            ElseIf DG_Details.Item(4, i).Value = -1 Then  'P/L Calculation Element

                ' Calculation rows, level -1, colour only the first column. Levels outside -1 to 3
                ' keep their existing style.
                For x As Integer = 0 To DG_Report.Columns.Count - 1
                    If x = 0 Then
                        DG_Report.Item(x, i).Style.BackColor = PLCalcColor
                        DG_Report.Item(x, i).Style.ForeColor = PLCalcFontColor
                    End If
                Next
            End If

        Next

    End Sub

    ''' <summary>
    ''' Settings holds colours as ARGB integers. They are assigned before RefreshColor is called so
    ''' the new values are applied at once.
    ''' </summary>
    Public Sub ResetFormat()
        On Error Resume Next
        Dim x As Integer
        Settings.GetSettings()

        Level1Color = Color.FromArgb(Settings.Level1Color)
        Level2Color = Color.FromArgb(Settings.Level2Color)
        Level3Color = Color.FromArgb(Settings.Level3Color)
        Level4Color = Color.FromArgb(Settings.Level4Color)
        PLCalcColor = Color.FromArgb(Settings.PLCalcColor)

        Level1FontColor = Color.FromArgb(Settings.Level1FontColor)
        Level2FontColor = Color.FromArgb(Settings.Level2FontColor)
        Level3FontColor = Color.FromArgb(Settings.Level3FontColor)
        Level4FontColor = Color.FromArgb(Settings.Level4FontColor)
        PLCalcFontColor = Color.FromArgb(Settings.PLCalcFontColor)

        RefreshColor()
        ' Starts at column 1, so column 0 keeps its default alignment and format. All other
        ' columns are right-aligned and get the number format.
        For x = 1 To DG_Report.ColumnCount - 1
            DG_Report.Columns(x).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DG_Report.Columns(x).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        Next

        Decimals = Settings.Decimals
        ShowAsCurr = Settings.ShowAsCurr

        ' The format string is the .NET letter plus the decimal count. For example, with Decimals
        ' 2, "c2" shows currency with two decimals and "n2" shows grouped digits with two
        ' decimals.
        If ShowAsCurr Then
            NumFormat = "c" & Decimals

        Else
            NumFormat = "n" & Decimals

        End If

        For y As Integer = 1 To DG_Report.ColumnCount - 1
            DG_Report.Columns(y).DefaultCellStyle.Format = NumFormat
        Next

    End Sub

    ''' <summary>
    ''' Same refresh rule as the other option controls.
    ''' </summary>
    Private Sub ShowAccountID_Chx_CheckedChanged(sender As Object, e As EventArgs) Handles ShowAccountID_Chx.CheckedChanged
        On Error Resume Next

        If AutoRefresh And FormLoaded Then
            Run()
            DG_Report.Focus()
            DG_Report.ClearSelection()
        End If

    End Sub

    ''' <summary>
    ''' Buttons 1 to 4 set ExpandLevel to 0 to 3, rebuild whichever tree matches the filter state,
    ''' and run the report when auto-refresh allows. The check marks and focus change even when Run
    ''' is skipped.
    ''' </summary>
    Private Sub ExpandLevel1_Btm_Click(sender As Object, e As EventArgs) Handles ExpandLevel1_Btm.Click
        On Error Resume Next
        ExpandLevel = 0
        ClearFilterToolStripMenuItem.Enabled = True
        If AccFiltered = True Then
            Populate_Filtered_TV()
        Else : Populate_AccSelection_TV()
        End If

        If AutoRefresh And FormLoaded Then
            Run()
        End If

        ExpandLevel1_Btm.Checked = True
        ExpandLevel2_Btm.Checked = False
        ExpandLevel3_Btm.Checked = False
        ExpandLevel4_Btm.Checked = False

        DG_Report.Focus()
        DG_Report.ClearSelection()

    End Sub

    ''' <summary>
    ''' Level 2 version. Only this button stays checked.
    ''' </summary>
    Private Sub ExpandLevel2_Btm_Click(sender As Object, e As EventArgs) Handles ExpandLevel2_Btm.Click 'Second Level Expansion
        On Error Resume Next
        ExpandLevel = 1
        ClearFilterToolStripMenuItem.Enabled = True
        If AccFiltered = True Then
            Populate_Filtered_TV()
        Else : Populate_AccSelection_TV()
        End If

        If AutoRefresh And FormLoaded Then
            Run()
        End If

        ExpandLevel2_Btm.Checked = True
        ExpandLevel1_Btm.Checked = False
        ExpandLevel3_Btm.Checked = False
        ExpandLevel4_Btm.Checked = False

        DG_Report.Focus()
        DG_Report.ClearSelection()

    End Sub


    ''' <summary>
    ''' Level 3 version. Only this button stays checked.
    ''' </summary>
    Private Sub ExpandLevel3_Btm_Click(sender As Object, e As EventArgs) Handles ExpandLevel3_Btm.Click
        On Error Resume Next
        ExpandLevel = 2
        ClearFilterToolStripMenuItem.Enabled = True
        If AccFiltered = True Then
            Populate_Filtered_TV()
        Else : Populate_AccSelection_TV()
        End If


        If AutoRefresh And FormLoaded Then
            Run()
        End If

        ExpandLevel3_Btm.Checked = True
        ExpandLevel1_Btm.Checked = False
        ExpandLevel2_Btm.Checked = False
        ExpandLevel4_Btm.Checked = False

        DG_Report.Focus()
        DG_Report.ClearSelection()

    End Sub

    ''' <summary>
    ''' Level 4 version. Only this button stays checked.
    ''' </summary>
    Private Sub ExpandLevel4_Btm_Click(sender As Object, e As EventArgs) Handles ExpandLevel4_Btm.Click
        On Error Resume Next
        ExpandLevel = 3
        ClearFilterToolStripMenuItem.Enabled = True
        If AccFiltered = True Then
            Populate_Filtered_TV()
        Else : Populate_AccSelection_TV()
        End If

        If AutoRefresh And FormLoaded Then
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
    ''' Unlike the option handlers, this calls Run whatever AutoRefresh is set to.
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
        ' Once AccFiltered is set, the second tree rebuild always takes the filtered path.
        ' Clearing Financials_Lst.Text makes the printed header read "Selected Accounts".
        AccFiltered = True
        Populate_Filtered_TV()
        ExpandLevel_Btm.Enabled = False
        ClearFilterToolStripMenuItem.Enabled = True
        Financials_Lst.Text = ""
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
    ''' Context-menu version of hiding selected rows. After the removal it also resets every
    ''' remaining group row, not only the groups whose children were removed.
    ''' </summary>
    Private Sub Hideselecteditems_CMItem_Click(sender As Object, e As EventArgs) Handles Hideselecteditems_CMItem.Click
        On Error Resume Next
        Dim I As Integer
        If DG_Report.RowCount > 1 Then
            For I = DG_Report.RowCount - 1 To 0 Step -1
                If DG_Report.Rows(I).Selected() Then
                    DG_Report.Rows.RemoveAt(I)
                    DG_Details.Rows.RemoveAt(I)
                End If
            Next

            For I = 0 To DG_Report.RowCount - 1 'Find and de-select summary groups when sub-items are hiden
                If DG_Details(5, I).Value = "Group" Then
                    DG_Details(7, I).Value = ""
                    ' "+" in the row header matches the group marker in DG_Details column 7 being
                    ' cleared on the line before.
                    DG_Report.Rows(I).HeaderCell.Value = "+"
                End If
            Next
            FilterAccounts_Btm.Image = ImageList1.Images(1)
            AccFiltered = True
            AccountsOnly_Mitem.Enabled = False
            AccountsOnly_CMItem.Enabled = False
            Populate_Filtered_TV()
            ExpandLevel_Btm.Enabled = False
            ClearFilterToolStripMenuItem.Enabled = True
            Financials_Lst.SelectedItem = Nothing
            DG_Report.ClearSelection()
        End If
    End Sub


End Class
