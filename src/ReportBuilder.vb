' Computes statistics over tabular data that it fetches through AppState.glf, and publishes
' results through AppState members. BuildReport compares every pair of row labels, stores the
' result in a triangular matrix and scans its diagonals and rows for runs of matching cells. It
' then writes rate, run-length, entropy and trend figures into AppState.ekz slots 21 to 32.
' LoadPairCounts counts sequences of consecutive tokens and copies the parts of one selected
' sequence into the caller's array. CheckThresholds flags X, Y and Z extremes that fall outside
' bounds built from the median and the median absolute deviation. AppState.ProbePath is reset
' before each glf or erv call and used as that call's argument.
Imports System.IO
Imports System.Runtime.Serialization

Partial Friend Module ReportBuilder
    Private _reportCache As AnalysisData
    Private _labels() As String
    Private _inputVectors()() As Double
    Private _mappedCoordinates()() As Double

    Public _random As New Random

    ''' <summary>
    ''' Runs only when AppState.gle returns False for checkPath. Any exception inside the Try is
    ''' shown in a message box, and if it happens before the last step no ekz slot is written.
    ''' </summary>
    Public Sub BuildReport()
        Dim minRun As Integer
        Dim matrix(,) As Integer
        Dim trendWindow As Integer, minLine As Integer
        Dim meanRun As Single, trendMean As Single, meanLine As Single
        Dim determinism As Double, inverseLongestRun As Double
        Dim pairs As DataTable
        Dim entropyBits As Double, entropyNats As Double
        Dim trendDenominator As Single
        Dim differentCount As Long
        Dim averageRun As Double, laminarity As Double
        Dim longestRunValue As Integer, longestRun As Integer
        Dim groups() As Integer
        Dim ratio As Single
        Dim outputPath As String
        Dim lastIndex As Integer
        Dim windowCenter As Single
        Dim groupCount As Integer, runCount As Integer, lineCount As Integer
        Dim differentTotal As Long
        Dim columnCount As Integer
        Dim runHistogram() As Integer
        Dim samePairs As Integer
        Dim lineHistogram() As Integer
        Dim size As Integer
        Dim determinismRatio As Double, recurrenceRate As Double
        Dim diagonalDensity() As Single
        Dim runPoints As Integer
        Dim bitsSum As Double, natsSum As Double
        Dim linePoints As Integer
        Dim source As DataTable
        Dim totalPairs As Integer
        Dim trend As Single
        Dim trendValue As Double, trappingTime As Double
        Dim longestLine As Integer, longestLineValue As Integer
        Dim i As Integer, row As Integer, col As Integer
        Dim newRow As DataRow
        Dim runLength As Integer
        Dim diagonalCount As Single
        Dim lineLength As Integer, diagonal As Integer, k As Integer
        Dim runIndex As Integer
        Dim probability As Double
        Dim lineIndex As Integer, densityIndex As Integer, trendIndex As Integer
        Dim checkPath As String = ""

        If Not AppState.gle(checkPath) Then
            Try
                AppState.ProbePath = ""
                source = AppState.glf(AppState.ProbePath)
                lastIndex = source.Rows.Count - 1
                groupCount = lastIndex + 1

                ' groups takes column 0 of every row, one label per row, so groupCount equals the
                ' row count.
                Erase groups
                ReDim groups(lastIndex)

                For i = 0 To lastIndex
                    groups(i) = source.Rows(i)(0)
                Next

                size = 0
                columnCount = 0
                ' Runs and lines shorter than two cells are ignored, and the trend uses the last
                ' ten diagonal densities.
                minRun = 2
                minLine = 2
                trendWindow = 10
                matrix = Nothing

                checkPath = ""
                AppState.erw(checkPath)
                AppState.ProbePath = ""
                AppState.erv(AppState.ProbePath)

                pairs = New DataTable()
                pairs.Columns.Add("Row")
                pairs.Columns.Add("Column")

                ' Only cells below the main diagonal (first index greater) are ever set; 255 marks
                ' a pair with different labels, and every other cell stays 0. For example, labels
                ' [1,1,2] give two differing pairs, and the one equal pair (0,1) is added to pairs
                ' with Row less than Column.
                ReDim matrix(lastIndex, lastIndex)
                differentCount = 0

                For row = 0 To lastIndex
                    For col = row + 1 To lastIndex
                        If Not (groups(row) = groups(col)) Then
                            matrix(col, row) = 255
                            differentCount = differentCount + 1
                        Else
                            newRow = pairs.NewRow()
                            newRow("Row") = row
                            newRow("Column") = col
                            pairs.Rows.Add(newRow)
                        End If
                    Next
                Next

                outputPath = ""
                AppState.ern(pairs, outputPath)

                size = groupCount
                columnCount = size
                differentTotal = differentCount
                samePairs = 0
                ' With labels [1,1,2], size is 3, so there are 3 pairs in all; 2 of them differ,
                ' which leaves samePairs = 1.
                samePairs = CInt(size * (size - 1) / 2 - differentTotal)
                totalPairs = CInt(size * (size - 1) / 2)

                ' The histogram index is the length minus 2. The longest diagonal has size-1
                ' cells, so size-2 slots cover every possible length.
                ReDim runHistogram(Math.Min(size, columnCount) - minRun - 1)
                ReDim lineHistogram(size - minLine - 1)
                ReDim diagonalDensity(size - 2)

                runPoints = 0
                runCount = 0
                linePoints = 0
                lineCount = 0
                longestRun = 0
                longestLine = 0
                bitsSum = 0
                natsSum = 0
                meanRun = 0
                meanLine = 0
                trendMean = 0
                trend = 0

                ' For diagonal d, k walks cells (size-1-k, d-k), which lie parallel to the main
                ' diagonal at offset size-1-d, from the bottom upward. In the same pass, (d+1, k)
                ' walks the d+1 cells of row d+1 that lie left of the main diagonal. With size 4
                ' and d=1 it visits (3,1),(2,0) and row cells (2,0),(2,1).
                For diagonal = 0 To size - 2
                    runLength = 0
                    lineLength = 0
                    diagonalCount = 0

                    For k = 0 To diagonal
                        ' A zero cell (same label) extends the current run; a 255 cell closes it,
                        ' and the run is counted only if it reaches minRun.
                        If matrix(size - 1 - k, diagonal - k) = 0 Then
                            runLength += 1
                            diagonalCount += 1
                        Else
                            If runLength >= minRun Then
                                runHistogram(runLength - minRun) += 1
                                runCount += 1
                            End If
                            runLength = 0
                        End If

                        If matrix(diagonal + 1, k) = 0 Then
                            lineLength += 1
                        Else
                            If lineLength >= minLine Then
                                lineHistogram(lineLength - minLine) += 1
                                lineCount += 1
                            End If
                            lineLength = 0
                        End If
                    Next

                    ' Share of matching cells on this diagonal, which has d+1 cells.
                    diagonalDensity(diagonal) = diagonalCount / (diagonal + 1)

                    ' A run that reaches the end of the diagonal is never closed by a 255 cell, so
                    ' it is recorded here.
                    If runLength >= minRun Then
                        runHistogram(runLength - minRun) += 1
                        runCount += 1
                    End If

                    If lineLength >= minLine Then
                        lineHistogram(lineLength - minLine) += 1
                        lineCount += 1
                    End If
                Next

                ' runPoints counts the matching cells that lie in runs. Because the index rises,
                ' longestRun ends as the largest length with a nonzero count.
                For runIndex = 0 To runHistogram.Length - 1
                    runPoints += (runIndex + minRun) * runHistogram(runIndex)

                    If runHistogram(runIndex) > 0 Then
                        meanRun += CSng(runIndex + minRun) * runHistogram(runIndex)
                        probability = runHistogram(runIndex) / runCount
                        ' Shannon entropy of the run-length distribution, with the sign flipped
                        ' later. For 3 runs of length 2 and 1 of length 3, p is 0.75 and 0.25,
                        ' giving about 0.811 bits.
                        bitsSum += probability * Math.Log(probability, 2)
                        natsSum += probability * Math.Log(probability)
                    End If

                    If runHistogram(runIndex) > 0 Then
                        longestRun = runIndex + minRun
                    End If
                Next

                For lineIndex = 0 To lineHistogram.Length - 1
                    linePoints += (lineIndex + minLine) * lineHistogram(lineIndex)

                    If lineHistogram(lineIndex) > 0 Then
                        meanLine += CSng(lineIndex + minLine) * lineHistogram(lineIndex)
                    End If

                    If lineHistogram(lineIndex) > 0 Then
                        longestLine = lineIndex + minLine
                    End If
                Next

                bitsSum = -bitsSum
                natsSum = -natsSum

                ' With no qualifying runs or lines, the means stay 0 instead of dividing by zero.
                If Not (runCount = 0) Then
                    meanRun /= runCount
                End If

                If Not (lineCount = 0) Then
                    meanLine /= lineCount
                End If

                ' The last ten densities belong to the diagonals at offsets 1 to 10 from the main
                ' diagonal, since index size-2 is offset 1. If size is below 11, the start index
                ' is negative, and the resulting exception goes to the Catch.
                For densityIndex = diagonalDensity.Length - trendWindow To diagonalDensity.Length - 1
                    trendMean += diagonalDensity(densityIndex)
                Next

                trendMean /= trendWindow
                trendDenominator = 0
                windowCenter = trendWindow / 2.0F

                ' x = trendIndex+1-5 takes the values -4 to 5, so the denominator is 85. The trend
                ' is 1000 times the sum of x*(density-mean), divided by 85.
                For trendIndex = 0 To trendWindow - 1
                    trend += ((trendIndex + 1) - windowCenter) * (diagonalDensity(diagonalDensity.Length - trendWindow + trendIndex) - trendMean)
                    trendDenominator += (trendIndex + 1 - windowCenter) * (trendIndex + 1 - windowCenter)
                Next

                trend *= 1000
                trend /= trendDenominator

                ' These are Single divisions, so samePairs = 0 yields NaN or infinity rather than
                ' an exception. For example, samePairs 1 over totalPairs 3 gives 0.333.
                recurrenceRate = CSng(samePairs) / CSng(totalPairs)
                determinism = CSng(runPoints) / CSng(samePairs)
                determinismRatio = determinism / recurrenceRate
                averageRun = meanRun
                longestRunValue = longestRun
                ' NaN when no run reached minRun.
                inverseLongestRun = If(longestRun > 0, 1.0F / longestRun, Single.NaN)
                entropyBits = CSng(bitsSum)
                entropyNats = CSng(natsSum)
                trendValue = trend
                laminarity = CSng(linePoints) / CSng(samePairs)
                longestLineValue = longestLine
                trappingTime = meanLine

                ' Slots 22, 23 and 30 receive percentages. ratio is rebuilt from the two
                ' percentages and equals determinismRatio.
                AppState.ekz(21) = ""
                AppState.ekz(22) = "" & Replace(Format(recurrenceRate * 100, ""), "", "") & ""
                AppState.ekz(23) = "" & Replace(Format(determinism * 100, ""), "", "") & ""
                ratio = CSng(determinism * 100 / (recurrenceRate * 100))
                AppState.ekz(24) = "" & Replace(Format(ratio, ""), "", "")
                AppState.ekz(25) = "" & Replace(Format(averageRun, ""), "", "")
                AppState.ekz(26) = "" & longestRunValue.ToString()
                AppState.ekz(27) = "" & Replace(Format(inverseLongestRun, ""), "", "")
                AppState.ekz(28) = "" & Replace(Format(entropyBits, ""), "", "")
                AppState.ekz(29) = "" & Replace(Format(trendValue, ""), "", "")
                AppState.ekz(30) = "" & Replace(Format(laminarity * 100, ""), "", "") & ""
                AppState.ekz(31) = "" & longestLineValue.ToString()
                AppState.ekz(32) = "" & Replace(Format(trappingTime, ""), "", "")

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' tokens takes the trimmed Str text of column 1, and frequencies takes the numeric value of
    ''' that same column. tokens has rowCount+1 slots, so its last slot stays Nothing.
    ''' </summary>
    Public Sub LoadPairCounts(ByRef span As Integer, ByRef result() As Integer, ByRef mode As Short)
        AppState.ProbePath = ""
        Dim frequencies() As Integer
        Dim counts As Dictionary(Of String, Integer)
        Dim words As DataTable
        Dim index As Long
        Dim firstOneIndex As Integer, position As Integer
        Dim rowCounter As Short
        Dim maxLength As Integer, extent As Integer, minFrequency As Integer
        Dim frequencyText As String, topWord As String
        Dim rowCount As Integer
        Dim outputPath As String
        Dim selected() As DataRow
        Dim source As DataTable = AppState.glf(AppState.ProbePath)
        rowCount = source.Rows.Count
        Dim tokens(rowCount) As String
        ReDim frequencies(rowCount)
        Dim i As Integer, start As Integer
        Dim key As String
        Dim j As Integer, current As Integer
        Dim separatorCount As Short
        Dim newRow As DataRow
        Dim word As String
        Dim wordCount As Integer
        Dim checkPath As String

        For i = 0 To source.Rows.Count - 1
            tokens(i) = Trim(Str(source.Rows(i)(1)))
            frequencies(i) = source.Rows(i)(1)
        Next

        'key-value array: word - number of occurrences
        counts = New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
        extent = span

        Try
            ' For each start position, key grows by appending the following tokens one at a time,
            ' and each intermediate key is counted, so a pass counts sequences of 2 up to extent+2
            ' tokens. extent shrinks when start+extent reaches the last index. The For bound is
            ' fixed when the inner loop begins. Any exception shows a message and ends counting
            ' with the totals gathered so far.
            For index = 0 To tokens.Length - 1
                key = tokens(index)
                start = index + 1

                For j = start To start + extent
                    If start + extent = tokens.Length - 1 Then
                        extent = extent - 1
                    End If

                    key = key & "" & tokens(j)
                    current = 0
                    ' TryGetValue leaves current at 0 on a miss, so a new key starts at 1. Keys
                    ' that differ only in case share one count.
                    counts.TryGetValue(key, current)
                    counts(key) = current + 1
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        checkPath = ""
        AppState.erw(checkPath)
        AppState.ProbePath = ""
        AppState.erv(AppState.ProbePath)

        ' Holds one row per distinct key; Lunghezza is the number of '-'-separated parts in the
        ' key.
        words = New DataTable("Parole")

        words.Columns.Add("Vocaboli", GetType(String))
        words.Columns.Add("Frequenza", GetType(Integer))
        words.Columns.Add("Lunghezza", GetType(Integer))

        rowCounter = 0

        'group the words and count them
        For Each entry As KeyValuePair(Of String, Integer) In counts
            word = entry.Key.ToString()
            wordCount = entry.Value
            newRow = words.NewRow()
            newRow("Vocaboli") = word
            newRow("Frequenza") = wordCount

            separatorCount = word.Split("-"c).Length - 1
            newRow("Lunghezza") = separatorCount + 1

            words.Rows.Add(newRow)
        Next

        outputPath = ""
        AppState.ern(words, outputPath)

        ' The filter is built from minFrequency (equal to span) and maxLength, starting at 12. The
        ' loop lowers maxLength until Select returns rows or maxLength reaches 0, and its first
        ' pass repeats the initial filter.
        minFrequency = span
        maxLength = 12

        selected = words.Select("" & minFrequency & "" & maxLength & "")

        While selected.Length = 0 AndAlso maxLength > 0
            selected = words.Select("" & minFrequency & "" & maxLength & "")
            maxLength = maxLength - 1
        End While

        ' When no row qualifies, result is left untouched.
        If selected.Length = 0 Then
            Exit Sub
        End If

        topWord = (selected(0)(0)).ToString()
        frequencyText = (selected(0)(1)).ToString()

        firstOneIndex = Array.IndexOf(frequencies, 1)

        position = 0

        ' The key of the first selected row is split on '-', and each part goes through Val into
        ' result from index 0. result must have room for every part.
        For Each part As Object In topWord.Split("-"c)
            result(position) = Val(part)
            position = position + 1
        Next

    End Sub

    ''' <summary>
    ''' Returns the positions in values that equal target, in ascending order. For example, [4,7,4]
    ''' with target 4 gives [0,2], and no match gives an empty array.
    ''' </summary>
    Public Function FindIndices(values() As Integer, target As Integer) As Integer()

        ' define variables
        Dim index As Integer = 0

        Dim _lst As New List(Of Integer)()

        ' find index of matching elements
        For Each element As Object In values
            If element = target Then
                _lst.Add(index)
            End If

            ' Only the increment of index matters; the Max result is discarded.
            Math.Max(Threading.Interlocked.Increment(index), index - 1)
        Next

        ' convert list to array
        Return _lst.ToArray()

    End Function

    ''' <summary>
    ''' After the slice is copied, it makes a round trip through DataContractSerializer. The
    ''' returned elements are therefore new objects even when T is a reference type, and T must be
    ''' serializable by that serializer. Array.Copy throws if startIndex+length passes the end of
    ''' source.
    ''' </summary>
    Public Function DeepCopyRange(Of T)(source() As T, startIndex As Integer, length As Integer) As T()

        Dim subset(length - 1) As T
        Array.Copy(source, startIndex, subset, 0, length)

        Dim result() As T

        Using stream As New MemoryStream()
            Dim serializer As New DataContractSerializer(GetType(T()))
            serializer.WriteObject(stream, subset)
            stream.Position = 0
            result = DirectCast(serializer.ReadObject(stream), T())
        End Using

        Return result

    End Function

    ''' <summary>
    ''' endIndex is inclusive: start 2 and end 4 copy 3 elements, while endIndex = startIndex-1
    ''' gives an empty array. Array.Copy copies references, so reference elements stay shared.
    ''' </summary>
    Public Function CopySubarray(Of T)(source() As T, startIndex As Integer, endIndex As Integer) As T()

        ' cut an array into a section
        Dim count As Integer = endIndex - startIndex + 1
        Dim section(count - 1) As T
        Array.Copy(source, startIndex, section, 0, count)

        Return section

    End Function

    ''' <summary>
    ''' Returns each start position where columnIndices occurs as a contiguous block in rowIndices.
    ''' For example, [5,7,5,7] with [5,7] gives 0 and 2.
    ''' </summary>
    Public Function FindMatches(rowIndices() As Integer, columnIndices() As Integer) As IEnumerable(Of Integer)

        Dim results As IEnumerable(Of Integer)

        ' If columnIndices is longer than rowIndices, the count is negative and Enumerable.Range
        ' throws. If columnIndices is empty, every position from 0 to rowIndices.Length is
        ' returned.
        results = Enumerable.Range(0, rowIndices.Length - columnIndices.Length + 1)

        Dim offset As Integer = 0

        While offset < columnIndices.Length
            ' run the filtering for the extracted positions
            results = results.Where(Function(r As Integer) rowIndices(r + offset) = columnIndices(offset)).ToArray()

            Math.Max(Threading.Interlocked.Increment(offset), offset - 1)
        End While

        Return results

    End Function

    ''' <summary>
    ''' Skips all work while AppState.eoz is True, and sets it to True at the end, so later calls
    ''' return at once until something clears it.
    ''' </summary>
    Public Sub CheckThresholds()
        Dim lowXInt As Integer, lowYInt As Integer, lowZInt As Integer, highXInt As Integer, highYInt As Integer, highZInt As Integer
        Dim checkX As Boolean, checkY As Boolean, checkZ As Boolean
        Dim madX As Double, madY As Double, madZ As Double, maxX As Double, maxY As Double, maxZ As Double
        Dim medianX As Double, medianY As Double, medianZ As Double
        Dim minX As Double, minY As Double, minZ As Double, lowX As Double, lowY As Double, lowZ As Double
        Dim xs() As Double, ys() As Double, zs() As Double
        Dim lastRow As Integer
        Dim highX As Double, highY As Double, highZ As Double
        Dim factor As Integer
        Dim devX() As Double, devY() As Double, devZ() As Double
        Dim i As Integer

        If AppState.eoz Then
            Exit Sub

        End If

        AppState.ProbePath = ""
        Dim table As DataTable = AppState.glf(AppState.ProbePath)

        ' Minima and maxima come from columns named X, Y and Z, while the medians read columns 2,
        ' 3 and 4 by position.
        minX = Convert.ToDouble(table.Compute("Min(X)", String.Empty))
        maxX = Convert.ToDouble(table.Compute("Max(X)", String.Empty))
        minY = Convert.ToDouble(table.Compute("Min(Y)", String.Empty))
        maxY = Convert.ToDouble(table.Compute("Max(Y)", String.Empty))
        minZ = Convert.ToDouble(table.Compute("Min(Z)", String.Empty))
        maxZ = Convert.ToDouble(table.Compute("Max(Z)", String.Empty))

        lastRow = table.Rows.Count - 1

        ReDim xs(lastRow)
        ReDim ys(lastRow)
        ReDim zs(lastRow)

        For i = 0 To lastRow
            xs(i) = table.Rows(i)(2)
            ys(i) = table.Rows(i)(3)
            zs(i) = table.Rows(i)(4)
        Next

        medianX = Median(xs)
        medianY = Median(ys)
        medianZ = Median(zs)

        ReDim devX(lastRow)
        ReDim devY(lastRow)
        ReDim devZ(lastRow)

        For i = 0 To lastRow
            devX(i) = Math.Abs(xs(i) - medianX)
            devY(i) = Math.Abs(ys(i) - medianY)
            devZ(i) = Math.Abs(zs(i) - medianZ)
        Next

        ' The median absolute deviation for each axis is the median of the distances from that
        ' axis's median.
        madX = Median(devX)
        madY = Median(devY)
        madZ = Median(devZ)

        checkX = False
        checkY = False
        checkZ = False

        factor = 4

        ' The bounds are the median ± 4×MAD, widened by 1. For example, median 10 and MAD 2 give 1
        ' and 19.
        lowX = medianX - (factor * madX) - 1
        highX = medianX + (factor * madX) + 1

        lowY = medianY - ((factor) * madY) - 1
        highY = medianY + ((factor) * madY) + 1

        lowZ = medianZ - ((factor) * madZ) - 1
        highZ = medianZ + ((factor) * madZ) + 1

        ' The rounded values appear only in the messages, and comparisons use the unrounded
        ' bounds. Math.Round rounds halves to even by default, so 2.5 becomes 2.
        lowXInt = Math.Round(lowX)
        highXInt = Math.Round(highX)
        lowYInt = Math.Round(lowY)
        highYInt = Math.Round(highY)
        lowZInt = Math.Round(lowZ)
        highZInt = Math.Round(highZ)

        ' Each breached bound writes its own message to ProbePath and passes it to AppState.erv,
        ' so up to six messages can result.
        If minX < lowX Then
            AppState.ProbePath = "Min X= " & lowXInt & " !!! Set Min X at " & lowXInt & ".0 or less"
            AppState.erv(AppState.ProbePath)

        End If

        If maxX > highX Then
            AppState.ProbePath = "Max X= " & highXInt & " !!! Set Max X at " & highXInt & ".0 or more"
            AppState.erv(AppState.ProbePath)

        End If

        If minY < lowY Then
            AppState.ProbePath = "Min Y= " & lowYInt & " !!! Set Min Y at " & lowYInt & ".0 or less"
            AppState.erv(AppState.ProbePath)

        End If

        If maxY > highY Then
            AppState.ProbePath = "Max Y= " & highYInt & " !!! Set Max Y at " & highYInt & ".0 or more"
            AppState.erv(AppState.ProbePath)

        End If

        If minZ < lowZ Then
            AppState.ProbePath = "Min Z= " & lowZInt & " !!! Set Min Z at " & lowZInt & ".0 or less"
            AppState.erv(AppState.ProbePath)

        End If

        If maxZ > highZ Then
            AppState.ProbePath = "Max Z= " & highZInt & " !!! Set Max Z at " & highZInt & ".0 or more"
            AppState.erv(AppState.ProbePath)

        End If

        If checkX Then
        End If

        If checkY Then
        End If

        If checkZ Then
        End If

        AppState.eoz = True

    End Sub

    ''' <summary>
    ''' Indexes are 1-based, and index 0 is untouched. norms(i) accumulates the squares of row i
    ''' across columns 1 to columnCount, and then every entry of that row is divided by the square
    ''' root. For example, row [3,4] becomes [0.6,0.8]. norms must start at zero, or the scaled row
    ''' will not have unit length. An all-zero row becomes NaN.
    ''' </summary>
    Public Sub ComputeColumnNorms(rowCount As Integer, columnCount As Integer, norms As Double(), matrix As Double(,))

        ' normalize matrix by columns
        For i As Integer = 1 To rowCount
            For j As Integer = 1 To columnCount
                norms(i) = norms(i) + (matrix(i, j) ^ 2)
            Next
        Next

        For i As Integer = 1 To rowCount
            For j As Integer = 1 To columnCount
                matrix(i, j) = matrix(i, j) / Math.Sqrt(norms(i))
            Next
        Next

    End Sub

    ''' <summary>
    ''' Adds the dot product of rows first and second into products(first,second), but only where
    ''' first is less than second, leaving the diagonal and lower triangle untouched. The sums are
    ''' added to existing values, so products should start at zero. If the rows were first scaled by
    ''' ComputeColumnNorms, each entry is the cosine between two rows: [0.6,0.8] and [1,0] give 0.6.
    ''' </summary>
    Public Sub AccumulateProducts(rowCount As Integer, columnCount As Integer, norms As Double(), matrix As Double(,), products As Double(,))

        Dim first, second, column As Integer

        For first = 1 To rowCount
            For second = first + 1 To rowCount
                For column = 1 To columnCount
                    products(first, second) = products(first, second) + matrix(first, column) * matrix(second, column)
                Next
            Next
        Next

    End Sub

End Module
