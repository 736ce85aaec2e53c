' Shared state and helpers for a desktop accounting program that keeps its data in a
' password-protected Jet (Access) database file. CopySysFiles fixes LocalFolderPath and copies
' templates there, and DBCheck then reads the connection-string file in that folder to set
' FolderPath, which every database helper here uses when it builds its connection string, so those
' two must run before any query. Each lookup or update opens and closes its own ADODB connection,
' and most bind their values through OpenWithParams. Posting follows one path: FromGLtoBalances
' reads a transaction's GL lines and calls CalcMovBal for each account, which writes monthly net
' movements and then calls CalculateBalance for running balances; the net profit-and-loss effect
' is written as one more GL line on ProfitAccID. The remaining members handle document and
' transaction numbering, fiscal-year checks, payee mappings, user name, version comparison and
' copying a grid to the clipboard.
Imports System.Data.OleDb
Imports System.IO
Imports ADODB
Imports Microsoft.Office.Interop

Public Class GlobalSubs
    ''' <summary>
    ''' File names here begin with a backslash so they can be appended straight to a folder path
    ''' that has no trailing separator, as in LocalFolderPath &amp; ConnStringFileName.
    ''' </summary>
    Public Shared DBFileName As String = "\ELLEVIO.mdb"
    ''' <summary>
    ''' Account that receives the generated profit-and-loss GL line in FromGLtoBalances; it is
    ''' compared as text against GL.Acc_ID, so it must match the stored ID exactly.
    ''' </summary>
    Public Shared ProfitAccID As String = "3010001"
    Public Shared TaxAccID As String = "2030003"
    Public Shared CloseForVerUpdate As Boolean = False

    ''' <summary>
    ''' Reads the assembly's GuidAttribute, normalises it through Guid.ToString and wraps it in
    ''' parentheses, giving a folder name unique to this application. It is evaluated once, when the
    ''' class is first used, and indexing (0) requires the attribute to be present.
    ''' </summary>
    Public Shared ELLEVIOGuid As String = "(" & New Guid(CType(My.Application.GetType().Assembly.GetCustomAttributes(GetType(System.Runtime.InteropServices.GuidAttribute), False)(0), System.Runtime.InteropServices.GuidAttribute).Value).ToString & ")"
    ''' <summary>
    ''' Per-machine folder under CommonApplicationData that holds the connection-string file and the
    ''' spreadsheet templates; CopySysFiles replaces it with the startup folder on systems older
    ''' than major version 6.
    ''' </summary>
    Public Shared LocalFolderPath As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\" & ELLEVIOGuid
    Public Shared ConnStringFileName As String = "\ConnString.txt"
    Public Shared ImportCustAccountsFileName As String = "\ImportCustomersAccounts.xls"
    Public Shared ImportOpeningBalancesFileName As String = "\ImportOpeningBalances.xls"
    Public Shared EntryUploadFileName As String = "\EntryUpload.xls"
    Public Shared CreditCardUploadFileName As String = "\CreditCardUpload.xls"
    Public Shared SITemplateFileName As String = "\Sales Invoice Template.xls"
    Public Shared SOTemplateFileName As String = "\Sales Order Template.xls"
    Public Shared CMTemplateFileName As String = "\Credit Memo Template.xls"
    Public Shared DBPass As String = "DB_PASSWORD"
    Public Shared URL As String = "http://www.vendor.example"
    ''' <summary>
    ''' Filled only by GetDeletedGL, which clears it first; keys are the row positions of the GL
    ''' lines converted to text ("0", "1", …), so the same account appearing on two lines gives two
    ''' entries.
    ''' </summary>
    Public Shared DeletedAcc As New Dictionary(Of String, String)
    ''' <summary>
    ''' Both flags are written only by DBCheck and read by DBCheckCommunicated; they stay False
    ''' until DBCheck has run.
    ''' </summary>
    Public Shared ConnStrFound As Boolean
    Public Shared DBConnected As Boolean
    Public Shared Username As String
    ''' <summary>
    ''' PFFolderPath is the startup folder, SubFolderPath is the first line of the connection-string
    ''' file, and FolderPath is SubFolderPath with "\ETARDB\" appended, the folder that holds the
    ''' database file.
    ''' </summary>
    Public Shared PFFolderPath As String
    Public Shared FolderPath As String
    Public Shared SubFolderPath As String
    Public Shared TrialText As String
    Public Shared VersionTypeID As String
    Public Shared DownloadFile As String
    Public Shared TrialVersion As Boolean = False
    Public Shared Multi_User As Boolean = True
    ''' <summary>
    ''' Read from application settings once, at type initialisation; later changes to the settings
    ''' do not reach these fields.
    ''' </summary>
    Public Shared DownloadFileLink As String = My.Settings.DownloadFileLink
    Public Shared VersionTxtFileLink As String = My.Settings.VersionTxtFileLink

    ''' <summary>
    ''' On major OS version 6 or later it creates the per-machine folder and copies each file from
    ''' the startup folder only when the copy is absent, so files already edited there are never
    ''' overwritten. On Error Resume Next means a missing source file skips that one copy and the
    ''' rest still run.
    ''' </summary>
    Public Shared Sub CopySysFiles()
        On Error Resume Next
        PFFolderPath = Application.StartupPath
        If Environment.OSVersion.Version.Major >= 6 Then

            If My.Computer.FileSystem.DirectoryExists(LocalFolderPath) = False Then Directory.CreateDirectory(LocalFolderPath)

            ' The connection-string file is copied here once; after that DBCheck reads the
            ' per-machine copy, so changes to the startup-folder copy no longer take effect.
            If My.Computer.FileSystem.FileExists(LocalFolderPath & ConnStringFileName) = False Then My.Computer.FileSystem.CopyFile(PFFolderPath & ConnStringFileName, LocalFolderPath & ConnStringFileName)
            If My.Computer.FileSystem.FileExists(LocalFolderPath & ImportCustAccountsFileName) = False Then My.Computer.FileSystem.CopyFile(PFFolderPath & ImportCustAccountsFileName, LocalFolderPath & ImportCustAccountsFileName)
            If My.Computer.FileSystem.FileExists(LocalFolderPath & ImportOpeningBalancesFileName) = False Then My.Computer.FileSystem.CopyFile(PFFolderPath & ImportOpeningBalancesFileName, LocalFolderPath & ImportOpeningBalancesFileName)
            If My.Computer.FileSystem.FileExists(LocalFolderPath & SOTemplateFileName) = False Then My.Computer.FileSystem.CopyFile(PFFolderPath & SOTemplateFileName, LocalFolderPath & SOTemplateFileName)
            If My.Computer.FileSystem.FileExists(LocalFolderPath & SITemplateFileName) = False Then My.Computer.FileSystem.CopyFile(PFFolderPath & SITemplateFileName, LocalFolderPath & SITemplateFileName)
            If My.Computer.FileSystem.FileExists(LocalFolderPath & CMTemplateFileName) = False Then My.Computer.FileSystem.CopyFile(PFFolderPath & CMTemplateFileName, LocalFolderPath & CMTemplateFileName)
            If My.Computer.FileSystem.FileExists(LocalFolderPath & EntryUploadFileName) = False Then My.Computer.FileSystem.CopyFile(PFFolderPath & EntryUploadFileName, LocalFolderPath & EntryUploadFileName)
            If My.Computer.FileSystem.FileExists(LocalFolderPath & CreditCardUploadFileName) = False Then My.Computer.FileSystem.CopyFile(PFFolderPath & CreditCardUploadFileName, LocalFolderPath & CreditCardUploadFileName)

        Else
            ' On older systems nothing is copied and all later paths resolve into the startup
            ' folder itself.
            LocalFolderPath = PFFolderPath
        End If

    End Sub

    ''' <summary>
    ''' Sets ConnStrFound and DBConnected from the first line of the connection-string file, and
    ''' derives SubFolderPath and FolderPath from it; CopySysFiles must have set LocalFolderPath
    ''' first.
    ''' </summary>
    Public Shared Sub DBCheck()
        On Error Resume Next
        ' If the file is missing or empty, the read or the (0) index fails, Resume Next skips the
        ' assignment and ConnString stays Nothing.
        Dim ConnString As String = File.ReadAllLines(LocalFolderPath & ConnStringFileName)(0)
        ' VB string comparison treats Nothing as equal to "", so an unreadable file takes the Else
        ' branch just like an empty first line.
        If ConnString <> "" Then
            ConnStrFound = True
            SubFolderPath = ConnString
            ' Example: a first line of \\server\share gives FolderPath \\server\share\ETARDB\, and
            ' the database path is then FolderPath & DBFileName.
            FolderPath = SubFolderPath & "\ETARDB\"
            ' DBConnected only confirms that the file exists; it does not open the database.
            If My.Computer.FileSystem.FileExists(FolderPath & DBFileName) Then DBConnected = True Else DBConnected = False
        Else
            ConnStrFound = False
            DBConnected = False
        End If
    End Sub
    ''' <summary>
    ''' Copies one table, structure and rows, from strFromDatabase into strToDatabase, but only when
    ''' the target has no base table with that name; an existing table is left as it is and nothing
    ''' is merged into it.
    ''' </summary>
    Public Shared Sub CopyTable(ByVal strFromDatabase As String, ByVal strTableName As String, ByVal strToDatabase As String)
        On Error Resume Next
        Dim CatTB As ADODB.Connection
        Dim strSQL As String
        Dim OleDbCon As OleDbConnection
        Dim dt As DataTable
        Dim i As Integer

        CatTB = New ADODB.Connection
        OleDbCon = New OleDbConnection
        OleDbCon.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strToDatabase & ";Jet OLEDB:Database Password=DB_PASSWORD"
        OleDbCon.Open()
        ' Four Nothing restrictions (catalog, schema, table, type) apply no filter, so every
        ' table, view and system table is returned and the loop below does the filtering.
        dt = OleDbCon.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object(3) {})
        For i = 0 To dt.Rows.Count - 1
            ' Only rows whose TABLE_TYPE is "TABLE" count, so a view or system table with the same
            ' name does not stop the copy.
            If dt.Rows(i).Item("TABLE_TYPE").ToString = "TABLE" And dt.Rows(i).Item("TABLE_NAME").ToString = strTableName Then
                OleDbCon.Close()
                Exit Sub
            End If
        Next
        OleDbCon.Close()

        CatTB.ConnectionString = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strFromDatabase & ";Jet OLEDB:Database Password=DB_PASSWORD")
        CatTB.Open()
        ' SELECT … INTO with an IN clause runs on the source connection and creates the table
        ' inside the destination database named in the bracketed connect string.
        strSQL = "Select * INTO " & strTableName & " In  ''[MS Access;PwD=DB_PASSWORD;DATABASE=" & strToDatabase & "] FROM " & strTableName

        CatTB.Execute(strSQL)
        CatTB.Close()
        CatTB = Nothing
    End Sub

    ''' <summary>
    ''' Returns CultureInfo_Code from the Curr row whose Country_Curr equals Curr; with no matching
    ''' row or on any error the result is Nothing.
    ''' </summary>
    Public Shared Function GetCultureInfo(ByVal Curr As String) As String
        On Error Resume Next
        Dim APP As New ADODB.Connection, rs As New Recordset, strsql As String, Result As String
        strsql = "select * from Curr where Curr.Country_Curr=?"
        APP.ConnectionString = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD")
        APP.Open()
        OpenWithParams(rs, APP, strsql, Curr)
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            Result = rs.Fields("CultureInfo_Code").Value
        End If
        rs.Close()
        APP.Close()
        GetCultureInfo = Result

    End Function

    ''' <summary>
    ''' Runs DBCheck and, if the connection string is missing or the database file is not found,
    ''' shows a message and opens Control_Frm inside Main_Frm on its database configuration page.
    ''' When both checks pass it does nothing.
    ''' </summary>
    Public Shared Sub DBCheckCommunicated()
        On Error Resume Next
        DBCheck()
        If ConnStrFound = False Then
            MsgBox("Please complete ELLEVIO Database configuration!", , "Initial Setup")
            ' Closing the default instance first makes the following Show work on a fresh form,
            ' and the two PerformClick calls run in order so the initial-setup view is opened
            ' before the database-configuration step.
            Control_Frm.Close()
            Control_Frm.MdiParent = Main_Frm
            Control_Frm.Show()
            Control_Frm.Activate()
            Control_Frm.InitialSetup_Btm.PerformClick()
            Control_Frm.DBConfig_Btm.PerformClick()
        Else
            If DBConnected = False Then
                MsgBox("A problem related To Database access has occured! Please check your network sharing and connection settings!", , "Initial Setup")
                Control_Frm.Close()
                Control_Frm.MdiParent = Main_Frm
                Control_Frm.Show()
                Control_Frm.Activate()
                Control_Frm.InitialSetup_Btm.PerformClick()
                Control_Frm.DBConfig_Btm.PerformClick()
            End If
        End If
    End Sub

    ''' <summary>Closes a recordset or connection that is open; one that is Nothing or closed is left alone.</summary>
    Public Shared Sub CloseIfOpen(rs As ADODB.Recordset)
        Try
            ' Errors from Close are swallowed by the empty Catch, so this can be called during
            ' cleanup without an extra handler; the Connection overload below follows the same
            ' rule.
            If rs IsNot Nothing AndAlso rs.State <> ADODB.ObjectStateEnum.adStateClosed Then rs.Close()
        Catch
        End Try
    End Sub
    Public Shared Sub CloseIfOpen(Conn As ADODB.Connection)
        Try
            If Conn IsNot Nothing AndAlso Conn.State <> ADODB.ObjectStateEnum.adStateClosed Then Conn.Close()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Reads every FiscalYears row and compares the dates in code; the first row whose range covers
    ''' Trans_Date decides, returning True only when its Status is exactly "Locked".
    ''' </summary>
    Public Shared Function FYLocked(ByVal Trans_Date As Date) As Boolean
        On Error Resume Next
        Dim APP As New ADODB.Connection, oCmd As New Command, rs As New Recordset, strsql As String
        Dim i As Integer

        strsql = "select * from FiscalYears"
        APP.ConnectionString = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD")
        APP.Open()
        rs.Open(strsql, APP, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            For i = 0 To rs.RecordCount - 1
                ' Both bounds are inclusive. When no fiscal year row matches, the
                ' function returns the Boolean default, False.
                If Convert.ToDateTime(Trans_Date) >= rs.Fields("FirstDayinFY").Value And Convert.ToDateTime(Trans_Date) <= rs.Fields("LastDayinFY").Value Then
                    ' Any Status text other than "Locked" counts as open for that year.
                    If rs.Fields("Status").Value <> "Locked" Then
                        FYLocked = False
                        Exit For
                    Else
                        FYLocked = True
                        Exit For
                    End If
                End If
                rs.MoveNext()
            Next
        End If
100:
        rs.Close()
        APP.Close()
    End Function

    ''' <summary>
    ''' Recomputes the twelve monthly net movements of Acc_ID for FiscalYear from GL into the
    ''' Movements row, marks the next year's opening balances for refresh, then calls
    ''' CalculateBalance for the running totals. Every write goes through one transaction on APP,
    ''' which is rolled back at L0 on any error.
    ''' </summary>
    Public Shared Sub CalcMovBal(ByVal FiscalYear As String, ByVal Acc_ID As String)
        On Error GoTo L0
        Dim APP As New ADODB.Connection, APP2 As New ADODB.Connection, APP3 As New ADODB.Connection, rs As New Recordset,
            rs2 As New Recordset
        Dim strsql As String, strsql2 As String, Period As String, rs3 As New Recordset
        ' The category is read once, before the loop, and decides the sign of all twelve months;
        ' an account with no COA row yields Nothing and takes the credit-minus-debit branch.
        Dim getcat As String = GetAccountCat(Acc_ID)

        APP.ConnectionString = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD")
        APP.Open()
        ' APP carries the transaction for the Movements and FiscalYears writes, while APP2 reads
        ' GL outside it and is reopened and closed for each month.
        APP.BeginTrans()

        For i As Integer = 1 To 12
            Dim Dr_Amount As Decimal = 0, Cr_Amount As Decimal = 0, Balance As Decimal = 0
            Period = "Period" & i
            APP2.ConnectionString = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD")
            APP2.Open()
            ' instr(...) = 1 is a prefix match: Acc_ID "301" sums lines for "301" and for
            ' "3010001" alike, so a parent ID aggregates every account whose ID starts with it.
            ' The month number is concatenated as an integer.
            strsql2 = "select sum(Debit), Sum(Credit) from GL where instr(GL.Acc_ID,?) =1  and GL.Fiscal_Year = ? and GL.TransMonth=" & i
            OpenWithParams(rs2, APP2, strsql2, Acc_ID, FiscalYear)
            If rs2.RecordCount > 0 Then
                If IsDBNull(rs2.Fields(0).Value) = False Then Dr_Amount = rs2.Fields(0).Value Else Dr_Amount = 0
                If IsDBNull(rs2.Fields(1).Value) = False Then Cr_Amount = rs2.Fields(1).Value Else Cr_Amount = 0
                ' Debit-side categories keep debit minus credit and all others credit minus debit;
                ' for example Debit 500 and Credit 200 give 300 for an Asset and -300 for Revenue.
                If getcat = "Asset" Or getcat = "Expense" Or getcat = "Cost" Or getcat = "Tax" Then
                    Balance = Dr_Amount - Cr_Amount
                Else
                    Balance = Cr_Amount - Dr_Amount
                End If
            End If
            rs2.Close()
            APP2.Close()
            strsql = "Select * from Movements where Movements.Acc_ID = ? and Movements.FiscalYear=?"
            ' The same Movements row is reopened each month: month 1 may AddNew it, and months 2
            ' to 12 find it and overwrite only their own PeriodN column.
            OpenWithParams(rs, APP, strsql, Acc_ID, FiscalYear)
            If rs.RecordCount > 0 Then
                rs.Fields(Period).Value = Balance
            Else
                rs.AddNew()
                rs.Fields("Acc_ID").Value = Acc_ID
                rs.Fields("FiscalYear").Value = FiscalYear
                rs.Fields(Period).Value = Balance
            End If
            rs.Update()
            rs.Close()
        Next
        ' FiscalYear must be numeric; "2023" becomes '2024' and is matched as text against FY. A
        ' non-numeric value raises an error and jumps to L0, which rolls back the twelve months.
        strsql = "select * from FiscalYears where FiscalYears.FY='" & CDbl(FiscalYear) + 1 & "'"
        rs.Open(strsql, APP, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If rs.RecordCount > 0 Then
            ' Only a following year that carries its opening balance forward (OB_CF = "Y") is
            ' flagged with OB_Refresh = "Y".
            If rs.Fields("OB_CF").Value = "Y" Then
                rs.Fields("OB_Refresh").Value = "Y"
                rs.Update()
            End If
        End If
        rs.Close()
        ' ADO's adStateOpen and System.Data's ConnectionState.Open both have the value 1, which is
        ' why this comparison works on an ADODB connection.
        If APP.State = ConnectionState.Open Then
            APP.CommitTrans()
            APP.Close()
        End If
        ' Runs after the commit and on its own connections, so it reads the movements just
        ' written.
        CalculateBalance(FiscalYear, Acc_ID)
        Exit Sub
' RollbackTrans undoes the months already written in this call, so Movements is left as it was
' before the call.
L0:
        If APP2.State = ConnectionState.Open Then
            APP2.Close()
        End If
        If APP.State = ConnectionState.Open Then
            APP.RollbackTrans()
            APP.Close()
        End If
        MsgBox("The balances of account " & Acc_ID & " for fiscal year " & FiscalYear & " could not be updated: " & Err.Description, MsgBoxStyle.OkOnly, "ELLEVIO")
    End Sub

    ''' <summary>
    ''' Returns COA.Cat for Acc_ID, or Nothing when the account is absent or the query fails;
    ''' callers compare the result with literals such as "Asset", "Expense" and "Revenue".
    ''' </summary>
    Public Shared Function GetAccountCat(ByVal Acc_ID As String) As String
        On Error Resume Next
        Dim APP As New ADODB.Connection, rs As New Recordset, strsql As String
        strsql = "select * from COA where COA.Acc_ID =?"
        APP.ConnectionString = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD")
        APP.Open()
        OpenWithParams(rs, APP, strsql, Acc_ID)
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            GetAccountCat = rs.Fields("Cat").Value
            rs.Close()
        End If
        APP.Close()
    End Function

    ''' <summary>
    ''' For one transaction: recomputes movements and balances for each GL line's account, nets the
    ''' lines whose account is Expense, Cost, Tax or Revenue into ProfitAmount, and when there is at
    ''' least one such line writes the net as a GL line on ProfitAccID, then recomputes that account
    ''' too.
    ''' </summary>
    Public Shared Sub FromGLtoBalances(ByVal FiscalYear As String, ByVal Trans_ID As String)
        On Error GoTo L0
        Dim App As New ADODB.Connection, App2 As New ADODB.Connection, App3 As New ADODB.Connection, rs As New Recordset,
            rs2 As New Recordset, rs3 As New Recordset
        Dim strsql As String, strsql2 As String, Trans_Type As String, Trans_Date As Date, Trans_Month As Integer
        Dim ProfitAmount As Decimal = 0, H As Boolean = False
        App.ConnectionString = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD")
        App.Open()
        strsql = "select * from GL where GL.Trans_ID =? and GL.Fiscal_Year = ?"
        ' Header values (type, date, month) are taken from the first GL line and used later only
        ' if a new profit line has to be added.
        OpenWithParams(rs, App, strsql, Trans_ID, FiscalYear)
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            Trans_Type = rs.Fields("Trans_Type").Value
            Trans_Date = CDate(rs.Fields("Trans_Date").Value)
            Trans_Month = rs.Fields("TransMonth").Value
            For i As Integer = 0 To rs.RecordCount - 1
                ' CalcMovBal commits per account, so an account that appears on two lines is
                ' recomputed twice with the same result, and earlier accounts stay updated even if
                ' a later step fails.
                CalcMovBal(FiscalYear, rs.Fields("Acc_ID").Value)
                ' A debit subtracts from and a credit adds to profit: a Revenue credit of 1000 and
                ' an Expense debit of 400 give ProfitAmount 600.
                If GetAccountCat(rs.Fields("Acc_ID").Value) = "Expense" Or GetAccountCat(rs.Fields("Acc_ID").Value) = "Cost" Or GetAccountCat(rs.Fields("Acc_ID").Value) = "Tax" Or GetAccountCat(rs.Fields("Acc_ID").Value) = "Revenue" Then
                    If rs.Fields("DrCr").Value = "Dr" Then
                        ' Any DrCr value other than "Dr" is treated as a credit.
                        ProfitAmount = ProfitAmount - rs.Fields("Debit").Value
                    Else
                        ProfitAmount = ProfitAmount + rs.Fields("Credit").Value
                    End If
                    H = True
                End If
                rs.MoveNext()
            Next
        End If
        rs.Close()
        App.Close()

        If H Then
            App2.ConnectionString = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD")
            App2.Open()
            App2.BeginTrans()
            strsql2 = "Select * from GL where GL.Trans_ID =? and GL.Fiscal_Year = ? and GL.Acc_ID=?"
            OpenWithParams(rs2, App2, strsql2, Trans_ID, FiscalYear, ProfitAccID)
            ' An existing profit line for this transaction and year is overwritten, so reposting
            ' replaces the amount instead of adding a second line.
            If rs2.RecordCount > 0 Then
                ' A positive net is posted as a credit of that amount; zero or a loss is posted as
                ' a debit of its absolute value, so 600 gives Cr 600, -250 gives Dr 250 and 0
                ' gives Dr 0.
                If ProfitAmount > 0 Then
                    rs2.Fields("DrCr").Value = "Cr"
                    rs2.Fields("Debit").Value = 0
                    rs2.Fields("Credit").Value = Math.Abs(ProfitAmount)
                Else
                    rs2.Fields("DrCr").Value = "Dr"
                    rs2.Fields("Debit").Value = Math.Abs(ProfitAmount)
                    rs2.Fields("Credit").Value = 0
                End If
            Else
                rs2.AddNew()
                rs2.Fields("Acc_ID").Value = ProfitAccID
                rs2.Fields("Trans_Type").Value = Trans_Type
                rs2.Fields("Trans_ID").Value = Trans_ID
                rs2.Fields("Trans_Date").Value = Trans_Date
                rs2.Fields("Fiscal_Year").Value = FiscalYear
                rs2.Fields("TransMonth").Value = Trans_Month
                rs2.Fields("Line_Desc").Value = "Profit & Loss"
                If ProfitAmount > 0 Then
                    rs2.Fields("DrCr").Value = "Cr"
                    rs2.Fields("Debit").Value = 0
                    rs2.Fields("Credit").Value = Math.Abs(ProfitAmount)
                Else
                    rs2.Fields("DrCr").Value = "Dr"
                    rs2.Fields("Debit").Value = Math.Abs(ProfitAmount)
                    rs2.Fields("Credit").Value = 0
                End If
            End If
            rs2.Update()
            rs2.Close()

            If App2.State = ConnectionState.Open Then
                App2.CommitTrans()
                App2.Close()
            End If
            ' Runs after the commit so the profit account's movements include the line just
            ' written.
            CalcMovBal(FiscalYear, ProfitAccID)
        End If

        Exit Sub
' Only the profit-line write in App2 is inside a transaction; the movements already recomputed by
' CalcMovBal for earlier lines stay committed.
L0:
        If App2.State = ConnectionState.Open Then
            App2.RollbackTrans()
            App2.Close()
        End If
        MsgBox("The balances of transaction " & Trans_ID & " could not be updated: " & Err.Description, MsgBoxStyle.OkOnly, "ELLEVIO")
    End Sub

    ''' <summary>
    ''' Returns the next document number for a table named after TransType, from the highest value
    ''' in its TransType_No column; TransType "SO" queries Max(SO_No) from SO, and a highest value
    ''' of 41 gives "42".
    ''' </summary>
    Public Shared Function GetDocNo(ByVal TransType As String) As String
        Try
            Dim APP As New ADODB.Connection, App2 As New ADODB.Connection, rs As New Recordset, rs2 As New Recordset,
                strsql As String, TransTypeNo As String
            TransTypeNo = TransType & "_"
            strsql = "select Max(" & TransTypeNo & "No) from " & TransType
            APP.ConnectionString = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD")
            APP.Open()
            rs.Open(strsql, APP, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

            If IsDBNull(rs.Fields(0).Value) = False Then
                GetDocNo = rs.Fields(0).Value + 1
            Else
                ' An empty table makes Max return Null, giving ""; an error caught below leaves
                ' the function's default, Nothing.
                GetDocNo = ""
            End If
            rs.Close()
            APP.Close()
        Catch x As Exception
        End Try
    End Function

    ''' <summary>
    ''' Records into DeletedAcc the account IDs of every GL line of one transaction in one fiscal
    ''' year, clearing it first so only this call's lines remain; on error whatever was collected so
    ''' far stays.
    ''' </summary>
    Public Shared Sub GetDeletedGL(ByVal FiscalYear As String, ByVal Trans_ID As String)
        On Error GoTo L0
        Dim APP As New ADODB.Connection, APP2 As New ADODB.Connection, APP3 As New ADODB.Connection, rs As New Recordset,
            rs2 As New Recordset, rs3 As New Recordset
        Dim strsql As String
        DeletedAcc.Clear()
        APP.ConnectionString = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD")
        APP.Open()
        strsql = "select * from GL where GL.Trans_ID =? and GL.Fiscal_Year = ?"
        OpenWithParams(rs, APP, strsql, Trans_ID, FiscalYear)
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            For i As Integer = 0 To rs.RecordCount - 1
                DeletedAcc.Add(i, rs.Fields("Acc_ID").Value)
                rs.MoveNext()
            Next
        End If
        rs.Close()
        APP.Close()
        Exit Sub
L0:
    End Sub

    ''' <summary>
    ''' Next Trans_No for the given type within the fiscal year: a highest value of 17 gives 18 and
    ''' no rows give 1, so numbering restarts for each type and year. An exception leaves the
    ''' Integer default, 0.
    ''' </summary>
    Public Shared Function GetNewTransNo(ByVal FiscalYear As String, ByVal TransType As String) As Integer
        Try
            Dim APP As New ADODB.Connection, App2 As New ADODB.Connection, rs As New Recordset, rs2 As New Recordset,
                strsql As String
            strsql = "select max (Transactions.Trans_No) from transactions where Transactions.type = ?" &
                     " and Transactions.Fiscal_Year=?"
            APP.ConnectionString = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD")
            APP.Open()
            OpenWithParams(rs, APP, strsql, TransType, FiscalYear)

            If IsDBNull(rs.Fields(0).Value) = False Then
                GetNewTransNo = rs.Fields(0).Value + 1
            Else
                GetNewTransNo = 1
            End If
            rs.Close()
            APP.Close()
        Catch x As Exception
        End Try
    End Function

    ''' <summary>
    ''' Doubles each single quote so the text can sit inside a quoted SQL literal: O'Neil becomes
    ''' O''Neil. GetExpense_ID and SetExpense_ID rely on it.
    ''' </summary>
    Public Shared Function ReplaceApost(ByVal TextIn As String) As String
        On Error Resume Next
        ReplaceApost = Replace(TextIn, "'", "''")
    End Function

    ''' <summary>
    ''' Binds Values in order to the ? placeholders of strsql, so their count and order must match
    ''' the placeholders; every value is sent as Unicode text, and the recordset is opened dynamic
    ''' and optimistic so callers can Update or AddNew on it.
    ''' </summary>
    Private Shared Sub OpenWithParams(ByVal rs As Recordset, ByVal Conn As ADODB.Connection, ByVal strsql As String, ByVal ParamArray Values() As String)
        Dim Cmd As New Command
        Cmd.ActiveConnection = Conn
        Cmd.CommandText = strsql
        Cmd.CommandType = CommandTypeEnum.adCmdText
        For Each Value As String In Values
            ' Nothing is bound as empty text, and the size is at least 1 so an empty value still
            ' has a defined length.
            Dim Text As String = If(Value, "")
            Cmd.Parameters.Append(Cmd.CreateParameter("", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Text.Length), Text))
        Next
        rs.Open(Cmd, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
    End Sub

    Public Shared Function GetTypeFromProgID(ByVal ProdgId As String) As Type

    End Function

    ''' <summary>
    ''' Writes running balances for Acc_ID into Balances: column OB gets the opening balance and
    ''' PeriodN gets OB plus movements 1..N from Movements. There is no transaction and errors are
    ''' skipped, so each of the thirteen columns is committed on its own.
    ''' </summary>
    Public Shared Sub CalculateBalance(ByVal FiscalYear As String, ByVal Acc_ID As String)
        On Error Resume Next
        Dim App As New ADODB.Connection, App2 As New ADODB.Connection, App3 As New ADODB.Connection,
            rs As New Recordset, rs2 As New Recordset, rs3 As New Recordset
        Dim strsql As String, strsql2 As String, strsql3 As String, MonthCol As String, Balance As Decimal
        ' Each pass selects OB and Period1..Period i, so pass i sums i+1 columns; pass 0 copies OB
        ' alone.
        For i As Integer = 0 To 12
            Balance = 0
            If i = 0 Then
                strsql = "select Movements.OB from Movements where Movements.Acc_ID=?" &
                         " and Movements.FiscalYear=?"
                MonthCol = "OB"
            ElseIf i = 1 Then
                strsql = "select Movements.OB , Movements.period1 from Movements where Movements.Acc_ID=?" &
                         " and Movements.FiscalYear=?"
                MonthCol = "Period1"
            ElseIf i = 2 Then
                strsql = "select Movements.OB , Movements.period1 , Movements.period2 from Movements where Movements.Acc_ID=?" &
                         " and Movements.FiscalYear=?"
                MonthCol = "Period2"
            ElseIf i = 3 Then
                strsql = "select Movements.OB , Movements.period1 , Movements.period2 , Movements.period3 from Movements where Movements.Acc_ID=?" &
                         " and Movements.FiscalYear=?"
                MonthCol = "Period3"
            ElseIf i = 4 Then
                strsql = "select Movements.OB , Movements.period1 , Movements.period2 , Movements.period3 , Movements.period4 from Movements where Movements.Acc_ID=?" &
                         " and Movements.FiscalYear=?"
                MonthCol = "Period4"
            ElseIf i = 5 Then
                strsql = "select Movements.OB , Movements.period1 , Movements.period2 , Movements.period3 , Movements.period4 , Movements.period5 from Movements where Movements.Acc_ID=?" &
                         " and Movements.FiscalYear=?"
                MonthCol = "Period5"
            ElseIf i = 6 Then
                strsql = "select Movements.OB , Movements.period1 , Movements.period2 , Movements.period3 , Movements.period4 , Movements.period5 , Movements.period6 from Movements where Movements.Acc_ID=?" &
                         " and Movements.FiscalYear=?"
                MonthCol = "Period6"
            ElseIf i = 7 Then
                strsql = "select Movements.OB , Movements.period1 , Movements.period2 , Movements.period3 , Movements.period4 , Movements.period5 , Movements.period6 , Movements.period7 from Movements where Movements.Acc_ID=?" &
                         " and Movements.FiscalYear=?"
                MonthCol = "Period7"
            ElseIf i = 8 Then
                strsql = "select Movements.OB , Movements.period1 , Movements.period2 , Movements.period3 , Movements.period4 , Movements.period5 , Movements.period6 , Movements.period7 , Movements.period8 from Movements where Movements.Acc_ID=?" &
                         " and Movements.FiscalYear=?"
                MonthCol = "Period8"
            ElseIf i = 9 Then
                strsql = "select Movements.OB , Movements.period1 , Movements.period2 , Movements.period3 , Movements.period4 , Movements.period5 , Movements.period6 , Movements.period7 , Movements.period8 , Movements.period9 from Movements where Movements.Acc_ID=?" &
                         " and Movements.FiscalYear=?"
                MonthCol = "Period9"
            ElseIf i = 10 Then
                strsql = "select Movements.OB , Movements.period1 , Movements.period2 , Movements.period3 , Movements.period4 , Movements.period5 , Movements.period6 , Movements.period7 , Movements.period8 , Movements.period9 , Movements.period10 from Movements where Movements.Acc_ID=?" &
                         " and Movements.FiscalYear=?"
                MonthCol = "Period10"
            ElseIf i = 11 Then
                strsql = "select Movements.OB , Movements.period1 , Movements.period2 , Movements.period3 , Movements.period4 , Movements.period5 , Movements.period6 , Movements.period7 , Movements.period8 , Movements.period9 , Movements.period10 , Movements.period11 from Movements where Movements.Acc_ID=?" &
                         " and Movements.FiscalYear=?"
                MonthCol = "Period11"
            ElseIf i = 12 Then
                strsql = "select Movements.OB , Movements.period1 , Movements.period2 , Movements.period3 , Movements.period4 , Movements.period5 , Movements.period6 , Movements.period7 , Movements.period8 , Movements.period9 , Movements.period10 , Movements.period11 , Movements.period12 from Movements where Movements.Acc_ID=?" &
                         " and Movements.FiscalYear=?"
                MonthCol = "Period12"
            End If
            App.ConnectionString = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD")
            App.Open()
            OpenWithParams(rs, App, strsql, Acc_ID, FiscalYear)
            If rs.RecordCount > 0 Then
                ' Field x lines up with the selection order (0 = OB, 1..i = periods); Null columns
                ' add nothing. Example: OB 100, Period1 50 and Period2 -20 give 100, 150 and 130
                ' for OB, Period1 and Period2. A missing Movements row gives 0.
                For x As Integer = 0 To i
                    If rs.Fields(x).Value Is System.DBNull.Value Then
                    Else
                        Balance = Balance + rs.Fields(x).Value
                    End If
                Next
            End If
            rs.Close()
            App.Close()
            strsql2 = "select * from Balances where Balances.Acc_ID = ? and Balances.FiscalYear=?"
            App2.ConnectionString = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD")
            App2.Open()
            OpenWithParams(rs2, App2, strsql2, Acc_ID, FiscalYear)
            ' Upsert: an existing Balances row gets only this column overwritten, otherwise a row
            ' is created with the key fields and this one column.
            If rs2.RecordCount > 0 Then
                rs2.Fields(MonthCol).Value = Balance
            Else
                rs2.AddNew()
                rs2.Fields("Acc_ID").Value = Acc_ID
                rs2.Fields("FiscalYear").Value = FiscalYear
                rs2.Fields(MonthCol).Value = Balance
            End If
            rs2.Update()
            rs2.Close()
            App2.Close()
        Next

        App3.ConnectionString = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD")
        ' Same next-year refresh flag as CalcMovBal sets, so the flag is also set when this method
        ' is called on its own.
        strsql3 = "select * from FiscalYears where FiscalYears.FY='" & CDbl(FiscalYear) + 1 & "'"
        App3.Open()
        rs3.Open(strsql3, App3, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        If rs3.RecordCount > 0 Then
            If rs3.Fields("OB_CF").Value = "Y" Then
                rs3.Fields("OB_Refresh").Value = "Y"
                rs3.Update()
            End If
        End If
        rs3.Close()
        App3.Close()
    End Sub
    ''' <summary>
    ''' Maps 0 to "OB" and 1 to 12 to "Period1" to "Period12", the same column names
    ''' CalculateBalance uses; any other value returns Nothing.
    ''' </summary>
    Public Shared Function PeriodCol(ByVal MonthIndex) As String
        On Error Resume Next
        Select Case MonthIndex
            Case 0 : Return "OB"
            Case 1 : Return "Period1"
            Case 2 : Return "Period2"
            Case 3 : Return "Period3"
            Case 4 : Return "Period4"
            Case 5 : Return "Period5"
            Case 6 : Return "Period6"
            Case 7 : Return "Period7"
            Case 8 : Return "Period8"
            Case 9 : Return "Period9"
            Case 10 : Return "Period10"
            Case 11 : Return "Period11"
            Case 12 : Return "Period12"
        End Select
    End Function

    ''' <summary>
    ''' For a Windows principal My.User.Name has the form DOMAIN\name and only the part after the
    ''' backslash is kept; when there is no backslash the Str(1) index fails and Resume Next leaves
    ''' Username unchanged.
    ''' </summary>
    Public Shared Sub GetUserName()
        On Error Resume Next
        If TypeOf (My.User.CurrentPrincipal) Is System.Security.Principal.WindowsPrincipal Then

            'Remove the domain, so only the username remains
            Dim Str() As String = Split(My.User.Name, "\")
            Username = Str(1)
        Else

            'Return the username in its normal name\user format
            Username = My.User.Name
        End If
    End Sub

    ''' <summary>
    ''' True when the installed version text holds the published one, or when both read as
    ''' versions and the installed one is the newer. The start and the version-update dialog both
    ''' decide by it.
    ''' </summary>
    Public Shared Function VersionUpToDate(ByVal Installed As String, ByVal Online As String) As Boolean
        Dim OnlineVer As Version = Nothing, InstalledVer As Version = Nothing
        Return Installed.Contains(Online) OrElse (Version.TryParse(Online, OnlineVer) AndAlso Version.TryParse(Installed, InstalledVer) AndAlso InstalledVer > OnlineVer)
    End Function

    ''' <summary>
    ''' Returns COA.Account for Acc_ID, or Nothing when the account is absent or the query fails.
    ''' </summary>
    Public Shared Function GetAccount(ByVal Acc_ID As String) As String
        On Error Resume Next
        Dim APP As New ADODB.Connection, rs As New Recordset, strsql As String
        strsql = "select * from COA where COA.Acc_ID =?"
        APP.ConnectionString = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD")
        APP.Open()
        OpenWithParams(rs, APP, strsql, Acc_ID)
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            GetAccount = rs.Fields("Account").Value
            rs.Close()
        End If
        APP.Close()
    End Function


    ''' <summary>
    ''' The date is written as #yyyy/MM/dd# with the invariant culture so Jet reads it the same
    ''' under any regional setting: 5 March 2024 becomes #2024/03/05#. Both bounds are inclusive,
    ''' the first matching row's FY is returned, and no match gives "".
    ''' </summary>
    Public Shared Function GetFY(ByVal TransDate As Date) As String
        On Error Resume Next
        Dim APP As New ADODB.Connection, oCmd As New Command, rs As New Recordset, strsql As String
        strsql = "select * from FiscalYears where FiscalYears.FirstDayinFY <=# " & TransDate.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) &
                 "# and FiscalYears.LastDayinFY >=#" & TransDate.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture) & "#"
        APP.ConnectionString = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD")
        APP.Open()
        rs.Open(strsql, APP, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            GetFY = rs.Fields("FY").Value
        Else
            GetFY = ""
        End If
        rs.Clone(LockTypeEnum.adLockUnspecified)
        APP.Close()
    End Function

    ''' <summary>
    ''' True when NewDate falls in the same fiscal year as the one stored on the transaction, so a
    ''' date change that moves the transaction into another fiscal year returns False.
    ''' </summary>
    Public Shared Function NoCrossFY(ByVal NewDate As Date, ByVal TransID As String) As Boolean
        On Error Resume Next
        Dim APP As New ADODB.Connection, oCmd As New Command, rs As New Recordset, strsql As String, ExistFY As String
        APP.ConnectionString = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD")
        APP.Open()
        strsql = "select * from Transactions where Transactions.Trans_ID =?"
        OpenWithParams(rs, APP, strsql, TransID)
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            ExistFY = rs.Fields("Fiscal_Year").Value
        End If
        rs.Close()
        APP.Close()

        If GetFY(NewDate) = ExistFY Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Reverse lookup from account name to Acc_ID, restricted to COA rows whose Type is 'Account';
    ''' with duplicate names the first row returned wins, and no match gives Nothing.
    ''' </summary>
    Public Shared Function GetAcc_ID(ByVal Account As String) As String
        On Error Resume Next
        Dim APP As New ADODB.Connection, rs As New Recordset, strsql As String
        strsql = "select * from COA where COA.Account =? and COA.Type='Account'"
        APP.ConnectionString = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD")
        APP.Open()
        OpenWithParams(rs, APP, strsql, Account)
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            GetAcc_ID = rs.Fields("Acc_ID").Value
            rs.Close()
        End If
        APP.Close()
    End Function

    ''' <summary>
    ''' Returns the Expense_ID mapped to Payee, or "" when there is no mapping; the payee is
    ''' embedded in the SQL after ReplaceApost.
    ''' </summary>
    Public Shared Function GetExpense_ID(ByVal Payee As String) As String
        On Error Resume Next
        Dim APP As New ADODB.Connection, rs As New Recordset, strsql As String
        strsql = "select * from Payee_Expense_Mapping where Payee_Expense_Mapping.Payee = '" & ReplaceApost(Payee) &
                 "'"
        APP.ConnectionString = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD")
        APP.Open()
        rs.Open(strsql, APP, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            GetExpense_ID = rs.Fields("Expense_ID").Value
        Else
            GetExpense_ID = ""
        End If
        rs.Close()
        APP.Close()
    End Function

    ''' <summary>
    ''' Upserts the payee mapping: an existing row gets the new Expense_ID, otherwise a row is
    ''' added. The unescaped payee is stored, because field assignment does not go through SQL text.
    ''' </summary>
    Public Shared Sub SetExpense_ID(ByVal Payee As String, ByVal Expense_ID As String)
        On Error Resume Next
        Dim APP As New ADODB.Connection, rs As New Recordset, strsql As String
        strsql = "select * from Payee_Expense_Mapping where Payee_Expense_Mapping.Payee = '" & ReplaceApost(Payee) &
                 "'"
        APP.ConnectionString = ("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD")
        APP.Open()
        rs.Open(strsql, APP, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            rs.Fields("Expense_ID").Value = Expense_ID
            rs.Update()
        Else
            rs.AddNew()
            rs.Fields("Payee").Value = Payee
            rs.Fields("Expense_ID").Value = Expense_ID
            rs.Update()
        End If
        rs.Close()
        APP.Close()
    End Sub

    ' GRID TO CLIPBOARD
    Public Shared Sub CopyToClipboard(ByRef GridToCopy As DataGridView, ByVal ColumnHeader As Boolean, ByVal AllGrid As Boolean)
        ' Builds tab-separated text with one line per row and puts it on the clipboard. With
        ' AllGrid every cell is copied, optionally after a header row; otherwise only selected
        ' cells are copied, and rows with no selected cell are left out.
        On Error Resume Next
        Dim StrVal As String = ""
        Dim Colcount As Boolean = False
        Dim i2 As Integer, j2 As Integer, j As Integer, i As Integer, boolVal As Integer, ColCount2 As Integer

        Dim MyDO As New DataObject

        'Vérifier si on copie toute la grille ou juste les cellules sélectionnées.
        If AllGrid Then
            'Toute la grille.

            'Vérifier si l'entête de colonnes doit être copié.
            If ColumnHeader = True Then
                'Copier juste les entête de colonnes.
                For i2 = 0 To GridToCopy.ColumnCount - 1
                    ' copy headerText of all columns in to dataObject
                    StrVal = StrVal & GridToCopy.Columns(i2).HeaderText.ToString
                    ' add char 9 for tab
                    StrVal = StrVal & vbTab
                Next

                ' remove last tab
                If StrVal.Length > 0 Then
                    ' The header row and each full-grid row lose their final tab, so
                    ' "A<TAB>B<TAB>" becomes "A<TAB>B" before the line break.
                    StrVal = StrVal.Substring(0, StrVal.Length - 1)
                End If

                ' add new line
                StrVal = StrVal & Environment.NewLine
            End If

            ' copy the grid. (loop until last row)
            For j = 0 To GridToCopy.RowCount - 1

                ' for every column
                For i = 0 To GridToCopy.ColumnCount - 1
                    'Vérifier si pas null, autrement le texte et les tabs incrémenteraient à la prochaine cellule.
                    If GridToCopy(i, j) IsNot Nothing Then
                        ' FormattedValue copies the text as the grid displays it, with its
                        ' formatting, rather than the underlying cell value.
                        StrVal = StrVal & GridToCopy(i, j).FormattedValue

                        StrVal = StrVal & vbTab
                    End If
                Next
                ' remove last tab
                If StrVal.Length > 0 Then
                    StrVal = StrVal.Substring(0, StrVal.Length - 1)
                End If

                ' add new line char
                StrVal = StrVal & Environment.NewLine
            Next

            ' set string value
            MyDO.SetText(StrVal)
            ' The second argument True keeps the text on the clipboard after the application
            ' exits.
            Clipboard.SetDataObject(MyDO, True)
        Else
            'Partie de la grille.

            ' copy the grid. (loop until last row)
            For j2 = 0 To GridToCopy.RowCount - 1

                ' for every column
                For i2 = 0 To GridToCopy.ColumnCount - 1
                    'Ajouter la valeur des cellules qui sont sélectionnés seulement.
                    If GridToCopy(i2, j2).Selected = True Then
                        'Vérifier si pas null, autrement le texte et les tabs incrémenteraient à la prochaine cellule.
                        If GridToCopy(i2, j2) IsNot Nothing Then
                            ' In selection mode the trailing tab is kept, so two selected cells on
                            ' one row give "a<TAB>b<TAB>" followed by the line break.
                            StrVal = StrVal & GridToCopy(i2, j2).FormattedValue

                            StrVal = StrVal & vbTab
                            'Total des colonnes vraies.
                            ColCount2 = ColCount2 + 1
                            'Augmente de 1 seulement si une colonne au moins existe dans cette ligne.
                            boolVal = 1
                        End If
                    End If
                Next

                ' if a cell is selected, add new line.
                If boolVal = 1 Then
                    ' add new line char
                    StrVal = StrVal & Environment.NewLine
                    ' reset boolVal.
                    boolVal = 0
                End If
            Next
            'Ajouter votre texte au clipboard.
            MyDO.SetText(StrVal)
            Clipboard.SetDataObject(MyDO, True)
        End If

    End Sub
End Class
