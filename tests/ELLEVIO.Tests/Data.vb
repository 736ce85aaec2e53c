Imports ADODB

''' <summary>
''' Test data: plain SQL on the database the program is connected to, for the state that a
''' test needs before it runs a job through the program's forms.
''' </summary>
Public Module Data

    ''' <summary>A command on a new connection to the program's database, its ? markers bound to values.</summary>
    Private Function NewCommand(ByVal sql As String, ByVal values() As Object) As Command
        Dim cn As New Connection
        cn.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & GlobalSubs.FolderPath & GlobalSubs.DBFileName
        cn.Open()
        Dim cmd As New Command
        cmd.ActiveConnection = cn
        cmd.CommandText = sql
        For Each v In values
            cmd.Parameters.Append(cmd.CreateParameter("", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, v))
        Next
        Return cmd
    End Function

    Public Function Execute(ByVal sql As String, ByVal ParamArray values() As Object) As Integer
        Dim cmd = NewCommand(sql, values)
        cmd.Execute()
        cmd.ActiveConnection.Close()
        Return 0
    End Function

    ''' <summary>The rows of a query, each a dictionary of column name to value.</summary>
    Public Function Rows(ByVal sql As String, ByVal ParamArray values() As Object) As List(Of Dictionary(Of String, Object))
        Dim cmd = NewCommand(sql, values)
        Dim rs As New Recordset
        rs.Open(cmd, , CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        Dim result As New List(Of Dictionary(Of String, Object))
        Do While rs.RecordCount > 0 AndAlso Not rs.EOF
            Dim row As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            For Each name In sql.Substring(7, sql.ToLower.IndexOf(" from ") - 7).Split(","c)
                Dim key = name.Trim()
                If key.Contains(" as ") Then key = key.Substring(key.IndexOf(" as ") + 4).Trim()
                If key <> "*" Then row(key) = rs.Fields(key).Value
            Next
            result.Add(row)
            rs.MoveNext()
        Loop
        rs.Close()
        cmd.ActiveConnection.Close()
        Return result
    End Function

    Public Function Value(ByVal sql As String, ByVal ParamArray values() As Object) As Object
        Dim found = Rows(sql, values)
        If found.Count = 0 Then Return Nothing
        Return found(0).Values.First()
    End Function

    ''' <summary>A new account (Type 'Account') named Name under the group Parent, made by the
    ''' program's own routine, so that it is numbered as the chart of accounts numbers it; its Acc_ID.</summary>
    Public Function NewAccount(ByVal Name As String, ByVal Parent As String, ByVal Tag As String) As String
        Return Ui.Run(Function() Control_Frm.CreateAccount(Name, "", Parent, "Account", Tag))
    End Function

    ''' <summary>A customer account named Name with its Customers_Details row (company "Name Ltd"
    ''' and an address); its Acc_ID.</summary>
    Public Function NewCustomer(ByVal Name As String) As String
        Dim id = NewAccount(Name, "1010001", "Customer")
        Execute("insert into Customers_Details (Acc_ID, Customer_ID, CustCompanyName, CustStreet, CustCity, CustZipCode, CustPhoneNo) values (?, ?, ?, '1 Main St', 'Springfield', '12345', '555-0100')", id, "C" & id, Name & " Ltd")
        Return id
    End Function

    ''' <summary>Opens the current calendar year as the fiscal year (January to December), as the
    ''' fiscal-year settings leave it, and reloads the program's settings.</summary>
    Public Sub OpenCalendarYear()
        Dim y = Today.Year
        If Value("select count(*) as n from FiscalYears where FY = ?", CStr(y)) = 0 Then
            Execute("insert into FiscalYears (FY, Status, FirstDayinFY, LastDayinFY, OB_CF, OB_Refresh) values (?, 'Open', ?, ?, 'N', 'N')", CStr(y), y & "-01-01 00:00:00", y & "-12-31 00:00:00")
        End If
        Execute("update InitialSettings set FYSet = 1, OBMth = 'Jan', OBYear = ?, OBFirstDay = ?", CStr(y), y & "-01-01 00:00:00")
        Ui.Run(Sub() InitialSettings.GetInitialSettings())
    End Sub

End Module
