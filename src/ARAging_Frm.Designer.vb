<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ARAging_Frm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ARAging_Frm))
        Me.Main_Pnl = New System.Windows.Forms.Panel()
        Me.Chart_Pnl = New System.Windows.Forms.Panel()
        Me.Grid_Pnl = New System.Windows.Forms.Panel()
        Me.DG_Report = New System.Windows.Forms.DataGridView()
        Me.Control_Pnl = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.PRangeOk_Llb = New System.Windows.Forms.LinkLabel()
        Me.PRange3_Txt = New System.Windows.Forms.TextBox()
        Me.PRange2_Txt = New System.Windows.Forms.TextBox()
        Me.PRange1_Txt = New System.Windows.Forms.TextBox()
        Me.PRangeEdit_Llb = New System.Windows.Forms.LinkLabel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ChartOptions_Pnl = New System.Windows.Forms.Panel()
        Me.ThreeD_Chx = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ShowGridLines_Chx = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.ShowTitle_Chx = New System.Windows.Forms.CheckBox()
        Me.PaletteStyle_Cbx = New System.Windows.Forms.ComboBox()
        Me.ShowLegends_Chx = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ChartType_Cbx = New System.Windows.Forms.ComboBox()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.Chart_Btn = New System.Windows.Forms.RadioButton()
        Me.Table_Rbn = New System.Windows.Forms.RadioButton()
        Me.Main_Tsp = New System.Windows.Forms.ToolStrip()
        Me.Customer_Txt = New System.Windows.Forms.ToolStripTextBox()
        Me.CustGroup_Lbl = New System.Windows.Forms.ToolStripLabel()
        Me.CustomerGroup_Cbx = New System.Windows.Forms.ToolStripComboBox()
        Me.FilterCustomers_Btm = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.HideSelectedItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KeepOnlySelectedItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ClearFilterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.Buttons_Tsp = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.PageSetup_Btm = New System.Windows.Forms.ToolStripButton()
        Me.PrintPreview_Btm = New System.Windows.Forms.ToolStripButton()
        Me.Print_Btm = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportToExcel_Btm = New System.Windows.Forms.ToolStripButton()
        Me.AutoRefresh_Btm = New System.Windows.Forms.ToolStripButton()
        Me.Run_Btm = New System.Windows.Forms.ToolStripButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Hideselecteditems_CMItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KeepOnlySelectedItemsCMItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyAllWithHeaders = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopySelectedOnly = New System.Windows.Forms.ToolStripMenuItem()
        Me.Main_Pnl.SuspendLayout()
        Me.Grid_Pnl.SuspendLayout()
        CType(Me.DG_Report, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Control_Pnl.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.ChartOptions_Pnl.SuspendLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Main_Tsp.SuspendLayout()
        Me.Buttons_Tsp.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Main_Pnl
        '
        Me.Main_Pnl.BackColor = System.Drawing.Color.White
        Me.Main_Pnl.Controls.Add(Me.Chart_Pnl)
        Me.Main_Pnl.Controls.Add(Me.Grid_Pnl)
        Me.Main_Pnl.Controls.Add(Me.Control_Pnl)
        Me.Main_Pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Main_Pnl.Location = New System.Drawing.Point(0, 0)
        Me.Main_Pnl.Name = "Main_Pnl"
        Me.Main_Pnl.Size = New System.Drawing.Size(1297, 583)
        Me.Main_Pnl.TabIndex = 89
        Me.Main_Pnl.TabStop = True
        '
        'Chart_Pnl
        '
        Me.Chart_Pnl.BackColor = System.Drawing.Color.Lavender
        Me.Chart_Pnl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Chart_Pnl.Location = New System.Drawing.Point(34, 76)
        Me.Chart_Pnl.Name = "Chart_Pnl"
        Me.Chart_Pnl.Size = New System.Drawing.Size(1200, 555)
        Me.Chart_Pnl.TabIndex = 88
        Me.Chart_Pnl.Visible = False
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
        Me.DG_Report.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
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
        Me.Control_Pnl.Size = New System.Drawing.Size(1297, 70)
        Me.Control_Pnl.TabIndex = 86
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.ChartOptions_Pnl)
        Me.Panel1.Controls.Add(Me.Chart_Btn)
        Me.Panel1.Controls.Add(Me.Table_Rbn)
        Me.Panel1.Location = New System.Drawing.Point(479, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(536, 65)
        Me.Panel1.TabIndex = 2
        Me.Panel1.TabStop = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.PRangeOk_Llb)
        Me.Panel2.Controls.Add(Me.PRange3_Txt)
        Me.Panel2.Controls.Add(Me.PRange2_Txt)
        Me.Panel2.Controls.Add(Me.PRange1_Txt)
        Me.Panel2.Controls.Add(Me.PRangeEdit_Llb)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Location = New System.Drawing.Point(60, 10)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(140, 38)
        Me.Panel2.TabIndex = 0
        '
        'PRangeOk_Llb
        '
        Me.PRangeOk_Llb.Enabled = False
        Me.PRangeOk_Llb.Location = New System.Drawing.Point(113, 18)
        Me.PRangeOk_Llb.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.PRangeOk_Llb.Name = "PRangeOk_Llb"
        Me.PRangeOk_Llb.Size = New System.Drawing.Size(25, 16)
        Me.PRangeOk_Llb.TabIndex = 8
        Me.PRangeOk_Llb.TabStop = True
        Me.PRangeOk_Llb.Text = "ok"
        Me.PRangeOk_Llb.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PRange3_Txt
        '
        Me.PRange3_Txt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PRange3_Txt.Enabled = False
        Me.PRange3_Txt.Location = New System.Drawing.Point(84, 18)
        Me.PRange3_Txt.Margin = New System.Windows.Forms.Padding(2)
        Me.PRange3_Txt.MaxLength = 3
        Me.PRange3_Txt.Name = "PRange3_Txt"
        Me.PRange3_Txt.Size = New System.Drawing.Size(26, 20)
        Me.PRange3_Txt.TabIndex = 7
        '
        'PRange2_Txt
        '
        Me.PRange2_Txt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PRange2_Txt.Enabled = False
        Me.PRange2_Txt.Location = New System.Drawing.Point(58, 18)
        Me.PRange2_Txt.Margin = New System.Windows.Forms.Padding(2)
        Me.PRange2_Txt.MaxLength = 3
        Me.PRange2_Txt.Name = "PRange2_Txt"
        Me.PRange2_Txt.Size = New System.Drawing.Size(26, 20)
        Me.PRange2_Txt.TabIndex = 6
        '
        'PRange1_Txt
        '
        Me.PRange1_Txt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PRange1_Txt.Enabled = False
        Me.PRange1_Txt.Location = New System.Drawing.Point(32, 18)
        Me.PRange1_Txt.Margin = New System.Windows.Forms.Padding(2)
        Me.PRange1_Txt.MaxLength = 3
        Me.PRange1_Txt.Name = "PRange1_Txt"
        Me.PRange1_Txt.Size = New System.Drawing.Size(26, 20)
        Me.PRange1_Txt.TabIndex = 5
        '
        'PRangeEdit_Llb
        '
        Me.PRangeEdit_Llb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PRangeEdit_Llb.Location = New System.Drawing.Point(3, 18)
        Me.PRangeEdit_Llb.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.PRangeEdit_Llb.Name = "PRangeEdit_Llb"
        Me.PRangeEdit_Llb.Size = New System.Drawing.Size(25, 16)
        Me.PRangeEdit_Llb.TabIndex = 4
        Me.PRangeEdit_Llb.TabStop = True
        Me.PRangeEdit_Llb.Text = "edit"
        Me.PRangeEdit_Llb.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(13, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(115, 13)
        Me.Label5.TabIndex = 125
        Me.Label5.Text = ">= --|------|------|--- <"
        '
        'ChartOptions_Pnl
        '
        Me.ChartOptions_Pnl.Controls.Add(Me.ThreeD_Chx)
        Me.ChartOptions_Pnl.Controls.Add(Me.Label4)
        Me.ChartOptions_Pnl.Controls.Add(Me.ShowGridLines_Chx)
        Me.ChartOptions_Pnl.Controls.Add(Me.Label3)
        Me.ChartOptions_Pnl.Controls.Add(Me.TrackBar1)
        Me.ChartOptions_Pnl.Controls.Add(Me.ShowTitle_Chx)
        Me.ChartOptions_Pnl.Controls.Add(Me.PaletteStyle_Cbx)
        Me.ChartOptions_Pnl.Controls.Add(Me.ShowLegends_Chx)
        Me.ChartOptions_Pnl.Controls.Add(Me.Label2)
        Me.ChartOptions_Pnl.Controls.Add(Me.Label1)
        Me.ChartOptions_Pnl.Controls.Add(Me.ChartType_Cbx)
        Me.ChartOptions_Pnl.Controls.Add(Me.ShapeContainer1)
        Me.ChartOptions_Pnl.Location = New System.Drawing.Point(260, -1)
        Me.ChartOptions_Pnl.Name = "ChartOptions_Pnl"
        Me.ChartOptions_Pnl.Size = New System.Drawing.Size(281, 65)
        Me.ChartOptions_Pnl.TabIndex = 122
        '
        'ThreeD_Chx
        '
        Me.ThreeD_Chx.Location = New System.Drawing.Point(229, 3)
        Me.ThreeD_Chx.Name = "ThreeD_Chx"
        Me.ThreeD_Chx.Size = New System.Drawing.Size(50, 15)
        Me.ThreeD_Chx.TabIndex = 14
        Me.ThreeD_Chx.Text = "3D"
        Me.ThreeD_Chx.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.DimGray
        Me.Label4.Location = New System.Drawing.Point(103, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 11)
        Me.Label4.TabIndex = 130
        Me.Label4.Text = "Chart Format"
        '
        'ShowGridLines_Chx
        '
        Me.ShowGridLines_Chx.Location = New System.Drawing.Point(153, 3)
        Me.ShowGridLines_Chx.Name = "ShowGridLines_Chx"
        Me.ShowGridLines_Chx.Size = New System.Drawing.Size(73, 15)
        Me.ShowGridLines_Chx.TabIndex = 12
        Me.ShowGridLines_Chx.Text = "Grid Lines"
        Me.ShowGridLines_Chx.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(163, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 128
        Me.Label3.Text = "Resize"
        '
        'TrackBar1
        '
        Me.TrackBar1.AutoSize = False
        Me.TrackBar1.Location = New System.Drawing.Point(207, 37)
        Me.TrackBar1.Maximum = 600
        Me.TrackBar1.Minimum = 300
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(69, 20)
        Me.TrackBar1.TabIndex = 16
        Me.TrackBar1.TickStyle = System.Windows.Forms.TickStyle.None
        Me.TrackBar1.Value = 500
        '
        'ShowTitle_Chx
        '
        Me.ShowTitle_Chx.Checked = True
        Me.ShowTitle_Chx.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowTitle_Chx.Location = New System.Drawing.Point(229, 19)
        Me.ShowTitle_Chx.Name = "ShowTitle_Chx"
        Me.ShowTitle_Chx.Size = New System.Drawing.Size(50, 15)
        Me.ShowTitle_Chx.TabIndex = 15
        Me.ShowTitle_Chx.Text = "Title"
        Me.ShowTitle_Chx.UseVisualStyleBackColor = True
        '
        'PaletteStyle_Cbx
        '
        Me.PaletteStyle_Cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PaletteStyle_Cbx.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PaletteStyle_Cbx.FormattingEnabled = True
        Me.PaletteStyle_Cbx.Items.AddRange(New Object() {"Default", "Fire", "Berry", "Bright", "BrightPastel", "Chocolate", "EarthTones", "Excel", "Grayscale", "Light", "Pastel", "SeaGreen"})
        Me.PaletteStyle_Cbx.Location = New System.Drawing.Point(43, 27)
        Me.PaletteStyle_Cbx.Name = "PaletteStyle_Cbx"
        Me.PaletteStyle_Cbx.Size = New System.Drawing.Size(100, 21)
        Me.PaletteStyle_Cbx.TabIndex = 11
        '
        'ShowLegends_Chx
        '
        Me.ShowLegends_Chx.Location = New System.Drawing.Point(153, 18)
        Me.ShowLegends_Chx.Name = "ShowLegends_Chx"
        Me.ShowLegends_Chx.Size = New System.Drawing.Size(73, 15)
        Me.ShowLegends_Chx.TabIndex = 13
        Me.ShowLegends_Chx.Text = "Legends"
        Me.ShowLegends_Chx.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 125
        Me.Label2.Text = "Style"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(31, 13)
        Me.Label1.TabIndex = 124
        Me.Label1.Text = "Type"
        '
        'ChartType_Cbx
        '
        Me.ChartType_Cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ChartType_Cbx.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ChartType_Cbx.FormattingEnabled = True
        Me.ChartType_Cbx.Location = New System.Drawing.Point(42, 3)
        Me.ChartType_Cbx.Name = "ChartType_Cbx"
        Me.ChartType_Cbx.Size = New System.Drawing.Size(100, 21)
        Me.ChartType_Cbx.TabIndex = 10
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(281, 65)
        Me.ShapeContainer1.TabIndex = 131
        Me.ShapeContainer1.TabStop = False
        '
        'LineShape1
        '
        Me.LineShape1.BorderColor = System.Drawing.SystemColors.Control
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 1
        Me.LineShape1.X2 = 2
        Me.LineShape1.Y1 = 2
        Me.LineShape1.Y2 = 64
        '
        'Chart_Btn
        '
        Me.Chart_Btn.Image = My.Resources.Resources.chart_32_2
        Me.Chart_Btn.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Chart_Btn.Location = New System.Drawing.Point(206, 1)
        Me.Chart_Btn.Name = "Chart_Btn"
        Me.Chart_Btn.Size = New System.Drawing.Size(50, 56)
        Me.Chart_Btn.TabIndex = 9
        Me.Chart_Btn.Text = "Chart"
        Me.Chart_Btn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Chart_Btn.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.Chart_Btn.UseVisualStyleBackColor = True
        '
        'Table_Rbn
        '
        Me.Table_Rbn.Checked = True
        Me.Table_Rbn.Image = My.Resources.Resources.Table_24
        Me.Table_Rbn.Location = New System.Drawing.Point(4, 1)
        Me.Table_Rbn.Name = "Table_Rbn"
        Me.Table_Rbn.Size = New System.Drawing.Size(52, 56)
        Me.Table_Rbn.TabIndex = 3
        Me.Table_Rbn.TabStop = True
        Me.Table_Rbn.Text = "Table"
        Me.Table_Rbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Table_Rbn.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.Table_Rbn.UseVisualStyleBackColor = True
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
        Me.Main_Tsp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Customer_Txt, Me.CustGroup_Lbl, Me.CustomerGroup_Cbx, Me.FilterCustomers_Btm, Me.ToolStripSeparator2})
        Me.Main_Tsp.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.Main_Tsp.Location = New System.Drawing.Point(0, 0)
        Me.Main_Tsp.Name = "Main_Tsp"
        Me.Main_Tsp.Padding = New System.Windows.Forms.Padding(0)
        Me.Main_Tsp.Size = New System.Drawing.Size(1028, 70)
        Me.Main_Tsp.TabIndex = 1
        Me.Main_Tsp.TabStop = True
        '
        'Customer_Txt
        '
        Me.Customer_Txt.Margin = New System.Windows.Forms.Padding(10, 20, 1, 2)
        Me.Customer_Txt.Name = "Customer_Txt"
        Me.Customer_Txt.Size = New System.Drawing.Size(135, 23)
        Me.Customer_Txt.ToolTipText = "Search Customer"
        '
        'CustGroup_Lbl
        '
        Me.CustGroup_Lbl.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.CustGroup_Lbl.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.CustGroup_Lbl.Margin = New System.Windows.Forms.Padding(10, 20, 0, 2)
        Me.CustGroup_Lbl.Name = "CustGroup_Lbl"
        Me.CustGroup_Lbl.Size = New System.Drawing.Size(92, 13)
        Me.CustGroup_Lbl.Text = "Customer Group"
        '
        'CustomerGroup_Cbx
        '
        Me.CustomerGroup_Cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CustomerGroup_Cbx.Margin = New System.Windows.Forms.Padding(1, 20, 1, 0)
        Me.CustomerGroup_Cbx.Name = "CustomerGroup_Cbx"
        Me.CustomerGroup_Cbx.Size = New System.Drawing.Size(135, 23)
        Me.CustomerGroup_Cbx.ToolTipText = "Customer Group"
        '
        'FilterCustomers_Btm
        '
        Me.FilterCustomers_Btm.AutoSize = False
        Me.FilterCustomers_Btm.BackColor = System.Drawing.Color.White
        Me.FilterCustomers_Btm.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.HideSelectedItemsToolStripMenuItem, Me.KeepOnlySelectedItemsToolStripMenuItem, Me.ToolStripSeparator4, Me.ClearFilterToolStripMenuItem})
        Me.FilterCustomers_Btm.Font = New System.Drawing.Font("Segoe UI", 8.0!)
        Me.FilterCustomers_Btm.ForeColor = System.Drawing.Color.Black
        Me.FilterCustomers_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FilterCustomers_Btm.Margin = New System.Windows.Forms.Padding(5, 5, 1, 2)
        Me.FilterCustomers_Btm.Name = "FilterCustomers_Btm"
        Me.FilterCustomers_Btm.Size = New System.Drawing.Size(75, 50)
        Me.FilterCustomers_Btm.Text = "Filter"
        Me.FilterCustomers_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(235, 6)
        '
        'HideSelectedItemsToolStripMenuItem
        '
        Me.HideSelectedItemsToolStripMenuItem.BackColor = System.Drawing.Color.White
        Me.HideSelectedItemsToolStripMenuItem.Enabled = False
        Me.HideSelectedItemsToolStripMenuItem.Name = "HideSelectedItemsToolStripMenuItem"
        Me.HideSelectedItemsToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.HideSelectedItemsToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.HideSelectedItemsToolStripMenuItem.Text = "Hide selected items"
        '
        'KeepOnlySelectedItemsToolStripMenuItem
        '
        Me.KeepOnlySelectedItemsToolStripMenuItem.BackColor = System.Drawing.Color.White
        Me.KeepOnlySelectedItemsToolStripMenuItem.Enabled = False
        Me.KeepOnlySelectedItemsToolStripMenuItem.Name = "KeepOnlySelectedItemsToolStripMenuItem"
        Me.KeepOnlySelectedItemsToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.KeepOnlySelectedItemsToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.KeepOnlySelectedItemsToolStripMenuItem.Text = "Keep only selected items"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(235, 6)
        '
        'ClearFilterToolStripMenuItem
        '
        Me.ClearFilterToolStripMenuItem.Enabled = False
        Me.ClearFilterToolStripMenuItem.Name = "ClearFilterToolStripMenuItem"
        Me.ClearFilterToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.ClearFilterToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.ClearFilterToolStripMenuItem.Text = "Clear filter"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.AutoSize = False
        Me.ToolStripSeparator2.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 100)
        '
        'Buttons_Tsp
        '
        Me.Buttons_Tsp.AutoSize = False
        Me.Buttons_Tsp.BackColor = System.Drawing.Color.LightGray
        Me.Buttons_Tsp.Dock = System.Windows.Forms.DockStyle.None
        Me.Buttons_Tsp.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Buttons_Tsp.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Buttons_Tsp.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.Buttons_Tsp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator5, Me.PageSetup_Btm, Me.PrintPreview_Btm, Me.Print_Btm, Me.ToolStripSeparator3, Me.ExportToExcel_Btm, Me.AutoRefresh_Btm, Me.Run_Btm})
        Me.Buttons_Tsp.Location = New System.Drawing.Point(1022, 0)
        Me.Buttons_Tsp.Name = "Buttons_Tsp"
        Me.Buttons_Tsp.Padding = New System.Windows.Forms.Padding(0)
        Me.Buttons_Tsp.Size = New System.Drawing.Size(275, 70)
        Me.Buttons_Tsp.TabIndex = 83
        Me.Buttons_Tsp.TabStop = True
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 70)
        '
        'PageSetup_Btm
        '
        Me.PageSetup_Btm.AutoSize = False
        Me.PageSetup_Btm.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.PageSetup_Btm.ForeColor = System.Drawing.Color.Black
        Me.PageSetup_Btm.Image = My.Resources.Resources.check_page_folded_icon_
        Me.PageSetup_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PageSetup_Btm.Margin = New System.Windows.Forms.Padding(2, 10, 0, 2)
        Me.PageSetup_Btm.Name = "PageSetup_Btm"
        Me.PageSetup_Btm.Size = New System.Drawing.Size(45, 35)
        Me.PageSetup_Btm.Text = "P. Setup"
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
        Me.PrintPreview_Btm.Size = New System.Drawing.Size(40, 35)
        Me.PrintPreview_Btm.Text = "Peview"
        Me.PrintPreview_Btm.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.PrintPreview_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.PrintPreview_Btm.ToolTipText = "Print Preview"
        '
        'Print_Btm
        '
        Me.Print_Btm.AutoSize = False
        Me.Print_Btm.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Print_Btm.ForeColor = System.Drawing.Color.Black
        Me.Print_Btm.Image = My.Resources.Resources.Print_24
        Me.Print_Btm.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Print_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Print_Btm.Margin = New System.Windows.Forms.Padding(0, 10, 1, 2)
        Me.Print_Btm.Name = "Print_Btm"
        Me.Print_Btm.Size = New System.Drawing.Size(35, 35)
        Me.Print_Btm.Text = "Print"
        Me.Print_Btm.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Print_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Print_Btm.ToolTipText = "Print"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 70)
        '
        'ExportToExcel_Btm
        '
        Me.ExportToExcel_Btm.AutoSize = False
        Me.ExportToExcel_Btm.Image = My.Resources.Resources.excel
        Me.ExportToExcel_Btm.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ExportToExcel_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExportToExcel_Btm.Margin = New System.Windows.Forms.Padding(2, 10, 0, 2)
        Me.ExportToExcel_Btm.Name = "ExportToExcel_Btm"
        Me.ExportToExcel_Btm.Size = New System.Drawing.Size(37, 35)
        Me.ExportToExcel_Btm.Text = "Export"
        Me.ExportToExcel_Btm.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ExportToExcel_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "filter-Silver-24.png")
        Me.ImageList1.Images.SetKeyName(1, "filter-24.png")
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Hideselecteditems_CMItem, Me.KeepOnlySelectedItemsCMItem, Me.ToolStripSeparator6, Me.CopyAll, Me.CopyAllWithHeaders, Me.CopySelectedOnly})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(268, 142)
        Me.ContextMenuStrip1.Text = "Filter"
        '
        'Hideselecteditems_CMItem
        '
        Me.Hideselecteditems_CMItem.Name = "Hideselecteditems_CMItem"
        Me.Hideselecteditems_CMItem.Size = New System.Drawing.Size(267, 22)
        Me.Hideselecteditems_CMItem.Text = "Hide selected items"
        '
        'KeepOnlySelectedItemsCMItem
        '
        Me.KeepOnlySelectedItemsCMItem.Name = "KeepOnlySelectedItemsCMItem"
        Me.KeepOnlySelectedItemsCMItem.Size = New System.Drawing.Size(267, 22)
        Me.KeepOnlySelectedItemsCMItem.Text = "Keep Only Selected Items"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(264, 6)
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
        Me.CopySelectedOnly.Text = "Copy Selected Only"
        '
        'ARAging_Frm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1297, 583)
        Me.Controls.Add(Me.Main_Pnl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ARAging_Frm"
        Me.Text = "Accounts Receivable Aging"
        Me.Main_Pnl.ResumeLayout(False)
        Me.Grid_Pnl.ResumeLayout(False)
        CType(Me.DG_Report, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Control_Pnl.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ChartOptions_Pnl.ResumeLayout(False)
        Me.ChartOptions_Pnl.PerformLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Main_Tsp.ResumeLayout(False)
        Me.Main_Tsp.PerformLayout()
        Me.Buttons_Tsp.ResumeLayout(False)
        Me.Buttons_Tsp.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Main_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Chart_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Grid_Pnl As System.Windows.Forms.Panel
    Friend WithEvents DG_Report As System.Windows.Forms.DataGridView
    Friend WithEvents Control_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ChartOptions_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ShowGridLines_Chx As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents ShowTitle_Chx As System.Windows.Forms.CheckBox
    Friend WithEvents PaletteStyle_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents ShowLegends_Chx As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ThreeD_Chx As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ChartType_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents Chart_Btn As System.Windows.Forms.RadioButton
    Friend WithEvents Table_Rbn As System.Windows.Forms.RadioButton
    Friend WithEvents Buttons_Tsp As System.Windows.Forms.ToolStrip
    Friend WithEvents ExportToExcel_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents AutoRefresh_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Run_Btm As System.Windows.Forms.ToolStripButton
    Private WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Private WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents Main_Tsp As System.Windows.Forms.ToolStrip
    Friend WithEvents FilterCustomers_Btm As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HideSelectedItemsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeepOnlySelectedItemsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ClearFilterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Customer_Txt As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents PageSetup_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintPreview_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Print_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CustGroup_Lbl As System.Windows.Forms.ToolStripLabel
    Friend WithEvents CustomerGroup_Cbx As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PRangeOk_Llb As System.Windows.Forms.LinkLabel
    Friend WithEvents PRangeEdit_Llb As System.Windows.Forms.LinkLabel
    Friend WithEvents PRange1_Txt As System.Windows.Forms.TextBox
    Friend WithEvents PRange3_Txt As System.Windows.Forms.TextBox
    Friend WithEvents PRange2_Txt As System.Windows.Forms.TextBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Hideselecteditems_CMItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeepOnlySelectedItemsCMItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyAllWithHeaders As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopySelectedOnly As System.Windows.Forms.ToolStripMenuItem
End Class
