' Runs the application's startup sequence in the Load handler and routes user commands from the
' menus and toolbar into child windows of this MDI container. Startup goes in this order: a
' single-instance check, file and database checks, single-user database provisioning, first-run
' and upgrade handling through My.Settings, trial checks, and finally an online version check that
' can close the program. Most button handlers open a shared default form instance by setting
' MdiParent, then calling Show and Activate. The print handlers send the active child window to
' PrintForm1, and three timers use counters shared across the form to blink, clear or step status
' state over several ticks.
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports Microsoft.Win32
Imports System.IO
Imports System.Drawing.Printing
Imports System.Net
Partial Public Class Main_Frm
    Inherits System.Windows.Forms.Form

    Private Sub Main_Frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Under On Error Resume Next a failing step is skipped and the next line runs. For
        ' example, if GetResponse fails, the reader and Current_Version are never set,
        ' Current_Version stays Nothing, and Nothing = "" is True in VB, so the method leaves at
        ' the empty-version check without forcing an update.
        On Error Resume Next
        BackGround()
        ' The SizeChanged handler also sets this width, so the navigation strip keeps matching the
        ' form after any resize.
        Navigation_Tsp.Width = Me.Width

        ' Any running process with the same name as this executable counts, this one included, so
        ' a result above 1 means another copy is running; the method stops before any file or
        ' database work.
        If Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1 Then
            MessageBox.Show("Another Instance of ELLEVIO is already running!", "ELLEVIO", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Application.Exit does not end this method, so Exit Sub is needed to stop the rest of
            ' the startup from running.
            Application.Exit()
            Exit Sub
        End If
        CopySysFiles()
        ' DBCheck runs again after the single-user setup below, because that setup may write a new
        ' connection-string file and DBConnected must reflect it.
        DBCheck()
        GetUserName()

        FormTxt.AutoSize = True
        ' The working area excludes the taskbar, so the form fills the usable screen.
        Me.Width = System.Windows.Forms.SystemInformation.WorkingArea.Size.Width
        Me.Height = System.Windows.Forms.SystemInformation.WorkingArea.Size.Height

        ' MainC_Frm is the one child that Close All keeps open, so it must be parented here before
        ' any other child form.
        MainC_Frm.MdiParent = Me
        MainC_Frm.Show()

        '------------------------
        DownloadFile = "ellevio_setup.exe"
        TrialText = ""
        ' Provisioning happens only in single-user mode and only when no data folder is stored
        ' yet, that is, when SubFolderPath is empty.
        If Multi_User = False Then
            If SubFolderPath = "" Then


                Dim sw As New StreamWriter(LocalFolderPath & ConnStringFileName)
                SubFolderPath = LocalFolderPath
                ' DBFileName is later appended to FolderPath with no separator in between, so the
                ' database file path is exactly FolderPath & DBFileName.
                FolderPath = SubFolderPath & "/ETARDB"

                If My.Computer.FileSystem.DirectoryExists(FolderPath) = False Then
                    Directory.CreateDirectory(FolderPath)
                End If
                ' The bundled database is copied only when none exists, so an existing database is
                ' never overwritten. A failed copy is reported and leaves the connection-string
                ' file empty, so the start goes on without a database and the next start copies
                ' again.
                If My.Computer.FileSystem.FileExists(FolderPath & DBFileName) = False Then
                    ' Under Resume Next, Err may still hold an error from an earlier step;
                    ' clearing it makes Err.Number reflect only the copy.
                    Err.Clear()
                    My.Computer.FileSystem.CopyFile(PFFolderPath & DBFileName, FolderPath & DBFileName)
                    If Err.Number <> 0 Then
                        MessageBox.Show(Err.Description, "ELLEVIO", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        SubFolderPath = ""
                    End If
                End If
                sw.WriteLine(SubFolderPath)
                sw.Close()
            End If
            DBCheck()
            If DBConnected = True Then
                ' The trial start date is written to the database only here, at single-user
                ' provisioning; Trial_Version later compares it with the date part of
                ' My.Settings.FTD.
                InitialSettings.SetTrialFTD(Now)
            End If
        End If

        ' When CheckedIn is false, Upgrade pulls the user settings from an earlier installed
        ' version, so an update does not look like a first run.
        If My.Settings.CheckedIn = False Then
            My.Settings.Upgrade()
            My.Settings.Save()
        End If

        ' If CheckedIn is still false after Upgrade, no earlier settings existed and this is a
        ' true first run.
        If My.Settings.CheckedIn = False Then 'if first time loggin in
            My.Settings.CheckedIn = True
            ' FTD is the first-run timestamp that Trial_Version adds Trial_Days to.
            My.Settings.FTD = Now
            ' An empty Version marks a brand-new install, so the welcome page opens only once.
            If My.Settings.Version = "" Then
                My.Settings.Version = Application.ProductVersion
                Process.Start(URL & "/welcome.html")
            End If
            My.Settings.Save()
            ' Only Yes starts the setup; No and Cancel both skip it.
            If MsgBox("Welcome! Thanks for installing ELLEVIO." & TrialText & vbNewLine & vbNewLine & "Some Initial Setup are required. These settings will just take few seconds to complete would you like to start now?", MsgBoxStyle.YesNoCancel, "ELLEVIO") = MsgBoxResult.Yes Then
                ' Control_Frm is closed and reopened only when no entry is being edited or
                ' created, so an unsaved entry is never thrown away. The two PerformClick calls
                ' then run the initial setup step before the database configuration step.
                If Control_Frm.EditMode = False And Control_Frm.CreateMode = False Then
                    Control_Frm.Close()
                    Control_Frm.MdiParent = Me
                    Control_Frm.Show()
                    Control_Frm.Activate()
                    Control_Frm.InitialSetup_Btm.PerformClick()
                    Control_Frm.DBConfig_Btm.PerformClick()
                Else
                    Control_Frm.Activate()
                    Console.Beep()
                    Status_Lbl.Text = "An entry is currently in progress! Please save your entry and try again."
                    ' InfoTimer clears this status text after about 25 ticks.
                    InfoTimer.Enabled = True
                End If

            End If
        Else 'ELLEVIO has been opened before
            ' A stored version that differs from the running one means an update was installed;
            ' recording it first ensures the notice and web page appear once per version.
            If My.Settings.Version <> Application.ProductVersion Then
                My.Settings.Version = Application.ProductVersion
                My.Settings.Save()
                MsgBox("ELLEVIO updates completed successfully!" & vbNewLine & vbNewLine & "Please check our website to learn more about the new updates!", MsgBoxStyle.OkOnly, Me.Text)
                Process.Start(URL & "/welcome-back.html")
            End If

            ' Settings load and the company-name title are applied only when the database is
            ' reachable; an empty company name leaves the default title.
            If DBConnected = True Then
                InitialSettings.GetInitialSettings()
                GetSettings()
                If InitialSettings.CompanyName <> "" Then
                    Me.Text = InitialSettings.CompanyName & " - ELLEVIO"
                End If
            End If
            ' Trial_Version may call Application.Exit, but Load keeps running, so the online
            ' version check below still runs in that case.
            If TrialVersion = True Then
                Trial_Version()
            End If

            ' The server's version text is fetched synchronously on the UI thread, so a slow
            ' server delays the appearance of the main window.
            Dim Read_Restart_Web_Request As HttpWebRequest = HttpWebRequest.Create(VersionTxtFileLink)
            Dim Read_Restart_Web_Response As HttpWebResponse = Read_Restart_Web_Request.GetResponse
            Dim Read_Restart_Stream_Reader As New System.IO.StreamReader(Read_Restart_Web_Response.GetResponseStream)
            ' The server text is trimmed, with VersionTypeID added. ProductVersion must contain the
            ' whole combined string, or be newer than it, or the program sends the user to download
            ' and exits.
            Dim Current_Version As String = Read_Restart_Stream_Reader.ReadToEnd.Trim & VersionTypeID
            Read_Restart_Stream_Reader.Close()
            Read_Restart_Web_Response.Close()
            Dim Client_Version As String = Application.ProductVersion
            If Current_Version = "" Then Exit Sub
            If VersionUpToDate(Client_Version, Current_Version) = False And DBConnected = True Then
                MsgBox("ELLEVIO needs to make some updates. Please download and install the latest version from our Website", MsgBoxStyle.OkOnly, "ELLEVIO")
                Process.Start(URL & "/ellevio-download.html")
                ' CloseForVerUpdate is set before exiting, the same way Trial_Version does, so
                ' other code can tell this exit apart from a normal close.
                CloseForVerUpdate = True
                Application.Exit()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Runs two checks, and only after a first run has been recorded. The first is an expiry check
    ''' based on the local first-run time. The second compares that time's date with the trial date
    ''' stored in the database; either failure sends the user to the purchase page and exits.
    ''' </summary>
    Sub Trial_Version()
        On Error Resume Next
        If My.Settings.CheckedIn = True Then
            ' Example: with FTD = 1 March 10:00 and Trial_Days = 30, the trial expires after 31
            ' March 10:00. The TimeSpan holds whole days only, so the time of day carries over.
            If My.Settings.FTD.Add(New TimeSpan(Trial_Days, 0, 0, 0)) < Now() Then
                MsgBox("Your Trial period has expired!", MsgBoxStyle.OkOnly, "ELLEVIO")
                Process.Start(URL & "/purchases")
                CloseForVerUpdate = True
                Application.Exit()
            End If
            If DBConnected = True Then
                ' Only the date part of FTD is compared, which matches a database value stored
                ' from Now at provisioning on the same day.
                If InitialSettings.GetTrialFTD() <> My.Settings.FTD.Date Then
                    MsgBox("Your Trial version license has been revoked!", MsgBoxStyle.OkOnly, "ELLEVIO")
                    Process.Start(URL & "/purchases")
                    CloseForVerUpdate = True
                    Application.Exit()
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Major version 6 and above is Windows Vista and later, where FolderPath becomes the per-user
    ''' local application data folder; on older systems it is the program's own folder.
    ''' </summary>
    Sub CopyFile()

        If Environment.OSVersion.Version.Major >= 6 Then
            FolderPath = Application.LocalUserAppDataPath
        Else
            FolderPath = My.Application.Info.DirectoryPath
        End If

    End Sub

    ''' <summary>
    ''' m_ChildFormNumber is never reset, so titles keep counting up (Window 1, Window 2, …) for the
    ''' life of the main form.
    ''' </summary>
    Private Sub ShowNewForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewWindowToolStripMenuItem.Click
        ' Create a new instance of the form to be created.
        Dim ChildForm As New System.Windows.Forms.Form
        ' Set the Parent Form of the Child window.
        ChildForm.MdiParent = Me
        ' Display the new form.
        m_ChildFormNumber += 1
        ChildForm.Text = "Window " & m_ChildFormNumber
        ChildForm.Show()
    End Sub
    ''' <summary>
    ''' An exception raised while showing the dialog is reported in a message box and not passed on.
    ''' </summary>
    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            Dim SaveFileDialog As New SaveFileDialog
            SaveFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            SaveFileDialog.Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"
            ' Display the SaveFileDialog to the user.
            If SaveFileDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                Dim FileName As String = SaveFileDialog.FileName
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Each statement-style form's grid panel gets its main panel height minus 115 (40 + 75); for
    ''' example, a Main_Pnl of 600 gives a Grid_Pnl of 485. Resume Next lets the remaining forms
    ''' still be resized if one of them fails.
    ''' </summary>
    Private Sub ToolBarToolStripMenuItem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBarToolStripMenuItem.CheckedChanged
        On Error Resume Next
        Main_Tsp.Visible = ToolBarToolStripMenuItem.Checked
        AccStatement_Frm.Grid_Pnl.Height = AccStatement_Frm.Main_Pnl.Height - 40 - 75
        CustStatement_Frm.Grid_Pnl.Height = CustStatement_Frm.Main_Pnl.Height - 40 - 75
        FinancialStatements_Frm.Grid_Pnl.Height = FinancialStatements_Frm.Main_Pnl.Height - 40 - 75
        ProfitAndLoss_Frm.Grid_Pnl.Height = ProfitAndLoss_Frm.Main_Pnl.Height - 40 - 75
        InvoicingCollection_Frm.Grid_Pnl.Height = InvoicingCollection_Frm.Main_Pnl.Height - 40 - 75
        SalesAnalysis_Frm.Grid_Pnl.Height = SalesAnalysis_Frm.Main_Pnl.Height - 40 - 75
    End Sub

    Private Sub StatusBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusBarToolStripMenuItem.Click
        On Error Resume Next
        StatusStrip.Visible = StatusBarToolStripMenuItem.Checked
    End Sub

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CascadeToolStripMenuItem.Click
        On Error Resume Next
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileVerticalToolStripMenuItem.Click
        On Error Resume Next
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileHorizontalToolStripMenuItem.Click
        On Error Resume Next
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArrangeIconsToolStripMenuItem.Click
        On Error Resume Next
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAllToolStripMenuItem.Click
        Try

            CloseAllToolStripMenuItem.Enabled = False
            ' Close all child forms of the parent.
            For Each ChildForm As Form In Me.MdiChildren
                ' Comparing against the backing field m_MainC_Frm, not the MainC_Frm
                ' default-instance property, avoids creating a new instance just to test for it.
                If ChildForm IsNot My.Forms.m_MainC_Frm Then ChildForm.Close()
            Next

            ' MainC_Frm always stays open, so a count above 1 means some child refused to close;
            ' the button is then shown and the menu item is enabled again. Otherwise the menu item
            ' stays disabled.
            If Me.MdiChildren.Count > 1 Then
                OpenedForms_Btm.Visible = True
                CloseAllToolStripMenuItem.Enabled = True
            Else
                OpenedForms_Btm.Visible = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Statusbar and Toolbar are read right after Settings.GetSettings, so that call is expected to
    ''' set them. Each flag drives both the bar's visibility and its menu check mark, keeping the
    ''' two in step.
    ''' </summary>
    Sub GetSettings()
        On Error Resume Next
        Settings.GetSettings()
        If Statusbar Then
            StatusStrip.Visible = True
            StatusBarToolStripMenuItem.Checked = True

        Else
            StatusStrip.Visible = False
            StatusBarToolStripMenuItem.Checked = False
        End If

        If Toolbar Then
            Main_Tsp.Visible = True
            ToolBarToolStripMenuItem.Checked = True
        Else
            Main_Tsp.Visible = False
            ToolBarToolStripMenuItem.Checked = False
        End If

    End Sub
    ''' <summary>
    ''' Each tick toggles Save_Tsp and adds 1 to SaveCounter. On the tick where the counter already
    ''' reads 10 (the eleventh from 0), the icon is hidden, the status returns to "Ready", the timer
    ''' stops and the counter resets for the next save.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            If SaveCounter = 10 Then
                Save_Tsp.Visible = False
                Status_Lbl.Text = "Ready"
                Timer1.Enabled = False
                SaveCounter = 0
                Exit Sub
            End If

            If Save_Tsp.Visible = True Then
                Save_Tsp.Visible = False
            ElseIf Save_Tsp.Visible = False Then
                Save_Tsp.Visible = True

            End If
            Status_Lbl.Text = "Saving...."
            SaveCounter = SaveCounter + 1
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' PrinterSettings margins are in hundredths of an inch, so 25 gives quarter-inch margins. With
    ''' no active child, ActiveMdiChild is Nothing; the resulting exception is caught and shown.
    ''' </summary>
    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            PrintPreviewDialog1.PrintPreviewControl.Zoom = 2
            PrintForm1.PrinterSettings.DefaultPageSettings.Margins.Left = 25
            PrintForm1.PrinterSettings.DefaultPageSettings.Margins.Right = 25
            PrintForm1.PrinterSettings.DefaultPageSettings.Margins.Top = 25
            PrintForm1.PrinterSettings.DefaultPageSettings.Margins.Bottom = 25
            PrintForm1.Form.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            PrintForm1.Form.AutoSize = True
            PrintForm1.Form.Size = Me.Size
            PrintForm1.DocumentName = ActiveMdiChild.Text
            PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = True
            PrintForm1.PrintAction = Drawing.Printing.PrintAction.PrintToPrinter
            PrintForm1.Print(ActiveMdiChild, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.FullWindow)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same setup as printing, but PrintToPreview opens a preview and sends nothing to the printer.
    ''' </summary>
    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            PrintPreviewDialog1.PrintPreviewControl.Zoom = 2
            PrintForm1.PrinterSettings.DefaultPageSettings.Margins.Left = 25
            PrintForm1.PrinterSettings.DefaultPageSettings.Margins.Right = 25
            PrintForm1.PrinterSettings.DefaultPageSettings.Margins.Top = 25
            PrintForm1.PrinterSettings.DefaultPageSettings.Margins.Bottom = 25
            PrintForm1.Form.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            PrintForm1.Form.AutoSize = True
            PrintForm1.Form.Size = Me.Size
            PrintForm1.DocumentName = ActiveMdiChild.Text
            PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = True
            PrintForm1.PrintAction = Drawing.Printing.PrintAction.PrintToPreview
            PrintForm1.Print(ActiveMdiChild, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.FullWindow)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' ShowDialog is modal, so the main window is blocked until About_Frm closes.
    ''' </summary>
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        On Error Resume Next

        About_Frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' Show and Activate bring the documentation window forward, and setting Normal restores it if
    ''' it was minimized.
    ''' </summary>
    Private Sub HelpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next

        DocumentationIndex_Frm.Show()
        DocumentationIndex_Frm.Activate()
        DocumentationIndex_Frm.WindowState = FormWindowState.Normal
    End Sub

    Private Sub ContentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpIndex_Tsm.Click
        On Error Resume Next
        DocumentationIndex_Frm.Show()
        DocumentationIndex_Frm.Activate()
        DocumentationIndex_Frm.WindowState = FormWindowState.Normal
    End Sub
    Private Sub ContactUsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Support_Tsm.Click
        On Error Resume Next
        Process.Start(URL & "/support.html")
    End Sub
    ''' <summary>
    ''' Tip_Index advances by one each tick. When it equals the length of Tip it resets and the
    ''' timer stops, then the increment leaves it at 1 for the next run; for a four-character tip it
    ''' steps 1, 2, 3, 4, then stops.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        On Error Resume Next
        Dim GuideTxt As String
        Dim TipLen As Integer

        TipLen = Len(Tip)

        GuideTxt = "Guide: " + Mid(Tip, 1, Tip_Index)

        If Tip_Index = TipLen Then
            Tip_Index = 0
            Timer2.Enabled = False
        End If

        Tip_Index += 1
    End Sub
    Private Sub HomeBtm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        MainC_Frm.Focus()
    End Sub

    ''' <summary>
    ''' This toolbar button repeats the print-preview setup from the preview menu handler.
    ''' </summary>
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            PrintPreviewDialog1.PrintPreviewControl.Zoom = 2
            PrintForm1.PrinterSettings.DefaultPageSettings.Margins.Left = 25
            PrintForm1.PrinterSettings.DefaultPageSettings.Margins.Right = 25
            PrintForm1.PrinterSettings.DefaultPageSettings.Margins.Top = 25
            PrintForm1.PrinterSettings.DefaultPageSettings.Margins.Bottom = 25
            PrintForm1.Form.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            PrintForm1.Form.AutoSize = True
            PrintForm1.Form.Size = Me.Size
            PrintForm1.DocumentName = ActiveMdiChild.Text
            PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = True
            PrintForm1.PrintAction = Drawing.Printing.PrintAction.PrintToPreview
            PrintForm1.Print(ActiveMdiChild, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.FullWindow)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        DocumentationIndex_Frm.Show()
        DocumentationIndex_Frm.Activate()
        DocumentationIndex_Frm.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' The counter rises once per tick, and the status text is cleared on the tick where it already
    ''' reads 25; it is then reset so the next message starts counting again.
    ''' </summary>
    Private Sub InfoTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoTimer.Tick
        On Error Resume Next

        If InfoTimerX = 25 Then
            Status_Lbl.Text = ""
            InfoTimer.Enabled = False
            InfoTimerX = 0
        End If
        InfoTimerX += 1
    End Sub

    ''' <summary>
    ''' MdiParent is set before Show so the shared default instance opens inside the main window.
    ''' Show on an open form does not bring it forward (nor does Focus on Mono); Activate does.
    ''' </summary>
    Private Sub Control_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Control_Btm.Click
        On Error Resume Next
        Control_Frm.MdiParent = Me
        Control_Frm.Show()
        Control_Frm.Activate()
    End Sub

    ''' <summary>
    ''' This handler and several below open the same shared form from different buttons; for
    ''' example, SO_Frm is opened both here and by SO_Btm.
    ''' </summary>
    Private Sub SalesSO_Tsb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        SO_Frm.MdiParent = Me
        SO_Frm.Show()
        SO_Frm.Activate()
    End Sub

    Private Sub SalesStatusReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        InvoicingCollection_Frm.MdiParent = Me
        InvoicingCollection_Frm.Show()
        InvoicingCollection_Frm.Activate()
    End Sub

    Private Sub SalesRC_Tsb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        RC_Frm.MdiParent = Me
        RC_Frm.Show()
        RC_Frm.Activate()
    End Sub

    Private Sub EntriesJE_Tsb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        JE_Frm.MdiParent = Me
        JE_Frm.Show()
        JE_Frm.Activate()
    End Sub

    Private Sub Ledger_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        AccStatement_Frm.MdiParent = Me
        AccStatement_Frm.Show()
        AccStatement_Frm.Activate()
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        CustStatement_Frm.MdiParent = Me
        CustStatement_Frm.Show()
        CustStatement_Frm.Activate()
    End Sub

    ''' <summary>
    ''' The navigation strip is kept as wide as the form on every resize, matching the width set in
    ''' Load.
    ''' </summary>
    Private Sub Main_FrmSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        On Error Resume Next
        Navigation_Tsp.Width = Me.Width
    End Sub

    ''' <summary>
    ''' Unlike the other preview handlers, AutoSize is False here, so the captured form keeps
    ''' exactly the size copied from the main window.
    ''' </summary>
    Private Sub ToolStripButton1_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Snapshot_Btm.Click
        Try
            PrintPreviewDialog1.PrintPreviewControl.Zoom = 2
            PrintForm1.PrinterSettings.DefaultPageSettings.Margins.Left = 25
            PrintForm1.PrinterSettings.DefaultPageSettings.Margins.Right = 25
            PrintForm1.PrinterSettings.DefaultPageSettings.Margins.Top = 25
            PrintForm1.PrinterSettings.DefaultPageSettings.Margins.Bottom = 25
            PrintForm1.Form.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            PrintForm1.Form.AutoSize = False

            PrintForm1.Form.Size = Me.Size

            PrintForm1.DocumentName = ActiveMdiChild.Text
            PrintForm1.PrinterSettings.DefaultPageSettings.Landscape = True
            PrintForm1.PrintAction = Drawing.Printing.PrintAction.PrintToPreview
            PrintForm1.Print(ActiveMdiChild, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.FullWindow)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The handler's name differs from its control; it is wired to SO_Btm through its Handles
    ''' clause.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SO_Btm.Click
        On Error Resume Next
        SO_Frm.MdiParent = Me
        SO_Frm.Show()
        SO_Frm.Activate()
    End Sub

    ''' <summary>
    ''' Wired to SI_Btm through its Handles clause, despite the menu-item name.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SI_Btm.Click
        On Error Resume Next
        SI_Frm.MdiParent = Me
        SI_Frm.Show()
        SI_Frm.Activate()
    End Sub

    Private Sub Receipt_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Receipt_Btm.Click
        On Error Resume Next
        RC_Frm.MdiParent = Me
        RC_Frm.Show()
        RC_Frm.Activate()
    End Sub

    Private Sub CustStatement_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CustStatement_Btm.Click
        On Error Resume Next
        CustStatement_Frm.MdiParent = Me
        CustStatement_Frm.Show()
        CustStatement_Frm.Activate()
    End Sub

    Private Sub SalesColecTracking_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InvoicingColecTracking_Btm.Click
        On Error Resume Next
        InvoicingCollection_Frm.MdiParent = Me
        InvoicingCollection_Frm.Show()
        InvoicingCollection_Frm.Activate()
    End Sub

    Private Sub JE_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JE_Btm.Click
        On Error Resume Next
        JE_Frm.MdiParent = Me
        JE_Frm.Show()
        JE_Frm.Activate()
    End Sub

    ''' <summary>
    ''' Wired to CustomerStatement_Btm and opens CustStatement_Frm, the same form that
    ''' CustStatement_Btm opens.
    ''' </summary>
    Private Sub SummaryReport_Btm_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CustomerStatement_Btm.Click
        On Error Resume Next
        CustStatement_Frm.MdiParent = Me
        CustStatement_Frm.Show()
        CustStatement_Frm.Activate()
    End Sub

    ''' <summary>
    ''' Opens AccStatement_Frm, the same form as Ledger_Btm_Click, here through the
    ''' AccountStatement_Btm button.
    ''' </summary>
    Private Sub AccountLedger_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AccountStatement_Btm.Click
        On Error Resume Next
        AccStatement_Frm.MdiParent = Me
        AccStatement_Frm.Show()
        AccStatement_Frm.Activate()
    End Sub


End Class
