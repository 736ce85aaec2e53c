' Handles the debit side of a journal entry grid. While edit mode is on, each finished cell edit
' keeps a row's total equal to its amount plus tax, looks the account up by name or by id in the
' COA table of a Jet database, and recomputes the debit and credit totals. Entering and leaving a
' money cell switches its text between plain number and currency format. Key-press filters on the
' editing text box limit numeric columns to digits and at most one decimal point. Calculate reads
' both the debit grid and the credit grid, so its totals reflect both at the time of each call.
' The fiscal year combo box is filled separately from InitialSettings.
Imports ADODB
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D

Partial Public Class GE_Frm
    Inherits Form

    ''' <summary>
    ''' Grid columns here are 0 account name, 1 account id, 2 the "Dr" marker, 3 amount, 4
    ''' description, 5 tax, 6 total and 7 an icon column. The steps run in order: restyle the header
    ''' and normalise the edited column, recheck whether the clear button applies, run the account
    ''' lookup, then Calculate. For the new row the lookup is queued and the handler runs a second
    ''' time with sender Nothing.
    ''' </summary>
    Private Sub Dr_Entry_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles Dr_Entry.CellEndEdit
        ' A failing conversion or database call does not stop the handler; execution continues at
        ' the next statement, so later steps run on whatever was written so far.
        On Error Resume Next
        If EditMode Then
            Dim DrValue, TaxValue, AmountValue, SumAmount As Decimal
            ' Branches key on the grid's current cell and act only when that column is editable; a
            ' CadetBlue header with white text marks a column that has been edited.
            If Dr_Entry.CurrentCell.ColumnIndex = 0 And Dr_Entry.Columns.Item(0).ReadOnly = False Then
                Account.HeaderCell.Style.BackColor = Color.CadetBlue
                Account.HeaderCell.Style.ForeColor = Color.White
            ElseIf Dr_Entry.CurrentCell.ColumnIndex = 1 And Dr_Entry.Columns.Item(1).ReadOnly = False Then
                AccID.HeaderCell.Style.BackColor = Color.CadetBlue
                AccID.HeaderCell.Style.ForeColor = Color.White
            ElseIf Dr_Entry.CurrentCell.ColumnIndex = 3 And Dr_Entry.Columns.Item(3).ReadOnly = False Then
                Amount.HeaderCell.Style.BackColor = Color.CadetBlue
                Amount.HeaderCell.Style.ForeColor = Color.White
                If IsNumeric(Dr_Entry(3, e.RowIndex).Value) Then
                    AmountValue = CType(Dr_Entry(3, e.RowIndex).Value, Decimal)
                    ' Writing the converted Decimal back stores a number instead of the typed
                    ' text, so later sums read a numeric value.
                    Dr_Entry(3, e.RowIndex).Value = AmountValue
                    ' Total is amount plus tax, so amount 100 with tax 15 puts 115 in column 6;
                    ' the row is also marked as a debit.
                    DrValue = CType(Dr_Entry(3, e.RowIndex).Value, Decimal) + CType(Dr_Entry.Item(5, e.RowIndex).Value, Decimal)
                    Dr_Entry.Item(6, e.RowIndex).Value = DrValue
                    Dr_Entry(2, e.RowIndex).Value = "Dr"
                End If
            ElseIf Dr_Entry.CurrentCell.ColumnIndex = 4 And Dr_Entry.Columns.Item(4).ReadOnly = False Then
                Desc.HeaderCell.Style.BackColor = Color.CadetBlue
                Desc.HeaderCell.Style.ForeColor = Color.White
            ElseIf Dr_Entry.CurrentCell.ColumnIndex = 5 And Dr_Entry.Columns.Item(5).ReadOnly = False Then
                Tax.HeaderCell.Style.BackColor = Color.CadetBlue
                Tax.HeaderCell.Style.ForeColor = Color.White
                If IsNumeric(Dr_Entry(5, e.RowIndex).Value) Then
                    TaxValue = CType(Dr_Entry(5, e.RowIndex).Value, Decimal)
                    Dr_Entry(5, e.RowIndex).Value = TaxValue
                    ' Same rule after a tax edit: amount 100 with new tax 20 gives a total of 120.
                    DrValue = CType(Dr_Entry.Item(3, e.RowIndex).Value, Decimal) + CType(Dr_Entry(5, e.RowIndex).Value, Decimal)
                    Dr_Entry.Item(6, e.RowIndex).Value = DrValue
                End If
            ElseIf Dr_Entry.CurrentCell.ColumnIndex = 6 And Dr_Entry.Columns.Item(6).ReadOnly = False Then
                Total.HeaderCell.Style.BackColor = Color.CadetBlue
                Total.HeaderCell.Style.ForeColor = Color.White
                ' A blank, non-numeric or zero total zeroes the whole row. Otherwise, a total that
                ' does not equal amount plus tax moves wholly into amount and tax drops to 0. For
                ' example, amount 100 with tax 15 and a typed total of 200 becomes amount 200 and
                ' tax 0, while a typed 115 leaves the row unchanged.
                If (Not IsNumeric(Dr_Entry.Item(6, e.RowIndex).Value)) Or Dr_Entry.Item(6, e.RowIndex).Value = 0 Then
                    Dr_Entry.Item(3, e.RowIndex).Value = 0
                    Dr_Entry.Item(5, e.RowIndex).Value = 0
                    Dr_Entry.Item(6, e.RowIndex).Value = 0
                Else
                    DrValue = CType(Dr_Entry.Item(6, e.RowIndex).Value, Decimal)
                    Dr_Entry.Item(6, e.RowIndex).Value = DrValue
                    SumAmount = CType(Dr_Entry.Item(3, e.RowIndex).Value, Decimal) + CType(Dr_Entry.Item(5, e.RowIndex).Value, Decimal)
                    If SumAmount <> DrValue Then
                        Dr_Entry.Item(3, e.RowIndex).Value = Dr_Entry.Item(6, e.RowIndex).Value
                        Dr_Entry.Item(5, e.RowIndex).Value = 0
                    End If
                End If
            End If
            ' Every edit resets the header font of all seven data columns to the same 8.25 point
            ' regular font; the colours set above stay.
            Dim Fontx As New System.Drawing.Font("Level0f", 8.25, FontStyle.Regular)
            Account.HeaderCell.Style.Font = Fontx
            AccID.HeaderCell.Style.Font = Fontx
            DrCR.HeaderCell.Style.Font = Fontx
            Amount.HeaderCell.Style.Font = Fontx
            Desc.HeaderCell.Style.Font = Fontx
            Tax.HeaderCell.Style.Font = Fontx
            Total.HeaderCell.Style.Font = Fontx

            Dim ObjCon As New ADODB.Connection
            Dim ObjRs As New ADODB.Recordset
            ClearDrGrid_Btm.Enabled = False
            ' The clear button stays enabled if any cell in any row holds content. Text columns 0,
            ' 2 and 4 count when non-empty, the other columns count when non-zero, and DBNull
            ' cells are skipped.
            For i = Dr_Entry.RowCount - 1 To 0 Step -1
                For j = 0 To Dr_Entry.ColumnCount - 1
                    If Dr_Entry(j, i).Value IsNot System.DBNull.Value Then
                        If j = 0 Or j = 2 Or j = 4 Then
                            If Dr_Entry(j, i).Value <> "" Then
                                ClearDrGrid_Btm.Enabled = True
                            End If
                        Else
                            If Dr_Entry(j, i).Value <> 0 Then
                                ClearDrGrid_Btm.Enabled = True
                            End If
                        End If
                    End If
                Next
            Next
            ' On Mono the edited cell of the new row reads Nothing until the row is committed, after
            ' this event, so the lookup runs again then (sender Nothing), on the cell edited.
            If sender IsNot Nothing AndAlso Dr_Entry.Rows(e.RowIndex).IsNewRow Then Dr_Entry.BeginInvoke(New DataGridViewCellEventHandler(AddressOf Dr_Entry_CellEndEdit), Nothing, e) : Exit Sub
            ' Lookup by account name. A match fills the id and marks the row "Dr". No match paints
            ' the name red and empties it. An emptied name clears the id, amount, description and
            ' tax of the row. The connection is opened for this one lookup and closed after it.
            If e.ColumnIndex = 0 And Dr_Entry.Columns.Item(0).ReadOnly = False Then
                If Dr_Entry(e.ColumnIndex, e.RowIndex).Value <> "" Then
                    Dim StrSQL As String
                    StrSQL = "select * from COA where COA.Account = ? and COA.type = 'Account'"
                    ObjCon.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & GlobalSubs.DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
                    ObjCon.Open()
                    ' The cell text is bound as the single ? parameter. A static cursor is used so
                    ' RecordCount gives a real count for the checks below.
                    ObjRs.Open(CreateCommand(ObjCon, StrSQL, CStr(Dr_Entry(e.ColumnIndex, e.RowIndex).Value)), Type.Missing, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                    If ObjRs.State <> ObjectStateEnum.adStateOpen Then
                        ' The lookup did not run, so the row is left as it was.
                    ElseIf ObjRs.RecordCount = 0 Then
                        Dr_Entry(e.ColumnIndex, e.RowIndex).Style.ForeColor = Color.Red
                        Dr_Entry(e.ColumnIndex, e.RowIndex).Value = Nothing
                    Else
                        Dr_Entry(e.ColumnIndex, e.RowIndex).Style.ForeColor = Color.Black
                        ' If several COA rows share the name, the id comes from the first record
                        ' returned.
                        Dr_Entry(1, e.RowIndex).Value = ObjRs("Acc_Id").Value
                        Dr_Entry(2, e.RowIndex).Value = "Dr"
                    End If
                    ObjRs.Close()
                    ObjCon.Close()
                Else
                    Dr_Entry(1, e.RowIndex).Value = Nothing
                    Dr_Entry(3, e.RowIndex).Value = Nothing
                    Dr_Entry(4, e.RowIndex).Value = Nothing
                    Dr_Entry(5, e.RowIndex).Value = Nothing
                End If
            ElseIf e.ColumnIndex = 1 Then
                ' Lookup by id. Unlike the name branch, it runs whether or not column 1 is
                ' read-only. A non-numeric id clears the name, amount, description and tax; an id
                ' with no match is emptied but not coloured.
                If IsNumeric(Dr_Entry(e.ColumnIndex, e.RowIndex).Value) Then
                    Dim StrSQL As String
                    StrSQL = "select * from COA where COA.Acc_ID = ? and COA.type = 'Account'"
                    ObjCon.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & GlobalSubs.DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
                    ObjCon.Open()
                    ObjRs.Open(CreateCommand(ObjCon, StrSQL, CStr(Dr_Entry(e.ColumnIndex, e.RowIndex).Value)), Type.Missing, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                    If ObjRs.State <> ObjectStateEnum.adStateOpen Then
                        ' The lookup did not run, so the row is left as it was.
                    ElseIf ObjRs.RecordCount = 0 Then
                        Dr_Entry(e.ColumnIndex, e.RowIndex).Value = Nothing
                    Else
                        Dr_Entry(e.ColumnIndex, e.RowIndex).Style.ForeColor = Color.Black
                        ' The account name is copied from the first matching record.
                        Dr_Entry(0, e.RowIndex).Value = ObjRs("Account").Value
                        Dr_Entry(2, e.RowIndex).Value = "Dr"
                    End If
                    ObjRs.Close()
                    ObjCon.Close()
                Else
                    Dr_Entry(0, e.RowIndex).Value = Nothing
                    Dr_Entry(3, e.RowIndex).Value = Nothing
                    Dr_Entry(4, e.RowIndex).Value = Nothing
                    Dr_Entry(5, e.RowIndex).Value = Nothing
                End If
            End If
            ' Tab may have moved on into a cell written here and opened its editor with the old value.
            If sender Is Nothing Then Dr_Entry.RefreshEdit()
            ' Runs after the lookup so the totals include a row whose name or id was just filled
            ' in. Calculate skips rows that lack either one.
            Calculate()
        End If
    End Sub

    ''' <summary>
    ''' Builds a text command with one input parameter named p1, of type adVarWChar. Its size is the
    ''' value's length, with a minimum of 1 so an empty value still gets a positive size. The
    ''' connection must already be open when the recordset runs the command; both callers open it
    ''' first.
    ''' </summary>
    Private Function CreateCommand(Con As ADODB.Connection, Sql As String, Value As String) As ADODB.Command
        Dim Cmd As New ADODB.Command
        Cmd.ActiveConnection = Con
        Cmd.CommandText = Sql
        Cmd.CommandType = CommandTypeEnum.adCmdText
        Cmd.Parameters.Append(Cmd.CreateParameter("p1", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Value)), Value))
        Return Cmd
    End Function

    ''' <summary>
    ''' Resets the four totals, then sums column 6 of the debit grid and column 3 of the credit
    ''' grid. It rounds to two decimals after each addition. TotalAmounts is debits minus credits,
    ''' so debits of 115 and 85 against a credit of 200 give 0, meaning the entry balances.
    ''' TransAmount takes the debit total.
    ''' </summary>
    Sub Calculate()
        On Error Resume Next
        TransAmount = 0
        TotalAmounts = 0
        TotalDr = 0
        TotalCr = 0

        For i As Integer = 0 To Dr_Entry.RowCount - 1
            ' A row counts only with a non-empty name and a numeric id, so the blank new row and
            ' any row whose lookup failed add nothing.
            If Dr_Entry.Item(0, i).Value <> "" And IsNumeric(Dr_Entry(1, i).Value) Then ' Filter rows with No Account
                TotalDr = Math.Round(TotalDr + Dr_Entry(6, i).Value, 2)
            End If
        Next
        For i As Integer = 0 To Cr_Entry.RowCount - 1
            If Cr_Entry.Item(0, i).Value <> "" And IsNumeric(Cr_Entry(1, i).Value) Then ' Filter rows with No Account
                TotalCr = Math.Round(TotalCr + Cr_Entry(3, i).Value, 2)
            End If
        Next
        TransAmount = TotalDr
        TotalAmounts = TotalDr - TotalCr
        ' With -1 digits, the number of decimals comes from regional settings. The TriState values
        ' ask for a leading zero, parentheses around negative amounts and digit grouping.
        TotalDr_Lbl.Text = FormatCurrency(TotalDr, -1, TriState.True, TriState.True, TriState.True)
        TotalCr_Lbl.Text = FormatCurrency(TotalCr, -1, TriState.True, TriState.True, TriState.True)

    End Sub

    ''' <summary>
    ''' Clears the credit grid's selection so only one grid shows a selection, and records the debit
    ''' grid as the active one in GridType. In edit mode it sets the buttons for the column entered:
    ''' account selection on columns 0 and 1, and the plug button on amount or total only when the
    ''' row already has an account name. Entering any cell turns Validate on and Save off until
    ''' validation runs again.
    ''' </summary>
    Private Sub Dr_Entry_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles Dr_Entry.CellEnter
        On Error Resume Next
        Cr_Entry.ClearSelection()
        If EditMode Then
            GridType = "DrGrid"
            If Dr_Entry.ReadOnly = False Then
                ' Select Account
                If e.ColumnIndex = 0 And Dr_Entry.Columns.Item(0).ReadOnly = False Then
                    SelectDrAcc_Btm.Enabled = True
                    If Dr_Entry.CurrentCell.Value = "" Then

                    End If

                ElseIf e.ColumnIndex = 1 And Dr_Entry.Columns.Item(1).ReadOnly = False Then
                    SelectDrAcc_Btm.Enabled = True
                    If Not IsNumeric(Dr_Entry.CurrentCell.Value) Then

                    End If

                ElseIf e.ColumnIndex = 3 Or e.ColumnIndex = 6 Then
                    SelectDrAcc_Btm.Enabled = False
                    If Dr_Entry.Item(0, Dr_Entry.CurrentCell.RowIndex).Value <> "" Then
                        PLugDrDiff_Btm.Enabled = True
                    Else
                        PLugDrDiff_Btm.Enabled = False
                    End If
                Else
                    SelectDrAcc_Btm.Enabled = False
                    PLugDrDiff_Btm.Enabled = False
                End If
                ' Each cell entry in an editable debit grid resets this flag to False.
                Settings.FromAccSelection = False
            End If
            Validate_Btm.Enabled = True
            Save_Btm.Enabled = False
        End If
        ' Runs even outside edit mode. It turns the currency text written by CellLeave back into a
        ' plain number, so editing starts from digits and separators; CellLeave reverses this.
        If Dr_Entry.CurrentCell.ColumnIndex = 3 Then
            If Len(Dr_Entry.Item(3, Dr_Entry.CurrentCell.RowIndex).Value) > 0 Then
                Dr_Entry.CurrentCell.Value = FormatNumber(Dr_Entry.CurrentCell.Value, -1, TriState.True, TriState.True, TriState.True)
            End If
        ElseIf Dr_Entry.CurrentCell.ColumnIndex = 5 Then
            If Len(Dr_Entry.Item(5, Dr_Entry.CurrentCell.RowIndex).Value) > 0 Then
                Dr_Entry.CurrentCell.Value = FormatNumber(Dr_Entry.CurrentCell.Value, -1, TriState.True, TriState.True, TriState.True)
            End If
        ElseIf Dr_Entry.CurrentCell.ColumnIndex = 6 Then
            If Len(Dr_Entry.Item(6, Dr_Entry.CurrentCell.RowIndex).Value) > 0 Then
                Dr_Entry.CurrentCell.Value = FormatNumber(Dr_Entry.CurrentCell.Value, -1, TriState.True, TriState.True, TriState.True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors CellEnter: on leaving amount, tax or total, a non-empty value is rewritten as
    ''' currency text for display. CurrentCell still refers to the cell being left at this point.
    ''' </summary>
    Private Sub Dr_Entry_CellLeave(sender As Object, e As DataGridViewCellEventArgs) Handles Dr_Entry.CellLeave
        On Error Resume Next
        If Dr_Entry.CurrentCell.ColumnIndex = 3 Then
            If Len(Dr_Entry.Item(3, Dr_Entry.CurrentCell.RowIndex).Value) > 0 Then
                Dr_Entry.CurrentCell.Value = FormatCurrency(Dr_Entry.CurrentCell.Value, -1, TriState.True, TriState.True, TriState.True)
            End If
        ElseIf Dr_Entry.CurrentCell.ColumnIndex = 5 Then
            If Len(Dr_Entry.Item(5, Dr_Entry.CurrentCell.RowIndex).Value) > 0 Then
                Dr_Entry.CurrentCell.Value = FormatCurrency(Dr_Entry.CurrentCell.Value, -1, TriState.True, TriState.True, TriState.True)
            End If
        ElseIf Dr_Entry.CurrentCell.ColumnIndex = 6 Then
            If Len(Dr_Entry.Item(6, Dr_Entry.CurrentCell.RowIndex).Value) > 0 Then
                Dr_Entry.CurrentCell.Value = FormatCurrency(Dr_Entry.CurrentCell.Value, -1, TriState.True, TriState.True, TriState.True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' For data rows of column 7, the normal cell is painted first and a 16 by 16 icon is drawn
    ''' over it, inset 3 pixels. Handled stops the grid from painting over the icon; the header row
    ''' keeps default painting.
    ''' </summary>
    Private Sub Dr_Entry_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles Dr_Entry.CellPainting
        On Error Resume Next
        If e.ColumnIndex = 7 AndAlso e.RowIndex >= 0 Then
            e.Paint(e.CellBounds, DataGridViewPaintParts.All)
            ' Each access to the resource yields a bitmap that Using disposes after drawing.
            Using IconBmp As Bitmap = My.Resources.run16x16
                e.Graphics.DrawImage(IconBmp, e.CellBounds.Left + 3, e.CellBounds.Top + 3, IconBmp.Width, IconBmp.Height)
            End Using

            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Any value change, including values written by code in this file, turns the current cell's
    ''' text black. In edit mode it also forces revalidation: Validate on, Save off.
    ''' </summary>
    Private Sub Dr_Entry_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles Dr_Entry.CellValueChanged
        On Error Resume Next
        If Not (Dr_Entry.CurrentCell Is Nothing) Then Dr_Entry.CurrentCell.Style.ForeColor = Color.Black
        If EditMode Then
            Validate_Btm.Enabled = True
            Save_Btm.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' A combo box cell becomes typeable, with suggest-and-append completion from its own items.
    ''' </summary>
    Private Sub Dr_Entry_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles Dr_Entry.EditingControlShowing
        On Error Resume Next
        If TypeOf e.Control Is DataGridViewComboBoxEditingControl Then
            Dim cb As ComboBox = CType(e.Control, ComboBox)
            cb.DropDownStyle = ComboBoxStyle.DropDown
            cb.AutoCompleteSource = AutoCompleteSource.ListItems
            cb.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        End If
        ' For the id and money columns the key filter is attached. Removing it first keeps a
        ' reused editing control from receiving the handler twice.
        If Dr_Entry.CurrentCell.ColumnIndex = 3 Or Dr_Entry.CurrentCell.ColumnIndex = 1 Or Dr_Entry.CurrentCell.ColumnIndex = 5 Or Dr_Entry.CurrentCell.ColumnIndex = 6 Then
            Dim tb As TextBox = CType(e.Control, TextBox)
            RemoveHandler tb.KeyPress, AddressOf txtEdit_KeyPress
            AddHandler tb.KeyPress, AddressOf txtEdit_KeyPress
        End If
    End Sub

    ''' <summary>
    ''' Setting Handled to True drops the key. Money columns 3, 5 and 6 accept digits, one decimal
    ''' point, Backspace, Enter and Escape. The id column accepts the same keys without the decimal
    ''' point. All other keys are refused.
    ''' </summary>
    Private Sub txtEdit_KeyPress(sender As Object, e As KeyPressEventArgs)
        On Error Resume Next
        If Dr_Entry.CurrentCell.ColumnIndex = 3 Or Dr_Entry.CurrentCell.ColumnIndex = 5 Or Dr_Entry.CurrentCell.ColumnIndex = 6 Then
            If Char.IsDigit(e.KeyChar) = False Then
                If CStr(e.KeyChar) = "." Then
                    ' InStr returns 0 when the text has no point yet, so typing 12.5 and then
                    ' another point is refused.
                    If InStr(Dr_Entry.EditingControl.Text, ".", CompareMethod.Text) <> 0 Then
                        e.Handled = True
                    Else
                        e.Handled = False
                    End If
                ElseIf e.KeyChar = vbBack Or e.KeyChar = vbCr Then
                    e.Handled = False
                ElseIf e.KeyChar = ChrW(27) Then
                    e.Handled = False
                Else
                    e.Handled = True
                End If
            Else
                If CStr(e.KeyChar) = "0" Then
                    ' A "0" key is refused only when the cell being edited holds just "0".
                    If Dr_Entry.EditingControl.Text = "0" Then
                        e.Handled = True
                    End If
                Else
                    e.Handled = False
                End If
            End If
        ElseIf Dr_Entry.CurrentCell.ColumnIndex = 1 Then
            If Char.IsDigit(e.KeyChar) = False Then
                If e.KeyChar = vbBack Or e.KeyChar = vbCr Then
                    e.Handled = False
                ElseIf e.KeyChar = ChrW(27) Then
                    e.Handled = False
                Else
                    e.Handled = True
                End If
            Else
                ' As in the money columns, a second zero cannot follow a lone 0, but 0 followed by
                ' another digit is still accepted.
                If CStr(e.KeyChar) = "0" Then
                    If Dr_Entry.EditingControl.Text = "0" Then
                        e.Handled = True
                    End If
                Else
                    e.Handled = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the same key rules to the credit grid, where column 3 holds money and column 1 holds
    ''' the id. Escape, Backspace and Enter always pass through.
    ''' </summary>
    Private Sub txtEdit2_KeyPress(sender As Object, e As KeyPressEventArgs)
        On Error Resume Next
        If Cr_Entry.CurrentCell.ColumnIndex = 3 Then
            If Char.IsDigit(e.KeyChar) = False Then
                If CStr(e.KeyChar) = "." Then
                    If InStr(Cr_Entry.EditingControl.Text, ".", CompareMethod.Text) <> 0 Then
                        e.Handled = True
                    Else
                        e.Handled = False
                    End If
                ElseIf e.KeyChar = vbBack Or e.KeyChar = vbCr Then
                    e.Handled = False
                ElseIf e.KeyChar = ChrW(27) Then
                    e.Handled = False
                Else
                    e.Handled = True
                End If
            Else
                If CStr(e.KeyChar) = "0" Then
                    If Cr_Entry.EditingControl.Text = "0" Then
                        e.Handled = True
                    End If
                Else
                    e.Handled = False
                End If

            End If
        ElseIf Cr_Entry.CurrentCell.ColumnIndex = 1 Then
            If Char.IsDigit(e.KeyChar) = False Then
                If e.KeyChar = vbBack Or e.KeyChar = vbCr Then
                    e.Handled = False
                ElseIf e.KeyChar = ChrW(27) Then
                    e.Handled = False
                Else
                    e.Handled = True
                End If
            Else
                If CStr(e.KeyChar) = "0" Then
                    If Cr_Entry.EditingControl.Text = "0" Then
                        e.Handled = True
                    End If
                Else
                    e.Handled = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the fiscal year list from InitialSettings.FYs. When a current year is set, the box
    ''' text and FiscalYear take that value on each pass, which leaves the same result. When fiscal
    ''' years are not set up, the box holds the single item "...Setup...".
    ''' </summary>
    Public Sub PopulateFiscalYear()
        On Error Resume Next
        FiscalYear_Cbx.Items.Clear()
        Dim X As Integer
        If InitialSettings.FYSet Then
            For X = 0 To InitialSettings.FYs.Count - 1
                FiscalYear_Cbx.Items.Add(InitialSettings.FYs.Item(X))
                If InitialSettings.CurrentFY <> "" Then
                    FiscalYear_Cbx.Text = InitialSettings.CurrentFY
                    FiscalYear = FiscalYear_Cbx.Text
                End If
            Next
            ' With no current year, the last year in the list is selected; for example, with three
            ' years, index 2 is chosen. An empty list gives index -1, which clears the selection.
            If FiscalYear_Cbx.Text = "" Then
                FiscalYear_Cbx.SelectedIndex = InitialSettings.FYs.Count - 1
            End If
        Else
            FiscalYear_Cbx.Items.Add("...Setup...")
        End If
    End Sub

End Class
