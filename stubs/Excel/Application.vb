' Stand-in for Microsoft Office Excel interop (Microsoft.Office.Interop.Excel): the application,
' its workbook collection and the enums the program uses. It works through NPOI (.xls files)
' instead of a running spreadsheet program.
Imports System.IO
Imports NPOI.SS.UserModel

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' There is no spreadsheet window to show. Setting Visible to True "shows" the open
    ''' workbooks that have changes nobody saved: each is written as an .xls file under the
    ''' system temp folder, where any spreadsheet program can open it.
    ''' </summary>
    Public Class Application
        Private _visible As Boolean

        Public Sub New()
            Workbooks = New Workbooks()
        End Sub

        Public ReadOnly Property Workbooks As Workbooks
        Public Property UserControl As Boolean
        Public Property WindowState As XlWindowState = XlWindowState.xlNormal

        ''' <summary>No window exists, so there is no window handle.</summary>
        Public ReadOnly Property Hwnd As Integer
            Get
                Return 0
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If value Then Workbooks.Show()
            End Set
        End Property

        ''' <summary>Closes every workbook without saving.</summary>
        Public Sub Quit()
            Workbooks.CloseAll()
        End Sub
    End Class

    Public Class ApplicationClass
        Inherits Application
    End Class

    Public Class Workbooks
        Private ReadOnly _open As New List(Of Workbook)
        Private _books As Integer

        Friend Sub New()
        End Sub

        ''' <summary>
        ''' Add() makes a blank one-sheet workbook "BookN". Add(path) makes an unsaved copy of
        ''' that file, named like the file with a number after it.
        ''' </summary>
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            Dim wb As Workbook
            _books += 1
            If TypeOf Template Is String Then
                Dim file As String = FixPath(CStr(Template))
                wb = New Workbook(Me, Load(file), Path.GetFileNameWithoutExtension(file) & _books, Nothing, False)
            Else
                Dim book As New NPOI.HSSF.UserModel.HSSFWorkbook()
                book.CreateSheet("Sheet1")
                wb = New Workbook(Me, book, "Book" & _books, Nothing, False)
            End If
            _open.Add(wb)
            Return wb
        End Function

        ''' <summary>Opens the file itself. Only Filename and ReadOnly are acted on.</summary>
        Public Function Open(Filename As String, Optional UpdateLinks As Object = Nothing, Optional [ReadOnly] As Object = Nothing,
                             Optional Format As Object = Nothing, Optional Password As Object = Nothing, Optional WriteResPassword As Object = Nothing,
                             Optional IgnoreReadOnlyRecommended As Object = Nothing, Optional Origin As Object = Nothing, Optional Delimiter As Object = Nothing,
                             Optional Editable As Object = Nothing, Optional Notify As Object = Nothing, Optional Converter As Object = Nothing,
                             Optional AddToMru As Object = Nothing, Optional Local As Object = Nothing, Optional CorruptLoad As Object = Nothing) As Workbook
            Dim file As String = FixPath(Filename)
            Dim isReadOnly As Boolean = TypeOf [ReadOnly] Is Boolean AndAlso CBool([ReadOnly])
            Dim wb As New Workbook(Me, Load(file), Path.GetFileName(file), file, isReadOnly)
            _open.Add(wb)
            Return wb
        End Function

        Friend Sub Remove(wb As Workbook)
            _open.Remove(wb)
        End Sub

        Friend Sub CloseAll()
            For Each wb In _open.ToArray()
                wb.Close(False)
            Next
        End Sub

        ''' <summary>Writes each workbook with unsaved changes to the temp folder.</summary>
        Friend Sub Show()
            For Each wb In _open
                If wb.Dirty Then
                    If wb.ShowPath Is Nothing Then
                        Dim baseName As String = Path.GetFileNameWithoutExtension(wb.Name)
                        Dim n As Integer = 1
                        wb.ShowPath = Path.Combine(Path.GetTempPath(), baseName & ".xls")
                        Do While File.Exists(wb.ShowPath)
                            n += 1
                            wb.ShowPath = Path.Combine(Path.GetTempPath(), baseName & " (" & n & ").xls")
                        Loop
                    End If
                    wb.Write(wb.ShowPath)
                End If
            Next
        End Sub

        ''' <summary>The program builds paths with backslashes.</summary>
        Friend Shared Function FixPath(p As String) As String
            If Path.DirectorySeparatorChar = "/"c Then Return p.Replace("\"c, "/"c)
            Return p
        End Function

        Private Shared Function Load(file As String) As IWorkbook
            Using fs As New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Return WorkbookFactory.Create(fs)
            End Using
        End Function
    End Class

    Public Enum Constants
        xlFormats = -4122
        xlNone = -4142
        xlLeft = -4131
    End Enum

    Public Enum XlPasteType
        xlPasteFormats = -4122
    End Enum

    Public Enum XlPasteSpecialOperation
        xlPasteSpecialOperationNone = -4142
    End Enum

    Public Enum XlFixedFormatType
        xlTypePDF = 0
    End Enum

    Public Enum XlFixedFormatQuality
        xlQualityStandard = 0
    End Enum

    Public Enum XlWindowState
        xlMaximized = -4137
        xlNormal = -4143
    End Enum

    ''' <summary>Only imported by the program.</summary>
    Public Enum XlBorderWeight
        xlThin = 2
    End Enum

End Namespace
