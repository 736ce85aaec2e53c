' Stand-in for Microsoft Office Excel interop (Microsoft.Office.Interop.Excel): cell ranges and
' their font, working through NPOI (.xls files). The program reaches most of these members
' late-bound (Option Strict Off), so names and parameter names follow the real interop.
Imports NPOI.SS.UserModel

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' A block of cells, rows R1..R2 and columns C1..C2 (1-based). Worksheet.Cells, .Rows and
    ''' .Columns are whole-sheet ranges whose one-index Item picks a row or a column.
    ''' </summary>
    Public Class Range
        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly R1, C1, R2, C2 As Integer
        ''' <summary>"c" cells, "r" rows, "k" columns: what a single index counts.</summary>
        Private ReadOnly _kind As Char
        ''' <summary>The range last copied (there is one clipboard).</summary>
        Private Shared _copied As Range

        Friend Sub New(sheet As Worksheet, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer, kind As Char)
            Me.Sheet = sheet
            Me.R1 = r1 : Me.C1 = c1 : Me.R2 = r2 : Me.C2 = c2
            _kind = kind
        End Sub

        ''' <summary>Item(row, column) is one cell; Item(n) is the n-th row, column or cell.</summary>
        Default Public ReadOnly Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
            Get
                Dim i As Integer = CInt(RowIndex)
                If ColumnIndex IsNot Nothing AndAlso Not TypeOf ColumnIndex Is System.Reflection.Missing Then
                    Dim r As Integer = R1 + i - 1, c As Integer = C1 + CInt(ColumnIndex) - 1
                    Return New Range(Sheet, r, c, r, c, "c"c)
                End If
                Select Case _kind
                    Case "r"c
                        Return New Range(Sheet, R1 + i - 1, C1, R1 + i - 1, C2, "c"c)
                    Case "k"c
                        Return New Range(Sheet, R1, C1 + i - 1, R2, C1 + i - 1, "c"c)
                    Case Else
                        Dim w As Integer = C2 - C1 + 1
                        Dim r As Integer = R1 + (i - 1) \ w, c As Integer = C1 + (i - 1) Mod w
                        Return New Range(Sheet, r, c, r, c, "c"c)
                End Select
            End Get
        End Property

        ''' <summary>
        ''' Reads the top-left cell as Excel returns it: number Double, text String, date-formatted
        ''' number DateTime, Boolean, empty Nothing. Writing sets every cell; "", DBNull and
        ''' Nothing blank them.
        ''' </summary>
        Public Property Value As Object
            Get
                Dim cell As ICell = Sheet.GetCell(R1, C1, False)
                If cell Is Nothing Then Return Nothing
                Dim t As CellType = cell.CellType
                If t = CellType.Formula Then t = cell.CachedFormulaResultType
                Select Case t
                    Case CellType.Numeric
                        If DateUtil.IsCellDateFormatted(cell) Then Return CObj(cell.DateCellValue)
                        Return cell.NumericCellValue
                    Case CellType.String
                        Return cell.StringCellValue
                    Case CellType.Boolean
                        Return cell.BooleanCellValue
                    Case Else
                        Return Nothing
                End Select
            End Get
            Set(v As Object)
                ForCells(Sub(cell)
                         If v Is Nothing OrElse TypeOf v Is DBNull OrElse (TypeOf v Is String AndAlso CStr(v) = "") Then
                             cell.SetBlank()
                         ElseIf TypeOf v Is String OrElse TypeOf v Is Char Then
                             cell.SetCellValue(v.ToString())
                         ElseIf TypeOf v Is Date Then
                             cell.SetCellValue(CDate(v))
                             If Not DateUtil.IsADateFormat(cell.CellStyle.DataFormat, cell.CellStyle.GetDataFormatString()) Then
                                 cell.CellStyle = Sheet.Parent.Styled(cell.CellStyle, "date", Sub(s) s.DataFormat = 14)
                             End If
                         ElseIf TypeOf v Is Boolean Then
                             cell.SetCellValue(CBool(v))
                         ElseIf TypeOf v Is IConvertible AndAlso Type.GetTypeCode(v.GetType()) >= TypeCode.SByte AndAlso Type.GetTypeCode(v.GetType()) <= TypeCode.Decimal Then
                             cell.SetCellValue(Convert.ToDouble(v))
                         Else
                             cell.SetCellValue(v.ToString())
                         End If
                     End Sub)
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        ''' <summary>xlLeft, xlCenter (-4108), xlRight (-4152); anything else is General.</summary>
        Public Property HorizontalAlignment As Object
            Get
                Dim cell As ICell = Sheet.GetCell(R1, C1, False)
                If cell Is Nothing Then Return 1
                Select Case cell.CellStyle.Alignment
                    Case NPOI.SS.UserModel.HorizontalAlignment.Left : Return Constants.xlLeft
                    Case NPOI.SS.UserModel.HorizontalAlignment.Center : Return -4108
                    Case NPOI.SS.UserModel.HorizontalAlignment.Right : Return -4152
                    Case Else : Return 1
                End Select
            End Get
            Set(v As Object)
                Dim a As NPOI.SS.UserModel.HorizontalAlignment
                Select Case CInt(v)
                    Case Constants.xlLeft : a = NPOI.SS.UserModel.HorizontalAlignment.Left
                    Case -4108 : a = NPOI.SS.UserModel.HorizontalAlignment.Center
                    Case -4152 : a = NPOI.SS.UserModel.HorizontalAlignment.Right
                    Case Else : a = NPOI.SS.UserModel.HorizontalAlignment.General
                End Select
                ForCells(Sub(cell) cell.CellStyle = Sheet.Parent.Styled(cell.CellStyle, "align" & CInt(a), Sub(s) s.Alignment = a))
            End Set
        End Property

        ''' <summary>Puts this range on the clipboard for PasteSpecial.</summary>
        Public Sub Copy()
            _copied = Me
        End Sub

        ''' <summary>Only xlPasteFormats: the copied cells' styles go to the cells from this range's top-left.</summary>
        Public Sub PasteSpecial(Optional Paste As Object = Nothing, Optional Operation As Object = Nothing,
                                Optional SkipBlanks As Object = Nothing, Optional Transpose As Object = Nothing)
            If _copied Is Nothing Then Throw New InvalidOperationException("Nothing has been copied.")
            If Paste Is Nothing OrElse CInt(Paste) <> XlPasteType.xlPasteFormats Then Throw New NotSupportedException("Only xlPasteFormats is available.")
            Dim src As Range = _copied
            Dim last = src.Bounds()
            For r = src.R1 To last.Item1
                For c = src.C1 To last.Item2
                    Dim style As ICellStyle = src.Sheet.GetCell(r, c, True).CellStyle
                    If src.Sheet.Parent IsNot Sheet.Parent Then
                        style = Sheet.Parent.Styled(style, "from" & src.Sheet.Parent.GetHashCode(), Nothing)
                    End If
                    Sheet.GetCell(R1 + r - src.R1, C1 + c - src.C1, True).CellStyle = style
                Next
            Next
            Sheet.Parent.Dirty = True
        End Sub

        ''' <summary>Inserts as many whole rows as this range spans, shifting the rows below down.</summary>
        Public Sub Insert(Optional Shift As Object = Nothing, Optional CopyOrigin As Object = Nothing)
            Dim sh As ISheet = Sheet.Sheet
            If R1 - 1 <= sh.LastRowNum Then sh.ShiftRows(R1 - 1, sh.LastRowNum, R2 - R1 + 1, True, False)
            Sheet.Parent.Dirty = True
        End Sub

        ''' <summary>Selecting changes nothing in a file.</summary>
        Public Sub [Select]()
        End Sub

        ''' <summary>Marks the columns; they are sized when the workbook is written.</summary>
        Public Sub AutoFit()
            For c = C1 To Math.Min(C2, Worksheet.MaxCols)
                Sheet.MarkAutoFit(c)
            Next
        End Sub

        ''' <summary>Last row and column of this range that can hold data (whole rows/columns stop at the used area).</summary>
        Private Function Bounds() As Tuple(Of Integer, Integer)
            Dim lastR As Integer = R2, lastC As Integer = C2
            If lastR > R1 Then lastR = Math.Max(R1, Math.Min(lastR, Sheet.Sheet.LastRowNum + 1))
            If lastC > C1 Then lastC = Math.Max(C1, Math.Min(lastC, Sheet.UsedColumns()))
            Return Tuple.Create(lastR, lastC)
        End Function

        ''' <summary>Runs a change on every cell of the range, creating the cells.</summary>
        Friend Sub ForCells(change As Action(Of ICell))
            Dim last = Bounds()
            For r = R1 To last.Item1
                For c = C1 To last.Item2
                    change(Sheet.GetCell(r, c, True))
                Next
            Next
            Sheet.Parent.Dirty = True
        End Sub
    End Class

    Public Class Font
        Private ReadOnly _range As Range

        Friend Sub New(range As Range)
            _range = range
        End Sub

        Public Property Bold As Object
            Get
                Dim cell As ICell = _range.Sheet.GetCell(_range.R1, _range.C1, False)
                Return cell IsNot Nothing AndAlso cell.CellStyle.GetFont(_range.Sheet.Parent.Book).IsBold
            End Get
            Set(v As Object)
                Dim bold As Boolean = CBool(v)
                Dim book As IWorkbook = _range.Sheet.Parent.Book
                _range.ForCells(Sub(cell)
                                cell.CellStyle = _range.Sheet.Parent.Styled(cell.CellStyle, "bold" & bold,
                                    Sub(s)
                                        Dim f As IFont = s.GetFont(book)
                                        Dim nf As IFont = book.FindFont(bold, f.Color, CShort(f.FontHeight), f.FontName, f.IsItalic, f.IsStrikeout, f.TypeOffset, f.Underline)
                                        If nf Is Nothing Then
                                            nf = book.CreateFont()
                                            nf.CloneStyleFrom(f)
                                            nf.IsBold = bold
                                        End If
                                        s.SetFont(nf)
                                    End Sub)
                            End Sub)
            End Set
        End Property
    End Class

End Namespace
