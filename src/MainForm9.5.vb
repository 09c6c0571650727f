' Builds an annotated scatter chart from two numeric limits typed into LayoutComboBox and
' ModeComboBox. BuildChart2 first checks both limits with IsPlainNumber and a range test. It then
' runs a chain of database statements chosen by AppState.CurrentSystem, AppState.UseAltDialect and
' two row probes. Next it reads a coordinate table and hands the points to ChartConfigurator. Rows
' after the first marker row become movable chart annotations. AppState.ProbePath serves as a
' shared statement buffer and AppState.ReadMode selects the result query, while RowCount,
' PointCount and ThresholdIndex are left set on the form for its other members.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

Partial Friend NotInheritable Class MainForm9
    Inherits Form

    ''' <summary>
    ''' Returns early, showing a message, when either limit fails validation; otherwise it leaves
    ''' AnnotatedChart refreshed and visible and enables GetPrimaryButton. Every statement runs in
    ''' order through AppState.RunStatement, so later statements and the final coordinate query see
    ''' the effects of earlier ones.
    ''' </summary>
    Private Sub BuildChart2()

        Dim limitText As String
        Dim Step1 As Short
        Dim pointLabels() As String
        ' Used only on the non-current-system path, to compute padded manual axis bounds from the
        ' loaded points.
        Dim maxX, maxY, minX, minY As Single
        Dim i As Integer
        ' selectVerbs holds the first result of one row probe; selectVerbsCheck holds a second run
        ' of the same probe, taken after the cache table may have been rebuilt.
        Dim selectVerbsCheck, selectVerbs As Short
        Dim firstCount, secondCount As Integer
        Dim coordTable As DataTable
        Dim xValues(), yValues(), zValues() As Double
        Dim cacheTable As DataTable
        Dim tableName As String
        Dim sourceTable As DataTable
        Dim newRow As DataRow

        ' On the non-current system, _counterA becomes the configured limit capped at 50, so a
        ' setting of 80 gives an upper bound of 50. On the current system, _counterA keeps
        ' whatever value it already had, and the range checks below use that value.
        If AppState.CurrentSystem = False Then
            NotesBox.Visible = False
            LogoImage.Visible = True
            _counterA = AppState.Limit_of_number_of_words_in_cluster_analysis
            If _counterA > 50 Then _counterA = 50
        End If

        ' Each limit is spliced into the statements below as typed, so it must be a plain number
        ' (no other text after it) between 1 and _counterA. File number 2 is closed before
        ' leaving.
        If Not IsPlainNumber(Trim(LayoutComboBox.Text)) Or Val(Trim(LayoutComboBox.Text)) < 1 Or Val(Trim(LayoutComboBox.Text)) > _counterA Then
            MsgBox(AppState.Messages(835), MsgBoxStyle.OkOnly) : LayoutComboBox.Focus() : FileClose(2) : Exit Sub
        End If

        If Not IsPlainNumber(Trim(ModeComboBox.Text)) Or Val(Trim(ModeComboBox.Text)) < 1 Or Val(Trim(ModeComboBox.Text)) > _counterA Then
            MsgBox(AppState.Messages(919), MsgBoxStyle.OkOnly) : ModeComboBox.Focus() : FileClose(2) : Exit Sub
        End If

        ' Reset on every run that passes validation; nothing later in this method sets it again.
        _flagA = False

        ' The drops run before the probes that follow them, so each probe sees the database after
        ' its drop. _shortStateA and selectVerbs become 1 only when the matching probe query
        ' returns rows.
        If AppState.CurrentSystem = True Then
            AppState.DropTable(StringTable2.GetString(858406051))
            _shortStateA = 0
            If AppState.QueryHasRows(StringTable2.GetString(858405609)) Then _shortStateA = 1
            AppState.DropTable(StringTable2.GetString(858406064))
            selectVerbs = 0
            If AppState.QueryHasRows(StringTable2.GetString(858405910)) Then selectVerbs = 1

            ' ProbePath is used as a statement buffer here, not a path. The text is the two
            ' trimmed limits placed between fixed pieces, and it is executed at once.
            AppState.ProbePath = StringTable2.GetString(858403376) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404164) & Trim(ModeComboBox.Text) & StringTable2.GetString(858404133)
            AppState.RunStatement(AppState.ProbePath)

            ' The two dialect branches have the same shape and differ only in which statement
            ' texts they fetch. ProbeLength is zeroed before each count call and read back
            ' afterwards as the count.
            If AppState.UseAltDialect Then
                ' The first counting query depends on whether the earlier probe found rows. The
                ' second count uses a direct record count, so the two figures can be compared.
                If selectVerbs = 1 Then
                    AppState.ProbePath = StringTable2.GetString(858410112)
                Else
                    AppState.ProbePath = StringTable2.GetString(858410761)
                End If
                AppState.ProbeLength = 0
                AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                firstCount = CInt(AppState.ProbeLength)
                AppState.ProbePath = StringTable2.GetString(858410926)
                AppState.ProbeLength = 0
                AppState.CountRecordsDirect(AppState.ProbePath, AppState.ProbeLength)
                secondCount = CInt(AppState.ProbeLength)
            Else
                If selectVerbs = 1 Then
                    AppState.ProbePath = StringTable2.GetString(858410896)
                Else
                    AppState.ProbePath = StringTable2.GetString(858410725)
                End If
                AppState.ProbeLength = 0
                AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                firstCount = CInt(AppState.ProbeLength)
                AppState.ProbePath = StringTable2.GetString(858410646)
                AppState.ProbeLength = 0
                AppState.CountRecordsDirect(AppState.ProbePath, AppState.ProbeLength)
                secondCount = CInt(AppState.ProbeLength)
            End If

            ' A mismatch rebuilds the cache table from the source query, under the same name
            ' dropped just before the second probe. Equal counts leave the database as it is.
            If firstCount <> secondCount Then
                If AppState.UseAltDialect Then
                    AppState.ProbePath = StringTable2.GetString(858407295)
                Else
                    AppState.ProbePath = StringTable2.GetString(858407397)
                End If
                sourceTable = AppState.GetTable(AppState.ProbePath)
                _intStateT = sourceTable.Rows.Count
                cacheTable = New DataTable
                cacheTable.Columns.Add(StringTable2.GetString(858394469))
                cacheTable.Columns.Add(StringTable2.GetString(858395803))
                ' The loop is 1-based and reads row _rowIndex - 1. Only the first two columns of
                ' each source row are copied. An empty source saves a table with the two columns
                ' and no rows.
                For _rowIndex = 1 To _intStateT
                    newRow = cacheTable.NewRow
                    newRow(StringTable2.GetString(858394469)) = sourceTable.Rows(_rowIndex - 1)(0)
                    newRow(StringTable2.GetString(858395803)) = sourceTable.Rows(_rowIndex - 1)(1)
                    cacheTable.Rows.Add(newRow)
                Next
                tableName = StringTable2.GetString(858406064)
                AppState.SaveTable(cacheTable, tableName)
            End If

            ' With _shortStateA at 1, a preparatory statement runs, then one of two statements
            ' chosen by selectVerbs. Otherwise the probe is repeated, and its new result together
            ' with the secondary selection decides whether one or two statements run.
            If AppState.UseAltDialect Then
                If _shortStateA <> 1 Then
                    selectVerbsCheck = 0
                    If AppState.QueryHasRows(StringTable2.GetString(858405910)) Then selectVerbsCheck = 1
                    If selectVerbsCheck <> 1 Then
                        AppState.ProbePath = StringTable2.GetString(858404105) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404300) & Trim(ModeComboBox.Text) & StringTable2.GetString(858404261) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404300) & Trim(ModeComboBox.Text) & ""
                        AppState.RunStatement(AppState.ProbePath)
                    Else
                        ' The same comparison with message 1247 later forces ReadMode to 35, so
                        ' this choice and the result query stay in step.
                        If SecondaryComboBox.Text = AppState.Messages(1247) Then
                            AppState.ProbePath = StringTable2.GetString(858404105) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404300) & Trim(ModeComboBox.Text) & StringTable2.GetString(858407327) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404300) & Trim(ModeComboBox.Text) & ""
                            AppState.RunStatement(AppState.ProbePath)
                        Else
                            AppState.ProbePath = StringTable2.GetString(858403870) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404300) & Trim(ModeComboBox.Text) & StringTable2.GetString(858407094)
                            AppState.RunStatement(AppState.ProbePath)
                            ' Both limits appear several times in this statement, in the same
                            ' order as the other multi-part statements of this dialect.
                            AppState.ProbePath = StringTable2.GetString(858404650) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404633) & Trim(ModeComboBox.Text) & StringTable2.GetString(858404843) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404300) & Trim(ModeComboBox.Text) & StringTable2.GetString(858407742) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404300) & Trim(ModeComboBox.Text) & StringTable2.GetString(858397869)
                            AppState.RunStatement(AppState.ProbePath)
                        End If
                    End If
                Else
                    AppState.ProbePath = StringTable2.GetString(858403870) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404300) & Trim(ModeComboBox.Text) & StringTable2.GetString(858404007)
                    AppState.RunStatement(AppState.ProbePath)
                    If selectVerbs = 1 Then
                        AppState.ProbePath = StringTable2.GetString(858404650) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404633) & Trim(ModeComboBox.Text) & StringTable2.GetString(858404843) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404300) & Trim(ModeComboBox.Text) & StringTable2.GetString(858407742) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404300) & Trim(ModeComboBox.Text) & StringTable2.GetString(858397869)
                    Else
                        AppState.ProbePath = StringTable2.GetString(858404650) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404633) & Trim(ModeComboBox.Text) & StringTable2.GetString(858404843) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404300) & Trim(ModeComboBox.Text) & StringTable2.GetString(858404783) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404300) & Trim(ModeComboBox.Text) & StringTable2.GetString(858407824)
                    End If
                    AppState.RunStatement(AppState.ProbePath)
                End If
            Else
                ' Mirrors the branch above with the other dialect's statement texts. The decision
                ' rules are the same: _shortStateA, then the repeated probe, then the secondary
                ' selection.
                If _shortStateA <> 1 Then
                    selectVerbsCheck = 0
                    If AppState.QueryHasRows(StringTable2.GetString(858405910)) Then selectVerbsCheck = 1
                    If selectVerbsCheck <> 1 Then
                        AppState.ProbePath = StringTable2.GetString(858404399) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404593) & Trim(ModeComboBox.Text) & StringTable2.GetString(858404557) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404593) & Trim(ModeComboBox.Text) & ""
                        AppState.RunStatement(AppState.ProbePath)
                    Else
                        If SecondaryComboBox.Text = AppState.Messages(1247) Then
                            AppState.ProbePath = StringTable2.GetString(858404399) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404593) & Trim(ModeComboBox.Text) & StringTable2.GetString(858407549) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404593) & Trim(ModeComboBox.Text) & ""
                            AppState.RunStatement(AppState.ProbePath)
                        Else
                            AppState.ProbePath = StringTable2.GetString(858409225) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404593) & Trim(ModeComboBox.Text) & StringTable2.GetString(858407583)
                            AppState.RunStatement(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.GetString(858404650) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404633) & Trim(ModeComboBox.Text) & StringTable2.GetString(858408428) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404593) & Trim(ModeComboBox.Text) & StringTable2.GetString(858408377) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404593) & Trim(ModeComboBox.Text) & StringTable2.GetString(858397869)
                            AppState.RunStatement(AppState.ProbePath)
                        End If
                    End If
                Else
                    AppState.ProbePath = StringTable2.GetString(858409225) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404593) & Trim(ModeComboBox.Text) & StringTable2.GetString(858409439)
                    AppState.RunStatement(AppState.ProbePath)
                    If selectVerbs = 1 Then
                        AppState.ProbePath = StringTable2.GetString(858404650) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404633) & Trim(ModeComboBox.Text) & StringTable2.GetString(858408428) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404593) & Trim(ModeComboBox.Text) & StringTable2.GetString(858408377) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404593) & Trim(ModeComboBox.Text) & StringTable2.GetString(858397869)
                    Else
                        AppState.ProbePath = StringTable2.GetString(858404650) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404633) & Trim(ModeComboBox.Text) & StringTable2.GetString(858408428) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404593) & Trim(ModeComboBox.Text) & StringTable2.GetString(858408162) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404593) & Trim(ModeComboBox.Text) & StringTable2.GetString(858408066)
                    End If
                    AppState.RunStatement(AppState.ProbePath)
                End If
            End If
        Else
            ' CorpusTextFilter and a fixed statement run before the drop and the probes. This path
            ' rebuilds no cache and repeats no probe; the first probe results drive the choice
            ' directly.
            CorpusTextFilter()
            AppState.ProbePath = StringTable2.GetString(858408818)
            AppState.RunStatement(AppState.ProbePath)
            AppState.DropTable(StringTable2.GetString(858406051))
            _shortStateA = 0
            If AppState.QueryHasRows(StringTable2.GetString(858405609)) Then _shortStateA = 1
            selectVerbs = 0
            If AppState.QueryHasRows(StringTable2.GetString(858405910)) Then selectVerbs = 1

            ' Without _shortStateA, selectVerbs picks one statement (no rows) or a pair (rows).
            ' With _shortStateA, the same preparatory statement always runs first and selectVerbs
            ' then picks the follow-up.
            If AppState.UseAltDialect Then
                If _shortStateA <> 1 Then
                    If selectVerbs <> 1 Then
                        AppState.ProbePath = StringTable2.GetString(858404105) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404300) & Trim(ModeComboBox.Text) & StringTable2.GetString(858404261) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404300) & Trim(ModeComboBox.Text) & ""
                        AppState.RunStatement(AppState.ProbePath)
                    Else
                        AppState.ProbePath = StringTable2.GetString(858404105) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404300) & Trim(ModeComboBox.Text) & StringTable2.GetString(858408935) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404300) & Trim(ModeComboBox.Text) & StringTable2.GetString(858408523)
                        AppState.RunStatement(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858408503) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404633) & Trim(ModeComboBox.Text) & StringTable2.GetString(858408677) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404300) & Trim(ModeComboBox.Text) & StringTable2.GetString(858408616) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404300) & Trim(ModeComboBox.Text) & ""
                        AppState.RunStatement(AppState.ProbePath)
                    End If
                Else
                    If selectVerbs <> 1 Then
                        AppState.ProbePath = StringTable2.GetString(858403870) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404300) & Trim(ModeComboBox.Text) & StringTable2.GetString(858404007)
                        AppState.RunStatement(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858404650) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404633) & Trim(ModeComboBox.Text) & StringTable2.GetString(858404843) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404300) & Trim(ModeComboBox.Text) & StringTable2.GetString(858404783) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404300) & Trim(ModeComboBox.Text) & StringTable2.GetString(858404419)
                        AppState.RunStatement(AppState.ProbePath)
                    Else
                        AppState.ProbePath = StringTable2.GetString(858403870) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404300) & Trim(ModeComboBox.Text) & StringTable2.GetString(858404007)
                        AppState.RunStatement(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858408503) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404633) & Trim(ModeComboBox.Text) & StringTable2.GetString(858408677) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404300) & Trim(ModeComboBox.Text) & StringTable2.GetString(858408616) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404300) & Trim(ModeComboBox.Text) & ""
                        AppState.RunStatement(AppState.ProbePath)
                    End If
                End If
            Else
                ' Same decision table as the branch above, built from the other dialect's
                ' statement pieces.
                If _shortStateA <> 1 Then
                    If selectVerbs <> 1 Then
                        AppState.ProbePath = StringTable2.GetString(858404399) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404593) & Trim(ModeComboBox.Text) & StringTable2.GetString(858404557) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404593) & Trim(ModeComboBox.Text) & ""
                        AppState.RunStatement(AppState.ProbePath)
                    Else
                        AppState.ProbePath = StringTable2.GetString(858404399) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404593) & Trim(ModeComboBox.Text) & StringTable2.GetString(858413373) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404593) & Trim(ModeComboBox.Text) & StringTable2.GetString(858408523)
                        AppState.RunStatement(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858408503) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404633) & Trim(ModeComboBox.Text) & StringTable2.GetString(858413166) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404593) & Trim(ModeComboBox.Text) & StringTable2.GetString(858413114) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404593) & Trim(ModeComboBox.Text) & ""
                        AppState.RunStatement(AppState.ProbePath)
                    End If
                Else
                    If selectVerbs <> 1 Then
                        AppState.ProbePath = StringTable2.GetString(858409225) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404593) & Trim(ModeComboBox.Text) & StringTable2.GetString(858409439)
                        AppState.RunStatement(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858404650) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404633) & Trim(ModeComboBox.Text) & StringTable2.GetString(858408428) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404593) & Trim(ModeComboBox.Text) & StringTable2.GetString(858408162) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404593) & Trim(ModeComboBox.Text) & StringTable2.GetString(858408066)
                        AppState.RunStatement(AppState.ProbePath)
                    Else
                        AppState.ProbePath = StringTable2.GetString(858409225) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404593) & Trim(ModeComboBox.Text) & StringTable2.GetString(858409439)
                        AppState.RunStatement(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858408503) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404633) & Trim(ModeComboBox.Text) & StringTable2.GetString(858413166) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404593) & Trim(ModeComboBox.Text) & StringTable2.GetString(858413114) & Trim(LayoutComboBox.Text) & StringTable2.GetString(858404593) & Trim(ModeComboBox.Text) & ""
                        AppState.RunStatement(AppState.ProbePath)
                    End If
                End If
            End If
        End If

        'Graph preparation
        ReDim xValues(300), yValues(300), pointLabels(300), zValues(300)

        ' The charts are hidden while they are rebuilt; AnnotatedChart is shown again near the
        ' end.
        If AppState.CurrentSystem = False Then
            AnnotatedChart.Visible = False
            ChartGraph.Visible = False
            ChartDialog.Visible = False
        End If

        ' ReadMode ends as either 0 or 75. It is 75 when it was forced to 35 here, or when it
        ' already held 35 on entry. Both title branches below test for 75.
        If SecondaryComboBox.Text = AppState.Messages(1247) Then AppState.ReadMode = 35

        If AppState.ReadMode <> 35 Then
            AppState.ProbePath = StringTable2.GetString(858409975)
            AppState.ReadMode = 0
        Else
            AppState.ProbePath = StringTable2.GetString(858413214)
            AppState.ReadMode = 75
        End If

        ' Columns used: 0 is the key compared with the marker, 1 the label, 2 x and 3 y.
        coordTable = AppState.GetTable(AppState.ProbePath)
        RowCount = coordTable.Rows.Count
        ' ReDim without Preserve is harmless here because no slot has been filled yet. For
        ' example, 420 rows give arrays indexed 0..420. zValues is never filled in this method, so
        ' it holds zeros.
        If RowCount > 300 Then ReDim xValues(RowCount), yValues(RowCount), pointLabels(RowCount), zValues(RowCount)
        ThresholdIndex = 0
        ' Rows go into slots 1 to RowCount of the 0..300 arrays, so slot 0 is never filled. A
        ' result with more than 300 rows enlarges the arrays first.
        For _rowIndex = 1 To RowCount
            pointLabels(_rowIndex) = CStr(coordTable.Rows(_rowIndex - 1)(1))
            xValues(_rowIndex) = CDbl(coordTable.Rows(_rowIndex - 1)(2))
            yValues(_rowIndex) = CDbl(coordTable.Rows(_rowIndex - 1)(3))
            ' Zero coordinates are replaced, so a row (0, 2.5) is stored as (0.001, 2.5).
            If xValues(_rowIndex) = 0 Then xValues(_rowIndex) = 0.001
            If yValues(_rowIndex) = 0 Then yValues(_rowIndex) = 0.001
            ' Only the first match is kept, because the test requires ThresholdIndex to still be
            ' 0. The current system compares the whole key, the other compares its first three
            ' characters, and Strings.Left accepts keys shorter than three characters.
            If AppState.CurrentSystem = True Then
                If ThresholdIndex = 0 And coordTable.Rows(_rowIndex - 1)(0) = StringTable2.GetString(858394050) Then ThresholdIndex = _rowIndex
            Else
                If ThresholdIndex = 0 And Strings.Left(CStr(coordTable.Rows(_rowIndex - 1)(0)), 3) = StringTable2.GetString(858394050) Then ThresholdIndex = _rowIndex
            End If
        Next

        Step1 = 1
        ' Rows before the marker become plot points. For example, 12 rows with the marker at row 9
        ' give PointCount 8. A marker in row 1, or no marker at all, gives PointCount = RowCount,
        ' so every row is plotted and none is annotated.
        If ThresholdIndex > 1 Then
            PointCount = ThresholdIndex - 1
        Else
            PointCount = RowCount
        End If
        PlotLabel = StringTable2.GetString(858409543)

        ' The chart is reset before PrepareChart and ConfigureChart, so those two calls configure
        ' it from a cleared state. ConfigureChart receives the full arrays together with
        ' PointCount and Step1.
        AnnotatedChart.PeUserInterface.Dialog.Modal = False
        AnnotatedChart.PeFunction.Reinitialize()
        AnnotatedChart.PeFunction.ReinitializeResetImage()
        AnnotatedChart.PeFunction.Reset()
        AppState.PrepareChart(AnnotatedChart)
        ChartConfigurator.ConfigureChart(AnnotatedChart, pointLabels, xValues, yValues, zValues, PointCount, Step1, PlotLabel)

        ' Manual min/max scaling is switched on for all three axes. Explicit X and Y bounds are
        ' set here only for the non-current system.
        AnnotatedChart.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
        AnnotatedChart.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
        AnnotatedChart.PeGrid.Configure.ManualScaleControlZ = ManualScaleControl.MinMax

        ' The scan covers slots 1..RowCount, so annotation rows widen the bounds too. Points
        ' spanning x 0.001..3.2 give MinX -0.249 and MaxX 3.45. With no rows the sentinels remain,
        ' giving MaxX -9998.75 and MinX 9998.75.
        If AppState.CurrentSystem = False Then
            maxX = -9999.0F : minX = 9999.0F : maxY = -9999.0F : minY = 9999.0F
            For i = 0 To RowCount - 1
                If xValues(i + 1) > maxX Then maxX = CSng(xValues(i + 1))
                If yValues(i + 1) > maxY Then maxY = CSng(yValues(i + 1))
                If xValues(i + 1) < minX Then minX = CSng(xValues(i + 1))
                If yValues(i + 1) < minY Then minY = CSng(yValues(i + 1))
            Next
            AnnotatedChart.PeGrid.Configure.ManualMaxX = maxX + 0.25
            AnnotatedChart.PeGrid.Configure.ManualMinX = minX - 0.25
            AnnotatedChart.PeGrid.Configure.ManualMaxY = maxY + 0.25
            AnnotatedChart.PeGrid.Configure.ManualMinY = minY - 0.25
        End If

        ' Annotation index _rowIndex maps to slot PointCount + 1 + _rowIndex. With 12 rows and
        ' PointCount 8, annotations 0..3 take slots 9..12. When nothing follows the marker, only
        ' the annotation menu is enabled.
        If PointCount <> RowCount Then
            AnnotatedChart.PeAnnotation.Show = True
            AnnotatedChart.PeFont.GraphAnnotationTextSize = 90
            AnnotatedChart.PeAnnotation.InFront = True
            AnnotatedChart.PeUserInterface.Menu.AnnotationControl = True
            For _rowIndex = 0 To RowCount - PointCount - 1
                AnnotatedChart.PeAnnotation.Graph.X(_rowIndex) = xValues(PointCount + 1 + _rowIndex)
                AnnotatedChart.PeAnnotation.Graph.Y(_rowIndex) = yValues(PointCount + 1 + _rowIndex)
                AnnotatedChart.PeAnnotation.Graph.Type(_rowIndex) = 37
                AnnotatedChart.PeAnnotation.Graph.Color(_rowIndex) = Color.FromArgb(255, 0, 0, 255)
                AnnotatedChart.PeAnnotation.Graph.Text(_rowIndex) = pointLabels(PointCount + 1 + _rowIndex)
                AnnotatedChart.PeAnnotation.Graph.InFront(_rowIndex) = CType(2, Enums.AnnotationInFront)
            Next
        Else
            AnnotatedChart.PeUserInterface.Menu.AnnotationControl = True
        End If

        ' Annotations get a semi-transparent white background (alpha 200), can be dragged, and
        ' respond as hot spots like the data points do.
        AnnotatedChart.PeUserInterface.HotSpot.Data = True
        AnnotatedChart.PeUserInterface.HotSpot.GraphAnnotation = True
        AnnotatedChart.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
        AnnotatedChart.PeAnnotation.Graph.Moveable = True
        AnnotatedChart.PePlot.[Option].AllowDataLabels = CType(2, Enums.AllowDataLabels)

        ' The subtitle uses Str, which puts a space before a positive number, so a limit of 5
        ' appears as " 5". AppState.cnt is indexed by each limit, and the value is formatted with
        ' a fixed pattern.
        If AppState.CurrentSystem = False Then
            limitText = Trim(LayoutComboBox.Text) & StringTable2.GetString(858410035) & Trim(ModeComboBox.Text)
            AnnotatedChart.PeString.MainTitle = SecondaryComboBox.Text
            AnnotatedChart.PeString.SubTitle = StringTable2.GetString(858403443) & Str(CDbl(LayoutComboBox.Text)) & StringTable2.GetString(858410043) & String.Format(StringTable2.GetString(858409984), AppState.cnt(CInt(CDbl(LayoutComboBox.Text)))) & StringTable2.GetString(858410003) & Str(CDbl(ModeComboBox.Text)) & StringTable2.GetString(858410043) & String.Format(StringTable2.GetString(858409984), AppState.cnt(CInt(CDbl(ModeComboBox.Text)))) & StringTable2.GetString(858410212)
            AnnotatedChart.PeFont.SubTitle.Font = StringTable2.GetString(858395664)
            AnnotatedChart.PeFont.SubTitle.Bold = False
            AnnotatedChart.PeFont.FontSize = CType(1, Enums.FontSize)
            AnnotatedChart.PeFont.MainTitle.Font = StringTable2.GetString(858395664)
            AnnotatedChart.PeFont.MainTitle.Bold = False

            AnnotatedChart.PeUserInterface.Cursor.PromptTracking = False

            ' The same six menu items are given MenuControl value 0 in both branches.
            AnnotatedChart.PeUserInterface.Menu.DataShadow = CType(0, Enums.MenuControl)
            AnnotatedChart.PeUserInterface.Menu.DataPrecision = CType(0, Enums.MenuControl)
            AnnotatedChart.PeUserInterface.Menu.IncludeDataLabels = CType(0, Enums.MenuControl)
            AnnotatedChart.PeUserInterface.Menu.MarkDataPoints = CType(0, Enums.MenuControl)
            AnnotatedChart.PeUserInterface.Menu.ShowLegend = CType(0, Enums.MenuControl)
            AnnotatedChart.PeUserInterface.Menu.PlotMethod = CType(0, Enums.MenuControl)

            AnnotatedChart.Visible = True

            ' ReadMode 75 means the secondary selection matched message 1247 (or ReadMode was 35
            ' on entry), and it selects the alternate text for custom menu 0.
            If AppState.ReadMode <> 75 Then
                _textStateC = AppState.Messages(1445) & StringTable2.GetString(858410145) & AppState.Messages(205) & StringTable2.GetString(858410145) & AppState.Messages(174)
                AnnotatedChart.PeUserInterface.Menu.CustomMenuText(0) = _textStateC
            Else
                _textStateD = StringTable2.GetString(858413846) & AppState.Messages(953) & StringTable2.GetString(858410145) & AppState.Messages(744)
                AnnotatedChart.PeUserInterface.Menu.CustomMenuText(0) = _textStateD
            End If

            ' Custom menu 0 items 1 and 2 get state 1 only when the first limit is not below the
            ' second. Limits 10 and 5 set them; 5 and 10 leave them as they are.
            If Val(Trim(LayoutComboBox.Text)) >= Val(Trim(ModeComboBox.Text)) Then
                AnnotatedChart.PeUserInterface.Menu.CustomMenu(0, 1) = CType(1, Enums.CustomMenu)
                AnnotatedChart.PeUserInterface.Menu.CustomMenu(0, 2) = CType(1, Enums.CustomMenu)
            End If

            ' These pale-yellow colours are replaced with white later when DarkModeEnabled is set.
            AnnotatedChart.PeColor.QuickStyle = CType(4, Enums.QuickStyle)
            AnnotatedChart.PeColor.Desk = Color.FromArgb(255, 255, 255, 204)
            AnnotatedChart.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 204)
            AnnotatedChart.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 0)
            AnnotatedChart.PeFont.Label.Font = StringTable2.GetString(858400784)

            ChartGraph.Visible = False
            AnnotatedChart.Visible = True
            CancelButton.Enabled = True
            ExportButton.Enabled = False
        Else
            ' Repeats the title, font and menu setup of the other branch. Here Desk is white
            ' unless ReadMode is not 75, in which case the pale-yellow style follows.
            limitText = Trim(LayoutComboBox.Text) & StringTable2.GetString(858410035) & Trim(ModeComboBox.Text)
            AnnotatedChart.PeString.MainTitle = SecondaryComboBox.Text
            AnnotatedChart.PeString.SubTitle = StringTable2.GetString(858403443) & Str(CDbl(LayoutComboBox.Text)) & StringTable2.GetString(858410043) & String.Format(StringTable2.GetString(858409984), AppState.cnt(CInt(CDbl(LayoutComboBox.Text)))) & StringTable2.GetString(858410003) & Str(CDbl(ModeComboBox.Text)) & StringTable2.GetString(858410043) & String.Format(StringTable2.GetString(858409984), AppState.cnt(CInt(CDbl(ModeComboBox.Text)))) & StringTable2.GetString(858410212)
            AnnotatedChart.PeFont.SubTitle.Font = StringTable2.GetString(858395664)
            AnnotatedChart.PeFont.SubTitle.Bold = False
            AnnotatedChart.PeFont.FontSize = CType(1, Enums.FontSize)
            AnnotatedChart.PeFont.MainTitle.Font = StringTable2.GetString(858395664)
            AnnotatedChart.PeFont.MainTitle.Bold = False

            AnnotatedChart.PeUserInterface.Cursor.PromptTracking = False

            AnnotatedChart.PeUserInterface.Menu.DataShadow = CType(0, Enums.MenuControl)
            AnnotatedChart.PeUserInterface.Menu.DataPrecision = CType(0, Enums.MenuControl)
            AnnotatedChart.PeUserInterface.Menu.IncludeDataLabels = CType(0, Enums.MenuControl)
            AnnotatedChart.PeUserInterface.Menu.MarkDataPoints = CType(0, Enums.MenuControl)
            AnnotatedChart.PeUserInterface.Menu.ShowLegend = CType(0, Enums.MenuControl)
            AnnotatedChart.PeUserInterface.Menu.PlotMethod = CType(0, Enums.MenuControl)

            AnnotatedChart.PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
            AnnotatedChart.Visible = True

            ' Custom menu 0 gets this text in every case on this path. In ReadMode 75, the
            ' alternate text goes to custom menu 1 instead of replacing it.
            _textStateD = AppState.Messages(1445) & StringTable2.GetString(858410145) & AppState.Messages(205) & StringTable2.GetString(858410145) & AppState.Messages(174)
            AnnotatedChart.PeUserInterface.Menu.CustomMenuText(0) = _textStateD

            If AppState.ReadMode <> 75 Then
                AnnotatedChart.PeColor.QuickStyle = CType(4, Enums.QuickStyle)
                AnnotatedChart.PeColor.Desk = Color.FromArgb(255, 255, 255, 204)
                AnnotatedChart.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 204)
                AnnotatedChart.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 0)
                AnnotatedChart.PeFont.Label.Font = StringTable2.GetString(858400784)
                If SecondaryComboBox.Text <> AppState.Messages(1247) Then
                    _textStateC = AppState.Messages(1445) & StringTable2.GetString(858410145) & AppState.Messages(205) & StringTable2.GetString(858410145) & AppState.Messages(174)
                    AnnotatedChart.PeUserInterface.Menu.CustomMenuText(0) = _textStateC
                End If
            Else
                _textStateD = StringTable2.GetString(858413846) & AppState.Messages(953) & StringTable2.GetString(858410145) & AppState.Messages(744)
                AnnotatedChart.PeUserInterface.Menu.CustomMenuText(1) = _textStateD
            End If

            ' Uses custom menu 1 and adds a point-count test. Limits 5 and 10 with 60 plotted
            ' points still set both items.
            If Val(Trim(LayoutComboBox.Text)) >= Val(Trim(ModeComboBox.Text)) Or PointCount >= 50 Then
                AnnotatedChart.PeUserInterface.Menu.CustomMenu(1, 1) = CType(1, Enums.CustomMenu)
                AnnotatedChart.PeUserInterface.Menu.CustomMenu(1, 2) = CType(1, Enums.CustomMenu)
            End If

            ChartGraph.Visible = False
            ChartDialog.Visible = False
            AnnotatedChart.Visible = True
            CancelButton.Enabled = True
            ExportButton.Enabled = False
        End If

        SubtitleLabel.Visible = False

        ' Runs after both branches, so in dark mode the white desk and background override any
        ' colour set above.
        If AppState.DarkModeEnabled Then
            AnnotatedChart.PeColor.Desk = Color.White
            AnnotatedChart.PeColor.GraphBackground = Color.White
            AnnotatedChart.PeConfigure.BorderTypes = CType(2, Enums.TABorder)
        End If

        ' Refreshed only after every property is set, so the chart is redrawn once with the final
        ' configuration.
        AnnotatedChart.Refresh()
        AnnotatedChart.Visible = True

        ' The notice appears once while _flagD stays True. With the 1247 selection, 21 plotted
        ' points trigger it and 20 do not.
        If SecondaryComboBox.Text = AppState.Messages(1247) And PointCount > 20 Then
            If Not _flagD Then
                _flagD = True
                NotifyLargeSelection()
            End If
        End If

        GetPrimaryButton.Enabled = True

    End Sub

    ''' <summary>
    ''' Both checks must accept the text. IsNumeric follows VB and current-culture rules, while
    ''' TryParse uses invariant Float style, which allows a sign, a decimal point, an exponent and
    ''' surrounding spaces. So "12" and "1e1" pass, "1,000" fails TryParse, "&amp;H10" passes
    ''' IsNumeric but fails TryParse, and "12abc" fails both.
    ''' </summary>
    Private Shared Function IsPlainNumber(ByVal text As String) As Boolean
        Dim parsed As Double
        Return IsNumeric(text) AndAlso Double.TryParse(text, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, parsed)
    End Function

End Class
