' Stand-in for System.Windows.Forms.DataVisualization.Charting.Chart (Microsoft Chart Controls):
' a control that draws its series plainly (columns, bars, lines, points, areas, pie) with titles
' and a legend, on screen, through DrawToBitmap and through Printing.PrintPaint.
Imports System.Drawing
Imports System.Drawing.Drawing2D

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Class Chart
        Inherits Control

        Private _palette As ChartColorPalette = ChartColorPalette.BrightPastel

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
            BackColor = Color.White
            Size = New Size(300, 300)
            Series = New SeriesCollection(Me)
            ChartAreas = New ChartAreaCollection(Me)
            Titles = New TitleCollection(Me)
            Legends = New LegendCollection(Me)
            Printing = New PrintingManager(Me)
        End Sub

        Public ReadOnly Property Series As SeriesCollection
        Public ReadOnly Property ChartAreas As ChartAreaCollection
        Public ReadOnly Property Titles As TitleCollection
        Public ReadOnly Property Legends As LegendCollection
        Public ReadOnly Property Printing As PrintingManager
        ''' <summary>
        ''' BorderSkin is kept but never drawn here, whereas the real control draws a frame whenever
        ''' a skin style is set.
        ''' </summary>
        Public ReadOnly Property BorderSkin As New BorderSkin
        Public Property BorderColor As Color = Color.White
        Public Property BorderWidth As Integer = 1
        Public Property BorderlineDashStyle As ChartDashStyle = ChartDashStyle.NotSet

        Public Property Palette As ChartColorPalette
            Get
                Return _palette
            End Get
            Set(value As ChartColorPalette)
                _palette = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Draw(e.Graphics, ClientRectangle)
        End Sub

        ' Colours of each palette, indexed by ChartColorPalette (None uses BrightPastel).
        Private Shared ReadOnly PaletteNames As String() = {
            "",
            "Green,Blue,Purple,Lime,Fuchsia,Teal,Yellow,Gray,Aqua,Navy,Maroon,Red,Olive,Silver,Tomato,Moccasin",
            "#C8C8C8,#B4B4B4,#A0A0A0,#8C8C8C,#787878,#646464,#505050,#3C3C3C,#282828,#141414",
            "#9999FF,#993366,#FFFFCC,#CCFFFF,#660066,#FF8080,#0066CC,#CCCCFF,#000080,#FF00FF,#FFFF00,#00FFFF,#800080,#800000,#008080,#0000FF",
            "Lavender,LavenderBlush,PeachPuff,LemonChiffon,MistyRose,Honeydew,AliceBlue,WhiteSmoke,AntiqueWhite,LightCyan",
            "SkyBlue,LimeGreen,MediumOrchid,LightCoral,SteelBlue,YellowGreen,Turquoise,HotPink,Khaki,Tan,DarkSeaGreen,CornflowerBlue,Plum,CadetBlue,PeachPuff,LightSalmon",
            "#FF8000,DarkGoldenrod,#C04000,OliveDrab,Peru,#C0C000,ForestGreen,Chocolate,Olive,LightSeaGreen,SandyBrown,#00C000,DarkSeaGreen,Firebrick,SaddleBrown,#C00000",
            "Red,Lime,Blue,Yellow,Aqua,Fuchsia,#AA7814,Maroon,Green,Navy,Olive,Teal,Purple",
            "BlueViolet,MediumOrchid,RoyalBlue,MediumVioletRed,Blue,Orchid,MediumSlateBlue,#C000C0,MediumBlue,Purple",
            "Sienna,Chocolate,DarkRed,Peru,Brown,SandyBrown,SaddleBrown,#C04000,Firebrick,#B65C3A",
            "Gold,Red,DeepPink,Crimson,DarkOrange,Magenta,Yellow,OrangeRed,MediumVioletRed,#DDE221",
            "SeaGreen,MediumAquamarine,SteelBlue,DarkCyan,CadetBlue,MediumSeaGreen,MediumTurquoise,LightSteelBlue,DarkSeaGreen,SkyBlue",
            "#418CF0,#FCB441,#E0400A,#056492,#BFBFBF,#1A3B69,#FFE382,#129CDD,#CA6B4B,#005CDB,#F3D288,#506381,#F1B9A8,#E0830A,#7893BE"}

        Private Function PaletteColor(i As Integer) As Color
            Dim p = CInt(_palette)
            If p <= 0 OrElse p >= PaletteNames.Length Then p = ChartColorPalette.BrightPastel
            Dim names = PaletteNames(p).Split(","c)
            Dim c = ColorTranslator.FromHtml(names(i Mod names.Length))
            Return If(_palette = ChartColorPalette.SemiTransparent, Color.FromArgb(150, c), c)
        End Function

        ''' <summary>A series' own colour, or the palette's colour for its position.</summary>
        Private Function SeriesColor(si As Integer) As Color
            Dim c = Series(si).Color
            Return If(c.IsEmpty, PaletteColor(si), c)
        End Function

        Private Shared Function PointLabel(p As DataPoint) As String
            Return If(p.AxisLabel <> "", p.AxisLabel, p.XValue.ToString())
        End Function

        ''' <summary>Draws the whole chart into r of any Graphics (screen, bitmap or print page).</summary>
        Friend Sub Draw(g As Graphics, bounds As Rectangle)
            Dim state = g.Save()
            Try
                g.SetClip(bounds, CombineMode.Intersect)
                g.SmoothingMode = SmoothingMode.AntiAlias
                If BackColor.A = 255 Then
                    Using b As New SolidBrush(BackColor)
                        g.FillRectangle(b, bounds)
                    End Using
                End If
                Dim r = Rectangle.Inflate(bounds, -(8 + BorderWidth), -(8 + BorderWidth))
                DrawTitles(g, r)
                DrawLegend(g, r)
                If ChartAreas.Count > 0 AndAlso r.Width > 20 AndAlso r.Height > 20 Then
                    ' Only the first chart area is drawn, and every series goes into it. The real
                    ' control lays out each ChartArea and draws each series in the area it names.
                    Dim area = ChartAreas(0)
                    ' When the first series is a pie, only that series is drawn, as one pie
                    ' filling the area. The real control draws every pie series in its own area.
                    If Series.Count > 0 AndAlso Series(0).ChartType = SeriesChartType.Pie Then
                        If area.BackColor.A > 0 Then
                            Using b As New SolidBrush(area.BackColor)
                                g.FillRectangle(b, r)
                            End Using
                        End If
                        DrawPie(g, r, Series(0))
                    Else
                        DrawXY(g, r, area)
                    End If
                End If
                ' The border is always drawn as a solid line in BorderColor, whatever dash style
                ' is chosen. The real control draws the border line with the chosen dash style.
                If BorderlineDashStyle <> ChartDashStyle.NotSet AndAlso BorderWidth > 0 Then
                    Using p As New Pen(BorderColor, BorderWidth)
                        p.Alignment = PenAlignment.Inset
                        g.DrawRectangle(p, bounds.X, bounds.Y, bounds.Width - 1, bounds.Height - 1)
                    End Using
                End If
            Finally
                g.Restore(state)
            End Try
        End Sub

        ''' <summary>Visible titles, centred, one under the other; r loses their height.</summary>
        Private Sub DrawTitles(g As Graphics, ByRef r As Rectangle)
            ' Every title is drawn black, bold, three points larger than the control's font and
            ' stacked at the top. The real control uses each Title's own font, colour and docking.
            Using f As New Font(Font.FontFamily, Font.Size + 3, FontStyle.Bold),
                  sf As New StringFormat With {.Alignment = StringAlignment.Center}
                For Each t In Titles
                    If Not t.Visible OrElse String.IsNullOrEmpty(t.Text) Then Continue For
                    Dim h = CInt(Math.Ceiling(g.MeasureString(t.Text, f, r.Width).Height))
                    g.DrawString(t.Text, f, Brushes.Black, New RectangleF(r.X, r.Y, r.Width, h), sf)
                    r = New Rectangle(r.X, r.Y + h + 4, r.Width, Math.Max(0, r.Height - h - 4))
                Next
            End Using
        End Sub

        ''' <summary>When any legend exists: a box on the right naming each series shown in the
        ''' legend, or for a pie each point; r loses its width.</summary>
        Private Sub DrawLegend(g As Graphics, ByRef r As Rectangle)
            ' A single box on the right is drawn whenever any legend exists. The position, docking
            ' and style of each Legend are ignored, unlike the real control.
            If Legends.Count = 0 Then Return
            Dim items As New List(Of KeyValuePair(Of String, Color))
            For si = 0 To Series.Count - 1
                Dim s = Series(si)
                If Not s.IsVisibleInLegend Then Continue For
                If s.ChartType = SeriesChartType.Pie Then
                    For i = 0 To s.Points.Count - 1
                        items.Add(New KeyValuePair(Of String, Color)(PointLabel(s.Points(i)), PaletteColor(i)))
                    Next
                Else
                    items.Add(New KeyValuePair(Of String, Color)(s.Name, SeriesColor(si)))
                End If
            Next
            If items.Count = 0 Then Return
            Dim sizes = items.Select(Function(i) g.MeasureString(i.Key, Font)).ToList()
            Dim w = CInt(sizes.Max(Function(s) s.Width)) + 26
            Dim h = CInt(sizes.Sum(Function(s) s.Height + 2)) + 8
            Dim box As New Rectangle(r.Right - w, r.Y + Math.Max(0, (r.Height - h) \ 2), w, h)
            g.DrawRectangle(Pens.Gray, box)
            Dim y = box.Y + 4.0F
            For i = 0 To items.Count - 1
                Using b As New SolidBrush(items(i).Value)
                    g.FillRectangle(b, box.X + 5, y + 2, 12, 10)
                End Using
                g.DrawString(items(i).Key, Font, Brushes.Black, box.X + 21, y)
                y += sizes(i).Height + 2
            Next
            r = New Rectangle(r.X, r.Y, Math.Max(0, r.Width - w - 8), r.Height)
        End Sub

        Private Sub DrawPie(g As Graphics, r As Rectangle, s As Series)
            Dim total = s.Points.Sum(Function(p) Math.Max(0, p.YValues(0)))
            If total <= 0 Then Return
            Dim d = CInt(Math.Min(r.Width, r.Height) * 0.85)
            Dim pie As New Rectangle(r.X + (r.Width - d) \ 2, r.Y + (r.Height - d) \ 2, d, d)
            Dim showLabels = Not String.Equals(s("PieLabelStyle"), "Disabled", StringComparison.OrdinalIgnoreCase)
            Dim start = -90.0F
            Using sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center},
                  labelBrush As New SolidBrush(s.LabelForeColor)
                For pass = 0 To 1
                    start = -90.0F
                    For i = 0 To s.Points.Count - 1
                        Dim sweep = CSng(Math.Max(0, s.Points(i).YValues(0)) / total * 360)
                        If pass = 0 Then
                            Using b As New SolidBrush(PaletteColor(i))
                                g.FillPie(b, pie, start, sweep)
                            End Using
                            g.DrawPie(Pens.White, pie, start, sweep)
                        ElseIf showLabels AndAlso sweep > 0 Then
                            ' Labels go on after all slices, at two thirds of the radius.
                            Dim a = (start + sweep / 2) * Math.PI / 180
                            Dim c As New PointF(CSng(pie.X + d / 2 + Math.Cos(a) * d / 3), CSng(pie.Y + d / 2 + Math.Sin(a) * d / 3))
                            g.DrawString(PointLabel(s.Points(i)), If(s.Font, Font), labelBrush, c, sf)
                        End If
                        start += sweep
                    Next
                Next
            End Using
        End Sub

        ''' <summary>Axes with value ticks and category labels, then each series as columns, bars,
        ''' lines, points or areas. Bar and RangeBar (as the first series) lay categories upward.</summary>
        Private Sub DrawXY(g As Graphics, r As Rectangle, area As ChartArea)
            Dim horizontal = Series.Count > 0 AndAlso (Series(0).ChartType = SeriesChartType.Bar OrElse Series(0).ChartType = SeriesChartType.RangeBar)
            Dim n = 0
            Dim labels As String() = {}
            Dim lo = Double.MaxValue, hi = Double.MinValue
            For Each s In Series
                If s.Points.Count > n Then
                    n = s.Points.Count
                    labels = s.Points.Select(Function(p) PointLabel(p)).ToArray()
                End If
                For Each p In s.Points
                    lo = Math.Min(lo, p.YValues(0))
                    hi = Math.Max(hi, p.YValues(0))
                Next
            Next
            If lo > hi Then lo = 0 : hi = 1
            If area.AxisY.IsStartedFromZero Then lo = Math.Min(lo, 0) : hi = Math.Max(hi, 0)
            If hi <= lo Then hi = lo + 1
            Dim stp = NiceStep((hi - lo) / 5)
            lo = Math.Floor(lo / stp) * stp
            hi = Math.Ceiling(hi / stp) * stp
            Dim ticks = Enumerable.Range(0, CInt(Math.Round((hi - lo) / stp)) + 1).Select(Function(k) lo + k * stp).ToList()

            ' Room for the labels and axis titles.
            Dim font = Me.Font
            Dim textH = g.MeasureString("Ag", font).Height
            Dim valueW = ticks.Max(Function(v) g.MeasureString(FormatValue(v), font).Width)
            Dim catW = If(labels.Length = 0, 0, labels.Max(Function(t) g.MeasureString(t, font).Width))
            Dim angle = area.AxisX.LabelStyle.Angle
            Dim rad = angle * Math.PI / 180
            Dim catH = If(angle = 0, textH, CSng(catW * Math.Abs(Math.Sin(rad)) + textH * Math.Abs(Math.Cos(rad))))
            Dim leftTitle = If(horizontal, area.AxisX.Title, area.AxisY.Title)
            Dim bottomTitle = If(horizontal, area.AxisY.Title, area.AxisX.Title)
            Dim leftSpace = CInt(If(horizontal, catW, valueW) + 6 + If(leftTitle <> "", textH + 4, 0))
            Dim bottomSpace = CInt(If(horizontal, textH, catH) + 6 + If(bottomTitle <> "", textH + 4, 0))
            Dim plot As New Rectangle(r.X + leftSpace, r.Y + CInt(textH / 2), r.Width - leftSpace - CInt(valueW / 2) - 4, r.Height - bottomSpace - CInt(textH / 2))
            If plot.Width < 10 OrElse plot.Height < 10 Then Return

            Dim valuePos = Function(v As Double) As Single
                               Dim f = (v - lo) / (hi - lo)
                               Return CSng(If(horizontal, plot.Left + f * plot.Width, plot.Bottom - f * plot.Height))
                           End Function
            Dim slot = CSng(If(horizontal, plot.Height, plot.Width) / Math.Max(1, n))
            Dim catPos = Function(i As Integer) As Single
                             Return If(horizontal, plot.Bottom - slot * (i + 0.5F), plot.Left + slot * (i + 0.5F))
                         End Function

            If area.BackColor.A > 0 Then
                Using b As New SolidBrush(area.BackColor)
                    g.FillRectangle(b, plot)
                End Using
            End If
            Using sfRight As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center},
                  sfCenter As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Near},
                  sfMid As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                ' Value ticks and grid.
                For Each v In ticks
                    Dim p = valuePos(v)
                    If horizontal Then
                        If area.AxisY.MajorGrid.Enabled Then g.DrawLine(Pens.LightGray, p, plot.Top, p, plot.Bottom)
                        g.DrawString(FormatValue(v), font, Brushes.Black, p, plot.Bottom + 3, sfCenter)
                    Else
                        If area.AxisY.MajorGrid.Enabled Then g.DrawLine(Pens.LightGray, plot.Left, p, plot.Right, p)
                        g.DrawString(FormatValue(v), font, Brushes.Black, plot.Left - 3, p, sfRight)
                    End If
                Next
                ' Category labels and grid.
                For i = 0 To labels.Length - 1
                    Dim c = catPos(i)
                    If horizontal Then
                        If area.AxisX.MajorGrid.Enabled Then g.DrawLine(Pens.LightGray, plot.Left, c, plot.Right, c)
                        g.DrawString(labels(i), font, Brushes.Black, plot.Left - 3, c, sfRight)
                    Else
                        If area.AxisX.MajorGrid.Enabled Then g.DrawLine(Pens.LightGray, c, plot.Top, c, plot.Bottom)
                        If angle = 0 Then
                            g.DrawString(labels(i), font, Brushes.Black, c, plot.Bottom + 3, sfCenter)
                        Else
                            ' Turned labels end at the axis (negative angles) or start there.
                            Dim st = g.Save()
                            g.TranslateTransform(c, plot.Bottom + 3)
                            g.RotateTransform(angle)
                            Using sf As New StringFormat With {.Alignment = If(angle < 0, StringAlignment.Far, StringAlignment.Near), .LineAlignment = StringAlignment.Center}
                                g.DrawString(labels(i), font, Brushes.Black, 0, 0, sf)
                            End Using
                            g.Restore(st)
                        End If
                    End If
                Next
                ' Axis titles.
                If bottomTitle <> "" Then g.DrawString(bottomTitle, font, Brushes.Black, plot.Left + plot.Width / 2.0F, r.Bottom - textH / 2, sfMid)
                If leftTitle <> "" Then
                    Dim st = g.Save()
                    g.TranslateTransform(r.X + textH / 2, plot.Top + plot.Height / 2.0F)
                    g.RotateTransform(-90)
                    g.DrawString(leftTitle, font, Brushes.Black, 0, 0, sfMid)
                    g.Restore(st)
                End If
            End Using

            ' Series: column-like types side by side in each category, the rest as lines.
            Dim isColumn = Function(t As SeriesChartType) t = SeriesChartType.Column OrElse t = SeriesChartType.Bar OrElse
                               t = SeriesChartType.RangeColumn OrElse t = SeriesChartType.RangeBar OrElse t = SeriesChartType.BoxPlot OrElse t = SeriesChartType.Range
            ' Range, RangeColumn, RangeBar and BoxPlot read only their first Y value here and are
            ' drawn as plain columns from zero. The real control draws them from their several Y
            ' values.
            Dim columns = Series.Where(Function(s) isColumn(s.ChartType)).ToList()
            Dim basePos = valuePos(Math.Max(lo, Math.Min(0, hi)))
            For si = 0 To Series.Count - 1
                Dim s = Series(si)
                Dim color = SeriesColor(si)
                Using b As New SolidBrush(color), pen As New Pen(color, 2)
                    If isColumn(s.ChartType) Then
                        Dim groupW = slot * 0.8F, barW = groupW / columns.Count
                        Dim k = columns.IndexOf(s)
                        For i = 0 To s.Points.Count - 1
                            Dim v = valuePos(s.Points(i).YValues(0))
                            If horizontal Then
                                g.FillRectangle(b, Math.Min(v, basePos), catPos(i) + groupW / 2 - (k + 1) * barW, Math.Abs(v - basePos), barW)
                            Else
                                g.FillRectangle(b, catPos(i) - groupW / 2 + k * barW, Math.Min(v, basePos), barW, Math.Abs(v - basePos))
                            End If
                        Next
                    Else
                        ' Points are placed by their index in the series, and XValue only serves
                        ' as a label. The real control positions points by their X values unless
                        ' the series is indexed.
                        Dim pts = s.Points.Select(Function(p, i) If(horizontal, New PointF(valuePos(p.YValues(0)), catPos(i)), New PointF(catPos(i), valuePos(p.YValues(0))))).ToArray()
                        If pts.Length = 0 Then Continue For
                        Select Case s.ChartType
                            Case SeriesChartType.Area, SeriesChartType.SplineArea
                                Using path As New GraphicsPath()
                                    If horizontal Then
                                        path.AddLine(basePos, pts(0).Y, pts(0).X, pts(0).Y)
                                    Else
                                        path.AddLine(pts(0).X, basePos, pts(0).X, pts(0).Y)
                                    End If
                                    If pts.Length > 1 Then
                                        If s.ChartType = SeriesChartType.SplineArea Then path.AddCurve(pts) Else path.AddLines(pts)
                                    End If
                                    Dim last = pts(pts.Length - 1)
                                    If horizontal Then path.AddLine(last.X, last.Y, basePos, last.Y) Else path.AddLine(last.X, last.Y, last.X, basePos)
                                    path.CloseFigure()
                                    g.FillPath(b, path)
                                End Using
                            Case SeriesChartType.Line, SeriesChartType.FastLine, SeriesChartType.Spline
                                If pts.Length > 1 Then
                                    If s.ChartType = SeriesChartType.Spline Then g.DrawCurve(pen, pts) Else g.DrawLines(pen, pts)
                                Else
                                    g.FillEllipse(b, pts(0).X - 3, pts(0).Y - 3, 6, 6)
                                End If
                            ' Any other type, such as StackedColumn or Doughnut, is drawn here as
                            ' separate 8-pixel dots. The real control draws such a series in its
                            ' own chart type.
                            Case Else
                                For Each p In pts
                                    g.FillEllipse(b, p.X - 4, p.Y - 4, 8, 8)
                                Next
                        End Select
                    End If
                End Using
            Next
            g.DrawLine(Pens.Black, plot.Left, plot.Top, plot.Left, plot.Bottom)
            g.DrawLine(Pens.Black, plot.Left, plot.Bottom, plot.Right, plot.Bottom)
        End Sub

        ''' <summary>1, 2 or 5 times a power of ten, at least raw.</summary>
        Private Shared Function NiceStep(raw As Double) As Double
            If raw <= 0 Then Return 1
            Dim mag = Math.Pow(10, Math.Floor(Math.Log10(raw)))
            Dim f = raw / mag
            Return If(f <= 1, 1, If(f <= 2, 2, If(f <= 5, 5, 10))) * mag
        End Function

        Private Shared Function FormatValue(v As Double) As String
            Return v.ToString("#,##0.##")
        End Function
    End Class

End Namespace
