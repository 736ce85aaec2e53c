''' <summary>
''' About dialog: on load it fills the Version label with the four parts of the application's
''' assembly version, its OK button closes it, and clicking Label2 opens a modal licence dialog
''' chosen by TrialVersion.
''' </summary>
Public Class About_Frm

    Private Sub Close_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ok_Btm.Click
        On Error Resume Next
        Me.Close()
    End Sub

    Private Sub WebLink_Lbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        System.Diagnostics.Process.Start(URL)
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label2.Click
        On Error Resume Next
        ' Trial users get their own licence text. Either dialog is modal, so this form waits until
        ' it closes.
        If TrialVersion = True Then
            LicenseTrial_Frm.ShowDialog()
        Else
            License_Frm.ShowDialog()
        End If
    End Sub

    Private Sub About_Frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Version.Text = "Version " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build & "." & My.Application.Info.Version.Revision
    End Sub

    Private Sub LabelCopyright_Click(sender As Object, e As EventArgs) Handles LabelCopyright.Click

    End Sub

    Private Sub Version_Click(sender As Object, e As EventArgs) Handles Version.Click

    End Sub
End Class
