' Fills the report form's filter combo boxes from the Jet database and lets the user open a
' document listed in the report grid. Populate_Customers reads customer accounts from COA.
' Populate_Job and Populate_salesperson read distinct values from the SO or SI table chosen by
' Type_Cbx, limited to the selected customer when one is picked. Changing the customer rebuilds
' the job list and, when AutoRefresh and FormLoaded are both True, runs the report again. Grid
' clicks, double-clicks and Enter call JumpToDoc, which uses the report type and current column to
' pick the SO, SI or RC form and loads the matching record there unless that form is in edit mode,
' while the mouse handlers set the cursor over those link cells.
Imports ADODB

Partial Public Class InvoicingCollection_Frm
    Inherits System.Windows.Forms.Form

    '***********************************************************************
    '** THE FOLLOWING CODES ARE THE POPULATION OF THE TOOLSTRIP COMBOBOXES **
    '***********************************************************************

    Public Sub Populate_Customers()

        ' Every step runs inside this Try. An error at any step stops the fill and leaves the
        ' combo box holding whatever items were added before it, and no message is shown.
        Try

            Dim DBConnection As New Connection
            Dim DBConnection_Temp As New Connection

            Dim SQL As String
            Dim TempRecordSet As New Recordset
            Dim TempRecordSet_Temp As New Recordset

            Dim ListofAccounts As Object

            Dim Count As Integer

            ' The list is cleared and starts with an empty item. Picking that item sets
            ' Customer_Cbx.Text to "", so the job and salesperson queries below drop their
            ' customer filter.
            Customer_Cbx.Items.Clear()
            Customer_Cbx.Items.Add("")

            ' Only COA rows with Tag Customer and Type Account are listed, in Index order, and the
            ' Account column gives the text of each item.
            SQL = "select * from COA where COA.Tag='Customer' and COA.Type='Account' Order by COA.Index"

            ' Each method opens its own connection to the file at GlobalSubs.FolderPath plus
            ' GlobalSubs.DBFileName and closes it before it returns.
            DBConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & GlobalSubs.DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
            DBConnection.Open()

            ' A static cursor is opened so that RecordCount holds the real row count. The loop
            ' below runs exactly that many times and moves one row forward each pass. With zero
            ' rows the If skips the loop and nothing is added after the blank item.
            TempRecordSet.Open(SQL, DBConnection, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            If (TempRecordSet.RecordCount > 0) Then
                TempRecordSet.MoveFirst()
                For Count = 0 To TempRecordSet.RecordCount - 1
                    ListofAccounts = TempRecordSet.Fields("Account").Value
                    Customer_Cbx.Items.Add(ListofAccounts)

                    TempRecordSet.MoveNext()
                Next
            End If
            TempRecordSet.Close()
            DBConnection.Close()

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Builds the job list from the distinct non-empty Job values of the SO or SI table, limited to
    ''' one customer when one is selected. Customer_Cbx_TextChanged calls it on every change of
    ''' customer.
    ''' </summary>
    Public Sub Populate_Job()

        Try

            Dim DBConnection As New Connection
            Dim DBConnection_Temp As New Connection

            Dim SQL, SI_SO As String

            Dim TempRecordSet As New Recordset
            Dim TempRecordSet_Temp As New Recordset

            Dim ListofJob As Object

            Dim Count As Integer

            ' Orders reads from the SO table, and any other report type, including Invoices and
            ' Receipts, reads from SI. For example, Type_Cbx.Text = "Receipts" gives "select
            ' distinct SI.Job from SI where SI.Job <> ''" when no customer is chosen.
            If Type_Cbx.Text = "Orders" Then
                SI_SO = "SO"
            Else
                SI_SO = "SI"
            End If

            Job_Cbx.Items.Clear()
            Job_Cbx.Items.Add("")

            ' The table name is joined into the SQL text as a prefix, and only the customer value
            ' goes in as a parameter.
            If Customer_Cbx.Text <> "" Then
                ' The customer's account ID, which the entry forms store, is the ? parameter. The
                ' Job <> '' test drops empty jobs. Null jobs also fail the comparison, so they are
                ' left out too.
                SQL = "select distinct " & SI_SO & ".Job from " & SI_SO & " where " & SI_SO & ".CustomerAcc_ID = ? and " & SI_SO & ".Job <> '' "
            Else
                ' With no customer chosen, jobs from every customer in the table are listed.
                SQL = "select distinct " & SI_SO & ".Job from " & SI_SO & " where " & SI_SO & ".Job <> '' "
            End If

            DBConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & GlobalSubs.DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
            DBConnection.Open()

            ' The parameter array holds one value when the SQL contains its ? placeholder and is
            ' empty otherwise, so in both SQL forms above the number of values matches the number
            ' of placeholders.
            Control_Frm.OpenWithParams(TempRecordSet, DBConnection, SQL, If(Customer_Cbx.Text <> "", {GetAcc_ID(Customer_Cbx.Text)}, {}))
            ' Values are added in the order the recordset returns them. Select distinct removes
            ' repeated values, but the query asks for no ordering.
            If (TempRecordSet.RecordCount > 0) Then
                TempRecordSet.MoveFirst()
                For Count = 0 To TempRecordSet.RecordCount - 1
                    ListofJob = TempRecordSet.Fields("Job").Value
                    Job_Cbx.Items.Add(ListofJob)

                    TempRecordSet.MoveNext()
                Next
            End If
            TempRecordSet.Close()
            DBConnection.Close()

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Builds the salesperson list the same way Populate_Job builds the job list, but from the
    ''' Salesperson column.
    ''' </summary>
    Public Sub Populate_salesperson()

        Try

            Dim DBConnection As New Connection
            Dim DBConnection_Temp As New Connection

            Dim SQL, SI_SO As String

            Dim TempRecordSet As New Recordset
            Dim TempRecordSet_Temp As New Recordset

            Dim ListofSalesperson As Object

            Dim Count As Integer

            ' Uses the same table choice as Populate_Job: SO for Orders and SI for every other
            ' type.
            If Type_Cbx.Text = "Orders" Then
                SI_SO = "SO"
            Else
                SI_SO = "SI"
            End If

            Salesperson_Cbx.Items.Clear()
            Salesperson_Cbx.Items.Add("")

            If Customer_Cbx.Text <> "" Then
                ' The customer's account ID is the parameter, as in Populate_Job. Empty and Null
                ' salespeople are left out of the list.
                SQL = "select distinct " & SI_SO & ".Salesperson from " & SI_SO & " where " & SI_SO & ".CustomerAcc_ID = ? and " & SI_SO & ".Salesperson <> '' "
            Else
                SQL = "select distinct " & SI_SO & ".Salesperson from " & SI_SO & " where " & SI_SO & ".Salesperson <> '' "
            End If

            DBConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & GlobalSubs.DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
            DBConnection.Open()

            ' As in Populate_Job, the one parameter is passed only when the customer condition is
            ' part of the SQL.
            Control_Frm.OpenWithParams(TempRecordSet, DBConnection, SQL, If(Customer_Cbx.Text <> "", {GetAcc_ID(Customer_Cbx.Text)}, {}))
            If (TempRecordSet.RecordCount > 0) Then
                TempRecordSet.MoveFirst()
                For Count = 0 To TempRecordSet.RecordCount - 1
                    ListofSalesperson = TempRecordSet.Fields("Salesperson").Value
                    Salesperson_Cbx.Items.Add(ListofSalesperson)

                    TempRecordSet.MoveNext()
                Next
            End If
            TempRecordSet.Close()
            DBConnection.Close()

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' A click on a non-empty link cell of a data row opens its document. The link columns are 1
    ''' and 7 for Receipts and 1 and 6 for the other types, which are the columns JumpToDoc acts on.
    ''' The test e.RowIndex &gt;= 0 leaves out the header row.
    ''' </summary>
    Private Sub DG_Report_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Report.CellClick
        On Error Resume Next
        If Type_Cbx.Text = "Receipts" Then
            If (e.ColumnIndex = 1 Or e.ColumnIndex = 7) And e.RowIndex >= 0 Then
                If DG_Report.Item(e.ColumnIndex, e.RowIndex).Value <> "" Then
                    ' The busy cursor is set before JumpToDoc runs, and CellMouseMove sets the
                    ' cursor again the next time the mouse moves.
                    DG_Report.Cursor = Cursors.AppStarting
                    ' JumpToDoc reads DG_Report.CurrentCell, not e, so it relies on the clicked
                    ' cell having become the current cell by the time this event runs.
                    JumpToDoc()
                End If
            End If
        Else
            If (e.ColumnIndex = 1 Or e.ColumnIndex = 6) And e.RowIndex >= 0 Then
                If DG_Report.Item(e.ColumnIndex, e.RowIndex).Value <> "" Then
                    DG_Report.Cursor = Cursors.AppStarting
                    JumpToDoc()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the document named by the current grid cell in its entry form. The report type and the
    ''' column pick the target: Orders sends column 1 to SO and column 6 to SI, Invoices sends
    ''' column 1 to SI and column 6 to RC, and Receipts sends column 1 to RC and column 7 to SI. Any
    ''' other column, or the last grid row, only opens and closes the connection.
    ''' </summary>
    Public Sub JumpToDoc()
        ' Any runtime error jumps to Err_Renamed, which checks the database connection and then
        ' either shows a message or disposes the form.
        On Error GoTo Err_Renamed

        Dim DBConnection As New Connection
        Dim TempRecordSet As New Recordset

        Dim SQL As String

        DBConnection.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & GlobalSubs.DBFileName & ";Jet OLEDB:Database Password=DB_PASSWORD_PLACEHOLDER"
        DBConnection.Open()

        If DG_Report.RowCount > 0 Then
            ' The last row of the grid is never opened as a document. The empty Then branch goes
            ' straight to the final Close.
            If DG_Report.CurrentRow.Index = DG_Report.RowCount - 1 Then
            Else
                If Type_Cbx.Text = "Orders" Then
                    If DG_Report.CurrentCell.ColumnIndex = 1 Then
                        ' When the target form has an entry in progress, its record is not
                        ' replaced. Yes only brings that form to the front with its current entry,
                        ' while No or Cancel leaves it as it is. In every case the method closes
                        ' its connection and exits here.
                        If SO_Frm.EditMode = True Then
                            If MsgBox("This document can't be displayed now as another entry is currently in progress! Please save or cancel this entry first." & vbCrLf & vbCrLf & "Would like to go to this entry?", MsgBoxStyle.YesNoCancel, "Sales Order") = MsgBoxResult.Yes Then
                                SO_Frm.MdiParent = Main_Frm
                                SO_Frm.Show()
                                SO_Frm.Activate()
                            End If
                            DBConnection.Close()
                            Exit Sub
                        Else
                            ' The cell text is the Trans_ID. Each single quote in it is doubled so
                            ' the value stays inside the SQL string literal; for example, a cell
                            ' value of AB'1 gives the condition SO.Trans_ID='AB''1'.
                            SQL = "select * from SO where SO.Trans_ID='" & Replace(Convert.ToString(DG_Report.Item(1, DG_Report.CurrentRow.Index).Value), "'", "''") & "'"
                            TempRecordSet.Open(SQL, DBConnection, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                            ' If no row matches, nothing is shown. When a row is found, the form
                            ' is shown first. It then gets the record's fiscal year, and the
                            ' transaction number in both its text box and its TransNo member, and
                            ' only after that is FindEntry called. All six branches follow this
                            ' order.
                            If (TempRecordSet.RecordCount > 0) Then
                                TempRecordSet.MoveFirst()
                                SO_Frm.MdiParent = Main_Frm
                                SO_Frm.Show()
                                SO_Frm.FiscalYear_Cbx.Text = TempRecordSet.Fields("Fiscal_Year").Value
                                SO_Frm.TransNo_Txt.Text = TempRecordSet.Fields("Trans_No").Value
                                SO_Frm.TransNo = TempRecordSet.Fields("Trans_No").Value
                                SO_Frm.FindEntry()
                                SO_Frm.Activate()
                                TempRecordSet.Close()
                            End If
                        End If
                    ElseIf DG_Report.CurrentCell.ColumnIndex = 6 Then   'Doc number for sales invoice
                        If SI_Frm.EditMode = True Then
                            If MsgBox("This document can't be displayed now as another entry is currently in progress! Please save or cancel this entry first." & vbCrLf & vbCrLf & "Would like to go to this entry?", MsgBoxStyle.YesNoCancel, "Sales Invoice") = MsgBoxResult.Yes Then
                                SI_Frm.MdiParent = Main_Frm
                                SI_Frm.Show()
                                SI_Frm.Activate()
                            End If
                            DBConnection.Close()
                            Exit Sub
                        Else
                            ' Column 6 of an Orders report holds an SI Trans_ID, and it is looked
                            ' up the same way as column 1.
                            SQL = "select * from SI where SI.Trans_ID='" & Replace(Convert.ToString(DG_Report.Item(6, DG_Report.CurrentRow.Index).Value), "'", "''") & "'"
                            TempRecordSet.Open(SQL, DBConnection, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                            If (TempRecordSet.RecordCount > 0) Then
                                TempRecordSet.MoveFirst()
                                SI_Frm.MdiParent = Main_Frm
                                SI_Frm.Show()
                                SI_Frm.FiscalYear_Cbx.Text = TempRecordSet.Fields("Fiscal_Year").Value
                                SI_Frm.TransNo_Txt.Text = TempRecordSet.Fields("Trans_No").Value
                                SI_Frm.TransNo = TempRecordSet.Fields("Trans_No").Value
                                SI_Frm.FindEntry()
                                SI_Frm.Activate()
                                TempRecordSet.Close()
                            End If
                        End If
                    End If
                ElseIf Type_Cbx.Text = "Invoices" Then
                    If DG_Report.CurrentCell.ColumnIndex = 1 Then
                        If SI_Frm.EditMode = True Then
                            If MsgBox("This document can't be displayed now as another entry is currently in progress! Please save or cancel this entry first." & vbCrLf & vbCrLf & "Would like to go to this entry?", MsgBoxStyle.YesNoCancel, "Sales Invoice") = MsgBoxResult.Yes Then
                                SI_Frm.MdiParent = Main_Frm
                                SI_Frm.Show()
                                SI_Frm.Activate()
                            End If
                            DBConnection.Close()
                            Exit Sub
                        Else
                            SQL = "select * from SI where SI.Trans_ID='" & Replace(Convert.ToString(DG_Report.Item(1, DG_Report.CurrentRow.Index).Value), "'", "''") & "'"
                            TempRecordSet.Open(SQL, DBConnection, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                            If (TempRecordSet.RecordCount > 0) Then
                                TempRecordSet.MoveFirst()
                                SI_Frm.MdiParent = Main_Frm
                                SI_Frm.Show()
                                SI_Frm.FiscalYear_Cbx.Text = TempRecordSet.Fields("Fiscal_Year").Value
                                SI_Frm.TransNo_Txt.Text = TempRecordSet.Fields("Trans_No").Value
                                SI_Frm.TransNo = TempRecordSet.Fields("Trans_No").Value
                                SI_Frm.FindEntry()
                                SI_Frm.Activate()
                                TempRecordSet.Close()
                            End If
                        End If
                    ElseIf DG_Report.CurrentCell.ColumnIndex = 6 Then   'Doc number for RC
                        If RC_Frm.EditMode = True Then
                            If MsgBox("This document can't be displayed now as another entry is currently in progress! Please save or cancel this entry first." & vbCrLf & vbCrLf & "Would like to go to this entry?", MsgBoxStyle.YesNoCancel, "Receipt") = MsgBoxResult.Yes Then
                                RC_Frm.MdiParent = Main_Frm
                                RC_Frm.Show()
                                RC_Frm.Activate()
                            End If
                            DBConnection.Close()
                            Exit Sub
                        Else
                            SQL = "select * from RC where RC.Trans_ID='" & Replace(Convert.ToString(DG_Report.Item(6, DG_Report.CurrentRow.Index).Value), "'", "''") & "'"
                            TempRecordSet.Open(SQL, DBConnection, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                            If (TempRecordSet.RecordCount > 0) Then
                                TempRecordSet.MoveFirst()
                                RC_Frm.MdiParent = Main_Frm
                                RC_Frm.Show()
                                RC_Frm.FiscalYear_Cbx.Text = TempRecordSet.Fields("Fiscal_Year").Value
                                RC_Frm.TransNo_Txt.Text = TempRecordSet.Fields("Trans_No").Value
                                RC_Frm.TransNo = TempRecordSet.Fields("Trans_No").Value
                                RC_Frm.FindEntry()
                                RC_Frm.Activate()
                                TempRecordSet.Close()
                            End If
                        End If
                    End If
                ElseIf Type_Cbx.Text = "Receipts" Then
                    If DG_Report.CurrentCell.ColumnIndex = 1 Then
                        If RC_Frm.EditMode = True Then
                            If MsgBox("This document can't be displayed now as another entry is currently in progress! Please save or cancel this entry first." & vbCrLf & vbCrLf & "Would like to go to this entry?", MsgBoxStyle.YesNoCancel, "Receipt") = MsgBoxResult.Yes Then
                                RC_Frm.MdiParent = Main_Frm
                                RC_Frm.Show()
                                RC_Frm.Activate()
                            End If
                            DBConnection.Close()
                            Exit Sub
                        Else
                            SQL = "select * from RC where RC.Trans_ID='" & Replace(Convert.ToString(DG_Report.Item(1, DG_Report.CurrentRow.Index).Value), "'", "''") & "'"
                            TempRecordSet.Open(SQL, DBConnection, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                            If (TempRecordSet.RecordCount > 0) Then
                                TempRecordSet.MoveFirst()
                                RC_Frm.MdiParent = Main_Frm
                                RC_Frm.Show()
                                RC_Frm.FiscalYear_Cbx.Text = TempRecordSet.Fields("Fiscal_Year").Value
                                RC_Frm.TransNo_Txt.Text = TempRecordSet.Fields("Trans_No").Value
                                RC_Frm.TransNo = TempRecordSet.Fields("Trans_No").Value
                                RC_Frm.FindEntry()
                                RC_Frm.Activate()
                                TempRecordSet.Close()
                            End If
                        End If
                    ElseIf DG_Report.CurrentCell.ColumnIndex = 7 Then   'Doc number for sales invoice
                        If SI_Frm.EditMode = True Then
                            If MsgBox("This document can't be displayed now as another entry is currently in progress! Please save or cancel this entry first." & vbCrLf & vbCrLf & "Would like to go to this entry?", MsgBoxStyle.YesNoCancel, "Sales Invoice") = MsgBoxResult.Yes Then
                                SI_Frm.MdiParent = Main_Frm
                                SI_Frm.Show()
                                SI_Frm.Activate()
                            End If
                            DBConnection.Close()
                            Exit Sub
                        Else
                            SQL = "select * from SI where SI.Trans_ID='" & Replace(Convert.ToString(DG_Report.Item(7, DG_Report.CurrentRow.Index).Value), "'", "''") & "'"
                            TempRecordSet.Open(SQL, DBConnection, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                            If (TempRecordSet.RecordCount > 0) Then
                                TempRecordSet.MoveFirst()
                                SI_Frm.MdiParent = Main_Frm
                                SI_Frm.Show()
                                SI_Frm.FiscalYear_Cbx.Text = TempRecordSet.Fields("Fiscal_Year").Value
                                SI_Frm.TransNo_Txt.Text = TempRecordSet.Fields("Trans_No").Value
                                SI_Frm.TransNo = TempRecordSet.Fields("Trans_No").Value
                                SI_Frm.FindEntry()
                                SI_Frm.Activate()
                                TempRecordSet.Close()
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' On the normal path the connection is closed here once, whether or not a document was
        ' opened.
        DBConnection.Close()
        Exit Sub

Err_Renamed:
        ' State 1 is ADODB's open state, so the connection is closed only if the error happened
        ' after Open succeeded.
        If DBConnection.State = 1 Then DBConnection.Close()
        ' DBConnected is read right after DBCheckCommunicated runs. When it is False, this form is
        ' disposed and no message is shown.
        GlobalSubs.DBCheckCommunicated()
        If GlobalSubs.DBConnected = False Then
            Me.Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", , Me.Text)
        End If
    End Sub

    ''' <summary>
    ''' A double-click uses the same link-cell test as CellClick and also calls JumpToDoc.
    ''' </summary>
    Private Sub DG_Report_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG_Report.CellDoubleClick
        On Error Resume Next
        If Type_Cbx.Text = "Receipts" Then
            If (e.ColumnIndex = 1 Or e.ColumnIndex = 7) And e.RowIndex >= 0 Then
                If DG_Report.Item(e.ColumnIndex, e.RowIndex).Value <> "" Then
                    DG_Report.Cursor = Cursors.AppStarting
                    JumpToDoc()
                End If
            End If
        Else
            If (e.ColumnIndex = 1 Or e.ColumnIndex = 6) And e.RowIndex >= 0 Then
                If DG_Report.Item(e.ColumnIndex, e.RowIndex).Value <> "" Then
                    DG_Report.Cursor = Cursors.AppStarting
                    JumpToDoc()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pressing the button over a non-empty link cell shows the hand cursor while the button is
    ''' down.
    ''' </summary>
    Private Sub DG_Report_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DG_Report.CellMouseDown
        On Error Resume Next
        ' This test uses the link columns of the current report type, like CellMouseMove.
        If (e.ColumnIndex = 1 Or (e.ColumnIndex = 6 And Type_Cbx.Text <> "Receipts") Or (e.ColumnIndex = 7 And Type_Cbx.Text = "Receipts")) And e.RowIndex >= 0 Then
            If DG_Report.Item(e.ColumnIndex, e.RowIndex).Value <> "" Then
                DG_Report.Cursor = Cursors.Hand
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shows the hand cursor only over non-empty link cells of data rows and the default cursor
    ''' everywhere else in the grid. This also replaces the busy cursor set by the click handlers.
    ''' </summary>
    Private Sub DG_Report_CellMouseMove(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DG_Report.CellMouseMove
        On Error Resume Next
        If Type_Cbx.Text = "Receipts" Then
            If (e.ColumnIndex = 1 Or e.ColumnIndex = 7) And e.RowIndex >= 0 Then
                If DG_Report.Item(e.ColumnIndex, e.RowIndex).Value <> "" Then
                    DG_Report.Cursor = Cursors.Hand
                Else
                    DG_Report.Cursor = Cursors.Default
                End If
            Else
                DG_Report.Cursor = Cursors.Default
            End If
        Else
            If (e.ColumnIndex = 1 Or e.ColumnIndex = 6) And e.RowIndex >= 0 Then
                If DG_Report.Item(e.ColumnIndex, e.RowIndex).Value <> "" Then
                    DG_Report.Cursor = Cursors.Hand
                Else
                    DG_Report.Cursor = Cursors.Default
                End If
            Else
                DG_Report.Cursor = Cursors.Default
            End If
        End If
    End Sub
    ''' <summary>
    ''' Releasing the button over a non-empty link cell shows the busy cursor, because a click there
    ''' calls JumpToDoc through CellClick.
    ''' </summary>
    Private Sub DG_Report_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DG_Report.CellMouseUp
        On Error Resume Next
        ' This test uses the link columns of the current report type, like CellMouseMove.
        If (e.ColumnIndex = 1 Or (e.ColumnIndex = 6 And Type_Cbx.Text <> "Receipts") Or (e.ColumnIndex = 7 And Type_Cbx.Text = "Receipts")) And e.RowIndex >= 0 Then
            If DG_Report.Item(e.ColumnIndex, e.RowIndex).Value <> "" Then
                DG_Report.Cursor = Cursors.AppStarting
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter opens the document of the current cell. JumpToDoc ignores cells outside the link
    ''' columns, so pressing Enter anywhere else opens nothing.
    ''' </summary>
    Private Sub DG_Report_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG_Report.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            JumpToDoc()
        End If
    End Sub

    ''' <summary>
    ''' Enter in the customer box calls Run at once, without the AutoRefresh check that TextChanged
    ''' uses.
    ''' </summary>
    Private Sub Customer_Cbx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            Call Run()
        End If
    End Sub

    ''' <summary>
    ''' Every change to the customer text, even one typed character, rebuilds the job list for that
    ''' customer. The report runs again only when AutoRefresh is on and FormLoaded is True, so
    ''' changes made while FormLoaded is False do not run it.
    ''' </summary>
    Private Sub Customer_Cbx_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Customer_Cbx.TextChanged
        On Error Resume Next
        Populate_Job()
        If AutoRefresh = True And FormLoaded = True Then
            Run()
        End If
    End Sub

End Class
