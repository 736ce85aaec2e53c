<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewAccount_Frm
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
        Me.Account_Lbl = New System.Windows.Forms.Label
        Me.Account_Txt = New System.Windows.Forms.TextBox
        Me.AccDesc_Lbl = New System.Windows.Forms.Label
        Me.AccDesc_Txt = New System.Windows.Forms.TextBox
        Me.Parent_Lbl = New System.Windows.Forms.Label
        Me.Parent_Cbx = New System.Windows.Forms.ComboBox
        Me.Save_Btm = New System.Windows.Forms.Button
        Me.Cancel_Btm = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Account_Lbl
        '
        Me.Account_Lbl.AutoSize = True
        Me.Account_Lbl.Location = New System.Drawing.Point(12, 18)
        Me.Account_Lbl.Name = "Account_Lbl"
        Me.Account_Lbl.Size = New System.Drawing.Size(78, 13)
        Me.Account_Lbl.Text = "Account Name:"
        '
        'Account_Txt
        '
        Me.Account_Txt.Location = New System.Drawing.Point(110, 15)
        Me.Account_Txt.MaxLength = 255
        Me.Account_Txt.Name = "Account_Txt"
        Me.Account_Txt.Size = New System.Drawing.Size(250, 20)
        Me.Account_Txt.TabIndex = 0
        '
        'AccDesc_Lbl
        '
        Me.AccDesc_Lbl.AutoSize = True
        Me.AccDesc_Lbl.Location = New System.Drawing.Point(12, 48)
        Me.AccDesc_Lbl.Name = "AccDesc_Lbl"
        Me.AccDesc_Lbl.Size = New System.Drawing.Size(63, 13)
        Me.AccDesc_Lbl.Text = "Description:"
        '
        'AccDesc_Txt
        '
        Me.AccDesc_Txt.Location = New System.Drawing.Point(110, 45)
        Me.AccDesc_Txt.MaxLength = 255
        Me.AccDesc_Txt.Name = "AccDesc_Txt"
        Me.AccDesc_Txt.Size = New System.Drawing.Size(250, 20)
        Me.AccDesc_Txt.TabIndex = 1
        '
        'Parent_Lbl
        '
        Me.Parent_Lbl.AutoSize = True
        Me.Parent_Lbl.Location = New System.Drawing.Point(12, 78)
        Me.Parent_Lbl.Name = "Parent_Lbl"
        Me.Parent_Lbl.Size = New System.Drawing.Size(39, 13)
        Me.Parent_Lbl.Text = "Group:"
        '
        'Parent_Cbx
        '
        Me.Parent_Cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Parent_Cbx.Location = New System.Drawing.Point(110, 75)
        Me.Parent_Cbx.Name = "Parent_Cbx"
        Me.Parent_Cbx.Size = New System.Drawing.Size(250, 21)
        Me.Parent_Cbx.TabIndex = 2
        '
        'Save_Btm
        '
        Me.Save_Btm.Location = New System.Drawing.Point(204, 112)
        Me.Save_Btm.Name = "Save_Btm"
        Me.Save_Btm.Size = New System.Drawing.Size(75, 25)
        Me.Save_Btm.TabIndex = 3
        Me.Save_Btm.Text = "Save"
        Me.Save_Btm.UseVisualStyleBackColor = True
        '
        'Cancel_Btm
        '
        Me.Cancel_Btm.Location = New System.Drawing.Point(285, 112)
        Me.Cancel_Btm.Name = "Cancel_Btm"
        Me.Cancel_Btm.Size = New System.Drawing.Size(75, 25)
        Me.Cancel_Btm.TabIndex = 4
        Me.Cancel_Btm.Text = "Cancel"
        Me.Cancel_Btm.UseVisualStyleBackColor = True
        '
        'NewAccount_Frm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ClientSize = New System.Drawing.Size(374, 149)
        Me.Controls.Add(Me.Account_Lbl)
        Me.Controls.Add(Me.Account_Txt)
        Me.Controls.Add(Me.AccDesc_Lbl)
        Me.Controls.Add(Me.AccDesc_Txt)
        Me.Controls.Add(Me.Parent_Lbl)
        Me.Controls.Add(Me.Parent_Cbx)
        Me.Controls.Add(Me.Save_Btm)
        Me.Controls.Add(Me.Cancel_Btm)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NewAccount_Frm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "New Expense Account"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Account_Lbl As System.Windows.Forms.Label
    Friend WithEvents Account_Txt As System.Windows.Forms.TextBox
    Friend WithEvents AccDesc_Lbl As System.Windows.Forms.Label
    Friend WithEvents AccDesc_Txt As System.Windows.Forms.TextBox
    Friend WithEvents Parent_Lbl As System.Windows.Forms.Label
    Friend WithEvents Parent_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents Save_Btm As System.Windows.Forms.Button
    Friend WithEvents Cancel_Btm As System.Windows.Forms.Button
End Class
