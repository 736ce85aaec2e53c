<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PageSetup_Frm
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
        Me.Cancel_Btm = New System.Windows.Forms.Button
        Me.PrintPreview_Btm = New System.Windows.Forms.Button
        Me.Print_Btm = New System.Windows.Forms.Button
        Me.Header_Pge = New System.Windows.Forms.TabPage
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Label14 = New System.Windows.Forms.Label
        Me.TimeAllPages_Rbt = New System.Windows.Forms.RadioButton
        Me.TimeDontShow_Rbt = New System.Windows.Forms.RadioButton
        Me.TimeFirstPage_Rbt = New System.Windows.Forms.RadioButton
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Label13 = New System.Windows.Forms.Label
        Me.TodayAllPages_Rbt = New System.Windows.Forms.RadioButton
        Me.TodayDontShow_Rbt = New System.Windows.Forms.RadioButton
        Me.TodayFirstPage_Rbt = New System.Windows.Forms.RadioButton
        Me.Header_Gbx = New System.Windows.Forms.GroupBox
        Me.Default_Lbl = New System.Windows.Forms.LinkLabel
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Label16 = New System.Windows.Forms.Label
        Me.AllPagesAll_Rbt = New System.Windows.Forms.RadioButton
        Me.DontShowAll_Rbt = New System.Windows.Forms.RadioButton
        Me.FirstPageAll_Rbt = New System.Windows.Forms.RadioButton
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Label12 = New System.Windows.Forms.Label
        Me.ReportAllPages_Rbt = New System.Windows.Forms.RadioButton
        Me.ReportDontShow_Rbt = New System.Windows.Forms.RadioButton
        Me.ReportFirstPage_Rbt = New System.Windows.Forms.RadioButton
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label11 = New System.Windows.Forms.Label
        Me.PhoneAllPages_Rbt = New System.Windows.Forms.RadioButton
        Me.PhoneDontShow_Rbt = New System.Windows.Forms.RadioButton
        Me.PhoneFirstPage_Rbt = New System.Windows.Forms.RadioButton
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label10 = New System.Windows.Forms.Label
        Me.WebsiteAllPages_Rbt = New System.Windows.Forms.RadioButton
        Me.WebsiteDontShow_Rbt = New System.Windows.Forms.RadioButton
        Me.WebsiteFirstPage_Rbt = New System.Windows.Forms.RadioButton
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Label9 = New System.Windows.Forms.Label
        Me.AddressAllPages_Rbt = New System.Windows.Forms.RadioButton
        Me.AddressDontShow_Rbt = New System.Windows.Forms.RadioButton
        Me.AddressFirstPage_Rbt = New System.Windows.Forms.RadioButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label5 = New System.Windows.Forms.Label
        Me.CompanyNameAllPages_Rbt = New System.Windows.Forms.RadioButton
        Me.CompanyNameDontShow_Rbt = New System.Windows.Forms.RadioButton
        Me.CompanyNameFirstPage_Rbt = New System.Windows.Forms.RadioButton
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Grid_Gbx = New System.Windows.Forms.GroupBox
        Me.ColHeadersInAllPages_Chx = New System.Windows.Forms.CheckBox
        Me.Margins_Pge = New System.Windows.Forms.TabPage
        Me.RightMargin_Nud = New System.Windows.Forms.NumericUpDown
        Me.LeftMargin_Nud = New System.Windows.Forms.NumericUpDown
        Me.BottomMargin_Nud = New System.Windows.Forms.NumericUpDown
        Me.TopMargin_Nud = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Page_Pge = New System.Windows.Forms.TabPage
        Me.Label15 = New System.Windows.Forms.Label
        Me.PaperSize_Cbx = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Landscape_Rbt = New System.Windows.Forms.RadioButton
        Me.Portrait_Rbn = New System.Windows.Forms.RadioButton
        Me.Page = New System.Windows.Forms.TabControl
        Me.Panel9 = New System.Windows.Forms.Panel
        Me.Label17 = New System.Windows.Forms.Label
        Me.PageNoFooter_Rbt = New System.Windows.Forms.RadioButton
        Me.PageNoDontShow_Rbt = New System.Windows.Forms.RadioButton
        Me.PageNoHeader_Rbt = New System.Windows.Forms.RadioButton
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Header_Pge.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Header_Gbx.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Grid_Gbx.SuspendLayout()
        Me.Margins_Pge.SuspendLayout()
        CType(Me.RightMargin_Nud, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftMargin_Nud, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomMargin_Nud, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopMargin_Nud, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Pge.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cancel_Btm
        '
        Me.Cancel_Btm.Location = New System.Drawing.Point(386, 354)
        Me.Cancel_Btm.Name = "Cancel_Btm"
        Me.Cancel_Btm.Size = New System.Drawing.Size(75, 25)
        Me.Cancel_Btm.TabIndex = 1
        Me.Cancel_Btm.Text = "Cancel"
        Me.Cancel_Btm.UseVisualStyleBackColor = True
        '
        'PrintPreview_Btm
        '
        Me.PrintPreview_Btm.Location = New System.Drawing.Point(287, 354)
        Me.PrintPreview_Btm.Name = "PrintPreview_Btm"
        Me.PrintPreview_Btm.Size = New System.Drawing.Size(93, 25)
        Me.PrintPreview_Btm.TabIndex = 2
        Me.PrintPreview_Btm.Text = "Printing Previe&w"
        Me.PrintPreview_Btm.UseVisualStyleBackColor = True
        '
        'Print_Btm
        '
        Me.Print_Btm.Location = New System.Drawing.Point(206, 354)
        Me.Print_Btm.Name = "Print_Btm"
        Me.Print_Btm.Size = New System.Drawing.Size(75, 25)
        Me.Print_Btm.TabIndex = 3
        Me.Print_Btm.Text = "&Print...."
        Me.Print_Btm.UseVisualStyleBackColor = True
        '
        'Header_Pge
        '
        Me.Header_Pge.Controls.Add(Me.Panel9)
        Me.Header_Pge.Controls.Add(Me.Panel7)
        Me.Header_Pge.Controls.Add(Me.Panel6)
        Me.Header_Pge.Controls.Add(Me.Header_Gbx)
        Me.Header_Pge.Controls.Add(Me.Grid_Gbx)
        Me.Header_Pge.Location = New System.Drawing.Point(4, 22)
        Me.Header_Pge.Name = "Header_Pge"
        Me.Header_Pge.Padding = New System.Windows.Forms.Padding(3)
        Me.Header_Pge.Size = New System.Drawing.Size(460, 321)
        Me.Header_Pge.TabIndex = 2
        Me.Header_Pge.Text = "Header/Footer"
        Me.Header_Pge.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.Label14)
        Me.Panel7.Controls.Add(Me.TimeAllPages_Rbt)
        Me.Panel7.Controls.Add(Me.TimeDontShow_Rbt)
        Me.Panel7.Controls.Add(Me.TimeFirstPage_Rbt)
        Me.Panel7.Location = New System.Drawing.Point(9, 211)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(449, 24)
        Me.Panel7.TabIndex = 14
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 2)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(47, 13)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "and time"
        '
        'TimeAllPages_Rbt
        '
        Me.TimeAllPages_Rbt.AutoSize = True
        Me.TimeAllPages_Rbt.Location = New System.Drawing.Point(382, 6)
        Me.TimeAllPages_Rbt.Name = "TimeAllPages_Rbt"
        Me.TimeAllPages_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.TimeAllPages_Rbt.TabIndex = 7
        Me.TimeAllPages_Rbt.UseVisualStyleBackColor = True
        '
        'TimeDontShow_Rbt
        '
        Me.TimeDontShow_Rbt.AutoSize = True
        Me.TimeDontShow_Rbt.Location = New System.Drawing.Point(172, 6)
        Me.TimeDontShow_Rbt.Name = "TimeDontShow_Rbt"
        Me.TimeDontShow_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.TimeDontShow_Rbt.TabIndex = 5
        Me.TimeDontShow_Rbt.UseVisualStyleBackColor = True
        '
        'TimeFirstPage_Rbt
        '
        Me.TimeFirstPage_Rbt.AutoSize = True
        Me.TimeFirstPage_Rbt.Checked = True
        Me.TimeFirstPage_Rbt.Location = New System.Drawing.Point(277, 6)
        Me.TimeFirstPage_Rbt.Name = "TimeFirstPage_Rbt"
        Me.TimeFirstPage_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.TimeFirstPage_Rbt.TabIndex = 6
        Me.TimeFirstPage_Rbt.TabStop = True
        Me.TimeFirstPage_Rbt.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Label13)
        Me.Panel6.Controls.Add(Me.TodayAllPages_Rbt)
        Me.Panel6.Controls.Add(Me.TodayDontShow_Rbt)
        Me.Panel6.Controls.Add(Me.TodayFirstPage_Rbt)
        Me.Panel6.Location = New System.Drawing.Point(9, 185)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(449, 24)
        Me.Panel6.TabIndex = 13
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(6, 2)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(68, 13)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "Today's date"
        '
        'TodayAllPages_Rbt
        '
        Me.TodayAllPages_Rbt.AutoSize = True
        Me.TodayAllPages_Rbt.Location = New System.Drawing.Point(382, 6)
        Me.TodayAllPages_Rbt.Name = "TodayAllPages_Rbt"
        Me.TodayAllPages_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.TodayAllPages_Rbt.TabIndex = 7
        Me.TodayAllPages_Rbt.UseVisualStyleBackColor = True
        '
        'TodayDontShow_Rbt
        '
        Me.TodayDontShow_Rbt.AutoSize = True
        Me.TodayDontShow_Rbt.Location = New System.Drawing.Point(172, 6)
        Me.TodayDontShow_Rbt.Name = "TodayDontShow_Rbt"
        Me.TodayDontShow_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.TodayDontShow_Rbt.TabIndex = 5
        Me.TodayDontShow_Rbt.UseVisualStyleBackColor = True
        '
        'TodayFirstPage_Rbt
        '
        Me.TodayFirstPage_Rbt.AutoSize = True
        Me.TodayFirstPage_Rbt.Checked = True
        Me.TodayFirstPage_Rbt.Location = New System.Drawing.Point(277, 6)
        Me.TodayFirstPage_Rbt.Name = "TodayFirstPage_Rbt"
        Me.TodayFirstPage_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.TodayFirstPage_Rbt.TabIndex = 6
        Me.TodayFirstPage_Rbt.TabStop = True
        Me.TodayFirstPage_Rbt.UseVisualStyleBackColor = True
        '
        'Header_Gbx
        '
        Me.Header_Gbx.Controls.Add(Me.Default_Lbl)
        Me.Header_Gbx.Controls.Add(Me.Panel8)
        Me.Header_Gbx.Controls.Add(Me.Panel5)
        Me.Header_Gbx.Controls.Add(Me.Panel4)
        Me.Header_Gbx.Controls.Add(Me.Panel3)
        Me.Header_Gbx.Controls.Add(Me.Panel2)
        Me.Header_Gbx.Controls.Add(Me.Panel1)
        Me.Header_Gbx.Controls.Add(Me.Label8)
        Me.Header_Gbx.Controls.Add(Me.Label7)
        Me.Header_Gbx.Controls.Add(Me.Label6)
        Me.Header_Gbx.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Header_Gbx.Location = New System.Drawing.Point(3, 1)
        Me.Header_Gbx.Name = "Header_Gbx"
        Me.Header_Gbx.Size = New System.Drawing.Size(454, 250)
        Me.Header_Gbx.TabIndex = 2
        Me.Header_Gbx.TabStop = False
        Me.Header_Gbx.Text = "Header"
        '
        'Default_Lbl
        '
        Me.Default_Lbl.AutoSize = True
        Me.Default_Lbl.Location = New System.Drawing.Point(399, 232)
        Me.Default_Lbl.Name = "Default_Lbl"
        Me.Default_Lbl.Size = New System.Drawing.Size(46, 15)
        Me.Default_Lbl.TabIndex = 4
        Me.Default_Lbl.TabStop = True
        Me.Default_Lbl.Text = "Default"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.Label16)
        Me.Panel8.Controls.Add(Me.AllPagesAll_Rbt)
        Me.Panel8.Controls.Add(Me.DontShowAll_Rbt)
        Me.Panel8.Controls.Add(Me.FirstPageAll_Rbt)
        Me.Panel8.Location = New System.Drawing.Point(6, 28)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(449, 24)
        Me.Panel8.TabIndex = 14
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 2)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(20, 15)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "All"
        '
        'AllPagesAll_Rbt
        '
        Me.AllPagesAll_Rbt.AutoSize = True
        Me.AllPagesAll_Rbt.Location = New System.Drawing.Point(382, 6)
        Me.AllPagesAll_Rbt.Name = "AllPagesAll_Rbt"
        Me.AllPagesAll_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.AllPagesAll_Rbt.TabIndex = 7
        Me.AllPagesAll_Rbt.UseVisualStyleBackColor = True
        '
        'DontShowAll_Rbt
        '
        Me.DontShowAll_Rbt.AutoSize = True
        Me.DontShowAll_Rbt.Location = New System.Drawing.Point(172, 6)
        Me.DontShowAll_Rbt.Name = "DontShowAll_Rbt"
        Me.DontShowAll_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.DontShowAll_Rbt.TabIndex = 5
        Me.DontShowAll_Rbt.UseVisualStyleBackColor = True
        '
        'FirstPageAll_Rbt
        '
        Me.FirstPageAll_Rbt.AutoSize = True
        Me.FirstPageAll_Rbt.Location = New System.Drawing.Point(277, 6)
        Me.FirstPageAll_Rbt.Name = "FirstPageAll_Rbt"
        Me.FirstPageAll_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.FirstPageAll_Rbt.TabIndex = 6
        Me.FirstPageAll_Rbt.UseVisualStyleBackColor = True
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Label12)
        Me.Panel5.Controls.Add(Me.ReportAllPages_Rbt)
        Me.Panel5.Controls.Add(Me.ReportDontShow_Rbt)
        Me.Panel5.Controls.Add(Me.ReportFirstPage_Rbt)
        Me.Panel5.Location = New System.Drawing.Point(6, 158)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(449, 24)
        Me.Panel5.TabIndex = 12
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 2)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(145, 15)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Report/Document Details"
        '
        'ReportAllPages_Rbt
        '
        Me.ReportAllPages_Rbt.AutoSize = True
        Me.ReportAllPages_Rbt.Location = New System.Drawing.Point(382, 6)
        Me.ReportAllPages_Rbt.Name = "ReportAllPages_Rbt"
        Me.ReportAllPages_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.ReportAllPages_Rbt.TabIndex = 7
        Me.ReportAllPages_Rbt.UseVisualStyleBackColor = True
        '
        'ReportDontShow_Rbt
        '
        Me.ReportDontShow_Rbt.AutoSize = True
        Me.ReportDontShow_Rbt.Location = New System.Drawing.Point(172, 6)
        Me.ReportDontShow_Rbt.Name = "ReportDontShow_Rbt"
        Me.ReportDontShow_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.ReportDontShow_Rbt.TabIndex = 5
        Me.ReportDontShow_Rbt.UseVisualStyleBackColor = True
        '
        'ReportFirstPage_Rbt
        '
        Me.ReportFirstPage_Rbt.AutoSize = True
        Me.ReportFirstPage_Rbt.Checked = True
        Me.ReportFirstPage_Rbt.Location = New System.Drawing.Point(277, 6)
        Me.ReportFirstPage_Rbt.Name = "ReportFirstPage_Rbt"
        Me.ReportFirstPage_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.ReportFirstPage_Rbt.TabIndex = 6
        Me.ReportFirstPage_Rbt.TabStop = True
        Me.ReportFirstPage_Rbt.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label11)
        Me.Panel4.Controls.Add(Me.PhoneAllPages_Rbt)
        Me.Panel4.Controls.Add(Me.PhoneDontShow_Rbt)
        Me.Panel4.Controls.Add(Me.PhoneFirstPage_Rbt)
        Me.Panel4.Location = New System.Drawing.Point(6, 132)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(449, 24)
        Me.Panel4.TabIndex = 11
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 2)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(63, 15)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Phone no."
        '
        'PhoneAllPages_Rbt
        '
        Me.PhoneAllPages_Rbt.AutoSize = True
        Me.PhoneAllPages_Rbt.Location = New System.Drawing.Point(382, 6)
        Me.PhoneAllPages_Rbt.Name = "PhoneAllPages_Rbt"
        Me.PhoneAllPages_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.PhoneAllPages_Rbt.TabIndex = 7
        Me.PhoneAllPages_Rbt.UseVisualStyleBackColor = True
        '
        'PhoneDontShow_Rbt
        '
        Me.PhoneDontShow_Rbt.AutoSize = True
        Me.PhoneDontShow_Rbt.Checked = True
        Me.PhoneDontShow_Rbt.Location = New System.Drawing.Point(172, 6)
        Me.PhoneDontShow_Rbt.Name = "PhoneDontShow_Rbt"
        Me.PhoneDontShow_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.PhoneDontShow_Rbt.TabIndex = 5
        Me.PhoneDontShow_Rbt.TabStop = True
        Me.PhoneDontShow_Rbt.UseVisualStyleBackColor = True
        '
        'PhoneFirstPage_Rbt
        '
        Me.PhoneFirstPage_Rbt.AutoSize = True
        Me.PhoneFirstPage_Rbt.Location = New System.Drawing.Point(277, 6)
        Me.PhoneFirstPage_Rbt.Name = "PhoneFirstPage_Rbt"
        Me.PhoneFirstPage_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.PhoneFirstPage_Rbt.TabIndex = 6
        Me.PhoneFirstPage_Rbt.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label10)
        Me.Panel3.Controls.Add(Me.WebsiteAllPages_Rbt)
        Me.Panel3.Controls.Add(Me.WebsiteDontShow_Rbt)
        Me.Panel3.Controls.Add(Me.WebsiteFirstPage_Rbt)
        Me.Panel3.Location = New System.Drawing.Point(6, 106)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(449, 24)
        Me.Panel3.TabIndex = 10
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(6, 2)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(51, 15)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Website"
        '
        'WebsiteAllPages_Rbt
        '
        Me.WebsiteAllPages_Rbt.AutoSize = True
        Me.WebsiteAllPages_Rbt.Location = New System.Drawing.Point(382, 6)
        Me.WebsiteAllPages_Rbt.Name = "WebsiteAllPages_Rbt"
        Me.WebsiteAllPages_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.WebsiteAllPages_Rbt.TabIndex = 7
        Me.WebsiteAllPages_Rbt.UseVisualStyleBackColor = True
        '
        'WebsiteDontShow_Rbt
        '
        Me.WebsiteDontShow_Rbt.AutoSize = True
        Me.WebsiteDontShow_Rbt.Checked = True
        Me.WebsiteDontShow_Rbt.Location = New System.Drawing.Point(172, 6)
        Me.WebsiteDontShow_Rbt.Name = "WebsiteDontShow_Rbt"
        Me.WebsiteDontShow_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.WebsiteDontShow_Rbt.TabIndex = 5
        Me.WebsiteDontShow_Rbt.TabStop = True
        Me.WebsiteDontShow_Rbt.UseVisualStyleBackColor = True
        '
        'WebsiteFirstPage_Rbt
        '
        Me.WebsiteFirstPage_Rbt.AutoSize = True
        Me.WebsiteFirstPage_Rbt.Location = New System.Drawing.Point(277, 6)
        Me.WebsiteFirstPage_Rbt.Name = "WebsiteFirstPage_Rbt"
        Me.WebsiteFirstPage_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.WebsiteFirstPage_Rbt.TabIndex = 6
        Me.WebsiteFirstPage_Rbt.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.AddressAllPages_Rbt)
        Me.Panel2.Controls.Add(Me.AddressDontShow_Rbt)
        Me.Panel2.Controls.Add(Me.AddressFirstPage_Rbt)
        Me.Panel2.Location = New System.Drawing.Point(6, 80)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(449, 24)
        Me.Panel2.TabIndex = 9
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 2)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(51, 15)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Address"
        '
        'AddressAllPages_Rbt
        '
        Me.AddressAllPages_Rbt.AutoSize = True
        Me.AddressAllPages_Rbt.Location = New System.Drawing.Point(382, 6)
        Me.AddressAllPages_Rbt.Name = "AddressAllPages_Rbt"
        Me.AddressAllPages_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.AddressAllPages_Rbt.TabIndex = 7
        Me.AddressAllPages_Rbt.UseVisualStyleBackColor = True
        '
        'AddressDontShow_Rbt
        '
        Me.AddressDontShow_Rbt.AutoSize = True
        Me.AddressDontShow_Rbt.Location = New System.Drawing.Point(172, 6)
        Me.AddressDontShow_Rbt.Name = "AddressDontShow_Rbt"
        Me.AddressDontShow_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.AddressDontShow_Rbt.TabIndex = 5
        Me.AddressDontShow_Rbt.UseVisualStyleBackColor = True
        '
        'AddressFirstPage_Rbt
        '
        Me.AddressFirstPage_Rbt.AutoSize = True
        Me.AddressFirstPage_Rbt.Checked = True
        Me.AddressFirstPage_Rbt.Location = New System.Drawing.Point(277, 6)
        Me.AddressFirstPage_Rbt.Name = "AddressFirstPage_Rbt"
        Me.AddressFirstPage_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.AddressFirstPage_Rbt.TabIndex = 6
        Me.AddressFirstPage_Rbt.TabStop = True
        Me.AddressFirstPage_Rbt.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.CompanyNameAllPages_Rbt)
        Me.Panel1.Controls.Add(Me.CompanyNameDontShow_Rbt)
        Me.Panel1.Controls.Add(Me.CompanyNameFirstPage_Rbt)
        Me.Panel1.Location = New System.Drawing.Point(6, 54)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(449, 24)
        Me.Panel1.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(94, 15)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Company name"
        '
        'CompanyNameAllPages_Rbt
        '
        Me.CompanyNameAllPages_Rbt.AutoSize = True
        Me.CompanyNameAllPages_Rbt.Location = New System.Drawing.Point(382, 6)
        Me.CompanyNameAllPages_Rbt.Name = "CompanyNameAllPages_Rbt"
        Me.CompanyNameAllPages_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.CompanyNameAllPages_Rbt.TabIndex = 7
        Me.CompanyNameAllPages_Rbt.UseVisualStyleBackColor = True
        '
        'CompanyNameDontShow_Rbt
        '
        Me.CompanyNameDontShow_Rbt.AutoSize = True
        Me.CompanyNameDontShow_Rbt.Location = New System.Drawing.Point(172, 6)
        Me.CompanyNameDontShow_Rbt.Name = "CompanyNameDontShow_Rbt"
        Me.CompanyNameDontShow_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.CompanyNameDontShow_Rbt.TabIndex = 5
        Me.CompanyNameDontShow_Rbt.UseVisualStyleBackColor = True
        '
        'CompanyNameFirstPage_Rbt
        '
        Me.CompanyNameFirstPage_Rbt.AutoSize = True
        Me.CompanyNameFirstPage_Rbt.Checked = True
        Me.CompanyNameFirstPage_Rbt.Location = New System.Drawing.Point(277, 6)
        Me.CompanyNameFirstPage_Rbt.Name = "CompanyNameFirstPage_Rbt"
        Me.CompanyNameFirstPage_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.CompanyNameFirstPage_Rbt.TabIndex = 6
        Me.CompanyNameFirstPage_Rbt.TabStop = True
        Me.CompanyNameFirstPage_Rbt.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(379, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(57, 15)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "All pages"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(277, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(86, 15)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "First page only"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(169, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 15)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Don't show"
        '
        'Grid_Gbx
        '
        Me.Grid_Gbx.Controls.Add(Me.ColHeadersInAllPages_Chx)
        Me.Grid_Gbx.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Grid_Gbx.Location = New System.Drawing.Point(1, 250)
        Me.Grid_Gbx.Name = "Grid_Gbx"
        Me.Grid_Gbx.Size = New System.Drawing.Size(454, 30)
        Me.Grid_Gbx.TabIndex = 1
        Me.Grid_Gbx.TabStop = False
        Me.Grid_Gbx.Text = "Grid"
        '
        'ColHeadersInAllPages_Chx
        '
        Me.ColHeadersInAllPages_Chx.AutoSize = True
        Me.ColHeadersInAllPages_Chx.Location = New System.Drawing.Point(62, 9)
        Me.ColHeadersInAllPages_Chx.Name = "ColHeadersInAllPages_Chx"
        Me.ColHeadersInAllPages_Chx.Size = New System.Drawing.Size(215, 19)
        Me.ColHeadersInAllPages_Chx.TabIndex = 0
        Me.ColHeadersInAllPages_Chx.Text = "Show columns header in all pages"
        Me.ColHeadersInAllPages_Chx.UseVisualStyleBackColor = True
        '
        'Margins_Pge
        '
        Me.Margins_Pge.Controls.Add(Me.RightMargin_Nud)
        Me.Margins_Pge.Controls.Add(Me.LeftMargin_Nud)
        Me.Margins_Pge.Controls.Add(Me.BottomMargin_Nud)
        Me.Margins_Pge.Controls.Add(Me.TopMargin_Nud)
        Me.Margins_Pge.Controls.Add(Me.Label4)
        Me.Margins_Pge.Controls.Add(Me.Label3)
        Me.Margins_Pge.Controls.Add(Me.Label2)
        Me.Margins_Pge.Controls.Add(Me.Label1)
        Me.Margins_Pge.Location = New System.Drawing.Point(4, 22)
        Me.Margins_Pge.Name = "Margins_Pge"
        Me.Margins_Pge.Padding = New System.Windows.Forms.Padding(3)
        Me.Margins_Pge.Size = New System.Drawing.Size(460, 321)
        Me.Margins_Pge.TabIndex = 1
        Me.Margins_Pge.Text = "Margins"
        Me.Margins_Pge.UseVisualStyleBackColor = True
        '
        'RightMargin_Nud
        '
        Me.RightMargin_Nud.DecimalPlaces = 2
        Me.RightMargin_Nud.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.RightMargin_Nud.Location = New System.Drawing.Point(270, 139)
        Me.RightMargin_Nud.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.RightMargin_Nud.Name = "RightMargin_Nud"
        Me.RightMargin_Nud.Size = New System.Drawing.Size(50, 20)
        Me.RightMargin_Nud.TabIndex = 7
        '
        'LeftMargin_Nud
        '
        Me.LeftMargin_Nud.DecimalPlaces = 2
        Me.LeftMargin_Nud.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.LeftMargin_Nud.Location = New System.Drawing.Point(119, 139)
        Me.LeftMargin_Nud.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.LeftMargin_Nud.Name = "LeftMargin_Nud"
        Me.LeftMargin_Nud.Size = New System.Drawing.Size(50, 20)
        Me.LeftMargin_Nud.TabIndex = 6
        '
        'BottomMargin_Nud
        '
        Me.BottomMargin_Nud.DecimalPlaces = 2
        Me.BottomMargin_Nud.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.BottomMargin_Nud.Location = New System.Drawing.Point(199, 206)
        Me.BottomMargin_Nud.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.BottomMargin_Nud.Name = "BottomMargin_Nud"
        Me.BottomMargin_Nud.Size = New System.Drawing.Size(50, 20)
        Me.BottomMargin_Nud.TabIndex = 5
        '
        'TopMargin_Nud
        '
        Me.TopMargin_Nud.DecimalPlaces = 2
        Me.TopMargin_Nud.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        Me.TopMargin_Nud.Location = New System.Drawing.Point(199, 70)
        Me.TopMargin_Nud.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.TopMargin_Nud.Name = "TopMargin_Nud"
        Me.TopMargin_Nud.Size = New System.Drawing.Size(50, 20)
        Me.TopMargin_Nud.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(199, 229)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Bottom"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(327, 139)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Right"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(89, 139)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(25, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Left"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(196, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(26, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Top"
        '
        'Page_Pge
        '
        Me.Page_Pge.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Page_Pge.Controls.Add(Me.Label15)
        Me.Page_Pge.Controls.Add(Me.PaperSize_Cbx)
        Me.Page_Pge.Controls.Add(Me.GroupBox1)
        Me.Page_Pge.Location = New System.Drawing.Point(4, 22)
        Me.Page_Pge.Name = "Page_Pge"
        Me.Page_Pge.Padding = New System.Windows.Forms.Padding(3)
        Me.Page_Pge.Size = New System.Drawing.Size(460, 321)
        Me.Page_Pge.TabIndex = 0
        Me.Page_Pge.Text = "Page"
        Me.Page_Pge.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(10, 169)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(53, 13)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "Papr size:"
        '
        'PaperSize_Cbx
        '
        Me.PaperSize_Cbx.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.PaperSize_Cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PaperSize_Cbx.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.PaperSize_Cbx.FormattingEnabled = True
        Me.PaperSize_Cbx.Location = New System.Drawing.Point(68, 169)
        Me.PaperSize_Cbx.Name = "PaperSize_Cbx"
        Me.PaperSize_Cbx.Size = New System.Drawing.Size(285, 21)
        Me.PaperSize_Cbx.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Controls.Add(Me.Landscape_Rbt)
        Me.GroupBox1.Controls.Add(Me.Portrait_Rbn)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(1, 11)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(454, 108)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Orientation"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.pages_icon_48
        Me.PictureBox1.Location = New System.Drawing.Point(75, 24)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(49, 55)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'Landscape_Rbt
        '
        Me.Landscape_Rbt.AutoSize = True
        Me.Landscape_Rbt.Location = New System.Drawing.Point(280, 34)
        Me.Landscape_Rbt.Name = "Landscape_Rbt"
        Me.Landscape_Rbt.Size = New System.Drawing.Size(86, 19)
        Me.Landscape_Rbt.TabIndex = 1
        Me.Landscape_Rbt.Text = "Landscape"
        Me.Landscape_Rbt.UseVisualStyleBackColor = True
        '
        'Portrait_Rbn
        '
        Me.Portrait_Rbn.AutoSize = True
        Me.Portrait_Rbn.Checked = True
        Me.Portrait_Rbn.Location = New System.Drawing.Point(176, 34)
        Me.Portrait_Rbn.Name = "Portrait_Rbn"
        Me.Portrait_Rbn.Size = New System.Drawing.Size(64, 19)
        Me.Portrait_Rbn.TabIndex = 0
        Me.Portrait_Rbn.TabStop = True
        Me.Portrait_Rbn.Text = "Portrait"
        Me.Portrait_Rbn.UseVisualStyleBackColor = True
        '
        'Page
        '
        Me.Page.Controls.Add(Me.Page_Pge)
        Me.Page.Controls.Add(Me.Margins_Pge)
        Me.Page.Controls.Add(Me.Header_Pge)
        Me.Page.Dock = System.Windows.Forms.DockStyle.Top
        Me.Page.Location = New System.Drawing.Point(0, 0)
        Me.Page.Name = "Page"
        Me.Page.SelectedIndex = 0
        Me.Page.Size = New System.Drawing.Size(468, 347)
        Me.Page.TabIndex = 0
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.Label18)
        Me.Panel9.Controls.Add(Me.Label19)
        Me.Panel9.Controls.Add(Me.Label20)
        Me.Panel9.Controls.Add(Me.Label17)
        Me.Panel9.Controls.Add(Me.PageNoFooter_Rbt)
        Me.Panel9.Controls.Add(Me.PageNoDontShow_Rbt)
        Me.Panel9.Controls.Add(Me.PageNoHeader_Rbt)
        Me.Panel9.Location = New System.Drawing.Point(10, 281)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(449, 40)
        Me.Panel9.TabIndex = 15
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(6, 13)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(72, 13)
        Me.Label17.TabIndex = 1
        Me.Label17.Text = "Page Number"
        '
        'PageNoFooter_Rbt
        '
        Me.PageNoFooter_Rbt.AutoSize = True
        Me.PageNoFooter_Rbt.Location = New System.Drawing.Point(382, 20)
        Me.PageNoFooter_Rbt.Name = "PageNoFooter_Rbt"
        Me.PageNoFooter_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.PageNoFooter_Rbt.TabIndex = 7
        Me.PageNoFooter_Rbt.UseVisualStyleBackColor = True
        '
        'PageNoDontShow_Rbt
        '
        Me.PageNoDontShow_Rbt.AutoSize = True
        Me.PageNoDontShow_Rbt.Location = New System.Drawing.Point(172, 20)
        Me.PageNoDontShow_Rbt.Name = "PageNoDontShow_Rbt"
        Me.PageNoDontShow_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.PageNoDontShow_Rbt.TabIndex = 5
        Me.PageNoDontShow_Rbt.UseVisualStyleBackColor = True
        '
        'PageNoHeader_Rbt
        '
        Me.PageNoHeader_Rbt.AutoSize = True
        Me.PageNoHeader_Rbt.Checked = True
        Me.PageNoHeader_Rbt.Location = New System.Drawing.Point(277, 20)
        Me.PageNoHeader_Rbt.Name = "PageNoHeader_Rbt"
        Me.PageNoHeader_Rbt.Size = New System.Drawing.Size(14, 13)
        Me.PageNoHeader_Rbt.TabIndex = 6
        Me.PageNoHeader_Rbt.TabStop = True
        Me.PageNoHeader_Rbt.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(375, 3)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(37, 13)
        Me.Label18.TabIndex = 10
        Me.Label18.Text = "Footer"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(273, 3)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(42, 13)
        Me.Label19.TabIndex = 9
        Me.Label19.Text = "Header"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(165, 3)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(60, 13)
        Me.Label20.TabIndex = 8
        Me.Label20.Text = "Don't show"
        '
        'PageSetup_Frm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(468, 386)
        Me.Controls.Add(Me.Print_Btm)
        Me.Controls.Add(Me.PrintPreview_Btm)
        Me.Controls.Add(Me.Cancel_Btm)
        Me.Controls.Add(Me.Page)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PageSetup_Frm"
        Me.Text = "Page Setup"
        Me.Header_Pge.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Header_Gbx.ResumeLayout(False)
        Me.Header_Gbx.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Grid_Gbx.ResumeLayout(False)
        Me.Grid_Gbx.PerformLayout()
        Me.Margins_Pge.ResumeLayout(False)
        Me.Margins_Pge.PerformLayout()
        CType(Me.RightMargin_Nud, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftMargin_Nud, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomMargin_Nud, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopMargin_Nud, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Pge.ResumeLayout(False)
        Me.Page_Pge.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Cancel_Btm As System.Windows.Forms.Button
    Friend WithEvents PrintPreview_Btm As System.Windows.Forms.Button
    Friend WithEvents Print_Btm As System.Windows.Forms.Button
    Friend WithEvents Header_Pge As System.Windows.Forms.TabPage
    Friend WithEvents Grid_Gbx As System.Windows.Forms.GroupBox
    Friend WithEvents ColHeadersInAllPages_Chx As System.Windows.Forms.CheckBox
    Friend WithEvents Margins_Pge As System.Windows.Forms.TabPage
    Friend WithEvents RightMargin_Nud As System.Windows.Forms.NumericUpDown
    Friend WithEvents LeftMargin_Nud As System.Windows.Forms.NumericUpDown
    Friend WithEvents BottomMargin_Nud As System.Windows.Forms.NumericUpDown
    Friend WithEvents TopMargin_Nud As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Page_Pge As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Landscape_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents Portrait_Rbn As System.Windows.Forms.RadioButton
    Friend WithEvents Page As System.Windows.Forms.TabControl
    Friend WithEvents Header_Gbx As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents PaperSize_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TimeAllPages_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents TimeDontShow_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents TimeFirstPage_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TodayAllPages_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents TodayDontShow_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents TodayFirstPage_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents AllPagesAll_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents DontShowAll_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents FirstPageAll_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ReportAllPages_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents ReportDontShow_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents ReportFirstPage_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents PhoneAllPages_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents PhoneDontShow_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents PhoneFirstPage_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents WebsiteAllPages_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents WebsiteDontShow_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents WebsiteFirstPage_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents AddressAllPages_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents AddressDontShow_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents AddressFirstPage_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CompanyNameAllPages_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents CompanyNameDontShow_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents CompanyNameFirstPage_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents Default_Lbl As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents PageNoFooter_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents PageNoDontShow_Rbt As System.Windows.Forms.RadioButton
    Friend WithEvents PageNoHeader_Rbt As System.Windows.Forms.RadioButton
End Class
