' Turns a credit card statement from an Excel sheet into expense lines, lets the user assign each
' payee an expense account, and hands the per-account totals to GE_Frm as debit and credit rows.
' Upload_Btm_Click reads the sheet into DG_Entry, whose columns are a check box (0), two text
' columns from sheet columns 1 and 2 with the payee in 2, the amount (3), the account name (4) and
' its Acc_ID (5). Rows are pre-filled from saved payee mappings via GetExpense_ID. Every edit,
' click or reapply ends in PopulateAccGrid, which rebuilds Acc_Entry as one total per account.
' Save_Btm_Click stores the mappings, and Ok_Btm_Click turns Acc_Entry into the journal rows.
Imports Microsoft.VisualBasic.FileIO
Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports System.Reflection
Imports ADODB
Imports System.Text.RegularExpressions
Imports Microsoft.Office.Interop

Public Class CreditCard_Frm
    ''' <summary>
    ''' Combo box editors become typeable, and their text autocompletes from the list's own items.
    ''' With On Error Resume Next, a column 3 editor that is not a TextBox simply fails the cast and
    ''' gets no key filter.
    ''' </summary>
    Private Sub DG_Report_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DG_Entry.EditingControlShowing
        On Error Resume Next
        If TypeOf e.Control Is DataGridViewComboBoxEditingControl Then
            CType(e.Control, ComboBox).DropDownStyle = ComboBoxStyle.DropDown
            CType(e.Control, ComboBox).AutoCompleteSource = AutoCompleteSource.ListItems
            CType(e.Control, ComboBox).AutoCompleteMode = AutoCompleteMode.SuggestAppend
        End If

        If DG_Entry.CurrentCell.ColumnIndex = 3 Then
            With CType(e.Control, TextBox)
                ' Remove an existing event-handler, if present, to avoid 
                ' adding multiple handlers when the editing control is reused.
                RemoveHandler .KeyPress, AddressOf txtEdit_KeyPress
                ' Add the event handler. 
                AddHandler .KeyPress, AddressOf txtEdit_KeyPress
            End With
        End If
    End Sub
    ''' <summary>
    ''' Filters keys typed into the amount column (3). Digits, Backspace, Enter and Escape pass, and
    ''' a "." passes only if the text has none yet. Typing "12.5" and then "." rejects the second
    ''' dot. Every other key is rejected, including "-", so negative amounts can come only from the
    ''' upload.
    ''' </summary>
    Private Sub txtEdit_KeyPress( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEdit.KeyPress
        On Error Resume Next

        If DG_Entry.CurrentCell.ColumnIndex = 3 Then
            ' Check whether the keypress is a character that should not be accepted.
            If Char.IsDigit(e.KeyChar) = False Then
                If e.KeyChar = "." Then
                    If InStr(DG_Entry.EditingControl.Text, ".", CompareMethod.Text) <> 0 Then
                        e.Handled = True
                    Else
                        e.Handled = False
                    End If
                Else
                    If e.KeyChar = ChrW(Keys.Back) Or e.KeyChar = ChrW(Keys.Enter) Then
                        e.Handled = False
                    Else
                        If e.KeyChar = ChrW(Keys.Escape) Then e.Handled = False Else e.Handled = True
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Dispose and GC.Collect follow Close so the form's grids and any COM references it holds are
    ''' released straight away.
    ''' </summary>
    Private Sub Cancel_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Btm.Click
        On Error Resume Next
        Me.Close()
        Me.Dispose()
        GC.Collect()
    End Sub

    ''' <summary>
    ''' FromForm and EntryType are shared values set before the modal NewAccount_Frm opens, so they
    ''' hold this form and "Account" for as long as the dialog runs.
    ''' </summary>
    Private Sub New_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles New_Btm.Click
        On Error Resume Next
        FromForm = Me
        EntryType = "Account"
        NewAccount_Frm.ShowDialog()
    End Sub
    ''' <summary>
    ''' Opens the blank upload template CreditCardUpload.xls from LocalFolderPath so the user can
    ''' fill it in. Nothing happens unless the database check succeeds and the file exists.
    ''' </summary>
    Private Sub UploadFile_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UploadFile_Btm.Click
        On Error Resume Next
        DBCheckCommunicated()
        If DBConnected = False Then Exit Sub

        Dim UploadFilePath As String

        UploadFilePath = LocalFolderPath & "\CreditCardUpload.xls"

        If My.Computer.FileSystem.FileExists(UploadFilePath) Then

            ' Open Excel
            CheckExcelProccess()

            If ExcelProcess.HasExited = False Then
                ' The third argument opens the template read-only, so the user must save their
                ' copy elsewhere.
                ExcelWorkbook = ExcelApplication.Workbooks.Open(UploadFilePath, Missing.Value, True, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value)
            Else
                ExcelApplication = New Excel.Application
                ExcelWorkbook = ExcelApplication.Workbooks.Open(UploadFilePath, Missing.Value, True, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value, Missing.Value)
            End If

            ' Excel is shown maximized, and UserControl hands the instance to the user so it stays
            ' open after this code stops referencing it.
            ExcelApplication.Visible = True
            ExcelApplication.WindowState = Excel.XlWindowState.xlMaximized
            ExcelApplication.UserControl = True
        End If
    End Sub
    ''' <summary>
    ''' Fills the Acc_ID and Account item lists in step, so item k in one always pairs with item k
    ''' in the other. Each list starts with a blank item so a cell can be left unassigned. Only COA
    ''' rows of Type 'Account' tagged 'Expense' are loaded, ordered by the level columns so the
    ''' chart-of-accounts hierarchy is kept.
    ''' </summary>
    Sub PopulateAccounts()
        On Error Resume Next
        Dim Conn As New ADODB.Connection
        Dim Rs As New ADODB.Recordset

        ' populate account dropdown
        Acc_ID.Items.Clear()
        Account.Items.Clear()
        Acc_ID.Items.Add("")
        Account.Items.Add("")

        Dim SQL = "select * from COA where COA.Type ='Account' and COA.Tag = 'Expense' Order by COA.levelA,COA.Level0, COA.Level1, COA.Level2, COA.Level3 , COA.Level"
        Conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=" & "YOUR_DB_PASSWORD"
        Conn.Open()
        ' Cursor type 3 is adOpenStatic and lock type 3 is adLockOptimistic; the static cursor is
        ' what makes RecordCount a usable row count for the loop below.
        Rs.Open(SQL, Conn, 3, 3)

        If Rs.RecordCount > 0 Then
            Rs.MoveFirst()

            For i = 0 To Rs.RecordCount - 1
                Acc_ID.Items.Add(Rs.Fields("Acc_ID").Value)
                Account.Items.Add(Rs.Fields("Account").Value)
                Rs.MoveNext()
            Next
        End If
        Rs.Close()
        Conn.Close()
    End Sub
    ''' <summary>
    ''' Reads a statement sheet into DG_Entry. Row 1 is a header, dates or text sit in columns 1 and
    ''' 2, and the amount is in column 3. Errors jump to ErrHandler, which reports them and closes
    ''' the workbook.
    ''' </summary>
    Private Sub Upload_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Upload_Btm.Click
        On Error GoTo ErrHandler
        Dim UploadFilePath As String
        Dim RowNum As Integer
        Dim rowcount As Integer
        Dim UploadBook As Excel.Workbook = Nothing

        ' Without the multi-user licence the upload is refused; either answer to the purchase
        ' prompt exits.
        If Multi_User = False Then
            If MsgBox("This function can only be used with an enhanced version licence!" & vbCrLf & vbCrLf & "Would you like to purchase an enhanced version license?", vbYesNo, "ELLEVIO") = vbYes Then
                Process.Start(URL & "/purchases")
                Exit Sub
            Else
                Exit Sub
            End If
        End If

        OpenFileDialog1.Title = "Locate the upload file"
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            UploadFilePath = OpenFileDialog1.FileName
        End If
        If FileIO.FileSystem.FileExists(UploadFilePath) = False Then
            If UploadFilePath = "" Then Exit Sub
            MsgBox("Please enter a valid path for the upload file", MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End If

        ' Open Excel
        CheckExcelProccess()
        If ExcelProcess.HasExited = False Then
            ' Workbooks.Add with a file name creates a new workbook based on the selected file, so
            ' the user's file itself is not opened for editing.
            ExcelWorkbook = ExcelApplication.Workbooks.Add(UploadFilePath)
        Else
            ExcelApplication = New Excel.Application
            ExcelWorkbook = ExcelApplication.Workbooks.Add(UploadFilePath)
        End If
        UploadBook = ExcelWorkbook

        DG_Entry.Rows.Clear()

        ' loop through the data table and extract the data
        RowNum = 2

        ' Finds the last data row by scanning column 3 from row 2 until a cell is both non-numeric
        ' and empty. Non-numeric text is skipped and the scan goes on. With amounts in rows 2 to 6
        ' and row 7 empty, rowcount becomes 6. Hitting the 50000 cap leaves rowcount at 0, so the
        ' fill loop does not run.
        Do
            If Not IsNumeric(ExcelWorkbook.Worksheets(1).cells(RowNum, 3).value) Then
                If ExcelWorkbook.Worksheets(1).cells(RowNum, 3).value = "" Then
                    rowcount = RowNum - 1
                    Exit Do
                End If
            End If
            RowNum = RowNum + 1
            If RowNum > 50000 Then Exit Do
        Loop

        ' A rowcount of 1 means nothing was found below the header, and 2 means only row 2 before
        ' an empty cell. Both are treated as the wrong file.
        If rowcount = 1 Or rowcount = 2 Then
            MsgBox("Please click on the U.File button to open the upload file that should be used to upload the credit card statement or upload the credit card statement if it's in the same format!", MsgBoxStyle.Critical, Me.Text)
            CloseUploadBook(UploadBook)
            Exit Sub
        End If

        For i = 2 To rowcount

            Dim cbo As New DataGridViewComboBoxCell
            Dim cbo_ID As New DataGridViewComboBoxCell
            Dim Colcell0 As New DataGridViewTextBoxCell
            Dim Colcell1 As New DataGridViewTextBoxCell
            Dim Colcell2 As New DataGridViewTextBoxCell
            Dim CheckBoxColC As New DataGridViewCheckBoxCell
            Dim row1 As New DataGridViewRow

            Main_Frm.Updates_PB.Visible = True
            Main_Frm.Status_Lbl.Text = "Uploading..."
            ' Because i never exceeds rowcount, the percentage stays within 0 to 100; i = 3 with
            ' rowcount 6 gives 50.
            If (i / rowcount) * 100 <= 100 Then Main_Frm.Updates_PB.Value = (i / rowcount) * 100
            Main_Frm.Updates_PB.PerformStep()
            Colcell2.Style.Format = "C"

            ' fill and add cells to the row
            row1.Cells.Add(CheckBoxColC)
            row1.Cells.Add(Colcell0)
            row1.Cells.Add(Colcell1)
            row1.Cells.Add(Colcell2)
            row1.DefaultCellStyle.BackColor = Color.Black
            row1.DefaultCellStyle.ForeColor = Color.White

            ' assign values to cell
            If IsNumeric(ExcelWorkbook.Worksheets(1).cells(i, 3).value) Then
                CheckBoxColC.Value = False
                Colcell0.Value = ExcelWorkbook.Worksheets(1).cells(i, 1).value
                Colcell1.Value = ExcelWorkbook.Worksheets(1).cells(i, 2).value
                Colcell2.Value = ExcelWorkbook.Worksheets(1).cells(i, 3).value
            End If

            ' add row
            DG_Entry.Rows.Add(row1)
        Next

        'add acc_ID
        For i = 0 To DG_Entry.RowCount - 1
            ' Pre-fills each row from the payee mapping that Save_Btm_Click stores. A found ID
            ' checks the row and shows it white; no match leaves it unchecked and black.
            DG_Entry.Item(5, i).Value = GetExpense_ID(DG_Entry.Item(2, i).Value)
            DG_Entry.Item(4, i).Value = GetAccount(DG_Entry.Item(5, i).Value)
            If GetExpense_ID(DG_Entry.Item(2, i).Value) <> "" Then
                DG_Entry.Item(0, i).Value = True
                DG_Entry.Item(5, i).Style.BackColor = Color.White
                DG_Entry.Item(5, i).Style.ForeColor = Color.Black
                DG_Entry.Item(4, i).Style.BackColor = Color.White
                DG_Entry.Item(4, i).Style.ForeColor = Color.Black
            Else
                DG_Entry.Item(0, i).Value = False
                DG_Entry.Item(5, i).Style.BackColor = Color.Black
                DG_Entry.Item(5, i).Style.ForeColor = Color.White
                DG_Entry.Item(4, i).Style.BackColor = Color.Black
                DG_Entry.Item(4, i).Style.ForeColor = Color.White
            End If
        Next

        ' The account lists are loaded after the rows are built, so the combo cells get their
        ' items before the user starts editing.
        Call PopulateAccounts()
        Main_Frm.Updates_PB.Visible = False

        DG_Entry.CurrentCell.Selected = False
        DG_Entry.ClearSelection()

        PopulateAccGrid()
        Main_Frm.Status_Lbl.Text = "Ready"
        Save_Btm.Enabled = True
        CloseUploadBook(UploadBook)

        Exit Sub
ErrHandler:
        If Err.Number = 0 Then
            MsgBox("Please select the correct Upload file!")
        Else
            MsgBox(Err.Description)
        End If
        CloseUploadBook(UploadBook)
    End Sub

    ''' <summary>
    ''' Rebuilds Acc_Entry as account name (0), Acc_ID (1) and total (2) from the checked DG_Entry
    ''' rows. Rows are used only if their ID is numeric and their name is not empty. Only the first
    ''' row with a given ID adds an Acc_Entry row; GoTo NextEntry skips the rest.
    ''' </summary>
    Sub PopulateAccGrid()
        On Error Resume Next
        Dim Amt As Decimal

        Acc_Entry.Rows.Clear()

        If DG_Entry.RowCount > 0 Then
            For i = 0 To DG_Entry.RowCount - 1
                If IsNumeric(DG_Entry.Item(5, i).Value) And DG_Entry.Item(0, i).Value = True Then
                    'to check if the account is already in the grid
                    For j = 0 To Acc_Entry.RowCount - 1
                        If Acc_Entry.Item(1, j).Value = DG_Entry.Item(5, i).Value Then
                            GoTo NextEntry
                        End If
                    Next

                    If DG_Entry.Item(0, i).Value = True And DG_Entry.Item(4, i).Value <> "" Then
                        Acc_Entry.Rows.Add()
                        Acc_Entry.Item(0, Acc_Entry.RowCount - 1).Value = DG_Entry.Item(4, i).Value
                        Acc_Entry.Item(1, Acc_Entry.RowCount - 1).Value = DG_Entry.Item(5, i).Value
                    End If
                End If
NextEntry:
            Next
        End If

        ' empty the selection in the account datagrid
        Acc_Entry.ClearSelection()

        ' Second pass: for each account, add up column 3 of every checked row with the same ID.
        ' Rows at 6100 with -12.50 and -7.50, plus an unchecked row at 6200, give one line of 6100
        ' = -20.00; 6200 does not appear. Amt is reset after each account so totals do not carry
        ' over.
        If Acc_Entry.RowCount > 0 Then
            For i = 0 To Acc_Entry.RowCount - 1
                For j = 0 To DG_Entry.RowCount - 1
                    If Acc_Entry.Item(1, i).Value = DG_Entry.Item(5, j).Value Then
                        If DG_Entry.Item(0, j).Value = True And DG_Entry.Item(3, j).Value <> 0 Then Amt = Amt + DG_Entry.Item(3, j).Value
                    End If
                Next
                Acc_Entry.Item(2, i).Value = Amt
                Amt = 0
            Next
        End If
    End Sub

    ''' <summary>
    ''' Keeps the account name (4) and ID (5) of a row in step after either one is edited.
    ''' PopulateAccGrid runs again at the end so the totals reflect the lookup result.
    ''' </summary>
    Private Sub DG_Entry_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Entry.CellEndEdit
        On Error Resume Next
        PopulateAccGrid()

        Dim Conn As New ADODB.Connection
        Dim Rs As New ADODB.Recordset
        Dim SQL As String

        ' Editing the name looks up its ID, and editing the ID looks up its name. A value not
        ' found in COA is cleared with the other of the two, its cell is turned red and the row is
        ' unchecked.
        If e.ColumnIndex = 4 Then
            ' An empty name clears both cells, shows them black and unchecks the row. A non-empty
            ' name is looked up among COA 'Account' rows after passing through ReplaceApost.
            If DG_Entry.CurrentCell.Value <> "" Then
                SQL = "select * from COA where COA.Account ='" & ReplaceApost(DG_Entry.CurrentCell.Value) & "' and COA.type = 'Account'"
                Conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=" & "YOUR_DB_PASSWORD"
                Conn.Open()
                Rs.Open(SQL, Conn, 3, 3)
                If Rs.RecordCount = 0 Then
                    DG_Entry.CurrentCell.Style.ForeColor = Color.Red
                    DG_Entry.CurrentCell.Value = Nothing
                    DG_Entry.Item(5, e.RowIndex).Value = Nothing
                    DG_Entry.Item(0, e.RowIndex).Value = False
                Else
                    DG_Entry.CurrentCell.Style.ForeColor = Color.Black
                    DG_Entry.Rows(DG_Entry.CurrentCell.RowIndex).Cells(5).Value = Rs.Fields("Acc_Id").Value
                    DG_Entry.Item(4, e.RowIndex).Style.BackColor = Color.White
                    DG_Entry.Item(4, e.RowIndex).Style.ForeColor = Color.Black
                    DG_Entry.Item(5, e.RowIndex).Style.BackColor = Color.White
                    DG_Entry.Item(5, e.RowIndex).Style.ForeColor = Color.Black
                    DG_Entry.Item(0, e.RowIndex).Value = True
                End If
                Rs.Close()
                Conn.Close()
            Else
                DG_Entry.Item(4, e.RowIndex).Value = Nothing
                DG_Entry.Item(5, e.RowIndex).Value = Nothing
                DG_Entry.Item(4, e.RowIndex).Style.BackColor = Color.Black
                DG_Entry.Item(4, e.RowIndex).Style.ForeColor = Color.White
                DG_Entry.Item(5, e.RowIndex).Style.BackColor = Color.Black
                DG_Entry.Item(5, e.RowIndex).Style.ForeColor = Color.White
                DG_Entry.Item(0, e.RowIndex).Value = False
            End If
        ElseIf e.ColumnIndex = 5 Then
            ' Only a numeric ID is looked up. Any other value, including empty, clears both cells
            ' and unchecks the row.
            If IsNumeric(DG_Entry.CurrentCell.Value) Then
                SQL = "select * from COA where COA.Acc_ID ='" & DG_Entry.CurrentCell.Value & "' and COA.type = 'Account'"
                Conn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=" & "YOUR_DB_PASSWORD"
                Conn.Open()
                Rs.Open(SQL, Conn, 3, 3)
                If Rs.RecordCount = 0 Then
                    DG_Entry.CurrentCell.Style.ForeColor = Color.Red
                    DG_Entry.CurrentCell.Value = Nothing
                    DG_Entry.Item(4, e.RowIndex).Value = Nothing
                    DG_Entry.Item(0, e.RowIndex).Value = False
                Else
                    DG_Entry.CurrentCell.Style.ForeColor = Color.Black
                    DG_Entry.Rows(DG_Entry.CurrentCell.RowIndex).Cells(4).Value = Rs.Fields("Account").Value
                    DG_Entry.Item(4, e.RowIndex).Style.BackColor = Color.White
                    DG_Entry.Item(4, e.RowIndex).Style.ForeColor = Color.Black
                    DG_Entry.Item(5, e.RowIndex).Style.BackColor = Color.White
                    DG_Entry.Item(5, e.RowIndex).Style.ForeColor = Color.Black
                    DG_Entry.Item(0, e.RowIndex).Value = True
                End If
                Rs.Close()
                Conn.Close()
            Else
                DG_Entry.Item(4, e.RowIndex).Style.BackColor = Color.Black
                DG_Entry.Item(4, e.RowIndex).Style.ForeColor = Color.White
                DG_Entry.Item(5, e.RowIndex).Style.BackColor = Color.Black
                DG_Entry.Item(5, e.RowIndex).Style.ForeColor = Color.White
                DG_Entry.Item(4, e.RowIndex).Value = Nothing
                DG_Entry.Item(5, e.RowIndex).Value = Nothing
                DG_Entry.Item(0, e.RowIndex).Value = False
            End If
        End If
        PopulateAccGrid()
    End Sub

    ''' <summary>
    ''' Having any handler stops the grid from showing its default error dialog, for example when a
    ''' combo cell holds a value not in its list.
    ''' </summary>
    Private Sub DG_Entry_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DG_Entry.DataError
        On Error Resume Next
    End Sub

    ''' <summary>
    ''' Handles clicks on the check box column. A row with no account name cannot be checked; the
    ''' box is reset and focus moves to the name cell.
    ''' </summary>
    Private Sub DG_Entry_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Entry.CellContentClick
        On Error Resume Next
        If e.ColumnIndex = 0 Then

            If DG_Entry.Item(4, e.RowIndex).Value = "" Then
                DG_Entry.Item(0, e.RowIndex).Value = False
                DG_Entry.CurrentCell = DG_Entry(4, e.RowIndex)

                Exit Sub
            End If
            ' The value read here is still the one before the click, because the check box edit is
            ' not yet committed. False therefore means the row is being checked, so its account
            ' cells turn white.
            If DG_Entry.Item(0, e.RowIndex).Value = False Then
                DG_Entry.Item(4, e.RowIndex).Style.BackColor = Color.White
                DG_Entry.Item(4, e.RowIndex).Style.ForeColor = Color.Black
                DG_Entry.Item(5, e.RowIndex).Style.BackColor = Color.White
                DG_Entry.Item(5, e.RowIndex).Style.ForeColor = Color.Black
            Else
                DG_Entry.Item(4, e.RowIndex).Style.BackColor = Color.Black
                DG_Entry.Item(4, e.RowIndex).Style.ForeColor = Color.White
                DG_Entry.Item(5, e.RowIndex).Style.BackColor = Color.Black
                DG_Entry.Item(5, e.RowIndex).Style.ForeColor = Color.White
            End If
            ' Moving the current cell and calling CommitEdit commits the toggled value, so
            ' PopulateAccGrid below reads the new state.
            DG_Entry.CurrentCell = DG_Entry(4, e.RowIndex)
            DG_Entry.CommitEdit(DataGridViewDataErrorContexts.Commit)

            DG_Entry.CurrentCell.Selected = False
            DG_Entry.ClearSelection()
        End If
        PopulateAccGrid()
    End Sub

    ''' <summary>
    ''' Sorts every column numerically: "9" comes before "10", although text order would put "10"
    ''' first. If either value fails Double.Parse (text or empty), ErrHandler leaves Handled False
    ''' and the grid falls back to its default comparison.
    ''' </summary>
    Private Sub DG_Entry_SortCompare(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles DG_Entry.SortCompare
        On Error GoTo ErrHandler

        If (Double.Parse(e.CellValue1) > Double.Parse(e.CellValue2)) Then
            e.SortResult = 1
        ElseIf (Double.Parse(e.CellValue1) < Double.Parse(e.CellValue2)) Then
            e.SortResult = -1
        Else
            e.SortResult = 0
        End If
        e.Handled = True
        Exit Sub
ErrHandler:
    End Sub

    ''' <summary>
    ''' Stores each row's payee (column 2) to Acc_ID (column 5) mapping through SetExpense_ID, which
    ''' GetExpense_ID reads on the next upload. Every row is passed, including rows whose ID is
    ''' empty.
    ''' </summary>
    Private Sub Save_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Save_Btm.Click
        On Error Resume Next
        If DG_Entry.RowCount > 0 Then
            For i = 0 To DG_Entry.RowCount - 1
                SetExpense_ID(DG_Entry.Item(2, i).Value, DG_Entry.Item(5, i).Value)
            Next
            MsgBox("Payee - Expense mapping is saved! ELLEVIO will be automatically assigning Expenses for any Payee with previosuly assigned Expense account!", vbOKCancel, "Guided Entry")
        Else
            MsgBox("Please press the Upload button to upload the credit card statement first then assign expense accounts to vendors and then press save!", vbOKCancel, "Guided Entry")
        End If
    End Sub

    ''' <summary>
    ''' Spreads assignments to other lines from the same payee. Each row with an ID copies it, and
    ''' the matching account name, to every row with the same payee and an empty ID, then checks and
    ''' whitens it. Rows that already have an ID are left alone.
    ''' </summary>
    Private Sub Reapply_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Apply_Btm.Click
        On Error Resume Next

        If DG_Entry.RowCount > 0 Then
            For i = 0 To DG_Entry.RowCount - 1
                If DG_Entry.Item(5, i).Value <> "" Then
                    For j = 0 To DG_Entry.RowCount - 1
                        If DG_Entry.Item(2, j).Value = DG_Entry.Item(2, i).Value And DG_Entry.Item(5, j).Value = "" Then
                            DG_Entry.Item(5, j).Value = DG_Entry.Item(5, i).Value
                            DG_Entry.Item(4, j).Value = GetAccount(DG_Entry.Item(5, i).Value)
                            DG_Entry.Item(4, j).Style.BackColor = Color.White
                            DG_Entry.Item(4, j).Style.ForeColor = Color.Black
                            DG_Entry.Item(5, j).Style.BackColor = Color.White
                            DG_Entry.Item(5, j).Style.ForeColor = Color.Black
                            DG_Entry.Item(0, j).Value = True
                        End If
                    Next
                End If
            Next
            PopulateAccGrid()
        Else
            MsgBox("Please press the Upload button to upload the credit card statement first!", vbOKCancel, "Guided Entry")
        End If
    End Sub

    ''' <summary>
    ''' Posts each Acc_Entry total to GE_Frm and closes this form. A negative total becomes a debit
    ''' row and any other total, including zero, becomes a credit row. Both use the absolute amount.
    ''' </summary>
    Private Sub Ok_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ok_Btm.Click
        On Error Resume Next
        Dim GrossAmount As Decimal
        Dim NetAmount As Decimal
        Dim rowcount As Integer
        Dim debitrow As Integer
        Dim creditrow As Integer

        GE_Frm.Dr_Entry.Rows.Clear()
        GE_Frm.Cr_Entry.Rows.Clear()

        If Acc_Entry.RowCount > 0 Then

            ' loop through the datagridview
            For rowcount = 0 To Acc_Entry.RowCount - 1
                If Acc_Entry.Item(2, rowcount).Value < 0 Then
                    GE_Frm.Dr_Entry.Rows.Add()
                    GE_Frm.Dr_Entry.Item(0, debitrow).Value = Acc_Entry.Item(0, rowcount).Value
                    GE_Frm.Dr_Entry.Item(1, debitrow).Value = Acc_Entry.Item(1, rowcount).Value
                    GE_Frm.Dr_Entry.Item(6, debitrow).Value = Math.Abs(Acc_Entry.Item(2, rowcount).Value)

                    GrossAmount = CDec(GE_Frm.Dr_Entry.Item(6, debitrow).Value)
                    ' The debit amount is treated as tax-inclusive. With TaxRate 10, a gross of 55
                    ' gives a net of 50 in column 3 and tax of 5 in column 5.
                    NetAmount = GrossAmount / (1 + (InitialSettings.TaxRate / 100))
                    GE_Frm.Dr_Entry.Item(3, debitrow).Value = NetAmount
                    GE_Frm.Dr_Entry.Item(5, debitrow).Value = GrossAmount - NetAmount
                    GE_Frm.Dr_Entry.Item(2, debitrow).Value = "Dr"

                    ' CancelEdit after each row is written stops either grid from being left in
                    ' edit mode on a half-filled row.
                    GE_Frm.Dr_Entry.CancelEdit()
                    debitrow = debitrow + 1
                Else
                    GE_Frm.Cr_Entry.Rows.Add()
                    GE_Frm.Cr_Entry.Item(0, creditrow).Value = Acc_Entry.Item(0, rowcount).Value
                    GE_Frm.Cr_Entry.Item(1, creditrow).Value = Acc_Entry.Item(1, rowcount).Value
                    GE_Frm.Cr_Entry.Item(3, creditrow).Value = Math.Abs(Acc_Entry.Item(2, rowcount).Value)

                    GE_Frm.Cr_Entry.Item(2, creditrow).Value = "Cr"
                    GE_Frm.Cr_Entry.CancelEdit()

                    creditrow = creditrow + 1
                End If
            Next

            ' CurrentCell can be Nothing when a grid got no rows, so selection is cleared only
            ' where a current cell exists.
            If GE_Frm.Dr_Entry.CurrentCell IsNot Nothing Then
                GE_Frm.Dr_Entry.CurrentCell.Selected = False
                GE_Frm.Dr_Entry.ClearSelection()
            End If
            If GE_Frm.Cr_Entry.CurrentCell IsNot Nothing Then
                GE_Frm.Cr_Entry.CurrentCell.Selected = False
                GE_Frm.Cr_Entry.ClearSelection()
            End If

            Me.Close()
            Me.Dispose()
            GC.Collect()
        Else
            ' With no account totals, the message says which step is missing: no statement
            ' uploaded, or no expense accounts assigned.
            If DG_Entry.RowCount = 0 Then
                MsgBox("No credit card expenses uploaded yet. Please click on the U.File button to open the upload file that should be populated or press on the Upload button to upload the credit card statement if it's in the same format!", MsgBoxStyle.Critical, Me.Text)
            Else
                If Acc_Entry.RowCount = 0 Then
                    MsgBox("Please select the expense accounts (in the last two columns) that match your credit card expenses. Press the save button to have ELLEVIO remmeber how these expenses were mapped for future entries.", MsgBoxStyle.Critical, Me.Text)
                End If
            End If
        End If
    End Sub
End Class
