Imports System.Net
Imports System.Text

Public Class HelpTests

    ''' <summary>
    ''' The program's state is reset before each test, so every test starts it again with
    ''' Program.Start and sees no forms or handlers left over from another test.
    ''' </summary>
    Public Sub New()
        Program.Reset()
    End Sub

    ''' <summary>The dialog opened last: a dialog opened from another is handled, not its caller.</summary>
    Private Function Topmost() As Form
        ' Application.OpenForms keeps forms in the order they were opened, so when About opens the
        ' licence dialog, the licence dialog is the last modal visible form; Last throws if no
        ' such form is open.
        Return Application.OpenForms.Cast(Of Form).Last(Function(x) x.Modal AndAlso x.Visible)
    End Function

    ''' <summary>Opens About from the Help menu and clicks "View License Agreement"; gives back the
    ''' licence dialog's text after OK has closed it.</summary>
    Private Function LicenceShownFromAbout() As String
        ' shown stays Nothing until the licence dialog has been read, and clicked makes sure the
        ' About label is clicked only once, even though the handler is called again while About is
        ' still up.
        Dim shown As String = Nothing, clicked = False
        ' The handler goes by Topmost rather than by the form it is passed, and returns True only
        ' after About itself has been closed, which takes three calls: About, then the licence
        ' dialog, then About again.
        Ui.OnDialog = Function(dialog)
                          Dim f = Topmost()
                          If TypeOf f Is License_Frm OrElse TypeOf f Is LicenseTrial_Frm Then
                              ' The form's Name comes first and then the Text of each of its
                              ' top-level controls joined by " | ", so callers can check both
                              ' which dialog appeared and what it said.
                              shown = f.Name & ": " & String.Join(" | ", f.Controls.Cast(Of Control).Select(Function(c) c.Text))
                              CType(f.Controls("Ok_Btm"), Button).PerformClick()
                          ElseIf TypeOf f Is About_Frm AndAlso Not clicked Then
                              clicked = True
                              ' Label has no PerformClick, so its protected OnClick is called
                              ' through reflection; BeginInvoke delays the click until this
                              ' handler has returned, and About's own loop then opens the licence
                              ' dialog.
                              f.BeginInvoke(Sub() GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(CType(f, About_Frm).Label2, {EventArgs.Empty}))
                          ElseIf TypeOf f Is About_Frm AndAlso shown IsNot Nothing Then
                              ' The licence dialog has been read and closed by now, so About is
                              ' topmost again and OK closes it.
                              CType(f, About_Frm).Ok_Btm.PerformClick()
                              Return True
                          End If
                          Return False
                      End Function
        Ui.Run(Sub() Program.Main.AboutToolStripMenuItem.PerformClick())
        Return shown
    End Function

    <Fact>
    Public Sub AboutViewLicenseAgreementShowsTheLicence()
        Program.Start()
        Dim shown = LicenceShownFromAbout()
        Assert.StartsWith("License_Frm: ", shown)
        Assert.Contains("All rights reserved.", shown)
        Assert.False(Ui.Run(Function() Application.OpenForms.Cast(Of Form).Any(Function(f) TypeOf f Is License_Frm AndAlso f.Visible)))
    End Sub

    <Fact>
    Public Sub TrialLicenceShowsTheTrialEnd()
        Program.Start()
        ' The expected text is built before trial mode is switched on: Trial_Days added as whole
        ' days to the FTD setting, formatted by the default ToString, for example 30 days after
        ' FTD.
        Dim expected = Ui.Run(Function() "Trial period: " & InitialSettings.Trial_Days & " days, ending " & Global.ELLEVIO.My.Settings.FTD.Add(New TimeSpan(InitialSettings.Trial_Days, 0, 0, 0)).ToString)
        ' TrialVersion is shared state, so the Finally below switches it back even if reading the
        ' licence throws.
        Ui.Run(Sub() GlobalSubs.TrialVersion = True)
        Dim shown As String
        Try
            shown = LicenceShownFromAbout()
        Finally
            Ui.Run(Sub() GlobalSubs.TrialVersion = False)
        End Try
        Assert.StartsWith("LicenseTrial_Frm: ", shown)
        Assert.Contains(expected, shown)
    End Sub

    ''' <summary>Help, Check For Version Update, with the version text at VersionTxtFileLink served
    ''' by a server in this process (none when version is Nothing); gives back what the dialog
    ''' says.</summary>
    Private Function VersionCheckSays(ByVal version As String) As String
        ' Next's upper bound is exclusive, so the port is between 20000 and 39999.
        Dim port = New Random().Next(20000, 40000)
        ' The configured link is kept so that the Finally can restore it for later tests.
        Dim link = Ui.Run(Function() GlobalSubs.VersionTxtFileLink)
        Dim server As New HttpListener()
        ' With no version, no listener is started, so nothing answers at the link and the check
        ' has to fail.
        If version IsNot Nothing Then
            server.Prefixes.Add("http://127.0.0.1:" & port & "/")
            server.Start()
            ' Only one request is answered: the callback writes version as the UTF-8 body,
            ' trailing line break included, and closes the response.
            server.BeginGetContext(Sub(r)
                                       Dim context = server.EndGetContext(r)
                                       Dim body = Encoding.UTF8.GetBytes(version)
                                       context.Response.OutputStream.Write(body, 0, body.Length)
                                       context.Response.Close()
                                   End Sub, Nothing)
        End If
        Dim says As String = Nothing
        Ui.OnDialog = Function(f)
                          ' Any other dialog is left alone.
                          If TypeOf f IsNot VersionUpdate_Frm Then Return False
                          says = CType(f, VersionUpdate_Frm).Status_Lbl.Text
                          CType(f, VersionUpdate_Frm).CancelOk_Btm.PerformClick()
                          Return True
                      End Function
        Try
            Ui.Run(Sub()
                       ' The listener's prefix is the root of the port, so the "/Version.txt" path
                       ' is matched by it.
                       GlobalSubs.VersionTxtFileLink = "http://127.0.0.1:" & port & "/Version.txt"
                       Program.Main.CheckVersion_Tsm.PerformClick()
                   End Sub)
        Finally
            Ui.Run(Sub() GlobalSubs.VersionTxtFileLink = link)
            If version IsNot Nothing Then server.Close()
        End Try
        Return says
    End Function

    <Fact>
    Public Sub VersionCheckFindsTheInstalledVersionUpToDate()
        Program.Start()
        Dim installed = Ui.Run(Function() Application.ProductVersion)
        ' Serving exactly Application.ProductVersion must read as up to date.
        Assert.Contains("up-to-date", VersionCheckSays(installed))
        ' A version file saved with a line break at its end.
        Assert.Contains("up-to-date", VersionCheckSays(installed & vbCrLf))
    End Sub

    <Fact>
    Public Sub VersionCheckOffersAnotherVersion()
        Program.Start()
        Assert.Contains("New updates are available", VersionCheckSays("9.9.9.9"))
    End Sub

    <Fact>
    Public Sub VersionCheckWithoutServerSaysItCouldNotCheck()
        Program.Start()
        Assert.Contains("unable to check for updates", VersionCheckSays(Nothing))
    End Sub

End Class
