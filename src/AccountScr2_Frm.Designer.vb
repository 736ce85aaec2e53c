<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AccountScr2_Frm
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
        Me.DG_Accounts = New System.Windows.Forms.DataGridView
        Me.Select_Col = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.AccID_Col = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Account_Col = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Desc_Col = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.LevelA_Col = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Level_Col = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Type_Col = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Parent_Col = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Cat_Col = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.OK_Btm = New System.Windows.Forms.Button
        Me.Cancel_Btm = New System.Windows.Forms.Button
        CType(Me.DG_Accounts, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'DG_Accounts
        '
        Me.DG_Accounts.AllowUserToAddRows = False
        Me.DG_Accounts.AllowUserToDeleteRows = False
        Me.DG_Accounts.AllowUserToResizeRows = False
        Me.DG_Accounts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DG_Accounts.BackgroundColor = System.Drawing.Color.White
        Me.DG_Accounts.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Select_Col, Me.AccID_Col, Me.Account_Col, Me.Desc_Col, Me.LevelA_Col, Me.Level_Col, Me.Type_Col, Me.Parent_Col, Me.Cat_Col})
        Me.DG_Accounts.Location = New System.Drawing.Point(12, 42)
        Me.DG_Accounts.Name = "DG_Accounts"
        Me.DG_Accounts.RowHeadersVisible = False
        Me.DG_Accounts.Size = New System.Drawing.Size(496, 370)
        Me.DG_Accounts.TabIndex = 1
        '
        'Select_Col
        '
        Me.Select_Col.HeaderText = ""
        Me.Select_Col.Name = "Select_Col"
        Me.Select_Col.Width = 30
        '
        'AccID_Col
        '
        Me.AccID_Col.HeaderText = "Account ID"
        Me.AccID_Col.Name = "AccID_Col"
        Me.AccID_Col.ReadOnly = True
        Me.AccID_Col.Width = 90
        '
        'Account_Col
        '
        Me.Account_Col.HeaderText = "Account Name"
        Me.Account_Col.Name = "Account_Col"
        Me.Account_Col.ReadOnly = True
        Me.Account_Col.Width = 200
        '
        'Desc_Col
        '
        Me.Desc_Col.Name = "Desc_Col"
        Me.Desc_Col.Visible = False
        '
        'LevelA_Col
        '
        Me.LevelA_Col.Name = "LevelA_Col"
        Me.LevelA_Col.Visible = False
        '
        'Level_Col
        '
        Me.Level_Col.Name = "Level_Col"
        Me.Level_Col.Visible = False
        '
        'Type_Col
        '
        Me.Type_Col.HeaderText = "Type"
        Me.Type_Col.Name = "Type_Col"
        Me.Type_Col.ReadOnly = True
        Me.Type_Col.Width = 70
        '
        'Parent_Col
        '
        Me.Parent_Col.Name = "Parent_Col"
        Me.Parent_Col.Visible = False
        '
        'Cat_Col
        '
        Me.Cat_Col.HeaderText = "Category"
        Me.Cat_Col.Name = "Cat_Col"
        Me.Cat_Col.ReadOnly = True
        Me.Cat_Col.Width = 80
        '
        'OK_Btm
        '
        Me.OK_Btm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK_Btm.Location = New System.Drawing.Point(352, 422)
        Me.OK_Btm.Name = "OK_Btm"
        Me.OK_Btm.Size = New System.Drawing.Size(75, 25)
        Me.OK_Btm.TabIndex = 2
        Me.OK_Btm.Text = "OK"
        Me.OK_Btm.UseVisualStyleBackColor = True
        '
        'Cancel_Btm
        '
        Me.Cancel_Btm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel_Btm.Location = New System.Drawing.Point(433, 422)
        Me.Cancel_Btm.Name = "Cancel_Btm"
        Me.Cancel_Btm.Size = New System.Drawing.Size(75, 25)
        Me.Cancel_Btm.TabIndex = 3
        Me.Cancel_Btm.Text = "Cancel"
        Me.Cancel_Btm.UseVisualStyleBackColor = True
        '
        'AccountScr2_Frm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(520, 459)
        Me.Controls.Add(Me.Search_Lbl)
        Me.Controls.Add(Me.Search_Txt)
        Me.Controls.Add(Me.DG_Accounts)
        Me.Controls.Add(Me.OK_Btm)
        Me.Controls.Add(Me.Cancel_Btm)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AccountScr2_Frm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Advance Filter"
        CType(Me.DG_Accounts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Search_Lbl As System.Windows.Forms.Label
    Friend WithEvents Search_Txt As System.Windows.Forms.TextBox
    Friend WithEvents DG_Accounts As System.Windows.Forms.DataGridView
    Friend WithEvents Select_Col As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents AccID_Col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Account_Col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Desc_Col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LevelA_Col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Level_Col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Type_Col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Parent_Col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Cat_Col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OK_Btm As System.Windows.Forms.Button
    Friend WithEvents Cancel_Btm As System.Windows.Forms.Button
End Class
