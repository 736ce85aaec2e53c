' Form that, on load, copies the saved VersionUpdate setting into its checkbox, downloads a
' version text from VersionTxtFileLink and compares it with the installed product version to set
' the status text and enable installation. FormLoaded stays False until the first check finishes,
' so the checkbox handler only saves later changes. Installing opens DownloadFileLink, sets
' CloseForVerUpdate and closes this form and Main_Frm.
Imports System.Net
Imports System.IO

Public Class VersionUpdate_Frm

    Public FormLoaded As Boolean = False
    Public Sub CheckForUpdates()
        On Error GoTo ErrHand
        Dim OnlineVerTxt As String
        Dim InstalledVerTxt As String
        Dim Request As HttpWebRequest = HttpWebRequest.Create(VersionTxtFileLink)
        ' Any failure in the request, response or reading jumps to ErrHand, which shows a failure
        ' message and opens URL instead.
        Dim Response As HttpWebResponse = Request.GetResponse()
        Dim Reader As System.IO.StreamReader = New StreamReader(Response.GetResponseStream())
        OnlineVerTxt = Reader.ReadToEnd().Trim() & VersionTypeID
        Response.Close()
        InstalledVerTxt = Application.ProductVersion
        ' The downloaded text is trimmed, VersionTypeID is appended, and it must appear somewhere
        ' inside the installed product version, or read as a version older than the installed one;
        ' any other result is treated as an update being available.
        If VersionUpToDate(InstalledVerTxt, OnlineVerTxt) Then
            Status_Lbl.Text = "No updates were found! This version of ELLEVIO is up-to-date."
            CancelOk_Btm.Text = "Ok"
            VersionChanges_Lbl.Visible = False
        Else
            Status_Lbl.Text = "New updates are available. Would you like to install them?"
            VersionChanges_Lbl.Visible = True
            Install_Btm.Enabled = True
        End If
        Exit Sub
ErrHand:    Status_Lbl.Text = "ELLEVIO was unable to check for updates! Please check ELLEVIO website for the latest version released."
        ' Resume clears the pending error before continuing, and the following On Error Resume
        ' Next stops a failed browser launch from raising again.
        Resume OpenWebsite
OpenWebsite: On Error Resume Next
        Process.Start(URL)
    End Sub

    Private Sub CancelOk_Btm_Click(sender As Object, e As EventArgs) Handles CancelOk_Btm.Click
        Close()
    End Sub

    Private Sub Install_Btm_Click(sender As Object, e As EventArgs) Handles Install_Btm.Click
        On Error GoTo ErrHand
        ' Only Yes proceeds; No or Cancel leaves the form open with nothing changed.
        If MsgBox("ELLEVIO will need to exit in order to install the updates. Please make sure all in progress entries are saved first." & vbNewLine & vbNewLine & "Would you like to proceed?", MsgBoxStyle.YesNoCancel, "Version Update") = MsgBoxResult.Yes Then
            Process.Start(DownloadFileLink)
            ' The flag is set before Main_Frm is closed, so it is already True during that close.
            CloseForVerUpdate = True
            Close()
            Main_Frm.Close()
        End If
        Exit Sub
ErrHand:    MsgBox("An error has occured! Please try again latter")
        Close()
    End Sub

    Private Sub VersionUpdate_Frm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        GetSettings()
        ' This assignment can fire CheckedChanged, but FormLoaded is still False, so nothing is
        ' saved.
        VersionUpdate_Chx.Checked = VersionUpdate
        CheckForUpdates()
        FormLoaded = True
    End Sub

    Private Sub VersionUpdate_Chx_CheckedChanged(sender As Object, e As EventArgs) Handles VersionUpdate_Chx.CheckedChanged
        On Error Resume Next
        If FormLoaded Then
            ' The setting is stored under the current Username.
            SaveSettings(Username, "VersionUpdate", VersionUpdate_Chx.Checked, "", 0, 0D)
            If VersionUpdate_Chx.Checked = False Then
                ' The OkCancel result is not checked, so the unchecked value stays saved whichever
                ' button is pressed.
                MsgBox("ELLEVIO's version updates include new enhancements in ELLEVIO's features and internal functions. It's highly recommended to continuously download and install these updates.", MsgBoxStyle.OkCancel, Text)
            End If
        End If
    End Sub

    Private Sub VersionChanges_Lbl_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles VersionChanges_Lbl.LinkClicked
        On Error Resume Next
        ' The change log page is taken as a path under URL.
        Process.Start(URL & "/change-log.html")
    End Sub

End Class
