Partial Class ComparativeAnalysis_Frm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ComparativeAnalysis_Frm))
        Me.Main_Pnl = New System.Windows.Forms.Panel()
        Me.Grid_Pnl = New System.Windows.Forms.Panel()
        Me.DG_Details = New System.Windows.Forms.DataGridView()
        Me.Acc_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Account = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Acc_Desc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LevelA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Level = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Type = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Parent = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Expanded = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CAT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DG_Filter = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Parent_ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Expanxed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DG_Report = New System.Windows.Forms.DataGridView()
        Me.Print_Btm2 = New System.Windows.Forms.Button()
        Me.Control_Pnl = New System.Windows.Forms.Panel()
        Me.Buttons_Tsp = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.PageSetup_Btm = New System.Windows.Forms.ToolStripButton()
        Me.Print_Btm = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportToExcel_Btm = New System.Windows.Forms.ToolStripButton()
        Me.Reset_Btm = New System.Windows.Forms.ToolStripButton()
        Me.AutoRefresh_Btm = New System.Windows.Forms.ToolStripButton()
        Me.Run_Btm = New System.Windows.Forms.ToolStripButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Period2_Txt = New System.Windows.Forms.TextBox()
        Me.PredefinedDateP2_Rbt = New System.Windows.Forms.RadioButton()
        Me.PredefinedP2_Cbx = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MonthP2_Cbx = New System.Windows.Forms.ComboBox()
        Me.FiscalYearP2_Cbx = New System.Windows.Forms.ComboBox()
        Me.MonthP2_Rbt = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Period1_Txt = New System.Windows.Forms.TextBox()
        Me.PredefinedDateP1_Rbt = New System.Windows.Forms.RadioButton()
        Me.PredefinedP1_Cbx = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.MonthP1_Cbx = New System.Windows.Forms.ComboBox()
        Me.FiscalYearP1_Cbx = New System.Windows.Forms.ComboBox()
        Me.MonthP1_Rbt = New System.Windows.Forms.RadioButton()
        Me.ShowAccountID_Chx = New System.Windows.Forms.CheckBox()
        Me.YTD_Chx = New System.Windows.Forms.CheckBox()
        Me.ExcludeZeros_Chx = New System.Windows.Forms.CheckBox()
        Me.Filter_Tsp = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.Financials_Lst = New System.Windows.Forms.ToolStripComboBox()
        Me.ExpandLevel_Btm = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ExpandLevel1_Btm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExpandLevel2_Btm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExpandLevel3_Btm = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExpandLevel4_Btm = New System.Windows.Forms.ToolStripMenuItem()
        Me.FilterAccounts_Btm = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.HideSelectedItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KeepOnlySelectedItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AccountsOnly_Mitem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ClearFilterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.AdvanceFilterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintForm1 = New Microsoft.VisualBasic.PowerPacks.Printing.PrintForm(Me.components)
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Hideselecteditems_CMItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KeepOnlySelectedItemsCMItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AccountsOnly_CMItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyAllWithHeaders = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopySelectedOnly = New System.Windows.Forms.ToolStripMenuItem()
        Me.Main_Pnl.SuspendLayout()
        Me.Grid_Pnl.SuspendLayout()
        CType(Me.DG_Details, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DG_Filter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DG_Report, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Control_Pnl.SuspendLayout()
        Me.Buttons_Tsp.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Filter_Tsp.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Main_Pnl
        '
        Me.Main_Pnl.BackColor = System.Drawing.Color.White
        Me.Main_Pnl.Controls.Add(Me.Grid_Pnl)
        Me.Main_Pnl.Controls.Add(Me.Print_Btm2)
        Me.Main_Pnl.Controls.Add(Me.Control_Pnl)
        Me.Main_Pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Main_Pnl.Location = New System.Drawing.Point(0, 0)
        Me.Main_Pnl.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Main_Pnl.Name = "Main_Pnl"
        Me.Main_Pnl.Size = New System.Drawing.Size(1946, 822)
        Me.Main_Pnl.TabIndex = 112
        '
        'Grid_Pnl
        '
        Me.Grid_Pnl.BackColor = System.Drawing.Color.Lavender
        Me.Grid_Pnl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Grid_Pnl.Controls.Add(Me.DG_Details)
        Me.Grid_Pnl.Controls.Add(Me.DG_Filter)
        Me.Grid_Pnl.Controls.Add(Me.DG_Report)
        Me.Grid_Pnl.Location = New System.Drawing.Point(30, 138)
        Me.Grid_Pnl.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Grid_Pnl.Name = "Grid_Pnl"
        Me.Grid_Pnl.Size = New System.Drawing.Size(1798, 852)
        Me.Grid_Pnl.TabIndex = 115
        '
        'DG_Details
        '
        Me.DG_Details.AllowUserToAddRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_Details.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DG_Details.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG_Details.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Acc_ID, Me.Account, Me.Acc_Desc, Me.LevelA, Me.Level, Me.Type, Me.Parent, Me.Expanded, Me.CAT})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DG_Details.DefaultCellStyle = DataGridViewCellStyle2
        Me.DG_Details.Location = New System.Drawing.Point(117, 52)
        Me.DG_Details.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.DG_Details.Name = "DG_Details"
        Me.DG_Details.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_Details.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DG_Details.RowHeadersWidth = 50
        Me.DG_Details.Size = New System.Drawing.Size(1220, 420)
        Me.DG_Details.TabIndex = 113
        Me.DG_Details.Visible = False
        '
        'Acc_ID
        '
        Me.Acc_ID.HeaderText = "Acc_ID"
        Me.Acc_ID.MinimumWidth = 8
        Me.Acc_ID.Name = "Acc_ID"
        Me.Acc_ID.ReadOnly = True
        Me.Acc_ID.Width = 150
        '
        'Account
        '
        Me.Account.HeaderText = "Account"
        Me.Account.MinimumWidth = 8
        Me.Account.Name = "Account"
        Me.Account.ReadOnly = True
        Me.Account.Width = 150
        '
        'Acc_Desc
        '
        Me.Acc_Desc.HeaderText = "Acc_Desc"
        Me.Acc_Desc.MinimumWidth = 8
        Me.Acc_Desc.Name = "Acc_Desc"
        Me.Acc_Desc.ReadOnly = True
        Me.Acc_Desc.Width = 150
        '
        'LevelA
        '
        Me.LevelA.HeaderText = "LevelA"
        Me.LevelA.MinimumWidth = 8
        Me.LevelA.Name = "LevelA"
        Me.LevelA.ReadOnly = True
        Me.LevelA.Width = 150
        '
        'Level
        '
        Me.Level.HeaderText = "Level"
        Me.Level.MinimumWidth = 8
        Me.Level.Name = "Level"
        Me.Level.ReadOnly = True
        Me.Level.Width = 150
        '
        'Type
        '
        Me.Type.HeaderText = "Type"
        Me.Type.MinimumWidth = 8
        Me.Type.Name = "Type"
        Me.Type.ReadOnly = True
        Me.Type.Width = 150
        '
        'Parent
        '
        Me.Parent.HeaderText = "Parent"
        Me.Parent.MinimumWidth = 8
        Me.Parent.Name = "Parent"
        Me.Parent.ReadOnly = True
        Me.Parent.Width = 150
        '
        'Expanded
        '
        Me.Expanded.HeaderText = "Expanded"
        Me.Expanded.MinimumWidth = 8
        Me.Expanded.Name = "Expanded"
        Me.Expanded.ReadOnly = True
        Me.Expanded.Width = 150
        '
        'CAT
        '
        Me.CAT.HeaderText = "CAT"
        Me.CAT.MinimumWidth = 8
        Me.CAT.Name = "CAT"
        Me.CAT.ReadOnly = True
        Me.CAT.Width = 150
        '
        'DG_Filter
        '
        Me.DG_Filter.AllowUserToAddRows = False
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_Filter.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.DG_Filter.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG_Filter.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.Parent_, Me.Expanxed})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DG_Filter.DefaultCellStyle = DataGridViewCellStyle5
        Me.DG_Filter.Location = New System.Drawing.Point(231, 18)
        Me.DG_Filter.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.DG_Filter.Name = "DG_Filter"
        Me.DG_Filter.ReadOnly = True
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_Filter.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.DG_Filter.RowHeadersWidth = 62
        Me.DG_Filter.Size = New System.Drawing.Size(974, 420)
        Me.DG_Filter.TabIndex = 114
        Me.DG_Filter.Visible = False
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Acc_ID"
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 150
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Account"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 150
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Acc_Desc"
        Me.DataGridViewTextBoxColumn3.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 150
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "LevelA"
        Me.DataGridViewTextBoxColumn4.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 150
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "Level"
        Me.DataGridViewTextBoxColumn5.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 150
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "Type"
        Me.DataGridViewTextBoxColumn6.MinimumWidth = 8
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Width = 150
        '
        'Parent_
        '
        Me.Parent_.HeaderText = "Parent"
        Me.Parent_.MinimumWidth = 8
        Me.Parent_.Name = "Parent_"
        Me.Parent_.ReadOnly = True
        Me.Parent_.Width = 150
        '
        'Expanxed
        '
        Me.Expanxed.HeaderText = "Expanded"
        Me.Expanxed.MinimumWidth = 8
        Me.Expanxed.Name = "Expanxed"
        Me.Expanxed.ReadOnly = True
        Me.Expanxed.Width = 150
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
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_Report.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.DG_Report.ColumnHeadersHeight = 22
        Me.DG_Report.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DG_Report.DefaultCellStyle = DataGridViewCellStyle8
        Me.DG_Report.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DG_Report.GridColor = System.Drawing.SystemColors.MenuHighlight
        Me.DG_Report.Location = New System.Drawing.Point(0, 0)
        Me.DG_Report.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.DG_Report.Name = "DG_Report"
        Me.DG_Report.ReadOnly = True
        Me.DG_Report.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(242, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(9, Byte), Integer))
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_Report.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.DG_Report.RowHeadersWidth = 40
        Me.DG_Report.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DG_Report.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.White
        Me.DG_Report.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.DG_Report.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.DG_Report.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.White
        Me.DG_Report.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_Report.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DG_Report.Size = New System.Drawing.Size(2046, 692)
        Me.DG_Report.TabIndex = 112
        '
        'Print_Btm2
        '
        Me.Print_Btm2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Print_Btm2.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Print_Btm2.FlatAppearance.BorderSize = 0
        Me.Print_Btm2.FlatAppearance.CheckedBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Print_Btm2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.LightSkyBlue
        Me.Print_Btm2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Print_Btm2.ForeColor = System.Drawing.Color.Black
        Me.Print_Btm2.Image = My.Resources.Resources.Print_24
        Me.Print_Btm2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Print_Btm2.Location = New System.Drawing.Point(1394, 120)
        Me.Print_Btm2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Print_Btm2.Name = "Print_Btm2"
        Me.Print_Btm2.Size = New System.Drawing.Size(81, 83)
        Me.Print_Btm2.TabIndex = 52
        Me.Print_Btm2.Text = "Print"
        Me.Print_Btm2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Print_Btm2.UseVisualStyleBackColor = True
        Me.Print_Btm2.Visible = False
        '
        'Control_Pnl
        '
        Me.Control_Pnl.BackColor = System.Drawing.Color.LightGray
        Me.Control_Pnl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Control_Pnl.Controls.Add(Me.Buttons_Tsp)
        Me.Control_Pnl.Controls.Add(Me.Panel2)
        Me.Control_Pnl.Controls.Add(Me.Filter_Tsp)
        Me.Control_Pnl.Dock = System.Windows.Forms.DockStyle.Top
        Me.Control_Pnl.Location = New System.Drawing.Point(0, 0)
        Me.Control_Pnl.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Control_Pnl.Name = "Control_Pnl"
        Me.Control_Pnl.Size = New System.Drawing.Size(1946, 107)
        Me.Control_Pnl.TabIndex = 110
        '
        'Buttons_Tsp
        '
        Me.Buttons_Tsp.AutoSize = False
        Me.Buttons_Tsp.BackColor = System.Drawing.Color.LightGray
        Me.Buttons_Tsp.Dock = System.Windows.Forms.DockStyle.None
        Me.Buttons_Tsp.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Buttons_Tsp.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Buttons_Tsp.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.Buttons_Tsp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator6, Me.PageSetup_Btm, Me.Print_Btm, Me.ToolStripSeparator5, Me.ExportToExcel_Btm, Me.Reset_Btm, Me.AutoRefresh_Btm, Me.Run_Btm})
        Me.Buttons_Tsp.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.Buttons_Tsp.Location = New System.Drawing.Point(1528, 0)
        Me.Buttons_Tsp.Name = "Buttons_Tsp"
        Me.Buttons_Tsp.Padding = New System.Windows.Forms.Padding(0)
        Me.Buttons_Tsp.Size = New System.Drawing.Size(534, 108)
        Me.Buttons_Tsp.TabIndex = 120
        Me.Buttons_Tsp.TabStop = True
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.AutoSize = False
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 100)
        '
        'PageSetup_Btm
        '
        Me.PageSetup_Btm.AutoSize = False
        Me.PageSetup_Btm.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.PageSetup_Btm.ForeColor = System.Drawing.Color.Black
        Me.PageSetup_Btm.Image = My.Resources.Resources.check_page_folded_icon_
        Me.PageSetup_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PageSetup_Btm.Margin = New System.Windows.Forms.Padding(0, 20, 0, 2)
        Me.PageSetup_Btm.Name = "PageSetup_Btm"
        Me.PageSetup_Btm.Size = New System.Drawing.Size(55, 35)
        Me.PageSetup_Btm.Text = "P. Setup"
        Me.PageSetup_Btm.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.PageSetup_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PageSetup_Btm.ToolTipText = "Page Setup"
        '
        'Print_Btm
        '
        Me.Print_Btm.AutoSize = False
        Me.Print_Btm.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Print_Btm.ForeColor = System.Drawing.Color.Black
        Me.Print_Btm.Image = My.Resources.Resources.Print_24
        Me.Print_Btm.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Print_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Print_Btm.Margin = New System.Windows.Forms.Padding(0, 20, 1, 2)
        Me.Print_Btm.Name = "Print_Btm"
        Me.Print_Btm.Size = New System.Drawing.Size(35, 35)
        Me.Print_Btm.Text = "Print"
        Me.Print_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Print_Btm.ToolTipText = "Print"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.AutoSize = False
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 100)
        '
        'ExportToExcel_Btm
        '
        Me.ExportToExcel_Btm.AutoSize = False
        Me.ExportToExcel_Btm.Image = My.Resources.Resources.excel
        Me.ExportToExcel_Btm.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ExportToExcel_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExportToExcel_Btm.Margin = New System.Windows.Forms.Padding(0, 20, 1, 2)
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
        Me.AutoRefresh_Btm.Margin = New System.Windows.Forms.Padding(0, 20, 0, 2)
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
        Me.Run_Btm.Margin = New System.Windows.Forms.Padding(0, 20, 0, 2)
        Me.Run_Btm.Name = "Run_Btm"
        Me.Run_Btm.Size = New System.Drawing.Size(35, 35)
        Me.Run_Btm.Text = "Run"
        Me.Run_Btm.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Run_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Run_Btm.ToolTipText = "Run (F5)"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Controls.Add(Me.ShowAccountID_Chx)
        Me.Panel2.Controls.Add(Me.YTD_Chx)
        Me.Panel2.Controls.Add(Me.ExcludeZeros_Chx)
        Me.Panel2.Location = New System.Drawing.Point(406, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1106, 108)
        Me.Panel2.TabIndex = 119
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Period2_Txt)
        Me.Panel3.Controls.Add(Me.PredefinedDateP2_Rbt)
        Me.Panel3.Controls.Add(Me.PredefinedP2_Cbx)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.MonthP2_Cbx)
        Me.Panel3.Controls.Add(Me.FiscalYearP2_Cbx)
        Me.Panel3.Controls.Add(Me.MonthP2_Rbt)
        Me.Panel3.Location = New System.Drawing.Point(24, 58)
        Me.Panel3.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(818, 46)
        Me.Panel3.TabIndex = 128
        '
        'Period2_Txt
        '
        Me.Period2_Txt.Location = New System.Drawing.Point(4, 0)
        Me.Period2_Txt.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Period2_Txt.MaxLength = 20
        Me.Period2_Txt.Name = "Period2_Txt"
        Me.Period2_Txt.Size = New System.Drawing.Size(120, 26)
        Me.Period2_Txt.TabIndex = 126
        Me.Period2_Txt.Text = "Period 2"
        '
        'PredefinedDateP2_Rbt
        '
        Me.PredefinedDateP2_Rbt.ForeColor = System.Drawing.Color.Black
        Me.PredefinedDateP2_Rbt.Location = New System.Drawing.Point(570, 5)
        Me.PredefinedDateP2_Rbt.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.PredefinedDateP2_Rbt.Name = "PredefinedDateP2_Rbt"
        Me.PredefinedDateP2_Rbt.Size = New System.Drawing.Size(120, 23)
        Me.PredefinedDateP2_Rbt.TabIndex = 125
        Me.PredefinedDateP2_Rbt.Text = "Pre-defined"
        Me.PredefinedDateP2_Rbt.UseVisualStyleBackColor = True
        '
        'PredefinedP2_Cbx
        '
        Me.PredefinedP2_Cbx.DropDownHeight = 100
        Me.PredefinedP2_Cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PredefinedP2_Cbx.DropDownWidth = 100
        Me.PredefinedP2_Cbx.Enabled = False
        Me.PredefinedP2_Cbx.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PredefinedP2_Cbx.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PredefinedP2_Cbx.ForeColor = System.Drawing.Color.Black
        Me.PredefinedP2_Cbx.FormattingEnabled = True
        Me.PredefinedP2_Cbx.IntegralHeight = False
        Me.PredefinedP2_Cbx.ItemHeight = 20
        Me.PredefinedP2_Cbx.Items.AddRange(New Object() {"Q1", "Q2", "Q3", "Q4", "H1", "H2", "FY"})
        Me.PredefinedP2_Cbx.Location = New System.Drawing.Point(694, 0)
        Me.PredefinedP2_Cbx.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.PredefinedP2_Cbx.Name = "PredefinedP2_Cbx"
        Me.PredefinedP2_Cbx.Size = New System.Drawing.Size(104, 28)
        Me.PredefinedP2_Cbx.TabIndex = 120
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(135, 5)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 18)
        Me.Label1.TabIndex = 123
        Me.Label1.Text = "Fiscal Year"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MonthP2_Cbx
        '
        Me.MonthP2_Cbx.DropDownHeight = 100
        Me.MonthP2_Cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MonthP2_Cbx.DropDownWidth = 50
        Me.MonthP2_Cbx.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MonthP2_Cbx.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MonthP2_Cbx.ForeColor = System.Drawing.Color.Black
        Me.MonthP2_Cbx.FormattingEnabled = True
        Me.MonthP2_Cbx.IntegralHeight = False
        Me.MonthP2_Cbx.ItemHeight = 20
        Me.MonthP2_Cbx.Location = New System.Drawing.Point(446, 0)
        Me.MonthP2_Cbx.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MonthP2_Cbx.Name = "MonthP2_Cbx"
        Me.MonthP2_Cbx.Size = New System.Drawing.Size(104, 28)
        Me.MonthP2_Cbx.TabIndex = 121
        '
        'FiscalYearP2_Cbx
        '
        Me.FiscalYearP2_Cbx.DropDownHeight = 100
        Me.FiscalYearP2_Cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FiscalYearP2_Cbx.DropDownWidth = 50
        Me.FiscalYearP2_Cbx.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FiscalYearP2_Cbx.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FiscalYearP2_Cbx.ForeColor = System.Drawing.Color.Black
        Me.FiscalYearP2_Cbx.FormattingEnabled = True
        Me.FiscalYearP2_Cbx.IntegralHeight = False
        Me.FiscalYearP2_Cbx.ItemHeight = 20
        Me.FiscalYearP2_Cbx.Location = New System.Drawing.Point(230, 0)
        Me.FiscalYearP2_Cbx.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.FiscalYearP2_Cbx.Name = "FiscalYearP2_Cbx"
        Me.FiscalYearP2_Cbx.Size = New System.Drawing.Size(104, 28)
        Me.FiscalYearP2_Cbx.TabIndex = 122
        '
        'MonthP2_Rbt
        '
        Me.MonthP2_Rbt.Checked = True
        Me.MonthP2_Rbt.ForeColor = System.Drawing.Color.Black
        Me.MonthP2_Rbt.Location = New System.Drawing.Point(351, 5)
        Me.MonthP2_Rbt.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MonthP2_Rbt.Name = "MonthP2_Rbt"
        Me.MonthP2_Rbt.Size = New System.Drawing.Size(90, 26)
        Me.MonthP2_Rbt.TabIndex = 124
        Me.MonthP2_Rbt.TabStop = True
        Me.MonthP2_Rbt.Text = "Month"
        Me.MonthP2_Rbt.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Period1_Txt)
        Me.Panel1.Controls.Add(Me.PredefinedDateP1_Rbt)
        Me.Panel1.Controls.Add(Me.PredefinedP1_Cbx)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.MonthP1_Cbx)
        Me.Panel1.Controls.Add(Me.FiscalYearP1_Cbx)
        Me.Panel1.Controls.Add(Me.MonthP1_Rbt)
        Me.Panel1.Location = New System.Drawing.Point(21, 6)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(818, 46)
        Me.Panel1.TabIndex = 127
        '
        'Period1_Txt
        '
        Me.Period1_Txt.Location = New System.Drawing.Point(8, 6)
        Me.Period1_Txt.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Period1_Txt.MaxLength = 20
        Me.Period1_Txt.Name = "Period1_Txt"
        Me.Period1_Txt.Size = New System.Drawing.Size(120, 26)
        Me.Period1_Txt.TabIndex = 119
        Me.Period1_Txt.Text = "Period 1"
        '
        'PredefinedDateP1_Rbt
        '
        Me.PredefinedDateP1_Rbt.ForeColor = System.Drawing.Color.Black
        Me.PredefinedDateP1_Rbt.Location = New System.Drawing.Point(573, 11)
        Me.PredefinedDateP1_Rbt.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.PredefinedDateP1_Rbt.Name = "PredefinedDateP1_Rbt"
        Me.PredefinedDateP1_Rbt.Size = New System.Drawing.Size(120, 23)
        Me.PredefinedDateP1_Rbt.TabIndex = 114
        Me.PredefinedDateP1_Rbt.Text = "Pre-defined"
        Me.PredefinedDateP1_Rbt.UseVisualStyleBackColor = True
        '
        'PredefinedP1_Cbx
        '
        Me.PredefinedP1_Cbx.DropDownHeight = 100
        Me.PredefinedP1_Cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PredefinedP1_Cbx.DropDownWidth = 100
        Me.PredefinedP1_Cbx.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PredefinedP1_Cbx.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PredefinedP1_Cbx.ForeColor = System.Drawing.Color.Black
        Me.PredefinedP1_Cbx.FormattingEnabled = True
        Me.PredefinedP1_Cbx.IntegralHeight = False
        Me.PredefinedP1_Cbx.ItemHeight = 20
        Me.PredefinedP1_Cbx.Items.AddRange(New Object() {"Q1", "Q2", "Q3", "Q4", "H1", "H2", "FY"})
        Me.PredefinedP1_Cbx.Location = New System.Drawing.Point(698, 6)
        Me.PredefinedP1_Cbx.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.PredefinedP1_Cbx.Name = "PredefinedP1_Cbx"
        Me.PredefinedP1_Cbx.Size = New System.Drawing.Size(104, 28)
        Me.PredefinedP1_Cbx.TabIndex = 18
        '
        'Label7
        '
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(138, 11)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 18)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "Fiscal Year"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MonthP1_Cbx
        '
        Me.MonthP1_Cbx.DropDownHeight = 100
        Me.MonthP1_Cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MonthP1_Cbx.DropDownWidth = 50
        Me.MonthP1_Cbx.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.MonthP1_Cbx.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MonthP1_Cbx.ForeColor = System.Drawing.Color.Black
        Me.MonthP1_Cbx.FormattingEnabled = True
        Me.MonthP1_Cbx.IntegralHeight = False
        Me.MonthP1_Cbx.ItemHeight = 20
        Me.MonthP1_Cbx.Location = New System.Drawing.Point(448, 6)
        Me.MonthP1_Cbx.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MonthP1_Cbx.Name = "MonthP1_Cbx"
        Me.MonthP1_Cbx.Size = New System.Drawing.Size(104, 28)
        Me.MonthP1_Cbx.TabIndex = 18
        '
        'FiscalYearP1_Cbx
        '
        Me.FiscalYearP1_Cbx.DropDownHeight = 100
        Me.FiscalYearP1_Cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FiscalYearP1_Cbx.DropDownWidth = 50
        Me.FiscalYearP1_Cbx.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FiscalYearP1_Cbx.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FiscalYearP1_Cbx.ForeColor = System.Drawing.Color.Black
        Me.FiscalYearP1_Cbx.FormattingEnabled = True
        Me.FiscalYearP1_Cbx.IntegralHeight = False
        Me.FiscalYearP1_Cbx.ItemHeight = 20
        Me.FiscalYearP1_Cbx.Location = New System.Drawing.Point(232, 6)
        Me.FiscalYearP1_Cbx.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.FiscalYearP1_Cbx.Name = "FiscalYearP1_Cbx"
        Me.FiscalYearP1_Cbx.Size = New System.Drawing.Size(104, 28)
        Me.FiscalYearP1_Cbx.TabIndex = 19
        '
        'MonthP1_Rbt
        '
        Me.MonthP1_Rbt.Checked = True
        Me.MonthP1_Rbt.ForeColor = System.Drawing.Color.Black
        Me.MonthP1_Rbt.Location = New System.Drawing.Point(354, 11)
        Me.MonthP1_Rbt.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MonthP1_Rbt.Name = "MonthP1_Rbt"
        Me.MonthP1_Rbt.Size = New System.Drawing.Size(90, 26)
        Me.MonthP1_Rbt.TabIndex = 32
        Me.MonthP1_Rbt.TabStop = True
        Me.MonthP1_Rbt.Text = "Month"
        Me.MonthP1_Rbt.UseVisualStyleBackColor = True
        '
        'ShowAccountID_Chx
        '
        Me.ShowAccountID_Chx.ForeColor = System.Drawing.Color.Black
        Me.ShowAccountID_Chx.Location = New System.Drawing.Point(862, 38)
        Me.ShowAccountID_Chx.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ShowAccountID_Chx.Name = "ShowAccountID_Chx"
        Me.ShowAccountID_Chx.Size = New System.Drawing.Size(200, 26)
        Me.ShowAccountID_Chx.TabIndex = 20
        Me.ShowAccountID_Chx.Text = "Show Account ID"
        Me.ShowAccountID_Chx.UseVisualStyleBackColor = True
        '
        'YTD_Chx
        '
        Me.YTD_Chx.ForeColor = System.Drawing.Color.Black
        Me.YTD_Chx.Location = New System.Drawing.Point(862, 8)
        Me.YTD_Chx.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.YTD_Chx.Name = "YTD_Chx"
        Me.YTD_Chx.Size = New System.Drawing.Size(200, 26)
        Me.YTD_Chx.TabIndex = 19
        Me.YTD_Chx.Text = "Year-to-date Bal. (P&&L)"
        Me.YTD_Chx.UseVisualStyleBackColor = True
        '
        'ExcludeZeros_Chx
        '
        Me.ExcludeZeros_Chx.Checked = True
        Me.ExcludeZeros_Chx.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ExcludeZeros_Chx.ForeColor = System.Drawing.Color.Black
        Me.ExcludeZeros_Chx.Location = New System.Drawing.Point(862, 69)
        Me.ExcludeZeros_Chx.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ExcludeZeros_Chx.Name = "ExcludeZeros_Chx"
        Me.ExcludeZeros_Chx.Size = New System.Drawing.Size(138, 28)
        Me.ExcludeZeros_Chx.TabIndex = 19
        Me.ExcludeZeros_Chx.Text = "Exclude Zero Accounts"
        Me.ExcludeZeros_Chx.UseVisualStyleBackColor = True
        '
        'Filter_Tsp
        '
        Me.Filter_Tsp.AllowItemReorder = True
        Me.Filter_Tsp.AutoSize = False
        Me.Filter_Tsp.BackColor = System.Drawing.Color.LightGray
        Me.Filter_Tsp.CanOverflow = False
        Me.Filter_Tsp.Dock = System.Windows.Forms.DockStyle.None
        Me.Filter_Tsp.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Filter_Tsp.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.Filter_Tsp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.Financials_Lst, Me.ExpandLevel_Btm, Me.FilterAccounts_Btm, Me.ToolStripSeparator7})
        Me.Filter_Tsp.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.Filter_Tsp.Location = New System.Drawing.Point(0, 0)
        Me.Filter_Tsp.Name = "Filter_Tsp"
        Me.Filter_Tsp.Padding = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.Filter_Tsp.Size = New System.Drawing.Size(1508, 108)
        Me.Filter_Tsp.TabIndex = 115
        Me.Filter_Tsp.Text = "Accounts"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.ToolStripLabel1.Margin = New System.Windows.Forms.Padding(10, 5, 0, 2)
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(87, 23)
        Me.ToolStripLabel1.Text = "Financials:"
        '
        'Financials_Lst
        '
        Me.Financials_Lst.AutoSize = False
        Me.Financials_Lst.BackColor = System.Drawing.Color.White
        Me.Financials_Lst.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Financials_Lst.Items.AddRange(New Object() {"Balance Sheet", "---------------", "Asset", "Liability", "Equity", "", "Profit & Loss", "--------------", "Revenue", "Cost", "Expense", "Tax"})
        Me.Financials_Lst.Margin = New System.Windows.Forms.Padding(-60, 20, 1, 0)
        Me.Financials_Lst.Name = "Financials_Lst"
        Me.Financials_Lst.Size = New System.Drawing.Size(163, 33)
        '
        'ExpandLevel_Btm
        '
        Me.ExpandLevel_Btm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExpandLevel1_Btm, Me.ExpandLevel2_Btm, Me.ExpandLevel3_Btm, Me.ExpandLevel4_Btm})
        Me.ExpandLevel_Btm.ForeColor = System.Drawing.Color.Black
        Me.ExpandLevel_Btm.Image = My.Resources.Resources.toggle_expand_alt_32
        Me.ExpandLevel_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExpandLevel_Btm.Margin = New System.Windows.Forms.Padding(10, 15, 0, 2)
        Me.ExpandLevel_Btm.Name = "ExpandLevel_Btm"
        Me.ExpandLevel_Btm.Size = New System.Drawing.Size(88, 53)
        Me.ExpandLevel_Btm.Text = "Expand"
        Me.ExpandLevel_Btm.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ExpandLevel_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ExpandLevel1_Btm
        '
        Me.ExpandLevel1_Btm.Name = "ExpandLevel1_Btm"
        Me.ExpandLevel1_Btm.Size = New System.Drawing.Size(168, 34)
        Me.ExpandLevel1_Btm.Text = "Level 1"
        '
        'ExpandLevel2_Btm
        '
        Me.ExpandLevel2_Btm.Name = "ExpandLevel2_Btm"
        Me.ExpandLevel2_Btm.Size = New System.Drawing.Size(168, 34)
        Me.ExpandLevel2_Btm.Text = "Level 2"
        '
        'ExpandLevel3_Btm
        '
        Me.ExpandLevel3_Btm.Name = "ExpandLevel3_Btm"
        Me.ExpandLevel3_Btm.Size = New System.Drawing.Size(168, 34)
        Me.ExpandLevel3_Btm.Text = "Level 3"
        '
        'ExpandLevel4_Btm
        '
        Me.ExpandLevel4_Btm.Checked = True
        Me.ExpandLevel4_Btm.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ExpandLevel4_Btm.Name = "ExpandLevel4_Btm"
        Me.ExpandLevel4_Btm.Size = New System.Drawing.Size(168, 34)
        Me.ExpandLevel4_Btm.Text = "Level 4"
        '
        'FilterAccounts_Btm
        '
        Me.FilterAccounts_Btm.AutoSize = False
        Me.FilterAccounts_Btm.BackColor = System.Drawing.Color.White
        Me.FilterAccounts_Btm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator2, Me.HideSelectedItemsToolStripMenuItem, Me.KeepOnlySelectedItemsToolStripMenuItem, Me.AccountsOnly_Mitem, Me.ToolStripSeparator1, Me.ClearFilterToolStripMenuItem, Me.ToolStripSeparator3, Me.AdvanceFilterToolStripMenuItem})
        Me.FilterAccounts_Btm.ForeColor = System.Drawing.Color.Black
        Me.FilterAccounts_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FilterAccounts_Btm.Margin = New System.Windows.Forms.Padding(5, 15, 1, 2)
        Me.FilterAccounts_Btm.Name = "FilterAccounts_Btm"
        Me.FilterAccounts_Btm.Size = New System.Drawing.Size(50, 50)
        Me.FilterAccounts_Btm.Text = "Filter"
        Me.FilterAccounts_Btm.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.FilterAccounts_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(367, 6)
        '
        'HideSelectedItemsToolStripMenuItem
        '
        Me.HideSelectedItemsToolStripMenuItem.BackColor = System.Drawing.Color.White
        Me.HideSelectedItemsToolStripMenuItem.Enabled = False
        Me.HideSelectedItemsToolStripMenuItem.Name = "HideSelectedItemsToolStripMenuItem"
        Me.HideSelectedItemsToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.HideSelectedItemsToolStripMenuItem.Size = New System.Drawing.Size(370, 34)
        Me.HideSelectedItemsToolStripMenuItem.Text = "Hide selected items"
        '
        'KeepOnlySelectedItemsToolStripMenuItem
        '
        Me.KeepOnlySelectedItemsToolStripMenuItem.BackColor = System.Drawing.Color.White
        Me.KeepOnlySelectedItemsToolStripMenuItem.Enabled = False
        Me.KeepOnlySelectedItemsToolStripMenuItem.Name = "KeepOnlySelectedItemsToolStripMenuItem"
        Me.KeepOnlySelectedItemsToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.KeepOnlySelectedItemsToolStripMenuItem.Size = New System.Drawing.Size(370, 34)
        Me.KeepOnlySelectedItemsToolStripMenuItem.Text = "Keep only selected items"
        '
        'AccountsOnly_Mitem
        '
        Me.AccountsOnly_Mitem.BackColor = System.Drawing.Color.White
        Me.AccountsOnly_Mitem.Name = "AccountsOnly_Mitem"
        Me.AccountsOnly_Mitem.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.AccountsOnly_Mitem.Size = New System.Drawing.Size(370, 34)
        Me.AccountsOnly_Mitem.Text = "Accounts Only"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(367, 6)
        '
        'ClearFilterToolStripMenuItem
        '
        Me.ClearFilterToolStripMenuItem.Enabled = False
        Me.ClearFilterToolStripMenuItem.Name = "ClearFilterToolStripMenuItem"
        Me.ClearFilterToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.ClearFilterToolStripMenuItem.Size = New System.Drawing.Size(370, 34)
        Me.ClearFilterToolStripMenuItem.Text = "Clear filter"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(367, 6)
        '
        'AdvanceFilterToolStripMenuItem
        '
        Me.AdvanceFilterToolStripMenuItem.BackColor = System.Drawing.Color.White
        Me.AdvanceFilterToolStripMenuItem.Name = "AdvanceFilterToolStripMenuItem"
        Me.AdvanceFilterToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.AdvanceFilterToolStripMenuItem.Size = New System.Drawing.Size(370, 34)
        Me.AdvanceFilterToolStripMenuItem.Text = "Advance filter"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.AutoSize = False
        Me.ToolStripSeparator7.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 70)
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "filter-Silver-24.png")
        Me.ImageList1.Images.SetKeyName(1, "filter-24.png")
        '
        'PrintForm1
        '
        Me.PrintForm1.DocumentName = "document"
        Me.PrintForm1.Form = Me
        Me.PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPrinter
        Me.PrintForm1.PrinterSettings = CType(resources.GetObject("PrintForm1.PrinterSettings"), System.Drawing.Printing.PrinterSettings)
        Me.PrintForm1.PrintFileName = Nothing
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Hideselecteditems_CMItem, Me.KeepOnlySelectedItemsCMItem, Me.AccountsOnly_CMItem, Me.ToolStripSeparator4, Me.CopyAll, Me.CopyAllWithHeaders, Me.CopySelectedOnly})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(372, 202)
        Me.ContextMenuStrip1.Text = "Filter"
        '
        'Hideselecteditems_CMItem
        '
        Me.Hideselecteditems_CMItem.Name = "Hideselecteditems_CMItem"
        Me.Hideselecteditems_CMItem.Size = New System.Drawing.Size(371, 32)
        Me.Hideselecteditems_CMItem.Text = "Hide selected items"
        '
        'KeepOnlySelectedItemsCMItem
        '
        Me.KeepOnlySelectedItemsCMItem.Name = "KeepOnlySelectedItemsCMItem"
        Me.KeepOnlySelectedItemsCMItem.Size = New System.Drawing.Size(371, 32)
        Me.KeepOnlySelectedItemsCMItem.Text = "Keep Only Selected Items"
        '
        'AccountsOnly_CMItem
        '
        Me.AccountsOnly_CMItem.Name = "AccountsOnly_CMItem"
        Me.AccountsOnly_CMItem.Size = New System.Drawing.Size(371, 32)
        Me.AccountsOnly_CMItem.Text = "Accounts Only"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(368, 6)
        '
        'CopyAll
        '
        Me.CopyAll.Name = "CopyAll"
        Me.CopyAll.Size = New System.Drawing.Size(371, 32)
        Me.CopyAll.Text = "Copy All Table"
        '
        'CopyAllWithHeaders
        '
        Me.CopyAllWithHeaders.Name = "CopyAllWithHeaders"
        Me.CopyAllWithHeaders.Size = New System.Drawing.Size(371, 32)
        Me.CopyAllWithHeaders.Text = "Copy All Table with Columns Header"
        '
        'CopySelectedOnly
        '
        Me.CopySelectedOnly.Name = "CopySelectedOnly"
        Me.CopySelectedOnly.Size = New System.Drawing.Size(371, 32)
        Me.CopySelectedOnly.Text = "Copy Selected Only"
        '
        'ComparativeAnalysis_Frm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1946, 822)
        Me.Controls.Add(Me.Main_Pnl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ComparativeAnalysis_Frm"
        Me.Text = "Comparative Analysis"
        Me.Main_Pnl.ResumeLayout(False)
        Me.Grid_Pnl.ResumeLayout(False)
        CType(Me.DG_Details, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DG_Filter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DG_Report, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Control_Pnl.ResumeLayout(False)
        Me.Buttons_Tsp.ResumeLayout(False)
        Me.Buttons_Tsp.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Filter_Tsp.ResumeLayout(False)
        Me.Filter_Tsp.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
