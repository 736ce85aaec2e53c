''' <summary>
''' The licence terms for trial users, read-only, with the trial's length and its end as
''' Main_Frm.Trial_Version computes it (FTD plus Trial_Days). Shown modal from About_Frm; OK or
''' Escape closes it. It writes nothing.
''' </summary>
Public Class LicenseTrial_Frm

    Private Sub LicenseTrial_Frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Trial_Lbl.Text = "Trial period: " & Trial_Days & " days, ending " & My.Settings.FTD.Add(New TimeSpan(Trial_Days, 0, 0, 0)).ToString
    End Sub

    Private Sub Ok_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ok_Btm.Click
        On Error Resume Next
        Me.Close()
    End Sub

End Class
