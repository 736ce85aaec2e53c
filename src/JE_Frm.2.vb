' Runs a journal-entry form that sits inside a main shell window (Main_Frm). On load it builds the
' five-column entry grid and fills the fiscal-year list. On activation, focus, deactivation and
' closing it copies its caption, status text and button states into the shell's menus and toolbar.
' PopulateAccounts fills the Account and AccID combo columns from the COA table in one pass, so
' the same index in both lists refers to the same account. While EditMode is set, closing asks for
' confirmation, and starting a cell edit disables Save, enables Validate and highlights the header
' of the column being edited.
Imports ADODB

Partial Public Class JE_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs each time the form comes to the front. GetSettings is called before ActivateMainMenu,
    ''' which then copies this form's button states into the shell menu.
    ''' </summary>
    Private Sub JE_Frm_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        Try

            Main_Frm.FormTxt.Text = Me.Text

            Call GetSettings()
            Call ActivateMainMenu()
            CreateNewfromAccSelect = False
            Main_Frm.Back_Btm.Enabled = True
            Main_Frm.Home_Btm.Enabled = True
            Main_Frm.Home_Tsm.Enabled = True
            Main_Frm.Back_Tsm.Enabled = True
            Main_Frm.DirectedHelp_Btm.Visible = True
            Main_Frm.Status_Lbl.Text = "Ready"
            ' In edit mode the fiscal-year list is rebuilt from FYs without losing the choice. For
            ' example, if "FY1" is showing, it is stored in FiscalYear before Items.Clear and
            ' written back after the refill. If FYSet is False, the list stays empty after
            ' clearing.
            If EditMode And FiscalYear_Cbx.Text <> "" Then
                FiscalYear = FiscalYear_Cbx.Text
                FiscalYear_Cbx.Items.Clear()
                If FYSet Then
                    For i = 0 To FYs.Count - 1
                        FiscalYear_Cbx.Items.Add(FYs(i))
                    Next
                    FiscalYear_Cbx.Text = FiscalYear
                End If

            End If
            ' A "...Setup..." entry in the list means the years were never loaded, so they are
            ' loaded again, but only outside edit mode.
            If EditMode = False And FiscalYear_Cbx.Items.Contains("...Setup...") Then
                Call PopulateFiscalYear()
            End If

        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Each of the seven toolbar buttons (New, Edit, Save, Cancel, Delete, Validate, Reverse)
    ''' passes its Enabled state to the shell menu item of the same role, so the menu offers only
    ''' what the form offers. This form also shows Copy and Reverse in the menu and hides the export
    ''' items.
    ''' </summary>
    Private Sub ActivateMainMenu()
        On Error Resume Next
        Main_Frm.Entry_Mnu.Visible = True
        Main_Frm.Entry_Mnu.Text = Me.Text
        If New_Btm.Enabled Then
            Main_Frm.New_Tsm.Enabled = True
        Else
            Main_Frm.New_Tsm.Enabled = False
        End If
        If Edit_Btm.Enabled Then
            Main_Frm.Edit_tsm.Enabled = True
        Else
            Main_Frm.Edit_tsm.Enabled = False
        End If
        If Save_Btm.Enabled Then
            Main_Frm.Save_Tsm.Enabled = True
        Else
            Main_Frm.Save_Tsm.Enabled = False
        End If
        If Cancel_Btm.Enabled Then
            Main_Frm.Cancel_Tsm.Enabled = True
        Else
            Main_Frm.Cancel_Tsm.Enabled = False
        End If
        If Delete_Btm.Enabled Then
            Main_Frm.Delete_Tsm.Enabled = True
        Else
            Main_Frm.Delete_Tsm.Enabled = False
        End If
        If Validate_Btm.Enabled Then
            Main_Frm.Validate_Tsm.Enabled = True
        Else
            Main_Frm.Validate_Tsm.Enabled = False
        End If
        If Reverse_Btm.Enabled Then
            Main_Frm.Reverse_Tsm.Enabled = True
        Else
            Main_Frm.Reverse_Tsm.Enabled = False
        End If
        Main_Frm.Copy_Tsm.Visible = True
        Main_Frm.Reverse_Tsm.Visible = True
        Main_Frm.ExportToExcel_Tsm.Visible = False
        Main_Frm.ExportToPDF_Tsm.Visible = False
        Main_Frm.ExportSeprator.Visible = False
    End Sub

    ''' <summary>
    ''' Activated shows the entry menu and this hides it, so the menu is visible only while this
    ''' form is active.
    ''' </summary>
    Private Sub JE_Frm_Deactivate(sender As Object, e As System.EventArgs) Handles Me.Deactivate
        On Error Resume Next
        Main_Frm.Entry_Mnu.Visible = False
    End Sub

    Private Sub Entry_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        Main_Frm.Save_Tsm.Enabled = False
        Main_Frm.Copy_Tsm.Enabled = False
        Main_Frm.FormTxt.Text = ""
    End Sub
    ''' <summary>
    ''' The prompt appears only in EditMode. Any answer other than Yes, whether No or Cancel, sets
    ''' e.Cancel, so only Yes lets the form close.
    ''' </summary>
    Private Sub JE_Frm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        If EditMode = True Then
            If MsgBox("This transaction is not saved yet. Are you sure you want to exit without saving this transaction?", MsgBoxStyle.YesNoCancel, Me.Text) <> vbYes Then
                e.Cancel = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Repeats the shell resets from Activated, but does not reload settings, refresh the menu or
    ''' touch the fiscal-year list.
    ''' </summary>
    Private Sub JE_Frm_GotFocus(sender As Object, e As System.EventArgs) Handles Me.GotFocus
        Try

            Main_Frm.FormTxt.Text = Me.Text
            CreateNewfromAccSelect = False
            Main_Frm.Back_Btm.Enabled = True
            Main_Frm.Home_Btm.Enabled = True
            Main_Frm.Home_Tsm.Enabled = True
            Main_Frm.Back_Tsm.Enabled = True
            Main_Frm.Status_Lbl.Text = "Ready"
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The panel fills the form's width and leaves room at the bottom for Control_Stp plus a
    ''' 3-pixel gap. For example, a form height of 600 with a 25-pixel strip gives a panel height of
    ''' 600 - 25 - 3 = 572.
    ''' </summary>
    Public Sub Resizing()
        On Error Resume Next
        Main_Pnl.Left = 0
        Main_Pnl.Width = Me.Width
        Main_Pnl.Height = Me.Height - Control_Stp.Height - 3
    End Sub
    ''' <summary>
    ''' Docks the form to fill its container, sizes Main_Pnl with the same formula as Resizing, and
    ''' shows Info_Pnl according to ShowInfo.
    ''' </summary>
    Private Sub Entry_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Me.Dock = DockStyle.Fill
        Main_Frm.FormTxt.Text = Me.Text
        Main_Frm.CloseAllToolStripMenuItem.Enabled = True
        Main_Pnl.Left = 0
        Main_Pnl.Width = Me.Width
        Main_Pnl.Height = Me.Height - Control_Stp.Height - 3
        If ShowInfo Then
            Info_Pnl.Visible = True
        Else
            Info_Pnl.Visible = False
        End If

        Dim Newf As New Font("Level0f", 8.25, FontStyle.Bold)

        ' TransType is set before GetInitialSettings runs. Initial settings are read only when
        ' DBConnected is True.
        TransType = "JE"

        If DBConnected Then
            Call GetInitialSettings()
        End If

        ' With header visual styles on, WinForms ignores header BackColor, so they are switched
        ' off first for the WhiteSmoke headers to show.
        DG_Entry.EnableHeadersVisualStyles = False
        Account.HeaderCell.Style.BackColor = Color.WhiteSmoke
        AccID.HeaderCell.Style.BackColor = Color.WhiteSmoke
        DrCR.HeaderCell.Style.BackColor = Color.WhiteSmoke
        Account.HeaderCell.Style.ForeColor = Color.Black
        AccID.HeaderCell.Style.ForeColor = Color.Black
        DrCR.HeaderCell.Style.ForeColor = Color.Black
        Amount.HeaderCell.Style.BackColor = Color.WhiteSmoke
        Amount.HeaderCell.Style.ForeColor = Color.Black
        ' The "C" format shows amounts as currency, using the current culture's symbol and decimal
        ' places.
        Amount.DefaultCellStyle.Format = "C"
        Desc.HeaderCell.Style.BackColor = Color.WhiteSmoke
        Desc.HeaderCell.Style.ForeColor = Color.Black
        DG_Entry.AllowUserToResizeRows = False
        DG_Entry.CellBorderStyle = DataGridViewCellBorderStyle.Raised
        DG_Entry.GridColor = Color.Silver
        DG_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke

        DG_Entry.DefaultCellStyle.SelectionBackColor = Color.CadetBlue

        Account.HeaderText = "Account Name"
        Account.Name = "Account"
        Account.Width = 150
        Account.SortMode = DataGridViewColumnSortMode.NotSortable

        AccID.HeaderText = "Account ID"
        AccID.Name = "AccountID"
        AccID.Width = 100
        AccID.SortMode = DataGridViewColumnSortMode.NotSortable

        DrCR.HeaderText = "Dr/Cr"
        DrCR.Width = 50
        DrCR.SortMode = DataGridViewColumnSortMode.NotSortable

        Amount.HeaderText = "Amount"
        Amount.Name = "Amount"
        Amount.Width = 100
        Amount.SortMode = DataGridViewColumnSortMode.NotSortable

        ' Columns can be looked up by the names "Account", "AccountID", "Amount" and "Line
        ' Description". The description column's header text is not set here.
        Desc.Name = "Line Description"
        Desc.SortMode = DataGridViewColumnSortMode.NotSortable
        Desc.MaxInputLength = 255
        Desc.Width = 235

        AccID.DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
        AccID.FlatStyle = FlatStyle.Flat
        AccID.AutoComplete = True
        Account.DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
        Account.FlatStyle = FlatStyle.Flat
        Account.AutoComplete = True
        DrCR.DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
        DrCR.FlatStyle = FlatStyle.Flat
        DrCR.Items.Add("Dr")
        DrCR.Items.Add("Cr")

        ' The order in which columns are added fixes the indexes used by the cell handlers: 0
        ' Account, 1 AccID, 2 DrCR, 3 Amount, 4 Desc.
        DG_Entry.Columns.Add(Account)
        DG_Entry.Columns.Add(AccID)
        DG_Entry.Columns.Add(DrCR)
        DG_Entry.Columns.Add(Amount)
        DG_Entry.Columns.Add(Desc)

        ' The fiscal-year list is filled only after the grid is built. The opening status message
        ' is also kept in InfoAll.
        Call PopulateFiscalYear()
        NewInfo = "Click the New Button to create a new transaction"
        Main_Frm.Status_Lbl.Text = NewInfo
        InfoAll = Main_Frm.Status_Lbl.Text
        TransNo_Txt.Focus()

    End Sub
    ''' <summary>
    ''' Clears both combo lists, then loads every COA row whose Type is 'Account', except the
    ''' account equal to ProfitAccID. Rows are sorted by the level columns. Each record adds its
    ''' Acc_ID and its Account name in the same step, so the two lists stay aligned by position.
    ''' </summary>
    Public Sub PopulateAccounts()
        On Error GoTo PopulateAccounts_Err
        Dim Cn As Connection

        Dim Rs As Recordset
        Dim Cmd As Command
        Dim sSQL As String
        Dim iCount As Integer

        Cn = New Connection
        Rs = New Recordset
        AccID.Items.Clear()
        Account.Items.Clear()
        sSQL = "select * from COA where COA.Type ='Account' and COA.Acc_ID <> ? Order by " _
        & "COA.levelA,COA.Level0, COA.Level1, COA.Level2, COA.Level3 , COA.Level"

        With Cn
            .ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
            .Open()
        End With
        Cmd = New Command
        Cmd.ActiveConnection = Cn
        Cmd.CommandText = sSQL
        ' Concatenating an empty string turns a Nothing ProfitAccID into text, so the parameter
        ' always receives a string of at most 255 characters.
        Cmd.Parameters.Append(Cmd.CreateParameter("AccID", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, ProfitAccID & ""))
        With Rs
            ' A static cursor is used so RecordCount gives the real row count. With a forward-only
            ' cursor, ADO reports -1 and the loop would not run.
            .Open(Cmd, , CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            If .RecordCount > 0 Then
                .MoveFirst()
                For iCount = 0 To .RecordCount - 1
                    AccID.Items.Add(.Fields("Acc_ID").Value)
                    Account.Items.Add(.Fields("Account").Value)
                    .MoveNext()
                Next
            End If
            .Close()
        End With
        Cn.Close()
        Exit Sub
' Closes the recordset and connection only if they are still open, then shows the error. Any items
' added before the failure stay in the lists.
PopulateAccounts_Err:
        If Rs IsNot Nothing AndAlso Rs.State <> ObjectStateEnum.adStateClosed Then Rs.Close()
        If Cn IsNot Nothing AndAlso Cn.State <> ObjectStateEnum.adStateClosed Then Cn.Close()
        MsgBox("The account list could not be loaded: " & Err.Description, MsgBoxStyle.Exclamation, Me.Text)
    End Sub

    ''' <summary>
    ''' Every time a cell edit starts, Save is disabled and Validate enabled. All five header fonts
    ''' are reset to regular first, so at most one header is bolded below.
    ''' </summary>
    Private Sub DG_Entry_CellBeginEdit1(sender As Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DG_Entry.CellBeginEdit
        On Error Resume Next
        Dim Newf As New Font("Level0f", 8.25, FontStyle.Regular)
        Dim Newf2 As New Font("Level0f", 8.25, FontStyle.Bold)
        Save_Btm.Enabled = False
        Validate_Btm.Enabled = True
        Account.HeaderCell.Style.Font = Newf
        AccID.HeaderCell.Style.Font = Newf
        DrCR.HeaderCell.Style.Font = Newf
        Amount.HeaderCell.Style.Font = Newf
        Desc.HeaderCell.Style.Font = Newf
        If EditMode = True Then

            ' Only the current column is highlighted, and only if it is not ReadOnly, so locked
            ' columns never get the edit colour.
            If DG_Entry.CurrentCell.ColumnIndex = 0 And DG_Entry.Columns(0).ReadOnly = False Then
                Account.HeaderCell.Style.BackColor = Color.FromArgb(242, 180, 9)
                Account.HeaderCell.Style.ForeColor = Color.White
                Account.HeaderCell.Style.Font = Newf2
            ElseIf DG_Entry.CurrentCell.ColumnIndex = 1 And DG_Entry.Columns(1).ReadOnly = False Then
                AccID.HeaderCell.Style.BackColor = Color.FromArgb(242, 180, 9)
                AccID.HeaderCell.Style.ForeColor = Color.White
                AccID.HeaderCell.Style.Font = Newf2
            ElseIf DG_Entry.CurrentCell.ColumnIndex = 2 And DG_Entry.Columns(2).ReadOnly = False Then
                DrCR.HeaderCell.Style.BackColor = Color.FromArgb(242, 180, 9)
                DrCR.HeaderCell.Style.ForeColor = Color.White
                DrCR.HeaderCell.Style.Font = Newf2
            ElseIf DG_Entry.CurrentCell.ColumnIndex = 3 And DG_Entry.Columns(3).ReadOnly = False Then
                Amount.HeaderCell.Style.BackColor = Color.FromArgb(242, 180, 9)
                Amount.HeaderCell.Style.ForeColor = Color.White
                Amount.HeaderCell.Style.Font = Newf2
            ElseIf DG_Entry.CurrentCell.ColumnIndex = 4 And DG_Entry.Columns(4).ReadOnly = False Then
                Desc.HeaderCell.Style.BackColor = Color.FromArgb(242, 180, 9)
                Desc.HeaderCell.Style.ForeColor = Color.White
                Desc.HeaderCell.Style.Font = Newf2
            End If
        End If


    End Sub

    ''' <summary>
    ''' Acts only in edit mode, and only on an empty, editable cell in the Account or AccID column.
    ''' It records this form's name in AccountList_Frm.FromForm. The Account column also sets
    ''' ShowAccID to False.
    ''' </summary>
    Private Sub DG_Entry_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Entry.CellClick
        On Error Resume Next
        If EditMode = True Then
            DG_Entry.CurrentCell.Selected = True
            If e.ColumnIndex = 1 And DG_Entry.Columns(1).ReadOnly = False Then
                ' In VB, comparing a Nothing value with "" returns True, so the empty cells of a
                ' new row also pass this check.
                If DG_Entry.CurrentCell.Value = "" Then
                    AccountList_Frm.FromForm = Me.Name
                End If
            ElseIf e.ColumnIndex = 0 And DG_Entry.Columns(0).ReadOnly = False Then
                If DG_Entry.CurrentCell.Value = "" Then
                    ShowAccID = False
                    AccountList_Frm.FromForm = Me.Name
                End If
            End If

        End If
    End Sub

    Private Sub DG_Entry_CellContentDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Entry.CellContentDoubleClick
        On Error Resume Next
    End Sub

End Class
