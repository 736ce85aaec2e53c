''' <summary>
''' Starts the program and checks that the home screen opens as a child window and the database is
''' connected. The second test also checks that a newer version served over local HTTP lets the main
''' window close without asking. For that, it runs a helper server under mono and points the version
''' link at it. It then reruns the main window's load handler and records whether the closing
''' reached the test's handler uncancelled. Afterwards it restores the link and the update flag.
''' </summary>
Public Class StartTests

    Public Sub New()
        Program.Reset()
    End Sub

    <Fact>
    Public Sub StartShowsTheHomeScreenAsMdiChild()
        Program.Start()
        Dim children = Ui.Run(Function() Program.Main.MdiChildren.Select(Function(f) f.Name).ToList())
        Assert.Contains("MainC_Frm", children)
        Assert.True(Ui.Run(Function() GlobalSubs.DBConnected))
    End Sub

    ''' <summary>The start with a newer version served by the stand-in stubs/VersionServer: the
    ''' program's closing handler lets it end without asking (a handler of the test's then cancels,
    ''' so that the windows stay for the other tests).</summary>
    <Fact>
    Public Sub StartWithANewerVersionServedEndsWithoutAsking()
        Program.Start()
        ' The port is random in 20000 to 39999, and the old link is kept so that the Finally block
        ' can restore it.
        Dim port = New Random().Next(20000, 40000), link = Ui.Run(Function() GlobalSubs.VersionTxtFileLink), ends = False
        Dim server = Process.Start(New ProcessStartInfo("mono", IO.Path.Combine(IO.Path.GetDirectoryName(GetType(StartTests).Assembly.Location), "VersionServer.exe") & " " & port & " 9.9.9.9") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' This waits for the server's first output line before the program contacts it.
        server.StandardOutput.ReadLine()
        Dim keep As FormClosingEventHandler = Sub(s, e)
                                                  ends = Not e.Cancel
                                                  e.Cancel = True
                                              End Sub
        Try
            Ui.Run(Sub()
                       GlobalSubs.VersionTxtFileLink = "http://127.0.0.1:" & port & "/Version.txt"
                       AddHandler Program.Main.FormClosing, keep
                       ' OnLoad is protected, so reflection calls it to rerun the load with the
                       ' new link.
                       GetType(Form).GetMethod("OnLoad", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Program.Main, {EventArgs.Empty})
                   End Sub)
        Finally
            Ui.Run(Sub()
                       RemoveHandler Program.Main.FormClosing, keep
                       GlobalSubs.VersionTxtFileLink = link
                       GlobalSubs.CloseForVerUpdate = False
                   End Sub)
            server.Kill()
        End Try
        Assert.True(ends)
    End Sub

End Class
