' Loads journal entries from a Jet database through ADODB into the form's debit and credit grids,
' lays out a mirrored (reversing) copy of an entry, and prepares the form for a new entry. One
' shared helper builds a parameterized command and opens a static, optimistically locked
' recordset, and every query here goes through it. FindEntry reads the transaction header, then
' its GE row, then its GL lines, opening and closing a separate connection for each step.
' FindReverse reads the GL lines, swaps their sides and looks up each account name in COA.
' CreateNew either steers the user into fiscal-year setup or unlocks and clears the form for
' entry. On an error the two readers close their connections and dispose the form if the database
' check reports it disconnected.
Imports ADODB
Partial Public Class GE_Frm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Values are bound to the ? placeholders by position, so callers must pass them in the same
    ''' order as the placeholders appear in sql. Each value is declared as a wide string of size
    ''' 255, whatever its actual type.
    ''' </summary>
    Private Shared Sub OpenRecordset(ByVal rs As Recordset, ByVal sql As String, ByVal conn As Connection, ByVal ParamArray values() As Object)
        Dim cmd As New Command
        cmd.ActiveConnection = conn
        cmd.CommandText = sql
        For Each value As Object In values
            ' The empty parameter name means only position links a value to its placeholder.
            cmd.Parameters.Append(cmd.CreateParameter("", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, value))
        Next
        ' A static cursor reports a real RecordCount, where a forward-only cursor would give -1.
        ' Both readers rely on it to test for rows and to bound their loops.
        rs.Open(cmd, , CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
    End Sub

    ''' <summary>
    ''' Requires a fiscal year in FiscalYear_Cbx and uses the FiscalYear, TransType and TransNo
    ''' members to build the ID. Fills the header fields, then the GE fields, then the grids from
    ''' GL, and finally calls Calculate.
    ''' </summary>
    Public Sub FindEntry()
        On Error GoTo ErrorHandler
        ' Cleared before any exit, so the form is left out of edit mode even when the lookup finds
        ' nothing or fails.
        EditMode = False
        If FiscalYear_Cbx.Text = "" Then
            MsgBox("Please select a Fiscal Year!", MsgBoxStyle.OkOnly, Me.Text)
            Exit Sub
        End If
        TransID_Txt.Text = ""
        TransDesc_Txt.Text = ""
        Dr_Entry.Rows.Clear()
        Cr_Entry.Rows.Clear()
        ' For example, FiscalYear "FY2", TransType "GE" and TransNo 15 give "FY2-GE-15".
        TransID = FiscalYear & "-" & TransType & "-" & CStr(TransNo)
        Dim transConn As New Connection
        Dim glConn As New Connection
        Dim geConn As New Connection
        Dim transRs As New Recordset
        Dim glRs As New Recordset
        Dim geRs As New Recordset
        Dim transSql As String = "select * from Transactions where Transactions.Trans_ID = ? and Transactions.Type = ?"
        transConn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & GlobalSubs.DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        transConn.Open()
        ' The header must match on both ID and type; TransType is passed second to fill the second
        ' placeholder.
        OpenRecordset(transRs, transSql, transConn, TransID, TransType)
        Dim glSql, geSql As String
        ' Delete, Edit and Copy become available only once a header row is found.
        If transRs.RecordCount > 0 Then
            Delete_Btm.Enabled = True
            Edit_Btm.Enabled = True
            Copy_Btm.Enabled = True
            transRs.MoveFirst()
            TransDate_Dtp.Value = CDate(transRs.Fields("Trans_Date").Value)
            TransID_Txt.Text = CStr(transRs.Fields("Trans_ID").Value)
            ' The combo box is overwritten with the fiscal year stored on the record.
            FiscalYear_Cbx.Text = CStr(transRs.Fields("Fiscal_Year").Value)
            TransDesc_Txt.Text = CStr(transRs.Fields("Trans_Desc").Value)
            TransNo_Txt.Text = CStr(transRs.Fields("Trans_No").Value)
            ' Origin, Created_By and Last_Updated may be null and then show as blank; Date_Created
            ' is converted without that check.
            If Not IsDBNull(transRs.Fields("Origin").Value) Then
                Origin_Lbl.Text = CStr(transRs.Fields("Origin").Value)
            Else
                Origin_Lbl.Text = ""
            End If
            DateCreated_Lbl.Text = CStr(transRs.Fields("Date_Created").Value)
            If Not IsDBNull(transRs.Fields("Created_By").Value) Then
                CreatedBy_Lbl.Text = CStr(transRs.Fields("Created_By").Value)
            Else
                CreatedBy_Lbl.Text = ""
            End If
            If Not IsDBNull(transRs.Fields("Last_Updated").Value) Then
                LastUpdated_Lbl.Text = CStr(transRs.Fields("Last_Updated").Value)
            Else
                LastUpdated_Lbl.Text = ""
            End If
            geSql = "select * from GE where GE.Trans_ID = ?"
            geConn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & GlobalSubs.DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
            geConn.Open()
            ' The GE lookup matches on the ID alone, not on the type.
            OpenRecordset(geRs, geSql, geConn, TransID)
            ' Each GE field is written only when it is not null. The invoice, check and due-date
            ' controls are reset first; a null type leaves the type box showing what it held.
            InvoiceNo_Txt.Text = ""
            InvoiceDueDate_Dtp.Value = Today
            CheckNo_Txt.Text = ""
            PaymentDueDate_Dtp.Value = Today
            ' Only the current (first) GE row is read, because the cursor is never moved.
            If geRs.RecordCount > 0 Then
                If Not IsDBNull(geRs.Fields("Trans_Type").Value) Then
                    TransactionType_Cbx.Text = CStr(geRs.Fields("Trans_Type").Value)
                End If
                If Not IsDBNull(geRs.Fields("Invoice_No").Value) Then
                    InvoiceNo_Txt.Text = CStr(geRs.Fields("Invoice_No").Value)
                End If
                If Not IsDBNull(geRs.Fields("InvoiceDue_Date").Value) Then
                    InvoiceDueDate_Dtp.Value = CDate(geRs.Fields("InvoiceDue_Date").Value)
                End If
                If Not IsDBNull(geRs.Fields("Check_No").Value) Then
                    CheckNo_Txt.Text = CStr(geRs.Fields("Check_No").Value)
                End If
                If Not IsDBNull(geRs.Fields("CheckDue_Date").Value) Then
                    PaymentDueDate_Dtp.Value = CDate(geRs.Fields("CheckDue_Date").Value)
                End If
            End If
            geRs.Close()
            geConn.Close()
        Else
            ' Not-found path: beeps, shows the message on the main form's status label, enables
            ' its info timer and resets the form. The jump skips the GL load and Calculate but
            ' still reaches the refocus at label 100.
            NewInfo = "Please enter a valid Transaction number!"
            Console.Beep()
            My.Forms.Main_Frm.InfoTimer.Enabled = True
            My.Forms.Main_Frm.Status_Lbl.Text = NewInfo
            transRs.Close()
            transConn.Close()
            Reset()
            GoTo 100
        End If
        transRs.Close()
        transConn.Close()
        PopulateAccounts()
        Dim idx As Integer
        Dim drRow As Integer = 0
        Dim crRow As Integer = 0
        ' Only positioned GL lines are fetched. Sorting by DrCr puts "Cr" rows before "Dr" rows.
        ' The tax branch below writes into a grid row that must already exist, so within each
        ' Line_Position the line's own row has to sort before its Tax_Position 1 row.
        glSql = "select * from GL where GL.Trans_ID = ? and GL.Trans_type = ? and GL.Line_Position is not null order by GL.DrCr, GL.Line_Position, GL.Tax_Position"
        glConn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & GlobalSubs.DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        glConn.Open()
        ' The ID is rebuilt from TransNo_Txt.Text, which the header step has just set from
        ' Trans_No.
        OpenRecordset(glRs, glSql, glConn, FiscalYear & "-" & TransType & "-" & TransNo_Txt.Text, TransType)
        If glRs.RecordCount > 0 Then
            glRs.MoveFirst()
            Dim lineTotal As Decimal
            ' Each pass ends with a MoveNext, so the RecordCount bound visits every fetched row
            ' exactly once.
            For idx = 0 To glRs.RecordCount - 1
                If Not IsDBNull(glRs.Fields("Line_Position").Value) Then
                    If glRs.Fields("DrCr").Value = "Dr" Then
                        ' A tax row adds no grid row. Its Debit goes into the tax cell (column 5)
                        ' of the Dr row whose index equals Line_Position, and column 6 becomes
                        ' amount plus tax: 100 plus 15 gives 115. This holds only if Dr
                        ' Line_Position values match the grid row indexes 0, 1, 2 in order.
                        If glRs.Fields("Tax_Position").Value = 1 Then
                            Dr_Entry.Rows(CInt(glRs.Fields("Line_Position").Value)).Cells(5).Value = glRs.Fields("Debit").Value
                            lineTotal = CDec(Dr_Entry.Rows(CInt(glRs.Fields("Line_Position").Value)).Cells(3).Value + Dr_Entry.Rows(CInt(glRs.Fields("Line_Position").Value)).Cells(5).Value)
                            Dr_Entry.Rows(CInt(glRs.Fields("Line_Position").Value)).Cells(6).Value = lineTotal
                        Else
                            ' drRow equals the number of Dr rows added so far, which is the index
                            ' of the row just added because the grid was cleared first.
                            Dr_Entry.Rows.Add()
                            Dr_Entry.Rows(drRow).Cells(0).Value = GlobalSubs.GetAccount(CStr(glRs.Fields("Acc_ID").Value))
                            Dr_Entry.Rows(drRow).Cells(1).Value = glRs.Fields("Acc_ID").Value
                            Dr_Entry.Rows(drRow).Cells(2).Value = "Dr"
                            Dr_Entry.Rows(drRow).Cells(3).Value = glRs.Fields("Debit").Value
                            Dr_Entry.Rows(drRow).Cells(4).Value = glRs.Fields("Line_Desc").Value
                            ' On a fresh row the tax cell is still empty, so the total starts
                            ' equal to the amount; a Debit of 100 shows a total of 100 until its
                            ' tax row arrives.
                            lineTotal = CDec(Dr_Entry.Rows(drRow).Cells(3).Value + Dr_Entry.Rows(drRow).Cells(5).Value)
                            Dr_Entry.Rows(drRow).Cells(6).Value = lineTotal
                            drRow = drRow + 1
                        End If
                    Else
                        ' Every GL row whose DrCr is not "Dr" lands here. Credit rows get no tax
                        ' or total handling.
                        Cr_Entry.Rows.Add()
                        Cr_Entry.Rows(crRow).Cells(0).Value = GlobalSubs.GetAccount(CStr(glRs.Fields("Acc_ID").Value))
                        Cr_Entry.Rows(crRow).Cells(1).Value = glRs.Fields("Acc_ID").Value
                        Cr_Entry.Rows(crRow).Cells(2).Value = "Cr"
                        Cr_Entry.Rows(crRow).Cells(3).Value = glRs.Fields("Credit").Value
                        Cr_Entry.Rows(crRow).Cells(4).Value = glRs.Fields("Line_Desc").Value
                        crRow = crRow + 1
                    End If
                End If
50:
                glRs.MoveNext()
            Next
        End If
        glRs.Close()
        glConn.Close()
        ' Runs only after both grids are filled, so its results reflect the loaded lines.
        Calculate()
100:
        ' Common exit for both the found and not-found paths. Clearing the current cell leaves no
        ' grid cell highlighted, and the number box is selected, ready for the next lookup.
        If Dr_Entry.CurrentCell IsNot Nothing Then
            Dr_Entry.CurrentCell.Selected = False
            Dr_Entry.CurrentCell = Nothing
        End If
        TransNo_Txt.Focus()
        TransNo_Txt.SelectAll()
        Exit Sub
' All three connections may be open at this point, depending on where the error struck.
' DBCheckCommunicated refreshes DBConnected, which decides between disposing the form and showing
' a message.
ErrorHandler:
        CloseIfOpen(transConn)
        CloseIfOpen(geConn)
        CloseIfOpen(glConn)
        GlobalSubs.DBCheckCommunicated()
        If Not GlobalSubs.DBConnected Then
            MyBase.Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)
        End If
    End Sub

    ''' <summary>
    ''' Fills the grids with the GL lines of the transaction in TransNo_Txt, each on the opposite
    ''' side: Dr lines become Cr rows carrying the Debit amount, and Cr lines become Dr rows
    ''' carrying the Credit amount. Unlike FindEntry, it reads lines without a Line_Position as
    ''' well, adds no tax or totals, and takes account names from COA.
    ''' </summary>
    Public Sub FindReverse()
        On Error GoTo ErrorHandler
        Dr_Entry.Rows.Clear()
        Cr_Entry.Rows.Clear()
        TransID = FiscalYear & "-" & TransType & "-" & CStr(TransNo)
        Dim coaConn As New Connection
        Dim glConn As New Connection
        Dim unusedConn As New Connection
        Dim coaRs As New Recordset
        Dim glRs As New Recordset
        Dim unusedRs As New Recordset
        Dim coaSql, glSql As String
        Dim idx As Integer
        Dim drRow As Integer = 0
        Dim crRow As Integer = 0
        ' The ordering matches FindEntry apart from Tax_Position, so tax rows appear as separate
        ' mirrored rows.
        glSql = "select * from GL where GL.Trans_ID = ? and GL.Trans_type = ? order by GL.DrCr, GL.Line_Position"
        glConn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & GlobalSubs.DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
        glConn.Open()
        OpenRecordset(glRs, glSql, glConn, FiscalYear & "-" & TransType & "-" & TransNo_Txt.Text, TransType)
        If glRs.RecordCount > 0 Then
            glRs.MoveFirst()
            For idx = 0 To glRs.RecordCount - 1
                coaSql = "select * from COA where COA.Acc_ID = ?"
                ' A single connection object is reopened on every pass, which is why it is closed
                ' at the end of each pass; ADO raises an error when Open is called on a connection
                ' that is already open.
                coaConn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & GlobalSubs.DBFileName & ";Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
                coaConn.Open()
                OpenRecordset(coaRs, coaSql, coaConn, glRs.Fields("Acc_ID").Value)
                ' If an account is missing from COA, MoveFirst raises an error and the handler
                ' ends the load with the grids only partly filled.
                coaRs.MoveFirst()
                ' For example, a GL Dr line of 200 becomes a Cr row of 200 on the same account, so
                ' the new entry cancels the original.
                If glRs.Fields("DrCr").Value = "Dr" Then
                    Cr_Entry.Rows.Add()
                    Cr_Entry.Rows(crRow).Cells(0).Value = coaRs.Fields("Account").Value
                    Cr_Entry.Rows(crRow).Cells(1).Value = glRs.Fields("Acc_ID").Value
                    Cr_Entry.Rows(crRow).Cells(2).Value = "Cr"
                    Cr_Entry.Rows(crRow).Cells(3).Value = glRs.Fields("Debit").Value
                    Cr_Entry.Rows(crRow).Cells(4).Value = glRs.Fields("Line_Desc").Value
                    crRow = crRow + 1
                Else
                    Dr_Entry.Rows.Add()
                    Dr_Entry.Rows(drRow).Cells(0).Value = coaRs.Fields("Account").Value
                    Dr_Entry.Rows(drRow).Cells(1).Value = glRs.Fields("Acc_ID").Value
                    Dr_Entry.Rows(drRow).Cells(2).Value = "Dr"
                    Dr_Entry.Rows(drRow).Cells(3).Value = glRs.Fields("Credit").Value
                    Dr_Entry.Rows(drRow).Cells(4).Value = glRs.Fields("Line_Desc").Value
                    drRow = drRow + 1
                End If
                coaRs.Close()
                coaConn.Close()
                glRs.MoveNext()
            Next
        End If
        glRs.Close()
        glConn.Close()
        Exit Sub
' Only the COA and GL connections are closed here.
ErrorHandler:
        CloseIfOpen(coaConn)
        CloseIfOpen(glConn)
        GlobalSubs.DBCheckCommunicated()
        If Not GlobalSubs.DBConnected Then
            MyBase.Dispose()
            GC.Collect()
        Else
            MsgBox("An error has occurred. Please try again later!", MsgBoxStyle.OkOnly, Me.Text)
        End If
    End Sub

    ''' <summary>
    ''' With Resume Next, any failing statement is skipped and the rest still run. The database
    ''' check comes first; without fiscal-year settings, the method only offers the setup and
    ''' touches nothing on this form.
    ''' </summary>
    Public Sub CreateNew()
        On Error Resume Next
        GlobalSubs.DBCheckCommunicated()
        If Not GlobalSubs.DBConnected Then
            MyBase.Dispose()
            GC.Collect()
        Else
            If Not InitialSettings.FYSet Then
                ' Only Yes starts the setup; No and Cancel both return with nothing changed.
                If MsgBox("Fiscal Years settings need to be completed first before posting any entries!" & vbCrLf & vbCrLf & "The setup will take just few seconds. Would you like to start it now?", MsgBoxStyle.YesNoCancel, Me.Text) = MsgBoxResult.Yes Then
                    ' Drives the setup by clicking the main form's control button and then three
                    ' Control_Frm buttons in this order, as a user would.
                    My.Forms.Main_Frm.Control_Btm.PerformClick()
                    My.Forms.Control_Frm.Focus()
                    My.Forms.Control_Frm.Activate()
                    My.Forms.Control_Frm.InitialSetup_Btm.PerformClick()
                    My.Forms.Control_Frm.FiscalYear_Btm.PerformClick()
                    My.Forms.Control_Frm.FYSettings_Btm.PerformClick()
                End If
            Else
                ' Entry mode: the fiscal year and number are locked, the grids and entry fields
                ' are unlocked, and navigation and find are disabled until Validate or Cancel.
                Origin = "New"
                FiscalYear_Cbx.SelectedItem = Nothing
                FiscalYear_Cbx.Enabled = False
                TransNo_Txt.Enabled = False
                Dr_Entry.ReadOnly = False
                Cr_Entry.ReadOnly = False
                TransDate_Dtp.Enabled = True
                TransactionType_Cbx.Enabled = True
                TransDesc_Txt.ReadOnly = False
                TransactionType_Cbx.Enabled = True
                New_Btm.Enabled = False
                TransNavigation_Pnl.Enabled = False
                FindTrans_Btm.Enabled = False
                Validate_Btm.Enabled = True
                Cancel_Btm.Enabled = True
                DeleteDrRow_Btm.Enabled = False
                Edit_Btm.Enabled = False
                Copy_Btm.Enabled = False
                UploadFile_Btm.Enabled = True
                Upload_Btm.Enabled = True
                CreditCard_Btm.Enabled = True
                GridCtr_Pnl.Enabled = True
                GridCtr2_Pnl.Enabled = True
                TransNo_Txt.BackColor = Color.WhiteSmoke
                TransDesc_Txt.BackColor = Color.White
                TransDate_Dtp.Focus()
                Dim headerFont As New Font("Level0f", 8.25F, FontStyle.Regular)
                Account.HeaderCell.Style.BackColor = Color.CadetBlue
                Account.HeaderCell.Style.ForeColor = Color.White
                AccID.HeaderCell.Style.BackColor = Color.CadetBlue
                AccID.HeaderCell.Style.ForeColor = Color.White
                DrCR.HeaderCell.Style.BackColor = Color.CadetBlue
                DrCR.HeaderCell.Style.ForeColor = Color.White
                Amount.HeaderCell.Style.BackColor = Color.CadetBlue
                Amount.HeaderCell.Style.ForeColor = Color.White
                Desc.HeaderCell.Style.BackColor = Color.CadetBlue
                Desc.HeaderCell.Style.ForeColor = Color.White
                Tax.HeaderCell.Style.BackColor = Color.CadetBlue
                Tax.HeaderCell.Style.ForeColor = Color.White
                Total.HeaderCell.Style.BackColor = Color.CadetBlue
                Total.HeaderCell.Style.ForeColor = Color.White
                Dr_Entry.GridColor = Color.DodgerBlue
                Dr_Entry.BackgroundColor = Color.White
                Dr_Entry.DefaultCellStyle.BackColor = Color.White
                Dr_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.White
                Dr_Entry.AllowUserToAddRows = True
                AccID.ReadOnly = False : Account.ReadOnly = False : AccID2.ReadOnly = False : Account2.ReadOnly = False ' Edit locks them; Mono keeps a column's lock when the grid is unlocked.
                Account.HeaderCell.Style.Font = headerFont
                AccID.HeaderCell.Style.Font = headerFont
                DrCR.HeaderCell.Style.Font = headerFont
                Amount.HeaderCell.Style.Font = headerFont
                Desc.HeaderCell.Style.Font = headerFont
                Tax.HeaderCell.Style.Font = headerFont
                Total.HeaderCell.Style.Font = headerFont
                Cr_Entry.GridColor = Color.DodgerBlue
                Cr_Entry.BackgroundColor = Color.White
                Cr_Entry.DefaultCellStyle.BackColor = Color.White
                Cr_Entry.RowTemplate.DefaultCellStyle.BackColor = Color.White
                Cr_Entry.AllowUserToAddRows = True
                Account2.HeaderCell.Style.BackColor = Color.CadetBlue
                Account2.HeaderCell.Style.ForeColor = Color.White
                AccID2.HeaderCell.Style.BackColor = Color.CadetBlue
                AccID2.HeaderCell.Style.ForeColor = Color.White
                DrCr2.HeaderCell.Style.BackColor = Color.CadetBlue
                DrCr2.HeaderCell.Style.ForeColor = Color.White
                Amount2.HeaderCell.Style.BackColor = Color.CadetBlue
                Amount2.HeaderCell.Style.ForeColor = Color.White
                Desc2.HeaderCell.Style.BackColor = Color.CadetBlue
                Desc2.HeaderCell.Style.ForeColor = Color.White
                Account2.HeaderCell.Style.Font = headerFont
                AccID2.HeaderCell.Style.Font = headerFont
                DrCr2.HeaderCell.Style.Font = headerFont
                Amount2.HeaderCell.Style.Font = headerFont
                Desc2.HeaderCell.Style.Font = headerFont
                GridCtr_Pnl.BackColor = Color.LightGray
                Dim ctl As Object
                ' The controls are late-bound, so every control in the panel must expose
                ' FlatAppearance. For any control that does not, the call fails and Resume Next
                ' skips it.
                For Each ctl In GridCtr_Pnl.Controls
                    ctl.FlatAppearance.BorderColor = Color.SkyBlue
                Next
                GridCtr2_Pnl.BackColor = Color.LightGray
                Dim ctl2 As Object
                For Each ctl2 In GridCtr2_Pnl.Controls
                    ctl2.FlatAppearance.BorderColor = Color.SkyBlue
                Next
                ' This loop also reaches the new-row placeholder, which Rows.Clear below keeps
                ' while AllowUserToAddRows is true, so that row is blank and white as well.
                For col As Integer = 0 To Cr_Entry.ColumnCount - 1
                    For row As Integer = 0 To Cr_Entry.RowCount - 1
                        Cr_Entry(col, row).Value = Nothing
                        Cr_Entry(col, row).Style.BackColor = Color.White
                    Next
                Next
                TransID_Txt.Text = ""
                TransDesc_Txt.Text = ""
                Dr_Entry.Rows.Clear()
                Dr_Entry.ClearSelection()
                Cr_Entry.Rows.Clear()
                Cr_Entry.ClearSelection()
                TransNo_Txt.Text = ""
                TransDate_Dtp.Value = Today
                ' Both account holders are reset so that no account carries over from the previous
                ' entry.
                DrAccount = "" : CrAccount = ""
                TransactionType_Cbx.Text = ""
                Origin_Lbl.Text = ""
                DateCreated_Lbl.Text = ""
                CreatedBy_Lbl.Text = ""
                LastUpdated_Lbl.Text = ""
                ' Called on the emptied grids so that any totals it computes restart from nothing.
                Calculate()
                NewInfo = "Please click on the Validate button after you are done entering all details"
                My.Forms.Main_Frm.Status_Lbl.Text = NewInfo
                ' Set only after everything above has been cleared and unlocked.
                EditMode = True
            End If
        End If
    End Sub

End Class
