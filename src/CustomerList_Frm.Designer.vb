<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomerList_Frm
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
        Me.Search_Lbl = New System.Windows.Forms.Label
        Me.Search_Txt = New System.Windows.Forms.TextBox
        Me.DG_Customers = New System.Windows.Forms.DataGridView
        Me.AccID_Col = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Account_Col = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.CustomerID_Col = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Company_Col = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.City_Col = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Country_Col = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Phone_Col = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.OK_Btm = New System.Windows.Forms.Button
        Me.Cancel_Btm = New System.Windows.Forms.Button
        CType(Me.DG_Customers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Search_Lbl
        '
        Me.Search_Lbl.AutoSize = True
        Me.Search_Lbl.Location = New System.Drawing.Point(12, 15)
        Me.Search_Lbl.Name = "Search_Lbl"
        Me.Search_Lbl.Size = New System.Drawing.Size(44, 13)
        Me.Search_Lbl.Text = "Search:"
        '
        'Search_Txt
        '
        Me.Search_Txt.Location = New System.Drawing.Point(62, 12)
        Me.Search_Txt.Name = "Search_Txt"
        Me.Search_Txt.Size = New System.Drawing.Size(250, 20)
        Me.Search_Txt.TabIndex = 0
        '
        'DG_Customers
        '
        Me.DG_Customers.AllowUserToAddRows = False
        Me.DG_Customers.AllowUserToDeleteRows = False
        Me.DG_Customers.AllowUserToResizeRows = False
        Me.DG_Customers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DG_Customers.BackgroundColor = System.Drawing.Color.White
        Me.DG_Customers.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.AccID_Col, Me.Account_Col, Me.CustomerID_Col, Me.Company_Col, Me.City_Col, Me.Country_Col, Me.Phone_Col})
        Me.DG_Customers.Location = New System.Drawing.Point(12, 42)
        Me.DG_Customers.MultiSelect = False
        Me.DG_Customers.Name = "DG_Customers"
        Me.DG_Customers.ReadOnly = True
        Me.DG_Customers.RowHeadersVisible = False
        Me.DG_Customers.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DG_Customers.Size = New System.Drawing.Size(726, 370)
        Me.DG_Customers.TabIndex = 1
        '
        'AccID_Col
        '
        Me.AccID_Col.HeaderText = "Account ID"
        Me.AccID_Col.Name = "AccID_Col"
        Me.AccID_Col.Width = 90
        '
        'Account_Col
        '
        Me.Account_Col.HeaderText = "Customer"
        Me.Account_Col.Name = "Account_Col"
        Me.Account_Col.Width = 160
        '
        'CustomerID_Col
        '
        Me.CustomerID_Col.HeaderText = "Customer ID"
        Me.CustomerID_Col.Name = "CustomerID_Col"
        Me.CustomerID_Col.Width = 80
        '
        'Company_Col
        '
        Me.Company_Col.HeaderText = "Company Name"
        Me.Company_Col.Name = "Company_Col"
        Me.Company_Col.Width = 160
        '
        'City_Col
        '
        Me.City_Col.HeaderText = "City"
        Me.City_Col.Name = "City_Col"
        Me.City_Col.Width = 80
        '
        'Country_Col
        '
        Me.Country_Col.HeaderText = "Country"
        Me.Country_Col.Name = "Country_Col"
        Me.Country_Col.Width = 70
        '
        'Phone_Col
        '
        Me.Phone_Col.HeaderText = "Phone"
        Me.Phone_Col.Name = "Phone_Col"
        Me.Phone_Col.Width = 80
        '
        'OK_Btm
        '
        Me.OK_Btm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK_Btm.Location = New System.Drawing.Point(582, 422)
        Me.OK_Btm.Name = "OK_Btm"
        Me.OK_Btm.Size = New System.Drawing.Size(75, 25)
        Me.OK_Btm.TabIndex = 2
        Me.OK_Btm.Text = "Select"
        Me.OK_Btm.UseVisualStyleBackColor = True
        '
        'Cancel_Btm
        '
        Me.Cancel_Btm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel_Btm.Location = New System.Drawing.Point(663, 422)
        Me.Cancel_Btm.Name = "Cancel_Btm"
        Me.Cancel_Btm.Size = New System.Drawing.Size(75, 25)
        Me.Cancel_Btm.TabIndex = 3
        Me.Cancel_Btm.Text = "Cancel"
        Me.Cancel_Btm.UseVisualStyleBackColor = True
        '
        'CustomerList_Frm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(750, 459)
        Me.Controls.Add(Me.Search_Lbl)
        Me.Controls.Add(Me.Search_Txt)
        Me.Controls.Add(Me.DG_Customers)
        Me.Controls.Add(Me.OK_Btm)
        Me.Controls.Add(Me.Cancel_Btm)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CustomerList_Frm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Customers List"
        CType(Me.DG_Customers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Search_Lbl As System.Windows.Forms.Label
    Friend WithEvents Search_Txt As System.Windows.Forms.TextBox
    Friend WithEvents DG_Customers As System.Windows.Forms.DataGridView
    Friend WithEvents AccID_Col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Account_Col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CustomerID_Col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Company_Col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents City_Col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Country_Col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Phone_Col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OK_Btm As System.Windows.Forms.Button
    Friend WithEvents Cancel_Btm As System.Windows.Forms.Button
End Class
