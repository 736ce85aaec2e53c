<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Control_Frm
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
        Me.Top_Pnl = New System.Windows.Forms.Panel()
        Me.Tools_Btm = New System.Windows.Forms.Button()
        Me.InitialSetup_Btm = New System.Windows.Forms.Button()
        Me.Options_Btm = New System.Windows.Forms.Button()
        Me.Menu_Pnl = New System.Windows.Forms.Panel()
        Me.First_Pnl = New System.Windows.Forms.Panel()
        Me.First_Lbl = New System.Windows.Forms.Label()
        Me.InitialSetup_Pnl = New System.Windows.Forms.Panel()
        Me.DBConfig_Btm = New System.Windows.Forms.Button()
        Me.CompanyInfo_Btm = New System.Windows.Forms.Button()
        Me.LocalSettings_Btm = New System.Windows.Forms.Button()
        Me.FYSettings_Btm = New System.Windows.Forms.Button()
        Me.Imports_Btm = New System.Windows.Forms.Button()
        Me.Imports_Pnl = New System.Windows.Forms.Panel()
        Me.ImportCustAcc_Btm = New System.Windows.Forms.Button()
        Me.OB_Btm = New System.Windows.Forms.Button()
        Me.Tools_Pnl = New System.Windows.Forms.Panel()
        Me.Accounts_Btm = New System.Windows.Forms.Button()
        Me.FiscalYear_Btm = New System.Windows.Forms.Button()
        Me.BackupRestore_Btm = New System.Windows.Forms.Button()
        Me.Accounts_Pnl = New System.Windows.Forms.Panel()
        Me.COA_Btm = New System.Windows.Forms.Button()
        Me.Customer_Btm = New System.Windows.Forms.Button()
        Me.Options_Pnl = New System.Windows.Forms.Panel()
        Me.General_Btm = New System.Windows.Forms.Button()
        Me.MainBody_Pnl = New System.Windows.Forms.Panel()
        Me.DBConfig_Pnl = New System.Windows.Forms.Panel()
        Me.DBState_Lbl = New System.Windows.Forms.Label()
        Me.Folder_Lbl = New System.Windows.Forms.Label()
        Me.Folder_Txt = New System.Windows.Forms.TextBox()
        Me.Browse_Btm = New System.Windows.Forms.Button()
        Me.Connect_Btm = New System.Windows.Forms.Button()
        Me.CompanyInfo_Pnl = New System.Windows.Forms.Panel()
        Me.CompanyName_Lbl = New System.Windows.Forms.Label()
        Me.CompanyStreet_Lbl = New System.Windows.Forms.Label()
        Me.CompanyCity_Lbl = New System.Windows.Forms.Label()
        Me.CompanyZipCode_Lbl = New System.Windows.Forms.Label()
        Me.CompanyCountry_Lbl = New System.Windows.Forms.Label()
        Me.CompanyPhoneNo_Lbl = New System.Windows.Forms.Label()
        Me.CompanyFaxNo_Lbl = New System.Windows.Forms.Label()
        Me.CompanyEmail_Lbl = New System.Windows.Forms.Label()
        Me.CompanyWebsite_Lbl = New System.Windows.Forms.Label()
        Me.CompanyName_Txt = New System.Windows.Forms.TextBox()
        Me.CompanyStreet_Txt = New System.Windows.Forms.TextBox()
        Me.CompanyCity_Txt = New System.Windows.Forms.TextBox()
        Me.CompanyZipCode_Txt = New System.Windows.Forms.TextBox()
        Me.CompanyCountry_Txt = New System.Windows.Forms.TextBox()
        Me.CompanyPhoneNo_Txt = New System.Windows.Forms.TextBox()
        Me.CompanyFaxNo_Txt = New System.Windows.Forms.TextBox()
        Me.CompanyEmail_Txt = New System.Windows.Forms.TextBox()
        Me.CompanyWebsite_Txt = New System.Windows.Forms.TextBox()
        Me.CompanySave_Btm = New System.Windows.Forms.Button()
        Me.CompanyCancel_Btm = New System.Windows.Forms.Button()
        Me.LocalSettings_Pnl = New System.Windows.Forms.Panel()
        Me.TaxRate_Lbl = New System.Windows.Forms.Label()
        Me.TaxRate_Txt = New System.Windows.Forms.TextBox()
        Me.Curr_Lbl = New System.Windows.Forms.Label()
        Me.Curr_Cbx = New System.Windows.Forms.ComboBox()
        Me.LocalSave_Btm = New System.Windows.Forms.Button()
        Me.FYSettings_Pnl = New System.Windows.Forms.Panel()
        Me.FYInfo_Lbl = New System.Windows.Forms.Label()
        Me.FirstMonth_Lbl = New System.Windows.Forms.Label()
        Me.FirstMonth_Cbx = New System.Windows.Forms.ComboBox()
        Me.FYYear_Lbl = New System.Windows.Forms.Label()
        Me.FYYear_Txt = New System.Windows.Forms.TextBox()
        Me.OBMonth_Lbl = New System.Windows.Forms.Label()
        Me.OBMonth_Cbx = New System.Windows.Forms.ComboBox()
        Me.FYSave_Btm = New System.Windows.Forms.Button()
        Me.FiscalYear_Pnl = New System.Windows.Forms.Panel()
        Me.DG_FY = New System.Windows.Forms.DataGridView()
        Me.NextFY_Btm = New System.Windows.Forms.Button()
        Me.Lock_Btm = New System.Windows.Forms.Button()
        Me.Unlock_Btm = New System.Windows.Forms.Button()
        Me.CarryForward_Btm = New System.Windows.Forms.Button()
        Me.COA_Pnl = New System.Windows.Forms.Panel()
        Me.DG_COA = New System.Windows.Forms.DataGridView()
        Me.Parent_Lbl = New System.Windows.Forms.Label()
        Me.Parent_Cbx = New System.Windows.Forms.ComboBox()
        Me.Account_Lbl = New System.Windows.Forms.Label()
        Me.Account_Txt = New System.Windows.Forms.TextBox()
        Me.AccDesc_Lbl = New System.Windows.Forms.Label()
        Me.AccDesc_Txt = New System.Windows.Forms.TextBox()
        Me.Type_Lbl = New System.Windows.Forms.Label()
        Me.Type_Cbx = New System.Windows.Forms.ComboBox()
        Me.Tag_Lbl = New System.Windows.Forms.Label()
        Me.Tag_Cbx = New System.Windows.Forms.ComboBox()
        Me.New_Btm = New System.Windows.Forms.Button()
        Me.Edit_Btm = New System.Windows.Forms.Button()
        Me.Save_Btm = New System.Windows.Forms.Button()
        Me.Delete_Btm = New System.Windows.Forms.Button()
        Me.CancelAcc_Btm = New System.Windows.Forms.Button()
        Me.Customer_Pnl = New System.Windows.Forms.Panel()
        Me.DG_Cust = New System.Windows.Forms.DataGridView()
        Me.CustName_Lbl = New System.Windows.Forms.Label()
        Me.CustName_Txt = New System.Windows.Forms.TextBox()
        Me.CustGroup_Lbl = New System.Windows.Forms.Label()
        Me.CustGroup_Cbx = New System.Windows.Forms.ComboBox()
        Me.CustCompany_Lbl = New System.Windows.Forms.Label()
        Me.CustCompany_Txt = New System.Windows.Forms.TextBox()
        Me.CustStreet_Lbl = New System.Windows.Forms.Label()
        Me.CustStreet_Txt = New System.Windows.Forms.TextBox()
        Me.CustCity_Lbl = New System.Windows.Forms.Label()
        Me.CustCity_Txt = New System.Windows.Forms.TextBox()
        Me.CustZip_Lbl = New System.Windows.Forms.Label()
        Me.CustZip_Txt = New System.Windows.Forms.TextBox()
        Me.CustCountry_Lbl = New System.Windows.Forms.Label()
        Me.CustCountry_Txt = New System.Windows.Forms.TextBox()
        Me.CustPhone_Lbl = New System.Windows.Forms.Label()
        Me.CustPhone_Txt = New System.Windows.Forms.TextBox()
        Me.CustFax_Lbl = New System.Windows.Forms.Label()
        Me.CustFax_Txt = New System.Windows.Forms.TextBox()
        Me.CustNew_Btm = New System.Windows.Forms.Button()
        Me.CustEdit_Btm = New System.Windows.Forms.Button()
        Me.CustSave_Btm = New System.Windows.Forms.Button()
        Me.CustCancel_Btm = New System.Windows.Forms.Button()
        Me.ImportCustAcc_Pnl = New System.Windows.Forms.Panel()
        Me.CustImp_Lbl = New System.Windows.Forms.Label()
        Me.CustTemplate_Btm = New System.Windows.Forms.Button()
        Me.CustFile_Lbl = New System.Windows.Forms.Label()
        Me.CustFile_Txt = New System.Windows.Forms.TextBox()
        Me.CustBrowse_Btm = New System.Windows.Forms.Button()
        Me.CustImport_Btm = New System.Windows.Forms.Button()
        Me.OB_Pnl = New System.Windows.Forms.Panel()
        Me.OBImp_Lbl = New System.Windows.Forms.Label()
        Me.OBTemplate_Btm = New System.Windows.Forms.Button()
        Me.OBFile_Lbl = New System.Windows.Forms.Label()
        Me.OBFile_Txt = New System.Windows.Forms.TextBox()
        Me.OBBrowse_Btm = New System.Windows.Forms.Button()
        Me.OBImport_Btm = New System.Windows.Forms.Button()
        Me.BackupRestore_Pnl = New System.Windows.Forms.Panel()
        Me.Backup_Lbl = New System.Windows.Forms.Label()
        Me.BackupFile_Txt = New System.Windows.Forms.TextBox()
        Me.BackupBrowse_Btm = New System.Windows.Forms.Button()
        Me.Backup_Btm = New System.Windows.Forms.Button()
        Me.Restore_Btm = New System.Windows.Forms.Button()
        Me.General_Pnl = New System.Windows.Forms.Panel()
        Me.Statusbar_Chx = New System.Windows.Forms.CheckBox()
        Me.Toolbar_Chx = New System.Windows.Forms.CheckBox()
        Me.ShowInfo_Chx = New System.Windows.Forms.CheckBox()
        Me.AutoOrderNo_Chx = New System.Windows.Forms.CheckBox()
        Me.AutoInvoiceNo_Chx = New System.Windows.Forms.CheckBox()
        Me.ShowAsCurr_Chx = New System.Windows.Forms.CheckBox()
        Me.AutoRefresh_Chx = New System.Windows.Forms.CheckBox()
        Me.Enable3D_Chx = New System.Windows.Forms.CheckBox()
        Me.VersionUpdate_Chx = New System.Windows.Forms.CheckBox()
        Me.SaveInSOFolder_Chx = New System.Windows.Forms.CheckBox()
        Me.SOFolder_Txt = New System.Windows.Forms.TextBox()
        Me.SaveInSIFolder_Chx = New System.Windows.Forms.CheckBox()
        Me.SIFolder_Txt = New System.Windows.Forms.TextBox()
        Me.Decimals_Lbl = New System.Windows.Forms.Label()
        Me.Decimals_Nud = New System.Windows.Forms.NumericUpDown()
        Me.OptionsSave_Btm = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        CType(Me.DG_FY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DG_COA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DG_Cust, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Decimals_Nud, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Top_Pnl: the section buttons, always visible
        '
        Me.Top_Pnl.BackColor = System.Drawing.Color.Black
        Me.Top_Pnl.Dock = System.Windows.Forms.DockStyle.Top
        Me.Top_Pnl.Size = New System.Drawing.Size(900, 40)
        Me.Top_Pnl.Controls.AddRange(New System.Windows.Forms.Control() {Me.Tools_Btm, Me.InitialSetup_Btm, Me.Options_Btm})
        Me.Tools_Btm.Location = New System.Drawing.Point(5, 5)
        Me.Tools_Btm.Size = New System.Drawing.Size(130, 30)
        Me.Tools_Btm.Text = "Tools"
        Me.InitialSetup_Btm.Location = New System.Drawing.Point(140, 5)
        Me.InitialSetup_Btm.Size = New System.Drawing.Size(130, 30)
        Me.InitialSetup_Btm.Text = "Initial Setup"
        Me.Options_Btm.Location = New System.Drawing.Point(275, 5)
        Me.Options_Btm.Size = New System.Drawing.Size(130, 30)
        Me.Options_Btm.Text = "Options"
        '
        'Menu_Pnl: one menu panel visible at a time
        '
        Me.Menu_Pnl.BackColor = System.Drawing.Color.Black
        Me.Menu_Pnl.Dock = System.Windows.Forms.DockStyle.Left
        Me.Menu_Pnl.Size = New System.Drawing.Size(190, 520)
        Me.Menu_Pnl.Controls.AddRange(New System.Windows.Forms.Control() {Me.First_Pnl, Me.InitialSetup_Pnl, Me.Imports_Pnl, Me.Tools_Pnl, Me.Accounts_Pnl, Me.Options_Pnl})
        Me.First_Pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.First_Pnl.Controls.Add(Me.First_Lbl)
        Me.First_Lbl.ForeColor = System.Drawing.Color.White
        Me.First_Lbl.Location = New System.Drawing.Point(10, 10)
        Me.First_Lbl.Size = New System.Drawing.Size(170, 80)
        Me.First_Lbl.Text = "Choose Initial Setup, Tools or Options above."
        Me.InitialSetup_Pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InitialSetup_Pnl.Visible = False
        Me.InitialSetup_Pnl.Controls.AddRange(New System.Windows.Forms.Control() {Me.DBConfig_Btm, Me.CompanyInfo_Btm, Me.LocalSettings_Btm, Me.FYSettings_Btm, Me.Imports_Btm})
        Me.DBConfig_Btm.Location = New System.Drawing.Point(5, 5)
        Me.DBConfig_Btm.Size = New System.Drawing.Size(180, 30)
        Me.DBConfig_Btm.Text = "Database Configuration"
        Me.CompanyInfo_Btm.Location = New System.Drawing.Point(5, 40)
        Me.CompanyInfo_Btm.Size = New System.Drawing.Size(180, 30)
        Me.CompanyInfo_Btm.Text = "Company Information"
        Me.LocalSettings_Btm.Location = New System.Drawing.Point(5, 75)
        Me.LocalSettings_Btm.Size = New System.Drawing.Size(180, 30)
        Me.LocalSettings_Btm.Text = "Local Settings"
        Me.FYSettings_Btm.Location = New System.Drawing.Point(5, 110)
        Me.FYSettings_Btm.Size = New System.Drawing.Size(180, 30)
        Me.FYSettings_Btm.Text = "Fiscal Year Settings"
        Me.Imports_Btm.Location = New System.Drawing.Point(5, 145)
        Me.Imports_Btm.Size = New System.Drawing.Size(180, 30)
        Me.Imports_Btm.Text = "Imports"
        Me.Imports_Pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Imports_Pnl.Visible = False
        Me.Imports_Pnl.Controls.AddRange(New System.Windows.Forms.Control() {Me.ImportCustAcc_Btm, Me.OB_Btm})
        Me.ImportCustAcc_Btm.Location = New System.Drawing.Point(5, 5)
        Me.ImportCustAcc_Btm.Size = New System.Drawing.Size(180, 30)
        Me.ImportCustAcc_Btm.Text = "Customers and Accounts"
        Me.OB_Btm.Location = New System.Drawing.Point(5, 40)
        Me.OB_Btm.Size = New System.Drawing.Size(180, 30)
        Me.OB_Btm.Text = "Opening Balances"
        Me.Tools_Pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Tools_Pnl.Visible = False
        Me.Tools_Pnl.Controls.AddRange(New System.Windows.Forms.Control() {Me.Accounts_Btm, Me.FiscalYear_Btm, Me.BackupRestore_Btm})
        Me.Accounts_Btm.Location = New System.Drawing.Point(5, 5)
        Me.Accounts_Btm.Size = New System.Drawing.Size(180, 30)
        Me.Accounts_Btm.Text = "Accounts"
        Me.FiscalYear_Btm.Location = New System.Drawing.Point(5, 40)
        Me.FiscalYear_Btm.Size = New System.Drawing.Size(180, 30)
        Me.FiscalYear_Btm.Text = "Fiscal Years"
        Me.BackupRestore_Btm.Location = New System.Drawing.Point(5, 75)
        Me.BackupRestore_Btm.Size = New System.Drawing.Size(180, 30)
        Me.BackupRestore_Btm.Text = "Backup and Restore"
        Me.Accounts_Pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Accounts_Pnl.Visible = False
        Me.Accounts_Pnl.Controls.AddRange(New System.Windows.Forms.Control() {Me.COA_Btm, Me.Customer_Btm})
        Me.COA_Btm.Location = New System.Drawing.Point(5, 5)
        Me.COA_Btm.Size = New System.Drawing.Size(180, 30)
        Me.COA_Btm.Text = "Chart of Accounts"
        Me.Customer_Btm.Location = New System.Drawing.Point(5, 40)
        Me.Customer_Btm.Size = New System.Drawing.Size(180, 30)
        Me.Customer_Btm.Text = "Customers"
        Me.Options_Pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Options_Pnl.Visible = False
        Me.Options_Pnl.Controls.Add(Me.General_Btm)
        Me.General_Btm.Location = New System.Drawing.Point(5, 5)
        Me.General_Btm.Size = New System.Drawing.Size(180, 30)
        Me.General_Btm.Text = "General"
        '
        'MainBody_Pnl: its children are the content panels
        '
        Me.MainBody_Pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainBody_Pnl.Controls.AddRange(New System.Windows.Forms.Control() {Me.DBConfig_Pnl, Me.CompanyInfo_Pnl, Me.LocalSettings_Pnl, Me.FYSettings_Pnl, Me.FiscalYear_Pnl, Me.COA_Pnl, Me.Customer_Pnl, Me.ImportCustAcc_Pnl, Me.OB_Pnl, Me.BackupRestore_Pnl, Me.General_Pnl})
        '
        'DBConfig_Pnl
        '
        Me.DBConfig_Pnl.AutoScroll = True
        Me.DBConfig_Pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DBConfig_Pnl.Visible = False
        Me.DBConfig_Pnl.Controls.AddRange(New System.Windows.Forms.Control() {Me.DBState_Lbl, Me.Folder_Lbl, Me.Folder_Txt, Me.Browse_Btm, Me.Connect_Btm})
        Me.DBState_Lbl.AutoSize = True
        Me.DBState_Lbl.Location = New System.Drawing.Point(20, 20)
        Me.Folder_Lbl.AutoSize = True
        Me.Folder_Lbl.Location = New System.Drawing.Point(20, 60)
        Me.Folder_Lbl.Text = "Shared data folder:"
        Me.Folder_Txt.Location = New System.Drawing.Point(180, 57)
        Me.Folder_Txt.Size = New System.Drawing.Size(380, 20)
        Me.Browse_Btm.Location = New System.Drawing.Point(570, 55)
        Me.Browse_Btm.Size = New System.Drawing.Size(90, 25)
        Me.Browse_Btm.Text = "Browse..."
        Me.Connect_Btm.Location = New System.Drawing.Point(180, 90)
        Me.Connect_Btm.Size = New System.Drawing.Size(100, 28)
        Me.Connect_Btm.Text = "Connect"
        '
        'CompanyInfo_Pnl
        '
        Me.CompanyInfo_Pnl.AutoScroll = True
        Me.CompanyInfo_Pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CompanyInfo_Pnl.Visible = False
        Me.CompanyInfo_Pnl.Controls.AddRange(New System.Windows.Forms.Control() {Me.CompanyName_Lbl, Me.CompanyStreet_Lbl, Me.CompanyCity_Lbl, Me.CompanyZipCode_Lbl, Me.CompanyCountry_Lbl, Me.CompanyPhoneNo_Lbl, Me.CompanyFaxNo_Lbl, Me.CompanyEmail_Lbl, Me.CompanyWebsite_Lbl, Me.CompanyName_Txt, Me.CompanyStreet_Txt, Me.CompanyCity_Txt, Me.CompanyZipCode_Txt, Me.CompanyCountry_Txt, Me.CompanyPhoneNo_Txt, Me.CompanyFaxNo_Txt, Me.CompanyEmail_Txt, Me.CompanyWebsite_Txt, Me.CompanySave_Btm, Me.CompanyCancel_Btm})
        Me.CompanyName_Lbl.AutoSize = True
        Me.CompanyName_Lbl.Location = New System.Drawing.Point(20, 23)
        Me.CompanyName_Lbl.Text = "Company name:"
        Me.CompanyStreet_Lbl.AutoSize = True
        Me.CompanyStreet_Lbl.Location = New System.Drawing.Point(20, 53)
        Me.CompanyStreet_Lbl.Text = "Street:"
        Me.CompanyCity_Lbl.AutoSize = True
        Me.CompanyCity_Lbl.Location = New System.Drawing.Point(20, 83)
        Me.CompanyCity_Lbl.Text = "City:"
        Me.CompanyZipCode_Lbl.AutoSize = True
        Me.CompanyZipCode_Lbl.Location = New System.Drawing.Point(20, 113)
        Me.CompanyZipCode_Lbl.Text = "Zip code:"
        Me.CompanyCountry_Lbl.AutoSize = True
        Me.CompanyCountry_Lbl.Location = New System.Drawing.Point(20, 143)
        Me.CompanyCountry_Lbl.Text = "Country:"
        Me.CompanyPhoneNo_Lbl.AutoSize = True
        Me.CompanyPhoneNo_Lbl.Location = New System.Drawing.Point(20, 173)
        Me.CompanyPhoneNo_Lbl.Text = "Phone no:"
        Me.CompanyFaxNo_Lbl.AutoSize = True
        Me.CompanyFaxNo_Lbl.Location = New System.Drawing.Point(20, 203)
        Me.CompanyFaxNo_Lbl.Text = "Fax no:"
        Me.CompanyEmail_Lbl.AutoSize = True
        Me.CompanyEmail_Lbl.Location = New System.Drawing.Point(20, 233)
        Me.CompanyEmail_Lbl.Text = "Email:"
        Me.CompanyWebsite_Lbl.AutoSize = True
        Me.CompanyWebsite_Lbl.Location = New System.Drawing.Point(20, 263)
        Me.CompanyWebsite_Lbl.Text = "Website:"
        Me.CompanyName_Txt.Location = New System.Drawing.Point(180, 20)
        Me.CompanyName_Txt.Size = New System.Drawing.Size(300, 20)
        Me.CompanyStreet_Txt.Location = New System.Drawing.Point(180, 50)
        Me.CompanyStreet_Txt.Size = New System.Drawing.Size(300, 20)
        Me.CompanyCity_Txt.Location = New System.Drawing.Point(180, 80)
        Me.CompanyCity_Txt.Size = New System.Drawing.Size(300, 20)
        Me.CompanyZipCode_Txt.Location = New System.Drawing.Point(180, 110)
        Me.CompanyZipCode_Txt.Size = New System.Drawing.Size(300, 20)
        Me.CompanyCountry_Txt.Location = New System.Drawing.Point(180, 140)
        Me.CompanyCountry_Txt.Size = New System.Drawing.Size(300, 20)
        Me.CompanyPhoneNo_Txt.Location = New System.Drawing.Point(180, 170)
        Me.CompanyPhoneNo_Txt.Size = New System.Drawing.Size(300, 20)
        Me.CompanyFaxNo_Txt.Location = New System.Drawing.Point(180, 200)
        Me.CompanyFaxNo_Txt.Size = New System.Drawing.Size(300, 20)
        Me.CompanyEmail_Txt.Location = New System.Drawing.Point(180, 230)
        Me.CompanyEmail_Txt.Size = New System.Drawing.Size(300, 20)
        Me.CompanyWebsite_Txt.Location = New System.Drawing.Point(180, 260)
        Me.CompanyWebsite_Txt.Size = New System.Drawing.Size(300, 20)
        Me.CompanySave_Btm.Location = New System.Drawing.Point(180, 295)
        Me.CompanySave_Btm.Size = New System.Drawing.Size(90, 28)
        Me.CompanySave_Btm.Text = "Save"
        Me.CompanyCancel_Btm.Location = New System.Drawing.Point(280, 295)
        Me.CompanyCancel_Btm.Size = New System.Drawing.Size(90, 28)
        Me.CompanyCancel_Btm.Text = "Cancel"
        '
        'LocalSettings_Pnl
        '
        Me.LocalSettings_Pnl.AutoScroll = True
        Me.LocalSettings_Pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LocalSettings_Pnl.Visible = False
        Me.LocalSettings_Pnl.Controls.AddRange(New System.Windows.Forms.Control() {Me.TaxRate_Lbl, Me.TaxRate_Txt, Me.Curr_Lbl, Me.Curr_Cbx, Me.LocalSave_Btm})
        Me.TaxRate_Lbl.AutoSize = True
        Me.TaxRate_Lbl.Location = New System.Drawing.Point(20, 23)
        Me.TaxRate_Lbl.Text = "Tax rate (%):"
        Me.TaxRate_Txt.Location = New System.Drawing.Point(180, 20)
        Me.TaxRate_Txt.Size = New System.Drawing.Size(100, 20)
        Me.Curr_Lbl.AutoSize = True
        Me.Curr_Lbl.Location = New System.Drawing.Point(20, 53)
        Me.Curr_Lbl.Text = "Country and currency:"
        Me.Curr_Cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Curr_Cbx.Location = New System.Drawing.Point(180, 50)
        Me.Curr_Cbx.Size = New System.Drawing.Size(300, 21)
        Me.LocalSave_Btm.Location = New System.Drawing.Point(180, 90)
        Me.LocalSave_Btm.Size = New System.Drawing.Size(90, 28)
        Me.LocalSave_Btm.Text = "Save"
        '
        'FYSettings_Pnl
        '
        Me.FYSettings_Pnl.AutoScroll = True
        Me.FYSettings_Pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FYSettings_Pnl.Visible = False
        Me.FYSettings_Pnl.Controls.AddRange(New System.Windows.Forms.Control() {Me.FYInfo_Lbl, Me.FirstMonth_Lbl, Me.FirstMonth_Cbx, Me.FYYear_Lbl, Me.FYYear_Txt, Me.OBMonth_Lbl, Me.OBMonth_Cbx, Me.FYSave_Btm})
        Me.FYInfo_Lbl.AutoSize = True
        Me.FYInfo_Lbl.Location = New System.Drawing.Point(20, 20)
        Me.FirstMonth_Lbl.AutoSize = True
        Me.FirstMonth_Lbl.Location = New System.Drawing.Point(20, 53)
        Me.FirstMonth_Lbl.Text = "First month of the fiscal year:"
        Me.FirstMonth_Cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FirstMonth_Cbx.Items.AddRange(New Object() {"Jan", "Feb", "Mar", "Apr", "May", "Jun", "Jul", "Aug", "Sep", "Oct", "Nov", "Dec"})
        Me.FirstMonth_Cbx.Location = New System.Drawing.Point(250, 50)
        Me.FirstMonth_Cbx.Size = New System.Drawing.Size(100, 21)
        Me.FYYear_Lbl.AutoSize = True
        Me.FYYear_Lbl.Location = New System.Drawing.Point(20, 83)
        Me.FYYear_Lbl.Text = "Year the first fiscal year starts:"
        Me.FYYear_Txt.Location = New System.Drawing.Point(250, 80)
        Me.FYYear_Txt.Size = New System.Drawing.Size(100, 20)
        Me.OBMonth_Lbl.AutoSize = True
        Me.OBMonth_Lbl.Location = New System.Drawing.Point(20, 113)
        Me.OBMonth_Lbl.Text = "Opening balances month:"
        Me.OBMonth_Cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OBMonth_Cbx.Items.AddRange(New Object() {"Jan", "Feb", "Mar", "Apr", "May", "Jun", "Jul", "Aug", "Sep", "Oct", "Nov", "Dec"})
        Me.OBMonth_Cbx.Location = New System.Drawing.Point(250, 110)
        Me.OBMonth_Cbx.Size = New System.Drawing.Size(100, 21)
        Me.FYSave_Btm.Location = New System.Drawing.Point(250, 150)
        Me.FYSave_Btm.Size = New System.Drawing.Size(90, 28)
        Me.FYSave_Btm.Text = "Save"
        '
        'FiscalYear_Pnl
        '
        Me.FiscalYear_Pnl.AutoScroll = True
        Me.FiscalYear_Pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FiscalYear_Pnl.Visible = False
        Me.FiscalYear_Pnl.Controls.AddRange(New System.Windows.Forms.Control() {Me.DG_FY, Me.NextFY_Btm, Me.Lock_Btm, Me.Unlock_Btm, Me.CarryForward_Btm})
        Me.DG_FY.AllowUserToAddRows = False
        Me.DG_FY.BackgroundColor = System.Drawing.Color.White
        Me.DG_FY.AllowUserToDeleteRows = False
        Me.DG_FY.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DG_FY.Location = New System.Drawing.Point(20, 20)
        Me.DG_FY.MultiSelect = False
        Me.DG_FY.ReadOnly = True
        Me.DG_FY.RowHeadersVisible = False
        Me.DG_FY.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DG_FY.Size = New System.Drawing.Size(640, 250)
        Me.DG_FY.Columns.Add("FY", "Fiscal Year")
        Me.DG_FY.Columns.Add("Status", "Status")
        Me.DG_FY.Columns.Add("FirstDayinFY", "First Day")
        Me.DG_FY.Columns.Add("LastDayinFY", "Last Day")
        Me.DG_FY.Columns.Add("OB_CF", "Balances Carried Forward")
        Me.DG_FY.Columns.Add("OB_Refresh", "Carry Forward Again")
        Me.NextFY_Btm.Location = New System.Drawing.Point(20, 285)
        Me.NextFY_Btm.Size = New System.Drawing.Size(150, 28)
        Me.NextFY_Btm.Text = "Activate Next Year"
        Me.Lock_Btm.Location = New System.Drawing.Point(180, 285)
        Me.Lock_Btm.Size = New System.Drawing.Size(90, 28)
        Me.Lock_Btm.Text = "Lock"
        Me.Unlock_Btm.Location = New System.Drawing.Point(280, 285)
        Me.Unlock_Btm.Size = New System.Drawing.Size(90, 28)
        Me.Unlock_Btm.Text = "Unlock"
        Me.CarryForward_Btm.Location = New System.Drawing.Point(380, 285)
        Me.CarryForward_Btm.Size = New System.Drawing.Size(190, 28)
        Me.CarryForward_Btm.Text = "Carry Forward Balances"
        '
        'COA_Pnl
        '
        Me.COA_Pnl.AutoScroll = True
        Me.COA_Pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.COA_Pnl.Visible = False
        Me.COA_Pnl.Controls.AddRange(New System.Windows.Forms.Control() {Me.DG_COA, Me.Parent_Lbl, Me.Parent_Cbx, Me.Account_Lbl, Me.Account_Txt, Me.AccDesc_Lbl, Me.AccDesc_Txt, Me.Type_Lbl, Me.Type_Cbx, Me.Tag_Lbl, Me.Tag_Cbx, Me.New_Btm, Me.Edit_Btm, Me.Save_Btm, Me.Delete_Btm, Me.CancelAcc_Btm})
        Me.DG_COA.AllowUserToAddRows = False
        Me.DG_COA.BackgroundColor = System.Drawing.Color.White
        Me.DG_COA.AllowUserToDeleteRows = False
        Me.DG_COA.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DG_COA.Location = New System.Drawing.Point(20, 20)
        Me.DG_COA.MultiSelect = False
        Me.DG_COA.ReadOnly = True
        Me.DG_COA.RowHeadersVisible = False
        Me.DG_COA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DG_COA.Size = New System.Drawing.Size(640, 250)
        Me.DG_COA.Columns.Add("Acc_ID", "Account ID")
        Me.DG_COA.Columns.Add("Account", "Account")
        Me.DG_COA.Columns.Add("Type", "Type")
        Me.DG_COA.Columns.Add("Tag", "Tag")
        Me.DG_COA.Columns.Add("Acc_Desc", "Description")
        Me.Parent_Lbl.AutoSize = True
        Me.Parent_Lbl.Location = New System.Drawing.Point(20, 288)
        Me.Parent_Lbl.Text = "Parent group:"
        Me.Parent_Cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Parent_Cbx.Location = New System.Drawing.Point(140, 285)
        Me.Parent_Cbx.Size = New System.Drawing.Size(300, 21)
        Me.Account_Lbl.AutoSize = True
        Me.Account_Lbl.Location = New System.Drawing.Point(20, 318)
        Me.Account_Lbl.Text = "Name:"
        Me.Account_Txt.Location = New System.Drawing.Point(140, 315)
        Me.Account_Txt.Size = New System.Drawing.Size(300, 20)
        Me.AccDesc_Lbl.AutoSize = True
        Me.AccDesc_Lbl.Location = New System.Drawing.Point(20, 348)
        Me.AccDesc_Lbl.Text = "Description:"
        Me.AccDesc_Txt.Location = New System.Drawing.Point(140, 345)
        Me.AccDesc_Txt.Size = New System.Drawing.Size(300, 20)
        Me.Type_Lbl.AutoSize = True
        Me.Type_Lbl.Location = New System.Drawing.Point(20, 378)
        Me.Type_Lbl.Text = "Type:"
        Me.Type_Cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Type_Cbx.Items.AddRange(New Object() {"Account", "Group"})
        Me.Type_Cbx.Location = New System.Drawing.Point(140, 375)
        Me.Type_Cbx.Size = New System.Drawing.Size(120, 21)
        Me.Tag_Lbl.AutoSize = True
        Me.Tag_Lbl.Location = New System.Drawing.Point(20, 408)
        Me.Tag_Lbl.Text = "Tag:"
        Me.Tag_Cbx.Items.AddRange(New Object() {"", "Customer", "Cash", "Expense", "Prepaid", "Vendor", "Payable", "Tax", "Taxes Payable", "Wages", "Wages Payable", "Dep", "Acc Dep", "S.H."})
        Me.Tag_Cbx.Location = New System.Drawing.Point(140, 405)
        Me.Tag_Cbx.Size = New System.Drawing.Size(150, 21)
        Me.New_Btm.Location = New System.Drawing.Point(460, 285)
        Me.New_Btm.Size = New System.Drawing.Size(90, 28)
        Me.New_Btm.Text = "New"
        Me.Edit_Btm.Location = New System.Drawing.Point(460, 318)
        Me.Edit_Btm.Size = New System.Drawing.Size(90, 28)
        Me.Edit_Btm.Text = "Edit"
        Me.Save_Btm.Location = New System.Drawing.Point(460, 351)
        Me.Save_Btm.Size = New System.Drawing.Size(90, 28)
        Me.Save_Btm.Text = "Save"
        Me.Delete_Btm.Location = New System.Drawing.Point(560, 285)
        Me.Delete_Btm.Size = New System.Drawing.Size(90, 28)
        Me.Delete_Btm.Text = "Delete"
        Me.CancelAcc_Btm.Location = New System.Drawing.Point(560, 318)
        Me.CancelAcc_Btm.Size = New System.Drawing.Size(90, 28)
        Me.CancelAcc_Btm.Text = "Cancel"
        '
        'Customer_Pnl
        '
        Me.Customer_Pnl.AutoScroll = True
        Me.Customer_Pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Customer_Pnl.Visible = False
        Me.Customer_Pnl.Controls.AddRange(New System.Windows.Forms.Control() {Me.DG_Cust, Me.CustName_Lbl, Me.CustName_Txt, Me.CustGroup_Lbl, Me.CustGroup_Cbx, Me.CustCompany_Lbl, Me.CustCompany_Txt, Me.CustStreet_Lbl, Me.CustStreet_Txt, Me.CustCity_Lbl, Me.CustCity_Txt, Me.CustZip_Lbl, Me.CustZip_Txt, Me.CustCountry_Lbl, Me.CustCountry_Txt, Me.CustPhone_Lbl, Me.CustPhone_Txt, Me.CustFax_Lbl, Me.CustFax_Txt, Me.CustNew_Btm, Me.CustEdit_Btm, Me.CustSave_Btm, Me.CustCancel_Btm})
        Me.DG_Cust.AllowUserToAddRows = False
        Me.DG_Cust.BackgroundColor = System.Drawing.Color.White
        Me.DG_Cust.AllowUserToDeleteRows = False
        Me.DG_Cust.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DG_Cust.Location = New System.Drawing.Point(20, 20)
        Me.DG_Cust.MultiSelect = False
        Me.DG_Cust.ReadOnly = True
        Me.DG_Cust.RowHeadersVisible = False
        Me.DG_Cust.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DG_Cust.Size = New System.Drawing.Size(640, 220)
        Me.DG_Cust.Columns.Add("Acc_ID", "Account ID")
        Me.DG_Cust.Columns.Add("Account", "Customer")
        Me.DG_Cust.Columns.Add("ParentName", "Group")
        Me.DG_Cust.Columns.Add("CustCompanyName", "Company")
        Me.DG_Cust.Columns.Add("CustStreet", "Street")
        Me.DG_Cust.Columns.Add("CustCity", "City")
        Me.DG_Cust.Columns.Add("CustZipCode", "Zip Code")
        Me.DG_Cust.Columns.Add("CustCountry", "Country")
        Me.DG_Cust.Columns.Add("CustPhoneNo", "Phone No")
        Me.DG_Cust.Columns.Add("CustFaxNo", "Fax No")
        Me.CustName_Lbl.AutoSize = True
        Me.CustName_Lbl.Location = New System.Drawing.Point(20, 258)
        Me.CustName_Lbl.Text = "Customer name:"
        Me.CustName_Txt.Location = New System.Drawing.Point(130, 255)
        Me.CustName_Txt.Size = New System.Drawing.Size(200, 20)
        Me.CustGroup_Lbl.AutoSize = True
        Me.CustGroup_Lbl.Location = New System.Drawing.Point(20, 288)
        Me.CustGroup_Lbl.Text = "Customer group:"
        Me.CustGroup_Cbx.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CustGroup_Cbx.Location = New System.Drawing.Point(130, 285)
        Me.CustGroup_Cbx.Size = New System.Drawing.Size(200, 21)
        Me.CustCompany_Lbl.AutoSize = True
        Me.CustCompany_Lbl.Location = New System.Drawing.Point(20, 318)
        Me.CustCompany_Lbl.Text = "Company name:"
        Me.CustCompany_Txt.Location = New System.Drawing.Point(130, 315)
        Me.CustCompany_Txt.Size = New System.Drawing.Size(200, 20)
        Me.CustStreet_Lbl.AutoSize = True
        Me.CustStreet_Lbl.Location = New System.Drawing.Point(20, 348)
        Me.CustStreet_Lbl.Text = "Street:"
        Me.CustStreet_Txt.Location = New System.Drawing.Point(130, 345)
        Me.CustStreet_Txt.Size = New System.Drawing.Size(200, 20)
        Me.CustCity_Lbl.AutoSize = True
        Me.CustCity_Lbl.Location = New System.Drawing.Point(20, 378)
        Me.CustCity_Lbl.Text = "City:"
        Me.CustCity_Txt.Location = New System.Drawing.Point(130, 375)
        Me.CustCity_Txt.Size = New System.Drawing.Size(200, 20)
        Me.CustZip_Lbl.AutoSize = True
        Me.CustZip_Lbl.Location = New System.Drawing.Point(350, 258)
        Me.CustZip_Lbl.Text = "Zip code:"
        Me.CustZip_Txt.Location = New System.Drawing.Point(450, 255)
        Me.CustZip_Txt.Size = New System.Drawing.Size(200, 20)
        Me.CustCountry_Lbl.AutoSize = True
        Me.CustCountry_Lbl.Location = New System.Drawing.Point(350, 288)
        Me.CustCountry_Lbl.Text = "Country:"
        Me.CustCountry_Txt.Location = New System.Drawing.Point(450, 285)
        Me.CustCountry_Txt.Size = New System.Drawing.Size(200, 20)
        Me.CustPhone_Lbl.AutoSize = True
        Me.CustPhone_Lbl.Location = New System.Drawing.Point(350, 318)
        Me.CustPhone_Lbl.Text = "Phone no:"
        Me.CustPhone_Txt.Location = New System.Drawing.Point(450, 315)
        Me.CustPhone_Txt.Size = New System.Drawing.Size(200, 20)
        Me.CustFax_Lbl.AutoSize = True
        Me.CustFax_Lbl.Location = New System.Drawing.Point(350, 348)
        Me.CustFax_Lbl.Text = "Fax no:"
        Me.CustFax_Txt.Location = New System.Drawing.Point(450, 345)
        Me.CustFax_Txt.Size = New System.Drawing.Size(200, 20)
        Me.CustNew_Btm.Location = New System.Drawing.Point(130, 410)
        Me.CustNew_Btm.Size = New System.Drawing.Size(90, 28)
        Me.CustNew_Btm.Text = "New"
        Me.CustEdit_Btm.Location = New System.Drawing.Point(230, 410)
        Me.CustEdit_Btm.Size = New System.Drawing.Size(90, 28)
        Me.CustEdit_Btm.Text = "Edit"
        Me.CustSave_Btm.Location = New System.Drawing.Point(330, 410)
        Me.CustSave_Btm.Size = New System.Drawing.Size(90, 28)
        Me.CustSave_Btm.Text = "Save"
        Me.CustCancel_Btm.Location = New System.Drawing.Point(430, 410)
        Me.CustCancel_Btm.Size = New System.Drawing.Size(90, 28)
        Me.CustCancel_Btm.Text = "Cancel"
        '
        'ImportCustAcc_Pnl
        '
        Me.ImportCustAcc_Pnl.AutoScroll = True
        Me.ImportCustAcc_Pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImportCustAcc_Pnl.Visible = False
        Me.ImportCustAcc_Pnl.Controls.AddRange(New System.Windows.Forms.Control() {Me.CustImp_Lbl, Me.CustTemplate_Btm, Me.CustFile_Lbl, Me.CustFile_Txt, Me.CustBrowse_Btm, Me.CustImport_Btm})
        Me.CustImp_Lbl.AutoSize = True
        Me.CustImp_Lbl.Location = New System.Drawing.Point(20, 20)
        Me.CustTemplate_Btm.Location = New System.Drawing.Point(20, 80)
        Me.CustTemplate_Btm.Size = New System.Drawing.Size(150, 28)
        Me.CustTemplate_Btm.Text = "Open Template"
        Me.CustFile_Lbl.AutoSize = True
        Me.CustFile_Lbl.Location = New System.Drawing.Point(20, 123)
        Me.CustFile_Lbl.Text = "File to import:"
        Me.CustFile_Txt.Location = New System.Drawing.Point(130, 120)
        Me.CustFile_Txt.Size = New System.Drawing.Size(400, 20)
        Me.CustBrowse_Btm.Location = New System.Drawing.Point(540, 118)
        Me.CustBrowse_Btm.Size = New System.Drawing.Size(90, 25)
        Me.CustBrowse_Btm.Text = "Browse..."
        Me.CustImport_Btm.Location = New System.Drawing.Point(130, 150)
        Me.CustImport_Btm.Size = New System.Drawing.Size(90, 28)
        Me.CustImport_Btm.Text = "Import"
        '
        'OB_Pnl
        '
        Me.OB_Pnl.AutoScroll = True
        Me.OB_Pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.OB_Pnl.Visible = False
        Me.OB_Pnl.Controls.AddRange(New System.Windows.Forms.Control() {Me.OBImp_Lbl, Me.OBTemplate_Btm, Me.OBFile_Lbl, Me.OBFile_Txt, Me.OBBrowse_Btm, Me.OBImport_Btm})
        Me.OBImp_Lbl.AutoSize = True
        Me.OBImp_Lbl.Location = New System.Drawing.Point(20, 20)
        Me.OBTemplate_Btm.Location = New System.Drawing.Point(20, 80)
        Me.OBTemplate_Btm.Size = New System.Drawing.Size(150, 28)
        Me.OBTemplate_Btm.Text = "Open Template"
        Me.OBFile_Lbl.AutoSize = True
        Me.OBFile_Lbl.Location = New System.Drawing.Point(20, 123)
        Me.OBFile_Lbl.Text = "File to import:"
        Me.OBFile_Txt.Location = New System.Drawing.Point(130, 120)
        Me.OBFile_Txt.Size = New System.Drawing.Size(400, 20)
        Me.OBBrowse_Btm.Location = New System.Drawing.Point(540, 118)
        Me.OBBrowse_Btm.Size = New System.Drawing.Size(90, 25)
        Me.OBBrowse_Btm.Text = "Browse..."
        Me.OBImport_Btm.Location = New System.Drawing.Point(130, 150)
        Me.OBImport_Btm.Size = New System.Drawing.Size(90, 28)
        Me.OBImport_Btm.Text = "Import"
        '
        'BackupRestore_Pnl
        '
        Me.BackupRestore_Pnl.AutoScroll = True
        Me.BackupRestore_Pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BackupRestore_Pnl.Visible = False
        Me.BackupRestore_Pnl.Controls.AddRange(New System.Windows.Forms.Control() {Me.Backup_Lbl, Me.BackupFile_Txt, Me.BackupBrowse_Btm, Me.Backup_Btm, Me.Restore_Btm})
        Me.Backup_Lbl.AutoSize = True
        Me.Backup_Lbl.Location = New System.Drawing.Point(20, 23)
        Me.Backup_Lbl.Text = "Backup file:"
        Me.BackupFile_Txt.Location = New System.Drawing.Point(130, 20)
        Me.BackupFile_Txt.Size = New System.Drawing.Size(400, 20)
        Me.BackupBrowse_Btm.Location = New System.Drawing.Point(540, 18)
        Me.BackupBrowse_Btm.Size = New System.Drawing.Size(90, 25)
        Me.BackupBrowse_Btm.Text = "Browse..."
        Me.Backup_Btm.Location = New System.Drawing.Point(130, 55)
        Me.Backup_Btm.Size = New System.Drawing.Size(90, 28)
        Me.Backup_Btm.Text = "Backup"
        Me.Restore_Btm.Location = New System.Drawing.Point(230, 55)
        Me.Restore_Btm.Size = New System.Drawing.Size(90, 28)
        Me.Restore_Btm.Text = "Restore"
        '
        'General_Pnl
        '
        Me.General_Pnl.AutoScroll = True
        Me.General_Pnl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.General_Pnl.Visible = False
        Me.General_Pnl.Controls.AddRange(New System.Windows.Forms.Control() {Me.Statusbar_Chx, Me.Toolbar_Chx, Me.ShowInfo_Chx, Me.AutoOrderNo_Chx, Me.AutoInvoiceNo_Chx, Me.ShowAsCurr_Chx, Me.AutoRefresh_Chx, Me.Enable3D_Chx, Me.VersionUpdate_Chx, Me.SaveInSOFolder_Chx, Me.SOFolder_Txt, Me.SaveInSIFolder_Chx, Me.SIFolder_Txt, Me.Decimals_Lbl, Me.Decimals_Nud, Me.OptionsSave_Btm})
        Me.Statusbar_Chx.AutoSize = True
        Me.Statusbar_Chx.Location = New System.Drawing.Point(20, 20)
        Me.Statusbar_Chx.Text = "Show the status bar"
        Me.Toolbar_Chx.AutoSize = True
        Me.Toolbar_Chx.Location = New System.Drawing.Point(20, 45)
        Me.Toolbar_Chx.Text = "Show the toolbar"
        Me.ShowInfo_Chx.AutoSize = True
        Me.ShowInfo_Chx.Location = New System.Drawing.Point(20, 70)
        Me.ShowInfo_Chx.Text = "Show the information panels"
        Me.AutoOrderNo_Chx.AutoSize = True
        Me.AutoOrderNo_Chx.Location = New System.Drawing.Point(20, 95)
        Me.AutoOrderNo_Chx.Text = "Number sales orders automatically"
        Me.AutoInvoiceNo_Chx.AutoSize = True
        Me.AutoInvoiceNo_Chx.Location = New System.Drawing.Point(20, 120)
        Me.AutoInvoiceNo_Chx.Text = "Number sales invoices automatically"
        Me.ShowAsCurr_Chx.AutoSize = True
        Me.ShowAsCurr_Chx.Location = New System.Drawing.Point(20, 145)
        Me.ShowAsCurr_Chx.Text = "Show amounts as currency"
        Me.AutoRefresh_Chx.AutoSize = True
        Me.AutoRefresh_Chx.Location = New System.Drawing.Point(20, 170)
        Me.AutoRefresh_Chx.Text = "Refresh reports automatically"
        Me.Enable3D_Chx.AutoSize = True
        Me.Enable3D_Chx.Location = New System.Drawing.Point(20, 195)
        Me.Enable3D_Chx.Text = "Show charts in 3D"
        Me.VersionUpdate_Chx.AutoSize = True
        Me.VersionUpdate_Chx.Location = New System.Drawing.Point(20, 220)
        Me.VersionUpdate_Chx.Text = "Check for new versions"
        Me.SaveInSOFolder_Chx.AutoSize = True
        Me.SaveInSOFolder_Chx.Location = New System.Drawing.Point(20, 245)
        Me.SaveInSOFolder_Chx.Text = "Save sales orders in folder:"
        Me.SOFolder_Txt.Location = New System.Drawing.Point(250, 243)
        Me.SOFolder_Txt.Size = New System.Drawing.Size(300, 20)
        Me.SaveInSIFolder_Chx.AutoSize = True
        Me.SaveInSIFolder_Chx.Location = New System.Drawing.Point(20, 270)
        Me.SaveInSIFolder_Chx.Text = "Save sales invoices in folder:"
        Me.SIFolder_Txt.Location = New System.Drawing.Point(250, 268)
        Me.SIFolder_Txt.Size = New System.Drawing.Size(300, 20)
        Me.Decimals_Lbl.AutoSize = True
        Me.Decimals_Lbl.Location = New System.Drawing.Point(20, 300)
        Me.Decimals_Lbl.Text = "Decimals in reports:"
        Me.Decimals_Nud.Location = New System.Drawing.Point(250, 298)
        Me.Decimals_Nud.Maximum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.Decimals_Nud.Size = New System.Drawing.Size(60, 20)
        Me.OptionsSave_Btm.Location = New System.Drawing.Point(250, 335)
        Me.OptionsSave_Btm.Size = New System.Drawing.Size(90, 28)
        Me.OptionsSave_Btm.Text = "Save"
        '
        'Control_Frm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(900, 560)
        Me.Controls.Add(Me.MainBody_Pnl)
        Me.Controls.Add(Me.Menu_Pnl)
        Me.Controls.Add(Me.Top_Pnl)
        Me.Name = "Control_Frm"
        Me.Text = "Control"
        CType(Me.DG_FY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DG_COA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DG_Cust, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Decimals_Nud, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Top_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Tools_Btm As System.Windows.Forms.Button
    Friend WithEvents InitialSetup_Btm As System.Windows.Forms.Button
    Friend WithEvents Options_Btm As System.Windows.Forms.Button
    Friend WithEvents Menu_Pnl As System.Windows.Forms.Panel
    Friend WithEvents First_Pnl As System.Windows.Forms.Panel
    Friend WithEvents First_Lbl As System.Windows.Forms.Label
    Friend WithEvents InitialSetup_Pnl As System.Windows.Forms.Panel
    Friend WithEvents DBConfig_Btm As System.Windows.Forms.Button
    Friend WithEvents CompanyInfo_Btm As System.Windows.Forms.Button
    Friend WithEvents LocalSettings_Btm As System.Windows.Forms.Button
    Friend WithEvents FYSettings_Btm As System.Windows.Forms.Button
    Friend WithEvents Imports_Btm As System.Windows.Forms.Button
    Friend WithEvents Imports_Pnl As System.Windows.Forms.Panel
    Friend WithEvents ImportCustAcc_Btm As System.Windows.Forms.Button
    Friend WithEvents OB_Btm As System.Windows.Forms.Button
    Friend WithEvents Tools_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Accounts_Btm As System.Windows.Forms.Button
    Friend WithEvents FiscalYear_Btm As System.Windows.Forms.Button
    Friend WithEvents BackupRestore_Btm As System.Windows.Forms.Button
    Friend WithEvents Accounts_Pnl As System.Windows.Forms.Panel
    Friend WithEvents COA_Btm As System.Windows.Forms.Button
    Friend WithEvents Customer_Btm As System.Windows.Forms.Button
    Friend WithEvents Options_Pnl As System.Windows.Forms.Panel
    Friend WithEvents General_Btm As System.Windows.Forms.Button
    Friend WithEvents MainBody_Pnl As System.Windows.Forms.Panel
    Friend WithEvents DBConfig_Pnl As System.Windows.Forms.Panel
    Friend WithEvents DBState_Lbl As System.Windows.Forms.Label
    Friend WithEvents Folder_Lbl As System.Windows.Forms.Label
    Friend WithEvents Folder_Txt As System.Windows.Forms.TextBox
    Friend WithEvents Browse_Btm As System.Windows.Forms.Button
    Friend WithEvents Connect_Btm As System.Windows.Forms.Button
    Friend WithEvents CompanyInfo_Pnl As System.Windows.Forms.Panel
    Friend WithEvents CompanyName_Lbl As System.Windows.Forms.Label
    Friend WithEvents CompanyStreet_Lbl As System.Windows.Forms.Label
    Friend WithEvents CompanyCity_Lbl As System.Windows.Forms.Label
    Friend WithEvents CompanyZipCode_Lbl As System.Windows.Forms.Label
    Friend WithEvents CompanyCountry_Lbl As System.Windows.Forms.Label
    Friend WithEvents CompanyPhoneNo_Lbl As System.Windows.Forms.Label
    Friend WithEvents CompanyFaxNo_Lbl As System.Windows.Forms.Label
    Friend WithEvents CompanyEmail_Lbl As System.Windows.Forms.Label
    Friend WithEvents CompanyWebsite_Lbl As System.Windows.Forms.Label
    Friend WithEvents CompanyName_Txt As System.Windows.Forms.TextBox
    Friend WithEvents CompanyStreet_Txt As System.Windows.Forms.TextBox
    Friend WithEvents CompanyCity_Txt As System.Windows.Forms.TextBox
    Friend WithEvents CompanyZipCode_Txt As System.Windows.Forms.TextBox
    Friend WithEvents CompanyCountry_Txt As System.Windows.Forms.TextBox
    Friend WithEvents CompanyPhoneNo_Txt As System.Windows.Forms.TextBox
    Friend WithEvents CompanyFaxNo_Txt As System.Windows.Forms.TextBox
    Friend WithEvents CompanyEmail_Txt As System.Windows.Forms.TextBox
    Friend WithEvents CompanyWebsite_Txt As System.Windows.Forms.TextBox
    Friend WithEvents CompanySave_Btm As System.Windows.Forms.Button
    Friend WithEvents CompanyCancel_Btm As System.Windows.Forms.Button
    Friend WithEvents LocalSettings_Pnl As System.Windows.Forms.Panel
    Friend WithEvents TaxRate_Lbl As System.Windows.Forms.Label
    Friend WithEvents TaxRate_Txt As System.Windows.Forms.TextBox
    Friend WithEvents Curr_Lbl As System.Windows.Forms.Label
    Friend WithEvents Curr_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents LocalSave_Btm As System.Windows.Forms.Button
    Friend WithEvents FYSettings_Pnl As System.Windows.Forms.Panel
    Friend WithEvents FYInfo_Lbl As System.Windows.Forms.Label
    Friend WithEvents FirstMonth_Lbl As System.Windows.Forms.Label
    Friend WithEvents FirstMonth_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents FYYear_Lbl As System.Windows.Forms.Label
    Friend WithEvents FYYear_Txt As System.Windows.Forms.TextBox
    Friend WithEvents OBMonth_Lbl As System.Windows.Forms.Label
    Friend WithEvents OBMonth_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents FYSave_Btm As System.Windows.Forms.Button
    Friend WithEvents FiscalYear_Pnl As System.Windows.Forms.Panel
    Friend WithEvents DG_FY As System.Windows.Forms.DataGridView
    Friend WithEvents NextFY_Btm As System.Windows.Forms.Button
    Friend WithEvents Lock_Btm As System.Windows.Forms.Button
    Friend WithEvents Unlock_Btm As System.Windows.Forms.Button
    Friend WithEvents CarryForward_Btm As System.Windows.Forms.Button
    Friend WithEvents COA_Pnl As System.Windows.Forms.Panel
    Friend WithEvents DG_COA As System.Windows.Forms.DataGridView
    Friend WithEvents Parent_Lbl As System.Windows.Forms.Label
    Friend WithEvents Parent_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents Account_Lbl As System.Windows.Forms.Label
    Friend WithEvents Account_Txt As System.Windows.Forms.TextBox
    Friend WithEvents AccDesc_Lbl As System.Windows.Forms.Label
    Friend WithEvents AccDesc_Txt As System.Windows.Forms.TextBox
    Friend WithEvents Type_Lbl As System.Windows.Forms.Label
    Friend WithEvents Type_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents Tag_Lbl As System.Windows.Forms.Label
    Friend WithEvents Tag_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents New_Btm As System.Windows.Forms.Button
    Friend WithEvents Edit_Btm As System.Windows.Forms.Button
    Friend WithEvents Save_Btm As System.Windows.Forms.Button
    Friend WithEvents Delete_Btm As System.Windows.Forms.Button
    Friend WithEvents CancelAcc_Btm As System.Windows.Forms.Button
    Friend WithEvents Customer_Pnl As System.Windows.Forms.Panel
    Friend WithEvents DG_Cust As System.Windows.Forms.DataGridView
    Friend WithEvents CustName_Lbl As System.Windows.Forms.Label
    Friend WithEvents CustName_Txt As System.Windows.Forms.TextBox
    Friend WithEvents CustGroup_Lbl As System.Windows.Forms.Label
    Friend WithEvents CustGroup_Cbx As System.Windows.Forms.ComboBox
    Friend WithEvents CustCompany_Lbl As System.Windows.Forms.Label
    Friend WithEvents CustCompany_Txt As System.Windows.Forms.TextBox
    Friend WithEvents CustStreet_Lbl As System.Windows.Forms.Label
    Friend WithEvents CustStreet_Txt As System.Windows.Forms.TextBox
    Friend WithEvents CustCity_Lbl As System.Windows.Forms.Label
    Friend WithEvents CustCity_Txt As System.Windows.Forms.TextBox
    Friend WithEvents CustZip_Lbl As System.Windows.Forms.Label
    Friend WithEvents CustZip_Txt As System.Windows.Forms.TextBox
    Friend WithEvents CustCountry_Lbl As System.Windows.Forms.Label
    Friend WithEvents CustCountry_Txt As System.Windows.Forms.TextBox
    Friend WithEvents CustPhone_Lbl As System.Windows.Forms.Label
    Friend WithEvents CustPhone_Txt As System.Windows.Forms.TextBox
    Friend WithEvents CustFax_Lbl As System.Windows.Forms.Label
    Friend WithEvents CustFax_Txt As System.Windows.Forms.TextBox
    Friend WithEvents CustNew_Btm As System.Windows.Forms.Button
    Friend WithEvents CustEdit_Btm As System.Windows.Forms.Button
    Friend WithEvents CustSave_Btm As System.Windows.Forms.Button
    Friend WithEvents CustCancel_Btm As System.Windows.Forms.Button
    Friend WithEvents ImportCustAcc_Pnl As System.Windows.Forms.Panel
    Friend WithEvents CustImp_Lbl As System.Windows.Forms.Label
    Friend WithEvents CustTemplate_Btm As System.Windows.Forms.Button
    Friend WithEvents CustFile_Lbl As System.Windows.Forms.Label
    Friend WithEvents CustFile_Txt As System.Windows.Forms.TextBox
    Friend WithEvents CustBrowse_Btm As System.Windows.Forms.Button
    Friend WithEvents CustImport_Btm As System.Windows.Forms.Button
    Friend WithEvents OB_Pnl As System.Windows.Forms.Panel
    Friend WithEvents OBImp_Lbl As System.Windows.Forms.Label
    Friend WithEvents OBTemplate_Btm As System.Windows.Forms.Button
    Friend WithEvents OBFile_Lbl As System.Windows.Forms.Label
    Friend WithEvents OBFile_Txt As System.Windows.Forms.TextBox
    Friend WithEvents OBBrowse_Btm As System.Windows.Forms.Button
    Friend WithEvents OBImport_Btm As System.Windows.Forms.Button
    Friend WithEvents BackupRestore_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Backup_Lbl As System.Windows.Forms.Label
    Friend WithEvents BackupFile_Txt As System.Windows.Forms.TextBox
    Friend WithEvents BackupBrowse_Btm As System.Windows.Forms.Button
    Friend WithEvents Backup_Btm As System.Windows.Forms.Button
    Friend WithEvents Restore_Btm As System.Windows.Forms.Button
    Friend WithEvents General_Pnl As System.Windows.Forms.Panel
    Friend WithEvents Statusbar_Chx As System.Windows.Forms.CheckBox
    Friend WithEvents Toolbar_Chx As System.Windows.Forms.CheckBox
    Friend WithEvents ShowInfo_Chx As System.Windows.Forms.CheckBox
    Friend WithEvents AutoOrderNo_Chx As System.Windows.Forms.CheckBox
    Friend WithEvents AutoInvoiceNo_Chx As System.Windows.Forms.CheckBox
    Friend WithEvents ShowAsCurr_Chx As System.Windows.Forms.CheckBox
    Friend WithEvents AutoRefresh_Chx As System.Windows.Forms.CheckBox
    Friend WithEvents Enable3D_Chx As System.Windows.Forms.CheckBox
    Friend WithEvents VersionUpdate_Chx As System.Windows.Forms.CheckBox
    Friend WithEvents SaveInSOFolder_Chx As System.Windows.Forms.CheckBox
    Friend WithEvents SOFolder_Txt As System.Windows.Forms.TextBox
    Friend WithEvents SaveInSIFolder_Chx As System.Windows.Forms.CheckBox
    Friend WithEvents SIFolder_Txt As System.Windows.Forms.TextBox
    Friend WithEvents Decimals_Lbl As System.Windows.Forms.Label
    Friend WithEvents Decimals_Nud As System.Windows.Forms.NumericUpDown
    Friend WithEvents OptionsSave_Btm As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
