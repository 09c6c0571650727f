Partial Friend NotInheritable Class MainForm10
    Inherits System.Windows.Forms.Form

    Private gnJump As Short
    Private gnRowCount As Integer
    Private gnE As Short
    Private bolSmallWindowsEvents, bolAlexGroupsAlreadySaved As Boolean
    ' The gallery's name for BuildGraph's flag (AppState.CompareFlag): item 2 clears it with _labels(15), as OnRunClick (MainForm10.42) does.
    Private Property bolScarUse As Boolean
        Get
            Return AppState.SortAscending
        End Get
        Set(value As Boolean)
            AppState.SortAscending = value
        End Set
    End Property
    Private intFolderLoaded, intMapState As Integer

    ' RemoveButton carries the caption of the first command of the type list.
    Private Sub HandleRemoveClick(ByVal sender As Object, ByVal e As EventArgs) Handles RemoveButton.Click
        TypeComboBox.Text = RemoveButton.Text
        HandleMenuClick(TypeComboBox, e)
    End Sub

    Private Sub UpdateChartView()
        PrimaryChart.Refresh()
    End Sub

    Private Function IsValueColumn(ByVal index As Integer) As Boolean
        Dim t As Type = RecordsGrid.Columns(index).ValueType
        Return t Is GetType(Double) OrElse t Is GetType(Single) OrElse t Is GetType(Decimal) OrElse t Is GetType(Integer)
    End Function

    Private Sub FormatGrid(ByVal grid As DataGridView)
        For Each column As DataGridViewColumn In grid.Columns
            If IsValueColumn(column.Index) Then
                column.DefaultCellStyle.Format = StringTable2.GetString(858392567)
                column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            End If
        Next
    End Sub

    ' The state of the map code in MainForm10.20.vb.
    Private AnalysisScope, DistanceMode, ViewState, LinkLevel As Integer
    Private ClusterReady As Boolean
    ' The map's custom menu 4 (shown with distance mode 1) sets PlotKind 1..3 right before LoadGraph (MainForm10.13).
    Private ReadOnly Property MapType As Integer
        Get
            Return AppState.PlotKind
        End Get
    End Property
    ' Menu 3 (shown while the colour table su_scpa exists, as the links need) sets ShowUnzipped before LoadGraph.
    Private ReadOnly Property ShowLinks As Boolean
        Get
            Return AppState.ShowUnzipped
        End Get
    End Property
    ' MainForm10.21's layout leaves LayoutValid True when _distances, which the pairwise branch reads, is usable.
    Private ReadOnly Property PairwiseMode As Boolean
        Get
            Return AppState.LayoutValid
        End Get
    End Property
    Private ThresholdValue As Double
    Private ComparisonCount As Short
    Private ClusterSettings(15) As Integer
    Private SelectedNames As String

    ''' <summary>Lets go of the shared connection that holds the table or query, before it is dropped.</summary>
    Private Sub ReleaseTable(ByVal name As String)
        AppState.CloseDatabase()
    End Sub

End Class
