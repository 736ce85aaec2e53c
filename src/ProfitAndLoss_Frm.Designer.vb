<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProfitAndLoss_Frm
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
        Me.Main_Pnl = New System.Windows.Forms.Panel()
        Me.Grid_Pnl = New System.Windows.Forms.Panel()
        Me.DG_Report = New System.Windows.Forms.DataGridView()
        Me.Control_Pnl = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.FiscalYear_Cbx = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.FromPeriod_Cbx = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ToPeriod_Cbx = New System.Windows.Forms.ComboBox()
        Me.ShowMonths_Chx = New System.Windows.Forms.CheckBox()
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
        Me.CopyAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyAllWithHeaders = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopySelectedOnly = New System.Windows.Forms.ToolStripMenuItem()
        Me.Main_Pnl.SuspendLayout()
        Me.Grid_Pnl.SuspendLayout()
        CType(Me.DG_Report, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Control_Pnl.SuspendLayout()
        Me.Panel1.SuspendLayout()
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
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_Report.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DG_Report.ColumnHeadersHeight = 22
        Me.DG_Report.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DG_Report.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DG_Report.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DG_Report.EnableHeadersVisualStyles = False
        Me.DG_Report.GridColor = System.Drawing.Color.Blue
        Me.DG_Report.Location = New System.Drawing.Point(0, 0)
        Me.DG_Report.Name = "DG_Report"
        Me.DG_Report.ReadOnly = True
        Me.DG_Report.RowHeadersVisible = False
        Me.DG_Report.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.White
        Me.DG_Report.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.DG_Report.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DG_Report.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DG_Report.Size = New System.Drawing.Size(1197, 552)
        Me.DG_Report.TabIndex = 13
        '
        'Control_Pnl
        '
        Me.Control_Pnl.BackColor = System.Drawing.Color.LightGray
        Me.Control_Pnl.Controls.Add(Me.Buttons_Tsp)
        Me.Control_Pnl.Controls.Add(Me.Panel1)
        Me.Control_Pnl.Dock = System.Windows.Forms.DockStyle.Top
        Me.Control_Pnl.Location = New System.Drawing.Point(0, 0)
        Me.Control_Pnl.Name = "Control_Pnl"
        Me.Control_Pnl.Size = New System.Drawing.Size(1289, 70)
        Me.Control_Pnl.TabIndex = 86
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.FiscalYear_Cbx)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.FromPeriod_Cbx)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.ToPeriod_Cbx)
        Me.Panel1.Controls.Add(Me.ShowMonths_Chx)
        Me.Panel1.Location = New System.Drawing.Point(20, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(420, 70)
        Me.Panel1.TabIndex = 85
        '
        'FiscalYear_Cbx
        '
        Me.FiscalYear_Cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FiscalYear_Cbx.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FiscalYear_Cbx.FormattingEnabled = True
        Me.FiscalYear_Cbx.Location = New System.Drawing.Point(0, 21)
        Me.FiscalYear_Cbx.Name = "FiscalYear_Cbx"
        Me.FiscalYear_Cbx.Size = New System.Drawing.Size(70, 21)
        Me.FiscalYear_Cbx.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(0, 47)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 15)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Fiscal Year"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(100, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "From"
        '
        'FromPeriod_Cbx
        '
        Me.FromPeriod_Cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FromPeriod_Cbx.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FromPeriod_Cbx.FormattingEnabled = True
        Me.FromPeriod_Cbx.Location = New System.Drawing.Point(140, 13)
        Me.FromPeriod_Cbx.Name = "FromPeriod_Cbx"
        Me.FromPeriod_Cbx.Size = New System.Drawing.Size(71, 21)
        Me.FromPeriod_Cbx.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(100, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "To"
        '
        'ToPeriod_Cbx
        '
        Me.ToPeriod_Cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToPeriod_Cbx.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ToPeriod_Cbx.FormattingEnabled = True
        Me.ToPeriod_Cbx.Location = New System.Drawing.Point(140, 38)
        Me.ToPeriod_Cbx.Name = "ToPeriod_Cbx"
        Me.ToPeriod_Cbx.Size = New System.Drawing.Size(71, 21)
        Me.ToPeriod_Cbx.TabIndex = 10
        '
        'ShowMonths_Chx
        '
        Me.ShowMonths_Chx.Checked = True
        Me.ShowMonths_Chx.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowMonths_Chx.Location = New System.Drawing.Point(300, 24)
        Me.ShowMonths_Chx.Name = "ShowMonths_Chx"
        Me.ShowMonths_Chx.Size = New System.Drawing.Size(100, 17)
        Me.ShowMonths_Chx.TabIndex = 11
        Me.ShowMonths_Chx.Text = "Show Months"
        Me.ShowMonths_Chx.UseVisualStyleBackColor = True
        '
        'Buttons_Tsp
        '
        Me.Buttons_Tsp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 70)
        '
        'PageSetup_Btm
        '
        Me.PageSetup_Btm.AutoSize = False
        Me.PageSetup_Btm.Image = My.Resources.Resources.check_page_folded_icon_
        Me.PageSetup_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PageSetup_Btm.Margin = New System.Windows.Forms.Padding(0, 10, 0, 2)
        Me.PageSetup_Btm.Name = "PageSetup_Btm"
        Me.PageSetup_Btm.Size = New System.Drawing.Size(65, 35)
        Me.PageSetup_Btm.Text = "Page Setup"
        Me.PageSetup_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'PrintPreview_Btm
        '
        Me.PrintPreview_Btm.AutoSize = False
        Me.PrintPreview_Btm.Image = My.Resources.Resources.Actions_document_print_preview_icon_
        Me.PrintPreview_Btm.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.PrintPreview_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PrintPreview_Btm.Margin = New System.Windows.Forms.Padding(0, 10, 0, 2)
        Me.PrintPreview_Btm.Name = "PrintPreview_Btm"
        Me.PrintPreview_Btm.Size = New System.Drawing.Size(65, 35)
        Me.PrintPreview_Btm.Text = "Print Preview"
        Me.PrintPreview_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Print_Btm
        '
        Me.Print_Btm.AutoSize = False
        Me.Print_Btm.Image = My.Resources.Resources.Print_24
        Me.Print_Btm.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Print_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Print_Btm.Margin = New System.Windows.Forms.Padding(0, 10, 0, 2)
        Me.Print_Btm.Name = "Print_Btm"
        Me.Print_Btm.Size = New System.Drawing.Size(35, 35)
        Me.Print_Btm.Text = "Print"
        Me.Print_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.AutoSize = False
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 70)
        '
        'ExportToExcel_Btm
        '
        Me.ExportToExcel_Btm.AutoSize = False
        Me.ExportToExcel_Btm.Image = My.Resources.Resources.excel
        Me.ExportToExcel_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExportToExcel_Btm.Name = "ExportToExcel_Btm"
        Me.ExportToExcel_Btm.Size = New System.Drawing.Size(37, 35)
        Me.ExportToExcel_Btm.Text = "Export"
        Me.ExportToExcel_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Reset_Btm
        '
        Me.Reset_Btm.AutoSize = False
        Me.Reset_Btm.Image = My.Resources.Resources.refresh_32
        Me.Reset_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Reset_Btm.Margin = New System.Windows.Forms.Padding(0, 20, 0, 2)
        Me.Reset_Btm.Name = "Reset_Btm"
        Me.Reset_Btm.Size = New System.Drawing.Size(35, 35)
        Me.Reset_Btm.Text = "Reset"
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
        '
        'Run_Btm
        '
        Me.Run_Btm.AutoSize = False
        Me.Run_Btm.Image = My.Resources.Resources.arrow_refresh_4_icon_32
        Me.Run_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Run_Btm.Margin = New System.Windows.Forms.Padding(0, 10, 10, 2)
        Me.Run_Btm.Name = "Run_Btm"
        Me.Run_Btm.Size = New System.Drawing.Size(35, 35)
        Me.Run_Btm.Text = "Run"
        Me.Run_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Run_Btm.ToolTipText = "Run (F5)"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyAll, Me.CopyAllWithHeaders, Me.CopySelectedOnly})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(268, 70)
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
        'CopySelectedOnly
        '
        Me.CopySelectedOnly.Name = "CopySelectedOnly"
        Me.CopySelectedOnly.Size = New System.Drawing.Size(267, 22)
        Me.CopySelectedOnly.Text = "Copy Selected Rows Only"
        '
        'ProfitAndLoss_Frm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1289, 583)
        Me.Controls.Add(Me.Main_Pnl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ProfitAndLoss_Frm"
        Me.Text = "Profit And Loss Analysis"
        Me.Main_Pnl.ResumeLayout(False)
        Me.Grid_Pnl.ResumeLayout(False)
        CType(Me.DG_Report, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Control_Pnl.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Buttons_Tsp.ResumeLayout(False)
        Me.Buttons_Tsp.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Main_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Grid_Pnl As System.Windows.Forms.Panel
    Friend WithEvents DG_Report As System.Windows.Forms.DataGridView
    Friend WithEvents Control_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents FiscalYear_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents FromPeriod_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ToPeriod_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents ShowMonths_Chx As System.Windows.Forms.CheckBox
    Friend WithEvents Buttons_Tsp As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PageSetup_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintPreview_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Print_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExportToExcel_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Reset_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents AutoRefresh_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Run_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyAllWithHeaders As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopySelectedOnly As System.Windows.Forms.ToolStripMenuItem
End Class
