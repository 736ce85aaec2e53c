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
