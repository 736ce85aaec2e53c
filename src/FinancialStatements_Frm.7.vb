Imports ADODB

Partial Public Class FinancialStatements_Frm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the report grid from DG_Details, one report row per detail row at the same index,
    ''' for one period: the month of Month_Cbx, or the span of Predefined_Cbx (by month when
    ''' ShowMonths_Chx is checked, by quarter for "FY/Quarters", with a Total column). Balance
    ''' sheet rows (LevelA 0) read the cumulative Balances at the end of the period, profit and loss
    ''' rows the Movements of the period (Balances too when YTD_Chx is checked). Rows of level -1 are
    ''' worked out from the accounts under 5, 4, 6 and 7 as in ComparativeAnalysis_Frm.
    ''' </summary>
    Public Sub Run()
        On Error GoTo Err_Handler
        Dim cnn As New ADODB.Connection
        Dim Headers As New List(Of String)
        Dim Spans As New List(Of Integer())
        Dim Prefixes() As String = {"5", "4", "6", "7"}
        Dim Sums(3)() As Decimal
        Dim Vals(12) As Decimal
        Dim First, Last, i, j, m As Integer
        Dim SearchTable, accTitle As String
        Dim AllZero As Boolean

        If FiscalYear_Cbx.Text = "" Or FiscalYear_Cbx.Text = "...Setup..." Then Exit Sub
        If ShowAsCurr = True Then
            NumFormat = "c" & Decimals
        Else
            NumFormat = "n" & Decimals
        End If

        If Month_Rbt.Checked Then
            First = Month_Cbx.SelectedIndex + 1
            Last = First
        Else
            Select Case Predefined_Cbx.Text
                Case "Q1" : First = 1 : Last = 3
                Case "Q2" : First = 4 : Last = 6
                Case "Q3" : First = 7 : Last = 9
                Case "Q4" : First = 10 : Last = 12
                Case "H1" : First = 1 : Last = 6
                Case "H2" : First = 7 : Last = 12
                Case "FY", "FY/Quarters" : First = 1 : Last = 12
            End Select
        End If
        If First < 1 Then Exit Sub
        If PredefinedDate_Rbt.Checked And Predefined_Cbx.Text = "FY/Quarters" Then
            For j = 1 To 4
                Headers.Add("Q" & j)
                Spans.Add(New Integer() {j * 3 - 2, j * 3})
            Next
        ElseIf ShowMonths_Chx.Checked And Last > First Then
            For m = First To Last
                Headers.Add(InitialSettings.FYMthsName(m))
                Spans.Add(New Integer() {m, m})
            Next
        End If
        If Spans.Count > 0 Then
            Headers.Add("Total")
        ElseIf Month_Rbt.Checked Then
            Headers.Add(Month_Cbx.Text)
        Else
            Headers.Add(Predefined_Cbx.Text)
        End If
        Spans.Add(New Integer() {First, Last})

        With DG_Report
            .Rows.Clear()
            .Columns.Clear()
            .Columns.Add("Account", "Account")
            .Columns(0).Width = 250
            For j = 0 To Headers.Count - 1
                .Columns.Add("Col" & j, Headers(j))
                .Columns(j + 1).DefaultCellStyle.Format = NumFormat
                If ReportNumAlignment = "Right" Then
                    .Columns(j + 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                ElseIf ReportNumAlignment = "Left" Then
                    .Columns(j + 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                Else
                    .Columns(j + 1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                End If
                .Columns(j + 1).HeaderCell.Style.Alignment = .Columns(j + 1).DefaultCellStyle.Alignment
            Next
            For j = 0 To .Columns.Count - 1
                .Columns(j).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(j).HeaderCell.Style.BackColor = Color.LightSteelBlue
            Next

            ' Levels 0 to 3 indent by 0, 2, 4 and 5 spaces; a worked-out line (-1) shows its label
            ' alone. Group rows show "-" in the row header when expanded (column 7 "Y"), else "+".
            For i = 0 To DG_Details.Rows.Count - 1
                .Rows.Add()
                If ShowAccountID_Chx.Checked = True And DG_Details.Item(4, i).Value <> -1 Then
                    accTitle = DG_Details.Item(0, i).Value & " - "
                Else
                    accTitle = ""
                End If
                Select Case DG_Details.Item(4, i).Value
                    Case 1 : accTitle = "  " & accTitle
                    Case 2 : accTitle = "    " & accTitle
                    Case 3 : accTitle = "     " & accTitle
                End Select
                .Item(0, i).Value = accTitle & DG_Details.Item(1, i).Value
                If DG_Details.Item(5, i).Value = "Group" Then
                    If DG_Details.Item(7, i).Value = "Y" Then
                        .Rows(i).HeaderCell.Value = "-"
                    Else
                        .Rows(i).HeaderCell.Value = "+"
                    End If
                End If
            Next

            If .Rows.Count > 0 Then
                cnn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=" & DBPass
                cnn.Open()
                If YTD_Chx.Checked Then
                    SearchTable = "Balances"
                Else
                    SearchTable = "Movements"
                End If
                For j = 0 To 3
                    Sums(j) = PeriodValues(cnn, SearchTable, Prefixes(j))
                Next
                For i = 0 To .Rows.Count - 1
                    If DG_Details.Item(4, i).Value = -1 Then
                        ' Gross margin = 5 - 4, net income before tax = that - 6, after tax = that - 7.
                        If YTD_Chx.Checked Then SearchTable = "Balances" Else SearchTable = "Movements"
                        Vals = New Decimal(12) {}
                        For m = 0 To 12
                            Vals(m) = Sums(0)(m) - Sums(1)(m)
                            If DG_Details.Item(1, i).Value <> "Gross Margin" Then Vals(m) = Vals(m) - Sums(2)(m)
                            If DG_Details.Item(1, i).Value = "Net Income After Tax" Then Vals(m) = Vals(m) - Sums(3)(m)
                        Next
                    Else
                        If DG_Details.Item(3, i).Value = 0 Or YTD_Chx.Checked Then
                            SearchTable = "Balances"
                        Else
                            SearchTable = "Movements"
                        End If
                        Vals = PeriodValues(cnn, SearchTable, DG_Details.Item(0, i).Value)
                    End If
                    AllZero = True
                    For j = 0 To Spans.Count - 1
                        .Item(j + 1, i).Value = SpanValue(Vals, SearchTable, Spans(j)(0), Spans(j)(1))
                        If .Item(j + 1, i).Value <> 0 Then AllZero = False
                    Next
                    ' Rows of a zero period are left out of sight; they stay in the grid so that
                    ' row i still matches DG_Details row i.
                    If ExcludeZeros And AllZero And DG_Details.Item(4, i).Value > 0 Then
                        .CurrentCell = Nothing
                        .Rows(i).Visible = False
                    End If
                Next
                cnn.Close()
            End If

            If Not .CurrentCell Is Nothing Then
                .CurrentCell.Selected = False
                .CurrentCell = Nothing
            End If
        End With
        RefreshColor()
        Exit Sub
' If the database no longer answers, the form is disposed instead of showing a message.
Err_Handler:
        If cnn.State = ADODB.ObjectStateEnum.adStateOpen Then cnn.Close()
        GlobalSubs.DBCheckCommunicated()
        If GlobalSubs.DBConnected = False Then
            Me.Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)
        End If
    End Sub

    ''' <summary>
    ''' OB and Period1..Period12 of the accounts whose ID starts with AccID, summed, from Table
    ''' ("Balances" or "Movements") for the chosen fiscal year; missing figures count as zero.
    ''' </summary>
    Private Function PeriodValues(ByVal cnn As ADODB.Connection, ByVal Table As String, ByVal AccID As Object) As Decimal()
        Dim rs As New ADODB.Recordset
        Dim Vals(12) As Decimal
        Dim sSql As String = "select Sum(" & Table & ".OB)"
        For m = 1 To 12
            sSql = sSql & ", Sum(" & Table & ".Period" & m & ")"
        Next
        sSql = sSql & " from " & Table & " where " & Table & ".FiscalYear = ? and instr(" & Table & ".Acc_ID, ?) = 1"
        OpenRecordset(rs, cnn, sSql, FiscalYear_Cbx.Text, AccID)
        If rs.RecordCount > 0 Then
            For m = 0 To 12
                If Not IsDBNull(rs.Fields(m).Value) Then Vals(m) = rs.Fields(m).Value
            Next
        End If
        rs.Close()
        Return Vals
    End Function

    ''' <summary>
    ''' The figure of months First..Last: Balances are cumulative, so the balance at the end of
    ''' Last; Movements are monthly, so their sum.
    ''' </summary>
    Private Function SpanValue(ByVal Vals() As Decimal, ByVal Table As String, ByVal First As Integer, ByVal Last As Integer) As Decimal
        If Table = "Balances" Then Return Vals(Last)
        For m = First To Last
            SpanValue = SpanValue + Vals(m)
        Next
    End Function

End Class
