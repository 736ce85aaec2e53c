' Builds a sales analysis report from a Jet database through ADODB and shows it as a grid or a
' chart, with output to printing, Excel or the clipboard. Run is the core: it rebuilds DG_Report's
' columns from the period and month options and fills one row per account (by prefix of the chosen
' revenue account) or per grouped SI column. It then records the column indexes and total row in
' public fields. RunChart reads only the grid and those fields, so it must follow Run. Option
' controls rerun the report only after Load has set FormLoaded and only while auto refresh is on;
' the Run button ignores auto refresh.
Imports ADODB
Imports System.Windows.Forms.DataVisualization.Charting
Imports Microsoft.Office.Interop

Public Class SalesAnalysis_Frm
    ''' <summary>
    ''' Stays False until Load finishes. The refreshing handlers check it, so combo and checkbox
    ''' values set during Load do not query against a half-built form.
    ''' </summary>
    Public FormLoaded As Boolean = False
    ''' <summary>
    ''' Form-level copy of the auto refresh setting. AutoRefresh_Btm toggles it without writing back
    ''' to Settings, and some handlers test Settings.AutoRefresh instead, so the two can differ
    ''' after a toggle.
    ''' </summary>
    Public AutoRefresh As Boolean
    Public Enable3D As Boolean
    ''' <summary>
    ''' Fiscal year text taken from FiscalYear_Cbx. Run adds 1 to it for months that fall before the
    ''' first fiscal month, which relies on the text being numeric.
    ''' </summary>
    Public FiscalYear As String
    ''' <summary>
    ''' PercColIndex and TotalColIndex are set by Run and read by RunChart, ShowPerc_Chx and the
    ''' total-row pass. Run resets them to 0 before building columns, and ShowPerc_Chx treats 0 as
    ''' "no % column yet" and reruns instead of toggling visibility.
    ''' </summary>
    Public PercColIndex As Integer
    Public TotalColIndex As Integer
    ''' <summary>
    ''' Index of the Total row that Run appends for grouped reports; RunChart treats the rows above
    ''' it as data rows. The Account branch does not set it, so it keeps the value from the last
    ''' grouped run.
    ''' </summary>
    Public TotalRowIndex As Integer
    ''' <summary>
    ''' Index of the last month column. Month columns start at 1, so this is also the number of
    ''' month columns; it is 0 when months are hidden.
    ''' </summary>
    Public LastMonthCol As Integer
    ''' <summary>
    ''' Row limit for grouped reports taken from ShowTop_Txt; 0 means every group is listed.
    ''' </summary>
    Public TopCount As Integer = 0
    ''' <summary>
    ''' Maps each SalesAcc_Cbx item index to that account's Acc_ID. It is filled in the same order
    ''' as the combo items, so SelectedIndex is the lookup key.
    ''' </summary>
    Public SalesAccDic As Dictionary(Of Integer, String) _
       = New Dictionary(Of Integer, String)
    Public Acc_IDDic As Dictionary(Of Integer, String) _
       = New Dictionary(Of Integer, String)
    ''' <summary>
    ''' Created in code rather than placed on the designer surface. RunChart adds it to Chart_Pnl,
    ''' and the handlers that touch ChartAreas(0) or Titles(0) rely on an earlier RunChart having
    ''' created them.
    ''' </summary>
    Public Chart1 As New System.Windows.Forms.DataVisualization.Charting.Chart
    ''' <summary>
    ''' Standard .NET numeric format for money columns: "c" or "n" followed by Decimals. With
    ''' Decimals 2 and ShowAsCurr on, it is "c2".
    ''' </summary>
    Public CurrFormat As String
    ''' <summary>
    ''' Decimals and ShowAsCurr are copied from Settings at the start of each Run.
    ''' </summary>
    Public Decimals As Integer
    Public ShowAsCurr As Boolean
    ''' <summary>
    ''' Each time this form becomes active, the shared main form's caption text and navigation
    ''' buttons are set for it. Any error is swallowed by the empty Catch.
    ''' </summary>
    Private Sub SalesAnalysis_Frm_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            Main_Frm.FormTxt.Text = Me.Text
            Main_Frm.Back_Btm.Enabled = True
            Main_Frm.Home_Btm.Enabled = True
            Main_Frm.Home_Tsm.Enabled = True
            Main_Frm.Back_Tsm.Enabled = True
            Main_Frm.DirectedHelp_Btm.Visible = True
            Main_Frm.Status_Lbl.Text = "Ready"
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' When this form closes, the main form's caption is cleared and its save and copy menu items
    ''' are disabled.
    ''' </summary>
    Private Sub SalesAnalysis_Frm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            Main_Frm.Save_Tsm.Enabled = False
            Main_Frm.Copy_Tsm.Enabled = False
            Main_Frm.FormTxt.Text = ""
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Fits the panels to the form, leaving 40 pixels of margin and 75 more for the option bar,
    ''' then centres a 500x400 chart. Example: a 900-pixel Main_Pnl gives Chart_Pnl 860 wide and
    ''' Chart1.Left = 430 - 250 = 180.
    ''' </summary>
    Public Sub Resizing()
        Main_Pnl.Width = Me.Width
        Main_Pnl.Height = Me.Height
        Grid_Pnl.Width = Main_Pnl.Width - 40
        Grid_Pnl.Height = Main_Pnl.Height - 40 - 75
        DG_Report.Width = Grid_Pnl.Width - 3
        DG_Report.Height = Grid_Pnl.Height - 3
        Chart_Pnl.Left = Grid_Pnl.Left
        Chart_Pnl.Top = Grid_Pnl.Top
        Chart_Pnl.Width = Main_Pnl.Width - 40
        Chart_Pnl.Height = Main_Pnl.Height - 40 - 75
        Chart1.Width = 500
        Chart1.Height = 400
        Chart1.Left = (Chart_Pnl.Width / 2) - (Chart1.Width / 2)
        Chart1.Top = (Chart_Pnl.Height / 2) - (Chart1.Height / 2)

    End Sub

    ''' <summary>
    ''' Sets up the layout, applies the saved refresh and 3D settings to their controls, then fills
    ''' the fiscal year, period and sales account combos. FormLoaded is set last, so the change
    ''' events those steps raise do not run reports yet.
    ''' </summary>
    Private Sub SalesAnalysis_Frm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Me.Dock = DockStyle.Fill

            Main_Frm.FormTxt.Text = Me.Text
            Main_Frm.CloseAllToolStripMenuItem.Enabled = True
            ' Same layout arithmetic as Resizing; keep the two in step when changing margins.
            Main_Pnl.Width = Me.Width
            Main_Pnl.Height = Me.Height
            Grid_Pnl.Width = Main_Pnl.Width - 40
            Grid_Pnl.Height = Main_Pnl.Height - 40 - 75
            DG_Report.Width = Grid_Pnl.Width - 3
            DG_Report.Height = Grid_Pnl.Height - 3
            Chart_Pnl.Left = Grid_Pnl.Left
            Chart_Pnl.Top = Grid_Pnl.Top
            Chart_Pnl.Width = Main_Pnl.Width - 40
            Chart_Pnl.Height = Main_Pnl.Height - 40 - 75
            Chart1.Width = 500
            Chart1.Height = 400
            Chart1.Left = (Chart_Pnl.Width / 2) - (Chart1.Width / 2)
            Chart1.Top = (Chart_Pnl.Height / 2) - (Chart1.Height / 2)

            PaletteStyle_Cbx.SelectedIndex = 0
            ' Settings fields are read only after GetSettings has loaded them.
            GetSettings()
            AutoRefresh = Settings.AutoRefresh
            Enable3D = Settings.Enable3D
            If AutoRefresh = True Then
                AutoRefresh_Btm.Checked = True
                AutoRefresh_Btm.ToolTipText = "Turn Automatic Refresh Off"
            Else
                AutoRefresh_Btm.Checked = False
                AutoRefresh_Btm.ToolTipText = "Turn Automatic Refresh On"
            End If
            If Enable3D = True Then
                ThreeD_Chx.Checked = True
            Else
                ThreeD_Chx.Checked = False
            End If
            ' Choosing Account raises ReportBy_Cbx_SelectedIndexChanged, which fills the chart
            ' type list. It does not run the report because FormLoaded is still False.
            ReportBy_Cbx.Text = "Account"
            PopulateFiscalYear()
            Populate_SalesAcc()
            FormLoaded = True

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Fills both period combos with the twelve fiscal month names and the year combo with the
    ''' entries of FYs. When FYSet is False, only the "...Setup..." entry is added; the year combo's
    ''' handler turns that entry into a jump to the setup screens.
    ''' </summary>
    Public Sub PopulateFiscalYear()
        On Error Resume Next
        Dim i As Integer
        FiscalYear_Cbx.Items.Clear()
        FromPeriod_Cbx.Items.Clear()
        ToPeriod_Cbx.Items.Clear()

        If FYSet = True Then
            For i = 1 To 12
                FromPeriod_Cbx.Items.Add(FYMthsName(i).ToString)
                ToPeriod_Cbx.Items.Add(FYMthsName(i).ToString)
            Next
            ' The From period defaults to the first fiscal month and To to CurrentMth, so the
            ' first report runs from the start of the fiscal year to the current month.
            FromPeriod_Cbx.Text = FromPeriod_Cbx.Items(0)
            ToPeriod_Cbx.Text = CurrentMth
            ' When CurrentFY is set, it is reapplied after each year is added and copied into
            ' FiscalYear. If no year text ends up selected, the last entry of FYs is chosen.
            For i = 0 To FYs.Count - 1
                FiscalYear_Cbx.Items.Add(FYs(i))
                If CurrentFY <> "" Then
                    FiscalYear_Cbx.Text = CurrentFY
                    FiscalYear = FiscalYear_Cbx.Text
                End If
            Next
            If FiscalYear_Cbx.Text = "" Then
                FiscalYear_Cbx.SelectedIndex = FYs.Count - 1
            End If
        Else
            FiscalYear_Cbx.Items.Add("...Setup...")
        End If
    End Sub
    ''' <summary>
    ''' Loads every Revenue account from COA into SalesAcc_Cbx, ordered by level1 then Level, and
    ''' stores each Acc_ID in SalesAccDic under the same index. Selecting index 0 at the end raises
    ''' the combo's change event, which only reruns once FormLoaded is True.
    ''' </summary>
    Public Sub Populate_SalesAcc()
        On Error Resume Next
        Dim ConnectionObject As New adodb.Connection
        Dim ConnectionObject2 As New adodb.Connection
        Dim RecordsetObject As New adodb.Recordset
        Dim RecordsetObject2 As New adodb.Recordset
        Dim strSQL As String
        Dim i As Integer

        SalesAcc_Cbx.Items.Clear()
        SalesAccDic.Clear()

        strSQL = "select * from COA where COA.Cat='Revenue' Order by COA.level1, COA.Level"
        ConnectionObject.ConnectionString =
           "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath &
              DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
        ' Opens the Jet database file at FolderPath and DBFileName through the Jet OLE DB
        ' provider; Run opens its connections the same way.
        ConnectionObject.Open()
        RecordsetObject.Open(strSQL, ConnectionObject, CursorType:=adodb.CursorTypeEnum.adOpenStatic,
                       LockType:=adodb.LockTypeEnum.adLockOptimistic)

        ' RecordCount is usable because the recordset is opened with a static cursor; ADO reports
        ' -1 for forward-only cursors.
        If RecordsetObject.RecordCount > 0 Then
            RecordsetObject.MoveFirst()
            For i = 0 To RecordsetObject.RecordCount - 1
                SalesAcc_Cbx.Items.Add(RecordsetObject.Fields("Account").Value)
                ' Key i is the index of the combo item just added, so
                ' SalesAccDic(SalesAcc_Cbx.SelectedIndex) gives the Acc_ID of the visible
                ' selection.
                SalesAccDic.Add(i, RecordsetObject.Fields("Acc_ID").Value)
                RecordsetObject.MoveNext()
            Next
        End If
        RecordsetObject.Close()
        ConnectionObject.Close()

        ' With no Revenue accounts the list is empty and this assignment fails; On Error Resume
        ' Next carries on past it.
        SalesAcc_Cbx.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Stores the chosen fiscal year. It reruns only when the saved auto refresh setting and the
    ''' form's own flag are both on and the form has loaded.
    ''' </summary>
    Private Sub FiscalYear_Cbx_SelectedIndexChanged(sender As Object, e As EventArgs)
        On Error Resume Next
        If FiscalYear_Cbx.Text <> "" Then
            FiscalYear = FiscalYear_Cbx.Text
        End If
        If Settings.AutoRefresh = True And FiscalYear_Cbx.Text <> "" Then
            If AutoRefresh = True And FormLoaded = True Then
                Run()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds DG_Report from scratch: columns first, then one row per account or per group, then,
    ''' for grouped reports, a Total row and percentages. It reads the option controls directly and
    ''' leaves the column and row index fields for RunChart and the checkbox handlers. Any error
    ''' jumps to L0.
    ''' </summary>
    Public Sub Run()
        On Error GoTo L0
        Dim ConnectionObject As New adodb.Connection
        Dim ConnectionObject2 As New adodb.Connection
        Dim RecordsetObject As New adodb.Recordset
        Dim RecordsetObject2 As New adodb.Recordset
        Dim ColNo As Integer
        Dim strSQL As String
        Dim strReportSQL As String
        Dim SumForAcc As Decimal
        Dim SumForRow As Decimal
        Dim l As Integer
        Dim n As Integer
        Dim intCount As Integer
        Dim ReportByCol As String
        Dim ReportByTitle As String
        Dim FPMthNo As Integer
        Dim TPMthNo As Integer
        Dim ChkLevel As Boolean
        Dim FiscalYr1 As String
        Dim FiscalYr2 As String
        Dim ReportByID As String
        Dim FromDate1 As Date
        Dim ToDate1 As Date
        Dim FromDate2 As Date
        Dim ToDate2 As Date

        ' Clearing first means that an early exit below leaves an empty grid, which RunChart
        ' reports as having no data.
        DG_Report.Rows.Clear()
        DG_Report.Columns.Clear()

        ' Without a fiscal year and both periods there is nothing to query.
        If FromPeriod_Cbx.Text = "" Or ToPeriod_Cbx.Text = "" Or FiscalYear_Cbx.Text = "" Then
            Exit Sub
        End If

        If ReportBy_Cbx.Text <> "" Then
            ReportByTitle = ReportBy_Cbx.Text
        Else
            Exit Sub
        End If

        ' Settings are reloaded on every run, so changes to decimals or currency display take
        ' effect without reopening the form.
        Call GetSettings()
        Decimals = Settings.Decimals
        ShowAsCurr = Settings.ShowAsCurr
        ' Example: Decimals 0 with ShowAsCurr off gives "n0", so amounts show as whole numbers
        ' with group separators.
        If ShowAsCurr Then
            CurrFormat = "c" & Decimals
        Else
            CurrFormat = "n" & Decimals
        End If

        ' Column 0 holds the row label and takes its header from the report-by choice, such as
        ' "Customer".
        DG_Report.Columns.Add(ReportByTitle, ReportByTitle)
        DG_Report.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        DG_Report.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DG_Report.Columns(0).Width = 200

        ' FYMthNameToNo turns the chosen period names into positions. These positions bound the
        ' month-column loop and index FYMthsName for the headers.
        FPMthNo = FYMthNameToNo(FromPeriod_Cbx.Text)
        TPMthNo = FYMthNameToNo(ToPeriod_Cbx.Text)

        ' Reset so that indexes from a previous layout cannot leak into this one.
        TotalColIndex = 0
        PercColIndex = 0
        LastMonthCol = 0

        If ShowMonths_Chx.Checked = True Then

            ' Adds one column per fiscal month from the From position to the To position. Example:
            ' positions 1 to 3 give month columns 1, 2 and 3, LastMonthCol 3, Total at column 4
            ' and % at column 5.
            For ColNo = FPMthNo To TPMthNo
                DG_Report.Columns.Add(ColNo, FYMthsName(ColNo))
                l = DG_Report.Columns.Count - 1
                DG_Report.Columns(l).SortMode = DataGridViewColumnSortMode.NotSortable
                DG_Report.Columns(l).DefaultCellStyle.Format = CurrFormat
                DG_Report.Columns(l).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                DG_Report.Columns(l).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Next
            ' l is the index of the last month column added. The period handlers keep From at or
            ' before To, so at least one month column normally exists here.
            LastMonthCol = l
            ' Total comes right after the month columns and is shaded CornflowerBlue to match the
            ' total cells written later.
            DG_Report.Columns.Add("ColTotal", "Total")
            l = DG_Report.Columns.Count - 1
            DG_Report.Columns(l).SortMode = DataGridViewColumnSortMode.NotSortable
            DG_Report.Columns(l).DefaultCellStyle.Format = CurrFormat
            DG_Report.Columns(l).HeaderCell.Style.BackColor = Color.CornflowerBlue
            DG_Report.Columns(l).HeaderCell.Style.ForeColor = Color.White
            DG_Report.Columns(l).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            DG_Report.Columns(l).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DG_Report.Columns(l).DefaultCellStyle.BackColor = Color.CornflowerBlue
            TotalColIndex = l
        Else
            ' Without months the layout is fixed: label at 0, Total at 1, % at 2. LastMonthCol
            ' stays 0.
            TotalColIndex = 1
            DG_Report.Columns.Add("ColTotal", "Total")
            DG_Report.Columns(TotalColIndex).SortMode = DataGridViewColumnSortMode.NotSortable
            DG_Report.Columns(TotalColIndex).DefaultCellStyle.Format = CurrFormat
            DG_Report.Columns(TotalColIndex).HeaderCell.Style.BackColor = Color.CornflowerBlue
            DG_Report.Columns(TotalColIndex).HeaderCell.Style.ForeColor = Color.White
            DG_Report.Columns(TotalColIndex).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            DG_Report.Columns(TotalColIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DG_Report.Columns(TotalColIndex).DefaultCellStyle.BackColor = Color.CornflowerBlue
        End If

        ' The % column is always built, so PercColIndex is valid after any run. ShowPerc_Chx only
        ' changes its visibility, which avoids a rerun.
        DG_Report.Columns.Add("Perc", "%")
        PercColIndex = DG_Report.Columns.Count - 1
        DG_Report.Columns(PercColIndex).SortMode = DataGridViewColumnSortMode.NotSortable
        DG_Report.Columns(PercColIndex).Width = 55
        ' The "p" format multiplies by 100, so the stored ratio 0.25 displays as 25%.
        DG_Report.Columns(PercColIndex).DefaultCellStyle.Format = "p"
        DG_Report.Columns(PercColIndex).HeaderCell.Style.BackColor = Color.Yellow
        DG_Report.Columns(PercColIndex).HeaderCell.Style.ForeColor = Color.Blue
        DG_Report.Columns(PercColIndex).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        DG_Report.Columns(PercColIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        DG_Report.Columns(PercColIndex).DefaultCellStyle.BackColor = Color.Yellow
        If ShowPerc_Chx.Checked = True Then
            DG_Report.Columns(PercColIndex).Visible = True
        Else
            DG_Report.Columns(PercColIndex).Visible = False
        End If

        ' Colours the header of the label column and of each month column. With months hidden,
        ' only column 0 is coloured because LastMonthCol is 0.
        If DG_Report.Columns.Count > 0 Then
            For n = 0 To LastMonthCol
                DG_Report.Columns(n).HeaderCell.Style.BackColor = Color.LightSteelBlue
            Next
        End If

        ' A fiscal month whose calendar month number is below that of the first fiscal month falls
        ' in the next calendar year. Example: fiscal months starting at calendar month 7 and
        ' FiscalYear Y; a From period of calendar month 2 gives 2 < 7, so the year is Y + 1.
        If FYMthsNo(FromPeriod_Cbx.SelectedIndex + 1).ToString < FYMthsNo(1) Then
            FiscalYr1 = FiscalYear + 1
        Else
            FiscalYr1 = FiscalYear
        End If

        If FYMthsNo(ToPeriod_Cbx.SelectedIndex + 1).ToString < FYMthsNo(1) Then
            FiscalYr2 = FiscalYear + 1
        Else
            FiscalYr2 = FiscalYear
        End If

        ' FromDate1 is day 1 of the From month. ToDate1 asks DateSerial for day 0 of the month
        ' after the To month, which rolls back to the last day of the To month. For month 12,
        ' month 13 rolls into the next year and day 0 brings it back to the last day of December.
        FromDate1 = DateSerial(FiscalYr1, FYMthsNo(FromPeriod_Cbx.SelectedIndex + 1).ToString, 1)
        ToDate1 = DateSerial(FiscalYr2, (FYMthsNo(ToPeriod_Cbx.SelectedIndex + 1).ToString + 1), 0)

        ' ConnectionObject2 serves the per-row and per-month sum queries, while ConnectionObject
        ' holds the outer account or group recordset, so both stay open through the loops.
        ConnectionObject2.ConnectionString =
          "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath &
             DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
        ConnectionObject2.Open()

        If ReportBy_Cbx.Text = "Account" Then

            ' instr(...) = 1 keeps only accounts whose Acc_ID begins with the selected account's
            ' Acc_ID, so the selected account and every account under that prefix become rows.
            strSQL = "select * from COA where instr(COA.Acc_ID,'" & SalesAccDic.Item(SalesAcc_Cbx.SelectedIndex) & "') = 1 Order by COA.level1, COA.Level, COA.level2"
            ConnectionObject.ConnectionString =
                  "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath &
                     DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
            ConnectionObject.Open()
            RecordsetObject.Open(strSQL, ConnectionObject, CursorType:=adodb.CursorTypeEnum.adOpenStatic,
                             LockType:=adodb.LockTypeEnum.adLockOptimistic)
            If RecordsetObject.RecordCount > 0 Then
                RecordsetObject.MoveFirst()
                ' The indent flag is decided once from the first record's Level and then applies
                ' to every row; indentation is used only when that first Level is below 2.
                If RecordsetObject.Fields("Level").Value < 2 Then
                    ChkLevel = True
                End If
                For l = 0 To RecordsetObject.RecordCount - 1
                    ReportByID = RecordsetObject.Fields("Account").Value
                    DG_Report.Rows.Add()
                    If ChkLevel = True Then
                        ' Pads on the left to the name length plus four spaces per level. Example:
                        ' "Sales" at Level 2 pads to 5 + 8 = 13 characters, giving eight leading
                        ' spaces.
                        DG_Report.Item(0, l).Value = ReportByID.PadLeft(Len(ReportByID) + (RecordsetObject.Fields("Level").Value * 4))
                    Else
                        DG_Report.Item(0, l).Value = RecordsetObject.Fields("Account").Value
                    End If
                    If ShowMonths_Chx.Checked = False Then
                        ' One total per account over the whole date range, matching SI rows whose
                        ' SalesAcc_ID starts with this account's Acc_ID. SUM over no matching rows
                        ' returns Null, which is shown as 0.
                        strReportSQL = "select Sum(Subtotal) from SI where SI.Trans_Date Between " _
                                    & "#" & FromDate1.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# and #" & ToDate1.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "#" _
                                    & " and instr(SI.SalesAcc_ID, '" & RecordsetObject.Fields("Acc_ID").Value & "') = 1"
                        RecordsetObject2.Open(strReportSQL, ConnectionObject2, CursorType:=adodb.CursorTypeEnum.adOpenStatic,
                                              LockType:=adodb.LockTypeEnum.adLockOptimistic)
                        If Not IsDBNull(RecordsetObject2.Fields(0).Value) Then
                            RecordsetObject2.MoveFirst()
                            ' Column 1 is the Total column in this layout, because TotalColIndex
                            ' is 1 when months are hidden.
                            DG_Report.Item(1, l).Value = RecordsetObject2.Fields(0).Value
                            SumForAcc = RecordsetObject2.Fields(0).Value
                        Else
                            DG_Report.Item(1, l).Value = 0
                            SumForAcc = 0
                        End If
                        DG_Report.Item(1, l).Style.BackColor = Color.CornflowerBlue
                        DG_Report.Item(1, l).Style.ForeColor = Color.White
                        RecordsetObject2.Close()
                    Else
                        ' Month mode filters by the calendar month from FYMthNameToMthNo and by
                        ' SI.Fiscal_Year equal to the combo text, not by the date range. Each
                        ' month's sum is added into SumForAcc for the Total column.
                        For n = 1 To LastMonthCol
                            strReportSQL = "select Sum(Subtotal) from SI where Month(SI.Trans_Date)='" _
                                         & FYMthNameToMthNo.Item(DG_Report.Columns(n).HeaderText) _
                                         & "' and SI.Fiscal_Year='" _
                                         & FiscalYear_Cbx.Text & "' and instr(SI.SalesAcc_ID, '" _
                                         & RecordsetObject.Fields("Acc_ID").Value & "') = 1"
                            RecordsetObject2.Open(strReportSQL, ConnectionObject2, CursorType:=adodb.CursorTypeEnum.adOpenStatic,
                                    LockType:=adodb.LockTypeEnum.adLockOptimistic)
                            If Not IsDBNull(RecordsetObject2.Fields(0).Value) Then
                                RecordsetObject2.MoveFirst()
                                DG_Report.Item(n, l).Value = RecordsetObject2.Fields(0).Value
                                ' A Null month writes 0 and adds nothing to SumForAcc.
                                SumForAcc = SumForAcc + RecordsetObject2.Fields(0).Value
                            Else
                                DG_Report.Item(n, l).Value = 0
                            End If
                            RecordsetObject2.Close()
                        Next
                        DG_Report.Item(TotalColIndex, l).Value = SumForAcc
                        DG_Report.Item(TotalColIndex, l).Style.BackColor = Color.CornflowerBlue
                        DG_Report.Item(TotalColIndex, l).Style.ForeColor = Color.White
                    End If
                    ' Percentages are shares of row 0's total. Row 0 is filled before any later
                    ' row divides by it, and when nonzero it gets a share of 1 itself. Example:
                    ' row 0 total 1000 and a row total 250 give 0.25; a zero row-0 total gives 0
                    ' for every row.
                    If DG_Report.Item(TotalColIndex, 0).Value <> 0 Then
                        DG_Report.Item(PercColIndex, l).Value = SumForAcc / DG_Report.Item(TotalColIndex, 0).Value
                    Else
                        DG_Report.Item(PercColIndex, l).Value = 0
                    End If
                    DG_Report.Item(PercColIndex, l).Style.BackColor = Color.Yellow
                    DG_Report.Item(PercColIndex, l).Style.ForeColor = Color.Blue
                    ' Reset before the next account so that totals do not carry over between rows.
                    SumForAcc = 0
                    RecordsetObject.MoveNext()
                Next
            End If
            ' The Account branch adds no Total row, so TotalRowIndex keeps its earlier value.
            RecordsetObject.Close()
            ConnectionObject.Close()
            ConnectionObject2.Close()
        Else
            ' Maps the report-by text to the SI column to group on.
            If ReportBy_Cbx.Text = "Customer" Then
                ReportByCol = "CustomerAcc_ID"
            Else
                If ReportBy_Cbx.Text = "Job" Then
                    ReportByCol = "Job"
                Else
                    If ReportBy_Cbx.Text = "Salesperson" Then
                        ReportByCol = "Salesperson"
                    End If
                End If
            End If

            ConnectionObject.ConnectionString =
                   "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath &
                      DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
            ConnectionObject.Open()

            ' Produces one row per distinct value of the grouping column with its Subtotal sum
            ' over the date range, limited to the selected sales account prefix. Rows are sorted
            ' largest first, so TopCount keeps the biggest groups.
            strSQL = "select SI." & ReportByCol & " , Sum(Subtotal) from SI where SI.Trans_Date Between " _
                     & "#" & FromDate1.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# and #" & ToDate1.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "#" _
                     & " and instr(SI.SalesAcc_ID, '" & SalesAccDic(SalesAcc_Cbx.SelectedIndex) _
                     & "') = 1 group by " & ReportByCol & " order by sum(Subtotal) desc"
            RecordsetObject.Open(strSQL, ConnectionObject, CursorType:=adodb.CursorTypeEnum.adOpenStatic,
                                     LockType:=adodb.LockTypeEnum.adLockOptimistic)

            If RecordsetObject.RecordCount > 0 Then
                RecordsetObject.MoveFirst()
                For l = 0 To RecordsetObject.RecordCount - 1
                    DG_Report.Rows.Add()
                    ' Null or empty group values are labelled "Unassigned"; customer ids are shown
                    ' as the text GetAccount returns for them.
                    If IsDBNull(RecordsetObject.Fields(0).Value) OrElse RecordsetObject.Fields(0).Value = "" Then
                        DG_Report.Item(0, l).Value = "Unassigned"
                    Else
                        If ReportByCol = "CustomerAcc_ID" Then
                            DG_Report.Item(0, l).Value = GetAccount(RecordsetObject.Fields(0).Value)
                        Else
                            DG_Report.Item(0, l).Value = RecordsetObject.Fields(0).Value
                        End If
                    End If
                    If ShowMonths_Chx.Checked = False Then
                        If Not IsDBNull(RecordsetObject.Fields(1).Value) Then
                            DG_Report.Item(1, l).Value = RecordsetObject.Fields(1).Value
                        Else
                            DG_Report.Item(1, l).Value = 0
                        End If
                        DG_Report.Item(1, l).Style.BackColor = Color.CornflowerBlue
                        DG_Report.Item(1, l).Style.ForeColor = Color.White
                    Else
                        ' SumForRow keeps the grouped range sum for the Total column; the month
                        ' cells are filled by separate queries below.
                        If Not IsDBNull(RecordsetObject.Fields(1).Value) Then
                            SumForRow = RecordsetObject.Fields(1).Value
                        End If
                        For n = 1 To LastMonthCol
                            ' Each month column gets its own calendar year by the same rule used
                            ' for FiscalYr1. Its range runs from day 1 of that month to day 0 of
                            ' the next. Example: fiscal start 7, year Y, a column for calendar
                            ' month 3 gives Y + 1, from day 1 of March to day 0 of April (the last
                            ' day of March).
                            If FYMthNameToMthNo.Item(DG_Report.Columns(n).HeaderText) < FYMthsNo(1) Then
                                FiscalYr1 = FiscalYear + 1
                            Else
                                FiscalYr1 = FiscalYear
                            End If
                            FromDate2 = DateSerial(FiscalYr1, FYMthNameToMthNo.Item(DG_Report.Columns(n).HeaderText), 1)
                            ToDate2 = DateSerial(FiscalYr1, (FYMthNameToMthNo.Item(DG_Report.Columns(n).HeaderText) + 1), 0)
                            ' A null group value (the Unassigned row) takes the rows whose column is null.
                            strReportSQL = "select  Sum(Subtotal) from SI where SI.Trans_Date Between " _
                                        & "#" & FromDate2.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "# and #" & ToDate2.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "#" _
                                        & " and instr(SI.SalesAcc_ID, '" & SalesAccDic(SalesAcc_Cbx.SelectedIndex) _
                                        & "') = 1 and " & If(IsDBNull(RecordsetObject.Fields(0).Value), "SI." & ReportByCol & " Is Null", "SI." & ReportByCol & " ='" & ReplaceApost(RecordsetObject.Fields(0).Value) & "'")
                            RecordsetObject2.Open(strReportSQL, ConnectionObject2, CursorType:=adodb.CursorTypeEnum.adOpenStatic,
                                                LockType:=adodb.LockTypeEnum.adLockOptimistic)
                            ' The sum query yields one row; a Null sum writes 0 into the month
                            ' cell.
                            If RecordsetObject2.RecordCount > 0 Then
                                RecordsetObject2.MoveFirst()
                                For intCount = 0 To RecordsetObject2.RecordCount - 1
                                    If Not IsDBNull(RecordsetObject2.Fields(0).Value) Then
                                        DG_Report.Item(n, l).Value = RecordsetObject2.Fields(0).Value
                                    Else
                                        DG_Report.Item(n, l).Value = 0
                                    End If
                                    RecordsetObject2.MoveNext()
                                Next
                            End If
                            RecordsetObject2.Close()
                        Next
                        ' TotalColIndex is the Total column placed after the month columns.
                        If TotalColIndex > 0 Then
                            DG_Report.Item(TotalColIndex, l).Value = SumForRow
                            DG_Report.Item(TotalColIndex, l).Style.BackColor = Color.CornflowerBlue
                            DG_Report.Item(TotalColIndex, l).Style.ForeColor = Color.White
                        End If
                    End If
                    SumForRow = 0
                    RecordsetObject.MoveNext()
                    ' Stops after TopCount rows. Example: TopCount 5 exits when l is 4, leaving
                    ' rows 0 to 4; a TopCount of 0 lists every group.
                    If TopCount <> 0 AndAlso l = TopCount - 1 Then
                        Exit For
                    End If
                Next
            End If
100:
            RecordsetObject.Close()
            ConnectionObject.Close()
            ConnectionObject2.Close()
            ' Appends a Total row and sums each column from 1 to TotalColIndex over every row
            ' above it, covering the month columns and the Total column.
            If DG_Report.RowCount > 0 And DG_Report.Columns.Count > 1 Then
                DG_Report.Rows.Add()
                TotalRowIndex = DG_Report.RowCount - 1
                DG_Report.Item(0, TotalRowIndex).Value = "Total"
                DG_Report.Item(0, TotalRowIndex).Style.BackColor = Color.CornflowerBlue
                DG_Report.Item(0, TotalRowIndex).Style.ForeColor = Color.White
                If TotalColIndex > 0 Then
                    For n = 1 To TotalColIndex
                        ' RowCount - 2 is the last data row, so the Total row just added is not
                        ' summed into itself.
                        For l = 0 To DG_Report.RowCount - 2
                            SumForRow = SumForRow + DG_Report.Item(n, l).Value
                        Next
                        DG_Report.Item(n, TotalRowIndex).Value = SumForRow
                        DG_Report.Item(n, TotalRowIndex).Style.BackColor = Color.CornflowerBlue
                        DG_Report.Item(n, TotalRowIndex).Style.ForeColor = Color.White
                        SumForRow = 0
                    Next
                Else
                    For n = 1 To LastMonthCol
                        For l = 0 To DG_Report.RowCount - 2
                            SumForRow = SumForRow + DG_Report.Item(n, l).Value
                        Next
                        DG_Report.Item(n, TotalRowIndex).Value = SumForRow
                        DG_Report.Item(n, TotalRowIndex).Style.BackColor = Color.CornflowerBlue
                        DG_Report.Item(n, TotalRowIndex).Style.ForeColor = Color.White
                        SumForRow = 0
                    Next
                End If
                ' Each row's share of the grand total, including the Total row, which gets 1
                ' (100%). When the grand total is 0, every share is set to 0 instead of dividing.
                For l = 0 To TotalRowIndex
                    If DG_Report.Item(TotalColIndex, TotalRowIndex).Value <> 0 Then
                        DG_Report.Item(PercColIndex, l).Value = DG_Report.Item(TotalColIndex, l).Value / DG_Report.Item(TotalColIndex, TotalRowIndex).Value
                    Else
                        DG_Report.Item(PercColIndex, l).Value = 0
                    End If
                    DG_Report.Item(PercColIndex, l).Style.BackColor = Color.Yellow
                    DG_Report.Item(PercColIndex, l).Style.ForeColor = Color.Blue
                Next
            End If
        End If
        ' With exactly one month column, the Total column would repeat it, so it is hidden.
        If LastMonthCol = 1 Then
            DG_Report.Columns(TotalColIndex).Visible = False
        End If
        DG_Report.ClearSelection()

        Exit Sub
L0:
        ' State 1 is adStateOpen. Both connections and the second recordset are closed here.
        If ConnectionObject.State = 1 Then
            ConnectionObject.Close()
        End If
        If RecordsetObject2.State = 1 Then
            RecordsetObject2.Close()
        End If
        If ConnectionObject2.State = 1 Then
            ConnectionObject2.Close()
        End If
        ' DBCheckCommunicated sets DBConnected. If the database is unreachable, the form is
        ' disposed; otherwise the user sees a generic message and the grid keeps whatever was
        ' built before the error.
        Call DBCheckCommunicated()
        If Not DBConnected Then
            Me.Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)
        End If
    End Sub

    ''' <summary>
    ''' Opens the account list as a modal dialog, first setting its FromForm to this form's name.
    ''' </summary>
    Private Sub Find_Btm_Click(sender As Object, e As EventArgs) Handles Find_Btm.Click
        On Error Resume Next
        AccountList_Frm.FromForm = Me.Name
        AccountList_Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Account reports are charted as one series of monthly amounts, so they get the list of series
    ''' chart types and the grid-line option. Grouped reports are always pies, with the percentage,
    ''' legend and top-count options enabled.
    ''' </summary>
    Private Sub ReportBy_Cbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ReportBy_Cbx.SelectedIndexChanged
        On Error Resume Next

        If ReportBy_Cbx.Text = "Account" Then
            ShowTop_Lbl.Enabled = False
            ShowTop_Txt.Enabled = False
            ' Clearing the text raises ShowTop_Txt_TextChanged, which resets TopCount to 0.
            ShowTop_Txt.Text = ""
            ChartType_Cbx.Enabled = True
            ShowPerc_Chx.Enabled = False
            ShowLegends_Chx.Enabled = False
            ShowGridLines_Chx.Enabled = True

            ChartType_Cbx.Items.Clear()
            ChartType_Cbx.Items.Add("RangeColumn")
            ChartType_Cbx.Items.Add("Range")
            ChartType_Cbx.Items.Add("Area")
            ChartType_Cbx.Items.Add("Bar")
            ChartType_Cbx.Items.Add("Line")
            ChartType_Cbx.Items.Add("Point")
            ChartType_Cbx.Items.Add("BoxPlot")
            ChartType_Cbx.Items.Add("Spline")
            ChartType_Cbx.Items.Add("SplineArea")

            ChartType_Cbx.Text = Settings.ChartType
        Else
            ShowPerc_Chx.Enabled = True
            ShowLegends_Chx.Enabled = True
            ShowGridLines_Chx.Enabled = False
            ShowTop_Lbl.Enabled = True
            ShowTop_Txt.Enabled = True

            ChartType_Cbx.Items.Clear()
            ChartType_Cbx.Items.Add("Pie")
            ChartType_Cbx.Text = "Pie"
            ChartType_Cbx.Enabled = False
        End If

        ' After the options change, the grid is rebuilt and the chart redrawn when it is on
        ' screen.
        If AutoRefresh = True And FormLoaded = True Then
            Run()
            If Chart_Pnl.Visible = True Then
                RunChart()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the typed count into TopCount on every key press and reruns on Enter. The text
    ''' converts implicitly to an integer, which the KeyPress filter keeps numeric.
    ''' </summary>
    Private Sub ShowTop_Txt_KeyDown(sender As Object, e As KeyEventArgs) Handles ShowTop_Txt.KeyDown
        On Error Resume Next
        If ShowTop_Txt.Text <> "" Then

            TopCount = ShowTop_Txt.Text
            If e.KeyCode = Keys.Enter Then

                If AutoRefresh = True And FormLoaded = True Then
                    Run()
                    If Chart_Pnl.Visible = True Then
                        RunChart()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets through digits plus Backspace, Enter and Escape. A 0 typed with the caret at position 0
    ''' is rejected, so a count cannot start with zero; typing 1 then 0 still gives 10.
    ''' </summary>
    Private Sub ShowTop_Txt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ShowTop_Txt.KeyPress
        On Error Resume Next

        If Not Char.IsDigit(e.KeyChar) Then

            e.Handled = True
            Select Case e.KeyChar
                Case ChrW(Keys.Back)
                Case ChrW(Keys.Enter)
                Case ChrW(Keys.Escape)
                Case Else
                    e.Handled = True
            End Select

        End If
        If e.KeyChar = "0" Then
            If ShowTop_Txt.SelectionStart = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        End If
        If e.KeyChar = ChrW(Keys.Back) Or e.KeyChar = ChrW(Keys.Escape) Then e.Handled = False
        If e.KeyChar = ChrW(Keys.Enter) Then e.Handled = False
    End Sub

    ''' <summary>
    ''' Runs the report regardless of the auto refresh flag, then redraws the chart if the chart
    ''' panel is visible.
    ''' </summary>
    Private Sub Run_Btm_Click(sender As Object, e As EventArgs) Handles Run_Btm.Click
        On Error Resume Next
        If FormLoaded = True Then
            Run()
            If Chart_Pnl.Visible = True Then
                RunChart()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The refresh runs before the range is corrected. If From moved past To, setting ToPeriod_Cbx
    ''' raises that combo's handler, which reruns with the corrected range.
    ''' </summary>
    Private Sub FromPeriod_Cbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FromPeriod_Cbx.SelectedIndexChanged
        On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then
            Run()
            If Chart_Pnl.Visible = True Then
                RunChart()
            End If
        End If
        If ToPeriod_Cbx.SelectedIndex < FromPeriod_Cbx.SelectedIndex Then
            ToPeriod_Cbx.SelectedIndex = FromPeriod_Cbx.SelectedIndex
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the From handler: a To period before From pulls From back to match it.
    ''' </summary>
    Private Sub ToPeriod_Cbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ToPeriod_Cbx.SelectedIndexChanged
        On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then
            Run()
            If Chart_Pnl.Visible = True Then
                RunChart()
            End If
        End If
        If FromPeriod_Cbx.SelectedIndex > ToPeriod_Cbx.SelectedIndex Then
            FromPeriod_Cbx.SelectedIndex = ToPeriod_Cbx.SelectedIndex
        End If
    End Sub

    Private Sub SalesAcc_Cbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles SalesAcc_Cbx.SelectedIndexChanged
        On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then
            Run()
            If Chart_Pnl.Visible = True Then
                RunChart()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Flips only the form's flag and the button's look. Handlers that test Settings.AutoRefresh
    ''' are not affected.
    ''' </summary>
    Private Sub AutoRefresh_Btm_Click(sender As Object, e As EventArgs) Handles AutoRefresh_Btm.Click
        On Error Resume Next
        If AutoRefresh = True Then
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
    ''' Only the grid is rebuilt here; the chart view disables this checkbox.
    ''' </summary>
    Private Sub ShowMonths_Chx_CheckedChanged(sender As Object, e As EventArgs) Handles ShowMonths_Chx.CheckedChanged
        On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then
            Run()
        End If
    End Sub

    ''' <summary>
    ''' The "...Setup..." placeholder clicks through the main form's control button and
    ''' Control_Frm's setup buttons in that order, then reselects index 0. A real year is stored in
    ''' FiscalYear, and the report reruns when the saved auto refresh setting is on.
    ''' </summary>
    Private Sub FiscalYear_Cbx_SelectedIndexChanged1(sender As Object, e As EventArgs) Handles _
FiscalYear_Cbx.SelectedIndexChanged
        On Error Resume Next
        If FiscalYear_Cbx.Text <> "" Then
            If FiscalYear_Cbx.Text = "...Setup..." Then

                Main_Frm.Control_Btm.PerformClick()

                Control_Frm.Focus()
                Control_Frm.Activate()
                Control_Frm.InitialSetup_Btm.PerformClick()
                Control_Frm.FiscalYear_Btm.PerformClick()
                Control_Frm.FYSettings_Btm.PerformClick()

                FiscalYear_Cbx.SelectedIndex = 0
            Else
                FiscalYear = FiscalYear_Cbx.Text
            End If
        End If
        If Settings.AutoRefresh = True And FormLoaded = True Then
            Run()
            If Chart_Pnl.Visible = True Then
                RunChart()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaving the box commits the typed count to TopCount and reruns, so a count takes effect
    ''' without pressing Enter.
    ''' </summary>
    Private Sub ShowTop_Txt_LostFocus(sender As Object, e As EventArgs) Handles ShowTop_Txt.LostFocus
        On Error Resume Next
        If ShowTop_Txt.Text <> "" Then
            TopCount = ShowTop_Txt.Text
            If AutoRefresh = True And FormLoaded = True Then
                Run()
                If Chart_Pnl.Visible = True Then
                    RunChart()
                End If
            End If
        End If
    End Sub

    Private Sub ShowTop_Txt_TextChanged(sender As Object, e As EventArgs) Handles ShowTop_Txt.TextChanged
        On Error Resume Next
        ' An emptied box lifts the top limit and reruns with every group.
        If ShowTop_Txt.Text = "" Then
            TopCount = 0
            If AutoRefresh = True And FormLoaded = True Then
                Run()
                If Chart_Pnl.Visible = True Then
                    RunChart()
                End If
            End If
        ElseIf Not ShowTop_Txt.Focused Then
            ' Text set by code (the Top Customers view) is taken at once.
            TopCount = ShowTop_Txt.Text
            If AutoRefresh = True And FormLoaded = True Then Run()
        End If
    End Sub

    ''' <summary>
    ''' Draws Chart1 from the grid that Run produced. Account reports plot row 0 across month
    ''' columns 1 to LastMonthCol; grouped reports show the first six rows as slices plus an "Other"
    ''' slice for the rest. The chart type, palette and legend handlers are then called directly so
    ''' the current options apply to the new series.
    ''' </summary>
    Public Sub RunChart()
        On Error Resume Next

        Chart_Pnl.Controls.Add(Chart1)
        Chart1.BorderSkin.SkinStyle = BorderSkinStyle.Emboss
        Chart1.BorderColor = Color.FromArgb(26, 59, 105)
        Chart1.BorderlineDashStyle = ChartDashStyle.Solid
        Chart1.BorderWidth = 2
        Chart1.Dock = DockStyle.Bottom
        Chart1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom
        Dim Others As Decimal
        Dim Percentage As String

        ' With an empty grid, the chart is hidden and a message goes to the main form's status
        ' label.
        If DG_Report.RowCount = 0 Or DG_Report.Columns.Count = 0 Then
            Main_Frm.Status_Lbl.Text = "No sufficient data to populate the requested chart based on this input criteria!"
            Main_Frm.InfoTimer.Enabled = True
            Chart1.Visible = False
            Exit Sub
        Else
            Chart1.Visible = True
        End If

        ' Series, titles, areas and legends are cleared so each call starts from an empty chart.
        ' ChartAreas.Add(1) later creates the single area at index 0 that other handlers address.
        Chart1.Series.Clear()
        Chart1.Titles.Clear()
        Chart1.ChartAreas.Clear()
        Chart1.Legends.Clear()
        Chart1.BorderSkin.SkinStyle = BorderSkinStyle.Emboss
        Chart1.BorderColor = Color.FromArgb(26, 59, 105)
        Chart1.BorderlineDashStyle = ChartDashStyle.Solid
        Chart1.BorderWidth = 2
        Chart1.Dock = DockStyle.Bottom
        Chart1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom

        ' Size follows TrackBar1 and is centred in Chart_Pnl: a value of 600 gives a 600x500
        ' chart.
        Chart1.Width = TrackBar1.Value
        Chart1.Height = TrackBar1.Value - 100
        Chart1.Left = (Chart_Pnl.Width / 2) - (Chart1.Width / 2)
        Chart1.Top = (Chart_Pnl.Height / 2) - (Chart1.Height / 2)

        Dim font As New Font("Level0f", 8.25, FontStyle.Italic)
        Dim series As New Series

        If ReportBy_Cbx.Text = "Account" Then
            Chart1.Titles.Add("Sales per month")

            ' Only row 0 is plotted. With months hidden, LastMonthCol is 0, so this loop adds no
            ' points.
            For j = 1 To LastMonthCol
                series.Points.AddXY(DG_Report.Columns(j).HeaderText, DG_Report.Item(j, 0).Value)
            Next

            With series
                .Font = font
                .Color = Color.DodgerBlue
                .LabelForeColor = Color.Black
            End With

            Chart1.Series.Add(series)
            Chart1.ChartAreas.Add(1)

            ' These handlers act only when Chart_Pnl is visible and FormLoaded is True.
            ChartType_Cbx_SelectedIndexChanged(ChartType_Cbx, AcceptButton)
            PaletteStyle_Cbx_SelectedIndexChanged(PaletteStyle_Cbx, AcceptButton)

            With Chart1.ChartAreas.Item(0)
                .AxisY.IntervalAutoMode = DataVisualization.Charting.IntervalAutoMode.VariableCount
                .BackColor = Color.White
                .BorderDashStyle = ChartDashStyle.NotSet
                .AxisX.LabelStyle.Angle = -90
                .Position.Width = 70
                .Position.Height = 70
                .Position.Auto = True
                .AxisX.TitleAlignment = StringAlignment.Center
                .AxisX.IsLabelAutoFit = False
                .AxisX.IsStartedFromZero = False
                .AxisX.Interval = 1
                .AxisX.IsReversed = False
                If ThreeD_Chx.Checked = True Then
                    Chart1.ChartAreas(0).Area3DStyle.Enable3D = True
                End If
                .AlignmentStyle = DataVisualization.Charting.AreaAlignmentStyles.PlotPosition
                If ShowTitle_Chx.Checked = True Then
                    .AxisY.Title = "Amount"
                End If
                If ShowGridLines_Chx.Checked = False Then
                    .AxisX.MajorGrid.Enabled = False
                    .AxisY.MajorGrid.Enabled = False
                End If
            End With
        Else
            ShowPerc_Chx.Enabled = True
            ShowLegends_Chx.Enabled = True
            ShowGridLines_Chx.Enabled = False
            Chart1.Titles.Add("Sales per top " & ReportBy_Cbx.Text)

            Chart1.Series.Add(series)
            Chart1.ChartAreas.Add(1)
            Others = 0

            ' Rows 0 to TotalRowIndex - 1 are the data rows. Example: with nine data rows, rows 0
            ' to 5 get their own slices and rows 6 to 8 are added into Others.
            For j = 0 To TotalRowIndex - 1
                If j < 6 Then
                    If ShowPerc_Chx.Checked = True Then
                        ' The slice label is the row label plus its % value with no decimals, so
                        ' 0.254 shows as 25%. When ShowPerc_Chx is unchecked, Percentage stays
                        ' unset and only the label shows.
                        Percentage = FormatPercent(DG_Report.Item(PercColIndex, j).Value, 0, TriState.False, TriState.False, TriState.False)
                    End If
                    series.Points.AddXY(DG_Report.Item(0, j).Value & vbNewLine & Percentage, DG_Report.Item(TotalColIndex, j).Value)
                    Chart1.Legends.Add(DG_Report.Item(0, j).Value)
                Else

                    Others = Others + DG_Report.Item(TotalColIndex, j).Value
                End If
            Next
            ' "Other" appears only with more than six data rows and a positive combined total. Its
            ' share is Others divided by the Total row's value.
            If TotalRowIndex > 6 And Others > 0 Then
                If ShowPerc_Chx.Checked = True Then
                    Percentage = FormatPercent((Others / DG_Report.Item(TotalColIndex, TotalRowIndex).Value), 0, TriState.False, TriState.False, TriState.False)
                End If
                series.Points.AddXY("Other" & vbNewLine & Percentage, Others)
                Chart1.Legends.Add("Other")
            End If

            With series
                .Font = font
                .Color = Color.DodgerBlue
                .LabelForeColor = Color.Black
            End With

            ChartType_Cbx_SelectedIndexChanged(ChartType_Cbx, AcceptButton)
            PaletteStyle_Cbx_SelectedIndexChanged(PaletteStyle_Cbx, AcceptButton)
            ShowLegends_Chx_CheckedChanged(ShowLegends_Chx, AcceptButton)
            With Chart1.ChartAreas.Item(0)
                .AxisY.IntervalAutoMode = DataVisualization.Charting.IntervalAutoMode.VariableCount
                .BackColor = Color.White
                .BorderDashStyle = ChartDashStyle.NotSet
                .AxisX.LabelStyle.Angle = -90
                .Position.Width = 70
                .Position.Height = 70
                .Position.Auto = True
                .AxisX.TitleAlignment = StringAlignment.Center
                .AxisX.IsLabelAutoFit = False
                .AxisX.IsStartedFromZero = False
                .AxisX.Interval = 1
                .AxisX.IsReversed = False
                If ThreeD_Chx.Checked = True Then
                    Chart1.ChartAreas(0).Area3DStyle.Enable3D = True
                End If
                .AlignmentStyle = DataVisualization.Charting.AreaAlignmentStyles.PlotPosition
                If ShowGridLines_Chx.Checked = False Then
                    .AxisX.MajorGrid.Enabled = False
                    .AxisY.MajorGrid.Enabled = False
                End If
            End With
        End If
    End Sub

    Private Sub Table_Rbn_CheckedChanged(sender As Object, e As EventArgs) Handles Table_Rbn.CheckedChanged
        On Error Resume Next
        If Table_Rbn.Checked = True Then
            Grid_Pnl.Visible = True
            ExportToExcel_Btm.Enabled = True

            Chart_Pnl.Visible = False
            ShowPerc_Chx.Enabled = True
            ShowMonths_Chx.Enabled = True
            ChartOptions_Pnl.Enabled = False
            If AutoRefresh = True And FormLoaded = True Then
                Run()
            End If
        Else
            ShowMonths_Chx.Enabled = False
        End If
    End Sub

    Private Sub Chart_Btn_CheckedChanged(sender As Object, e As EventArgs) Handles Chart_Btn.CheckedChanged
        On Error Resume Next
        If Chart_Btn.Checked = True Then
            Grid_Pnl.Visible = False
            ExportToExcel_Btm.Enabled = False
            Chart_Pnl.Visible = True
            ShowMonths_Chx.Enabled = False
            ChartOptions_Pnl.Enabled = True
            If AutoRefresh = True And FormLoaded = True And Chart_Pnl.Visible = True Then
                Run()
                RunChart()
            End If
        Else
            Chart_Pnl.Visible = False
        End If
    End Sub

    Private Sub ShowPerc_Chx_CheckedChanged(sender As Object, e As EventArgs) Handles ShowPerc_Chx.CheckedChanged
        On Error Resume Next
        If DG_Report.Columns.Count = 0 Then
            Exit Sub
        End If
        If ShowPerc_Chx.Checked = True Then
            If PercColIndex <> 0 Then
                DG_Report.Columns(PercColIndex).Visible = True
                If Settings.AutoRefresh = True And FormLoaded = True Then
                    If Chart_Pnl.Visible = True Then
                        RunChart()
                    End If
                End If
            Else
                If Settings.AutoRefresh = True And FormLoaded = True Then
                    Run()
                    If Chart_Pnl.Visible = True Then
                        RunChart()
                    End If
                End If
            End If
        Else
            If PercColIndex <> 0 Then
                DG_Report.Columns(PercColIndex).Visible = False
                If Settings.AutoRefresh = True And FormLoaded = True Then
                    If Chart_Pnl.Visible = True Then
                        RunChart()
                    End If
                End If
            Else
                If Settings.AutoRefresh = True And FormLoaded = True Then
                    Run()
                    If Chart_Pnl.Visible = True Then
                        RunChart()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Toggles 3D on the chart's first area. Before any RunChart no area exists, and the error is
    ''' skipped.
    ''' </summary>
    Private Sub ThreeD_Chx_CheckedChanged(sender As Object, e As EventArgs) Handles ThreeD_Chx.CheckedChanged
        On Error Resume Next
        If FormLoaded = True Then
            If ThreeD_Chx.Checked = True Then
                Chart1.ChartAreas(0).Area3DStyle.Enable3D = True
            Else
                Chart1.ChartAreas(0).Area3DStyle.Enable3D = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides every series in the legend. Pie slice labels on series 0 switch the opposite
    ''' way: disabled while legends show and enabled while they are hidden.
    ''' </summary>
    Private Sub ShowLegends_Chx_CheckedChanged(sender As Object, e As EventArgs) Handles ShowLegends_Chx.CheckedChanged
        On Error Resume Next
        If FormLoaded = True Then
            For i = 0 To Chart1.Series.Count - 1
                If ShowLegends_Chx.Checked = True Then
                    Chart1.Series(i).IsVisibleInLegend = True
                    Chart1.Series(0)("PieLabelStyle") = "Disabled"
                Else
                    Chart1.Series(i).IsVisibleInLegend = False
                    Chart1.Series(0)("PieLabelStyle") = "Enabled"
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Shows or hides the chart title added by RunChart.
    ''' </summary>
    Private Sub ShowTitle_Chx_CheckedChanged(sender As Object, e As EventArgs) Handles ShowTitle_Chx.CheckedChanged
        On Error Resume Next
        If FormLoaded = True Then
            If ShowTitle_Chx.Checked = True Then
                Chart1.Titles(0).Visible = True
            Else
                Chart1.Titles(0).Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Matches the combo text exactly against chart type names and applies the result to every
    ''' series. Text that matches none leaves the type unchanged. The palette is reapplied
    ''' afterwards.
    ''' </summary>
    Private Sub ChartType_Cbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ChartType_Cbx.SelectedIndexChanged
        On Error Resume Next
        If Chart_Pnl.Visible = True And FormLoaded = True Then
            For i = 0 To Chart1.Series.Count - 1
                If ChartType_Cbx.Text = "RangeColumn" Then
                    Chart1.Series(i).ChartType = SeriesChartType.RangeColumn
                Else
                    If ChartType_Cbx.Text = "Area" Then
                        Chart1.Series(i).ChartType = SeriesChartType.Area
                    Else
                        If ChartType_Cbx.Text = "Bar" Then
                            Chart1.Series(i).ChartType = SeriesChartType.Bar
                        Else
                            If ChartType_Cbx.Text = "BoxPlot" Then
                                Chart1.Series(i).ChartType = SeriesChartType.BoxPlot
                            Else
                                If ChartType_Cbx.Text = "FastLine" Then
                                    Chart1.Series(i).ChartType = SeriesChartType.FastLine
                                Else
                                    If ChartType_Cbx.Text = "FastPoint" Then
                                        Chart1.Series(i).ChartType = SeriesChartType.FastPoint
                                    Else
                                        If ChartType_Cbx.Text = "Line" Then
                                            Chart1.Series(i).ChartType = SeriesChartType.Line
                                        Else
                                            If ChartType_Cbx.Text = "Point" Then
                                                Chart1.Series(i).ChartType = SeriesChartType.Point
                                            Else
                                                If ChartType_Cbx.Text = "Range" Then
                                                    Chart1.Series(i).ChartType = SeriesChartType.Range
                                                Else
                                                    If ChartType_Cbx.Text = "RangeBar" Then
                                                        Chart1.Series(i).ChartType = SeriesChartType.RangeBar
                                                    Else
                                                        If ChartType_Cbx.Text = "Spline" Then
                                                            Chart1.Series(i).ChartType = SeriesChartType.Spline
                                                        Else
                                                            If ChartType_Cbx.Text = "SplineArea" Then
                                                                Chart1.Series(i).ChartType = SeriesChartType.SplineArea
                                                            Else
                                                                If ChartType_Cbx.Text = "Pie" Then
                                                                    Chart1.Series(i).ChartType = SeriesChartType.Pie
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            PaletteStyle_Cbx_SelectedIndexChanged(PaletteStyle_Cbx, AcceptButton)
        End If
    End Sub

    ''' <summary>
    ''' Each palette name sets a ChartColorPalette and a background colour; "Default" uses Pastel on
    ''' Lavender. Matching is by exact text, so the combo item must read "SemiTransport" to select
    ''' the SemiTransparent palette.
    ''' </summary>
    Private Sub PaletteStyle_Cbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles PaletteStyle_Cbx.SelectedIndexChanged
        On Error Resume Next
        If Chart_Pnl.Visible = True And FormLoaded = True Then
            If PaletteStyle_Cbx.Text = "Default" Then
                Chart1.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Pastel
                Chart1.BackColor = Color.Lavender
            Else
                If PaletteStyle_Cbx.Text = "Fire" Then
                    Chart1.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Fire
                    Chart1.BackColor = Color.Pink
                Else
                    If PaletteStyle_Cbx.Text = "Berry" Then
                        Chart1.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Berry
                        Chart1.BackColor = Color.Beige
                    Else
                        If PaletteStyle_Cbx.Text = "Bright" Then
                            Chart1.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Bright
                            Chart1.BackColor = Color.White
                        Else
                            If PaletteStyle_Cbx.Text = "BrightPastel" Then
                                Chart1.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.BrightPastel
                                Chart1.BackColor = Color.Ivory
                            Else
                                If PaletteStyle_Cbx.Text = "Chocolate" Then
                                    Chart1.BackColor = Color.Bisque
                                    Chart1.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Chocolate
                                Else
                                    If PaletteStyle_Cbx.Text = "EarthTones" Then
                                        Chart1.BackColor = Color.AntiqueWhite
                                        Chart1.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.EarthTones
                                    Else
                                        If PaletteStyle_Cbx.Text = "Excel" Then
                                            Chart1.BackColor = Color.PaleGreen
                                            Chart1.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Excel
                                        Else
                                            If PaletteStyle_Cbx.Text = "Grayscale" Then
                                                Chart1.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Grayscale
                                                Chart1.BackColor = Color.WhiteSmoke
                                            Else
                                                If PaletteStyle_Cbx.Text = "Light" Then
                                                    Chart1.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Light
                                                    Chart1.BackColor = Color.Honeydew
                                                Else
                                                    If PaletteStyle_Cbx.Text = "Pastel" Then
                                                        Chart1.BackColor = Color.Ivory
                                                        Chart1.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.Pastel
                                                    Else
                                                        If PaletteStyle_Cbx.Text = "SeaGreen" Then
                                                            Chart1.BackColor = Color.MintCream
                                                            Chart1.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.SeaGreen
                                                        Else
                                                            If PaletteStyle_Cbx.Text = "SemiTransport" Then
                                                                Chart1.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.SemiTransparent
                                                                Chart1.BackColor = Color.Transparent
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resizes and recentres the chart as the slider moves, using the same width and height rule as
    ''' RunChart.
    ''' </summary>
    Private Sub TrackBar1_Scroll(sender As Object, e As EventArgs) Handles TrackBar1.Scroll
        On Error Resume Next
        If Chart_Pnl.Visible = True And FormLoaded = True Then
            Chart1.Width = TrackBar1.Value
            Chart1.Height = TrackBar1.Value - 100
            Chart1.Left = (Chart_Pnl.Width / 2) - (Chart1.Width / 2)
            Chart1.Top = (Chart_Pnl.Height / 2) - (Chart1.Height / 2)
        End If
    End Sub

    ''' <summary>
    ''' Passes the grid to the shared Printing fields, plus the chart when the chart view is active,
    ''' along with the report's account, report-by, year and period texts. It then opens page setup;
    ''' the preview and print handlers below fill the same fields the same way.
    ''' </summary>
    Private Sub PageSetup_Btm_Click(sender As Object, e As EventArgs) Handles PageSetup_Btm.Click
        On Error Resume Next
        Printing.GridToPrint = DG_Report
        If Table_Rbn.Checked = True Then
            Printing.IsChart = False
        Else
            Printing.ChartToPrint = Chart1
            Printing.IsChart = True
            Printing.ChartWidth = Chart1.Width
            Printing.ChartHeight = Chart1.Height
        End If
        Printing.DocType = "Analysis"
        Printing.ReportName = UCase(Me.Text)
        Printing.AccName = SalesAcc_Cbx.Text
        Printing.ReportBy = ReportBy_Cbx.Text
        Printing.ReportFY = FiscalYear_Cbx.Text
        Printing.FromPeriod = FromPeriod_Cbx.Text
        Printing.ToPeriod = ToPeriod_Cbx.Text
        PageSetup_Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Same Printing setup as page setup, then starts a print preview.
    ''' </summary>
    Private Sub PrintPreview_Btm_Click(sender As Object, e As EventArgs) Handles PrintPreview_Btm.Click
        On Error Resume Next
        Printing.GridToPrint = DG_Report
        If Table_Rbn.Checked = True Then
            Printing.IsChart = False
        Else
            Printing.ChartToPrint = Chart1
            Printing.IsChart = True
            Printing.ChartWidth = Chart1.Width
            Printing.ChartHeight = Chart1.Height
        End If
        Printing.DocType = "Analysis"
        Printing.ReportName = UCase(Me.Text)
        Printing.AccName = SalesAcc_Cbx.Text
        Printing.ReportBy = ReportBy_Cbx.Text
        Printing.ReportFY = FiscalYear_Cbx.Text
        Printing.FromPeriod = FromPeriod_Cbx.Text
        Printing.ToPeriod = ToPeriod_Cbx.Text
        Printing.InitiatePrintPreview()
    End Sub

    ''' <summary>
    ''' Same Printing setup as page setup, then opens the print dialog.
    ''' </summary>
    Private Sub Print_Btm_Click(sender As Object, e As EventArgs) Handles Print_Btm.Click
        On Error Resume Next
        Printing.GridToPrint = DG_Report
        If Table_Rbn.Checked = True Then
            Printing.IsChart = False
        Else
            Printing.ChartToPrint = Chart1
            Printing.IsChart = True
            Printing.ChartWidth = Chart1.Width
            Printing.ChartHeight = Chart1.Height
        End If
        Printing.DocType = "Analysis"
        Printing.ReportName = UCase(Me.Text)
        Printing.AccName = SalesAcc_Cbx.Text
        Printing.ReportBy = ReportBy_Cbx.Text
        Printing.ReportFY = FiscalYear_Cbx.Text
        Printing.FromPeriod = FromPeriod_Cbx.Text
        Printing.ToPeriod = ToPeriod_Cbx.Text
        Printing.InitiatePrintDialog()
    End Sub

    ''' <summary>
    ''' Grid lines apply only to Account charts; the pie charts of grouped reports are left as they
    ''' are.
    ''' </summary>
    Private Sub ShowGridLines_Chx_CheckedChanged(sender As Object, e As EventArgs) _
        Handles ShowGridLines_Chx.CheckedChanged
        On Error Resume Next
        If ReportBy_Cbx.Text = "Account" Then
            If ShowGridLines_Chx.Checked = False Then
                Chart1.ChartAreas(0).AxisX.MajorGrid.Enabled = False
                Chart1.ChartAreas(0).AxisY.MajorGrid.Enabled = False
            Else
                Chart1.ChartAreas(0).AxisX.MajorGrid.Enabled = True
                Chart1.ChartAreas(0).AxisY.MajorGrid.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the visible grid columns into a new Excel workbook through Office interop. Any error
    ''' jumps to L0 and shows a generic message.
    ''' </summary>
    Private Sub ExportToExcel_Btm_Click(sender As Object, e As EventArgs) Handles ExportToExcel_Btm.Click
        Dim Col As Integer
        On Error GoTo L0
        Dim wks As Excel.Worksheet
        Dim Row As Integer
        Dim c As Integer
        Dim i As Integer

        ' ExcelApplication and ExcelWorkbook are shared objects; each export adds a new workbook
        ' and writes to its active sheet.
        ExcelApplication.Visible = True
        ExcelWorkbook = ExcelApplication.Workbooks.Add
        wks = ExcelWorkbook.ActiveSheet

        c = 0
        ' Header row 1 lists only visible columns, so Excel columns are numbered without gaps.
        ' Example: with % hidden in a five-column grid, four Excel columns are written.
        For i = 0 To DG_Report.Columns.Count - 1
            If DG_Report.Columns(c).Visible = True Then
                Col = Col + 1
                wks.Cells(1, Col).Value = DG_Report.Columns(c).HeaderText
                wks.Cells(1, Col).font.bold = True
            End If
            c = c + 1
        Next

        wks.Rows(2).select()

        Col = 0
        ' Data starts on Excel row 2. FormattedValue sends each cell as displayed, so currency and
        ' percent formats arrive as text; cells with no value are written as empty strings.
        For Row = 0 To DG_Report.Rows.Count - 1
            c = 0
            Col = 0
            For c = 0 To DG_Report.Columns.Count - 1
                If DG_Report.Columns(c).Visible = True Then
                    Col = Col + 1
                    If DG_Report.Item(c, Row).Value Is Nothing Then
                        wks.Cells(Row + 2, Col).value = ""
                    Else
                        wks.Cells(Row + 2, Col).value = DG_Report.Item(c, Row).FormattedValue.ToString
                    End If
                End If
            Next
        Next
        Col = 0
        For c = 0 To DG_Report.Columns.Count - 1
            If DG_Report.Columns(c).Visible = True Then
                Col = Col + 1
                ' Each written column is sized to its content after all rows are in.
                wks.Columns(Col).AutoFit()
            End If
        Next
        ExcelApplication.Visible = True
        ExcelApplication.UserControl = True
        Exit Sub
L0:
        MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)
    End Sub

    Private Sub Grid_Pnl_SizeChanged(sender As Object, e As EventArgs) Handles Grid_Pnl.SizeChanged
        ' The grid and the chart panel are kept the same size as Grid_Pnl, so switching between
        ' views keeps the layout.
        DG_Report.Size = Grid_Pnl.Size
        Chart_Pnl.Size = Grid_Pnl.Size
    End Sub

    ' When CopyAll is clicked, send the entire table to the clipboard, without headers
    Private Sub CopyAll_Click(sender As Object, e As EventArgs) Handles CopyAll.Click
        CopyToClipboard(DG_Report, False, True)
    End Sub

    ' When CopyAllWithHeaders is clicked, send the entire table with column headers to the clipboard.
    Private Sub CopyAllWithHeaders_Click(sender As Object, e As EventArgs) Handles CopyAllWithHeaders.Click
        CopyToClipboard(DG_Report, True, True)
    End Sub

    ' When CopySelectedOnly is clicked, send only the cells currently selected to the clipboard.
    Private Sub CopySelectedOnly_Click(sender As Object, e As EventArgs) Handles CopySelectedOnly.Click
        CopyToClipboard(DG_Report, False, False)
    End Sub

    ' Attaches the context menu to the grid when it has rows.
    Private Sub DG_Report_MouseDown(sender As Object, e As MouseEventArgs) Handles DG_Report.MouseDown
        Try
            ' The menu is attached only when the grid has more than one row.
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
                If e.Button = MouseButtons.Right Then
                    ' Removing the handler before adding it again keeps the number of
                    ' subscriptions from growing with each right-click.
                    RemoveHandler ContextMenuStrip1.Click, AddressOf Me.ContextMenuStrip1_Click
                    AddHandler ContextMenuStrip1.Click, AddressOf Me.ContextMenuStrip1_Click
                End If

            Else
                DG_Report.ContextMenuStrip = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ContextMenuStrip1_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip1.Click

    End Sub

End Class
