' Declares the designer-side fields of a Windows Forms form: a tool strip of action and export
' buttons, panels holding transaction entry controls, navigation buttons and status labels. Each
' control field is Friend WithEvents, so handlers declared with Handles clauses in the other part
' of this partial class attach to whatever object the field holds. Alongside the controls sit
' public fields for the current transaction, its totals and its navigation positions, which any
' code holding a reference to the form can read and write directly.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SI_Frm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a new object to a WithEvents field detaches Handles-bound handlers from the old
    ''' object and attaches them to the new one, so replacing a control here rewires its events
    ''' without explicit AddHandler or RemoveHandler calls.
    ''' </summary>
    Friend WithEvents Control_Stp As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents New_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Edit_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Delete_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Validate_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Save_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Cancel_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExportToExcel_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents ExportToPdf_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Info_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Main_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Entry_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Control_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Trans_Pnl As System.Windows.Forms.Panel
    Friend WithEvents FindTrans_Btm As System.Windows.Forms.Button
    Friend WithEvents FindAccount_Btm As System.Windows.Forms.Button
    Friend WithEvents FindCustomer_Btm As System.Windows.Forms.Button
    Friend WithEvents Transaction_ID As System.Windows.Forms.Label
    Friend WithEvents FiscalYear_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents FiscalYear_Lbl As System.Windows.Forms.Label
    Friend WithEvents TransNavigation_Pnl As System.Windows.Forms.Panel
    Friend WithEvents TransNext_Btm As System.Windows.Forms.Button
    Friend WithEvents TransLast_Btm As System.Windows.Forms.Button
    Friend WithEvents TransFirst_Btm As System.Windows.Forms.Button
    Friend WithEvents TransPrevious_Btm As System.Windows.Forms.Button
    Friend WithEvents TransNo_Txt As System.Windows.Forms.TextBox
    Friend WithEvents TransDesc_Txt As System.Windows.Forms.TextBox
    Friend WithEvents TransDesc_Lbl As System.Windows.Forms.Label
    Friend WithEvents Customer_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents TransNo_Lbl As System.Windows.Forms.Label
    Friend WithEvents Customer_Lbl As System.Windows.Forms.Label
    Friend WithEvents SalesAcc_Lbl As System.Windows.Forms.Label
    Friend WithEvents SalesAcc_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents TransDate_Lbl As System.Windows.Forms.Label
    Friend WithEvents TransDate_Dtp As System.Windows.Forms.DateTimePicker
    Friend WithEvents Info_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LastUpdated_Lbl As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CreatedBy_Lbl As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DateCreated_Lbl As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Status_Lbl As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FormHelp_Btm As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' These fields are public and have no initialisers: strings start as Nothing and numbers as
    ''' zero until other code assigns them, so a reader must not assume a transaction has been
    ''' loaded.
    ''' </summary>
    Public TransType As String
    Public Period As String
    Public OldPeriod As String
    Public TransNo As Integer
    Public TransID As String
    Public RowIndex As Integer

    Public NewInfo As String
    Public InfoAll As String
    Public TotalTotals As Decimal
    Public TransTotal As Decimal
    Public InvSubtotal As Decimal
    Public InvTax As Decimal
    Public InvTotal As Decimal
    ''' <summary>
    ''' Decimal is a value type, so assigning InvTotal to BeforeEditInvTotal stores the number
    ''' itself, and later changes to InvTotal leave the saved value untouched.
    ''' </summary>
    Public BeforeEditInvSubtotal As Decimal
    Public BeforeEditInvTax As Decimal
    Public BeforeEditInvTotal As Decimal

    'FIND variables
    Public FiscalYear As String
    ''' <summary>
    ''' These Integer navigation fields default to 0, so a transaction number of zero cannot be told
    ''' apart from a position that was never set.
    ''' </summary>
    Public TransMonth As Integer
    Public FirstTrans As Integer
    Public LastTrans As Integer
    Public NextTrans As Integer
    Public PreviousTrans As Integer
    Public CurrTrans As Integer
    Public Status As String
    Public TimerCounter As Integer
    Public ColorAlert As Boolean

    'EXCEL variables
    Private mExcelProcesses() As Process

End Class
