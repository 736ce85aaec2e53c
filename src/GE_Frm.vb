' Declares, for one part of a designer-generated partial Windows Forms class, the form's controls
' and a set of public fields that hold its state. The controls are Friend WithEvents fields, so
' handlers in the class can bind to them with Handles clauses, and assigning a new control to a
' field moves those handlers onto it. None of the fields has an initializer, so each starts at its
' type's default (Nothing, 0 or False) until other code sets it.
Imports System.ComponentModel
Imports System.Resources
Imports Accounting
Imports Microsoft.Office.Interop
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Data.OleDb
Imports DataGridViewAutoFilter
Imports VB = Microsoft.VisualBasic


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class GE_Frm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring a control field does not create the control, so each one stays Nothing until an
    ''' instance is assigned to it.
    ''' </summary>
    Friend WithEvents CheckNo_Txt As TextBox
    Friend WithEvents ChcekNo_Lbl As Label
    Friend WithEvents InvoiceNo_Txt As TextBox
    Friend WithEvents InvoiceNo_Lbl As Label
    Friend WithEvents Cr_Entry As DataGridView
    Friend WithEvents GridCtr2_Pnl As Panel
    Friend WithEvents SelectCrAcc_Btm As Button
    Friend WithEvents PLugCrDiff_Btm As Button
    Friend WithEvents Cr_Pnl As Panel
    Friend WithEvents CrAccount_Lbl As Label
    Friend WithEvents TotalCheck_Lbl As Label
    Friend WithEvents TotalCr_Lbl As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents TotalDr_Lbl As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents DrAccount_Lbl As Label
    Friend WithEvents txtEdit2 As TextBox
    Friend WithEvents Cr_Lbl As Label
    Friend WithEvents Dr_Lbl As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents InvoiceDueDate_Dtp As DateTimePicker
    Friend WithEvents InvoiceDueDate_Lbl As Label
    Friend WithEvents PaymentDueDate_Dtp As DateTimePicker
    Friend WithEvents PaymentDueDate_Lbl As Label
    Friend WithEvents Total_Pnl As Panel
    Friend WithEvents DeleteCrRow_Btm As Button
    Friend WithEvents ClearCrGrid_Btm As Button
    Friend WithEvents Info_Pnl As Panel
    Friend WithEvents Label2 As Label
    Friend WithEvents Origin_Lbl As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents LastUpdated_Lbl As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents CreatedBy_Lbl As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents DateCreated_Lbl As Label
    Friend WithEvents UploadFile_Btm As ToolStripButton
    Friend WithEvents Upload_Btm As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents CreditCard_Btm As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents PageSetup_Btm As ToolStripButton
    Friend WithEvents PrintPreview_Btm As ToolStripButton
    Friend WithEvents Print_Btm As ToolStripButton
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents FormHelp_Btm As ToolStripSplitButton
    Friend WithEvents EntryToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UploadFunctionToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CreditCardToolStripMenuItem As ToolStripMenuItem

    ''' <summary>
    ''' These are plain Public fields rather than properties, so any code holding the form can read
    ''' or overwrite them, and no change notification is raised.
    ''' </summary>
    Public FiscalYear As String
    Public TransMonth As Integer
    Public TransType As String
    Public TransNo As Integer
    Public Period As String
    Public OldPeriod As String
    Public TransID As String
    Public RowIndex As Integer
    ''' <summary>
    ''' Holds a reference to a grid cell rather than a copy, so it reflects the cell's later
    ''' changes.
    ''' </summary>
    Public CurrentCell As DataGridViewCell
    Public SelectionMode As Boolean
    Public NewInfo As String
    Public InfoAll As String
    ''' <summary>
    ''' Decimal keeps amounts as exact base-ten values, so summing 0.10 and 0.20 gives exactly 0.30,
    ''' which Double would not.
    ''' </summary>
    Public TotalAmounts As Decimal
    Public TransAmount As Decimal
    Public TotalDr As Decimal
    Public TotalCr As Decimal
    Public OldTaxAmount As Decimal
    Public FirstTrans As Integer
    Public LastTrans As Integer
    Public NextTrans As Integer
    Public PreviousTrans As Integer
    Public CurrTrans As Integer
    Public EditMode As Boolean

    ''' <summary>
    ''' These String fields start as Nothing rather than an empty string, so member calls such as
    ''' Length fail until they are set.
    ''' </summary>
    Public DrAccount As String
    Public CrAccount As String
    Public GridType As String
    Public CurrentTransType As String


End Class
