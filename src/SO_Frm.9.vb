' Part of the SO_Frm window that keeps its toolbar, menu and output actions in step with the
' current order. Changes to the transaction ID box and to edit mode decide whether export and
' invoice buttons are usable, and every toolbar button's enabled change makes ActivateMainMenu
' recompute the main menu. Other handlers open the entries help page, jump to the tax-rate setting
' on Control_Frm, or turn an Excel template into a PDF and email it. They share the form's
' EditMode and TransID and the workbook and application fields held in ExcelSubs, and each handler
' skips runtime errors with On Error Resume Next.
Partial Public Class SO_Frm
    Inherits System.Windows.Forms.Form

    Private Sub DG_Entry_CellContentClick(ByVal sender As System.Object,
                                          ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
                                          Handles DG_Entry.CellContentClick

    End Sub

    Private Sub TransID_Txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles TransID_Txt.TextChanged
        On Error Resume Next

        ' The three output buttons are on only when an ID is present and the form is not editing;
        ' typing "1001" while viewing enables them, while an empty box or edit mode disables them
        ' and clears the status label.
        If TransID_Txt.Text <> "" And Not (EditMode) Then
            ExportToExcel_Btm.Enabled = True
            ExportToPdf_Btm.Enabled = True
            CreateInv_Btm.Enabled = True

        Else

            ExportToExcel_Btm.Enabled = False
            ExportToPdf_Btm.Enabled = False
            CreateInv_Btm.Enabled = False
            Status_Lbl.Text = ""

        End If

        ' TransID changes only on non-empty text, so clearing the box keeps the last ID in
        ' TransID.
        If TransID_Txt.Text <> "" Then
            TransID = TransID_Txt.Text
        End If
    End Sub

    Private Sub New_Btm_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles New_Btm.EnabledChanged
        On Error Resume Next
        ' Like the other EnabledChanged handlers below, this only calls ActivateMainMenu, so the
        ' main menu follows each toggle of any of these toolbar buttons.
        ActivateMainMenu()
    End Sub

    Private Sub Edit_Btm_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles Edit_Btm.EnabledChanged
        On Error Resume Next
        ActivateMainMenu()
    End Sub

    Private Sub Copy_Btm_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles Copy_Btm.EnabledChanged
        On Error Resume Next

        ActivateMainMenu()
    End Sub

    Private Sub FormHelp_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles FormHelp_Btm.Click
        On Error Resume Next

        ' The help page path is appended to GlobalSubs.URL; if Process.Start fails, the error is
        ' skipped and nothing opens.
        Process.Start(GlobalSubs.URL & "/entries.html")
    End Sub


    Private Sub Delete_Btm_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles Delete_Btm.EnabledChanged
        On Error Resume Next
        ActivateMainMenu()
    End Sub


    Private Sub Validate_Btm_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles Validate_Btm.EnabledChanged
        On Error Resume Next

        ActivateMainMenu()
    End Sub

    Private Sub Save_Btm_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles Save_Btm.EnabledChanged
        On Error Resume Next

        ActivateMainMenu()
    End Sub

    Private Sub Cancel_Btm_EnabledChanged1(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles Cancel_Btm.EnabledChanged
        On Error Resume Next

        ActivateMainMenu()
    End Sub

    Private Sub ExportToExl_Btm_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ExportToExcel_Btm.EnabledChanged
        On Error Resume Next

        ActivateMainMenu()
    End Sub

    Private Sub ExportToPdf_Btm_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles ExportToPdf_Btm.EnabledChanged
        On Error Resume Next

        ActivateMainMenu()
    End Sub

    Private Sub Tax_Lbl_LinkClicked(ByVal sender As System.Object,
                                    ByVal e As LinkLabelLinkClickedEventArgs) _
                                    Handles Tax_Lbl.LinkClicked
        On Error Resume Next

        ' While editing, Save is turned off and Validate on, so the entry has to be validated
        ' again after the tax settings are visited.
        If EditMode Then
            Validate_Btm.Enabled = True
            Save_Btm.Enabled = False
        End If

        ' Control_Frm is closed and shown again as an MDI child of Main_Frm, then the two clicks
        ' run in order to reach the local settings page before the tax rate box gets focus.
        Control_Frm.Close()

        Control_Frm.MdiParent = Main_Frm
        Control_Frm.Show()
        Control_Frm.Activate()
        Control_Frm.InitialSetup_Btm.PerformClick()
        Control_Frm.LocalSettings_Btm.PerformClick()
        Control_Frm.TaxRate_Txt.Focus()
    End Sub

    Private Sub EmailFile_Btm_Click(ByVal sender As System.Object,
                                    ByVal e As System.EventArgs)
        ' Errors are skipped, but the mail is sent only when the PDF export succeeded.
        On Error Resume Next
        ' Each click starts its own Excel instance in the shared ExcelSubs field; it is quit and
        ' released at the end of this method.
        ExcelSubs.ExcelApplication = New  _
            Microsoft.Office.Interop.Excel.Application
        Dim AFile As String = FolderPath & "\" & "Simple_Blue_Invoice_Service.xls"
        ' With SOFolder "C:\SO" and ID "1001", this gives "C:\SO\Order - 1001.pdf".
        Dim filePath As String = Settings.SOFolder & "\" & "Order - " &
                 TransID_Txt.Text & ".pdf"

        Dim fileFormat As Microsoft.Office.Interop.Excel.XlFixedFormatType
        Dim quality As Microsoft.Office.Interop.Excel.XlFixedFormatQuality
        Dim includeDocProps, ignorePrintAreas, openAfterPublish, exported As Boolean


        fileFormat = Microsoft.Office.Interop.Excel.XlFixedFormatType.xlTypePDF
        quality = Microsoft.Office.Interop.Excel.XlFixedFormatQuality.xlQualityStandard
        includeDocProps = True
        ignorePrintAreas = True
        openAfterPublish = False
        Dim FromPage As Object = System.Type.Missing
        Dim ToPage As Object = System.Type.Missing
        ' With no template file, no workbook is opened, the export is skipped and exported stays
        ' False.
        If My.Computer.FileSystem.FileExists(AFile) Then
            ExcelSubs.ExcelWorkbook = ExcelApplication.Workbooks.Open(AFile, , False)
        End If

        If Not (ExcelWorkbook Is Nothing) Then

            ' Clearing Err first means Err.Number afterwards reflects only the export call, since
            ' a failed export is otherwise skipped silently.
            Err.Clear()
            ' Save document into PDF Format
            ExcelSubs.ExcelWorkbook.ExportAsFixedFormat(fileFormat,
                    filePath, quality, includeDocProps, ignorePrintAreas,
                    FromPage, ToPage, openAfterPublish)
            exported = (Err.Number = 0)

        End If

        ' Create new instance of MailMessage 
        Dim EmailToSend As System.Net.Mail.MailMessage
        ' Store From, To, Subject and body of the new Message
        EmailToSend = New System.Net.Mail.MailMessage("orders@mail.example",
                                                      "orders@mail.example",
                                                      InitialSettings.CompanyName & " - " & Me.Text &
                                                      " - " & TransID_Txt.Text,
                                                      "Body")

        ' Add Attachment to email
        EmailToSend.Attachments.Add(New System.Net.Mail.Attachment(filePath))


        ' The message is built even when export failed; if the PDF file does not exist, the
        ' attachment constructor's error is skipped and Attachments.Count stays at 0.
        Dim SMTPClientSend As System.Net.Mail.SmtpClient

        ' specify SMTP server and port to be used to send this message
        SMTPClientSend = New System.Net.Mail.SmtpClient("smtpHostAdress", 25)


        ' If authentication to access SMTP server is required, store credentials in client object 
        SMTPClientSend.Credentials = New System.Net.NetworkCredential("SMTP_USER_NAME", "SMTP_PASSWORD")

        ' send message to the SMTP server, which will route it to the recipient
        If exported And EmailToSend.Attachments.Count > 0 Then
            ' Sending needs both a successful export and an attached file, so a stale PDF left
            ' from an earlier run is not sent after a failed export.
            SMTPClientSend.Send(EmailToSend)
        Else
            MsgBox("The order file could not be created, so the email was not sent.", MsgBoxStyle.OkOnly, Me.Text)
        End If

        ' Dispose of email to release resources
        EmailToSend.Dispose()
        ' After the mail objects, the workbook is closed without saving and Excel is quit, with
        ' both shared fields set to Nothing so the next click starts fresh.
        SMTPClientSend.Dispose()
        If Not ExcelWorkbook Is Nothing Then
            ' Cleanup
            ExcelWorkbook.Close(False)
            ExcelWorkbook = Nothing
        End If

        If Not (ExcelApplication Is Nothing) Then
            ExcelApplication.Quit()
            ExcelApplication = Nothing
        End If

        ' Collecting and waiting for finalizers twice lets the COM wrappers for the workbook and
        ' application be released, so the Excel process can end.
        GC.Collect()
        GC.WaitForPendingFinalizers()

        GC.Collect()
        GC.WaitForPendingFinalizers()

    End Sub


End Class
