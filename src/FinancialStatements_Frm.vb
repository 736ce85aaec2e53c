' Declares the controls and public settings of a Windows Forms financial statements form, as one
' part of a partial class. The WithEvents fields hold toolstrip buttons, menu items, grid columns,
' panels and labels, so handlers in any part of the class can bind to their events with Handles
' clauses. The public fields hold report state such as fiscal year, number format, decimals,
' per-level colors and expand level. Because they are Public, any code holding the form instance
' can read or set them.
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.PowerPacks
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Math
Imports ADODB
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FinancialStatements_Frm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' If a WithEvents field is reassigned, VB detaches its Handles-bound handlers from the old
    ''' object and attaches them to the new one.
    ''' </summary>
    Friend WithEvents ExpandLevel3_Btm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpandLevel4_Btm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AccountsOnly_Mitem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Hideselecteditems_CMItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeepOnlySelectedItemsCMItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AccountsOnly_CMItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Parent_ and Parent are separate column fields, as are Expanxed and Expanded, and each is
    ''' reached only by its exact name.
    ''' </summary>
    Friend WithEvents Parent_ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Expanxed As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Acc_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Account As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Acc_Desc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LevelA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Level As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Type As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Parent As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Expanded As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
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
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents CopyAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyAllWithHeaders As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopySelectedOnly As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' String fields start as Nothing, so reading FiscalYear, FilterStatType or NumFormat before it
    ''' is assigned yields Nothing.
    ''' </summary>
    Public FiscalYear As String
    Public AccFiltered As Boolean
    Public FilterStatType As String
    Public NumFormat As String
    ''' <summary>
    ''' Decimals starts at 0, and ExpandLevel below does too, until code assigns a value.
    ''' </summary>
    Public Decimals As Integer
    Public ShowAsCurr As Boolean
    ''' <summary>
    ''' The Boolean flags here and below, including FormLoaded and AutoRefresh, hold False until
    ''' they are set.
    ''' </summary>
    Public ExcludeZeros As Boolean

    ''' <summary>
    ''' The trailing As String applies to every name in the list, so all four fields are String;
    ''' each Color list below works the same way.
    ''' </summary>
    Public Table1, Table2, Type1, Type2 As String

    Public ViewStatus As String
    Public The_Form As Form
    Public Level1Color, Level2Color, Level3Color, Level4Color As Color
    Public ReportNumAlignment As String
    Public Level1FontColor, Level2FontColor, Level3FontColor As Color
    Public Level4FontColor, PLCalcColor, PLCalcFontColor As Color
    Public ExpandLevel As Integer
    Public AccountsOnly As Boolean
    Public FormLoaded As Boolean
    Public AutoRefresh As Boolean
    ''' <summary>
    ''' Private to the class but shared by all its partial parts; multiplying by this Double raises
    ''' a value by a tenth, for example 10 becomes 11.
    ''' </summary>
    Private Const FontAdjustmentFactor As Double = 1.1
End Class
