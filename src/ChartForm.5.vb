' Builds the chart form's result grid and page selector through one method, GenerateReport, which
' relies on AppState for nearly every step. It joins StringTable2.awk pieces with the table name
' and hands the text to AppState.erv or erw. Results come back through glf as DataTables, and
' through erq or CountRows as counts in AppState.ProbeLength. Four intermediate tables are read
' and passed to ern under fixed labels. Term weights and class scores are then loaded into arrays
' for DataProcessor.fc and ReportBuilder.fdw. ProbePath, ProbeLength and ekl are shared scratch
' fields reassigned or zeroed before each use, and the FormHost.glu().gnt() window is shown as a
' progress display and closed at points that depend on isBatch.
Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

#Region "Report generation"

    ''' <summary>
    ''' Builds the class-profile report. It runs the stored queries for four intermediate tables,
    ''' loads term weights and class scores, and fills the grid. Outside extended mode it also
    ''' records each class's highest chi-square value of at least 3.84. tableName is ByRef because
    ''' the extended non-batch path replaces it with a name built from AppState.ClusterCount. maxClasses sets
    ''' the upper bound of classSizes, so it must be at least the number of size columns the query
    ''' returns.
    ''' </summary>
    Private Sub GenerateReport(isExtended As Boolean, isBatch As Boolean, ByRef tableName As String, ByRef maxClasses As Short)

        ' groupCount is assigned only on the non-extended path. On the extended path it keeps its
        ' default 0, and it is read only inside non-extended branches.
        Dim groupCount, termCount As Integer
        Dim pageCount As Short
        Dim columnLimit, classIndex As Integer
        Dim clusterCount, classTotal As Short
        Dim tableLabel As String
        Dim resultTable As DataTable
        Dim weights(,) As Single
        Dim countText As String
        Dim innerIndex, columnIndex As Integer
        Dim labels() As String
        Dim values(,) As Double
        Dim rowCount, captionLength, firstCount, secondCount As Integer
        Dim maxValues() As Double
        Dim caption As String
        Dim writeOutput As Boolean
        Dim sourceTable, gridTable As DataTable
        Dim scores(,) As Single
        Dim rowTotal, termTotal, recordCount, distinctCount As Integer
        Dim found As Short
        Dim labelCount As Integer
        Dim columnList, selectText As String
        Dim thirdTable, fourthTable, firstTable, secondTable, sizeTable, headerTable, scoreRows As DataTable
        Dim termWeights() As Single
        Dim queryOption As String
        Dim classSizes() As Integer
        Dim saveResult As Boolean
        Dim termTable, weightRows, layoutTable As DataTable
        Dim newColumn As DataColumn
        Dim newRow As DataRow
        Dim maxTable As DataTable
        Dim maxRow As DataRow
        Dim thirdColumn As String
        Dim checkTable As DataTable

        '-----------------------
        '   prepare the source
        '-----------------------
        If Not isExtended Then
            ' Non-extended mode wraps tableName between two fixed pieces. AppState.emz receives
            ' tableName before the erw call that follows.
            AppState.ProbePath = StringTable2.awk(858387145) & tableName & StringTable2.awk(858387813)
            AppState.erv(AppState.ProbePath)
            AppState.emz = tableName
            AppState.erw(StringTable2.awk(858401371))
            ' The ekz(1) comparison against one fixed piece chooses which of two texts goes to
            ' erv. The same test on ekz(1) recurs in later steps and selects text there too.
            If AppState.ekz(1) <> StringTable2.awk(858377767) Then
                AppState.ProbePath = StringTable2.awk(858387897)
            Else
                AppState.ProbePath = StringTable2.awk(858387638)
            End If
            AppState.erv(AppState.ProbePath)
        Else
            If isBatch Then
                ' Batch mode keeps the caller's tableName and splices it in twice. The non-batch
                ' path below replaces it first.
                AppState.ProbePath = StringTable2.awk(858388065) & tableName & StringTable2.awk(858387970) & tableName & StringTable2.awk(858655062)
            Else
                ' Str puts a leading space before a non-negative number, and Trim removes it: ClusterCount
                ' = 5 gives " 5", then "5". Because tableName is ByRef, the caller sees the new
                ' name.
                countText = Str(AppState.ClusterCount)
                tableName = StringTable2.awk(858392175) & Trim(countText)
                ' AppState.elr(13) equal to 3 swaps only the middle piece. Both variants splice
                ' the new tableName twice.
                If AppState.elr(13) <> 3 Then
                    AppState.ProbePath = StringTable2.awk(858654976) & tableName & StringTable2.awk(858387970) & tableName & StringTable2.awk(858655062)
                Else
                    AppState.ProbePath = StringTable2.awk(858654976) & tableName & StringTable2.awk(858655197) & tableName & StringTable2.awk(858655062)
                End If
            End If
            ' Both extended paths pass the built text and then two fixed texts to erv. They set
            ' emz to the final tableName before an erw call and finish with one more erv.
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(858654953)
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(858654891)
            AppState.erv(AppState.ProbePath)
            AppState.emz = tableName
            AppState.erw(StringTable2.awk(858382114))
            AppState.ProbePath = StringTable2.awk(858655604)
            AppState.erv(AppState.ProbePath)
        End If
        ' Four of these five keys come back later. Three serve as tableLabel for the first three
        ' tables, and the last is passed to erw again after every glf read and at the end of each
        ' table step.
        AppState.erw(StringTable2.awk(858655350))
        AppState.erw(StringTable2.awk(858655302))
        AppState.erw(StringTable2.awk(858655319))
        AppState.erw(StringTable2.awk(858655264))
        AppState.erw(StringTable2.awk(858435051))

        '-----------------------
        '   first table
        '-----------------------
        If Not isExtended Then
            ' The non-extended query splices tableName three times and the extended one twice,
            ' each between fixed pieces.
            AppState.ProbePath = StringTable2.awk(858655282) & tableName & StringTable2.awk(858655461) & tableName & StringTable2.awk(858655443) & tableName
        Else
            AppState.ProbePath = StringTable2.awk(858656004) & tableName & StringTable2.awk(858656195) & tableName
        End If
        AppState.erv(AppState.ProbePath)
        ' queryOption is set once and reused for all four table reads. AppState.QueryText is read
        ' right after each erv call and given to both erw and glf.
        queryOption = StringTable2.awk(858655977)
        AppState.erw(AppState.QueryText, queryOption)
        firstTable = AppState.glf(AppState.QueryText)
        AppState.erw(StringTable2.awk(858435051))
        columnList = StringTable2.awk(858490299)
        ' Column 0 is left out of columnList. The loop stops one short of the last column, and a
        ' For variable ends one past its bound, so _rowIndex then points at the last column for
        ' the closing piece. With 5 columns the loop adds 1 to 3 and the next line adds 4. With 2
        ' columns the loop does not run and _rowIndex is 1, so each table needs at least two
        ' columns.
        For _rowIndex = 1 To firstTable.Columns.Count - 2
            columnList = columnList & StringTable2.awk(858416124) & Trim(firstTable.Columns(_rowIndex).ColumnName.ToString()) & StringTable2.awk(858441995)
        Next
        columnList = columnList & StringTable2.awk(858416124) & Trim(firstTable.Columns(_rowIndex).ColumnName.ToString()) & StringTable2.awk(858392449)
        tableLabel = StringTable2.awk(858655264)
        AppState.ProbePath = StringTable2.awk(858392466) & tableLabel & columnList
        AppState.erv(AppState.ProbePath)
        ' firstTable goes to ern under the same label that was passed to erw before the query step
        ' and again after it.
        AppState.ern(firstTable, tableLabel)
        If Not isExtended Then
            AppState.erw(StringTable2.awk(858492209))
            AppState.ProbePath = StringTable2.awk(858655995)
        Else
            AppState.erw(StringTable2.awk(858382096))
            AppState.ProbePath = StringTable2.awk(858656586)
        End If
        AppState.erv(AppState.ProbePath)
        AppState.erw(StringTable2.awk(858655264))
        AppState.erw(StringTable2.awk(858435051))

        '-----------------------
        '   second table
        '-----------------------
        If Not isExtended Then
            AppState.ProbePath = StringTable2.awk(858656731) & tableName & StringTable2.awk(858655461) & tableName & StringTable2.awk(858656354) & tableName
        Else
            AppState.ProbePath = StringTable2.awk(858656469) & tableName & StringTable2.awk(858653026) & tableName & StringTable2.awk(858653006) & tableName
        End If
        AppState.erv(AppState.ProbePath)
        AppState.erw(AppState.QueryText, queryOption)
        secondTable = AppState.glf(AppState.QueryText)
        AppState.erw(StringTable2.awk(858435051))
        columnList = StringTable2.awk(858490299)
        ' This builds the same column list as for firstTable, with the same two-column minimum;
        ' the third and fourth tables repeat it.
        For _rowIndex = 1 To secondTable.Columns.Count - 2
            columnList = columnList & StringTable2.awk(858416124) & Trim(secondTable.Columns(_rowIndex).ColumnName.ToString()) & StringTable2.awk(858441995)
        Next
        columnList = columnList & StringTable2.awk(858416124) & Trim(secondTable.Columns(_rowIndex).ColumnName.ToString()) & StringTable2.awk(858392449)
        tableLabel = StringTable2.awk(858655350)
        AppState.ProbePath = StringTable2.awk(858392466) & tableLabel & columnList
        AppState.erv(AppState.ProbePath)
        AppState.ern(secondTable, tableLabel)
        AppState.erw(StringTable2.awk(858653066))
        AppState.ProbePath = StringTable2.awk(858652782)
        AppState.erv(AppState.ProbePath)
        AppState.erw(StringTable2.awk(858655350))
        If Not isExtended Then
            AppState.ProbePath = StringTable2.awk(858652729)
            AppState.ProbeLength = 0
            AppState.erq(AppState.ProbePath, AppState.ProbeLength)
            ' ProbeLength is zeroed before erq and read back as the count. A groupCount of exactly
            ' 1 triggers one extra erv call and sets AppState.emf to 1, while 0 or more than 1
            ' leaves emf as it was.
            groupCount = CInt(AppState.ProbeLength)
            If groupCount = 1 Then
                AppState.ProbePath = StringTable2.awk(858652918)
                AppState.erv(AppState.ProbePath)
                AppState.emf = 1
            End If
        Else
            AppState.ProbePath = StringTable2.awk(858489933)
            AppState.ProbeLength = 0
            AppState.erq(AppState.ProbePath, AppState.ProbeLength)
            ' The extended path reads two counts, firstCount and secondCount, using the same
            ' zero-then-read pattern.
            firstCount = CInt(AppState.ProbeLength)
            AppState.ProbePath = StringTable2.awk(858470019)
            AppState.ProbeLength = 0
            AppState.erq(AppState.ProbePath, AppState.ProbeLength)
            secondCount = CInt(AppState.ProbeLength)
        End If
        AppState.erw(StringTable2.awk(858435051))

        '-----------------------
        '   third table
        '-----------------------
        If Not isExtended Then
            AppState.ProbePath = StringTable2.awk(858656731) & tableName & StringTable2.awk(858655461) & tableName & StringTable2.awk(858652816) & tableName
        Else
            AppState.ProbePath = StringTable2.awk(858656469) & tableName & StringTable2.awk(858653026) & tableName & StringTable2.awk(858653006) & tableName
        End If
        AppState.erv(AppState.ProbePath)
        AppState.erw(AppState.QueryText, queryOption)
        thirdTable = AppState.glf(AppState.QueryText)
        AppState.erw(StringTable2.awk(858435051))
        columnList = StringTable2.awk(858490299)
        For _rowIndex = 1 To thirdTable.Columns.Count - 2
            columnList = columnList & StringTable2.awk(858416124) & Trim(thirdTable.Columns(_rowIndex).ColumnName.ToString()) & StringTable2.awk(858441995)
        Next
        columnList = columnList & StringTable2.awk(858416124) & Trim(thirdTable.Columns(_rowIndex).ColumnName.ToString()) & StringTable2.awk(858392449)
        tableLabel = StringTable2.awk(858655302)
        AppState.ProbePath = StringTable2.awk(858392466) & tableLabel & columnList
        AppState.erv(AppState.ProbePath)
        AppState.ern(thirdTable, tableLabel)
        AppState.erw(StringTable2.awk(858653642))
        AppState.erw(StringTable2.awk(858653611))
        AppState.erw(StringTable2.awk(858653576))
        If Not isExtended Then
            ' Four texts are chosen from two tests: ekw = 1 and the ekz(1) comparison.
            If AppState.ekw = 1 Then
                If AppState.ekz(1) <> StringTable2.awk(858377767) Then
                    AppState.ProbePath = StringTable2.awk(858653280)
                Else
                    AppState.ProbePath = StringTable2.awk(858654033)
                End If
            Else
                If AppState.ekz(1) <> StringTable2.awk(858377767) Then
                    AppState.ProbePath = StringTable2.awk(858653901)
                Else
                    AppState.ProbePath = StringTable2.awk(858654608)
                End If
            End If
            AppState.erv(AppState.ProbePath)
        Else
            If AppState.ekw = 1 Then
                AppState.ProbePath = StringTable2.awk(858659087)
            Else
                AppState.ProbePath = StringTable2.awk(858659087)
            End If
            AppState.erv(AppState.ProbePath)
        End If
        AppState.erw(StringTable2.awk(858435051))

        '-----------------------
        '   fourth table
        '-----------------------
        If Not isExtended Then
            AppState.ProbePath = StringTable2.awk(858659059) & tableName & StringTable2.awk(858655461) & tableName & StringTable2.awk(858658984) & tableName
        Else
            AppState.ProbePath = StringTable2.awk(858659815) & tableName & StringTable2.awk(858659746) & tableName
        End If
        AppState.erv(AppState.ProbePath)
        AppState.erw(AppState.QueryText, queryOption)
        fourthTable = AppState.glf(AppState.QueryText)
        AppState.erw(StringTable2.awk(858435051))
        columnList = StringTable2.awk(858490299)
        For _rowIndex = 1 To fourthTable.Columns.Count - 2
            columnList = columnList & StringTable2.awk(858416124) & Trim(fourthTable.Columns(_rowIndex).ColumnName.ToString()) & StringTable2.awk(858441995)
        Next
        columnList = columnList & StringTable2.awk(858416124) & Trim(fourthTable.Columns(_rowIndex).ColumnName.ToString()) & StringTable2.awk(858392449)
        AppState.erw(StringTable2.awk(858653642))
        tableLabel = StringTable2.awk(858653642)
        AppState.ProbePath = StringTable2.awk(858392466) & tableLabel & columnList
        AppState.erv(AppState.ProbePath)
        AppState.ern(fourthTable, tableLabel)
        If Not isExtended Then
            ' With exactly one group, non-extended mode skips this erv call; extended mode always
            ' runs it.
            If groupCount <> 1 Then
                AppState.ProbePath = StringTable2.awk(858659528)
                AppState.erv(AppState.ProbePath)
            End If
        Else
            AppState.ProbePath = StringTable2.awk(858659528)
            AppState.erv(AppState.ProbePath)
        End If
        If Not isExtended Then
            ' caption joins a fixed piece and ekz(2). Str gives its length a leading space, so a
            ' 12-character caption is spliced in as " 12". It stays untrimmed here, unlike the
            ' class numbers further down.
            caption = StringTable2.awk(858392686) & AppState.ekz(2)
            captionLength = Len(caption)
            ' And evaluates both operands without short-circuit, but both are plain comparisons.
            ' The caption text goes to erv only when ekz(1) matches the fixed piece and more than
            ' one group was counted.
            If AppState.ekz(1) = StringTable2.awk(858377767) And groupCount > 1 Then
                AppState.ProbePath = StringTable2.awk(858659481) & Str(captionLength) & StringTable2.awk(858660153) & caption & StringTable2.awk(858392976)
                AppState.erv(AppState.ProbePath)
            End If
        End If
        AppState.erw(StringTable2.awk(858655302))
        AppState.erw(StringTable2.awk(858655319))
        ' The wait cursor is set before the record checks. Refresh repaints GetFourthLabel at
        ' once, because this long method keeps the message loop from painting until it returns.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        GetFourthLabel.ForeColor = Color.White
        GetFourthLabel.Refresh()

        '-----------------------
        '   check the records
        '-----------------------
        If Not isExtended Then
            ' Each mode probes its own fixed text for a record count, using the zero-then-read
            ' pattern.
            AppState.ProbePath = StringTable2.awk(858660100)
        Else
            AppState.ProbePath = StringTable2.awk(858660345)
        End If
        AppState.ProbeLength = 0
        AppState.erq(AppState.ProbePath, AppState.ProbeLength)
        recordCount = CInt(AppState.ProbeLength)
        ' Every later step sits in the Else branch, so after Close() the method reaches End Sub
        ' without running them. AppState.elm is set to 69 on both empty-result exits (not the
        ' openers' ReadMode 69: the loads and handlers this returns into go on to minimize the
        ' main window, which only the openers' normal path restores).
        If recordCount < 1 Then
            MsgBox(AppState.Messages(759) & StringTable2.awk(858487285) & AppState.Messages(1113), MsgBoxStyle.Exclamation, StringTable2.awk(858396743))
            System.Windows.Forms.Cursor.Current = Cursors.Default
            FormHost.glu().gnt().Close()
            AppState.elm = 69
            Close()
        Else
            If Not isExtended Then
                AppState.ekp = StringTable2.awk(858492209)
            Else
                AppState.ekp = StringTable2.awk(858382096)
            End If
            ' AppState.ekp is assigned just before each CountCategoryColumns call, which receives
            ' it together with ClusterCount. After the second record check passes, the call is
            ' repeated with another ekp.
            AppState.CountCategoryColumns(AppState.ekp, AppState.ClusterCount)
            AppState.ProbePath = StringTable2.awk(858660272)
            AppState.ProbeLength = 0
            AppState.erq(AppState.ProbePath, AppState.ProbeLength)
            recordCount = CInt(AppState.ProbeLength)
            If recordCount < 1 Then
                MsgBox(AppState.Messages(759) & StringTable2.awk(858487285) & AppState.Messages(1113), MsgBoxStyle.Exclamation, StringTable2.awk(858396743))
                ' On this second empty exit, the gnt window is closed and the cursor reset only in
                ' batch mode.
                If isBatch Then
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                    FormHost.glu().gnt().Close()
                End If
                AppState.elm = 69
                Close()
            Else
                AppState.ekp = StringTable2.awk(858653642)
                AppState.CountCategoryColumns(AppState.ekp, AppState.ClusterCount)
                ' LineStyleCombo becomes usable only once both record checks find rows.
                LineStyleCombo.Enabled = True
                AppState.ProbePath = StringTable2.awk(858659946)
                AppState.ekl = 0
                ' This ern overload takes a text and AppState.ekl, which is zeroed first and read
                ' back as distinctCount. More than one distinct value enables the term-weight
                ' step.
                AppState.ern(AppState.ProbePath, AppState.ekl)
                distinctCount = CInt(AppState.ekl)

                '-----------------------
                '   term weights
                '-----------------------
                If distinctCount > 1 Then
                    AppState.erw(StringTable2.awk(858316219))
                    If Not isExtended Then
                        If AppState.ekz(1) <> StringTable2.awk(858377767) Then
                            AppState.ProbePath = StringTable2.awk(858659919)
                        Else
                            AppState.ProbePath = StringTable2.awk(858660701)
                        End If
                    Else
                        AppState.ProbePath = StringTable2.awk(858660358)
                    End If
                    AppState.erv(AppState.ProbePath)
                    AppState.erw(StringTable2.awk(858314236))
                    AppState.erw(StringTable2.awk(858314201))
                    AppState.ProbePath = StringTable2.awk(858657256)
                    AppState.erv(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.awk(858313799)
                    AppState.ProbeLength = 0
                    ' CountRows and glf receive the same ProbePath. labels is filled 1-based up to
                    ' termCount, so termTable must not hold more rows than CountRows reported.
                    AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                    labelCount = CInt(AppState.ProbeLength)
                    termCount = labelCount
                    termTable = AppState.glf(AppState.ProbePath)
                    AppState.ern(termTable, StringTable2.awk(858314236))
                    ReDim labels(termCount)
                    For _rowIndex = 1 To termTable.Rows.Count
                        labels(_rowIndex) = CStr(termTable.Rows(_rowIndex - 1)(0))
                    Next
                    ReDim termWeights(termCount)
                    If Not isExtended Then
                        AppState.erw(StringTable2.awk(858657163))
                        AppState.ProbePath = StringTable2.awk(858657180)
                        AppState.erv(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.awk(858657006)
                        AppState.erv(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.awk(858656942)
                        AppState.ekl = 0
                        AppState.ern(AppState.ProbePath, AppState.ekl)
                        rowTotal = CInt(AppState.ekl)
                        AppState.ProbePath = StringTable2.awk(858656916)
                    Else
                        ' Both modes leave rowTotal counted through ekl, and the weight text in
                        ' ProbePath for the glf read below.
                        AppState.ProbePath = StringTable2.awk(858369628)
                        AppState.ekl = 0
                        AppState.ern(AppState.ProbePath, AppState.ekl)
                        rowTotal = CInt(AppState.ekl)
                        AppState.ProbePath = StringTable2.awk(858657334)
                    End If
                    weightRows = AppState.glf(AppState.ProbePath)
                    ' weights runs 0 to rowTotal by 0 to termCount. Each weightRows row gives the
                    ' row index in column 0, the term index in column 1 and the value in column 2.
                    ' Indices beyond those bounds raise IndexOutOfRangeException, and cells no row
                    ' names stay 0.
                    ReDim weights(rowTotal, termCount)
                    For _rowIndex = 0 To weightRows.Rows.Count - 1
                        weights(CInt(weightRows.Rows(_rowIndex)(0)), CInt(weightRows.Rows(_rowIndex)(1))) = CSng(weightRows.Rows(_rowIndex)(2))
                    Next
                    AppState.erw(StringTable2.awk(858657163))
                    AppState.ProbePath = StringTable2.awk(858658249)
                    layoutTable = AppState.glf(AppState.ProbePath)
                    ' columnLimit is the layout table's column count minus 4, raised to at least
                    ' 2. For example, 10 columns give 6, while 5 columns give 1, which becomes 2.
                    columnLimit = layoutTable.Columns.Count - 4
                    ' ReDim without Preserve zeroes the array, so ReportBuilder.fdw receives
                    ' termCount + 1 zero entries along with weights and columnLimit.
                    ReDim termWeights(termCount)
                    If columnLimit < 2 Then
                        columnLimit = 2
                    End If
                    ReportBuilder.fdw(termCount, rowTotal, termWeights, weights, columnLimit)
                    AppState.erw(StringTable2.awk(858314236))
                    AppState.erw(StringTable2.awk(858314201))
                Else
                    ' With one distinct value or fewer, minimal placeholder arrays stand in so
                    ' DataProcessor.fc below still receives arrays, and emf is set to 1.
                    ReDim weights(1, 1)
                    ReDim labels(1)
                    ReDim termWeights(1)
                    AppState.emf = 1
                End If
                ' Batch mode closes the gnt window and sets the wait cursor again here. Otherwise
                ' a status message is put in CB_UPDATER_Situation before the text is cleared.
                If isBatch Then
                    FormHost.glu().gnt().Close()
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Else
                    CB_UPDATER_Situation.Text = AppState.Messages(266)
                End If
                CB_UPDATER_Situation.Text = String.Empty

                '-----------------------
                '   result grid
                '-----------------------
                If Not isExtended Then
                    AppState.ProbePath = StringTable2.awk(858658231)
                Else
                    AppState.ProbePath = StringTable2.awk(858657870)
                End If
                sourceTable = AppState.glf(AppState.ProbePath)
                ' Column 0 keeps its name. Every other column gets one of two prefixes, chosen by
                ' whether its trimmed name is a single character: "3" gets the first prefix and
                ' "12" the second.
                For _rowIndex = 1 To sourceTable.Columns.Count - 1
                    If Len(Trim(sourceTable.Columns(_rowIndex).ColumnName)) = 1 Then
                        sourceTable.Columns(_rowIndex).ColumnName = StringTable2.awk(858658021) & Trim(sourceTable.Columns(_rowIndex).ColumnName)
                    Else
                        sourceTable.Columns(_rowIndex).ColumnName = StringTable2.awk(858391414) & Trim(sourceTable.Columns(_rowIndex).ColumnName)
                    End If
                Next
                saveResult = True
                ' sourceTable is disposed right after fc returns, so fc must be done with it by
                ' the end of the call.
                DataProcessor.fc(sourceTable, weights, labels, termCount, termWeights, StringTable2.awk(858319324), saveResult)
                AppState.enz = False
                sourceTable.Dispose()
                AppState.ProbePath = StringTable2.awk(858658032)
                gridTable = AppState.glf(AppState.ProbePath)
                ' DataSource is cleared before Rows.Clear because a bound DataGridView throws
                ' InvalidOperationException when its rows are cleared directly. gridTable is then
                ' bound.
                GetGridView.DataSource = Nothing
                GetGridView.Rows.Clear()
                GetGridView.DataSource = gridTable
                ' The header of column 0 is set after binding, since binding generates the grid's
                ' columns by default.
                GetGridView.Columns(0).HeaderCell.Value = StringTable2.awk(858412948)
                FormatGridColumns()
                If Not isExtended Then
                    ReportBuilder.gps()
                    If Not isBatch Then
                        AppState.erw(StringTable2.awk(858405888))
                        AppState.erw(StringTable2.awk(858405910))
                        AppState.erw(StringTable2.awk(858406122))
                        found = 0
                        ' found becomes 1 only when gle returns True for a fixed text, and then
                        ' again only when gle returns True for _filePaths(1). Both checks must
                        ' pass before ProbePath is assigned.
                        If AppState.gle(StringTable2.awk(858418200)) Then
                            found = 1
                        End If
                        If found = 1 Then
                            found = 0
                            If AppState.gle(_filePaths(1)) Then
                                found = 1
                            End If
                            If found = 1 Then
                                AppState.ProbePath = StringTable2.awk(858658667)
                                AppState.ProbePath = StringTable2.awk(858658760)
                            End If
                        End If
                    End If
                    ' The gnt window title differs by mode: Messages(1053) here and Messages(1059)
                    ' on the extended path.
                    FormHost.glu().gnt().Text = AppState.Messages(1053)
                Else
                    If Not isBatch Then
                        CB_UPDATER_Situation.Text = AppState.Messages(266)
                        ' Only the extended non-batch path sets AppState.elm to 1414. The extended
                        ' path runs its three erw calls before gps, while the non-extended path
                        ' runs them after gps, and in both modes only when not in batch.
                        AppState.elm = 1414
                        AppState.erw(StringTable2.awk(858405888))
                        AppState.erw(StringTable2.awk(858405910))
                        AppState.erw(StringTable2.awk(858406122))
                    End If
                    ReportBuilder.gps()
                    FormHost.glu().gnt().Text = AppState.Messages(1059)
                End If
                ' The gnt window is reused as a progress display: header and message are shown,
                ' while the info label, options and OK button are hidden and the progress
                ' indicator is visible. Refresh paints it at once because the UI thread stays busy
                ' in this method.
                FormHost.glu().gnt().HeaderLabel.Text = AppState.Messages(422)
                FormHost.glu().gnt().MessageLabel.Text = UCase(AppState.Messages(219))
                FormHost.glu().gnt().HeaderLabel.Visible = True
                FormHost.glu().gnt().MessageLabel.Visible = True
                FormHost.glu().gnt().InfoLabel.Visible = False
                FormHost.glu().gnt().FirstOption.Visible = False
                FormHost.glu().gnt().SecondOption.Visible = False
                FormHost.glu().gnt().ThirdOption.Visible = False
                FormHost.glu().gnt().OkButton.Visible = False
                FormHost.glu().gnt().ProgressIndicator.Visible = True
                FormHost.glu().gnt().Show()
                FormHost.glu().gnt().Refresh()
                classTotal = AppState.ClusterCount

                '-----------------------
                '   class sizes
                '-----------------------
                If Not isExtended Then
                    selectText = StringTable2.awk(858658358)
                    For classIndex = 2 To AppState.ClusterCount - 1
                        selectText = selectText & StringTable2.awk(858658544) & Trim(Str(classIndex)) & StringTable2.awk(858658522) & Trim(Str(classIndex)) & StringTable2.awk(858393101)
                    Next
                    ' After the loop classIndex equals AppState.ClusterCount, so the last class gets the
                    ' closing suffix. For example, with ClusterCount = 4 the loop adds classes 2 and 3 and
                    ' this line adds 4. When ClusterCount is 2 or less the loop does not run and classIndex
                    ' is 2.
                    selectText = selectText & StringTable2.awk(858658544) & Trim(Str(classIndex)) & StringTable2.awk(858658522) & Trim(Str(classIndex)) & StringTable2.awk(858658478)
                Else
                    ' Extended mode builds the same per-class list with its own prefix and closing
                    ' suffix. The loop variable again ends at ClusterCount for the last entry.
                    selectText = StringTable2.awk(858658448)
                    For classIndex = 2 To AppState.ClusterCount - 1
                        selectText = selectText & StringTable2.awk(858663248) & Trim(Str(classIndex)) & StringTable2.awk(858658522) & Trim(Str(classIndex)) & StringTable2.awk(858393101)
                    Next
                    selectText = selectText & StringTable2.awk(858663248) & Trim(Str(classIndex)) & StringTable2.awk(858658522) & Trim(Str(classIndex)) & StringTable2.awk(858663224)
                End If
                ' classSizes is 1-based: column k of the first row of sizeTable goes to
                ' classSizes(k + 1). sizeTable therefore needs at least one row and no more than
                ' maxClasses columns.
                sizeTable = AppState.glf(selectText)
                ReDim classSizes(maxClasses)
                For _rowIndex = 0 To sizeTable.Columns.Count - 1
                    classSizes(_rowIndex + 1) = CInt(sizeTable.Rows(0)(_rowIndex))
                Next
                AppState.ProbePath = StringTable2.awk(858663392)
                AppState.erv(AppState.ProbePath)
                AppState.ProbePath = StringTable2.awk(858663388)
                headerTable = AppState.glf(AppState.ProbePath)
                columnList = String.Empty
                ' Column 0 and the last column are left out. With 6 columns, the captions of
                ' columns 1 to 4 are joined.
                For _rowIndex = 1 To headerTable.Columns.Count - 2
                    columnList = columnList & StringTable2.awk(858416124) & Trim(headerTable.Columns(_rowIndex).Caption) & StringTable2.awk(858663034)
                Next
                ' Strings.Left drops the final character of the joined list. If headerTable has
                ' two columns or fewer, columnList is empty and the length of -1 makes
                ' Strings.Left throw ArgumentException, so at least three columns are needed.
                columnList = Strings.Left(columnList, Len(columnList) - 1)
                AppState.ProbePath = StringTable2.awk(858662976) & columnList
                AppState.erv(AppState.ProbePath)
                AppState.erw(StringTable2.awk(858662970))
                AppState.ProbePath = StringTable2.awk(858662921)
                AppState.erv(AppState.ProbePath)
                AppState.ProbePath = StringTable2.awk(858663779)
                AppState.erv(AppState.ProbePath)
                AppState.erw(StringTable2.awk(858653611))
                AppState.erw(StringTable2.awk(858663725))
                AppState.ProbePath = StringTable2.awk(858663686)
                AppState.erv(AppState.ProbePath)
                AppState.ProbePath = StringTable2.awk(858663550)
                AppState.erv(AppState.ProbePath)
                AppState.erw(StringTable2.awk(858663725))
                AppState.ProbePath = StringTable2.awk(858663597)
                AppState.erv(AppState.ProbePath)
                AppState.ProbePath = StringTable2.awk(858664307)
                AppState.erv(AppState.ProbePath)
                AppState.erw(StringTable2.awk(858662970))

                '-----------------------
                '   class scores
                '-----------------------
                AppState.ProbePath = StringTable2.awk(858664253)
                AppState.ProbeLength = 0
                AppState.erq(AppState.ProbePath, AppState.ProbeLength)
                ' termTotal comes from the same zero-then-read count and sets the term dimension
                ' of the score matrix below.
                termTotal = CInt(AppState.ProbeLength)
                ' Indices run 1 to AppState.ClusterCount for classes and 1 to termTotal for terms.
                ' scoreRows must have termTotal rows, with column 0 holding the label and columns
                ' 1 to ClusterCount holding the scores.
                ReDim scores(AppState.ClusterCount, termTotal)
                writeOutput = True
                AppState.ProbePath = StringTable2.awk(858664439)
                scoreRows = AppState.glf(AppState.ProbePath)
                For innerIndex = 1 To termTotal
                    For _rowIndex = 1 To AppState.ClusterCount
                        ' Row innerIndex - 1 of scoreRows fills term innerIndex, and column k
                        ' fills class k. With ClusterCount = 3 and termTotal = 2, the cells come
                        ' from rows 0 and 1, columns 1 to 3.
                        scores(_rowIndex, innerIndex) = CSng(scoreRows.Rows(innerIndex - 1)(_rowIndex))
                    Next
                Next
                ' ReadMode is set to 1911 right before the overload of ReportBuilder.fdw that
                ' takes class sizes and scores is called with writeOutput True.
                AppState.ReadMode = 1911
                ReportBuilder.fdw(classSizes, scores, termTotal, AppState.ClusterCount, writeOutput)
                AppState.erw(StringTable2.awk(858664333))
                ' clusterCount is taken from AppState.emr after the erw call, not from
                ' ClusterCount. The list covers classes 1 to emr, the last with a different
                ' suffix: emr = 3 puts 1 and 2 in the loop and 3 after it.
                clusterCount = AppState.emr
                selectText = StringTable2.awk(858664035)
                For classIndex = 1 To clusterCount - 1
                    selectText = selectText & StringTable2.awk(858664026) & Trim(Str(classIndex)) & StringTable2.awk(858481863)
                Next
                selectText = selectText & StringTable2.awk(858664026) & Trim(Str(clusterCount)) & StringTable2.awk(858481879)
                ' This step hands selectText straight to erv instead of going through ProbePath.
                AppState.erv(selectText)
                resultTable = New DataTable()
                Try
                    ' resultTable has the label column first, then one column per class named by
                    ' prefix plus number. Trim(Str(3)) and CStr(3) both give "3", so the names
                    ' built here match those used when filling rows.
                    resultTable.Columns.Add(StringTable2.awk(858444171))
                    For columnIndex = 1 To AppState.ClusterCount
                        newColumn = New DataColumn()
                        newColumn.ColumnName = StringTable2.awk(858663968) & Trim(Str(columnIndex))
                        resultTable.Columns.Add(newColumn)
                    Next
                    For _rowIndex = 0 To scoreRows.Rows.Count - 1
                        newRow = resultTable.NewRow()
                        newRow(StringTable2.awk(858444171)) = scoreRows.Rows(_rowIndex)(StringTable2.awk(858444171))
                        For innerIndex = 1 To AppState.ClusterCount
                            ' Each score is turned into text through Format and parsed back with
                            ' CDbl below, so the format string and the current culture decide what
                            ' values receives.
                            newRow(StringTable2.awk(858663968) & CStr(innerIndex)) = Format(scores(innerIndex, _rowIndex + 1), StringTable2.awk(858392567))
                        Next
                        resultTable.Rows.Add(newRow)
                    Next
                    AppState.ern(resultTable, StringTable2.awk(858664333))
                Catch ex As Exception
                    ' If any step in the Try throws, the message is shown and the method goes on
                    ' with whatever rows resultTable already holds.
                    MessageBox.Show(ex.Message)
                End Try
                ' The second bound is AppState.emr + 1, but the loop below indexes up to
                ' AppState.ClusterCount, so ClusterCount must not exceed emr + 1. The first index starts at 0, so
                ' resultTable may hold at most termTotal + 1 rows.
                ReDim values(termTotal, AppState.emr + 1)
                For _rowIndex = 0 To resultTable.Rows.Count - 1
                    For innerIndex = 1 To AppState.ClusterCount
                        ' Column innerIndex of resultTable holds class innerIndex, because the
                        ' label occupies column 0.
                        values(_rowIndex, innerIndex) = CDbl(resultTable.Rows(_rowIndex)(innerIndex))
                    Next
                Next
                ' rowCount bounds the maximum search below and equals the number of rows copied
                ' into values.
                rowCount = resultTable.Rows.Count
                AppState.ProbePath = StringTable2.awk(858663977)
                AppState.erv(AppState.ProbePath)

                '-----------------------
                '   maximum values
                '-----------------------
                If Not isExtended Then
                    AppState.erw(StringTable2.awk(858663961))
                    AppState.ProbePath = StringTable2.awk(858664169)
                    AppState.erv(AppState.ProbePath)
                    maxTable = New DataTable()
                    maxTable.Columns.Add(StringTable2.awk(858405189))
                    maxTable.Columns.Add(StringTable2.awk(858664103))
                    ' maxValues is 0-based by class while values is 1-based by class, hence
                    ' _rowIndex - 1. Entries start at 0, so a class with values 2.0, 5.1 and 4.0
                    ' gets 5.1, and one with 1.0 and 3.0 stays 0.
                    ReDim maxValues(AppState.ClusterCount)
                    For _rowIndex = 1 To AppState.ClusterCount
                        For innerIndex = 0 To rowCount - 1
                            If values(innerIndex, _rowIndex) >= 3.84 And values(innerIndex, _rowIndex) > maxValues(_rowIndex - 1) Then
                                maxValues(_rowIndex - 1) = values(innerIndex, _rowIndex)
                            End If
                        Next
                    Next
                    For _rowIndex = 1 To AppState.ClusterCount
                        ' maxTable gets one row per class, holding the class number (1 to
                        ' ClusterCount) and its maximum. It goes to ern under the label passed to
                        ' erw before it was built.
                        maxRow = maxTable.NewRow()
                        maxRow(StringTable2.awk(858405189)) = _rowIndex
                        maxRow(StringTable2.awk(858664103)) = maxValues(_rowIndex - 1)
                        maxTable.Rows.Add(maxRow)
                    Next
                    AppState.ern(maxTable, StringTable2.awk(858663961))
                    ' In batch, the non-extended path closes the gnt window before repainting,
                    ' while the extended path runs RunAnalysis2 and repaints first.
                    If isBatch Then
                        FormHost.glu().gnt().Close()
                    End If
                    Me.Refresh()
                Else
                    RunAnalysis2()
                    Me.Refresh()
                    If isBatch Then
                        FormHost.glu().gnt().Close()
                    End If
                End If

                '-----------------------
                '   page selector
                '-----------------------
                For _rowIndex = 1 To PageCombo.Items.Count
                    ' A For loop reads its To bound once, so removing the first item Count times
                    ' empties the list even as Count shrinks: 3 items give 3 removals.
                    PageCombo.Items.RemoveAt(0)
                Next
                For _rowIndex = 1 To pageCount
                    PageCombo.Items.Add(Trim(Str(_rowIndex)))
                Next
                ' The first page is selected by setting Text to "1".
                PageCombo.Text = Trim(Str(1))
                ' The closing block runs only when gle returns True for its fixed text, and its
                ' inner part only when a second gle check also passes.
                If AppState.gle(StringTable2.awk(858425178)) Then
                    UpdateControlState()
                    AppState.erw(StringTable2.awk(858401780))
                    AppState.ProbePath = StringTable2.awk(858358516)
                    AppState.erv(AppState.ProbePath)
                    If AppState.gle(StringTable2.awk(858401371)) Then
                        AppState.ProbePath = StringTable2.awk(858358445)
                        AppState.erv(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.awk(858401446)
                        checkTable = AppState.glf(AppState.ProbePath)
                        ' checkTable needs at least three columns, and the third column's name is
                        ' spliced twice into the counting text.
                        thirdColumn = checkTable.Columns(2).ColumnName.ToString()
                        AppState.ProbePath = StringTable2.awk(858474868) & thirdColumn & StringTable2.awk(858359117) & thirdColumn & StringTable2.awk(858416017)
                        AppState.ProbeLength = 0
                        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                        ' The count from CountRows is turned into text with CStr, which adds no
                        ' leading space, unlike Str.
                        AppState.ProbePath = StringTable2.awk(858359099) & CStr(AppState.ProbeLength) & StringTable2.awk(858397353)
                        AppState.erv(AppState.ProbePath)
                    End If
                End If
            End If
        End If

    End Sub

#End Region

End Class
