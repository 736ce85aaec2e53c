Imports Microsoft.Office.Interop.Excel
Imports System.Runtime.InteropServices

Public Class ExcelSubs

    ''' <summary>
    ''' Creating the application class starts a spreadsheet instance the first time ExcelSubs is
    ''' used.
    ''' </summary>
    Public Shared ExcelApplication As Microsoft.Office.Interop.Excel.Application = New Microsoft.Office.Interop.Excel.ApplicationClass
    Public Shared ExcelWorkbook As Microsoft.Office.Interop.Excel.Workbook

    <DllImport("user32", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True)>
    Public Shared Function GetWindowThreadProcessId(ByVal hWnd As Integer, ByRef lpdwProcessId As IntPtr) As IntPtr
    End Function

    Public Shared ExcelProcess As Process
    Public Shared ProcessID As Long

    Public Shared Sub CheckExcelProccess()

        ' Any failure skips silently, so ExcelProcess can remain Nothing or keep its previous
        ' value.
        On Error Resume Next

        Dim hWnd As Integer = ExcelApplication.Hwnd

        GetWindowThreadProcessId(hWnd, ProcessID)

        ExcelProcess = Process.GetProcessById(ProcessID)

        ' Without user32 (Linux) the spreadsheet stand-in runs inside the program's own process.
        If ExcelProcess Is Nothing Then ExcelProcess = Process.GetCurrentProcess()

    End Sub

    ''' <summary>Closes an upload workbook without saving; Nothing is left alone.</summary>
    Public Shared Sub CloseUploadBook(ByVal Book As Microsoft.Office.Interop.Excel.Workbook)
        On Error Resume Next
        If Book IsNot Nothing Then Book.Close(False)
    End Sub

    ''' <summary>Puts a report grid into a new workbook: bold headers in row 1, then the rows as the
    ''' grid shows them; Caption titles the error message.</summary>
    Public Shared Sub ExportGridToExcel(ByVal DG_Report As DataGridView, ByVal Caption As String)
        Try
            ExcelApplication.Visible = True
            ExcelWorkbook = ExcelApplication.Workbooks.Add
            Dim ExcelSheet As Worksheet = ExcelWorkbook.ActiveSheet
            For c = 0 To DG_Report.Columns.Count - 1
                ExcelSheet.Cells(1, c + 1).Value = DG_Report.Columns(c).HeaderText
                ExcelSheet.Cells(1, c + 1).font.bold = True
            Next
            ' Cells go in as the grid shows them (formatted), row r of the grid in sheet row r + 2.
            For r = 0 To DG_Report.Rows.Count - 1
                For c = 0 To DG_Report.Columns.Count - 1
                    If DG_Report.Item(c, r).Value Is Nothing Then
                        ExcelSheet.Cells(r + 2, c + 1).Value = ""
                    Else
                        ExcelSheet.Cells(r + 2, c + 1).Value = DG_Report.Item(c, r).FormattedValue.ToString()
                    End If
                Next
            Next
            For c = 0 To DG_Report.Columns.Count - 1
                ExcelSheet.Columns(c + 1).AutoFit()
            Next
            ExcelApplication.Visible = True
            ExcelApplication.UserControl = True
        Catch ex As Exception
            MsgBox("An error has occurred. Please try again later!", , Caption)
        End Try
    End Sub

End Class
