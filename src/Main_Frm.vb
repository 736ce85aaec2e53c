Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Threading
Imports Excel = Microsoft.Office.Interop.Excel
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports ADODB
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main_Frm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each menu item field is declared WithEvents, so a method with a Handles clause naming the
    ''' field is attached when a control is assigned to it and detached when the field is reassigned
    ''' or set to Nothing. Swapping one of these controls at run time therefore moves its handlers
    ''' along with it. Friend access lets other code in the same assembly reach them.
    ''' </summary>
    Friend WithEvents Print_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintPreview_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PageSetup_Tsm As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ToolStripSeparator only draws a dividing line between its neighbouring items and raises no
    ''' click action of its own.
    ''' </summary>
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Exit_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Cancel_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Back_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Home_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Validate_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToExcel_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToPDF_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Reverse_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewJE_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewGE_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents View_Btm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewChartMtlySalesr_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewTopCustomers_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewUnpaidSI_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewBS_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewPnL_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewUnappliedRC_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InitialSetup_Btm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompanyInfo_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FiscalYear_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportCustomers_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportOB_Tsm As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' An ImageList holds images by index and by key, and controls that draw from it look them up
    ''' that way, so reordering or removing its images changes which picture an existing index
    ''' shows.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Run_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Documentation_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DBConnection_Tsm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Unlike the menu items above, a ToolStripDropDownButton shows its DropDownItems collection
    ''' when clicked. Items added to that collection at run time stay listed until something removes
    ''' them explicitly.
    ''' </summary>
    Friend WithEvents OpenedForms_Btm As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents CM_Btm2 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Setting Value outside Minimum to Maximum throws ArgumentOutOfRangeException, so any progress
    ''' figure must be clamped before it is assigned.
    ''' </summary>
    Friend WithEvents Updates_PB As System.Windows.Forms.ToolStripProgressBar
    ''' <summary>
    ''' These items are WithEvents like the earlier ones, so the same rule holds: reassigning a
    ''' field rewires every Handles clause that names it.
    ''' </summary>
    Friend WithEvents BackupRestore_Btm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ARAging_Btm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FinancialSummary_Btm As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ToolStripButton sits directly on its strip and raises Click without opening a drop-down,
    ''' unlike the surrounding menu items.
    ''' </summary>
    Friend WithEvents DirectedHelp_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents CustActivitySum_Btm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CashBalance_Btm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Comparative_Analysis_Btm As System.Windows.Forms.ToolStripMenuItem

#Region "Declarations"
    ''' <summary>
    ''' These public fields start at 0, or Nothing for Tip. Any code that can reach the form may
    ''' overwrite them, and nothing here checks the values.
    ''' </summary>
    Public SaveCounter As Integer
    ''' <summary>
    ''' Tip starts as Nothing, not an empty string, until something assigns it.
    ''' </summary>
    Public Tip As String
    ''' <summary>
    ''' Tip_Index has no bounds of its own, so any code that uses it to index a list must check it
    ''' against that list's count before reading.
    ''' </summary>
    Public Tip_Index As Integer
    ''' <summary>
    ''' InfoTimerX is also unbounded. With Visual Basic's default integer overflow checking,
    ''' incrementing it past Integer.MaxValue (2,147,483,647) throws OverflowException rather than
    ''' wrapping to a negative number.
    ''' </summary>
    Public InfoTimerX As Integer

    ''' <summary>
    ''' This is private and starts at 0; only code inside this class changes it.
    ''' </summary>
    Private m_ChildFormNumber As Integer
#End Region

End Class
