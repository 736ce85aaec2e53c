Imports ADODB
Imports System.IO

''' <summary>
''' The control and setup centre: Initial Setup (database, company, local settings, fiscal year
''' settings, imports), Tools (accounts, customers, fiscal years, backup) and Options. The strip
''' at the top holds the three section buttons, the left panel the buttons of the open section
''' and MainBody_Pnl the content panels, one shown at a time. New only builds the controls, as
''' callers close and rebuild the default instance freely.
''' </summary>
Public Class Control_Frm
    ''' <summary>
    ''' Set when a company field is typed into while its panel is visible. ShowSection and
    ''' FormClosing ask before dropping an entry while this or CreateMode is True.
    ''' </summary>
    Public EditMode As Boolean
    ''' <summary>
    ''' Checked together with EditMode by ShowSection and FormClosing.
    ''' </summary>
    Public CreateMode As Boolean
    ' Set while the company fields are filled from the database, so that doing so is no edit.
    Private Loading As Boolean

    ''' <summary>The caption of the level above the open menu panel (Main_Frm's Back shows it).</summary>
    Public ReadOnly Property ControlFrmBeforePnl As String
        Get
            ' Accounts_Pnl is tested first. A menu panel below Tools or Initial Setup gives that
            ' section's caption, and any other gives the form's own caption.
            If Accounts_Pnl.Visible Then Return Me.Text & " - Tools"
            If Imports_Pnl.Visible Then Return Me.Text & " - Initial Setup"
            Return Me.Text
        End Get
    End Property

#Region "Database helpers"
    ''' <summary>
    ''' Each call opens a new connection to the database file in FolderPath with the shared
    ''' password. The caller owns it and must close it.
    ''' </summary>
    Friend Shared Function NewConnection() As Connection
        Dim CN As New Connection
        CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=" & DBPass
        CN.Open()
        Return CN
    End Function

    ''' <summary>
    ''' Every value goes in, in the order given, as a Unicode text parameter of at most 255
    ''' characters. Nothing becomes an empty string through &amp; "".
    ''' </summary>
    Private Shared Function NewCommand(ByVal CN As Connection, ByVal SQL As String, ByVal Values() As Object) As Command
        Dim CMD As New Command
        CMD.ActiveConnection = CN
        CMD.CommandText = SQL
        For Each V In Values
            CMD.Parameters.Append(CMD.CreateParameter("", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, V & ""))
        Next
        Return CMD
    End Function

    ''' <summary>Opens RS on SQL whose ? markers take Values in order.</summary>
    Friend Shared Sub OpenWithParams(ByVal RS As Recordset, ByVal CN As Connection, ByVal SQL As String, ByVal ParamArray Values() As Object)
        ' A static cursor with optimistic locking gives a usable RecordCount and lets callers
        ' AddNew, change fields and Update through the same recordset.
        RS.Open(NewCommand(CN, SQL, Values), , CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
    End Sub

    Private Shared Sub ExecWithParams(ByVal CN As Connection, ByVal SQL As String, ByVal ParamArray Values() As Object)
        ' Uses the same parameter handling as OpenWithParams, but runs as a command whose result
        ' is not kept.
        NewCommand(CN, SQL, Values).Execute()
    End Sub

    ''' <summary>Opens the InitialSettings row, adding it when the table is empty.</summary>
    Private Shared Sub OpenInitialSettings(ByVal RS As Recordset, ByVal CN As Connection)
        ' The first row found is made current, so callers always work on that one row.
        RS.Open("select * from InitialSettings", CN, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If RS.RecordCount = 0 Then
            ' A new row only gets the database version here. It exists only once the caller calls
            ' Update, as both save handlers do.
            RS.AddNew()
            RS.Fields("ELLEVIO_DBVersion").Value = DB_Version
        Else
            RS.MoveFirst()
        End If
    End Sub

    ''' <summary>True when connected; otherwise says so and shows the database configuration.</summary>
    Private Function NeedDB() As Boolean
        ' DBCheck refreshes DBConnected, which is read right after it.
        DBCheck()
        If DBConnected Then Return True
        MsgBox("Please complete ELLEVIO Database configuration first!", MsgBoxStyle.Exclamation, Me.Text)
        ' When not connected, the Initial Setup menu and the configuration panel are shown. The
        ' database state is filled in only if ShowSection let the view change.
        If ShowSection(InitialSetup_Pnl, DBConfig_Pnl, Me.Text & " - Initial Setup - Database Configuration", DBConfig_Btm) Then ShowDBState()
        Return False
    End Function

    ''' <summary>Closes the other windows before the database changes under them; False when one stays open.</summary>
    Private Function CloseOtherForms() As Boolean
        ' Every MDI child except this form and m_MainC_Frm is asked to close, and a child can
        ' cancel its own closing.
        For Each F As Form In Main_Frm.MdiChildren
            If F IsNot Me AndAlso F IsNot My.Forms.m_MainC_Frm Then F.Close()
        Next
        ' Checked again after the loop because a close can be refused. A False result stops the
        ' caller from touching the database.
        Return Main_Frm.MdiChildren.All(Function(F) F Is Me OrElse F Is My.Forms.m_MainC_Frm)
    End Function
#End Region

#Region "Navigation"
    ''' <summary>
    ''' Shows the menu panel Menu (Nothing keeps the open one) and the content panel Body (Nothing
    ''' shows none), hiding the others, and marks the chosen button. An entry in progress is
    ''' dropped only if the user agrees; False when the user keeps it.
    ''' </summary>
    Private Function ShowSection(ByVal Menu As Panel, ByVal Body As Panel, ByVal Title As String, ByVal Chosen As Button) As Boolean
        ' With an entry in progress, only Yes carries on. The entry is then dropped by the
        ' VisibleChanged handlers when its panel is hidden below.
        If EditMode Or CreateMode Then
            If MsgBox("You have to press the Save button to complete your entry! Would you like to cancel this entry? If you clicked Yes, the entry will not be saved.", MsgBoxStyle.YesNo, Me.Text) <> MsgBoxResult.Yes Then Return False
        End If
        If Menu IsNot Nothing Then
            ' Only direct children of Menu_Pnl are switched, so exactly Menu ends up visible among
            ' them.
            For Each P As Control In Menu_Pnl.Controls
                P.Visible = P Is Menu
            Next
        End If
        ' Every content panel is hidden when Body is Nothing, which the section buttons use to
        ' show a bare menu.
        For Each P As Control In MainBody_Pnl.Controls
            P.Visible = P Is Body
        Next
        ' All siblings of the chosen button turn black and it alone turns steel blue, so each
        ' strip marks a single choice.
        For Each B As Control In Chosen.Parent.Controls
            B.BackColor = Color.Black
        Next
        Chosen.BackColor = Color.SteelBlue
        Main_Frm.FormTxt.Text = Title
        Return True
    End Function

    Private Sub InitialSetup_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles InitialSetup_Btm.Click
        ShowSection(InitialSetup_Pnl, Nothing, Me.Text & " - Initial Setup", InitialSetup_Btm)
    End Sub

    Private Sub Tools_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Tools_Btm.Click
        ShowSection(Tools_Pnl, Nothing, Me.Text & " - Tools", Tools_Btm)
    End Sub

    Private Sub Options_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Options_Btm.Click
        ShowSection(Options_Pnl, Nothing, Me.Text & " - Options", Options_Btm)
    End Sub

    Private Sub Imports_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Imports_Btm.Click
        ShowSection(Imports_Pnl, Nothing, Me.Text & " - Initial Setup - Imports", Imports_Btm)
    End Sub

    Private Sub Accounts_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Accounts_Btm.Click
        ShowSection(Accounts_Pnl, Nothing, Me.Text & " - Tools - Accounts", Accounts_Btm)
    End Sub

    ' A hidden entry panel drops its entry (Main_Frm's Back hides them without a Cancel).
    Private Sub CompanyInfo_Pnl_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CompanyInfo_Pnl.VisibleChanged
        ' Only EditMode is cleared here; CreateMode is left as it is.
        If Not CompanyInfo_Pnl.Visible Then EditMode = False
    End Sub

    Private Sub COA_Pnl_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles COA_Pnl.VisibleChanged
        ' The chart-of-accounts and customer panels drop their entries through Cancel and
        ' CancelCust whenever they become hidden, including through ShowSection.
        If Not COA_Pnl.Visible Then Cancel()
    End Sub

    Private Sub Customer_Pnl_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Customer_Pnl.VisibleChanged
        If Not Customer_Pnl.Visible Then CancelCust()
    End Sub

    Private Sub Control_Frm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' On Error Resume Next lets each setup step run even when an earlier one throws.
        On Error Resume Next
        Me.Dock = DockStyle.Fill
        Main_Frm.FormTxt.Text = Me.Text
        Main_Frm.CloseAllToolStripMenuItem.Enabled = True
        ' The buttons of the top strip and of every menu panel start black with white text, the
        ' unselected look that ShowSection restores.
        For Each P As Control In New Control() {Top_Pnl, InitialSetup_Pnl, Imports_Pnl, Tools_Pnl, Accounts_Pnl, Options_Pnl}
            For Each B As Button In P.Controls
                B.FlatStyle = FlatStyle.Flat
                B.BackColor = Color.Black
                B.ForeColor = Color.White
            Next
        Next
        ' These are the same resets the panels' VisibleChanged handlers make, followed by one
        ' layout pass.
        Cancel()
        CancelCust()
        Resizing()
    End Sub

    Private Sub Control_Frm_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        On Error Resume Next
        Main_Frm.FormTxt.Text = Me.Text
        ' Each activation re-enables Main_Frm's Back and Home controls and shows the directed help
        ' button.
        Main_Frm.Back_Btm.Enabled = True
        Main_Frm.Home_Btm.Enabled = True
        Main_Frm.Home_Tsm.Enabled = True
        Main_Frm.Back_Tsm.Enabled = True
        Main_Frm.DirectedHelp_Btm.Visible = True
        Main_Frm.Status_Lbl.Text = "Ready"
    End Sub

    ' Callers bring the form forward with Focus, which on Mono leaves another MDI child in front.
    Private Sub Control_Frm_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.GotFocus
        ' Activate is called only when this form is not already the active child, so it does not
        ' repeat once the form is in front.
        If MdiParent IsNot Nothing AndAlso MdiParent.ActiveMdiChild IsNot Me Then Activate()
    End Sub

    Private Sub Control_Frm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If EditMode Or CreateMode Then
            ' The box offers YesNoCancel, but only Yes lets the form close; No and Cancel both
            ' keep it open with the entry.
            If MsgBox("This entry is not saved yet. Are you sure you want to exit without saving it?", MsgBoxStyle.YesNoCancel, Me.Text) <> MsgBoxResult.Yes Then e.Cancel = True
        End If
    End Sub

    Private Sub Control_Frm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the caption this form set in Load and Activated.
        Main_Frm.FormTxt.Text = ""
    End Sub

    ''' <summary>The panels are docked, so a new size only needs a new layout.</summary>
    Public Sub Resizing()
        On Error Resume Next
        Me.PerformLayout()
    End Sub
#End Region

#Region "J1 Database configuration"
    Private Sub DBConfig_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DBConfig_Btm.Click
        If ShowSection(Nothing, DBConfig_Pnl, Me.Text & " - Initial Setup - Database Configuration", DBConfig_Btm) Then ShowDBState()
    End Sub

    Private Sub ShowDBState()
        ' DBCheck runs first so DBConnected and SubFolderPath are current. The & "" shows an empty
        ' box when no folder is known.
        DBCheck()
        Folder_Txt.Text = SubFolderPath & ""
        If DBConnected Then
            DBState_Lbl.Text = "Connected to the ELLEVIO database in " & SubFolderPath
        Else
            DBState_Lbl.Text = "Not connected. Choose the shared data folder and click Connect."
        End If
    End Sub

    Private Sub Browse_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Browse_Btm.Click
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then Folder_Txt.Text = FolderBrowserDialog1.SelectedPath
    End Sub

    ''' <summary>
    ''' Puts the database in Folder\ETARDB (copying the one beside the program unless the folder
    ''' already holds one), writes the folder as the first line of the connection-string file and
    ''' connects.
    ''' </summary>
    Private Sub Connect_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Connect_Btm.Click
        Try
            ' Trailing slashes are removed so the folder joins "\ETARDB" with exactly one
            ' backslash; for example, "C:\Shared\" becomes "C:\Shared".
            Dim Folder As String = Trim(Folder_Txt.Text).TrimEnd("\"c, "/"c)
            If Folder = "" OrElse Not Directory.Exists(Folder) Then
                MsgBox("Please choose an existing folder for the ELLEVIO database!", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            ' Other windows close before the database location changes. If one stays open, nothing
            ' is changed.
            If Not CloseOtherForms() Then Exit Sub
            Directory.CreateDirectory(Folder & "\ETARDB")
            ' A database already in that folder is kept and used as it is. Only a missing one is
            ' copied from PFFolderPath, and CreateDirectory above does nothing when the folder
            ' exists.
            If Not File.Exists(Folder & "\ETARDB" & DBFileName) Then File.Copy(PFFolderPath & DBFileName, Folder & "\ETARDB" & DBFileName)
            Dim Lines As New List(Of String)
            ' Only the first line of the connection-string file is replaced, and any further lines
            ' are written back unchanged. A missing or empty file gets the folder as its single
            ' line.
            If File.Exists(LocalFolderPath & ConnStringFileName) Then Lines.AddRange(File.ReadAllLines(LocalFolderPath & ConnStringFileName))
            If Lines.Count = 0 Then Lines.Add(Folder) Else Lines(0) = Folder
            File.WriteAllLines(LocalFolderPath & ConnStringFileName, Lines)
            ' The connection is checked again. Settings, main-window options and the caption are
            ' reloaded only when the new connection works, and the panel shows the result either
            ' way.
            DBCheck()
            If DBConnected Then
                InitialSettings.GetInitialSettings()
                Main_Frm.GetSettings()
                Main_Frm.Text = If(InitialSettings.CompanyName & "" <> "", InitialSettings.CompanyName & " - ELLEVIO", "ELLEVIO")
            End If
            ShowDBState()
        Catch ex As Exception
            MsgBox(ex.Message, , Me.Text)
        End Try
    End Sub
#End Region

#Region "J2 Company information"
    Private Sub CompanyInfo_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CompanyInfo_Btm.Click
        If Not NeedDB() Then Exit Sub
        If ShowSection(Nothing, CompanyInfo_Pnl, Me.Text & " - Initial Setup - Company Information", CompanyInfo_Btm) Then LoadCompanyInfo()
    End Sub

    Private Sub LoadCompanyInfo()
        ' Loading stays True while the boxes are filled, so Company_TextChanged marks no edit.
        ' EditMode is cleared last, which is also how Cancel discards typed changes.
        Loading = True
        InitialSettings.GetInitialSettings()
        CompanyName_Txt.Text = InitialSettings.CompanyName & ""
        CompanyStreet_Txt.Text = InitialSettings.CompanyStreet & ""
        CompanyCity_Txt.Text = InitialSettings.CompanyCity & ""
        CompanyZipCode_Txt.Text = InitialSettings.CompanyZipCode & ""
        CompanyCountry_Txt.Text = InitialSettings.CompanyCountry & ""
        CompanyPhoneNo_Txt.Text = InitialSettings.CompanyPhoneNo & ""
        CompanyFaxNo_Txt.Text = InitialSettings.CompanyFaxNo & ""
        CompanyEmail_Txt.Text = InitialSettings.CompanyEmail & ""
        CompanyWebsite_Txt.Text = InitialSettings.CompanyWebsite & ""
        Loading = False
        EditMode = False
    End Sub

    Private Sub Company_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CompanyName_Txt.TextChanged, CompanyStreet_Txt.TextChanged, CompanyCity_Txt.TextChanged,
            CompanyZipCode_Txt.TextChanged, CompanyCountry_Txt.TextChanged, CompanyPhoneNo_Txt.TextChanged, CompanyFaxNo_Txt.TextChanged, CompanyEmail_Txt.TextChanged, CompanyWebsite_Txt.TextChanged
        ' Typing counts as an edit only outside LoadCompanyInfo and only while the company panel
        ' is shown.
        If Not Loading And CompanyInfo_Pnl.Visible Then EditMode = True
    End Sub

    Private Sub CompanyCancel_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CompanyCancel_Btm.Click
        LoadCompanyInfo()
    End Sub

    Private Sub CompanySave_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CompanySave_Btm.Click
        Try
            ' Only the company name is required, and spaces alone count as empty.
            If Trim(CompanyName_Txt.Text) = "" Then
                MsgBox("Please enter the company name!", MsgBoxStyle.Exclamation, Me.Text)
                CompanyName_Txt.Focus()
                Exit Sub
            End If
            Dim CN As Connection = NewConnection(), RS As New Recordset
            ' OpenInitialSettings makes the row current or adds one, so Update below either
            ' changes or creates the settings row.
            OpenInitialSettings(RS, CN)
            ' Only the name is trimmed; the other fields are stored as typed.
            RS.Fields("CompanyName").Value = Trim(CompanyName_Txt.Text)
            RS.Fields("CompanyStreet").Value = CompanyStreet_Txt.Text
            RS.Fields("CompanyCity").Value = CompanyCity_Txt.Text
            RS.Fields("CompanyZipCode").Value = CompanyZipCode_Txt.Text
            RS.Fields("CompanyCountry").Value = CompanyCountry_Txt.Text
            RS.Fields("CompanyPhoneNo").Value = CompanyPhoneNo_Txt.Text
            RS.Fields("CompanyFaxNo").Value = CompanyFaxNo_Txt.Text
            RS.Fields("CompanyEmail").Value = CompanyEmail_Txt.Text
            RS.Fields("CompanyWebsite").Value = CompanyWebsite_Txt.Text
            RS.Fields("CompanySet").Value = True
            RS.Update()
            RS.Close()
            CN.Close()
            ' Reloading refreshes InitialSettings and clears EditMode before the main caption is
            ' rebuilt from the saved name.
            LoadCompanyInfo()
            Main_Frm.Text = InitialSettings.CompanyName & " - ELLEVIO"
            Main_Frm.Status_Lbl.Text = "Company information saved."
        Catch ex As Exception
            MsgBox(ex.Message, , Me.Text)
        End Try
    End Sub
#End Region

#Region "J5 Local settings"
    Private Sub LocalSettings_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LocalSettings_Btm.Click
        Try
            If Not NeedDB() Then Exit Sub
            If Not ShowSection(Nothing, LocalSettings_Pnl, Me.Text & " - Initial Setup - Local Settings", LocalSettings_Btm) Then Exit Sub
            Dim CN As Connection = NewConnection(), RS As New Recordset
            Curr_Cbx.Items.Clear()
            ' The currency list is refilled on every visit from Curr, sorted by Country_Curr, by
            ' walking RecordCount rows with MoveNext.
            RS.Open("select * from Curr order by Curr.Country_Curr", CN, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            For i As Integer = 1 To RS.RecordCount
                Curr_Cbx.Items.Add(RS.Fields("Country_Curr").Value)
                RS.MoveNext()
            Next
            RS.Close()
            OpenInitialSettings(RS, CN)
            TaxRate_Txt.Text = RS.Fields("TaxRate").Value & ""
            ' IndexOf returns -1 when the saved currency is empty or not in the list, which leaves
            ' nothing selected.
            Curr_Cbx.SelectedIndex = Curr_Cbx.Items.IndexOf(RS.Fields("Country_Curr").Value & "")
            RS.Close()
            CN.Close()
        Catch ex As Exception
            MsgBox(ex.Message, , Me.Text)
        End Try
    End Sub

    Private Sub LocalSave_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LocalSave_Btm.Click
        Try
            ' OrElse keeps CDec from running on non-numeric text. For example, "7.5" and "0" pass,
            ' while "-2" and "abc" are refused.
            If Not IsNumeric(TaxRate_Txt.Text) OrElse CDec(TaxRate_Txt.Text) < 0 Then
                MsgBox("Please enter the tax rate as a percentage, e.g. 7.5!", MsgBoxStyle.Exclamation, Me.Text)
                TaxRate_Txt.Focus()
                Exit Sub
            End If
            Dim CN As Connection = NewConnection(), RS As New Recordset
            OpenInitialSettings(RS, CN)
            RS.Fields("TaxRate").Value = CDec(TaxRate_Txt.Text)
            ' The combo box text is stored as shown, which is empty when no currency is chosen.
            RS.Fields("Country_Curr").Value = Curr_Cbx.Text
            RS.Update()
            RS.Close()
            CN.Close()
            ' Reloaded so InitialSettings holds the tax rate and currency just saved.
            InitialSettings.GetInitialSettings()
            Main_Frm.Status_Lbl.Text = "Local settings saved."
        Catch ex As Exception
            MsgBox(ex.Message, , Me.Text)
        End Try
    End Sub
#End Region

End Class
