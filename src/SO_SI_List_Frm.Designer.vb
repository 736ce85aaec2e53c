<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SO_SI_List_Frm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Filter_Pnl = New System.Windows.Forms.Panel()
        Me.Customer_Lbl = New System.Windows.Forms.Label()
        Me.Customer_Cbx = New System.Windows.Forms.ComboBox()
        Me.Status_Lbl = New System.Windows.Forms.Label()
        Me.Status_Cbx = New System.Windows.Forms.ComboBox()
        Me.Search_Lbl = New System.Windows.Forms.Label()
        Me.Search_Txt = New System.Windows.Forms.TextBox()
        Me.DG_List = New System.Windows.Forms.DataGridView()
        Me.Trans_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Doc_No = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Trans_Date = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Customer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Total = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Due_Date = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SO_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AmtPaid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Fiscal_Year = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Trans_No = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Buttons_Pnl = New System.Windows.Forms.Panel()
        Me.Ok_Btm = New System.Windows.Forms.Button()
        Me.Cancel_Btm = New System.Windows.Forms.Button()
        Me.Filter_Pnl.SuspendLayout()
        CType(Me.DG_List, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Buttons_Pnl.SuspendLayout()
        Me.SuspendLayout()
        '
        'Filter_Pnl
        '
        Me.Filter_Pnl.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Filter_Pnl.Controls.Add(Me.Customer_Lbl)
        Me.Filter_Pnl.Controls.Add(Me.Customer_Cbx)
        Me.Filter_Pnl.Controls.Add(Me.Status_Lbl)
        Me.Filter_Pnl.Controls.Add(Me.Status_Cbx)
        Me.Filter_Pnl.Controls.Add(Me.Search_Lbl)
        Me.Filter_Pnl.Controls.Add(Me.Search_Txt)
        Me.Filter_Pnl.Dock = System.Windows.Forms.DockStyle.Top
        Me.Filter_Pnl.Name = "Filter_Pnl"
        Me.Filter_Pnl.Size = New System.Drawing.Size(784, 56)
        Me.Filter_Pnl.TabIndex = 0
        '
        'Customer_Lbl
        '
        Me.Customer_Lbl.AutoSize = True
        Me.Customer_Lbl.Location = New System.Drawing.Point(12, 8)
        Me.Customer_Lbl.Name = "Customer_Lbl"
        Me.Customer_Lbl.Text = "Customer"
        '
        'Customer_Cbx
        '
        Me.Customer_Cbx.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.Customer_Cbx.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.Customer_Cbx.Location = New System.Drawing.Point(12, 26)
        Me.Customer_Cbx.Name = "Customer_Cbx"
        Me.Customer_Cbx.Size = New System.Drawing.Size(250, 21)
        Me.Customer_Cbx.TabIndex = 1
        '
        'Status_Lbl
        '
        Me.Status_Lbl.AutoSize = True
        Me.Status_Lbl.Location = New System.Drawing.Point(276, 8)
        Me.Status_Lbl.Name = "Status_Lbl"
        Me.Status_Lbl.Text = "Status"
        '
        'Status_Cbx
        '
        Me.Status_Cbx.Location = New System.Drawing.Point(276, 26)
        Me.Status_Cbx.Name = "Status_Cbx"
        Me.Status_Cbx.Size = New System.Drawing.Size(140, 21)
        Me.Status_Cbx.TabIndex = 2
        '
        'Search_Lbl
        '
        Me.Search_Lbl.AutoSize = True
        Me.Search_Lbl.Location = New System.Drawing.Point(430, 8)
        Me.Search_Lbl.Name = "Search_Lbl"
        Me.Search_Lbl.Text = "Search (No., ID or description)"
        '
        'Search_Txt
        '
        Me.Search_Txt.Location = New System.Drawing.Point(430, 26)
        Me.Search_Txt.Name = "Search_Txt"
        Me.Search_Txt.Size = New System.Drawing.Size(200, 20)
        Me.Search_Txt.TabIndex = 3
        '
        'DG_List
        '
        Me.DG_List.AllowUserToAddRows = False
        Me.DG_List.AllowUserToDeleteRows = False
        Me.DG_List.AllowUserToResizeRows = False
        Me.DG_List.BackgroundColor = System.Drawing.Color.White
        Me.DG_List.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Trans_ID, Me.Doc_No, Me.Trans_Date, Me.Customer, Me.Total, Me.Due_Date, Me.Status, Me.SO_ID, Me.AmtPaid, Me.Fiscal_Year, Me.Trans_No})
        Me.DG_List.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DG_List.MultiSelect = False
        Me.DG_List.Name = "DG_List"
        Me.DG_List.ReadOnly = True
        Me.DG_List.RowHeadersVisible = False
        Me.DG_List.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DG_List.TabIndex = 4
        '
        'Trans_ID
        '
        Me.Trans_ID.HeaderText = "Trans. ID"
        Me.Trans_ID.Name = "Trans_ID"
        Me.Trans_ID.ReadOnly = True
        '
        'Doc_No
        '
        Me.Doc_No.HeaderText = "No."
        Me.Doc_No.Name = "Doc_No"
        Me.Doc_No.ReadOnly = True
        Me.Doc_No.Width = 80
        '
        'Trans_Date
        '
        Me.Trans_Date.DefaultCellStyle.Format = "d"
        Me.Trans_Date.HeaderText = "Date"
        Me.Trans_Date.Name = "Trans_Date"
        Me.Trans_Date.ReadOnly = True
        Me.Trans_Date.Width = 80
        '
        'Customer
        '
        Me.Customer.HeaderText = "Customer"
        Me.Customer.Name = "Customer"
        Me.Customer.ReadOnly = True
        Me.Customer.Width = 180
        '
        'Total
        '
        Me.Total.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Total.DefaultCellStyle.Format = "n2"
        Me.Total.HeaderText = "Total"
        Me.Total.Name = "Total"
        Me.Total.ReadOnly = True
        Me.Total.Width = 90
        '
        'Due_Date
        '
        Me.Due_Date.DefaultCellStyle.Format = "d"
        Me.Due_Date.HeaderText = "Due Date"
        Me.Due_Date.Name = "Due_Date"
        Me.Due_Date.ReadOnly = True
        Me.Due_Date.Width = 80
        '
        'Status
        '
        Me.Status.HeaderText = "Status"
        Me.Status.Name = "Status"
        Me.Status.ReadOnly = True
        Me.Status.Width = 90
        '
        'SO_ID
        '
        Me.SO_ID.HeaderText = "Sales Order"
        Me.SO_ID.Name = "SO_ID"
        Me.SO_ID.ReadOnly = True
        Me.SO_ID.Width = 90
        '
        'AmtPaid
        '
        Me.AmtPaid.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.AmtPaid.DefaultCellStyle.Format = "n2"
        Me.AmtPaid.HeaderText = "Paid"
        Me.AmtPaid.Name = "AmtPaid"
        Me.AmtPaid.ReadOnly = True
        Me.AmtPaid.Width = 90
        '
        'Fiscal_Year
        '
        Me.Fiscal_Year.Name = "Fiscal_Year"
        Me.Fiscal_Year.Visible = False
        '
        'Trans_No
        '
        Me.Trans_No.Name = "Trans_No"
        Me.Trans_No.Visible = False
        '
        'Buttons_Pnl
        '
        Me.Buttons_Pnl.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Buttons_Pnl.Controls.Add(Me.Ok_Btm)
        Me.Buttons_Pnl.Controls.Add(Me.Cancel_Btm)
        Me.Buttons_Pnl.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Buttons_Pnl.Name = "Buttons_Pnl"
        Me.Buttons_Pnl.Size = New System.Drawing.Size(784, 40)
        Me.Buttons_Pnl.TabIndex = 5
        '
        'Ok_Btm
        '
        Me.Ok_Btm.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ok_Btm.Location = New System.Drawing.Point(616, 8)
        Me.Ok_Btm.Name = "Ok_Btm"
        Me.Ok_Btm.Size = New System.Drawing.Size(75, 24)
        Me.Ok_Btm.TabIndex = 6
        Me.Ok_Btm.Text = "OK"
        '
        'Cancel_Btm
        '
        Me.Cancel_Btm.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel_Btm.Location = New System.Drawing.Point(697, 8)
        Me.Cancel_Btm.Name = "Cancel_Btm"
        Me.Cancel_Btm.Size = New System.Drawing.Size(75, 24)
        Me.Cancel_Btm.TabIndex = 7
        Me.Cancel_Btm.Text = "Cancel"
        '
        'SO_SI_List_Frm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 441)
        Me.Controls.Add(Me.DG_List)
        Me.Controls.Add(Me.Buttons_Pnl)
        Me.Controls.Add(Me.Filter_Pnl)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SO_SI_List_Frm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Sales Orders"
        Me.Filter_Pnl.ResumeLayout(False)
        Me.Filter_Pnl.PerformLayout()
        CType(Me.DG_List, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Buttons_Pnl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Filter_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Customer_Lbl As System.Windows.Forms.Label
    Friend WithEvents Customer_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents Status_Lbl As System.Windows.Forms.Label
    Friend WithEvents Status_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents Search_Lbl As System.Windows.Forms.Label
    Friend WithEvents Search_Txt As System.Windows.Forms.TextBox
    Friend WithEvents DG_List As System.Windows.Forms.DataGridView
    Friend WithEvents Trans_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Doc_No As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Trans_Date As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Customer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Total As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Due_Date As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Status As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SO_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AmtPaid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Fiscal_Year As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Trans_No As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Buttons_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Ok_Btm As System.Windows.Forms.Button
    Friend WithEvents Cancel_Btm As System.Windows.Forms.Button
End Class
