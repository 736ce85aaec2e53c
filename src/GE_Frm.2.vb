' Partial Windows Forms form class holding construction, disposal and field setup: grid column
' objects and two public integer-to-decimal maps are created when the form is instantiated, and a
' public string starts as "New". Disposal releases the components container before the base form
' cleans up.
Partial Public Class GE_Frm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form's Dispose still runs even if releasing the
        ' container throws.
        Try
            ' The container is released only on explicit disposal, and only when it exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer

    Private Acc_cmb As New System.Windows.Forms.DataGridViewComboBoxColumn()
    ''' <summary>
    ''' Field initializers run before the constructor body, so these columns already exist when
    ''' InitializeComponent is called.
    ''' </summary>
    Private Account As New System.Windows.Forms.DataGridViewComboBoxColumn()
    Private AccID As New System.Windows.Forms.DataGridViewComboBoxColumn()
    Private Account2 As New System.Windows.Forms.DataGridViewComboBoxColumn()
    Private AccID2 As New System.Windows.Forms.DataGridViewComboBoxColumn()
    Private DrCR As New System.Windows.Forms.DataGridViewTextBoxColumn()
    Private DrCr2 As New System.Windows.Forms.DataGridViewTextBoxColumn()
    Private Amount As New System.Windows.Forms.DataGridViewTextBoxColumn()
    Private Amount2 As New System.Windows.Forms.DataGridViewTextBoxColumn()
    Private Tax As New System.Windows.Forms.DataGridViewTextBoxColumn()
    Private Total As New System.Windows.Forms.DataGridViewTextBoxColumn()
    Private Desc As New System.Windows.Forms.DataGridViewTextBoxColumn()
    Private Desc2 As New System.Windows.Forms.DataGridViewTextBoxColumn()
    Private AutoCalculateAmt As New System.Windows.Forms.DataGridViewButtonColumn()


    ''' <summary>
    ''' Both maps start empty, and reading a missing key with the indexer throws
    ''' KeyNotFoundException.
    ''' </summary>
    Public LineDrAmount As New Dictionary(Of Integer, Decimal)
    Public LineCrAmount As New Dictionary(Of Integer, Decimal)

    Public Origin As String = "New"

End Class
