' The settings of the temporal co-clustering: the two bounds and the number of curves
' (TASW_HighBound, TASW_LowBound, TASW_NumberOfCurves). Escape or back answers ReadMode 3.
Partial Class TemporalCoClustering

    Private Sub TemporalCoClustering_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CurvesBox.Maximum = 100000
        HighBox.Value = CDec(AppState.TASW_HighBound)
        LowBox.Value = CDec(AppState.TASW_LowBound)
        CurvesBox.Value = CDec(AppState.TASW_NumberOfCurves)
    End Sub

    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton.Click
        AppState.TASW_HighBound = HighBox.Value
        AppState.TASW_LowBound = LowBox.Value
        AppState.TASW_NumberOfCurves = CInt(CurvesBox.Value)
        Me.Close()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        AppState.ReadMode = 3
        Me.Close()
    End Sub

End Class
