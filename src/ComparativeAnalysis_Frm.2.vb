' Drives the comparative-analysis form: on load it docks to fill, sizes its panels and grid,
' copies display settings into form fields, fills the period selectors and syncs the expand-level
' buttons, then sets FormLoaded. Activation and closing switch controls on Main_Frm, so the shared
' host toolbar follows whichever form is active. Refresh rebuilds the account tree, filtered or
' not, and reruns the report only when automatic refresh is on. Every method starts with On Error
' Resume Next, so a failing statement is skipped and the rest still run.
Imports Microsoft.Office.Interop
Imports Microsoft.Office
Imports System.Drawing.Printing
Imports System.Data.Common
Partial Public Class ComparativeAnalysis_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Activated fires each time the form regains focus, not just at load, so the host title,
    ''' navigation buttons and status text are reapplied on every switch back.
    ''' </summary>
    Private Sub MonthlyResults_Frm_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        On Error Resume Next
        Main_Frm.FormTxt.Text = Me.Text
        Main_Frm.Back_Btm.Enabled = True
        Main_Frm.Home_Btm.Enabled = True
        Main_Frm.Home_Tsm.Enabled = True
        Main_Frm.Back_Tsm.Enabled = True
        Main_Frm.DirectedHelp_Btm.Visible = True
        Main_Frm.Status_Lbl.Text = "Ready"

    End Sub
    Public Sub GetSettings()
        On Error Resume Next
        Settings.GetSettings()
        ' Settings.GetSettings() reloads the stored values first; they are then copied into this
        ' form's fields, and Load reads ExpandLevel from them.
        ExpandLevel = Settings.ExpandLevel
        Decimals = Settings.Decimals
        ShowAsCurr = Settings.ShowAsCurr
        ExcludeZeros = Settings.ExcludeZeros
        ReportNumAlignment = Settings.ReportNumAlignment
        AutoRefresh = Settings.AutoRefresh
        ' The tooltip names the action a click would take, which is the opposite of the current
        ' state.
        If AutoRefresh = True Then
            AutoRefresh_Btm.Checked = True
            AutoRefresh_Btm.ToolTipText = "Turn Automatic Refresh Off"
        Else
            AutoRefresh_Btm.Checked = False
            AutoRefresh_Btm.ToolTipText = "Turn Automatic Refresh On"
        End If
        If ExcludeZeros = True Then
            ExcludeZeros_Chx.Checked = True
        Else
            ExcludeZeros_Chx.Checked = False
        End If
        ' Colors are stored as integer ARGB values and rebuilt with Color.FromArgb.
        Level1Color = Color.FromArgb(Settings.Level1Color)
        Level2Color = Color.FromArgb(Settings.Level2Color)
        Level3Color = Color.FromArgb(Settings.Level3Color)
        Level4Color = Color.FromArgb(Settings.Level4Color)
        PLCalcColor = Color.FromArgb(Settings.PLCalcColor)
        PLCalcFontColor = Color.FromArgb(Settings.PLCalcFontColor)
        Level1FontColor = Color.FromArgb(Settings.Level1FontColor)
        Level2FontColor = Color.FromArgb(Settings.Level2FontColor)
        Level3FontColor = Color.FromArgb(Settings.Level3FontColor)
        Level4FontColor = Color.FromArgb(Settings.Level4FontColor)
    End Sub

    Private Sub ComparativeAnalysis_Frm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        ' Closing leaves the host with Save and Copy disabled and an empty title.
        Main_Frm.Save_Tsm.Enabled = False
        Main_Frm.Copy_Tsm.Enabled = False
        Main_Frm.FormTxt.Text = ""
    End Sub
    ''' <summary>
    ''' Keeps a 40-pixel margin and a further 75 pixels of height; for a 1000x700 form the grid
    ''' panel becomes 960x585 and DG_Report 957x582.
    ''' </summary>
    Public Sub Resizing()
        On Error Resume Next
        Main_Pnl.Width = Me.Width
        Main_Pnl.Height = Me.Height
        Grid_Pnl.Width = Main_Pnl.Width - 40
        Grid_Pnl.Height = Main_Pnl.Height - 40 - 75
        DG_Report.Width = Grid_Pnl.Width - 3
        DG_Report.Height = Grid_Pnl.Height - 3
    End Sub
    Private Sub MonthlyResults_Frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        Me.Dock = DockStyle.Fill
        Main_Frm.FormTxt.Text = Me.Text
        Main_Frm.CloseAllToolStripMenuItem.Enabled = True
        Main_Pnl.Width = Me.Width
        Main_Pnl.Height = Me.Height
        Grid_Pnl.Width = Main_Pnl.Width - 40
        Grid_Pnl.Height = Main_Pnl.Height - 40 - 75
        DG_Report.Width = Grid_Pnl.Width - 3
        DG_Report.Height = Grid_Pnl.Height - 3
        ' Must run before the ExpandLevel check below, which reads the field set here.
        GetSettings()
        DG_Report.EnableHeadersVisualStyles = False
        PopulateFiscalYear()
        Financials_Lst.SelectedIndex = 0
        Financials_Lst.SelectedIndex = 0
        ' FilterStatType takes the text of the first list entry selected just above.
        FilterStatType = Financials_Lst.Text
        FilterAccounts_Btm.Image = ImageList1.Images(0)
        ' ExpandLevel values 0 to 3 check buttons Level1 to Level4; any other value leaves all
        ' four buttons as they were.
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
        ' Set only after every setup step has run.
        FormLoaded = True

    End Sub
    Public Sub PopulateFiscalYear()
        On Error Resume Next
        ' Clearing first stops repeated calls from adding duplicate entries.
        FiscalYearP1_Cbx.Items.Clear()
        FiscalYearP2_Cbx.Items.Clear()
        MonthP1_Cbx.Items.Clear()
        MonthP2_Cbx.Items.Clear()

        If InitialSettings.FYSet = True Then
            For i = 1 To 12
                MonthP1_Cbx.Items.Add(InitialSettings.FYMthsName(i).ToString)
                MonthP2_Cbx.Items.Add(InitialSettings.FYMthsName(i).ToString)
            Next

            MonthP1_Cbx.Text = InitialSettings.CurrentMth
            ' Period 2 defaults to the month before period 1: if P1 is at index 4, P2 gets index
            ' 3. At index 0, or when CurrentMth matches no item (index -1), P2 copies P1.
            If MonthP1_Cbx.SelectedIndex > 0 Then
                MonthP2_Cbx.Text = MonthP1_Cbx.Items(MonthP1_Cbx.SelectedIndex - 1).ToString
            Else
                MonthP2_Cbx.Text = MonthP1_Cbx.Text
            End If
            ' Quarters follow the same previous-item rule as months.
            PredefinedP1_Cbx.Text = InitialSettings.CurrentQuarter
            If PredefinedP1_Cbx.SelectedIndex > 0 Then
                PredefinedP2_Cbx.Text = PredefinedP1_Cbx.Items(PredefinedP1_Cbx.SelectedIndex - 1).ToString
            Else
                PredefinedP2_Cbx.Text = PredefinedP1_Cbx.Text
            End If
            'Adding Fiscal Years
            For i = 0 To InitialSettings.FYs.Count - 1
                FiscalYearP1_Cbx.Items.Add(InitialSettings.FYs(i))
                FiscalYearP2_Cbx.Items.Add(InitialSettings.FYs(i))
                ' Both periods default to the current fiscal year; the assignment repeats on each
                ' pass but has the same result.
                If InitialSettings.CurrentFY <> "" Then
                    FiscalYearP1_Cbx.Text = InitialSettings.CurrentFY
                    FiscalYearP1 = FiscalYearP1_Cbx.Text
                    FiscalYearP2_Cbx.Text = InitialSettings.CurrentFY
                    FiscalYearP2 = FiscalYearP2_Cbx.Text
                End If
            Next
            ' When no current year was set, the last year in FYs is selected.
            If FiscalYearP1_Cbx.Text = "" Then FiscalYearP1_Cbx.SelectedIndex = InitialSettings.FYs.Count - 1
            If FiscalYearP2_Cbx.Text = "" Then FiscalYearP2_Cbx.SelectedIndex = InitialSettings.FYs.Count - 1

        Else
            ' Without fiscal-year setup, each year selector holds only a placeholder entry.
            FiscalYearP1_Cbx.Items.Add("...Setup...")
            FiscalYearP2_Cbx.Items.Add("...Setup...")

        End If

    End Sub

    Private Sub ExpenseSel_Btm_Click(sender As Object, e As EventArgs)

        On Error Resume Next
        AccountScr2_Frm.ShowDialog()
    End Sub

    Private Sub Refresh_Btm_Click(sender As Object, e As EventArgs)
        On Error Resume Next
        ' AccFiltered picks which tree builder runs.
        If AccFiltered = True Then
            Populate_Filtered_TV()
        Else
            Populate_AccSelection_TV()
        End If
        ' The report reruns only when automatic refresh is on; otherwise only the tree is rebuilt.
        If AutoRefresh = True Then
            Run()
        End If

    End Sub

End Class
