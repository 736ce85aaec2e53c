Partial Class GE_Frm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Main_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Entry_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Trans_Pnl As System.Windows.Forms.Panel
    Friend WithEvents TransID_Txt As System.Windows.Forms.TextBox
    Friend WithEvents FindTrans_Btm As System.Windows.Forms.Button
    Friend WithEvents TransNo_Lbl As System.Windows.Forms.Label
    Friend WithEvents FiscalYear_Lbl As System.Windows.Forms.Label
    Friend WithEvents TransNavigation_Pnl As System.Windows.Forms.Panel
    Friend WithEvents TransNext_Btm As System.Windows.Forms.Button
    Friend WithEvents TransLast_Btm As System.Windows.Forms.Button
    Friend WithEvents TransFirst_Btm As System.Windows.Forms.Button
    Friend WithEvents TransPrevious_Btm As System.Windows.Forms.Button
    Friend WithEvents TransNo_Txt As System.Windows.Forms.TextBox
    Friend WithEvents FiscalYear_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents TransDate_Dtp As System.Windows.Forms.DateTimePicker
    Friend WithEvents TransID_Lbl As System.Windows.Forms.Label
    Friend WithEvents TransDate_Lbl As System.Windows.Forms.Label
    Friend WithEvents TransDesc_Txt As System.Windows.Forms.TextBox
    Friend WithEvents TransDesc_Lbl As System.Windows.Forms.Label
    Friend WithEvents Dr_Pnl As System.Windows.Forms.Panel
    Friend WithEvents GridCtr_Pnl As System.Windows.Forms.Panel
    Friend WithEvents SelectDrAcc_Btm As System.Windows.Forms.Button
    Friend WithEvents PLugDrDiff_Btm As System.Windows.Forms.Button
    Friend WithEvents ClearDrGrid_Btm As System.Windows.Forms.Button
    Friend WithEvents DeleteDrRow_Btm As System.Windows.Forms.Button
    Friend WithEvents Dr_Entry As System.Windows.Forms.DataGridView
    Friend WithEvents Control_Stp As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents New_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Edit_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Copy_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Delete_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Save_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Validate_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Cancel_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Info_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtEdit As System.Windows.Forms.TextBox
    Friend WithEvents Focus_Txt As System.Windows.Forms.TextBox
    Friend WithEvents TransactionType_Lbl As System.Windows.Forms.Label
    Friend WithEvents TransactionType_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents TransTypeInfo_Lbl As System.Windows.Forms.Label
    Friend WithEvents Details_Pnl As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
