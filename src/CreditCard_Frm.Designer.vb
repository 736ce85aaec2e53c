<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CreditCard_Frm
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
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CreditCard_Frm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.DG_Entry = New System.Windows.Forms.DataGridView()
        Me.Selection = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Posted_Date = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Payee = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Amount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Account = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Acc_ID = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Ok_Btm = New System.Windows.Forms.ToolStripButton()
        Me.Cancel_Btm = New System.Windows.Forms.ToolStripButton()
        Me.New_Btm = New System.Windows.Forms.ToolStripButton()
        Me.Buttons_Tsp = New System.Windows.Forms.ToolStrip()
        Me.Save_Btm = New System.Windows.Forms.ToolStripButton()
        Me.Apply_Btm = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.Upload_Btm = New System.Windows.Forms.ToolStripButton()
        Me.UploadFile_Btm = New System.Windows.Forms.ToolStripButton()
        Me.Acc_Entry = New System.Windows.Forms.DataGridView()
        Me.AccName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AccID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AccTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.txtEdit = New System.Windows.Forms.TextBox()
        CType(Me.DG_Entry, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Buttons_Tsp.SuspendLayout()
        CType(Me.Acc_Entry, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DG_Entry
        '
        Me.DG_Entry.AllowUserToAddRows = False
        Me.DG_Entry.AllowUserToOrderColumns = True
        Me.DG_Entry.AllowUserToResizeRows = False
        Me.DG_Entry.BackgroundColor = System.Drawing.Color.Black
        Me.DG_Entry.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DG_Entry.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.SkyBlue
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_Entry.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.DG_Entry.ColumnHeadersHeight = 20
        Me.DG_Entry.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DG_Entry.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Selection, Me.Posted_Date, Me.Payee, Me.Amount, Me.Account, Me.Acc_ID})
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Black
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DG_Entry.DefaultCellStyle = DataGridViewCellStyle7
        Me.DG_Entry.EnableHeadersVisualStyles = False
        Me.DG_Entry.GridColor = System.Drawing.Color.DodgerBlue
        Me.DG_Entry.Location = New System.Drawing.Point(0, 50)
        Me.DG_Entry.MultiSelect = False
        Me.DG_Entry.Name = "DG_Entry"
        Me.DG_Entry.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.Black
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_Entry.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.DG_Entry.RowHeadersVisible = False
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.Black
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.White
        Me.DG_Entry.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.DG_Entry.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.Black
        Me.DG_Entry.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.White
        Me.DG_Entry.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.DG_Entry.RowTemplate.ReadOnly = True
        Me.DG_Entry.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DG_Entry.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DG_Entry.Size = New System.Drawing.Size(857, 405)
        Me.DG_Entry.TabIndex = 84
        '
        'Selection
        '
        Me.Selection.FillWeight = 90.0!
        Me.Selection.HeaderText = "Select"
        Me.Selection.Name = "Selection"
        Me.Selection.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Selection.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Selection.Width = 50
        '
        'Posted_Date
        '
        Me.Posted_Date.HeaderText = "Date"
        Me.Posted_Date.Name = "Posted_Date"
        '
        'Payee
        '
        Me.Payee.HeaderText = "Payee"
        Me.Payee.MaxInputLength = 255
        Me.Payee.Name = "Payee"
        Me.Payee.Width = 275
        '
        'Amount
        '
        DataGridViewCellStyle10.Format = "C2"
        DataGridViewCellStyle10.NullValue = Nothing
        Me.Amount.DefaultCellStyle = DataGridViewCellStyle10
        Me.Amount.HeaderText = "Amount"
        Me.Amount.Name = "Amount"
        '
        'Account
        '
        Me.Account.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Account.HeaderText = "Account"
        Me.Account.Name = "Account"
        Me.Account.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Account.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Account.Width = 200
        '
        'Acc_ID
        '
        Me.Acc_ID.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Acc_ID.HeaderText = "Account ID"
        Me.Acc_ID.Name = "Acc_ID"
        Me.Acc_ID.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Acc_ID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "folder_beige_parent.ico")
        Me.ImageList1.Images.SetKeyName(1, "folder_blue128x128.png")
        Me.ImageList1.Images.SetKeyName(2, "folder_green128x128.png")
        Me.ImageList1.Images.SetKeyName(3, "folder_blue_2_128x128.ico")
        Me.ImageList1.Images.SetKeyName(4, "folder_red_parent.ico")
        Me.ImageList1.Images.SetKeyName(5, "node_insert_child.ico")
        Me.ImageList1.Images.SetKeyName(6, "programs_group_ii24x24.png")
        '
        'Ok_Btm
        '
        Me.Ok_Btm.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Ok_Btm.AutoSize = False
        Me.Ok_Btm.BackColor = System.Drawing.Color.LightGray
        Me.Ok_Btm.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Ok_Btm.ForeColor = System.Drawing.Color.Black
        Me.Ok_Btm.Image = My.Resources.Resources.Ok_Blue_32
        Me.Ok_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Ok_Btm.Margin = New System.Windows.Forms.Padding(3, 1, 10, 2)
        Me.Ok_Btm.Name = "Ok_Btm"
        Me.Ok_Btm.Size = New System.Drawing.Size(50, 35)
        Me.Ok_Btm.Text = "Ok"
        Me.Ok_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Cancel_Btm
        '
        Me.Cancel_Btm.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Cancel_Btm.AutoSize = False
        Me.Cancel_Btm.BackColor = System.Drawing.Color.LightGray
        Me.Cancel_Btm.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Cancel_Btm.ForeColor = System.Drawing.Color.Black
        Me.Cancel_Btm.Image = My.Resources.Resources.Cancel_16
        Me.Cancel_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Cancel_Btm.Margin = New System.Windows.Forms.Padding(3, 10, 5, 5)
        Me.Cancel_Btm.Name = "Cancel_Btm"
        Me.Cancel_Btm.Size = New System.Drawing.Size(50, 35)
        Me.Cancel_Btm.Text = "Cancel"
        Me.Cancel_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'New_Btm
        '
        Me.New_Btm.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.New_Btm.AutoSize = False
        Me.New_Btm.BackColor = System.Drawing.Color.LightGray
        Me.New_Btm.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.New_Btm.ForeColor = System.Drawing.Color.Black
        Me.New_Btm.Image = My.Resources.Resources.New_file_32
        Me.New_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.New_Btm.Margin = New System.Windows.Forms.Padding(3, 1, 5, 2)
        Me.New_Btm.Name = "New_Btm"
        Me.New_Btm.Size = New System.Drawing.Size(50, 35)
        Me.New_Btm.Text = "New"
        Me.New_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.New_Btm.ToolTipText = "New Expense Account"
        '
        'Buttons_Tsp
        '
        Me.Buttons_Tsp.AutoSize = False
        Me.Buttons_Tsp.BackColor = System.Drawing.Color.LightGray
        Me.Buttons_Tsp.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Buttons_Tsp.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.Buttons_Tsp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Ok_Btm, Me.Cancel_Btm, Me.Save_Btm, Me.Apply_Btm, Me.New_Btm, Me.ToolStripSeparator1, Me.Upload_Btm, Me.UploadFile_Btm})
        Me.Buttons_Tsp.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.Buttons_Tsp.Location = New System.Drawing.Point(0, 0)
        Me.Buttons_Tsp.Name = "Buttons_Tsp"
        Me.Buttons_Tsp.Padding = New System.Windows.Forms.Padding(0)
        Me.Buttons_Tsp.Size = New System.Drawing.Size(857, 50)
        Me.Buttons_Tsp.TabIndex = 85
        Me.Buttons_Tsp.TabStop = True
        '
        'Save_Btm
        '
        Me.Save_Btm.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Save_Btm.AutoSize = False
        Me.Save_Btm.BackColor = System.Drawing.Color.LightGray
        Me.Save_Btm.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Save_Btm.ForeColor = System.Drawing.Color.Black
        Me.Save_Btm.Image = My.Resources.Resources.save_16
        Me.Save_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Save_Btm.Margin = New System.Windows.Forms.Padding(3, 10, 5, 5)
        Me.Save_Btm.Name = "Save_Btm"
        Me.Save_Btm.Size = New System.Drawing.Size(50, 35)
        Me.Save_Btm.Text = "Save"
        Me.Save_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Save_Btm.ToolTipText = "Save Payee - Expense Mapping"
        '
        'Apply_Btm
        '
        Me.Apply_Btm.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Apply_Btm.AutoSize = False
        Me.Apply_Btm.BackColor = System.Drawing.Color.LightGray
        Me.Apply_Btm.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Apply_Btm.ForeColor = System.Drawing.Color.Black
        Me.Apply_Btm.Image = My.Resources.Resources.New_file_32
        Me.Apply_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Apply_Btm.Margin = New System.Windows.Forms.Padding(3, 1, 5, 2)
        Me.Apply_Btm.Name = "Apply_Btm"
        Me.Apply_Btm.Size = New System.Drawing.Size(50, 35)
        Me.Apply_Btm.Text = "Apply"
        Me.Apply_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Apply_Btm.ToolTipText = "New Expense Account"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 50)
        '
        'Upload_Btm
        '
        Me.Upload_Btm.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Upload_Btm.AutoSize = False
        Me.Upload_Btm.Image = My.Resources.Resources.green_document_download_icon_24
        Me.Upload_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Upload_Btm.Name = "Upload_Btm"
        Me.Upload_Btm.Size = New System.Drawing.Size(60, 35)
        Me.Upload_Btm.Text = "Upload"
        Me.Upload_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.Upload_Btm.ToolTipText = "Select Upload File"
        '
        'UploadFile_Btm
        '
        Me.UploadFile_Btm.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.UploadFile_Btm.AutoSize = False
        Me.UploadFile_Btm.Image = My.Resources.Resources.document_arrow_up_icon_24
        Me.UploadFile_Btm.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UploadFile_Btm.Name = "UploadFile_Btm"
        Me.UploadFile_Btm.Size = New System.Drawing.Size(60, 35)
        Me.UploadFile_Btm.Text = "U. File"
        Me.UploadFile_Btm.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.UploadFile_Btm.ToolTipText = "Open Upload File"
        '
        'Acc_Entry
        '
        Me.Acc_Entry.AllowUserToAddRows = False
        Me.Acc_Entry.AllowUserToOrderColumns = True
        Me.Acc_Entry.AllowUserToResizeRows = False
        Me.Acc_Entry.BackgroundColor = System.Drawing.Color.Black
        Me.Acc_Entry.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Acc_Entry.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.SkyBlue
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Acc_Entry.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.Acc_Entry.ColumnHeadersHeight = 20
        Me.Acc_Entry.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.Acc_Entry.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.AccName, Me.AccID, Me.AccTotal})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Acc_Entry.DefaultCellStyle = DataGridViewCellStyle2
        Me.Acc_Entry.EnableHeadersVisualStyles = False
        Me.Acc_Entry.GridColor = System.Drawing.Color.DodgerBlue
        Me.Acc_Entry.Location = New System.Drawing.Point(0, 454)
        Me.Acc_Entry.MultiSelect = False
        Me.Acc_Entry.Name = "Acc_Entry"
        Me.Acc_Entry.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Black
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Acc_Entry.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.Acc_Entry.RowHeadersVisible = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Black
        Me.Acc_Entry.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.Acc_Entry.RowTemplate.DefaultCellStyle.BackColor = System.Drawing.Color.White
        Me.Acc_Entry.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.Acc_Entry.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Acc_Entry.RowTemplate.ReadOnly = True
        Me.Acc_Entry.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Acc_Entry.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.Acc_Entry.Size = New System.Drawing.Size(857, 144)
        Me.Acc_Entry.TabIndex = 86
        '
        'AccName
        '
        Me.AccName.HeaderText = "Account"
        Me.AccName.Name = "AccName"
        Me.AccName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.AccName.Width = 200
        '
        'AccID
        '
        Me.AccID.HeaderText = "Account ID"
        Me.AccID.Name = "AccID"
        Me.AccID.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.AccID.Width = 150
        '
        'AccTotal
        '
        DataGridViewCellStyle5.Format = "C2"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.AccTotal.DefaultCellStyle = DataGridViewCellStyle5
        Me.AccTotal.HeaderText = "Amount"
        Me.AccTotal.Name = "AccTotal"
        '
        'txtEdit
        '
        Me.txtEdit.Location = New System.Drawing.Point(873, 96)
        Me.txtEdit.Name = "txtEdit"
        Me.txtEdit.Size = New System.Drawing.Size(51, 20)
        Me.txtEdit.TabIndex = 87
        Me.txtEdit.Visible = False
        '
        'CreditCard_Frm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(857, 600)
        Me.Controls.Add(Me.txtEdit)
        Me.Controls.Add(Me.Acc_Entry)
        Me.Controls.Add(Me.Buttons_Tsp)
        Me.Controls.Add(Me.DG_Entry)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CreditCard_Frm"
        Me.Text = "Credit Card Upload"
        CType(Me.DG_Entry, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Buttons_Tsp.ResumeLayout(False)
        Me.Buttons_Tsp.PerformLayout()
        CType(Me.Acc_Entry, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents DG_Entry As System.Windows.Forms.DataGridView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Ok_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Cancel_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents New_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Buttons_Tsp As System.Windows.Forms.ToolStrip
    Friend WithEvents Save_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents Upload_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents UploadFile_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Acc_Entry As System.Windows.Forms.DataGridView
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents AccName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AccID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AccTotal As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Selection As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Posted_Date As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Payee As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Amount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Account As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Acc_ID As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Apply_Btm As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtEdit As System.Windows.Forms.TextBox
End Class
