' The 3-D view of the class-by-category matrix MainForm10 prepares (SetMultiCorrUserMatrix: the
' table named by StringTable2 id 858520768, which ReportBuilder.ProcessDataset writes as one row
' per non-zero cell: class, category, value): classes along one axis, categories along the other,
' the values as height; the unit text the caller leaves in AppState.ekz(39) is the title.
Partial Class frmPego3d

    Private Sub frmPego3d_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FillFrom(AppState.LoadTable("SELECT * FROM [" & StringTable2.awk(858520768).Replace("]", "]]") & "]"))
    End Sub

    ''' <summary>Class s, category p is the point (x = p, y = value, z = s); a cell with no row stays 0.</summary>
    Friend Sub FillFrom(ByVal cells As DataTable)
        Chart.PeString.MainTitle = AppState.ekz(39)
        Dim classes As Integer = 0, categories As Integer = 0
        For Each row As DataRow In cells.Rows
            classes = Math.Max(classes, CInt(row(0))) : categories = Math.Max(categories, CInt(row(1)))
        Next
        Chart.PeData.Subsets = classes
        Chart.PeData.Points = categories
        For s As Integer = 0 To classes - 1
            Chart.PeString.SubsetLabels(s) = CStr(s + 1)
            For p As Integer = 0 To categories - 1
                Chart.PeString.PointLabels(p) = CStr(p + 1)
                Chart.PeData.X(s, p) = p + 1
                Chart.PeData.Y(s, p) = 0
                Chart.PeData.Z(s, p) = s + 1
            Next
        Next
        For Each row As DataRow In cells.Rows
            Chart.PeData.Y(CInt(row(0)) - 1, CInt(row(1)) - 1) = CDbl(row(2))
        Next
        Chart.PeFunction.ReinitializeResetImage()
    End Sub

End Class
