' Holds the designer-generated half of a Windows Forms form: the control fields declared
' WithEvents, a block of public fields for the current transaction's identifiers, navigation
' positions and decimal amounts, and eight grid column objects. The constructor runs
' InitializeComponent, which must happen before any control field is used, because until then each
' one is Nothing. Dispose releases the components container only when disposing is True, and the
' Finally block ensures the base form is disposed either way.
Imports System.Data.OleDb
Imports ADODB
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Drawing.Printing
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RC_Frm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block guarantees that MyBase.Dispose runs even if disposing the container
        ' throws, so the window handle and child controls are still released.
        Try
            ' disposing is False when the call comes from the finalizer, and managed objects must
            ' not be touched then. The Nothing check covers a form with no components that needed
            ' a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these fields. Assigning a new control to one of them
    ''' detaches the handlers from the old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents Main_Pnl As System.Windows.Forms.Panel
    Friend WithEvents TransType_Lbl As System.Windows.Forms.Label
    Friend WithEvents txtEdit As TextBox
    Friend WithEvents Trans_Pnl As Panel
    Friend WithEvents Transaction_ID As Label
    Friend WithEvents FiscalYear_Cbx As ComboBox
    Friend WithEvents FiscalYear_Lbl As Label
    Friend WithEvents TransNavigation_Pnl As Panel
    Friend WithEvents TransNext_Btm As Button
    Friend WithEvents TransLast_Btm As Button
    Friend WithEvents TransFirst_Btm As Button
    Friend WithEvents TransPrevious_Btm As Button
    Friend WithEvents TransNo_Txt As TextBox
    Friend WithEvents TransDesc_Txt As TextBox
    Friend WithEvents TransDesc_Lbl As Label
    Friend WithEvents Customer_Cbx As ComboBox
    Friend WithEvents TransNo_Lbl As Label
    Friend WithEvents Customer_Lbl As Label
    Friend WithEvents CashAcc_Lbl As Label
    Friend WithEvents CashAcc_Cbx As ComboBox
    Friend WithEvents TransDate_Lbl As Label
    Friend WithEvents TransDate_Dtp As DateTimePicker
    Friend WithEvents CashApplication_Pnl As Panel
    Friend WithEvents CustomerBank_Txt As TextBox
    Friend WithEvents CustomerBank_Lbl As Label
    Friend WithEvents DueDate_Dtp As DateTimePicker
    Friend WithEvents DueDate_Lbl As Label
    Friend WithEvents CheckNo_Txt As TextBox
    Friend WithEvents CheckNo_Lbl As Label
    Friend WithEvents DG_Entry As DataGridView
    Friend WithEvents ReceiptType_Lbl As Label
    Friend WithEvents ReceiptType_Cbx As ComboBox
    Friend WithEvents Amount_Txt As TextBox
    Friend WithEvents Amount_Lbl As Label
    Friend WithEvents GridCtr_Pnl As Panel
    Friend WithEvents AutoApply_Btm As Button
    Friend WithEvents Reset_Btm As Button
    Friend WithEvents FindTrans_Btm As Button
    Friend WithEvents Info_Pnl As Panel
    Friend WithEvents Label5 As Label
    Friend WithEvents LastUpdated_Lbl As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents CreatedBy_Lbl As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents DateCreated_Lbl As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Status_Lbl As Label
    Friend WithEvents Control_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Entry_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Details_Pnl As System.Windows.Forms.Panel
    Friend WithEvents FindAccount_Btm As System.Windows.Forms.Button
    Friend WithEvents FindCustomer_Btm As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Dr_Lbl As System.Windows.Forms.Label
    Friend WithEvents Control_Stp As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents New_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Edit_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Delete_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Validate_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Save_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Cancel_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents ProgressBar1 As ToolStripProgressBar
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents Info_Btm As ToolStripButton
    Friend WithEvents ReceiptNo_Txt As TextBox
    Friend WithEvents ReceiptNo_Lbl As Label
    Friend WithEvents ReceiptDate_Dtp As DateTimePicker
    Friend WithEvents ReceiptDate_Lbl As Label
    Friend WithEvents Focus_Txt As TextBox
    Friend WithEvents TransID_Txt As TextBox
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents PageSetup_Btm As ToolStripButton
    Friend WithEvents PrintPreview_Btm As ToolStripButton
    Friend WithEvents Print_Btm As ToolStripButton
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents FormHelp_Btm As ToolStripSplitButton
    Friend WithEvents EntryToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UploadFunctionToolStripMenuItem As ToolStripMenuItem

    ''' <summary>
    ''' Being Public, these fields can be read or set from outside the form. Nothing here
    ''' initialises them, so the strings start as Nothing and the Integer and Decimal fields start
    ''' at zero.
    ''' </summary>
    Public FiscalYear As String
    Public TransType As String
    Public TransNo As Integer
    Public TransID As String
    Public Period As String
    Public OldPeriod As String
    Public RowIndex As Integer
    Public TransMonth As Integer
    ''' <summary>
    ''' Setting False explicitly gives the same value as the Boolean default, so EditMode and
    ''' AutoEdit both start False.
    ''' </summary>
    Public EditMode As Boolean = False
    Public AutoEdit As Boolean = False
    Public Status As String
    Public NewInfo As String
    Public InfoAll As String
    Public TotalAmounts As Decimal
    Public TransAmount As Decimal
    Public TotalDr As Decimal
    Public TotalCr As Decimal
    Public BeforeEditTransAmount As Decimal
    Public AppliedAmount As Decimal
    Public Applied As Decimal
    Public UnappliedAmount As Decimal
    Public CurrentCellAmt As Decimal
    Public Validation As Decimal
    ''' <summary>
    ''' The dictionary is created with the form, so it is never Nothing. It maps an Integer key to a
    ''' Decimal. Dictionary.Add throws on a duplicate key, while assigning through the indexer
    ''' overwrites the existing value.
    ''' </summary>
    Public BeforeEditInvAmount As New Dictionary(Of Integer, Decimal)()
    ''' <summary>
    ''' All four Integers are declared on one line and each starts at zero. A zero value cannot be
    ''' told apart from a real position of zero without another flag.
    ''' </summary>
    Public FirstTrans, LastTrans, NextTrans, PreviousTrans As Integer
    Public CurrTrans As Integer
    ''' <summary>
    ''' Dim at class level makes these column fields Private. Each column object is created once per
    ''' form instance, and a DataGridViewColumn can belong to only one grid at a time; adding it to
    ''' a second grid throws.
    ''' </summary>
    Dim Selection As New DataGridViewCheckBoxColumn
    Dim InvoiceNo As New DataGridViewTextBoxColumn
    Dim InvTransID As New DataGridViewTextBoxColumn
    Dim InvDate As New DataGridViewTextBoxColumn
    Dim InvDueDate As New DataGridViewTextBoxColumn
    Dim Amount As New DataGridViewTextBoxColumn
    Dim Balance As New DataGridViewTextBoxColumn
    Dim AmtRec As New DataGridViewTextBoxColumn

    ''' <summary>
    ''' A custom constructor in a designer form must still call InitializeComponent first, or every
    ''' control field above stays Nothing and its event handlers are never attached.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
