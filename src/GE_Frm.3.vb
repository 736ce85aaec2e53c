' When the form gains focus, the main window's title, navigation controls and status are pointed
' at this form, settings are reloaded and the fiscal-year list is refreshed. An entry in edit mode
' rebuilds its list from the stored years and keeps its chosen year. A new entry still showing
' "...Setup..." gets its list filled. Any exception is shown in the status label.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel

Partial Public Class GE_Frm
    Inherits System.Windows.Forms.Form

    Private Sub EX_Frm_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            Main_Frm.FormTxt.Text = Me.Text
            Settings.CreateNewfromAccSelect = False
            Settings.GetSettings()
            ActivateMainMenu()
            Main_Frm.Back_Btm.Enabled = True
            Main_Frm.Home_Btm.Enabled = True
            Main_Frm.Home_Tsm.Enabled = True
            Main_Frm.Back_Tsm.Enabled = True
            Main_Frm.DirectedHelp_Btm.Visible = True
            Main_Frm.Status_Lbl.Text = "Ready"
            If EditMode = True And (Not FiscalYear_Cbx.Text = "") Then
                ' The chosen year is saved before the list is cleared so it can be put back
                ' afterwards.
                FiscalYear = FiscalYear_Cbx.Text
                FiscalYear_Cbx.Items.Clear()
                If InitialSettings.FYSet = True Then
                    For i = 0 To (InitialSettings.FYs.Count - 1)
                        FiscalYear_Cbx.Items.Add(InitialSettings.FYs.Item(i))
                    Next
                    ' This runs only when FYSet is true. Otherwise the list stays empty.
                    FiscalYear_Cbx.Text = FiscalYear
                End If
            End If
            ' A new entry whose list still holds the "...Setup..." entry gets its year list filled.
            ' An entry in edit mode never takes this path.
            If EditMode = False And FiscalYear_Cbx.Items.Contains("...Setup...") Then
                PopulateFiscalYear()
            End If
        Catch EX As Exception
            ' Steps after the failing one are skipped, so the controls may be only partly updated.
            Main_Frm.Status_Lbl.Text = "Error: " & EX.Message
        End Try
    End Sub
End Class
