' Builds and shows a report grid from SQL that AppState runs. RunReport disables the gallery and
' refresh buttons, then picks one statement from AppState flags (TableKind, SelectionLevel,
' DoubleMode, ekz(1)) and the palette or theme combo text, runs it, and loads the query result
' into mat. When ViewMode is 2 it exports helper tables, reads the o_new matrix, and passes its
' column totals and cells to ReportBuilder.ReduceMatrix before exporting the reduced table. Every
' statement goes through the shared AppState.ProbePath field, so each one must run before the next
' assignment replaces it. The grid is then rebound and sized, and the buttons are turned back on.
Partial Friend NotInheritable Class GalleryForm
    Inherits Form

    Private Sub RunReport()

        AppState.ExecuteStep(StringTable2.awk(858406064))
        AppState.ExecuteStep(StringTable2.awk(858406051))
        AppState.ExecuteStep(StringTable2.awk(858405609))
        AppState.ExecuteStep(StringTable2.awk(858393630))

        ' The buttons stay disabled, with a gray border, while the report runs. They turn green
        ' and are enabled again at the end, and on the early exits after the column check and the
        ' row limit.
        GalleryButton.Enabled = False
        GalleryButton.Border.BaseColor = Color.LightGray
        RefreshButton.Enabled = False

        AppState.ExecuteStep(StringTable2.awk(858435051))
        AppState.ExecuteStep(StringTable2.awk(858304863))

        ' modo is spliced into several statements below. SelectionCode 1 picks one text, and any
        ' other value picks the second.
        Dim modo As String = String.Empty
        If AppState.SelectionCode = 1 Then
            modo = StringTable2.awk(858304818)
        Else
            modo = StringTable2.awk(858304829)
        End If
        ' The wait cursor is restored at the end and on two of the early exits. The _showTrees
        ' exit leaves it as it is.
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If AppState.TableKind = 1 Then
            ' Each branch below must leave one final statement in ProbePath for the shared
            ' ExecuteSql call after the If block. Some branches first run a statement of their
            ' own, then put a fixed follow-up statement in ProbePath.
            If AppState.ekz(1) <> StringTable2.awk(858307077) Then
                AppState.ProbePath = StringTable2.awk(858304780) + PaletteComboBox.Text + StringTable2.awk(858304969) + modo +
                    StringTable2.awk(858304543) + PaletteComboBox.Text + StringTable2.awk(858304765)
            Else
                ' Replace doubles each single quote in ekz(3), so the value can sit inside a
                ' quoted SQL literal: it's becomes it''s.
                AppState.ProbePath = StringTable2.awk(858307784) + AppState.ekz(2) + StringTable2.awk(858304700) + AppState.ekz(2) +
                    StringTable2.awk(858305406) + Replace(AppState.ekz(3), "'", "''") + StringTable2.awk(858392976)
                ' This statement built from ekz runs now, because the next assignment replaces
                ' ProbePath with the statement that runs later.
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.awk(858304780) + PaletteComboBox.Text + StringTable2.awk(858305349) + modo +
                    StringTable2.awk(858304543) + PaletteComboBox.Text + StringTable2.awk(858305095)
            End If
        Else
            If GetRadioSlot02.Checked Then
                ' Labels(2) takes the upper-cased caption of whichever of the two radio slots is
                ' active. GetRadioSlot02 wins when it is checked.
                AppState.Labels(2) = UCase(GetRadioSlot02.Text)
            Else
                AppState.Labels(2) = UCase(GetRadioSlot01.Text)
            End If

            If AppState.SelectionLevel = 3 Then

                ' Under SelectionLevel 3, a statement that uses Tokens(1) and Tokens(2) runs at
                ' once in DoubleMode. Then a fixed statement is left for the shared ExecuteSql
                ' call. GetRadioSlot06 picks between the two forms of each.
                If AppState.DoubleMode Then
                    If AppState.ekz(1) <> StringTable2.awk(858307832) Then
                        AppState.ExecuteStep(StringTable2.awk(858305087))
                        If GetRadioSlot06.Checked Then
                            AppState.ProbePath = StringTable2.awk(858304780) + ThemeComboBox.Text + StringTable2.awk(858305042) + ThemeComboBox.Text +
                                StringTable2.awk(858305840) + ThemeComboBox.Text + StringTable2.awk(858305804) + AppState.Tokens(1) +
                                StringTable2.awk(858305817) + ThemeComboBox.Text + StringTable2.awk(858305804) + AppState.Tokens(2) +
                                StringTable2.awk(858306038)
                            AppState.ExecuteSql(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.awk(858306011)
                        Else
                            AppState.ProbePath = StringTable2.awk(858305769) + ThemeComboBox.Text + StringTable2.awk(858305706) + ThemeComboBox.Text +
                                StringTable2.awk(858306544) + ThemeComboBox.Text + StringTable2.awk(858305804) + AppState.Tokens(1) +
                                StringTable2.awk(858305817) + ThemeComboBox.Text + StringTable2.awk(858305804) + AppState.Tokens(2) +
                                StringTable2.awk(858306475)
                            AppState.ExecuteSql(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.awk(858306455)
                        End If
                    Else
                        AppState.ExecuteStep(StringTable2.awk(858305087))
                        If GetRadioSlot06.Checked Then
                            AppState.ProbePath = StringTable2.awk(858304780) + ThemeComboBox.Text + StringTable2.awk(858306214) + ThemeComboBox.Text +
                                StringTable2.awk(858305840) + ThemeComboBox.Text + StringTable2.awk(858305804) + AppState.Tokens(1) +
                                StringTable2.awk(858305817) + ThemeComboBox.Text + StringTable2.awk(858305804) + AppState.Tokens(2) +
                                StringTable2.awk(858306038)
                            AppState.ExecuteSql(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.awk(858306011)
                        Else
                            AppState.ProbePath = StringTable2.awk(858305769) + ThemeComboBox.Text + StringTable2.awk(858311074) + ThemeComboBox.Text +
                                StringTable2.awk(858306544) + ThemeComboBox.Text + StringTable2.awk(858310871) + AppState.Tokens(1) +
                                StringTable2.awk(858305817) + ThemeComboBox.Text + StringTable2.awk(858305804) + AppState.Tokens(2) +
                                StringTable2.awk(858310817)
                            AppState.ExecuteSql(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.awk(858306455)
                        End If

                    End If
                Else
                    ' Outside DoubleMode, when ekz(1) differs from the constant, nothing runs
                    ' here. The built statement is only stored, and it runs after the If block.
                    If AppState.ekz(1) <> StringTable2.awk(858307832) Then
                        If GetRadioSlot06.Checked Then
                            AppState.ProbePath = StringTable2.awk(858304780) + ThemeComboBox.Text + StringTable2.awk(858304969) + modo +
                                StringTable2.awk(858304543) + ThemeComboBox.Text + StringTable2.awk(858310841) + ThemeComboBox.Text +
                                StringTable2.awk(858305804) + AppState.Tokens(1) + StringTable2.awk(858311529) + ThemeComboBox.Text +
                                StringTable2.awk(858305804) + AppState.Tokens(2) + StringTable2.awk(858311488)
                        Else
                            AppState.ProbePath = StringTable2.awk(858305769) + ThemeComboBox.Text + StringTable2.awk(858311468) + modo +
                                StringTable2.awk(858304543) + ThemeComboBox.Text + StringTable2.awk(858306544) + ThemeComboBox.Text +
                                StringTable2.awk(858305804) + AppState.Tokens(1) + StringTable2.awk(858305817) + ThemeComboBox.Text +
                                StringTable2.awk(858310871) + AppState.Tokens(2) + StringTable2.awk(858311235)
                        End If
                    Else
                        ' When ekz(1) matches, a preparatory statement built from the theme and
                        ' both tokens runs first. ProbePath is then rebuilt with the modo text for
                        ' the later call.
                        AppState.ProbePath = StringTable2.awk(858307784) + ThemeComboBox.Text + StringTable2.awk(858311202) + ThemeComboBox.Text +
                            StringTable2.awk(858305804) + AppState.Tokens(1) + StringTable2.awk(858305817) + ThemeComboBox.Text +
                            StringTable2.awk(858305804) + AppState.Tokens(2) + StringTable2.awk(858426831)
                        AppState.ExecuteSql(AppState.ProbePath)
                        If GetRadioSlot06.Checked Then
                            AppState.ProbePath = StringTable2.awk(858304780) + ThemeComboBox.Text + StringTable2.awk(858305349) + modo +
                                StringTable2.awk(858304543) + ThemeComboBox.Text + StringTable2.awk(858305095)
                        Else
                            AppState.ProbePath = StringTable2.awk(858305769) + ThemeComboBox.Text + StringTable2.awk(858305349) + modo +
                                StringTable2.awk(858304543) + ThemeComboBox.Text + StringTable2.awk(858311384)
                        End If

                    End If
                End If
            Else

                ' These branches repeat the SelectionLevel 3 layout without the token filters: the
                ' statements use only ThemeComboBox.Text and, outside DoubleMode, modo.
                If AppState.DoubleMode Then

                    If AppState.ekz(1) <> StringTable2.awk(858307832) Then
                        AppState.ExecuteStep(StringTable2.awk(858305087))
                        If GetRadioSlot06.Checked Then
                            AppState.ProbePath = StringTable2.awk(858304780) + ThemeComboBox.Text + StringTable2.awk(858311312) + ThemeComboBox.Text +
                                StringTable2.awk(858312113)
                            AppState.ExecuteSql(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.awk(858306011)
                        Else
                            AppState.ProbePath = StringTable2.awk(858305769) + ThemeComboBox.Text + StringTable2.awk(858305706) + ThemeComboBox.Text +
                                StringTable2.awk(858312085)
                            AppState.ExecuteSql(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.awk(858306455)
                        End If
                    Else
                        AppState.ExecuteStep(StringTable2.awk(858305087))
                        If GetRadioSlot06.Checked Then
                            AppState.ProbePath = StringTable2.awk(858304780) + ThemeComboBox.Text + StringTable2.awk(858311755) + ThemeComboBox.Text +
                                StringTable2.awk(858312518)
                            AppState.ExecuteSql(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.awk(858312504)
                        Else
                            AppState.ProbePath = StringTable2.awk(858305769) + ThemeComboBox.Text + StringTable2.awk(858312281) + ThemeComboBox.Text +
                                StringTable2.awk(858308940)
                            AppState.ExecuteSql(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.awk(858308880)
                        End If
                    End If
                Else
                    If AppState.ekz(1) <> StringTable2.awk(858307832) Then
                        If GetRadioSlot06.Checked Then
                            AppState.ProbePath = StringTable2.awk(858304780) + ThemeComboBox.Text + StringTable2.awk(858304969) + modo +
                                StringTable2.awk(858304543) + ThemeComboBox.Text + StringTable2.awk(858304765)
                        Else
                            AppState.ProbePath = StringTable2.awk(858305769) + ThemeComboBox.Text + StringTable2.awk(858311468) + modo +
                                StringTable2.awk(858304543) + ThemeComboBox.Text + StringTable2.awk(858308659)
                        End If
                    Else
                        ' This is the same ekz-based preparatory statement as in the TableKind 1
                        ' path. Its quotes are escaped the same way before it runs.
                        AppState.ProbePath = StringTable2.awk(858307784) + AppState.ekz(2) + StringTable2.awk(858304700) + AppState.ekz(2) +
                            StringTable2.awk(858305406) + Replace(AppState.ekz(3), "'", "''") + StringTable2.awk(858392976)
                        AppState.ExecuteSql(AppState.ProbePath)
                        If GetRadioSlot06.Checked Then
                            AppState.ProbePath = StringTable2.awk(858304780) + ThemeComboBox.Text + StringTable2.awk(858305349) + modo +
                                StringTable2.awk(858304543) + ThemeComboBox.Text + StringTable2.awk(858305095)
                        Else
                            AppState.ProbePath = StringTable2.awk(858305769) + ThemeComboBox.Text + StringTable2.awk(858305349) + modo +
                                StringTable2.awk(858304543) + ThemeComboBox.Text + StringTable2.awk(858311384)
                        End If

                    End If
                End If
            End If
        End If

        ' This runs the last statement that the branch above left in ProbePath.
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.ExecuteStep(StringTable2.awk(858305087))
        AppState.ExecuteStep(StringTable2.awk(858304863))

        Dim extra As String = String.Empty
        AppState.ExecuteStep(AppState.QueryText, extra)
        ' mat comes from QueryText, not from ProbePath, so the statement just run must already
        ' have produced what QueryText reads.
        Dim mat As DataTable = AppState.GetTable(AppState.QueryText)

        ' DBNull cells become 0 in every column except column 0. A row of ("A", DBNull, 4) becomes
        ' ("A", 0, 4), which keeps the later additions and grid display numeric.
        For CurrentIndex = 0 To mat.Rows.Count - 1
            For ColumnIndex = 1 To mat.Columns.Count - 1
                If IsDBNull(mat.Rows(CurrentIndex)(ColumnIndex)) Then
                    mat.Rows(CurrentIndex)(ColumnIndex) = 0
                End If
            Next
        Next

        ' The whole matrix stage runs only when ViewMode is 2. It runs whatever TableKind is.
        If AppState.ViewMode = 2 Then
            AppState.ExecuteStep(StringTable2.awk(858307394))
            AppState.ExecuteStep(StringTable2.awk(858306779))
            AppState.ProbePath = StringTable2.awk(858308840)

            Dim rowsTable As New DataTable
            rowsTable.Columns.Add(StringTable2.awk(858444171))
            For CurrentIndex = 1 To mat.Columns.Count - 2
                AppState.ProbePath = AppState.ProbePath + StringTable2.awk(858416124) + Trim(mat.Columns(CurrentIndex).ColumnName.ToString()) + StringTable2.awk(858441995)
                rowsTable.Columns.Add(mat.Columns(CurrentIndex).ColumnName.ToString())
            Next
            AppState.ProbePath = AppState.ProbePath + StringTable2.awk(858416124) + Trim(mat.Columns(CurrentIndex).ColumnName.ToString()) + StringTable2.awk(858392449)
            rowsTable.Columns.Add(mat.Columns(CurrentIndex).ColumnName.ToString())
            AppState.ExecuteSql(AppState.ProbePath)

            ' rowsTable copies mat one row at a time. Column 0 goes into the fixed first column,
            ' and the other columns are matched by name.
            For CurrentIndex = 0 To mat.Rows.Count - 1
                Dim sourceRow As DataRow = rowsTable.NewRow()
                sourceRow(StringTable2.awk(858444171)) = mat.Rows(CurrentIndex)(0)
                For ColumnIndex = 1 To mat.Columns.Count - 1
                    sourceRow(mat.Columns(ColumnIndex).ColumnName.ToString()) = mat.Rows(CurrentIndex)(ColumnIndex)
                Next
                rowsTable.Rows.Add(sourceRow)
            Next

            Dim rowsName As String = StringTable2.awk(858306779)
            AppState.ExportTableToFile(rowsTable, rowsName)

            AppState.ProbePath = StringTable2.awk(858308771)
            AppState.ExecuteSql(AppState.ProbePath)

            ' DoubleMode and GetRadioSlot06 choose which query refills mat and which statement
            ' ProbePath keeps for the sums read below. In the DoubleMode case without
            ' GetRadioSlot06, an extra step and statement run in between.
            If AppState.DoubleMode Then
                If GetRadioSlot06.Checked Then
                    AppState.ProbePath = StringTable2.awk(858309452)
                    mat = AppState.GetTable(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.awk(858309537)
                Else
                    AppState.ProbePath = StringTable2.awk(858309124)
                    mat = AppState.GetTable(AppState.ProbePath)
                    AppState.ExecuteStep(StringTable2.awk(858309272))
                    AppState.ProbePath = StringTable2.awk(858309994)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.awk(858310071)
                End If
            Else
                If GetRadioSlot06.Checked Then
                    AppState.ProbePath = StringTable2.awk(858309755)
                    mat = AppState.GetTable(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.awk(858309842)
                Else
                    AppState.ProbePath = StringTable2.awk(858310449)
                    mat = AppState.GetTable(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.awk(858310256)
                End If
            End If

            ' sums is read in every case, but it is used only when SelectionLevel is not 3.
            Dim sums As DataTable = AppState.GetTable(AppState.ProbePath)

            ' With fewer than 3 columns, the copies of mat columns 1 and 2 below would fail, so
            ' the run stops here. In the _showTrees case, ReadMode becomes 589 and the buttons
            ' stay disabled. Otherwise the buttons and cursor are restored.
            If mat.Columns.Count < 3 Then
                MsgBox(StringTable2.awk(858310272) + AppState.ekz(3) + StringTable2.awk(858310300), MsgBoxStyle.OkOnly)
                EnableSelection(Me, New System.EventArgs())
                If _showTrees Then
                    AppState.ReadMode = 589
                    Exit Sub
                Else
                    GalleryButton.Enabled = True
                    GalleryButton.Border.BaseColor = Color.Green
                    RefreshButton.Enabled = True
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
            End If

            ' totals has five columns. The first three are copied from mat, the fourth is a
            ' computed total, and the fifth is always 0.
            Dim totals As New DataTable
            totals.Columns.Add(StringTable2.awk(858444171))
            totals.Columns.Add(StringTable2.awk(858315047))
            totals.Columns.Add(StringTable2.awk(858315057))
            totals.Columns.Add(StringTable2.awk(858315009))
            totals.Columns.Add(StringTable2.awk(858315023))

            For CurrentIndex = 0 To mat.Rows.Count - 1
                Dim totalRow As DataRow = totals.NewRow()
                totalRow(StringTable2.awk(858444171)) = mat.Rows(CurrentIndex)(0)
                totalRow(StringTable2.awk(858315047)) = mat.Rows(CurrentIndex)(1)
                totalRow(StringTable2.awk(858315057)) = mat.Rows(CurrentIndex)(2)
                If AppState.SelectionLevel = 3 Then
                    ' At SelectionLevel 3 the total combines mat columns 1 and 2 with +; numeric 7
                    ' and 5 give 12. At other levels it is taken from sums by row position, so
                    ' sums needs at least as many rows as mat.
                    totalRow(StringTable2.awk(858315009)) = mat.Rows(CurrentIndex)(1) + mat.Rows(CurrentIndex)(2)
                Else
                    totalRow(StringTable2.awk(858315009)) = sums.Rows(CurrentIndex)(1)
                End If
                totalRow(StringTable2.awk(858315023)) = 0
                totals.Rows.Add(totalRow)
            Next

            Dim totalsName As String = StringTable2.awk(858307394)
            AppState.ExportTableToFile(totals, totalsName)

            AppState.ProbePath = StringTable2.awk(858315029)
            Dim o_new As DataTable = AppState.GetTable(AppState.ProbePath)
            Dim rowsNumber As Long = o_new.Rows.Count
            ' columnsNumber leaves out column 0, which holds row labels rather than counts.
            Dim columnsNumber As Long = o_new.Columns.Count - 1
            ' More than 50000 rows stops the run with a message. ReadMode becomes 1999 and the
            ' buttons are re-enabled.
            If rowsNumber > 50000 Then
                MsgBox(StringTable2.awk(858315216) + Str(rowsNumber) + StringTable2.awk(858314850),
                       MsgBoxStyle.Exclamation, StringTable2.awk(858396743))
                Cursor.Current = Cursors.Default
                AppState.ReadMode = 1999
                GalleryButton.Enabled = True
                GalleryButton.Border.BaseColor = Color.Green
                RefreshButton.Enabled = True
                Exit Sub
            End If

            ' Both arrays start at index 0, but only indexes from 1 are filled: cn by column, and
            ' dgd by column and row+1. For 3 rows and 4 columns, columnsNumber is 3 and the data
            ' fills dgd(1..3, 1..3).
            Dim cn(columnsNumber) As Integer
            Dim dgd(columnsNumber, rowsNumber) As Single

            For CurrentIndex = 0 To o_new.Rows.Count - 1
                For ColumnIndex = 1 To o_new.Columns.Count - 1
                    ' cn collects each column's total over all rows, while dgd keeps each cell.
                    cn(ColumnIndex) = cn(ColumnIndex) + o_new.Rows(CurrentIndex)(ColumnIndex)
                    dgd(ColumnIndex, CurrentIndex + 1) = o_new.Rows(CurrentIndex)(ColumnIndex)
                Next
            Next

            ' Ripartizione is True only when GetRadioSlot02 is checked. It is passed to
            ' ReduceMatrix with the totals and the cell array.
            Dim Ripartizione As Boolean
            If GetRadioSlot02.Checked Then
                Ripartizione = True
            Else
                Ripartizione = False
            End If
            AppState.ReadMode = 1911
            ' Arrays are passed as references, so any element changes ReduceMatrix makes to dgd
            ' show up in tabA, which is filled from dgd below.
            ReportBuilder.ReduceMatrix(cn, dgd, rowsNumber, columnsNumber, Ripartizione)
            AppState.ExecuteStep(StringTable2.awk(858306729))

            Dim tabA As New DataTable

            ' Column headers for tabA come from the pivot query rows, unless SelectionFlags(1) is
            ' 2. In that case they are just Tokens(1) and Tokens(2). The same statement pattern is
            ' used either way: the last header gets the closing suffix.
            If AppState.SelectionFlags(1) <> 2 Then
                If AppState.ekz(1) <> StringTable2.awk(858307832) Then
                    AppState.ProbePath = StringTable2.awk(858284942) + ThemeComboBox.Text + StringTable2.awk(858314829) + ThemeComboBox.Text +
                        StringTable2.awk(858308308) + ThemeComboBox.Text + StringTable2.awk(858416017)
                Else
                    AppState.ProbePath = StringTable2.awk(858284942) + ThemeComboBox.Text + StringTable2.awk(858308273) + ThemeComboBox.Text +
                        StringTable2.awk(858308308) + ThemeComboBox.Text + StringTable2.awk(858416017)
                End If
                Dim pivot As DataTable = AppState.GetTable(AppState.ProbePath)

                AppState.ProbePath = StringTable2.awk(858314809)
                tabA.Columns.Add(StringTable2.awk(858481796))

                ' Every pivot row except the last adds a header with the running suffix.
                ' _pageCount is then set to the last row for the closing piece.
                For _pageCount = 0 To pivot.Rows.Count - 2
                    AppState.ProbePath = AppState.ProbePath + StringTable2.awk(858416124) & pivot.Rows(_pageCount)(0) & StringTable2.awk(858481863)
                    tabA.Columns.Add(pivot.Rows(_pageCount)(0), Type.GetType(StringTable2.awk(858440778)))
                Next
                _pageCount = pivot.Rows.Count - 1
                AppState.ProbePath = AppState.ProbePath + StringTable2.awk(858416124) & pivot.Rows(_pageCount)(0) & StringTable2.awk(858481879)
                tabA.Columns.Add(pivot.Rows(_pageCount)(0), Type.GetType(StringTable2.awk(858440778)))
                AppState.ExecuteSql(AppState.ProbePath)
            Else
                AppState.ProbePath = StringTable2.awk(858314809)
                tabA.Columns.Add(StringTable2.awk(858481796))

                AppState.ProbePath = AppState.ProbePath + StringTable2.awk(858416124) + AppState.Tokens(1) + StringTable2.awk(858481863)
                tabA.Columns.Add(String.Empty + AppState.Tokens(1) + String.Empty, Type.GetType(StringTable2.awk(858440778)))
                AppState.ProbePath = AppState.ProbePath + StringTable2.awk(858416124) + AppState.Tokens(2) + StringTable2.awk(858481879)
                tabA.Columns.Add(String.Empty + AppState.Tokens(2) + String.Empty, Type.GetType(StringTable2.awk(858440778)))
                AppState.ExecuteSql(AppState.ProbePath)
            End If

            ' OK and Cancel become usable once the matrix is reduced and tabA's columns are set.
            OkButton.Enabled = True
            CancelButton2.Enabled = True

            ' Each tabA row takes its label from o_new column 0 and its values from dgd. The
            ' values are matched by o_new's column names, so tabA must have a column with each of
            ' those names, or the DataRow indexer throws.
            For CurrentIndex = 0 To o_new.Rows.Count - 1
                Dim tableRow As DataRow = tabA.NewRow()
                ' write columns one by one
                tableRow(StringTable2.awk(858481796)) = o_new.Rows(CurrentIndex)(0)
                For ColumnIndex = 1 To o_new.Columns.Count - 1
                    tableRow(o_new.Columns(ColumnIndex).ColumnName.ToString()) = dgd(ColumnIndex, CurrentIndex + 1)
                Next
                tabA.Rows.Add(tableRow)
            Next

            Dim sn As String = StringTable2.awk(858306729)

            ' index definition
            Dim counting As String = String.Empty
            ' counting is the upper-cased caption of the active radio slot. UnitIndex 1 to 4 picks
            ' the prefix for the first context menu item, and other values leave its text
            ' unchanged.
            If GetRadioSlot02.Checked Then
                counting = UCase(GetRadioSlot02.Text)
            Else
                counting = UCase(GetRadioSlot01.Text)
            End If

            Select Case AppState.UnitIndex

                Case Is = 1
                    ItemContextMenu.Items(0).Text = StringTable2.awk(858314994) + counting + StringTable2.awk(858315006)
                Case Is = 2
                    ItemContextMenu.Items(0).Text = StringTable2.awk(858314952) + counting
                Case Is = 3
                    ItemContextMenu.Items(0).Text = StringTable2.awk(858314973) + counting
                Case Is = 4
                    ItemContextMenu.Items(0).Text = StringTable2.awk(858314936) + counting

            End Select

            ' tabA is exported under the name in sn, and TableCreated records that it exists.
            AppState.ExportTableToFile(tabA, sn)
            AppState.TableCreated = True

            ' DataSource is cleared before Rows.Clear, because DataGridView rejects clearing rows
            ' while it is bound. The grid stays hidden until it is resized below.
            DataGrid.DataSource = Nothing
            DataGrid.Rows.Clear()
            DataGrid.Visible = False
            DataGrid.DataSource = o_new
            DataGrid.Columns.Item(0).HeaderCell.Value = StringTable2.awk(858412948)
            DataGrid.Columns.Item(0).Frozen = True
            Refresh()

            SelectCorpus()

            ' CreateTableOnline runs only when CallerCode is 57.
            If AppState.CallerCode = 57 Then
                CreateTableOnline()
            End If

            Refresh()
            AppState.ExecuteStep(StringTable2.awk(858309272))
        End If

        ' With TableKind 1 the grid shows mat. If ViewMode was also 2, this replaces the o_new
        ' binding set above.
        If AppState.TableKind = 1 Then
            DataGrid.DataSource = Nothing
            DataGrid.Rows.Clear()
            DataGrid.Visible = False

            DataGrid.DataSource = mat

            DataGrid.Columns.Item(0).HeaderCell.Value = StringTable2.awk(858412948)
            DataGrid.Columns.Item(0).Frozen = True

            ShowFilenames(Me, New System.EventArgs())

        End If

        ' The first column gets 1.5/5 of the grid width, and each other column a third of that. A
        ' 1000-pixel grid gives 300 and 100.
        DataGrid.Columns.Item(0).Width = DataGrid.Width * 1.5 / 5

        For CurrentIndex = 1 To DataGrid.ColumnCount - 1
            DataGrid.Columns.Item(CurrentIndex).Width = DataGrid.Columns.Item(0).Width / 3
        Next

        For col As Integer = 1 To DataGrid.Columns.Count - 1
            DataGrid.Columns.Item(col).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next

        DataGrid.Refresh()

        DataGrid.Visible = True

        ShowFilenames(Me, New System.EventArgs())

        ' When ekz(1) matches the same constant tested at the start, a clean-up step and two
        ' statements run, using the same escaping of ekz(3).
        If AppState.ekz(1) = StringTable2.awk(858307077) Then
            AppState.ExecuteStep(StringTable2.awk(858314906))
            AppState.ProbePath = StringTable2.awk(858315645) + AppState.ekz(2) + StringTable2.awk(858315267) +
                Replace(AppState.ekz(3), "'", "''") + StringTable2.awk(858315279)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(858315487)
            AppState.ExecuteSql(AppState.ProbePath)

        End If

        ' The notes box is hidden, and the gallery, refresh and export buttons are enabled for the
        ' finished grid.
        NotesTextBox.Visible = False

        GalleryButton.Visible = True
        GalleryButton.Enabled = True

        RefreshButton.Enabled = True

        GalleryButton.Border.BaseColor = Color.Green
        GalleryButton.Refresh()

        ExportButton.Enabled = True

        Cursor.Current = Cursors.Default

    End Sub

End Class
