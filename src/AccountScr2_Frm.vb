Imports ADODB

''' <summary>
''' Advance filter (Ctrl+A) of the statement forms: the accounts and groups of the caller's
''' statement type are ticked here, and on OK only those go into the caller's DG_Details, as its
''' "keep only selected" does.
''' </summary>
Public Class AccountScr2_Frm

    Public CallingForm As String

    Private Sub AccountScr2_Frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Dim CN As New Connection, RS As New Recordset, Cmd As New Command
        Dim StatType As String = "", i As Integer

        Select Case CallingForm
            Case "FinancialStatements_Frm" : StatType = FinancialStatements_Frm.FilterStatType & ""
            Case "ComparativeAnalysis_Frm" : StatType = ComparativeAnalysis_Frm.FilterStatType & ""
        End Select
        Search_Txt.Text = ""
        DG_Accounts.Rows.Clear()
        CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=" & DBPass
        CN.Open()
        Cmd.ActiveConnection = CN
        ' The statement types filter on Stat_Type, the comparative analysis' categories on Cat.
        Cmd.CommandText = "select * from COA where (COA.Stat_Type = ? or COA.Cat = ? or ? = '') Order by COA.Level0, COA.Level1, COA.Level2, COA.Level3, COA.Level"
        For i = 1 To 3
            Cmd.Parameters.Append(Cmd.CreateParameter("", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, StatType))
        Next
        RS.Open(Cmd, , CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        For i = 0 To RS.RecordCount - 1
            DG_Accounts.Rows.Add(False, RS.Fields("Acc_ID").Value, RS.Fields("Account").Value, RS.Fields("Acc_Desc").Value, RS.Fields("LevelA").Value, RS.Fields("Level").Value, RS.Fields("Type").Value, RS.Fields("Parent").Value, RS.Fields("Cat").Value)
            RS.MoveNext()
        Next
        RS.Close()
        CN.Close()
        Me.ActiveControl = Search_Txt
    End Sub

    Private Sub Search_Txt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Search_Txt.TextChanged
        On Error Resume Next
        ' Rows are hidden rather than reloaded, so the ticks survive a change of the filter text.
        DG_Accounts.CurrentCell = Nothing
        For Each Row As DataGridViewRow In DG_Accounts.Rows
            Row.Visible = InStr(1, Row.Cells(1).Value & "", Search_Txt.Text, CompareMethod.Text) > 0 Or InStr(1, Row.Cells(2).Value & "", Search_Txt.Text, CompareMethod.Text) > 0
        Next
    End Sub

    Private Sub OK_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Btm.Click
        On Error Resume Next
        DG_Accounts.EndEdit()
        If Not DG_Accounts.Rows.Cast(Of DataGridViewRow).Any(Function(R) R.Cells(0).Value = True) Then
            Me.Close()
            Exit Sub
        End If
        Select Case CallingForm
            Case "FinancialStatements_Frm"
                With FinancialStatements_Frm
                    FillDetails(.DG_Details)
                    .FilterAccounts_Btm.Image = .ImageList1.Images(1)
                    .AccFiltered = True
                    .AccountsOnly_Mitem.Enabled = False
                    .AccountsOnly_CMItem.Enabled = False
                    .ExpandLevel_Btm.Enabled = False
                    .ClearFilterToolStripMenuItem.Enabled = True
                    .Stat_Type_Lst.SelectedItem = Nothing
                    .Populate_Filtered_TV()
                    If .AutoRefresh Then .Run()
                End With
            Case "ComparativeAnalysis_Frm"
                With ComparativeAnalysis_Frm
                    FillDetails(.DG_Details)
                    .FilterAccounts_Btm.Image = .ImageList1.Images(1)
                    .AccFiltered = True
                    .AccountsOnly_Mitem.Enabled = False
                    .AccountsOnly_CMItem.Enabled = False
                    .ExpandLevel_Btm.Enabled = False
                    .ClearFilterToolStripMenuItem.Enabled = True
                    .Financials_Lst.SelectedItem = Nothing
                    .Populate_Filtered_TV()
                    If .AutoRefresh Then .Run()
                End With
        End Select
        Me.Close()
    End Sub

    ''' <summary>
    ''' The ticked rows, in COA order, in the callers' layout: 0 Acc_ID, 1 Account, 2 Acc_Desc,
    ''' 3 LevelA, 4 Level, 5 Type, 6 Parent, 7 expanded flag (and 8 CAT in the comparative analysis).
    ''' </summary>
    Private Sub FillDetails(ByVal Details As DataGridView)
        Dim j, k As Integer
        Details.Rows.Clear()
        For Each Row As DataGridViewRow In DG_Accounts.Rows
            If Row.Cells(0).Value = True Then
                k = Details.Rows.Add()
                For j = 0 To 6
                    Details.Item(j, k).Value = Row.Cells(j + 1).Value
                Next
                Details.Item(7, k).Value = ""
                If Details.Columns.Count > 8 Then Details.Item(8, k).Value = Row.Cells(8).Value
            End If
        Next
    End Sub

    Private Sub AccountScr2_Frm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        CallingForm = ""
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Enter Then
            OK_Btm.PerformClick()
            Return True
        ElseIf keyData = Keys.Escape Then
            Me.Close()
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub Cancel_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Btm.Click
        Me.Close()
    End Sub
End Class
