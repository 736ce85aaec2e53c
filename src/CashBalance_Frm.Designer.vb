<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CashBalance_Frm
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Main_Pnl = New System.Windows.Forms.Panel()
        Me.Grid_Pnl = New System.Windows.Forms.Panel()
        Me.DG_Report = New System.Windows.Forms.DataGridView()
        Me.Control_Pnl = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ToPeriod_Cbx = New System.Windows.Forms.ComboBox()
        Me.FromPeriod_Cbx = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.FiscalYear_Cbx = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ToDate_Dtp = New System.Windows.Forms.DateTimePicker()
        Me.FromDate_Dtp = New System.Windows.Forms.DateTimePicker()
        Me.Period_Rbn = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Date_Rbn = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Main_Tsp = New System.Windows.Forms.ToolStrip()
        Me.Cash_Lbl = New System.Windows.Forms.ToolStripLabel()
        Me.CashAccounts_Cbx = New System.Windows.Forms.ToolStripComboBox()
        Me.ExpandLevel_Btm = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ExpandLevel1_Btm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExpandLevel2_Btm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExpandLevel3_Btm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Buttons_Tsp = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.PageSetup_Btm = New System.Windows.Forms.ToolStripButton()
        Me.PrintPreview_Btm = New System.Windows.Forms.ToolStripButton()
        Me.Print_Btm = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportToExcel_Btm = New System.Windows.Forms.ToolStripButton()
        Me.Reset_Btm = New System.Windows.Forms.ToolStripButton()
        Me.AutoRefresh_Btm = New System.Windows.Forms.ToolStripButton()
        Me.Run_Btm = New System.Windows.Forms.ToolStripButton()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Level1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Level2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Level3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyAllWithHeaders = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.Main_Pnl.SuspendLayout()
        Me.Grid_Pnl.SuspendLayout()
        CType(Me.DG_Report, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Control_Pnl.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Main_Tsp.SuspendLayout()
        Me.Buttons_Tsp.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Main_Pnl
        '
        Me.Main_Pnl.BackColor = System.Drawing.Color.White
        Me.Main_Pnl.Controls.Add(Me.Grid_Pnl)
        Me.Main_Pnl.Controls.Add(Me.Control_Pnl)
        Me.Main_Pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Main_Pnl.Location = New System.Drawing.Point(0, 0)
        Me.Main_Pnl.Name = "Main_Pnl"
        Me.Main_Pnl.Size = New System.Drawing.Size(1289, 583)
        Me.Main_Pnl.TabIndex = 89
        Me.Main_Pnl.TabStop = True
        '
        'Grid_Pnl
        '
        Me.Grid_Pnl.BackColor = System.Drawing.Color.Lavender
        Me.Grid_Pnl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Grid_Pnl.Controls.Add(Me.DG_Report)
        Me.Grid_Pnl.Location = New System.Drawing.Point(20, 90)
        Me.Grid_Pnl.Name = "Grid_Pnl"
        Me.Grid_Pnl.Size = New System.Drawing.Size(1200, 555)
        Me.Grid_Pnl.TabIndex = 87
        '
        'DG_Report
        '
        Me.DG_Report.AllowUserToAddRows = False
        Me.DG_Report.AllowUserToDeleteRows = False
        Me.DG_Report.AllowUserToResizeRows = False
        Me.DG_Report.BackgroundColor = System.Drawing.Color.Lavender
        Me.DG_Report.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DG_Report.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        Me.DG_Report.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightSteelBlue
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_Report.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DG_Report.ColumnHeadersHeight = 22
        Me.DG_Report.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DG_Report.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DG_Report.EnableHeadersVisualStyles = False
        Me.DG_Report.GridColor = System.Drawing.Color.Blue
        Me.DG_Report.Location = New System.Drawing.Point(0, 0)
        Me.DG_Report.MultiSelect = False
        Me.DG_Report.Name = "DG_Report"
        Me.DG_Report.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(9, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_Report.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DG_Report.RowHeadersVisible = False
        Me.DG_Report.RowHeadersWidth = 20
        Me.DG_Report.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DG_Report.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.White
        Me.DG_Report.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.DG_Report.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.DG_Report.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.White
        Me.DG_Report.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DG_Report.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DG_Report.Size = New System.Drawing.Size(1200, 552)
        Me.DG_Report.TabIndex = 13
        '
        'Control_Pnl
        '
        Me.Control_Pnl.BackColor = System.Drawing.Color.LightGray
        Me.Control_Pnl.Controls.Add(Me.Panel1)
        Me.Control_Pnl.Controls.Add(Me.Main_Tsp)
        Me.Control_Pnl.Controls.Add(Me.Buttons_Tsp)
        Me.Control_Pnl.Dock = System.Windows.Forms.DockStyle.Top
        Me.Control_Pnl.Location = New System.Drawing.Point(0, 0)
        Me.Control_Pnl.Name = "Control_Pnl"
        Me.Control_Pnl.Size = New System.Drawing.Size(1289, 70)
        Me.Control_Pnl.TabIndex = 86
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ToPeriod_Cbx)
        Me.Panel1.Controls.Add(Me.FromPeriod_Cbx)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.FiscalYear_Cbx)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.ToDate_Dtp)
        Me.Panel1.Controls.Add(Me.FromDate_Dtp)
        Me.Panel1.Controls.Add(Me.Period_Rbn)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Date_Rbn)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(381, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(485, 70)
        Me.Panel1.TabIndex = 85
        '
        'ToPeriod_Cbx
        '
        Me.ToPeriod_Cbx.DropDownHeight = 100
        Me.ToPeriod_Cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToPeriod_Cbx.DropDownWidth = 100
        Me.ToPeriod_Cbx.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ToPeriod_Cbx.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToPeriod_Cbx.ForeColor = System.Drawing.Color.Black
        Me.ToPeriod_Cbx.FormattingEnabled = True
        Me.ToPeriod_Cbx.IntegralHeight = False
        Me.ToPeriod_Cbx.ItemHeight = 13
        Me.ToPeriod_Cbx.Location = New System.Drawing.Point(193, 37)
        Me.ToPeriod_Cbx.Name = "ToPeriod_Cbx"
        Me.ToPeriod_Cbx.Size = New System.Drawing.Size(71, 21)
        Me.ToPeriod_Cbx.TabIndex = 32
        '
        'FromPeriod_Cbx
        '
        Me.FromPeriod_Cbx.DropDownHeight = 100
        Me.FromPeriod_Cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FromPeriod_Cbx.DropDownWidth = 100
        Me.FromPeriod_Cbx.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FromPeriod_Cbx.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FromPeriod_Cbx.ForeColor = System.Drawing.Color.Black
        Me.FromPeriod_Cbx.FormattingEnabled = True
        Me.FromPeriod_Cbx.IntegralHeight = False
        Me.FromPeriod_Cbx.ItemHeight = 13
        Me.FromPeriod_Cbx.Location = New System.Drawing.Point(193, 13)
        Me.FromPeriod_Cbx.Name = "FromPeriod_Cbx"
        Me.FromPeriod_Cbx.Size = New System.Drawing.Size(71, 21)
        Me.FromPeriod_Cbx.TabIndex = 31
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(161, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 30
        Me.Label3.Text = "To"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(161, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 13)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "From"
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
        Me.FiscalYear_Cbx.Location = New System.Drawing.Point(20, 21)
        Me.FiscalYear_Cbx.Name = "FiscalYear_Cbx"
        Me.FiscalYear_Cbx.Size = New System.Drawing.Size(56, 21)
        Me.FiscalYear_Cbx.TabIndex = 27
        '
        'Label7
        '
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(18, 47)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 12)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "Fiscal Year"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToDate_Dtp
        '
        Me.ToDate_Dtp.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.ToDate_Dtp.Location = New System.Drawing.Point(372, 37)
        Me.ToDate_Dtp.Name = "ToDate_Dtp"
        Me.ToDate_Dtp.Size = New System.Drawing.Size(100, 20)
        Me.ToDate_Dtp.TabIndex = 15
        '
        'FromDate_Dtp
        '
        Me.FromDate_Dtp.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.FromDate_Dtp.Location = New System.Drawing.Point(372, 14)
        Me.FromDate_Dtp.Name = "FromDate_Dtp"
        Me.FromDate_Dtp.Size = New System.Drawing.Size(100, 20)
        Me.FromDate_Dtp.TabIndex = 14
        '
        'Period_Rbn
        '
        Me.Period_Rbn.Checked = True
        Me.Period_Rbn.Location = New System.Drawing.Point(106, 24)
        Me.Period_Rbn.Name = "Period_Rbn"
        Me.Period_Rbn.Size = New System.Drawing.Size(62, 17)
        Me.Period_Rbn.TabIndex = 3
        Me.Period_Rbn.TabStop = True
        Me.Period_Rbn.Text = "Period"
        Me.Period_Rbn.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(340, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "To"
        '
        'Date_Rbn
        '
        Me.Date_Rbn.Location = New System.Drawing.Point(292, 24)
        Me.Date_Rbn.Name = "Date_Rbn"
        Me.Date_Rbn.Size = New System.Drawing.Size(56, 18)
        Me.Date_Rbn.TabIndex = 5
        Me.Date_Rbn.TabStop = True
        Me.Date_Rbn.Text = "Date"
        Me.Date_Rbn.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(340, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "From"
        '
        'Main_Tsp
        '
        Me.Main_Tsp.AutoSize = False
        Me.Main_Tsp.BackColor = System.Drawing.Color.LightGray
        Me.Main_Tsp.Dock = System.Windows.Forms.DockStyle.None
        Me.Main_Tsp.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Main_Tsp.GripMargin = New System.Windows.Forms.Padding(0)
        Me.Main_Tsp.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Main_Tsp.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.Main_Tsp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Cash_Lbl, Me.CashAccounts_Cbx, Me.ExpandLevel_Btm, Me.ToolStripSeparator1})
        Me.Main_Tsp.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.Main_Tsp.Location = New System.Drawing.Point(-2, 0)
        Me.Main_Tsp.Name = "Main_Tsp"
        Me.Main_Tsp.Padding = New System.Windows.Forms.Padding(0)
        Me.Main_Tsp.Size = New System.Drawing.Size(826, 70)
        Me.Main_Tsp.TabIndex = 82
        Me.Main_Tsp.TabStop = True
        '
        'Cash_Lbl
        '
        Me.Cash_Lbl.Margin = New System.Windows.Forms.Padding(10, 25, 5, 2)
        Me.Cash_Lbl.Name = "Cash_Lbl"
        Me.Cash_Lbl.Padding = New System.Windows.Forms.Padding(1, 3, 1, 1)
        Me.Cash_Lbl.Size = New System.Drawing.Size(84, 17)
        Me.Cash_Lbl.Text = "Cash Accounts"
        Me.Cash_Lbl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CashAccounts_Cbx
        '
        Me.CashAccounts_Cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CashAccounts_Cbx.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.CashAccounts_Cbx.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.CashAccounts_Cbx.Margin = New System.Windows.Forms.Padding(1, 25, 1, 0)
        Me.CashAccounts_Cbx.Name = "CashAccounts_Cbx"
        Me.CashAccounts_Cbx.Size = New System.Drawing.Size(200, 21)
        '
        'ExpandLevel_Btm
        '
        Me.ExpandLevel_Btm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExpandLevel1_Btm, Me.ExpandLevel2_Btm, Me.ExpandLevel3_Btm})
        Me.ExpandLevel_Btm.ForeColor = System.Drawing.Color.Black
        Me.ExpandLevel_Btm.Image = My.Resources.Resources.toggle_expand_alt_32
        Me.ExpandLevel_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExpandLevel_Btm.Margin = New System.Windows.Forms.Padding(10, 20, 0, 2)
        Me.ExpandLevel_Btm.Name = "ExpandLevel_Btm"
        Me.ExpandLevel_Btm.Size = New System.Drawing.Size(58, 41)
        Me.ExpandLevel_Btm.Text = "Expand"
        Me.ExpandLevel_Btm.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ExpandLevel_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ExpandLevel1_Btm
        '
        Me.ExpandLevel1_Btm.Name = "ExpandLevel1_Btm"
        Me.ExpandLevel1_Btm.Size = New System.Drawing.Size(108, 22)
        Me.ExpandLevel1_Btm.Text = "Level 1"
        '
        'ExpandLevel2_Btm
        '
        Me.ExpandLevel2_Btm.Checked = True
        Me.ExpandLevel2_Btm.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ExpandLevel2_Btm.Name = "ExpandLevel2_Btm"
        Me.ExpandLevel2_Btm.Size = New System.Drawing.Size(108, 22)
        Me.ExpandLevel2_Btm.Text = "Level 2"
        '
        'ExpandLevel3_Btm
        '
        Me.ExpandLevel3_Btm.Name = "ExpandLevel3_Btm"
        Me.ExpandLevel3_Btm.Size = New System.Drawing.Size(108, 22)
        Me.ExpandLevel3_Btm.Text = "Level 3"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.AutoSize = False
        Me.ToolStripSeparator1.Margin = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 70)
        '
        'Buttons_Tsp
        '
        Me.Buttons_Tsp.AutoSize = False
        Me.Buttons_Tsp.BackColor = System.Drawing.Color.LightGray
        Me.Buttons_Tsp.Dock = System.Windows.Forms.DockStyle.None
        Me.Buttons_Tsp.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Buttons_Tsp.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Buttons_Tsp.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.Buttons_Tsp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator2, Me.PageSetup_Btm, Me.PrintPreview_Btm, Me.Print_Btm, Me.ToolStripSeparator3, Me.ExportToExcel_Btm, Me.Reset_Btm, Me.AutoRefresh_Btm, Me.Run_Btm})
        Me.Buttons_Tsp.Location = New System.Drawing.Point(866, 0)
        Me.Buttons_Tsp.Name = "Buttons_Tsp"
        Me.Buttons_Tsp.Padding = New System.Windows.Forms.Padding(0)
        Me.Buttons_Tsp.Size = New System.Drawing.Size(354, 70)
        Me.Buttons_Tsp.TabIndex = 83
        Me.Buttons_Tsp.TabStop = True
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 70)
        '
        'PageSetup_Btm
        '
        Me.PageSetup_Btm.AutoSize = False
        Me.PageSetup_Btm.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.PageSetup_Btm.ForeColor = System.Drawing.Color.Black
        Me.PageSetup_Btm.Image = My.Resources.Resources.check_page_folded_icon_
        Me.PageSetup_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PageSetup_Btm.Margin = New System.Windows.Forms.Padding(0, 10, 0, 2)
        Me.PageSetup_Btm.Name = "PageSetup_Btm"
        Me.PageSetup_Btm.Size = New System.Drawing.Size(65, 35)
        Me.PageSetup_Btm.Text = "Page Setup"
        Me.PageSetup_Btm.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.PageSetup_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PageSetup_Btm.ToolTipText = "Page Setup"
        '
        'PrintPreview_Btm
        '
        Me.PrintPreview_Btm.AutoSize = False
        Me.PrintPreview_Btm.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.PrintPreview_Btm.ForeColor = System.Drawing.Color.Black
        Me.PrintPreview_Btm.Image = My.Resources.Resources.Actions_document_print_preview_icon_
        Me.PrintPreview_Btm.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PrintPreview_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintPreview_Btm.Margin = New System.Windows.Forms.Padding(0, 10, 0, 2)
        Me.PrintPreview_Btm.Name = "PrintPreview_Btm"
        Me.PrintPreview_Btm.Size = New System.Drawing.Size(65, 35)
        Me.PrintPreview_Btm.Text = "Print Peview"
        Me.PrintPreview_Btm.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.PrintPreview_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PrintPreview_Btm.ToolTipText = "Print Peview"
        '
        'Print_Btm
        '
        Me.Print_Btm.AutoSize = False
        Me.Print_Btm.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Print_Btm.ForeColor = System.Drawing.Color.Black
        Me.Print_Btm.Image = My.Resources.Resources.Print_24
        Me.Print_Btm.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Print_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Print_Btm.Margin = New System.Windows.Forms.Padding(0, 10, 0, 2)
        Me.Print_Btm.Name = "Print_Btm"
        Me.Print_Btm.Size = New System.Drawing.Size(35, 35)
        Me.Print_Btm.Text = "Print"
        Me.Print_Btm.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Print_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Print_Btm.ToolTipText = "Print"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.AutoSize = False
        Me.ToolStripSeparator3.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 70)
        '
        'ExportToExcel_Btm
        '
        Me.ExportToExcel_Btm.AutoSize = False
        Me.ExportToExcel_Btm.Image = My.Resources.Resources.excel
        Me.ExportToExcel_Btm.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ExportToExcel_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExportToExcel_Btm.Name = "ExportToExcel_Btm"
        Me.ExportToExcel_Btm.Size = New System.Drawing.Size(37, 35)
        Me.ExportToExcel_Btm.Text = "Export"
        Me.ExportToExcel_Btm.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ExportToExcel_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Reset_Btm
        '
        Me.Reset_Btm.AutoSize = False
        Me.Reset_Btm.Image = My.Resources.Resources.refresh_32
        Me.Reset_Btm.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Reset_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Reset_Btm.Margin = New System.Windows.Forms.Padding(0, 20, 0, 2)
        Me.Reset_Btm.Name = "Reset_Btm"
        Me.Reset_Btm.Size = New System.Drawing.Size(35, 35)
        Me.Reset_Btm.Text = "Reset"
        Me.Reset_Btm.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Reset_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'AutoRefresh_Btm
        '
        Me.AutoRefresh_Btm.AutoSize = False
        Me.AutoRefresh_Btm.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AutoRefresh_Btm.Image = My.Resources.Resources.run_32
        Me.AutoRefresh_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AutoRefresh_Btm.Margin = New System.Windows.Forms.Padding(0, 10, 0, 2)
        Me.AutoRefresh_Btm.Name = "AutoRefresh_Btm"
        Me.AutoRefresh_Btm.Size = New System.Drawing.Size(35, 35)
        Me.AutoRefresh_Btm.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.AutoRefresh_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Run_Btm
        '
        Me.Run_Btm.AutoSize = False
        Me.Run_Btm.Image = My.Resources.Resources.arrow_refresh_4_icon_32
        Me.Run_Btm.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Run_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Run_Btm.Margin = New System.Windows.Forms.Padding(0, 10, 10, 2)
        Me.Run_Btm.Name = "Run_Btm"
        Me.Run_Btm.Size = New System.Drawing.Size(35, 35)
        Me.Run_Btm.Text = "Run"
        Me.Run_Btm.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Run_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Run_Btm.ToolTipText = "Run (F5)"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Level1, Me.Level2, Me.Level3, Me.ToolStripSeparator4, Me.CopyAll, Me.CopyAllWithHeaders})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(268, 142)
        Me.ContextMenuStrip1.Text = "Expand to:"
        '
        'Level1
        '
        Me.Level1.Name = "Level1"
        Me.Level1.Size = New System.Drawing.Size(152, 22)
        Me.Level1.Text = "Level 1"
        '
        'Level2
        '
        Me.Level2.Name = "Level2"
        Me.Level2.Size = New System.Drawing.Size(152, 22)
        Me.Level2.Text = "Level 2"
        '
        'Level3
        '
        Me.Level3.Name = "Level3"
        Me.Level3.Size = New System.Drawing.Size(152, 22)
        Me.Level3.Text = "Level 3"
        '
        'CopyAll
        '
        Me.CopyAll.Name = "CopyAll"
        Me.CopyAll.Size = New System.Drawing.Size(267, 22)
        Me.CopyAll.Text = "Copy All Table"
        '
        'CopyAllWithHeaders
        '
        Me.CopyAllWithHeaders.Name = "CopyAllWithHeaders"
        Me.CopyAllWithHeaders.Size = New System.Drawing.Size(267, 22)
        Me.CopyAllWithHeaders.Text = "Copy All Table with Columns Header"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(264, 6)
        '
        'CashBalance_Frm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1289, 583)
        Me.Controls.Add(Me.Main_Pnl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CashBalance_Frm"
        Me.Text = "Cash Balance"
        Me.Main_Pnl.ResumeLayout(False)
        Me.Grid_Pnl.ResumeLayout(False)
        CType(Me.DG_Report, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Control_Pnl.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Main_Tsp.ResumeLayout(False)
        Me.Main_Tsp.PerformLayout()
        Me.Buttons_Tsp.ResumeLayout(False)
        Me.Buttons_Tsp.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Main_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Grid_Pnl As System.Windows.Forms.Panel
    Friend WithEvents DG_Report As System.Windows.Forms.DataGridView
    Friend WithEvents Control_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Main_Tsp As System.Windows.Forms.ToolStrip
    Friend WithEvents Cash_Lbl As System.Windows.Forms.ToolStripLabel
    Friend WithEvents CashAccounts_Cbx As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Buttons_Tsp As System.Windows.Forms.ToolStrip
    Friend WithEvents ExportToExcel_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents AutoRefresh_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Run_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PageSetup_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintPreview_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Print_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToPeriod_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents FromPeriod_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents FiscalYear_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ToDate_Dtp As System.Windows.Forms.DateTimePicker
    Friend WithEvents FromDate_Dtp As System.Windows.Forms.DateTimePicker
    Friend WithEvents Period_Rbn As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Date_Rbn As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Reset_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExpandLevel_Btm As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ExpandLevel1_Btm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpandLevel2_Btm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpandLevel3_Btm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Level2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Level3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Level1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyAllWithHeaders As System.Windows.Forms.ToolStripMenuItem
End Class
