Imports ADODB

''' <summary>
''' Modal pick list of the chart of accounts, filtered by the typed text and the tag (group) filter.
''' The chosen account goes back into the form named by FromForm; with no FromForm (main window,
''' home screen) the account statement opens for it.
''' </summary>
Public Class AccountList_Frm

    Public FromForm, AccTag As String

    Private Sub AccountList_Frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Dim CN As New Connection, RS As New Recordset

        ' GE_Frm sets AccTag and may lock GroupFilter_Cbx, and JE_Frm/GE_Frm clear ShowAccID, before
        ' ShowDialog; their grid clicks set them without opening the list, so any other caller starts
        ' without them. Callers with no FromForm set it to "" (a grid click sets it too).
        If FromForm <> "GE_Frm" Then AccTag = "" : GroupFilter_Cbx.Enabled = True
        If FromForm <> "GE_Frm" And FromForm <> "JE_Frm" Then ShowAccID = True
        GroupFilter_Cbx.Items.Clear()
        GroupFilter_Cbx.Items.Add("")
        CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=" & DBPass
        CN.Open()
        RS.Open("select distinct COA.Tag from COA where COA.Tag <> '' order by COA.Tag", CN, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        Do While RS.RecordCount > 0 And RS.EOF = False
            GroupFilter_Cbx.Items.Add(RS.Fields("Tag").Value)
            RS.MoveNext()
        Loop
        RS.Close()
        CN.Close()
        GroupFilter_Cbx.Text = AccTag & ""

        Search_Txt.Text = SearchTxt & ""
        SearchTxt = ""
        PopulateAccounts()
        Me.ActiveControl = Search_Txt
    End Sub

    Private Sub PopulateAccounts()
        On Error Resume Next
        Dim CN As New Connection, RS As New Recordset
        Dim SQL As String, i As Integer
        Dim Values As New List(Of String) From {"%" & Search_Txt.Text & "%", "%" & Search_Txt.Text & "%"}

        SQL = "select * from COA where (COA.Account like ? or COA.Acc_ID like ?)"
        ' Only the accounts the caller's own drop-down holds are offered.
        Select Case FromForm
            Case "JE_Frm", "GE_Frm"
                SQL = SQL & " and COA.Type='Account' and COA.Acc_ID <> ?"
                Values.Add(ProfitAccID)
            Case "SO_Frm", "SI_Frm", "CM_Frm"
                SQL = SQL & " and COA.Type='Account' and COA.Cat='Revenue'"
            Case "SalesAnalysis_Frm"
                SQL = SQL & " and COA.Cat='Revenue'"
            Case "RC_Frm"
                SQL = SQL & " and COA.Type='Account' and COA.Tag='Cash'"
        End Select
        If GroupFilter_Cbx.Text <> "" Then
            SQL = SQL & " and COA.Tag = ?"
            Values.Add(GroupFilter_Cbx.Text)
        End If
        ' ShowAccID False (picking from a name column) sorts by name.
        If ShowAccID Then
            SQL = SQL & " Order by COA.Level0, COA.Level1, COA.Level2, COA.Level3, COA.Level"
        Else
            SQL = SQL & " Order by COA.Account"
        End If

        DG_Accounts.Rows.Clear()
        CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=" & DBPass
        CN.Open()
        Control_Frm.OpenWithParams(RS, CN, SQL, Values.ToArray())
        For i = 0 To RS.RecordCount - 1
            DG_Accounts.Rows.Add(RS.Fields("Acc_ID").Value, RS.Fields("Account").Value, RS.Fields("ParentName").Value, RS.Fields("Type").Value, RS.Fields("Cat").Value, RS.Fields("Tag").Value)
            RS.MoveNext()
        Next
        RS.Close()
        CN.Close()
    End Sub

    ''' <summary>
    ''' Writes the current row into the calling form, or opens its statement when there is none.
    ''' </summary>
    Private Sub ChooseAccount()
        On Error Resume Next
        If DG_Accounts.CurrentRow Is Nothing Then Exit Sub
        Dim AccID As String = DG_Accounts.CurrentRow.Cells(0).Value & ""
        Dim AccName As String = DG_Accounts.CurrentRow.Cells(1).Value & ""
        Dim Grid As DataGridView = Nothing, DrCr As String = ""
        Dim R As Integer

        Select Case FromForm
            Case ""
                Me.Close()
                AccStatement_Frm.MdiParent = Main_Frm
                AccStatement_Frm.Show()
                AccStatement_Frm.AccID_Txt.Text = AccID
                AccStatement_Frm.AccCheckType = "ID"
                AccStatement_Frm.CheckAccount()
                Exit Sub
            Case "JE_Frm"
                Grid = JE_Frm.DG_Entry
            Case "GE_Frm"
                If GE_Frm.GridType = "CrGrid" Then
                    Grid = GE_Frm.Cr_Entry : DrCr = "Cr"
                Else
                    Grid = GE_Frm.Dr_Entry : DrCr = "Dr"
                End If
            Case "SO_Frm" : SO_Frm.SalesAcc_Cbx.Text = AccName
            Case "SI_Frm" : SI_Frm.SalesAcc_Cbx.Text = AccName
            Case "CM_Frm" : CM_Frm.SalesAcc_Cbx.Text = AccName
            Case "RC_Frm" : RC_Frm.CashAcc_Cbx.Text = AccName
            Case "SalesAnalysis_Frm" : SalesAnalysis_Frm.SalesAcc_Cbx.Text = AccName
        End Select

        If Grid IsNot Nothing Then
            R = Grid.CurrentCell.RowIndex
            ' The grid's new-row placeholder takes no values: a row is added for them.
            If Grid.Rows(R).IsNewRow Then R = Grid.Rows.Add()
            Grid.Item(0, R).Value = AccName
            Grid.Item(1, R).Value = AccID
            If DrCr <> "" Then Grid.Item(2, R).Value = DrCr
        End If
        ' The entry forms send the focus back to their grid.
        If FromForm <> "SalesAnalysis_Frm" Then FromAccSelection = True
        Me.Close()
    End Sub

    Private Sub AccountList_Frm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        ' The closed list is reused by the next caller, which may set nothing.
        FromForm = ""
        AccTag = ""
        ShowAccID = True
        GroupFilter_Cbx.Enabled = True
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Enter Then
            ChooseAccount()
            Return True
        ElseIf keyData = Keys.Escape Then
            Me.Close()
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub Search_Txt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Search_Txt.TextChanged
        PopulateAccounts()
    End Sub

    Private Sub GroupFilter_Cbx_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupFilter_Cbx.SelectedIndexChanged
        PopulateAccounts()
    End Sub

    Private Sub DG_Accounts_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Accounts.CellDoubleClick
        If e.RowIndex >= 0 Then ChooseAccount()
    End Sub

    Private Sub OK_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Btm.Click
        ChooseAccount()
    End Sub

    Private Sub Cancel_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Btm.Click
        Me.Close()
    End Sub

End Class
