' Runs an analysis when ActionButton is clicked. ValidateAndRun reads counts and options through
' AppState and, when one is too small or the user declines a confirmation, resets by toggling two
' elements and setting ReadMode to 1541. Otherwise it branches on ModeOneRadio. In that mode,
' ComputeWeights builds normalized frequency weights, reweights grouped values, scores each group
' and fills ResultsGrid from a query. In the other mode, unless SourceComboBox holds one
' particular text, it applies percentages, runs cleanup statements and calls BuildResultGrid,
' which turns a queried table into a summary grid and highlights one column. AppState.ProbePath
' and ProbeLength serve as the argument and result slots for each helper call, so each value is
' read back before ProbePath is set again.
Partial Friend NotInheritable Class AnalysisForm
    Inherits Form

    ''' <summary>
    ''' Each gate follows one shape: set ProbePath, clear ProbeLength, call a helper, then read
    ''' ProbeLength back. A failing gate toggles the same two elements, sets ReadMode to 1541 and
    ''' returns, so a change to that reset must be made in all four abort paths.
    ''' </summary>
    Private Sub ValidateAndRun() Handles ActionButton.Click
        Dim elementName As String

        AppState.ProbePath = StringTable2.GetString(858540947)
        AppState.ProbeLength = Nothing
        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
        Dim n_Computations_max_columns As Integer = CInt(AppState.ProbeLength)  ' ----- numero max di colonne
        AppState.ProbePath = StringTable2.GetString(858541781)
        AppState.ProbeLength = Nothing
        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
        Dim n_Computations_max_elements As Integer = CInt(AppState.ProbeLength)  ' ----- numero max di occorrenze in matrix 
        ' CInt turns a ProbeLength left as Nothing into 0. The column count is then raised to 1,
        ' while an element count below 2 aborts. For example, 1 element shows the warning with "
        ' 1", since Str puts a leading space before non-negative numbers.
        If n_Computations_max_columns < 1 Then n_Computations_max_columns = 1
        If n_Computations_max_elements < 2 Then
            MsgBox(StringTable2.GetString(858540787) & Str(n_Computations_max_elements) & StringTable2.GetString(858540748), MsgBoxStyle.Exclamation, StringTable2.GetString(858396743))
            elementName = StringTable2.GetString(858435327)
            AppState.ToggleElement(elementName)
            elementName = StringTable2.GetString(858435247)
            AppState.ToggleElement(elementName)
            AppState.ReadMode = 1541
            Exit Sub
        End If
        '
        ' 29/06/2020 ---
        ' se le colonne sono meno di 50 vai avanti con conferma utente ..
        AppState.ProbePath = StringTable2.GetString(858541411)
        Dim originaltable As DataTable = AppState.GetTable(AppState.ProbePath)
        ' The total column count is the second field of the first row; an empty result makes
        ' Rows(0) throw before any prompt is shown.
        Dim ntotcols As Integer = CInt(originaltable.Rows(0).Item(1))
        '
        If ntotcols < 50 And n_Computations_max_elements < 5 Then
            ' The prompt appears only when both limits are under: 40 columns with 3 elements asks,
            ' while 40 columns with 5 elements, or 60 columns with 3, proceeds silently.
            Dim risp As Int16 = MsgBox(StringTable2.GetString(858541373) & Str(n_Computations_max_elements) & StringTable2.GetString(858541539), MsgBoxStyle.YesNo + MsgBoxStyle.Question, StringTable2.GetString(858396743))
            ' 6 is MsgBoxResult.Yes; any other answer takes the reset path.
            If risp <> 6 Then
                elementName = StringTable2.GetString(858435327)
                AppState.ToggleElement(elementName)
                elementName = StringTable2.GetString(858435247)
                AppState.ToggleElement(elementName)
                AppState.ReadMode = 1541
                Exit Sub
            End If
        End If
        ' Only one of the two reset elements is toggled before the statement runs; each later exit
        ' path toggles it again.
        elementName = StringTable2.GetString(858435247)
        AppState.ToggleElement(elementName)
        AppState.ProbePath = StringTable2.GetString(858541485)
        AppState.ExecuteSql(AppState.ProbePath)
        '
        'verifica numero di caratteri nella matrice
        AppState.ProbePath = StringTable2.GetString(858780187)
        AppState.ProbeLength = Nothing
        AppState.ReadOption(AppState.ProbePath, AppState.ProbeLength)
        ' This gate reads an option with ReadOption rather than counting rows, and shares its
        ' message with the row-count gate below.
        Dim minsize As Double = CDbl(AppState.ProbeLength)
        If minsize < 2 Then
            MsgBox(StringTable2.GetString(858541080), MsgBoxStyle.OkOnly)
            elementName = StringTable2.GetString(858435327)
            AppState.ToggleElement(elementName)
            elementName = StringTable2.GetString(858435247)
            AppState.ToggleElement(elementName)
            AppState.ReadMode = 1541
            Exit Sub
        End If
        '
        AppState.ProbePath = StringTable2.GetString(858538251)
        AppState.ProbeLength = Nothing
        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
        Dim selection As Double = CDbl(AppState.ProbeLength)
        If selection < 2 Then
            MsgBox(StringTable2.GetString(858541080), MsgBoxStyle.OkOnly)
            AppState.ReadMode = 1541
            '
            elementName = StringTable2.GetString(858435327)
            AppState.ToggleElement(elementName)
            elementName = StringTable2.GetString(858435247)
            AppState.ToggleElement(elementName)
            Exit Sub
        End If
        '
        If ModeOneRadio.Checked Then
            ' ComputeWeights fills ResultsGrid itself, so on this path BuildResultGrid, the
            ' cleanup statements and the final PositionMode and ReadMode updates are not reached.
            ComputeWeights()
            '
            elementName = StringTable2.GetString(858541942)
            AppState.ToggleElement(elementName)
            elementName = StringTable2.GetString(858435247)
            AppState.ToggleElement(elementName)
            elementName = StringTable2.GetString(858435327)
            AppState.ToggleElement(elementName)

        Else
            ' When the source text equals this stored string, the method toggles three elements
            ' and returns, skipping ApplyPercentages, cleanup and BuildResultGrid.
            If SourceComboBox.Text <> StringTable2.GetString(858540363) Then
                '
                ' 24/06/2020---
                '
                AppState.ReadMode = 9999
                ' ReadMode is 9999 only while ApplyPercentages runs with element 60 of
                ' AppState.Percentages. There is no Try, so an exception there leaves ReadMode at
                ' 9999.
                Me.ApplyPercentages(AppState.Percentages(60))
                AppState.ReadMode = Nothing
            Else
                elementName = StringTable2.GetString(858541942)
                AppState.ToggleElement(elementName)
                elementName = StringTable2.GetString(858435247)
                AppState.ToggleElement(elementName)
                elementName = StringTable2.GetString(858435327)
                AppState.ToggleElement(elementName)
                ' The condition always holds, so this branch always returns here.
                If 1 = 1 Then
                    Exit Sub
                End If
            End If
            '------------------------------
            elementName = StringTable2.GetString(858541942)
            AppState.ToggleElement(elementName)
            '
            ' elimina tmp files e work tables:
            AppState.ProbePath = StringTable2.GetString(858541889)
            ' The four cleanup statements run in this fixed order before BuildResultGrid, which
            ' reads its input with a fresh query.
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858541886)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858542079)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858541685)
            AppState.ExecuteSql(AppState.ProbePath)
            '
            elementName = StringTable2.GetString(858541942)
            AppState.ToggleElement(elementName)
            elementName = StringTable2.GetString(858435247)
            AppState.ToggleElement(elementName)
            elementName = StringTable2.GetString(858435327)
            AppState.ToggleElement(elementName)
            '
            BuildResultGrid()
            '
            AppState.PositionMode = 1
            '
            AppState.ReadMode = 0
        End If
    End Sub


    ''' <summary>
    ''' Builds an L2-normalized frequency vector indexed by term position. It then rescales per-row
    ''' values, grouped by a component id, with a log ratio, and normalizes each group. It scores
    ''' each group against the frequency vector and prints the scores. A final query fills
    ''' ResultsGrid, the track bar and the pattern box. Every array here is 1-based, and slot 0 is
    ''' allocated but left unused.
    ''' </summary>
    Private Sub ComputeWeights()
        '
        ' calcola pesi normalizzati
        Dim elementName As String

        AppState.ProbePath = StringTable2.GetString(858538386)
        Dim grFrequency_type_table As DataTable = AppState.GetTable(AppState.ProbePath)
        Dim nTERMSgrF As Integer = grFrequency_type_table.Rows.Count
        ' New Double(n) allocates indices 0..n, so row C of the table is stored at C + 1.
        Dim grFrequency_Fr As Double() = New Double(nTERMSgrF) {}

        Dim totVARSgrF As Single, index_grF As Integer, C_grC As Long

        For C_grC = 0 To grFrequency_type_table.Rows.Count - 1
            If IsDBNull(grFrequency_type_table.Rows(C_grC).Item(1)) Then
                ' DBNull frequencies become 0 and stay 0, because the divide below skips zero
                ' entries.
                grFrequency_Fr(C_grC + 1) = 0
            Else
                grFrequency_Fr(C_grC + 1) = CDbl(grFrequency_type_table.Rows(C_grC).Item(1))
                index_grF += grFrequency_Fr(C_grC + 1)
            End If
        Next C_grC

        Try
            For C_grC = 1 To nTERMSgrF
                ' The sum of squares is held in a Single before Math.Sqrt widens it to Double.
                totVARSgrF += grFrequency_Fr(C_grC) ^ 2
            Next C_grC
            For C_grC = 1 To nTERMSgrF
                If grFrequency_Fr(C_grC) <> 0 Then
                    ' Divides each nonzero entry by the vector length: frequencies 3 and 4 give
                    ' 25, length 5, and weights 0.6 and 0.8. An all-zero vector is never divided
                    ' and stays zero.
                    grFrequency_Fr(C_grC) = grFrequency_Fr(C_grC) / Math.Sqrt(totVARSgrF)
                End If
            Next C_grC


        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
        End Try
        '
        elementName = StringTable2.GetString(858406782)
        AppState.ToggleElement(elementName)

        Dim gggg As Integer = 2
        elementName = StringTable2.GetString(858385407)
        AppState.ToggleElement(elementName)
        '
        AppState.ProbePath = StringTable2.GetString(858385358)
        AppState.ExecuteSql(AppState.ProbePath)
        '
        AppState.ProbePath = StringTable2.GetString(858385079) & gggg & StringTable2.GetString(858385895)
        AppState.ExecuteSql(AppState.ProbePath)
        elementName = StringTable2.GetString(858434248)
        AppState.ToggleElement(elementName)
        '
        AppState.ProbePath = StringTable2.GetString(858385813)
        AppState.ExecuteSql(AppState.ProbePath)
        '
        AppState.ProbePath = StringTable2.GetString(858385496)
        AppState.ExecuteSql(AppState.ProbePath)
        '
        AppState.ProbePath = StringTable2.GetString(858385416)
        AppState.ExecuteSql(AppState.ProbePath)
        ' 
        AppState.ProbePath = StringTable2.GetString(858385654)
        Dim UDT As DataTable = AppState.GetTable(AppState.ProbePath)
        '
        AppState.ProbePath = StringTable2.GetString(858385538)
        Dim VDT As DataTable = AppState.GetTable(AppState.ProbePath)
        VDT.Columns.Add(StringTable2.GetString(858420900))
        For r As Long = 0 To VDT.Rows.Count - 1
            ' Numbers the rows 1..n in the order the query returned them before the table is
            ' printed.
            VDT.Rows(r).Item(StringTable2.GetString(858420900)) = r + 1
        Next r
        Dim caption As String = StringTable2.GetString(858434248)
        AppState.PrintTable(VDT, caption)
        '
        elementName = StringTable2.GetString(858406782)
        AppState.ToggleElement(elementName)
        '
        AppState.ProbePath = StringTable2.GetString(858386256)
        AppState.ExecuteSql(AppState.ProbePath)
        '
        elementName = StringTable2.GetString(858434248)
        AppState.ToggleElement(elementName)
        '
        Dim svdTable As DataTable
        AppState.ProbePath = StringTable2.GetString(858382650)
        svdTable = AppState.GetTable(AppState.ProbePath)
        ' The loop below uses column 0 of svdTable as a group id, column 1 as a term position that
        ' indexes bb_countVectorComponent and grFrequency_Fr, and column 2 as the value to
        ' reweight.
        Dim nSize As Long = svdTable.Rows.Count

        elementName = StringTable2.GetString(858385407)
        AppState.ToggleElement(elementName)
        Dim eigenVectorj() As Single, sigmaDtNormalized() As Single
        AppState.ProbePath = StringTable2.GetString(858385857)
        AppState.ProbeLength = Nothing
        AppState.ReadOption(AppState.ProbePath, AppState.ProbeLength)
        ' new_dimens is taken as the number of groups, so group ids in svdTable must lie in
        ' 1..new_dimens to land inside cc_first.
        Dim new_dimens As Long = CLng(AppState.ProbeLength)

        eigenVectorj = New Single(nSize) {}
        sigmaDtNormalized = New Single(nSize) {}

        Dim bb_countVectorComponent() As Integer, cc_first() As Integer
        ' One slot per term position 0..nTERMSgrF+1, counting how many svdTable rows name that
        ' position.
        ReDim bb_countVectorComponent(nTERMSgrF + 1)
        ReDim cc_first(new_dimens + 1)

        Try
            For C As Long = 0 To nSize - 1
                eigenVectorj(C + 1) = CSng(svdTable.Rows(C).Item(1))
                sigmaDtNormalized(C + 1) = CSng(svdTable.Rows(C).Item(2))
                ' A term position above nTERMSgrF+1 throws here. The Catch only shows the message,
                ' leaving the arrays filled up to that row.
                bb_countVectorComponent(CInt(svdTable.Rows(C).Item(1))) += 1

                ' cc_first stores the 1-based start row of each group, which requires each group
                ' id to form one contiguous run. For example, ids 1, 1, 2 give cc_first(1) = 1 and
                ' cc_first(2) = 3. Row 0 always sets slot 1, whatever its id.
                If C = 0 Then
                    cc_first(1) = 1
                ElseIf svdTable.Rows(C).Item(0) <> svdTable.Rows(C - 1).Item(0) Then
                    ' indicizza il primo elemento del componente
                    cc_first(CInt(svdTable.Rows(C).Item(0))) = C + 1
                End If

            Next C
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
        End Try
        '
        cc_first(new_dimens + 1) = nSize + 1
        Dim aView As String = StringTable2.GetString(858538177)
        '
        Dim nEigenVectorj As Integer = CInt(new_dimens)
        Dim eigenComp_Wr() As Single
        ReDim eigenComp_Wr(nEigenVectorj)
        Try
            For Wr As Integer = 1 To nEigenVectorj
                Dim j As Long
                For j = cc_first(Wr) To cc_first(Wr + 1) - 1
                    ' Scales each value by Log(groups / rows naming its term). With 4 groups and a
                    ' term named in 2 rows, the factor is Log(2) ≈ 0.693; a term named in all 4
                    ' rows gets Log(1) = 0. The / operator on two integers returns a Double, so
                    ' nothing is truncated.
                    sigmaDtNormalized(j) = sigmaDtNormalized(j) * Math.Log(nEigenVectorj / bb_countVectorComponent(CInt(eigenVectorj(j))))
                    eigenComp_Wr(Wr) += sigmaDtNormalized(j) ^ 2
                Next j
            Next Wr
            For Wr As Integer = 1 To nEigenVectorj
                Dim j As Long
                For j = cc_first(Wr) To cc_first(Wr + 1) - 1
                    ' Divides by each group's length. A group whose scaled values are all 0 gives
                    ' 0/0, which yields NaN rather than an exception.
                    sigmaDtNormalized(j) = sigmaDtNormalized(j) / Math.Sqrt(eigenComp_Wr(Wr))
                Next j
            Next Wr
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
        End Try

        Dim Sigma_Values_Dt() As Double
        ReDim Sigma_Values_Dt(nEigenVectorj)
        For Wr As Integer = 1 To nEigenVectorj
            Dim lv As New List(Of Double), pcval As New List(Of Double)

            ' Pairs each normalized value with the frequency weight of the same term position, so
            ' both lists have equal length and matching order.
            For DD As Integer = cc_first(Wr) To cc_first(Wr + 1) - 1
                lv.Add(sigmaDtNormalized(DD))
                pcval.Add(grFrequency_Fr(CInt(eigenVectorj(DD))))
            Next DD

            ' The score for group Wr comes from ReportBuilder.CosineSimilarity applied to the two
            ' lists.
            Dim centroide As Double = ReportBuilder.CosineSimilarity(lv, pcval)
            Sigma_Values_Dt(Wr) = centroide
        Next Wr
        '
        elementName = StringTable2.GetString(858538177)
        AppState.ToggleElement(elementName)
        AppState.ProbePath = StringTable2.GetString(858538199)
        AppState.ExecuteSql(AppState.ProbePath)

        Dim sigma_table As DataTable = New DataTable
        ' Column types are resolved at run time from stored type names through
        ' System.Type.GetType.
        sigma_table.Columns.Add(StringTable2.GetString(858538128), System.Type.GetType(StringTable2.GetString(858415280)))
        sigma_table.Columns.Add(StringTable2.GetString(858392315), System.Type.GetType(StringTable2.GetString(858440778)))
        For Wr As Integer = 1 To nEigenVectorj
            ' NaN scores, such as those from all-zero groups, are written as 0.
            If Double.IsNaN(Sigma_Values_Dt(Wr)) Then Sigma_Values_Dt(Wr) = 0.0#
            Dim row As DataRow = sigma_table.NewRow
            row.Item(StringTable2.GetString(858538128)) = Wr
            ' The score is stored as the string that Format produces with a stored pattern, not as
            ' a number.
            row.Item(StringTable2.GetString(858392315)) = Format(Sigma_Values_Dt(Wr), StringTable2.GetString(858393088))
            sigma_table.Rows.Add(row)
        Next

        AppState.PrintTable(sigma_table, aView)
        '
        elementName = StringTable2.GetString(858538140)
        AppState.ToggleElement(elementName)

        AppState.ProbePath = StringTable2.GetString(858538862)
        AppState.ExecuteSql(AppState.ProbePath)
        '
        elementName = StringTable2.GetString(858538177)
        AppState.ToggleElement(elementName)
        '
        elementName = StringTable2.GetString(858538753)
        AppState.ToggleElement(elementName)

        AppState.ProbePath = StringTable2.GetString(858538771)
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(858538559)
        Dim grFrequency_dataTable As DataTable = AppState.GetTable(AppState.ProbePath)
        ' The queried table needs at least three columns; they are renamed before binding so the
        ' grid shows these headers.
        grFrequency_dataTable.Columns(0).ColumnName = StringTable2.GetString(858417779)
        grFrequency_dataTable.Columns(1).ColumnName = StringTable2.GetString(858539379)
        grFrequency_dataTable.Columns(2).ColumnName = StringTable2.GetString(858539388)
        ' DataSource is cleared first because a data-bound DataGridView throws on Rows.Clear.
        ResultsGrid.DataSource = Nothing
        ResultsGrid.Rows.Clear()
        ResultsGrid.Visible = True
        ResultsGrid.DataSource = grFrequency_dataTable
        ResultsGrid.Columns(2).Width = 1200
        ResultsGrid.Refresh()

        ' Only the first row drives the display: its second field times 100 sets the track bar, so
        ' 0.42 gives 42. A value below 0.5 selects YellowGreen with scheme 29, otherwise Orange
        ' with scheme 21. An empty result makes Rows(0) throw.
        SpecificityTrackBar.TrackBarElement.Value = CInt(grFrequency_dataTable.Rows(0).Item(1) * 100)
        PatternTextBox.Text = StringTable2.GetString(858539352) & Str(grFrequency_dataTable.Rows(0).Item(0))
        If grFrequency_dataTable.Rows(0).Item(1) < 0.5 Then
            PatternTextBox.BackColor = Color.YellowGreen
            SpecificityTrackBar.Palette.Scheme = CType(29, Nevron.UI.WinForm.Controls.ColorScheme)
        Else
            PatternTextBox.BackColor = Color.Orange
            SpecificityTrackBar.Palette.Scheme = CType(21, Nevron.UI.WinForm.Controls.ColorScheme)
        End If
        '
        elementName = StringTable2.GetString(858538140)
        ' Each of these six elements was toggled earlier in this method; they are toggled once
        ' more before returning.
        AppState.ToggleElement(elementName)
        elementName = StringTable2.GetString(858538753)
        AppState.ToggleElement(elementName)
        elementName = StringTable2.GetString(858406782)
        AppState.ToggleElement(elementName)

        elementName = StringTable2.GetString(858434248)
        AppState.ToggleElement(elementName)
        elementName = StringTable2.GetString(858385407)
        AppState.ToggleElement(elementName)
        '
    End Sub


    ''' <summary>
    ''' Builds ResultsGrid from one queried table, excluding its first and last columns. When
    ''' ScopeFileRadio is checked, it shows three rows derived from distances; otherwise it shows
    ''' one kernel-weight row reduced to a single 1. It then highlights and scrolls to column jMax,
    ''' sets the track bar and pattern box, and ends the progress display.
    ''' </summary>
    Private Sub BuildResultGrid()
        '
        ' popola il grid
        AppState.ProbePath = StringTable2.GetString(858539304)
        Dim GridDeltaTable As DataTable = AppState.GetTable(AppState.ProbePath)
        '
        Dim nc As Integer = GridDeltaTable.Columns.Count
        '
        ' qui inserisce i columnNames della table in transpositionArray
        Dim transpositionArray() As String
        ' Slot j holds the name of table column j for j in 1..nc-2, which matches grid column j
        ' once the label column sits at position 0. Slots 0 and nc-1 stay Nothing.
        ReDim transpositionArray(nc - 1)
        '18/03/2020
        For i As Integer = 1 To nc - 2
            transpositionArray(i) = GridDeltaTable.Columns(i).ColumnName
        Next i
        '
        Dim preArray As Double(,) = New Double(nc, nc) {}
        Dim delta_matrix As Double(,) = New Double(nc, nc) {}

        Dim immediate_Vprime_ids As Double() = New Double(nc - 1) {}
        '      
        Dim writeMatrix As Boolean = True
        ' writeMatrix is passed to both helpers and is False only when SourceComboBox shows this
        ' stored string.
        If SourceComboBox.Text = StringTable2.GetString(858540363) Then
            writeMatrix = False
        End If
        '
        If ScopeFileRadio.Checked Then
            ' Arrays are reference types, so the helper can fill delta_matrix and preArray in
            ' place; only their row nc-1 is read below.
            ReportBuilder.ComputeDistanceMatrix(GridDeltaTable, delta_matrix, preArray, writeMatrix)
        Else
            AppState.ProbePath = StringTable2.GetString(858539304)
            Dim df As DataTable = AppState.GetTable(AppState.ProbePath)
            ' The kernel branch runs the same query again for its own table. The helper fills
            ' immediate_Vprime_ids, of which slots 1..nc-2 are used.
            ReportBuilder.ComputeKernelWeights(df, immediate_Vprime_ids, writeMatrix)
        End If
        '
        Dim diff_DSTable As New DataTable()
        ' The sentinels lie outside the expected range so the first value replaces them. If nc is
        ' 2 or less, no loop runs and jMax stays 0, which highlights the label column.
        Dim maxDiff As Single = -99999, minDiff As Single = 99999, doneautomatic As Boolean = False,
            jMax As Integer, jMin As Integer

        If ScopeFileRadio.Checked Then
            Dim long_as_array As Integer = nc - 1
            Dim mean_specificity As Double() = New Double(long_as_array) {}, sum_specificity As Double
            For j As Integer = 1 To long_as_array - 1
                ' Applies a softmax with factor 10 over the last row of delta_matrix: values 0.1
                ' and 0.2 give e^1 ≈ 2.718 and e^2 ≈ 7.389, which become shares of about 0.269 and
                ' 0.731 after the divide.
                mean_specificity(j) = Math.Exp(delta_matrix(long_as_array, j) * 10)
                sum_specificity += mean_specificity(j)
            Next j
            For j As Integer = 1 To long_as_array - 1
                mean_specificity(j) = mean_specificity(j) / sum_specificity
                ' Rounds by formatting with a stored pattern and parsing back with CDbl, both in
                ' the current culture.
                mean_specificity(j) = CDbl(Format(mean_specificity(j), StringTable2.GetString(858392567)))
            Next j

            Dim yes_or_no As Object(,)
            ReDim yes_or_no(2, long_as_array)

            For j As Integer = 1 To long_as_array - 1

                ' Rows 1 and 2 of yes_or_no hold formatted strings, which the comparisons below
                ' turn back into numbers through late binding.
                yes_or_no(1, j) = Format(delta_matrix(long_as_array, j), StringTable2.GetString(858392567))
                yes_or_no(2, j) = Format(preArray(long_as_array, j), StringTable2.GetString(858392567))

                ' Only a strictly larger value moves jMax, so ties keep the first column; jMin
                ' likewise keeps the first smallest preArray value.
                If yes_or_no(1, j) > maxDiff Then
                    maxDiff = CSng(yes_or_no(1, j))
                    jMax = j
                End If
                If yes_or_no(2, j) < minDiff Then
                    minDiff = CSng(yes_or_no(2, j))
                    jMin = j
                End If
            Next j

            Dim sign_table As String() = New String(3) {}
            sign_table(1) = StringTable2.GetString(858539492)
            sign_table(2) = StringTable2.GetString(858539516)
            sign_table(3) = StringTable2.GetString(858539477)

            ' Column 0 holds the row labels from sign_table. The three rows show delta values,
            ' preArray values and softmax shares for each middle column.
            diff_DSTable.Columns.Add(StringTable2.GetString(858415348))
            For j As Integer = 1 To long_as_array - 1
                diff_DSTable.Columns.Add(transpositionArray(j))
            Next j
            Dim row As DataRow
            For i As Integer = 1 To 3
                row = diff_DSTable.NewRow()
                row.Item(StringTable2.GetString(858415348)) = sign_table(i)
                For j As Integer = 1 To long_as_array - 1
                    If i < 3 Then
                        row.Item(transpositionArray(j)) = yes_or_no(i, j)
                    Else
                        row.Item(transpositionArray(j)) = mean_specificity(j)
                    End If
                Next j
                diff_DSTable.Rows.Add(row)
            Next

        Else
            Dim maxRow As Single = -999999999, indexMax As Integer = 0

            ' Keeps the first strictly largest kernel weight; the next loop turns the weights into
            ' a single 1, so 0.2, 0.7, 0.7 becomes 0, 1, 0. If no weight beats the sentinel,
            ' indexMax stays 0 and every entry becomes 0.
            For j As Integer = 1 To nc - 2
                ' calcola il max e assegna la colonna corrispondente al max
                If immediate_Vprime_ids(j) > maxRow Then
                    maxRow = CSng(immediate_Vprime_ids(j))
                    indexMax = j
                End If
            Next j
            For j As Integer = 1 To nc - 2
                If j = indexMax Then
                    immediate_Vprime_ids(j) = 1.0#
                Else
                    immediate_Vprime_ids(j) = 0.0#
                End If
            Next j
            Dim nterms_deltaRows As Integer = nc - 1
            diff_DSTable.Columns.Add(StringTable2.GetString(858415348))
            For i As Integer = 1 To nterms_deltaRows - 1
                diff_DSTable.Columns.Add(transpositionArray(i))
            Next i

            Dim rowDelta As DataRow = diff_DSTable.NewRow()
            rowDelta.Item(StringTable2.GetString(858415348)) = StringTable2.GetString(858539437)
            For j As Integer = 1 To nterms_deltaRows - 1
                rowDelta.Item(transpositionArray(j)) = immediate_Vprime_ids(j)
            Next j
            diff_DSTable.Rows.Add(rowDelta)
            ' trova max e min
            For j As Integer = 1 To nterms_deltaRows - 1
                If immediate_Vprime_ids(j) > maxDiff Then
                    maxDiff = CSng(immediate_Vprime_ids(j))
                    jMax = j
                End If
                If immediate_Vprime_ids(j) < minDiff Then
                    minDiff = CSng(immediate_Vprime_ids(j))
                    jMin = j
                End If
            Next j
            ' doneautomatic is set only here and unconditionally, so this branch always takes the
            ' doneautomatic = True side below.
            doneautomatic = True
            PatternTextBox.Text = transpositionArray(jMax)
        End If
        '
        ResultsGrid.DataSource = Nothing
        ResultsGrid.Rows.Clear()
        ResultsGrid.Visible = True
        ' Uses the same unbind-then-clear order as ComputeWeights before binding the new table.
        ResultsGrid.DataSource = diff_DSTable

        ' The label column gets 1.5/5 of the grid width, so a 500-pixel grid gives 150.
        ResultsGrid.Columns(0).Width = CInt(ResultsGrid.Width * 1.5 / 5)
        For i As Integer = 1 To ResultsGrid.ColumnCount - 1
            ResultsGrid.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Next

        ' jMax indexes the grid directly because column 0 is the label column and column j shows
        ' middle column j.
        ResultsGrid.Columns(jMax).DefaultCellStyle.BackColor = Color.YellowGreen

        ' Both branches add at least one row, so Rows(0) exists.
        ResultsGrid.Rows(0).Cells(jMax).Selected = True

        ResultsGrid.Columns(0).Frozen = True

        If ScopeFileRadio.Checked Then
            ' Scrolls right by 20 pixels per column index, so jMax = 4 adds 80.
            ResultsGrid.HorizontalScrollingOffset += jMax * 20
            '
        Else
            If doneautomatic Then
                ResultsGrid.HorizontalScrollingOffset += (jMax * 20)
            End If
        End If
        '
        If ScopeFileRadio.Checked Then
            SpecificityTrackBar.Visible = True
            SpecificityTrackBar.TrackBarElement.Value = CInt(maxDiff * 100)
            ' The track bar shows maxDiff times 100, so 0.37 gives 37. The pattern box and colors
            ' change only when the largest delta and the smallest preArray fall on the same
            ' column; otherwise the box keeps its earlier text.
            If jMax = jMin Then
                PatternTextBox.Text = transpositionArray(jMin)
                If maxDiff < 0.5 Then
                    PatternTextBox.BackColor = Color.YellowGreen
                    SpecificityTrackBar.Palette.Scheme = CType(29, Nevron.UI.WinForm.Controls.ColorScheme)
                Else
                    PatternTextBox.BackColor = Color.Orange
                    SpecificityTrackBar.Palette.Scheme = CType(21, Nevron.UI.WinForm.Controls.ColorScheme)
                End If
            End If
        Else
            ' With doneautomatic always True in this branch, the disabled track bar shows 100 and
            ' the pattern box turns Orange; both color cases use scheme 29.
            SpecificityTrackBar.Enabled = False
            If doneautomatic Then
                SpecificityTrackBar.TrackBarElement.Value = 100
            Else
                SpecificityTrackBar.TrackBarElement.Value = 1
            End If
            If doneautomatic = False Then
                PatternTextBox.BackColor = Color.YellowGreen
                SpecificityTrackBar.Palette.Scheme = CType(29, Nevron.UI.WinForm.Controls.ColorScheme)
            Else
                PatternTextBox.BackColor = Color.Orange
                SpecificityTrackBar.Palette.Scheme = CType(29, Nevron.UI.WinForm.Controls.ColorScheme)
            End If

        End If
        '
        ScanProgress.Properties.Value = 100
        ' The progress display ends only after the grid is filled; ValidateAndRun then sets
        ' PositionMode and ReadMode.
        RefreshTimer.Stop()
        ScanProgress.Properties.Text = String.Empty
        ScanProgress.Refresh()
        ScanProgress.Enabled = False
        Dim elementName As String = StringTable2.GetString(858306779)
        AppState.ToggleElement(elementName)
        '
    End Sub


End Class
