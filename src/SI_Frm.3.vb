' Runs an invoice entry form: loading fills the customer and fiscal-year lists, builds a line-item
' grid of quantity, description, unit price and total, and shows company details from the
' settings. Grid handlers limit numeric cells to digits and one decimal point and set each row's
' total to quantity times unit price. Calculations then sums the row totals into subtotal, tax and
' invoice total. Each activation re-reads settings and copies the form's toolbar button states
' onto the main form's menu, which deactivation hides again. EditMode decides whether edits are
' highlighted, totals recomputed and closing confirmed; fiscal-year lists come from FYSet, FYs and
' CurrentFY.
Imports VB = Microsoft.VisualBasic
Partial Public Class SI_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs every time the form gets focus, so settings changed on other forms are picked up here;
    ''' any exception is swallowed and skips the rest of the refresh.
    ''' </summary>
    Private Sub SI_FrmActivated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            If DBConnected Then
                GetInitialSettings()
            End If
            GetSettings()


            My.Forms.Main_Frm.FormTxt.Text = Me.Text
            ActivateMainMenu()
            My.Forms.Main_Frm.Back_Btm.Enabled = True
            My.Forms.Main_Frm.Home_Btm.Enabled = True
            My.Forms.Main_Frm.Home_Tsm.Enabled = True
            My.Forms.Main_Frm.Back_Tsm.Enabled = True
            My.Forms.Main_Frm.DirectedHelp_Btm.Visible = True

            My.Forms.Main_Frm.Status_Lbl.Text = "Ready"
            TransNo_Txt.Focus()
            ' While editing, the chosen year is kept in FiscalYear before the list is cleared and
            ' is put back after refilling from FYs, so an entry in progress keeps its year; with
            ' FYSet false the list is left empty.
            If EditMode = True And FiscalYear_Cbx.Text <> "" Then
                FiscalYear = FiscalYear_Cbx.Text
                FiscalYear_Cbx.Items.Clear()
                If FYSet = True Then
                    For i = 0 To FYs.Count - 1
                        FiscalYear_Cbx.Items.Add(FYs(i))

                    Next
                    FiscalYear_Cbx.Text = FiscalYear
                End If
            End If
            ' A "...Setup..." entry means no fiscal years were set up when the list was last
            ' filled, so the list is filled again on the next activation.
            If EditMode = False And FiscalYear_Cbx.Items.Contains("...Setup...") Then
                PopulateFiscalYear()
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Mirrors each toolbar button's Enabled state onto the matching main-form menu item, so the
    ''' menu offers only the actions the form itself allows; it must be called again whenever those
    ''' buttons change.
    ''' </summary>
    Private Sub ActivateMainMenu()
        On Error Resume Next
        My.Forms.Main_Frm.Entry_Mnu.Visible = True
        My.Forms.Main_Frm.Entry_Mnu.Text = Me.Text
        If New_Btm.Enabled = True Then
            My.Forms.Main_Frm.New_Tsm.Enabled = True
        Else
            My.Forms.Main_Frm.New_Tsm.Enabled = False
        End If
        If Edit_Btm.Enabled = True Then
            My.Forms.Main_Frm.Edit_tsm.Enabled = True
        Else
            My.Forms.Main_Frm.Edit_tsm.Enabled = False

        End If
        If Save_Btm.Enabled = True Then
            My.Forms.Main_Frm.Save_Tsm.Enabled = True
        Else
            My.Forms.Main_Frm.Save_Tsm.Enabled = False
        End If
        If Cancel_Btm.Enabled = True Then
            My.Forms.Main_Frm.Cancel_Tsm.Enabled = True
        Else
            My.Forms.Main_Frm.Cancel_Tsm.Enabled = False
        End If
        If Delete_Btm.Enabled = True Then
            My.Forms.Main_Frm.Delete_Tsm.Enabled = True
        Else
            My.Forms.Main_Frm.Delete_Tsm.Enabled = False
        End If
        If Validate_Btm.Enabled = True Then
            My.Forms.Main_Frm.Validate_Tsm.Enabled = True
        Else
            My.Forms.Main_Frm.Validate_Tsm.Enabled = False
        End If
        If ExportToExcel_Btm.Enabled = True Then
            My.Forms.Main_Frm.ExportToExcel_Tsm.Enabled = True
        Else
            My.Forms.Main_Frm.ExportToExcel_Tsm.Enabled = False

        End If
        If ExportToPdf_Btm.Enabled = True Then
            My.Forms.Main_Frm.ExportToPDF_Tsm.Enabled = True
        Else
            My.Forms.Main_Frm.ExportToPDF_Tsm.Enabled = False
        End If

        ' Copy and Reverse are hidden on this form, and both export items are shown.
        My.Forms.Main_Frm.Copy_Tsm.Visible = False
        My.Forms.Main_Frm.Reverse_Tsm.Visible = False
        My.Forms.Main_Frm.ExportToExcel_Tsm.Visible = True
        My.Forms.Main_Frm.ExportToPDF_Tsm.Visible = True
        My.Forms.Main_Frm.ExportSeprator.Visible = True

    End Sub
    ''' <summary>
    ''' Hides the shared entry menu so another form can show its own on activation.
    ''' </summary>
    Private Sub SI_Frm_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        On Error Resume Next
        My.Forms.Main_Frm.Entry_Mnu.Visible = False

    End Sub
    Private Sub SI_FrmFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        My.Forms.Main_Frm.Save_Tsm.Enabled = False
        My.Forms.Main_Frm.Copy_Tsm.Enabled = False
        My.Forms.Main_Frm.FormTxt.Text = ""

    End Sub

    ''' <summary>
    ''' Only while EditMode is on: any answer other than Yes, including No and Cancel, keeps the
    ''' form open.
    ''' </summary>
    Private Sub SI_Frm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        If EditMode = True Then


            If VB.MsgBox("This entry is not saved yet. Are you sure you want to exit without saving this transaction?", MsgBoxStyle.YesNoCancel, Me.Text) <> VB.MsgBoxResult.Yes Then

                e.Cancel = True


            End If
        End If

    End Sub
    ''' <summary>
    ''' Repeats the panel layout from Load: full width, with the height minus the control strip and
    ''' a 3-pixel gap.
    ''' </summary>
    Public Sub Resizing()
        On Error Resume Next
        Main_Pnl.Left = 0
        Main_Pnl.Width = Me.Width
        Main_Pnl.Height = Me.Height - Control_Stp.Height - 3

    End Sub
    ''' <summary>
    ''' Sets up the form once: fills customers, sales accounts and navigation, sets TransType to
    ''' "SI", shows company details, styles and adds the grid columns, then fills the fiscal years.
    ''' </summary>
    Private Sub SI_FrmLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Me.Dock = DockStyle.Fill
        My.Forms.Main_Frm.FormTxt.Text = Me.Text

        My.Forms.Main_Frm.CloseAllToolStripMenuItem.Enabled = True
        Seperator_Pnl.Width = Order_Pnl.Width
        If ShowInfo Then Info_Pnl.Visible = True Else Info_Pnl.Visible = False

        Populate_Customers()
        Populate_SalesAcc()
        TransNavigation()
        TransType = "SI"
        Main_Pnl.Left = 0
        Main_Pnl.Width = Me.Width
        Main_Pnl.Height = Me.Height - Control_Stp.Height - 3

        ' Settings are loaded before the company labels below read InitialSettings and the company
        ' fields.
        If DBConnected Then
            GetInitialSettings()
        End If

        CompanyName_Lbl.Text = InitialSettings.CompanyName
        CompanyStreet_Lbl.Text = CompanyStreet
        CompanyCity_Lbl.Text = CompanyCity
        CompanyZipCode_Lbl.Text = CompanyZipCode
        CompanyPhoneNo_Lbl.Text = CompanyPhoneNo

        Dim stylefont As Font

        stylefont = New Font("Level0f", 8.25, FontStyle.Bold)

        DG_Entry.EnableHeadersVisualStyles = False

        Item.HeaderCell.Style.BackColor = Color.WhiteSmoke
        UnitPrice.HeaderCell.Style.BackColor = Color.WhiteSmoke
        Qty.HeaderCell.Style.BackColor = Color.WhiteSmoke
        Total.HeaderCell.Style.BackColor = Color.WhiteSmoke
        Desc.HeaderCell.Style.BackColor() = Color.WhiteSmoke

        Qty.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        UnitPrice.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        Total.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

        Qty.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        UnitPrice.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Total.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Item.HeaderCell.Style.ForeColor = Color.Black
        Desc.HeaderCell.Style.ForeColor = Color.Black
        Qty.HeaderCell.Style.ForeColor = Color.Black
        UnitPrice.HeaderCell.Style.ForeColor = Color.Black
        Total.HeaderCell.Style.ForeColor = Color.Black
        ' Unit price and total display as currency with two decimals; the stored cell values stay
        ' numeric for the multiplication in CellEndEdit.
        UnitPrice.DefaultCellStyle.Format = "C2"
        Total.DefaultCellStyle.Format = "C2"
        ' Total is computed in CellEndEdit, so users cannot type into it.
        Total.ReadOnly = True

        Item.SortMode = DataGridViewColumnSortMode.NotSortable
        Desc.SortMode = DataGridViewColumnSortMode.NotSortable
        Qty.SortMode = DataGridViewColumnSortMode.NotSortable
        UnitPrice.SortMode = DataGridViewColumnSortMode.NotSortable
        Total.SortMode = DataGridViewColumnSortMode.NotSortable

        DG_Entry.AllowUserToResizeRows = False
        DG_Entry.CellBorderStyle = DataGridViewCellBorderStyle.Raised
        DG_Entry.GridColor = Color.Silver
        DG_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.DefaultCellStyle.SelectionBackColor = Color.FromArgb(192, 192, 0)

        Item.HeaderText = "Item"
        Item.Name = "Item"
        Item.Width = 100
        Item.MaxInputLength = 25

        Qty.HeaderText = "Qty"
        Qty.Width = 100
        Qty.Name = "Qty"
        ' Caps quantity at 5 typed characters and the price and total columns at 15.
        Qty.MaxInputLength = 5

        UnitPrice.HeaderText = "Unit Price"
        UnitPrice.Width = 100
        UnitPrice.MaxInputLength = 15

        Total.HeaderText = "Total"
        Total.Name = "Total"
        Total.Width = 100
        Total.MaxInputLength = 15

        Desc.Name = "Item Desciption"
        Desc.Width = 405
        Desc.DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
        Desc.FlatStyle = FlatStyle.Flat
        Desc.AutoComplete = True
        ' Item is hidden; the handlers below address cells by position, not by this column.
        Item.Visible = False

        ' The handlers read column 0 as quantity, 2 as unit price and 3 as total, so this add
        ' order must be kept.
        DG_Entry.Columns.Add(Qty)
        DG_Entry.Columns.Add(Desc)
        DG_Entry.Columns.Add(UnitPrice)
        DG_Entry.Columns.Add(Total)
        PopulateFiscalYear()

        NewInfo = "Click the New Button to create a new Invoice"
        My.Forms.Main_Frm.Status_Lbl.Text = NewInfo
        ' InfoAll keeps this starting status text.
        InfoAll = My.Forms.Main_Frm.Status_Lbl.Text
        TransNo_Txt.Focus()
    End Sub
    ''' <summary>
    ''' Rewrites a date cell as month/day/two-digit year without leading zeros, so month 3, day 7
    ''' and a year ending in 24 give "3/7/24"; text that does not parse leaves FormattingApplied
    ''' False and the value unchanged.
    ''' </summary>
    Private Shared Sub ShortFormDateFormat(ByVal formatting As System.Windows.Forms.DataGridViewCellFormattingEventArgs)
        If (formatting.Value IsNot Nothing) Then
            Try

                Dim newDate As DateTime = DateTime.Parse(formatting.Value.ToString())


                Dim brDate As New System.Text.StringBuilder
                brDate.Append(newDate.Month)
                brDate.Append("/")
                brDate.Append(newDate.Day)
                brDate.Append("/")
                ' Substring(2) keeps the last two digits of a four-digit year.
                brDate.Append(newDate.Year.ToString().Substring(2))

                formatting.Value = brDate.ToString()
                formatting.FormattingApplied = True

            Catch ex As FormatException
                formatting.FormattingApplied = False
            End Try
        End If
    End Sub
    ''' <summary>
    ''' In edit mode the header of the column being edited gets a bold highlight, which CellEndEdit
    ''' clears.
    ''' </summary>
    Private Sub DG_Entry_CellBeginEdit1(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DG_Entry.CellBeginEdit
        On Error Resume Next
        If EditMode = True Then

            DG_Entry.Columns(e.ColumnIndex).HeaderCell.Style.BackColor = Color.FromArgb(242, 180, 9)
            Dim stylefont As Font

            stylefont = New Font("Level0f", 8.25, FontStyle.Bold)
            DG_Entry.Columns(e.ColumnIndex).HeaderCell.Style.Font = stylefont
            ' Any edit disables Save and enables Validate, so changed lines must be validated
            ' before they can be saved.
            Save_Btm.Enabled = False
            Validate_Btm.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Recomputes the row total after a quantity or unit price edit, warns about a price without a
    ''' quantity, and resets every column header font to regular.
    ''' </summary>
    Private Sub DG_Entry_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Entry.CellEndEdit
        On Error Resume Next
        DG_Entry.Columns(e.ColumnIndex).HeaderCell.Style.BackColor = Color.CadetBlue
        DG_Entry.Columns(e.ColumnIndex).HeaderCell.Style.ForeColor = Color.White
        If EditMode = True Then

            If DG_Entry.CurrentCell.ColumnIndex = 0 Or DG_Entry.CurrentCell.ColumnIndex = 2 Then
                ' Both cells numeric: with quantity 3 and price 12.5 the total cell becomes 37.5;
                ' the price is written back after being read as a Decimal.
                If IsNumeric(DG_Entry(0, DG_Entry.CurrentCell.RowIndex).Value) And IsNumeric(DG_Entry(2, DG_Entry.CurrentCell.RowIndex).Value) Then
                    Dim quantity As Integer
                    Dim upr As Decimal
                    quantity = DG_Entry(0, DG_Entry.CurrentCell.RowIndex).Value
                    upr = DG_Entry(2, DG_Entry.CurrentCell.RowIndex).Value
                    DG_Entry(2, DG_Entry.CurrentCell.RowIndex).Value = upr
                    DG_Entry(3, DG_Entry.CurrentCell.RowIndex).Value = DG_Entry(0, DG_Entry.CurrentCell.RowIndex).Value * DG_Entry(2, DG_Entry.CurrentCell.RowIndex).Value
                Else
                    ' A quantity with an empty price sets price and total to 0 so the row still
                    ' has numeric cells for Calculations.
                    If Len(DG_Entry(0, DG_Entry.CurrentCell.RowIndex).Value) > 0 And Len(DG_Entry(2, DG_Entry.CurrentCell.RowIndex).Value) = 0 Then
                        DG_Entry(2, DG_Entry.CurrentCell.RowIndex).Value = 0
                        DG_Entry(3, DG_Entry.CurrentCell.RowIndex).Value = 0
                    End If
                End If
                ' A price typed with no quantity marks the quantity cell pink, shows a status
                ' message and starts both timers.
                If DG_Entry.CurrentCell.ColumnIndex = 2 Then
                    If Len(DG_Entry(2, DG_Entry.CurrentCell.RowIndex).Value) > 0 And Len(DG_Entry(0, DG_Entry.CurrentCell.RowIndex).Value) = 0 Then
                        NewInfo = "Pease enter the QTY"
                        My.Forms.Main_Frm.Status_Lbl.Text = NewInfo
                        DG_Entry(0, DG_Entry.CurrentCell.RowIndex).Style.BackColor = Color.Pink
                        My.Forms.Main_Frm.InfoTimer.Enabled = True
                        TimerCounter = 0
                        Timer1.Enabled = True

                    End If
                End If

            End If
        End If

        Dim stylefont As Font
        stylefont = New Font("Level0f", 8.25, FontStyle.Regular)
        Item.HeaderCell.Style.Font = stylefont
        Qty.HeaderCell.Style.Font = stylefont
        UnitPrice.HeaderCell.Style.Font = stylefont
        Total.HeaderCell.Style.Font = stylefont
        Desc.HeaderCell.Style.Font = stylefont
    End Sub

    ''' <summary>
    ''' Fills the fiscal-year list from FYs and selects CurrentFY when it is non-empty, otherwise
    ''' the last year; with FYSet False it adds only "...Setup...", which the activation handler
    ''' looks for to refill later.
    ''' </summary>
    Public Sub PopulateFiscalYear()
        On Error Resume Next
        FiscalYear_Cbx.Items.Clear()
        If FYSet = True Then
            For i = 0 To FYs.Count - 1

                FiscalYear_Cbx.Items.Add(FYs(i))
                If CurrentFY <> "" Then
                    FiscalYear_Cbx.Text = CurrentFY
                    FiscalYear = FiscalYear_Cbx.Text
                End If

            Next
            ' No current year was set, so the last entry of FYs is chosen.
            If FiscalYear_Cbx.Text = "" Then
                FiscalYear_Cbx.SelectedIndex = FYs.Count - 1
            End If
        Else
            FiscalYear_Cbx.Items.Add("...Setup...")

        End If

    End Sub
    ''' <summary>
    ''' Sums column 3 over rows whose quantity and price are both numeric, then adds tax; with
    ''' subtotal 100 and TaxRate 8, tax is 8.00 and the total 108.00.
    ''' </summary>
    Public Sub Calculations()
        On Error Resume Next
        InvSubtotal = 0
        InvTotal = 0
        For i = 0 To DG_Entry.RowCount - 1
            If IsNumeric(DG_Entry(0, i).Value) And IsNumeric(DG_Entry(2, i).Value) Then
                InvSubtotal += DG_Entry(3, i).Value
            End If
        Next
        ' Without the override, tax is the subtotal times TaxRate percent rounded to cents; with
        ' it, the amount already in Tax_Txt is used.
        If TaxOverride_Chx.Checked = False Then
            InvTax = 0
            InvTax = Math.Round(InvSubtotal * (TaxRate / 100), 2)

        Else
            InvTax = FormatCurrency(Tax_Txt.Text)
        End If
        InvTotal = InvSubtotal + InvTax

        ' Results are written back as currency text, including Tax_Txt, which the override branch
        ' reads on the next run.
        Subtotal_Lbl.Text = FormatCurrency(InvSubtotal)
        Tax_Txt.Text = FormatCurrency(InvTax)
        Total_Lbl.Text = FormatCurrency(InvTotal)

    End Sub

    ''' <summary>
    ''' On an editable grid, entering a cell clears FromAccSelection, and entering a non-empty unit
    ''' price reformats it with FormatNumber.
    ''' </summary>
    Private Sub DG_Entry_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Entry.CellEnter
        On Error Resume Next
        If DG_Entry.ReadOnly = False Then FromAccSelection = False

        If DG_Entry.ReadOnly = False Then
            If DG_Entry.CurrentCell.ColumnIndex = 2 Then
                If Len(DG_Entry(2, DG_Entry.CurrentCell.RowIndex).Value) > 0 Then
                    DG_Entry.CurrentCell.Value = FormatNumber(DG_Entry.CurrentCell.Value)
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Attaches the key filter to text editors of the numeric columns and makes the description
    ''' combo box typeable with suggestions from its list items.
    ''' </summary>
    Private Sub DG_Entry_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DG_Entry.EditingControlShowing
        On Error Resume Next
        ' For the description column the editor is a combo box, so this cast fails; On Error
        ' Resume Next carries on with EditBox left Nothing, and EditBox is only used for the text
        ' columns 0, 2 and 3.
        Dim EditBox As System.Windows.Forms.TextBox = CType(e.Control, System.Windows.Forms.TextBox)

        If DG_Entry.CurrentCell.ColumnIndex = 0 Or DG_Entry.CurrentCell.ColumnIndex = 2 Or DG_Entry.CurrentCell.ColumnIndex = 3 Then

            ' The grid reuses its editing controls, so the handler is removed before it is added
            ' to keep it attached only once.
            RemoveHandler EditBox.KeyPress, AddressOf txtEdit_KeyPress
            AddHandler EditBox.KeyPress, AddressOf txtEdit_KeyPress
        End If


        If (TypeOf e.Control Is DataGridViewComboBoxEditingControl) Then
            CType(e.Control, ComboBox).DropDownStyle = ComboBoxStyle.DropDown
            CType(e.Control, ComboBox).AutoCompleteSource = AutoCompleteSource.ListItems
            CType(e.Control, ComboBox).AutoCompleteMode = AutoCompleteMode.Suggest
        End If

    End Sub
    ''' <summary>
    ''' For columns 0, 2 and 3 allows digits, a single decimal point, Backspace, Enter and Escape;
    ''' any other key is blocked.
    ''' </summary>
    Private Sub txtEdit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        On Error Resume Next
        If DG_Entry.CurrentCell.ColumnIndex = 0 Or DG_Entry.CurrentCell.ColumnIndex = 2 Or DG_Entry.CurrentCell.ColumnIndex = 3 Then

            If Not Char.IsDigit(e.KeyChar) Then
                If e.KeyChar = "." Then
                    ' A second "." is refused because the editor text already holds one.
                    If InStr(DG_Entry.EditingControl.Text, ".", CompareMethod.Text) Then
                        e.Handled = True
                    Else
                        e.Handled = False
                    End If
                Else
                    If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Back) Or e.KeyChar = ChrW(Keys.Enter) Then
                        e.Handled = False
                    Else
                        If e.KeyChar = Microsoft.VisualBasic.ChrW(27) Then
                            e.Handled = False
                        Else

                            e.Handled = True
                        End If
                    End If
                End If

            Else

                ' A further "0" is refused when the text starts with "0" and has no point, so "0"
                ' cannot become "00", while "0." can take more zeros; the check looks at the whole
                ' text, not the caret position.
                If e.KeyChar = "0" Then
                    If DG_Entry.EditingControl.Text.StartsWith("0") And Not DG_Entry.EditingControl.Text.Contains(".") Then
                        e.Handled = True
                    End If

                Else
                    e.Handled = False

                End If

            End If
        End If

    End Sub
    ''' <summary>
    ''' Loads customer names into Customer_Cbx from COA rows tagged Customer of type Account; errors
    ''' are swallowed, leaving the list empty or partly filled.
    ''' </summary>
    Public Sub Populate_Customers()
        Dim cn, cnCOA As ADODB.Connection 'Declare the connection string
        Dim rs, rsCOA As ADODB.Recordset 'Declare a RecordsetClass
        Try
            Dim strsql As String 'Declare your sql statement 
            Dim RecType, TransType, strType As String
            Dim i, x As Integer
            Dim Fname As String

            cn = New ADODB.ConnectionClass
            cnCOA = New ADODB.ConnectionClass
            rs = New ADODB.RecordsetClass
            rsCOA = New ADODB.RecordsetClass
            Customer_Cbx.Items.Clear()

            strsql = "select * from COA where COA.Tag ='Customer' and COA.Type= 'Account'"

            ' The database file path is FolderPath followed by DBFileName, opened through the Jet
            ' OLE DB provider.
            cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
            cn.Open()
            ' A static cursor gives a real RecordCount, which the loop below uses to step through
            ' every row.
            rs.Open(strsql, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            If rs.RecordCount > 0 Then
                rs.MoveFirst()
                For i = 0 To rs.RecordCount - 1
                    Customer_Cbx.Items.Add(rs.Fields("Account").Value)

                    rs.MoveNext()
                Next
            End If
            rs.Close()
            cn.Close()
        Catch ex As Exception

        Finally
            ' Closes the recordset and connection only if an error left them open.
            If rs IsNot Nothing AndAlso rs.State <> ADODB.ObjectStateEnum.adStateClosed Then rs.Close()
            If cn IsNot Nothing AndAlso cn.State <> ADODB.ObjectStateEnum.adStateClosed Then cn.Close()
        End Try

    End Sub

End Class
