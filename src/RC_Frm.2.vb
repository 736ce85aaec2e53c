' Keeps the main window's shared menu, toolbar and status text in step with this entry form as it
' gains or loses focus, closes or resizes. Activation reloads settings, copies the enabled state
' of the form's own buttons onto the matching main menu items, and restores or fills the fiscal
' year list. Deactivation hides the entry menu, and closing clears the caption and disables save
' and copy. Errors in every handler here are swallowed.
Imports ADODB
Imports Microsoft.VisualBasic.PowerPacks

Partial Public Class RC_Frm
    Inherits System.Windows.Forms.Form

    Private Sub RC_Frm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' GetInitialSettings needs a database connection, but GetSettings runs either way.
            If DBConnected Then
                GetInitialSettings()
            End If
            GetSettings()
            ActivateMainMenu()

            Main_Frm.FormTxt.Text = Me.Text
            Main_Frm.Back_Btm.Enabled = True
            Main_Frm.Home_Btm.Enabled = True
            Main_Frm.Home_Tsm.Enabled = True
            Main_Frm.Back_Tsm.Enabled = True
            Main_Frm.DirectedHelp_Btm.Visible = True
            Main_Frm.Status_Lbl.Text = "Ready"

            ' The chosen year is saved first so it can be put back after Items.Clear. If FYSet is
            ' false, the list is left empty.
            If EditMode And FiscalYear_Cbx.Text <> "" Then
                FiscalYear = FiscalYear_Cbx.Text
                FiscalYear_Cbx.Items.Clear()
                If FYSet Then
                    For i As Integer = 0 To FYs.Count - 1
                        FiscalYear_Cbx.Items.Add(FYs(i))
                    Next i
                    FiscalYear_Cbx.Text = FiscalYear
                End If
            End If
            ' A "...Setup..." entry marks a year list that has not been filled yet; it is filled
            ' only outside edit mode so an entry being edited keeps its year.
            If EditMode = False And FiscalYear_Cbx.Items.Contains("...Setup...") Then
                PopulateFiscalYear()
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub ActivateMainMenu()
        On Error Resume Next
        Main_Frm.Entry_Mnu.Visible = True
        Main_Frm.Entry_Mnu.Text = Me.Text
        ' Each menu item takes the state of its matching button, so the menu follows the form's
        ' current mode.
        If New_Btm.Enabled = True Then Main_Frm.New_Tsm.Enabled = True Else Main_Frm.New_Tsm.Enabled = False
        If Edit_Btm.Enabled = True Then Main_Frm.Edit_tsm.Enabled = True Else Main_Frm.Edit_tsm.Enabled = False
        If Save_Btm.Enabled = True Then Main_Frm.Save_Tsm.Enabled = True Else Main_Frm.Save_Tsm.Enabled = False
        If Cancel_Btm.Enabled = True Then Main_Frm.Cancel_Tsm.Enabled = True Else Main_Frm.Cancel_Tsm.Enabled = False
        If Delete_Btm.Enabled = True Then Main_Frm.Delete_Tsm.Enabled = True Else Main_Frm.Delete_Tsm.Enabled = False
        If Validate_Btm.Enabled = True Then Main_Frm.Validate_Tsm.Enabled = True Else Main_Frm.Validate_Tsm.Enabled = False

        ' These items are hidden on every activation, whatever state they were left in.
        Main_Frm.Reverse_Tsm.Visible = False
        Main_Frm.Copy_Tsm.Visible = False
        Main_Frm.ExportToExcel_Tsm.Visible = False
        Main_Frm.ExportToPDF_Tsm.Visible = False

        Main_Frm.ExportSeprator.Visible = False

    End Sub

    Private Sub RC_Frm_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        On Error Resume Next
        Main_Frm.Entry_Mnu.Visible = False
    End Sub
    Private Sub RC_Frm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        Main_Frm.Save_Tsm.Enabled = False
        Main_Frm.Copy_Tsm.Enabled = False
        Main_Frm.FormTxt.Text = ""
    End Sub
    Private Sub RC_Frm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        If EditMode Then
            ' Only Yes lets the form close. No and Cancel both cancel the close and keep the
            ' unsaved entry.
            If MsgBox("This entry is not saved yet. Are you sure you want to exit without saving this transaction?", MsgBoxStyle.YesNoCancel, Me.Text) <> MsgBoxResult.Yes Then
                e.Cancel = True
            End If
        End If
    End Sub

    Public Sub Resizing()
        On Error Resume Next
        Me.Main_Pnl.Left = 0
        Me.Main_Pnl.Width = Me.Width
        ' For example, a form 600 high with a 25 high strip gives a panel height of 572.
        Me.Main_Pnl.Height = (Me.Height - Me.Control_Stp.Height) - 3
    End Sub
End Class
