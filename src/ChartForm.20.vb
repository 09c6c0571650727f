' Builds a 3D bubble chart from database query results, and rebuilds working tables before showing
' results. RunBubbleAnalysis checks three dimensions chosen through two combo boxes. It loads one
' label and three coordinates per row into the shared AppState series arrays, and sets each bubble
' size to a value from a second query divided by a row count. It then opens Form3Dbubble modally
' and resets the shared fields afterwards. Query text passes between steps through
' AppState.ProbePath, and the _isLocked flag selects a different set of query texts throughout.
' LoadChartData2 runs a fixed drop-and-execute sequence, then calls ShowResults depending on the
' legend panel and the ekz(9) entry.
Partial Friend NotInheritable Class ChartForm
    Inherits Form

    '\ MULTIDIMENSIONAL SCALING ON CO-OCCURRENCES (BUBBLES) 
    '\ ====================================================
    Public Sub RunBubbleAnalysis()
        ' Three coordinates are read per point, so fewer than three dimensions cannot fill X, Y
        ' and Z.
        If AppState.DimensionCount < 3 Then
            MsgBox(StringTable2.GetText(858694765))
            Exit Sub
        End If
        ' Val returns 0 for empty or non-numeric text, so a blank combo box reaches this test as
        ' 0. For example, tertiary 2 and quaternary 2 are rejected because the first axis must
        ' come before the second.
        If Val(Trim(GetTertiaryComboBox.Text)) >= Val(Trim(GetQuaternaryComboBox.Text)) Then
            MsgBox(StringTable2.GetText(858416618))
            Exit Sub
        End If
        ' The Z axis is always the dimension after the quaternary one, so the quaternary choice
        ' cannot be the last dimension. With 5 dimensions, quaternary 5 is refused and 4 is
        ' accepted.
        If Val(Trim(GetQuaternaryComboBox.Text)) = AppState.DimensionCount Then
            MsgBox(StringTable2.GetText(858416595) & Str(AppState.DimensionCount))
            Exit Sub
        End If

        Dim sw As Short
        sw = 0
        If AppState.TableExists(StringTable2.GetText(858468364)) = True Then sw = 1

        ' CHECK IF VALUES IN TABS B1 AND B1 ARE WITHIN THE RANGE LIMITS
        ' -------------------------------------------------------------
        Dim iMaxParameter As Integer
        iMaxParameter = AppState.DimensionCount
        ' This range check runs after the ordering test above, so a value of 0 from empty text can
        ' pass the ordering test only to be caught here.
        If Val(Trim(GetTertiaryComboBox.Text)) < 1 Or Val(Trim(GetTertiaryComboBox.Text)) > iMaxParameter Then
            MsgBox(AppState.Messages(835))
            GetTertiaryComboBox.Focus()
            FileClose(2)
            Exit Sub
        End If
        If Val(Trim(GetQuaternaryComboBox.Text)) < 1 Or Val(Trim(GetQuaternaryComboBox.Text)) > iMaxParameter Then
            MsgBox(AppState.Messages(919))
            GetQuaternaryComboBox.Focus()
            FileClose(2)
            Exit Sub
        End If


        If AppState._isLocked = False Then AppState.ekz(13) = StringTable2.GetText(858380293)
        Dim addCASES As Short
        Dim sX As Short
        Call AppState.ResolveSelectedMode(sX)

        addCASES = 0
        If AppState.TableExists(StringTable2.GetText(858405888)) = True Then addCASES = 1
        Dim esci05 As DataTable

        ' One of six query texts is chosen from three switches: UseAlternateSource, whether the
        ' table checked above exists, and whether the situation combo shows Messages(1223). When
        ' that table exists, the combo box is ignored.
        If AppState.UseAlternateSource Then
            If addCASES <> 1 Then
                If CB_UPDATER_Situation.Text = AppState.Messages(1223) Then
                    AppState.ProbePath = StringTable2.GetText(858694672)
                Else
                    AppState.ProbePath = StringTable2.GetText(858694840)
                End If
            Else
                AppState.ProbePath = StringTable2.GetText(858695512)
            End If
        Else
            If addCASES <> 1 Then
                If CB_UPDATER_Situation.Text = AppState.Messages(1223) Then
                    AppState.ProbePath = StringTable2.GetText(858695605)
                Else
                    AppState.ProbePath = StringTable2.GetText(858695210)
                End If
            Else
                AppState.ProbePath = StringTable2.GetText(858695379)
            End If
        End If

        ' Column 0 of each returned row supplies the label. The coordinates come from columns
        ' picked by the combo values below.
        esci05 = AppState.GetDataTable(AppState.ProbePath)

        ' SERIES
        ' ------
        Dim a4 As Integer
        a4 = esci05.Rows.Count
        ' The series arrays get a4 + 1 slots because the loop fills indexes 1 to a4 and leaves
        ' slot 0 unused. SeriesSizes is zero-based with exactly a4 slots, and a4 = 0 gives it no
        ' slots at all.
        ReDim AppState.SeriesX(a4), AppState.SeriesY(a4), AppState.SeriesLabels(a4), AppState.SeriesZ(a4)
        ReDim AppState.SeriesSizes(a4 - 1)
        ReDim AppState.LegendLabels(0)

        Dim jRowHeader As Short, jRowDendrogram As Short, jRowType As Short
        ' The column index is the dimension number plus one, and Z takes the column after Y.
        ' Tertiary 1 and quaternary 3 read columns 2, 4 and 5.
        jRowHeader = 1 + Val(Trim(GetTertiaryComboBox.Text))
        jRowDendrogram = 1 + Val(Trim(GetQuaternaryComboBox.Text))
        jRowType = 2 + Val(Trim(GetQuaternaryComboBox.Text))

        If esci05.Rows.Count > AppState.DatabaseIndex Then
            AppState.ShortLabels = True
        End If

        Try
            For _rowIndex = 1 To esci05.Rows.Count
                Dim rowHeader As Short, rowDendrogram As Short, rowType As Short
                rowHeader = 1 + Val(Trim(GetTertiaryComboBox.Text))
                rowDendrogram = 1 + Val(Trim(GetQuaternaryComboBox.Text))
                rowType = 2 + Val(Trim(GetQuaternaryComboBox.Text))
                ' Cells are converted implicitly from Object. A null or non-numeric cell raises an
                ' exception, which the Catch below shows before leaving.
                AppState.SeriesX(_rowIndex) = esci05.Rows(_rowIndex - 1)(rowHeader)
                AppState.SeriesY(_rowIndex) = esci05.Rows(_rowIndex - 1)(rowDendrogram)
                AppState.SeriesZ(_rowIndex) = esci05.Rows(_rowIndex - 1)(rowType)
                AppState.SeriesLabels(_rowIndex) = esci05.Rows(_rowIndex - 1)(0)
                ' An exact zero in any coordinate is stored as 0.001, so no point keeps a zero
                ' value on any axis.
                If AppState.SeriesX(_rowIndex) = 0 Then AppState.SeriesX(_rowIndex) = 0.001
                If AppState.SeriesY(_rowIndex) = 0 Then AppState.SeriesY(_rowIndex) = 0.001
                If AppState.SeriesZ(_rowIndex) = 0 Then AppState.SeriesZ(_rowIndex) = 0.001

            Next _rowIndex
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

        Dim iquanti As Integer

        ' _rowIndex is a field, and a finished loop leaves it one past the last row, so this
        ' equals the row count.
        iquanti = _rowIndex - 1
        'dati ok
        If _rowIndex > 100 Then
            MsgBox(AppState.Messages(1745))
            FileClose(2)
            Exit Sub
        End If

        Dim N2 As Integer
        Dim k As Short
        N2 = _rowIndex
        k = 1


        Dim buffer As String

        iquanti = _rowIndex - 1

        If AppState._isLocked = False Then
            buffer = StringTable2.GetText(858700088)
        Else
            buffer = StringTable2.GetText(858700039)
        End If

        ' The same table name is dropped again after the sizes are read, so it is cleared both
        ' before and after this method builds its query.
        Call AppState.DropTable(StringTable2.GetText(858700048))

        Dim conteggi As Integer
        conteggi = 0


        If AppState._isLocked = False Then

            AppState.ProbePath = StringTable2.GetText(858401446)
            AppState.ProbeLength = 0
            ' CountRows writes its result into ProbeLength by reference, which is why ProbeLength
            ' is zeroed first. The count becomes conteggi, the divisor for every bubble size.
            AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)

            conteggi = AppState.ProbeLength

            If addCASES = 1 Then

                ' DatabaseIndex is inserted between fixed text fragments. Str(3) yields " 3" with
                ' a leading space for the sign, and Trim reduces it to "3". This variant has one
                ' more fragment than the one without the table checked earlier.
                AppState.ProbePath = StringTable2.GetText(858682652) & Trim(Str(AppState.DatabaseIndex)) _
                    & StringTable2.GetText(858682818) & Trim(Str(AppState.DatabaseIndex)) _
                    & StringTable2.GetText(858682785) & Trim(Str(AppState.DatabaseIndex)) _
                    & StringTable2.GetText(858700061) & Trim(Str(AppState.DatabaseIndex)) _
                    & StringTable2.GetText(858695688) & Trim(Str(AppState.DatabaseIndex)) _
                    & StringTable2.GetText(858682490) & Trim(Str(AppState.DatabaseIndex)) & ""

            Else
                AppState.ProbePath = StringTable2.GetText(858682652) & Trim(Str(AppState.DatabaseIndex)) _
                    & StringTable2.GetText(858682818) & Trim(Str(AppState.DatabaseIndex)) _
                    & StringTable2.GetText(858682785) & Trim(Str(AppState.DatabaseIndex)) _
                    & StringTable2.GetText(858699893) & Trim(Str(AppState.DatabaseIndex)) _
                    & StringTable2.GetText(858682490) & Trim(Str(AppState.DatabaseIndex)) & ""

            End If


        Else


            AppState.ProbePath = StringTable2.GetText(858696303)

            AppState.ProbeLength = 0
            AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
            conteggi = AppState.ProbeLength



            If addCASES = 1 Then

                ' The locked path builds its statement from a different set of fragments. The only
                ' difference between its two variants is the extra fragment added when the table
                ' exists.
                AppState.ProbePath = StringTable2.GetText(858376944) & Trim(Str(AppState.DatabaseIndex)) _
                    & StringTable2.GetText(858685613) & Trim(Str(AppState.DatabaseIndex)) _
                    & StringTable2.GetText(858682785) & Trim(Str(AppState.DatabaseIndex)) _
                    & StringTable2.GetText(858699837) & Trim(Str(AppState.DatabaseIndex)) _
                    & StringTable2.GetText(858696350) & Trim(Str(AppState.DatabaseIndex)) _
                    & StringTable2.GetText(858697009) & Trim(Str(AppState.DatabaseIndex)) & ""


            Else

                AppState.ProbePath = StringTable2.GetText(858376944) & Trim(Str(AppState.DatabaseIndex)) _
                    & StringTable2.GetText(858685613) & Trim(Str(AppState.DatabaseIndex)) _
                    & StringTable2.GetText(858682785) & Trim(Str(AppState.DatabaseIndex)) _
                    & StringTable2.GetText(858700668) & Trim(Str(AppState.DatabaseIndex)) _
                    & StringTable2.GetText(858697009) & Trim(Str(AppState.DatabaseIndex)) & ""



            End If
        End If

        ' addCASES is reused here for a different existence check, which decides which follow-up
        ' query reads the frequencies. The statement built above is still held in ProbePath until
        ' it runs below.
        addCASES = 0
        If AppState._isLocked = False Then
            If AppState.TableExists(StringTable2.GetText(858492177)) = True Then addCASES = 1
        Else
            If AppState.TableExists(StringTable2.GetText(858380373)) = True Then addCASES = 1
        End If


        ' This must run before ProbePath is overwritten by the follow-up query text.
        AppState.ExecuteSql(AppState.ProbePath)
        If addCASES = 1 Then
            If AppState._isLocked = False Then
                AppState.ProbePath = StringTable2.GetText(858700552) & Trim(Str(AppState.DatabaseIndex)) & StringTable2.GetText(858700736) & Trim(Str(AppState.DatabaseIndex)) & StringTable2.GetText(858700728)
            Else
                AppState.ProbePath = StringTable2.GetText(858700366) & Trim(Str(AppState.DatabaseIndex)) & StringTable2.GetText(858700292) & Trim(Str(AppState.DatabaseIndex)) & StringTable2.GetText(858700482)
            End If
        Else
            AppState.ProbePath = StringTable2.GetText(858700436) & Trim(Str(AppState.DatabaseIndex)) & StringTable2.GetText(858701156) & Trim(Str(AppState.DatabaseIndex)) & StringTable2.GetText(858701182) & Trim(Str(AppState.DatabaseIndex)) & ""
        End If


        Dim sciR1 As DataTable
        Dim iRow As Integer

        sciR1 = AppState.GetDataTable(AppState.ProbePath)

        ' FRQ.
        ' ----
        For iRow = 0 To sciR1.Rows.Count - 1
            ' Column 1 is divided by the total from CountRows; a value of 30 with conteggi 120
            ' gives 0.25. Sizes are zero-based, so size iRow pairs with series index iRow + 1 by
            ' position.
            AppState.SeriesSizes(iRow) = sciR1.Rows(iRow)(1) / conteggi
        Next iRow


        sciR1.Dispose()

        Call AppState.DropTable(StringTable2.GetText(858700048))

        AppState.ChartTitle = AppState.Messages(1151) & StringTable2.GetText(858295088)
        ' Subtracting 1 turns the column indexes back into dimension numbers. Tertiary 1 and
        ' quaternary 3 show as 1, 3 and 4.
        AppState.ChartSubtitle = StringTable2.GetText(858403443) & Str(jRowHeader - 1) & StringTable2.GetText(858403395) & Str(jRowDendrogram - 1) & StringTable2.GetText(858414226) & Str(jRowType - 1)

        ' TABS IN LEGENDS
        If AppState.SeriesLabels.Length - 1 > AppState.DatabaseIndex Then
            AppState.ShortLabels = False
            ReDim AppState.LegendLabels(AppState.SeriesLabels.Length - 2)
            For _rowIndex = 1 To AppState.SeriesLabels.Length - 1
                Dim split As String = AppState.SeriesLabels(_rowIndex)
                AppState.LegendLabels(_rowIndex - 1) = split.Split(New Char() {"_"c})(0)
            Next _rowIndex
        Else
            ReDim AppState.LegendLabels(AppState.SeriesLabels.Length - 2)
            For _rowIndex = 1 To AppState.SeriesLabels.Length - 1
                AppState.LegendLabels(_rowIndex - 1) = AppState.SeriesLabels(_rowIndex)
            Next _rowIndex
            AppState.ShortLabels = False
        End If

        AppState.AnalysisType = 11  ' MDS
        AppState.TabMode = 1   ' TABS:      Series (e.g. Categories or Countries)
        GraphControl.Visible = True
        GraphControl.Refresh()  ' <---  OBBLIGATORIO!

        ' INPUT DATA
        Dim formDialog3Dbubble As New Form3Dbubble
        ' Nothing is passed to the dialog, so any data it uses must come from shared state such as
        ' the AppState fields set above. The dialog is modal, so the reset below waits until it
        ' closes.
        formDialog3Dbubble.ShowDialog()
        formDialog3Dbubble.Dispose()

        GraphControl.Visible = True
        GraphControl.Refresh()  ' <---  OBBLIGATORIO!

        ' The shared series are cut back to single empty slots and the chart settings are cleared,
        ' so a later analysis does not inherit these values. For the numeric fields, Nothing means
        ' 0.
        AppState.SeriesLabels = New String(0) {}
        AppState.SeriesX = New Double(0) {}
        AppState.SeriesY = New Double(0) {}
        AppState.SeriesZ = New Double(0) {}
        AppState.SeriesSizes = New Double(0) {}
        AppState.TabMode = Nothing
        AppState.ChartTitle = Nothing
        AppState.ChartSubtitle = Nothing

        AppState.LegendLabels = New String(0) {}
        AppState.ReadMode = Nothing
        AppState.ShortLabels = False
        AppState.AnalysisType = Nothing

    End Sub


    '  MULTIDIMENSIONAL SCALING BUBBLES 3D
    ' ====================================
    Private Sub LoadChartData2()

        ' Both branches drop two tables and run statements in a fixed order. Because each drop
        ' comes before the statement run after it, nothing left under those names by an earlier
        ' call survives.
        If AppState._isLocked = False Then

            ' The wait cursor covers the synchronous database work and is restored before the
            ' display is updated.
            Cursor.Current = Cursors.WaitCursor
            Call AppState.DropTable(StringTable2.GetText(858435387))
            AppState.ProbePath = StringTable2.GetText(858701145)
            AppState.ExecuteSql(AppState.ProbePath)

            Call AppState.DropTable(StringTable2.GetText(858435355))
            AppState.ProbePath = StringTable2.GetText(858701300)

            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetText(858701205)

            AppState.ExecuteSql(AppState.ProbePath)

            Call ExportQueryResults(GraphMenu, RefreshTimer)


            Cursor.Current = Cursors.Default
            ' A visible legend panel is swapped for the exit button, and results are shown
            ' unconditionally. Otherwise ShowResults runs only when ekz(9) holds the expected
            ' text. Clearing ekz(9) after use makes it a one-shot request that a second call will
            ' not repeat.
            If LegendGroup.Visible = True Then
                LegendGroup.Visible = False
                ExitButton.Visible = True
                ExitButton.Enabled = True
                Call ShowResults()
                AppState.ekz(9) = String.Empty
            Else
                If AppState.ekz(9) = StringTable2.GetText(858700834) Then
                    Call ShowResults()
                    AppState.ekz(9) = String.Empty
                End If
            End If
        Else


            Cursor.Current = Cursors.WaitCursor
            Call AppState.DropTable(StringTable2.GetText(858435387))
            AppState.ProbePath = StringTable2.GetText(858701145)

            AppState.ExecuteSql(AppState.ProbePath)
            Call AppState.DropTable(StringTable2.GetText(858435355))

            AppState.ProbePath = StringTable2.GetText(858700844)

            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetText(858701205)
            AppState.ExecuteSql(AppState.ProbePath)

            ' In locked mode, this drops the table whose existence RunBubbleAnalysis checks to
            ' choose its follow-up query, and then runs a further statement.
            Call AppState.DropTable(StringTable2.GetText(858380373))

            AppState.ProbePath = StringTable2.GetText(858701015)
            AppState.ExecuteSql(AppState.ProbePath)


            Dim addCASES As Short
            Dim formTitles As New OptionsDialog2
            ' OptionsDialog2 is shown modally between the table rebuild and the ShowResults check,
            ' so results appear only after it closes.
            formTitles.ShowDialog()
            formTitles.Dispose()


            addCASES = 0
            If AppState.TableExists(StringTable2.GetText(858380373)) = True Then addCASES = 1


            Cursor.Current = Cursors.Default
            If AppState.ekz(9) = StringTable2.GetText(858700834) Then
                Call ShowResults()
                AppState.ekz(9) = String.Empty
            End If

        End If

    End Sub

End Class
