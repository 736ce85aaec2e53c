<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LicenseTrial_Frm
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
        Me.Terms_Txt = New System.Windows.Forms.TextBox()
        Me.Trial_Lbl = New System.Windows.Forms.Label()
        Me.Ok_Btm = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Terms_Txt
        '
        Me.Terms_Txt.BackColor = System.Drawing.Color.White
        Me.Terms_Txt.Location = New System.Drawing.Point(12, 12)
        Me.Terms_Txt.Multiline = True
        Me.Terms_Txt.Name = "Terms_Txt"
        Me.Terms_Txt.ReadOnly = True
        Me.Terms_Txt.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Terms_Txt.Size = New System.Drawing.Size(400, 150)
        Me.Terms_Txt.TabIndex = 1
        Me.Terms_Txt.TabStop = False
        Me.Terms_Txt.Text = "ELLEVIO is a Copyright of Sample Vendor Co.. All rights reserved."
        '
        'Trial_Lbl
        '
        Me.Trial_Lbl.AutoSize = True
        Me.Trial_Lbl.Location = New System.Drawing.Point(12, 176)
        Me.Trial_Lbl.Name = "Trial_Lbl"
        Me.Trial_Lbl.Size = New System.Drawing.Size(70, 13)
        Me.Trial_Lbl.TabIndex = 2
        Me.Trial_Lbl.Text = "Trial period:"
        '
        'Ok_Btm
        '
        Me.Ok_Btm.Location = New System.Drawing.Point(346, 171)
        Me.Ok_Btm.Name = "Ok_Btm"
        Me.Ok_Btm.Size = New System.Drawing.Size(66, 24)
        Me.Ok_Btm.TabIndex = 0
        Me.Ok_Btm.Text = "Ok"
        Me.Ok_Btm.UseVisualStyleBackColor = True
        '
        'LicenseTrial_Frm
        '
        Me.AcceptButton = Me.Ok_Btm
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Ok_Btm
        Me.ClientSize = New System.Drawing.Size(424, 207)
        Me.Controls.Add(Me.Trial_Lbl)
        Me.Controls.Add(Me.Ok_Btm)
        Me.Controls.Add(Me.Terms_Txt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LicenseTrial_Frm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "License Agreement (Trial)"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Terms_Txt As System.Windows.Forms.TextBox
    Friend WithEvents Trial_Lbl As System.Windows.Forms.Label
    Friend WithEvents Ok_Btm As System.Windows.Forms.Button
End Class
