''' <summary>
''' The licence terms the program states, read-only. Shown modal from About_Frm; OK or Escape
''' closes it. It writes nothing.
''' </summary>
Public Class License_Frm

    Private Sub Ok_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ok_Btm.Click
        On Error Resume Next
        Me.Close()
    End Sub

End Class
