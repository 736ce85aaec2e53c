<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class License_Frm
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
        'Ok_Btm
        '
        Me.Ok_Btm.Location = New System.Drawing.Point(346, 171)
        Me.Ok_Btm.Name = "Ok_Btm"
        Me.Ok_Btm.Size = New System.Drawing.Size(66, 24)
        Me.Ok_Btm.TabIndex = 0
        Me.Ok_Btm.Text = "Ok"
        Me.Ok_Btm.UseVisualStyleBackColor = True
        '
        'License_Frm
        '
        Me.AcceptButton = Me.Ok_Btm
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Ok_Btm
        Me.ClientSize = New System.Drawing.Size(424, 207)
        Me.Controls.Add(Me.Ok_Btm)
        Me.Controls.Add(Me.Terms_Txt)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "License_Frm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "License Agreement"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Terms_Txt As System.Windows.Forms.TextBox
    Friend WithEvents Ok_Btm As System.Windows.Forms.Button
End Class
