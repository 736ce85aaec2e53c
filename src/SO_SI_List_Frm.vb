' Placeholder so the program builds; the form's own issue writes it.
Public Class SO_SI_List_Frm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Status_Cbx As New ComboBox
    Friend WithEvents Customer_Cbx As New ComboBox
    Public FromForm As String
    Public TransType As String
    Public FiscalYear As String
End Class
