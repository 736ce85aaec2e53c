' Placeholder so the program builds; the form's own issue writes it.
Public Class DocList_Frm
    Inherits System.Windows.Forms.Form

    Public FromForm As String
    Public FiscalYear As String
End Class
