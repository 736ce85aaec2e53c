<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FinancialSummary_Frm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.FiscalYear_Cbx = New System.Windows.Forms.ComboBox()
        Me.Month_Cbx = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Control_Pnl = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Assets_Lbl = New System.Windows.Forms.Label()
        Me.AssetsAmt_Lbl = New System.Windows.Forms.Label()
        Me.LiabilitiesAmt_Lbl = New System.Windows.Forms.Label()
        Me.Liabilities_Lbl = New System.Windows.Forms.Label()
        Me.EquityAmt_Lbl = New System.Windows.Forms.Label()
        Me.Equity_Lbl = New System.Windows.Forms.Label()
        Me.REAmt_Lbl = New System.Windows.Forms.Label()
        Me.RE_Lbl = New System.Windows.Forms.Label()
        Me.CapitalAmt_Lbl = New System.Windows.Forms.Label()
        Me.Capital_Lbl = New System.Windows.Forms.Label()
        Me.BS_Frm = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Expenses_Lbl = New System.Windows.Forms.Label()
        Me.ExpensesAmt_Lbl = New System.Windows.Forms.Label()
        Me.NetProfit_Lbl = New System.Windows.Forms.Label()
        Me.NetProfitAmt_Lbl = New System.Windows.Forms.Label()
        Me.Sales_Lbl = New System.Windows.Forms.Label()
        Me.SalesAmt_Lbl = New System.Windows.Forms.Label()
        Me.COS_Lbl = New System.Windows.Forms.Label()
        Me.COSAmt_Lbl = New System.Windows.Forms.Label()
        Me.GM_Lbl = New System.Windows.Forms.Label()
        Me.GMAmt_Lbl = New System.Windows.Forms.Label()
        Me.DG_Report = New System.Windows.Forms.DataGridView()
        Me.Group = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Balance = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Control_Pnl.SuspendLayout()
        Me.BS_Frm.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.DG_Report, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FiscalYear_Cbx
        '
        Me.FiscalYear_Cbx.DropDownHeight = 100
        Me.FiscalYear_Cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FiscalYear_Cbx.DropDownWidth = 100
        Me.FiscalYear_Cbx.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FiscalYear_Cbx.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FiscalYear_Cbx.ForeColor = System.Drawing.Color.Black
        Me.FiscalYear_Cbx.FormattingEnabled = True
        Me.FiscalYear_Cbx.IntegralHeight = False
        Me.FiscalYear_Cbx.ItemHeight = 13
        Me.FiscalYear_Cbx.Location = New System.Drawing.Point(95, 24)
        Me.FiscalYear_Cbx.Name = "FiscalYear_Cbx"
        Me.FiscalYear_Cbx.Size = New System.Drawing.Size(89, 21)
        Me.FiscalYear_Cbx.TabIndex = 19
        '
        'Month_Cbx
        '
        Me.Month_Cbx.DropDownHeight = 100
        Me.Month_Cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Month_Cbx.DropDownWidth = 100
        Me.Month_Cbx.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Month_Cbx.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Month_Cbx.ForeColor = System.Drawing.Color.Black
        Me.Month_Cbx.FormattingEnabled = True
        Me.Month_Cbx.IntegralHeight = False
        Me.Month_Cbx.ItemHeight = 13
        Me.Month_Cbx.Location = New System.Drawing.Point(299, 24)
        Me.Month_Cbx.Name = "Month_Cbx"
        Me.Month_Cbx.Size = New System.Drawing.Size(95, 21)
        Me.Month_Cbx.TabIndex = 18
        '
        'Label7
        '
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(22, 28)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 12)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "Fiscal Year"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Control_Pnl
        '
        Me.Control_Pnl.BackColor = System.Drawing.Color.LightGray
        Me.Control_Pnl.Controls.Add(Me.Label1)
        Me.Control_Pnl.Controls.Add(Me.Label7)
        Me.Control_Pnl.Controls.Add(Me.Month_Cbx)
        Me.Control_Pnl.Controls.Add(Me.FiscalYear_Cbx)
        Me.Control_Pnl.Location = New System.Drawing.Point(0, 0)
        Me.Control_Pnl.Name = "Control_Pnl"
        Me.Control_Pnl.Size = New System.Drawing.Size(1436, 73)
        Me.Control_Pnl.TabIndex = 120
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(244, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 12)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Month"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Assets_Lbl
        '
        Me.Assets_Lbl.BackColor = System.Drawing.Color.PowderBlue
        Me.Assets_Lbl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Assets_Lbl.Font = New System.Drawing.Font("Calibri Light", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Assets_Lbl.Location = New System.Drawing.Point(22, 17)
        Me.Assets_Lbl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Assets_Lbl.Name = "Assets_Lbl"
        Me.Assets_Lbl.Size = New System.Drawing.Size(132, 30)
        Me.Assets_Lbl.TabIndex = 121
        Me.Assets_Lbl.Text = "ASSETS"
        Me.Assets_Lbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'AssetsAmt_Lbl
        '
        Me.AssetsAmt_Lbl.BackColor = System.Drawing.Color.PowderBlue
        Me.AssetsAmt_Lbl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.AssetsAmt_Lbl.Font = New System.Drawing.Font("Calibri Light", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AssetsAmt_Lbl.Location = New System.Drawing.Point(154, 17)
        Me.AssetsAmt_Lbl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.AssetsAmt_Lbl.Name = "AssetsAmt_Lbl"
        Me.AssetsAmt_Lbl.Size = New System.Drawing.Size(233, 30)
        Me.AssetsAmt_Lbl.TabIndex = 122
        Me.AssetsAmt_Lbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LiabilitiesAmt_Lbl
        '
        Me.LiabilitiesAmt_Lbl.BackColor = System.Drawing.Color.PowderBlue
        Me.LiabilitiesAmt_Lbl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LiabilitiesAmt_Lbl.Font = New System.Drawing.Font("Calibri Light", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LiabilitiesAmt_Lbl.Location = New System.Drawing.Point(154, 60)
        Me.LiabilitiesAmt_Lbl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LiabilitiesAmt_Lbl.Name = "LiabilitiesAmt_Lbl"
        Me.LiabilitiesAmt_Lbl.Size = New System.Drawing.Size(233, 30)
        Me.LiabilitiesAmt_Lbl.TabIndex = 124
        Me.LiabilitiesAmt_Lbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Liabilities_Lbl
        '
        Me.Liabilities_Lbl.BackColor = System.Drawing.Color.PowderBlue
        Me.Liabilities_Lbl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Liabilities_Lbl.Font = New System.Drawing.Font("Calibri Light", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Liabilities_Lbl.Location = New System.Drawing.Point(22, 60)
        Me.Liabilities_Lbl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Liabilities_Lbl.Name = "Liabilities_Lbl"
        Me.Liabilities_Lbl.Size = New System.Drawing.Size(132, 30)
        Me.Liabilities_Lbl.TabIndex = 123
        Me.Liabilities_Lbl.Text = "LIABILITIES"
        Me.Liabilities_Lbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'EquityAmt_Lbl
        '
        Me.EquityAmt_Lbl.BackColor = System.Drawing.Color.PowderBlue
        Me.EquityAmt_Lbl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.EquityAmt_Lbl.Font = New System.Drawing.Font("Calibri Light", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.EquityAmt_Lbl.Location = New System.Drawing.Point(154, 104)
        Me.EquityAmt_Lbl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.EquityAmt_Lbl.Name = "EquityAmt_Lbl"
        Me.EquityAmt_Lbl.Size = New System.Drawing.Size(233, 30)
        Me.EquityAmt_Lbl.TabIndex = 126
        Me.EquityAmt_Lbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Equity_Lbl
        '
        Me.Equity_Lbl.BackColor = System.Drawing.Color.PowderBlue
        Me.Equity_Lbl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Equity_Lbl.Font = New System.Drawing.Font("Calibri Light", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Equity_Lbl.Location = New System.Drawing.Point(22, 104)
        Me.Equity_Lbl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Equity_Lbl.Name = "Equity_Lbl"
        Me.Equity_Lbl.Size = New System.Drawing.Size(132, 30)
        Me.Equity_Lbl.TabIndex = 125
        Me.Equity_Lbl.Text = "EQUITY"
        Me.Equity_Lbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'REAmt_Lbl
        '
        Me.REAmt_Lbl.BackColor = System.Drawing.Color.Cyan
        Me.REAmt_Lbl.Font = New System.Drawing.Font("Calibri Light", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.REAmt_Lbl.Location = New System.Drawing.Point(206, 194)
        Me.REAmt_Lbl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.REAmt_Lbl.Name = "REAmt_Lbl"
        Me.REAmt_Lbl.Size = New System.Drawing.Size(181, 30)
        Me.REAmt_Lbl.TabIndex = 128
        Me.REAmt_Lbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RE_Lbl
        '
        Me.RE_Lbl.BackColor = System.Drawing.Color.Cyan
        Me.RE_Lbl.Font = New System.Drawing.Font("Calibri Light", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RE_Lbl.Location = New System.Drawing.Point(66, 194)
        Me.RE_Lbl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.RE_Lbl.Name = "RE_Lbl"
        Me.RE_Lbl.Size = New System.Drawing.Size(141, 30)
        Me.RE_Lbl.TabIndex = 127
        Me.RE_Lbl.Text = "RETAINED EARNINGS"
        Me.RE_Lbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CapitalAmt_Lbl
        '
        Me.CapitalAmt_Lbl.BackColor = System.Drawing.Color.Cyan
        Me.CapitalAmt_Lbl.Font = New System.Drawing.Font("Calibri Light", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CapitalAmt_Lbl.Location = New System.Drawing.Point(206, 149)
        Me.CapitalAmt_Lbl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.CapitalAmt_Lbl.Name = "CapitalAmt_Lbl"
        Me.CapitalAmt_Lbl.Size = New System.Drawing.Size(181, 30)
        Me.CapitalAmt_Lbl.TabIndex = 130
        Me.CapitalAmt_Lbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Capital_Lbl
        '
        Me.Capital_Lbl.BackColor = System.Drawing.Color.Cyan
        Me.Capital_Lbl.Font = New System.Drawing.Font("Calibri Light", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Capital_Lbl.Location = New System.Drawing.Point(66, 149)
        Me.Capital_Lbl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Capital_Lbl.Name = "Capital_Lbl"
        Me.Capital_Lbl.Size = New System.Drawing.Size(141, 30)
        Me.Capital_Lbl.TabIndex = 129
        Me.Capital_Lbl.Text = "CAPITAL"
        Me.Capital_Lbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BS_Frm
        '
        Me.BS_Frm.BackColor = System.Drawing.Color.LightGray
        Me.BS_Frm.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.BS_Frm.Controls.Add(Me.Assets_Lbl)
        Me.BS_Frm.Controls.Add(Me.CapitalAmt_Lbl)
        Me.BS_Frm.Controls.Add(Me.AssetsAmt_Lbl)
        Me.BS_Frm.Controls.Add(Me.Capital_Lbl)
        Me.BS_Frm.Controls.Add(Me.Liabilities_Lbl)
        Me.BS_Frm.Controls.Add(Me.REAmt_Lbl)
        Me.BS_Frm.Controls.Add(Me.LiabilitiesAmt_Lbl)
        Me.BS_Frm.Controls.Add(Me.RE_Lbl)
        Me.BS_Frm.Controls.Add(Me.Equity_Lbl)
        Me.BS_Frm.Controls.Add(Me.EquityAmt_Lbl)
        Me.BS_Frm.Location = New System.Drawing.Point(29, 91)
        Me.BS_Frm.Margin = New System.Windows.Forms.Padding(2)
        Me.BS_Frm.Name = "BS_Frm"
        Me.BS_Frm.Size = New System.Drawing.Size(425, 250)
        Me.BS_Frm.TabIndex = 131
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.LightGray
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Expenses_Lbl)
        Me.Panel1.Controls.Add(Me.ExpensesAmt_Lbl)
        Me.Panel1.Controls.Add(Me.NetProfit_Lbl)
        Me.Panel1.Controls.Add(Me.NetProfitAmt_Lbl)
        Me.Panel1.Controls.Add(Me.Sales_Lbl)
        Me.Panel1.Controls.Add(Me.SalesAmt_Lbl)
        Me.Panel1.Controls.Add(Me.COS_Lbl)
        Me.Panel1.Controls.Add(Me.COSAmt_Lbl)
        Me.Panel1.Controls.Add(Me.GM_Lbl)
        Me.Panel1.Controls.Add(Me.GMAmt_Lbl)
        Me.Panel1.Location = New System.Drawing.Point(529, 91)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(425, 250)
        Me.Panel1.TabIndex = 132
        '
        'Expenses_Lbl
        '
        Me.Expenses_Lbl.BackColor = System.Drawing.Color.PowderBlue
        Me.Expenses_Lbl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Expenses_Lbl.Font = New System.Drawing.Font("Calibri Light", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Expenses_Lbl.Location = New System.Drawing.Point(24, 151)
        Me.Expenses_Lbl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Expenses_Lbl.Name = "Expenses_Lbl"
        Me.Expenses_Lbl.Size = New System.Drawing.Size(132, 30)
        Me.Expenses_Lbl.TabIndex = 129
        Me.Expenses_Lbl.Text = "EXPENSES"
        Me.Expenses_Lbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ExpensesAmt_Lbl
        '
        Me.ExpensesAmt_Lbl.BackColor = System.Drawing.Color.PowderBlue
        Me.ExpensesAmt_Lbl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ExpensesAmt_Lbl.Font = New System.Drawing.Font("Calibri Light", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExpensesAmt_Lbl.Location = New System.Drawing.Point(156, 151)
        Me.ExpensesAmt_Lbl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ExpensesAmt_Lbl.Name = "ExpensesAmt_Lbl"
        Me.ExpensesAmt_Lbl.Size = New System.Drawing.Size(233, 30)
        Me.ExpensesAmt_Lbl.TabIndex = 130
        Me.ExpensesAmt_Lbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NetProfit_Lbl
        '
        Me.NetProfit_Lbl.BackColor = System.Drawing.Color.LightSkyBlue
        Me.NetProfit_Lbl.Font = New System.Drawing.Font("Calibri Light", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NetProfit_Lbl.Location = New System.Drawing.Point(24, 195)
        Me.NetProfit_Lbl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.NetProfit_Lbl.Name = "NetProfit_Lbl"
        Me.NetProfit_Lbl.Size = New System.Drawing.Size(132, 30)
        Me.NetProfit_Lbl.TabIndex = 127
        Me.NetProfit_Lbl.Text = "NET PROFIT"
        Me.NetProfit_Lbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NetProfitAmt_Lbl
        '
        Me.NetProfitAmt_Lbl.BackColor = System.Drawing.Color.LightSkyBlue
        Me.NetProfitAmt_Lbl.Font = New System.Drawing.Font("Calibri Light", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NetProfitAmt_Lbl.Location = New System.Drawing.Point(156, 195)
        Me.NetProfitAmt_Lbl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.NetProfitAmt_Lbl.Name = "NetProfitAmt_Lbl"
        Me.NetProfitAmt_Lbl.Size = New System.Drawing.Size(233, 30)
        Me.NetProfitAmt_Lbl.TabIndex = 128
        Me.NetProfitAmt_Lbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Sales_Lbl
        '
        Me.Sales_Lbl.BackColor = System.Drawing.Color.PowderBlue
        Me.Sales_Lbl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Sales_Lbl.Font = New System.Drawing.Font("Calibri Light", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sales_Lbl.Location = New System.Drawing.Point(24, 18)
        Me.Sales_Lbl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Sales_Lbl.Name = "Sales_Lbl"
        Me.Sales_Lbl.Size = New System.Drawing.Size(132, 30)
        Me.Sales_Lbl.TabIndex = 121
        Me.Sales_Lbl.Text = "SALES"
        Me.Sales_Lbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SalesAmt_Lbl
        '
        Me.SalesAmt_Lbl.BackColor = System.Drawing.Color.PowderBlue
        Me.SalesAmt_Lbl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SalesAmt_Lbl.Font = New System.Drawing.Font("Calibri Light", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SalesAmt_Lbl.Location = New System.Drawing.Point(156, 18)
        Me.SalesAmt_Lbl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.SalesAmt_Lbl.Name = "SalesAmt_Lbl"
        Me.SalesAmt_Lbl.Size = New System.Drawing.Size(233, 30)
        Me.SalesAmt_Lbl.TabIndex = 122
        Me.SalesAmt_Lbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'COS_Lbl
        '
        Me.COS_Lbl.BackColor = System.Drawing.Color.PowderBlue
        Me.COS_Lbl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.COS_Lbl.Font = New System.Drawing.Font("Calibri Light", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.COS_Lbl.Location = New System.Drawing.Point(24, 62)
        Me.COS_Lbl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.COS_Lbl.Name = "COS_Lbl"
        Me.COS_Lbl.Size = New System.Drawing.Size(132, 30)
        Me.COS_Lbl.TabIndex = 123
        Me.COS_Lbl.Text = "COST OF SALE"
        Me.COS_Lbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'COSAmt_Lbl
        '
        Me.COSAmt_Lbl.BackColor = System.Drawing.Color.PowderBlue
        Me.COSAmt_Lbl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.COSAmt_Lbl.Font = New System.Drawing.Font("Calibri Light", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.COSAmt_Lbl.Location = New System.Drawing.Point(156, 62)
        Me.COSAmt_Lbl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.COSAmt_Lbl.Name = "COSAmt_Lbl"
        Me.COSAmt_Lbl.Size = New System.Drawing.Size(233, 30)
        Me.COSAmt_Lbl.TabIndex = 124
        Me.COSAmt_Lbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GM_Lbl
        '
        Me.GM_Lbl.BackColor = System.Drawing.Color.LightSkyBlue
        Me.GM_Lbl.Font = New System.Drawing.Font("Calibri Light", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GM_Lbl.Location = New System.Drawing.Point(24, 107)
        Me.GM_Lbl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.GM_Lbl.Name = "GM_Lbl"
        Me.GM_Lbl.Size = New System.Drawing.Size(132, 30)
        Me.GM_Lbl.TabIndex = 125
        Me.GM_Lbl.Text = "GROSS MARGIN"
        Me.GM_Lbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GMAmt_Lbl
        '
        Me.GMAmt_Lbl.BackColor = System.Drawing.Color.LightSkyBlue
        Me.GMAmt_Lbl.Font = New System.Drawing.Font("Calibri Light", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GMAmt_Lbl.Location = New System.Drawing.Point(156, 107)
        Me.GMAmt_Lbl.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.GMAmt_Lbl.Name = "GMAmt_Lbl"
        Me.GMAmt_Lbl.Size = New System.Drawing.Size(233, 30)
        Me.GMAmt_Lbl.TabIndex = 126
        Me.GMAmt_Lbl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DG_Report
        '
        Me.DG_Report.AllowUserToAddRows = False
        Me.DG_Report.AllowUserToDeleteRows = False
        Me.DG_Report.AllowUserToResizeColumns = False
        Me.DG_Report.AllowUserToResizeRows = False
        Me.DG_Report.BackgroundColor = System.Drawing.Color.White
        Me.DG_Report.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DG_Report.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.PaleGreen
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_Report.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DG_Report.ColumnHeadersHeight = 20
        Me.DG_Report.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DG_Report.ColumnHeadersVisible = False
        Me.DG_Report.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Group, Me.Balance})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Desktop
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DG_Report.DefaultCellStyle = DataGridViewCellStyle1
        Me.DG_Report.EnableHeadersVisualStyles = False
        Me.DG_Report.GridColor = System.Drawing.Color.White
        Me.DG_Report.Location = New System.Drawing.Point(300, 359)
        Me.DG_Report.MultiSelect = False
        Me.DG_Report.Name = "DG_Report"
        Me.DG_Report.ReadOnly = True
        Me.DG_Report.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_Report.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DG_Report.RowHeadersVisible = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Black
        Me.DG_Report.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DG_Report.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.White
        Me.DG_Report.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.DG_Report.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.Orange
        Me.DG_Report.RowTemplate.ReadOnly = True
        Me.DG_Report.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DG_Report.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DG_Report.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DG_Report.Size = New System.Drawing.Size(375, 175)
        Me.DG_Report.TabIndex = 133
        Me.DG_Report.Visible = False
        '
        'Group
        '
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Group.DefaultCellStyle = DataGridViewCellStyle5
        Me.Group.HeaderText = "Group"
        Me.Group.Name = "Group"
        Me.Group.ReadOnly = True
        Me.Group.Width = 250
        '
        'Balance
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.Format = "C2"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.Balance.DefaultCellStyle = DataGridViewCellStyle6
        Me.Balance.HeaderText = "Balance"
        Me.Balance.Name = "Balance"
        Me.Balance.ReadOnly = True
        Me.Balance.Width = 165
        '
        'FinancialSummary_Frm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1473, 791)
        Me.Controls.Add(Me.DG_Report)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.BS_Frm)
        Me.Controls.Add(Me.Control_Pnl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FinancialSummary_Frm"
        Me.Text = "Financial Summary"
        Me.Control_Pnl.ResumeLayout(False)
        Me.BS_Frm.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.DG_Report, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FiscalYear_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents Month_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Control_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Assets_Lbl As System.Windows.Forms.Label
    Friend WithEvents AssetsAmt_Lbl As System.Windows.Forms.Label
    Friend WithEvents LiabilitiesAmt_Lbl As System.Windows.Forms.Label
    Friend WithEvents Liabilities_Lbl As System.Windows.Forms.Label
    Friend WithEvents EquityAmt_Lbl As System.Windows.Forms.Label
    Friend WithEvents Equity_Lbl As System.Windows.Forms.Label
    Friend WithEvents REAmt_Lbl As System.Windows.Forms.Label
    Friend WithEvents RE_Lbl As System.Windows.Forms.Label
    Friend WithEvents CapitalAmt_Lbl As System.Windows.Forms.Label
    Friend WithEvents Capital_Lbl As System.Windows.Forms.Label
    Friend WithEvents BS_Frm As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Sales_Lbl As System.Windows.Forms.Label
    Friend WithEvents SalesAmt_Lbl As System.Windows.Forms.Label
    Friend WithEvents COS_Lbl As System.Windows.Forms.Label
    Friend WithEvents COSAmt_Lbl As System.Windows.Forms.Label
    Friend WithEvents GM_Lbl As System.Windows.Forms.Label
    Friend WithEvents GMAmt_Lbl As System.Windows.Forms.Label
    Friend WithEvents NetProfit_Lbl As System.Windows.Forms.Label
    Friend WithEvents NetProfitAmt_Lbl As System.Windows.Forms.Label
    Friend WithEvents Expenses_Lbl As System.Windows.Forms.Label
    Friend WithEvents ExpensesAmt_Lbl As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DG_Report As DataGridView
    Friend WithEvents Group As DataGridViewTextBoxColumn
    Friend WithEvents Balance As DataGridViewTextBoxColumn
End Class
