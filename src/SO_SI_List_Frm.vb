Imports ADODB

''' <summary>
''' Modal list of the sales orders, sales invoices, receipts or credit memos (TransType "SO", "SI",
''' "RC", "CM"), filtered by customer, status and the typed text. The chosen document opens in its
''' entry form; "SI_SO" instead hands the chosen order to the new invoice in SI_Frm.
''' </summary>
Public Class SO_SI_List_Frm

    Public FromForm, TransType, FiscalYear As String
    Private FormLoaded As Boolean

    Private Sub SO_SI_List_Frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Dim CN As New Connection, RS As New Recordset
        ' The callers may set (and lock) the customer and status before ShowDialog: both are kept.
        Dim Customer As String = Customer_Cbx.Text, Status As String = Status_Cbx.Text

        Select Case TransType
            Case "SO" : Me.Text = "Sales Orders"
            Case "SI_SO" : Me.Text = "Select a Sales Order"
            Case "SI" : Me.Text = "Sales Invoices"
            Case "RC" : Me.Text = "Receipts"
            Case "CM" : Me.Text = "Credit Memos"
        End Select
        SO_ID.Visible = (TransType = "SI")
        AmtPaid.Visible = (TransType = "SI")
        Due_Date.Visible = (TransType <> "CM")

        Customer_Cbx.Items.Clear()
        Customer_Cbx.Items.Add("")
        CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=" & DBPass
        CN.Open()
        RS.Open("select COA.Account from COA where COA.Tag='Customer' and COA.Type='Account' order by COA.Account", CN, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        Do While RS.RecordCount > 0 And RS.EOF = False
            Customer_Cbx.Items.Add(RS.Fields("Account").Value)
            RS.MoveNext()
        Loop
        RS.Close()
        CN.Close()

        Status_Cbx.Items.Clear()
        Select Case TransType
            Case "SO", "SI_SO" : Status_Cbx.Items.AddRange(New Object() {"", "Open", "Invoiced"})
            Case "SI" : Status_Cbx.Items.AddRange(New Object() {"", "Open", "Partially Paid", "Paid"})
            Case "RC" : Status_Cbx.Items.AddRange(New Object() {"", "Applied", "Partially Applied", "Unapplied"})
            Case "CM" : Status_Cbx.Items.AddRange(New Object() {"", "Open"})
        End Select
        Customer_Cbx.Text = Customer
        Status_Cbx.Text = Status

        ' Main_Frm's search hands over its text when it found no single document.
        Search_Txt.Text = SearchTxt & ""
        SearchTxt = ""
        FormLoaded = True
        PopulateList()
        Me.ActiveControl = DG_List
    End Sub

    Private Sub PopulateList()
        On Error Resume Next
        Dim CN As New Connection, RS As New Recordset
        Dim SQL As String, i As Integer
        Dim Values As New List(Of String)
        ' The open orders for an invoice come from the SO table too.
        Dim T As String = IIf(TransType = "SI_SO", "SO", TransType)

        SQL = "select " & T & ".Trans_ID, " & T & "." & T & "_No as Doc_No, " & T & ".Trans_Date, COA.Account, " & _
              IIf(T = "RC", "RC.Amount", T & ".Total") & " as Total, " & IIf(T = "CM", "Null", T & ".Due_Date") & " as Due_Date, " & _
              T & ".Status, " & IIf(T = "SI", "SI.SO_ID, SI.AmtPaid", "Null as SO_ID, Null as AmtPaid") & ", " & T & ".Fiscal_Year, " & T & ".Trans_No" & _
              " from " & T & " left join COA on " & T & ".CustomerAcc_ID = COA.Acc_ID where 1=1"
        If FiscalYear <> "" Then
            SQL = SQL & " and " & T & ".Fiscal_Year = ?"
            Values.Add(FiscalYear)
        End If
        If Customer_Cbx.Text <> "" Then
            SQL = SQL & " and COA.Account = ?"
            Values.Add(Customer_Cbx.Text)
        End If
        If Status_Cbx.Text <> "" Then
            SQL = SQL & " and " & T & ".Status = ?"
            Values.Add(Status_Cbx.Text)
        End If
        If Search_Txt.Text <> "" Then
            SQL = SQL & " and (" & T & "." & T & "_No like ? or " & T & ".Trans_ID like ? or " & T & ".Trans_Desc like ?)"
            Values.AddRange({"%" & Search_Txt.Text & "%", "%" & Search_Txt.Text & "%", "%" & Search_Txt.Text & "%"})
        End If
        SQL = SQL & " order by " & T & ".Fiscal_Year, " & T & ".Trans_No"

        DG_List.Rows.Clear()
        CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=" & DBPass
        CN.Open()
        Control_Frm.OpenWithParams(RS, CN, SQL, Values.ToArray())
        For i = 0 To RS.RecordCount - 1
            DG_List.Rows.Add(RS("Trans_ID").Value, RS("Doc_No").Value, RS("Trans_Date").Value, RS("Account").Value, RS("Total").Value, RS("Due_Date").Value, _
                             RS("Status").Value, RS("SO_ID").Value, RS("AmtPaid").Value, RS("Fiscal_Year").Value, RS("Trans_No").Value)
            RS.MoveNext()
        Next
        RS.Close()
        CN.Close()
    End Sub

    ''' <summary>
    ''' Opens the current row's document: into the new invoice for "SI_SO", else in its entry form.
    ''' </summary>
    Private Sub ChooseDocument()
        On Error Resume Next
        If DG_List.CurrentRow Is Nothing Then Exit Sub
        Dim Trans_ID As String = DG_List.CurrentRow.Cells("Trans_ID").Value & ""
        Dim Fiscal_Year As String = DG_List.CurrentRow.Cells("Fiscal_Year").Value & ""
        Dim Trans_No As Integer = DG_List.CurrentRow.Cells("Trans_No").Value
        Dim DocType As String = TransType

        ' Closing resets the caller's settings, hence the copies above.
        Me.Close()
        If DocType = "SI_SO" Then
            SI_Frm.SalesOrder_Txt.Text = Trans_ID
            SI_Frm.FindSO()
        Else
            DocList_Frm.OpenEntry(DocType, Fiscal_Year, Trans_No)
        End If
    End Sub

    Private Sub SO_SI_List_Frm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        ' The closed list is reused by the next caller, which may set nothing.
        FormLoaded = False
        FromForm = ""
        TransType = ""
        FiscalYear = ""
        Customer_Cbx.Text = ""
        Customer_Cbx.Enabled = True
        Status_Cbx.Text = ""
        Status_Cbx.Enabled = True
        Search_Txt.Text = ""
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Enter Then
            ChooseDocument()
            Return True
        ElseIf keyData = Keys.Escape Then
            Me.Close()
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ' Mono raises only SelectedIndexChanged when the text set is one of the items, hence both events.
    Private Sub Filter_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Customer_Cbx.TextChanged, Status_Cbx.TextChanged, Search_Txt.TextChanged, _
        Customer_Cbx.SelectedIndexChanged, Status_Cbx.SelectedIndexChanged
        If FormLoaded Then PopulateList()
    End Sub

    Private Sub DG_List_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_List.CellDoubleClick
        If e.RowIndex >= 0 Then ChooseDocument()
    End Sub

    Private Sub Ok_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ok_Btm.Click
        ChooseDocument()
    End Sub

    Private Sub Cancel_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Btm.Click
        Me.Close()
    End Sub

End Class
