Partial Class Main_Frm
    Inherits System.Windows.Forms.Form

    Friend WithEvents HelpIndex_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Support_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ArrangeIconsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WindowsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CascadeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TileVerticalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TileHorizontalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents Status_Lbl As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitEntry_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Entry_Mnu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Save_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents ViewMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusBarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Save_Tsp As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintForm1 As Microsoft.VisualBasic.PowerPacks.Printing.PrintForm
    Friend WithEvents InitialSetup_Smn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Tools_Smn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Delete_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Copy_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Edit_tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportSeprator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents CheckVersion_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InfoTimer As System.Windows.Forms.Timer
#Region "Navigation toolStrip"
    Friend WithEvents Navigation_Tsp As System.Windows.Forms.ToolStrip
    Friend WithEvents FormTxt As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Back_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Home_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Close_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Snapshot_Btm As System.Windows.Forms.ToolStripButton
#End Region
#Region "Main menu toolStrip"
    Friend WithEvents Main_Tsp As System.Windows.Forms.ToolStrip
    Friend WithEvents Control_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Sales_Btm As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents SO_Btm As System.Windows.Forms.ToolStripMenuItem
#End Region

End Class
