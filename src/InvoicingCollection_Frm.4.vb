' Keeps an invoicing report grid in step with its filter controls: date range, date-basis radio
' buttons, customer, status, job and salesperson combos, and a three-part wildcard filter of
' field, operator and criteria. Most change handlers call Run only while both the shared
' AutoRefresh and FormLoaded flags are True, whereas the Enter key and the Run button call it
' directly. ResetFilter and Reset switch AutoRefresh off while they set many controls, so the
' change events they raise do not each start a refresh. The grid can be copied into a new Excel
' workbook, and the three print buttons fill shared print fields before opening setup, preview or
' print.
Imports Microsoft.Office.Interop.Excel
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Data.OleDb
Imports System.Data

Partial Public Class InvoicingCollection_Frm
    Inherits System.Windows.Forms.Form

    Public Sub ResetFilter()
        'On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then
            ' Turning AutoRefresh off first stops the ValueChanged, CheckedChanged and
            ' SelectedIndexChanged events raised by the assignments below from each calling Run;
            ' the flag is restored only after all controls are set.
            AutoRefresh = False
            ' Keeps the year of the current From date but moves it to the first of January, so a
            ' mid-year From date becomes the start of that same year.
            FromDate_Dtp.Text = ("01/01/" & Year(FromDate_Dtp.Text))
            ToDate_Dtp.Text = Today
            TransDate_Rbn.Checked = True
            Customer_Cbx.Text = ""
            Status_Cbx.Text = ""
            Job_Cbx.Text = ""
            Salesperson_Cbx.Text = ""
            ' ResetFilter only clears the grid and never calls Run, so the report stays empty
            ' until the next refresh.
            DG_Report.Rows.Clear()
            AutoRefresh = True
        Else
            ' The handlers already skip Run on this path because one of the two flags is off, so
            ' the same assignments run without toggling AutoRefresh.
            FromDate_Dtp.Text = ("01/01/" & Year(FromDate_Dtp.Text))
            ToDate_Dtp.Text = Today
            TransDate_Rbn.Checked = True
            Customer_Cbx.Text = ""
            Status_Cbx.Text = ""
            Job_Cbx.Text = ""
            Salesperson_Cbx.Text = ""
            DG_Report.Rows.Clear()
        End If
    End Sub
    Private Sub DocDate_Rbn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then
            Call Run()
        End If
    End Sub
    Private Sub DueDate_Rbn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DueDate_Rbn.CheckedChanged
        'On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then
            Call Run()
        End If
    End Sub
    Private Sub TransDate_Rbn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransDate_Rbn.CheckedChanged
        'On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then
            Call Run()
        End If
    End Sub

    Private Sub Job_Cbx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        'On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            Call Run()
        End If
    End Sub
    Private Sub Job_Cbx_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then
            Call Run()
        End If
    End Sub
    Private Sub Salesperson_Cbx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        'On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            Call Run()
        End If
    End Sub
    Private Sub Salesperson_Cbx_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then
            Call Run()
        End If
    End Sub
    Private Sub FromDate_Dtp_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FromDate_Dtp.ValueChanged
        'On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then
            Call Run()
        End If
    End Sub
    Private Sub ToDate_Dtp_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToDate_Dtp.ValueChanged
        'On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then
            Call Run()
        End If
    End Sub

    Private Sub WildCard_Cbx_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Rebuilds the operator list to suit the chosen field: ID and number fields get equality
    ''' tests, text fields get Is and Contains forms, and Total gets comparisons. A field name not
    ''' listed leaves the old operators in place, and Run happens only once field, operator and
    ''' criteria are all non-empty.
    ''' </summary>
    Private Sub WildCard_Cbx_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'On Error Resume Next
        If WildCard_Cbx.Text = "Invoice ID" Or _
        WildCard_Cbx.Text = "Order ID" Or _
        WildCard_Cbx.Text = "Order No." Or _
        WildCard_Cbx.Text = "Invoice No." Then
            WCOperator_Cbx.Items.Clear()
            WCOperator_Cbx.Items.Add("=")
            WCOperator_Cbx.Items.Add("Not =")
        ElseIf WildCard_Cbx.Text = "Customer" Or WildCard_Cbx.Text = "Status" Or WildCard_Cbx.Text = "Trans. Description" Then
            WCOperator_Cbx.Items.Clear()
            WCOperator_Cbx.Items.Add("Is")
            WCOperator_Cbx.Items.Add("Is not")
            WCOperator_Cbx.Items.Add("Contains")
            WCOperator_Cbx.Items.Add("Doesn't contain")
        ElseIf WildCard_Cbx.Text = "Total" Then
            WCOperator_Cbx.Items.Clear()
            WCOperator_Cbx.Items.Add("=")
            WCOperator_Cbx.Items.Add(">")
            WCOperator_Cbx.Items.Add("<")
        ElseIf WildCard_Cbx.Text = "" Then
            WCOperator_Cbx.Items.Clear()
        End If
        If AutoRefresh = True And FormLoaded = True Then
            If WildCard_Cbx.Text <> "" And WCOperator_Cbx.Text <> "" And WCCriteria_Txt.Text <> "" Then
                Call Run()
            End If
        End If
    End Sub
    ''' <summary>
    ''' For numeric fields, keystrokes are limited to digits, one decimal point, Backspace, Enter
    ''' and Escape; setting Handled to True discards the key. For example, with "12.5" already typed
    ''' a second "." is dropped, and with "0" already typed another "0" is dropped because the text
    ''' starts with "0". Other fields accept any key.
    ''' </summary>
    Private Sub WCCriteria_Txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'On Error Resume Next
        If WildCard_Cbx.Text = "Total" Or WildCard_Cbx.Text = "Order No." Or WildCard_Cbx.Text = "Invoice No." Then
            If Not Char.IsDigit(e.KeyChar) Then
                If e.KeyChar = "." Then
                    If InStr(WCCriteria_Txt.Text, ".", CompareMethod.Text) <> 0 Then
                        e.Handled = True
                    Else
                        e.Handled = False
                    End If
                ElseIf e.KeyChar = Chr(Keys.Back) Or e.KeyChar = Chr(Keys.Enter) Then
                    e.Handled = False
                ElseIf e.KeyChar = Chr(Keys.Escape) Then
                    e.Handled = False
                Else
                    e.Handled = True
                End If
            Else
                ' A "0" typed when the text does not start with "0" leaves Handled at its default
                ' of False, so the digit is accepted; the test looks at the existing text, not at
                ' the caret position.
                If e.KeyChar = "0" Then
                    If WCCriteria_Txt.Text.StartsWith("0") Then
                        e.Handled = True
                    End If
                Else
                    e.Handled = False
                End If
            End If
        End If
    End Sub
    Private Sub WCCriteria_Txt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then
            If WildCard_Cbx.Text <> "" And WCOperator_Cbx.Text <> "" And WCCriteria_Txt.Text <> "" Then
                Call Run()
            End If
        End If
    End Sub

    Private Sub Status_Cbx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Status_Cbx.Click

    End Sub

    ''' <summary>
    ''' Copies only the visible grid columns into a new workbook: x is the 1-based Excel column and
    ''' advances only for visible columns, so hidden grid columns leave no gaps. Any error jumps to
    ''' the handler at the end, which leaves whatever was already written in the sheet.
    ''' </summary>
    Private Sub ExportToExcel_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToExcel_Btm.Click
        On Error GoTo Err_Handler

        Dim x As Integer
        Dim y As Integer
        Dim z As Integer

        ' Excel is shown before writing, so the user sees the sheet fill in as the rows are
        ' copied.
        ExcelApplication.Visible = True
        ExcelWorkbook = ExcelApplication.Workbooks.Add
        Dim ExcelWorksheet As Worksheet = ExcelWorkbook.ActiveSheet

        ' Write the columns out first '
        z = 0
        ' Row 1 holds the header text in bold; z walks every grid column while x counts only the
        ' visible ones.
        For y = 0 To DG_Report.Columns.Count - 1
            If DG_Report.Columns(z).Visible = True Then
                x = x + 1
                ExcelWorksheet.Cells(1, x).Value = DG_Report.Columns(z).HeaderText
                ExcelWorksheet.Cells(1, x).font.bold = True
            End If
            z = z + 1
        Next y

        ExcelWorksheet.Rows(2).select

        ' Now loop thru DataGridView and insert the values on all the cells '
        x = 0
        ' Grid row y is written to sheet row y + 2, because Excel rows start at 1 and row 1 holds
        ' the headers; grid row 0 therefore lands in row 2.
        For y = 0 To DG_Report.Rows.Count - 1
            z = 0
            x = 0
            For z = 0 To DG_Report.Columns.Count - 1
                If DG_Report.Columns(z).Visible = True Then
                    x = x + 1
                    ' Empty cells are written as empty text; other cells receive the grid's
                    ' FormattedValue as a string, so Excel gets the text shown on screen rather
                    ' than the underlying value.
                    If DG_Report.Item(z, y).Value Is Nothing Then
                        ExcelWorksheet.Cells(y + 2, x).value = ""
                    Else
                        ExcelWorksheet.Cells(y + 2, x).value = DG_Report.Item(z, y).FormattedValue.ToString
                    End If
                End If
            Next z
        Next y

        ' AutoSize the Columns '
        x = 0
        ' Walks the grid columns again with the same visible-only counting, so each AutoFit lands
        ' on the Excel column that received that grid column.
        For y = 0 To DG_Report.Columns.Count - 1
            If DG_Report.Columns(y).Visible = True Then
                x = x + 1
                ExcelWorksheet.Columns(x).AutoFit()
            End If
        Next y

        ExcelApplication.Visible = True
        ' UserControl set to True leaves the workbook and Excel under the user's control after the
        ' export ends.
        ExcelApplication.UserControl = True

        Exit Sub

' A single generic message covers every failure, whether Excel cannot start or a cell write fails.
Err_Handler:
        MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)
    End Sub
    ''' <summary>
    ''' Each of the three print buttons sets the same six shared values from this form (grid,
    ''' document type, upper-cased caption, Type_Cbx text and the two date texts) before opening its
    ''' dialog, so a change to one button should be copied to the others.
    ''' </summary>
    Private Sub PageSetup_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSetup_Btm.Click
        'On Error Resume Next
        GridToPrint = DG_Report
        DocType = "Analysis"
        ReportName = UCase(Me.Text)
        ReportBy = Type_Cbx.Text
        FromPeriod = FromDate_Dtp.Text
        ToPeriod = ToDate_Dtp.Text
        PageSetup_Frm.ShowDialog()
    End Sub
    Private Sub PrintPreview_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreview_Btm.Click
        'On Error Resume Next
        GridToPrint = DG_Report
        DocType = "Analysis"
        ReportName = UCase(Me.Text)
        ReportBy = Type_Cbx.Text
        FromPeriod = FromDate_Dtp.Text
        ToPeriod = ToDate_Dtp.Text

        InitiatePrintPreview()
    End Sub
    Private Sub Print_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Print_Btm.Click
        'On Error Resume Next
        GridToPrint = DG_Report
        DocType = "Analysis"
        ReportName = UCase(Me.Text)
        ReportBy = Type_Cbx.Text
        FromPeriod = FromDate_Dtp.Text
        ToPeriod = ToDate_Dtp.Text

        InitiatePrintDialog()
    End Sub

    Private Sub DG_Report_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Report.CellContentClick

    End Sub

    Private Sub NoDate_Rbn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoDate_Rbn.CheckedChanged
        'On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then
            Call Run()
        End If
    End Sub

    Private Sub WCCriteria_Txt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WCCriteria_Txt.Click

    End Sub
    Private Sub Status_Cbx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Status_Cbx.KeyDown
        'On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            Call Run()
        End If
    End Sub

    ''' <summary>
    ''' Enter refreshes at once whatever the state of AutoRefresh, so a typed job can be applied
    ''' even with automatic refresh off.
    ''' </summary>
    Private Sub ToolStripComboBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Job_Cbx.KeyDown
        'On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            Call Run()
        End If
    End Sub

    Private Sub ToolStripComboBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Job_Cbx.SelectedIndexChanged
        'On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then
            Call Run()
        End If
    End Sub
    Private Sub Customer_Cbx_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Customer_Cbx.KeyDown
        'On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            Call Run()
        End If
    End Sub
    ''' <summary>
    ''' Leaving the customer combo refreshes the report, which also applies a name typed without
    ''' pressing Enter or picking from the list.
    ''' </summary>
    Private Sub Customer_Cbx_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Customer_Cbx.LostFocus
        'On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then
            Call Run()
        End If
    End Sub

    Private Sub Customer_Cbx_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Customer_Cbx.SelectedIndexChanged
        'On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then
            Call Run()
        End If
    End Sub
    Private Sub Salesperson_Cbx_KeyDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Salesperson_Cbx.KeyDown
        'On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            Call Run()
        End If
    End Sub

    Private Sub Salesperson_Cbx_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Salesperson_Cbx.LostFocus
        'On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then
            Call Run()
        End If
    End Sub
    Private Sub Salesperson_Cbx_SelectedIndexChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Salesperson_Cbx.SelectedIndexChanged
        'On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then
            Call Run()
        End If
    End Sub
    ''' <summary>
    ''' Besides rebuilding the operator list as above, clearing the field also empties the criteria
    ''' text. Run is called here even when operator or criteria are empty, so choosing or clearing a
    ''' field refreshes the report straight away.
    ''' </summary>
    Private Sub WildCard_Cbx_SelectedIndexChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles WildCard_Cbx.SelectedIndexChanged
        'On Error Resume Next
        If WildCard_Cbx.Text = "Invoice ID" Or _
        WildCard_Cbx.Text = "Order ID" Or _
        WildCard_Cbx.Text = "Order No." Or _
        WildCard_Cbx.Text = "Invoice No." Or _
        WildCard_Cbx.Text = "Receipt ID" Or _
        WildCard_Cbx.Text = "Receipt ID" Then
            WCOperator_Cbx.Items.Clear()
            WCOperator_Cbx.Items.Add("=")
            WCOperator_Cbx.Items.Add("Not =")
        ElseIf WildCard_Cbx.Text = "Customer" Or WildCard_Cbx.Text = "Status" Or WildCard_Cbx.Text = "Trans. Description" Then
            WCOperator_Cbx.Items.Clear()
            WCOperator_Cbx.Items.Add("Is")
            WCOperator_Cbx.Items.Add("Is not")
            WCOperator_Cbx.Items.Add("Contains")
            WCOperator_Cbx.Items.Add("Doesn't contain")
        ElseIf WildCard_Cbx.Text = "Total" Then
            WCOperator_Cbx.Items.Clear()
            WCOperator_Cbx.Items.Add("=")
            WCOperator_Cbx.Items.Add(">")
            WCOperator_Cbx.Items.Add("<")
        ElseIf WildCard_Cbx.Text = "" Then
            WCOperator_Cbx.Items.Clear()
            ' The TextChanged event raised here does not run the report, because its handler needs
            ' a non-empty field and the field text is now empty.
            WCCriteria_Txt.Text = ""

        End If
        If AutoRefresh = True And FormLoaded = True Then
            Call Run()
        End If
    End Sub
    ''' <summary>
    ''' A new operator refreshes only when field and criteria are already filled, so choosing an
    ''' operator before typing a value does no work.
    ''' </summary>
    Private Sub WCOperator_Cbx_SelectedIndexChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles WCOperator_Cbx.SelectedIndexChanged
        'On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then
            If WildCard_Cbx.Text <> "" And WCOperator_Cbx.Text <> "" And WCCriteria_Txt.Text <> "" Then
                Call Run()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Applies the same numeric key filter for Total, Order No. and Invoice No. as described above.
    ''' </summary>
    Private Sub WCCriteria_Txt_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles WCCriteria_Txt.KeyPress
        'On Error Resume Next
        If WildCard_Cbx.Text = "Total" Or WildCard_Cbx.Text = "Order No." Or WildCard_Cbx.Text = "Invoice No." Then
            If Not Char.IsDigit(e.KeyChar) Then
                If e.KeyChar = "." Then
                    If InStr(WCCriteria_Txt.Text, ".", CompareMethod.Text) <> 0 Then
                        e.Handled = True
                    Else
                        e.Handled = False
                    End If
                ElseIf e.KeyChar = Chr(Keys.Back) Or e.KeyChar = Chr(Keys.Enter) Then
                    e.Handled = False
                ElseIf e.KeyChar = Chr(Keys.Escape) Then
                    e.Handled = False
                Else
                    e.Handled = True
                End If
            Else
                If e.KeyChar = "0" Then
                    If WCCriteria_Txt.Text.StartsWith("0") Then
                        e.Handled = True
                    End If
                Else
                    e.Handled = False
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unlike the operator handler, this one does not need the criteria to be non-empty, so every
    ''' keystroke refreshes, and deleting the last character refreshes the report with an empty
    ''' criterion.
    ''' </summary>
    Private Sub WCCriteria_Txt_TextChanged1(ByVal sender As Object, ByVal e As System.EventArgs) Handles WCCriteria_Txt.TextChanged
        'On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then
            If WildCard_Cbx.Text <> "" And WCOperator_Cbx.Text <> "" Then
                Call Run()
            End If
        End If
    End Sub

    Private Sub OrderBy_Cbx_SelectedIndexChanged1(ByVal sender As Object, ByVal e As System.EventArgs)
        'On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then
            Call Run()
        End If
    End Sub
    ''' <summary>
    ''' After a manual refresh, an empty grid is reported on the main form's status label with a
    ''' beep; the InfoTimer is enabled each time, while the automatic refresh paths give no such
    ''' notice.
    ''' </summary>
    Private Sub Refresh_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'On Error Resume Next
        Call Run()
        If DG_Report.RowCount = 0 Then
            NewInfo = "No records were found! Please check your selections and try again."
            Main_Frm.Status_Lbl.Text = NewInfo
            Main_Frm.InfoTimer.Enabled = True
            Console.Beep()
        End If
    End Sub
    Private Sub Reset_Btm_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call Reset()
    End Sub

    ''' <summary>
    ''' Unlike ResetFilter, Reset sets the From date to the FromDate value, also clears the wildcard
    ''' controls and the sort label, and calls Run once at the end, so the grid is filled again with
    ''' the default filters.
    ''' </summary>
    Public Sub Reset()
        'On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then
            AutoRefresh = False
            FromDate_Dtp.Text = FromDate
            ToDate_Dtp.Text = Today
            TransDate_Rbn.Checked = True
            Customer_Cbx.Text = ""
            Status_Cbx.Text = ""
            Job_Cbx.Text = ""
            Salesperson_Cbx.Text = ""
            WildCard_Cbx.Text = ""
            ' Clearing the operator items leaves WCOperator_Cbx with no choices until a wildcard
            ' field is picked again.
            WCOperator_Cbx.Items.Clear()
            WCCriteria_Txt.Text = ""
            Sort_Btm.Text = "Trans Date"
            DG_Report.Rows.Clear()
            ' Run is called while AutoRefresh is still False, so the only refresh during the reset
            ' is this explicit one; the flag is turned back on afterwards.
            Call Run()
            AutoRefresh = True
        Else
            FromDate_Dtp.Text = FromDate
            ToDate_Dtp.Text = Today
            TransDate_Rbn.Checked = True
            Customer_Cbx.Text = ""
            Status_Cbx.Text = ""
            Job_Cbx.Text = ""
            Salesperson_Cbx.Text = ""
            WildCard_Cbx.Text = ""
            WCOperator_Cbx.Items.Clear()
            WCCriteria_Txt.Text = ""
            DG_Report.Rows.Clear()
            Sort_Btm.Text = "Trans Date"
            Call Run()

        End If
    End Sub
    Private Sub Reset_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Reset_Btm.Click
        Reset()
    End Sub

    ''' <summary>
    ''' Because the test also needs FormLoaded, a click before the form has loaded always turns
    ''' automatic refresh on. The button's checked state and tooltip are set to match the new flag
    ''' value.
    ''' </summary>
    Private Sub AutoRefresh_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoRefresh_Btm.Click
        'On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then
            AutoRefresh = False
            AutoRefresh_Btm.Checked = False
            AutoRefresh_Btm.ToolTipText = "Turn Automatic Refresh On"
        Else
            AutoRefresh = True
            AutoRefresh_Btm.Checked = True
            AutoRefresh_Btm.ToolTipText = "Turn Automatic Refresh Off"
        End If
    End Sub

    Private Sub Refresh_Btm_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Run_Btm.Click
        'On Error Resume Next
        Call Run()
        ' Gives the same empty-result notice as the other refresh handler: status text on the main
        ' form, InfoTimer enabled and a console beep.
        If DG_Report.RowCount = 0 Then
            NewInfo = "No records were found! Please check your selections and try again."
            Main_Frm.Status_Lbl.Text = NewInfo
            Main_Frm.InfoTimer.Enabled = True
            Console.Beep()
        End If
    End Sub

End Class
