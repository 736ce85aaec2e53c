' Placeholder so the program builds; the form's own issue writes it.
Public Class LicenseTrial_Frm
    Inherits System.Windows.Forms.Form

End Class
