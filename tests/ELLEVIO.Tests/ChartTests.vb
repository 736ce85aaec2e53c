''' <summary>The chart views of the reports, drawn by the chart stand-in from the report's grid.</summary>
Public Class ChartTests

    Public Sub New()
        Program.Reset()
    End Sub

    <Fact>
    Public Sub AgingChartHasAPointForEachAgeColumnWithTheGridsTotals()
        Data.OpenCalendarYear()
        Dim id = Data.NewAccount("Chart " & Guid.NewGuid().ToString("N").Substring(0, 8), "1010001", "Customer")
        ' The open invoice of 240, dated 45 days back and due 40 days back, gives the aging grid a
        ' non-zero amount, so the chart has something to draw.
        Data.Execute("insert into SI (Trans_ID, SI_No, Fiscal_Year, SI_Date, Due_Date, CustomerAcc_ID, Total, AmtPaid, Status) values (?, ?, ?, ?, ?, ?, 240, 0, 'Open')", "C-" & id, id, CStr(Today.Year), Today.AddDays(-45).ToString("yyyy-MM-dd 00:00:00"), Today.AddDays(-40).ToString("yyyy-MM-dd 00:00:00"), id)
        Ui.Run(Sub()
                   Program.Main.ARAging_Btm.PerformClick()
                   Dim report = Global.ELLEVIO.My.MyProject.Forms.ARAging_Frm
                   report.Run()
                   report.Chart_Btn.Checked = True
                   report.RunChart()
                   Dim points = report.Chart1.Series(0).Points
                   ' Grid columns 0, 1 and the last are not charted, and grid column j maps to
                   ' point j - 2. For example, 7 grid columns give 4 points, taken from columns 2
                   ' to 5.
                   Assert.Equal(report.DG_Report.ColumnCount - 3, points.Count)
                   For j = 2 To report.DG_Report.ColumnCount - 2
                       Assert.Equal(report.DG_Report.Columns(j).HeaderText, points(j - 2).AxisLabel)
                       Assert.Equal(CDbl(report.DG_Report.Item(j, report.TotalRowIndex).Value), points(j - 2).YValues(0))
                   Next
                   Dim drawn As New Drawing.Bitmap(report.Chart1.Width, report.Chart1.Height)
                   report.Chart1.DrawToBitmap(drawn, New Drawing.Rectangle(0, 0, drawn.Width, drawn.Height))
                   ' The chart counts as drawn if any pixel across the bitmap's middle row differs
                   ' from its top-left pixel.
                   Assert.True(Enumerable.Range(0, drawn.Width).Any(Function(x) drawn.GetPixel(x, drawn.Height \ 2) <> drawn.GetPixel(0, 0)))
                   report.Close()
               End Sub)
    End Sub

End Class
