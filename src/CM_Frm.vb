' Declares the controls and public state of a Windows form: a toolbar with new, edit, delete,
' validate, save, cancel, export, print and help buttons, plus labels, panels, text boxes, a check
' box, a timer and a tooltip. Every control is declared Friend WithEvents, so handlers with a
' Handles clause bind to whatever instance the field currently holds. The public fields hold
' transaction values that any caller can read or overwrite directly, with no checks here.
Imports ADODB
Imports Microsoft.Office.Interop
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CM_Frm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents New_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Edit_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Delete_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Validate_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Save_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Cancel_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ExportToPdf_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents ExportToExcel_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DateCreated_Lbl As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CreatedBy_Lbl As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LastUpdated_Lbl As System.Windows.Forms.Label
    Friend WithEvents FindAccount_Btm As System.Windows.Forms.Button
    ''' <summary>
    ''' One ToolTip component can supply tip text for many controls on the form.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents FindCustomer_Btm As System.Windows.Forms.Button
    Friend WithEvents Control_Pnl As System.Windows.Forms.Panel
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Info_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Entry_Pnl As System.Windows.Forms.Panel
    Friend WithEvents TaxOverride_Chx As System.Windows.Forms.CheckBox
    Friend WithEvents FindTrans_Btm As System.Windows.Forms.Button
    ''' <summary>
    ''' A Windows Forms Timer raises its Tick event on the UI thread, so a handler can touch
    ''' controls directly.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Focus_Txt As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Unlike the other labels this is a LinkLabel, so it raises LinkClicked and can act as a
    ''' clickable control.
    ''' </summary>
    Friend WithEvents Tax_Lbl As System.Windows.Forms.LinkLabel
    Friend WithEvents CustomerPhoneNo_Lbl As System.Windows.Forms.Label
    Friend WithEvents CompanyPhoneNo_Lbl As System.Windows.Forms.Label
    Friend WithEvents Job_Txt As System.Windows.Forms.TextBox
    Friend WithEvents Job_Lbl As System.Windows.Forms.Label
    Friend WithEvents CustomerZipCode_Lbl As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PageSetup_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintPreview_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Print_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FormHelp_Btm As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' These plain public fields have no property wrappers, so changes raise no notification. Until
    ''' assigned, strings are Nothing, numbers 0 and booleans False.
    ''' </summary>
    Public TransType As String
    Public Period As String
    Public OldPeriod As String
    Public TransNo As Integer
    Public TransID As String
    Public RowIndex As Integer
    Public NewInfo As String
    Public InfoAll As String
    ''' <summary>
    ''' Decimal keeps base-10 precision, so sums such as 0.1 + 0.2 give exactly 0.3, unlike Double.
    ''' </summary>
    Public TotalTotals As Decimal
    Public TransTotal As Decimal
    Public TransMonth As Integer
    Public MemoSubtotal As Decimal
    Public MemoTax As Decimal
    Public MemoTotal As Decimal
    ''' <summary>
    ''' This second set of memo amounts sits beside MemoSubtotal, MemoTax and MemoTotal, so both
    ''' sets of values can be held at once.
    ''' </summary>
    Public BeforeEditMemoSubtotal As Decimal
    Public BeforeEditMemoTax As Decimal
    Public BeforeEditMemoTotal As Decimal
    Public FiscalYear As String
    Public FirstTrans As Integer
    Public LastTrans As Integer
    Public NextTrans As Integer
    Public PreviousTrans As Integer
    Public CurrTrans As Integer
    Public Status As String
    Public TimerCounter As Integer
    Public ColorAlert As Boolean
    Public EditMode As Boolean
    ''' <summary>
    ''' This array stays Nothing until assigned, so code must test for Nothing before indexing or
    ''' looping over it.
    ''' </summary>
    Private mExcelProcesses As System.Diagnostics.Process()

End Class
