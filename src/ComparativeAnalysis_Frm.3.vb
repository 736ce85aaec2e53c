' Builds a two-period comparison report in the DG_Report grid from the account list in DG_Details.
' Each detail row supplies an account ID (column 0), a title (1), a value tested against zero (3),
' a level (4), a row kind (5), an expanded flag (7) and an account type (8). Run rebuilds the four
' report columns and adds one styled, indented row per detail row, so report row i matches detail
' row i. It then opens a Jet database and fills both period columns: ordinary rows sum Period
' columns of Balances or Movements, while level -1 rows derive margin and income figures from four
' account-prefix totals. Last, it writes the variance, colours it by account type and sign, and
' colours the calculated rows; any error closes open ADODB objects and either disposes the form or
' shows a message.
Imports ADODB

Partial Public Class ComparativeAnalysis_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Redraws the whole report from the form's controls and shared settings (ShowAsCurr, Decimals,
    ''' ReportNumAlignment, the level colours, FolderPath, DBFileName, PreDefinedFirst/Last,
    ''' FiscalYearP1/P2). It can be called repeatedly because it clears rows and columns before
    ''' rebuilding.
    ''' </summary>
    Public Sub Run()
        ' Any failure, including a failed open or query, jumps to Err_Handler at the end, which
        ' releases the recordset and connection before deciding whether to close the form.
        On Error GoTo Err_Handler

        Dim cnn As New ADODB.Connection
        Dim cnn2 As New ADODB.Connection
        Dim SearchTable As String
        Dim rs As New ADODB.Recordset
        Dim sSql As String
        Dim sField As String

        Dim i As Integer
        Dim j As Integer
        ' First, Last and fM describe a predefined period range; fM walks period numbers that are
        ' appended to "Period" to form column names such as Movements.Period4.
        Dim First As Integer
        Dim Last As Integer
        Dim fM As Integer
        ' In the calculated-row branches sBegin, aBegin, sMovement and aMovement hold the totals
        ' for prefixes 5, 4, 6 and 7, and the Ending values and GT hold their chained differences.
        ' After the period columns are filled, aBegin, aMovement and aEnding are reused for the
        ' variance.
        Dim sBegin As Decimal
        Dim sMovement As Decimal
        Dim sEnding As Decimal
        Dim Num As Decimal
        Dim aBegin As Decimal
        Dim aMovement As Decimal
        Dim aEnding As Decimal
        Dim rs2 As New ADODB.Recordset
        Dim GT As Decimal
        Dim sType As String

        ' Nothing is drawn, and the grid keeps its previous contents, when no fiscal year is
        ' chosen for the first period.
        If FiscalYearP1_Cbx.Text = "" Then Exit Sub

        ' The format is a standard .NET numeric format string, so with Decimals of 2 the cells use
        ' "c2" (currency, two decimals) or "n2" (grouped number, two decimals).
        If ShowAsCurr = True Then
            NumFormat = "c" & Decimals
        Else
            NumFormat = "n" & Decimals
        End If

        ' Clearing rows and columns first lets Run be called again safely; the column indexes 0 to
        ' 3 used below rely on the columns being added in exactly this order: Account, period 1,
        ' period 2, Variance.
        With DG_Report
            .Rows.Clear()
            .Columns.Clear()

            ' The Account column is fixed at 200 pixels and holds the title, optionally prefixed
            ' with the account ID and indented by level.
            .Columns.Add("Account", "Account")
            .Columns("Account").Width = 200

            ' Sorting is disabled on every column because report row i must stay aligned with
            ' DG_Details row i, which every later loop indexes by the same i.
            .Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(0).HeaderCell.Style.BackColor = Color.LightSteelBlue

            ' Period headers come from the period text boxes, which also serve as the column
            ' names.
            .Columns.Add(Period1_Txt.Text, Period1_Txt.Text)
            .Columns(1).DefaultCellStyle.Format = NumFormat
            .Columns(1).HeaderCell.Style.BackColor = Color.LightSteelBlue
            .Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable

            .Columns.Add(Period2_Txt.Text, Period2_Txt.Text)
            .Columns(2).DefaultCellStyle.Format = NumFormat
            .Columns(2).HeaderCell.Style.BackColor = Color.LightSteelBlue
            .Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable

            ' Any value other than "Right" or "Left" falls through to centred alignment; only the
            ' two period columns follow this setting, while the Variance column is always
            ' right-aligned.
            If ReportNumAlignment = "Right" Then
                .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ElseIf ReportNumAlignment = "Left" Then
                .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            Else
                .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End If

            .Columns.Add("Variance", "Variance")
            .Columns(3).DefaultCellStyle.Format = NumFormat
            .Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(3).HeaderCell.Style.BackColor = Color.LightSteelBlue
            .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            Dim accTitle As String

            ' One report row is added per detail row, so the new row's index equals i as long as
            ' the grid started empty.
            For i = 0 To DG_Details.Rows.Count - 1
                ' When account IDs are shown, the title reads as "ID - title"; calculated rows at
                ' level -1 never receive this prefix.
                If ShowAccountID_Chx.Checked = True Then
                    accTitle = DG_Details.Item(0, i).Value & " - "
                Else
                    accTitle = ""
                End If
                .Rows.Add()
                ' Group rows get a row-header marker: "-" when column 7 is "Y" and "+" otherwise;
                ' other row kinds leave the header empty.
                If DG_Details(5, i).Value = "Group" Then
                    If DG_Details(7, i).Value = "Y" Then
                        .Rows(i).HeaderCell.Value = "-"
                    Else
                        .Rows(i).HeaderCell.Value = "+"
                    End If
                    .Rows(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                End If
                ' Column 4 holds the level. Levels 0, 1, 2 and 3 indent the title by 0, 2, 4 and 5
                ' spaces and paint the row in that level's colours, while -1 marks a calculated
                ' row; any other level leaves the title cell empty and unstyled.
                If DG_Details.Item(4, i).Value = 0 Then
                    DG_Report.Item(0, i).Value = accTitle & DG_Details.Item(1, i).Value
                    .Rows(i).HeaderCell.Style.BackColor = Level1Color
                    ' The colour loop covers all four columns so the whole row carries the level
                    ' colour; the Variance cell is recoloured by sign later.
                    For j = 0 To DG_Report.Columns.Count - 1
                        .Item(j, i).Style.BackColor = Level1Color
                        .Item(j, i).Style.ForeColor = Level1FontColor
                    Next
                ElseIf DG_Details.Item(4, i).Value = 1 Then
                    DG_Report.Item(0, i).Value = "  " & accTitle & DG_Details.Item(1, i).Value
                    .Rows(i).HeaderCell.Style.BackColor = Level2Color
                    For j = 0 To DG_Report.Columns.Count - 1
                        .Item(j, i).Style.BackColor = Level2Color
                        .Item(j, i).Style.ForeColor = Level2FontColor
                    Next
                ElseIf DG_Details.Item(4, i).Value = 2 Then
                    DG_Report.Item(0, i).Value = "    " & accTitle & DG_Details.Item(1, i).Value
                    ' At level 2, only non-Account rows use the level 3 colours; Account rows at
                    ' this level take the level 4 colours, the same as level 3 rows.
                    If DG_Details.Item(5, i).Value <> "Account" Then
                        .Rows(i).HeaderCell.Style.BackColor = Level3Color
                        For j = 0 To DG_Report.Columns.Count - 1
                            .Item(j, i).Style.BackColor = Level3Color
                            .Item(j, i).Style.ForeColor = Level3FontColor
                        Next
                    Else
                        .Rows(i).HeaderCell.Style.BackColor = Level4Color
                        For j = 0 To DG_Report.Columns.Count - 1
                            .Item(j, i).Style.BackColor = Level4Color
                            .Item(j, i).Style.ForeColor = Level4FontColor
                        Next
                    End If
                ElseIf DG_Details.Item(4, i).Value = 3 Then
                    DG_Report.Item(0, i).Value = "     " & accTitle & DG_Details.Item(1, i).Value
                    .Rows(i).HeaderCell.Style.BackColor = Level4Color
                    For j = 0 To DG_Report.Columns.Count - 1
                        .Item(j, i).Style.BackColor = Level4Color
                        .Item(j, i).Style.ForeColor = Level4FontColor
                    Next
                ElseIf DG_Details.Item(4, i).Value = -1 Then
                    ' Calculated rows keep the bare title without ID or indent, which is what lets
                    ' the later comparisons with "Gross Margin" and the net income labels match
                    ' exactly.
                    DG_Report.Item(0, i).Value = DG_Details.Item(1, i).Value
                    For j = 0 To DG_Report.Columns.Count - 1
                        ' Only the title cell of a calculated row gets the PLCalc colours here;
                        ' its number cells are coloured by sign after the values are loaded.
                        If j = 0 Then
                            .Item(j, i).Style.BackColor = PLCalcColor
                            .Item(j, i).Style.ForeColor = PLCalcFontColor
                        End If
                    Next
                End If
            Next

            ' The database is opened only when there is at least one row to fill.
            If .Rows.Count > 0 And .Columns.Count > 0 Then
                ' The Jet 4.0 OLE DB provider opens the Access file built from FolderPath and
                ' DBFileName; the one connection serves every query below and is closed after the
                ' row loop.
                cnn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                   FolderPath & DBFileName & _
                   ";Jet OLEDB:Database Password=<DB_PASSWORD>"
                cnn.Open()


                ' Loops over report rows, which match detail rows one for one, so DG_Details and
                ' DG_Report are indexed with the same i.
                For i = 0 To .Rows.Count - 1
                    ' The account type in column 8 decides how the variance is coloured: the
                    ' listed types, including an empty value, count as Debit, and every other type
                    ' counts as Credit.
                    If DG_Details.Item(8, i).Value = "Asset" Or DG_Details.Item(8, i).Value = "Revenue" Or DG_Details.Item(8, i).Value = "" _
                    Or DG_Details.Item(8, i).Value = "Equity" Or DG_Details.Item(8, i).Value = "Retained Earnings" Then
                        sType = "Debit"
                    Else
                        sType = "Credit"
                    End If

                    ' Ordinary rows read their own account totals, while level -1 rows take the
                    ' Else branch and derive their figures from prefix totals.
                    If DG_Details.Item(4, i).Value <> -1 Then
                        ' Rows whose column 3 is 0, and the account ID 3010001, always read
                        ' Balances; other rows read Balances when YTD_Chx is ticked and Movements
                        ' otherwise. The level test repeated inside this condition always holds
                        ' here.
                        If (DG_Details.Item(3, i).Value = 0 Or DG_Details.Item(0, i).Value = "3010001") And DG_Details.Item(4, i).Value <> -1 Then
                            SearchTable = "Balances"
                        Else
                            If YTD_Chx.Checked = True Then
                                SearchTable = "Balances"
                            Else
                                SearchTable = "Movements"

                            End If
                        End If

                        ' With a single month chosen, only one column is read; for example,
                        ' SelectedIndex 2 gives Period3 of the chosen table.
                        If MonthP1_Rbt.Checked = True Then

                            sField = SearchTable & ".Period" & (MonthP1_Cbx.SelectedIndex + 1)

                            ' InStr(Acc_ID, id) = 1 keeps rows whose Acc_ID starts with the row's
                            ' ID, so a parent ID sums every account beneath it (ID 11 matches 1101
                            ' and 1105 but not 2110). Single quotes are doubled so values stay
                            ' inside the SQL literals, and appending an empty string turns the
                            ' cell value into text first.
                            sSql = "select Sum(" & sField & ") from " & SearchTable & " where " & SearchTable & ".FiscalYear = '" & Replace(FiscalYearP1, "'", "''") & "'" _
                            & " and instr(" & SearchTable & ".Acc_ID, '" & Replace(DG_Details.Item(0, i).Value & "", "'", "''") & "') = 1"
                            ' A static cursor makes RecordCount report the real row count; the
                            ' recordset is closed after each read because the same rs object is
                            ' reopened for every query.
                            rs.Open(sSql, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                            ' The Sum is copied as returned, so when no rows match the cell
                            ' receives DBNull, which the variance step later reads as 0.
                            If rs.RecordCount > 0 Then
                                rs.MoveFirst()
                                .Item(1, i).Value = rs.Fields(0).Value
                            End If
                            rs.Close()
                        Else
                            ' For a predefined range the bounds come from PreDefinedFirst(1) and
                            ' PreDefinedLast(1), and one query runs per period in the range.
                            Num = 0
                            First = PreDefinedFirst(1)
                            Last = PreDefinedLast(1)
                            ' When First is greater than Last the loop does not run and Num stays
                            ' 0.
                            For fM = First To Last
                                sField = SearchTable & ".Period" & fM
                                sSql = "select Sum(" & sField & ") from " & SearchTable & " where " & SearchTable & ".FiscalYear = '" & Replace(FiscalYearP1, "'", "''") & "'" _
                                      & " and instr(" & SearchTable & ".Acc_ID, '" & Replace(DG_Details.Item(0, i).Value & "", "'", "''") & "') = 1"
                                rs.Open(sSql, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                                If rs.RecordCount > 0 Then
                                    rs.MoveFirst()
                                    ' Movements are added up across the range, while for Balances
                                    ' each period overwrites Num, so the result is the last
                                    ' non-null balance. For example, periods 1 to 3 returning 10,
                                    ' 20 and 30 give 60 from Movements but 30 from Balances.
                                    If SearchTable = "Movements" Then
                                        If Not IsDBNull(rs.Fields(0).Value) Then
                                            Num = Num + rs.Fields(0).Value
                                        End If
                                    Else
                                        If Not IsDBNull(rs.Fields(0).Value) Then
                                            Num = rs.Fields(0).Value
                                        End If
                                    End If
                                End If
                                rs.Close()
                            Next
                            ' Because Num starts at 0, a range with no matching data writes 0
                            ' rather than DBNull.
                            .Item(1, i).Value = Num
                        End If
                        ' The second period repeats these steps with MonthP2_Cbx, index 2 of the
                        ' predefined arrays and FiscalYearP2, writing into column 2; both periods
                        ' share the SearchTable chosen above.
                        If MonthP2_Rbt.Checked = True Then

                            sField = SearchTable & ".Period" & (MonthP2_Cbx.SelectedIndex + 1)

                            sSql = "select Sum(" & sField & ") from " & SearchTable & " where " & SearchTable & ".FiscalYear = '" & Replace(FiscalYearP2, "'", "''") & "'" _
                                    & " and instr(" & SearchTable & ".Acc_ID, '" & Replace(DG_Details.Item(0, i).Value & "", "'", "''") & "') = 1"
                            rs.Open(sSql, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                            If rs.RecordCount > 0 Then
                                rs.MoveFirst()
                                .Item(2, i).Value = rs.Fields(0).Value
                            End If
                            rs.Close()
                        Else
                            Num = 0
                            First = PreDefinedFirst(2)
                            Last = PreDefinedLast(2)
                            For fM = First To Last
                                sField = SearchTable & ".Period" & fM
                                sSql = "select Sum(" & sField & ") from " & SearchTable & " where " & SearchTable & ".FiscalYear = '" & Replace(FiscalYearP2, "'", "''") & "'" _
                                      & " and instr(" & SearchTable & ".Acc_ID, '" & Replace(DG_Details.Item(0, i).Value & "", "'", "''") & "') = 1"
                                rs.Open(sSql, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                                If rs.RecordCount > 0 Then
                                    rs.MoveFirst()
                                    If SearchTable = "Movements" Then
                                        If Not IsDBNull(rs.Fields(0).Value) Then
                                            Num = Num + rs.Fields(0).Value
                                        End If
                                    Else
                                        If Not IsDBNull(rs.Fields(0).Value) Then
                                            Num = rs.Fields(0).Value
                                        End If
                                    End If
                                End If
                                rs.Close()
                            Next
                            .Item(2, i).Value = Num
                        End If
                    Else
                        ' For calculated rows each period recomputes SearchTable. Because column 4
                        ' is -1 in this branch, the first test never holds, so YTD_Chx alone picks
                        ' Balances or Movements.
                        If MonthP1_Rbt.Checked = True Then
                            If DG_Details.Item(3, i).Value = 0 And DG_Details.Item(4, i).Value <> -1 Then
                                SearchTable = "Balances"
                            Else
                                If YTD_Chx.Checked = True Then
                                    SearchTable = "Balances"
                                Else
                                    SearchTable = "Movements"
                                End If
                            End If
                            ' The totals are reset for each row and each period so that values
                            ' from the previous row cannot carry into this one.
                            sBegin = 0
                            sMovement = 0
                            aBegin = 0
                            aMovement = 0
                            sEnding = 0
                            aEnding = 0
                            GT = 0

                            sField = SearchTable & ".Period" & (MonthP1_Cbx.SelectedIndex + 1)

                            ' Four queries fetch the totals of all accounts whose IDs start with
                            ' 5, 4, 6 and 7 for the chosen month; a null Sum leaves the matching
                            ' total at 0.
                            sSql = "select Sum(" & sField & ") from " & SearchTable & " where " & SearchTable & ".FiscalYear = '" & Replace(FiscalYearP1, "'", "''") & "'" _
                                 & " and instr(" & SearchTable & ".Acc_ID, '" & "5" & "') = 1"
                            rs.Open(sSql, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                            If rs.RecordCount > 0 Then
                                If Not IsDBNull(rs.Fields(0).Value) Then
                                    sBegin = rs.Fields(0).Value
                                End If
                            End If
                            rs.Close()

                            sSql = "select Sum(" & sField & ") from " & SearchTable & " where " & SearchTable & ".FiscalYear = '" & Replace(FiscalYearP1, "'", "''") & "'" _
                                 & " and instr(" & SearchTable & ".Acc_ID, '" & "4" & "') = 1"
                            rs.Open(sSql, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                            If rs.RecordCount > 0 Then
                                If Not IsDBNull(rs.Fields(0).Value) Then
                                    aBegin = rs.Fields(0).Value
                                End If
                            End If
                            rs.Close()

                            sSql = "select Sum(" & sField & ") from " & SearchTable & " where " & SearchTable & ".FiscalYear = '" & Replace(FiscalYearP1, "'", "''") & "'" _
                                 & " and instr(" & SearchTable & ".Acc_ID, '" & "6" & "') = 1"
                            rs.Open(sSql, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                            If rs.RecordCount > 0 Then
                                If Not IsDBNull(rs.Fields(0).Value) Then
                                    sMovement = rs.Fields(0).Value
                                End If
                            End If
                            rs.Close()

                            sSql = "select Sum(" & sField & ") from " & SearchTable & " where " & SearchTable & ".FiscalYear = '" & Replace(FiscalYearP1, "'", "''") & "'" _
                                    & " and instr(" & SearchTable & ".Acc_ID, '" & "7" & "') = 1"
                            rs.Open(sSql, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                            If rs.RecordCount > 0 Then
                                If Not IsDBNull(rs.Fields(0).Value) Then
                                    aMovement = rs.Fields(0).Value
                                End If
                            End If
                            rs.Close()

                            ' The results chain: sEnding = prefix 5 minus prefix 4, aEnding =
                            ' sEnding minus prefix 6, and GT = aEnding minus prefix 7. For
                            ' example, totals of 1000, 600, 150 and 50 give 400, 250 and 200.
                            sEnding = Decimal.Subtract(sBegin, aBegin)
                            aEnding = Decimal.Subtract(sEnding, sMovement)
                            GT = Decimal.Subtract(aEnding, aMovement)

                            ' Only calculated rows titled exactly "Gross Margin", "Net Income
                            ' Before Tax" or "Net Income After Tax" receive a value; any other
                            ' level -1 row keeps an empty period cell.
                            If DG_Report.Item(0, i).Value = "Gross Margin" Then
                                .Item(1, i).Value = sEnding
                            ElseIf DG_Report.Item(0, i).Value = "Net Income Before Tax" Then
                                .Item(1, i).Value = aEnding
                            ElseIf DG_Report.Item(0, i).Value = "Net Income After Tax" Then
                                .Item(1, i).Value = GT
                            End If

                        Else

                            If DG_Details.Item(3, i).Value = 0 And DG_Details.Item(4, i).Value <> -1 Then
                                SearchTable = "Balances"
                            Else
                                If YTD_Chx.Checked = True Then
                                    SearchTable = "Balances"
                                Else
                                    SearchTable = "Movements"
                                End If
                            End If

                            sBegin = 0
                            sMovement = 0
                            aBegin = 0
                            aMovement = 0
                            sEnding = 0
                            aEnding = 0
                            GT = 0
                            Num = 0

                            ' Over a predefined range each prefix total follows the same rule as
                            ' ordinary rows: summed across periods for Movements, and the last
                            ' non-null period for Balances.
                            First = PreDefinedFirst(1)
                            Last = PreDefinedLast(1)
                            For fM = First To Last
                                sField = SearchTable & ".Period" & fM
                                sSql = "select Sum(" & sField & ") from " & SearchTable & " where " & SearchTable & ".FiscalYear = '" & Replace(FiscalYearP1, "'", "''") & "'" _
                                     & " and instr(" & SearchTable & ".Acc_ID, '" & "5" & "') = 1"
                                ' Each prefix is totalled in its own loop over the range; the four
                                ' loops share the First and Last values set just above.
                                rs.Open(sSql, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                                If rs.RecordCount > 0 Then
                                    If SearchTable = "Movements" Then
                                        If Not IsDBNull(rs.Fields(0).Value) Then
                                            sBegin = sBegin + rs.Fields(0).Value
                                        End If
                                    Else
                                        If Not IsDBNull(rs.Fields(0).Value) Then
                                            sBegin = rs.Fields(0).Value
                                        End If
                                    End If
                                End If
                                rs.Close()
                            Next

                            For fM = First To Last
                                sField = SearchTable & ".Period" & fM
                                sSql = "select Sum(" & sField & ") from " & SearchTable & " where " & SearchTable & ".FiscalYear = '" & Replace(FiscalYearP1, "'", "''") & "'" _
                                     & " and instr(" & SearchTable & ".Acc_ID, '" & "4" & "') = 1"
                                rs.Open(sSql, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                                If rs.RecordCount > 0 Then
                                    If SearchTable = "Movements" Then
                                        If Not IsDBNull(rs.Fields(0).Value) Then
                                            aBegin = aBegin + rs.Fields(0).Value
                                        End If
                                    Else
                                        If Not IsDBNull(rs.Fields(0).Value) Then
                                            aBegin = rs.Fields(0).Value
                                        End If
                                    End If
                                End If
                                rs.Close()
                            Next

                            For fM = First To Last
                                sField = SearchTable & ".Period" & fM
                                sSql = "select Sum(" & sField & ") from " & SearchTable & " where " & SearchTable & ".FiscalYear = '" & Replace(FiscalYearP1, "'", "''") & "'" _
                                        & " and instr(" & SearchTable & ".Acc_ID, '" & "6" & "') = 1"
                                rs.Open(sSql, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                                If rs.RecordCount > 0 Then
                                    If SearchTable = "Movements" Then
                                        If Not IsDBNull(rs.Fields(0).Value) Then
                                            sMovement = sMovement + rs.Fields(0).Value
                                        End If
                                    Else
                                        If Not IsDBNull(rs.Fields(0).Value) Then
                                            sMovement = rs.Fields(0).Value
                                        End If
                                    End If
                                End If
                                rs.Close()
                            Next

                            For fM = First To Last
                                sField = SearchTable & ".Period" & fM
                                sSql = "select Sum(" & sField & ") from " & SearchTable & " where " & SearchTable & ".FiscalYear = '" & Replace(FiscalYearP1, "'", "''") & "'" _
                                         & " and instr(" & SearchTable & ".Acc_ID, '" & "7" & "') = 1"
                                rs.Open(sSql, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                                If rs.RecordCount > 0 Then
                                    If SearchTable = "Movements" Then
                                        If Not IsDBNull(rs.Fields(0).Value) Then
                                            aMovement = aMovement + rs.Fields(0).Value
                                        End If
                                    Else
                                        If Not IsDBNull(rs.Fields(0).Value) Then
                                            aMovement = rs.Fields(0).Value
                                        End If
                                    End If
                                End If
                                rs.Close()
                            Next
                            ' The same chain as the single-month case applies, so Gross Margin,
                            ' Net Income Before Tax and Net Income After Tax stay consistent
                            ' whichever period mode is chosen.
                            sEnding = Decimal.Subtract(sBegin, aBegin)
                            aEnding = Decimal.Subtract(sEnding, sMovement)
                            GT = Decimal.Subtract(aEnding, aMovement)

                            If DG_Report.Item(0, i).Value = "Gross Margin" Then
                                .Item(1, i).Value = sEnding
                            ElseIf DG_Report.Item(0, i).Value = "Net Income Before Tax" Then
                                .Item(1, i).Value = aEnding
                            ElseIf DG_Report.Item(0, i).Value = "Net Income After Tax" Then
                                .Item(1, i).Value = GT
                            End If
                        End If
                        ' Period 2 for calculated rows mirrors period 1 but reads FiscalYearP2 and
                        ' the period 2 month or range, writing into column 2.
                        If MonthP2_Rbt.Checked = True Then
                            If DG_Details.Item(3, i).Value = 0 And DG_Details.Item(4, i).Value <> -1 Then
                                SearchTable = "Balances"
                            Else
                                If YTD_Chx.Checked = True Then
                                    SearchTable = "Balances"
                                Else
                                    SearchTable = "Movements"
                                End If
                            End If

                            sBegin = 0
                            sMovement = 0
                            aBegin = 0
                            aMovement = 0
                            sEnding = 0
                            aEnding = 0
                            GT = 0

                            sField = SearchTable & ".Period" & (MonthP2_Cbx.SelectedIndex + 1)

                            sSql = "select Sum(" & sField & ") from " & SearchTable & " where " & SearchTable & ".FiscalYear = '" & Replace(FiscalYearP2, "'", "''") & "'" _
                                 & " and instr(" & SearchTable & ".Acc_ID, '" & "5" & "') = 1"
                            rs.Open(sSql, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                            If rs.RecordCount > 0 Then
                                If Not IsDBNull(rs.Fields(0).Value) Then
                                    sBegin = rs.Fields(0).Value
                                End If
                            End If
                            rs.Close()

                            sSql = "select Sum(" & sField & ") from " & SearchTable & " where " & SearchTable & ".FiscalYear = '" & Replace(FiscalYearP2, "'", "''") & "'" _
                                 & " and instr(" & SearchTable & ".Acc_ID, '" & "4" & "') = 1"
                            rs.Open(sSql, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                            If rs.RecordCount > 0 Then
                                If Not IsDBNull(rs.Fields(0).Value) Then
                                    aBegin = rs.Fields(0).Value
                                End If
                            End If
                            rs.Close()

                            sSql = "select Sum(" & sField & ") from " & SearchTable & " where " & SearchTable & ".FiscalYear = '" & Replace(FiscalYearP2, "'", "''") & "'" _
                                 & " and instr(" & SearchTable & ".Acc_ID, '" & "6" & "') = 1"
                            rs.Open(sSql, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                            If rs.RecordCount > 0 Then
                                If Not IsDBNull(rs.Fields(0).Value) Then
                                    sMovement = rs.Fields(0).Value
                                End If
                            End If
                            rs.Close()

                            sSql = "select Sum(" & sField & ") from " & SearchTable & " where " & SearchTable & ".FiscalYear = '" & Replace(FiscalYearP2, "'", "''") & "'" _
                                 & " and instr(" & SearchTable & ".Acc_ID, '" & "7" & "') = 1"
                            rs.Open(sSql, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                            If rs.RecordCount > 0 Then
                                If Not IsDBNull(rs.Fields(0).Value) Then
                                    aMovement = rs.Fields(0).Value
                                End If
                            End If
                            rs.Close()

                            sEnding = Decimal.Subtract(sBegin, aBegin)
                            aEnding = Decimal.Subtract(sEnding, sMovement)
                            GT = Decimal.Subtract(aEnding, aMovement)

                            If DG_Report.Item(0, i).Value = "Gross Margin" Then
                                .Item(2, i).Value = sEnding
                            ElseIf DG_Report.Item(0, i).Value = "Net Income Before Tax" Then
                                .Item(2, i).Value = aEnding
                            ElseIf DG_Report.Item(0, i).Value = "Net Income After Tax" Then
                                .Item(2, i).Value = GT
                            End If

                        Else
                            If DG_Details.Item(3, i).Value = 0 And DG_Details.Item(4, i).Value <> -1 Then
                                SearchTable = "Balances"
                            Else
                                If YTD_Chx.Checked = True Then
                                    SearchTable = "Balances"
                                Else
                                    SearchTable = "Movements"
                                End If
                            End If

                            sBegin = 0
                            sMovement = 0
                            aBegin = 0
                            aMovement = 0
                            sEnding = 0
                            aEnding = 0
                            GT = 0
                            Num = 0

                            ' Range bounds for period 2 come from index 2 of the predefined
                            ' arrays, so the two periods can cover different ranges.
                            First = PreDefinedFirst(2)
                            Last = PreDefinedLast(2)
                            For fM = First To Last
                                sField = SearchTable & ".Period" & fM
                                sSql = "select Sum(" & sField & ") from " & SearchTable & " where " & SearchTable & ".FiscalYear = '" & Replace(FiscalYearP2, "'", "''") & "'" _
                                     & " and instr(" & SearchTable & ".Acc_ID, '" & "5" & "') = 1"
                                rs.Open(sSql, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                                If rs.RecordCount > 0 Then
                                    If SearchTable = "Movements" Then
                                        If Not IsDBNull(rs.Fields(0).Value) Then
                                            sBegin = sBegin + rs.Fields(0).Value
                                        End If
                                    Else
                                        If Not IsDBNull(rs.Fields(0).Value) Then
                                            sBegin = rs.Fields(0).Value
                                        End If
                                    End If
                                End If
                                rs.Close()
                            Next

                            For fM = First To Last
                                sField = SearchTable & ".Period" & fM
                                sSql = "select Sum(" & sField & ") from " & SearchTable & " where " & SearchTable & ".FiscalYear = '" & Replace(FiscalYearP2, "'", "''") & "'" _
                                     & " and instr(" & SearchTable & ".Acc_ID, '" & "4" & "') = 1"
                                rs.Open(sSql, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                                If rs.RecordCount > 0 Then
                                    If SearchTable = "Movements" Then
                                        If Not IsDBNull(rs.Fields(0).Value) Then
                                            aBegin = aBegin + rs.Fields(0).Value
                                        End If
                                    Else
                                        If Not IsDBNull(rs.Fields(0).Value) Then
                                            aBegin = rs.Fields(0).Value
                                        End If
                                    End If
                                End If
                                rs.Close()
                            Next

                            For fM = First To Last
                                sField = SearchTable & ".Period" & fM
                                sSql = "select Sum(" & sField & ") from " & SearchTable & " where " & SearchTable & ".FiscalYear = '" & Replace(FiscalYearP2, "'", "''") & "'" _
                                        & " and instr(" & SearchTable & ".Acc_ID, '" & "6" & "') = 1"
                                rs.Open(sSql, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                                If rs.RecordCount > 0 Then
                                    If SearchTable = "Movements" Then
                                        If Not IsDBNull(rs.Fields(0).Value) Then
                                            sMovement = sMovement + rs.Fields(0).Value
                                        End If
                                    Else
                                        If Not IsDBNull(rs.Fields(0).Value) Then
                                            sMovement = rs.Fields(0).Value
                                        End If
                                    End If
                                End If
                                rs.Close()
                            Next

                            For fM = First To Last
                                sField = SearchTable & ".Period" & fM
                                sSql = "select Sum(" & sField & ") from " & SearchTable & " where " & SearchTable & ".FiscalYear = '" & Replace(FiscalYearP2, "'", "''") & "'" _
                                         & " and instr(" & SearchTable & ".Acc_ID, '" & "7" & "') = 1"
                                rs.Open(sSql, cnn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                                If rs.RecordCount > 0 Then
                                    If SearchTable = "Movements" Then
                                        If Not IsDBNull(rs.Fields(0).Value) Then
                                            aMovement = aMovement + rs.Fields(0).Value
                                        End If
                                    Else
                                        If Not IsDBNull(rs.Fields(0).Value) Then
                                            aMovement = rs.Fields(0).Value
                                        End If
                                    End If
                                End If
                                rs.Close()
                            Next
                            sEnding = Decimal.Subtract(sBegin, aBegin)
                            aEnding = Decimal.Subtract(sEnding, sMovement)
                            GT = Decimal.Subtract(aEnding, aMovement)

                            If DG_Report.Item(0, i).Value = "Gross Margin" Then
                                .Item(2, i).Value = sEnding
                            ElseIf DG_Report.Item(0, i).Value = "Net Income Before Tax" Then
                                .Item(2, i).Value = aEnding
                            ElseIf DG_Report.Item(0, i).Value = "Net Income After Tax" Then
                                .Item(2, i).Value = GT
                            End If
                        End If
                    End If



                    ' The variance reads both period cells back from the grid. DBNull becomes 0,
                    ' and a cell that was never filled holds Nothing, which CDec also turns into
                    ' 0.
                    If IsDBNull(.Item(1, i).Value) = True Then
                        aBegin = 0
                    Else
                        aBegin = CDec(.Item(1, i).Value)
                    End If
                    If IsDBNull(.Item(2, i).Value) = True Then
                        aMovement = 0
                    Else
                        aMovement = CDec(.Item(2, i).Value)
                    End If

                    ' The variance is period 1 minus period 2; for example, 120 and 100 give 20.
                    aEnding = Decimal.Subtract(aBegin, aMovement)
                    .Item(3, i).Value = aEnding
                    ' Colouring depends on sign and account type: zero is white, a positive
                    ' variance is Lime for Debit rows and red for Credit rows, and a negative
                    ' variance is the reverse. So a variance of 20 is Lime on an Asset row and red
                    ' on any type not in the Debit list.
                    If aEnding = 0 Then
                        .Item(3, i).Style.BackColor = Color.White
                        .Item(3, i).Style.ForeColor = Color.Black
                    ElseIf aEnding > 0 Then
                        If sType = "Debit" Then
                            .Item(3, i).Style.BackColor = Color.Lime
                            .Item(3, i).Style.ForeColor = Color.Black
                        Else
                            .Item(3, i).Style.BackColor = Color.Red
                            .Item(3, i).Style.ForeColor = Color.White
                        End If
                    ElseIf aEnding < 0 Then
                        If sType = "Debit" Then
                            .Item(3, i).Style.BackColor = Color.Red
                            .Item(3, i).Style.ForeColor = Color.White
                        Else
                            .Item(3, i).Style.BackColor = Color.Lime
                            .Item(3, i).Style.ForeColor = Color.Black
                        End If
                    End If
                Next
                ' All queries are finished, so the connection is closed before the final styling
                ' pass.
                cnn.Close()
                ' A second pass colours the period cells of calculated rows by sign: values of 0
                ' or more turn Lime, and negatives turn red with white text. Columns.Count - 2
                ' stops before the Variance column, which is already coloured.
                For i = 0 To DG_Details.Rows.Count - 1
                    If DG_Details.Item(4, i).Value = -1 Then
                        For j = 1 To .Columns.Count - 2
                            ' The IsNumeric test skips empty cells, so calculated rows that
                            ' received no value stay uncoloured.
                            If IsNumeric(.Item(j, i).Value) = True Then
                                If .Item(j, i).Value >= 0 Then
                                    .Item(j, i).Style.BackColor = Color.Lime
                                Else
                                    .Item(j, i).Style.BackColor = Color.Red
                                    .Item(j, i).Style.ForeColor = Color.White
                                End If
                            End If
                        Next
                    End If
                Next
            End If

            ' Clearing the current cell leaves no cell highlighted once the report is drawn.
            If Not .CurrentCell Is Nothing Then
                .CurrentCell.Selected = False
                .CurrentCell = Nothing
            End If
        End With

        ' Normal completion exits here, so the handler below runs only after an error.
        Exit Sub
Err_Handler:
        ' The open-state bit is tested because the error may occur while an object is already
        ' closed, and calling Close on a closed ADODB object would raise a new error inside the
        ' handler.
        If (rs.State And ObjectStateEnum.adStateOpen) = ObjectStateEnum.adStateOpen Then rs.Close()
        If (cnn.State And ObjectStateEnum.adStateOpen) = ObjectStateEnum.adStateOpen Then cnn.Close()
        ' GlobalSubs checks whether the database can still be reached. If it cannot, the form is
        ' disposed and a collection is forced; otherwise the user sees a generic retry message and
        ' the grid keeps whatever was filled before the error.
        GlobalSubs.DBCheckCommunicated()

        If GlobalSubs.DBConnected = False Then
            Me.Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)
        End If
    End Sub

End Class
