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

End Class
