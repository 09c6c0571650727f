' Counts first-order transitions in a coded sequence: each pair of neighbouring codes adds one to
' a square matrix. That matrix then becomes row and column profiles, counts of distinct neighbours
' per code, and ratios. Results go out as fixed-width text on VB file channels 1 and 2, and as
' DataTables passed to AppState.ExportTableToFile. The sequence length and the number of codes
' come from AppState.ReadStoredCount, not from the arrays passed in, so the stored counts must
' match what the caller supplies. All loops start at index 1, so element 0 of every array is left
' unused.
Option Strict Off
Option Explicit On

Partial Module ReportBuilder

    ''' <summary>
    ''' xIntMatr holds codes 1..dimens at positions 1..seqLength, and xStrArray holds one label per
    ''' code at the same index. Both are ByRef, and labels in xStrArray are swapped and swapped back
    ''' during the pair listing. Matrices are sized from xStrArray.Length, so dimens must not exceed
    ''' it, while sequence and predFreq cap seqLength at 3000000.
    ''' </summary>
    Public Sub ComputeContingencyTables(ByRef xIntMatr() As Integer, ByRef xStrArray() As String)
        ' ====================================================================
        Dim blankLimit As Integer
        Dim ratioYX() As Single
        Dim blankFound As Integer
        Dim selfShare() As Single
        Dim obsXY(,), obsYX(,) As Single
        Dim shareXY(), shareYX() As Single
        Dim dtProfXY, dtProfYX, dtPairs As DataTable
        Dim i, j, k, l As Integer
        Dim nameXY, nameYX, namePairs As String
        Dim seqLength, seqLast As Integer
        Dim reportPath, matrixPath As String
        Dim dimens, dimensUsed As Integer

        Dim wordCount As Integer = xStrArray.Length
        ReDim obsXY(wordCount, wordCount)
        ReDim obsYX(wordCount, wordCount)
        Dim predFreq(), sequence() As Single
        Dim freqMatrix(wordCount, wordCount) As Single
        Dim profXY(,) As Single
        Dim rowTotals(wordCount) As Single
        Dim colTotals(wordCount) As Single
        ReDim sequence(3000000)
        ReDim profXY(wordCount, wordCount)
        Dim distinctYX() As Single
        Dim distinctXY(wordCount) As Single
        ReDim distinctYX(wordCount)
        ReDim shareXY(wordCount)
        ReDim shareYX(wordCount)
        ReDim ratioYX(wordCount)
        ReDim predFreq(3000000)

        ' The shared AppState.StoredCount field is reset to 0 before each read. The first read
        ' gives the sequence length and the second gives the number of codes (dimens).
        AppState.ProbePath = StringTable2.GetString(857990890)
        AppState.StoredCount = 0
        AppState.ReadStoredCount(AppState.ProbePath, AppState.StoredCount)
        seqLength = CInt(AppState.StoredCount)
        AppState.ProbePath = StringTable2.GetString(857990865)
        AppState.StoredCount = 0
        AppState.ReadStoredCount(AppState.ProbePath, AppState.StoredCount)
        dimens = CInt(AppState.StoredCount)

        Dim fld1, fld2, fld3, fld4, fld5, fld6, fld7, fld8 As String
        Dim dtSummary As DataTable
        Dim grandTotal As Single
        Dim drSummary As System.Data.DataRow
        Dim valueXY As Single
        Dim drXY As System.Data.DataRow
        Dim valueYX As Single
        Dim drYX, drPairsA, drPairsB As System.Data.DataRow

        ' Channel 2 is closed before it is opened. It carries the per-code summary report until
        ' that report is finished.
        FileClose(2)
        reportPath = AppState.WorkFolder & StringTable2.GetString(858565850) & AppState.ProfileName & StringTable2.GetString(857990784)
        FileOpen(2, reportPath, Microsoft.VisualBasic.OpenMode.Output)

        For i = 1 To seqLength
            sequence(i) = xIntMatr(i)
        Next

        seqLast = seqLength

        For i = 1 To dimens
            predFreq(i) = 0
            For j = 1 To dimens
                freqMatrix(i, j) = 0
            Next
        Next

        ' Pairs are taken for positions 2 to seqLength; with seqLength 5, the pairs ending at
        ' positions 2, 3, 4 and 5 are counted.
        For i = 2 To seqLast
            ' The row is the current code and the column is the code just before it, so
            ' freqMatrix(a, b) counts steps where b is followed by a. For the sequence 1, 2, 1
            ' this gives freqMatrix(2, 1) = 1 and freqMatrix(1, 2) = 1. A code above wordCount
            ' throws IndexOutOfRangeException.
            freqMatrix(CInt(sequence(i)), CInt(sequence(i - 1))) = freqMatrix(CInt(sequence(i)), CInt(sequence(i - 1))) + 1
            ' Each code's appearances in the preceding position are counted, so predFreq(b) equals
            ' the sum of column b of freqMatrix.
            predFreq(CInt(sequence(i - 1))) = predFreq(CInt(sequence(i - 1))) + 1
        Next

        For i = 1 To dimens
            For j = 1 To dimens
                ' obsXY keeps the raw counts, because freqMatrix is later overwritten with a
                ' column profile.
                obsXY(i, j) = freqMatrix(i, j)
            Next
        Next

        matrixPath = AppState.WorkFolder & StringTable2.GetString(858565850) & AppState.ProfileName & StringTable2.GetString(857990806)
        FileClose(1)

        dimensUsed = dimens
        ' Unless NullsOption is 1, the last code is dropped from the matrix file and from the
        ' distinct-neighbour counts. Totals and profiles below still run to dimens.
        If AppState.NullsOption <> 1 Then dimensUsed = dimens - 1

        ' The text matrix is written only when there are at most 1000 codes.
        If dimens <= 1000 Then
            FileClose(1)
            FileOpen(1, matrixPath, Microsoft.VisualBasic.OpenMode.Output)
            Print(1, StringTable2.GetString(858387276))
            For i = 1 To dimensUsed
                ' Labels equal to StringTable2 entry 857995634 are left out of the header line.
                If xStrArray(i) <> StringTable2.GetString(857995634) Then
                    Print(1, xStrArray(i) & StringTable2.GetString(858451712))
                End If
            Next
            PrintLine(1, "")

            blankFound = 0
            For i = 1 To dimensUsed
                If xStrArray(i) = StringTable2.GetString(857995634) Then
                    blankFound = 1
                    ' If that label occurs anywhere in 1..dimensUsed, the last row and column are
                    ' cut from the printed grid, whatever position the label actually holds.
                    blankLimit = dimensUsed - 1
                End If
            Next

            For i = 1 To dimensUsed
                If blankFound = 1 And i > blankLimit Then Exit For
                If xStrArray(i) <> StringTable2.GetString(857995634) Then
                    Print(1, xStrArray(i) & StringTable2.GetString(858451712))
                End If
                For j = 1 To dimensUsed
                    If blankFound = 1 And j > blankLimit Then Exit For
                    If Not AppState.KeepDiagonal Then
                        ' Zeroing the diagonal changes obsXY itself, so self-transitions are gone
                        ' from every later total, profile and table, not only from this file.
                        If i = j Then obsXY(i, j) = 0
                    End If
                    ' obsXY(j, i) is printed at row i, column j. Each printed row is therefore a
                    ' preceding code, and its columns are the codes that followed it.
                    Print(1, Str(obsXY(j, i)) & StringTable2.GetString(858451712))
                Next
                PrintLine(1, "")
            Next
            FileClose(1)
        End If

        For i = 1 To dimensUsed
            For j = 1 To dimensUsed
                If Not AppState.KeepDiagonal Then
                    If i = j Then obsXY(i, j) = 0
                End If
                ' shareXY(i) counts the distinct predecessors of code i within 1..dimensUsed. The
                ' diagonal is zeroed again here because the print loop may have stopped early or
                ' not run at all.
                If obsXY(i, j) <> 0 Then shareXY(i) = shareXY(i) + 1
            Next
        Next

        For j = 1 To dimensUsed
            For i = 1 To dimensUsed
                If Not AppState.KeepDiagonal Then
                    If i = j Then obsXY(i, j) = 0
                End If
                ' shareYX(i) counts the distinct successors of code i, that is, the nonzero cells
                ' obsXY(j, i) in column i.
                If obsXY(j, i) <> 0 Then shareYX(i) = shareYX(i) + 1
            Next
        Next

        grandTotal = 0
        For i = 1 To dimens
            rowTotals(i) = 0
            distinctXY(i) = dimens
            For j = 1 To dimens
                grandTotal = grandTotal + obsXY(i, j)
                rowTotals(i) = rowTotals(i) + obsXY(i, j)
                ' distinctXY starts at dimens and loses one for each empty cell, so it ends as the
                ' number of nonzero cells in the row over all dimens codes.
                If obsXY(i, j) < 1 Then distinctXY(i) = distinctXY(i) - 1
            Next
            ' An empty row gets total 1 so that the profile division below yields zeros instead of
            ' NaN. Its distinct count is set to 1.
            If rowTotals(i) = 0 Then
                rowTotals(i) = 1
                distinctXY(i) = 1
            End If
        Next

        For i = 1 To dimens
            For j = 1 To dimens
                ' Each nonempty row of profXY sums to 1: row i gives each predecessor's share of
                ' all steps into i. For example, counts 3 and 1 become 0.75 and 0.25.
                profXY(i, j) = obsXY(i, j) / rowTotals(i)
            Next
        Next

        For i = 1 To dimens
            For j = 1 To dimens
                obsYX(j, i) = obsXY(i, j)
            Next
        Next

        grandTotal = 0
        For i = 1 To dimens
            distinctYX(i) = dimens
            For j = 1 To dimens
                grandTotal = grandTotal + obsXY(i, j)
                ' colTotals(i) is column i of obsXY, the number of times code i was the preceding
                ' code. It accumulates from the zeros of its declaration.
                colTotals(i) = colTotals(i) + obsYX(i, j)
                If obsYX(i, j) < 1 Then distinctYX(i) = distinctYX(i) - 1
            Next
            If colTotals(i) = 0 Then
                colTotals(i) = 1
                distinctYX(i) = 1
            End If
        Next

        For i = 1 To dimens
            For j = 1 To dimens
                ' freqMatrix(i, j) becomes the share of steps leaving i that went to j. The raw
                ' counts it held are lost here.
                freqMatrix(i, j) = obsYX(i, j) / colTotals(i)
            Next
        Next

        For i = 1 To dimensUsed
            ' For codes 1..dimensUsed, the distinct counts are replaced by the diagonal-free
            ' counts. When NullsOption <> 1, the last code keeps the value from the loops above.
            distinctXY(i) = shareXY(i)
            distinctYX(i) = shareYX(i)
            ' Dividing by dimensUsed - 1, the number of other codes, turns a count into a
            ' fraction: 2 predecessors among 5 codes give 0.5. With dimensUsed 1 the Single
            ' division gives Infinity or NaN, not an exception.
            shareXY(i) = shareXY(i) / (dimensUsed - 1)
            shareYX(i) = shareYX(i) / (dimensUsed - 1)
            If shareXY(i) <> 0 Then
                ' For example, a successor share of 0.25 over a predecessor share of 0.5 gives
                ' 0.5. A code with no predecessors gets 0.
                ratioYX(i) = shareYX(i) / shareXY(i)
            Else
                ratioYX(i) = 0
            End If
        Next

        ReDim selfShare(wordCount)
        For i = 1 To dimens
            ' selfShare is computed only when the last code carries the StringTable2 entry
            ' 857995634 label; otherwise every code gets 1.
            If xStrArray(dimens) = StringTable2.GetString(857995634) Then
                ' obsYX(dimens, i) equals obsXY(i, dimens), so both directions of steps between i
                ' and the last code are removed from twice the row total. For example, a row total
                ' of 10 with 2 and 3 such steps gives (20 - 5) / 20 = 0.75.
                selfShare(i) = (rowTotals(i) * 2 - (obsXY(dimens, i) + obsYX(dimens, i))) / (rowTotals(i) * 2)
                ' These caps run inside the loop. When dimens > 1, later iterations, including i =
                ' dimens, and the summary below see the capped values.
                If rowTotals(dimens) > 50000 Then rowTotals(dimens) = 100000000.0F
                If shareXY(dimens) > 500000 Then shareXY(dimens) = 100000000.0F
                If shareYX(dimens) > 500000 Then shareYX(dimens) = 100000000.0F
            Else
                selfShare(i) = 1
            End If
        Next

        dtSummary = New DataTable
        ' Each code gets one row holding its label, its row total, two distinct-neighbour counts
        ' and five values rounded to 4 places. Column types are resolved by name through
        ' System.Type.GetType.
        dtSummary.Columns.Add(StringTable2.GetString(858475724), System.Type.GetType(StringTable2.GetString(858415303)))
        dtSummary.Columns.Add(StringTable2.GetString(858616658), System.Type.GetType(StringTable2.GetString(858415280)))
        dtSummary.Columns.Add(StringTable2.GetString(857995646), System.Type.GetType(StringTable2.GetString(858415280)))
        dtSummary.Columns.Add(StringTable2.GetString(858424259), System.Type.GetType(StringTable2.GetString(858415280)))
        dtSummary.Columns.Add(StringTable2.GetString(857995589), System.Type.GetType(StringTable2.GetString(858440778)))
        dtSummary.Columns.Add(StringTable2.GetString(857995604), System.Type.GetType(StringTable2.GetString(858440778)))
        dtSummary.Columns.Add(StringTable2.GetString(857995556), System.Type.GetType(StringTable2.GetString(858440778)))
        dtSummary.Columns.Add(StringTable2.GetString(857995574), System.Type.GetType(StringTable2.GetString(858440778)))
        dtSummary.Columns.Add(StringTable2.GetString(858475988), System.Type.GetType(StringTable2.GetString(858440778)))

        For i = 1 To dimens
            drSummary = dtSummary.NewRow()
            drSummary(StringTable2.GetString(858475724)) = xStrArray(i)
            drSummary(StringTable2.GetString(858616658)) = rowTotals(i)
            drSummary(StringTable2.GetString(857995646)) = distinctXY(i)
            drSummary(StringTable2.GetString(858424259)) = distinctYX(i)
            drSummary(StringTable2.GetString(857995589)) = Math.Round(shareXY(i), 4)
            drSummary(StringTable2.GetString(857995604)) = Math.Round(shareYX(i), 4)
            drSummary(StringTable2.GetString(857995556)) = Math.Round(ratioYX(i), 4)
            drSummary(StringTable2.GetString(857995574)) = Math.Round(selfShare(i), 4)
            ' Both distinct counts are combined over dimens - 1: 2 predecessors and 3 successors
            ' among 6 codes give (2 + 3) / 5 = 1.
            drSummary(StringTable2.GetString(858475988)) = Math.Round((distinctXY(i) + distinctYX(i)) / (dimens - 1), 4)
            dtSummary.Rows.Add(drSummary)
        Next

        ' As with every exported table here, the output is reset and registered before
        ' ExportTableToFile is called.
        AppState.ResetOutput(StringTable2.GetString(858434880))
        AppState.ProbePath = StringTable2.GetString(857995521)
        AppState.RegisterOutput(AppState.ProbePath)
        AppState.TableName = StringTable2.GetString(858434880)
        AppState.ExportTableToFile(dtSummary, AppState.TableName)

        PrintLine(2, StringTable2.GetString(857995376))
        PrintLine(2, StringTable2.GetString(858397869))
        PrintLine(2, StringTable2.GetString(857995348))
        PrintLine(2, StringTable2.GetString(857995295))

        For i = 1 To dimens
            ' Right(padding & value, n) right-aligns each value in a field n characters wide.
            ' Longer text loses characters from the left.
            fld1 = Right(StringTable2.GetString(857995431) & Str(i), 6)
            fld2 = Right(StringTable2.GetString(857995440) & Str(rowTotals(i)), 8)
            fld3 = Right(StringTable2.GetString(858393920) & Format(shareXY(i), StringTable2.GetString(858392567)), 9)
            fld4 = Right(StringTable2.GetString(858393920) & Format(shareYX(i), StringTable2.GetString(858392567)), 9)
            fld5 = Right(StringTable2.GetString(857995440) & Format(ratioYX(i), StringTable2.GetString(858392567)), 8)
            fld6 = Right(StringTable2.GetString(857995440) & Str(distinctXY(i)), 8)
            fld7 = Right(StringTable2.GetString(857995440) & Str(distinctYX(i)), 8)
            fld8 = Right(StringTable2.GetString(858393920) & Format(selfShare(i), StringTable2.GetString(858392567)), 8)
            ' Fields are printed as index, total, the two distinct counts, the two shares, ratio
            ' and selfShare, which is not fld-number order.
            PrintLine(2, fld1 & fld2 & fld6 & fld7 & fld3 & fld4 & fld5 & fld8)
        Next

        PrintLine(2, StringTable2.GetString(858397869))
        FileClose(2)

        AppState.ResetOutput(StringTable2.GetString(858434198))
        AppState.ResetOutput(StringTable2.GetString(858434236))
        AppState.ProbePath = StringTable2.GetString(857995395)
        AppState.RegisterOutput(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(858747203)
        AppState.RegisterOutput(AppState.ProbePath)

        FileClose(2)
        ' Channel 2 is reopened on a new file for the row-profile listing.
        FileOpen(2, AppState.WorkFolder & StringTable2.GetString(857996112), Microsoft.VisualBasic.OpenMode.Output)
        PrintLine(2, StringTable2.GetString(857996084))

        For k = 1 To dimens
            colTotals(k) = 0
        Next

        For k = 1 To dimens
            For l = 1 To dimens
                ' colTotals is reused for the row sums of profXY. Nonempty rows already sum to
                ' about 1, and empty rows get 1 to avoid division by zero.
                colTotals(k) = colTotals(k) + profXY(k, l)
            Next
            If colTotals(k) = 0 Then colTotals(k) = 1
        Next

        dtProfXY = New DataTable
        dtProfXY.Columns.Add(StringTable2.GetString(858747108), System.Type.GetType(StringTable2.GetString(858415280)))
        dtProfXY.Columns.Add(StringTable2.GetString(858747120), System.Type.GetType(StringTable2.GetString(858415280)))
        dtProfXY.Columns.Add(StringTable2.GetString(858747074), System.Type.GetType(StringTable2.GetString(858440778)))

        For i = 1 To dimens
            For j = 1 To dimens
                ' valueXY is profXY(j, i) renormalised: among steps into j, the share that came
                ' from i. Cells that are zero, or whose code on either side carries the
                ' StringTable2 entry 857995634 label, are left out of both the table and the file.
                valueXY = profXY(j, i) / colTotals(j)
                ' fld2 is formatted for every cell, but it is printed only alongside a kept row.
                fld2 = Right(StringTable2.GetString(857996048) & Format(profXY(j, i) / colTotals(j), StringTable2.GetString(858392567)), 10)
                If valueXY <> 0 And xStrArray(i) <> StringTable2.GetString(857995634) And xStrArray(j) <> StringTable2.GetString(857995634) Then
                    drXY = dtProfXY.NewRow()
                    drXY(StringTable2.GetString(858747108)) = i
                    drXY(StringTable2.GetString(858747120)) = j
                    drXY(StringTable2.GetString(858747074)) = Math.Round(valueXY, 4)
                    dtProfXY.Rows.Add(drXY)
                    Print(2, xStrArray(i) & StringTable2.GetString(858392765) & xStrArray(j) & StringTable2.GetString(858392765))
                    PrintLine(2, fld2)
                End If
            Next
        Next

        nameXY = StringTable2.GetString(858434198)
        AppState.ExportTableToFile(dtProfXY, nameXY)

        FileClose(2)
        FileOpen(2, AppState.WorkFolder & StringTable2.GetString(857996257), Microsoft.VisualBasic.OpenMode.Output)
        PrintLine(2, StringTable2.GetString(857996231))

        For k = 1 To dimens
            colTotals(k) = 0
        Next

        For k = 1 To dimens
            For l = 1 To dimens
                ' The same renormalisation is applied to the column profile now held in
                ' freqMatrix.
                colTotals(k) = colTotals(k) + freqMatrix(k, l)
            Next
            If colTotals(k) = 0 Then colTotals(k) = 1
        Next

        dtProfYX = New DataTable
        dtProfYX.Columns.Add(StringTable2.GetString(858747108), System.Type.GetType(StringTable2.GetString(858415280)))
        dtProfYX.Columns.Add(StringTable2.GetString(858747120), System.Type.GetType(StringTable2.GetString(858415280)))
        dtProfYX.Columns.Add(StringTable2.GetString(858747074), System.Type.GetType(StringTable2.GetString(858440778)))

        For i = 1 To dimens
            For j = 1 To dimens
                ' valueYX is the share of steps leaving j that went to i.
                valueYX = freqMatrix(j, i) / colTotals(j)
                fld2 = Right(StringTable2.GetString(857996048) & Format(freqMatrix(j, i) / colTotals(j), StringTable2.GetString(858392567)), 10)
                If valueYX <> 0 And xStrArray(i) <> StringTable2.GetString(857995634) And xStrArray(j) <> StringTable2.GetString(857995634) Then
                    drYX = dtProfYX.NewRow()
                    drYX(StringTable2.GetString(858747108)) = i
                    drYX(StringTable2.GetString(858747120)) = j
                    drYX(StringTable2.GetString(858747074)) = Math.Round(valueYX, 4)
                    dtProfYX.Rows.Add(drYX)
                    Print(2, xStrArray(i) & StringTable2.GetString(858392765) & xStrArray(j) & StringTable2.GetString(858392765))
                    PrintLine(2, fld2)
                End If
            Next
        Next

        nameYX = StringTable2.GetString(858434236)
        AppState.ExportTableToFile(dtProfYX, nameYX)

        AppState.ResetOutput(StringTable2.GetString(858434850))
        AppState.ProbePath = StringTable2.GetString(857996253)
        AppState.RegisterOutput(AppState.ProbePath)

        FileClose(2)
        FileClose(2)

        dtPairs = New DataTable
        ' These columns are added without a type, so they take the DataTable default, String.
        dtPairs.Columns.Add(StringTable2.GetString(858747108))
        dtPairs.Columns.Add(StringTable2.GetString(858747120))
        dtPairs.Columns.Add(StringTable2.GetString(858747074))

        ' The readable pair listing is written only when there are at most 500 codes. Larger runs
        ' fill dtPairs without writing any file.
        If dimens <= 500 Then
            FileOpen(2, AppState.WorkFolder & StringTable2.GetString(857995884), Microsoft.VisualBasic.OpenMode.Output)
            PrintLine(2, StringTable2.GetString(858397869))
            PrintLine(2, StringTable2.GetString(857995856))
            PrintLine(2, StringTable2.GetString(857996025))

            For i = 1 To dimens
                For j = 1 To dimens
                    ' A cell is listed if the pair occurred in either direction.
                    If obsXY(i, j) > 0 Or obsYX(i, j) > 0 Then
                        ' The StringTable2 entry 857995634 label is replaced by entry 857996641
                        ' only for printing. The checks after the print swap it back in the
                        ' caller's ByRef xStrArray.
                        If Trim(xStrArray(j)) = StringTable2.GetString(857995634) Then xStrArray(j) = StringTable2.GetString(857996641)
                        If Trim(xStrArray(i)) = StringTable2.GetString(857995634) Then xStrArray(i) = StringTable2.GetString(857996641)

                        ' Each line shows obsXY(i, j), profXY(i, j), the label of j, the label of
                        ' i, the label of j again, freqMatrix(i, j) and obsYX(i, j).
                        fld1 = Right(StringTable2.GetString(857995431) & Str(obsXY(i, j)), 6)
                        fld2 = Right(StringTable2.GetString(858393920) & Format(profXY(i, j), StringTable2.GetString(858392567)), 10)
                        fld3 = Right(StringTable2.GetString(858393117) & xStrArray(j), 20)
                        fld4 = Right(StringTable2.GetString(858393117) & xStrArray(i), 22)
                        fld5 = Right(StringTable2.GetString(858393117) & xStrArray(j), 22)
                        fld6 = Right(StringTable2.GetString(858393920) & Format(freqMatrix(i, j), StringTable2.GetString(858392567)), 8)
                        fld7 = Right(StringTable2.GetString(857995431) & Str(obsYX(i, j)), 8)

                        PrintLine(2, fld1 & fld2 & fld3 & fld4 & fld5 & fld6 & fld7)
                    End If

                    If Trim(xStrArray(j)) = StringTable2.GetString(857996641) Then xStrArray(j) = StringTable2.GetString(857995634)
                    If Trim(xStrArray(i)) = StringTable2.GetString(857996641) Then xStrArray(i) = StringTable2.GetString(857995634)

                    ' dtPairs keeps obsYX(i, j), the count of steps from i to j, and skips any
                    ' pair that involves the last code.
                    If obsYX(i, j) > 0 And i < dimens And j < dimens Then
                        drPairsA = dtPairs.NewRow()
                        drPairsA(StringTable2.GetString(858747108)) = i
                        drPairsA(StringTable2.GetString(858747120)) = j
                        drPairsA(StringTable2.GetString(858747074)) = obsYX(i, j)
                        dtPairs.Rows.Add(drPairsA)
                    End If
                Next
                ' After each code's block, the separator and the two header lines are printed
                ' again.
                PrintLine(2, StringTable2.GetString(857996661))
                PrintLine(2, "")
                PrintLine(2, StringTable2.GetString(857995856))
                PrintLine(2, StringTable2.GetString(857996025))
            Next

            PrintLine(2, StringTable2.GetString(858397869))
            FileClose(2)
        Else
            ' Without the listing, dtPairs gets the same rows as in the branch above.
            For i = 1 To dimens
                For j = 1 To dimens
                    If obsYX(i, j) > 0 And i < dimens And j < dimens Then
                        drPairsB = dtPairs.NewRow()
                        drPairsB(StringTable2.GetString(858747108)) = i
                        drPairsB(StringTable2.GetString(858747120)) = j
                        drPairsB(StringTable2.GetString(858747074)) = obsYX(i, j)
                        dtPairs.Rows.Add(drPairsB)
                    End If
                Next
            Next
        End If

        namePairs = StringTable2.GetString(858434850)
        AppState.ExportTableToFile(dtPairs, namePairs)
    End Sub
End Module
