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

End Class
