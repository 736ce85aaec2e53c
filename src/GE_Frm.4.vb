' Sets up and runs a general entry form with a debit grid (Dr_Entry) and a credit grid (Cr_Entry),
' and keeps the shared menu and toolbar on Main_Frm in step with it. Load builds the grid columns
' in a fixed order, and the cell handlers find columns by index, so that order must hold. Edit
' state is shared through EditMode and GridType, while InitialSettings supplies the TaxRate used
' when a debit line's gross Total is split into net amount and tax. Closing is guarded while
' EditMode is set, and the focus, deactivate and close events set, hide or clear Main_Frm items
' such as Entry_Mnu, FormTxt and the Save and Copy entries.
Partial Public Class GE_Frm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Mirrors the Enabled state of this form's six action buttons onto the matching Main_Frm menu
    ''' items, shows Entry_Mnu captioned with this form's title, and sets which export, copy and
    ''' reverse items are visible. On Error Resume Next makes any failing assignment be skipped
    ''' while the remaining ones still run.
    ''' </summary>
    Private Sub ActivateMainMenu()
        On Error Resume Next
        Main_Frm.Entry_Mnu.Visible = True
        Main_Frm.Entry_Mnu.Text = Me.Text


        ' Each If/Else pair copies one button's state, so a disabled Save_Btm leaves Save_Tsm
        ' disabled and an enabled one enables it.
        If New_Btm.Enabled = True Then
            Main_Frm.New_Tsm.Enabled = True
        Else
            Main_Frm.New_Tsm.Enabled = False
        End If

        If Edit_Btm.Enabled = True Then
            Main_Frm.Edit_tsm.Enabled = True
        Else
            Main_Frm.Edit_tsm.Enabled = False
        End If

        If Save_Btm.Enabled = True Then
            Main_Frm.Save_Tsm.Enabled = True
        Else
            Main_Frm.Save_Tsm.Enabled = False
        End If

        If Cancel_Btm.Enabled = True Then
            Main_Frm.Cancel_Tsm.Enabled = True
        Else
            Main_Frm.Cancel_Tsm.Enabled = False
        End If

        If Delete_Btm.Enabled = True Then
            Main_Frm.Delete_Tsm.Enabled = True
        Else
            Main_Frm.Delete_Tsm.Enabled = False
        End If

        If Validate_Btm.Enabled = True Then
            Main_Frm.Validate_Tsm.Enabled = True
        Else
            Main_Frm.Validate_Tsm.Enabled = False
        End If

        ' Export and reverse items are hidden for this transaction type, while Copy stays visible.
        Main_Frm.ExportToPDF_Tsm.Visible = False
        Main_Frm.Copy_Tsm.Visible = True
        Main_Frm.Reverse_Tsm.Visible = False
        Main_Frm.ExportToExcel_Tsm.Visible = False
        Main_Frm.ExportToPDF_Tsm.Visible = False
        Main_Frm.ExportSeprator.Visible = False

    End Sub


    ''' <summary>
    ''' Hides the shared Entry_Mnu whenever this form stops being the active one.
    ''' </summary>
    Private Sub GE_Frm_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Main_Frm.Entry_Mnu.Visible = False
    End Sub

    ''' <summary>
    ''' Disables Save and Copy in the main form and blanks its FormTxt caption, which Load and
    ''' GotFocus had set to this form's title.
    ''' </summary>
    Private Sub EX_Frm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Main_Frm.Save_Tsm.Enabled = False
        Main_Frm.Copy_Tsm.Enabled = False
        Main_Frm.FormTxt.Text = ""
    End Sub

    ''' <summary>
    ''' While EditMode is on, only a Yes answer lets the form close. No and Cancel both set
    ''' e.Cancel, so the form stays open with its unsaved entries kept.
    ''' </summary>
    Private Sub EX_Frm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If EditMode Then
            If MsgBox("This transaction is not saved yet. Are you sure you want to exit without saving this transaction?", MsgBoxStyle.YesNoCancel, Me.Text) = MsgBoxResult.Yes Then

            Else
                e.Cancel = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' On focus, puts this form's title back in the main form caption, turns on the Back and Home
    ''' buttons and menu items, resets CreateNewfromAccSelect and shows "Ready". Any exception here
    ''' is swallowed without notice.
    ''' </summary>
    Private Sub EX_Frm_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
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
    ''' Stretches Main_Pnl to the form's width and leaves room below it for Control_Stp plus a
    ''' 3-pixel gap. For example, a form 500 high with a 25-high strip gives a panel 472 high, the
    ''' same arithmetic Load uses.
    ''' </summary>
    Public Sub Resizing()
        On Error Resume Next

        Main_Pnl.Left = 0
        Main_Pnl.Width = Me.Width
        Main_Pnl.Height = Me.Height - Control_Stp.Height - 3

    End Sub

    ''' <summary>
    ''' Runs once when the form opens. It docks the form to fill its parent, sizes the panel, shows
    ''' or hides Info_Pnl from ShowInfo, tags the transaction type "GE", loads settings when a
    ''' database is connected, then styles and adds the columns of both grids. Any exception shows
    ''' its message, and the steps after the failing one are skipped.
    ''' </summary>
    Private Sub EX_Frm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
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

            Dim BoldFont As New Font("Level0f", 8.25, FontStyle.Bold)

            TransType = "GE"

            Dr_Entry.EnableHeadersVisualStyles = False

            ' InitialSettings is consulted again for TaxRate when the Calc button on a debit line
            ' is clicked.
            If DBConnected = True Then
                InitialSettings.GetInitialSettings()
            End If

            'Grid DR Format
            Account.HeaderCell.Style.BackColor = Color.WhiteSmoke
            AccID.HeaderCell.Style.BackColor = Color.WhiteSmoke
            DrCR.HeaderCell.Style.BackColor = Color.WhiteSmoke

            Account.HeaderCell.Style.ForeColor = Color.Black
            AccID.HeaderCell.Style.ForeColor = Color.Black
            DrCR.HeaderCell.Style.ForeColor = Color.Black


            Amount.HeaderCell.Style.BackColor = Color.WhiteSmoke
            Amount.HeaderCell.Style.ForeColor = Color.Black
            ' The "C" format shows values as currency in the current culture.
            Amount.DefaultCellStyle.Format = "C"

            Desc.HeaderCell.Style.BackColor = Color.WhiteSmoke
            Desc.HeaderCell.Style.ForeColor = Color.Black

            Tax.HeaderCell.Style.BackColor = Color.WhiteSmoke
            Tax.HeaderCell.Style.ForeColor = Color.Black
            Tax.DefaultCellStyle.Format = "C"

            Total.HeaderCell.Style.BackColor = Color.WhiteSmoke
            Total.HeaderCell.Style.ForeColor = Color.Black
            Total.DefaultCellStyle.Format = "C"

            AutoCalculateAmt.HeaderCell.Style.BackColor = Color.WhiteSmoke
            AutoCalculateAmt.HeaderCell.Style.ForeColor = Color.Black
            AutoCalculateAmt.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            AccID.DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
            AccID.FlatStyle = FlatStyle.Flat
            AccID.AutoComplete = True

            Account.DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
            Account.FlatStyle = FlatStyle.Flat
            Account.AutoComplete = True


            Account.HeaderText = "Account Name"
            Account.Name = "Account"
            Account.Width = 150
            Account.SortMode = DataGridViewColumnSortMode.NotSortable

            AccID.HeaderText = "Account ID"
            AccID.Name = "AccountID"
            AccID.Width = 80
            AccID.SortMode = DataGridViewColumnSortMode.NotSortable

            ' The Dr/Cr column is hidden and read-only. On the debit grid it is only filled in by
            ' the Calc button, which writes "Dr".
            DrCR.HeaderText = "Dr/Cr"
            DrCR.Width = 40
            DrCR.ReadOnly = True
            DrCR.Visible = False
            DrCR.SortMode = DataGridViewColumnSortMode.NotSortable


            Amount.HeaderText = "Amount"
            Amount.Name = "Amount"
            Amount.Width = 75
            Amount.SortMode = DataGridViewColumnSortMode.NotSortable

            Desc.Name = "Line Description"
            Desc.SortMode = DataGridViewColumnSortMode.NotSortable
            Desc.MaxInputLength = 255
            Desc.Width = 180


            Tax.HeaderText = "Tax"
            Tax.Name = "Tax"
            Tax.Width = 60
            Tax.SortMode = DataGridViewColumnSortMode.NotSortable

            Total.HeaderText = "Total"
            Total.Name = "Total"
            Total.Width = 75
            Total.SortMode = DataGridViewColumnSortMode.NotSortable

            AutoCalculateAmt.HeaderText = "Calc"
            AutoCalculateAmt.Name = "AutoCalculateAmt"
            AutoCalculateAmt.Width = 30
            AutoCalculateAmt.SortMode = DataGridViewColumnSortMode.NotSortable

            Dr_Entry.AllowUserToResizeRows = False
            Dr_Entry.CellBorderStyle = DataGridViewCellBorderStyle.Raised
            Dr_Entry.GridColor = Color.Silver
            Dr_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke
            Dr_Entry.DefaultCellStyle.SelectionBackColor = Color.CadetBlue

            ' Adding Columns to the datagrid
            Dr_Entry.Columns.Add(Account)
            ' Together with the Account column added just above, the order of these Add calls
            ' fixes the indexes the handlers rely on: 0 Account, 1 AccountID, 2 Dr/Cr, 3 Amount, 4
            ' Line Description, 5 Tax, 6 Total, 7 Calc.
            Dr_Entry.Columns.Add(AccID)
            Dr_Entry.Columns.Add(DrCR)
            Dr_Entry.Columns.Add(Amount)
            Dr_Entry.Columns.Add(Desc)
            Dr_Entry.Columns.Add(Tax)
            Dr_Entry.Columns.Add(Total)
            Dr_Entry.Columns.Add(AutoCalculateAmt)

            'Grid Cr Format
            Cr_Entry.EnableHeadersVisualStyles = False
            AccID2.DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
            AccID2.FlatStyle = FlatStyle.Flat
            AccID2.AutoComplete = True

            Account2.DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
            Account2.FlatStyle = FlatStyle.Flat
            Account2.AutoComplete = True


            Account2.HeaderCell.Style.BackColor = Color.WhiteSmoke
            AccID2.HeaderCell.Style.BackColor = Color.WhiteSmoke
            DrCr2.HeaderCell.Style.BackColor = Color.WhiteSmoke

            Account2.HeaderCell.Style.ForeColor = Color.Black
            AccID2.HeaderCell.Style.ForeColor = Color.Black
            DrCr2.HeaderCell.Style.ForeColor = Color.Black


            Amount2.HeaderCell.Style.BackColor = Color.WhiteSmoke
            Amount2.HeaderCell.Style.ForeColor = Color.Black
            Amount2.DefaultCellStyle.Format = "C"

            Desc2.HeaderCell.Style.BackColor = Color.WhiteSmoke
            Desc2.HeaderCell.Style.ForeColor = Color.Black

            ' These lines style the debit grid's Tax and Total columns again, since the credit
            ' grid gets neither column.
            Tax.HeaderCell.Style.BackColor = Color.WhiteSmoke
            Tax.HeaderCell.Style.ForeColor = Color.Black
            Tax.DefaultCellStyle.Format = "C"

            Total.HeaderCell.Style.BackColor = Color.WhiteSmoke
            Total.HeaderCell.Style.ForeColor = Color.Black
            Total.DefaultCellStyle.Format = "C"

            Account2.HeaderText = "Account Name"
            Account2.Name = "Account"
            Account2.Width = 150
            Account2.SortMode = DataGridViewColumnSortMode.NotSortable

            AccID2.HeaderText = "Account ID"
            AccID2.Name = "AccountID"
            AccID2.Width = 80
            AccID2.SortMode = DataGridViewColumnSortMode.NotSortable

            DrCr2.HeaderText = "Dr/Cr"
            DrCr2.Width = 40
            DrCr2.ReadOnly = True
            DrCr2.Visible = False
            DrCr2.SortMode = DataGridViewColumnSortMode.NotSortable


            Amount2.HeaderText = "Amount"
            Amount2.Name = "Amount"
            Amount2.Width = 75
            Amount2.SortMode = DataGridViewColumnSortMode.NotSortable

            Desc2.Name = "Line Description"
            Desc2.SortMode = DataGridViewColumnSortMode.NotSortable
            Desc2.MaxInputLength = 255
            ' The credit description is wider (345 against 180), as this grid has no Tax, Total or
            ' Calc columns.
            Desc2.Width = 345


            Cr_Entry.AllowUserToResizeRows = False
            Cr_Entry.CellBorderStyle = DataGridViewCellBorderStyle.Raised
            Cr_Entry.GridColor = Color.Silver
            Cr_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke
            Cr_Entry.DefaultCellStyle.SelectionBackColor = Color.CadetBlue

            ' Adding Columns to the datagrid
            Cr_Entry.Columns.Add(Account2)
            ' The credit grid gets five columns, in the same 0–4 order as the first five of the
            ' debit grid.
            Cr_Entry.Columns.Add(AccID2)
            Cr_Entry.Columns.Add(DrCr2)
            Cr_Entry.Columns.Add(Amount2)
            Cr_Entry.Columns.Add(Desc2)
            ' Leaves the credit grid with no cell shown as selected when it first appears.
            Cr_Entry.ClearSelection()

            PopulateFiscalYear()

            NewInfo = "Click the New Button to create a new transaction"
            Main_Frm.Status_Lbl.Text = NewInfo
            ' InfoAll keeps a copy of the starting status text.
            InfoAll = Main_Frm.Status_Lbl.Text

            TransNo_Txt.Focus()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub


    ''' <summary>
    ''' Any edit in the debit grid disables Save and enables Validate. It then resets every header
    ''' font to regular and, in EditMode, marks the header of the column being edited in amber,
    ''' white and bold if that column is editable. Static keeps the two fonts across calls, so they
    ''' are created only once.
    ''' </summary>
    Private Sub Dr_Entry_CellBeginEdit1(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles Dr_Entry.CellBeginEdit
        On Error Resume Next

        Static RegFont As New Font("Level0f", 8.25, FontStyle.Regular)
        Static BoldFont As New Font("Level0f", 8.25, FontStyle.Bold)
        Save_Btm.Enabled = False
        Validate_Btm.Enabled = True

        Account.HeaderCell.Style.Font = RegFont
        AccID.HeaderCell.Style.Font = RegFont
        DrCR.HeaderCell.Style.Font = RegFont
        Amount.HeaderCell.Style.Font = RegFont
        Desc.HeaderCell.Style.Font = RegFont
        Tax.HeaderCell.Style.Font = RegFont
        Total.HeaderCell.Style.Font = RegFont

        If EditMode Then
            ' VB's And evaluates both sides. For example, starting to edit an Amount cell (index
            ' 3) in an editable column highlights only the Amount header.
            If Dr_Entry.CurrentCell.ColumnIndex = 0 And Dr_Entry.Columns(0).ReadOnly = False Then

                Account.HeaderCell.Style.BackColor = Color.FromArgb(242, 180, 9)
                Account.HeaderCell.Style.ForeColor = Color.White
                Account.HeaderCell.Style.Font = BoldFont

            ElseIf Dr_Entry.CurrentCell.ColumnIndex = 1 And Dr_Entry.Columns(1).ReadOnly = False Then

                AccID.HeaderCell.Style.BackColor = Color.FromArgb(242, 180, 9)
                AccID.HeaderCell.Style.ForeColor = Color.White
                AccID.HeaderCell.Style.Font = BoldFont


            ElseIf Dr_Entry.CurrentCell.ColumnIndex = 2 And Dr_Entry.Columns(2).ReadOnly = False Then
                DrCR.HeaderCell.Style.BackColor = Color.FromArgb(242, 180, 9)
                DrCR.HeaderCell.Style.ForeColor = Color.White
                DrCR.HeaderCell.Style.Font = BoldFont


            ElseIf Dr_Entry.CurrentCell.ColumnIndex = 3 And Dr_Entry.Columns(3).ReadOnly = False Then
                Amount.HeaderCell.Style.BackColor = Color.FromArgb(242, 180, 9)
                Amount.HeaderCell.Style.ForeColor = Color.White
                Amount.HeaderCell.Style.Font = BoldFont


            ElseIf Dr_Entry.CurrentCell.ColumnIndex = 4 And Dr_Entry.Columns(4).ReadOnly = False Then
                Desc.HeaderCell.Style.BackColor = Color.FromArgb(242, 180, 9)
                Desc.HeaderCell.Style.ForeColor = Color.White
                Desc.HeaderCell.Style.Font = BoldFont


            ElseIf Dr_Entry.CurrentCell.ColumnIndex = 5 And Dr_Entry.Columns(5).ReadOnly = False Then
                Tax.HeaderCell.Style.BackColor = Color.FromArgb(242, 180, 9)
                Tax.HeaderCell.Style.ForeColor = Color.White
                Tax.HeaderCell.Style.Font = BoldFont


            ElseIf Dr_Entry.CurrentCell.ColumnIndex = 6 And Dr_Entry.Columns(6).ReadOnly = False Then
                Total.HeaderCell.Style.BackColor = Color.FromArgb(242, 180, 9)
                Total.HeaderCell.Style.ForeColor = Color.White
                Total.HeaderCell.Style.Font = BoldFont

            End If
            ' Records the debit grid as the grid in use.
            GridType = "DrGrid"

        End If

    End Sub

    ''' <summary>
    ''' In EditMode, a click on an empty Account ID (1) or Account (0) cell in an editable column
    ''' fills AccountList_Frm's FromForm and AccTag with this form's name and DrAccount. The Account
    ''' column also clears ShowAccID. An unset cell value compares equal to "" under VB's loose
    ''' comparison, so new rows count as empty too.
    ''' </summary>
    Private Sub Dr_Entry_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dr_Entry.CellClick
        On Error Resume Next
        If EditMode Then

            Dr_Entry.CurrentCell.Selected = True
            ' The column index comes from the event args, while the emptiness test reads
            ' CurrentCell, which the grid has moved to the clicked cell by this point.
            If e.ColumnIndex = 1 And Dr_Entry.Columns(1).ReadOnly = False Then
                If Dr_Entry.CurrentCell.Value = "" Then

                    AccountList_Frm.FromForm = Me.Name
                    AccountList_Frm.AccTag = DrAccount

                End If

            ElseIf e.ColumnIndex = 0 And Dr_Entry.Columns(0).ReadOnly = False Then
                If Dr_Entry.CurrentCell.Value = "" Then
                    ShowAccID = False
                    AccountList_Frm.FromForm = Me.Name
                    AccountList_Frm.AccTag = DrAccount
                End If
            End If

            GridType = "DrGrid"

        End If
    End Sub

    ''' <summary>
    ''' Handles a click on the Calc button in column 7 of a data row; e.RowIndex &gt;= 0 excludes
    ''' the header. The gross Total in column 6 must be numeric, otherwise nothing changes.
    ''' </summary>
    Private Sub Dr_Entry_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dr_Entry.CellContentClick
        On Error Resume Next
        If EditMode Then
            If e.RowIndex >= 0 Then
                If e.ColumnIndex = 7 Then
                    If IsNumeric(Dr_Entry.Item(6, e.RowIndex).Value) = True Then

                        ' split the gross total into net amount and tax
                        Dim BaseTotal As Decimal = Dr_Entry.Item(6, e.RowIndex).Value
                        Dim NetAmount As Decimal
                        Dim TaxAmount As Decimal

                        ' Takes the tax back out of a gross figure using Decimal arithmetic. With
                        ' TaxRate 15 and Total 115, NetAmount is 115 / 1.15 = 100 and TaxAmount is
                        ' 115 − 100 = 15.
                        NetAmount = BaseTotal / (1 + (InitialSettings.TaxRate / 100))
                        TaxAmount = BaseTotal - NetAmount

                        ' assign values back to corresponding cells
                        Dr_Entry.Item(3, e.RowIndex).Value = NetAmount
                        ' Net goes to Amount (3), tax to Tax (5), and the hidden Dr/Cr column (2)
                        ' is marked "Dr".
                        Dr_Entry.Item(5, e.RowIndex).Value = TaxAmount
                        Dr_Entry.Item(2, e.RowIndex).Value = "Dr"

                    End If
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Double-clicking cell content in the debit grid triggers no action.
    ''' </summary>
    Private Sub Dr_Entry_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Dr_Entry.CellContentDoubleClick
        On Error Resume Next

    End Sub


End Class
