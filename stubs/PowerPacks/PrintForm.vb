' Stand-in for Visual Basic PowerPacks PrintForm (Microsoft.VisualBasic.PowerPacks.Printing.PrintForm):
' captures an image of a form and prints it, previews it or prints it to a file.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.PowerPacks.Printing

    Public Class PrintForm
        Inherits Component

        Public Enum PrintOption
            ClientAreaOnly
            FullWindow
            CompatibleModeClientAreaOnly
            CompatibleModeFullWindow
            Scrollable
        End Enum

        Private _printerSettings As PrinterSettings

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container?.Add(Me)
        End Sub

        Public Property DocumentName As String = "document"
        Public Property Form As Form
        Public Property PrintAction As PrintAction = PrintAction.PrintToPrinter
        Public Property PrintFileName As String

        ''' <summary>Never Nothing: a default PrinterSettings is made on first use.</summary>
        Public Property PrinterSettings As PrinterSettings
            Get
                If _printerSettings Is Nothing Then _printerSettings = New PrinterSettings()
                Return _printerSettings
            End Get
            Set(value As PrinterSettings)
                _printerSettings = value
            End Set
        End Property

        Public Sub Print()
            Print(Form, PrintOption.ClientAreaOnly)
        End Sub

        Public Sub Print(printForm As Form, printFormOption As PrintOption)
            Dim image = Capture(printForm, printFormOption)
            Dim ps = PrinterSettings
            Using doc As New PrintDocument()
                doc.DocumentName = DocumentName
                If PrintAction = PrintAction.PrintToFile Then
                    ps.PrintToFile = True
                    ps.PrintFileName = PrintFileName
                End If
                doc.PrinterSettings = ps
                doc.DefaultPageSettings = ps.DefaultPageSettings
                AddHandler doc.PrintPage,
                    Sub(sender, e)
                        ' The image is drawn at its size in pixels (1/100 inch each), shrunk to fit
                        ' the margins when larger. Mono's PageBounds stay portrait on landscape pages
                        ' while MarginBounds turn, so the image is kept inside both.
                        Dim pg = e.PageBounds, mg = e.PageSettings.Margins
                        Dim m = Rectangle.Intersect(e.MarginBounds, New Rectangle(pg.Left + mg.Left, pg.Top + mg.Top, pg.Width - mg.Left - mg.Right, pg.Height - mg.Top - mg.Bottom))
                        Dim scale = Math.Min(1.0, Math.Min(m.Width / image.Width, m.Height / image.Height))
                        e.Graphics.DrawImage(image, m.Left, m.Top, CSng(image.Width * scale), CSng(image.Height * scale))
                    End Sub
                If PrintAction = PrintAction.PrintToPreview Then
                    Using dlg As New PrintPreviewDialog()
                        dlg.Document = doc
                        dlg.ShowDialog()
                    End Using
                Else
                    doc.Print()
                End If
            End Using
            image.Dispose()
        End Sub

        ''' <summary>Draws the form and its controls into a bitmap: the whole window for the full
        ''' window options, otherwise the client area.</summary>
        Private Shared Function Capture(f As Form, opt As PrintOption) As Bitmap
            Dim full As New Bitmap(Math.Max(1, f.Width), Math.Max(1, f.Height))
            Using g = Graphics.FromImage(full)
                DrawTree(f, g, Point.Empty)
            End Using
            If opt = PrintOption.FullWindow OrElse opt = PrintOption.CompatibleModeFullWindow Then Return full
            Dim client As New Rectangle(ClientOffset(f), f.ClientSize)
            client.Intersect(New Rectangle(Point.Empty, full.Size))
            If client.Width <= 0 OrElse client.Height <= 0 Then Return full
            Dim part = full.Clone(client, full.PixelFormat)
            full.Dispose()
            Return part
        End Function

        ''' <summary>DrawToBitmap draws one control without its children (on Mono), so each visible
        ''' child is drawn over its parent, back of the z-order first.</summary>
        Private Shared Sub DrawTree(c As Control, g As Graphics, at As Point)
            If c.Width <= 0 OrElse c.Height <= 0 Then Return
            Using b As New Bitmap(c.Width, c.Height)
                c.DrawToBitmap(b, New Rectangle(Point.Empty, b.Size))
                g.DrawImageUnscaled(b, at)
            End Using
            Dim inner = ClientOffset(c)
            For i = c.Controls.Count - 1 To 0 Step -1
                Dim child = c.Controls(i)
                If child.Visible Then DrawTree(child, g, New Point(at.X + inner.X + child.Left, at.Y + inner.Y + child.Top))
            Next
        End Sub

        ''' <summary>Where a control's client area starts inside its window (borders, title bar).</summary>
        Private Shared Function ClientOffset(c As Control) As Point
            Dim client = c.PointToScreen(Point.Empty)
            Dim window = If(c.Parent Is Nothing, c.Location, c.Parent.PointToScreen(c.Location))
            Return New Point(client.X - window.X, client.Y - window.Y)
        End Function
    End Class

End Namespace
