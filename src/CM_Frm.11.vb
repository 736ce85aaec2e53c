Imports ADODB

''' <summary>
''' The credit memo's load, grid editing, totals and lists, as its sibling SI_Frm has them, on the
''' memo's own controls and totals (MemoSubtotal, MemoTax, MemoTotal).
''' </summary>
Partial Public Class CM_Frm
    Inherits System.Windows.Forms.Form

    Public Sub Resizing()
        On Error Resume Next
        Main_Pnl.Left = 0
        Main_Pnl.Width = Me.Width
        Main_Pnl.Height = Me.Height - Control_Stp.Height - 3
    End Sub

    Private Sub CM_FrmLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Me.Dock = DockStyle.Fill
        Main_Frm.FormTxt.Text = Me.Text
        Main_Frm.CloseAllToolStripMenuItem.Enabled = True
        Seperator_Pnl.Width = Memo_Pnl.Width
        If ShowInfo Then Info_Pnl.Visible = True Else Info_Pnl.Visible = False

        Populate_Customers()
        Populate_SalesAcc()
        TransNavigation()
        TransType = "CM"
        Resizing()

        If DBConnected Then GetInitialSettings()
        CompanyName_Lbl.Text = InitialSettings.CompanyName
        CompanyStreet_Lbl.Text = CompanyStreet
        CompanyCity_Lbl.Text = CompanyCity
        CompanyZipCode_Lbl.Text = CompanyZipCode
        CompanyPhoneNo_Lbl.Text = CompanyPhoneNo

        DG_Entry.EnableHeadersVisualStyles = False
        For Each C As DataGridViewColumn In New DataGridViewColumn() {Item, Desc, Qty, UnitPrice, Total}
            C.HeaderCell.Style.BackColor = Color.WhiteSmoke
            C.HeaderCell.Style.ForeColor = Color.Black
            C.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Qty.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        UnitPrice.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        Total.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        Qty.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        UnitPrice.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Total.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        UnitPrice.DefaultCellStyle.Format = "C2"
        Total.DefaultCellStyle.Format = "C2"
        ' Total is Qty times Unit Price and is never typed in.
        Total.ReadOnly = True

        DG_Entry.AllowUserToResizeRows = False
        DG_Entry.CellBorderStyle = DataGridViewCellBorderStyle.Raised
        DG_Entry.GridColor = Color.Silver
        DG_Entry.DefaultCellStyle.BackColor = Color.WhiteSmoke
        DG_Entry.DefaultCellStyle.SelectionBackColor = Color.FromArgb(192, 192, 0)

        Qty.HeaderText = "Qty"
        Qty.Name = "Qty"
        Qty.Width = 100
        Qty.MaxInputLength = 5
        Desc.HeaderText = "Item Description"
        Desc.Name = "Item Desciption"
        Desc.Width = 405
        UnitPrice.HeaderText = "Unit Price"
        UnitPrice.Width = 100
        UnitPrice.MaxInputLength = 15
        Total.HeaderText = "Total"
        Total.Name = "Total"
        Total.Width = 100
        Total.MaxInputLength = 15

        ' The add order fixes the indices used by the whole form: 0 Qty, 1 Desc, 2 Unit Price,
        ' 3 Total. Item is never added.
        DG_Entry.Columns.Add(Qty)
        DG_Entry.Columns.Add(Desc)
        DG_Entry.Columns.Add(UnitPrice)
        DG_Entry.Columns.Add(Total)
        PopulateFiscalYear()

        NewInfo = "Click the New Button to create a new Credit Memo"
        Main_Frm.Status_Lbl.Text = NewInfo
        InfoAll = Main_Frm.Status_Lbl.Text
        TransNo_Txt.Focus()
    End Sub

    Private Sub DG_Entry_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DG_Entry.CellBeginEdit
        On Error Resume Next
        If EditMode = True Then
            ' Editing a cell turns Save off until the memo is validated again.
            DG_Entry.Columns(e.ColumnIndex).HeaderCell.Style.BackColor = Color.FromArgb(242, 180, 9)
            DG_Entry.Columns(e.ColumnIndex).HeaderCell.Style.Font = New Font("Level0f", 8.25, FontStyle.Bold)
            Save_Btm.Enabled = False
            Validate_Btm.Enabled = True
        End If
    End Sub

    Private Sub DG_Entry_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Entry.CellEndEdit
        On Error Resume Next
        Dim R As Integer = e.RowIndex
        DG_Entry.Columns(e.ColumnIndex).HeaderCell.Style.BackColor = Color.CadetBlue
        DG_Entry.Columns(e.ColumnIndex).HeaderCell.Style.ForeColor = Color.White
        If EditMode = True And (e.ColumnIndex = 0 Or e.ColumnIndex = 2) Then
            If IsNumeric(DG_Entry(0, R).Value) And IsNumeric(DG_Entry(2, R).Value) Then
                ' The price goes back as a Decimal so the C2 format applies. Qty 3 at 12.50
                ' gives a Total of 37.50.
                DG_Entry(2, R).Value = CDec(DG_Entry(2, R).Value)
                DG_Entry(3, R).Value = DG_Entry(0, R).Value * DG_Entry(2, R).Value
            ElseIf Len(DG_Entry(0, R).Value) > 0 And Len(DG_Entry(2, R).Value) = 0 Then
                DG_Entry(2, R).Value = 0
                DG_Entry(3, R).Value = 0
            End If
            ' A price with no quantity: the Qty cell turns pink and the status bar asks for it.
            If e.ColumnIndex = 2 And Len(DG_Entry(2, R).Value) > 0 And Len(DG_Entry(0, R).Value) = 0 Then
                NewInfo = "Pease enter the QTY"
                Main_Frm.Status_Lbl.Text = NewInfo
                DG_Entry(0, R).Style.BackColor = Color.Pink
                Main_Frm.InfoTimer.Enabled = True
                TimerCounter = 0
                Timer1.Enabled = True
            End If
        End If
        Dim F As New Font("Level0f", 8.25, FontStyle.Regular)
        For Each C As DataGridViewColumn In New DataGridViewColumn() {Item, Desc, Qty, UnitPrice, Total}
            C.HeaderCell.Style.Font = F
        Next
    End Sub

    Private Sub DG_Entry_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Entry.CellEnter
        On Error Resume Next
        If DG_Entry.ReadOnly = False Then
            FromAccSelection = False
            ' The price is shown as a plain number while it is edited.
            If e.ColumnIndex = 2 And Len(DG_Entry(2, e.RowIndex).Value) > 0 Then
                DG_Entry(2, e.RowIndex).Value = FormatNumber(DG_Entry(2, e.RowIndex).Value)
            End If
        End If
    End Sub

    Private Sub DG_Entry_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DG_Entry.EditingControlShowing
        On Error Resume Next
        Dim Box As TextBox = CType(e.Control, TextBox)
        ' The grid reuses one editing box, so the filter is removed before it is added again.
        RemoveHandler Box.KeyPress, AddressOf txtEdit_KeyPress
        AddHandler Box.KeyPress, AddressOf txtEdit_KeyPress
    End Sub

    ''' <summary>
    ''' The number columns (0, 2, 3) take digits, one '.', Backspace, Enter and Escape.
    ''' </summary>
    Private Sub txtEdit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        On Error Resume Next
        Dim Col As Integer = DG_Entry.CurrentCell.ColumnIndex
        If (Col = 0 Or Col = 2 Or Col = 3) And Not Char.IsDigit(e.KeyChar) Then
            If e.KeyChar = "." Then
                e.Handled = DG_Entry.EditingControl.Text.Contains(".")
            Else
                e.Handled = Not (e.KeyChar = ChrW(Keys.Back) Or e.KeyChar = ChrW(Keys.Enter) Or e.KeyChar = ChrW(Keys.Escape))
            End If
        End If
    End Sub

    Public Sub Calculations()
        On Error Resume Next
        MemoSubtotal = 0
        MemoTotal = 0
        For i = 0 To DG_Entry.RowCount - 1
            ' Only rows whose Qty and Unit Price are both numeric count.
            If IsNumeric(DG_Entry(0, i).Value) And IsNumeric(DG_Entry(2, i).Value) Then
                MemoSubtotal += DG_Entry(3, i).Value
            End If
        Next
        If TaxOverride_Chx.Checked = False Then
            ' TaxRate is a percentage; 37.50 at 8 gives 3.00.
            MemoTax = Math.Round(MemoSubtotal * (TaxRate / 100), 2)
        Else
            MemoTax = FormatCurrency(Tax_Txt.Text)
        End If
        MemoTotal = MemoSubtotal + MemoTax
        Subtotal_Lbl.Text = FormatCurrency(MemoSubtotal)
        Tax_Txt.Text = FormatCurrency(MemoTax)
        Total_Lbl.Text = FormatCurrency(MemoTotal)
    End Sub

    Public Sub PopulateFiscalYear()
        On Error Resume Next
        FiscalYear_Cbx.Items.Clear()
        If FYSet = True Then
            For i = 0 To FYs.Count - 1
                FiscalYear_Cbx.Items.Add(FYs(i))
            Next
            If CurrentFY <> "" Then
                FiscalYear_Cbx.Text = CurrentFY
                FiscalYear = FiscalYear_Cbx.Text
            End If
            If FiscalYear_Cbx.Text = "" Then FiscalYear_Cbx.SelectedIndex = FYs.Count - 1
        Else
            FiscalYear_Cbx.Items.Add("...Setup...")
        End If
    End Sub

    Public Sub Populate_Customers()
        Populate(Customer_Cbx, "select * from COA where COA.Tag ='Customer' and COA.Type= 'Account'")
    End Sub

    Public Sub Populate_SalesAcc()
        Populate(SalesAcc_Cbx, "select * from COA where COA.Cat='Revenue' and COA.Type='Account'")
        ' With no revenue accounts this throws and the list stays without a selection.
        Try
            SalesAcc_Cbx.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Refills a combo with the Account names the query returns.
    ''' </summary>
    Private Sub Populate(ByVal Cbx As ComboBox, ByVal SQL As String)
        Try
            Dim CN As New Connection
            Dim RS As New Recordset
            Cbx.Items.Clear()
            CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=" & DBPass
            CN.Open()
            RS.Open(SQL, CN, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            Do While RS.RecordCount > 0 And RS.EOF = False
                Cbx.Items.Add(RS.Fields("Account").Value)
                RS.MoveNext()
            Loop
            RS.Close()
            CN.Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Fills the customer block from the COA account named in Customer_Cbx and its
    ''' Customers_Details row. An unknown name opens the customer list seeded with it.
    ''' </summary>
    Public Sub GetCustomersInfo()
        Try
            Dim CN As New Connection
            Dim CMD As New Command
            Dim RS As New Recordset
            CN.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=" & DBPass
            CN.Open()
            CMD.ActiveConnection = CN
            CMD.CommandText = "select Customers_Details.* from COA, Customers_Details where COA.Account = ? and COA.Type = 'Account' and Customers_Details.Acc_ID = COA.Acc_ID"
            CMD.Parameters.Append(CMD.CreateParameter("Account", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, Customer_Cbx.Text))
            RS.Open(CMD, , CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            If RS.RecordCount > 0 Then
                CustomerName_Lbl.Text = RS.Fields("CustCompanyName").Value
                CustomerStreetNo_Lbl.Text = RS.Fields("CustStreet").Value
                CustomerCity_Lbl.Text = RS.Fields("CustCity").Value
                CustomerZipCode_Lbl.Text = RS.Fields("CustZipCode").Value
                CustomerPhoneNo_Lbl.Text = RS.Fields("CustPhoneNo").Value
                CustomerID_Txt.Text = RS.Fields("Customer_ID").Value
                RS.Close()
                CN.Close()
                Exit Sub
            End If
            RS.Close()
            CN.Close()
            If GetAcc_ID(Customer_Cbx.Text) = "" Then
                ' The block is blanked before the list opens, so a customer chosen there stays.
                CustomerName_Lbl.Text = ""
                CustomerStreetNo_Lbl.Text = ""
                CustomerCity_Lbl.Text = ""
                CustomerZipCode_Lbl.Text = ""
                CustomerPhoneNo_Lbl.Text = ""
                CustomerID_Txt.Text = ""
                CustomerList_Frm.Search_Txt.Text = Customer_Cbx.Text
                CustomerList_Frm.FromForm = Me.Name
                CustomerList_Frm.ShowDialog()
                Exit Sub
            End If
        Catch ex As Exception
        End Try
        ' No details row or a failure leaves the block and the ID blank.
        CustomerID_Txt.Text = ""
        CustomerName_Lbl.Text = ""
        CustomerStreetNo_Lbl.Text = ""
        CustomerCity_Lbl.Text = ""
        CustomerZipCode_Lbl.Text = ""
        CustomerPhoneNo_Lbl.Text = ""
    End Sub

End Class
