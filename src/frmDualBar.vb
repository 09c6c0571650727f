' Two bar series side by side for the two words the caller leaves in AppState.ekz(30) and
' ekz(31), read from the point table BuildGraph2 builds for them (StringTable2 id 858426811,
' laid out as MainForm10.3 writes it: kind, point label, x, y): the label names the bars, x and
' y are the two words' values.
Partial Class frmDualBar

    Private Sub frmDualBar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FillFrom(AppState.LoadTable("SELECT * FROM [" & StringTable2.GetString(858426811).Replace("]", "]]") & "]"))
    End Sub

    Friend Sub FillFrom(ByVal values As DataTable)
        Chart.PeData.Subsets = 2
        Chart.PeData.Points = values.Rows.Count
        Chart.PeString.SubsetLabels(0) = AppState.ekz(30)
        Chart.PeString.SubsetLabels(1) = AppState.ekz(31)
        For p As Integer = 0 To values.Rows.Count - 1
            Chart.PeString.PointLabels(p) = CStr(values.Rows(p)(1))
            Chart.PeData.Y(0, p) = CDbl(values.Rows(p)(2))
            Chart.PeData.Y(1, p) = CDbl(values.Rows(p)(3))
        Next
        Chart.PeFunction.ReinitializeResetImage()
    End Sub

End Class
