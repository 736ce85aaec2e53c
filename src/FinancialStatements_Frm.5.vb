' Lets the user restyle the financial report grid and print it. Button handlers change the number
' format, decimal count and alignment of the report columns after the first. Link handlers pick a
' back colour and a font colour for each hierarchy level. These formatting handlers enable the
' reset and save-default links, and FormatReset_Lbl restores the stored settings through
' ResetFormat. RefreshColor paints each DG_Report row using the level and type held in the
' matching row of DG_Details. Printing runs PrintGridView from the PrintPage event, which draws a
' text header, then the column headers, then the rows, scaling widths by FontAdjustmentFactor.
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel.XlBorderWeight
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Drawing.Printing
Partial Public Class FinancialStatements_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lowers the shared Decimals count by one when it is above zero and rebuilds NumFormat from
    ''' it. For example, with Decimals 2 and ShowAsCurr set, Decimals becomes 1 and NumFormat
    ''' becomes "c1", the standard .NET currency format with one decimal; with currency off it would
    ''' be "n1". The reset and save-default links are enabled before the format work, so they are
    ''' enabled even if a later step throws.
    ''' </summary>
    Private Sub DecreaseDec_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecreaseDec_Btm.Click
        Try
            FormatReset_Lbl.Enabled = True
            FormatSaveDefault_Lbl.Enabled = True
            If Decimals > 0 Then
                Decimals = (Decimals - 1)

            ElseIf Decimals = 0 Then
                ' At zero the count stays at zero, so repeated clicks cannot carry a negative
                ' digit count into the format string.
                Decimals = 0


            End If

            If ShowAsCurr Then
                NumFormat = "c" & Decimals
            Else

                NumFormat = "n" & Decimals

            End If

            ' Column 0 is skipped here and in the alignment loops, so only columns from index 1
            ' onward take the number format.
            For i = 1 To DG_Report.ColumnCount - 1

                DG_Report.Columns(i).DefaultCellStyle.Format = NumFormat

            Next i

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, _
        MessageBoxIcon.Error)




        End Try
    End Sub


    ''' <summary>
    ''' Records "Left" in ReportNumAlignment and left-aligns the cells and headers of every column
    ''' from index 1, marking this button white and the other two grey. On Error Resume Next skips
    ''' any failing statement and goes on with the next. With one column or none the loop body never
    ''' runs, so the button colours stay as they were.
    ''' </summary>
    Private Sub AlignLeft_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlignLeft_Btm.Click

        On Error Resume Next
        ReportNumAlignment = "Left"
        FormatReset_Lbl.Enabled = True
        FormatSaveDefault_Lbl.Enabled = True

        For i = 1 To DG_Report.ColumnCount - 1


            DG_Report.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            DG_Report.Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            AlignRight_Btm.BackColor = Color.LightGray
            AlignCenter_Btm.BackColor = Color.LightGray
            AlignLeft_Btm.BackColor = Color.White
        Next i


    End Sub

    ''' <summary>
    ''' Same pattern as the left handler but with "Center" and middle-centre alignment; the centre
    ''' button is the one shown white.
    ''' </summary>
    Private Sub AlignCenter_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlignCenter_Btm.Click

        On Error Resume Next

        ReportNumAlignment = "Center"
        FormatReset_Lbl.Enabled = True
        FormatSaveDefault_Lbl.Enabled = True


        For i = 1 To DG_Report.ColumnCount - 1


            DG_Report.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DG_Report.Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            AlignRight_Btm.BackColor = Color.LightGray
            AlignCenter_Btm.BackColor = Color.White
            AlignLeft_Btm.BackColor = Color.LightGray
        Next i


    End Sub

    ''' <summary>
    ''' Same pattern for "Right"; ResetFormat also right-aligns these columns but leaves all three
    ''' buttons grey.
    ''' </summary>
    Private Sub AlignRight_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlignRight_Btm.Click

        On Error Resume Next

        ReportNumAlignment = "Right"
        FormatReset_Lbl.Enabled = True
        FormatSaveDefault_Lbl.Enabled = True

        For i = 1 To DG_Report.ColumnCount - 1


            DG_Report.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DG_Report.Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            AlignRight_Btm.BackColor = Color.White
            AlignCenter_Btm.BackColor = Color.LightGray
            AlignLeft_Btm.BackColor = Color.LightGray

        Next i


    End Sub

    ''' <summary>
    ''' Toggles ShowAsCurr and its button colour (white when on, grey when off), then rebuilds the
    ''' number format through IncreaseDec_Btm_Click. Decimals is lowered by one before that call in
    ''' both branches, so if the called handler raises it by one again, the digit count ends where
    ''' it started and only the "c" or "n" prefix changes; for example, turning currency on at
    ''' Decimals 2 would end at "c2".
    ''' </summary>
    Private Sub Currency_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowAsCurr_Btm.Click
        Try
            FormatReset_Lbl.Enabled = True
            FormatSaveDefault_Lbl.Enabled = True
            If ShowAsCurr Then

                ShowAsCurr = False
                ShowAsCurr_Btm.BackColor = Color.LightGray
                Decimals = Decimals - 1
                Call IncreaseDec_Btm_Click(IncreaseDec_Btm, AcceptButton)

            Else

                ShowAsCurr = True
                ShowAsCurr_Btm.BackColor = Color.White

                Decimals = Decimals - 1
                Call IncreaseDec_Btm_Click(IncreaseDec_Btm, AcceptButton)

            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, _
        MessageBoxIcon.Error)

        End Try
    End Sub
    ''' <summary>
    ''' Draws the whole report on one page; HasMorePages is not set here, so it keeps its default of
    ''' false and the job ends after this page.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) _
        Handles PrintDocument1.PrintPage
        Try

            PrintGridView(e.Graphics)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, _
        MessageBoxIcon.Error)

        End Try
    End Sub
    ''' <summary>
    ''' Returns the default view of the first table of a DataSet created in this method; any
    ''' exception is rethrown to the caller.
    ''' </summary>
    Public Function GetData() As DataView
        Dim ds As New DataSet
        Dim dv As DataView
        Try

            dv = ds.Tables(0).DefaultView
        Catch ex As Exception
            Throw ex
        End Try
        Return dv
    End Function
    ''' <summary>
    ''' Draws in a fixed order: first the text block of statement type, year and period, then the
    ''' column header strip, then the data rows. Nothing is drawn when DG_Report has no rows, which
    ''' also keeps the later Rows(0) lookups from running on an empty grid.
    ''' </summary>
    Private Sub PrintGridView(ByVal GxPrint As Graphics)
        Try

            If DG_Report.Rows.Count > 0 Then


                PrepareHeader(GxPrint)
                DrawGridViewHeader(GxPrint)
                DrawGridViewRows(GxPrint)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, _
      MessageBoxIcon.Error)

        End Try
    End Sub
    ''' <summary>
    ''' Draws each visible column's header text starting at the grid's on-screen Left and Top,
    ''' reused as page coordinates, with a vertical line at the left of each header cell. The strip
    ''' is as tall as the first data row, and each column advances x by its width times
    ''' FontAdjustmentFactor; for example, widths 200 and 100 with a factor of 1.2 put the second
    ''' header 240 units right of Left and end the strip at 360.
    ''' </summary>
    Private Sub DrawGridViewHeader(ByVal GxPrint As Graphics)
        Try
            Dim isNewColumn As Boolean = False
            Dim RowIndex As Integer = 0
            Dim ColIndex As Integer = 0
            Dim strHeader As String = String.Empty
            Dim yPosition As Integer = DG_Report.Top
            Dim fontHeader As New Font(New FontFamily("Microsoft Sans Serif"), 10, FontStyle.Bold)
            Dim stringFormat As New StringFormat()
            ' draw border and grid lines 
            Dim nxtX As Integer = DG_Report.Left
            For Each column As DataGridViewColumn In DG_Report.Columns

                If column.Visible = True Then

                    strHeader = column.HeaderText
                    GxPrint.DrawString(strHeader, fontHeader, Brushes.Black, nxtX, yPosition, stringFormat)
                    GxPrint.DrawLine(Pens.Black, nxtX, yPosition, nxtX, yPosition + DG_Report.Rows(0).Height)

                    nxtX = nxtX + column.Width * FontAdjustmentFactor
                End If
            Next

            ' The top and bottom rules of the header strip run from Left to the x reached after
            ' the last visible column. Errors anywhere in this method are swallowed, so a failure
            ' leaves the header partly drawn without notice.
            GxPrint.DrawLine(Pens.Black, DG_Report.Left, DG_Report.Top, nxtX, DG_Report.Top)
            GxPrint.DrawLine(Pens.Black, DG_Report.Left, yPosition + DG_Report.Rows(0).Height, nxtX, yPosition + DG_Report.Rows(0).Height)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Prints three label and value lines at fixed page positions, 25 units apart from y 25, with
    ''' labels at x 25 and values at x 150. The statement type falls back to "Selected Accounts"
    ''' when the list has no text.
    ''' </summary>
    Public Sub PrepareHeader(ByVal GxPrint As Graphics)
        Try
            Dim PrintDate As String
            Dim FiscalYearString As String
            Dim PrintFont As New Font(New FontFamily("Arial"), 10, FontStyle.Bold)
            Dim PrintPeriod As String

            Dim x_midpoint As Integer = DG_Report.Left

            Dim StatementType As String

            If Not Stat_Type_Lst.Text = "" Then

                StatementType = Stat_Type_Lst.Text

            Else

                StatementType = "Selected Accounts"

            End If

            PrintDate = "Statement Type: "

            GxPrint.DrawString(PrintDate, PrintFont, Brushes.Black, 25, 25)
            GxPrint.DrawString(StatementType, PrintFont, Brushes.Black, 150, 25)
            FiscalYearString = "Fiscal Year: "
            GxPrint.DrawString(FiscalYearString, PrintFont, Brushes.Black, 25, 50)

            If Not FiscalYear = "" Then
                Dim FY As String
                FY = FiscalYear

                GxPrint.DrawString(FY, PrintFont, Brushes.Black, 150, 50)
            End If
            PrintPeriod = "Period: "
            GxPrint.DrawString(PrintPeriod, PrintFont, Brushes.Black, 25, 75)

            ' The period is printed only when a fiscal year is set; it comes from the month box
            ' when the month option is checked, otherwise from the predefined-period box.
            If Not FiscalYear = "" Then
                Dim Period As String

                If Month_Rbt.Checked Then
                    Period = Month_Cbx.Text
                Else
                    Period = Predefined_Cbx.Text

                End If

                GxPrint.DrawString(Period, PrintFont, Brushes.Black, 150, 75)
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Draws every row of DG_Report below the header strip, cell by cell across the visible cells,
    ''' with a vertical rule at each cell's left and a horizontal rule under each row.
    ''' </summary>
    Private Sub DrawGridViewRows(ByVal GxPrint As Graphics)

        Try
            Dim isNewRow As Boolean = False
            Dim RowIndex As Integer = 1
            Dim ColIndex As Integer = 0
            Dim strCellData As String = String.Empty
            Dim PrintFont As New Font(New FontFamily("Microsoft Sans Serif"), 10, FontStyle.Regular)
            Dim FiscalTotalFont As New Font(New FontFamily("Microsoft Sans Serif"), 10, FontStyle.Bold)
            Dim yPosition As Integer = DG_Report.Top
            Dim xPosition As Integer
            Dim strFiscalYear As Integer

            For Each Row As DataGridViewRow In DG_Report.Rows

                ' RowIndex starts at 1, so the first data row sits one row height below Top, under
                ' the header strip. With Top 100 and rows 22 high, row 0 lands at 122 and row 1 at
                ' 144.
                Dim RowYPosition As Integer = DG_Report.Top + (RowIndex * Row.Height)
                ColIndex = 0

                Dim nxtX As Integer = DG_Report.Left
                Dim stringFormat As New StringFormat()


                For Each Cell As DataGridViewCell In Row.Cells

                    If Cell.Visible = True Then

                        strCellData = String.Empty

                        If Not IsDBNull(Cell.Value) Then
                            ' The value goes through Visual Basic's implicit String conversion, so
                            ' the printed text does not use the column's DefaultCellStyle.Format.
                            strCellData = Cell.Value
                        End If
                        ' A cell reading exactly "Total" is printed bold and its row's y is kept
                        ' in strFiscalYear. Later cells in that row share that y and are bold too,
                        ' while cells to its left were already drawn in the regular font. The
                        ' variable starts at 0, which no row y reaches while Top is zero or more.
                        If strCellData = "Total" Then

                            GxPrint.DrawString(strCellData, FiscalTotalFont, Brushes.Black, nxtX, RowYPosition)
                            strFiscalYear = RowYPosition
                        Else
                            If RowYPosition = strFiscalYear Then
                                GxPrint.DrawString(strCellData, FiscalTotalFont, Brushes.Black, nxtX, RowYPosition)

                            Else
                                GxPrint.DrawString(strCellData, PrintFont, Brushes.Black, nxtX, RowYPosition)

                            End If
                        End If

                        GxPrint.DrawLine(Pens.Black, nxtX, RowYPosition, nxtX, RowYPosition + Row.Height)
                        ' ColIndex counts every cell, hidden ones included, so it stays equal to
                        ' the column index used for the width lookup.
                        If DG_Report.Columns(ColIndex).Visible Then

                            nxtX = nxtX + DG_Report.Columns(ColIndex).Width * FontAdjustmentFactor
                        End If

                    End If

                    ColIndex += 1

                Next
                GxPrint.DrawLine(Pens.Black, DG_Report.Left, RowYPosition + Row.Height, nxtX, RowYPosition + Row.Height)

                RowIndex += 1
                ' After the loop, xPosition holds the right edge reached by the last row, which is
                ' used for the closing vertical rule.
                xPosition = nxtX
            Next
            ' The closing rule runs down from Top by the header height, taken as the first row's
            ' height, plus every row's height. With Top 100 and three rows of 22 it ends at 188,
            ' the bottom of the last row drawn above.
            yPosition = yPosition + DG_Report.Rows(0).Height
            For i = 0 To DG_Report.RowCount - 1

                yPosition = yPosition + DG_Report.Rows(i).Height
            Next

            GxPrint.DrawLine(Pens.Black, xPosition, DG_Report.Top, xPosition, yPosition)
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Draws one rectangle from the grid's Left and Top. Its width is the sum of the visible column
    ''' widths times FontAdjustmentFactor, and its height is the grid control's height times the
    ''' same factor.
    ''' </summary>
    Private Sub DrawGridViewBox(ByVal GxPrint As Graphics)
        ' draw border
        On Error Resume Next
        Dim TW As Integer
        Dim col As DataGridViewColumn

        For Each col In DG_Report.Columns
            If col.Visible = True Then
                TW = TW + col.Width * FontAdjustmentFactor
            End If
        Next
        Dim rec As New Rectangle(DG_Report.Left, DG_Report.Top, TW, DG_Report.Height * FontAdjustmentFactor)
        GxPrint.DrawRectangle(Pens.Black, rec)
    End Sub
    Private Sub PrintDocument1_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles PrintDocument1.QueryPageSettings

        Try

            ' Landscape is chosen for more than six columns; the count includes hidden columns, so
            ' seven columns with one hidden still print landscape.
            If DG_Report.ColumnCount > 6 Then
                e.PageSettings.Landscape = True
            Else
                e.PageSettings.Landscape = False
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Colours each DG_Report row from the DG_Details row with the same index, whose column 4 holds
    ''' the level and column 5 the row type. Levels 0, 1 and 3 map to the Level1, Level2 and Level4
    ''' colours. Level 2 takes the Level3 colours unless the type is "Account", which takes Level4.
    ''' Other values leave the row's style unchanged, and On Error Resume Next skips a failing cell
    ''' access instead of stopping the loop.
    ''' </summary>
    Public Sub RefreshColor()

        On Error Resume Next
        Dim i As Integer

        For i = 0 To DG_Details.Rows.Count - 1


            If DG_Details.Item(4, i).Value = 0 Then 'Top Level

                For ColumnIndexVariable As Integer = 0 To DG_Report.Columns.Count - 1

                    DG_Report.Item(ColumnIndexVariable, i).Style.BackColor = Level1Color
                    DG_Report.Item(ColumnIndexVariable, i).Style.ForeColor = Level1FontColor
                Next ColumnIndexVariable

            ElseIf DG_Details.Item(4, i).Value = 1 Then 'Child 1

                For ColumnIndexVariable As Integer = 0 To DG_Report.Columns.Count - 1

                    DG_Report.Item(ColumnIndexVariable, i).Style.BackColor = Level2Color
                    DG_Report.Item(ColumnIndexVariable, i).Style.ForeColor = Level2FontColor
                Next ColumnIndexVariable

            ElseIf DG_Details.Item(4, i).Value = 2 Then 'Child 2

                If DG_Details.Item(5, i).Value <> "Account" Then

                    For ColumnIndexVariable As Integer = 0 To DG_Report.Columns.Count - 1

                        DG_Report.Item(ColumnIndexVariable, i).Style.BackColor = Level3Color
                        DG_Report.Item(ColumnIndexVariable, i).Style.ForeColor = Level3FontColor
                    Next ColumnIndexVariable

                Else


                    For ColumnIndexVariable As Integer = 0 To DG_Report.Columns.Count - 1

                        DG_Report.Item(ColumnIndexVariable, i).Style.BackColor = Level4Color
                        DG_Report.Item(ColumnIndexVariable, i).Style.ForeColor = Level4FontColor
                    Next ColumnIndexVariable

                End If

            ElseIf DG_Details.Item(4, i).Value = 3 Then
                For ColumnIndexVariable As Integer = 0 To DG_Report.Columns.Count - 1

                    DG_Report.Item(ColumnIndexVariable, i).Style.BackColor = Level4Color
                    DG_Report.Item(ColumnIndexVariable, i).Style.ForeColor = Level4FontColor
                Next ColumnIndexVariable

            ElseIf DG_Details.Item(4, i).Value = -1 Then

                'PnLCalc

                For ColumnIndexVariable As Integer = 0 To DG_Report.Columns.Count - 1
                    ' For level -1, only column 0 gets the P&L colours; the loop still visits
                    ' every column.
                    If ColumnIndexVariable = 0 Then
                        DG_Report.Item(ColumnIndexVariable, i).Style.BackColor = PLCalcColor
                        DG_Report.Item(ColumnIndexVariable, i).Style.ForeColor = PLCalcFontColor
                    End If
                Next ColumnIndexVariable

            End If

        Next i


    End Sub
    ''' <summary>
    ''' Stores the chosen back colour in the field named by LevelColor_Lbl's text and previews it on
    ''' that label. The label text is compared as stored, so the P&amp;L entry must match with its
    ''' doubled ampersand, which a Windows Forms label shows as one. The reset and save links are
    ''' enabled only when a colour is accepted, but RefreshColor runs even after a cancel.
    ''' </summary>
    Private Sub CellColor_Lbl_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles CellColor_Lbl.LinkClicked
        On Error Resume Next
        If (ColorDialog1.ShowDialog() = DialogResult.OK) Then


            If LevelColor_Lbl.Text = "Level1" Then


                Level1Color = ColorDialog1.Color
                LevelColor_Lbl.BackColor = Level1Color

            ElseIf LevelColor_Lbl.Text = "Level2" Then

                Level2Color = ColorDialog1.Color
                LevelColor_Lbl.BackColor = Level2Color

            ElseIf LevelColor_Lbl.Text = "Level3" Then

                Level3Color = ColorDialog1.Color
                LevelColor_Lbl.BackColor = Level3Color

            ElseIf LevelColor_Lbl.Text = "Account" Then

                'Bottom Level
                Level4Color = ColorDialog1.Color
                LevelColor_Lbl.BackColor = Level4Color

            ElseIf LevelColor_Lbl.Text = "P&&L Calc." Then

                PLCalcColor = ColorDialog1.Color
                LevelColor_Lbl.BackColor = PLCalcColor

            End If


            FormatReset_Lbl.Enabled = True
            FormatSaveDefault_Lbl.Enabled = True
        End If

        RefreshColor()

    End Sub

    ''' <summary>
    ''' Same flow as the back-colour link, but sets the level's font colour and the label's
    ''' ForeColor.
    ''' </summary>
    Private Sub FontColor_Lbl_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles FontColor_Lbl.LinkClicked
        On Error Resume Next
        If (ColorDialog1.ShowDialog() = DialogResult.OK) Then


            If LevelColor_Lbl.Text = "Level1" Then


                Level1FontColor = ColorDialog1.Color
                LevelColor_Lbl.ForeColor = Level1FontColor

            ElseIf LevelColor_Lbl.Text = "Level2" Then

                Level2FontColor = ColorDialog1.Color
                LevelColor_Lbl.ForeColor = Level2FontColor

            ElseIf LevelColor_Lbl.Text = "Level3" Then

                Level3FontColor = ColorDialog1.Color
                LevelColor_Lbl.ForeColor = Level3FontColor

            ElseIf LevelColor_Lbl.Text = "Account" Then

                'Bottom Level
                Level4FontColor = ColorDialog1.Color
                LevelColor_Lbl.ForeColor = Level4FontColor

            ElseIf LevelColor_Lbl.Text = "P&&L Calc." Then

                PLCalcFontColor = ColorDialog1.Color
                LevelColor_Lbl.ForeColor = PLCalcFontColor


            End If


            FormatReset_Lbl.Enabled = True
            FormatSaveDefault_Lbl.Enabled = True
        End If

        RefreshColor()

    End Sub

    ''' <summary>
    ''' Reloads the saved settings and reapplies them in turn. Colours are rebuilt from stored ARGB
    ''' integers with Color.FromArgb, the rows are repainted, the level label preview is refreshed,
    ''' alignment returns to right, and the decimal count and currency flag rebuild NumFormat. On
    ''' Error Resume Next lets later steps run if an earlier one fails.
    ''' </summary>
    Public Sub ResetFormat()

        On Error Resume Next

        Call Settings.GetSettings()


        Level1Color = Color.FromArgb(Settings.Level1Color)
        Level2Color = Color.FromArgb(Settings.Level2Color)
        Level3Color = Color.FromArgb(Settings.Level3Color)
        Level4Color = Color.FromArgb(Settings.Level4Color)
        PLCalcColor = Color.FromArgb(Settings.PLCalcColor)


        'Font

        Level1FontColor = Color.FromArgb(Settings.Level1FontColor)
        Level2FontColor = Color.FromArgb(Settings.Level2FontColor)
        Level3FontColor = Color.FromArgb(Settings.Level3FontColor)
        Level4FontColor = Color.FromArgb(Settings.Level4FontColor)
        PLCalcFontColor = Color.FromArgb(Settings.PLCalcFontColor)


        RefreshColor()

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

        ' Every column from index 1 is right-aligned, yet all three alignment buttons are left
        ' grey, so none is shown as chosen after a reset.
        For i = 1 To DG_Report.ColumnCount - 1


            DG_Report.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DG_Report.Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            AlignRight_Btm.BackColor = Color.LightGray
            AlignCenter_Btm.BackColor = Color.LightGray
            AlignLeft_Btm.BackColor = Color.LightGray



        Next i

        Decimals = Settings.Decimals
        ShowAsCurr = Settings.ShowAsCurr


        ' The format is built as in DecreaseDec_Btm_Click; for example, Decimals 3 with currency
        ' off gives "n3".
        If ShowAsCurr Then
            NumFormat = "c" & Decimals
        Else

            NumFormat = "n" & Decimals

        End If

        For i = 1 To DG_Report.ColumnCount - 1

            DG_Report.Columns(i).DefaultCellStyle.Format = NumFormat

        Next i

    End Sub

    ''' <summary>
    ''' Restores the stored format and then disables both links, which stay off until a formatting
    ''' handler enables them again.
    ''' </summary>
    Private Sub FormatReset_Lbl_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles FormatReset_Lbl.LinkClicked

        On Error Resume Next
        ResetFormat()
        FormatReset_Lbl.Enabled = False
        FormatSaveDefault_Lbl.Enabled = False


    End Sub


End Class
