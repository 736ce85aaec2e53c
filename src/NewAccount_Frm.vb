Imports ADODB

''' <summary>
''' Quick creation of an expense account (credit-card upload, "New Expense Account"): name,
''' description and the expense group it goes under. The row is made by Control_Frm's COA routine.
''' </summary>
Public Class NewAccount_Frm

    ' Acc_ID of each group in Parent_Cbx, by the same index.
    Private ParentIDs As New List(Of String)

    Private Sub NewAccount_Frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Dim CN As New Connection, RS As New Recordset

        Account_Txt.Text = ""
        AccDesc_Txt.Text = ""
        Parent_Cbx.Items.Clear()
        ParentIDs.Clear()
        ' Accounts sit at level 2 or 3, so their group is at level 1 or 2.
        CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=" & DBPass
        CN.Open()
        RS.Open("select * from COA where COA.Type='Group' and COA.Cat='Expense' and COA.Level between 1 and 2 Order by COA.Level0, COA.Level1, COA.Level2, COA.Level3, COA.Level", CN, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        Do While RS.RecordCount > 0 And RS.EOF = False
            Parent_Cbx.Items.Add(RS.Fields("Account").Value)
            ParentIDs.Add(RS.Fields("Acc_ID").Value)
            RS.MoveNext()
        Loop
        RS.Close()
        CN.Close()
        If Parent_Cbx.Items.Count > 0 Then Parent_Cbx.SelectedIndex = 0
        Me.ActiveControl = Account_Txt
    End Sub

    Private Sub Save_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Save_Btm.Click
        On Error Resume Next
        Dim AccID As String

        If Trim(Account_Txt.Text) = "" Or Parent_Cbx.SelectedIndex < 0 Then
            MsgBox("Please enter the account name and choose its group!", MsgBoxStyle.OkOnly, Me.Text)
            Exit Sub
        End If
        ' Accounts are looked up by name, so a name may be used once only.
        If GetAcc_ID(Trim(Account_Txt.Text)) <> "" Then
            MsgBox("An account with this name already exists!", MsgBoxStyle.OkOnly, Me.Text)
            Exit Sub
        End If
        AccID = Control_Frm.CreateAccount(Trim(Account_Txt.Text), AccDesc_Txt.Text, ParentIDs(Parent_Cbx.SelectedIndex), "Account", "Expense")
        If AccID = "" Then
            MsgBox("The account could not be created!", MsgBoxStyle.OkOnly, Me.Text)
            Exit Sub
        End If
        ' The expense lists of the credit-card upload and the guided entry show the new account.
        If My.Forms.m_CreditCard_Frm IsNot Nothing Then CreditCard_Frm.PopulateAccounts()
        If My.Forms.m_GE_Frm IsNot Nothing Then GE_Frm.PopulateAccounts()
        Me.Close()
    End Sub

    Private Sub NewAccount_Frm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        FromForm = Nothing
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Enter Then
            Save_Btm.PerformClick()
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
