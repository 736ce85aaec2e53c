' Collects page-layout and header options from a dialog and writes each change straight into
' members of Printing and a few other variables, rather than into the form's own public fields.
' Load copies the current Printing values into the controls, which fires the change handlers once
' as a side effect. The paper list starts with just the current size and is filled from PrintDoc's
' printer on the first drop-down. Header items are stored as 0, 1 or 2 depending on which radio
' button's handler ran. Preset buttons work by checking those same radio buttons, and Print and
' Preview pass control to InitiatePrintDialog or InitiatePrintPreview and then close the form.
Option Explicit On
Public Class PageSetup_Frm

    ''' <summary>
    ''' The handlers below read and write Printing's members of the same names, not these fields, so
    ''' the values set here are only the form's own starting values.
    ''' </summary>
    Public TopMargin As Single = 0.5
    Public LeftMargin As Single = 0.5
    Public RightMargin As Single = 0.5
    Public BottomMargin As Single = 0.5
    Public Landscape As Boolean = True
    Public GridToPrint As DataGridView = New DataGridView
    Public ColHeadersInAllPages As Boolean = False
    Public IncludeTodayDate As Boolean
    Public IncludeCompanyName As Boolean
    Public PageSetup As System.Drawing.Printing.PageSettings = New System.Drawing.Printing.PageSettings
    Public PageWidth As Single
    Public FirstRowInPage As Integer = 0
    Public FirstColInPage As Integer = 0
    Public LastColInPage As Integer = 0
    Public StartTop As Integer
    Public HeaderLen As Integer
    Public PageSetupOwner As Form
    Public CompanyName As Integer = 1
    Public CompanyAddress As Integer = 1
    Public CompanyWebsite As Integer = 0
    Public CompanyPhone As Integer = 0
    Public ReportName As Integer = 2
    Public TodayDate As Integer = 1
    Public AndTime As Integer = 1
    Public EntryType As String = ""
    Public EntryID As String = ""
    Public EntryDate As String = ""
    Public EntryDescr As String = ""

    Private Sub PrintPreview_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreview_Btm.Click
        ' Under On Error Resume Next, the form still closes even if the preview call raises an
        ' error.
        On Error Resume Next
        Call InitiatePrintPreview()
        Me.Close()
    End Sub

    Private Sub Cancel_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Btm.Click
        On Error Resume Next
        Me.Close()
        Me.Dispose()
        GC.Collect()

    End Sub

    ''' <summary>
    ''' Each assignment to a control fires that control's change handler, so loading also writes the
    ''' same values back to Printing and runs PrintingSettings through the Landscape and paper-size
    ''' handlers.
    ''' </summary>
    Private Sub PageSetup_Frm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A stored margin outside a NumericUpDown's Minimum..Maximum raises an error here that is
        ' skipped, so that control keeps its designer value and the remaining settings still load.
        On Error Resume Next
        TopMargin_Nud.Value = Printing.TopMargin
        LeftMargin_Nud.Value = Printing.LeftMargin
        RightMargin_Nud.Value = Printing.RightMargin
        BottomMargin_Nud.Value = Printing.BottomMargin
        ' Only one of the two buttons is set, because the other button in the group unchecks
        ' itself.
        If Printing.Landscape = True Then Landscape_Rbt.Checked = True Else Portrait_Rbn.Checked = True
        ColHeadersInAllPages_Chx.Checked = Printing.ColHeadersInAllPages
        PaperSize_Cbx.DisplayMember = "PaperName"
        ' The list holds only the current size at this point, and that single-item state is what
        ' PaperSize_Cbx_DropDown checks for before loading the printer's full list.
        PaperSize_Cbx.Items.Clear()
        PaperSize_Cbx.Items.Add(Paper_Size)
        ' Selecting index 0 fires SelectedIndexChanged, which assigns the same item back to
        ' Paper_Size and calls PrintingSettings.
        PaperSize_Cbx.SelectedIndex = 0


    End Sub

    Private Sub TopMargin_Nud_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TopMargin_Nud.ValueChanged
        On Error Resume Next
        Printing.TopMargin = TopMargin_Nud.Value
    End Sub

    Private Sub LeftMargin_Nud_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeftMargin_Nud.ValueChanged
        On Error Resume Next
        Printing.LeftMargin = LeftMargin_Nud.Value
    End Sub

    Private Sub BottomMargin_Nud_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BottomMargin_Nud.ValueChanged
        On Error Resume Next
        Printing.BottomMargin = BottomMargin_Nud.Value
    End Sub

    Private Sub RightMargin_Nud_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RightMargin_Nud.ValueChanged
        On Error Resume Next
        Printing.RightMargin = RightMargin_Nud.Value
    End Sub

    Private Sub ColHeadersInAllPages_Chx_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColHeadersInAllPages_Chx.CheckedChanged
        On Error Resume Next
        If ColHeadersInAllPages_Chx.Checked = True Then Printing.ColHeadersInAllPages = True Else Printing.ColHeadersInAllPages = False
    End Sub

    ''' <summary>
    ''' This handler runs whenever this button's Checked changes, whether it is being checked or
    ''' unchecked, and it does not test Checked. The same holds for every 0/1/2 handler below:
    ''' DontShow writes 0, FirstPage writes 1 and AllPages writes 2.
    ''' </summary>
    Private Sub CompanyNameAllPages_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompanyNameAllPages_Rbt.CheckedChanged
        On Error Resume Next
        Printing.CompanyName = 2
    End Sub

    Private Sub CompanyNameFirstPage_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompanyNameFirstPage_Rbt.CheckedChanged
        On Error Resume Next
        Printing.CompanyName = 1
    End Sub

    Private Sub CompanyNameDontShow_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompanyNameDontShow_Rbt.CheckedChanged
        On Error Resume Next
        Printing.CompanyName = 0
    End Sub


    Private Sub AddressDontShow_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddressDontShow_Rbt.CheckedChanged
        On Error Resume Next
        Printing.CompanyAddress = 0
    End Sub

    Private Sub AddressFirstPage_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddressFirstPage_Rbt.CheckedChanged
        On Error Resume Next
        Printing.CompanyAddress = 1
    End Sub

    Private Sub AddressAllPages_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddressAllPages_Rbt.CheckedChanged
        On Error Resume Next
        Printing.CompanyAddress = 2
    End Sub

    ''' <summary>
    ''' Like Preview, the form closes after the print dialog call returns, even if that call raised
    ''' an error.
    ''' </summary>
    Private Sub Print_Btm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Print_Btm.Click
        On Error Resume Next
        Call InitiatePrintDialog()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Portrait_Rbn needs no code of its own, because unchecking this button also fires this
    ''' handler, which writes False from Checked.
    ''' </summary>
    Private Sub Landscape_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Landscape_Rbt.CheckedChanged
        On Error Resume Next
        Printing.Landscape = Landscape_Rbt.Checked
        Call PrintingSettings()
    End Sub

    Private Sub PaperSize_Cbx_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PaperSize_Cbx.SelectedIndexChanged
        On Error Resume Next
        ' At index -1 Paper_Size keeps its last value, but PrintingSettings still runs.
        If PaperSize_Cbx.SelectedIndex <> -1 Then Paper_Size = PaperSize_Cbx.SelectedItem
        Call PrintingSettings()
    End Sub

    ''' <summary>
    ''' Replaces the single-item list with every size that PrintDoc's printer reports, then
    ''' reselects the size that was shown. For example, if the current size is Letter and the
    ''' printer lists A4, Letter and Legal, Sel becomes 1. If the name is not in the list, the
    ''' current size is inserted at index 0 and selected there.
    ''' </summary>
    Private Sub PaperSize_Cbx_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PaperSize_Cbx.DropDown
        On Error Resume Next
        Dim I As Integer
        ' Once the list holds the printer's sizes, later drop-downs leave it alone, unless the
        ' printer reports exactly one size.
        If PaperSize_Cbx.Items.Count = 1 Then
            ' Paper_Size is reused as the loop variable below, so the current value is saved here
            ' and restored after the loop.
            Dim Current As System.Drawing.Printing.PaperSize = Paper_Size
            Dim Sel As Integer = 0
            PaperSize_Cbx.Items.Clear()
            Paper_Size = Nothing
            PaperSize_Cbx.DisplayMember = "PaperName"
            For I = 0 To PrintDoc.PrinterSettings.PaperSizes.Count - 1
                Paper_Size = PrintDoc.PrinterSettings.PaperSizes(I)
                PaperSize_Cbx.Items.Add(Paper_Size)
            Next
            Paper_Size = Current
            If Current IsNot Nothing Then
                Sel = -1
                For I = 0 To PaperSize_Cbx.Items.Count - 1
                    ' Sizes are matched by PaperName only, not by dimensions.
                    If CType(PaperSize_Cbx.Items(I), System.Drawing.Printing.PaperSize).PaperName = Current.PaperName Then
                        Sel = I
                        Exit For
                    End If
                Next
                If Sel = -1 Then
                    PaperSize_Cbx.Items.Insert(0, Current)
                    Sel = 0
                End If
            End If
            ' After a rebuild the size that was shown before is selected again. Its
            ' SelectedIndexChanged sets Paper_Size.
            If PaperSize_Cbx.Items.Count > 0 Then
                PaperSize_Cbx.SelectedIndex = Sel
            End If
        End If
    End Sub

    Private Sub Portrait_Rbn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Portrait_Rbn.CheckedChanged


    End Sub

    Private Sub ReportFirstPage_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportFirstPage_Rbt.CheckedChanged
        On Error Resume Next
        ' The report-details choice goes to ReportDocDetails rather than to a Printing member, on
        ' the same 0/1/2 scale.
        ReportDocDetails = 1
    End Sub

    Private Sub ReportDontShow_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportDontShow_Rbt.CheckedChanged
        On Error Resume Next
        ReportDocDetails = 0
    End Sub

    Private Sub ReportAllPages_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReportAllPages_Rbt.CheckedChanged
        On Error Resume Next
        ReportDocDetails = 2
    End Sub

    Private Sub PageSetup_Frm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        ' Escape does the same close, dispose and collect as Cancel_Btm.
        If e.KeyCode = Keys.Escape Then
            Me.Close()
            Me.Dispose()
            GC.Collect()
        End If
    End Sub

    ''' <summary>
    ''' Each assignment fires the target button's CheckedChanged handler, so the preset writes its
    ''' values through the same handlers as manual clicks. The other presets below work the same
    ''' way.
    ''' </summary>
    Private Sub DontShowAll_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DontShowAll_Rbt.CheckedChanged
        On Error Resume Next
        CompanyNameDontShow_Rbt.Checked = True
        AddressDontShow_Rbt.Checked = True
        WebsiteDontShow_Rbt.Checked = True
        PhoneDontShow_Rbt.Checked = True
        ReportDontShow_Rbt.Checked = True
        TodayDontShow_Rbt.Checked = True
        TimeDontShow_Rbt.Checked = True
    End Sub

    Private Sub FirstPageAll_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FirstPageAll_Rbt.CheckedChanged
        On Error Resume Next
        CompanyNameFirstPage_Rbt.Checked = True
        AddressFirstPage_Rbt.Checked = True
        WebsiteFirstPage_Rbt.Checked = True
        PhoneFirstPage_Rbt.Checked = True
        ReportFirstPage_Rbt.Checked = True
        TodayFirstPage_Rbt.Checked = True
        TimeFirstPage_Rbt.Checked = True
    End Sub

    Private Sub AllPagesAll_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllPagesAll_Rbt.CheckedChanged
        On Error Resume Next
        CompanyNameAllPages_Rbt.Checked = True
        AddressAllPages_Rbt.Checked = True
        WebsiteAllPages_Rbt.Checked = True
        PhoneAllPages_Rbt.Checked = True
        ReportAllPages_Rbt.Checked = True
        TodayAllPages_Rbt.Checked = True
        TimeAllPages_Rbt.Checked = True
    End Sub

    ''' <summary>
    ''' Restores the default layout: name, address, report, date and time on the first page only,
    ''' with website and phone hidden.
    ''' </summary>
    Private Sub Default_Lbl_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles Default_Lbl.LinkClicked
        On Error Resume Next
        CompanyNameFirstPage_Rbt.Checked = True
        AddressFirstPage_Rbt.Checked = True
        WebsiteDontShow_Rbt.Checked = True
        PhoneDontShow_Rbt.Checked = True
        ReportFirstPage_Rbt.Checked = True
        TodayFirstPage_Rbt.Checked = True
        TimeFirstPage_Rbt.Checked = True
    End Sub

    Private Sub WebsiteDontShow_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WebsiteDontShow_Rbt.CheckedChanged
        Printing.CompanyWebsite = 0
    End Sub

    Private Sub WebsiteFirstPage_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WebsiteFirstPage_Rbt.CheckedChanged
        On Error Resume Next
        Printing.CompanyWebsite = 1
    End Sub

    Private Sub WebsiteAllPages_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WebsiteAllPages_Rbt.CheckedChanged
        On Error Resume Next
        Printing.CompanyWebsite = 2
    End Sub

    Private Sub PhoneDontShow_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PhoneDontShow_Rbt.CheckedChanged
        On Error Resume Next
        Printing.CompanyPhone = 0
    End Sub

    Private Sub PhoneFirstPage_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PhoneFirstPage_Rbt.CheckedChanged
        On Error Resume Next
        Printing.CompanyPhone = 1
    End Sub

    Private Sub PhoneAllPages_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PhoneAllPages_Rbt.CheckedChanged
        On Error Resume Next
        Printing.CompanyPhone = 2
    End Sub


    Private Sub TodayDontShow_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TodayDontShow_Rbt.CheckedChanged
        On Error Resume Next
        Printing.TodayDate = 0
    End Sub

    Private Sub TodayFirstPage_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TodayFirstPage_Rbt.CheckedChanged
        On Error Resume Next
        Printing.TodayDate = 1
    End Sub

    Private Sub TodayAllPages_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TodayAllPages_Rbt.CheckedChanged
        On Error Resume Next
        Printing.TodayDate = 2
    End Sub

    Private Sub TimeDontShow_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimeDontShow_Rbt.CheckedChanged
        On Error Resume Next
        Printing.AndTime = 0
    End Sub

    Private Sub TimeFirstPage_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimeFirstPage_Rbt.CheckedChanged
        On Error Resume Next
        Printing.AndTime = 1
    End Sub

    Private Sub TimeAllPages_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimeAllPages_Rbt.CheckedChanged
        On Error Resume Next
        Printing.AndTime = 2
    End Sub

    Private Sub Label19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label19.Click

    End Sub
    ''' <summary>
    ''' PageNoHeader uses 1 here, 0 for DontShow and 2 for Footer. Like the other radio handlers,
    ''' these run on both check and uncheck.
    ''' </summary>
    Private Sub PageNoHeader_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageNoHeader_Rbt.CheckedChanged
        PageNoHeader = 1

    End Sub

    Private Sub PageNoDontShow_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageNoDontShow_Rbt.CheckedChanged
        PageNoHeader = 0

    End Sub

    Private Sub PageNoFooter_Rbt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageNoFooter_Rbt.CheckedChanged
        PageNoHeader = 2

    End Sub
End Class
