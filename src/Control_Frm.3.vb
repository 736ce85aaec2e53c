Imports ADODB
Imports System.IO

Partial Public Class Control_Frm

#Region "J8 J9 Imports"
    Private Sub ImportCustAcc_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ImportCustAcc_Btm.Click
        If Not NeedDB() Then Exit Sub
        If ShowSection(Nothing, ImportCustAcc_Pnl, Me.Text & " - Initial Setup - Imports - Customers and Accounts", ImportCustAcc_Btm) Then
            CustImp_Lbl.Text = "Fill in a copy of the template " & LocalFolderPath & ImportCustAccountsFileName & vbNewLine &
                "(Customer Name, Customer Group, Company Name, Street, City, Zip Code, Country, Phone No, Fax No;" & vbNewLine &
                "a new customer group is added under Accounts Receivable), then choose it and click Import."
        End If
    End Sub

    Private Sub OB_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OB_Btm.Click
        If Not NeedDB() Then Exit Sub
        If ShowSection(Nothing, OB_Pnl, Me.Text & " - Initial Setup - Imports - Opening Balances", OB_Btm) Then
            OBImp_Lbl.Text = "Fill in a copy of the template " & LocalFolderPath & ImportOpeningBalancesFileName & vbNewLine &
                "(Account ID or Account, Debit, Credit; the debits must equal the credits)," & vbNewLine &
                "then choose it and click Import."
        End If
    End Sub

    ''' <summary>Opens the template read-only in the spreadsheet program.</summary>
    Private Sub Template_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CustTemplate_Btm.Click, OBTemplate_Btm.Click
        Try
            ' The sender picks the template: customers for CustTemplate_Btm and opening balances
            ' otherwise. The third argument of Workbooks.Open opens the file read-only, so keeping
            ' changes needs a new file name.
            ExcelWorkbook = ExcelApplication.Workbooks.Open(LocalFolderPath & If(sender Is CustTemplate_Btm, ImportCustAccountsFileName, ImportOpeningBalancesFileName), , True)
            ExcelApplication.Visible = True
            ExcelApplication.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlMaximized
            ' UserControl hands the visible workbook to the user. Any failure while opening the
            ' file ends in the message box below.
            ExcelApplication.UserControl = True
        Catch ex As Exception
            MsgBox(ex.Message, , Me.Text)
        End Try
    End Sub

    Private Sub FileBrowse_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CustBrowse_Btm.Click, OBBrowse_Btm.Click, BackupBrowse_Btm.Click
        ' The sender decides which text box is read and filled: the customer file, the
        ' opening-balance file, or, for any other sender, the backup file.
        Dim Box As TextBox = If(sender Is CustBrowse_Btm, CustFile_Txt, If(sender Is OBBrowse_Btm, OBFile_Txt, BackupFile_Txt))
        ' A backup may go to a new file.
        OpenFileDialog1.CheckFileExists = sender IsNot BackupBrowse_Btm
        ' Starting from the current text reopens the dialog at the file chosen before. On Cancel
        ' the box keeps its old text.
        OpenFileDialog1.FileName = Box.Text
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then Box.Text = OpenFileDialog1.FileName
    End Sub

    ''' <summary>
    ''' Turns a cell value into a Decimal without throwing. A number or numeric text such as "12.50"
    ''' gives 12.5, while an empty cell, Nothing or text such as "n/a" gives 0, so a blank Debit or
    ''' Credit cell counts as zero.
    ''' </summary>
    Private Shared Function Amount(ByVal Value As Object) As Decimal
        If IsNumeric(Value) Then Return CDec(Value)
        Return 0
    End Function

    ''' <summary>
    ''' Each row of the file, from row 2 to the first without a name, becomes a customer account
    ''' with its details under its group; names that exist are skipped and counted.
    ''' </summary>
    Private Sub CustImport_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CustImport_Btm.Click
        Dim Book As Object = Nothing, CN As Connection = Nothing
        Try
            If Not File.Exists(CustFile_Txt.Text) Then
                MsgBox("Please choose the file to import!", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            ' Workbooks.Add with a path creates a new workbook based on the chosen file, so the
            ' file on disk is only read. The Finally block closes this copy without saving.
            Book = ExcelApplication.Workbooks.Add(CustFile_Txt.Text)
            Dim Sheet As Object = Book.Worksheets(1), Row As Integer = 2, Added As Integer = 0, Skipped As Integer = 0
            CN = NewConnection()
            ' Row 1 is taken as headings. The loop stops at the first row whose column 1 (Customer
            ' Name) is blank, even if filled rows follow it.
            Do While Trim(Sheet.Cells(Row, 1).Value & "") <> ""
                ' V(0) to V(8) hold columns 1 to 9 in template order: the name, the group, then
                ' the seven detail fields passed to WriteCustomer.
                Dim V(8) As String
                For c As Integer = 0 To 8
                    V(c) = Trim(Sheet.Cells(Row, c + 1).Value & "")
                Next
                ' Each row runs in its own transaction. Rows imported before a failing row stay
                ' committed, and the Catch block only rolls back the row in progress.
                CN.BeginTrans()
                ' CustomerGroup runs inside the row's transaction, so a group it creates is
                ' committed with the row even when the customer is then skipped. An empty ID from
                ' CreateAccount is the case counted as skipped.
                Dim ID As String = CreateAccount(V(0), "", CustomerGroup(V(1), CN), "Account", "Customer", CN)
                If ID = "" Then
                    Skipped += 1
                Else
                    WriteCustomer(CN, ID, V(2), V(3), V(4), V(5), V(6), V(7), V(8))
                    Added += 1
                End If
                ' The commit also runs for a skipped row, which keeps the begin and commit calls
                ' paired on every pass.
                CN.CommitTrans()
                Row += 1
            Loop
            CN.Close()
            MsgBox(Added & " customers imported; " & Skipped & " skipped because an account of that name exists.", MsgBoxStyle.Information, Me.Text)
        Catch ex As Exception
            ' CN is still Nothing here when the failure came before NewConnection, for instance
            ' when the workbook failed to open.
            Rollback(CN)
            MsgBox(ex.Message, , Me.Text)
        Finally
            ' Finally also runs after an early Exit Sub, when Book is still Nothing, which this
            ' test guards. Closing with False discards the workbook copy.
            If Book IsNot Nothing Then Book.Close(False)
        End Try
    End Sub

    ''' <summary>
    ''' The customer group named Group under Accounts Receivable, added when missing; with no name,
    ''' the first customer group, or '101' itself when there is none.
    ''' </summary>
    Private Shared Function CustomerGroup(ByVal Group As String, ByVal CN As Connection) As String
        ' The static cursor opened by OpenWithParams makes RecordCount usable for the test below.
        Dim RS As New Recordset
        ' Both markers take Group because the parameters are positional. With Group empty, "? =
        ' ''" is true for every row, so any customer group under '101' matches, and ordering by
        ' Acc_ID makes the first one the answer.
        OpenWithParams(RS, CN, "select * from COA where COA.Type = 'Group' and COA.Tag = 'Customer' and COA.Parent = '101' and (COA.Account = ? or ? = '') order by COA.Acc_ID", Group, Group)
        If RS.RecordCount > 0 Then
            RS.MoveFirst()
            CustomerGroup = RS.Fields("Acc_ID").Value
        ElseIf Group = "" Then
            CustomerGroup = "101"
        Else
            ' A named group that is not found is created under '101' on the caller's connection,
            ' so it joins the caller's open transaction. Its returned ID becomes the result.
            CustomerGroup = CreateAccount(Group, "", "101", "Group", "Customer", CN)
        End If
        ' RS is closed on every branch, after each branch has stored its result in the function
        ' name.
        RS.Close()
    End Function

    ''' <summary>
    ''' Opening balances from the file (Account ID or Account, Debit, Credit) go to Movements.OB of
    ''' the fiscal year of the opening-balance date and to COA.OB, all or nothing, and only when
    ''' the debits equal the credits.
    ''' </summary>
    Private Sub OBImport_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OBImport_Btm.Click
        Dim Book As Object = Nothing, CN As Connection = Nothing, RS As New Recordset
        Try
            ' Settings are reloaded first so FYSet and OBFirstDay come from the database rather
            ' than an older copy in memory.
            InitialSettings.GetInitialSettings()
            If Not InitialSettings.FYSet Then
                MsgBox("Fiscal Years settings need to be completed first (Initial Setup - Fiscal Year Settings)!", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            If Not File.Exists(OBFile_Txt.Text) Then
                MsgBox("Please choose the file to import!", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            ' As in the customer import, a workbook based on the file is read, so the file itself
            ' is never changed.
            Book = ExcelApplication.Workbooks.Add(OBFile_Txt.Text)
            Dim Sheet As Object = Book.Worksheets(1), Row As Integer = 2, TotalDr As Decimal = 0, TotalCr As Decimal = 0
            Dim IDs As New List(Of String), Values As New List(Of Decimal)
            CN = NewConnection()
            ' Rows continue while either column 1 (Account ID) or column 2 (Account) holds text.
            ' The first row with both blank ends the data.
            Do While Trim(Sheet.Cells(Row, 1).Value & "") <> "" Or Trim(Sheet.Cells(Row, 2).Value & "") <> ""
                Dim ID As String = Trim(Sheet.Cells(Row, 1).Value & "")
                ' An ID in column 1 wins, and only without one is the name in column 2 resolved. A
                ' Nothing result becomes an empty string through the & "".
                If ID = "" Then ID = GetAcc_ID(Trim(Sheet.Cells(Row, 2).Value & "")) & ""
                ' This first pass only reads. Every row must name an existing account of type
                ' Account before anything is written, so one bad row stops the import with nothing
                ' saved.
                OpenWithParams(RS, CN, "select * from COA where COA.Acc_ID = ? and COA.Type = 'Account'", ID)
                If RS.RecordCount = 0 Then
                    RS.Close()
                    CN.Close()
                    MsgBox("Row " & Row & " names no account of the chart of accounts! Nothing was imported.", MsgBoxStyle.Exclamation, Me.Text)
                    Exit Sub
                End If
                RS.MoveFirst()
                ' The category decides the sign of the stored balance below. Debit is column 3 and
                ' Credit column 4, each read through Amount.
                Dim Cat As String = RS.Fields("Cat").Value & "", Dr As Decimal = Amount(Sheet.Cells(Row, 3).Value), Cr As Decimal = Amount(Sheet.Cells(Row, 4).Value)
                RS.Close()
                TotalDr += Dr
                TotalCr += Cr
                IDs.Add(ID)
                ' Asset, Expense, Cost and Tax accounts keep debit minus credit, and every other
                ' category keeps credit minus debit. For example, Dr 500 and Cr 200 store 300 on
                ' an Asset account, while Dr 0 and Cr 1200 store 1200 on an account of any other
                ' category.
                Values.Add(If(Cat = "Asset" Or Cat = "Expense" Or Cat = "Cost" Or Cat = "Tax", Dr - Cr, Cr - Dr))
                Row += 1
            Loop
            ' The totals compare exactly as Decimals, so 100.00 and 100.001 do not match. A file
            ' with no data rows is refused with the same message.
            If IDs.Count = 0 Or TotalDr <> TotalCr Then
                CN.Close()
                MsgBox("The opening balances are not balanced! The total debits (" & TotalDr & ") must equal the total credits (" & TotalCr & "). Nothing was imported.", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            ' All balances go to the fiscal year that GetFY gives for the opening-balance first
            ' day.
            Dim FY As String = GetFY(InitialSettings.OBFirstDay)
            ' One transaction covers every Movements and COA write and the OBSet flag, so a
            ' failure part way leaves none of them saved.
            CN.BeginTrans()
            For i As Integer = 0 To IDs.Count - 1
                ' The first Movements row of the account and year gets its OB overwritten. When
                ' none exists, one is added with the account and year.
                OpenWithParams(RS, CN, "select * from Movements where Movements.Acc_ID = ? and Movements.FiscalYear = ?", IDs(i), FY)
                If RS.RecordCount = 0 Then
                    RS.AddNew()
                    RS.Fields("Acc_ID").Value = IDs(i)
                    RS.Fields("FiscalYear").Value = FY
                Else
                    RS.MoveFirst()
                End If
                RS.Fields("OB").Value = Values(i)
                RS.Update()
                RS.Close()
                ' The COA row was found in the first pass, so MoveFirst relies on it. COA.OB and
                ' OB_Period repeat the balance together with its starting day.
                OpenWithParams(RS, CN, "select * from COA where COA.Acc_ID = ?", IDs(i))
                RS.MoveFirst()
                RS.Fields("OB").Value = Values(i)
                RS.Fields("OB_Period").Value = InitialSettings.OBFirstDay
                RS.Update()
                RS.Close()
            Next
            ' The flag is set inside the transaction so it commits together with the balances.
            CN.Execute("update InitialSettings set OBSet = True")
            CN.CommitTrans()
            CN.Close()
            ' CalculateBalance runs for each imported account only after the commit and close,
            ' outside the transaction, with the same fiscal year.
            For Each ID As String In IDs
                CalculateBalance(FY, ID)
            Next
            ' Reloaded so InitialSettings now shows OBSet as set.
            InitialSettings.GetInitialSettings()
            MsgBox(IDs.Count & " opening balances imported into fiscal year " & FY & ".", MsgBoxStyle.Information, Me.Text)
        Catch ex As Exception
            Rollback(CN)
            MsgBox(ex.Message, , Me.Text)
        Finally
            If Book IsNot Nothing Then Book.Close(False)
        End Try
    End Sub
#End Region

#Region "J10 Backup and restore"
    Private Sub BackupRestore_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BackupRestore_Btm.Click
        If Not NeedDB() Then Exit Sub
        ShowSection(Nothing, BackupRestore_Pnl, Me.Text & " - Tools - Backup and Restore", BackupRestore_Btm)
    End Sub

    Private Sub Backup_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Backup_Btm.Click
        Try
            If Trim(BackupFile_Txt.Text) = "" Then
                MsgBox("Please choose the backup file!", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            ' The database file is copied as it stands and overwrites any file at the chosen path.
            ' The path is only checked for being blank, and any copy error ends in the message
            ' box.
            File.Copy(FolderPath & DBFileName, Trim(BackupFile_Txt.Text), True)
            MsgBox("The database was backed up to " & Trim(BackupFile_Txt.Text) & ".", MsgBoxStyle.Information, Me.Text)
        Catch ex As Exception
            MsgBox(ex.Message, , Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Puts a backup in place of the database once it proves to be an ELLEVIO database; the
    ''' replaced file stays beside it (.bak).
    ''' </summary>
    Private Sub Restore_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Restore_Btm.Click
        Dim Backup As String = Trim(BackupFile_Txt.Text), CN As New Connection, RS As New Recordset
        Try
            If Not File.Exists(Backup) Then
                MsgBox("Please choose the backup file to restore!", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            ' Only Yes goes on. The sentence about other users is added only when Multi_User is
            ' set.
            If MsgBox("Restoring replaces all the data of the ELLEVIO database with the backup." & If(Multi_User, " Please make sure nobody else is using ELLEVIO.", "") & vbNewLine & vbNewLine &
                      "Would you like to continue?", MsgBoxStyle.YesNo, Me.Text) <> MsgBoxResult.Yes Then Exit Sub
            Try
                ' The backup is opened with the same provider and database password as the live
                ' database, and reading InitialSettings is the test. Any failure in this inner
                ' block refuses the file before anything is changed.
                CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Backup & ";Jet OLEDB:Database Password=" & DBPass
                CN.Open()
                RS.Open("select * from InitialSettings", CN, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                RS.Close()
                CN.Close()
            Catch
                ' State 1 is adStateOpen, so the connection is closed only if it had opened before
                ' the failure.
                If CN.State = 1 Then CN.Close()
                MsgBox("This file is not an ELLEVIO database backup!", MsgBoxStyle.Critical, Me.Text)
                Exit Sub
            End Try
            ' The live file is replaced only after the other windows have closed. If one stays
            ' open, nothing is copied.
            If Not CloseOtherForms() Then Exit Sub
            ' The current database is kept as DBFileName plus .bak, overwriting any older .bak,
            ' before the backup is copied over it.
            File.Copy(FolderPath & DBFileName, FolderPath & DBFileName & ".bak", True)
            File.Copy(Backup, FolderPath & DBFileName, True)
            ' After the copy, the connection state, initial settings and main-window options are
            ' read again so they match the restored data. The main caption is then rebuilt from
            ' the restored company name.
            DBCheck()
            InitialSettings.GetInitialSettings()
            Main_Frm.GetSettings()
            Main_Frm.Text = If(InitialSettings.CompanyName & "" <> "", InitialSettings.CompanyName & " - ELLEVIO", "ELLEVIO")
            MsgBox("The database was restored from " & Backup & ".", MsgBoxStyle.Information, Me.Text)
        Catch ex As Exception
            MsgBox(ex.Message, , Me.Text)
        End Try
    End Sub
#End Region

#Region "J11 Options"
    Private Sub General_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles General_Btm.Click
        If Not NeedDB() Then Exit Sub
        ' Leaving is refused when the user keeps an entry in progress. Otherwise the options are
        ' read fresh, and each control is set from Settings.
        If Not ShowSection(Nothing, General_Pnl, Me.Text & " - Options - General", General_Btm) Then Exit Sub
        Settings.GetSettings()
        Statusbar_Chx.Checked = Settings.StatusBar
        Toolbar_Chx.Checked = Settings.ToolBar
        ShowInfo_Chx.Checked = Settings.ShowInfo
        AutoOrderNo_Chx.Checked = Settings.AutoOrderNo
        AutoInvoiceNo_Chx.Checked = Settings.AutoInvoiceNo
        ShowAsCurr_Chx.Checked = Settings.ShowAsCurr
        AutoRefresh_Chx.Checked = Settings.AutoRefresh
        Enable3D_Chx.Checked = Settings.Enable3D
        VersionUpdate_Chx.Checked = Settings.VersionUpdate
        SaveInSOFolder_Chx.Checked = Settings.SaveInSOFolder
        SOFolder_Txt.Text = Settings.SOFolder
        SaveInSIFolder_Chx.Checked = Settings.SaveInSIFolder
        SIFolder_Txt.Text = Settings.SIFolder
        ' Settings.Decimals must lie within the control's Minimum to Maximum, or the assignment
        ' throws.
        Decimals_Nud.Value = Settings.Decimals
    End Sub

    ''' <summary>Saves every option as the user's row of table Settings, then puts them in effect.</summary>
    Private Sub OptionsSave_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OptionsSave_Btm.Click
        ' Each key pairs a setting name with its check box, so the loop saves all eleven flags the
        ' same way.
        Dim Flags As New Dictionary(Of String, CheckBox) From {{"Statusbar", Statusbar_Chx}, {"Toolbar", Toolbar_Chx}, {"ShowInfo", ShowInfo_Chx}, {"AutoOrderNo", AutoOrderNo_Chx},
            {"AutoInvoiceNo", AutoInvoiceNo_Chx}, {"ShowAsCurr", ShowAsCurr_Chx}, {"AutoRefresh", AutoRefresh_Chx}, {"Enable3D", Enable3D_Chx}, {"VersionUpdate", VersionUpdate_Chx},
            {"SaveInSOFolder", SaveInSOFolder_Chx}, {"SaveInSIFolder", SaveInSIFolder_Chx}}
        For Each F In Flags
            ' Flags go in the third argument, with empty text and zeros for the rest. The folders
            ' below use the text argument, and Decimals uses the first numeric one.
            Settings.SaveSettings(Username, F.Key, F.Value.Checked, "", 0, 0)
        Next
        Settings.SaveSettings(Username, "SOFolder", False, SOFolder_Txt.Text, 0, 0)
        Settings.SaveSettings(Username, "SIFolder", False, SIFolder_Txt.Text, 0, 0)
        Settings.SaveSettings(Username, "Decimals", False, "", CInt(Decimals_Nud.Value), 0)
        ' Reads them back (Settings.GetSettings) and shows or hides the status bar and toolbar.
        Main_Frm.GetSettings()
        Main_Frm.Status_Lbl.Text = "Options saved."
    End Sub
#End Region

End Class
