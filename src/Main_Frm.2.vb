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

    ''' <summary>
    ''' The windows are brought forward with Show and Focus. Mono gives an MDI child (or a control on
    ''' it) the focus without making the child the active one, so a child whose form or control gets
    ''' the focus is activated here.
    ''' </summary>
    Private Sub mdiClient_ControlAdded(ByVal sender As Object, ByVal e As ControlEventArgs) Handles mdiClient.ControlAdded
        ActivateOnFocus(e.Control, CType(e.Control, Form))
    End Sub
    Private Sub ActivateOnFocus(ByVal c As Control, ByVal child As Form)
        AddHandler c.GotFocus, Sub() If ActiveMdiChild IsNot child Then child.Activate()
        For Each ctl As Control In c.Controls
            ActivateOnFocus(ctl, child)
        Next
    End Sub
End Class
