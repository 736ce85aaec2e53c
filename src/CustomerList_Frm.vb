Imports ADODB

''' <summary>
''' Modal pick list of the customers (COA accounts tagged 'Customer' with their Customers_Details),
''' filtered by Search_Txt. The choice goes into the calling document's Customer_Cbx; with no
''' caller (main window, home screen) the customer statement opens for it.
''' </summary>
Public Class CustomerList_Frm

    Public FromForm As String

    Private Sub CustomerList_Frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' A caller may fill Search_Txt before ShowDialog; otherwise the main window's SearchTxt.
        If Search_Txt.Text = "" Then Search_Txt.Text = SearchTxt & ""
        SearchTxt = ""
        PopulateCustomers()
        Me.ActiveControl = Search_Txt
    End Sub

    Private Sub PopulateCustomers()
        On Error Resume Next
        Dim CN As New Connection, RS As New Recordset, Cmd As New Command
        Dim i As Integer

        DG_Customers.Rows.Clear()
        CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=" & DBPass
        CN.Open()
        Cmd.ActiveConnection = CN
        Cmd.CommandText = "select COA.Acc_ID, COA.Account, Customers_Details.Customer_ID, Customers_Details.CustCompanyName, Customers_Details.CustCity, Customers_Details.CustCountry, Customers_Details.CustPhoneNo " &
            "from COA left join Customers_Details on COA.Acc_ID = Customers_Details.Acc_ID where COA.Tag='Customer' and COA.Type='Account' " &
            "and (COA.Account like ? or COA.Acc_ID like ? or Customers_Details.Customer_ID like ? or Customers_Details.CustCompanyName like ?) Order by COA.Account"
        For i = 1 To 4
            Cmd.Parameters.Append(Cmd.CreateParameter("", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, "%" & Search_Txt.Text & "%"))
        Next
        RS.Open(Cmd, , CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        For i = 0 To RS.RecordCount - 1
            DG_Customers.Rows.Add(RS.Fields("Acc_ID").Value, RS.Fields("Account").Value, RS.Fields("Customer_ID").Value, RS.Fields("CustCompanyName").Value, RS.Fields("CustCity").Value, RS.Fields("CustCountry").Value, RS.Fields("CustPhoneNo").Value)
            RS.MoveNext()
        Next
        RS.Close()
        CN.Close()
    End Sub

    ''' <summary>
    ''' Puts the current row's customer into the calling form, or opens its statement when there is
    ''' none.
    ''' </summary>
    Private Sub ChooseCustomer()
        On Error Resume Next
        If DG_Customers.CurrentRow Is Nothing Then Exit Sub
        Dim AccID As String = DG_Customers.CurrentRow.Cells(0).Value & ""
        Dim AccName As String = DG_Customers.CurrentRow.Cells(1).Value & ""

        Select Case FromForm
            Case ""
                Me.Close()
                CustStatement_Frm.MdiParent = Main_Frm
                CustStatement_Frm.Show()
                CustStatement_Frm.Activate()
                CustStatement_Frm.AccID_Txt.Text = AccID
                CustStatement_Frm.AccCheckType = "ID"
                CustStatement_Frm.CheckAccount()
                Exit Sub
            Case "SO_Frm"
                SO_Frm.Customer_Cbx.Text = AccName
                SO_Frm.GetCustomersInfo()
            Case "SI_Frm"
                SI_Frm.Customer_Cbx.Text = AccName
                SI_Frm.GetCustomersInfo()
            Case "CM_Frm"
                CM_Frm.Customer_Cbx.Text = AccName
                CM_Frm.GetCustomersInfo()
            Case "RC_Frm"
                ' The receipt loads the customer's unpaid invoices itself.
                RC_Frm.Customer_Cbx.Text = AccName
        End Select
        Me.Close()
    End Sub

    Private Sub CustomerList_Frm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        ' The closed list is reused by the next caller, which may set nothing.
        FromForm = ""
        Search_Txt.Text = ""
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Enter Then
            ChooseCustomer()
            Return True
        ElseIf keyData = Keys.Escape Then
            Me.Close()
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub Search_Txt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Search_Txt.TextChanged
        ' Before Load (a caller filling the box) there is nothing to refresh.
        If Me.Visible Then PopulateCustomers()
    End Sub

    Private Sub DG_Customers_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Customers.CellDoubleClick
        If e.RowIndex >= 0 Then ChooseCustomer()
    End Sub

    Private Sub OK_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Btm.Click
        ChooseCustomer()
    End Sub

    Private Sub Cancel_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Btm.Click
        Me.Close()
    End Sub
End Class
