Imports System.Drawing.Printing

''' <summary>
''' All print state lives in shared fields, so only one report is laid out at a time. Callers fill
''' the fields (grid, document type, titles, mode codes) and then call one of the Initiate methods.
''' The PrintPage handler reads those fields back for every page, and the row and column cursor
''' fields carry progress from one page to the next.
''' </summary>
Public Class Printing
    ''' <summary>
    ''' Margins are in inches. PrintingSettings multiplies them by 100 because PageSettings.Margins
    ''' takes hundredths of an inch, so 0.5 becomes 50 and 0.25 becomes 25.
    ''' </summary>
    Public Shared TopMargin As Single = 0.5
    Public Shared LeftMargin As Single = 0.25
    Public Shared RightMargin As Single = 0.25
    Public Shared BottomMargin As Single = 0.5
    Public Shared Landscape As Boolean = False
    ''' <summary>
    ''' This is the grid whose visible cells PrintPage draws. On a guided entry, the handler swaps
    ''' this field between GE_Frm.Dr_Entry and the credit grid while printing.
    ''' </summary>
    Public Shared GridToPrint As DataGridView = New DataGridView()
    Public Shared CrGridToPrint As DataGridView = New DataGridView()
    ''' <summary>
    ''' Printed instead of the grid when IsChart is True, centred under the detail block in a
    ''' ChartWidth by ChartHeight rectangle.
    ''' </summary>
    Public Shared ChartToPrint As DataVisualization.Charting.Chart = New DataVisualization.Charting.Chart()
    ''' <summary>
    ''' When False, the column header row is drawn only on pages whose rows start at row 0. When
    ''' True, it is drawn on every page.
    ''' </summary>
    Public Shared ColHeadersInAllPages As Boolean = False
    Public Shared IncludeTodayDate, IncludeCompanyName As Boolean
    Public Shared PageSetup As PageSettings = New PageSettings()
    ''' <summary>
    ''' Right edge of the printable area in page units, recomputed at the start of every page. A
    ''' column is drawn only if its scaled right edge is not beyond this value, and the rules under
    ''' the detail blocks end here.
    ''' </summary>
    Public Shared PageWidth As Single
    ''' <summary>
    ''' Index of the first grid row on the current page. Besides being the row cursor, a value of 0
    ''' is how the mode-1 options recognise an opening page. With a wide grid, the pages that repeat
    ''' those rows for the remaining columns also start at 0, so they count as opening pages too.
    ''' </summary>
    Public Shared FirstRowInPage As Integer = 0
    ''' <summary>
    ''' First grid column of the current page. It moves past the last column that fitted when a row
    ''' is wider than the page, so a wide grid is printed in vertical strips.
    ''' </summary>
    Public Shared FirstColInPage As Integer = 0
    ''' <summary>
    ''' Last column drawn for the most recent row. PrintPage resets it to the final column for each
    ''' row and lowers it when a column overflows; comparing it with the final column decides
    ''' whether more strips are needed.
    ''' </summary>
    Public Shared LastColInPage As Integer = 0
    '-----------------------------------------------------------------------------------------------
    Public Shared PageNo, StartTop, HeaderLen As Integer
    ''' <summary>
    ''' Display codes read by PepareHeader and PrintPage: 0 leaves the item out, 1 prints it only on
    ''' pages whose rows start at row 0, and 2 prints it on every page. PageNoHeader instead picks a
    ''' place: 1 is top right, 2 is bottom right, and any other value prints no number. TodayDate
    ''' and AndTime combine as PrintDateandTime shows.
    ''' </summary>
    Public Shared CompanyName As Integer = 1
    Public Shared CompanyAddress As Integer = 1
    Public Shared CompanyWebsite As Integer = 0
    Public Shared CompanyPhone As Integer = 0
    Public Shared ReportDocDetails As Integer = 1
    Public Shared PageNoHeader As Integer = 2
    Public Shared TodayDate As Integer = 1
    Public Shared AndTime As Integer = 1
    ''' <summary>
    ''' Values drawn by EntryDetails for a single transaction. EntryType also chooses which account
    ''' lines appear, and "GUIDED ENTRY" makes PrintPage print the Dr_Entry grid followed by the
    ''' credit grid.
    ''' </summary>
    Public Shared EntryType As String = ""
    Public Shared EntryID As String = ""
    Public Shared EntryDate As String = ""
    Public Shared EntryDescr As String = ""
    Public Shared EntryAmt As Decimal = 0
    '-----------------------------------------------------------------------------------------------
    Public Shared WithEvents PrintDoc As New PrintDocument()
    Public Shared PrintPreview As New PrintPreviewDialog()
    Public Shared PrintDialog As New PrintDialog()

    ''' <summary>
    ''' DocType picks the detail block PrintPage draws under the header: "Entry", "Report", "List",
    ''' "Analysis", "Statement" or "Customer Statement". Any other value draws no detail block.
    ''' </summary>
    Public Shared DocType, ReportName, ReportFY, FromPeriod, ToPeriod, FromFY, ToFY As String
    Public Shared AccID, AccName, AccDescr, AccParent, AccType, AccCat, ReportBy As String
    Public Shared CustomerName, CustomerAddress, CustomerCity, CustomerCountry, ReportPeriod As String
    Public Shared SO_ID As String

    Public Shared Account1 As String
    Public Shared Account2 As String
    Public Shared DrDesc As String
    Public Shared CrDesc As String

    ''' <summary>
    ''' Sizes are in hundredths of an inch, so 827 by 1169 is 8.27 by 11.69 inches.
    ''' </summary>
    Public Shared Paper_Size As New PaperSize("A4 (210 x 297 mm)", 827, 1169)

    ''' <summary>
    ''' PrintFont is used for body text and cells, PrintFont2 (bold) for column headers and "Total"
    ''' cells, PrintFont3 for the company name, and PrintFont4 for centred titles.
    ''' </summary>
    Public Shared PrintFont As New Font(New FontFamily("Microsoft Sans Serif"), 10, FontStyle.Regular)
    Public Shared PrintFont2 As New Font(New FontFamily("Microsoft Sans Serif"), 10, FontStyle.Bold)
    Public Shared PrintFont3 As New Font(New FontFamily("Microsoft Sans Serif"), 11, FontStyle.Bold)
    Public Shared PrintFont4 As New Font(New FontFamily("Microsoft Sans Serif"), 14, FontStyle.Underline)
    '-----------------------------------------------------------------------------------------------
    '-----------------------------------------------------------------------------------------------
    Public Shared IsChart As Boolean
    ''' <summary>
    ''' Size of the chart rectangle in page units. The left edge is half the paper width minus half
    ''' of ChartWidth, so the chart is centred on the paper rather than between the margins.
    ''' </summary>
    Public Shared ChartWidth, ChartHeight As Integer

    ''' <summary>
    ''' Grid column widths are multiplied by this factor when laid out on paper, so a 100-wide
    ''' column takes 110 units. The header and row loops use the same factor, so their borders line
    ''' up.
    ''' </summary>
    Const FontAdjustmentFactor As Double = 1.1
    ''' <summary>
    ''' Added below every text line, and used as the left inset of cell text inside its border.
    ''' </summary>
    Const Padding As Integer = 3

    ''' <summary>
    ''' Nothing happens unless InitialSettings.Validated is True. With On Error Resume Next, a
    ''' failing step is skipped and the next one still runs.
    ''' </summary>
    Public Shared Sub InitiatePrintPreview()
        On Error Resume Next
        If InitialSettings.Validated Then
            PageNo = 0
            PrintPreview.WindowState = FormWindowState.Maximized
            PrintPreview.Document = PrintDoc
            ' Settings go onto the document before ShowDialog, because the preview renders its
            ' pages through PrintPage while the dialog is open.
            PrintingSettings()
            PrintPreview.ShowDialog()
            ' Cleared only after ShowDialog returns, so every page the preview renders, and any
            ' print started from its window, still sees the chart setting.
            IsChart = False
        End If
    End Sub
    '...................
    Public Shared Sub InitiatePrintDialog()
        On Error Resume Next
        ' Same set-up as the preview, but the job runs only if the user confirms. Cancelling
        ' prints nothing but still clears IsChart.
        If InitialSettings.Validated Then
            PageNo = 0
            PrintDialog.Document = PrintDoc
            PrintingSettings()
            If PrintDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Mono's print preview leaves its own controller on the document; print to the printer.
                PrintDoc.PrintController = New StandardPrintController()
                ' Print raises BeginPrint once, then raises PrintPage again for as long as the
                ' handler sets HasMorePages to True.
                PrintDoc.Print()
            End If
            ' The job is done: a chart set for it must not print in the next report's job.
            IsChart = False
        End If
    End Sub
    '...................
    Public Shared Sub PrintingSettings()
        ' Called from both Initiate methods and again at the start of every PrintPage, so the
        ' margins and orientation used are whatever the shared fields hold at that moment. CInt
        ' rounds, so 0.333 inches becomes 33.
        On Error Resume Next
        With PageSetup
            .Margins.Top = CInt(TopMargin * 100)
            .Margins.Left = CInt(LeftMargin * 100)
            .Margins.Right = CInt(RightMargin * 100)
            .Margins.Bottom = CInt(BottomMargin * 100)

            If Landscape Then
                .Landscape = True
            Else
                .Landscape = False
            End If
        End With

        PrintDoc.DefaultPageSettings.PaperSize = Paper_Size
        ' PrintDoc's default settings become the PageSetup object, so the margins set above are
        ' what PrintPage reads later through PrintDoc.DefaultPageSettings.
        PrintDoc.DefaultPageSettings = PageSetup
    End Sub
    '...................
    Public Shared Sub PepareHeader(GxPrint As System.Drawing.Graphics)
        On Error Resume Next
        ' Draws the company block at the top-left margin. Resetting StartTop to the top margin
        ' starts the vertical layout of every page, so this must be the first helper PrintPage
        ' calls. Each item follows the 0/1/2 codes: 1 checks FirstRowInPage = 0, and 2 draws
        ' unconditionally.
        StartTop = PrintDoc.DefaultPageSettings.Margins.Top
        Dim LeftTop As Integer = PrintDoc.DefaultPageSettings.Margins.Left
        ' Company details come from InitialSettings. They are reloaded only when DBConnected is
        ' True; otherwise the values already held are used.
        If DBConnected Then InitialSettings.GetInitialSettings()
        HeaderLen = 0
        If CompanyName = 1 Then
            If FirstRowInPage = 0 Then
                GxPrint.DrawString(InitialSettings.CompanyName, PrintFont3, Brushes.Black, LeftTop, StartTop)
                StartTop = StartTop + (PrintFont3.GetHeight(GxPrint) + Padding)
            End If
        ElseIf CompanyName = 2 Then
            GxPrint.DrawString(InitialSettings.CompanyName, PrintFont3, Brushes.Black, LeftTop, StartTop)
            StartTop = StartTop + (PrintFont3.GetHeight(GxPrint) + Padding)
        End If

        If CompanyAddress = 1 Then
            If FirstRowInPage = 0 Then
                GxPrint.DrawString(InitialSettings.CompanyStreet, PrintFont, Brushes.Black, LeftTop, StartTop)
                StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
                ' City and zip share one line, joined by a comma and a space.
                GxPrint.DrawString(InitialSettings.CompanyCity & ", " & InitialSettings.CompanyZipCode, PrintFont, Brushes.Black, LeftTop, StartTop)
                StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
                GxPrint.DrawString(InitialSettings.CompanyCountry, PrintFont, Brushes.Black, LeftTop, StartTop)
                StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
            End If
        ElseIf CompanyAddress = 2 Then
            GxPrint.DrawString(InitialSettings.CompanyStreet, PrintFont, Brushes.Black, LeftTop, StartTop)
            StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
            GxPrint.DrawString(InitialSettings.CompanyCity & ", " & InitialSettings.CompanyZipCode, PrintFont, Brushes.Black, LeftTop, StartTop)
            StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
            GxPrint.DrawString(InitialSettings.CompanyCountry, PrintFont, Brushes.Black, LeftTop, StartTop)
            StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        End If

        If CompanyWebsite = 1 Then
            If FirstRowInPage = 0 Then
                GxPrint.DrawString(InitialSettings.CompanyWebsite, PrintFont, Brushes.Black, LeftTop, StartTop)
                StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
            End If
        ElseIf CompanyWebsite = 2 Then
            GxPrint.DrawString(InitialSettings.CompanyWebsite, PrintFont, Brushes.Black, LeftTop, StartTop)
            StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        End If

        If CompanyPhone = 1 Then
            If FirstRowInPage = 0 Then
                GxPrint.DrawString(InitialSettings.CompanyPhoneNo, PrintFont, Brushes.Black, LeftTop, StartTop)
                StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
            End If
        ElseIf CompanyPhone = 2 Then
            GxPrint.DrawString(InitialSettings.CompanyPhoneNo, PrintFont, Brushes.Black, LeftTop, StartTop)
            StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        End If

        ' A spacer line is added only if at least one company item was drawn, detected by StartTop
        ' having moved off the top margin. With all four codes at 0, or at 1 on a later page, the
        ' date stamp starts right at the margin. The newline text leaves no visible mark; only the
        ' cursor advance matters.
        If StartTop <> PrintDoc.DefaultPageSettings.Margins.Top Then
            GxPrint.DrawString(vbNewLine & vbNewLine, PrintFont, Brushes.Black, LeftTop, StartTop)
            StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        End If
    End Sub
    '...................
    Public Shared Sub EntryDetails(ByVal GxPrint As System.Drawing.Graphics)
        On Error Resume Next
        ' Draws a transaction's title, fields and a closing rule. It assumes StartTop already sits
        ' below the header and the date stamp.
        Dim LeftTop As Integer = PrintDoc.DefaultPageSettings.Margins.Left

        GxPrint.DrawString(vbNewLine, PrintFont4, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont4.GetHeight(GxPrint) + Padding)
        ' Centring uses half the page width minus half the measured text width. For a page 827
        ' wide and text measuring 200, x = 413.5 - 100 = 313.5. The width used is the full page,
        ' so the title is centred on the paper, not between the margins.
        GxPrint.DrawString(EntryType & vbNewLine, PrintFont4, Brushes.Black, (PrintDoc.DefaultPageSettings.Bounds.Width / 2) - (TextRenderer.MeasureText(EntryType, PrintFont4).Width / 2), StartTop)
        StartTop = StartTop + (PrintFont4.GetHeight(GxPrint) + Padding)
        GxPrint.DrawString(vbNewLine & vbNewLine, PrintFont4, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont4.GetHeight(GxPrint) + Padding)

        GxPrint.DrawString("Transaction ID: " & EntryID, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        GxPrint.DrawString("Transaction Date: " & EntryDate, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        ' Two decimals are shown. With IncludeLeadingDigit False, an amount under one shows no
        ' zero before the point; with parentheses off, a negative amount shows a minus sign.
        GxPrint.DrawString("Transaction Amount: " & FormatCurrency(EntryAmt, 2, TriState.False, TriState.False), PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        ' EntryType is matched exactly against upper-case names. Only these four types get account
        ' lines, and SALES INVOICE adds the sales order ID between them.
        If EntryType = "SALES ORDER" Or EntryType = "CREDIT MEMO" Then
            GxPrint.DrawString("Customer: " & Account1, PrintFont, Brushes.Black, LeftTop, StartTop)
            StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
            GxPrint.DrawString("Sales Account: " & Account2, PrintFont, Brushes.Black, LeftTop, StartTop)
            StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        ElseIf EntryType = "SALES INVOICE" Then
            GxPrint.DrawString("Customer: " & Account1, PrintFont, Brushes.Black, LeftTop, StartTop)
            StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
            GxPrint.DrawString("Sales Order ID: " & SO_ID, PrintFont, Brushes.Black, LeftTop, StartTop)
            StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
            GxPrint.DrawString("Sales Account: " & Account2, PrintFont, Brushes.Black, LeftTop, StartTop)
            StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        ElseIf EntryType = "RECEIPT" Then
            GxPrint.DrawString("Customer: " & Account1, PrintFont, Brushes.Black, LeftTop, StartTop)
            StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
            GxPrint.DrawString("Cash Account: " & Account2, PrintFont, Brushes.Black, LeftTop, StartTop)
            StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        End If

        GxPrint.DrawString("Description: " & EntryDescr, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        ' Each newline string advances the cursor by one line only. With the rule drawn in
        ' between, the block ends with a gap, a line across to PageWidth, and more space before
        ' the grid.
        GxPrint.DrawString(vbNewLine & vbNewLine & vbNewLine, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        GxPrint.DrawString(vbNewLine & vbNewLine & vbNewLine, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        GxPrint.DrawLine(Pens.Black, LeftTop, StartTop, PageWidth, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        GxPrint.DrawString(vbNewLine & vbNewLine & vbNewLine, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
    End Sub

    ''' <summary>
    ''' Prints DrDesc before the Dr_Entry grid of a guided entry. Both steps advance the cursor by
    ''' PrintFont4's taller line height, even though the text is drawn in smaller fonts.
    ''' </summary>
    Public Shared Sub EntryDrSide(ByVal GxPrint As System.Drawing.Graphics)
        On Error Resume Next
        Dim LeftTop As Integer = PrintDoc.DefaultPageSettings.Margins.Left
        GxPrint.DrawString(vbNewLine & vbNewLine, PrintFont2, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont4.GetHeight(GxPrint) + Padding)
        GxPrint.DrawString(DrDesc, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont4.GetHeight(GxPrint) + Padding)
    End Sub

    ''' <summary>
    ''' Credit-side counterpart of EntryDrSide. It is called before the credit grid on the page
    ''' where that grid starts and on each page it continues onto.
    ''' </summary>
    Public Shared Sub EntryCrSide(ByVal GxPrint As System.Drawing.Graphics)
        On Error Resume Next
        Dim LeftTop As Integer = PrintDoc.DefaultPageSettings.Margins.Left
        GxPrint.DrawString(vbNewLine & vbNewLine, PrintFont2, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont4.GetHeight(GxPrint) + Padding)
        GxPrint.DrawString(CrDesc, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont4.GetHeight(GxPrint) + Padding)
    End Sub
    '...................
    Public Shared Sub ListDetails(ByVal GxPrint As System.Drawing.Graphics)
        ' Lists get only the centred title and a gap, with no rule and no period lines.
        On Error Resume Next
        Dim LeftTop As Integer = PrintDoc.DefaultPageSettings.Margins.Left
        GxPrint.DrawString(ReportName & vbNewLine, PrintFont4, Brushes.Black, (PrintDoc.DefaultPageSettings.Bounds.Width / 2) - (TextRenderer.MeasureText(ReportName, PrintFont4).Width / 2), StartTop)
        StartTop = StartTop + (PrintFont4.GetHeight(GxPrint) + Padding)
        GxPrint.DrawString(vbNewLine & vbNewLine & vbNewLine, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
    End Sub
    '...................
    Public Shared Sub ReportDetails(ByVal GxPrint As System.Drawing.Graphics)
        ' Draws the title, fiscal year and period, then the same spacer, rule and spacer ending as
        ' the other detail blocks.
        On Error Resume Next
        Dim LeftTop As Integer = PrintDoc.DefaultPageSettings.Margins.Left
        GxPrint.DrawString(ReportName & vbNewLine, PrintFont4, Brushes.Black, (PrintDoc.DefaultPageSettings.Bounds.Width / 2) - (TextRenderer.MeasureText(ReportName, PrintFont4).Width / 2), StartTop)
        StartTop = StartTop + (PrintFont4.GetHeight(GxPrint) + Padding)
        GxPrint.DrawString(vbNewLine, PrintFont4, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont4.GetHeight(GxPrint) + Padding)

        GxPrint.DrawString("Fiscal Year: " & ReportFY, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        GxPrint.DrawString("Period: " & ReportPeriod, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)

        GxPrint.DrawString(vbNewLine & vbNewLine & vbNewLine, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        GxPrint.DrawLine(Pens.Black, LeftTop, StartTop, PageWidth, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        GxPrint.DrawString(vbNewLine & vbNewLine & vbNewLine, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
    End Sub
    ''' <summary>
    ''' For account statements: the name, then the ID, then parent and type on one tab-separated
    ''' line, then the fiscal year with the FromPeriod to ToPeriod range.
    ''' </summary>
    Public Shared Sub StatementDetails(ByVal GxPrint As System.Drawing.Graphics)
        On Error Resume Next
        Dim LeftTop As Integer = PrintDoc.DefaultPageSettings.Margins.Left
        GxPrint.DrawString(ReportName & vbNewLine, PrintFont4, Brushes.Black, (PrintDoc.DefaultPageSettings.Bounds.Width / 2) - (TextRenderer.MeasureText(ReportName, PrintFont4).Width / 2), StartTop)
        StartTop = StartTop + (PrintFont4.GetHeight(GxPrint) + Padding)
        GxPrint.DrawString(vbNewLine, PrintFont4, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont4.GetHeight(GxPrint) + Padding)

        GxPrint.DrawString("Account Name: " & AccName, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        GxPrint.DrawString("Account ID: " & AccID, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        GxPrint.DrawString("Parent: " & AccParent & vbTab & "Type: " & AccType, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        GxPrint.DrawString("Fiscal Year: " & ReportFY & vbTab & "Period: " & FromPeriod & "  -  " & ToPeriod, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)

        GxPrint.DrawString(vbNewLine & vbNewLine & vbNewLine, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        GxPrint.DrawLine(Pens.Black, LeftTop, StartTop, PageWidth, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        GxPrint.DrawString(vbNewLine & vbNewLine & vbNewLine, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
    End Sub
    ''' <summary>
    ''' For customer statements: the customer block, a period line and the shared rule ending.
    ''' </summary>
    Public Shared Sub CustStatementDetails(ByVal GxPrint As System.Drawing.Graphics)
        On Error Resume Next
        Dim LeftTop As Integer = PrintDoc.DefaultPageSettings.Margins.Left
        GxPrint.DrawString(ReportName & vbNewLine, PrintFont4, Brushes.Black, (PrintDoc.DefaultPageSettings.Bounds.Width / 2) - (TextRenderer.MeasureText(ReportName, PrintFont4).Width / 2), StartTop)
        StartTop = StartTop + (PrintFont4.GetHeight(GxPrint) + Padding)
        GxPrint.DrawString(vbNewLine, PrintFont4, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont4.GetHeight(GxPrint) + Padding)

        GxPrint.DrawString("Customer: ", PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        GxPrint.DrawString(CustomerName, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        ' Skipped only when both city and country are empty. If just one is set, the line still
        ' prints with a lone comma, such as ", Country".
        If CustomerCity & CustomerCountry <> "" Then
            GxPrint.DrawString(CustomerCity & ", " & CustomerCountry, PrintFont, Brushes.Black, LeftTop, StartTop)
            StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        End If

        GxPrint.DrawString(vbNewLine, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        ' The length of FromPeriod picks the wording. More than three characters prints the two
        ' periods alone. Three or fewer, including an empty FromPeriod, also appends FromFY and
        ' ToFY after the periods.
        If Len(FromPeriod) > 3 Then
            GxPrint.DrawString("For the period from " & FromPeriod & "  to  " & ToPeriod, PrintFont, Brushes.Black, LeftTop, StartTop)
            StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        Else
            GxPrint.DrawString("From the period from " & FromPeriod & " " & FromFY & " to " & ToPeriod & " " & ToFY, PrintFont, Brushes.Black, LeftTop, StartTop)
            StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        End If

        GxPrint.DrawString(vbNewLine & vbNewLine & vbNewLine, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        GxPrint.DrawLine(Pens.Black, LeftTop, StartTop, PageWidth, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        GxPrint.DrawString(vbNewLine & vbNewLine & vbNewLine, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
    End Sub
    '...................

    Public Shared Sub PrintDateandTime(ByVal GxPrint As System.Drawing.Graphics)
        ' TodayDate and AndTime together choose the stamp under the company block; "opening pages"
        ' are those with FirstRowInPage = 0. With TodayDate 0, AndTime 1 gives the time on opening
        ' pages and 2 gives it on every page. With TodayDate 1, AndTime 0, 1 and 2 give: the date
        ' alone on opening pages; the date and time on opening pages; or the date and time on
        ' opening pages with the time alone elsewhere. With TodayDate 2, they give: the date on
        ' every page; the date and time on opening pages with the date elsewhere; or the date and
        ' time on every page.
        On Error Resume Next
        Dim LeftTop As Integer = PrintDoc.DefaultPageSettings.Margins.Left
        Dim TDate As String
        Select Case TodayDate
            Case 0
                Select Case AndTime
                    Case 1
                        ' VB leaves out a zero date part or a zero time part when it turns a Date
                        ' into a String. So TimeOfDay prints as a time only, Now.Date as a date
                        ' only, and Now as both, in the current culture's format.
                        If FirstRowInPage = 0 Then TDate = TimeOfDay
                    Case 2
                        TDate = TimeOfDay
                End Select
            Case 1
                Select Case AndTime
                    Case 0
                        If FirstRowInPage = 0 Then TDate = Now.Date
                    Case 1
                        If FirstRowInPage = 0 Then TDate = Now
                    Case 2
                        If FirstRowInPage = 0 Then
                            TDate = Now
                        Else
                            TDate = TimeOfDay
                        End If
                End Select
            Case 2
                Select Case AndTime
                    Case 0
                        TDate = Now.Date
                    Case 1
                        If FirstRowInPage = 0 Then
                            TDate = Now
                        Else
                            TDate = Now.Date
                        End If
                    Case 2
                        TDate = Now
                End Select
        End Select

        ' The cursor always moves past the stamp line and a gap, even when no case set TDate. The
        ' detail block therefore starts the same distance below the header whatever the codes are.
        GxPrint.DrawString(TDate, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        GxPrint.DrawString(vbNewLine & vbNewLine, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
    End Sub
    '...................
    Public Shared Sub AnalysisDetails(ByVal GxPrint As System.Drawing.Graphics)
        ' ReportName is compared with UCase of literals, so it must already be in upper case to
        ' match. Anything unmatched falls through to the fiscal-year and period line.
        On Error Resume Next
        Dim LeftTop As Integer = PrintDoc.DefaultPageSettings.Margins.Left
        GxPrint.DrawString(ReportName & vbNewLine, PrintFont4, Brushes.Black, (PrintDoc.DefaultPageSettings.Bounds.Width / 2) - (TextRenderer.MeasureText(ReportName, PrintFont4).Width / 2), StartTop)
        StartTop = StartTop + (PrintFont4.GetHeight(GxPrint) + Padding)
        GxPrint.DrawString(vbNewLine, PrintFont4, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont4.GetHeight(GxPrint) + Padding)

        If ReportName = "SALES ANALYSIS" Then
            GxPrint.DrawString("Sales Account: " & AccName, PrintFont, Brushes.Black, LeftTop, StartTop)
            StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
            GxPrint.DrawString("Reported by: " & ReportBy, PrintFont, Brushes.Black, LeftTop, StartTop)
            StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        ElseIf ReportName = UCase("Invoicing/Collection Tracking") Then
            GxPrint.DrawString("Tracked by: " & ReportBy, PrintFont, Brushes.Black, LeftTop, StartTop)
            StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
            GxPrint.DrawString("For the period from " & FromPeriod & "  to  " & ToPeriod, PrintFont, Brushes.Black, LeftTop, StartTop)
            StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        ElseIf ReportName = UCase("Cash Balance") Then
            GxPrint.DrawString("For the period from " & FromPeriod & "  to  " & ToPeriod, PrintFont, Brushes.Black, LeftTop, StartTop)
            StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        ElseIf ReportName = UCase("Customer Activity Summary") Then
            ' This report gets one blank line before its From/To line.
            StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
            GxPrint.DrawString("From: " & FromPeriod & "  To:  " & ToPeriod, PrintFont, Brushes.Black, LeftTop, StartTop)
            StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        ElseIf ReportName = UCase("Comparative Analysis") Then
            ' Shows the two periods side by side, joined by "vs.".
            GxPrint.DrawString(FromPeriod & "  vs.  " & ToPeriod, PrintFont, Brushes.Black, LeftTop, StartTop)
            StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        Else
            GxPrint.DrawString("Fiscal Year: " & ReportFY & vbTab & "Period: " & FromPeriod & "  -  " & ToPeriod, PrintFont, Brushes.Black, LeftTop, StartTop)
            StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        End If

        GxPrint.DrawString(vbNewLine & vbNewLine & vbNewLine, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        GxPrint.DrawLine(Pens.Black, LeftTop, StartTop, PageWidth, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
        GxPrint.DrawString(vbNewLine & vbNewLine & vbNewLine, PrintFont, Brushes.Black, LeftTop, StartTop)
        StartTop = StartTop + (PrintFont.GetHeight(GxPrint) + Padding)
    End Sub

    ''' <summary>
    ''' Draws one header cell per visible column, from FirstColInPage rightwards, until a column
    ''' would pass PageWidth. It uses the same width scaling and fit test as PrintPage's row loop,
    ''' so header and data borders align. It leaves StartTop unchanged; callers add
    ''' ColumnHeadersHeight themselves. Any exception ends the header quietly.
    ''' </summary>
    Private Shared Sub DrawGridViewHeader(ByVal GxPrint As System.Drawing.Graphics)
        'GridView Column Header Print - 8/5/2020
        '-------------------------------------------------------------------
        Try
            Dim RText As String = String.Empty
            Dim RFormat As New StringFormat
            Dim LeftTop As Integer = PrintDoc.DefaultPageSettings.Margins.Left
            Dim RightTop As Integer
            ' Bottom of the header band. The grid's own header height is used directly as page
            ' units.
            Dim DownTop As Integer = StartTop + GridToPrint.ColumnHeadersHeight

            For ColCtr = FirstColInPage To GridToPrint.ColumnCount - 1
                If GridToPrint.Columns.Item(ColCtr).Visible = True Then
                    ' Fit test: with LeftTop at 25 and a 200-wide column, the right edge is 25 +
                    ' 220 = 245, so the cell is drawn only if PageWidth is at least 245. The first
                    ' visible column that fails ends the header.
                    If (LeftTop + (GridToPrint.Columns(ColCtr).Width * FontAdjustmentFactor)) <= PageWidth Then
                        RText = GridToPrint.Columns(ColCtr).HeaderText
                        Dim MeasureWidth As Integer = 0
                        Dim pos As New SizeF(LeftTop + Padding, StartTop)
                        ' Text is confined to the scaled cell width and the header height, so
                        ' longer captions wrap or clip inside the cell.
                        Dim rec As New RectangleF(LeftTop + Padding, StartTop, GridToPrint.Columns(ColCtr).Width * FontAdjustmentFactor, GridToPrint.ColumnHeadersHeight)
                        MeasureWidth = RText.Length
                        GxPrint.MeasureString(RText.Substring(0, MeasureWidth), PrintFont2, pos, StringFormat.GenericTypographic)
                        GxPrint.DrawString(RText.Substring(0, MeasureWidth), PrintFont2, Brushes.Black, rec, StringFormat.GenericTypographic)
                        ' Right edge of the cell. The four lines below draw the left, right, top
                        ' and bottom borders.
                        RightTop = LeftTop + (GridToPrint.Columns(ColCtr).Width * FontAdjustmentFactor)
                        GxPrint.DrawLine(Pens.Black, LeftTop, StartTop, LeftTop, DownTop)
                        GxPrint.DrawLine(Pens.Black, RightTop, StartTop, RightTop, DownTop)
                        GxPrint.DrawLine(Pens.Black, LeftTop, StartTop, RightTop, StartTop)
                        GxPrint.DrawLine(Pens.Black, LeftTop, DownTop, RightTop, DownTop)
                        LeftTop = LeftTop + (GridToPrint.Columns(ColCtr).Width * FontAdjustmentFactor)
                    Else
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Called once per page. It re-applies the settings, measures the page, and draws the header,
    ''' date stamp and detail block. It then draws either a chart or as many grid rows as fit,
    ''' leaving FirstRowInPage, FirstColInPage and LastColInPage set for the next call, with
    ''' HasMorePages telling the document whether to call again. For a guided entry, the credit grid
    ''' follows the Dr_Entry grid, possibly on the same page.
    ''' </summary>
    Private Shared Sub PrintDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDoc.PrintPage
        On Error Resume Next
        ' Local page-bottom y in page units, shadowing the shared inch value. It is set when grid
        ' rows are laid out, and is also the limit used for the credit grid further down.
        Dim BottomMargin As Single
        Dim LeftMargin As Integer = PrintDoc.DefaultPageSettings.Margins.Left

        PrintingSettings()

        ' MarginBounds.Width plus the left margin is the x of the right margin. Portrait A4 with
        ' 0.25-inch margins gives 827 - 25 - 25 = 777, plus 25 = 802.
        PageWidth = (e.MarginBounds.Width + PrintDoc.DefaultPageSettings.Margins.Left)

        ' With an empty grid, no header, detail block or chart is drawn and the handler goes
        ' straight to the end-of-job reset. A chart job therefore also needs GridToPrint to have
        ' rows.
        If GridToPrint.Rows.Count > 0 Then
            '.................................................................................................
            PepareHeader(e.Graphics)
            PrintDateandTime(e.Graphics)
            ' Mode 1 draws the detail block only on opening pages. Mode 2 draws it on every page
            ' but has no case for "Analysis" or "Customer Statement", so those two appear only
            ' under mode 1.
            If ReportDocDetails = 1 Then
                If FirstRowInPage = 0 Then
                    If DocType = "Entry" Then
                        EntryDetails(e.Graphics)
                    ElseIf DocType = "Report" Then
                        ReportDetails(e.Graphics)
                    ElseIf DocType = "List" Then
                        ListDetails(e.Graphics)
                    ElseIf DocType = "Analysis" Then
                        AnalysisDetails(e.Graphics)
                    ElseIf DocType = "Statement" Then
                        StatementDetails(e.Graphics)
                    ElseIf DocType = "Customer Statement" Then
                        CustStatementDetails(e.Graphics)
                    End If
                End If
            ElseIf ReportDocDetails = 2 Then
                If DocType = "Entry" Then
                    EntryDetails(e.Graphics)
                ElseIf DocType = "Report" Then
                    ReportDetails(e.Graphics)
                ElseIf DocType = "List" Then
                    ListDetails(e.Graphics)
                ElseIf DocType = "Statement" Then
                    StatementDetails(e.Graphics)
                End If
            End If

            ' The chart is placed at the current cursor, centred on the paper, and the handler
            ' exits at once. No page number is drawn, the row cursor is untouched, and
            ' HasMorePages keeps its default of False, so a chart job is one page.
            If IsChart Then
                Dim ChartRect As New Rectangle(((PrintDoc.DefaultPageSettings.Bounds.Width / 2) - (ChartWidth / 2)), StartTop, ChartWidth, ChartHeight)
                ChartToPrint.Printing.PrintPaint(e.Graphics, ChartRect)
                Exit Sub
            Else
                ' On a guided entry, each page is captioned with the side whose grid is being
                ' printed.
                If EntryType = "GUIDED ENTRY" Then
                    ' A page that goes on with the credit grid is headed with the credit side.
                    If GridToPrint Is GE_Frm.Cr_Entry Then EntryCrSide(e.Graphics) Else EntryDrSide(e.Graphics)
                End If
                '.................................................................................................
                'Only draw header on the beginning of every print job

                If FirstRowInPage = 0 Then
                    DrawGridViewHeader(e.Graphics)
                    StartTop = StartTop + GridToPrint.ColumnHeadersHeight
                Else
                    ' Pages that start past row 0 repeat the column header only when
                    ' ColHeadersInAllPages is set. The cursor moves below the header band only
                    ' when the header is drawn.
                    If ColHeadersInAllPages Then
                        DrawGridViewHeader(e.Graphics)
                        StartTop = StartTop + GridToPrint.ColumnHeadersHeight
                    End If
                End If
                '.........................................................
                Dim ColCount As Integer = 1
                ' Bottom limit for rows. MarginBounds.Height plus the top margin is the y of the
                ' bottom margin, so portrait A4 with 0.5-inch margins gives 1169 - 50 - 50 = 1069,
                ' plus 50 = 1119.
                BottomMargin = (e.MarginBounds.Height + PrintDoc.DefaultPageSettings.Margins.Top)

                ' Counted only for pages that lay out grid rows. BeginPrint and both Initiate
                ' methods reset it to 0, so the first page shows 1.
                PageNo += 1
                If PageNoHeader = 1 Then
                    ' Drawn 30 units in from the right edge of the paper and 20 down from the top.
                    ' Mode 2 uses the same inset from the bottom instead.
                    e.Graphics.DrawString(PageNo, PrintFont, Brushes.Black, PrintDoc.DefaultPageSettings.Bounds.Width - 30, 20)
                ElseIf PageNoHeader = 2 Then
                    e.Graphics.DrawString(PageNo, PrintFont, Brushes.Black, PrintDoc.DefaultPageSettings.Bounds.Width - 30, PrintDoc.DefaultPageSettings.Bounds.Height - 30)
                End If

                '.................................................................................................
                '-------------------------------------------------------------------------------------------
                For NRows = FirstRowInPage To GridToPrint.RowCount - 1
                    Dim LeftTop As Integer, RightTop As Integer, DownTop As Integer
                    ' A row is drawn only if its whole height fits above BottomMargin; otherwise
                    ' it is kept for the next page.
                    If (StartTop + GridToPrint.Rows(NRows).Height) <= BottomMargin Then
                        LeftTop = PrintDoc.DefaultPageSettings.Margins.Left
                        Dim RText As String = String.Empty
                        Dim RFormat As New StringFormat
                        Dim Rec_Width As Integer = 0
                        ' Assumes every column fits until one overflows. Because it is recomputed
                        ' per row, after the loop it describes the last row laid out.
                        LastColInPage = GridToPrint.ColumnCount - 1
                        For ColCtr = FirstColInPage To LastColInPage
                            ' Hidden cells are skipped without moving LeftTop, so they take no
                            ' space on paper.
                            If GridToPrint.Item(ColCtr, NRows).Visible = True Then
                                RText = String.Empty : Rec_Width = 0
                                Dim pos As New SizeF(LeftTop + Padding, StartTop)
                                If (LeftTop + (GridToPrint.Columns(ColCtr).Width * FontAdjustmentFactor)) <= PageWidth Then
                                    ' The text rectangle uses the unscaled grid width plus
                                    ' Padding, while the borders use the scaled width. For a
                                    ' 100-wide column, the text may use 103 of the 110 units
                                    ' between the borders.
                                    Dim rec As New RectangleF(LeftTop + Padding, StartTop, GridToPrint.Columns(ColCtr).Width + Padding, GridToPrint.Rows(NRows).Height)
                                    ' DBNull and Nothing print as an empty cell. Otherwise,
                                    ' FormattedValue keeps the grid's own display format, such as
                                    ' number formatting set on the column.
                                    If Not IsDBNull(GridToPrint.Item(ColCtr, NRows).Value) = True And GridToPrint.Item(ColCtr, NRows).Value IsNot Nothing Then
                                        RText = GridToPrint.Item(ColCtr, NRows).FormattedValue.ToString
                                    End If
                                    Rec_Width = RText.Length
                                    ' A cell whose text is exactly "Total" is drawn in bold from
                                    ' the cell's corner, without the text rectangle. Its borders
                                    ' are drawn like any other cell's.
                                    If RText = "Total" Then
                                        e.Graphics.DrawString(RText, PrintFont2, Brushes.Black, LeftTop, StartTop)
                                        DownTop = StartTop
                                    Else
                                        e.Graphics.MeasureString(RText.Substring(0, Rec_Width), PrintFont, pos, StringFormat.GenericTypographic)
                                        e.Graphics.DrawString(RText.Substring(0, Rec_Width), PrintFont, Brushes.Black, rec, StringFormat.GenericTypographic)
                                    End If
                                    RightTop = LeftTop + (GridToPrint.Columns(ColCtr).Width * FontAdjustmentFactor)
                                    DownTop = StartTop + GridToPrint.Rows(NRows).Height
                                    e.Graphics.DrawLine(Pens.Black, LeftTop, StartTop, RightTop, StartTop)
                                    e.Graphics.DrawLine(Pens.Black, RightTop, StartTop, RightTop, DownTop)
                                    e.Graphics.DrawLine(Pens.Black, LeftTop, StartTop, LeftTop, DownTop)
                                    e.Graphics.DrawLine(Pens.Black, LeftTop, DownTop, RightTop, DownTop)

                                    LeftTop = LeftTop + (GridToPrint.Columns(ColCtr).Width * FontAdjustmentFactor)
                                Else
                                    ' The first column that overflows ends this row: LastColInPage
                                    ' becomes the column before it, and the jump skips the
                                    ' remaining columns. With six columns where column 4 does not
                                    ' fit, LastColInPage is 3 and a later page prints columns 4
                                    ' and 5.
                                    LastColInPage = ColCtr - 1
                                    GoTo 100
                                End If
                            End If
                        Next
100:
                        ' The cursor moves down by the grid's unscaled row height, while widths
                        ' are scaled by FontAdjustmentFactor.
                        StartTop = StartTop + GridToPrint.Rows(NRows).Height
                        ' The page is full after this row. If columns are left over,
                        ' FirstRowInPage stays put, so the next page prints the same rows for the
                        ' next strip of columns. If all columns were printed, the next page
                        ' continues with the following row from column 0.
                        If StartTop >= BottomMargin Then
                            If LastColInPage <> GridToPrint.ColumnCount - 1 Then
                                FirstColInPage = LastColInPage + 1
                                e.HasMorePages = True
                                Return
                            Else
                                FirstColInPage = 0
                                LastColInPage = GridToPrint.ColumnCount - 1
                                e.HasMorePages = False
                                e.HasMorePages = True
                                ' The row just drawn is done, so the next page starts one row
                                ' below it.
                                FirstRowInPage = NRows + 1
                                Return
                            End If
                        Else
                            e.HasMorePages = False
                        End If
                    Else
                        ' The row did not fit and was not drawn. The same choice between the next
                        ' strip and the next rows is made, but the next page starts at this row
                        ' itself.
                        If LastColInPage <> GridToPrint.ColumnCount - 1 Then
                            FirstColInPage = LastColInPage + 1
                            e.HasMorePages = True
                            Return
                        Else
                            FirstColInPage = 0
                            LastColInPage = GridToPrint.ColumnCount - 1
                            e.HasMorePages = False
                            e.HasMorePages = True
                            FirstRowInPage = NRows
                            Return
                        End If
                    End If
                Next
                ' All remaining rows fit on this page. If columns are still left, the next page
                ' repeats the rows from FirstRowInPage for the next strip; otherwise the grid is
                ' complete.
                If LastColInPage <> GridToPrint.ColumnCount - 1 Then
                    FirstColInPage = LastColInPage + 1
                    e.HasMorePages = True
                    Return
                Else
                    FirstColInPage = 0
                    LastColInPage = GridToPrint.ColumnCount - 1
                    e.HasMorePages = False
                End If
            End If
        End If
        ' Resetting the cursor here lets the next job, or the credit grid below, start at row 0
        ' and column 0.
        FirstRowInPage = 0 : FirstColInPage = 0 : LastColInPage = 0
        e.HasMorePages = False
        ' The credit grid has gone on from an earlier page and is now done.
        If EntryType = "GUIDED ENTRY" AndAlso GridToPrint Is GE_Frm.Cr_Entry Then EntryType = "" : ReportName = "" : GridToPrint = GE_Frm.Dr_Entry

        ' Once the Dr_Entry grid of a guided entry finishes, the credit grid is laid out directly
        ' below it on the same page, with its own caption and header, using the same row and
        ' column logic. If the credit grid overflows, the handler returns with GridToPrint still
        ' set to the credit grid, and the following pages continue it.
        If EntryType = "GUIDED ENTRY" Then
            GridToPrint = GE_Frm.Cr_Entry
            LastColInPage = GridToPrint.ColumnCount - 1
            EntryCrSide(e.Graphics)
            ' FirstRowInPage was just reset to 0, so the header is drawn here.
            If FirstRowInPage = 0 Then
                DrawGridViewHeader(e.Graphics)
                StartTop = StartTop + GridToPrint.ColumnHeadersHeight
            Else
                If ColHeadersInAllPages Then
                    DrawGridViewHeader(e.Graphics)
                    StartTop = StartTop + GridToPrint.ColumnHeadersHeight
                End If
            End If
            '.........................................................
            For NRows = FirstRowInPage To GridToPrint.RowCount - 1
                Dim LeftTop As Integer, RightTop As Integer, DownTop As Integer
                ' Uses the bottom limit computed for this page's Dr_Entry rows.
                If (StartTop + GridToPrint.Rows(NRows).Height) <= BottomMargin Then
                    LeftTop = PrintDoc.DefaultPageSettings.Margins.Left
                    Dim RText As String = String.Empty
                    Dim RFormat As New StringFormat
                    Dim Rec_Width As Integer = 0
                    LastColInPage = GridToPrint.ColumnCount - 1
                    For ColCtr = FirstColInPage To LastColInPage
                        If GridToPrint.Item(ColCtr, NRows).Visible = True Then
                            RText = String.Empty : Rec_Width = 0
                            Dim pos As New SizeF(LeftTop + Padding, StartTop)
                            If (LeftTop + (GridToPrint.Columns(ColCtr).Width * FontAdjustmentFactor)) <= PageWidth Then
                                Dim rec As New RectangleF(LeftTop + Padding, StartTop, GridToPrint.Columns(ColCtr).Width + Padding, GridToPrint.Rows(NRows).Height)
                                If Not IsDBNull(GridToPrint.Item(ColCtr, NRows).Value) = True And GridToPrint.Item(ColCtr, NRows).Value IsNot Nothing Then
                                    RText = GridToPrint.Item(ColCtr, NRows).FormattedValue.ToString
                                End If
                                Rec_Width = RText.Length
                                If RText = "Total" Then
                                    e.Graphics.DrawString(RText, PrintFont2, Brushes.Black, LeftTop, StartTop)
                                    DownTop = StartTop
                                Else
                                    e.Graphics.MeasureString(RText.Substring(0, Rec_Width), PrintFont, pos, StringFormat.GenericTypographic)
                                    e.Graphics.DrawString(RText.Substring(0, Rec_Width), PrintFont, Brushes.Black, rec, StringFormat.GenericTypographic)
                                End If
                                RightTop = LeftTop + (GridToPrint.Columns(ColCtr).Width * FontAdjustmentFactor)
                                DownTop = StartTop + GridToPrint.Rows(NRows).Height
                                e.Graphics.DrawLine(Pens.Black, LeftTop, StartTop, RightTop, StartTop)
                                e.Graphics.DrawLine(Pens.Black, RightTop, StartTop, RightTop, DownTop)
                                e.Graphics.DrawLine(Pens.Black, LeftTop, StartTop, LeftTop, DownTop)
                                e.Graphics.DrawLine(Pens.Black, LeftTop, DownTop, RightTop, DownTop)

                                LeftTop = LeftTop + (GridToPrint.Columns(ColCtr).Width * FontAdjustmentFactor)
                            Else
                                LastColInPage = ColCtr - 1
                                GoTo 200
                            End If
                        End If
                    Next
200:
                    StartTop = StartTop + GridToPrint.Rows(NRows).Height
                    If StartTop >= BottomMargin Then
                        If LastColInPage <> GridToPrint.ColumnCount - 1 Then
                            FirstColInPage = LastColInPage + 1
                            e.HasMorePages = True
                            Return
                        Else
                            FirstColInPage = 0
                            LastColInPage = GridToPrint.ColumnCount - 1
                            e.HasMorePages = False
                            e.HasMorePages = True
                            FirstRowInPage = NRows + 1
                            Return
                        End If
                    Else
                        e.HasMorePages = False
                    End If
                Else
                    If LastColInPage <> GridToPrint.ColumnCount - 1 Then
                        FirstColInPage = LastColInPage + 1
                        e.HasMorePages = True
                        Return
                    Else
                        FirstColInPage = 0
                        LastColInPage = GridToPrint.ColumnCount - 1
                        e.HasMorePages = False
                        e.HasMorePages = True
                        FirstRowInPage = NRows
                        Return
                    End If
                End If
            Next
            If LastColInPage <> GridToPrint.ColumnCount - 1 Then
                FirstColInPage = LastColInPage + 1
                e.HasMorePages = True
                Return
            Else
                FirstColInPage = 0
                LastColInPage = GridToPrint.ColumnCount - 1
                e.HasMorePages = False
            End If

            ' The credit grid finished on this page, so the job ends. GridToPrint goes back to
            ' GE_Frm.Dr_Entry and EntryType and ReportName are cleared, so a later job is not a
            ' guided entry unless the caller sets it again.
            FirstRowInPage = 0 : FirstColInPage = 0 : LastColInPage = 0
            e.HasMorePages = False
            EntryType = ""
            ReportName = ""
            GridToPrint = GE_Frm.Dr_Entry
        End If
    End Sub

    ''' <summary>
    ''' Raised once at the start of a job, before its first page. Only the page counter is reset
    ''' here; the row and column cursor relies on the reset done when the previous job's last page
    ''' finished.
    ''' </summary>
    Private Shared Sub PrintDoc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDoc.BeginPrint
        ' Every job, a print from the preview window too, numbers its pages from 1.
        PageNo = 0
    End Sub
End Class
