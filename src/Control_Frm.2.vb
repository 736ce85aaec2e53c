Imports ADODB

Partial Public Class Control_Frm
    ''' <summary>
    ''' Indexed by calendar month number minus one. FYSave_Btm_Click writes these names to
    ''' TimePeriod.Mth and to InitialSettings.OBMth.
    ''' </summary>
    Private Shared ReadOnly Months() As String = {"Jan", "Feb", "Mar", "Apr", "May", "Jun", "Jul", "Aug", "Sep", "Oct", "Nov", "Dec"}
    ' The Acc_IDs of the items of Parent_Cbx and CustGroup_Cbx, in the same order.
    Private ParentIDs As New List(Of String), CustGroupIDs As New List(Of String)
    ' The account or customer being edited.
    Private EditAccID As String = "", CustEditID As String = ""

    ''' <summary>
    ''' On Error Resume Next lets every Catch block call this whatever state CN is in: Nothing,
    ''' already closed, or with no transaction begun. Each failing step is skipped.
    ''' </summary>
    Private Shared Sub Rollback(ByVal CN As Connection)
        On Error Resume Next
        CN.RollbackTrans()
        CN.Close()
    End Sub

#Region "J3 Fiscal year settings"
    ''' <summary>
    ''' LoadFYSettings runs only when ShowSection returns True.
    ''' </summary>
    Private Sub FYSettings_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FYSettings_Btm.Click
        If Not NeedDB() Then Exit Sub
        If ShowSection(Nothing, FYSettings_Pnl, Me.Text & " - Initial Setup - Fiscal Year Settings", FYSettings_Btm) Then LoadFYSettings()
    End Sub

    ''' <summary>
    ''' The settings can be changed only until they are saved (FYSet): GL rows keep the fiscal
    ''' month index, and no entry can be posted before.
    ''' </summary>
    Private Sub LoadFYSettings()
        ' Errors are skipped line by line, so a failing step leaves its control as it was and the
        ' remaining steps still run.
        On Error Resume Next
        InitialSettings.GetInitialSettings()
        ' FYSave_Btm is locked with the other controls, so saved settings can't be submitted again
        ' from this panel.
        For Each C As Control In New Control() {FirstMonth_Cbx, FYYear_Txt, OBMonth_Cbx, FYSave_Btm}
            C.Enabled = Not InitialSettings.FYSet
        Next
        If InitialSettings.FYSet Then
            FYInfo_Lbl.Text = "The fiscal year settings are complete. New fiscal years are opened in Tools - Fiscal Years."
            ' FYMthsNo(1) is read as the calendar month of fiscal month 1, since TimePeriod Index
            ' 1 is the first month. Minus one gives the combo index; FYSave_Btm_Click uses the
            ' reverse, SelectedIndex + 1.
            FirstMonth_Cbx.SelectedIndex = InitialSettings.FYMthsNo(1) - 1
            ' The month of OBFirstDay selects the combo item. For example, a first day in March
            ' gives index 2.
            OBMonth_Cbx.SelectedIndex = Month(InitialSettings.OBFirstDay) - 1
            FYYear_Txt.Text = InitialSettings.FYs(0)
        Else
            FYInfo_Lbl.Text = "Choose when your first fiscal year starts and the month your opening balances are for."
            FirstMonth_Cbx.SelectedIndex = 0
            OBMonth_Cbx.SelectedIndex = 0
            ' Unsaved settings start at January for both combos and the current calendar year.
            FYYear_Txt.Text = Today.Year
        End If
    End Sub

    ''' <summary>
    ''' Writes the 12 fiscal months (Index 1 = the first month), the first fiscal year and the
    ''' opening-balance month, in one transaction.
    ''' </summary>
    Private Sub FYSave_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FYSave_Btm.Click
        Dim CN As Connection = Nothing, RS As New Recordset, Y As Integer
        Try
            ' The upper bound leaves room for Y + 1, which is used for LastDayinFY and possibly
            ' for the opening-balance year. Year 9999 would push DateSerial past its range.
            If Not Integer.TryParse(FYYear_Txt.Text, Y) OrElse Y < 1900 OrElse Y > 9998 Then
                MsgBox("Please enter the year your first fiscal year starts in, e.g. " & Today.Year & "!", MsgBoxStyle.Exclamation, Me.Text)
                FYYear_Txt.Focus()
                Exit Sub
            End If
            InitialSettings.GetInitialSettings()
            ' FYSet is reread from the database, so saved settings are never overwritten, even if
            ' this form still shows them as editable.
            If InitialSettings.FYSet Then Exit Sub
            Dim M As Integer = FirstMonth_Cbx.SelectedIndex + 1, OBM As Integer = OBMonth_Cbx.SelectedIndex + 1
            ' The opening-balance month lies in the first fiscal year.
            Dim OBY As Integer = If(OBM >= M, Y, Y + 1)
            ' TimePeriod, FiscalYears and InitialSettings are written in one transaction. Any
            ' failure goes to Catch, which rolls all three back.
            CN = NewConnection()
            CN.BeginTrans()
            ' The table is emptied first so exactly 12 rows exist after the loop.
            CN.Execute("delete * from TimePeriod")
            RS.Open("select * from TimePeriod", CN, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            For i As Integer = 1 To 12
                ' Maps fiscal month i to a calendar month, wrapping past December. With M = 4: i =
                ' 1 gives (3 Mod 12) + 1 = 4, i = 9 gives 12, and i = 10 gives (12 Mod 12) + 1 =
                ' 1.
                Dim MthNo As Integer = (M + i - 2) Mod 12 + 1
                RS.AddNew()
                RS.Fields("Index").Value = i
                RS.Fields("MthNo").Value = MthNo
                RS.Fields("Mth").Value = Months(MthNo - 1)
                ' Integer division groups the fiscal months in threes: i = 1–3 gives Q1, 4–6 gives
                ' Q2, and 10–12 gives Q4. H1 covers i = 1–6.
                RS.Fields("Quarter").Value = "Q" & ((i - 1) \ 3 + 1)
                RS.Fields("H1_H2").Value = If(i <= 6, "H1", "H2")
                RS.Update()
            Next
            RS.Close()
            ' After this step the table holds a single year, the first one, with status Open.
            CN.Execute("delete * from FiscalYears")
            RS.Open("select * from FiscalYears", CN, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            RS.AddNew()
            RS.Fields("FY").Value = CStr(Y)
            RS.Fields("Status").Value = "Open"
            RS.Fields("FirstDayinFY").Value = DateSerial(Y, M, 1)
            ' Day 0 of a month is the last day of the month before. The year therefore ends the
            ' day before month M of Y + 1. With M = 1, it ends on 31 December of Y.
            RS.Fields("LastDayinFY").Value = DateSerial(Y + 1, M, 0)
            ' "N" on both flags means nothing has been carried forward into this year and nothing
            ' is marked stale.
            RS.Fields("OB_CF").Value = "N"
            RS.Fields("OB_Refresh").Value = "N"
            RS.Update()
            RS.Close()
            ' CN is passed so the settings row is written inside the same transaction as the two
            ' tables above.
            OpenInitialSettings(RS, CN)
            RS.Fields("FYSet").Value = True
            RS.Fields("OBMth").Value = Months(OBM - 1)
            RS.Fields("OBYear").Value = CStr(OBY)
            ' OBFirstDay is the first day of the opening-balance month in year OBY.
            RS.Fields("OBFirstDay").Value = DateSerial(OBY, OBM, 1)
            RS.Update()
            RS.Close()
            CN.CommitTrans()
            CN.Close()
            ' Reloading now finds FYSet set, so the controls are locked and the stored values are
            ' shown.
            LoadFYSettings()
            Main_Frm.Status_Lbl.Text = "Fiscal year settings saved."
        Catch ex As Exception
            Rollback(CN)
            MsgBox(ex.Message, , Me.Text)
        End Try
    End Sub
#End Region

#Region "J4 Fiscal years"
    Private Sub FiscalYear_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FiscalYear_Btm.Click
        If Not NeedDB() Then Exit Sub
        InitialSettings.GetInitialSettings()
        ' Years can only be listed or opened once a first year exists, which FYSave_Btm_Click
        ' creates.
        If Not InitialSettings.FYSet Then
            MsgBox("Fiscal Years settings need to be completed first (Initial Setup - Fiscal Year Settings)!", MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End If
        If ShowSection(Nothing, FiscalYear_Pnl, Me.Text & " - Tools - Fiscal Years", FiscalYear_Btm) Then LoadFY()
    End Sub

    ''' <summary>Lists the fiscal years; a year whose carried-forward balances are stale is marked.</summary>
    Private Sub LoadFY()
        Try
            Dim CN As Connection = NewConnection(), RS As New Recordset
            DG_FY.Rows.Clear()
            ' FY values are written as four-digit year strings, so ordering by them gives
            ' chronological order. The last record is therefore the latest year.
            RS.Open("select * from FiscalYears order by FiscalYears.FY", CN, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            ' The loop steps RecordCount times with MoveNext. This relies on the static cursor
            ' reporting an exact count.
            For i As Integer = 1 To RS.RecordCount
                ' Appending "" turns DBNull into an empty string. Format "d" shows the short date.
                Dim R As Integer = DG_FY.Rows.Add(RS.Fields("FY").Value, RS.Fields("Status").Value & "", Format(RS.Fields("FirstDayinFY").Value, "d"),
                                                  Format(RS.Fields("LastDayinFY").Value, "d"), RS.Fields("OB_CF").Value & "", RS.Fields("OB_Refresh").Value & "")
                ' Rows with OB_Refresh = "Y" are shaded. CarryForward_Btm_Click sets the flag back
                ' to "N" for the year it fills.
                If RS.Fields("OB_Refresh").Value & "" = "Y" Then DG_FY.Rows(R).DefaultCellStyle.BackColor = Color.Khaki
                RS.MoveNext()
            Next
            RS.Close()
            CN.Close()
            InitialSettings.GetInitialSettings()
        Catch ex As Exception
            MsgBox(ex.Message, , Me.Text)
        End Try
    End Sub

    Private Function SelectedFY() As String
        ' Callers treat "" as "no year chosen" and exit.
        If DG_FY.CurrentRow Is Nothing Then Return ""
        Return DG_FY.CurrentRow.Cells(0).Value & ""
    End Function

    ''' <summary>Opens the year after the last one: the 12 months after its last day.</summary>
    Private Sub NextFY_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles NextFY_Btm.Click
        Try
            Dim CN As Connection = NewConnection(), RS As New Recordset
            RS.Open("select * from FiscalYears order by FiscalYears.FY", CN, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            ' Because of the ordering, MoveLast lands on the latest year. An empty table makes
            ' this step fail, and the message in Catch is shown.
            RS.MoveLast()
            ' The new FY is the last one plus one; for example, "2024" becomes "2025". The new
            ' year starts the day after the last year's final day, so years follow each other
            ' without gaps.
            Dim FY As String = CStr(CDbl(RS.Fields("FY").Value) + 1), First As Date = CDate(RS.Fields("LastDayinFY").Value).AddDays(1)
            RS.AddNew()
            RS.Fields("FY").Value = FY
            RS.Fields("Status").Value = "Open"
            RS.Fields("FirstDayinFY").Value = First
            ' Twelve months on, less one day. A year starting on the 1st of month M ends on the
            ' last day of month M − 1 a year later.
            RS.Fields("LastDayinFY").Value = First.AddMonths(12).AddDays(-1)
            RS.Fields("OB_CF").Value = "N"
            RS.Fields("OB_Refresh").Value = "N"
            RS.Update()
            RS.Close()
            CN.Close()
            LoadFY()
            Main_Frm.Status_Lbl.Text = "Fiscal year " & FY & " is open."
        Catch ex As Exception
            MsgBox(ex.Message, , Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves both buttons. The sender chooses whether the selected year's Status
    ''' becomes "Locked" or "Open".
    ''' </summary>
    Private Sub Lock_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Lock_Btm.Click, Unlock_Btm.Click
        Try
            If SelectedFY() = "" Then Exit Sub
            Dim CN As Connection = NewConnection()
            ExecWithParams(CN, "update FiscalYears set Status = ? where FiscalYears.FY = ?", If(sender Is Lock_Btm, "Locked", "Open"), SelectedFY())
            CN.Close()
            LoadFY()
        Catch ex As Exception
            MsgBox(ex.Message, , Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' The opening balances of the next year are the balance-sheet balances at the end of the
    ''' chosen year (profit and loss is netted into ProfitAccID with each posting).
    ''' </summary>
    Private Sub CarryForward_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CarryForward_Btm.Click
        Try
            Dim FY As String = SelectedFY()
            If FY = "" Then Exit Sub
            ' NextFY is the chosen year plus one, in the same string form as the FY column.
            Dim NextFY As String = CStr(CDbl(FY) + 1), CN As Connection = NewConnection(), RS As New Recordset, B As New Recordset, IDs As New List(Of String)
            ' Carrying forward needs the next year's row to exist already. Otherwise the user is
            ' sent to open it first.
            OpenWithParams(RS, CN, "select * from FiscalYears where FiscalYears.FY = ?", NextFY)
            Dim Found As Boolean = RS.RecordCount > 0
            RS.Close()
            If Not Found Then
                CN.Close()
                MsgBox("Please activate fiscal year " & NextFY & " first!", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            ' Only rows of type Account get opening balances. Group rows are skipped.
            RS.Open("select * from COA where COA.Type = 'Account'", CN, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            For i As Integer = 1 To RS.RecordCount
                Dim ID As String = RS.Fields("Acc_ID").Value, OB As Decimal = 0
                ' Only balance-sheet accounts carry a balance. Every other account keeps OB = 0,
                ' which still overwrites an existing Movements row, so those accounts start the
                ' new year at zero.
                If RS.Fields("Stat_Type").Value & "" = "Balance Sheet" Then
                    OpenWithParams(B, CN, "select * from Balances where Balances.Acc_ID = ? and Balances.FiscalYear = ?", ID, FY)
                    ' Period12 of the chosen year is taken as the closing balance. A missing
                    ' Balances row or a DBNull value leaves OB at 0.
                    If B.RecordCount > 0 AndAlso Not IsDBNull(B.Fields("Period12").Value) Then OB = B.Fields("Period12").Value
                    B.Close()
                End If
                OpenWithParams(B, CN, "select * from Movements where Movements.Acc_ID = ? and Movements.FiscalYear = ?", ID, NextFY)
                ' A Movements row is written when the account already has one for NextFY or has a
                ' non-zero balance. No new rows are made for zero balances.
                If B.RecordCount > 0 Or OB <> 0 Then
                    If B.RecordCount = 0 Then
                        B.AddNew()
                        B.Fields("Acc_ID").Value = ID
                        B.Fields("FiscalYear").Value = NextFY
                    End If
                    B.Fields("OB").Value = OB
                    B.Update()
                    ' Each touched account is recorded so its balance can be recalculated after
                    ' this connection is closed.
                    IDs.Add(ID)
                End If
                B.Close()
                RS.MoveNext()
            Next
            RS.Close()
            CN.Close()
            For Each ID As String In IDs
                CalculateBalance(NextFY, ID)
            Next
            CN = NewConnection()
            ' The flags are set only after every account has been written and recalculated. The
            ' year then shows as carried forward and no longer shaded.
            ExecWithParams(CN, "update FiscalYears set OB_CF = 'Y', OB_Refresh = 'N' where FiscalYears.FY = ?", NextFY)
            CN.Close()
            LoadFY()
            Main_Frm.Status_Lbl.Text = "Balances carried forward to fiscal year " & NextFY & "."
        Catch ex As Exception
            MsgBox(ex.Message, , Me.Text)
        End Try
    End Sub
#End Region

#Region "J6 Chart of accounts"
    Private Sub COA_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles COA_Btm.Click
        If Not NeedDB() Then Exit Sub
        If ShowSection(Nothing, COA_Pnl, Me.Text & " - Tools - Accounts - Chart of Accounts", COA_Btm) Then LoadCOA()
    End Sub

    ''' <summary>Lists the chart in report order; groups that can take children go to Parent_Cbx.</summary>
    Private Sub LoadCOA()
        Try
            Dim CN As Connection = NewConnection(), RS As New Recordset
            DG_COA.Rows.Clear()
            Parent_Cbx.Items.Clear()
            ParentIDs.Clear()
            ' Level0–Level3 hold sibling numbers per depth, with 0 below a row's own level. A
            ' group therefore sorts just before its children. For example, a level-1 group with
            ' Level2 = 0 precedes its child with Level2 = 1.
            RS.Open("select * from COA order by COA.LevelA, COA.Level0, COA.Level1, COA.Level2, COA.Level3, COA.Level", CN, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            For i As Integer = 1 To RS.RecordCount
                ' Each level indents the name by four spaces. Edit_Btm_Click trims this indent off
                ' again.
                Dim Indent As String = Space(4 * RS.Fields("Level").Value)
                DG_COA.Rows.Add(RS.Fields("Acc_ID").Value, Indent & RS.Fields("Account").Value, RS.Fields("Type").Value & "", RS.Fields("Tag").Value & "", RS.Fields("Acc_Desc").Value & "")
                ' Only groups at levels 0–2 are offered as parents, because CreateAccount refuses
                ' any child deeper than level 3.
                If RS.Fields("Type").Value = "Group" And RS.Fields("Level").Value < 3 Then
                    Parent_Cbx.Items.Add(RS.Fields("Account").Value)
                    ParentIDs.Add(RS.Fields("Acc_ID").Value)
                End If
                RS.MoveNext()
            Next
            RS.Close()
            CN.Close()
        Catch ex As Exception
            MsgBox(ex.Message, , Me.Text)
        End Try
    End Sub

    ''' <summary>Unlocks the account fields for an entry, or locks them.</summary>
    Private Sub AccEntry(ByVal Entry As Boolean)
        For Each C As Control In New Control() {Parent_Cbx, Account_Txt, AccDesc_Txt, Type_Cbx, Tag_Cbx, Save_Btm, CancelAcc_Btm}
            C.Enabled = Entry
        Next
        For Each C As Control In New Control() {New_Btm, Edit_Btm, Delete_Btm}
            C.Enabled = Not Entry
        Next
    End Sub

    ''' <summary>Leaves the account entry in progress, if any.</summary>
    Public Sub Cancel()
        ' The customer section sets and clears the same CreateMode and EditMode flags.
        CreateMode = False
        EditMode = False
        EditAccID = ""
        AccEntry(False)
    End Sub

    Public Sub ClearAll()
        Parent_Cbx.SelectedIndex = -1
        Account_Txt.Text = ""
        AccDesc_Txt.Text = ""
        Type_Cbx.SelectedIndex = -1
        Tag_Cbx.Text = ""
    End Sub

    Private Sub CancelAcc_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CancelAcc_Btm.Click
        Cancel()
        ClearAll()
    End Sub

    Private Sub New_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles New_Btm.Click
        ClearAll()
        ' CreateMode makes Save_Btm_Click create a new account instead of updating EditAccID.
        CreateMode = True
        AccEntry(True)
        Type_Cbx.SelectedIndex = 0
        Parent_Cbx.Focus()
    End Sub

    ''' <summary>Name, description and tag can be changed; the ID, parent and type stay.</summary>
    Private Sub Edit_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Edit_Btm.Click
        If DG_COA.CurrentRow Is Nothing Then Exit Sub
        Dim R As DataGridViewRow = DG_COA.CurrentRow
        ' Cell 0 holds the Acc_ID. Cell 1 holds the indented name, which is trimmed before
        ' editing.
        EditAccID = R.Cells(0).Value
        Account_Txt.Text = Trim(R.Cells(1).Value)
        ' IndexOf returns -1 when the type text isn't in the list, which leaves the combo empty.
        Type_Cbx.SelectedIndex = Type_Cbx.Items.IndexOf(R.Cells(2).Value)
        Tag_Cbx.Text = R.Cells(3).Value
        AccDesc_Txt.Text = R.Cells(4).Value
        EditMode = True
        AccEntry(True)
        ' The ID is built from the parent, and the type decides where the account may sit. Both
        ' are locked after AccEntry has enabled them.
        Parent_Cbx.Enabled = False
        Type_Cbx.Enabled = False
        Account_Txt.Focus()
    End Sub

    Private Sub Save_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Save_Btm.Click
        Dim CN As Connection = Nothing
        Try
            Dim Name As String = Trim(Account_Txt.Text)
            ' A parent is required only when creating, because an edit keeps the existing parent.
            If Name = "" Or (CreateMode And Parent_Cbx.SelectedIndex < 0) Then
                MsgBox("Please choose the parent group and enter the name!", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            CN = NewConnection()
            ' Names are checked within the type shown in Type_Cbx. While editing, the account's
            ' own row is left out.
            If NameTaken(Name, Type_Cbx.Text, EditAccID, CN) Then
                CN.Close()
                MsgBox("An account named " & Name & " already exists! Account names must be unique.", MsgBoxStyle.Exclamation, Me.Text)
                Account_Txt.Focus()
                Exit Sub
            End If
            If CreateMode Then
                ' CreateAccount writes on this open connection. An empty result means it refused
                ' the account.
                If CreateAccount(Name, AccDesc_Txt.Text, ParentIDs(Parent_Cbx.SelectedIndex), Type_Cbx.Text, Tag_Cbx.Text, CN) = "" Then
                    CN.Close()
                    MsgBox("It cannot be added to this group! Accounts are kept at levels 2 and 3 of the chart, groups at levels 1 and 2.", MsgBoxStyle.Exclamation, Me.Text)
                    Exit Sub
                End If
            Else
                CN.BeginTrans()
                ' The new name is copied into ParentName of the children in the same transaction,
                ' so the children show their parent's current name.
                ExecWithParams(CN, "update COA set Account = ?, Acc_Desc = ?, Tag = ? where COA.Acc_ID = ?", Name, AccDesc_Txt.Text, Tag_Cbx.Text, EditAccID)
                ExecWithParams(CN, "update COA set ParentName = ? where COA.Parent = ?", Name, EditAccID)
                CN.CommitTrans()
            End If
            ' Any successful save marks the chart and the accounts as set up.
            CN.Execute("update InitialSettings set COASet = True, AccountsSet = True")
            CN.Close()
            Cancel()
            ClearAll()
            ' The reload refreshes both the grid and the parent list, so a new group can be chosen
            ' as a parent at once.
            LoadCOA()
        Catch ex As Exception
            Rollback(CN)
            MsgBox(ex.Message, , Me.Text)
        End Try
    End Sub

    ''' <summary>Deletes only what nothing uses: no postings, balances or sub-accounts.</summary>
    Private Sub Delete_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Delete_Btm.Click
        Dim CN As Connection = Nothing, RS As New Recordset
        Try
            If DG_COA.CurrentRow Is Nothing Then Exit Sub
            ' The profit and tax accounts always count as used.
            Dim ID As String = DG_COA.CurrentRow.Cells(0).Value, Used As Boolean = ID = ProfitAccID Or ID = TaxAccID
            CN = NewConnection()
            ' The GL test matches any Acc_ID that starts with this ID. Child IDs extend their
            ' parent's ID, so a group counts as used when any descendant has postings. For
            ' example, "1010" matches "10100001".
            For Each SQL As String In New String() {"select * from GL where instr(GL.Acc_ID, ?) = 1", "select * from COA where COA.Parent = ?", "select * from Movements where Movements.Acc_ID = ?"}
                OpenWithParams(RS, CN, SQL, ID)
                Used = Used Or RS.RecordCount > 0
                RS.Close()
            Next
            If Used Then
                MsgBox("This account cannot be deleted: it has postings, balances or sub-accounts, or the program posts to it!", MsgBoxStyle.Exclamation, Me.Text)
            ElseIf MsgBox("Are you sure you want to delete " & Trim(DG_COA.CurrentRow.Cells(1).Value) & "?", MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then
                CN.BeginTrans()
                ' The customer's details row and the account row are removed together or not at
                ' all.
                ExecWithParams(CN, "delete from Customers_Details where Customers_Details.Acc_ID = ?", ID)
                ExecWithParams(CN, "delete from COA where COA.Acc_ID = ?", ID)
                CN.CommitTrans()
            End If
            ' The connection is closed in both branches. When Used is true, no transaction was
            ' started.
            CN.Close()
            LoadCOA()
        Catch ex As Exception
            Rollback(CN)
            MsgBox(ex.Message, , Me.Text)
        End Try
    End Sub

    ''' <summary>Account names are unique within their type: the entry forms find accounts by name.</summary>
    Private Shared Function NameTaken(ByVal Account As String, ByVal AccType As String, ByVal ExceptID As String, ByVal CN As Connection) As Boolean
        Dim RS As New Recordset
        ' ExceptID keeps the record being edited from matching itself.
        OpenWithParams(RS, CN, "select * from COA where COA.Account = ? and COA.Type = ? and COA.Acc_ID <> ?", Account, AccType, ExceptID)
        NameTaken = RS.RecordCount > 0
        RS.Close()
    End Function

    ''' <summary>
    ''' The one routine that makes a COA row (chart of accounts, customers, imports,
    ''' NewAccount_Frm): adds Account of type AccType ("Group", else "Account") under the group
    ''' Parent_ID and returns its Acc_ID, or "" when refused (empty or taken name, unknown parent,
    ''' an account above level 2 or a group below level 2). The Acc_ID is the parent's followed by
    ''' the next sibling number, so group totals by prefix include it. LevelA, Level0.., Stat_Type,
    ''' Cat and, when Tag is empty, the tag come from the parent. With CN the row is written on
    ''' that open connection (inside its transaction, if any).
    ''' </summary>
    Public Shared Function CreateAccount(ByVal Account As String, ByVal Acc_Desc As String, ByVal Parent_ID As String, ByVal AccType As String, ByVal Tag As String, Optional ByVal CN As ADODB.Connection = Nothing) As String
        ' Own is true when no connection was passed. Only then does Finally close CN; a caller's
        ' connection is left open.
        Dim Own As Boolean = CN Is Nothing, P As New Recordset, RS As New Recordset
        Try
            If Own Then CN = NewConnection()
            Account = Trim(Account & "")
            ' Any type other than "Group" is stored as "Account".
            If AccType <> "Group" Then AccType = "Account"
            OpenWithParams(P, CN, "select * from COA where COA.Acc_ID = ? and COA.Type = 'Group'", Parent_ID)
            ' These Return statements run inside Try, so Finally still closes an owned connection.
            If Account = "" OrElse P.RecordCount = 0 OrElse NameTaken(Account, AccType, "", CN) Then Return ""
            P.MoveFirst()
            Dim L As Integer = P.Fields("Level").Value + 1
            ' L is the parent's level plus one. A level-0 parent accepts only groups. A level-1
            ' parent accepts groups or accounts. A level-2 parent accepts only accounts.
            If L > 3 OrElse (AccType = "Account" And L < 2) OrElse (AccType = "Group" And L > 2) Then Return ""
            ' The next sibling number, at the siblings' width (2 digits under a section, else 4).
            Dim N As Integer = 0, W As Integer = If(L = 1, 2, 4)
            OpenWithParams(RS, CN, "select * from COA where COA.Parent = ?", Parent_ID)
            For i As Integer = 1 To RS.RecordCount
                ' The suffix is the part of a child's ID after the parent's ID. Its numeric value
                ' is compared to find the highest sibling number.
                Dim S As String = Mid(RS.Fields("Acc_ID").Value, Len(Parent_ID) + 1)
                W = Len(S)
                N = Math.Max(N, CInt(Val(S)))
                RS.MoveNext()
            Next
            RS.Close()
            N += 1
            ' The new number is padded with zeros to W digits. For example, parent "1010" with
            ' children "10100001" and "10100003" gives N = 4 and the ID "10100004".
            Dim Acc_ID As String = Parent_ID & Format(N, New String("0"c, W))
            OpenWithParams(RS, CN, "select * from COA where COA.Acc_ID = ?", Acc_ID)
            ' Refused when N needs more digits than W allows, such as N = 100 with W = 2, or when
            ' the ID already exists.
            If Len(CStr(N)) > W Or RS.RecordCount > 0 Then Return ""
            RS.AddNew()
            RS.Fields("Acc_ID").Value = Acc_ID
            RS.Fields("Account").Value = Account
            RS.Fields("Acc_Desc").Value = Acc_Desc & ""
            RS.Fields("Level").Value = L
            RS.Fields("LevelA").Value = P.Fields("LevelA").Value
            For i As Integer = 0 To 3
                ' Levels above L are copied from the parent, level L gets N, and deeper levels get
                ' 0. With L = 2, Level0 and Level1 come from the parent, Level2 = N and Level3 =
                ' 0.
                RS.Fields("Level" & i).Value = If(i < L, P.Fields("Level" & i).Value, If(i = L, N, 0))
            Next
            RS.Fields("Index").Value = N
            RS.Fields("Parent").Value = Parent_ID
            RS.Fields("ParentName").Value = P.Fields("Account").Value & ""
            RS.Fields("Type").Value = AccType
            RS.Fields("Profile").Value = ""
            RS.Fields("Stat_Type").Value = P.Fields("Stat_Type").Value & ""
            RS.Fields("Cat").Value = P.Fields("Cat").Value & ""
            RS.Fields("Status").Value = "Active"
            RS.Fields("Date_Opened").Value = Today
            RS.Fields("OB").Value = 0
            ' An empty Tag inherits the parent's tag. This is how accounts under a customer group
            ' get tagged "Customer".
            RS.Fields("Tag").Value = If(Tag & "" = "", P.Fields("Tag").Value & "", Tag)
            RS.Fields("Field1").Value = ""
            RS.Update()
            RS.Close()
            Return Acc_ID
        Catch ex As Exception
            ' Any exception ends in the same "" as a refusal, so callers see only failure.
            Return ""
        Finally
            ' State 1 is ADO's adStateOpen.
            If Own AndAlso CN IsNot Nothing AndAlso CN.State = 1 Then CN.Close()
        End Try
    End Function
#End Region

#Region "J7 Customers"
    Private Sub Customer_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Customer_Btm.Click
        If Not NeedDB() Then Exit Sub
        If ShowSection(Nothing, Customer_Pnl, Me.Text & " - Tools - Accounts - Customers", Customer_Btm) Then LoadCustomers()
    End Sub

    ''' <summary>Lists the customers with their details; the customer groups go to CustGroup_Cbx.</summary>
    Private Sub LoadCustomers()
        Try
            Dim CN As Connection = NewConnection(), RS As New Recordset
            DG_Cust.Rows.Clear()
            CustGroup_Cbx.Items.Clear()
            CustGroupIDs.Clear()
            ' Customer groups are the groups tagged Customer directly under the account with ID
            ' 101.
            RS.Open("select * from COA where COA.Type = 'Group' and COA.Tag = 'Customer' and COA.Parent = '101' order by COA.Acc_ID", CN, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            For i As Integer = 1 To RS.RecordCount
                CustGroup_Cbx.Items.Add(RS.Fields("Account").Value)
                CustGroupIDs.Add(RS.Fields("Acc_ID").Value)
                RS.MoveNext()
            Next
            RS.Close()
            ' With no such groups, account 101 itself is offered so new customers still have a
            ' parent.
            If CustGroupIDs.Count = 0 Then
                CustGroup_Cbx.Items.Add(GetAccount("101") & "")
                CustGroupIDs.Add("101")
            End If
            ' The left join lists customers that have no Customers_Details row, with blank
            ' details. The ten columns are in grid order: ID, name, group name, then the seven
            ' details.
            RS.Open("select COA.Acc_ID, COA.Account, COA.ParentName, Customers_Details.CustCompanyName, Customers_Details.CustStreet, Customers_Details.CustCity, Customers_Details.CustZipCode, " &
                    "Customers_Details.CustCountry, Customers_Details.CustPhoneNo, Customers_Details.CustFaxNo from COA left join Customers_Details on COA.Acc_ID = Customers_Details.Acc_ID " &
                    "where COA.Type = 'Account' and COA.Tag = 'Customer' order by COA.Acc_ID", CN, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            For i As Integer = 1 To RS.RecordCount
                Dim Row(9) As Object
                For c As Integer = 0 To 9
                    ' Appending "" turns the nulls from unmatched join rows into empty strings.
                    Row(c) = RS.Fields(c).Value & ""
                Next
                DG_Cust.Rows.Add(Row)
                RS.MoveNext()
            Next
            RS.Close()
            CN.Close()
        Catch ex As Exception
            MsgBox(ex.Message, , Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. Index 0 is the name, 1 the group, and 2–8 the details in the order of
    ''' grid columns 3–9 and of WriteCustomer's Details.
    ''' </summary>
    Private Function CustFields() As Control()
        Return New Control() {CustName_Txt, CustGroup_Cbx, CustCompany_Txt, CustStreet_Txt, CustCity_Txt, CustZip_Txt, CustCountry_Txt, CustPhone_Txt, CustFax_Txt}
    End Function

    Private Sub CustEntry(ByVal Entry As Boolean)
        For Each C As Control In CustFields()
            C.Enabled = Entry
        Next
        CustSave_Btm.Enabled = Entry
        CustCancel_Btm.Enabled = Entry
        CustNew_Btm.Enabled = Not Entry
        CustEdit_Btm.Enabled = Not Entry
    End Sub

    ''' <summary>Leaves the customer entry in progress, if any.</summary>
    Public Sub CancelCust()
        CreateMode = False
        EditMode = False
        CustEditID = ""
        CustEntry(False)
    End Sub

    Public Sub CustClearAll()
        For Each C As Control In CustFields()
            ' Only text boxes are cleared here; the group combo is reset on the next line.
            If TypeOf C Is TextBox Then C.Text = ""
        Next
        CustGroup_Cbx.SelectedIndex = -1
    End Sub

    Private Sub CustCancel_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CustCancel_Btm.Click
        CancelCust()
        CustClearAll()
    End Sub

    Private Sub CustNew_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CustNew_Btm.Click
        CustClearAll()
        CreateMode = True
        CustEntry(True)
        ' The first group is preselected so a new customer always has a parent.
        If CustGroup_Cbx.Items.Count > 0 Then CustGroup_Cbx.SelectedIndex = 0
        CustName_Txt.Focus()
    End Sub

    Private Sub CustEdit_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CustEdit_Btm.Click
        If DG_Cust.CurrentRow Is Nothing Then Exit Sub
        Dim R As DataGridViewRow = DG_Cust.CurrentRow, Fields() As Control = CustFields()
        CustEditID = R.Cells(0).Value
        CustName_Txt.Text = R.Cells(1).Value
        ' The group is found by its name text. A name not in the list gives -1.
        CustGroup_Cbx.SelectedIndex = CustGroup_Cbx.Items.IndexOf(R.Cells(2).Value)
        For c As Integer = 2 To 8
            ' Detail fields 2–8 take grid cells 3–9, one column further along.
            Fields(c).Text = R.Cells(c + 1).Value
        Next
        EditMode = True
        CustEntry(True)
        ' The account ID is built from its group, so the group is fixed while editing.
        CustGroup_Cbx.Enabled = False
        CustName_Txt.Focus()
    End Sub

    ''' <summary>The customer's account and its details are written in one transaction.</summary>
    Private Sub CustSave_Btm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CustSave_Btm.Click
        Dim CN As Connection = Nothing
        Try
            Dim Name As String = Trim(CustName_Txt.Text), ID As String = CustEditID
            If Name = "" Then
                MsgBox("Please enter the customer name!", MsgBoxStyle.Exclamation, Me.Text)
                CustName_Txt.Focus()
                Exit Sub
            End If
            CN = NewConnection()
            ' Customer names are checked against all accounts, not just customers.
            If NameTaken(Name, "Account", ID, CN) Then
                CN.Close()
                MsgBox("An account named " & Name & " already exists! Account names must be unique.", MsgBoxStyle.Exclamation, Me.Text)
                CustName_Txt.Focus()
                Exit Sub
            End If
            ' CreateAccount gets this connection, so the new account and its details commit or
            ' roll back together.
            CN.BeginTrans()
            If CreateMode Then
                ' With no group selected, Math.Max falls back to the first group.
                ID = CreateAccount(Name, "", CustGroupIDs(Math.Max(0, CustGroup_Cbx.SelectedIndex)), "Account", "Customer", CN)
                ' Throwing sends control to Catch, which rolls back the transaction.
                If ID = "" Then Throw New Exception("The customer cannot be added to this group!")
            Else
                ' Only the name changes. Customer rows are accounts, which CreateAccount never
                ' makes parents, so no child ParentName needs updating.
                ExecWithParams(CN, "update COA set Account = ? where COA.Acc_ID = ?", Name, ID)
            End If
            WriteCustomer(CN, ID, CustCompany_Txt.Text, CustStreet_Txt.Text, CustCity_Txt.Text, CustZip_Txt.Text, CustCountry_Txt.Text, CustPhone_Txt.Text, CustFax_Txt.Text)
            CN.CommitTrans()
            CN.Close()
            CancelCust()
            CustClearAll()
            LoadCustomers()
        Catch ex As Exception
            Rollback(CN)
            MsgBox(ex.Message, , Me.Text)
        End Try
    End Sub

    ''' <summary>Writes the customer's Customers_Details row (company, street, city, zip, country, phone, fax).</summary>
    Private Shared Sub WriteCustomer(ByVal CN As Connection, ByVal ID As String, ByVal ParamArray Details() As String)
        ' Cols follows the order of Details, so the caller must pass the seven values in that
        ' order.
        Dim RS As New Recordset, Cols() As String = {"CustCompanyName", "CustStreet", "CustCity", "CustZipCode", "CustCountry", "CustPhoneNo", "CustFaxNo"}
        OpenWithParams(RS, CN, "select * from Customers_Details where Customers_Details.Acc_ID = ?", ID)
        If RS.RecordCount = 0 Then
            RS.AddNew()
            RS.Fields("Acc_ID").Value = ID
            ' A new row uses the account ID both as its key and as Customer_ID.
            RS.Fields("Customer_ID").Value = ID
        Else
            ' An existing row is updated in place at the first match.
            RS.MoveFirst()
        End If
        For i As Integer = 0 To 6
            RS.Fields(Cols(i)).Value = Details(i) & ""
        Next
        RS.Update()
        RS.Close()
    End Sub
#End Region

End Class
