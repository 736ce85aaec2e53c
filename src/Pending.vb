' Placeholders so the program builds; their issues write them and remove them from here.
Partial Public Class CM_Frm
    Public Sub Calculations()
    End Sub
    Public Sub Populate_Customers()
    End Sub
    Public Sub Populate_SalesAcc()
    End Sub
    Public Sub PopulateFiscalYear()
    End Sub
    Public Sub GetCustomersInfo()
    End Sub
    Public Sub Resizing()
    End Sub
End Class
Partial Public Class RC_Frm
    Public Sub CreateNew()
    End Sub
    Public Sub PopulateFiscalYear()
    End Sub
End Class
Partial Public Class InvoicingCollection_Frm
    Public Sub Resizing()
    End Sub
End Class
Partial Public Class FinancialStatements_Frm
    Public The_Form As Form
    Public Sub Run()
    End Sub
End Class
Partial Public Class Control_Frm
    ''' <summary>
    ''' The one routine that makes a COA row, for the chart of accounts, the customers, the imports
    ''' and NewAccount_Frm: adds Account under the group Parent_ID and gives back its new Acc_ID,
    ''' or "" when it is refused. With CN, the row is written on that (open) connection.
    ''' </summary>
    Public Shared Function CreateAccount(ByVal Account As String, ByVal Acc_Desc As String, ByVal Parent_ID As String, ByVal AccType As String, ByVal Tag As String, Optional ByVal CN As ADODB.Connection = Nothing) As String
        Return ""
    End Function
End Class
