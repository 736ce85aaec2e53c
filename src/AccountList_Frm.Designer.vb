<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AccountList_Frm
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
        Me.GroupFilter_Lbl = New System.Windows.Forms.Label
        Me.GroupFilter_Cbx = New System.Windows.Forms.ComboBox
        Me.DG_Accounts = New System.Windows.Forms.DataGridView
        Me.AccID_Col = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Account_Col = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Parent_Col = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Type_Col = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Cat_Col = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Tag_Col = New System.Windows.Forms.DataGridViewTextBoxColumn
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
        'GroupFilter_Lbl
        '
        Me.GroupFilter_Lbl.AutoSize = True
        Me.GroupFilter_Lbl.Location = New System.Drawing.Point(340, 15)
        Me.GroupFilter_Lbl.Name = "GroupFilter_Lbl"
        Me.GroupFilter_Lbl.Size = New System.Drawing.Size(29, 13)
        Me.GroupFilter_Lbl.Text = "Tag:"
        '
        'GroupFilter_Cbx
        '
        Me.GroupFilter_Cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GroupFilter_Cbx.Location = New System.Drawing.Point(375, 12)
        Me.GroupFilter_Cbx.Name = "GroupFilter_Cbx"
        Me.GroupFilter_Cbx.Size = New System.Drawing.Size(160, 21)
        Me.GroupFilter_Cbx.TabIndex = 1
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
        Me.DG_Accounts.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.AccID_Col, Me.Account_Col, Me.Parent_Col, Me.Type_Col, Me.Cat_Col, Me.Tag_Col})
        Me.DG_Accounts.Location = New System.Drawing.Point(12, 42)
        Me.DG_Accounts.MultiSelect = False
        Me.DG_Accounts.Name = "DG_Accounts"
        Me.DG_Accounts.ReadOnly = True
        Me.DG_Accounts.RowHeadersVisible = False
        Me.DG_Accounts.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DG_Accounts.Size = New System.Drawing.Size(676, 370)
        Me.DG_Accounts.TabIndex = 2
        '
        'AccID_Col
        '
        Me.AccID_Col.HeaderText = "Account ID"
        Me.AccID_Col.Name = "AccID_Col"
        Me.AccID_Col.Width = 90
        '
        'Account_Col
        '
        Me.Account_Col.HeaderText = "Account Name"
        Me.Account_Col.Name = "Account_Col"
        Me.Account_Col.Width = 200
        '
        'Parent_Col
        '
        Me.Parent_Col.HeaderText = "Group"
        Me.Parent_Col.Name = "Parent_Col"
        Me.Parent_Col.Width = 150
        '
        'Type_Col
        '
        Me.Type_Col.HeaderText = "Type"
        Me.Type_Col.Name = "Type_Col"
        Me.Type_Col.Width = 70
        '
        'Cat_Col
        '
        Me.Cat_Col.HeaderText = "Category"
        Me.Cat_Col.Name = "Cat_Col"
        Me.Cat_Col.Width = 80
        '
        'Tag_Col
        '
        Me.Tag_Col.HeaderText = "Tag"
        Me.Tag_Col.Name = "Tag_Col"
        Me.Tag_Col.Width = 70
        '
        'OK_Btm
        '
        Me.OK_Btm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK_Btm.Location = New System.Drawing.Point(532, 422)
        Me.OK_Btm.Name = "OK_Btm"
        Me.OK_Btm.Size = New System.Drawing.Size(75, 25)
        Me.OK_Btm.TabIndex = 3
        Me.OK_Btm.Text = "Select"
        Me.OK_Btm.UseVisualStyleBackColor = True
        '
        'Cancel_Btm
        '
        Me.Cancel_Btm.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel_Btm.Location = New System.Drawing.Point(613, 422)
        Me.Cancel_Btm.Name = "Cancel_Btm"
        Me.Cancel_Btm.Size = New System.Drawing.Size(75, 25)
        Me.Cancel_Btm.TabIndex = 4
        Me.Cancel_Btm.Text = "Cancel"
        Me.Cancel_Btm.UseVisualStyleBackColor = True
        '
        'AccountList_Frm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(700, 459)
        Me.Controls.Add(Me.Search_Lbl)
        Me.Controls.Add(Me.Search_Txt)
        Me.Controls.Add(Me.GroupFilter_Lbl)
        Me.Controls.Add(Me.GroupFilter_Cbx)
        Me.Controls.Add(Me.DG_Accounts)
        Me.Controls.Add(Me.OK_Btm)
        Me.Controls.Add(Me.Cancel_Btm)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AccountList_Frm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Accounts List"
        CType(Me.DG_Accounts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Search_Lbl As System.Windows.Forms.Label
    Friend WithEvents Search_Txt As System.Windows.Forms.TextBox
    Friend WithEvents GroupFilter_Lbl As System.Windows.Forms.Label
    Friend WithEvents GroupFilter_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents DG_Accounts As System.Windows.Forms.DataGridView
    Friend WithEvents AccID_Col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Account_Col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Parent_Col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Type_Col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Cat_Col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Tag_Col As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OK_Btm As System.Windows.Forms.Button
    Friend WithEvents Cancel_Btm As System.Windows.Forms.Button
End Class
