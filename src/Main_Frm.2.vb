Imports System
Imports System.Data.OleDb
Imports System.Resources
Partial Public Class Main_Frm
    Inherits System.Windows.Forms.Form

    Private Sub Main_Frm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any error in this handler is skipped, so e.Cancel keeps whatever value it already had.
        On Error Resume Next

        ' While a version update is closing the form, it closes without the confirmation prompt.
        If Not CloseForVerUpdate = True Then
            ' Only Yes lets the form close. Both No and Cancel keep it open.
            If MsgBox("Are you sure that you want to exit?", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
                e.Cancel = False
            Else
                e.Cancel = True
            End If
        Else
            e.Cancel = False
        End If
    End Sub

    ''' <summary>
    ''' Held WithEvents so its events can be handled through Handles clauses on this field.
    ''' </summary>
    Private WithEvents mdiClient As MdiClient
    ''' <summary>
    ''' The form's own BackColor does not reach the MDI workspace, because a separate MdiClient
    ''' child control draws it. This finds that control and paints it white.
    ''' </summary>
    Private Sub BackGround()
        On Error Resume Next
        Dim ctl As Control
        For Each ctl In Me.Controls
            If TypeOf ctl Is MdiClient Then
                mdiClient = CType(ctl, MdiClient)
            End If
        Next
        ' If the form has no MdiClient, mdiClient is still Nothing here. The error is skipped by
        ' On Error Resume Next, and the background stays unchanged.
        mdiClient.BackColor = Color.White
    End Sub
End Class
