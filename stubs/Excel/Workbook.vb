' Stand-in for Microsoft Office Excel interop (Microsoft.Office.Interop.Excel): workbooks and
' worksheets, working through NPOI (.xls files); PDF export through PdfPig.
Imports System.IO
Imports NPOI.SS.UserModel
Imports UglyToad.PdfPig.Content
Imports UglyToad.PdfPig.Core
Imports UglyToad.PdfPig.Fonts.Standard14Fonts
Imports UglyToad.PdfPig.Writer

Namespace Microsoft.Office.Interop.Excel

    Public Class Workbook
        Friend ReadOnly Book As IWorkbook
        Friend ReadOnly Owner As Workbooks
        Friend Name As String
        Friend FullPath As String
        Friend IsReadOnly As Boolean
        ''' <summary>Changed since it was opened, made or last written.</summary>
        Friend Dirty As Boolean
        ''' <summary>Where Application.Visible writes it, once chosen.</summary>
        Friend ShowPath As String
        ''' <summary>Derived cell styles, so that repeated formatting reuses one style (.xls holds about 4000).</summary>
        Private ReadOnly _styles As New Dictionary(Of String, ICellStyle)

        Friend Sub New(owner As Workbooks, book As IWorkbook, name As String, fullPath As String, isReadOnly As Boolean)
            Me.Owner = owner
            Me.Book = book
            Me.Name = name
            Me.FullPath = fullPath
            Me.IsReadOnly = isReadOnly
            Worksheets = New Sheets(Me)
        End Sub

        Public ReadOnly Property Worksheets As Sheets

        Public ReadOnly Property ActiveSheet As Object
            Get
                Return Worksheets(Book.ActiveSheetIndex + 1)
            End Get
        End Property

        ''' <summary>SaveChanges:=True saves to the workbook's own file, if it has a writable one.</summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing, Optional Filename As Object = Nothing, Optional RouteWorkbook As Object = Nothing)
            ' Only an explicit True saves here. With SaveChanges omitted, a changed workbook is
            ' closed unsaved, where Excel would ask the user. With True on a workbook that has no
            ' writable file, nothing is saved, where Excel would ask for a file name.
            If TypeOf SaveChanges Is Boolean AndAlso CBool(SaveChanges) AndAlso Dirty Then
                If TypeOf Filename Is String Then
                    SaveAs(Filename)
                ElseIf FullPath IsNot Nothing AndAlso Not IsReadOnly Then
                    Write(FullPath)
                End If
            End If
            Owner.Remove(Me)
        End Sub

        Public Sub SaveAs(Filename As Object)
            Dim file As String = Workbooks.FixPath(CStr(Filename))
            Write(file)
            FullPath = file
            Name = Path.GetFileName(file)
            IsReadOnly = False
        End Sub

        Friend Sub Write(file As String)
            For Each ws As Worksheet In Worksheets.All
                ws.ApplyAutoFit()
            Next
            ' FileMode.Create overwrites an existing file without asking, unlike Excel's SaveAs,
            ' which asks before replacing a file when alerts are shown.
            Using fs As New FileStream(file, FileMode.Create, FileAccess.Write)
                Book.Write(fs, True)
            End Using
            Dirty = False
        End Sub

        ''' <summary>
        ''' Writes the used cells of sheet 1 as text in a grid of rows and columns over as many
        ''' pages as needed (Courier, column widths as on the sheet). Only Type and Filename are
        ''' acted on.
        ''' </summary>
        Public Sub ExportAsFixedFormat(Type As XlFixedFormatType, Optional Filename As Object = Nothing, Optional Quality As Object = Nothing,
                                       Optional IncludeDocProperties As Object = Nothing, Optional IgnorePrintAreas As Object = Nothing,
                                       Optional From As Object = Nothing, Optional [To] As Object = Nothing, Optional OpenAfterPublish As Object = Nothing,
                                       Optional FixedFormatExtClassPtr As Object = Nothing)
            ' Only PDF is written here, and only from sheet 1. Excel's workbook export also writes
            ' XPS and covers every sheet of the workbook.
            If Type <> XlFixedFormatType.xlTypePDF Then Throw New NotSupportedException("Only PDF export is available.")
            Dim ws = DirectCast(Worksheets(1), Worksheet)
            ws.ApplyAutoFit()
            Dim sh As ISheet = ws.Sheet
            Dim fmt As New DataFormatter()
            Dim lastRow As Integer = sh.LastRowNum
            Dim lastCol As Integer = ws.UsedColumns()
            Dim widths(Math.Max(lastCol, 1) - 1) As Double
            For c = 0 To widths.Length - 1
                widths(c) = sh.GetColumnWidth(c) / 256.0
            Next
            Const Margin As Double = 36, PageW As Double = 595, PageH As Double = 842
            Dim size As Double = Math.Max(4, Math.Min(10, (PageW - 2 * Margin) / (widths.Sum() * 0.6)))
            Dim charW As Double = size * 0.6, lineH As Double = size * 1.4
            Dim perPage As Integer = CInt(Math.Floor((PageH - 2 * Margin) / lineH))

            Dim doc As New PdfDocumentBuilder()
            Dim font = doc.AddStandard14Font(Standard14Font.Courier)
            Dim page As PdfPageBuilder = Nothing
            For r = 0 To Math.Max(lastRow, 0)
                If r Mod perPage = 0 Then page = doc.AddPage(PageSize.A4)
                Dim row As IRow = sh.GetRow(r)
                If row Is Nothing Then Continue For
                Dim y As Double = PageH - Margin - (r Mod perPage + 1) * lineH
                Dim x As Double = Margin
                For c = 0 To lastCol - 1
                    Dim cell As ICell = row.GetCell(c)
                    Dim text As String = If(cell Is Nothing, "", fmt.FormatCellValue(cell))
                    If text.Trim() <> "" Then
                        ' Text runs on over empty cells to its right, as on screen.
                        Dim room As Double = widths(c)
                        Dim n As Integer = c + 1
                        Do While n < lastCol AndAlso (row.GetCell(n) Is Nothing OrElse fmt.FormatCellValue(row.GetCell(n)) = "")
                            room += widths(n)
                            n += 1
                        Loop
                        If n = lastCol Then room = (PageW - Margin - x) / charW
                        If text.Length > room Then text = text.Substring(0, CInt(Math.Floor(room)))
                        Dim at As Double = x
                        If cell.CellType = CellType.Numeric Then at = x + Math.Max(0, widths(c) - text.Length - 1) * charW
                        page.AddText(PdfText(text), size, New PdfPoint(at, y), font)
                    End If
                    x += widths(c) * charW
                Next
            Next
            File.WriteAllBytes(Workbooks.FixPath(CStr(Filename)), doc.Build())
        End Sub

        ''' <summary>
        ''' PdfPig writes the standard fonts with StandardEncoding, which agrees with Unicode on
        ''' printable ASCII (and the pound sign) only: accents are dropped, the euro sign is
        ''' spelt out, dashes and spaces of any kind become plain ones, anything else "?".
        ''' </summary>
        Private Shared Function PdfText(s As String) As String
            Dim sb As New System.Text.StringBuilder()
            For Each ch As Char In s.Normalize(System.Text.NormalizationForm.FormD)
                If ch >= " "c AndAlso ch <= "~"c OrElse ch = "£"c Then
                    sb.Append(ch)
                ElseIf ch = "€"c Then
                    sb.Append("EUR")
                ElseIf Char.GetUnicodeCategory(ch) = Globalization.UnicodeCategory.DashPunctuation Then
                    sb.Append("-"c)
                ElseIf Char.IsWhiteSpace(ch) OrElse Char.IsControl(ch) Then
                    sb.Append(" "c)
                ElseIf Globalization.CharUnicodeInfo.GetUnicodeCategory(ch) <> Globalization.UnicodeCategory.NonSpacingMark Then
                    sb.Append("?"c)
                End If
            Next
            Return sb.ToString()
        End Function

        ''' <summary>A copy of a cell style with one change, made once per style and change.</summary>
        Friend Function Styled(style As ICellStyle, key As String, change As Action(Of ICellStyle)) As ICellStyle
            Dim k As String = style.Index & "|" & key
            Dim s As ICellStyle = Nothing
            If Not _styles.TryGetValue(k, s) Then
                s = Book.CreateCellStyle()
                s.CloneStyleFrom(style)
                If change IsNot Nothing Then change(s)
                _styles(k) = s
            End If
            Return s
        End Function
    End Class

    Public Class Sheets
        Private ReadOnly _sheets As New List(Of Worksheet)

        Friend Sub New(wb As Workbook)
            For i = 0 To wb.Book.NumberOfSheets - 1
                _sheets.Add(New Worksheet(wb, wb.Book.GetSheetAt(i)))
            Next
        End Sub

        Friend ReadOnly Property All As List(Of Worksheet)
            Get
                Return _sheets
            End Get
        End Property

        ''' <summary>By 1-based number or by sheet name.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                If TypeOf Index Is String Then Return _sheets.First(Function(s) String.Equals(s.Sheet.SheetName, CStr(Index), StringComparison.OrdinalIgnoreCase))
                Return _sheets(CInt(Index) - 1)
            End Get
        End Property
    End Class

    Public Class Worksheet
        Friend Const MaxRows As Integer = 65536, MaxCols As Integer = 256
        Friend ReadOnly Parent As Workbook
        Friend ReadOnly Sheet As ISheet
        ''' <summary>Columns (0-based) to fit when the workbook is written.</summary>
        Private ReadOnly _autoFit As New HashSet(Of Integer)

        Friend Sub New(parent As Workbook, sheet As ISheet)
            Me.Parent = parent
            Me.Sheet = sheet
        End Sub

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, MaxRows, MaxCols, "c"c)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, 1, 1, MaxRows, MaxCols, "r"c)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me, 1, 1, MaxRows, MaxCols, "k"c)
            End Get
        End Property

        Friend Function GetCell(r As Integer, c As Integer, create As Boolean) As ICell
            Dim row As IRow = Sheet.GetRow(r - 1)
            If row Is Nothing Then
                If Not create Then Return Nothing
                row = Sheet.CreateRow(r - 1)
            End If
            Dim cell As ICell = row.GetCell(c - 1)
            If cell Is Nothing AndAlso create Then cell = row.CreateCell(c - 1)
            Return cell
        End Function

        ''' <summary>Number of columns in use (1 past the last used column).</summary>
        Friend Function UsedColumns() As Integer
            Dim n As Integer = 0
            For r = 0 To Sheet.LastRowNum
                Dim row As IRow = Sheet.GetRow(r)
                If row IsNot Nothing Then n = Math.Max(n, CInt(row.LastCellNum))
            Next
            Return n
        End Function

        Friend Sub MarkAutoFit(c As Integer)
            ' The width is only set when the workbook is written or exported. A width read before
            ' then is still the old one, whereas Excel's AutoFit resizes the column at once.
            _autoFit.Add(c - 1)
        End Sub

        ''' <summary>Sets each marked column to its widest shown text (no font measuring needed).</summary>
        Friend Sub ApplyAutoFit()
            If _autoFit.Count = 0 Then Return
            Dim fmt As New DataFormatter()
            For Each c In _autoFit
                Dim widest As Integer = 0
                For r = 0 To Sheet.LastRowNum
                    Dim cell As ICell = Sheet.GetRow(r)?.GetCell(c)
                    If cell IsNot Nothing Then widest = Math.Max(widest, fmt.FormatCellValue(cell).Length)
                Next
                If widest > 0 Then Sheet.SetColumnWidth(c, Math.Min(255, widest + 2) * 256)
            Next
            _autoFit.Clear()
        End Sub
    End Class

End Namespace
