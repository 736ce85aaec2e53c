' Placeholder so the program builds; the form's own issue writes it.
Public Class Control_Frm
    Inherits System.Windows.Forms.Form

    Friend WithEvents InitialSetup_Btm As New Button
    Friend WithEvents FYSettings_Btm As New Button
    Friend WithEvents FiscalYear_Btm As New Button
    Friend WithEvents Tools_Btm As New Button
    Friend WithEvents Imports_Btm As New Button
    Friend WithEvents DBConfig_Btm As New Button
    Friend WithEvents Accounts_Btm As New Button
    Friend WithEvents New_Btm As New Button
    Friend WithEvents LocalSettings_Btm As New Button
    Friend WithEvents OB_Btm As New Button
    Friend WithEvents ImportCustAcc_Btm As New Button
    Friend WithEvents Customer_Btm As New Button
    Friend WithEvents CustNew_Btm As New Button
    Friend WithEvents CompanyInfo_Btm As New Button
    Friend WithEvents COA_Btm As New Button
    Friend WithEvents BackupRestore_Btm As New Button
    Friend WithEvents Options_Btm As New Button
    Friend WithEvents TaxRate_Txt As New TextBox
    Friend WithEvents CompanyName_Txt As New TextBox
    Friend WithEvents InitialSetup_Pnl As New Panel
    Friend WithEvents Tools_Pnl As New Panel
    Friend WithEvents Options_Pnl As New Panel
    Friend WithEvents Imports_Pnl As New Panel
    Friend WithEvents First_Pnl As New Panel
    Friend WithEvents Accounts_Pnl As New Panel
    Friend WithEvents MainBody_Pnl As New Panel
    Friend WithEvents Customer_Pnl As New Panel
    Friend WithEvents CompanyInfo_Pnl As New Panel
    Friend WithEvents COA_Pnl As New Panel
    Public EditMode As Boolean
    Public CreateMode As Boolean
    Public ReadOnly Property ControlFrmBeforePnl As String
        Get
            Return Me.Text
        End Get
    End Property
    Public Sub CustClearAll()
    End Sub
    Public Sub ClearAll()
    End Sub
    Public Sub CancelCust()
    End Sub
    Public Sub Cancel()
    End Sub
    Public Sub Resizing()
    End Sub
End Class
