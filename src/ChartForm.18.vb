' Builds a ProEssentials point chart for a numeric range typed into the tertiary and quaternary
' combo boxes, using scripts run through AppState and tables read back from it. BuildChart first
' validates the range. It then runs set-up scripts, chosen by IsAlternateMode, the sw and sw_RF
' flags and the facet text, and saves derived helper tables back through SortDataTable. Next it
' sizes the graph from ClusterCount and a scalar point count, and fills each subset either as
' labelled points or as graph annotations. It adds extra annotations for one facet, then styling,
' titles and custom menu entries. AppState.ProbePath holds the text of every script or query and
' ProbeLength every count, so each value must be used before the next assignment replaces it.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the chart for the range given in the tertiary and quaternary combo boxes. It runs the
    ''' scripts for the chosen mode, fills one subset for each of ClusterCount from that subset's
    ''' table, then sets limits, styles, titles and the menu. An out-of-range entry shows a message
    ''' and returns before the graph is reinitialised.
    ''' </summary>
    Private Sub BuildChart()
        ' R, G and B hold one subset color at a time. They are passed to
        ' ChartConfigurator.FillUniqueRandoms and then to Color.FromArgb.
        Dim R, G, B As Short

        ' The text and grid views are hidden before any early exit, so even a refused build leaves
        ' them out of view.
        GetRichTextBox().Visible = False
        GetGridView().Visible = False

        ' Leaves without drawing only when the session is unlocked and slot 7 (the term ChartForm.27
        ' and ChartForm.30 leave there) is not empty. A locked session always goes on.
        If AppState._isLocked = False Then If AppState.ekz(7) <> String.Empty Then Exit Sub

        GetRichTextBox().Visible = False

        ' TN_SESSION is the upper bound for both ends of the range; the lower bound is 1.
        Dim TN_SESSION As Integer = AppState.MaxSessionWords

        ' Val reads the leading number of the trimmed text and gives 0 for text that does not
        ' start with one, so empty or non-numeric input fails the < 1 test. FileClose(2) closes
        ' file number 2 if it is open before leaving.
        If Val(Trim(GetTertiaryComboBox().Text)) < 1 Or Val(Trim(GetTertiaryComboBox().Text)) > TN_SESSION Then
            MsgBox(AppState.Messages(835))
            GetTertiaryComboBox().Focus()
            FileClose(2)
            Exit Sub
        End If

        ' The end of the range gets the same check with its own message and focus target, so the
        ' user is sent to the field that failed.
        If Val(Trim(GetQuaternaryComboBox().Text)) < 1 Or Val(Trim(GetQuaternaryComboBox().Text)) > TN_SESSION Then
            MsgBox(AppState.Messages(919))
            GetQuaternaryComboBox().Focus()
            FileClose(2)
            Exit Sub
        End If

        ReportBuilder.LoadTopValues()

        ' This first pair clears the previous chart before any data work begins; the graph is
        ' reinitialised and reset again once all scripts have run.
        GraphControl().PeFunction.Reinitialize()
        GraphControl().PeFunction.ReinitializeResetImage()

        AppState.ProbePath = StringTable2.GetString(858696984)
        AppState.ExecuteScript(AppState.ProbePath)

        ' Each DropTable is followed by the FindInFile check that sets its flag. Keep each drop
        ' and its check together and in this order.
        AppState.DropTable(StringTable2.GetString(858406051))

        Dim sw As Short = 0
        If AppState.FindInFile(StringTable2.GetString(858405609)) = True Then sw = 1

        AppState.DropTable(StringTable2.GetString(858406064))

        Dim sw_RF As Short = 0
        If AppState.FindInFile(StringTable2.GetString(858405910)) = True Then sw_RF = 1

        ' Each range value is rebuilt as Trim(Str(Val(...))), so text like " 12abc" becomes "12":
        ' Val gives 12, Str gives " 12" with a sign space, and Trim removes it. Only that
        ' normalised number is spliced into script text here and below.
        AppState.ProbePath = StringTable2.GetString(858696773) & Trim(Str(Val(Trim(GetTertiaryComboBox().Text)))) & _
         StringTable2.GetString(858696860) & Trim(Str(Val(Trim(GetQuaternaryComboBox().Text)))) & _
         StringTable2.GetString(858697536)

        AppState.ExecuteScript(AppState.ProbePath)

        Dim J As Integer
        Dim nhmer As DataTable
        Dim DS4 As DataTable

        ' This block runs only for the facet whose text equals Messages(1248). It picks one of
        ' four queries from IsAlternateMode and sw_RF and copies the first two columns of the
        ' result into a new two-column table. It then hands that table to SortDataTable under the
        ' same name dropped above, so that table is rebuilt on every call.
        If GetFacetGrid().Text = AppState.Messages(1248) Then

            If AppState.IsAlternateMode = True Then
                If sw_RF = 1 Then
                    AppState.ProbePath = StringTable2.GetString(858410112)
                Else
                    AppState.ProbePath = StringTable2.GetString(858407295)
                End If
            Else
                If sw_RF = 1 Then
                    AppState.ProbePath = StringTable2.GetString(858410896)
                Else
                    AppState.ProbePath = StringTable2.GetString(858407397)
                End If

            End If

            nhmer = AppState.ReadTable(AppState.ProbePath)

            Dim rowCount As Integer = nhmer.Rows.Count

            DS4 = New DataTable
            DS4.Columns.Add(StringTable2.GetString(858394103))
            DS4.Columns.Add(StringTable2.GetString(858394088))

            ' The loop counts from 1 and reads row _rowIndex - 1, so every source row is copied
            ' once and in order; an empty result copies nothing.
            For _rowIndex = 1 To rowCount
                Dim ROW_1 As DataRow = DS4.NewRow()
                ROW_1(StringTable2.GetString(858394103)) = nhmer.Rows(_rowIndex - 1).Item(0)
                ROW_1(StringTable2.GetString(858394088)) = nhmer.Rows(_rowIndex - 1).Item(1)
                DS4.Rows.Add(ROW_1)
            Next

            AppState.SortDataTable(DS4, StringTable2.GetString(858406064))

            ' Both tables are disposed as soon as SortDataTable returns, so nothing after this may
            ' use nhmer or DS4 until they are assigned again.
            nhmer.Dispose()
            DS4.Dispose()

        End If


        ' The script depends on IsAlternateMode and sw, and when sw is 1 also on sw_RF and the
        ' facet text. Both range values are spliced into the script text as the numbers checked above.
        If AppState.IsAlternateMode = True Then

            If sw <> 1 Then
                AppState.ProbePath = StringTable2.GetString(858404105) & Trim(Str(Val(Trim(GetTertiaryComboBox().Text)))) & _
                      StringTable2.GetString(858404300) & Trim(Str(Val(Trim(GetQuaternaryComboBox().Text)))) & _
                      StringTable2.GetString(858404261) & Trim(Str(Val(Trim(GetTertiaryComboBox().Text)))) & _
                      StringTable2.GetString(858404300) & Trim(Str(Val(Trim(GetQuaternaryComboBox().Text)))) & _
                      StringTable2.GetString(858404103)

                AppState.ExecuteScript(AppState.ProbePath)

            Else

                AppState.ProbePath = StringTable2.GetString(858403870) & Trim(Str(Val(Trim(GetTertiaryComboBox().Text)))) & _
                      StringTable2.GetString(858404300) & Trim(Str(Val(Trim(GetQuaternaryComboBox().Text)))) & _
                      StringTable2.GetString(858404007)

                AppState.ExecuteScript(AppState.ProbePath)

                ' sw_RF here is still the flag set after the second drop; it is given a new
                ' meaning only after all these scripts have run.
                If sw_RF = 1 And GetFacetGrid().Text = AppState.Messages(1248) Then
                    AppState.ProbePath = StringTable2.GetString(858408503) & Trim(Str(Val(Trim(GetTertiaryComboBox().Text)))) & _
                          StringTable2.GetString(858404633) & Trim(Str(Val(Trim(GetQuaternaryComboBox().Text)))) & _
                          StringTable2.GetString(858408677) & Trim(Str(Val(Trim(GetTertiaryComboBox().Text)))) & _
                          StringTable2.GetString(858404300) & Trim(Str(Val(Trim(GetQuaternaryComboBox().Text)))) & _
                          StringTable2.GetString(858408616) & Trim(Str(Val(Trim(GetTertiaryComboBox().Text)))) & _
                          StringTable2.GetString(858404300) & Trim(Str(Val(Trim(GetQuaternaryComboBox().Text)))) & _
                          StringTable2.GetString(858404103)

                    AppState.ExecuteScript(AppState.ProbePath)

                ElseIf GetFacetGrid().Text = AppState.Messages(1248) Then

                    AppState.ProbePath = StringTable2.GetString(858404650) & Trim(Str(Val(Trim(GetTertiaryComboBox().Text)))) & _
                          StringTable2.GetString(858404633) & Trim(Str(Val(Trim(GetQuaternaryComboBox().Text)))) & _
                          StringTable2.GetString(858404843) & Trim(Str(Val(Trim(GetTertiaryComboBox().Text)))) & _
                          StringTable2.GetString(858404300) & Trim(Str(Val(Trim(GetQuaternaryComboBox().Text)))) & _
                          StringTable2.GetString(858404783) & Trim(Str(Val(Trim(GetTertiaryComboBox().Text)))) & _
                          StringTable2.GetString(858404300) & Trim(Str(Val(Trim(GetQuaternaryComboBox().Text)))) & _
                          StringTable2.GetString(858407824)

                    AppState.ExecuteScript(AppState.ProbePath)

                End If

            End If

        Else

            ' The non-alternate branch has the same shape as the alternate one, built from
            ' different string-table pieces.
            If sw <> 1 Then

                AppState.ProbePath = StringTable2.GetString(858404399) & Trim(Str(Val(Trim(GetTertiaryComboBox().Text)))) & _
                      StringTable2.GetString(858404593) & Trim(Str(Val(Trim(GetQuaternaryComboBox().Text)))) & _
                      StringTable2.GetString(858404557) & Trim(Str(Val(Trim(GetTertiaryComboBox().Text)))) & _
                      StringTable2.GetString(858404593) & Trim(Str(Val(Trim(GetQuaternaryComboBox().Text)))) & _
                      StringTable2.GetString(858404103)
                AppState.ExecuteScript(AppState.ProbePath)

            Else

                AppState.ProbePath = StringTable2.GetString(858409225) & Trim(Str(Val(Trim(GetTertiaryComboBox().Text)))) & _
                      StringTable2.GetString(858404593) & Trim(Str(Val(Trim(GetQuaternaryComboBox().Text)))) & _
                      StringTable2.GetString(858409439)

                AppState.ExecuteScript(AppState.ProbePath)

                If sw_RF = 1 And GetFacetGrid().Text = AppState.Messages(1248) Then
                    AppState.ProbePath = StringTable2.GetString(858408503) & Trim(Str(Val(Trim(GetTertiaryComboBox().Text)))) & _
                          StringTable2.GetString(858404633) & Trim(Str(Val(Trim(GetQuaternaryComboBox().Text)))) & _
                          StringTable2.GetString(858413166) & Trim(Str(Val(Trim(GetTertiaryComboBox().Text)))) & _
                          StringTable2.GetString(858404593) & Trim(Str(Val(Trim(GetQuaternaryComboBox().Text)))) & _
                          StringTable2.GetString(858413114) & Trim(Str(Val(Trim(GetTertiaryComboBox().Text)))) & _
                          StringTable2.GetString(858404593) & Trim(Str(Val(Trim(GetQuaternaryComboBox().Text)))) & _
                          StringTable2.GetString(858404103)

                    AppState.ExecuteScript(AppState.ProbePath)

                ElseIf GetFacetGrid().Text = AppState.Messages(1248) Then

                    AppState.ProbePath = StringTable2.GetString(858404650) & Trim(Str(Val(Trim(GetTertiaryComboBox().Text)))) & _
                          StringTable2.GetString(858404633) & Trim(Str(Val(Trim(GetQuaternaryComboBox().Text)))) & _
                          StringTable2.GetString(858408428) & Trim(Str(Val(Trim(GetTertiaryComboBox().Text)))) & _
                          StringTable2.GetString(858404593) & Trim(Str(Val(Trim(GetQuaternaryComboBox().Text)))) & _
                          StringTable2.GetString(858408162) & Trim(Str(Val(Trim(GetTertiaryComboBox().Text)))) & _
                          StringTable2.GetString(858404593) & Trim(Str(Val(Trim(GetQuaternaryComboBox().Text)))) & _
                          StringTable2.GetString(858408066)

                    AppState.ExecuteScript(AppState.ProbePath)
                End If

            End If

        End If

        ' sw_RF is reused with a new meaning: it now shows whether _filePaths(1) is found, and
        ' ResolveSelectedMode receives this value rather than the earlier one.
        sw_RF = 0
        If AppState.FindInFile(_filePaths(1)) = True Then sw_RF = 1
        AppState.ResolveSelectedMode(sw_RF)

        Dim Y(300) As Double

        ' The chart and its menus stay hidden while the data is rebuilt; GraphControl is shown
        ' again near the end.
        MainGraph().Visible = False
        GraphMenu().Visible = False
        GetChartControl().Visible = False
        GraphControl().Visible = False

        ' DS5 is saved under this name after the loop below, so dropping it first means each build
        ' starts without the previous copy.
        AppState.DropTable(StringTable2.GetString(858697509))

        ' Rnd with a negative argument followed by Randomize with a fixed seed restarts the Visual
        ' Basic Rnd sequence at the same point. Any Rnd values drawn later in this call therefore
        ' repeat from one build to the next.
        Rnd(-1) : Randomize(0)

        AppState.ProbePath = StringTable2.GetString(858697524)
        AppState.ExecuteScript(AppState.ProbePath)

        AppState.ProbePath = StringTable2.GetString(858697671)
        nhmer = AppState.ReadTable(AppState.ProbePath)
        Dim DS3 As DataTable = New DataTable

        ' DS5 gets three columns: the row key from column 0, the number of the winning subset
        ' column, and that column's value.
        Dim DS5 As DataTable = New DataTable
        DS5.Columns.Add(StringTable2.GetString(858444171))
        DS5.Columns.Add(StringTable2.GetString(858697325))
        DS5.Columns.Add(StringTable2.GetString(858697342))

        ' For each row, finds the subset column from 1 to ClusterCount with the largest value. The
        ' strict > keeps the first column on ties, so values 2, 5, 5 give column 2 and 5. A row
        ' whose values never exceed -99999 keeps column 0.
        For _rowIndex = 0 To (nhmer.Rows.Count - 1)

            Dim MAX_1 As Single = -99999
            Dim ST_MAX_1 As Short = 0

            For J = 1 To AppState.ClusterCount

                If nhmer.Rows(_rowIndex).Item(J) > MAX_1 Then
                    MAX_1 = nhmer.Rows(_rowIndex).Item(J)
                    ST_MAX_1 = J
                End If

            Next J

            ' One output row is added per source row, including rows where ST_MAX_1 stays 0.
            Dim ROW_1 As DataRow = DS5.NewRow()
            ROW_1(StringTable2.GetString(858444171)) = nhmer.Rows(_rowIndex).Item(0)
            ROW_1(StringTable2.GetString(858697325)) = ST_MAX_1
            ROW_1(StringTable2.GetString(858697342)) = MAX_1
            DS5.Rows.Add(ROW_1)

        Next _rowIndex

        ' SortDataTable saves DS5 under the name dropped before the loop.
        AppState.SortDataTable(DS5, StringTable2.GetString(858697509))

        ' Annotation mode. When ekz(1) differs from the string-table value, only a fixed script is
        ' prepared. Otherwise a per-row totals table is built first and a different script
        ' follows. Both paths end in the single ExecuteScript after the inner If.
        If AppState.UseAnnotations = True Then
            If AppState.ekz(1) <> StringTable2.GetString(858377767) Then
                AppState.ProbePath = StringTable2.GetString(858697285)
            Else
                ' The same name is dropped again at the very end of the method, so the totals
                ' table exists only while the chart is being built.
                AppState.DropTable(StringTable2.GetString(858697436))

                AppState.ProbePath = StringTable2.GetString(858697391)
                AppState.ExecuteScript(AppState.ProbePath)

                AppState.ProbePath = StringTable2.GetString(858658231)
                nhmer = AppState.ReadTable(AppState.ProbePath)

                Dim DS6 As DataTable = New DataTable
                DS4 = New DataTable
                DS4.Columns.Add(StringTable2.GetString(858444171))
                DS4.Columns.Add(StringTable2.GetString(858697342))

                ' Each row's total is the sum of columns 1 to ClusterCount; for values 1, 2 and 3
                ' with ClusterCount 3 the total is 6. Column 0 is kept as the row key.
                For _rowIndex = 0 To (nhmer.Rows.Count - 1)

                    Dim SUB_1 As Single = 0
                    For J = 1 To AppState.ClusterCount
                        SUB_1 = SUB_1 + nhmer.Rows(_rowIndex).Item(J)
                    Next J

                    Dim ROW_1 As DataRow = DS4.NewRow()
                    ROW_1(StringTable2.GetString(858444171)) = nhmer.Rows(_rowIndex).Item(0)
                    ROW_1(StringTable2.GetString(858697342)) = SUB_1
                    DS4.Rows.Add(ROW_1)

                Next _rowIndex

                AppState.SortDataTable(DS4, StringTable2.GetString(858697436))

                AppState.ProbePath = StringTable2.GetString(858693998)
            End If

            AppState.ExecuteScript(AppState.ProbePath)

        End If

        ' The graph is reinitialised and reset after all scripts have run, so every property set
        ' below starts from the control's defaults.
        GraphControl().PeFunction.Reinitialize()
        GraphControl().PeFunction.ReinitializeResetImage()
        GraphControl().PeFunction.Reset()

        ' The four values are search seeds, not limits: MinX and MinY start at -9999 and rise,
        ' while MaxX and MaxY start at 9999 and fall.
        Dim MinX As Single = -9999 : Dim MaxX As Single = 9999 : Dim MinY As Single = -9999 : Dim MaxY As Single = 9999

        ' One subset is made per cluster. Subset index _rowIndex later matches cluster number
        ' _rowIndex + 1 in the per-subset query.
        GraphControl().PeData.Subsets = AppState.ClusterCount

        AppState.ProbePath = StringTable2.GetString(858694114)
        ' ProbeLength is cleared and then passed to ReadScalar. The value it holds afterwards
        ' becomes the number of points in every subset and the target length for padding below.
        AppState.ProbeLength = 0 : AppState.ReadScalar(AppState.ProbePath, AppState.ProbeLength)
        GraphControl().PeData.Points = CInt(AppState.ProbeLength)

        AppState.ProbePath = StringTable2.GetString(858409975)
        nhmer = AppState.ReadTable(AppState.ProbePath)

        ' Despite the names, MinX ends as the largest column-2 value and MaxX as the smallest;
        ' MinY and MaxY work the same way for column 3. For X values 1.0 and 3.5, MinX is 3.5 and
        ' MaxX is 1.0, so the axis below runs from 0.75 to 3.75.
        For _rowIndex = 0 To (nhmer.Rows.Count - 1)

            If nhmer.Rows(_rowIndex).Item(2) > MinX Then MinX = nhmer.Rows(_rowIndex).Item(2)
            If nhmer.Rows(_rowIndex).Item(2) < MaxX Then MaxX = nhmer.Rows(_rowIndex).Item(2)

            If nhmer.Rows(_rowIndex).Item(3) > MinY Then MinY = nhmer.Rows(_rowIndex).Item(3)
            If nhmer.Rows(_rowIndex).Item(3) < MaxY Then MaxY = nhmer.Rows(_rowIndex).Item(3)

        Next _rowIndex

        nhmer.Dispose()

        GraphControl().PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
        GraphControl().PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax

        ' A 0.25 margin is added on each side of the scanned range. The same four limits are set
        ' again after the styling block.
        GraphControl().PeGrid.Configure.ManualMaxX = MinX + 0.25
        GraphControl().PeGrid.Configure.ManualMinX = MaxX - 0.25

        GraphControl().PeGrid.Configure.ManualMaxY = MinY + 0.25
        GraphControl().PeGrid.Configure.ManualMinY = MaxY - 0.25

        ' Data point labels are enabled so the labels stored per point below can be drawn.
        GraphControl().PePlot.Option.AllowDataLabels = AllowDataLabels.DataPointLabels

        Dim I2 As Integer = 0

        GraphControl().PeAnnotation.Graph.TextDodge = 100

        AppState.ProbePath = StringTable2.GetString(858693683)

        ' MIN_1 and MAX_x1 are the smallest and largest values in the named column of this table,
        ' and they scale annotation font sizes later. Field(Of Double) throws if that column holds
        ' DBNull or a value that is not a Double.
        Dim nhmer1 As DataTable = AppState.ReadTable(AppState.ProbePath)
        Dim MAX_x1 As Double = -99999
        Dim MIN_1 As Double = 99999

        Dim ROW As DataRow
        For Each ROW In nhmer1.Rows
            Dim num_CO_ROW As Double = ROW.Field(Of Double)(StringTable2.GetString(858697342))
            MIN_1 = Math.Min(MIN_1, num_CO_ROW)
            MAX_x1 = Math.Max(MAX_x1, num_CO_ROW)
        Next

        ' I2 counts annotations across all subsets, so it is reset once here and not once per
        ' subset.
        I2 = 0

        For _rowIndex = 0 To (AppState.ClusterCount - 1)

            ' The query is built from the two range values and the 1-based cluster number; for the
            ' first subset _rowIndex is 0, so cluster 1 is requested.
            AppState.ProbePath = StringTable2.GetString(858693653) & Trim(Str(Val(Trim(GetTertiaryComboBox().Text)))) & _
                StringTable2.GetString(858693850) & Trim(Str(Val(Trim(GetQuaternaryComboBox().Text)))) & _
                StringTable2.GetString(858693811) & (_rowIndex + 1) & _
                StringTable2.GetString(858694441) & Trim(Str(Val(Trim(GetTertiaryComboBox().Text)))) & _
                StringTable2.GetString(858693850) & Trim(Str(Val(Trim(GetQuaternaryComboBox().Text)))) & _
                StringTable2.GetString(858694643)

            nhmer1 = AppState.ReadTable(AppState.ProbePath)

            Dim R1 As Integer = nhmer1.Rows.Count

            GraphControl().PeString.SubsetLabels(_rowIndex) = String.Empty

            GraphControl().PeLegend.SubsetsToLegend(0) = 9999

            GraphControl().PeAnnotation.Graph.SubsetObstacles(_rowIndex) = True

            ' Points from R1 up to ProbeLength - 1 are set to 0 with an empty label, so a subset
            ' with fewer rows still fills the shared point count. With ProbeLength 50 and R1 30,
            ' points 30 to 49 are zeroed. When R1 is at least ProbeLength, nothing is padded.
            If R1 < AppState.ProbeLength Then

                For J = R1 To CInt(AppState.ProbeLength - 1)

                    GraphControl().PeData.X(_rowIndex, J) = 0 : GraphControl().PeData.Y(_rowIndex, J) = 0 : GraphControl().PeData.Z(_rowIndex, J) = 0
                    Dim ANOT As String = String.Empty : GraphControl().PeString.DataPointLabels(_rowIndex, J) = ANOT

                Next

            End If

            ' Without annotations, each row becomes a plotted point with X from column 2, Y from
            ' column 3 and a label derived from column 1.
            If AppState.UseAnnotations = False Then

                For J = 0 To (R1 - 1)

                    GraphControl().PeData.X(_rowIndex, J) = nhmer1.Rows(J).Item(2)
                    GraphControl().PeData.Y(_rowIndex, J) = nhmer1.Rows(J).Item(3)

                    ' A member of Strings whose name comes from the string table is called
                    ' late-bound with column 1 as its only argument, and its result becomes the
                    ' point label. The copy-back flag lets a changed ByRef argument be written
                    ' back into column 1.
                    Dim labelArgs As Object() = New Object() {nhmer1.Rows(J).Item(1)}
                    Dim labelCopyBack As Boolean() = New Boolean() {True}
                    Dim labelText As Object = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), labelArgs, Nothing, Nothing, labelCopyBack)
                    If labelCopyBack(0) Then nhmer1.Rows(J).Item(1) = labelArgs(0)
                    GraphControl().PeString.DataPointLabels(_rowIndex, J) = CStr(labelText)

                Next

            Else

                ' In annotation mode the rows become graph annotations instead of subset points. X
                ' and Y still come from columns 2 and 3, and I2 gives each annotation its own
                ' index across all subsets.
                For J = 0 To (R1 - 1)

                    GraphControl().PeAnnotation.Graph.X(I2) = nhmer1.Rows(J).Item(2)
                    GraphControl().PeAnnotation.Graph.Y(I2) = nhmer1.Rows(J).Item(3)

                    ' The font size maps column 4 linearly onto 1.2 to 5.0, so MIN_1 gives 1.2 and
                    ' MAX_x1 gives 5.0. With MIN_1 10, MAX_x1 30 and a value of 20, the size is
                    ' 0.5 * 3.8 + 1.2 = 3.1.
                    Dim FONT_SIZE_1 As Double = (((nhmer1.Rows(J).Item(4) - MIN_1) / (MAX_x1 - MIN_1)) * 3.8) + 1.2

                    GraphControl().PeAnnotation.Graph.Type(I2) = 37

                    ' The same late-bound label call as in the point branch is used, so both modes
                    ' show the same text for a given row.
                    Dim labelArgs As Object() = New Object() {nhmer1.Rows(J).Item(1)}
                    Dim labelCopyBack As Boolean() = New Boolean() {True}
                    Dim labelText As Object = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), labelArgs, Nothing, Nothing, labelCopyBack)
                    If labelCopyBack(0) Then nhmer1.Rows(J).Item(1) = labelArgs(0)
                    GraphControl().PeAnnotation.Graph.Text(I2) = CStr(labelText)

                    GraphControl().PeAnnotation.Graph.InFront(I2) = AnnotationInFront.False
                    GraphControl().PeAnnotation.Graph.FontSize(I2) = FONT_SIZE_1
                    GraphControl().PeAnnotation.Show = True

                    I2 = I2 + 1

                Next

            End If

            nhmer1.Dispose()

        Next

        If AppState.UseAnnotations = True Then
            GraphControl().PePlot.Option.GraphDataLabels = False
            GraphControl().PeUserInterface.Menu.AnnotationControl = True
        End If

        ' gazi holds five point-type values used in turn. Fory runs from 1 to 5 and then wraps, so
        ' subset 0 gets gazi(1) = 3, subset 4 gets gazi(5) = 11, and subset 5 starts again at 3.
        Dim gazi(5) As Short
        gazi(1) = 3 : gazi(2) = 5 : gazi(3) = 7 : gazi(4) = 9 : gazi(5) = 11

        ' M1 is one less than ClusterCount; it goes to FillUniqueRandoms and bounds the z-range
        ' scans below.
        Dim M1 As Integer = AppState.ClusterCount - 1

        Dim Fory As Short = 0

        ' Subset colors and point types are set only when points are plotted.
        If AppState.UseAnnotations = False Then
            For _rowIndex = 0 To (AppState.ClusterCount - 1)

                Fory = Fory + 1

                ' R, G and B as they stand after FillUniqueRandoms become this subset's fully
                ' opaque color.
                ChartConfigurator.FillUniqueRandoms(M1, R, G, B)

                GraphControl().PeColor.SubsetColors(_rowIndex) = Color.FromArgb(255, R, G, B)

                GraphControl().PeLegend.SubsetPointTypes(_rowIndex) = gazi(Fory)
                If Fory = 5 Then Fory = 0

            Next
        End If

        GraphControl().PePlot.Option.GraphDataLabels = True

        GraphControl().PeString.SubTitle = String.Empty

        GraphControl().PeUserInterface.Allow.FocalRect = False

        GraphControl().PeConfigure.PrepareImages = True
        GraphControl().PeConfigure.CacheBmp = True

        GraphControl().PePlot.Method = SGraphPlottingMethod.Line
        GraphControl().PeGrid.LineControl = GridLineControl.Both

        GraphControl().PeGrid.Style = GridStyle.Dot

        GraphControl().PeUserInterface.Allow.Zooming = AllowZooming.HorzAndVert

        GraphControl().PeUserInterface.Allow.ZoomStyle = ZoomStyle.FramedRect

        GraphControl().PeString.YAxisLabel = StringTable2.GetString(858403414)

        GraphControl().PeString.XAxisLabel = StringTable2.GetString(858403361)

        GraphControl().PeFont.Fixed = True

        GraphControl().PeLegend.SimplePoint = True
        GraphControl().PeLegend.SimpleLine = True
        GraphControl().PeLegend.Style = LegendStyle.TwoLine
        GraphControl().PeGrid.Option.MultiAxisStyle = MultiAxisStyle.SeparateAxes

        GraphControl().PeUserInterface.Cursor.MouseCursorControl = True
        GraphControl().PeUserInterface.HotSpot.Data = True
        GraphControl().PeUserInterface.Cursor.PromptTracking = True
        GraphControl().PeUserInterface.Cursor.PromptStyle = CursorPromptStyle.XYValues
        GraphControl().PeUserInterface.Cursor.PromptLocation = CursorPromptLocation.ToolTip

        GraphControl().PeUserInterface.HotSpot.Size = HotSpotSize.Large
        GraphControl().PeAnnotation.Graph.Moveable = True
        GraphControl().PeColor.BitmapGradientMode = True
        GraphControl().PeString.TextShadows = TextShadows.BoldText
        GraphControl().PeFont.MainTitle.Bold = True
        GraphControl().PeFont.SubTitle.Bold = True
        GraphControl().PeFont.Label.Bold = True
        GraphControl().PePlot.Option.LineShadows = True
        GraphControl().PeFont.FontSize = FontSize.Medium
        GraphControl().PeUserInterface.Scrollbar.ScrollingHorzZoom = True

        GraphControl().PeData.Precision = DataPrecision.OneDecimal

        GraphControl().PeSpecial.DpiX = 600 : GraphControl().PeSpecial.DpiY = 600

        GraphControl().PeConfigure.RenderEngine = RenderEngine.GdiPlus
        GraphControl().PeConfigure.AntiAliasGraphics = True : GraphControl().PeConfigure.AntiAliasText = True

        ' This later assignment replaces the Line method set above, so subsets are drawn as
        ' points.
        GraphControl().PePlot.Method = SGraphPlottingMethod.Point

        GraphControl().PeUserInterface.HotSpot.Data = True
        GraphControl().PeUserInterface.HotSpot.Size = HotSpotSize.Large
        GraphControl().PePlot.Allow.Spline = False : GraphControl().PePlot.Allow.PointsPlusSpline = False
        GraphControl().PePlot.Allow.BestFitLine = False : GraphControl().PePlot.Allow.BestFitCurve = False : GraphControl().PePlot.Allow.Area = False

        GraphControl().PeColor.BitmapGradientMode = True

        ' In the point branch the second QuickStyle is the one in effect. In annotation mode
        ' ViewingStyle is set to Color before LightShadow is applied.
        If AppState.UseAnnotations = False Then
            GraphControl().PeColor.QuickStyle = QuickStyle.DarkShadow
            GraphControl().PeColor.QuickStyle = QuickStyle.LightInset
        Else
            GraphControl().PeColor.ViewingStyle = ViewingStyle.Color
            GraphControl().PeColor.QuickStyle = QuickStyle.LightShadow
        End If

        GraphControl().PeGrid.Option.GridAspect = 0.0
        GraphControl().PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
        GraphControl().PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax

        GraphControl().PeGrid.Configure.ManualYAxisTicknLine = True
        GraphControl().PeGrid.Configure.ManualXAxisTicknLine = True
        GraphControl().PeGrid.Configure.ManualXAxisLine = 100
        GraphControl().PeGrid.Configure.ManualYAxisLine = 100
        GraphControl().PeGrid.Option.ForceTopXAxis = True
        GraphControl().PeGrid.Option.ForceRightYAxis = True
        GraphControl().PeString.TXAxisLabel = String.Empty
        GraphControl().PeString.RYAxisLabel = String.Empty

        ' The scanned axis limits are applied again, with the same 0.25 margin, after the style
        ' and scale settings above.
        GraphControl().PeGrid.Configure.ManualMaxX = MinX + 0.25
        GraphControl().PeGrid.Configure.ManualMinX = MaxX - 0.25
        GraphControl().PeGrid.Configure.ManualMaxY = MinY + 0.25
        GraphControl().PeGrid.Configure.ManualMinY = MaxY - 0.25
        GraphControl().PePlot.Option.BubbleSize = BubbleSize.Medium

        GraphControl().PeUserInterface.Dialog.ExportTypeDef = ExportTypeDef.BMP

        ' MAX_z and min_z scan Y from index 1 to M1, and ManualMinZ then receives min_z with its
        ' sign flipped, so a minimum of 2 gives -2.
        Dim MAX_z As Single = -9999

        For _rowIndex = 1 To M1

            If Y(_rowIndex) > MAX_z Then
                MAX_z = Y(_rowIndex)
            End If

        Next

        Dim min_z As Single = 9999

        For _rowIndex = 1 To M1

            If Y(_rowIndex) < min_z Then
                min_z = Y(_rowIndex)
            End If

        Next

        GraphControl().PeGrid.Configure.ManualMinZ = -min_z
        GraphControl().PeGrid.Configure.ManualMaxZ = MAX_z
        GraphControl().PeGrid.Configure.ManualScaleControlZ = ManualScaleControl.MinMax
        GraphControl().PeGrid.Configure.AutoMinMaxPadding = 20

        Dim NUM_R As Integer

        ' For the Messages(1248) facet, each row of this table becomes an extra annotation at
        ' columns 2 and 3, with column 1 as its text. Rows whose column 0 equals the string-table
        ' value get RGB 207, 0, 51 and one font; all others get pure blue and another font.
        ' GraphAnnotationTextSize is set to 90 here and to 130 for every row, so with any rows it
        ' ends at 130.
        If GetFacetGrid().Text = AppState.Messages(1248) Then
            AppState.ProbePath = StringTable2.GetString(858694597)
            Dim nhmer2 As DataTable = AppState.ReadTable(AppState.ProbePath)
            NUM_R = nhmer2.Rows.Count

            GraphControl().PeAnnotation.Show = True
            GraphControl().PeFont.GraphAnnotationTextSize = 90
            GraphControl().PeAnnotation.InFront = True
            GraphControl().PeUserInterface.Menu.AnnotationControl = True

            ' Annotation indexes go on from I2, past the word annotations the subset loop stored in
            ' annotation mode (I2 stays 0 otherwise), so these entries are added beside them.
            For _rowIndex = 0 To (NUM_R - 1)
                GraphControl().PeAnnotation.Graph.X(I2 + _rowIndex) = nhmer2.Rows(_rowIndex).Item(2)
                GraphControl().PeAnnotation.Graph.Y(I2 + _rowIndex) = nhmer2.Rows(_rowIndex).Item(3)
                GraphControl().PeAnnotation.Graph.Type(I2 + _rowIndex) = 37
                GraphControl().PeAnnotation.Graph.Text(I2 + _rowIndex) = CStr(nhmer2.Rows(_rowIndex).Item(1))
                GraphControl().PeAnnotation.Graph.InFront(I2 + _rowIndex) = AnnotationInFront.False
                If nhmer2.Rows(_rowIndex).Item(0) = StringTable2.GetString(858394050) Then
                    GraphControl().PeAnnotation.Graph.Color(I2 + _rowIndex) = Color.FromArgb(255, 207, 0, 51)

                    GraphControl().PeFont.GraphAnnotationTextSize = 130

                    GraphControl().PeAnnotation.Graph.Font(I2 + _rowIndex) = StringTable2.GetString(858395664)
                    GraphControl().PeAnnotation.Graph.InFront(I2 + _rowIndex) = AnnotationInFront.False

                Else
                    GraphControl().PeAnnotation.Graph.Color(I2 + _rowIndex) = Color.FromArgb(255, 0, 0, 255)

                    GraphControl().PeFont.GraphAnnotationTextSize = 130
                    GraphControl().PeAnnotation.Graph.Font(I2 + _rowIndex) = StringTable2.GetString(858400784)
                    GraphControl().PeAnnotation.Graph.InFront(I2 + _rowIndex) = AnnotationInFront.False

                End If
            Next
        End If

        GraphControl().PeUserInterface.HotSpot.Data = True
        GraphControl().PeUserInterface.HotSpot.GraphAnnotation = True

        ' An alpha of 200 out of 255 makes the annotation background partly see-through white.
        GraphControl().PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
        GraphControl().PeAnnotation.Graph.Moveable = True

        Dim DIAPIST_1 As String
        DIAPIST_1 = Trim(GetTertiaryComboBox().Text) & StringTable2.GetString(858410035) & Trim(GetQuaternaryComboBox().Text)

        If AppState._isLocked = False Then
        Else
            GraphControl().PeString.MainTitle = GetFacetGrid().Text
        End If

        AppState.ProbePath = StringTable2.GetString(858694556)
        ' ProbeLength is reused here as a row count. Point sizing and padding were done earlier,
        ' so the new value does not affect the subsets.
        AppState.ProbeLength = 0 : AppState.ReadCount(AppState.ProbePath, AppState.ProbeLength) : NUM_R = CInt(AppState.ProbeLength)

        ' Str keeps a leading space for a positive number, so a count of 42 is written as " 42"
        ' between the prefix and the uppercased message.
        GraphControl().PeString.MainTitle = StringTable2.GetString(858334103) & Str(NUM_R) & UCase(AppState.Messages(1623))

        ' Str adds a leading space before a positive number. [end] is indexed by the
        ' rounded combo value, and the checks at the top keep that index between 1 and
        ' MaxSessionWords for plain numeric text.
        GraphControl().PeString.SubTitle = StringTable2.GetString(858403443) & Str(Val(Trim(GetTertiaryComboBox().Text))) & StringTable2.GetString(858410043) & String.Format(StringTable2.GetString(858409984), AppState.[end](CInt(Val(Trim(GetTertiaryComboBox().Text))))) & StringTable2.GetString(858410003) & Str(Val(Trim(GetQuaternaryComboBox().Text))) & StringTable2.GetString(858410043) & String.Format(StringTable2.GetString(858409984), AppState.[end](CInt(Val(Trim(GetQuaternaryComboBox().Text))))) & StringTable2.GetString(858410212)

        GraphControl().PeFont.SubTitle.Font = StringTable2.GetString(858395664)

        GraphControl().PeFont.SubTitle.Bold = False
        GraphControl().PeFont.FontSize = FontSize.Medium
        GraphControl().PeFont.MainTitle.Font = StringTable2.GetString(858400784)
        GraphControl().PeFont.MainTitle.Bold = False
        GraphControl().PeUserInterface.Cursor.PromptTracking = False
        GraphControl().PeUserInterface.Menu.DataShadow = MenuControl.Hide
        GraphControl().PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        GraphControl().PeUserInterface.Menu.IncludeDataLabels = MenuControl.Hide
        GraphControl().PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
        GraphControl().PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        GraphControl().PeUserInterface.Menu.PlotMethod = MenuControl.Hide

        If AppState.UseAnnotations = False Then

            GraphControl().PeColor.QuickStyle = QuickStyle.LightNoBorder
            GraphControl().PeColor.Desk = Color.FromArgb(255, 255, 255, 204)
            GraphControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 204)

            GraphControl().PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 0)

        End If

        GraphControl().PeFont.Label.Font = StringTable2.GetString(858400784)

        GraphControl().Visible = True

        ' The custom menu texts join message entries with the same separator from the string
        ' table. Entry 2 is set only for the Messages(672) facet.
        Dim WG1_16 As String = String.Concat(AppState.Messages(1445), StringTable2.GetString(858410145), AppState.Messages(205), StringTable2.GetString(858410145), AppState.Messages(174))
        GraphControl().PeUserInterface.Menu.CustomMenuText(0) = WG1_16

        GraphMenu().Visible = False

        Dim WG1_57 As String = String.Concat(StringTable2.GetString(858413846), AppState.Messages(953), StringTable2.GetString(858410145), AppState.Messages(744))
        GraphControl().PeUserInterface.Menu.CustomMenuText(1) = WG1_57

        If GetFacetGrid().Text = AppState.Messages(672) Then
            Dim WG1_58 As String = String.Concat(AppState.Messages(1455), StringTable2.GetString(858410145), AppState.Messages(953), StringTable2.GetString(858410145), AppState.Messages(744))
            GraphControl().PeUserInterface.Menu.CustomMenuText(2) = WG1_58
        End If

        ' Menu items (1,1) and (1,2) are hidden when the start is not below the end, or when the
        ' end already equals MaxSessionWords. With 5 and 5 they are hidden; with 5 and 8 and a
        ' larger MaxSessionWords they stay visible. Together with the next check, they are shown
        ' only for the Messages(672) facet.
        If Val(Trim(GetTertiaryComboBox().Text)) >= Val(Trim(GetQuaternaryComboBox().Text)) Or Val(Trim(GetQuaternaryComboBox().Text)) = AppState.MaxSessionWords Then
            GraphControl().PeUserInterface.Menu.CustomMenu(1, 1) = CustomMenu.Hide
            GraphControl().PeUserInterface.Menu.CustomMenu(1, 2) = CustomMenu.Hide
        End If

        If GetFacetGrid().Text <> AppState.Messages(672) Then
            GraphControl().PeUserInterface.Menu.CustomMenu(1, 1) = CustomMenu.Hide
            GraphControl().PeUserInterface.Menu.CustomMenu(1, 2) = CustomMenu.Hide
        End If

        ' Dark mode forces the desk and graph background to white and removes the border. These
        ' assignments come after the point-mode background, so they are the values in effect.
        If AppState.DarkModeEnabled = True Then
            GraphControl().PeColor.Desk = Color.White
            GraphControl().PeColor.GraphBackground = Color.White

            GraphControl().PeConfigure.BorderTypes = TABorder.NoBorder
        End If

        ' Refresh redraws the chart with every setting in place, and the legend is hidden
        ' afterwards.
        GraphControl().Refresh()
        GraphControl().Visible = True
        GraphControl().PeLegend.Show = False

        ' The totals table from annotation mode is dropped here in every mode, so no copy is left
        ' over between builds.
        AppState.DropTable(StringTable2.GetString(858697436))

    End Sub

End Class
