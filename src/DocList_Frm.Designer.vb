<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DocList_Frm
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
        Me.Search_Lbl = New System.Windows.Forms.Label()
        Me.Search_Txt = New System.Windows.Forms.TextBox()
        Me.DG_List = New System.Windows.Forms.DataGridView()
        Me.Trans_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Trans_Type = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Trans_Date = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Trans_Desc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Amount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Created_By = New System.Windows.Forms.DataGridViewTextBoxColumn()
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
        Me.Filter_Pnl.Controls.Add(Me.Search_Lbl)
        Me.Filter_Pnl.Controls.Add(Me.Search_Txt)
        Me.Filter_Pnl.Dock = System.Windows.Forms.DockStyle.Top
        Me.Filter_Pnl.Name = "Filter_Pnl"
        Me.Filter_Pnl.Size = New System.Drawing.Size(784, 56)
        Me.Filter_Pnl.TabIndex = 0
        '
        'Search_Lbl
        '
        Me.Search_Lbl.AutoSize = True
        Me.Search_Lbl.Location = New System.Drawing.Point(12, 8)
        Me.Search_Lbl.Name = "Search_Lbl"
        Me.Search_Lbl.Text = "Search (ID or description)"
        '
        'Search_Txt
        '
        Me.Search_Txt.Location = New System.Drawing.Point(12, 26)
        Me.Search_Txt.Name = "Search_Txt"
        Me.Search_Txt.Size = New System.Drawing.Size(250, 20)
        Me.Search_Txt.TabIndex = 1
        '
        'DG_List
        '
        Me.DG_List.AllowUserToAddRows = False
        Me.DG_List.AllowUserToDeleteRows = False
        Me.DG_List.AllowUserToResizeRows = False
        Me.DG_List.BackgroundColor = System.Drawing.Color.White
        Me.DG_List.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Trans_ID, Me.Trans_Type, Me.Trans_Date, Me.Trans_Desc, Me.Amount, Me.Created_By, Me.Fiscal_Year, Me.Trans_No})
        Me.DG_List.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DG_List.MultiSelect = False
        Me.DG_List.Name = "DG_List"
        Me.DG_List.ReadOnly = True
        Me.DG_List.RowHeadersVisible = False
        Me.DG_List.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DG_List.TabIndex = 2
        '
        'Trans_ID
        '
        Me.Trans_ID.HeaderText = "Trans. ID"
        Me.Trans_ID.Name = "Trans_ID"
        Me.Trans_ID.ReadOnly = True
        '
        'Trans_Type
        '
        Me.Trans_Type.HeaderText = "Type"
        Me.Trans_Type.Name = "Trans_Type"
        Me.Trans_Type.ReadOnly = True
        Me.Trans_Type.Width = 50
        '
        'Trans_Date
        '
        Me.Trans_Date.DefaultCellStyle.Format = "d"
        Me.Trans_Date.HeaderText = "Date"
        Me.Trans_Date.Name = "Trans_Date"
        Me.Trans_Date.ReadOnly = True
        Me.Trans_Date.Width = 80
        '
        'Trans_Desc
        '
        Me.Trans_Desc.HeaderText = "Description"
        Me.Trans_Desc.Name = "Trans_Desc"
        Me.Trans_Desc.ReadOnly = True
        Me.Trans_Desc.Width = 300
        '
        'Amount
        '
        Me.Amount.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Amount.DefaultCellStyle.Format = "n2"
        Me.Amount.HeaderText = "Amount"
        Me.Amount.Name = "Amount"
        Me.Amount.ReadOnly = True
        Me.Amount.Width = 100
        '
        'Created_By
        '
        Me.Created_By.HeaderText = "Created By"
        Me.Created_By.Name = "Created_By"
        Me.Created_By.ReadOnly = True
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
        Me.Buttons_Pnl.TabIndex = 3
        '
        'Ok_Btm
        '
        Me.Ok_Btm.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ok_Btm.Location = New System.Drawing.Point(616, 8)
        Me.Ok_Btm.Name = "Ok_Btm"
        Me.Ok_Btm.Size = New System.Drawing.Size(75, 24)
        Me.Ok_Btm.TabIndex = 4
        Me.Ok_Btm.Text = "OK"
        '
        'Cancel_Btm
        '
        Me.Cancel_Btm.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel_Btm.Location = New System.Drawing.Point(697, 8)
        Me.Cancel_Btm.Name = "Cancel_Btm"
        Me.Cancel_Btm.Size = New System.Drawing.Size(75, 24)
        Me.Cancel_Btm.TabIndex = 5
        Me.Cancel_Btm.Text = "Cancel"
        '
        'DocList_Frm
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
        Me.Name = "DocList_Frm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Transactions"
        Me.Filter_Pnl.ResumeLayout(False)
        Me.Filter_Pnl.PerformLayout()
        CType(Me.DG_List, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Buttons_Pnl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Filter_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Search_Lbl As System.Windows.Forms.Label
    Friend WithEvents Search_Txt As System.Windows.Forms.TextBox
    Friend WithEvents DG_List As System.Windows.Forms.DataGridView
    Friend WithEvents Trans_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Trans_Type As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Trans_Date As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Trans_Desc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Amount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Created_By As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Fiscal_Year As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Trans_No As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Buttons_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Ok_Btm As System.Windows.Forms.Button
    Friend WithEvents Cancel_Btm As System.Windows.Forms.Button
End Class
