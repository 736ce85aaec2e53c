' Runs the sales order entry form. Load adds the line-item grid columns in the order quantity,
' description, unit price and total, and the handlers below reach them by those positions 0 to 3.
' Cell edits recompute the line total in column 3, and Calculations sums those totals into the
' subtotal, tax and grand-total labels. Activation mirrors this form's button states onto the main
' window's menu. The fiscal year combo and the customer list are filled from shared settings and
' from the accounts table. Shared flags such as EditMode, FYSet and ShowInfo decide which branches
' run.
Imports System.Data.OleDb
Imports ADODB
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Class SO_Frm
    Inherits System.Windows.Forms.Form

    Private Sub SO_FrmActivated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        Try
            ' Settings are reloaded on every activation, so changes made in another form while
            ' this one was in the background take effect here.
            If DBConnected = True Then
                GetInitialSettings()
                GetSettings()
            End If
            ' Copies this form's button states onto the shared main menu, because the main
            ' window's menu serves whichever entry form is active.
            ActivateMainMenu()
            Main_Frm.FormTxt.Text = Me.Text
            Main_Frm.Back_Btm.Enabled = True
            Main_Frm.Home_Btm.Enabled = True
            Main_Frm.Home_Tsm.Enabled = True
            Main_Frm.Back_Tsm.Enabled = True
            Main_Frm.DirectedHelp_Btm.Visible = True
            Main_Frm.Status_Lbl.Text = "Ready"
            TransNo_Txt.Focus()


            ' While an order is being edited, the chosen year is remembered, the list is refilled
            ' from FYs and the same year is put back, so an edit never loses its fiscal year.
            If EditMode = True And FiscalYear_Cbx.Text <> "" Then
                FiscalYear = FiscalYear_Cbx.Text
                FiscalYear_Cbx.Items.Clear()
                If FYSet = True Then
                    For i = 0 To FYs.Count - 1
                        FiscalYear_Cbx.Items.Add(FYs.Item(i))
                    Next
                    FiscalYear_Cbx.Text = FiscalYear
                End If
            End If
            ' Outside edit mode the list is rebuilt only if it still holds the setup placeholder,
            ' which means fiscal years were not set when it was last filled.
            If EditMode = False And FiscalYear_Cbx.Items.Contains("...Setup...") Then PopulateFiscalYear()
        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Each toolbar button's Enabled value is copied to the matching main-menu item. If Save_Btm is
    ''' disabled during a cell edit, for example, Save on the main menu is disabled as well.
    ''' </summary>
    Private Sub ActivateMainMenu()
        On Error Resume Next
        Main_Frm.Entry_Mnu.Visible = True
        Main_Frm.Entry_Mnu.Text = Me.Text

        If New_Btm.Enabled = True Then Main_Frm.New_Tsm.Enabled = True Else Main_Frm.New_Tsm.Enabled = False
        If Edit_Btm.Enabled = True Then Main_Frm.Edit_tsm.Enabled = True Else Main_Frm.Edit_tsm.Enabled = False
        If Save_Btm.Enabled = True Then Main_Frm.Save_Tsm.Enabled = True Else Main_Frm.Save_Tsm.Enabled = False
        If Cancel_Btm.Enabled = True Then Main_Frm.Cancel_Tsm.Enabled = True Else Main_Frm.Cancel_Tsm.Enabled = False
        If Delete_Btm.Enabled = True Then Main_Frm.Delete_Tsm.Enabled = True Else Main_Frm.Delete_Tsm.Enabled = False
        If Validate_Btm.Enabled = True Then Main_Frm.Validate_Tsm.Enabled = True Else Main_Frm.Validate_Tsm.Enabled = False
        If ExportToExcel_Btm.Enabled = True Then Main_Frm.ExportToExcel_Tsm.Enabled = True Else Main_Frm.ExportToExcel_Tsm.Enabled = False
        If ExportToPdf_Btm.Enabled = True Then Main_Frm.ExportToPDF_Tsm.Enabled = True Else Main_Frm.ExportToPDF_Tsm.Enabled = False


        ' Copy is offered for this form and Reverse is hidden. Both items live on the shared main
        ' menu, so another form may change them.
        Main_Frm.Copy_Tsm.Visible = True
        Main_Frm.Reverse_Tsm.Visible = False
        Main_Frm.ExportToExcel_Tsm.Visible = True
        Main_Frm.ExportToPDF_Tsm.Visible = True
        Main_Frm.ExportSeprator.Visible = True


    End Sub

    ''' <summary>
    ''' The Entry menu is hidden on deactivate and shown again by ActivateMainMenu when this form
    ''' comes back.
    ''' </summary>
    Private Sub SO_Frm_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        On Error Resume Next
        Main_Frm.Entry_Mnu.Visible = False
    End Sub

    Private Sub SO_FrmFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        Main_Frm.Save_Tsm.Enabled = False
        Main_Frm.Copy_Tsm.Enabled = False
        Main_Frm.FormTxt.Text = ""
    End Sub

    ''' <summary>
    ''' Leaving edit mode is the only way to close without the prompt.
    ''' </summary>
    Private Sub SO_Frm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next

        If EditMode = True Then
            ' Only Yes lets the form close. No and Cancel both set e.Cancel, so unsaved work is
            ' kept.
            If MsgBox("This entry is not saved yet. Are you sure you want to exit without saving this transaction?", _
            MsgBoxStyle.YesNoCancel, Me.Text) = MsgBoxResult.Yes Then
            Else
                e.Cancel = True
            End If
        End If
    End Sub
    Private Sub SO_FrmGotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus

    End Sub
    ''' <summary>
    ''' Uses the same sizing as Load: the main panel fills the form and stops 3 pixels above the
    ''' control strip.
    ''' </summary>
    Sub Resizing()
        On Error Resume Next
        Main_Pnl.Left = 0
        Main_Pnl.Width = Me.Width
        Main_Pnl.Height = Me.Height - Control_Stp.Height - 3
    End Sub

    Private Sub SO_FrmLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Me.Dock = DockStyle.Fill
        Main_Frm.FormTxt.Text = Me.Text
        Main_Frm.CloseAllToolStripMenuItem.Enabled = True ' Enable close all in main menu
        Seperator_Pnl.Width = Order_Pnl.Width
        If ShowInfo = True Then Info_Pnl.Visible = True ' Show extended info pnl

        Populate_Customers()
        Populate_SalesAcc()

        ' TransType is set to "SO" after TransNavigation has run.
        TransNavigation()
        TransType = "SO"

        Main_Pnl.Left = 0
        Main_Pnl.Width = Me.Width
        Main_Pnl.Height = Me.Height - Control_Stp.Height - 3

        ' The company details below come from the initial settings. If no database is connected,
        ' whatever values are already held are shown.
        If DBConnected = True Then GetInitialSettings()
        CompanyName_Lbl.Text = InitialSettings.CompanyName
        CompanyStreet_Lbl.Text = CompanyStreet
        CompanyCity_Lbl.Text = CompanyCity
        CompanyZipCode_Lbl.Text = CompanyZipCode
        CompanyPhoneNo_Lbl.Text = CompanyPhoneNo

        If ShowInfo = True Then Info_Pnl.Visible = True Else Info_Pnl.Visible = False

        Dim Fnt As New System.Drawing.Font("Level0f", 8.25, FontStyle.Bold)
        DG_Entry.EnableHeadersVisualStyles = False

        Item.HeaderCell.Style.BackColor = Color.WhiteSmoke
        UnitPrice.HeaderCell.Style.BackColor = Color.WhiteSmoke
        Qty.HeaderCell.Style.BackColor = Color.WhiteSmoke
        Total.HeaderCell.Style.BackColor = Color.WhiteSmoke
        Desc.HeaderCell.Style.BackColor = Color.WhiteSmoke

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

        ' Unit price and total show as currency with two decimals. Total is read-only because
        ' CellEndEdit computes it.
        UnitPrice.DefaultCellStyle.Format = "C2"
        Total.DefaultCellStyle.Format = "C2"
        Total.ReadOnly = True
        Item.SortMode = DataGridViewColumnSortMode.NotSortable
        Desc.SortMode = DataGridViewColumnSortMode.NotSortable
        Qty.SortMode = DataGridViewColumnSortMode.NotSortable
        UnitPrice.SortMode = DataGridViewColumnSortMode.NotSortable
        Total.SortMode = DataGridViewColumnSortMode.NotSortable

        Desc.DisplayStyle = DataGridViewComboBoxDisplayStyle.DropDownButton
        Desc.FlatStyle = FlatStyle.Flat
        Desc.AutoComplete = True
        DG_Entry.AllowUserToResizeRows = False
        DG_Entry.CellBorderStyle = DataGridViewCellBorderStyle.Raised
        DG_Entry.GridColor = Color.Silver
        DG_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.DefaultCellStyle.SelectionBackColor = Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))

        Item.HeaderText = "Item"
        Item.Name = "Item"
        Item.Width = 100
        Item.MaxInputLength = 25
        Qty.HeaderText = "Qty"
        Qty.Width = 100
        Qty.Name = "Qty"
        Qty.MaxInputLength = 5
        UnitPrice.HeaderText = "Unit Price"
        UnitPrice.Width = 100
        UnitPrice.MaxInputLength = 15
        Total.HeaderText = "Total"
        Total.Name = "Total"
        Total.Width = 100
        Total.MaxInputLength = 15

        ' Item is hidden and is never added to the grid. The four columns added below fix the
        ' positions used elsewhere: 0 quantity, 1 description, 2 unit price, 3 total.
        Desc.Name = "Item Desciption"
        Desc.Width = 405
        Item.Visible = False ' Hide Item column

        ' Changing this order would break the index-based code in CellEndEdit, CellEnter, KeyPress
        ' and Calculations.
        DG_Entry.Columns.Add(Qty)
        DG_Entry.Columns.Add(Desc)
        DG_Entry.Columns.Add(UnitPrice)
        DG_Entry.Columns.Add(Total)
        ' Columns must exist before the fiscal years are filled and the user starts entering
        ' lines.
        PopulateFiscalYear()
        NewInfo = "Click the New Button to create a new Order"
        Main_Frm.Status_Lbl.Text = NewInfo
        InfoAll = Main_Frm.Status_Lbl.Text
        TransNo_Txt.Focus()
    End Sub
    ''' <summary>
    ''' Shows a date with no leading zeros and a two-digit year. The 7th of March gives "3/7/"
    ''' followed by the last two digits of the year.
    ''' </summary>
    Private Shared Sub ShortFormDateFormat( _
     ByVal formatting As DataGridViewCellFormattingEventArgs _
    )
        If formatting.Value IsNot Nothing Then
            Try
                ' Create a new StringBuilder for the formatting steps.
                Dim myStringBuilder As New System.Text.StringBuilder()
                ' Parse the value to a DateTime.
                Dim theDate As DateTime = DateTime.Parse(formatting.Value.ToString())

                ' Add the month as a number.
                myStringBuilder.Append(theDate.Month)

                ' Add the day, then the year as the last two digits.
                myStringBuilder.Append("/")
                myStringBuilder.Append(theDate.Day)
                myStringBuilder.Append("/")
                ' Substring(2) drops the first two characters of the year text, leaving the last
                ' two digits of a four-digit year.
                myStringBuilder.Append(theDate.Year.ToString().Substring(2))

                ' Apply the new formatting to the cell.
                formatting.Value = myStringBuilder.ToString()
                ' FormattingApplied tells the grid to use this string as it is. A value that does
                ' not parse as a date falls to the Catch, and the grid then formats the cell
                ' itself.
                formatting.FormattingApplied = True
            Catch ex As FormatException
                formatting.FormattingApplied = False
            End Try
        End If
    End Sub 'ShortFormDateFormat

    Private Sub DG_Entry_CellBeginEdit1(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs _
   ) Handles DG_Entry.CellBeginEdit
        On Error Resume Next
        ' While editing, the active column's header is highlighted. Save is disabled and Validate
        ' enabled, so lines must be validated again before the order can be saved.
        If EditMode = True Then
            DG_Entry.Columns(e.ColumnIndex).HeaderCell.Style.BackColor = Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(9, Byte), Integer))
            Dim Fnt As New Font("Level0f", 8.25, FontStyle.Bold)
            DG_Entry.Columns(e.ColumnIndex).HeaderCell.Style.Font = Fnt
            Save_Btm.Enabled = False
            Validate_Btm.Enabled = True

        End If
    End Sub
    Private Sub DG_Entry_CellEndEdit( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DataGridViewCellEventArgs _
) Handles DG_Entry.CellEndEdit
        On Error Resume Next
        Dim Quantity As Integer
        Dim Price As Decimal

        ' The header colour is reset for the column just edited, whatever the edit mode. All
        ' header fonts go back to regular at the end.
        DG_Entry.Columns(e.ColumnIndex).HeaderCell.Style.BackColor = Color.CadetBlue
        DG_Entry.Columns(e.ColumnIndex).HeaderCell.Style.ForeColor = Color.White

        If EditMode = True Then
            ' Only quantity (0) and unit price (2) edits change the line total.
            If DG_Entry.CurrentCell.ColumnIndex = 0 Or DG_Entry.CurrentCell.ColumnIndex = 2 Then
                If IsNumeric(DG_Entry.Item(0, DG_Entry.CurrentCell.RowIndex).Value) = True And _
                    IsNumeric(DG_Entry.Item(2, DG_Entry.CurrentCell.RowIndex).Value) = True Then
                    ' With a quantity of 3 and a price of 12.50, the total cell becomes 37.50.
                    ' Writing Price back stores the price as a Decimal instead of the typed text.
                    Quantity = DG_Entry.Item(0, DG_Entry.CurrentCell.RowIndex).Value
                    Price = DG_Entry.Item(2, DG_Entry.CurrentCell.RowIndex).Value
                    DG_Entry.Item(2, DG_Entry.CurrentCell.RowIndex).Value = Price
                    DG_Entry.Item(3, DG_Entry.CurrentCell.RowIndex).Value = DG_Entry.Item(0, DG_Entry.CurrentCell.RowIndex).Value * DG_Entry.Item(2, DG_Entry.CurrentCell.RowIndex).Value
                Else
                    ' A quantity with an empty price gives a price of 0 and a total of 0, so the
                    ' row still counts as numeric in Calculations.
                    If Len(DG_Entry.Item(0, DG_Entry.CurrentCell.RowIndex).Value) > 0 And Len(DG_Entry.Item(2, DG_Entry.CurrentCell.RowIndex).Value) = 0 Then
                        DG_Entry.Item(2, DG_Entry.CurrentCell.RowIndex).Value = 0
                        DG_Entry.Item(3, DG_Entry.CurrentCell.RowIndex).Value = 0
                    End If
                End If
                If DG_Entry.CurrentCell.ColumnIndex = 2 Then
                    ' A price with no quantity turns the quantity cell pink and shows a prompt.
                    ' TimerCounter is reset before Timer1 starts, and the status message is
                    ' handled by the main form's InfoTimer.
                    If Len(DG_Entry.Item(2, DG_Entry.CurrentCell.RowIndex).Value) > 0 And Len(DG_Entry.Item(0, DG_Entry.CurrentCell.RowIndex).Value) = 0 Then
                        NewInfo = "Pease enter the QTY"
                        Main_Frm.Status_Lbl.Text = NewInfo
                        DG_Entry.Item(0, DG_Entry.CurrentCell.RowIndex).Style.BackColor = Color.Pink
                        Main_Frm.InfoTimer.Enabled = True
                        TimerCounter = 0
                        Timer1.Enabled = True
                    End If
                End If
            End If
        End If
        Dim Fnt As New Font("Level0f", 8.25, FontStyle.Regular)
        Item.HeaderCell.Style.Font = Fnt
        Qty.HeaderCell.Style.Font = Fnt
        UnitPrice.HeaderCell.Style.Font = Fnt
        Total.HeaderCell.Style.Font = Fnt
        Desc.HeaderCell.Style.Font = Fnt

    End Sub
    ''' <summary>
    ''' FYSet and FYs are shared settings. CurrentFY, when it is not empty, is selected and copied
    ''' into FiscalYear.
    ''' </summary>
    Public Sub PopulateFiscalYear()
        On Error Resume Next
        FiscalYear_Cbx.Items.Clear()
        If FYSet = True Then
            For i = 0 To FYs.Count - 1
                FiscalYear_Cbx.Items.Add(FYs.Item(i))
                ' This runs on every pass of the loop, but the result is the same as doing it once
                ' after all years are added.
                If CurrentFY <> "" Then
                    FiscalYear_Cbx.Text = CurrentFY
                    FiscalYear = FiscalYear_Cbx.Text
                End If
            Next
            ' Without a current year, the last entry in FYs is selected.
            If FiscalYear_Cbx.Text = "" Then
                FiscalYear_Cbx.SelectedIndex = FYs.Count - 1
            End If
        Else
            ' This placeholder entry is what the Activated handler checks for before filling the
            ' list again. It is left unselected, so picking it starts the setup.
            FiscalYear_Cbx.Items.Add("...Setup...")
        End If
    End Sub

    ''' <summary>
    ''' The grand total is built from the grid each time instead of being kept up to date row by
    ''' row.
    ''' </summary>
    Public Sub Calculations()
        On Error Resume Next
        InvSubtotal = Nothing
        InvTotal = Nothing

        For i As Integer = 0 To DG_Entry.RowCount - 1
            ' A row counts only when both its quantity and price are numeric. The new-row
            ' placeholder and half-filled rows are skipped.
            If IsNumeric(DG_Entry.Item(0, i).Value) = True And IsNumeric(DG_Entry.Item(2, i).Value) = True Then
                InvSubtotal += DG_Entry.Item(3, i).Value
            End If
        Next

        ' With a tax rate of 8 and a subtotal of 37.50, the tax is Round(37.50 × 0.08, 2) = 3.00
        ' and the total is 40.50. When the override box is checked, the tax comes from the typed
        ' text instead.
        If TaxOverride_Chx.Checked = False Then
            InvTax = Nothing
            InvTax = Math.Round(InvSubtotal * (TaxRate / 100), 2)
        Else
            InvTax = FormatCurrency(Tax_Txt.Text, -1, TriState.True, TriState.True, TriState.True)
        End If
        InvTotal = InvSubtotal + InvTax
        ' The -1 argument in FormatCurrency uses the regional default number of decimals.
        Subtotal_Lbl.Text = FormatCurrency(InvSubtotal, -1, TriState.True, TriState.True, TriState.True)
        Tax_Txt.Text = FormatCurrency(InvTax, -1, TriState.True, TriState.True, TriState.True)
        Total_Lbl.Text = FormatCurrency(InvTotal, -1, TriState.True, TriState.True, TriState.True)
    End Sub

    Private Sub DG_Entry_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs _
 ) Handles DG_Entry.CellEnter
        On Error Resume Next
        ' Entering any cell of an editable grid clears FromAccSelection.
        If DG_Entry.ReadOnly = False Then FromAccSelection = False
        If DG_Entry.ReadOnly = False Then
            If DG_Entry.CurrentCell.ColumnIndex = 2 Then
                ' A non-empty price is reformatted with digit grouping when the cell is entered,
                ' so the shown value matches the currency style.
                If Len(DG_Entry.Item(2, DG_Entry.CurrentCell.RowIndex).Value) > 0 Then
                    DG_Entry.CurrentCell.Value = FormatNumber(DG_Entry.CurrentCell.Value, -1, TriState.True, TriState.True, TriState.True)
                End If
            End If
        End If
    End Sub
    Private Sub DG_Entry_EditingControlShowing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DG_Entry.EditingControlShowing

        On Error Resume Next
        Dim tb As TextBox = DirectCast(e.Control, TextBox)
        ' The grid reuses one editing control across cells. Removing the handler before adding it
        ' keeps exactly one KeyPress handler attached.
        If DG_Entry.CurrentCell.ColumnIndex = 0 Or DG_Entry.CurrentCell.ColumnIndex = 2 Or DG_Entry.CurrentCell.ColumnIndex = 3 Then
            RemoveHandler tb.KeyPress, AddressOf txtEdit_KeyPress
            AddHandler tb.KeyPress, AddressOf txtEdit_KeyPress
        End If
        ' The description column edits through a combo box. DropDown style with Suggest lets the
        ' user type part of a name and pick from matching list items.
        If TypeOf (e.Control) Is DataGridViewComboBoxEditingControl Then

            Dim cb As ComboBox

            cb = CType(e.Control, ComboBox)

            cb.DropDownStyle = ComboBoxStyle.DropDown
            cb.AutoCompleteSource = AutoCompleteSource.ListItems
            cb.AutoCompleteMode = AutoCompleteMode.Suggest

        End If

    End Sub
    ''' <summary>
    ''' Only digits, one decimal point, Backspace, Enter and Escape get through. Typing "." when the
    ''' text is already "1.5" is blocked.
    ''' </summary>
    Private Sub txtEdit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        On Error Resume Next
        If DG_Entry.CurrentCell.ColumnIndex = 0 Or DG_Entry.CurrentCell.ColumnIndex = 2 Or DG_Entry.CurrentCell.ColumnIndex = 3 Then
            If Not Char.IsDigit(e.KeyChar) Then
                If e.KeyChar = "." Then
                    If InStr(DG_Entry.EditingControl.Text, ".", CompareMethod.Text) <> 0 Then
                        e.Handled = True
                    Else
                        e.Handled = False
                    End If
                Else
                    If e.KeyChar = ControlChars.Back Or e.KeyChar = ControlChars.Cr Then
                        e.Handled = False
                    Else
                        If e.KeyChar = Chr(27) Then
                            e.Handled = False
                        Else
                            e.Handled = True
                        End If
                    End If
                End If
            Else
                ' A second "0" is refused while the text is exactly "0", which stops entries like
                ' "00". A zero after other digits, as in "10", is allowed.
                If e.KeyChar = "0" Then
                    If DG_Entry.EditingControl.Text = "0" Then
                        e.Handled = True
                    End If
                Else
                    e.Handled = False
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the customer combo with the Account field of every chart-of-accounts row tagged
    ''' Customer whose type is Account.
    ''' </summary>
    Sub Populate_Customers()

        Dim Cnl As ADODB.Connection, Cnl2 As ADODB.Connection, CustRS As ADODB.Recordset, ItemRS As ADODB.Recordset
        Dim StrSQL As String, AccName As String, Tag As String
        Dim Retval As Integer, i As Integer, RecCount As Integer
        Try
            Cnl = New ADODB.Connection
            Cnl2 = New ADODB.Connection
            CustRS = New ADODB.Recordset
            ItemRS = New ADODB.Recordset
            ' The list is cleared first, so if loading fails the combo is left empty and the error
            ' is shown.
            Customer_Cbx.Items.Clear()

            StrSQL = "select * from COA where COA.Tag ='Customer' and COA.Type= 'Account'"
            Cnl.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
            Cnl.Open()

            ' A static cursor makes RecordCount return the real number of rows, which the loop
            ' below uses as its bound.
            CustRS.Open(StrSQL, Cnl, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            If CustRS.RecordCount > 0 Then
                CustRS.MoveFirst()
                For i = 0 To CustRS.RecordCount - 1
                    Customer_Cbx.Items.Add(CustRS.Fields("Account").Value)
                    CustRS.MoveNext()
                Next
            End If
            CustRS.Close()
            Cnl.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub
End Class
