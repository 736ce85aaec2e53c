''' <summary>
''' Shows period totals from the Balances table for one fiscal year and month, grouped by the
''' leading digits of Acc_ID, and lets the user drill into the child accounts of one group. Load
''' fills the year and month combo boxes from shared fiscal-year settings, sets FormLoaded, then
''' calls Run. Later changes to either combo box call Run again. Run sums the chosen period column
''' for each Acc_ID prefix into the amount labels and derives GM and NP from three of those sums.
''' Hovering a label pair previews a group in DG_Report; clicking it pins that group through
''' ItemSelected and ItemAccCode.
''' </summary>
Public Class FinancialSummary_Frm

    ''' <summary>
    ''' Fiscal year text that is quoted into every Balances query; it is set from the year combo box
    ''' or from CurrentFY.
    ''' </summary>
    Public FiscalYear As String
    Public AutoRefresh As Boolean
    ''' <summary>
    ''' Stays False until PopulateFiscalYear has finished inside Load, so the SelectedIndexChanged
    ''' events raised while the combo boxes are filled do not run queries early; Load then calls Run
    ''' itself.
    ''' </summary>
    Public FormLoaded As Boolean = False

    ''' <summary>
    ''' True while a group is pinned by a click. While it is True, the hover handlers do nothing, so
    ''' the highlighted pair and the grid stay as they are.
    ''' </summary>
    Public ItemSelected As Boolean
    ''' <summary>
    ''' Account code of the group shown in DG_Report. Run_LineDetails uses it as the COA parent
    ''' value, and the click handlers compare against it to tell a second click on the same group
    ''' (unpin) from a click on another group (switch).
    ''' </summary>
    Public ItemAccCode As String
    ''' <summary>
    ''' Decimals, ShowAsCurr and CurrFormat are refreshed from Settings at the start of every Run,
    ''' so a settings change shows up on the next refresh.
    ''' </summary>
    Public Decimals As Integer
    Public ShowAsCurr As Boolean
    Public CurrFormat As String

    ''' <summary>
    ''' Docks the form and sets the host window's caption. The combo boxes are filled while
    ''' FormLoaded is still False, so their change events skip Run; Run is then called directly with
    ''' the chosen year and month.
    ''' </summary>
    Private Sub QuickSummary_Frm_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Errors are skipped statement by statement, so a failing step does not stop the rest of
        ' the load.
        On Error Resume Next

        Me.Dock = DockStyle.Fill
        Control_Pnl.Width = Me.Width
        Main_Frm.FormTxt.Text = Me.Text
        ' Enables the host's close-all menu item now that this form is open.
        Main_Frm.CloseAllToolStripMenuItem.Enabled = True

        Call PopulateFiscalYear()
        FormLoaded = True
        Call Run()
    End Sub

    ''' <summary>
    ''' Rebuilds both combo boxes from shared fiscal-year state. When FYSet is False, only the
    ''' "...Setup..." entry is offered and the month list stays empty, so no month can be chosen.
    ''' </summary>
    Sub PopulateFiscalYear()
        On Error Resume Next

        ' Clearing first keeps repeated calls from duplicating entries.
        FiscalYear_Cbx.Items.Clear()
        Month_Cbx.Items.Clear()

        If FYSet = True Then

            Dim Itm As Integer

            For Itm = 1 To 12
                ' Months are listed in fiscal order, FYMthsName(1) to FYMthsName(12). Run reads the
                ' period column of the chosen index plus one, so the list must stay in that order.
                Month_Cbx.Items.Add(FYMthsName(Itm).ToString)
            Next
            ' Assigning Text selects a month item only when CurrentMth equals one of the listed
            ' names; otherwise no item is selected and SelectedIndex stays -1.
            Month_Cbx.Text = CurrentMth

            Dim ItmCount As Integer
            ' Every year in FYs is added. Text is reassigned to CurrentFY on each pass, so after
            ' the loop the box shows CurrentFY whenever CurrentFY is non-empty.
            For ItmCount = 0 To FYs.Count - 1
                FiscalYear_Cbx.Items.Add(FYs(ItmCount))
                If CurrentFY <> "" Then
                    FiscalYear_Cbx.Text = CurrentFY
                    FiscalYear = FiscalYear_Cbx.Text
                End If
            Next
            ' With no current year, the last entry of FYs is chosen; with three years in FYs this
            ' is index 2. FiscalYear is then set by FiscalYear_Cbx_SelectedIndexChanged, which
            ' stores the year even before FormLoaded is True and only skips Run.
            If FiscalYear_Cbx.Text = "" Then
                FiscalYear_Cbx.SelectedIndex = FYs.Count - 1
            End If
        Else
            ' This entry is a command rather than a year; selecting it opens the setup screens in
            ' FiscalYear_Cbx_SelectedIndexChanged.
            FiscalYear_Cbx.Items.Add("...Setup...")
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the summary labels for FiscalYear and the selected month. Each block sends one
    ''' aggregate query over Balances, keeps the sum (0 when the sum is Null) and writes it with
    ''' FormatCurrency or FormatNumber. All queries share one connection, which is opened once and
    ''' closed at the end or in ErrorHandler.
    ''' </summary>
    Sub Run()
        ' Any error jumps to ErrorHandler and skips the remaining blocks; labels already written
        ' keep their new values and the rest keep their old ones.
        On Error GoTo ErrorHandler

        Dim cnAdoConnection As New ADODB.Connection
        Dim AdoConnection As New ADODB.Connection
        Dim SQLStr As String
        ' This one recordset object is reopened for each query, so every block must Close it
        ' before the next Open, because ADO rejects Open on an open recordset.
        Dim RstADOrecordset As New ADODB.Recordset
        Dim rstADOCheck As New ADODB.Recordset

        ' Settings are read on every run. CurrFormat becomes a .NET standard format string:
        ' Decimals 2 with ShowAsCurr True gives "c2" (currency with two decimals), otherwise "n2"
        ' (grouped number with two decimals).
        Call Settings.GetSettings()
        Decimals = Settings.Decimals
        ShowAsCurr = Settings.ShowAsCurr
        If ShowAsCurr = True Then
            CurrFormat = "c" & Decimals
        Else
            CurrFormat = "n" & Decimals
        End If
        ' Only Balance's cell style uses CurrFormat; the labels below are formatted with
        ' FormatCurrency or FormatNumber and Decimals instead.
        Balance.DefaultCellStyle.Format = CurrFormat

        Dim SQL As String
        Dim ThisAmt As Decimal = 0
        ' SQLStr holds the table name and is reused both in FROM and to qualify every column.
        SQLStr = "Balances"

        Dim CurrentP As String
        ' The selected month is mapped to its period column. Month_Cbx index 0 is FYMthsName(1),
        ' the first fiscal month, so 1 is added. With no month selected, SelectedIndex is -1 and
        ' Period0, which Balances does not have, is used.
        CurrentP = SQLStr & ".Period" & (Month_Cbx.SelectedIndex + 1).ToString

        ' Opens the Access database file named by FolderPath joined directly to DBFileName through
        ' the Jet 4.0 OLE DB provider, so FolderPath needs its own trailing separator.
        cnAdoConnection.ConnectionString =
         "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & FolderPath & DBFileName & ";" &
         "Jet OLEDB:Database Password=<DB_PASSWORD>"
        cnAdoConnection.Open()

        ' instr(Acc_ID, '1') = 1 keeps only rows whose Acc_ID starts with 1: '1010' and '1' match,
        ' while '2100' and '0100' do not. Quotes in FiscalYear are doubled so the value stays one
        ' SQL string literal. A SUM query returns one row even with no matches, and its value is
        ' then Null.
        SQL = "select Sum(" & CurrentP & ") from " & SQLStr & " where " & SQLStr & ".FiscalYear = '" & Replace(FiscalYear, "'", "''") & "' and instr(" & SQLStr & ".Acc_ID, '1') = 1"

        RstADOrecordset.Open(SQL, cnAdoConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        ' The static cursor gives an exact RecordCount, and the aggregate always yields one row
        ' once the query has run.
        If RstADOrecordset.RecordCount > 0 Then
            ' A Null sum, as when no row of the year matches the prefix, becomes 0.
            If IsDBNull(RstADOrecordset.Fields(0).Value) = False Then
                ThisAmt = CDec(RstADOrecordset.Fields(0).Value)
            Else
                ThisAmt = 0
            End If
            If ShowAsCurr = True Then
                AssetsAmt_Lbl.Text = FormatCurrency(ThisAmt, Decimals)
            Else
                AssetsAmt_Lbl.Text = FormatNumber(ThisAmt, Decimals)
            End If
        End If
        ' Required before the same recordset object is opened again for prefix '2'.
        RstADOrecordset.Close()

        ' ThisAmt is reset so that a block whose RecordCount check fails shows 0 rather than the
        ' previous group's sum.
        ThisAmt = 0
        ' Same query with prefix '2'. Unlike the first block, the label is written even when no
        ' record comes back, and it then shows 0.
        SQL = "select Sum(" & CurrentP & ") from " & SQLStr & " where " & SQLStr & ".FiscalYear = '" & Replace(FiscalYear, "'", "''") & "' and instr(" & SQLStr & ".Acc_ID, '2') = 1"

        RstADOrecordset.Open(SQL, cnAdoConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        If RstADOrecordset.RecordCount > 0 Then
            If IsDBNull(RstADOrecordset.Fields(0).Value) = False Then
                ThisAmt = CDec(RstADOrecordset.Fields(0).Value)
            Else
                ThisAmt = 0
            End If
        End If
        If ShowAsCurr = True Then
            LiabilitiesAmt_Lbl.Text = FormatCurrency(ThisAmt, Decimals)
        Else
            LiabilitiesAmt_Lbl.Text = FormatNumber(ThisAmt, Decimals)
        End If
        RstADOrecordset.Close()

        ThisAmt = 0
        ' Prefix '3'. The next two queries use the longer prefixes '300' and '301', so their rows
        ' are also part of this sum; Acc_ID '3010', for example, is counted here and again in
        ' REAmt_Lbl.
        SQL = "select Sum(" & CurrentP & ") from " & SQLStr & " where " & SQLStr & ".FiscalYear = '" & Replace(FiscalYear, "'", "''") & "' and instr(" & SQLStr & ".Acc_ID, '3') = 1"

        RstADOrecordset.Open(SQL, cnAdoConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        If RstADOrecordset.RecordCount > 0 Then
            If IsDBNull(RstADOrecordset.Fields(0).Value) = False Then
                ThisAmt = CDec(RstADOrecordset.Fields(0).Value)
            Else
                ThisAmt = 0
            End If
        End If
        If ShowAsCurr = True Then
            EquityAmt_Lbl.Text = FormatCurrency(ThisAmt, Decimals)
        Else
            EquityAmt_Lbl.Text = FormatNumber(ThisAmt, Decimals)
        End If
        RstADOrecordset.Close()

        ThisAmt = 0
        ' Prefix '300' covers Acc_IDs such as '300' and '3005' but not '3010'.
        SQL = "select Sum(" & CurrentP & ") from " & SQLStr & " where " & SQLStr & ".FiscalYear = '" & Replace(FiscalYear, "'", "''") & "' and instr(" & SQLStr & ".Acc_ID, '300') = 1"

        RstADOrecordset.Open(SQL, cnAdoConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        If RstADOrecordset.RecordCount > 0 Then
            If IsDBNull(RstADOrecordset.Fields(0).Value) = False Then
                ThisAmt = CDec(RstADOrecordset.Fields(0).Value)
            Else
                ThisAmt = 0
            End If
        End If
        If ShowAsCurr = True Then
            CapitalAmt_Lbl.Text = FormatCurrency(ThisAmt, Decimals)
        Else
            CapitalAmt_Lbl.Text = FormatNumber(ThisAmt, Decimals)
        End If
        RstADOrecordset.Close()

        ThisAmt = 0
        ' Prefix '301' for REAmt_Lbl: '3010' matches and '3001' does not.
        SQL = "select Sum(" & CurrentP & ") from " & SQLStr & " where " & SQLStr & ".FiscalYear = '" & Replace(FiscalYear, "'", "''") & "' and instr(" & SQLStr & ".Acc_ID, '301') = 1"

        RstADOrecordset.Open(SQL, cnAdoConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        If RstADOrecordset.RecordCount > 0 Then
            If IsDBNull(RstADOrecordset.Fields(0).Value) = False Then
                ThisAmt = CDec(RstADOrecordset.Fields(0).Value)
            Else
                ThisAmt = 0
            End If
        End If
        If ShowAsCurr = True Then
            REAmt_Lbl.Text = FormatCurrency(ThisAmt, Decimals)
        Else
            REAmt_Lbl.Text = FormatNumber(ThisAmt, Decimals)
        End If
        RstADOrecordset.Close()

        ThisAmt = 0
        ' Prefix '5' is kept in Sales past this block, because GM is derived from it.
        SQL = "select Sum(" & CurrentP & ") from " & SQLStr & " where " & SQLStr & ".FiscalYear = '" & Replace(FiscalYear, "'", "''") & "' and instr(" & SQLStr & ".Acc_ID, '5') = 1"

        RstADOrecordset.Open(SQL, cnAdoConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        If RstADOrecordset.RecordCount > 0 Then
            If IsDBNull(RstADOrecordset.Fields(0).Value) = False Then
                ThisAmt = CDec(RstADOrecordset.Fields(0).Value)
            Else
                ThisAmt = 0
            End If
        End If
        Dim Sales As Decimal = ThisAmt
        If ShowAsCurr = True Then
            SalesAmt_Lbl.Text = FormatCurrency(ThisAmt, Decimals)
        Else
            SalesAmt_Lbl.Text = FormatNumber(ThisAmt, Decimals)
        End If
        RstADOrecordset.Close()

        ThisAmt = 0
        ' Prefix '4' is kept in CoS for the GM step. The digit order does not follow the label
        ' order here: Sales uses '5' and CoS uses '4'.
        SQL = "select Sum(" & CurrentP & ") from " & SQLStr & " where " & SQLStr & ".FiscalYear = '" & Replace(FiscalYear, "'", "''") & "' and instr(" & SQLStr & ".Acc_ID, '4') = 1"

        RstADOrecordset.Open(SQL, cnAdoConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        If RstADOrecordset.RecordCount > 0 Then
            If IsDBNull(RstADOrecordset.Fields(0).Value) = False Then
                ThisAmt = CDec(RstADOrecordset.Fields(0).Value)
            Else
                ThisAmt = 0
            End If
        End If
        Dim CoS As Decimal = ThisAmt
        If ShowAsCurr = True Then
            COSAmt_Lbl.Text = FormatCurrency(ThisAmt, Decimals)
        Else
            COSAmt_Lbl.Text = FormatNumber(ThisAmt, Decimals)
        End If
        RstADOrecordset.Close()

        ThisAmt = 0
        ' Prefix '6' is kept in Exps for the NP step.
        SQL = "select Sum(" & CurrentP & ") from " & SQLStr & " where " & SQLStr & ".FiscalYear = '" & Replace(FiscalYear, "'", "''") & "' and instr(" & SQLStr & ".Acc_ID, '6') = 1"

        RstADOrecordset.Open(SQL, cnAdoConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        If RstADOrecordset.RecordCount > 0 Then
            If IsDBNull(RstADOrecordset.Fields(0).Value) = False Then
                ThisAmt = CDec(RstADOrecordset.Fields(0).Value)
            Else
                ThisAmt = 0
            End If
        End If
        Dim Exps As Decimal = ThisAmt
        If ShowAsCurr = True Then
            ExpensesAmt_Lbl.Text = FormatCurrency(ThisAmt, Decimals)
        Else
            ExpensesAmt_Lbl.Text = FormatNumber(ThisAmt, Decimals)
        End If
        RstADOrecordset.Close()

        ' GM and NP use the sums as stored, with no sign changes. For example, Sales 10000, CoS
        ' 6000 and Exps 2500 give GM 4000 and NP 1500, while Sales -10000 with CoS 6000 gives GM
        ' -16000.
        Dim GM As Decimal = Sales - CoS
        If ShowAsCurr = True Then
            GMAmt_Lbl.Text = FormatCurrency(GM, Decimals)
        Else
            GMAmt_Lbl.Text = FormatNumber(GM, Decimals)
        End If

        Dim NP As Decimal = GM - Exps
        If ShowAsCurr = True Then
            NetProfitAmt_Lbl.Text = FormatCurrency(NP, Decimals)
        Else
            NetProfitAmt_Lbl.Text = FormatNumber(NP, Decimals)
        End If

        ' Closed here on the normal path; ErrorHandler closes it on failure.
        cnAdoConnection.Close()
        Exit Sub

' Closes whatever is still open, then calls DBCheckCommunicated. If DBConnected is then False, the
' form disposes itself without a message; otherwise a generic message box appears and the labels
' keep whatever values were already written.
ErrorHandler:
        If RstADOrecordset.State <> ADODB.ObjectStateEnum.adStateClosed Then RstADOrecordset.Close()
        If cnAdoConnection.State <> ADODB.ObjectStateEnum.adStateClosed Then cnAdoConnection.Close()
        Call DBCheckCommunicated()
        If DBConnected = False Then
            ' Exit Sub right after disposing keeps the message box below from being shown for a
            ' form that is gone.
            MyBase.Dispose()
            GC.Collect()
            Exit Sub
        End If
        MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)

        Exit Sub
    End Sub


    ''' <summary>
    ''' Runs on every selection change, including those caused by PopulateFiscalYear during load.
    ''' FiscalYear is updated each time, but Run is called only once FormLoaded is True.
    ''' </summary>
    Private Sub FiscalYear_Cbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles FiscalYear_Cbx.SelectedIndexChanged
        On Error Resume Next

        If FiscalYear_Cbx.Text <> "" Then
            ' Selecting the setup entry presses a chain of buttons on Main_Frm and Control_Frm
            ' through PerformClick, in the order written, and then reselects the first entry.
            ' FiscalYear is left unchanged in this case.
            If FiscalYear_Cbx.Text = "...Setup..." Then
                Main_Frm.Control_Btm.PerformClick()
                Control_Frm.Focus()
                Control_Frm.Activate()
                Control_Frm.InitialSetup_Btm.PerformClick()
                Control_Frm.FiscalYear_Btm.PerformClick()
                Control_Frm.FYSettings_Btm.PerformClick()
                FiscalYear_Cbx.SelectedIndex = 0
            Else
                ' Stored before Run below, so the queries use the newly chosen year.
                FiscalYear = FiscalYear_Cbx.Text
            End If
        End If
        ' Run refreshes only the labels; DG_Report is not rebuilt here.
        If FormLoaded = True Then
            Call Run()
        End If
    End Sub

    ''' <summary>
    ''' Fills DG_Report with the child accounts of ItemAccCode and their totals for the chosen year
    ''' and month. COA rows whose parent equals ItemAccCode are read in level1 order. For each one,
    ''' a grid row gets the account in column 0 and, in column 1, the Balances sum of every Acc_ID
    ''' that starts with that child's Acc_ID.
    ''' </summary>
    Sub Run_LineDetails()
        On Error GoTo ErrorHandler

        Dim cnAdoConnection As New ADODB.Connection
        Dim AdoConnection As New ADODB.Connection
        Dim SQLStr As String
        Dim RstADOrecordset As New ADODB.Recordset
        Dim rstADOCheck As New ADODB.Recordset

        SQLStr = "Balances"
        Dim SQL As String
        Dim SQL2 As String

        Dim CurrentP As String
        ' Same period mapping as in Run; the month is read fresh on every call.
        CurrentP = SQLStr & ".Period" & (Month_Cbx.SelectedIndex + 1).ToString

        ' Clearing first makes the row index equal ItmNo in the loop, which the Item(column, row)
        ' writes below rely on.
        DG_Report.Rows.Clear()

        cnAdoConnection.ConnectionString =
        "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & FolderPath & DBFileName & ";" &
        "Jet OLEDB:Database Password=<DB_PASSWORD>"
        ' A second connection to the same file carries the per-child sums while cnAdoConnection
        ' still holds the open COA recordset being walked.
        AdoConnection.ConnectionString =
        "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & FolderPath & DBFileName & ";" &
        "Jet OLEDB:Database Password=<DB_PASSWORD>"

        cnAdoConnection.Open()
        ' Quotes in ItemAccCode are doubled. With ItemAccCode "1", every COA row whose parent is
        ' '1' is listed.
        SQL = "select account, Acc_ID from COA where parent = '" & Replace(ItemAccCode, "'", "''") & "' order by level1"
        RstADOrecordset.Open(SQL, cnAdoConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        If RstADOrecordset.RecordCount > 0 Then
            RstADOrecordset.MoveFirst()
            ' The loop runs RecordCount times and moves forward one record per pass, so row ItmNo
            ' shows the ItmNo-th child in level1 order.
            Dim sItms As Integer = RstADOrecordset.RecordCount - 1
            For ItmNo As Integer = 0 To sItms
                DG_Report.Rows.Add()
                DG_Report.Item(0, ItmNo).Value = RstADOrecordset.Fields(0).Value
                ' AdoConnection is opened and closed on each pass, so with 8 children the file is
                ' opened 8 times. It must be closed before the next pass, since ADO rejects Open
                ' on an open connection.
                AdoConnection.Open()
                ' Prefix match on the child's own code: a child '11' sums Acc_IDs '11', '1100',
                ' '1150' and so on. The raw Sum value goes into the cell without rounding.
                SQL2 = "select Sum(" & CurrentP & ") from " & SQLStr & " where " & SQLStr & ".FiscalYear = '" & Replace(FiscalYear, "'", "''") & "' and instr(" & SQLStr & ".Acc_ID, '" & Replace(RstADOrecordset.Fields(1).Value & "", "'", "''") & "') = 1"
                rstADOCheck.Open(SQL2, AdoConnection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                If rstADOCheck.RecordCount > 0 Then
                    If IsDBNull(rstADOCheck.Fields(0).Value) = False Then
                        DG_Report.Item(1, ItmNo).Value = rstADOCheck.Fields(0).Value
                    Else
                        ' A Null sum shows 0. If no record comes back, the cell is left empty.
                        DG_Report.Item(1, ItmNo).Value = 0
                    End If
                End If
                rstADOCheck.Close()
                AdoConnection.Close()
                RstADOrecordset.MoveNext()
            Next
        End If
        RstADOrecordset.Close()
        cnAdoConnection.Close()

        ' Clears the grid's selection so no cell appears selected after the refill.
        DG_Report.ClearSelection()

        Exit Sub

' Same recovery as in Run, also closing the per-child recordset and the second connection; rows
' filled before the failure stay in the grid.
ErrorHandler:
        If rstADOCheck.State <> ADODB.ObjectStateEnum.adStateClosed Then rstADOCheck.Close()
        If RstADOrecordset.State <> ADODB.ObjectStateEnum.adStateClosed Then RstADOrecordset.Close()
        If AdoConnection.State <> ADODB.ObjectStateEnum.adStateClosed Then AdoConnection.Close()
        If cnAdoConnection.State <> ADODB.ObjectStateEnum.adStateClosed Then cnAdoConnection.Close()
        Call DBCheckCommunicated()
        If DBConnected = False Then
            MyBase.Dispose()
            GC.Collect()
            Exit Sub
        End If
        MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)

        Exit Sub
    End Sub

    ''' <summary>
    ''' Any month change after load recomputes all labels for the new period column. DG_Report keeps
    ''' its rows until the next hover or click calls Run_LineDetails.
    ''' </summary>
    Private Sub Month_Cbx_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Month_Cbx.SelectedIndexChanged
        On Error Resume Next

        If FormLoaded = True Then
            Call Run()
        End If
    End Sub

    ''' <summary>
    ''' Runs on every activation, so the host window shows this form's caption and its enabled
    ''' navigation each time the user returns to the form.
    ''' </summary>
    Private Sub FinancialSummary_Frm_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        On Error Resume Next

        Main_Frm.FormTxt.Text = Me.Text
        Main_Frm.Back_Btm.Enabled = True
        Main_Frm.Home_Btm.Enabled = True
        Main_Frm.Home_Tsm.Enabled = True
        Main_Frm.Back_Tsm.Enabled = True
        Main_Frm.DirectedHelp_Btm.Visible = True
        Main_Frm.Status_Lbl.Text = "Ready"
    End Sub

    ''' <summary>
    ''' Returns all six label pairs to the unhighlighted colours, unpins the group and hides
    ''' DG_Report. It leaves GMAmt_Lbl and NetProfitAmt_Lbl alone, since no handler highlights them,
    ''' and it keeps the grid rows, which Run_LineDetails replaces on its next call.
    ''' </summary>
    Sub ClearForm()
        On Error Resume Next
        Assets_Lbl.BackColor = Color.PowderBlue
        Assets_Lbl.ForeColor = Color.Black
        AssetsAmt_Lbl.BackColor = Color.PowderBlue
        AssetsAmt_Lbl.ForeColor = Color.Black

        Liabilities_Lbl.BackColor = Color.PowderBlue
        Liabilities_Lbl.ForeColor = Color.Black
        LiabilitiesAmt_Lbl.BackColor = Color.PowderBlue
        LiabilitiesAmt_Lbl.ForeColor = Color.Black

        Equity_Lbl.BackColor = Color.PowderBlue
        Equity_Lbl.ForeColor = Color.Black
        EquityAmt_Lbl.BackColor = Color.PowderBlue
        EquityAmt_Lbl.ForeColor = Color.Black

        Sales_Lbl.BackColor = Color.PowderBlue
        Sales_Lbl.ForeColor = Color.Black
        SalesAmt_Lbl.BackColor = Color.PowderBlue
        SalesAmt_Lbl.ForeColor = Color.Black

        COS_Lbl.BackColor = Color.PowderBlue
        COS_Lbl.ForeColor = Color.Black
        COSAmt_Lbl.BackColor = Color.PowderBlue
        COSAmt_Lbl.ForeColor = Color.Black

        Expenses_Lbl.BackColor = Color.PowderBlue
        Expenses_Lbl.ForeColor = Color.Black
        ExpensesAmt_Lbl.BackColor = Color.PowderBlue
        ExpensesAmt_Lbl.ForeColor = Color.Black

        ' Resetting ItemSelected here is what lets a click on the form unpin any group.
        ItemSelected = False
        DG_Report.Visible = False

    End Sub

    ''' <summary>
    ''' Hover previews a group only when nothing is pinned: the form is reset, the pair is
    ''' highlighted and the grid is rebuilt for code "1". Each MouseHover event reads the database
    ''' again.
    ''' </summary>
    Private Sub Assets_Lbl_MouseHover(sender As Object, e As EventArgs) Handles Assets_Lbl.MouseHover
        On Error Resume Next

        If ItemSelected = False Then

            ' ClearForm comes first because it hides DG_Report and unhighlights the previous pair;
            ' the lines below then show the grid again.
            ClearForm()

            Assets_Lbl.BackColor = Color.Orange
            Assets_Lbl.ForeColor = Color.White
            AssetsAmt_Lbl.BackColor = Color.Orange
            AssetsAmt_Lbl.ForeColor = Color.White
            DG_Report.Visible = True
            ' Set before Run_LineDetails, which reads it as the COA parent value.
            ItemAccCode = "1"
            Run_LineDetails()
        End If

    End Sub

    ''' <summary>
    ''' The amount label mirrors its caption label, so the pointer can rest on either half of the
    ''' pair.
    ''' </summary>
    Private Sub AssetsAmt_Lbl_MouseHover(sender As Object, e As EventArgs) Handles AssetsAmt_Lbl.MouseHover
        On Error Resume Next

        If ItemSelected = False Then

            ClearForm()

            Assets_Lbl.BackColor = Color.Orange
            Assets_Lbl.ForeColor = Color.White
            AssetsAmt_Lbl.BackColor = Color.Orange
            AssetsAmt_Lbl.ForeColor = Color.White
            DG_Report.Visible = True
            ItemAccCode = "1"
            Run_LineDetails()
        End If

    End Sub


    ''' <summary>
    ''' Handles three cases. With nothing pinned, Assets is pinned. A second click while "1" is
    ''' pinned unpins it and hides the grid. A click while another group is pinned clears that group
    ''' and pins Assets. The grid is queried again only when pinning.
    ''' </summary>
    Private Sub Assets_Lbl_MouseClick(sender As Object, e As MouseEventArgs) Handles Assets_Lbl.MouseClick
        On Error Resume Next

        If ItemSelected = False Then
            ItemSelected = True
            Assets_Lbl.BackColor = Color.Orange
            Assets_Lbl.ForeColor = Color.White
            AssetsAmt_Lbl.BackColor = Color.Orange
            AssetsAmt_Lbl.ForeColor = Color.White
            DG_Report.Visible = True
            ItemAccCode = "1"
            Run_LineDetails()
        Else
            ' The pinned group is known only through ItemAccCode, so this test tells a second
            ' click on Assets from a click while another group is pinned.
            If ItemAccCode = "1" Then
                ItemSelected = False
                Assets_Lbl.BackColor = Color.PowderBlue
                Assets_Lbl.ForeColor = Color.Black
                AssetsAmt_Lbl.BackColor = Color.PowderBlue
                AssetsAmt_Lbl.ForeColor = Color.Black
                ' After unpinning, the next hover on any pair previews again.
                DG_Report.Visible = False

            Else
                ' ClearForm resets ItemSelected to False, so it is set back to True just after.
                ClearForm()
                ItemSelected = True
                Assets_Lbl.BackColor = Color.Orange
                Assets_Lbl.ForeColor = Color.White
                AssetsAmt_Lbl.BackColor = Color.Orange
                AssetsAmt_Lbl.ForeColor = Color.White
                DG_Report.Visible = True
                ItemAccCode = "1"
                Run_LineDetails()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles Click with plain EventArgs rather than MouseClick, but follows the same three cases
    ''' as Assets_Lbl_MouseClick for code "1".
    ''' </summary>
    Private Sub AssetsAmt_Lbl_MouseClick(sender As Object, e As EventArgs) Handles AssetsAmt_Lbl.Click
        On Error Resume Next

        If ItemSelected = False Then
            ItemSelected = True
            Assets_Lbl.BackColor = Color.Orange
            Assets_Lbl.ForeColor = Color.White
            AssetsAmt_Lbl.BackColor = Color.Orange
            AssetsAmt_Lbl.ForeColor = Color.White
            DG_Report.Visible = True
            ItemAccCode = "1"
            Run_LineDetails()
        Else
            If ItemAccCode = "1" Then
                ItemSelected = False
                Assets_Lbl.BackColor = Color.PowderBlue
                Assets_Lbl.ForeColor = Color.Black
                AssetsAmt_Lbl.BackColor = Color.PowderBlue
                AssetsAmt_Lbl.ForeColor = Color.Black
                DG_Report.Visible = False

            Else
                ClearForm()
                ItemSelected = True
                Assets_Lbl.BackColor = Color.Orange
                Assets_Lbl.ForeColor = Color.White
                AssetsAmt_Lbl.BackColor = Color.Orange
                AssetsAmt_Lbl.ForeColor = Color.White
                DG_Report.Visible = True
                ItemAccCode = "1"
                Run_LineDetails()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Previews the group whose COA parent is "2", the same code Run uses as the prefix for
    ''' LiabilitiesAmt_Lbl.
    ''' </summary>
    Private Sub Liabilities_Lbl_MouseHover(sender As Object, e As EventArgs) Handles Liabilities_Lbl.MouseHover
        On Error Resume Next

        If ItemSelected = False Then

            ClearForm()
            Liabilities_Lbl.BackColor = Color.Orange
            Liabilities_Lbl.ForeColor = Color.White
            LiabilitiesAmt_Lbl.BackColor = Color.Orange
            LiabilitiesAmt_Lbl.ForeColor = Color.White
            DG_Report.Visible = True
            ItemAccCode = "2"
            Run_LineDetails()
        End If
    End Sub

    ''' <summary>
    ''' Same preview from the amount half of the pair.
    ''' </summary>
    Private Sub LiabilitiesAmt_Lbl_MouseHover(sender As Object, e As EventArgs) Handles LiabilitiesAmt_Lbl.MouseHover
        On Error Resume Next

        If ItemSelected = False Then

            ClearForm()
            Liabilities_Lbl.BackColor = Color.Orange
            Liabilities_Lbl.ForeColor = Color.White
            LiabilitiesAmt_Lbl.BackColor = Color.Orange
            LiabilitiesAmt_Lbl.ForeColor = Color.White
            DG_Report.Visible = True
            ItemAccCode = "2"
            Run_LineDetails()
        End If
    End Sub


    ''' <summary>
    ''' Pins, unpins or switches to group "2" by the same three cases as the asset handlers. With
    ''' "5" pinned, for example, a click here clears Sales, pins Liabilities and reloads the grid.
    ''' </summary>
    Private Sub Liabilities_Lbl_MouseClick(sender As Object, e As MouseEventArgs) Handles Liabilities_Lbl.MouseClick
        On Error Resume Next

        If ItemSelected = False Then
            ItemSelected = True
            Liabilities_Lbl.BackColor = Color.Orange
            Liabilities_Lbl.ForeColor = Color.White
            LiabilitiesAmt_Lbl.BackColor = Color.Orange
            LiabilitiesAmt_Lbl.ForeColor = Color.White
            DG_Report.Visible = True
            ItemAccCode = "2"
            Run_LineDetails()
        Else
            ' Only a pinned "2" is unpinned; any other pinned code leads to the switch branch.
            If ItemAccCode = "2" Then
                ItemSelected = False
                Liabilities_Lbl.BackColor = Color.PowderBlue
                Liabilities_Lbl.ForeColor = Color.Black
                LiabilitiesAmt_Lbl.BackColor = Color.PowderBlue
                LiabilitiesAmt_Lbl.ForeColor = Color.Black
                DG_Report.Visible = False
            Else
                ClearForm()
                ItemSelected = True
                Liabilities_Lbl.BackColor = Color.Orange
                Liabilities_Lbl.ForeColor = Color.White
                LiabilitiesAmt_Lbl.BackColor = Color.Orange
                LiabilitiesAmt_Lbl.ForeColor = Color.White
                DG_Report.Visible = True
                ItemAccCode = "2"
                Run_LineDetails()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Amount-label twin of Liabilities_Lbl_MouseClick for code "2".
    ''' </summary>
    Private Sub LiabilitiesAmt_Lbl_MouseClick(sender As Object, e As EventArgs) Handles LiabilitiesAmt_Lbl.Click
        On Error Resume Next

        If ItemSelected = False Then
            ItemSelected = True
            Liabilities_Lbl.BackColor = Color.Orange
            Liabilities_Lbl.ForeColor = Color.White
            LiabilitiesAmt_Lbl.BackColor = Color.Orange
            LiabilitiesAmt_Lbl.ForeColor = Color.White
            DG_Report.Visible = True
            ItemAccCode = "2"
            Run_LineDetails()
        Else
            If ItemAccCode = "2" Then
                ItemSelected = False
                Liabilities_Lbl.BackColor = Color.PowderBlue
                Liabilities_Lbl.ForeColor = Color.Black
                LiabilitiesAmt_Lbl.BackColor = Color.PowderBlue
                LiabilitiesAmt_Lbl.ForeColor = Color.Black
                DG_Report.Visible = False
            Else
                ClearForm()
                ItemSelected = True
                Liabilities_Lbl.BackColor = Color.Orange
                Liabilities_Lbl.ForeColor = Color.White
                LiabilitiesAmt_Lbl.BackColor = Color.Orange
                LiabilitiesAmt_Lbl.ForeColor = Color.White
                DG_Report.Visible = True
                ItemAccCode = "2"
                Run_LineDetails()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Previews group "3". The grid rows come from COA rows with parent "3", while the label total
    ''' comes from the Acc_ID prefix '3' in Balances.
    ''' </summary>
    Private Sub Equity_Lbl_MouseHover(sender As Object, e As EventArgs) Handles Equity_Lbl.MouseHover
        On Error Resume Next

        If ItemSelected = False Then
            ClearForm()
            Equity_Lbl.BackColor = Color.Orange
            Equity_Lbl.ForeColor = Color.White
            EquityAmt_Lbl.BackColor = Color.Orange
            EquityAmt_Lbl.ForeColor = Color.White
            DG_Report.Visible = True
            ItemAccCode = "3"
            Run_LineDetails()
        End If
    End Sub


    ''' <summary>
    ''' Same preview from the amount half of the pair.
    ''' </summary>
    Private Sub EquityAmt_Lbl_MouseHover(sender As Object, e As EventArgs) Handles EquityAmt_Lbl.MouseHover
        On Error Resume Next

        If ItemSelected = False Then
            ClearForm()
            Equity_Lbl.BackColor = Color.Orange
            Equity_Lbl.ForeColor = Color.White
            EquityAmt_Lbl.BackColor = Color.Orange
            EquityAmt_Lbl.ForeColor = Color.White
            DG_Report.Visible = True
            ItemAccCode = "3"
            Run_LineDetails()
        End If
    End Sub


    ''' <summary>
    ''' Pins, unpins or switches for code "3". A pinned group survives month and year changes,
    ''' because Run does not touch ItemSelected or the grid.
    ''' </summary>
    Private Sub Equity_Lbl_MouseClick(sender As Object, e As MouseEventArgs) Handles Equity_Lbl.MouseClick
        On Error Resume Next

        If ItemSelected = False Then
            ItemSelected = True
            Equity_Lbl.BackColor = Color.Orange
            Equity_Lbl.ForeColor = Color.White
            EquityAmt_Lbl.BackColor = Color.Orange
            EquityAmt_Lbl.ForeColor = Color.White
            DG_Report.Visible = True
            ItemAccCode = "3"
            Run_LineDetails()
        Else
            If ItemAccCode = "3" Then
                ItemSelected = False
                Equity_Lbl.BackColor = Color.PowderBlue
                Equity_Lbl.ForeColor = Color.Black
                EquityAmt_Lbl.BackColor = Color.PowderBlue
                EquityAmt_Lbl.ForeColor = Color.Black
                DG_Report.Visible = False
            Else
                ClearForm()
                ItemSelected = True
                Equity_Lbl.BackColor = Color.Orange
                Equity_Lbl.ForeColor = Color.White
                EquityAmt_Lbl.BackColor = Color.Orange
                EquityAmt_Lbl.ForeColor = Color.White
                DG_Report.Visible = True
                ItemAccCode = "3"
                Run_LineDetails()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Amount-label twin of Equity_Lbl_MouseClick for code "3".
    ''' </summary>
    Private Sub EquityAmt_Lbl_MouseClick(sender As Object, e As EventArgs) Handles EquityAmt_Lbl.Click
        On Error Resume Next

        If ItemSelected = False Then
            ItemSelected = True
            Equity_Lbl.BackColor = Color.Orange
            Equity_Lbl.ForeColor = Color.White
            EquityAmt_Lbl.BackColor = Color.Orange
            EquityAmt_Lbl.ForeColor = Color.White
            DG_Report.Visible = True
            ItemAccCode = "3"
            Run_LineDetails()
        Else
            If ItemAccCode = "3" Then
                ItemSelected = False
                Equity_Lbl.BackColor = Color.PowderBlue
                Equity_Lbl.ForeColor = Color.Black
                EquityAmt_Lbl.BackColor = Color.PowderBlue
                EquityAmt_Lbl.ForeColor = Color.Black
                DG_Report.Visible = False
            Else
                ClearForm()
                ItemSelected = True
                Equity_Lbl.BackColor = Color.Orange
                Equity_Lbl.ForeColor = Color.White
                EquityAmt_Lbl.BackColor = Color.Orange
                EquityAmt_Lbl.ForeColor = Color.White
                DG_Report.Visible = True
                ItemAccCode = "3"
                Run_LineDetails()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Previews code "5", the same prefix Run sums into Sales for GM.
    ''' </summary>
    Private Sub Sales_Lbl_MouseHover(sender As Object, e As EventArgs) Handles Sales_Lbl.MouseHover
        On Error Resume Next

        If ItemSelected = False Then
            ClearForm()
            Sales_Lbl.BackColor = Color.Orange
            Sales_Lbl.ForeColor = Color.White
            SalesAmt_Lbl.BackColor = Color.Orange
            SalesAmt_Lbl.ForeColor = Color.White
            DG_Report.Visible = True
            ItemAccCode = "5"
            Run_LineDetails()
        End If
    End Sub


    ''' <summary>
    ''' Same preview from the amount half of the pair.
    ''' </summary>
    Private Sub SalesAmt_Lbl_MouseHover(sender As Object, e As EventArgs) Handles SalesAmt_Lbl.MouseHover
        On Error Resume Next

        If ItemSelected = False Then
            ClearForm()
            Sales_Lbl.BackColor = Color.Orange
            Sales_Lbl.ForeColor = Color.White
            SalesAmt_Lbl.BackColor = Color.Orange
            SalesAmt_Lbl.ForeColor = Color.White
            DG_Report.Visible = True
            ItemAccCode = "5"
            Run_LineDetails()
        End If
    End Sub


    ''' <summary>
    ''' Pins, unpins or switches for "5". While it is pinned, hovering other labels or the BS_Frm
    ''' area changes nothing; only a click on the form or on a label moves on.
    ''' </summary>
    Private Sub Sales_Lbl_MouseClick(sender As Object, e As MouseEventArgs) Handles Sales_Lbl.MouseClick
        On Error Resume Next

        If ItemSelected = False Then
            ItemSelected = True
            Sales_Lbl.BackColor = Color.Orange
            Sales_Lbl.ForeColor = Color.White
            SalesAmt_Lbl.BackColor = Color.Orange
            SalesAmt_Lbl.ForeColor = Color.White
            DG_Report.Visible = True
            ItemAccCode = "5"
            Run_LineDetails()
        Else
            If ItemAccCode = "5" Then
                ItemSelected = False
                Sales_Lbl.BackColor = Color.PowderBlue
                Sales_Lbl.ForeColor = Color.Black
                SalesAmt_Lbl.BackColor = Color.PowderBlue
                SalesAmt_Lbl.ForeColor = Color.Black
                DG_Report.Visible = False
            Else
                ClearForm()
                ItemSelected = True
                Sales_Lbl.BackColor = Color.Orange
                Sales_Lbl.ForeColor = Color.White
                SalesAmt_Lbl.BackColor = Color.Orange
                SalesAmt_Lbl.ForeColor = Color.White
                DG_Report.Visible = True
                ItemAccCode = "5"
                Run_LineDetails()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Amount-label twin of Sales_Lbl_MouseClick for code "5".
    ''' </summary>
    Private Sub SalesAmt_Lbl_MouseClick(sender As Object, e As EventArgs) Handles SalesAmt_Lbl.Click
        On Error Resume Next

        If ItemSelected = False Then
            ItemSelected = True
            Sales_Lbl.BackColor = Color.Orange
            Sales_Lbl.ForeColor = Color.White
            SalesAmt_Lbl.BackColor = Color.Orange
            SalesAmt_Lbl.ForeColor = Color.White
            DG_Report.Visible = True
            ItemAccCode = "5"
            Run_LineDetails()
        Else
            If ItemAccCode = "5" Then
                ItemSelected = False
                Sales_Lbl.BackColor = Color.PowderBlue
                Sales_Lbl.ForeColor = Color.Black
                SalesAmt_Lbl.BackColor = Color.PowderBlue
                SalesAmt_Lbl.ForeColor = Color.Black
                DG_Report.Visible = False
            Else
                ClearForm()
                ItemSelected = True
                Sales_Lbl.BackColor = Color.Orange
                Sales_Lbl.ForeColor = Color.White
                SalesAmt_Lbl.BackColor = Color.Orange
                SalesAmt_Lbl.ForeColor = Color.White
                DG_Report.Visible = True
                ItemAccCode = "5"
                Run_LineDetails()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Previews code "4", the prefix Run stores as CoS.
    ''' </summary>
    Private Sub COS_Lbl_MouseHover(sender As Object, e As EventArgs) Handles COS_Lbl.MouseHover
        On Error Resume Next

        If ItemSelected = False Then
            ClearForm()
            COS_Lbl.BackColor = Color.Orange
            COS_Lbl.ForeColor = Color.White
            COSAmt_Lbl.BackColor = Color.Orange
            COSAmt_Lbl.ForeColor = Color.White
            DG_Report.Visible = True
            ItemAccCode = "4"
            Run_LineDetails()
        End If
    End Sub


    ''' <summary>
    ''' Same preview from the amount half of the pair.
    ''' </summary>
    Private Sub COSAmt_Lbl_MouseHover(sender As Object, e As EventArgs) Handles COSAmt_Lbl.MouseHover
        On Error Resume Next

        If ItemSelected = False Then
            ClearForm()
            COS_Lbl.BackColor = Color.Orange
            COS_Lbl.ForeColor = Color.White
            COSAmt_Lbl.BackColor = Color.Orange
            COSAmt_Lbl.ForeColor = Color.White
            DG_Report.Visible = True
            ItemAccCode = "4"
            Run_LineDetails()
        End If
    End Sub


    ''' <summary>
    ''' Pins, unpins or switches for code "4", by the same three cases as the other click handlers.
    ''' </summary>
    Private Sub COS_Lbl_MouseClick(sender As Object, e As MouseEventArgs) Handles COS_Lbl.MouseClick
        On Error Resume Next

        If ItemSelected = False Then
            ItemSelected = True
            COS_Lbl.BackColor = Color.Orange
            COS_Lbl.ForeColor = Color.White
            COSAmt_Lbl.BackColor = Color.Orange
            COSAmt_Lbl.ForeColor = Color.White
            DG_Report.Visible = True
            ItemAccCode = "4"
            Run_LineDetails()
        Else
            If ItemAccCode = "4" Then
                ItemSelected = False
                COS_Lbl.BackColor = Color.PowderBlue
                COS_Lbl.ForeColor = Color.Black
                COSAmt_Lbl.BackColor = Color.PowderBlue
                COSAmt_Lbl.ForeColor = Color.Black
                DG_Report.Visible = False
            Else
                ClearForm()
                ItemSelected = True
                COS_Lbl.BackColor = Color.Orange
                COS_Lbl.ForeColor = Color.White
                COSAmt_Lbl.BackColor = Color.Orange
                COSAmt_Lbl.ForeColor = Color.White
                DG_Report.Visible = True
                ItemAccCode = "4"
                Run_LineDetails()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Amount-label twin of COS_Lbl_MouseClick for code "4".
    ''' </summary>
    Private Sub COSAmt_Lbl_MouseClick(sender As Object, e As EventArgs) Handles COSAmt_Lbl.Click
        On Error Resume Next

        If ItemSelected = False Then
            ItemSelected = True
            COS_Lbl.BackColor = Color.Orange
            COS_Lbl.ForeColor = Color.White
            COSAmt_Lbl.BackColor = Color.Orange
            COSAmt_Lbl.ForeColor = Color.White
            DG_Report.Visible = True
            ItemAccCode = "4"
            Run_LineDetails()
        Else
            If ItemAccCode = "4" Then
                ItemSelected = False
                COS_Lbl.BackColor = Color.PowderBlue
                COS_Lbl.ForeColor = Color.Black
                COSAmt_Lbl.BackColor = Color.PowderBlue
                COSAmt_Lbl.ForeColor = Color.Black
                DG_Report.Visible = False
            Else
                ClearForm()
                ItemSelected = True
                COS_Lbl.BackColor = Color.Orange
                COS_Lbl.ForeColor = Color.White
                COSAmt_Lbl.BackColor = Color.Orange
                COSAmt_Lbl.ForeColor = Color.White
                DG_Report.Visible = True
                ItemAccCode = "4"
                Run_LineDetails()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Previews code "6", the prefix Run stores as Exps before deriving NP.
    ''' </summary>
    Private Sub Expenses_Lbl_MouseHover(sender As Object, e As EventArgs) Handles Expenses_Lbl.MouseHover
        On Error Resume Next

        If ItemSelected = False Then
            ClearForm()
            Expenses_Lbl.BackColor = Color.Orange
            Expenses_Lbl.ForeColor = Color.White
            ExpensesAmt_Lbl.BackColor = Color.Orange
            ExpensesAmt_Lbl.ForeColor = Color.White
            DG_Report.Visible = True
            ItemAccCode = "6"
            Run_LineDetails()
        End If
    End Sub

    ''' <summary>
    ''' Same preview from the amount half of the pair.
    ''' </summary>
    Private Sub ExpensesAmt_Lbl_MouseHover(sender As Object, e As EventArgs) Handles ExpensesAmt_Lbl.MouseHover
        On Error Resume Next

        If ItemSelected = False Then
            ClearForm()
            Expenses_Lbl.BackColor = Color.Orange
            Expenses_Lbl.ForeColor = Color.White
            ExpensesAmt_Lbl.BackColor = Color.Orange
            ExpensesAmt_Lbl.ForeColor = Color.White
            DG_Report.Visible = True
            ItemAccCode = "6"
            Run_LineDetails()
        End If
    End Sub

    ''' <summary>
    ''' Pins, unpins or switches for code "6", by the same three cases as the other click handlers.
    ''' </summary>
    Private Sub Expenses_Lbl_MouseClick(sender As Object, e As MouseEventArgs) Handles Expenses_Lbl.MouseClick
        On Error Resume Next

        If ItemSelected = False Then
            ItemSelected = True
            Expenses_Lbl.BackColor = Color.Orange
            Expenses_Lbl.ForeColor = Color.White
            ExpensesAmt_Lbl.BackColor = Color.Orange
            ExpensesAmt_Lbl.ForeColor = Color.White
            DG_Report.Visible = True
            ItemAccCode = "6"
            Run_LineDetails()
        Else
            If ItemAccCode = "6" Then
                ItemSelected = False
                Expenses_Lbl.BackColor = Color.PowderBlue
                Expenses_Lbl.ForeColor = Color.Black
                ExpensesAmt_Lbl.BackColor = Color.PowderBlue
                ExpensesAmt_Lbl.ForeColor = Color.Black
                DG_Report.Visible = False
            Else
                ClearForm()
                ItemSelected = True
                Expenses_Lbl.BackColor = Color.Orange
                Expenses_Lbl.ForeColor = Color.White
                ExpensesAmt_Lbl.BackColor = Color.Orange
                ExpensesAmt_Lbl.ForeColor = Color.White
                DG_Report.Visible = True
                ItemAccCode = "6"
                Run_LineDetails()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Amount-label twin of Expenses_Lbl_MouseClick for code "6".
    ''' </summary>
    Private Sub ExpensesAmt_Lbl_MouseClick(sender As Object, e As EventArgs) Handles ExpensesAmt_Lbl.Click
        On Error Resume Next

        If ItemSelected = False Then
            ItemSelected = True
            Expenses_Lbl.BackColor = Color.Orange
            Expenses_Lbl.ForeColor = Color.White
            ExpensesAmt_Lbl.BackColor = Color.Orange
            ExpensesAmt_Lbl.ForeColor = Color.White
            DG_Report.Visible = True
            ItemAccCode = "6"
            Run_LineDetails()
        Else
            If ItemAccCode = "6" Then
                ItemSelected = False
                Expenses_Lbl.BackColor = Color.PowderBlue
                Expenses_Lbl.ForeColor = Color.Black
                ExpensesAmt_Lbl.BackColor = Color.PowderBlue
                ExpensesAmt_Lbl.ForeColor = Color.Black
                DG_Report.Visible = False
            Else
                ClearForm()
                ItemSelected = True
                Expenses_Lbl.BackColor = Color.Orange
                Expenses_Lbl.ForeColor = Color.White
                ExpensesAmt_Lbl.BackColor = Color.Orange
                ExpensesAmt_Lbl.ForeColor = Color.White
                DG_Report.Visible = True
                ItemAccCode = "6"
                Run_LineDetails()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hovering the BS_Frm area with nothing pinned removes the preview highlight and hides the
    ''' grid.
    ''' </summary>
    Private Sub BS_Frm_MouseHover(sender As Object, e As EventArgs) Handles BS_Frm.MouseHover
        On Error Resume Next

        If ItemSelected = False Then
            ClearForm()
        End If
    End Sub

    ''' <summary>
    ''' Hovering the bare form does the same, so moving off the labels ends a preview.
    ''' </summary>
    Private Sub FinancialSummary_Frm_MouseHover(sender As Object, e As EventArgs) Handles Me.MouseHover
        On Error Resume Next

        If ItemSelected = False Then
            ClearForm()
        End If
    End Sub

    ''' <summary>
    ''' A click on the form always clears, pinned or not, because ClearForm also resets
    ''' ItemSelected. Apart from clicking the pinned pair again, this is the only way shown to unpin
    ''' without pinning another group.
    ''' </summary>
    Private Sub FinancialSummary_Frm_MouseClick(sender As Object, e As MouseEventArgs) Handles Me.MouseClick
        On Error Resume Next

        ClearForm()
    End Sub
End Class
