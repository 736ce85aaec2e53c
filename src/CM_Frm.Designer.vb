Partial Class CM_Frm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private Item As New System.Windows.Forms.DataGridViewTextBoxColumn()
    Private Desc As New System.Windows.Forms.DataGridViewTextBoxColumn()
    Private Qty As New System.Windows.Forms.DataGridViewTextBoxColumn()
    Private UnitPrice As New System.Windows.Forms.DataGridViewTextBoxColumn()
    Private Total As New System.Windows.Forms.DataGridViewTextBoxColumn()

    Public Sub New()
        InitializeComponent()
    End Sub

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

End Class
