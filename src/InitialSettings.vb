' Loads the program's shared settings from the Jet database at FolderPath & DBFileName into Shared
' fields. When that database's stored version is behind DB_Version, it upgrades the database's
' schema and data. It also reads and writes the FTD and FUD dates used by the feature check.
' GetInitialSettings is the entry point: it fills FYs and the month, quarter and half lookup
' dictionaries first, then reads the InitialSettings row and, on a lower stored version, hands off
' to DBVersionUpgrade, which relies on FYs and FYMthsNoToIndex already being filled. Each method
' opens its own ADO connection and recordset and closes them before returning.
Imports ADODB
Imports System.Threading
Imports System.Reflection
Imports Microsoft.Win32.SafeHandles
Imports System.Runtime.InteropServices

Public Class InitialSettings
    ''' <summary>
    ''' Version this code expects the database to be at. GetInitialSettings compares it with
    ''' ELLEVIO_DBVersion in InitialSettings, and DBVersionUpgrade writes it back once the upgrade
    ''' steps succeed.
    ''' </summary>
    Public Shared DB_Version As String = "10020"
    Public Shared ELLEVIO_Version As String = Assembly.GetExecutingAssembly().GetName().Version.ToString()
    Public Shared CompanyInfoSet As Boolean
    Public Shared Old_DB_Version As String
    ''' <summary>
    ''' Every FY value from FiscalYears, in recordset order. DBVersionUpgrade walks this list, so it
    ''' must be filled before an upgrade runs.
    ''' </summary>
    Public Shared FYs As New List(Of String)
    Public Shared FYSet, OBSet, CompanySet As Boolean
    Public Shared OBMth, OBYear As String
    Public Shared COASet As Boolean
    Public Shared CompanyName, CompanyStreet, CompanyCity, CompanyZipCode, CompanyCountry, CompanyPhoneNo, CompanyFaxNo, CompanyWebsite, CompanyEmail As String
    Public Shared TaxRate As Decimal
    ''' <summary>
    ''' Keyed by TimePeriod.Index, the position within the fiscal year, with the calendar MthNo as
    ''' value; FYMthsNoToIndex is the reverse. For example, if Index 1 holds MthNo 7, then
    ''' FYMthsNo(1) = 7 and FYMthsNoToIndex(7) = 1.
    ''' </summary>
    Public Shared FYMthsNo As New Dictionary(Of Integer, Integer)
    Public Shared FYMthsNoToIndex As New Dictionary(Of Integer, Integer)
    Public Shared FYMthNameToNo As New Dictionary(Of String, Integer)
    Public Shared FYMthNameToMthNo As New Dictionary(Of String, Integer)
    Public Shared FYMthsName As New Dictionary(Of Integer, String)
    ''' <summary>
    ''' FYQ maps calendar MthNo to its Quarter text. FYQ1 to FYQ4 hold the Index-to-Mth entries of
    ''' rows whose Quarter is exactly Q1 to Q4, so a row with any other Quarter value appears only
    ''' in FYQ.
    ''' </summary>
    Public Shared FYQ, FYQ1, FYQ2, FYQ3, FYQ4 As New Dictionary(Of Integer, String)
    ''' <summary>
    ''' Filled from the H1_H2 column in the same way; a row with neither H1 nor H2 goes into neither
    ''' dictionary.
    ''' </summary>
    Public Shared FYH1, FYH2 As New Dictionary(Of Integer, String)
    Public Shared Culture As Globalization.CultureInfo
    Public Shared CurrentFY, CurrentMth, CurrentQuarter As String
    Public Shared FirstMonth, LastMonth As Integer
    Public Shared FirstDayinCurrFY, LastDayinCurrFY, OBFirstDay As Date
    Public Shared Trial_Days As Integer = 30
    ''' <summary>
    ''' Rebuilds the shared state in three passes, over FiscalYears, then TimePeriod, then
    ''' InitialSettings, reusing one connection and recordset that are closed between passes. Under
    ''' On Error Resume Next a failing statement is skipped and the rest still runs, so fields can
    ''' keep values from an earlier call.
    ''' </summary>
    Public Shared Sub GetInitialSettings()
        On Error Resume Next

        Dim cn As New Connection, rs As New Recordset
        Dim SQL As String

        ' CurrentMth becomes the three-letter text for today's calendar month, the same style used
        ' for Mth in TimePeriod lookups.
        Select Case Today.Month
            Case 1
                CurrentMth = "Jan"
            Case 2
                CurrentMth = "Feb"
            Case 3
                CurrentMth = "Mar"
            Case 4
                CurrentMth = "Apr"
            Case 5
                CurrentMth = "May"
            Case 6
                CurrentMth = "Jun"
            Case 7
                CurrentMth = "Jul"
            Case 8
                CurrentMth = "Aug"
            Case 9
                CurrentMth = "Sep"
            Case 10
                CurrentMth = "Oct"
            Case 11
                CurrentMth = "Nov"
            Case 12
                CurrentMth = "Dec"
        End Select

        ' Cleared first because FYs is only appended to below and this method can run more than
        ' once.
        FYs.Clear()

        SQL = "select * from FiscalYears"

        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"

        cn.Open()
        rs.Open(SQL, cn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        If rs.RecordCount > 0 Then
            rs.MoveFirst()

            ' With a single fiscal year, that year becomes current even when today falls outside
            ' its dates.
            If rs.RecordCount = 1 Then
                CurrentFY = rs.Fields("FY").Value
                FirstDayinCurrFY = rs.Fields("FirstDayinFY").Value
                LastDayinCurrFY = rs.Fields("LastDayinFY").Value

                FYs.Add(rs.Fields("FY").Value)
            Else
                ' With several fiscal years, the current one is the row whose FirstDayinFY to
                ' LastDayinFY range contains today, both ends inclusive. If no row contains today,
                ' CurrentFY and its day fields keep whatever they held before.
                For i As Integer = 0 To rs.RecordCount - 1
                    FYs.Add(rs.Fields("FY").Value)
                    If Today.Date <= rs.Fields("LastDayinFY").Value And Today.Date >= rs.Fields("FirstDayinFY").Value Then
                        CurrentFY = rs.Fields("FY").Value
                        FirstDayinCurrFY = rs.Fields("FirstDayinFY").Value
                        LastDayinCurrFY = rs.Fields("LastDayinFY").Value
                    End If
                    rs.MoveNext()
                Next
            End If
        End If

        rs.Close()
        cn.Close()

        ' Every lookup dictionary is emptied before refilling, since Dictionary.Add raises an
        ' error on a key that is already present.
        FYMthsNo.Clear()
        FYMthsNoToIndex.Clear()
        FYMthsName.Clear()
        FYMthNameToNo.Clear()
        FYMthNameToMthNo.Clear()
        FYQ.Clear()
        FYQ1.Clear()
        FYQ2.Clear()
        FYQ3.Clear()
        FYQ4.Clear()
        FYH1.Clear()
        FYH2.Clear()

        ' Only rows with a non-empty Mth take part in the month maps.
        SQL = "select * from TimePeriod where TimePeriod.Mth <>''"

        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"

        cn.Open()
        rs.Open(SQL, cn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        If rs.RecordCount > 0 Then
            rs.MoveFirst()

            For i As Integer = 0 To rs.RecordCount - 1
                ' A duplicate Index, MthNo or Mth makes the matching Add raise an error. Under On
                ' Error Resume Next only that one Add is skipped, and the earlier entry stays.
                FYMthsNo.Add(rs.Fields("Index").Value, rs.Fields("MthNo").Value)
                FYMthsNoToIndex.Add(rs.Fields("MthNo").Value, rs.Fields("Index").Value)
                FYMthsName.Add(rs.Fields("Index").Value, rs.Fields("Mth").Value)
                FYMthNameToNo.Add(rs.Fields("Mth").Value, rs.Fields("Index").Value)
                FYMthNameToMthNo.Add(rs.Fields("Mth").Value, rs.Fields("MthNo").Value)
                FYQ.Add(rs.Fields("MthNo").Value, rs.Fields("Quarter").Value)
                If rs.Fields("Quarter").Value = "Q1" Then
                    FYQ1.Add(rs.Fields("Index").Value, rs.Fields("Mth").Value)
                ElseIf rs.Fields("Quarter").Value = "Q2" Then
                    FYQ2.Add(rs.Fields("Index").Value, rs.Fields("Mth").Value)
                ElseIf rs.Fields("Quarter").Value = "Q3" Then
                    FYQ3.Add(rs.Fields("Index").Value, rs.Fields("Mth").Value)
                ElseIf rs.Fields("Quarter").Value = "Q4" Then
                    FYQ4.Add(rs.Fields("Index").Value, rs.Fields("Mth").Value)
                End If

                If rs.Fields("H1_H2").Value = "H1" Then
                    FYH1.Add(rs.Fields("Index").Value, rs.Fields("Mth").Value)
                ElseIf rs.Fields("H1_H2").Value = "H2" Then
                    FYH2.Add(rs.Fields("Index").Value, rs.Fields("Mth").Value)
                End If

                rs.MoveNext()
            Next

            ' FYQ is keyed by calendar month number, so Today.Month finds the quarter directly: in
            ' month 8 it returns the Quarter of the row whose MthNo is 8.
            CurrentQuarter = FYQ(Today.Month)
        End If
        rs.Close()
        cn.Close()

        SQL = "select * from InitialSettings"

        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"

        cn.Open()
        rs.Open(SQL, cn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        If rs.RecordCount > 0 Then
            rs.MoveFirst()

            ' Only the first InitialSettings row is read.
            FYSet = rs.Fields("FYSet").Value
            OBSet = rs.Fields("OBSet").Value
            CompanySet = rs.Fields("CompanySet").Value

            ' OBMth, OBYear and OBFirstDay stay unchanged when their column is null. The company
            ' fields below fall back to an empty string instead, and TaxRate falls back to 0.
            If Not rs.Fields("OBMth").Value Is System.DBNull.Value Then
                OBMth = rs.Fields("OBMth").Value
            End If

            If Not rs.Fields("OBYear").Value Is System.DBNull.Value Then
                OBYear = rs.Fields("OBYear").Value
            End If

            If Not rs.Fields("OBFirstDay").Value Is System.DBNull.Value Then
                OBFirstDay = rs.Fields("OBFirstDay").Value
            End If

            If Not IsDBNull(rs.Fields("CompanyName").Value) Then
                CompanyName = rs.Fields("CompanyName").Value
            Else
                CompanyName = ""
            End If

            If Not IsDBNull(rs.Fields("CompanyPhoneNo").Value) Then
                CompanyPhoneNo = rs.Fields("CompanyPhoneNo").Value
            Else
                CompanyPhoneNo = ""
            End If

            If Not IsDBNull(rs.Fields("CompanyFaxNo").Value) Then
                CompanyFaxNo = rs.Fields("CompanyFaxNo").Value
            Else
                CompanyFaxNo = ""
            End If

            If Not IsDBNull(rs.Fields("CompanyEmail").Value) Then
                CompanyEmail = rs.Fields("CompanyEmail").Value
            Else
                CompanyEmail = ""
            End If

            If Not IsDBNull(rs.Fields("CompanyWebsite").Value) Then
                CompanyWebsite = rs.Fields("CompanyWebsite").Value
            Else
                CompanyWebsite = ""
            End If

            If Not IsDBNull(rs.Fields("CompanyStreet").Value) Then
                CompanyStreet = rs.Fields("CompanyStreet").Value
            Else
                CompanyStreet = ""
            End If

            If Not IsDBNull(rs.Fields("CompanyCity").Value) Then
                CompanyCity = rs.Fields("CompanyCity").Value
            Else
                CompanyCity = ""
            End If

            If Not IsDBNull(rs.Fields("CompanyZipCode").Value) Then
                CompanyZipCode = rs.Fields("CompanyZipCode").Value
            Else
                CompanyZipCode = ""
            End If

            If Not IsDBNull(rs.Fields("CompanyCountry").Value) Then
                CompanyCountry = rs.Fields("CompanyCountry").Value
            Else
                CompanyCountry = ""
            End If

            If Not IsDBNull(rs.Fields("TaxRate").Value) Then
                TaxRate = rs.Fields("TaxRate").Value
            Else
                TaxRate = 0
            End If

            ' A null stored version skips the version check entirely.
            If Not IsDBNull(rs.Fields("ELLEVIO_DBVersion").Value) Then
                Old_DB_Version = rs.Fields("ELLEVIO_DBVersion").Value
                ' On a lower stored version, this recordset and connection are closed before the
                ' upgrade runs, and the method then leaves. As a result, the Country_Curr culture
                ' below is not applied on this call.
                If Old_DB_Version < DB_Version Then
                    rs.Close()
                    cn.Close()
                    DBVersionUpgrade()
                    Exit Sub
                ElseIf Old_DB_Version > DB_Version Then
                    MsgBox("ELLEVIO was previously upgraded to an earlier version than the current version installed on this computer. Please make sure that all computers using ELLEVIO are also upgraded to the same latest version to capture all important updates.", MsgBoxStyle.OkCancel, "ELLEVIO")
                    If MsgBox("Would you like to download ELLEVIO's latest version?" & vbCrLf & vbCrLf & "If you clicked no ELLEVIO will exit.", MsgBoxStyle.YesNo, "ELLEVIO") = MsgBoxResult.Yes Then
                        System.Diagnostics.Process.Start(DownloadFileLink)
                        CloseForVerUpdate = True
                        Main_Frm.Close()
                    Else
                        CloseForVerUpdate = True
                        Main_Frm.Close()
                    End If
                End If
            End If

            ' Country_Curr is turned into a culture name by GetCultureInfo and applied to the
            ' current thread. A null or empty value keeps the thread's existing culture.
            If Not IsDBNull(rs.Fields("Country_Curr").Value) Then
                If rs.Fields("Country_Curr").Value <> "" Then
                    System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(GetCultureInfo(rs.Fields("Country_Curr").Value))
                Else
                    System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CurrentCulture
                End If
            Else
                System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CurrentCulture
            End If

        End If
        rs.Close()
        cn.Close()

    End Sub
    ''' <summary>
    ''' Writes FTD_V into the FTD column of the first InitialSettings row. With no row nothing is
    ''' written, and errors are skipped.
    ''' </summary>
    Public Shared Sub SetTrialFTD(ByVal FTD_V As Date)
        On Error Resume Next

        Dim cn As New Connection, rs As New Recordset
        Dim SQL As String

        SQL = "select * from InitialSettings"

        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        cn.Open()
        rs.Open(SQL, cn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            rs.Fields("FTD").Value = FTD_V
            rs.Update()
        End If

        rs.Close()
        cn.Close()
    End Sub
    
    ''' <summary>
    ''' Works like SetTrialFTD but for the FUD column. Validated calls it when it first records the
    ''' date.
    ''' </summary>
    Public Shared Sub SetFUD(ByVal FUD As Date)
        On Error Resume Next

        Dim cn As New Connection, rs As New Recordset
        Dim SQL As String

        SQL = "select * from InitialSettings"

        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        cn.Open()
        rs.Open(SQL, cn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            rs.Fields("FUD").Value = FUD
            rs.Update()
        End If

        rs.Close()
        cn.Close()
    End Sub
    ''' <summary>
    ''' Assigns Nothing to FTD on the first InitialSettings row.
    ''' </summary>
    Public Shared Sub DeleteTrialFTD()
        On Error Resume Next

        Dim cn As New Connection, rs As New Recordset
        Dim SQL As String

        SQL = "select * from InitialSettings"

        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        cn.Open()
        rs.Open(SQL, cn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            rs.Fields("FTD").Value = Nothing
            rs.Update()
        End If

        rs.Close()
        cn.Close()
    End Sub

    ''' <summary>
    ''' Returns FTD from the first InitialSettings row. It returns Nothing, the default Date, when
    ''' the column is null, the table is empty or the read fails.
    ''' </summary>
    Public Shared Function GetTrialFTD() As Date
        On Error Resume Next

        Dim cn As New Connection, rs As New Recordset
        Dim SQL As String

        Dim FTD_V As Date

        SQL = "select * from InitialSettings"

        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        cn.Open()
        rs.Open(SQL, cn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            If Not IsDBNull(rs.Fields("FTD").Value) Then
                FTD_V = rs.Fields("FTD").Value
            Else
                FTD_V = Nothing
            End If
        End If

        rs.Close()
        cn.Close()

        Return FTD_V
    End Function

    ''' <summary>
    ''' Applies each upgrade step whose threshold is above Old_DB_Version, in ascending order, so a
    ''' database several versions behind gets every intermediate step in one call. Most of the work
    ''' runs inside one transaction on cn1. Any error jumps to errHandler, which rolls back cn1 and
    ''' cn2, so the version number written near the end is committed only together with the schema
    ''' changes.
    ''' </summary>
    Public Shared Sub DBVersionUpgrade()
        On Error GoTo errHandler

        Dim cn1 As New Connection, cn2 As New Connection
        Dim cm As New Command
        Dim rs1 As New Recordset
        Dim rs2 As New Recordset
        Dim SQL As String
        Dim FromOldDB As Boolean = False
        Dim i As Integer
        'START UPDATING PREVIOUS DBS

        If Old_DB_Version < 10008 Then
            ' Recalculates movements for account 2030003 in every fiscal year in FYs. This runs
            ' before cn1's transaction opens, and AdjustMovement commits its own transactions, so
            ' a later rollback of cn1 does not undo it.
            For i = 0 To FYs.Count - 1
                AdjustMovement(FYs(i), "2030003")
            Next
        End If
        cn1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        cn1.Open()
        cn1.BeginTrans()

        cm.ActiveConnection = cn1

        ' Recomputes balances once for each distinct Trans_ID and Fiscal_Year pair in GL, by
        ' calling FromGLtoBalances.
        If Old_DB_Version < 10009 Then
            SQL = "Select Distinct GL.Trans_ID, GL.Fiscal_Year from GL"

            rs1.Open(SQL, cn1, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

            If rs1.RecordCount > 0 Then
                MsgBox("ELLEVIO will be running some important updates. This might take few minutes.." & vbCrLf & vbCrLf & "Thanks for your patience!", MsgBoxStyle.OkOnly, "ELLEVIO")
                Main_Frm.Updates_PB.Visible = True
                Main_Frm.Status_Lbl.Text = "Updating..."
                rs1.MoveFirst()
                For i = 0 To rs1.RecordCount - 1
                    ' Progress is the share of rows processed: with 200 pairs, i = 50 gives 25.
                    ' The <= 100 guard keeps the value within the bar's range.
                    If (i / rs1.RecordCount) * 100 <= 100 Then Main_Frm.Updates_PB.Value = (i / rs1.RecordCount) * 100
                    Main_Frm.Updates_PB.PerformStep()
                    FromGLtoBalances(rs1.Fields("Fiscal_Year").Value, rs1.Fields("Trans_ID").Value)
                    rs1.MoveNext()
                    If (i / rs1.RecordCount) * 100 <= 100 Then Main_Frm.Updates_PB.Value = (i / rs1.RecordCount) * 100
                Next
            End If
            rs1.Close()
            Main_Frm.Updates_PB.Visible = False
            Main_Frm.Status_Lbl.Text = "Ready"
        End If
        ' TransMonth in GL is rebuilt only when the fiscal year does not start in calendar month
        ' 1. If TimePeriod Index 1 holds MthNo 1, the code jumps straight to SkipMeForNow with
        ' FromOldDB still False.
        If Old_DB_Version < 10010 Then
            SQL = "select * from TimePeriod where TimePeriod.Index = 1"

            rs1.Open(SQL, cn1, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            If rs1.RecordCount > 0 Then
                rs1.MoveFirst()
                If rs1.Fields("MthNo").Value <> 1 Then
                    rs1.Close()
                    FromOldDB = True
                Else
                    rs1.Close()
                    GoTo SkipMeForNow
                End If
            End If

            SQL = "Select * from GL"

            rs1.Open(SQL, cn1, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

            If rs1.RecordCount > 0 Then
                Main_Frm.Updates_PB.Visible = True
                Main_Frm.Status_Lbl.Text = "Processing..."
                rs1.MoveFirst()
                For i = 0 To rs1.RecordCount - 1
                    ' Converts each posting's calendar month to its position in the fiscal year
                    ' through FYMthsNoToIndex, which GetInitialSettings filled earlier. With a
                    ' July start, a March posting gets TransMonth 9.
                    rs1.Fields("TransMonth").Value = FYMthsNoToIndex(DateAndTime.Month(rs1.Fields("Trans_Date").Value))
                    rs1.Update()
                    rs1.MoveNext()
                    If (i / rs1.RecordCount) * 100 <= 100 Then Main_Frm.Updates_PB.Value = (i / rs1.RecordCount) * 100
                    Main_Frm.Updates_PB.PerformStep()
                Next
            End If
            rs1.Close()
            Main_Frm.Updates_PB.Visible = False
            Main_Frm.Status_Lbl.Text = "Ready"
        End If

' Reached either from the jump above or by falling through.
SkipMeForNow:
        If Old_DB_Version < 10010 Then
            ' Per-account balances are recalculated only when TransMonth was rebuilt. This runs on
            ' a second connection with its own transaction, which is committed here, separately
            ' from cn1.
            If FromOldDB Then
                cn2.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
                cn2.Open()
                cn2.BeginTrans()

                SQL = "Select Distinct GL.Acc_ID, GL.Fiscal_Year from GL"

                rs2.Open(SQL, cn2, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

                If rs2.RecordCount > 0 Then
                    ' The notice appears here only for stored versions above 10008. Lower versions
                    ' have already passed through the 10009 step, which shows it whenever GL has
                    ' rows.
                    If Old_DB_Version > 10008 Then
                        MsgBox("ELLEVIO will be running some important updates. This might take few minutes.." & vbCrLf & vbCrLf & "Thanks for your patience!", MsgBoxStyle.OkOnly, "ELLEVIO")
                    End If
                    Main_Frm.Updates_PB.Visible = True
                    Main_Frm.Status_Lbl.Text = "Updating..."
                    rs2.MoveFirst()
                    For i = 0 To rs2.RecordCount - 1
                        If (i / rs2.RecordCount) * 100 <= 100 Then Main_Frm.Updates_PB.Value = (i / rs2.RecordCount) * 100
                        Main_Frm.Updates_PB.PerformStep()
                        CalcMovBal(rs2.Fields("Fiscal_Year").Value, rs2.Fields("Acc_ID").Value)
                        rs2.MoveNext()
                        If (i / rs2.RecordCount) * 100 <= 100 Then Main_Frm.Updates_PB.Value = (i / rs2.RecordCount) * 100
                    Next
                End If
                rs2.Close()
                If cn2.State = 1 Then
                    cn2.CommitTrans()
                    cn2.Close()
                End If
            End If
            Main_Frm.Updates_PB.Visible = False
            Main_Frm.Status_Lbl.Text = "Ready"
        End If

        If Old_DB_Version < 10011 Then
            ' Copies the Curr table from the database under PFFolderPath into the working
            ' database, then adds the Country_Curr column that GetInitialSettings reads.
            CopyTable(PFFolderPath & DBFileName, "Curr", FolderPath & DBFileName)

            cm.CommandText = "Alter table InitialSettings add column Country_Curr Text (255) "
            cm.Execute()
        End If

        If Old_DB_Version < 10012 Then
            cm.CommandText = "Alter table InitialSettings add column FTD Date"
            cm.Execute()
        End If
        If Old_DB_Version < 10015 Then
            cm.CommandText = "Alter table InitialSettings add column FUD Date"
            cm.Execute()
        End If
        If Old_DB_Version < 10016 Then
            cm.CommandText = "Alter table RC alter column Due_Date Date"
            cm.Execute()
        End If
        If Old_DB_Version < 10018 Then
            cm.CommandText = "Drop table Help_Index"
            cm.Execute()
        End If

        ' The version is set only where the row still holds the old value. Because this runs
        ' inside cn1's transaction, it is committed together with the ALTER and DROP steps above.
        cm.CommandText = "Update InitialSettings set ELLEVIO_DBVersion='" & Replace(DB_Version, "'", "''") & "' where InitialSettings.ELLEVIO_DBVersion='" & Replace(Old_DB_Version, "'", "''") & "'"
        cm.Execute()

        If cn1.State = 1 Then
            cn1.CommitTrans()
            cn1.Close()
        End If

        ''UPDATING LOOKUP TABLES 
        If Old_DB_Version < 10008 Then
            ' Lookup tables are copied after the commit, from the database under PFFolderPath.
            ' Help_Index is dropped inside the transaction above and copied back here.
            CopyTable(PFFolderPath & DBFileName, "CM", FolderPath & DBFileName)
            CopyTable(PFFolderPath & DBFileName, "CM_Details", FolderPath & DBFileName)
        End If

        If Old_DB_Version < 10018 Then
            CopyTable(PFFolderPath & DBFileName, "Help_Index", FolderPath & DBFileName)
        End If

        MsgBox("Updates completed successfully!", MsgBoxStyle.OkOnly, "ELLEVIO")
        'NOTE: ONCE THE UPDATES / MODIFICATIONS ARE DONE WE NEED TO UPDATE THE DB VERSION NUMBER IN TABLE INITIALSETTINGS FIELD(ELLEVIO_DBVERSION)
        Exit Sub
' Any error ends the upgrade here without a message. Only transactions still open are rolled back,
' so anything already committed stays.
errHandler:
        If cn1.State = 1 Then
            cn1.RollbackTrans()
            cn1.Close()
        End If
        If cn2.State = 1 Then
            cn2.RollbackTrans()
            cn2.Close()
        End If
    End Sub
    ''' <summary>
    ''' Recomputes Period1 to Period12 in Movements for one account and fiscal year from GL. It then
    ''' flags the following fiscal year for refresh and calls CalculateBalance. Unlike the other
    ''' methods here, it rethrows errors to the caller after cleanup.
    ''' </summary>
    Public Shared Sub AdjustMovement(ByVal FiscalYear As String, ByVal Acc_ID As String)
        Dim Acc_Cat As String
        On Error GoTo errHandler

        Dim cn1 As New Connection, cn2 As New Connection, cn3 As New Connection
        Dim rs1 As New Recordset
        Dim rs2 As New Recordset
        Dim rs3 As New Recordset
        Dim SQL As String

        cn1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        cn1.Open()

        ' Reads the account's Cat from COA. If the account is missing, Acc_Cat stays Nothing and
        ' the movement takes the credit-minus-debit branch.
        SQL = "select * from COA where COA.Acc_ID ='" & Replace(Acc_ID, "'", "''") & "'"
        rs1.Open(SQL, cn1, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If rs1.RecordCount > 0 Then
            rs1.MoveFirst()
            Acc_Cat = rs1.Fields("Cat").Value
        End If
        rs1.Close()
        cn1.Close()

        cn2.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        cn2.Open()
        cn2.BeginTrans()
        Dim FIELD As String
        For Per As Integer = 1 To 12
            Dim DebitSum, CreditSum As Decimal
            Dim Movement As Decimal
            Movement = 0
            DebitSum = 0
            CreditSum = 0
            FIELD = "Period" & Per

            cn1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
            cn1.Open()

            ' InStr(...) = 1 matches every GL account whose ID starts with Acc_ID, so accounts
            ' sharing that prefix are summed as well. TransMonth is compared with the fiscal
            ' period number Per.
            SQL = "select sum(Debit), Sum(Credit) from GL where instr(GL.Acc_ID,'" & Replace(Acc_ID, "'", "''") & "') =1  and GL.Fiscal_Year = '" & Replace(FiscalYear, "'", "''") & "' and GL.TransMonth=" & Per
            rs1.Open(SQL, cn1, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            If rs1.RecordCount > 0 Then
                If IsDBNull(rs1.Fields(0).Value) Then
                    DebitSum = 0
                Else
                    DebitSum = rs1.Fields(0).Value
                End If
                If IsDBNull(rs1.Fields(1).Value) Then
                    CreditSum = 0
                Else
                    CreditSum = rs1.Fields(1).Value
                End If
                ' The listed categories take debit minus credit, and every other category takes
                ' credit minus debit. With debits of 500 and credits of 200, an Asset gets 300 and
                ' any other category gets -300.
                If Acc_Cat = "Asset" Or Acc_Cat = "Expense" Or Acc_Cat = "Cost" Or Acc_Cat = "Tax" Then
                    Movement = DebitSum - CreditSum
                Else
                    Movement = CreditSum - DebitSum
                End If
            End If
            rs1.Close()
            cn1.Close()

            ' The Movements row is looked up again for each period. The first period that finds no
            ' row adds it, and later periods update that same row.
            SQL = "Select * from Movements where Movements.Acc_ID = '" & Replace(Acc_ID, "'", "''") & "' and Movements.FiscalYear='" & Replace(FiscalYear, "'", "''") & "'"

            rs2.Open(SQL, cn2, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

            If rs2.RecordCount > 0 Then
                rs2.Fields(FIELD).Value = Movement
            Else
                rs2.AddNew()
                rs2.Fields("Acc_ID").Value = Acc_ID
                rs2.Fields("FiscalYear").Value = FiscalYear
                rs2.Fields(FIELD).Value = Movement
            End If
            rs2.Update()
            rs2.Close()
        Next

        cn3.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        ' Under late binding, FiscalYear + 1 converts the FY text to a number and adds one, so
        ' this looks up the following fiscal year. It therefore needs FY values that are numeric
        ' text.
        SQL = "select * from FiscalYears where FiscalYears.FY='" & FiscalYear + 1 & "'"

        cn3.Open()
        cn3.BeginTrans()
        rs3.Open(SQL, cn3, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If rs3.RecordCount > 0 Then
            ' OB_Refresh is set to Y only on a following year whose OB_CF is Y.
            If rs3.Fields("OB_CF").Value = "Y" Then
                rs3.Fields("OB_Refresh").Value = "Y"
                rs3.Update()
            End If
        End If
        rs3.Close()
        If cn2.State = 1 Then
            cn2.CommitTrans()
            cn2.Close()
        End If
        If cn3.State = 1 Then
            cn3.CommitTrans()
            cn3.Close()
        End If

        CalculateBalance(FiscalYear, Acc_ID)
        Exit Sub
errHandler:
        ' The exception is captured before cleanup, so the rethrow below reports the original
        ' failure.
        Dim AdjustError As Exception = Err.GetException()
        If rs1.State = 1 Then
            rs1.Close()
        End If
        If cn1.State = 1 Then
            cn1.Close()
        End If
        If cn2.State = 1 Then
            cn2.RollbackTrans()
            cn2.Close()
        End If
        If cn3.State = 1 Then
            cn3.RollbackTrans()
            cn3.Close()
        End If
        Throw AdjustError
    End Sub
    ''' <summary>
    ''' Opens the database under PFFolderPath, the same source CopyTable copies from, and reads its
    ''' table schema rows.
    ''' </summary>
    Public Shared Sub LoopThruTables()
        On Error Resume Next
        Dim DBConn As New System.Data.OleDb.OleDbConnection
        DBConn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & PFFolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        DBConn.Open()

        Dim schemaTable As DataTable = DBConn.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, Nothing})
        For i As Integer = 0 To schemaTable.Rows.Count - 1
            If schemaTable.Rows(i)("TABLE_TYPE").ToString = "TABLE" Then
            End If
        Next

        DBConn.Close()
    End Sub
    ''' <summary>
    ''' Returns FUD from the first InitialSettings row. It returns Nothing, the default Date, when
    ''' the column is null, the row is absent or the read fails; Validated treats Nothing as no
    ''' recorded date.
    ''' </summary>
    Public Shared Function GetFUD() As Date
        On Error Resume Next

        Dim cn As New Connection, rs As New Recordset
        Dim SQL As String

        Dim FUD_V As Date

        SQL = "select * from InitialSettings"

        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        cn.Open()
        rs.Open(SQL, cn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            If Not IsDBNull(rs.Fields("FUD").Value) Then
                FUD_V = rs.Fields("FUD").Value
            Else
                FUD_V = Nothing
            End If
        End If

        rs.Close()
        cn.Close()

        Return FUD_V
    End Function
    ''' <summary>
    ''' Multi_User sessions pass at once. Otherwise the database must be reachable, and the FUD
    ''' stored there must equal My.Settings.FUD and be less than 30 days old. A first call with no
    ''' stored FUD records today in both places and passes.
    ''' </summary>
    Public Shared Function Validated() As Boolean
        On Error Resume Next

        If Multi_User Then
            Return True
        Else
            DBCheckCommunicated()
            If DBConnected Then
                If GetFUD() <> Nothing Then
                    If GetFUD() = My.Settings.FUD Then
                        ' Expiry comes 30 days after the recorded day. A day D stored at first use
                        ' still passes through D + 29 and fails once Now is later than the start
                        ' of D + 30.
                        If My.Settings.FUD.Add(New TimeSpan(30, 0, 0, 0)) < Now Then
                            Validated = False
                            MsgBox("Your trial period using this feature for free has expired!", MsgBoxStyle.OkOnly, "ELLEVIO")
                            System.Diagnostics.Process.Start(URL & "/purchases")
                        Else
                            Validated = True
                        End If
                    Else
                        ' A database date that differs from the locally saved one is refused
                        ' outright, whatever its age.
                        Validated = False
                        MsgBox("Access denied!", MsgBoxStyle.OkOnly, "ELLEVIO")
                        System.Diagnostics.Process.Start(URL & "/purchases")
                        Exit Function
                    End If
                Else
                    ' With no date recorded, today is written to the database and to My.Settings,
                    ' which starts the 30-day count on both sides at once.
                    MsgBox("This feature is accessible to users with Multi-user Enhanced version license only!" & vbCrLf & vbCrLf & "However as part of a promotion, you have been granted a 30 day free trial to use this feature and all other features of the Enhanced version.", MsgBoxStyle.OkCancel, "ELLEVIO")
                    Validated = True
                    SetFUD(DateAndTime.Today.Date)
                    My.Settings.FUD = DateAndTime.Today.Date
                    My.Settings.Save()
                End If
            Else
                ' An unreachable database refuses access without any message.
                Return False
            End If
        End If
    End Function
End Class
