' Declares a Windows form that keeps three ready-made sets of grid text columns, one each for
' sales-status, invoicing and receipt layouts, along with public state for totals, a date filter,
' currency formatting, auto-refresh and load status. Field initializers build every column and
' read the auto-refresh setting before the constructor calls InitializeComponent. Dispose releases
' the component container and then always hands off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InvoicingCollection_Frm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if releasing the components
        ' throws.
        Try
            ' Managed components are released only on an explicit Dispose call (disposing True),
            ' and only if the container was ever created.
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
    ''' Because these are declared WithEvents, handler methods can attach to them with Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents NoDate_Rbn As System.Windows.Forms.RadioButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyAllWithHeaders As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopySelectedOnly As System.Windows.Forms.ToolStripMenuItem

    'Report Colunm Name Definitions
    'Sales Status Column Names
    Public TransDate As New DataGridViewTextBoxColumn()
    ''' <summary>
    ''' Each column object is created as the form instance is built, so every form gets its own
    ''' columns. A DataGridView column can belong to only one grid at a time.
    ''' </summary>
    Public OrderDate As New DataGridViewTextBoxColumn()
    Public SO_ID As New DataGridViewTextBoxColumn()
    Public So_No As New DataGridViewTextBoxColumn()
    Public InvoiceDate As New DataGridViewTextBoxColumn()
    Public SI_ID As New DataGridViewTextBoxColumn()
    Public SI_No As New DataGridViewTextBoxColumn()
    Public Customer As New DataGridViewTextBoxColumn()
    Public StatusCol As New DataGridViewTextBoxColumn()
    Public Total As New DataGridViewTextBoxColumn()

    'Invoicing Column Names
    Public TransDateSI As New DataGridViewTextBoxColumn()
    Public Invoice_IDSI As New DataGridViewTextBoxColumn()
    Public InvoiceDateSI As New DataGridViewTextBoxColumn()
    Public Invoice_NoSI As New DataGridViewTextBoxColumn()
    Public CustomerSI As New DataGridViewTextBoxColumn()
    Public StatusColSI As New DataGridViewTextBoxColumn()
    Public ReceiptID As New DataGridViewTextBoxColumn()
    Public DueDate As New DataGridViewTextBoxColumn()
    Public TotalSI As New DataGridViewTextBoxColumn()
    Public AmtInvoicedCol As New DataGridViewTextBoxColumn()
    Public Receipt As New DataGridViewTextBoxColumn()
    Public BalanceCol As New DataGridViewTextBoxColumn()

    'Receipt Column Names
    Public TransDateRC As New DataGridViewTextBoxColumn()
    Public Receipt_ID As New DataGridViewTextBoxColumn()
    Public ReceiptNo As New DataGridViewTextBoxColumn()
    Public ReceiptDate As New DataGridViewTextBoxColumn()
    Public ReceiptIDRC As New DataGridViewTextBoxColumn()
    Public ReceiptDateRC As New DataGridViewTextBoxColumn()
    Public CustomerRC As New DataGridViewTextBoxColumn()
    Public ReceiptType As New DataGridViewTextBoxColumn()
    Public StatusColRC As New DataGridViewTextBoxColumn()
    Public Invoice_IDRC As New DataGridViewTextBoxColumn()
    Public InvoiceDateRC As New DataGridViewTextBoxColumn()
    Public Invoice_NoRC As New DataGridViewTextBoxColumn()
    Public Received As New DataGridViewTextBoxColumn()
    Public Applied As New DataGridViewTextBoxColumn()
    Public Unapplied As New DataGridViewTextBoxColumn()

    Public Status As String
    ''' <summary>
    ''' This is read from Settings once, when the form is constructed. Later changes to the setting
    ''' do not reach an existing form.
    ''' </summary>
    Public AutoRefresh As Boolean = Settings.AutoRefresh
    ''' <summary>
    ''' All four totals start at zero.
    ''' </summary>
    Public AmtInvoiced, AmtReceived, Balance, OverAllTotal As Decimal
    Public FromDate As String
    Public NewInfo As String
    Public FormLoaded As Boolean = False
    Public CurrFormat As String
    Public Decimals As Integer
    Public ShowAsCurr As Boolean

    ''' <summary>
    ''' Field initializers have already run by this point, so the columns exist before
    ''' InitializeComponent builds the designer controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
