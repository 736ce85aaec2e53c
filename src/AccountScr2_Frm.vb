' Placeholder so the program builds; the form's own issue writes it.
Public Class AccountScr2_Frm
    Inherits System.Windows.Forms.Form

    Public CallingForm As String
End Class
