' Placeholder so the program builds; the form's own issue writes it.
Public Class AccountList_Frm
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupFilter_Cbx As New ComboBox
    Public FromForm As String
    Public AccTag As String
End Class
