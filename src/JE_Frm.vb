' Declares the designer-managed half of a Windows form. It holds the labels, transaction ID text
' box, totals panel, tool strip buttons and file dialog it handles events from, plus six grid
' column objects. Public fields hold the current transaction's identifiers, period, debit and
' credit totals, navigation positions and edit state. The constructor runs InitializeComponent,
' and Dispose releases the components container before the base form cleans up.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class JE_Frm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Origin_Lbl As System.Windows.Forms.Label
    Friend WithEvents TransID_Txt As System.Windows.Forms.TextBox
    Friend WithEvents Copy_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Total_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TotalCheck_Lbl As System.Windows.Forms.Label
    Friend WithEvents TotalCr_Lbl As System.Windows.Forms.Label
    Friend WithEvents TotalDr_Lbl As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Upload_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents UploadFile_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents AccountsList_Btm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PageSetup_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintPreview_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Print_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FormHelp_Btm As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents EntryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UploadFunctionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Field initializers create these column objects, and VB runs them before the constructor
    ''' body, so the objects already exist when InitializeComponent runs; unlike the controls above
    ''' they are not WithEvents, so Handles clauses cannot bind to them.
    ''' </summary>
    Private Acc_cmb As System.Windows.Forms.DataGridViewComboBoxColumn = New System.Windows.Forms.DataGridViewComboBoxColumn
    Private Account As System.Windows.Forms.DataGridViewComboBoxColumn = New System.Windows.Forms.DataGridViewComboBoxColumn
    Private AccID As System.Windows.Forms.DataGridViewComboBoxColumn = New System.Windows.Forms.DataGridViewComboBoxColumn
    Private DrCR As System.Windows.Forms.DataGridViewComboBoxColumn = New System.Windows.Forms.DataGridViewComboBoxColumn
    Private Amount As System.Windows.Forms.DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
    Private Desc As System.Windows.Forms.DataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn

    'GLOBALS

    Public FiscalYear As String
    Public TransMonth As Integer
    Public TransType As String
    Public TransNo As Integer
    ''' <summary>
    ''' Both Period and OldPeriod are String, and neither has an initial value, so both start as
    ''' Nothing.
    ''' </summary>
    Public Period, OldPeriod As String
    Public TransID As String
    Public RowIndex As Integer
    Public NewInfo As String
    Public InfoAll As String
    Public TotalAmounts As Decimal
    Public TransAmount As Decimal
    ''' <summary>
    ''' Both totals are Decimal and start at zero, as do the other numeric fields here until code
    ''' assigns them.
    ''' </summary>
    Public TotalDr, TotalCr As Decimal
    Public BeforeEditInvSubtotal As Decimal
    Public BeforeEditInvTax As Decimal
    Public BeforeEditInvTotal As Decimal
    Public FirstTrans As Integer
    Public LastTrans As Integer
    Public NextTrans As Integer
    Public PreviousTrans As Integer
    Public CurrTrans As Integer
    Public EditMode As Boolean
    ''' <summary>
    ''' Each form instance gets its own dictionary, which starts empty and maps an Integer key to a
    ''' Decimal amount; Add with a key already present throws, while indexer assignment replaces the
    ''' value.
    ''' </summary>
    Public LineAmount As Dictionary(Of Integer, Decimal) = New Dictionary(Of Integer, Decimal)
    ''' <summary>
    ''' Origin is the only String field given a starting value, "New", so a freshly constructed form
    ''' holds that value until code changes it.
    ''' </summary>
    Public Origin As String = "New"

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is disposed only when Dispose is called explicitly (disposing is True)
            ' and the container exists; finalizer calls skip it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This sits in Finally so the base form still releases its own resources even if
            ' disposing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
