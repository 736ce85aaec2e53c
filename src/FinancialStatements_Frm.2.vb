' Sets up and tears down the financial statements form. On load it docks the form, sizes its
' panels and grid, copies stored display settings into form-level fields and toolbar states, fills
' the fiscal-year and statement-type choices, and finally sets FormLoaded. While the form is
' active it updates the shared Main_Frm caption and navigation controls. On close it disables Save
' and Copy there and clears The_Form. Every handler uses On Error Resume Next, so a failing
' statement is skipped and the remaining steps still run.
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop
Imports System.Drawing.Printing


Partial Public Class FinancialStatements_Frm
    Inherits System.Windows.Forms.Form

    Private WithEvents LineShape2 As Microsoft.VisualBasic.PowerPacks.LineShape
    Private WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Private WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Private WithEvents LineShape3 As Microsoft.VisualBasic.PowerPacks.LineShape

    ''' <summary>
    ''' Runs each time this form becomes active. It shows this form's title in Main_Frm's caption
    ''' box and enables the back and home buttons and menu items.
    ''' </summary>
    Private Sub MonthlyResults_Frm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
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
    ''' Reloads Settings and copies its values into fields that are read elsewhere in the form, then
    ''' mirrors them on the toolbar. Load calls it before the ExpandLevel block so those fields hold
    ''' stored values first.
    ''' </summary>
    Sub GetSettings()
        On Error Resume Next
        Settings.GetSettings()

        ExpandLevel = Settings.ExpandLevel
        Decimals = Settings.Decimals
        ShowAsCurr = Settings.ShowAsCurr
        ExcludeZeros = Settings.ExcludeZeros
        ReportNumAlignment = Settings.ReportNumAlignment
        AutoRefresh = Settings.AutoRefresh

        'SETS THE UI ELEMENTS ACCORDING TO THE DEFAULT SETTINGS
        If AutoRefresh = True Then
            AutoRefresh_Btm.Checked = True
            AutoRefresh_Btm.ToolTipText = "Turn Automatic Refresh Off"
        Else
            AutoRefresh_Btm.Checked = False
            AutoRefresh_Btm.ToolTipText = "Turn Automatic Refresh On"
        End If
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
        ' Any alignment value other than "Right" or "Left" highlights the center button. Only the
        ' matching button is set white here; the others keep their current color.
        If ReportNumAlignment = "Right" Then
            AlignRight_Btm.BackColor = Color.White
        ElseIf ReportNumAlignment = "Left" Then
            AlignLeft_Btm.BackColor = Color.White
        Else
            AlignCenter_Btm.BackColor = Color.White
        End If

        ' Color.FromArgb with a single integer unpacks the stored alpha, red, green and blue bytes
        ' into a Color.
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

    ''' <summary>
    ''' Undoes the Main_Frm state tied to this form: Save and Copy are disabled and the caption is
    ''' cleared.
    ''' </summary>
    Private Sub FinancialStatements_Frm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        Main_Frm.Save_Tsm.Enabled = False
        Main_Frm.Copy_Tsm.Enabled = False
        Main_Frm.FormTxt.Text = ""
        The_Form = Nothing
    End Sub

    ''' <summary>
    ''' Keeps a 15-pixel margin on each side plus 10 more, so the grid panel is 40 pixels narrower
    ''' than Main_Pnl and a further 75 pixels shorter. For a 1000 by 700 form, the panel becomes 960
    ''' by 585 and DG_Report 957 by 582. Load uses the same arithmetic.
    ''' </summary>
    Sub Resizing()
        'RESIZES THE UI ELEMENTS ACCORDING TO THE SIZE OF THE MAIN FORM
        On Error Resume Next
        Main_Pnl.Width = Me.Width
        Main_Pnl.Height = Me.Height

        Grid_Pnl.Width = Main_Pnl.Width - (15 * 2 + 10)
        Grid_Pnl.Height = Main_Pnl.Height - (15 * 2 + 10) - 75

        DG_Report.Width = Grid_Pnl.Width - 3
        DG_Report.Height = Grid_Pnl.Height - 3
    End Sub

    Private Sub MonthlyResults_Frm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next

        Dock = DockStyle.Fill

        Main_Frm.FormTxt.Text = Me.Text
        Main_Frm.CloseAllToolStripMenuItem.Enabled = True

        'ANCHORING UI ELEMENTS
        Main_Pnl.Width = Me.Width
        Main_Pnl.Height = Me.Height

        Grid_Pnl.Width = Main_Pnl.Width - (15 * 2 + 10)
        Grid_Pnl.Height = Main_Pnl.Height - (15 * 2 + 10) - 75

        DG_Report.Width = Grid_Pnl.Width - 3
        DG_Report.Height = Grid_Pnl.Height - 3

        ' GetSettings must come before the ExpandLevel block below, which reads the field it sets.
        GetSettings()
        DG_Report.EnableHeadersVisualStyles = False
        LevelSelection_Cbx.SelectedIndex = 0
        PopulateFiscalYear()

        Stat_Type_Lst.SelectedIndex = 0
        Stat_Type_Lst.SelectedIndex = 0
        FilterStatType = Stat_Type_Lst.Text
        FilterAccounts_Btm.Image = ImageList1.Images(0)

        ' ExpandLevel values 0 to 3 check ExpandLevel1_Btm to ExpandLevel4_Btm respectively. Any
        ' other value leaves all four buttons unchanged.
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

        ' Set only after every step above has run, so it marks the form as fully initialized.
        FormLoaded = True
    End Sub

End Class
