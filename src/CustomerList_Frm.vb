' Placeholder so the program builds; the form's own issue writes it.
Public Class CustomerList_Frm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Search_Txt As New TextBox
    Public FromForm As String
End Class
