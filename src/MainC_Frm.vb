' Main window of the application, built as a partial Windows Forms class. It declares the form's
' timer, panels, buttons and image list as WithEvents fields, and keeps a few public fields for
' other code to read and set. The constructor runs InitializeComponent, and Dispose releases the
' component container before handing off to the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainC_Frm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each field is declared WithEvents, so any handler bound with a Handles clause is attached to
    ''' whatever control is assigned to the field. If the field is reassigned, the handler moves to
    ''' the new control. Until a control is assigned, the field is Nothing.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' The names pair panels such as Sales_Pnl and Reports_Pnl with matching _Btm buttons. Some
    ''' buttons appear twice with a "2" suffix, so they are separate controls that can each carry
    ''' their own handlers.
    ''' </summary>
    Friend WithEvents Main_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Sales_Pnl As System.Windows.Forms.Panel
    Friend WithEvents SalesOrder_Btm As System.Windows.Forms.Button
    Friend WithEvents Receipt_Btm As System.Windows.Forms.Button
    Friend WithEvents SalesInvoice_Btm As System.Windows.Forms.Button
    Friend WithEvents Control_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Sales_Btm As System.Windows.Forms.Button
    Friend WithEvents Entries_Btm As System.Windows.Forms.Button
    Friend WithEvents Control_Btm As System.Windows.Forms.Button
    Friend WithEvents Reports_Btm As System.Windows.Forms.Button
    Friend WithEvents Help_Btm As System.Windows.Forms.Button
    Friend WithEvents HorSelection_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Entries_Pnl As System.Windows.Forms.Panel
    Friend WithEvents JE_Btm As System.Windows.Forms.Button
    Friend WithEvents Reports_Pnl As System.Windows.Forms.Panel
    Friend WithEvents InvoicingCollection_Btm As System.Windows.Forms.Button
    Friend WithEvents AccStatement_Btm As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CustStatement_Btm As System.Windows.Forms.Button
    Friend WithEvents Analysis_Btm As System.Windows.Forms.Button
    Friend WithEvents FinancialStatements_Btm As System.Windows.Forms.Button
    Friend WithEvents GE_Btm As System.Windows.Forms.Button
    Friend WithEvents SalesAnalysis_Btm As System.Windows.Forms.Button
    Friend WithEvents Analysis_Pnl As System.Windows.Forms.Panel
    Friend WithEvents SalesAnalysis_Btm2 As System.Windows.Forms.Button
    Friend WithEvents ProfitAndLoss_Btm As System.Windows.Forms.Button
    Friend WithEvents SalesOrder_Btm2 As System.Windows.Forms.Button
    Friend WithEvents Receipt_Btm2 As System.Windows.Forms.Button
    Friend WithEvents SalesInvoice_Btm2 As System.Windows.Forms.Button
    Friend WithEvents InvoicingCollection_Btm2 As System.Windows.Forms.Button
    Friend WithEvents CustStatement_Btm2 As System.Windows.Forms.Button
    Friend WithEvents Lists_Btm As System.Windows.Forms.Button
    Friend WithEvents Lists_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Transactions_Btm As System.Windows.Forms.Button
    Friend WithEvents SalesInvoiceList_Btm As System.Windows.Forms.Button
    Friend WithEvents SalesOrderList_Btm As System.Windows.Forms.Button
    Friend WithEvents Customers_Btm As System.Windows.Forms.Button
    Friend WithEvents Accounts_Btm As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents ToDo_Btm As System.Windows.Forms.Button
    Friend WithEvents View_Btm As System.Windows.Forms.Button
    Friend WithEvents CreateNew_Btm As System.Windows.Forms.Button
    Friend WithEvents CreateNew_Pnl As System.Windows.Forms.Panel
    Friend WithEvents NewSO_Btm As System.Windows.Forms.Button
    Friend WithEvents NewRC_Btm As System.Windows.Forms.Button
    Friend WithEvents NewSI_Btm As System.Windows.Forms.Button
    Friend WithEvents NewGE_Btm As System.Windows.Forms.Button
    Friend WithEvents NewJE_Btm As System.Windows.Forms.Button
    Friend WithEvents ToDo_Pnl As System.Windows.Forms.Panel
    Friend WithEvents InitialSetup_Btm As System.Windows.Forms.Button
    Friend WithEvents VerSelection2_Pnl As System.Windows.Forms.Panel
    Friend WithEvents NewCustomer_Btm As System.Windows.Forms.Button
    Friend WithEvents NewAccount_Btm As System.Windows.Forms.Button
    Friend WithEvents VerSelection_Pnl As System.Windows.Forms.Panel
    Friend WithEvents View_Pnl As System.Windows.Forms.Panel
    Friend WithEvents ViewTopCustomers_Btm As System.Windows.Forms.Button
    Friend WithEvents ViewBS_Btm As System.Windows.Forms.Button
    Friend WithEvents ViewPnL_Btm As System.Windows.Forms.Button
    Friend WithEvents ViewChartMtlySalesr_Btm As System.Windows.Forms.Button
    Friend WithEvents ViewUnpaidSI_Btm As System.Windows.Forms.Button
    Friend WithEvents InitialSetup_Pnl As System.Windows.Forms.Panel
    Friend WithEvents CompanyInfo_Btm As System.Windows.Forms.Button
    Friend WithEvents DBConnection_Btm As System.Windows.Forms.Button
    Friend WithEvents ImportCustomers_Btm As System.Windows.Forms.Button
    Friend WithEvents ImportOB_Btm As System.Windows.Forms.Button
    Friend WithEvents FiscalYear_Btm As System.Windows.Forms.Button
    ''' <summary>
    ''' An image list holds images that controls can pick by index or key. Removing an entry can
    ''' change which image a control shows.
    ''' </summary>
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ViewUnappliedRC_Btm As System.Windows.Forms.Button
    Friend WithEvents CreditMemo_Btm2 As System.Windows.Forms.Button
    Friend WithEvents BackupRestore_Btm As System.Windows.Forms.Button
    Friend WithEvents ARAging_Btm As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents FinancialSummary_Btm As System.Windows.Forms.Button
    Friend WithEvents CustActivitySum_Btm As System.Windows.Forms.Button
    Friend WithEvents CashBalance_Btm As System.Windows.Forms.Button
    Friend WithEvents ComparitiveAnalysis_Btm As System.Windows.Forms.Button

    ''' <summary>
    ''' BtmCount starts at 0 as an Integer field with no initializer. Nothing in this class changes
    ''' it.
    ''' </summary>
    Public BtmCount As Integer
    ''' <summary>
    ''' PanelSelect has no initializer, so it is Nothing until some code assigns it. Any comparison
    ''' with it must allow for that.
    ''' </summary>
    Public PanelSelect As String
    ''' <summary>
    ''' The False initializer runs after the base Form constructor and before the body of Sub New.
    ''' The flag is therefore already False when InitializeComponent runs.
    ''' </summary>
    Public AdCompleted As Boolean = False
    ''' <summary>
    ''' These HtmlElement and HtmlElementCollection fields, together with ClickedURL, are public and
    ''' start as Nothing. Callers must check for Nothing before using any member on them.
    ''' </summary>
    Public link As HtmlElement
    Public links As HtmlElementCollection
    Public Clickedlink As HtmlElement
    Public ClickedURL As String

    ''' <summary>
    ''' InitializeComponent must run first so the WithEvents fields hold controls before any other
    ''' code touches them. Without it, every control field stays Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the container throws.
        ' This way the form's own resources are still released.
        Try
            ' disposing is True for an explicit Dispose call and False from the finalizer. Managed
            ' components are released only in the first case. components can be Nothing when no
            ' component was added to a container, hence the check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form releases its window handle and child controls here. It runs last,
            ' after the container has been disposed.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
