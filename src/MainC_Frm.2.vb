' A dashboard form shown inside the MDI parent Main_Frm, sized to fill the space below the
' parent's menu and toolbar. The Sales, Entries and Reports buttons open a submenu: ClearControl
' runs first, then HorSelection_Pnl moves under the clicked button and is sized to the chosen
' panel, and focus goes to the panel's first button. Clicking the background panels or pressing
' Escape calls ClearControl to dismiss the submenu. Every child-form opener sets MdiParent to
' Main_Frm before Show and Activate. Activation toggles Main_Frm's navigation buttons.
Imports VB = Microsoft.VisualBasic
Partial Public Class MainC_Frm
    Inherits System.Windows.Forms.Form

    Private Sub MainC_Frm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Under On Error Resume Next a failing statement is skipped and the handler carries on.
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            ClearControl()
        End If

        On Error Resume Next
        ' F10 opens Control_Frm like Control_Btm does, but without calling ClearControl first.
        If e.KeyCode = Keys.F10 Then
            ' MdiParent is set before Show so the form opens inside Main_Frm.
            Control_Frm.MdiParent = Main_Frm
            Control_Frm.Show()
            Control_Frm.Activate()
        End If
    End Sub

    Private Sub MainC_Frm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dock = DockStyle.Fill

            Width = Main_Frm.Width - 5
            ' The parent's height minus menu strip, toolbar and 25 pixels; for a 600-pixel parent
            ' with a 24-pixel menu and a 39-pixel toolbar this gives 600-24-39-25 = 512.
            Height = Main_Frm.Height - Main_Frm.MenuStrip.Height - Main_Frm.Main_Tsp.Height - 25
            ' The toolstrip height is subtracted here and the result is kept at 0 or more, so with
            ' the numbers above Top = Max(0, 24-39+10) = 0.
            Top = Math.Max(0, Main_Frm.MenuStrip.Height - Main_Frm.Main_Tsp.Height + 10)
            Left = 0

            Main_Pnl.Width = Me.Width
            Main_Pnl.Left = 0

            ' Places the selection panel directly below Control_Pnl, so submenus drop beneath the
            ' button row.
            HorSelection_Pnl.Top = Control_Pnl.Height + Control_Pnl.Top

            Dim ctl As Control
            ' Every submenu panel inside HorSelection_Pnl is placed at the same 3,3 offset; only
            ' the one made visible shows. This offset pairs with the +3 added to the selection
            ' panel's size.
            For Each ctl In HorSelection_Pnl.Controls
                ctl.Top = 3
                ctl.Left = 3
            Next ctl
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MainC_Frm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Runs on every activation, so the Entry menu is hidden and the form caption text
            ' cleared whenever this dashboard comes to the front.
            Main_Frm.Entry_Mnu.Visible = False
            Main_Frm.FormTxt.Text = ""

            ' When this form is the active child, Back and Home are disabled and directed help is
            ' hidden; otherwise they are enabled and shown.
            If Main_Frm.ActiveMdiChild Is Me Then
                Main_Frm.Back_Btm.Enabled = False
                Main_Frm.Home_Btm.Enabled = False
                Main_Frm.Home_Tsm.Enabled = False
                Main_Frm.Back_Tsm.Enabled = False
                Main_Frm.DirectedHelp_Btm.Visible = False
            Else
                Main_Frm.Back_Btm.Enabled = True
                Main_Frm.Home_Btm.Enabled = True
                Main_Frm.Home_Tsm.Enabled = True
                Main_Frm.Back_Tsm.Enabled = True
                Main_Frm.DirectedHelp_Btm.Visible = True
            End If

            Main_Frm.Status_Lbl.Text = "Ready"
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MainC_Frm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(Keys.Back) Then

        End If
    End Sub

    Private Sub MasterPer_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Control_Frm.MdiParent = Main_Frm
        Control_Frm.Show()
        Control_Frm.Activate()
    End Sub

    Private Sub Sales_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sales_Btm.Click
        On Error Resume Next
        ' ClearControl runs before the new colours and visibility are set, so its reset cannot
        ' undo them.
        ClearControl()
        HorSelection_Pnl.Visible = True
        HorSelection_Pnl.Left = Sales_Btm.Left
        HorSelection_Pnl.BackColor = Color.LightGray
        Sales_Btm.BackColor = Color.LightSkyBlue
        Sales_Pnl.Visible = True
        ' The extra 3 pixels match the panel's 3,3 offset; e.g. a 200x120 panel gives a 203x123
        ' gray frame.
        HorSelection_Pnl.Width = Sales_Pnl.Width + 3
        HorSelection_Pnl.Height = Sales_Pnl.Height + 3
        ' Focus moves to the submenu's first button so the keyboard can continue from there.
        SalesOrder_Btm.Focus()
    End Sub

    Private Sub Control_Pnl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Control_Pnl.Click
        On Error Resume Next
        ClearControl()
    End Sub

    Private Sub SalesOrder_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalesOrder_Btm.Click
        On Error Resume Next
        SO_Frm.MdiParent = Main_Frm
        SO_Frm.Show()
        SO_Frm.Activate()
    End Sub


    Private Sub SalesInvoice_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalesInvoice_Btm.Click
        On Error Resume Next
        SI_Frm.MdiParent = Main_Frm
        SI_Frm.Show()
        SI_Frm.Activate()
    End Sub

    Private Sub Receipt_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Receipt_Btm.Click
        On Error Resume Next
        RC_Frm.MdiParent = Main_Frm
        RC_Frm.Show()
        RC_Frm.Activate()
    End Sub

    Private Sub Control_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Control_Btm.Click
        On Error Resume Next
        ClearControl()
        Control_Frm.MdiParent = Main_Frm
        Control_Frm.Show()
        Control_Frm.Activate()
    End Sub

    Private Sub Entries_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Entries_Btm.Click
        On Error Resume Next
        ClearControl()
        HorSelection_Pnl.Visible = True
        HorSelection_Pnl.Left = Entries_Btm.Left
        HorSelection_Pnl.BackColor = Color.LightGray
        ' Sizes are set before the panel is shown; the result matches the Sales order.
        HorSelection_Pnl.Width = Entries_Pnl.Width + 3
        HorSelection_Pnl.Height = Entries_Pnl.Height + 3
        Entries_Btm.BackColor = Color.LightSkyBlue
        Entries_Pnl.Visible = True
        JE_Btm.Focus()
    End Sub

    Private Sub Main_Pnl_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Main_Pnl.Click
        On Error Resume Next
        ClearControl()
    End Sub

    Private Sub Reports_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Reports_Btm.Click
        On Error Resume Next
        ClearControl()
        HorSelection_Pnl.Visible = True
        HorSelection_Pnl.Left = Reports_Btm.Left
        HorSelection_Pnl.BackColor = Color.LightGray
        HorSelection_Pnl.Width = Reports_Pnl.Width + 3
        HorSelection_Pnl.Height = Reports_Pnl.Height + 3
        Reports_Btm.BackColor = Color.LightSkyBlue
        Reports_Pnl.Visible = True
        FinancialStatements_Btm.Focus()
    End Sub

    Private Sub Help_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Help_Btm.Click
        On Error Resume Next
        ' Appends "/documentation" to GlobalSubs.URL and hands it to Process.Start; any failure is
        ' skipped by On Error.
        System.Diagnostics.Process.Start(GlobalSubs.URL & "/documentation")
    End Sub


    Private Sub SalesCollection_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InvoicingCollection_Btm.Click
        On Error Resume Next
        InvoicingCollection_Frm.MdiParent = Main_Frm
        InvoicingCollection_Frm.Show()
        InvoicingCollection_Frm.Activate()
    End Sub

    ''' <summary>
    ''' Handles both JE_Btm and Button3, so either click opens JE_Frm.
    ''' </summary>
    Private Sub JE_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JE_Btm.Click, Button3.Click
        On Error Resume Next
        JE_Frm.MdiParent = Main_Frm
        JE_Frm.Show()
        JE_Frm.Activate()
    End Sub

End Class
