' Keeps the shared main window's menu, toolbar and status bar in step with this entry form as the
' form gains and loses activation, and guards closing while an entry is being edited. On
' activation it reloads settings if a database is connected, copies this form's button states onto
' the main menu, and rebuilds or fills the fiscal year list. Deactivation hides the entry menu,
' and closing clears the main window's form caption and its save and copy items.
Option Explicit On
Imports System.Data.OleDb
Imports Excel = Microsoft.Office.Interop.Excel
Imports ADODB
Imports System.Data.SqlClient
Imports System.Math
Imports System.Management
Partial Public Class CM_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every activation, including each return from another window. An exception at any
    ''' step is caught and ignored, so the steps after it are skipped without notice.
    ''' </summary>
    Private Sub CM_FrmActivated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            If DBConnected Then
                GetInitialSettings()
                GetSettings()
            End If
            ActivateMainMenu()
            Main_Frm.FormTxt.Text = Me.Text
            Main_Frm.Back_Btm.Enabled = True
            Main_Frm.Home_Btm.Enabled = True
            Main_Frm.Home_Tsm.Enabled = True
            Main_Frm.Back_Tsm.Enabled = True
            Main_Frm.DirectedHelp_Btm.Visible = True
            Main_Frm.Status_Lbl.Text = "Ready"
            TransNo_Txt.Focus()
            ' The chosen year is kept in FiscalYear before Items is cleared and written back after
            ' the list is refilled from FYs. If FYSet is false, the list stays empty and the year
            ' is not restored.
            If EditMode And FiscalYear_Cbx.Text <> "" Then
                FiscalYear = FiscalYear_Cbx.Text
                FiscalYear_Cbx.Items.Clear()
                If FYSet Then
                    For i = 0 To FYs.Count - 1
                        FiscalYear_Cbx.Items.Add(FYs(i))
                    Next
                    FiscalYear_Cbx.Text = FiscalYear
                End If
            End If
            ' A "...Setup..." entry in the list means no fiscal year is loaded yet. It is filled
            ' only outside edit mode, so an entry being edited keeps its year.
            If Not EditMode And FiscalYear_Cbx.Items.Contains("...Setup...") Then PopulateFiscalYear()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Each main menu item's Enabled copies the matching button's Enabled, so the menu offers only
    ''' the actions the form allows. On Error Resume Next lets one failing item leave the rest still
    ''' set. Copy and Reverse are hidden for this form, while the export items are shown.
    ''' </summary>
    Private Sub ActivateMainMenu()
        On Error Resume Next
        Main_Frm.Entry_Mnu.Visible = True
        Main_Frm.Entry_Mnu.Text = Me.Text
        If New_Btm.Enabled = True Then
            Main_Frm.New_Tsm.Enabled = True
        Else
            Main_Frm.New_Tsm.Enabled = False
        End If
        If Edit_Btm.Enabled = True Then
            Main_Frm.Edit_tsm.Enabled = True
        Else
            Main_Frm.Edit_tsm.Enabled = False
        End If
        If Save_Btm.Enabled = True Then
            Main_Frm.Save_Tsm.Enabled = True
        Else
            Main_Frm.Save_Tsm.Enabled = False
        End If
        If Cancel_Btm.Enabled = True Then
            Main_Frm.Cancel_Tsm.Enabled = True
        Else
            Main_Frm.Cancel_Tsm.Enabled = False
        End If
        If Delete_Btm.Enabled = True Then
            Main_Frm.Delete_Tsm.Enabled = True
        Else
            Main_Frm.Delete_Tsm.Enabled = False
        End If
        If Validate_Btm.Enabled = True Then
            Main_Frm.Validate_Tsm.Enabled = True
        Else
            Main_Frm.Validate_Tsm.Enabled = False
        End If

        If ExportToExcel_Btm.Enabled = True Then
            Main_Frm.ExportToExcel_Tsm.Enabled = True
        Else
            Main_Frm.ExportToExcel_Tsm.Enabled = False
        End If
        If ExportToPdf_Btm.Enabled = True Then
            Main_Frm.ExportToPDF_Tsm.Enabled = True
        Else
            Main_Frm.ExportToPDF_Tsm.Enabled = False
        End If
        Main_Frm.Copy_Tsm.Visible = False
        Main_Frm.Reverse_Tsm.Visible = False
        Main_Frm.ExportToExcel_Tsm.Visible = True
        Main_Frm.ExportToPDF_Tsm.Visible = True
        Main_Frm.ExportSeprator.Visible = True
    End Sub

    ''' <summary>
    ''' ActivateMainMenu shows the entry menu again on the next activation.
    ''' </summary>
    Private Sub CM_Frm_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        On Error Resume Next
        Main_Frm.Entry_Mnu.Visible = False
    End Sub

    Private Sub CM_FrmFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        Main_Frm.Save_Tsm.Enabled = False
        Main_Frm.Copy_Tsm.Enabled = False
        Main_Frm.FormTxt.Text = ""
    End Sub

    Private Sub CM_Frm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        If EditMode Then
            ' Any answer other than Yes, whether No or Cancel, keeps the form open. Outside edit
            ' mode, closing is never stopped.
            If MsgBox("This entry is not saved yet. Are you sure you want to exit without saving this transaction?", MsgBoxStyle.YesNoCancel, Me.Text) <> MsgBoxResult.Yes Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub CM_FrmGotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
    End Sub
End Class
