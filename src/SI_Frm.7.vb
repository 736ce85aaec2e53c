' Checks a sales invoice entry and enables saving only when it passes. The transaction date is
' checked against OBFirstDay and the FiscalYears table, and the customer and sales accounts must
' exist in COA. The grid rows are then cleaned from the bottom up, line amounts are recomputed and
' Calculations runs. Any failure stops at the first problem and moves focus to the offending
' control. The results are left in shared state: FiscalYear, TransMonth, ColorAlert, the Main_Frm
' status label, and the Save and Validate buttons. GetPeriod separately turns the transaction
' month into a Period name.
Option Explicit On
Imports ADODB
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class SI_Frm
    Inherits System.Windows.Forms.Form

#Region "Validate"
    ''' <summary>
    ''' Shadows hides Form.Validate, so a call made through a plain Form reference still reaches the
    ''' base method rather than this one.
    ''' </summary>
    Public Shadows Sub Validate()

        ' Any runtime error, including reading Fields from an empty or exhausted recordset, jumps
        ' to Error_Handler, which closes whatever is still open.
        On Error GoTo Error_Handler

        ' One Connection, Command and Recordset are reused for all three queries, so each must be
        ' closed before the next Open.
        Dim Conn As New Connection
        Dim Comm As New Command
        Dim Recs As New Recordset
        Dim Sql As String
        Dim i As Integer
        Dim QtyZero As Integer = 0
        Dim PriceZero As Decimal = 0

        '\\ Commit any pending Edits and clear the current cell selection
        If DG_Entry.CurrentCell IsNot Nothing Then
            ' Committing first makes the cell values read below match what the user last typed.
            DG_Entry.CommitEdit(DataGridViewDataErrorContexts.Commit)
            DG_Entry.CurrentCell.Selected = False
        End If


        If TransDate_Dtp.Text = "" Then
            NewInfo = "Please enter the transaction date!"
            Console.Beep()
            Main_Frm.Status_Lbl.Text = NewInfo
            InfoAll = Main_Frm.Status_Lbl.Text
            TransDate_Dtp.Focus()
            Main_Frm.InfoTimer.Enabled = True
            Exit Sub
        End If

        'Opening balance date validation
        If TransDate_Dtp.Value < OBFirstDay Then
            MsgBox("No Transactions can be made prior to the opening balances date!" + vbCrLf + "Please select another date post the opening balances date.", , Me.Text)
            TransDate_Dtp.Focus()
            Exit Sub
        End If

        ' populating the fiscal year combo box based on the transaction date
        Sql = "select * from FiscalYears order by FiscalYears.FY"
        With Conn
            .ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
            .Open()
        End With
        ' A static cursor gives a usable RecordCount, which drives the loop and the later last-row
        ' test.
        Recs.Open(Sql, Conn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        Dim i1 As Integer
        If Recs.RecordCount > 0 Then
            Recs.MoveFirst()
            For i1 = 0 To Recs.RecordCount - 1
                ' The cursor only advances in the Else branch, so i1 always equals the current
                ' row's index. For a date of 15 March inside a row's FirstDayinFY..LastDayinFY
                ' range, the jump to 100 leaves both on that row.
                If TransDate_Dtp.Value >= Recs.Fields("FirstDayinFY").Value And TransDate_Dtp.Value <= Recs.Fields("LastDayinFY").Value Then
                    If Recs.Fields("Status").Value <> "Locked" Then
                        If TransID_Txt.Text <> "" Then
                            ' This only applies to an entry that already has a TransID; a False
                            ' result rejects the date change.
                            If NoCrossFY(TransDate_Dtp.Value, TransID_Txt.Text) = False Then
                                MsgBox("Transaction date cannot be changed to a date in a fiscal year other than the original Fiscal Year of that entry!" + vbCrLf + vbCrLf + _
                                "Please select a date that falls under the same Fiscal Year", , Me.Text)
                                Console.Beep()
                                TransDate_Dtp.Focus()
                                Recs.Close()
                                Conn.Close()
                                Exit Sub
                            End If
                        End If  'transid_txt<>"" Then
                        GoTo 100
                    Else    'status <> locked
                        MsgBox("The selected date falls in a close Fscal Year. No Entries can be made to a close Fiscal Year!" + vbCrLf + "Please select " +
                        "another date in an open Fiscal year", , Me.Text)
                        TransDate_Dtp.Focus()
                        Recs.Close()
                        Conn.Close()
                        Exit Sub
                    End If   'status <> locked
                Else    'in fy range
                    Recs.MoveNext()
                End If  'in fy range
            Next    ' till end of recordset
            ' This is reached only when the loop finished without any row's range containing the
            ' date.
            MsgBox("Please select a valid date that falls in an open Fiscal Year!", , Me.Text)
            TransDate_Dtp.Focus()
            Recs.Close()
            Conn.Close()
            Exit Sub
        End If

100:
        ' The cursor still sits on the matched fiscal year row here.
        FiscalYear = Recs.Fields("FY").Value
        FiscalYear_Cbx.Text = FiscalYear
        ' TransMonth comes from FYMthsNoToIndex applied to the calendar month number.
        TransMonth = FYMthsNoToIndex(Month(TransDate_Dtp.Value))
        ' give alert if the fiscal year is a re-opened fiscal year after the opening balances have been carriedforeward
        If i1 <> (Recs.RecordCount - 1) Then
            Recs.MoveNext()
            If Recs.Fields("OB_CF").Value = "Y" Then
                MsgBox("Opening Balances were previously carried forward to fiscal year " & Recs.Fields("FY").Value & "." & vbCrLf & _
                    "Please note that you will need to re-run the balances carry forward function (in control/tools/fiscal years)" & _
                    " so ELLEVIO can calculate the correct opening balances for " & Recs.Fields("FY").Value & ".", , Me.Text)
            End If
        End If

        Recs.Close()
        Conn.Close()

        ' checking validity of the customer name

        If Customer_Cbx.Text = "" Then

            MsgBox("Please select customer account!", , "Invoice")
            Customer_Cbx.Focus()
            Exit Sub

        End If

        'checking if the customer name is a valid name or not
        Sql = "select * from COA where COA.Account = ?"
        With Conn
            .ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
            .Open()
        End With
        Comm.ActiveConnection = Conn
        Comm.CommandText = Sql
        ' The parameter is appended only once here; the sales account query below reuses it by
        ' setting Parameters(0).Value.
        Comm.Parameters.Append(Comm.CreateParameter("Account", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, Customer_Cbx.Text))
        Recs.Open(Comm, , CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If Recs.RecordCount = 0 Then
            MsgBox("Please enter a valid Customer Name!", , "Invoice")
            Customer_Cbx.Focus()
            Recs.Close()
            Conn.Close()
            Exit Sub
        End If
        Recs.Close()
        Conn.Close()

        ' checking if the Sales account is a valid name or not
        Sql = "select * from COA where COA.Account = ?"

        With Conn
            .ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPath & DBFileName & ";Jet OLEDB:Database Password=<DB_PASSWORD>"
            .Open()
        End With
        Comm.ActiveConnection = Conn
        Comm.CommandText = Sql
        ' Only the bound value changes; the command text and parameter definition are kept from
        ' the customer check.
        Comm.Parameters(0).Value = SalesAcc_Cbx.Text
        Recs.Open(Comm, , CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        If Recs.RecordCount = 0 Then
            MsgBox("Please enter a valid Sales account!", , "Invoice")
            SalesAcc_Cbx.Focus()
            Recs.Close()
            Conn.Close()
            Exit Sub
        End If
        Recs.Close()
        Conn.Close()


        'code to find first empty row and remove and delete that row


        For i = DG_Entry.RowCount - 2 To 0 Step -1

            ' The loop runs from RowCount - 2 down to 0, so the grid's trailing new row is skipped
            ' and RemoveAt never shifts rows not yet visited. Both accumulators restart at zero
            ' for each row.
            QtyZero = 0
            PriceZero = 0

            ' Turning DBNull into "" lets the string comparisons below work on column 1.
            If IsDBNull(DG_Entry(1, i).Value) Then

                DG_Entry(1, i).Value = ""

            End If

            If DG_Entry(1, i).Value = "" Then

                DG_Entry(1, i).Style.BackColor = Color.Pink
                ColorAlert = True

            End If

            ' A row is dropped only when column 1 is empty and none of columns 0, 2 or 3 is
            ' numeric. A row holding just a price of 5 is kept and then fails the quantity check.
            If DG_Entry(1, i).Value = "" And Not IsNumeric(DG_Entry(0, i).Value) And _
                   Not IsNumeric(DG_Entry(2, i).Value) And Not IsNumeric(DG_Entry(3, i).Value) Then

                DG_Entry.Rows.RemoveAt(i)

            Else

                ' The check reads as (A Or B) OrElse C, so CDec runs only on a numeric value. The
                ' first failing row ends validation, leaving rows above it unprocessed.
                If Not IsNumeric(DG_Entry(0, i).Value) Or IsDBNull(DG_Entry(0, i).Value) OrElse CDec(DG_Entry(0, i).Value) = 0 Then

                    MsgBox("Qty field cannot be blank or zero!", MsgBoxStyle.Critical, "Invoice")
                    NewInfo = "Entry couldn't be validated!"
                    DG_Entry(0, i).Style.BackColor = Color.Pink
                    ColorAlert = True
                    Main_Frm.Status_Lbl.Text = NewInfo
                    InfoAll = Main_Frm.Status_Lbl.Text

                    Exit Sub

                Else

                    If IsNumeric(DG_Entry(2, i).Value) Then DG_Entry(3, i).Value = DG_Entry(0, i).Value * DG_Entry(2, i).Value
                    DG_Entry(0, i).Style.BackColor = Color.White

                End If

                ' A missing price does not stop validation; PriceZero is still 0 here, so the cell
                ' becomes 0 and is marked pink.
                If Not IsNumeric(DG_Entry(2, i).Value) Or IsDBNull(DG_Entry(2, i).Value) Then

                    DG_Entry(2, i).Value = PriceZero
                    NewInfo = "Price field cannot be blank and it was replaced by Zero!"
                    DG_Entry(2, i).Style.BackColor = Color.Pink
                    ColorAlert = True
                    Main_Frm.Status_Lbl.Text = NewInfo
                    InfoAll = Main_Frm.Status_Lbl.Text

                Else

                    ' The round trip through a Decimal stores the price as a number, so text
                    ' "2.50" becomes 2.5.
                    PriceZero = DG_Entry(2, i).Value
                    DG_Entry(2, i).Value = PriceZero
                    DG_Entry(3, i).Value = DG_Entry(0, i).Value * DG_Entry(2, i).Value
                    DG_Entry(2, i).Style.BackColor = Color.White

                End If
                ' The amount is always recomputed last, e.g. Qty 3 × Price 2.5 = 7.5, and a
                ' zero-filled price gives 0.
                DG_Entry(3, i).Value = DG_Entry(0, i).Value * DG_Entry(2, i).Value   'Qty * Price

            End If

200:
        Next

        ' ColorAlert is set by any pink cell above; TimerCounter is reset to 0 before Timer1
        ' starts.
        If ColorAlert = True Then

            Console.Beep()
            TimerCounter = 0
            Timer1.Enabled = True

        End If

        ' to activate the focus text box and so that the current cell's edition is ended
        Focus_Txt.Focus()

        ' InvTotal is read right after this call, so Calculations must run first.
        Calculations()

        If InvTotal = 0 Then

            ' Both No and Cancel leave Save disabled, and the entry must be validated again.
            If MsgBox("The Order total is equal to zero! Are you sure you want to proceed?", _
                MsgBoxStyle.YesNoCancel, "Invoice") <> MsgBoxResult.Yes Then Exit Sub

        End If

        If DG_Entry.CurrentCell IsNot Nothing Then

            'Commit any pending Edits and clear row selection
            DG_Entry.CommitEdit(DataGridViewDataErrorContexts.Commit)
            DG_Entry.ClearSelection()

        End If

        ' Save becomes available only on this success path, and Validate stays off until something
        ' re-enables it.
        Save_Btm.Enabled = True
        Validate_Btm.Enabled = False
        NewInfo = "The entry is validated. Please press the Save Button to save the entry!"
        Main_Frm.Status_Lbl.Text = NewInfo
        InfoAll = Main_Frm.Status_Lbl.Text
        Main_Frm.InfoTimer.Enabled = True

        Exit Sub

Error_Handler:

        MsgBox("An error has occurred. Please try again later!", , Me.Text)
        ' The bit test closes only objects that are actually open, because an error can occur
        ' either before or after Open.
        If (Recs.State And ObjectStateEnum.adStateOpen) <> 0 Then Recs.Close()
        If (Conn.State And ObjectStateEnum.adStateOpen) <> 0 Then Conn.Close()
        Exit Sub

    End Sub
#End Region

#Region "GetPeriod for validation"

    ''' <summary>
    ''' Maps the calendar month of TransDate_Dtp to "Period1".."Period12", e.g. March gives
    ''' "Period3". Since Month is always 1–12, every call sets Period.
    ''' </summary>
    Public Sub GetPeriod()

        On Error Resume Next

        Select Case TransDate_Dtp.Value.Month

            Case 1
                Period = "Period1"
            Case 2
                Period = "Period2"
            Case 3
                Period = "Period3"
            Case 4
                Period = "Period4"
            Case 5
                Period = "Period5"
            Case 6
                Period = "Period6"
            Case 7
                Period = "Period7"
            Case 8
                Period = "Period8"
            Case 9
                Period = "Period9"
            Case 10
                Period = "Period10"
            Case 11
                Period = "Period11"
            Case 12
                Period = "Period12"

        End Select

    End Sub
#End Region

End Class
