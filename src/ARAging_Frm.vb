' Builds an accounts-receivable aging report as a grid and an optional chart. Run reads each
' customer's outstanding balance (invoice totals minus amounts paid) from the SI table joined to
' COA, optionally narrowed by a name substring or a customer group. It then runs four
' parameterized queries per customer to split that balance into day buckets bounded by PRange1,
' PRange2 and PRange3 counted back from today, and AddRowTotal appends a Total row. RunChart plots
' the bucket cells of that Total row, so it has to run after Run. Filter, range and view controls
' re-run the report when AutoRefresh and FormLoaded are both set, and printing, Excel export and
' copying read the grid as it stands.
Option Explicit On

Imports System
Imports System.Data
Imports Microsoft.Office.Interop
Imports ADODB
Imports System.Windows.Forms
Imports System.Windows.Forms.DataVisualization.Charting

Public Class ARAging_Frm
    ''' <summary>
    ''' Stays False until Load has finished its setup, so handlers fired by setting controls during
    ''' Load (palette, chart type, view toggles) skip their queries and chart work.
    ''' </summary>
    Public FormLoaded As Boolean = False
    ''' <summary>
    ''' When True, changes to the name filter, the group filter, the day ranges or the view re-run
    ''' the report at once. Load reads it from Settings and AutoRefresh_Btm toggles it.
    ''' </summary>
    Public AutoRefresh As Boolean
    ''' <summary>
    ''' Only used at Load to set ThreeD_Chx; the chart code reads the checkbox, not this field.
    ''' </summary>
    Public Enable3D As Boolean
    Public FiscalYear As String
    Public PercColIndex As Integer
    ''' <summary>
    ''' Index of the last grid column, "Total". Run sets it after building the columns, which gives
    ''' 6 for the seven columns it creates.
    ''' </summary>
    Public TotalColIndex As Integer
    ''' <summary>
    ''' Row index of the appended Total row. RunChart reads bucket values from this row, so it is
    ''' only meaningful after AddRowTotal has run on a non-empty grid.
    ''' </summary>
    Public TotalRowIndex As Integer
    Public LastMonthCol As Integer
    Public TopCount As Integer = 0
    Public SalesAccDic As New Dictionary(Of Integer, String)
    Public Acc_IDDic As New Dictionary(Of Integer, String)
    ''' <summary>
    ''' Created in code rather than placed on the form. RunChart adds it to Chart_Pnl and rebuilds
    ''' its series, areas, titles and legends each time.
    ''' </summary>
    Public Chart1 As New Chart

    ''' <summary>
    ''' Mirrors the CustomerGroup_Cbx text. When non-empty, Run filters on COA.ParentName equality
    ''' and ignores Customer_Txt.
    ''' </summary>
    Public CustGroupFilterText As String
    ''' <summary>
    ''' Header texts for the four bucket columns. Run rebuilds all four from the current PRange
    ''' values before it adds the columns.
    ''' </summary>
    Public LessThan As String = "<=30 days"
    Public From1To1 As String = "31 days - 60 days"
    Public From2To2 As String = "61 days - 90 days"
    Public MoreThan As String = ">90 days"
    ''' <summary>
    ''' Bucket limits in days. PRangeOk_Llb only commits values that are strictly increasing, so
    ''' with 30/60/90 the buckets are 0–30, 31–60, 61–90 and over 90 days old.
    ''' </summary>
    Public PRange1 As Integer = 30
    Public PRange2 As Integer = 60
    Public PRange3 As Integer = 90
    ''' <summary>
    ''' .NET numeric format applied to every amount column: "c" plus Decimals for currency, or "n"
    ''' plus Decimals for plain numbers, so 2 decimals gives "c2" or "n2".
    ''' </summary>
    Public CurrFormat As String
    Public Decimals As Integer
    Public ShowAsCurr As Boolean

    ''' <summary>
    ''' Updates the main frame's caption and navigation buttons when this form gains focus. Any
    ''' exception is swallowed, so a missing control on Main_Frm does not block activation.
    ''' </summary>
    Private Sub ARAgingFrm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            Main_Frm.FormTxt.Text = Me.Text
            Main_Frm.Back_Btm.Enabled = True
            Main_Frm.Home_Btm.Enabled = True
            Main_Frm.Home_Tsm.Enabled = True
            Main_Frm.Back_Tsm.Enabled = True
            Main_Frm.DirectedHelp_Btm.Visible = True
            Main_Frm.Status_Lbl.Text = "Ready"
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Resets the main frame's save and copy items and clears its caption when this form closes.
    ''' </summary>
    Private Sub ARAgingFrm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            Main_Frm.Save_Tsm.Enabled = False
            Main_Frm.Copy_Tsm.Enabled = False
            Main_Frm.FormTxt.Text = ""
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Repeats the layout done in Load for use after a size change. With On Error Resume Next, a
    ''' failing step is skipped and the remaining steps still run.
    ''' </summary>
    Public Sub Resizing()

        On Error Resume Next

        ' Panels are sized from the form. The grid panel keeps a 40-pixel margin and a further 75
        ' pixels of height, and the chart panel takes the same rectangle so the two can swap in
        ' place.
        Main_Pnl.Width = Me.Width
        Main_Pnl.Height = Me.Height

        Grid_Pnl.Width = Main_Pnl.Width - 40
        Grid_Pnl.Height = Main_Pnl.Height - 40 - 75
        DG_Report.Width = Grid_Pnl.Width - 3
        DG_Report.Height = Grid_Pnl.Height - 3
        Chart_Pnl.Left = Grid_Pnl.Left
        Chart_Pnl.Top = Grid_Pnl.Top
        Chart_Pnl.Width = Main_Pnl.Width - 40
        Chart_Pnl.Height = Main_Pnl.Height - 40 - 75

        Chart1.Width = 500
        Chart1.Height = 400
        ' Centres the chart in its panel. For a 900-pixel-wide panel and the fixed 500-pixel
        ' chart, Left = 450 - 250 = 200.
        Chart1.Left = Chart_Pnl.Width / 2 - Chart1.Width / 2
        Chart1.Top = Chart_Pnl.Height / 2 - Chart1.Height / 2

    End Sub
    ''' <summary>
    ''' Order matters: layout, range boxes and chart options first, then Settings, then FormLoaded =
    ''' True, and only then the group list. The report itself is not run here.
    ''' </summary>
    Private Sub ARAgingFrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' Fills the host container so the Width and Height read just below reflect the docked
            ' size.
            Me.Dock = DockStyle.Fill
            Main_Frm.FormTxt.Text = Me.Text
            Main_Frm.CloseAllToolStripMenuItem.Enabled = True

            Main_Pnl.Width = Me.Width
            Main_Pnl.Height = Me.Height

            Grid_Pnl.Width = Main_Pnl.Width - 40
            Grid_Pnl.Height = Main_Pnl.Height - 40 - 75
            DG_Report.Width = Grid_Pnl.Width - 3
            DG_Report.Height = Grid_Pnl.Height - 3


            ' Image 0 is the unfiltered icon. The filter handlers switch to image 1 while a filter
            ' or hidden rows are in effect.
            FilterCustomers_Btm.Image = ImageList1.Images.Item(0)

            PRange1_Txt.Text = PRange1
            PRange2_Txt.Text = PRange2
            PRange3_Txt.Text = PRange3

            Chart_Pnl.Left = Grid_Pnl.Left
            Chart_Pnl.Top = Grid_Pnl.Top
            Chart_Pnl.Width = Main_Pnl.Width - 40
            Chart_Pnl.Height = Main_Pnl.Height - 40 - 75

            Chart1.Width = 500
            Chart1.Height = 400
            Chart1.Left = Chart_Pnl.Width / 2 - Chart1.Width / 2
            Chart1.Top = Chart_Pnl.Height / 2 - Chart1.Height / 2

            ' This fires PaletteStyle_Cbx_SelectedIndexChanged, which does nothing yet because
            ' FormLoaded is still False.
            PaletteStyle_Cbx.SelectedIndex = 0


            ' Loads shared settings before AutoRefresh and Enable3D are copied from them a few
            ' lines down.
            Settings.GetSettings()

            ' ChartType_Cbx_SelectedIndexChanged matches these entries by their text. "Pie" is the
            ' starting type, and it is also the only type that enables the legend checkbox.
            ChartType_Cbx.Items.Clear()

            ChartType_Cbx.Items.Add("Pie")
            ChartType_Cbx.Items.Add("RangeColumn")
            ChartType_Cbx.Items.Add("Range")
            ChartType_Cbx.Items.Add("Area")
            ChartType_Cbx.Items.Add("Bar")
            ChartType_Cbx.Items.Add("Line")
            ChartType_Cbx.Items.Add("Point")
            ChartType_Cbx.Items.Add("BoxPlot")
            ChartType_Cbx.Items.Add("Spline")
            ChartType_Cbx.Items.Add("SplineArea")
            ChartType_Cbx.Text = "Pie"

            ' Sets the flag and the button's checked state and tooltip together, so the button
            ' always shows what a click will do next.
            AutoRefresh = Settings.AutoRefresh
            Enable3D = Settings.Enable3D

            If AutoRefresh = True Then
                AutoRefresh_Btm.Checked = True
                AutoRefresh_Btm.ToolTipText = "Turn Automatic Refresh Off"
            Else
                AutoRefresh_Btm.Checked = False
                AutoRefresh_Btm.ToolTipText = "Turn Automatic Refresh On"
            End If

            If Enable3D = True Then ThreeD_Chx.Checked = True Else ThreeD_Chx.Checked = False

            ' Set before the group list is filled. Adding items to the combo does not change its
            ' selection, so no report run is triggered from here.
            FormLoaded = True

            ' The combo is filled only at Load, so groups added later show up only after the form
            ' is reopened.
            PopulatedCustGroupList()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Opens rs from a parameterized command. Values bind in the order given to the positional ?
    ''' markers in sql, so the argument order must match the marker order.
    ''' </summary>
    Private Sub OpenCommand(ByVal rs As ADODB.Recordset, ByVal cn As ADODB.Connection, ByVal sql As String, ByVal ParamArray values() As Object)
        Dim cmd As New ADODB.Command
        Dim value As Object

        ' The command uses the caller's connection, which must already be open. The caller also
        ' owns closing rs and cn.
        cmd.ActiveConnection = cn
        cmd.CommandText = sql
        ' Date values bind as adDate so Jet compares them as dates. Every other value, including
        ' the account id and the LIKE pattern, is converted to text and bound as adVarWChar.
        For Each value In values
            If TypeOf value Is Date Then
                cmd.Parameters.Append(cmd.CreateParameter(, DataTypeEnum.adDate, ParameterDirectionEnum.adParamInput, , value))
            Else
                ' The size is at least 1, so an empty string still gets a valid parameter length.
                cmd.Parameters.Append(cmd.CreateParameter(, DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(CStr(value))), CStr(value)))
            End If
        Next
        ' A static cursor is used so that RecordCount holds the real row count. Every caller
        ' relies on that to loop over the rows.
        rs.Open(cmd, , CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
    End Sub

    ''' <summary>
    ''' Rebuilds the whole grid. One query lists customers with their total balance, four queries
    ''' per customer fill the buckets, and AddRowTotal adds the Total row. On error it closes the
    ''' connection and either disposes the form (database gone) or shows a message.
    ''' </summary>
    Public Sub Run()
        On Error GoTo ErrHandler
        Dim icn As New ADODB.Connection
        Dim icn1 As New ADODB.Connection
        Dim mrs As New ADODB.Recordset
        Dim mcm As ADODB.Command
        Dim i As Integer
        Dim j As Integer
        Dim mstr As String
        Dim custFilter As String
        Dim lessoreq30 As Decimal
        Dim Cust As String
        Dim COA_ID As Integer
        Dim SalesAccID As Integer
        Dim Days31to60 As Decimal
        Dim Days61to90 As Decimal
        Dim Days90toInf As Decimal
        ' The cut-off dates are computed once, before any query, so every customer row uses the
        ' same boundaries. With PRange1 = 30, From30Days is the date 30 days before today.
        Dim From30Days As Date = Today.Date.AddDays(-1 * PRange1)
        Dim From60Days As Date = Today.Date.AddDays(-1 * PRange2)
        Dim From90Days As Date = Today.Date.AddDays(-1 * PRange3)
        Dim miscrs As New ADODB.Recordset

        ' If the range editor was left open, uncommitted edits are discarded. The boxes are reset
        ' to the committed PRange values and the editor is closed before the report is built.
        If PRangeOk_Llb.Enabled = True Then
            PRange1_Txt.Text = PRange1
            PRange2_Txt.Text = PRange2
            PRange3_Txt.Text = PRange3
            PRange1_Txt.Enabled = False
            PRange2_Txt.Enabled = False
            PRange3_Txt.Enabled = False
            PRangeOk_Llb.Enabled = False
            PRangeEdit_Llb.Enabled = True
        End If

        ' Settings are re-read on every run so changes to decimals or currency display take effect
        ' without reopening the form.
        Settings.GetSettings()

        Decimals = Settings.Decimals
        ShowAsCurr = Settings.ShowAsCurr
        If ShowAsCurr = True Then
            CurrFormat = "c" & Decimals
        Else
            CurrFormat = "n" & Decimals
        End If

        ' With 30, 60 and 90 the headers become "<= 30 days", "31 days - 60 days", "61 days - 90
        ' days" and "> 90 days". Because + binds tighter than &, PRange1 + 1 & " days" yields "31
        ' days".
        LessThan = "<= " & PRange1 & " days"
        From1To1 = PRange1 + 1 & " days - " & PRange2 & " days"
        From2To2 = PRange2 + 1 & " days - " & PRange3 & " days"
        MoreThan = "> " & PRange3 & " days"

        ' The grid is rebuilt from scratch. Later code relies on these positions: 0 Customer, 1
        ' Customer Group, 2 to 5 the buckets, and 6 the Total column.
        DG_Report.Rows.Clear()
        DG_Report.Columns.Clear()
        DG_Report.Columns.Add("Customer", "Customer")
        DG_Report.Columns.Add("CustomerGroup", "Customer Group")
        DG_Report.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DG_Report.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        DG_Report.Columns.Add("Amt1", LessThan)
        DG_Report.Columns.Add("Amt2", From1To1)
        DG_Report.Columns.Add("Amt3", From2To2)
        DG_Report.Columns.Add("Amt4", MoreThan)
        DG_Report.Columns.Add("CustTotal", "Total")

        ' Every column from index 2 on holds an amount, so each gets the number format and right
        ' alignment.
        For j = 2 To DG_Report.ColumnCount - 1
            DG_Report.Columns(j).DefaultCellStyle.Format = CurrFormat
            DG_Report.Columns(j).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            DG_Report.Columns(j).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next

        ' Also read by the bucket loop and AddRowTotal, so it must be set before any rows are
        ' added.
        TotalColIndex = DG_Report.Columns.Count - 1

        DG_Report.Columns(TotalColIndex).HeaderCell.Style.BackColor = Color.CornflowerBlue
        DG_Report.Columns(TotalColIndex).HeaderCell.Style.ForeColor = Color.White
        DG_Report.Columns(TotalColIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        DG_Report.ClearSelection()

        DG_Report.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

        ' The two text columns are given a fixed width after the auto-size mode is set.
        DG_Report.Columns(0).Width = 200
        DG_Report.Columns(1).Width = 200

        ' The group filter takes priority over the name text. A name such as "ab" becomes the LIKE
        ' pattern "%ab%", which matches it anywhere in the account name. With no filter,
        ' custFilter stays Nothing and the query opens without parameters.
        If CustGroupFilterText = "" Then
            If Customer_Txt.Text = "" Then
                ' Each customer's balance is the sum of SI.total minus the sum of SI.AmtPaid over
                ' all of its invoices, grouped by account and parent group and listed largest
                ' first.
                mstr = "select COA.Account,COA.ParentName, sum(SI.total) - sum(SI.AmtPaid) as Total from SI left Join COA on SI.CustomerAcc_ID = COA.Acc_ID group by COA.Account, COA.ParentName order by sum(SI.total) - sum(SI.AmtPaid) desc"
            Else
                mstr = "select COA.Account,COA.ParentName, sum(SI.total) - sum(SI.AmtPaid) as Total from SI left Join COA on SI.CustomerAcc_ID = COA.Acc_ID where COA.Account like ? group by COA.Account, COA.ParentName order by sum(SI.total) - sum(SI.AmtPaid) desc"
                custFilter = "%" & Customer_Txt.Text & "%"
            End If
        Else
            mstr = "select COA.Account,COA.ParentName, sum(SI.total) - sum(SI.AmtPaid) as Total from SI left Join COA on SI.CustomerAcc_ID = COA.Acc_ID where COA.ParentName = ? group by COA.Account, COA.ParentName order by sum(SI.total) - sum(SI.AmtPaid) desc"
            custFilter = CustGroupFilterText
        End If


        ' Jet OLEDB provider on the database file at FolderPath & DBFileName.
        ' PopulatedCustGroupList uses the same connection string.
        icn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        icn.Open()
        ' Nothing here means no filter was chosen above, so the fixed query runs without a
        ' command.
        If custFilter Is Nothing Then
            mrs.Open(mstr, icn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        Else
            OpenCommand(mrs, icn, mstr, custFilter)
        End If

        ' Recordset row i becomes grid row i. Name, group and overall balance are filled now,
        ' while the bucket cells stay empty until the second pass.
        If mrs.RecordCount > 0 Then
            mrs.MoveFirst()


            For i = 0 To mrs.RecordCount - 1

                Cust = mrs.Fields(0).Value

                DG_Report.Rows.Add()
                DG_Report.Item(0, i).Value = Cust
                DG_Report.Item(1, i).Value = mrs.Fields(1).Value
                ' The Total column comes straight from the query, not from summing the buckets,
                ' and is shaded like the header.
                DG_Report.Item(TotalColIndex, i).Value = mrs.Fields(2).Value
                DG_Report.Item(TotalColIndex, i).Style.BackColor = Color.CornflowerBlue
                DG_Report.Item(TotalColIndex, i).Style.ForeColor = Color.White

                mrs.MoveNext()
            Next i
        End If
        ' The recordset and connection are closed after the first pass. The same objects are
        ' reopened and closed around each bucket query below, so each query must close them before
        ' the next OpenCommand.
        mrs.Close()
        icn.Close()

        If DG_Report.RowCount > 0 Then

            ' For every listed customer, four queries run against the account id that GetAcc_ID
            ' returns for the name in column 0. N customers therefore cost 4N extra queries.
            For i = 0 To DG_Report.RowCount - 1

                'From30Days

                icn.Open()

                ' First bucket: invoices dated on or after From30Days. An invoice exactly PRange1
                ' days old still lands here, which matches the "<=" header.
                mstr = "select sum(SI.total) - sum(SI.AmtPaid) as Total from SI where SI.SI_Date >=? and SI.CustomerAcc_ID=? group by SI.CustomerAcc_ID"
                OpenCommand(mrs, icn, mstr, From30Days, GetAcc_ID(DG_Report.Item(0, i).Value))
                ' When the customer has no invoices in the range, no row comes back and the cell
                ' stays empty.
                If mrs.RecordCount > 0 Then
                    mrs.MoveFirst()
                    DG_Report.Item(2, i).Value = mrs.Fields(0).Value
                End If
                mrs.Close()
                icn.Close()

                'From60Days
                icn.Open()
                ' Second bucket: From60Days <= date < From30Days. With the defaults, an invoice 31
                ' to 60 days old falls here. At 31 days it is one day before From30Days, so it
                ' misses the first bucket.
                mstr = "select sum(SI.total) - sum(SI.AmtPaid) as Total from SI where SI.SI_Date >=? and SI.SI_Date<? and SI.CustomerAcc_ID=? group by SI.CustomerAcc_ID"
                OpenCommand(mrs, icn, mstr, From60Days, From30Days, GetAcc_ID(DG_Report.Item(0, i).Value))
                If mrs.RecordCount > 0 Then
                    mrs.MoveFirst()
                    DG_Report.Item(3, i).Value = mrs.Fields(0).Value
                End If
                mrs.Close()
                icn.Close()

                'From90Days
                icn.Open()
                ' Third bucket: From90Days <= date < From60Days, which is 61 to 90 days old with
                ' the defaults.
                mstr = "select sum(SI.total) - sum(SI.AmtPaid) as Total from SI where SI.SI_Date >=? and SI.SI_Date<? and SI.CustomerAcc_ID=? group by SI.CustomerAcc_ID"
                OpenCommand(mrs, icn, mstr, From90Days, From60Days, GetAcc_ID(DG_Report.Item(0, i).Value))
                If mrs.RecordCount > 0 Then
                    mrs.MoveFirst()
                    DG_Report.Item(4, i).Value = mrs.Fields(0).Value
                End If
                mrs.Close()
                icn.Close()

                'MoreThan90Days
                icn.Open()
                ' Last bucket: every invoice dated before From90Days, with no lower limit.
                mstr = "select sum(SI.total) - sum(SI.AmtPaid) as Total from SI where SI.SI_Date <? and SI.CustomerAcc_ID=? group by SI.CustomerAcc_ID"
                OpenCommand(mrs, icn, mstr, From90Days, GetAcc_ID(DG_Report.Item(0, i).Value))
                If mrs.RecordCount > 0 Then
                    mrs.MoveFirst()
                    DG_Report.Item(5, i).Value = mrs.Fields(0).Value
                End If
                mrs.Close()
                icn.Close()

                DG_Report.ClearSelection()

            Next i
        End If
        ' The Total row is added only after every bucket cell has been filled.
        AddRowTotal()
        Exit Sub

' Reached on any error in Run.
ErrHandler:

        ' State 1 is adStateOpen. Only an open connection is closed here.
        If icn.State = 1 Then
            icn.Close()
        End If


        ' DBCheckCommunicated updates DBConnected. When the database can't be reached, the form
        ' disposes itself; otherwise the user only sees a generic message.
        DBCheckCommunicated()
        If DBConnected = False Then
            Me.Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", , Me.Text)
        End If

    End Sub
    ''' <summary>
    ''' Fills CustomerGroup_Cbx with customer-group account names from COA, ordered by Acc_ID. On
    ''' error it closes the connection and disposes the form if the database is unreachable;
    ''' otherwise it does nothing.
    ''' </summary>
    Public Sub PopulatedCustGroupList()
        On Error GoTo ErrHandler
        Dim icn As New ADODB.Connection
        Dim mrs As New ADODB.Recordset
        Dim mstr As String
        Dim i As Integer
        Dim Condition As String

        ' The blank first item lets the user choose "no group". Selecting it sets
        ' CustGroupFilterText to "", which gives Run the unfiltered query.
        CustomerGroup_Cbx.Items.Clear()
        CustomerGroup_Cbx.Items.Add("")

        ' Only COA rows tagged Customer, of type Group, whose Parent is '101' are listed. These
        ' literals are fixed, so this query needs no parameters.
        Condition = "where COA.Tag ='" & "Customer" & "' and COA.Type='" & "Group" & "' and COA.Parent ='101'"
        mstr = "select COA.Account from COA " & Condition & " order by COA.Acc_ID"

        icn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        icn.Open()
        mrs.Open(mstr, icn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        If mrs.RecordCount > 0 Then
            mrs.MoveFirst()
            For i = 0 To mrs.RecordCount - 1
                CustomerGroup_Cbx.Items.Add(mrs.Fields("Account").Value)
                mrs.MoveNext()
            Next i
        End If
        mrs.Close()
        icn.Close()

        Exit Sub

ErrHandler:

        If icn.State = 1 Then
            icn.Close()
        End If

        ' Unlike Run, this shows no message when the database is still reachable.
        DBCheckCommunicated()
        If DBConnected = False Then
            Me.Dispose()
            GC.Collect()

        End If

    End Sub
    ''' <summary>
    ''' Recomputes the Total row from the rows currently in the grid. It runs after Run, after rows
    ''' are hidden or kept, and after sorting, so the totals always match what is shown.
    ''' </summary>
    Public Sub AddRowTotal()
        On Error Resume Next
        Dim j As Integer
        Dim i As Integer
        Dim Total As Decimal
        Dim CurrRow As Integer

        ' On an empty grid this gives -1, and the block below is skipped.
        TotalRowIndex = DG_Report.RowCount - 1
        If DG_Report.RowCount > 0 Then

            ' Every existing Total row is removed. Walking backward keeps indices that have not
            ' been visited yet from shifting when a row is removed.
            For j = DG_Report.RowCount - 1 To 0 Step -1
                If DG_Report.Item(0, j).Value = "Total" Then
                    DG_Report.Rows.Remove(DG_Report.Rows(j))
                End If
            Next

            ' The new row goes at the bottom, so TotalRowIndex is always the last index.
            DG_Report.Rows.Add()

            TotalRowIndex = DG_Report.RowCount - 1

            DG_Report.Item(0, TotalRowIndex).Value = "Total"
            DG_Report.Item(0, TotalRowIndex).Style.BackColor = Color.CornflowerBlue
            DG_Report.Item(0, TotalRowIndex).Style.ForeColor = Color.White

            DG_Report.Item(1, TotalRowIndex).Style.BackColor = Color.CornflowerBlue
            DG_Report.Item(1, TotalRowIndex).Style.ForeColor = Color.White

            ' Each amount column is summed down all rows, including the new row, whose cells are
            ' still empty. For example, bucket values 100 and 250 give 350.
            For i = 2 To DG_Report.ColumnCount - 1
                Total = 0
                For j = 0 To TotalRowIndex
                    Total += DG_Report.Item(i, j).Value
                Next
                ' Stores the column sum in the new row's cell, which starts empty.
                DG_Report.Item(i, TotalRowIndex).Value += Total
                DG_Report.Item(i, TotalRowIndex).Style.BackColor = Color.CornflowerBlue
                DG_Report.Item(i, TotalRowIndex).Style.ForeColor = Color.White
            Next
            DG_Report.ClearSelection()
        End If
    End Sub


    ''' <summary>
    ''' Opens the account list modally and tells it which form opened it through FromForm.
    ''' </summary>
    Private Sub Find_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next

        AccountList_Frm.FromForm = Me.Name
        AccountList_Frm.ShowDialog()

    End Sub

    ''' <summary>
    ''' Ignored until Load has finished. The chart is rebuilt only while the chart panel is showing,
    ''' after Run has refreshed the grid it reads.
    ''' </summary>
    Private Sub Run_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Run_Btm.Click
        On Error Resume Next

        If FormLoaded = True Then
            Run()

            If Chart_Pnl.Visible = True Then
                RunChart()
            Else

            End If

        End If

    End Sub

    ''' <summary>
    ''' Only flips the flag, the checked state and the tooltip. The report is not re-run by this
    ''' click.
    ''' </summary>
    Private Sub AutoRefresh_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoRefresh_Btm.Click
        On Error Resume Next

        If AutoRefresh = True Then
            AutoRefresh = False
            AutoRefresh_Btm.Checked = False
            AutoRefresh_Btm.ToolTipText = "Turn Automatic Refresh On"
        Else
            AutoRefresh = True
            AutoRefresh_Btm.Checked = True
            AutoRefresh_Btm.ToolTipText = "Turn Automatic Refresh Off"
        End If

    End Sub

    ''' <summary>
    ''' Re-runs the report when auto-refresh is on and the form has loaded.
    ''' </summary>
    Private Sub ShowMonths_Chx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        On Error Resume Next
        If AutoRefresh = True And FormLoaded = True Then
            Run()
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds Chart1 from the grid's Total row: one series with one point per bucket column,
    ''' sized from TrackBar1 and centred in Chart_Pnl. It then re-applies the chart type, palette
    ''' and legend options by calling their handlers directly.
    ''' </summary>
    Public Sub RunChart()

        On Error Resume Next

        ' Chart1 gets a border skin, colour, dock and anchor. The same settings are applied again
        ' after the clear below.
        Chart_Pnl.Controls.Add(Chart1)
        Chart1.BorderSkin.SkinStyle = BorderSkinStyle.Emboss
        Chart1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(105, Byte), Integer))
        Chart1.BorderlineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
        Chart1.BorderWidth = 2
        Chart1.Dock = DockStyle.Bottom
        Chart1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom

        ' With no rows there is no Total row to plot, so the chart is hidden and the reason goes
        ' to the main status label. InfoTimer is enabled at the same time.
        If DG_Report.RowCount = 0 Or DG_Report.Columns.Count = 0 Then
            Main_Frm.Status_Lbl.Text = "No sufficient data to populate the requested chart based on this input criteria!"
            Main_Frm.InfoTimer.Enabled = True
            Chart1.Visible = False
            Exit Sub
        Else
            Chart1.Visible = True
        End If

        ' Everything from the previous build is removed, so repeated runs never stack extra series
        ' or chart areas.
        Chart1.Series.Clear()
        Chart1.Titles.Clear()
        Chart1.ChartAreas.Clear()
        Chart1.Legends.Clear()

        Chart1.BorderSkin.SkinStyle = BorderSkinStyle.Emboss
        Chart1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(105, Byte), Integer))
        Chart1.BorderlineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
        Chart1.BorderWidth = 2
        Chart1.Dock = DockStyle.Bottom
        Chart1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom

        ' Width follows the track bar and height is 100 pixels less. A value of 600 gives a 600 by
        ' 500 chart, centred by half-size offsets.
        Chart1.Width = TrackBar1.Value
        Chart1.Height = TrackBar1.Value - 100
        Chart1.Left = Chart_Pnl.Width / 2 - Chart1.Width / 2
        Chart1.Top = Chart_Pnl.Height / 2 - Chart1.Height / 2

        ' The only series. The handlers called below loop over Chart1.Series but act on this one.
        Dim DataSeries As New Series
        Dim j As Integer
        Dim Data As Decimal
        Dim TimeSeries As String
        ' The font is created under the name "Level0f" and used for the series labels.
        Dim Font As New System.Drawing.Font("Level0f", 8.25, System.Drawing.FontStyle.Italic)

        ' Legends are only offered for pie charts. The checkbox is re-enabled or disabled to match
        ' the current type before the series is styled.
        If ChartType_Cbx.Text = "Pie" Then
            ShowLegends_Chx.Enabled = True
        Else
            ShowLegends_Chx.Enabled = False
        End If
        ShowGridLines_Chx.Enabled = False


        Chart1.Titles.Add("Accounts Receivable Aging")
        Chart1.Series.Add(DataSeries)
        ' The new area is later reached by index as ChartAreas(0), which is the only area after
        ' the clear above.
        Chart1.ChartAreas.Add(1)

        Data = 0

        ' Each bucket's header (from column 2) becomes an X label, and its value comes from the
        ' totals row. The last column is left out; it holds the overall balance, which would
        ' otherwise appear beside its own parts.
        For j = 2 To DG_Report.ColumnCount - 2
            Chart1.Legends.Add(DG_Report.Columns(j).HeaderText)
            DataSeries.Points.AddXY(DG_Report.Columns(j).HeaderText, DG_Report.Item(j, TotalRowIndex).Value)
        Next j

        With DataSeries

            .Font = Font
            .Color = Color.DodgerBlue
            .LabelForeColor = Color.Black

        End With
        ' The option handlers run against the new series so the current combo and checkbox choices
        ' carry over. Each still checks Chart_Pnl.Visible and FormLoaded itself.
        ChartType_Cbx_SelectedIndexChanged(ChartType_Cbx, AcceptButton)
        PaletteStyle_Cbx_SelectedIndexChanged(PaletteStyle_Cbx, AcceptButton)
        ShowLegends_Chx_CheckedChanged(ShowLegends_Chx, AcceptButton)

        ' Axis labels are turned -90 degrees and the interval is fixed at 1, so every bucket name
        ' gets its own label.
        With Chart1.ChartAreas(0)
            .AxisY.IntervalAutoMode = IntervalAutoMode.VariableCount
            .BackColor = Color.White
            .BorderDashStyle = DataVisualization.Charting.ChartDashStyle.NotSet
            .AxisX.LabelStyle.Angle = -90
            .Position.Width = 70
            .Position.Height = 70
            .Position.Auto = True
            .AxisX.TitleAlignment = StringAlignment.Center
            .AxisX.IsLabelAutoFit = False
            .AxisX.IsStartedFromZero = False
            .AxisX.Interval = 1
            .AxisX.IsReversed = False
            ' 3D is only switched on here. The area is newly created, so it stays 2D when the box
            ' is unchecked.
            If ThreeD_Chx.Checked Then Chart1.ChartAreas(0).Area3DStyle.Enable3D = True
            .AlignmentStyle = AreaAlignmentStyles.PlotPosition

            ' The gridlines checkbox was disabled above, so only its earlier state decides whether
            ' the major gridlines stay off.
            If ShowGridLines_Chx.Checked = False Then
                .AxisX.MajorGrid.Enabled = False
                .AxisY.MajorGrid.Enabled = False
            End If
        End With
    End Sub

    ''' <summary>
    ''' Shows the grid and enables export. The report runs automatically only when auto-refresh is
    ''' on and the grid is still empty; otherwise existing data is kept.
    ''' </summary>
    Private Sub Table_Rbn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Table_Rbn.CheckedChanged
        On Error Resume Next

        If Table_Rbn.Checked = True Then
            Grid_Pnl.Visible = True
            ExportToExcel_Btm.Enabled = True
            Chart_Pnl.Visible = False
            ChartOptions_Pnl.Enabled = False
            ' This only runs on first display. Switching back to the table does not re-query.
            If AutoRefresh = True And FormLoaded = True Then
                If DG_Report.RowCount = 0 Then
                    Run()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows the chart panel and its options. With auto-refresh on, it fills an empty grid first,
    ''' because RunChart reads the grid's Total row.
    ''' </summary>
    Private Sub Chart_Btn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chart_Btn.CheckedChanged

        On Error Resume Next

        If Chart_Btn.Checked = True Then
            Grid_Pnl.Visible = False
            ExportToExcel_Btm.Enabled = False
            Chart_Pnl.Visible = True
            ChartOptions_Pnl.Enabled = True

            ' Chart_Pnl.Visible was just set, so this test depends only on the other two flags.
            If AutoRefresh = True And FormLoaded = True And Chart_Pnl.Visible = True Then
                If DG_Report.RowCount = 0 Then
                    Run()
                End If
                RunChart()
            End If
        Else
            Chart_Pnl.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Acts on the existing chart area. Before the first RunChart there is no area, and the error
    ''' is ignored.
    ''' </summary>
    Private Sub ThreeD_Chx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ThreeD_Chx.CheckedChanged

        On Error Resume Next
        If FormLoaded = True Then
            If ThreeD_Chx.Checked = True Then
                Chart1.ChartAreas(0).Area3DStyle.Enable3D = True
            Else
                Chart1.ChartAreas(0).Area3DStyle.Enable3D = False
            End If

        End If

    End Sub


    ''' <summary>
    ''' The legend and slice labels alternate: when legends are on for a pie, PieLabelStyle is
    ''' disabled on series 0, and when off, the labels are enabled. For any type other than pie,
    ''' legends are always off.
    ''' </summary>
    Private Sub ShowLegends_Chx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowLegends_Chx.CheckedChanged
        On Error Resume Next
        Dim i As Integer

        If FormLoaded = True Then
            For i = 0 To Chart1.Series.Count - 1
                ' ChartType_Cbx_SelectedIndexChanged already cleared this box for every non-pie
                ' type, so in practice this branch only runs for pies.
                If ShowLegends_Chx.Checked = True And ChartType_Cbx.Text = "Pie" Then
                    Chart1.Series(i).IsVisibleInLegend = True
                    Chart1.Series(0)("PieLabelStyle") = "Disabled"
                Else
                    Chart1.Series(i).IsVisibleInLegend = False
                    Chart1.Series(0)("PieLabelStyle") = "Enabled"
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shows or hides the single title that RunChart adds. Before the chart is built, the missing
    ''' title raises an error that is ignored.
    ''' </summary>
    Private Sub ShowTitle_Chx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowTitle_Chx.CheckedChanged
        On Error Resume Next

        If FormLoaded = True Then
            If ShowTitle_Chx.Checked = True Then
                Chart1.Titles(0).Visible = True
            Else
                Chart1.Titles(0).Visible = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Maps the combo text to a SeriesChartType. Every non-pie type enables 3D, clears the legend
    ''' checkbox and disables it, while Pie enables both. Text that matches no branch leaves the
    ''' type unchanged, and the palette is re-applied afterwards.
    ''' </summary>
    Private Sub ChartType_Cbx_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChartType_Cbx.SelectedIndexChanged
        On Error Resume Next
        Dim i As Integer

        If Chart_Pnl.Visible = True And FormLoaded = True Then
            For i = 0 To Chart1.Series.Count - 1
                ' The branches compare exact strings, so each entry added to ChartType_Cbx in Load
                ' must be spelled the same here.
                If ChartType_Cbx.Text = "RangeColumn" Then
                    Chart1.Series(i).ChartType = DataVisualization.Charting.SeriesChartType.RangeColumn
                    ThreeD_Chx.Enabled = True
                    ShowLegends_Chx.Checked = False
                    ShowLegends_Chx.Enabled = False
                ElseIf ChartType_Cbx.Text = "Area" Then
                    Chart1.Series(i).ChartType = DataVisualization.Charting.SeriesChartType.Area
                    ThreeD_Chx.Enabled = True
                    ShowLegends_Chx.Checked = False
                    ShowLegends_Chx.Enabled = False
                ElseIf ChartType_Cbx.Text = "Bar" Then
                    ThreeD_Chx.Enabled = True
                    ShowLegends_Chx.Checked = False
                    ShowLegends_Chx.Enabled = False
                    Chart1.Series(i).ChartType = DataVisualization.Charting.SeriesChartType.Bar
                ElseIf ChartType_Cbx.Text = "BoxPlot" Then
                    Chart1.Series(i).ChartType = DataVisualization.Charting.SeriesChartType.BoxPlot
                    ThreeD_Chx.Enabled = True
                    ShowLegends_Chx.Checked = False
                    ShowLegends_Chx.Enabled = False
                ElseIf ChartType_Cbx.Text = "FastLine" Then
                    Chart1.Series(i).ChartType = DataVisualization.Charting.SeriesChartType.FastLine
                    ThreeD_Chx.Enabled = True
                    ShowLegends_Chx.Checked = False
                    ShowLegends_Chx.Enabled = False
                ElseIf ChartType_Cbx.Text = "FastPoint" Then
                    Chart1.Series(i).ChartType = DataVisualization.Charting.SeriesChartType.FastPoint
                    ThreeD_Chx.Enabled = True
                    ShowLegends_Chx.Checked = False
                    ShowLegends_Chx.Enabled = False
                ElseIf ChartType_Cbx.Text = "Line" Then
                    Chart1.Series(i).ChartType = DataVisualization.Charting.SeriesChartType.Line
                    ThreeD_Chx.Enabled = True
                    ShowLegends_Chx.Checked = False
                    ShowLegends_Chx.Enabled = False
                ElseIf ChartType_Cbx.Text = "Point" Then
                    Chart1.Series(i).ChartType = DataVisualization.Charting.SeriesChartType.Point
                    ThreeD_Chx.Enabled = True
                    ShowLegends_Chx.Checked = False
                    ShowLegends_Chx.Enabled = False
                ElseIf ChartType_Cbx.Text = "Range" Then
                    Chart1.Series(i).ChartType = DataVisualization.Charting.SeriesChartType.Range
                    ThreeD_Chx.Enabled = True
                    ShowLegends_Chx.Checked = False
                    ShowLegends_Chx.Enabled = False
                ElseIf ChartType_Cbx.Text = "RangeBar" Then
                    Chart1.Series(i).ChartType = DataVisualization.Charting.SeriesChartType.RangeBar
                    ThreeD_Chx.Enabled = True
                    ShowLegends_Chx.Checked = False
                    ShowLegends_Chx.Enabled = False
                ElseIf ChartType_Cbx.Text = "Spline" Then
                    Chart1.Series(i).ChartType = DataVisualization.Charting.SeriesChartType.Spline
                    ThreeD_Chx.Enabled = True
                    ShowLegends_Chx.Checked = False
                    ShowLegends_Chx.Enabled = False
                ElseIf ChartType_Cbx.Text = "SplineArea" Then
                    Chart1.Series(i).ChartType = DataVisualization.Charting.SeriesChartType.SplineArea
                    ThreeD_Chx.Enabled = True
                    ShowLegends_Chx.Checked = False
                    ShowLegends_Chx.Enabled = False
                ElseIf ChartType_Cbx.Text = "Pie" Then
                    ' Pie leaves the legend checkbox's checked state alone and only re-enables it.
                    Chart1.Series(i).ChartType = DataVisualization.Charting.SeriesChartType.Pie
                    ThreeD_Chx.Enabled = True
                    ShowLegends_Chx.Enabled = True
                End If
            Next
            ' The palette is re-applied after the chart type changes.
            PaletteStyle_Cbx_SelectedIndexChanged(PaletteStyle_Cbx, AcceptButton)
        End If

    End Sub

    ''' <summary>
    ''' Each palette name sets both the series palette and a matching chart background. "Default"
    ''' uses the Pastel palette on Lavender. Text that matches no branch leaves both unchanged.
    ''' </summary>
    Private Sub PaletteStyle_Cbx_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PaletteStyle_Cbx.SelectedIndexChanged

        On Error Resume Next

        If Chart_Pnl.Visible = True And FormLoaded = True Then

            If PaletteStyle_Cbx.Text = "Default" Then
                Chart1.Palette = ChartColorPalette.Pastel
                Chart1.BackColor = Color.Lavender
            ElseIf PaletteStyle_Cbx.Text = "Fire" Then
                Chart1.Palette = ChartColorPalette.Fire
                Chart1.BackColor = Color.Pink
            ElseIf PaletteStyle_Cbx.Text = "Berry" Then
                Chart1.Palette = ChartColorPalette.Berry
                Chart1.BackColor = Color.Beige
            ElseIf PaletteStyle_Cbx.Text = "Bright" Then
                Chart1.Palette = ChartColorPalette.Bright
                Chart1.BackColor = Color.White
            ElseIf PaletteStyle_Cbx.Text = "BrightPastel" Then
                Chart1.Palette = ChartColorPalette.BrightPastel
                Chart1.BackColor = Color.Ivory
            ElseIf PaletteStyle_Cbx.Text = "Chocolate" Then
                Chart1.BackColor = Color.Bisque
                Chart1.Palette = ChartColorPalette.Chocolate
            ElseIf PaletteStyle_Cbx.Text = "EarthTones" Then
                Chart1.BackColor = Color.AntiqueWhite
                Chart1.Palette = ChartColorPalette.EarthTones
            ElseIf PaletteStyle_Cbx.Text = "Excel" Then
                Chart1.BackColor = Color.PaleGreen
                Chart1.Palette = ChartColorPalette.Excel
            ElseIf PaletteStyle_Cbx.Text = "Grayscale" Then
                Chart1.Palette = ChartColorPalette.Grayscale
                Chart1.BackColor = Color.WhiteSmoke
            ElseIf PaletteStyle_Cbx.Text = "Light" Then
                Chart1.Palette = ChartColorPalette.Light
                Chart1.BackColor = Color.Honeydew
            ElseIf PaletteStyle_Cbx.Text = "Pastel" Then
                Chart1.BackColor = Color.Ivory
                Chart1.Palette = ChartColorPalette.Pastel
            ElseIf PaletteStyle_Cbx.Text = "SeaGreen" Then
                Chart1.BackColor = Color.MintCream
                Chart1.Palette = ChartColorPalette.SeaGreen
            ElseIf PaletteStyle_Cbx.Text = "SemiTransport" Then
                ' Chosen by the combo text "SemiTransport" and paired with a transparent
                ' background.
                Chart1.Palette = ChartColorPalette.SemiTransparent
                Chart1.BackColor = Color.Transparent
            End If


        End If

    End Sub

    ''' <summary>
    ''' Same sizing rule as RunChart, so dragging resizes the chart live without rebuilding it.
    ''' </summary>
    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll

        On Error Resume Next

        If Chart_Pnl.Visible = True And FormLoaded = True Then
            Chart1.Width = TrackBar1.Value
            Chart1.Height = TrackBar1.Value - 100
            Chart1.Left = Chart_Pnl.Width / 2 - Chart1.Width / 2
            Chart1.Top = Chart_Pnl.Height / 2 - Chart1.Height / 2
        End If

    End Sub

    ''' <summary>
    ''' Removes the selected rows and marks the filter as active. AddRowTotal then rebuilds the
    ''' Total row from what remains, even when the old Total row was among the removed rows.
    ''' </summary>
    Private Sub HideSelectedItemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HideSelectedItemsToolStripMenuItem.Click

        On Error Resume Next

        Dim j As Integer

        ' Needs more than one row, so a grid holding only the Total row is left alone.
        If DG_Report.RowCount > 1 Then
            For j = DG_Report.RowCount - 1 To 0 Step -1
                If DG_Report.Rows(j).Selected = True Then
                    DG_Report.Rows.RemoveAt(j)
                End If
            Next

            ' Image 1 is the filtered icon. Clearing the filter, or a full re-run through
            ' ClearFilterToolStripMenuItem, restores image 0.
            FilterCustomers_Btm.Image = ImageList1.Images.Item(1)
            ClearFilterToolStripMenuItem.Enabled = True
            HideSelectedItemsToolStripMenuItem.Enabled = False
            KeepOnlySelectedItemsToolStripMenuItem.Enabled = False

            DG_Report.ClearSelection()

            AddRowTotal()

        End If
    End Sub


    ''' <summary>
    ''' Inverse of the hide action: every unselected row is removed, including the old Total row,
    ''' and AddRowTotal adds it back.
    ''' </summary>
    Private Sub KeepOnlySelectedItemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KeepOnlySelectedItemsToolStripMenuItem.Click

        On Error Resume Next

        Dim j As Integer

        If DG_Report.RowCount > 1 Then

            ' Walking backward keeps removals from skipping the row that slides into the removed
            ' index.
            For j = DG_Report.RowCount - 1 To 0 Step -1
                If DG_Report.Rows(j).Selected = False Then
                    DG_Report.Rows.RemoveAt(j)
                End If
            Next

            FilterCustomers_Btm.Image = ImageList1.Images.Item(1)
            ClearFilterToolStripMenuItem.Enabled = True
            HideSelectedItemsToolStripMenuItem.Enabled = False
            KeepOnlySelectedItemsToolStripMenuItem.Enabled = False

            DG_Report.ClearSelection()

            AddRowTotal()
        End If
    End Sub


    ''' <summary>
    ''' Resets both filters and the icon, then re-runs when auto-refresh is on.
    ''' </summary>
    Private Sub ClearFilterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearFilterToolStripMenuItem.Click
        On Error Resume Next

        FilterCustomers_Btm.Image = ImageList1.Images.Item(0)
        HideSelectedItemsToolStripMenuItem.Enabled = False
        KeepOnlySelectedItemsToolStripMenuItem.Enabled = False
        ClearFilterToolStripMenuItem.Enabled = False
        ' These assignments can raise the text box's and the combo's own change handlers, which
        ' may also call Run when auto-refresh is on.
        Customer_Txt.Text = ""
        CustomerGroup_Cbx.Text = ""
        If AutoRefresh = True Then Run()

    End Sub

    ''' <summary>
    ''' Acts on the current chart area. Before the chart exists, the error is ignored.
    ''' </summary>
    Private Sub ShowGridLines_Chx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowGridLines_Chx.CheckedChanged
        On Error Resume Next

        If ShowGridLines_Chx.Checked = False Then
            Chart1.ChartAreas(0).AxisX.MajorGrid.Enabled = False
            Chart1.ChartAreas(0).AxisY.MajorGrid.Enabled = False
        Else
            Chart1.ChartAreas(0).AxisX.MajorGrid.Enabled = True
            Chart1.ChartAreas(0).AxisY.MajorGrid.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Writes only visible columns. Headers go to row 1, and grid row j goes to sheet row j + 2.
    ''' </summary>
    Private Sub ExportToExcel_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToExcel_Btm.Click
        On Error GoTo ErrHandler

        Dim WSheet As Excel.Worksheet
        Dim SheetCol As Integer
        Dim WCol As Integer
        Dim i As Integer
        Dim j As Integer

        ' ExcelApplication is made visible before the workbook is added, so the user watches the
        ' export fill in.
        ExcelApplication.Visible = True

        ExcelWorkbook = ExcelApplication.Workbooks.Add()
        WSheet = ExcelWorkbook.ActiveSheet()

        ' WCol walks grid columns while SheetCol counts only visible ones. If grid column 1 were
        ' hidden, grid column 2 would land in sheet column 2.
        WCol = 0

        For i = 0 To DG_Report.Columns.Count - 1
            If DG_Report.Columns.Item(WCol).Visible = True Then
                SheetCol = SheetCol + 1
                WSheet.Cells(1, SheetCol).Value = DG_Report.Columns.Item(WCol).HeaderText
                WSheet.Cells(1, SheetCol).font.bold = True
            End If
            WCol = WCol + 1
        Next

        WSheet.Rows(2).select()

        SheetCol = 0
        For j = 0 To DG_Report.Rows.Count - 1
            WCol = 0
            SheetCol = 0
            For i = 0 To DG_Report.Columns.Count - 1
                If DG_Report.Columns.Item(WCol).Visible = True Then
                    SheetCol = SheetCol + 1
                    ' Empty grid cells become empty strings in the sheet.
                    If DG_Report.Item(WCol, j).Value Is Nothing Then
                        WSheet.Cells(j + 2, SheetCol).value = ""
                    Else
                        ' The formatted text, as the grid shows it with currency or number format,
                        ' is written instead of the raw value.
                        WSheet.Cells(j + 2, SheetCol).value = DG_Report.Item(WCol, j).FormattedValue.ToString()
                    End If

                End If
                WCol = WCol + 1
            Next
        Next

        ' Auto-fit is applied to sheet column j + 1 for each visible grid column j.
        For j = 0 To DG_Report.Columns.Count - 1
            WCol = j + 1
            If DG_Report.Columns.Item(j).Visible = True Then
                WSheet.Columns(WCol).AutoFit()
            End If
        Next

        ' UserControl hands the workbook to the user, so Excel stays open after the export.
        ExcelApplication.Visible = True
        ExcelApplication.UserControl = True

        Exit Sub

ErrHandler:

        MsgBox("An error has occurred. Please try again later!", , Me.Text)

    End Sub

    ''' <summary>
    ''' The grid and the chart panel follow the grid panel's size, which keeps them stacked in the
    ''' same rectangle.
    ''' </summary>
    Private Sub Grid_Pnl_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid_Pnl.SizeChanged
        On Error Resume Next
        DG_Report.Size = Grid_Pnl.Size
        Chart_Pnl.Size = Grid_Pnl.Size
    End Sub

    Private Sub Customer_Txt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Customer_Txt.Click

    End Sub

    ''' <summary>
    ''' Gives the shared Printing module either the grid alone or the chart with its current pixel
    ''' size. The choice depends on which view radio button is selected, and the upper-cased form
    ''' title becomes the report name.
    ''' </summary>
    Private Sub PageSetup_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSetup_Btm.Click
        On Error Resume Next
        Printing.GridToPrint = DG_Report
        If Table_Rbn.Checked Then
            Printing.IsChart = False
        Else
            Printing.ChartToPrint = Chart1
            Printing.IsChart = True
            Printing.ChartWidth = Chart1.Width
            Printing.ChartHeight = Chart1.Height
        End If

        Printing.DocType = "Analysis"
        Printing.ReportName = UCase(Me.Text)
        PageSetup_Frm.ShowDialog()


    End Sub

    ''' <summary>
    ''' Same Printing setup as page setup, then opens the print preview.
    ''' </summary>
    Private Sub PrintPreview_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreview_Btm.Click
        On Error Resume Next

        Printing.GridToPrint = DG_Report
        If Table_Rbn.Checked Then
            Printing.IsChart = False
        Else
            Printing.ChartToPrint = Chart1
            Printing.IsChart = True
            Printing.ChartWidth = Chart1.Width
            Printing.ChartHeight = Chart1.Height
        End If

        Printing.DocType = "Analysis"
        Printing.ReportName = UCase(Me.Text)
        Printing.InitiatePrintPreview()

    End Sub


    ''' <summary>
    ''' Same Printing setup again, then opens the print dialog.
    ''' </summary>
    Private Sub Print_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Print_Btm.Click
        On Error Resume Next

        Printing.GridToPrint = DG_Report
        If Table_Rbn.Checked Then
            Printing.IsChart = False
        Else
            Printing.ChartToPrint = Chart1
            Printing.IsChart = True
            Printing.ChartWidth = Chart1.Width
            Printing.ChartHeight = Chart1.Height
        End If

        Printing.DocType = "Analysis"
        Printing.ReportName = UCase(Me.Text)

        Printing.InitiatePrintDialog()

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub CustGroupFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' The hide and keep menu items are disabled when the selected-rows collection is Nothing.
    ''' </summary>
    Private Sub DG_Report_RowLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Report.RowLeave
        On Error Resume Next

        If DG_Report.SelectedRows Is Nothing Then
            HideSelectedItemsToolStripMenuItem.Enabled = False
            KeepOnlySelectedItemsToolStripMenuItem.Enabled = False
        End If

    End Sub


    Private Sub CustomerGroup_Cbx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CustomerGroup_Cbx.Click
    End Sub

    ''' <summary>
    ''' Escape clears every row selection and disables the hide and keep menu items, which RowEnter
    ''' enables again.
    ''' </summary>
    Private Sub DG_Report_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG_Report.KeyDown
        On Error Resume Next

        Dim i As Integer
        Dim SelItemsCol As Color

        If e.KeyCode = Keys.Escape Then
            If DG_Report.SelectedRows Is Nothing Then
            Else
                For i = 0 To DG_Report.RowCount - 1
                    If DG_Report.Rows(i).Selected = True Then
                        DG_Report.Rows(i).Selected = False
                    End If
                Next
                HideSelectedItemsToolStripMenuItem.Enabled = False
                KeepOnlySelectedItemsToolStripMenuItem.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' With auto-refresh on, every keystroke re-runs the full report, and the chart too when it is
    ''' showing. The filter icon then reflects whether any name text remains.
    ''' </summary>
    Private Sub Customer_Txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Customer_Txt.TextChanged

        On Error Resume Next

        If AutoRefresh = True And FormLoaded = True Then
            Run()
            If Chart_Pnl.Visible = True Then
                RunChart()
            End If

        End If

        ' The icon and the clear-filter item follow whether the box has text, independent of
        ' AutoRefresh.
        If Customer_Txt.Text <> "" Then
            FilterCustomers_Btm.Image = ImageList1.Images.Item(1)
            ClearFilterToolStripMenuItem.Enabled = True
        Else
            FilterCustomers_Btm.Image = ImageList1.Images.Item(0)
            ClearFilterToolStripMenuItem.Enabled = False
        End If
    End Sub

    Private Sub CustGroupFilter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Chart_Pnl_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Chart_Pnl.Paint

    End Sub

    ''' <summary>
    ''' Unlocks the three range boxes. The OK link commits them, and Run discards any edits left
    ''' uncommitted.
    ''' </summary>
    Private Sub PRangeEdit_Llb_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles PRangeEdit_Llb.LinkClicked
        On Error Resume Next

        PRange1_Txt.Enabled = True
        PRange2_Txt.Enabled = True
        PRange3_Txt.Enabled = True
        PRangeOk_Llb.Enabled = True
        PRangeEdit_Llb.Enabled = False

    End Sub

    Private Sub PRange1_Txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PRange1_Txt.TextChanged

    End Sub

    ''' <summary>
    ''' Stores the group text for Run, disables the hide and keep items and re-runs when
    ''' auto-refresh is on. Choosing the blank item turns the group filter off.
    ''' </summary>
    Private Sub CustomerGroup_Cbx_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CustomerGroup_Cbx.SelectedIndexChanged
        On Error Resume Next

        ' Run reads this field rather than the combo, so it must be set before Run is called
        ' below.
        CustGroupFilterText = CustomerGroup_Cbx.Text


        HideSelectedItemsToolStripMenuItem.Enabled = False
        KeepOnlySelectedItemsToolStripMenuItem.Enabled = False

        If AutoRefresh = True Then
            Run()

            If Chart_Pnl.Visible = True Then
                RunChart()
            End If
        End If

        If CustomerGroup_Cbx.Text <> "" Then
            FilterCustomers_Btm.Image = ImageList1.Images.Item(1)
            ClearFilterToolStripMenuItem.Enabled = True
        Else
            FilterCustomers_Btm.Image = ImageList1.Images.Item(0)
            ClearFilterToolStripMenuItem.Enabled = False
        End If
    End Sub

    Private Sub PRange2_Txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PRange2_Txt.TextChanged

    End Sub

    ''' <summary>
    ''' Entering the name box clears the group. The combo's change handler then sets
    ''' CustGroupFilterText to "", so the two filters are never both active.
    ''' </summary>
    Private Sub Customer_Txt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Customer_Txt.Enter
        On Error Resume Next

        If CustomerGroup_Cbx.Text <> "" Then CustomerGroup_Cbx.Text = ""

    End Sub


    Private Sub PRange3_Txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PRange3_Txt.TextChanged

    End Sub

    ''' <summary>
    ''' Entering the group combo clears the name text, the other half of keeping the two filters
    ''' exclusive.
    ''' </summary>
    Private Sub CustomerGroup_Cbx_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CustomerGroup_Cbx.Enter
        On Error Resume Next

        If Customer_Txt.Text <> "" Then Customer_Txt.Text = ""

    End Sub

    ''' <summary>
    ''' Commits the three day limits only when they increase strictly, then re-runs if auto-refresh
    ''' is on. Otherwise the boxes revert to the committed values and the user is warned.
    ''' </summary>
    Private Sub PRangeOk_Llb_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles PRangeOk_Llb.LinkClicked

        On Error Resume Next

        ' Val compares the boxes as numbers. 15, 45 and 90 pass, while 30, 30 and 90 fail because
        ' the first two are equal.
        If Val(PRange1_Txt.Text) < Val(PRange2_Txt.Text) And Val(PRange2_Txt.Text) < Val(PRange3_Txt.Text) Then

            PRange1 = PRange1_Txt.Text
            PRange2 = PRange2_Txt.Text
            PRange3 = PRange3_Txt.Text

            PRange1_Txt.Enabled = False
            PRange2_Txt.Enabled = False
            PRange3_Txt.Enabled = False
            PRangeOk_Llb.Enabled = False
            PRangeEdit_Llb.Enabled = True

            If AutoRefresh = True Then
                Run()
                If Chart_Pnl.Visible = True Then
                    RunChart()
                End If
            End If

        Else
            ' Rejected input is thrown away and the editor is locked again, exactly as after a
            ' successful commit.
            PRange1_Txt.Text = PRange1
            PRange2_Txt.Text = PRange2
            PRange3_Txt.Text = PRange3
            PRange1_Txt.Enabled = False
            PRange2_Txt.Enabled = False
            PRange3_Txt.Enabled = False
            PRangeOk_Llb.Enabled = False
            PRangeEdit_Llb.Enabled = True

            MsgBox("Please check your entries! The days range in the first box has to be smaller than the second box which is also supposed to be smaller than the third box.")
        End If

    End Sub

    Private Sub DG_Report_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Report.CellContentClick

    End Sub

    ''' <summary>
    ''' Lets through digits plus backspace, Enter and Escape (character codes 8, 13 and 27) and
    ''' blocks every other key. A "0" is refused when the text already starts with "0", so "00"
    ''' can't be typed.
    ''' </summary>
    Private Sub PRange1_Txt_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PRange1_Txt.KeyPress

        On Error Resume Next

        If Not Char.IsDigit(e.KeyChar) Then
            If e.KeyChar = Chr(8) Or e.KeyChar = Chr(13) Then
                e.Handled = False
            ElseIf e.KeyChar = Chr(27) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        Else
            ' Nonzero digits are always accepted.
            If e.KeyChar = "0" Then
                If PRange1_Txt.Text.StartsWith("0") Then e.Handled = True
            Else
                e.Handled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as the first range box, applied to the second.
    ''' </summary>
    Private Sub PRange2_Txt_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PRange2_Txt.KeyPress
        On Error Resume Next

        If Not Char.IsDigit(e.KeyChar) Then
            If e.KeyChar = Chr(8) Or e.KeyChar = Chr(13) Then
                e.Handled = False
            ElseIf e.KeyChar = Chr(27) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        Else
            If e.KeyChar = "0" Then
                If PRange2_Txt.Text.StartsWith("0") Then e.Handled = True
            Else
                e.Handled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Context-menu copy of the toolbar hide action, with the same guard and the same Total row
    ''' rebuild.
    ''' </summary>
    Private Sub Hideselecteditems_CMItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Hideselecteditems_CMItem.Click
        On Error Resume Next

        Dim j As Integer

        If DG_Report.RowCount > 1 Then
            For j = DG_Report.RowCount - 1 To 0 Step -1
                If DG_Report.Rows(j).Selected = True Then
                    DG_Report.Rows.RemoveAt(j)
                End If
            Next

            FilterCustomers_Btm.Image = ImageList1.Images.Item(1)
            ClearFilterToolStripMenuItem.Enabled = True
            HideSelectedItemsToolStripMenuItem.Enabled = False
            KeepOnlySelectedItemsToolStripMenuItem.Enabled = False

            DG_Report.ClearSelection()

            AddRowTotal()

        End If
    End Sub

    ''' <summary>
    ''' Context-menu copy of the toolbar keep-only action.
    ''' </summary>
    Private Sub KeepOnlySelectedItemsCMItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KeepOnlySelectedItemsCMItem.Click
        On Error Resume Next

        Dim j As Integer

        If DG_Report.RowCount > 1 Then

            For j = DG_Report.RowCount - 1 To 0 Step -1
                If DG_Report.Rows(j).Selected = False Then
                    DG_Report.Rows.RemoveAt(j)
                End If
            Next

            FilterCustomers_Btm.Image = ImageList1.Images.Item(1)
            ClearFilterToolStripMenuItem.Enabled = True
            HideSelectedItemsToolStripMenuItem.Enabled = False
            KeepOnlySelectedItemsToolStripMenuItem.Enabled = False

            DG_Report.ClearSelection()

            AddRowTotal()
        End If
    End Sub

    ''' <summary>
    ''' Same key filter, applied to the third range box.
    ''' </summary>
    Private Sub PRange3_Txt_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PRange3_Txt.KeyPress
        On Error Resume Next

        If Not Char.IsDigit(e.KeyChar) Then
            If e.KeyChar = Chr(8) Or e.KeyChar = Chr(13) Then
                e.Handled = False
            ElseIf e.KeyChar = Chr(27) Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        Else
            If e.KeyChar = "0" Then
                If PRange3_Txt.Text.StartsWith("0") Then e.Handled = True
            Else
                e.Handled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Compares cells as numbers, so amounts sort by value instead of as text. When either value
    ''' fails Double.Parse (a name, or an empty cell), control jumps to ErrHandler with e.Handled
    ''' still False and the grid uses its default comparison for that pair.
    ''' </summary>
    Private Sub DG_Report_SortCompare(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles DG_Report.SortCompare
        On Error GoTo ErrHandler

        If Double.Parse(e.CellValue1) > Double.Parse(e.CellValue2) Then
            e.SortResult = 1
        ElseIf Double.Parse(e.CellValue1) < Double.Parse(e.CellValue2) Then
            e.SortResult = -1
        Else
            e.SortResult = 0
        End If
        ' Reached only when both cells parsed as numbers.
        e.Handled = True
        Exit Sub
ErrHandler:

    End Sub

    ''' <summary>
    ''' Sorting moves the Total row in among the data rows, so it is removed and appended again at
    ''' the bottom with fresh sums.
    ''' </summary>
    Private Sub DG_Report_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles DG_Report.Sorted
        On Error Resume Next
        AddRowTotal()

    End Sub

    Private Sub ContextMenuStrip1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContextMenuStrip1.Click

    End Sub

    ''' <summary>
    ''' The context menu is attached only when the grid has more than one row, that is, at least one
    ''' row besides a lone Total row.
    ''' </summary>
    Private Sub DG_Report_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DG_Report.MouseDown
        Try
            If DG_Report.Rows.Count > 1 Then
                DG_Report.ContextMenuStrip = ContextMenuStrip1
            Else
                DG_Report.ContextMenuStrip = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same rule as MouseDown, applied again on release.
    ''' </summary>
    Private Sub DG_Report_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DG_Report.MouseUp
        Try
            If DG_Report.Rows.Count > 1 Then
                DG_Report.ContextMenuStrip = ContextMenuStrip1
                If e.Button = MouseButtons.Right Then
                    ' Removing before adding keeps repeated right-clicks from subscribing
                    ' ContextMenuStrip1_Click more than once through this path.
                    RemoveHandler ContextMenuStrip1.Click, AddressOf ContextMenuStrip1_Click
                    AddHandler ContextMenuStrip1.Click, AddressOf ContextMenuStrip1_Click
                Else
                End If
            Else
                DG_Report.ContextMenuStrip = Nothing
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Entering any row with more than one row present enables the hide and keep items on both the
    ''' toolbar and the context menu.
    ''' </summary>
    Private Sub DG_Report_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Report.RowEnter
        On Error Resume Next
        If DG_Report.RowCount > 1 Then
            HideSelectedItemsToolStripMenuItem.Enabled = True
            Hideselecteditems_CMItem.Enabled = True
            KeepOnlySelectedItemsToolStripMenuItem.Enabled = True
            KeepOnlySelectedItemsCMItem.Enabled = True

        End If
    End Sub

    ''' <summary>
    ''' All three copy actions share CopyToClipboard. The second argument is True only for the
    ''' with-headers variant, and the third is False only for the selected-only variant.
    ''' </summary>
    Private Sub CopyAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyAll.Click
        CopyToClipboard(DG_Report, False, True)

    End Sub

    Private Sub CopyAllWithHeaders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyAllWithHeaders.Click
        CopyToClipboard(DG_Report, True, True)

    End Sub

    Private Sub CopySelectedOnly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopySelectedOnly.Click
        CopyToClipboard(DG_Report, False, False)

    End Sub


End Class
