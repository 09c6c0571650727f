' The heat map of the correlation matrix MainForm10 prepares (SetMultiCorrUserMatrix: the table
' named by StringTable2 id 858520768): one row per unit (first column), one cell per measure;
' the unit text the caller leaves in AppState.ekz(39) is the title.
Partial Class frmHeatMap

    Private Sub frmHeatMap_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FillFrom(AppState.LoadTable("SELECT * FROM [" & StringTable2.awk(858520768).Replace("]", "]]") & "]"))
    End Sub

    ''' <summary>Rows become subsets (labelled by the first column), the other columns points.</summary>
    Friend Sub FillFrom(ByVal matrix As DataTable)
        Chart.PeString.MainTitle = AppState.ekz(39)
        Chart.PeData.Subsets = matrix.Rows.Count
        Chart.PeData.Points = matrix.Columns.Count - 1
        For p As Integer = 1 To matrix.Columns.Count - 1
            Chart.PeString.PointLabels(p - 1) = matrix.Columns(p).ColumnName
        Next
        For s As Integer = 0 To matrix.Rows.Count - 1
            Chart.PeString.SubsetLabels(s) = CStr(matrix.Rows(s)(0))
            For p As Integer = 1 To matrix.Columns.Count - 1
                Chart.PeData.Y(s, p - 1) = CDbl(matrix.Rows(s)(p))
            Next
        Next
        Chart.PeFunction.ReinitializeResetImage()
    End Sub

End Class
