' Builds the secondary scatter chart for the two numbers typed into LegendComboBox and
' MarkerComboBox, each of which must lie between 1 and AppState.FactorCount. BuildGraph runs a
' chain of SQL statements through AppState, chosen by flags and by which tables exist, then reads
' the resulting coordinate table into 1-based arrays. It hands those arrays to ChartConfigurator
' and adds text annotations, either for the rows after a marked row or for every plotted point.
' AppState.ProbePath is reused as the statement buffer throughout, and the statements must run
' before the coordinate query reads their result. The method also leaves PointCount, GraphMode,
' ChartLabel, _totalLemmas, _rowIndex, _selectedIndex and _windowEnd set on the form.
Imports System.Math

Partial Friend NotInheritable Class GalleryForm
    Inherits System.Windows.Forms.Form

    Private Sub BuildGraph()

        NotesTextBox.Visible = False
        MaxValue = AppState.FactorCount
        Dim labels() As String
        Dim menuText As String
        Dim showDocLabels As Int16
        Dim coordTable As DataTable
        Dim xs(), ys(), sizes() As Double
        Dim freqTable As DataTable
        Dim sourceTable As DataTable
        Dim newRow As DataRow
        Dim weight As Double
        Dim menuText1, menuText2 As String
        Dim tableName As String
        ' Each box must hold digits only, with a value from 1 to MaxValue. With MaxValue 5, "0",
        ' "7", "3.5" and an empty box are all rejected: an empty box gives Val 0, and "3.5"
        ' matches the non-digit pattern. On rejection the method shows the message, focuses the
        ' box, closes file number 2 and returns before any chart is hidden.
        If Val(Trim(LegendComboBox.Text)) < 1 Or Val(Trim(LegendComboBox.Text)) > MaxValue Or Trim(LegendComboBox.Text) Like "*[!0-9]*" Then MsgBox(AppState.Messages(835)) : LegendComboBox.Focus() : FileClose(2) : Exit Sub
        If Val(Trim(MarkerComboBox.Text)) < 1 Or Val(Trim(MarkerComboBox.Text)) > MaxValue Or Trim(MarkerComboBox.Text) Like "*[!0-9]*" Then MsgBox(AppState.Messages(919)) : MarkerComboBox.Focus() : FileClose(2) : Exit Sub
        Me.SecondaryChart.Visible = False
        Me.ChartControl.Visible = False : Me.PrimaryChart.Visible = False

        ' Picks the first statement from three flags: CorpusIndexed, the value of AppState.ekz(1),
        ' and whether SessionCount is at least 1.
        If AppState.CorpusIndexed = True Then
            If AppState.ekz(1) <> StringTable2.GetString(858307077) Then
                If AppState.SessionCount >= 1 Then AppState.ProbePath = StringTable2.GetString(858318404) Else AppState.ProbePath = StringTable2.GetString(858318517)
            Else
                AppState.ProbePath = StringTable2.GetString(858323444)
            End If
        Else
            AppState.ProbePath = StringTable2.GetString(858322988)
        End If
        AppState.ExecuteSql(AppState.ProbePath)
        ' After the first name is passed to ResetTable, _selectedIndex becomes 1 only when the
        ' second table exists. It later selects between the single-statement and multi-statement
        ' branches.
        tableName = StringTable2.GetString(858406051) : AppState.ResetTable(tableName) : _selectedIndex = 0 : tableName = StringTable2.GetString(858405609) : If AppState.TableExists(tableName) = True Then _selectedIndex = 1
        ' Same pattern for showDocLabels. The first name here is also the one the frequency table
        ' is saved under further down, so ResetTable runs on it before that save.
        tableName = StringTable2.GetString(858406064) : AppState.ResetTable(tableName) : showDocLabels = 0 : tableName = StringTable2.GetString(858405910) : If AppState.TableExists(tableName) = True Then showDocLabels = 1

        If AppState.CorpusIndexed = False Then
            ' ProbeLength is cleared to 0 before QueryScalar, and rowCount takes whatever it holds
            ' afterwards.
            AppState.ProbePath = StringTable2.GetString(858323811) : AppState.ProbeLength = 0 : AppState.QueryScalar(AppState.ProbePath, AppState.ProbeLength) : Dim rowCount As Integer = AppState.ProbeLength
            ' Below 80 rows a fixed statement runs. At 80 or more, the statement built around the
            ' two chosen numbers runs, the same one the indexed branch uses.
            If rowCount < 80 Then AppState.ProbePath = StringTable2.GetString(858323964) : AppState.ExecuteSql(AppState.ProbePath) Else AppState.ProbePath = StringTable2.GetString(858403376) & Trim(LegendComboBox.Text) & StringTable2.GetString(858404164) & Trim(MarkerComboBox.Text) & StringTable2.GetString(858404133) : AppState.ExecuteSql(AppState.ProbePath)
        Else
            AppState.ProbePath = StringTable2.GetString(858403376) & Trim(LegendComboBox.Text) & StringTable2.GetString(858404164) & Trim(MarkerComboBox.Text) & StringTable2.GetString(858404133) : AppState.ExecuteSql(AppState.ProbePath)
        End If
        ' This block runs only for the analysis whose title equals Messages(667).
        If AnalysisTitle.Text = AppState.Messages(667) Then
            If AppState.UseLemmas = False Then
                If showDocLabels = 1 Then AppState.ProbePath = StringTable2.GetString(858410896) Else AppState.ProbePath = StringTable2.GetString(858323510)
            Else
                If showDocLabels = 1 Then AppState.ProbePath = StringTable2.GetString(858410112) Else AppState.ProbePath = StringTable2.GetString(858323627)
            End If
            ' The query is chosen by UseLemmas and showDocLabels. Only the first two columns of
            ' each result row are copied, into a new two-column table, and saved back through
            ' SaveTable.
            sourceTable = AppState.QueryTable(AppState.ProbePath)
            ' _windowEnd records the source row count; zero rows give an empty saved table.
            _windowEnd = sourceTable.Rows.Count
            freqTable = New DataTable
            freqTable.Columns.Add(StringTable2.GetString(858394103))
            freqTable.Columns.Add(StringTable2.GetString(858395803))
            For CurrentIndex = 0 To sourceTable.Rows.Count - 1
                newRow = freqTable.NewRow
                newRow(StringTable2.GetString(858394103)) = sourceTable.Rows(CurrentIndex)(0) : newRow(StringTable2.GetString(858395803)) = sourceTable.Rows(CurrentIndex)(1)
                freqTable.Rows.Add(newRow)
            Next
            AppState.SaveTable(freqTable, StringTable2.GetString(858406064))
        End If
        ' UseLemmas picks between two parallel sets of statements that differ only in their stored
        ' fragments. Each set splices the two chosen numbers in, some of them twice.
        If AppState.UseLemmas = False Then
            If _selectedIndex <> 1 Then
                AppState.ProbePath = StringTable2.GetString(858404399) & Trim(LegendComboBox.Text) & StringTable2.GetString(858404593) & Trim(MarkerComboBox.Text) & StringTable2.GetString(858404557) & Trim(LegendComboBox.Text) & StringTable2.GetString(858404593) & Trim(MarkerComboBox.Text) & String.Empty : AppState.ExecuteSql(AppState.ProbePath)
            Else
                AppState.ProbePath = StringTable2.GetString(858409225) & Trim(LegendComboBox.Text) & StringTable2.GetString(858404593) & Trim(MarkerComboBox.Text) & StringTable2.GetString(858409439) : AppState.ExecuteSql(AppState.ProbePath)
                ' In this single-line If, the Else holds a nested If. The first statement runs
                ' when showDocLabels is 1 and the title matches, the second when only the title
                ' matches, and neither when the title differs.
                If showDocLabels = 1 And AnalysisTitle.Text = AppState.Messages(667) Then AppState.ProbePath = StringTable2.GetString(858408503) & Trim(LegendComboBox.Text) & StringTable2.GetString(858404633) & Trim(MarkerComboBox.Text) & StringTable2.GetString(858413166) & Trim(LegendComboBox.Text) & StringTable2.GetString(858404593) & Trim(MarkerComboBox.Text) & StringTable2.GetString(858413114) & Trim(LegendComboBox.Text) & StringTable2.GetString(858404593) & Trim(MarkerComboBox.Text) & String.Empty : AppState.ExecuteSql(AppState.ProbePath) Else If AnalysisTitle.Text = AppState.Messages(667) Then AppState.ProbePath = StringTable2.GetString(858404650) & Trim(LegendComboBox.Text) & StringTable2.GetString(858404633) & Trim(MarkerComboBox.Text) & StringTable2.GetString(858408428) & Trim(LegendComboBox.Text) & StringTable2.GetString(858404593) & Trim(MarkerComboBox.Text) & StringTable2.GetString(858408162) & Trim(LegendComboBox.Text) & StringTable2.GetString(858404593) & Trim(MarkerComboBox.Text) & StringTable2.GetString(858324304) : AppState.ExecuteSql(AppState.ProbePath)
            End If
        Else
            If _selectedIndex <> 1 Then
                AppState.ProbePath = StringTable2.GetString(858404105) & Trim(LegendComboBox.Text) & StringTable2.GetString(858404300) & Trim(MarkerComboBox.Text) & StringTable2.GetString(858404261) & Trim(LegendComboBox.Text) & StringTable2.GetString(858404300) & Trim(MarkerComboBox.Text) & String.Empty : AppState.ExecuteSql(AppState.ProbePath)
            Else
                AppState.ProbePath = StringTable2.GetString(858403870) & Trim(LegendComboBox.Text) & StringTable2.GetString(858404300) & Trim(MarkerComboBox.Text) & StringTable2.GetString(858404007) : AppState.ExecuteSql(AppState.ProbePath)
                ' Same three-way choice as the non-lemma branch, using the lemma fragments.
                If showDocLabels = 1 And AnalysisTitle.Text = AppState.Messages(667) Then AppState.ProbePath = StringTable2.GetString(858408503) & Trim(LegendComboBox.Text) & StringTable2.GetString(858404633) & Trim(MarkerComboBox.Text) & StringTable2.GetString(858408677) & Trim(LegendComboBox.Text) & StringTable2.GetString(858404300) & Trim(MarkerComboBox.Text) & StringTable2.GetString(858408616) & Trim(LegendComboBox.Text) & StringTable2.GetString(858404300) & Trim(MarkerComboBox.Text) & String.Empty : AppState.ExecuteSql(AppState.ProbePath) Else If AnalysisTitle.Text = AppState.Messages(667) Then AppState.ProbePath = StringTable2.GetString(858404650) & Trim(LegendComboBox.Text) & StringTable2.GetString(858404633) & Trim(MarkerComboBox.Text) & StringTable2.GetString(858404843) & Trim(LegendComboBox.Text) & StringTable2.GetString(858404300) & Trim(MarkerComboBox.Text) & StringTable2.GetString(858404783) & Trim(LegendComboBox.Text) & StringTable2.GetString(858404300) & Trim(MarkerComboBox.Text) & StringTable2.GetString(858404419) : AppState.ExecuteSql(AppState.ProbePath)
            End If
        End If

        ' Slots 0..300 exist, but filling starts at 1, so slot 0 is never used. More than 300
        ' coordinate rows enlarge the arrays before the loop below.
        ReDim xs(300), ys(300), labels(300), sizes(300)
        AppState.ProbePath = StringTable2.GetString(858409975)
        ' Coordinate rows are read as label from column 1, x from column 2 and y from column 3.
        ' Column 0 is checked only for its first three characters.
        coordTable = AppState.QueryTable(AppState.ProbePath)
        _totalLemmas = coordTable.Rows.Count
        ' ReDim without Preserve discards the 300-slot arrays, so sizes starts as all zeros either
        ' way.
        If _totalLemmas > 300 Then ReDim xs(_totalLemmas), ys(_totalLemmas), labels(_totalLemmas), sizes(_totalLemmas)
        _rowIndex = 0
        For CurrentIndex = 1 To _totalLemmas
            labels(CurrentIndex) = coordTable.Rows(CurrentIndex - 1)(1)
            xs(CurrentIndex) = coordTable.Rows(CurrentIndex - 1)(2)
            ys(CurrentIndex) = coordTable.Rows(CurrentIndex - 1)(3)
            ' Exact zero coordinates become 0.001; other values pass unchanged.
            If xs(CurrentIndex) = 0 Then xs(CurrentIndex) = 0.001
            If ys(CurrentIndex) = 0 Then ys(CurrentIndex) = 0.001
            ' _rowIndex keeps the 1-based position of the first row whose column 0 begins with the
            ' stored prefix; later matches are ignored.
            If _rowIndex = 0 And Microsoft.VisualBasic.Left(coordTable.Rows(CurrentIndex - 1)(0), 3) = StringTable2.GetString(858394050) Then _rowIndex = CurrentIndex
        Next
        ' Rows before the first prefix match become plotted points. With 50 rows and the first
        ' match at row 41, PointCount is 40 and rows 41 to 50 become annotations. A match at row
        ' 1, or no match at all, plots all 50 rows.
        GraphMode = 1 : If _rowIndex > 1 Then PointCount = _rowIndex - 1 Else PointCount = _totalLemmas
        ChartLabel = StringTable2.GetString(858409543)
        ' The control's reinitialize and reset calls run before PrepareChart and ConfigureChart,
        ' so the settings those two apply are written last.
        Me.SecondaryChart.PeUserInterface.Dialog.Modal = False : SecondaryChart.PeFunction.Reinitialize() : SecondaryChart.PeFunction.ReinitializeResetImage() : SecondaryChart.PeFunction.Reset()
        AppState.PrepareChart(Me.SecondaryChart)
        ChartConfigurator.ConfigureChart(Me.SecondaryChart, labels, xs, ys, sizes, PointCount, GraphMode, ChartLabel)
        ' Manual scaling is set to MinMax on X, Y and Z after ConfigureChart has loaded the data.
        SecondaryChart.PeGrid.Configure.ManualScaleControlX = Gigasoft.ProEssentials.Enums.ManualScaleControl.MinMax : SecondaryChart.PeGrid.Configure.ManualScaleControlY = Gigasoft.ProEssentials.Enums.ManualScaleControl.MinMax : SecondaryChart.PeGrid.Configure.ManualScaleControlZ = Gigasoft.ProEssentials.Enums.ManualScaleControl.MinMax

        ' PointCount differs from _totalLemmas only when the split above took effect.
        If PointCount <> _totalLemmas Then
            Me.SecondaryChart.PeAnnotation.Show = True : Me.SecondaryChart.PeFont.GraphAnnotationTextSize = 90 : Me.SecondaryChart.PeAnnotation.InFront = True : Me.SecondaryChart.PeUserInterface.Menu.AnnotationControl = True
            ' Annotation slot i takes array entry PointCount+1+i. In the 50-row example, slots 0
            ' to 9 take rows 41 to 50, drawn in opaque blue with their labels as text.
            For CurrentIndex = 0 To _totalLemmas - PointCount - 1
                Me.SecondaryChart.PeAnnotation.Graph.X(CurrentIndex) = xs(PointCount + 1 + CurrentIndex) : Me.SecondaryChart.PeAnnotation.Graph.Y(CurrentIndex) = ys(PointCount + 1 + CurrentIndex) : Me.SecondaryChart.PeAnnotation.Graph.Type(CurrentIndex) = 37 : Me.SecondaryChart.PeAnnotation.Graph.Color(CurrentIndex) = Color.FromArgb(255, 0, 0, 255) : Me.SecondaryChart.PeAnnotation.Graph.Text(CurrentIndex) = labels(PointCount + 1 + CurrentIndex) : Me.SecondaryChart.PeAnnotation.Graph.InFront(CurrentIndex) = CType(2, Gigasoft.ProEssentials.Enums.AnnotationInFront)
            Next
            Me.SecondaryChart.PePlot.Option.AllowDataLabels = CType(2, Gigasoft.ProEssentials.Enums.AllowDataLabels)
        Else
            ' Every plotted point gets an annotation with its upper-cased label. When epo is set,
            ' the label size follows a weight read from the database; otherwise every label shares
            ' one fixed size.
            If AppState.epo = True Then
                AppState.ResetTable(StringTable2.GetString(858409556))
                ' Which statement runs depends on whether the table named here exists, and it must
                ' run before the weight query.
                If AppState.TableExists(StringTable2.GetString(858435051)) = True Then AppState.ProbePath = StringTable2.GetString(858324227) Else AppState.ProbePath = StringTable2.GetString(858324443)
                ' The -99999 and 99999 starting values are replaced by the first weight read.
                AppState.ExecuteSql(AppState.ProbePath) : AppState.ProbePath = StringTable2.GetString(858324034) : Dim weightTable As DataTable = AppState.QueryTable(AppState.ProbePath) : Dim maxWeight As Double = -99999 : Dim minWeight As Double = 99999
                ' Weights are stored from index 1, so sizes needs an upper bound of at least the
                ' weight row count. ReDim Preserve grows it and keeps existing entries.
                If weightTable.Rows.Count > UBound(sizes) Then ReDim Preserve sizes(weightTable.Rows.Count)
                For CurrentIndex = 0 To weightTable.Rows.Count - 1
                    sizes(CurrentIndex + 1) = weightTable.Rows(CurrentIndex)(1) : weight = sizes(CurrentIndex + 1) : minWeight = Min(minWeight, weight) : maxWeight = Max(maxWeight, weight)
                Next
                ' Equal weights would make the scaling below divide by zero. Widening the range by
                ' 5 puts every label at the minimum size of 1.2.
                If maxWeight = minWeight Then maxWeight = maxWeight + 5
                AppState.ResetTable(StringTable2.GetString(858409556)) : AnnotationIndex = 0
                For CurrentIndex = 1 To PointCount
                    ' Font size is scaled linearly from 1.2 at the lowest weight to 5.0 at the
                    ' highest. With weights 2, 4 and 10, weight 4 gives (2/8)*3.8+1.2 = 2.15.
                    Me.SecondaryChart.PeAnnotation.Graph.X(AnnotationIndex) = xs(CurrentIndex) : Me.SecondaryChart.PeAnnotation.Graph.Y(AnnotationIndex) = ys(CurrentIndex) : Me.SecondaryChart.PeAnnotation.Graph.Type(AnnotationIndex) = 37 : Me.SecondaryChart.PeAnnotation.Graph.Text(AnnotationIndex) = labels(CurrentIndex).ToUpper : Dim labelSize As Double = ((sizes(CurrentIndex) - minWeight) / (maxWeight - minWeight)) * 3.8 + 1.2 : Me.SecondaryChart.PeAnnotation.Graph.InFront(AnnotationIndex) = CType(2, Gigasoft.ProEssentials.Enums.AnnotationInFront) : Me.SecondaryChart.PeAnnotation.Graph.FontSize(AnnotationIndex) = labelSize : Me.SecondaryChart.PeAnnotation.Graph.Bold(AnnotationIndex) = True : Me.SecondaryChart.PeAnnotation.Show = True : AnnotationIndex += 1
                Next
                Me.SecondaryChart.PePlot.Option.GraphDataLabels = False : Me.SecondaryChart.PeUserInterface.Menu.AnnotationControl = True
            Else
                AnnotationIndex = 0
                For CurrentIndex = 1 To PointCount
                    ' GraphAnnotationTextSize is rewritten with 80 on every pass, so all labels
                    ' share that size.
                    Me.SecondaryChart.PeAnnotation.Graph.X(AnnotationIndex) = xs(CurrentIndex) : Me.SecondaryChart.PeAnnotation.Graph.Y(AnnotationIndex) = ys(CurrentIndex) : Me.SecondaryChart.PeAnnotation.Graph.Type(AnnotationIndex) = 37 : Me.SecondaryChart.PeAnnotation.Graph.Text(AnnotationIndex) = labels(CurrentIndex).ToUpper : Me.SecondaryChart.PeAnnotation.Graph.InFront(AnnotationIndex) = CType(2, Gigasoft.ProEssentials.Enums.AnnotationInFront) : Me.SecondaryChart.PeFont.GraphAnnotationTextSize = 80 : Me.SecondaryChart.PeAnnotation.Graph.Bold(AnnotationIndex) = True : Me.SecondaryChart.PeAnnotation.Show = True : AnnotationIndex += 1
                Next
                Me.SecondaryChart.PePlot.Option.GraphDataLabels = False : Me.SecondaryChart.PeUserInterface.Menu.AnnotationControl = True
            End If
        End If
        ' Annotations stay draggable, with a white background at alpha 200 so that points beneath
        ' them remain partly visible.
        Me.SecondaryChart.PeAnnotation.Graph.Moveable = True
        Me.SecondaryChart.PeFont.FontSize = Gigasoft.ProEssentials.Enums.FontSize.Medium
        Me.SecondaryChart.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
        Me.SecondaryChart.PeUserInterface.HotSpot.Data = True : Me.SecondaryChart.PeUserInterface.HotSpot.GraphAnnotation = True
        SecondaryChart.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255) : SecondaryChart.PeAnnotation.Graph.Moveable = True
        Dim axisPair As String = Trim(LegendComboBox.Text) & StringTable2.GetString(858410035) & Trim(MarkerComboBox.Text)
        ' Because this If is single-line, the Messages(667) check sits inside the AlternateTitles
        ' branch. Without AlternateTitles the title stays AnalysisTitle.Text.
        SecondaryChart.PeString.MainTitle = AnalysisTitle.Text : If AppState.AlternateTitles = True Then SecondaryChart.PeString.MainTitle = StringTable2.GetString(858474244) : If AnalysisTitle.Text = UCase(AppState.Messages(667)) Then SecondaryChart.PeString.MainTitle = StringTable2.GetString(858324221)
        ' Skipped when DocumentNames is Nothing. The validated numbers index DocumentNames
        ' directly, and Str puts a leading space before each: Str(3) gives " 3".
        If AppState.DocumentNames Is Nothing = False Then SecondaryChart.PeString.SubTitle = StringTable2.GetString(858403443) & Str(CDbl(LegendComboBox.Text)) & StringTable2.GetString(858410043) & String.Format(StringTable2.GetString(858409984), AppState.DocumentNames(CInt(CDbl(LegendComboBox.Text)))) & StringTable2.GetString(858410003) & Str(CDbl(MarkerComboBox.Text)) & StringTable2.GetString(858410043) & String.Format(StringTable2.GetString(858409984), AppState.DocumentNames(CInt(CDbl(MarkerComboBox.Text)))) & StringTable2.GetString(858410212)
        SecondaryChart.PeFont.SubTitle.Font = StringTable2.GetString(858395664) : SecondaryChart.PeFont.SubTitle.Bold = False
        Me.SecondaryChart.PeFont.FontSize = Gigasoft.ProEssentials.Enums.FontSize.Medium : SecondaryChart.PeFont.MainTitle.Font = StringTable2.GetString(858395664) : SecondaryChart.PeFont.MainTitle.Bold = False
        SecondaryChart.PeUserInterface.Cursor.PromptTracking = False
        ' Passing 0 to these menu settings applies MenuControl value 0 to each of these items, the
        ' same value for all.
        SecondaryChart.PeUserInterface.Menu.DataShadow = CType(0, Gigasoft.ProEssentials.Enums.MenuControl)
        SecondaryChart.PeUserInterface.Menu.DataPrecision = CType(0, Gigasoft.ProEssentials.Enums.MenuControl) : SecondaryChart.PeUserInterface.Menu.IncludeDataLabels = CType(0, Gigasoft.ProEssentials.Enums.MenuControl)
        SecondaryChart.PeUserInterface.Menu.MarkDataPoints = CType(0, Gigasoft.ProEssentials.Enums.MenuControl) : SecondaryChart.PeUserInterface.Menu.ShowLegend = CType(0, Gigasoft.ProEssentials.Enums.MenuControl)
        ' Desk and graph background are set to ARGB 255,255,255,204, a pale yellow, with black
        ' foreground.
        SecondaryChart.PeUserInterface.Menu.PlotMethod = CType(0, Gigasoft.ProEssentials.Enums.MenuControl) : SecondaryChart.PeColor.QuickStyle = CType(4, Gigasoft.ProEssentials.Enums.QuickStyle) : SecondaryChart.PeColor.Desk = Color.FromArgb(255, 255, 255, 204) : SecondaryChart.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 204) : SecondaryChart.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 0)
        SecondaryChart.PeFont.Label.Font = StringTable2.GetString(858400784)
        SecondaryChart.Visible = True
        ' All statements after Then are conditional. QuickStyle is set to 10 and then to 1, so 1
        ' is what stays when epo is set.
        If AppState.epo = True Then SecondaryChart.PePlot.Option.GraphDataLabels = False : SecondaryChart.PeUserInterface.Menu.AnnotationControl = True : SecondaryChart.PeColor.QuickStyle = CType(10, Gigasoft.ProEssentials.Enums.QuickStyle) : SecondaryChart.PeColor.QuickStyle = CType(1, Gigasoft.ProEssentials.Enums.QuickStyle)
        ' Custom menu entry 0 is set on every successful run. Entries 1 and 2 are set only for the
        ' Messages(672) analysis.
        menuText = AppState.Messages(1445) & StringTable2.GetString(858410145) & AppState.Messages(205) & StringTable2.GetString(858410145) & AppState.Messages(174) : SecondaryChart.PeUserInterface.Menu.CustomMenuText(0) = menuText
        If AnalysisTitle.Text = AppState.Messages(672) Then menuText1 = AppState.Messages(1455) & StringTable2.GetString(858410145) & AppState.Messages(953) & StringTable2.GetString(858410145) & AppState.Messages(744) : SecondaryChart.PeUserInterface.Menu.CustomMenuText(1) = menuText1 : menuText2 = StringTable2.GetString(858410153) & AppState.Messages(953) & StringTable2.GetString(858410145) & AppState.Messages(744) : SecondaryChart.PeUserInterface.Menu.CustomMenuText(2) = menuText2
        ' Dark mode replaces the pale yellow desk and background with white and sets border type
        ' 2.
        If AppState.DarkModeEnabled = True Then SecondaryChart.PeColor.Desk = Color.White : SecondaryChart.PeColor.GraphBackground = Color.White : SecondaryChart.PeConfigure.BorderTypes = CType(2, Gigasoft.ProEssentials.Enums.TABorder)
        ' Leaves SecondaryChart as the only chart shown. The back and reset buttons are enabled
        ' and export is disabled.
        PrimaryChart.Visible = False : backButton.Enabled = True : ExportButton.Enabled = False : GalleryResetButton.Enabled = True
    End Sub

End Class
