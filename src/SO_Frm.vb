' Declares part of a Windows Forms form: five grid column objects, a set of public fields holding
' transaction state that other code can read and write, and a private array of process objects.
Imports System.IO.File
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.VisualBasic.ApplicationServices
Imports ELLEVIO.ELLEVIO_Functions

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SO_Frm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each of these column objects is created when the form instance is constructed, so every form
    ''' gets its own set; Desc is a combo box column while the other four are text box columns.
    ''' </summary>
    Private Item As New System.Windows.Forms.DataGridViewTextBoxColumn
    Private Qty As New System.Windows.Forms.DataGridViewTextBoxColumn
    Private UnitPrice As New System.Windows.Forms.DataGridViewTextBoxColumn
    Private Total As New System.Windows.Forms.DataGridViewTextBoxColumn
    Private Desc As New System.Windows.Forms.DataGridViewComboBoxColumn

#Region "Instantiations"

    ''' <summary>
    ''' All fields in this region are public and start at their type defaults (Nothing, 0 or False)
    ''' until other code assigns them.
    ''' </summary>
    Public TransType As String
    Public Period As String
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
    Public BeforeEditInvSubtotal As Decimal
    Public BeforeEditInvTax As Decimal
    Public BeforeEditInvTotal As Decimal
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

#End Region

    ''' <summary>
    ''' This starts as Nothing; no array exists until one is assigned.
    ''' </summary>
    Private mExcelProcesses As System.Diagnostics.Process()

End Class
