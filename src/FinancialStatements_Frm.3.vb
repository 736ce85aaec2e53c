' Fills the fiscal-year and month pickers from InitialSettings and keeps the period controls and
' account tree in step with the user's choices. The period and refresh handlers call Run only when
' AutoRefresh is set; the period handler also requires FormLoaded.
Partial Public Class FinancialStatements_Frm
    Inherits System.Windows.Forms.Form

    Sub PopulateFiscalYear()

        On Error Resume Next
        FiscalYear_Cbx.Items.Clear()
        Month_Cbx.Items.Clear()

        If InitialSettings.FYSet Then

            ' Month names are read from positions 1 through 12, so FYMthsName is indexed one-based
            ' here.
            For j As Integer = 1 To 12
                Month_Cbx.Items.Add(InitialSettings.FYMthsName.Item(j).ToString)
            Next
            Month_Cbx.Text = InitialSettings.CurrentMth
            Predefined_Cbx.Text = InitialSettings.CurrentQuarter

            For j As Integer = 0 To InitialSettings.FYs.Count - 1
                FiscalYear_Cbx.Items.Add(InitialSettings.FYs(j))

                ' The same CurrentFY text is reapplied on every pass, and FiscalYear ends up
                ' holding it.
                If InitialSettings.CurrentFY <> "" Then
                    FiscalYear_Cbx.Text = InitialSettings.CurrentFY
                    FiscalYear = FiscalYear_Cbx.Text
                End If

            Next j

            ' With no current year, the last entry is chosen; three years give index 2.
            If FiscalYear_Cbx.Text = "" Then
                FiscalYear_Cbx.SelectedIndex = InitialSettings.FYs.Count - 1
            End If

        Else
            FiscalYear_Cbx.Items.Add("...Setup...")
        End If

    End Sub

    Private Sub ExpenseSel_Btm_Click(sender As Object, e As EventArgs)

        On Error Resume Next

        AccountScr2_Frm.ShowDialog()

    End Sub

    Private Sub Period_Rbt_CheckedChanged(sender As Object, e As EventArgs) Handles Month_Rbt.CheckedChanged

        ' Exactly one of the two period combos is enabled at a time.
        If Month_Rbt.Checked Then

            On Error Resume Next

            Month_Cbx.Enabled = True
            Predefined_Cbx.Enabled = False

        Else

            Month_Cbx.Enabled = False
            Predefined_Cbx.Enabled = True

        End If

        If AutoRefresh And FormLoaded Then Run()

    End Sub

    Private Sub Refresh_Btm_Click(sender As Object, e As EventArgs)

        On Error Resume Next

        If AccFiltered Then
            Populate_Filtered_TV()
        Else
            Populate_AccSelection_TV()
        End If

        If AutoRefresh Then Run()

    End Sub

End Class
