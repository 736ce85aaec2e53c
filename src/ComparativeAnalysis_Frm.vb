' Declares the designer-side part of a Windows Forms window that compares two periods: grid
' columns, toolbar buttons, period text boxes, radio buttons and combo boxes, all held as
' WithEvents fields so event handlers can attach to them. It also holds public report settings
' (formats, level colours, flags) that any code with a reference to the form can read or set. The
' constructor must build the controls before any of these fields are used, and Dispose releases
' the designer's component container.
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ComparativeAnalysis_Frm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Parent_ and Parent, and Expanxed and Expanded, are separate column fields; changes to one do
    ''' not reach the other.
    ''' </summary>
    Friend WithEvents Parent_ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Expanxed As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Grid_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Buttons_Tsp As System.Windows.Forms.ToolStrip
    Friend WithEvents ExportToExcel_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents AutoRefresh_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Run_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Reset_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Print_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents PageSetup_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Each period has its own text box, while the combo boxes and radio buttons below are declared
    ''' for the second period only.
    ''' </summary>
    Friend WithEvents Period1_Txt As System.Windows.Forms.TextBox
    Friend WithEvents Period2_Txt As System.Windows.Forms.TextBox
    Friend WithEvents PredefinedDateP2_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents PredefinedP2_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MonthP2_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents FiscalYearP2_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents MonthP2_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Acc_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Account As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Acc_Desc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LevelA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Level As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents [Type] As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Parent As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Expanded As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CAT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CopyAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyAllWithHeaders As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopySelectedOnly As System.Windows.Forms.ToolStripMenuItem

    '-- General Access --
    Public FiscalYearP1, FiscalYearP2 As String
    ''' <summary>
    ''' Starts False, so the form counts as unfiltered until other code sets it.
    ''' </summary>
    Public AccFiltered As Boolean = False
    Public FilterStatType As String
    Public NumFormat As String
    Public Decimals As Integer
    Public ShowAsCurr As Boolean
    Public ExcludeZeros As Boolean
    ''' <summary>
    ''' One Dim line with a trailing As gives all four names the String type.
    ''' </summary>
    Public Table1, Table2, Type1, Type2 As String
    Public ViewStatus As String
    Public Level1Color As Color
    Public Level2Color As Color
    Public Level3Color As Color
    Public Level4Color As Color
    Public ReportNumAlignment As String
    Public Level1FontColor As Color
    Public Level2FontColor As Color
    Public Level3FontColor As Color
    Public Level4FontColor As Color
    Public PLCalcColor As Color
    Public PLCalcFontColor As Color
    Public ExpandLevel As Integer
    Public AccountsOnly As Boolean = False
    ''' <summary>
    ''' Stays False until other code sets it, so handlers that run while the form is still being
    ''' built can test it.
    ''' </summary>
    Public FormLoaded As Boolean = False
    Public AutoRefresh As Boolean

    ''' <summary>
    ''' Multiplying by this constant raises a value by ten percent, for example 10 becomes 11.
    ''' </summary>
    Private Const FontAdjustmentFactor As Double = 1.1

    ''' <summary>
    ''' InitializeComponent runs first, so the WithEvents control fields are not used before it sets
    ''' them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even when disposing the container throws.
        Try
            ' components can be Nothing, and is only disposed on an explicit Dispose call, not
            ' during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
