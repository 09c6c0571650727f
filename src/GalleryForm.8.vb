' Builds the data for a 3D bubble chart from three period columns picked in LegendComboBox and
' MarkerComboBox, and turns chart context-menu picks into chart, selection and options actions.
' ShowBubbleChart and LoadAndShowChart check the from and to periods and query a table through
' AppState.glf. They fill the shared AppState.BubbleX, BubbleY, BubbleZ, BubbleLabels and
' BubbleSizes arrays, set the chart title and subtitle, and show a GalleFen.Form3Dbubble dialog
' modally, then cut the arrays back to one slot and clear the titles. The two PeCustomMenu
' handlers choose an action by menu and submenu index, often setting AppState.ReadMode before
' calling RunSelection. ShowOptionsDialog shows another modal form and then calls CheckForChanges.
Partial Friend NotInheritable Class GalleryForm
    Inherits Form

    '
    Public Sub ShowBubbleChart()
        Dim bubbleForm As GalleFen.Form3Dbubble
        ' Fewer than three dimensions cannot supply a from period, a later to period and the
        ' period after that.
        If AppState.DimensionCount < 3 Then
            MsgBox(" ! ")
            Exit Sub
        End If

        ' The from period must be strictly before the to period. Val of blank or non-numeric text
        ' is 0, so an empty from box passes here when the to box holds, say, "3", and is then
        ' rejected by the range check below.
        If Val(Trim(LegendComboBox.Text)) >= Val(Trim(MarkerComboBox.Text)) Then
            MsgBox(" !")
            Exit Sub
        End If
        ' The to period cannot be the last one, because the query also reads the period after it.
        If Val(Trim(MarkerComboBox.Text)) = AppState.DimensionCount Then
            MsgBox(StringTable2.awk(858416595) + Str(AppState.DimensionCount))
            Exit Sub
        End If

        MaxValue = AppState.DimensionCount
        ' Both periods must lie in 1 to DimensionCount. FileClose(2) closes file number 2 before
        ' leaving.
        If Val(Trim(LegendComboBox.Text)) < 1.0 Or Val(Trim(LegendComboBox.Text)) > MaxValue Then
            MsgBox(AppState.Messages(835))
            LegendComboBox.Focus()
            FileClose(2)
            Exit Sub
        End If
        If Val(Trim(MarkerComboBox.Text)) < 1.0 Or Val(Trim(MarkerComboBox.Text)) > MaxValue Then
            MsgBox(AppState.Messages(919))
            MarkerComboBox.Focus()
            FileClose(2)
            Exit Sub
        End If

        ' Val returns a Double that is converted to Short on assignment, so a fractional entry is
        ' rounded to a whole period number.
        Dim fromPeriod As Short = Val(Trim(LegendComboBox.Text))
        Dim toPeriod As Short = Val(Trim(MarkerComboBox.Text))
        Dim nextPeriod As Short
        ' The third axis is the period right after the to period. For example, from 2 and to 4
        ' give the columns "2", "4" and "5". The earlier check keeps this at or below
        ' DimensionCount.
        nextPeriod = 1.0 + Val(Trim(MarkerComboBox.Text))
        '
        If (AppState.ele) Then
            ' Str puts a leading space before a positive number, so Trim is needed to get the bare
            ' column name. When ele is set, RowNr comes first, so column 0, which later becomes
            ' the label, is RowNr rather than N_Row.
            AppState.ProbePath = "Select RowNr, `N_Row`,`V_Row`,`Frq_Row`,`" & Trim(Str(fromPeriod)) & "`,`" & Trim(Str(toPeriod)) & "`,`" & Trim(Str(nextPeriod)) & "` from Contingency"
        Else
            AppState.ProbePath = "Select `N_Row`,`V_Row`,`Frq_Row`,`" & Trim(Str(fromPeriod)) & "`,`" & Trim(Str(toPeriod)) & "`,`" & Trim(Str(nextPeriod)) & "` from Contingency"
        End If
        '
        Dim periodTable As DataTable = AppState.glf(AppState.ProbePath)
        ' erb is zero-based, with one slot per row. The BubbleX, BubbleY, BubbleLabels and BubbleZ arrays get Count + 1
        ' slots because the loop below fills indices 1 to Count and leaves slot 0 unused. If the
        ' table is empty, BubbleSizes gets no slots.
        ReDim AppState.erb(periodTable.Rows.Count - 1)

        Dim Num_of_Period As Integer = periodTable.Rows.Count
        ReDim AppState.BubbleX(Num_of_Period)
        ReDim AppState.BubbleY(Num_of_Period)
        ReDim AppState.BubbleLabels(Num_of_Period)
        ReDim AppState.BubbleZ(Num_of_Period)
        ReDim AppState.BubbleSizes(Num_of_Period - 1)
        '
        For CurrentIndex = 1 To periodTable.Rows.Count
            ' Columns are looked up by their period-number names. Array index CurrentIndex matches
            ' table row CurrentIndex - 1.
            AppState.BubbleX(CurrentIndex) = periodTable.Rows(CurrentIndex - 1).Item(Trim(Str(fromPeriod)))
            AppState.BubbleY(CurrentIndex) = periodTable.Rows(CurrentIndex - 1).Item(Trim(Str(toPeriod)))
            AppState.BubbleZ(CurrentIndex) = periodTable.Rows(CurrentIndex - 1).Item(Trim(Str(nextPeriod)))
            AppState.BubbleLabels(CurrentIndex) = periodTable.Rows(CurrentIndex - 1).Item(0)

            ' A zero coordinate is replaced by 0.001, so no stored X, Y or Z value is exactly
            ' zero.
            If AppState.BubbleX(CurrentIndex) = 0 Then AppState.BubbleX(CurrentIndex) = 0.001
            If AppState.BubbleY(CurrentIndex) = 0 Then AppState.BubbleY(CurrentIndex) = 0.001
            If AppState.BubbleZ(CurrentIndex) = 0 Then AppState.BubbleZ(CurrentIndex) = 0.001
        Next

        If AppState.eny = False Then
            PointCount = CurrentIndex - 1
        End If
        Dim ProgressBar_steps As Short = 1
        ' After the loop CurrentIndex is one past the last row, so PointCount equals the row
        ' count. With an empty table the loop body never runs, CurrentIndex stays 1 and PointCount
        ' is 0.
        PointCount = CurrentIndex - 1
        '
        If PointCount > 150 Then
            MsgBox(AppState.Messages(1745) + StringTable2.awk(858414259) + Str(PointCount) + StringTable2.awk(858414269))
        End If
        '
        Dim ok As String = "Stop Progress Bar"
        AppState.erw(ok)
        ok = "Selezione DataTable Lemmi principali"
        ' The Boolean that gle returns chooses which of two strings becomes ProbePath before it is
        ' passed to erv.
        If AppState.gle(ok) = True Then
            AppState.ProbePath = StringTable2.awk(858324227)
        Else
            AppState.ProbePath = StringTable2.awk(858324443)
        End If
        AppState.erv(AppState.ProbePath)

        ' BubbleSizes has one slot per period-table row. LinkTable must not hold more rows than that, or
        ' the loop below runs past the end of the array.
        AppState.ProbePath = "Select * from LinkTable Order by RowNr asc"
        Dim linkTable As DataTable = AppState.glf(AppState.ProbePath)
        ' BubbleSizes is filled from index 0 with column 1 of each LinkTable row in RowNr order.
        ' The coordinate arrays, by contrast, start at index 1.
        For CurrentIndex = 0 To linkTable.Rows.Count - 1
            AppState.BubbleSizes(CurrentIndex) = linkTable.Rows(CurrentIndex)(1)
        Next

        Dim aw As String = "Stop Progress Bar"
        AppState.erw(aw)
        '
        AppState.emu = AppState.emu
        ' The title ends differently when emu is 13. Otherwise ekz(11) is appended.
        If AppState.emu = 13 Then
            AppState.ChartTitle = AppState.Messages(1151) + StringTable2.awk(858417079)
        Else
            AppState.ChartTitle = AppState.Messages(1151) + StringTable2.awk(858417031) + AppState.ekz(11)
        End If
        ' The subtitle shows the three period numbers. Str gives each one a leading space.
        AppState.ChartSubtitle = StringTable2.awk(858403443) + Str(fromPeriod) + StringTable2.awk(858403395) + Str(toPeriod) + StringTable2.awk(858414226) + Str(nextPeriod)
        AppState.ekz(20) = StringTable2.awk(858395886)
        AppState.era = 1
        ' ShowBubbleChart sets ere True before opening Form3Dbubble, and LoadAndShowChart sets it
        ' False before opening the same form.
        AppState.ere = True
        SecondaryChart.Visible = True
        SecondaryChart.Refresh()
        bubbleForm = New GalleFen.Form3Dbubble()
        ' ShowDialog is modal, so the arrays, titles and flags set above stay in place until the
        ' bubble form closes.
        bubbleForm.ShowDialog()
        bubbleForm.Dispose()
        SecondaryChart.Visible = True
        SecondaryChart.Refresh()

        ' After the dialog every shared array is cut back to a single slot, and era, the titles,
        ' ReadMode and ekz(20) are cleared.
        ReDim AppState.BubbleLabels(0)
        ReDim AppState.BubbleX(0)
        ReDim AppState.BubbleY(0)
        ReDim AppState.BubbleZ(0)
        ReDim AppState.BubbleSizes(0)
        ReDim AppState.erb(0)
        AppState.era = 0
        AppState.ChartTitle = Nothing
        AppState.ChartSubtitle = Nothing
        AppState.ReadMode = 0
        AppState.ekz(20) = String.Empty
    End Sub
    '
    Public Sub LoadAndShowChart()
        MaxValue = AppState.DimensionCount
        Dim bubbleForm As GalleFen.Form3Dbubble

        ' These two checks leave without any message, unlike the same checks in ShowBubbleChart.
        If Val(Trim(LegendComboBox.Text)) >= Val(Trim(MarkerComboBox.Text)) Then
            Exit Sub
        End If
        If Val(Trim(MarkerComboBox.Text)) = AppState.DimensionCount Then
            Exit Sub
        End If
        '
        If Val(Trim(LegendComboBox.Text)) < 1.0 Or Val(Trim(LegendComboBox.Text)) > MaxValue Then
            MsgBox(AppState.Messages(835))
            LegendComboBox.Focus()
            FileClose(2)
            Exit Sub
        End If
        If Val(Trim(MarkerComboBox.Text)) < 1.0 Or Val(Trim(MarkerComboBox.Text)) > MaxValue Then
            MsgBox(AppState.Messages(919))
            MarkerComboBox.Focus()
            FileClose(2)
            Exit Sub
        End If

        Dim wordMode As Short
        Dim modeKey As String
        Dim found As Boolean
        wordMode = 0
        modeKey = "Words-based Evolution"
        ' wordMode becomes 1 only when gle reports true for the "Words-based Evolution" key. It
        ' then picks between two sets of queries here and below.
        found = AppState.gle(modeKey)
        If found Then wordMode = 1

        ' One of six query strings is chosen by ele, wordMode and whether Combo0 shows
        ' Messages(1149).
        If AppState.ele Then
            If wordMode <> 1 Then
                If Combo0.Text = AppState.Messages(1149) Then
                    AppState.ProbePath = StringTable2.awk(858413852)
                Else
                    AppState.ProbePath = StringTable2.awk(858414502)
                End If
            Else
                AppState.ProbePath = StringTable2.awk(858324181)
            End If
        Else
            If wordMode <> 1 Then
                If Combo0.Text = AppState.Messages(1149) Then
                    AppState.ProbePath = StringTable2.awk(858413808)
                Else
                    AppState.ProbePath = StringTable2.awk(858414113)
                End If
            Else
                AppState.ProbePath = StringTable2.awk(858324754)
            End If
        End If
        '
        Dim wordTable As DataTable = AppState.glf(AppState.ProbePath)
        ' Fewer than two rows shows a message and stops before any shared array is resized.
        If wordTable.Rows.Count < 2 Then
            MsgBox(StringTable2.awk(858324569))
            Exit Sub
        End If

        Dim Num_of_Period As Integer = wordTable.Rows.Count
        ReDim AppState.BubbleX(Num_of_Period)
        ReDim AppState.BubbleY(Num_of_Period)
        ReDim AppState.BubbleLabels(Num_of_Period)
        ReDim AppState.BubbleZ(Num_of_Period)
        ReDim AppState.BubbleSizes(Num_of_Period - 1)
        ' Here erb is given only one slot, whereas ShowBubbleChart sizes it to the number of rows.
        ReDim AppState.erb(0)

        ' Column 0 holds the label that goes to BubbleLabels, so each period sits one column to the right
        ' of its number. For example, from 2 and to 4 read columns 3, 5 and 6.
        Dim fromColumn As Short = 1.0 + Val(Trim(LegendComboBox.Text))
        Dim toColumn As Short = 1.0 + Val(Trim(MarkerComboBox.Text))
        Dim nextColumn As Short = 2.0 + Val(Trim(MarkerComboBox.Text))
        '
        For CurrentIndex = 1 To wordTable.Rows.Count
            AppState.BubbleX(CurrentIndex) = wordTable.Rows(CurrentIndex - 1)(fromColumn)
            AppState.BubbleY(CurrentIndex) = wordTable.Rows(CurrentIndex - 1)(toColumn)
            AppState.BubbleZ(CurrentIndex) = wordTable.Rows(CurrentIndex - 1)(nextColumn)
            AppState.BubbleLabels(CurrentIndex) = wordTable.Rows(CurrentIndex - 1)(0)
            '
            If AppState.BubbleX(CurrentIndex) = 0 Then AppState.BubbleX(CurrentIndex) = 0.001
            If AppState.BubbleY(CurrentIndex) = 0 Then AppState.BubbleY(CurrentIndex) = 0.001
            If AppState.BubbleZ(CurrentIndex) = 0 Then AppState.BubbleZ(CurrentIndex) = 0.001
        Next
        '
        PointCount = CurrentIndex - 1
        If PointCount > 50 Then
            MsgBox(AppState.Messages(1745) + StringTable2.awk(858414259) + Str(PointCount) + StringTable2.awk(858414269))
            FileClose(2)
            Exit Sub
        End If

        Dim selectedText As String
        ' The document query depends on whether emu is 13 and on wordMode.
        If AppState.emu = 13 Then
            If wordMode = 1 Then
                AppState.ProbePath = StringTable2.awk(858324490)
            Else
                AppState.ProbePath = StringTable2.awk(858321226)
            End If
        Else
            selectedText = Trim(PaletteComboBox.Text)
            If wordMode = 1 Then
                AppState.ProbePath = StringTable2.awk(858321381)
            Else
                AppState.ProbePath = StringTable2.awk(858320917)
            End If
        End If
        Dim docTable As DataTable = AppState.glf(AppState.ProbePath)
        ' At least three rows are required. The rows are read into BubbleSizes, which has one slot per row
        ' of wordTable, so this table must not have more rows than wordTable.
        If docTable.Rows.Count < 3 Then
            MsgBox(StringTable2.awk(858422560))
            Exit Sub
        End If
        '
        ' reads row numbers
        '
        For CurrentIndex = 0 To docTable.Rows.Count - 1
            ' Column 2 of each docTable row goes into BubbleSizes, starting at index 0.
            AppState.BubbleSizes(CurrentIndex) = docTable.Rows(CurrentIndex)(2)
        Next

        If AppState.emu = 13 Then
            AppState.ChartTitle = AppState.Messages(1151) + StringTable2.awk(858321755)
        Else
            AppState.ChartTitle = AppState.Messages(1151) + StringTable2.awk(858448810) + AppState.ekz(11)
        End If
        ' One is subtracted from each column to get back the period number. Columns 3, 5 and 6
        ' give the subtitle periods 2, 4 and 5.
        AppState.ChartSubtitle = StringTable2.awk(858403443) + Str(fromColumn - 1) + StringTable2.awk(858403395) + Str(toColumn - 1) + StringTable2.awk(858414226) + Str(nextColumn - 1)
        AppState.era = 1
        AppState.ere = False
        bubbleForm = New GalleFen.Form3Dbubble()
        bubbleForm.ShowDialog()
        bubbleForm.Dispose()

        ' This cleanup does not clear ekz(20) or touch SecondaryChart, unlike ShowBubbleChart.
        ReDim AppState.BubbleLabels(0)
        ReDim AppState.BubbleX(0)
        ReDim AppState.BubbleY(0)
        ReDim AppState.BubbleZ(0)
        ReDim AppState.BubbleSizes(0)
        AppState.era = 0
        AppState.ChartTitle = Nothing
        AppState.ChartSubtitle = Nothing
        AppState.ReadMode = 0
        ReDim AppState.erb(0)
    End Sub
    '
    Private Sub OnCustomMenuClicked(ByVal sender As Object, ByVal e As Gigasoft.ProEssentials.EventArg.CustomMenuEventArgs) Handles SecondaryChart.PeCustomMenu
        ' epo is reset on every click. Only menu 1, submenu 1, with Combo0 showing Messages(672),
        ' leaves it True for BuildGraph.
        AppState.epo = False
        ' With Combo0 showing Messages(672), menu 1 redraws through BuildGraph and menu 2, submenu
        ' 1 opens the bubble chart. Both leave the handler, while menu 0 falls through to the
        ' checks below.
        If Combo0.Text = AppState.Messages(672) Then
            If e.MenuIndex = 1 Then
                If e.SubmenuIndex = 1 Then
                    AppState.epo = True
                    BuildGraph()
                Else
                    AppState.epo = False
                    BuildGraph()
                End If
                Exit Sub
            End If
        End If
        If Combo0.Text = AppState.Messages(672) Then
            If e.MenuIndex = 2 Then
                If e.SubmenuIndex = 1 Then
                    ShowBubbleChart()
                End If
                Exit Sub
            End If
        End If
        ' The first character of Combo0 decides which menu layout applies. Menus 0, 1 and 2 are
        ' handled here, and only menu 0 is handled in the other branch.
        If Microsoft.VisualBasic.Left(Combo0.Text, 1) <> StringTable2.awk(858293960) Then
            If e.MenuIndex = 0 Then
                If e.SubmenuIndex = 1 Then
                    ShowSelectionForm()
                Else
                    Exit Sub
                End If
            End If
            If e.MenuIndex = 1 Then
                If e.SubmenuIndex = 1 Then
                    ' Submenu 1 of menu 1 runs the selection with ReadMode 75, and any other
                    ' submenu runs it with ReadMode 0.
                    AppState.ReadMode = 75
                    RunSelection()
                Else
                    AppState.ReadMode = 0
                    RunSelection()
                    Exit Sub
                End If
            End If
            If e.MenuIndex = 2 Then
                If e.SubmenuIndex = 1 Then
                    ' Menu 2 runs the selection with ReadMode 1 for submenu 1 and 2 for any other
                    ' submenu.
                    AppState.ReadMode = 1
                Else
                    AppState.ReadMode = 2
                End If
                RunSelection()
            End If
        Else
            If e.MenuIndex = 0 Then
                If e.SubmenuIndex = 1 Then
                    ' Only when Combo0 shows Messages(667) does the three-option dialog appear
                    ' first. Otherwise the options dialog opens directly.
                    If Combo0.Text = AppState.Messages(667) Then
                        AppState.elm = 3
                        FormHost.glu().gnt().Text = AppState.Messages(1101)
                        FormHost.glu().gnt().HeaderLabel.Visible = False
                        FormHost.glu().gnt().MessageLabel.Text = AppState.Messages(1494)
                        FormHost.glu().gnt().MessageLabel.Visible = True
                        FormHost.glu().gnt().InfoLabel.Visible = False
                        FormHost.glu().gnt().FirstOption.Text = AppState.Messages(672)
                        ' The second option's caption is Messages(1160) without its last
                        ' character.
                        FormHost.glu().gnt().SecondOption.Text = Microsoft.VisualBasic.Left(AppState.Messages( _
             1160), Len(AppState.Messages(1160)) - 1)
                        FormHost.glu().gnt().ThirdOption.Text = AppState.Messages(1255)
                        FormHost.glu().gnt().FirstOption.Visible = True
                        FormHost.glu().gnt().SecondOption.Visible = True
                        FormHost.glu().gnt().ThirdOption.Visible = True
                        FormHost.glu().gnt().OkButton.Visible = True

                        FormHost.glu().gnt().ProgressIndicator.Visible = False
                        ' OkButton ends up hidden even though it was made visible just above.
                        FormHost.glu().gnt().OkButton.Visible = False
                        FormHost.glu().gnt().ShowDialog()
                        ' ReadMode is read after the modal dialog returns. A value of 3 only
                        ' closes it, 1 opens the options dialog and 2 opens the selection form.
                        If AppState.ReadMode = 3 Then
                            FormHost.glu().gnt().Close()
                        Else
                            FormHost.glu().gnt().Close()
                            If AppState.ReadMode = 1 Then
                                AppState.eng = False
                                ShowOptionsDialog()
                            End If
                            If AppState.ReadMode = 2 Then
                                ShowSelectionForm()
                            End If
                        End If
                    Else
                        AppState.eng = False
                        ShowOptionsDialog()
                    End If

                Else
                End If
            End If

        End If

    End Sub
    '
    Private Sub OnFirstMenuClicked(ByVal sender As Object, ByVal e As Gigasoft.ProEssentials.EventArg.CustomMenuEventArgs) Handles ChartControl.PeCustomMenu
        ' On ChartControl, menu 0 runs the selection with ReadMode 0 for submenu 1 and 75
        ' otherwise. This is the reverse of menu 1 on SecondaryChart.
        If e.MenuIndex = 0 Then
            If e.SubmenuIndex = 1 Then
                AppState.ReadMode = 0
                RunSelection()
            Else
                AppState.ReadMode = 75
                RunSelection()
            End If

        End If

    End Sub
    '
    Private Sub ShowOptionsDialog()
        AppState.eng = False
        ' goq's form is shown modally, so elm is set and CheckForChanges runs only after it
        ' closes.
        FormHost.glu().goq().ShowDialog()
        AppState.elm = 3
        CheckForChanges()
    End Sub

End Class
