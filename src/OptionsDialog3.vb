' The open options of MainForm8 in advanced mode: the threshold (elr(1), 75 by default), the
' case mode and whether reports keep only the higher significance (3.84 instead of 1.96, read by
' DataImportModule.ExportReport2 on FormHost's OptionsForm, where OK copies it). OK confirms the
' open (OpenConfirmed 1); back leaves it at 0. The filter box opens through the document filter
' (OpenModeActive 0, MainForm8.9's other branch) instead of the plain start (1).
Partial Class OptionsDialog3

    Private Sub OptionsDialog3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AppState.OpenConfirmed = 0
        ThresholdBox.Value = 75
        CaseCheck.Checked = True
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        AppState.elr(16) = 1
        AppState.elr(1) = CInt(ThresholdBox.Value)
        AppState.OpenModeActive = If(FilterCheck.Checked, 0, 1)
        AppState.OpenConfirmed = 1
        FormHost.MainForm.OptionsForm.HighThresholdCheckBox.Checked = HighThresholdCheckBox.Checked
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        Me.Close()
    End Sub

End Class
