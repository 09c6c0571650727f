' Scores each row of a data set against a set of classes and exports the results. RunAnalysis
' reads its input tables through AppState.glf and scores rows in one of two ways: it either
' multiplies per-class term ratios into a product, or takes the dot product of unit-length class
' profiles with TF-IDF row vectors. It then picks the best and second-best class per row, labels
' each row against a reference class table and a margin threshold, and writes a result table
' through AppState.ExportTableToFile. The same AppState.ekz(38) test chooses the scoring method in
' three places, so those tests must agree. TableToString renders any DataTable as text: a header
' pass, then one pass per row.
Imports System.Text

Partial Friend Module ReportBuilder

    ''' <summary>
    ''' Output selects an optional extra step near the end, and SP switches table sources and how
    ''' result columns are named; neither is reassigned here.
    ''' </summary>
    Public Sub RunAnalysis(ByRef Output As String, ByRef SP As Boolean)
        Dim TermWeights(,), ClassProfiles(,), Scores(,) As Double
        Dim Script, TableName As String
        Dim i, j, c, k As Integer
        Dim NumClasses, NumCols, NumTerms, NumRows, NumPairs, NumEntries, NumDocs, DocTotal, MaxCount As Integer
        Dim MaxScore, SecondScore As Double
        Dim Threshold As Single
        Dim Priors(), RowTotals() As Double
        Dim Labels() As String
        Dim BestClass(), SecondClass(), ClassTotals(), TermDocFreq(), DocCounts(), DocEnds(), DocStarts(), DocOffsets() As Integer
        Dim Profiles(,) As Single
        Dim Norms(), DocNorms(), EntryTerm(), EntryWeight() As Single
        Dim Flag As Boolean
        Dim DTC_Terms, DTC_Pairs, DTC_Classes, DTC_Result, DTC_Sizes, DTC_Profiles, DTC_Entries, DTC_Columns As DataTable
        Dim Row As DataRow

        ' The wait cursor stays in place until the final line restores the default one.
        Cursor.Current = Cursors.WaitCursor

        If SP Then
            AppState.ProbePath = StringTable2.awk(857740371)
        Else
            AppState.ProbePath = StringTable2.awk(857740371)
        End If
        DTC_Terms = AppState.glf(AppState.ProbePath)
        NumTerms = DTC_Terms.Rows.Count
        ' The term table has two leading columns before one column per class, so 5 columns mean 3
        ' classes.
        NumClasses = DTC_Terms.Columns.Count - 2
        If SP Then
            AppState.ProbePath = StringTable2.awk(857740434)
        Else
            AppState.ProbePath = StringTable2.awk(857740434)
        End If
        ' NumRows is read from ProbeLength after the call to AppState.err, and it sizes Scores and
        ' every per-row array below.
        AppState.ProbeLength = 0
        AppState.err(AppState.ProbePath, AppState.ProbeLength)
        NumRows = CInt(AppState.ProbeLength)
        ' These arrays are indexed from 1, so each is allocated one larger; index 0 stays unused,
        ' and Scores(i, 0) stays 0.
        Priors = New Double(NumClasses) {}
        Scores = New Double(NumRows, NumClasses) {}

        If AppState.ekz(38) = StringTable2.awk(858667560) Then
            If SP Then
                AppState.ProbePath = StringTable2.awk(857745844)
            Else
                AppState.ProbePath = StringTable2.awk(857745459)
            End If
            DTC_Sizes = AppState.glf(AppState.ProbePath)
            For i = 1 To NumClasses
                Priors(i) = CDbl(DTC_Sizes.Rows(i - 1)(1) / NumRows)
            Next
            ' Whatever the sizes gave, each class ends with the same prior, so 4 classes get 0.25
            ' each.
            For i = 1 To NumClasses
                Priors(i) = 1 / NumClasses
            Next
            ' Class j's weight sits in column j + 1, matching the term table, where class columns
            ' start at index 2.
            TermWeights = New Double(NumTerms, NumClasses + 1) {}
            For i = 0 To NumTerms - 1
                For j = 1 To NumClasses
                    TermWeights(i, j + 1) = CDbl(DTC_Terms.Rows(i)(j + 1))
                Next
            Next
            ' Each count is divided by its class size from row j - 1 of the sizes table, so a term
            ' seen 6 times in a class of size 30 gets 0.2.
            For i = 0 To NumTerms - 1
                For j = 1 To NumClasses
                    TermWeights(i, j + 1) = CDbl(TermWeights(i, j + 1) / DTC_Sizes.Rows(j - 1)(1))
                Next
            Next
        Else
            ClassProfiles = New Double(NumClasses, NumTerms) {}
            AppState.ProbePath = StringTable2.awk(857745630)
            DTC_Profiles = AppState.glf(AppState.ProbePath)
            ' ClassTotals(i) sums column i of the profiles table over all term rows, and it is
            ' passed to fdw together with the profiles.
            ClassTotals = New Integer(NumClasses) {}
            For i = 1 To NumClasses
                For j = 0 To NumTerms - 1
                    ClassTotals(i) = CInt(ClassTotals(i) + DTC_Profiles.Rows(j)(i))
                Next
            Next
            Flag = False
            Profiles = New Single(NumClasses, NumTerms) {}
            For i = 1 To NumClasses
                ' Terms shift up by one here (term row j goes to slot j + 1), so term numbers
                ' 1..NumTerms index the profile directly.
                For j = 0 To NumTerms - 1
                    Profiles(i, j + 1) = CSng(DTC_Profiles.Rows(j)(i))
                Next
            Next
            fdw(ClassTotals, Profiles, NumTerms, NumClasses, Flag)
            Norms = New Single(NumClasses) {}
            ' The profiles are copied after fdw, and each class vector is then scaled to unit
            ' length, so a profile of (3, 4) has norm 5 and becomes (0.6, 0.8).
            For i = 1 To NumClasses
                For j = 1 To NumTerms
                    ClassProfiles(i, j) = Profiles(i, j)
                    Norms(i) += ClassProfiles(i, j) ^ 2
                Next
            Next
            For i = 1 To NumClasses
                For j = 1 To NumTerms
                    ClassProfiles(i, j) = ClassProfiles(i, j) / Math.Sqrt(Norms(i))
                Next
            Next
        End If

        If SP Then
            AppState.ProbePath = StringTable2.awk(857746288)
        ElseIf AppState._isLocked Then
            AppState.ProbePath = StringTable2.awk(857746288)
        Else
            AppState.ProbePath = StringTable2.awk(857745989)
        End If
        ' Each pair row holds a row number in column 0 and a term number, counted from 1, in
        ' column 1.
        DTC_Pairs = AppState.glf(AppState.ProbePath)
        NumPairs = DTC_Pairs.Rows.Count

        If AppState.ekz(38) = StringTable2.awk(858667560) Then
            ' Every row starts at its class prior and is multiplied by the term's class weight
            ' once per pair row, so a term listed twice counts twice; a prior of 0.25 with weights
            ' 0.2 and 0.5 gives 0.025.
            For i = 1 To NumRows
                For c = 1 To NumClasses
                    Scores(i, c) = Priors(c)
                Next
            Next
            For i = 0 To NumPairs - 1
                For c = 1 To NumClasses
                    ' Term number t reads term row t - 1, and class c reads column c + 1, matching
                    ' how TermWeights was filled.
                    Scores(CInt(DTC_Pairs.Rows(i)(0)), c) = Scores(CInt(DTC_Pairs.Rows(i)(0)), c) * TermWeights(CInt(DTC_Pairs.Rows(i)(1) - 1), c + 1)
                Next
            Next
        Else
            AppState.ProbePath = StringTable2.awk(857746746)
            DTC_Entries = New DataTable()
            DTC_Entries = AppState.glf(AppState.ProbePath)
            NumEntries = DTC_Entries.Rows.Count
            ' Entries are stored from index 1, so these arrays get NumEntries + 1 slots.
            EntryTerm = New Single(NumEntries) {}
            EntryWeight = New Single(NumEntries) {}
            AppState.ProbePath = StringTable2.awk(857746661)
            NumDocs = 0
            ' NumDocs is read back after AppState.ern and sizes the per-document arrays;
            ' DocOffsets gets one extra slot for an end marker.
            AppState.ern(AppState.ProbePath, NumDocs)
            DocCounts = New Integer(NumDocs + 1) {}
            TermDocFreq = New Integer(NumTerms + 1) {}
            DocEnds = New Integer(NumDocs) {}
            DocStarts = New Integer(NumDocs) {}
            DocOffsets = New Integer(NumDocs + 1) {}
            Try
                For i = 0 To NumEntries - 1
                    EntryTerm(i + 1) = CSng(DTC_Entries.Rows(i)(1))
                    ' Unless _isLocked is set, each entry counts with weight 1; otherwise its
                    ' weight comes from column 2.
                    If Not AppState._isLocked Then
                        EntryWeight(i + 1) = 1
                    Else
                        EntryWeight(i + 1) = CSng(DTC_Entries.Rows(i)(2))
                    End If
                    ' TermDocFreq counts entries per term, which serves as the document frequency
                    ' below as long as a term appears at most once per document.
                    TermDocFreq(CInt(DTC_Entries.Rows(i)(1))) = TermDocFreq(CInt(DTC_Entries.Rows(i)(1))) + 1
                    DocCounts(CInt(DTC_Entries.Rows(i)(0))) = DocCounts(CInt(DTC_Entries.Rows(i)(0))) + 1
                    ' DocOffsets records where each document's run of entries starts, which relies
                    ' on entries being grouped by document number: documents 1, 1, 2 give
                    ' DocOffsets(1) = 1 and DocOffsets(2) = 3.
                    If i = 0 Then
                        DocOffsets(1) = 1
                    ElseIf DTC_Entries.Rows(i)(0) <> DTC_Entries.Rows(i - 1)(0) Then
                        DocOffsets(CInt(DTC_Entries.Rows(i)(0))) = i + 1
                    End If
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            ' The end marker lets document i span DocOffsets(i) to DocOffsets(i + 1) - 1; with 3
            ' entries the marker is 4, so document 2 above covers entry 3 only.
            DocOffsets(NumDocs + 1) = NumEntries + 1
            MaxCount = 0
            ' DocEnds holds running totals of entry counts, and MaxCount holds the largest count
            ' for a single document.
            For i = 1 To NumDocs
                DocStarts(i) = 1
                If i = 1 Then
                    DocEnds(1) = DocCounts(1)
                Else
                    DocEnds(i) = DocEnds(i - 1) + DocCounts(i)
                End If
                If DocCounts(i) > MaxCount Then
                    MaxCount = DocCounts(i)
                End If
            Next
            DocTotal = NumDocs
            DocNorms = New Single(NumDocs) {}
            Try
                For i = 1 To DocTotal
                    For j = DocOffsets(i) To DocOffsets(i + 1) - 1
                        ' Each weight is multiplied by ln(DocTotal / document frequency), so with
                        ' 100 documents a term found in 10 of them gets about 2.30, and a term
                        ' found in all of them gets 0.
                        EntryWeight(j) = EntryWeight(j) * Math.Log(DocTotal / Val(CStr(TermDocFreq(CInt(EntryTerm(j))))))
                        DocNorms(i) = DocNorms(i) + EntryWeight(j) ^ 2
                    Next
                Next
                ' Dividing by the root of the summed squares gives every document vector unit
                ' length, so the dot product below is the cosine between a document and a class
                ' profile.
                For i = 1 To DocTotal
                    For j = DocOffsets(i) To DocOffsets(i + 1) - 1
                        EntryWeight(j) = EntryWeight(j) / Math.Sqrt(DocNorms(i))
                    Next
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            ' Scores start at 0 from allocation and collect one product per entry, with the class
            ' profile looked up by the entry's term number.
            For i = 1 To DocTotal
                For c = 1 To NumClasses
                    For j = DocOffsets(i) To DocOffsets(i + 1) - 1
                        Scores(i, c) = Scores(i, c) + EntryWeight(j) * ClassProfiles(c, CInt(EntryTerm(j)))
                    Next
                Next
            Next
        End If

        BestClass = New Integer(NumRows) {}
        RowTotals = New Double(NumRows) {}
        SecondClass = New Integer(NumRows) {}
        Labels = New String(NumRows) {}
        ' BestClass takes the first strictly largest score; since MaxScore starts at 0, a row
        ' whose scores are all zero or negative keeps class 0.
        For i = 1 To NumRows
            MaxScore = 0
            SecondScore = 0
            For j = 1 To NumClasses
                RowTotals(i) = RowTotals(i) + Scores(i, j)
                If Scores(i, j) > MaxScore Then
                    MaxScore = Scores(i, j)
                    BestClass(i) = j
                End If
            Next
            ' SecondClass is the largest other score above 0; if there is none it stays 0, and the
            ' margin below then reads Scores(i, 0), which is 0.
            For j = 1 To NumClasses
                If j <> BestClass(i) And Scores(i, j) > SecondScore Then
                    SecondScore = Scores(i, j)
                    SecondClass(i) = j
                End If
            Next
        Next

        If SP Then
            AppState.erw(StringTable2.awk(857746637))
            AppState.erw(StringTable2.awk(857746655))
            AppState.ProbePath = StringTable2.awk(857746606)
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(857747240)
        Else
            AppState.erw(StringTable2.awk(857746637))
            AppState.erw(StringTable2.awk(857746655))
            AppState.ProbePath = StringTable2.awk(857747386)
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(857746984)
        End If
        DTC_Classes = AppState.glf(AppState.ProbePath)
        ' The margin threshold follows the same ekz(38) test as the scoring: 0.5 for product
        ' scores and 0.1 for cosine scores.
        If AppState.ekz(38) = StringTable2.awk(858667560) Then
            Threshold = 0.5F
        Else
            Threshold = 0.1F
        End If
        For i = 1 To NumRows
            ' A non-positive total becomes 0.0001, so the shares below and in the result table
            ' never divide by zero.
            If Not RowTotals(i) > 0 Then
                RowTotals(i) = 0.0001
            End If
            ' A row whose best class differs from column 0 of the reference table gets one label;
            ' matching rows are split by the gap between their best and second shares, so scores
            ' 0.6, 0.3, 0.1 give a gap of 0.3, below 0.5 but not below 0.1.
            If BestClass(i) <> DTC_Classes.Rows(i - 1)(0) Then
                Labels(i) = StringTable2.awk(858395886)
            ElseIf Scores(i, BestClass(i)) / RowTotals(i) - Scores(i, SecondClass(i)) / RowTotals(i) < Threshold Then
                Labels(i) = StringTable2.awk(858665773)
            Else
                Labels(i) = StringTable2.awk(858391784)
            End If
        Next
        AppState.erw(StringTable2.awk(858624273))

        DTC_Result = New DataTable()
        ' Both branches run a script built from the same fragments through AppState.erv, then
        ' build four fixed columns plus one share column per class; they differ only in where the
        ' class count and column names come from.
        If Not SP Then
            ' The class count here is AppState.ClusterCount, and each name joins a prefix, the
            ' class number and a suffix; the last script entry takes a different ending.
            NumCols = AppState.ClusterCount
            Script = StringTable2.awk(857747122)
            For k = 1 To NumCols - 1
                Script = Script & StringTable2.awk(858392488) & Trim(Str(k)) & StringTable2.awk(858481863)
            Next
            Script = Script & StringTable2.awk(858392488) & Trim(Str(NumCols)) & StringTable2.awk(858481879)
            AppState.erv(Script)
            DTC_Result.Columns.Add(StringTable2.awk(858481830))
            DTC_Result.Columns.Add(StringTable2.awk(858377492))
            DTC_Result.Columns.Add(StringTable2.awk(858481840))
            DTC_Result.Columns.Add(StringTable2.awk(858377698))
            For k = 1 To NumCols - 1
                DTC_Result.Columns.Add(StringTable2.awk(858392488) & Trim(Str(k)) & StringTable2.awk(858416017))
            Next
            DTC_Result.Columns.Add(StringTable2.awk(858392488) & Trim(Str(NumCols)) & StringTable2.awk(858416017))
            For i = 1 To NumRows
                Row = DTC_Result.NewRow()
                Row(StringTable2.awk(858481830)) = Val(CStr(i))
                ' Each row stores its number, the constant 3, its best class, its label and
                ' Scores(i, k) / RowTotals(i) for each class, so the shares add up to 1 whenever
                ' the original total was positive.
                Row(StringTable2.awk(858377492)) = 3
                Row(StringTable2.awk(858481840)) = BestClass(i)
                Row(StringTable2.awk(858377698)) = Labels(i)
                For k = 1 To NumCols - 1
                    Row(StringTable2.awk(858392488) & Trim(Str(k)) & StringTable2.awk(858416017)) = Scores(i, k) / RowTotals(i)
                Next
                Row(StringTable2.awk(858392488) & Trim(Str(NumCols)) & StringTable2.awk(858416017)) = Scores(i, NumCols) / RowTotals(i)
                DTC_Result.Rows.Add(Row)
            Next
        Else
            AppState.erw(StringTable2.awk(858624273))
            AppState.ProbePath = StringTable2.awk(857743688)
            DTC_Columns = AppState.glf(AppState.ProbePath)
            ' Names come from this table's columns, skipping column 0; once the loop ends k equals
            ' NumCols - 1, so the line after it addresses the final column.
            NumCols = DTC_Columns.Columns.Count
            Script = StringTable2.awk(857747122)
            For k = 1 To NumCols - 2
                Script = Script & StringTable2.awk(858416124) & Trim(DTC_Columns.Columns(k).ColumnName.ToString()) & StringTable2.awk(858481863)
            Next
            Script = Script & StringTable2.awk(858416124) & Trim(DTC_Columns.Columns(k).ColumnName.ToString()) & StringTable2.awk(858481879)
            AppState.erv(Script)
            DTC_Result.Columns.Add(StringTable2.awk(858481830))
            DTC_Result.Columns.Add(StringTable2.awk(858377492))
            DTC_Result.Columns.Add(StringTable2.awk(858481840))
            DTC_Result.Columns.Add(StringTable2.awk(858377698))
            For k = 1 To NumCols - 2
                DTC_Result.Columns.Add(Trim(DTC_Columns.Columns(k).ColumnName.ToString()))
            Next
            DTC_Result.Columns.Add(Trim(DTC_Columns.Columns(k).ColumnName.ToString()))
            For i = 1 To NumRows
                Row = DTC_Result.NewRow()
                Row(StringTable2.awk(858481830)) = Val(CStr(i))
                Row(StringTable2.awk(858377492)) = 3
                Row(StringTable2.awk(858481840)) = BestClass(i)
                Row(StringTable2.awk(858377698)) = Labels(i)
                For k = 1 To NumCols - 2
                    Row("" & Trim(DTC_Columns.Columns(k).ColumnName.ToString()) & "") = Scores(i, k) / RowTotals(i)
                Next
                ' The last share uses class NumCols - 1, the same index k holds after the loop, so
                ' class k always lands under column k.
                Row("" & Trim(DTC_Columns.Columns(k).ColumnName.ToString()) & "") = Scores(i, NumCols - 1) / RowTotals(i)
                DTC_Result.Rows.Add(Row)
            Next
        End If

        TableName = StringTable2.awk(858624273)
        ' The result table is exported under the name taken from the string table.
        AppState.ExportTableToFile(DTC_Result, TableName)

        If Not SP Then
            AppState.erw(StringTable2.awk(857743629))
            AppState.ProbePath = StringTable2.awk(857743842)
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(857743401)
        Else
            AppState.erw(StringTable2.awk(857743629))
            AppState.ProbePath = StringTable2.awk(857743547)
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(857743401)
        End If
        AppState.erv(AppState.ProbePath)
        FormHost.glu().gnt().Close()

        ' The extra step runs unless Output equals one fixed string; Output is inserted three
        ' times into the command, and the middle fragment depends on a second comparison.
        If Output <> StringTable2.awk(858667572) Then
            AppState.erw(StringTable2.awk(858389350))
            If Output <> StringTable2.awk(858392990) Then
                AppState.ProbePath = StringTable2.awk(858284942) & Output & StringTable2.awk(857876055) & Output & StringTable2.awk(858584575) & Output & StringTable2.awk(858416017)
            Else
                AppState.ProbePath = StringTable2.awk(858284942) & Output & StringTable2.awk(857876055) & Output & StringTable2.awk(857876168) & Output & StringTable2.awk(858416017)
            End If
            AppState.erv(AppState.ProbePath)
        End If

        ' These closing calls run on every path, mostly passing fixed strings to erw, before the
        ' cursor is restored.
        AppState.erw(StringTable2.awk(858377844))
        If Not SP Then
            AppState.ProbePath = StringTable2.awk(857744365)
        Else
            AppState.ProbePath = StringTable2.awk(857744047)
        End If
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(857744491)
        AppState.erv(AppState.ProbePath)
        AppState.erw(StringTable2.awk(858388676))
        AppState.erw(StringTable2.awk(858388703))
        AppState.erw(StringTable2.awk(857746655))
        AppState.erw(StringTable2.awk(857743629))
        AppState.erw(StringTable2.awk(858388658))
        AppState.erw(StringTable2.awk(858388658))
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The header lists column names in table order, and each row emits its cells in that same
    ''' order with the same wrapping fragments, so cells line up under their headers. A table with
    ''' no rows yields only the header and closing fragments, and DBNull cells print as empty text.
    ''' </summary>
    Public Function TableToString(ByVal table As DataTable) As String
        Dim result As String
        Dim sb As New StringBuilder(StringTable2.awk(857744437))
        sb.Append(StringTable2.awk(858300826))
        sb.Append(StringTable2.awk(858301766))
        sb.Append(StringTable2.awk(858301776))
        sb.Append(StringTable2.awk(857744391))
        sb.Append(StringTable2.awk(857744516))
        Dim column As DataColumn
        Dim row As DataRow
        For Each column In table.Columns
            sb.Append(StringTable2.awk(857744528))
            sb.Append(column.ColumnName)
            sb.Append(StringTable2.awk(858714496))
        Next
        sb.Append(StringTable2.awk(858714233))
        For Each row In table.Rows
            sb.Append(StringTable2.awk(857744516))
            For Each column In table.Columns
                sb.Append(StringTable2.awk(857744528))
                sb.Append(row(column.ColumnName).ToString())
                sb.Append(StringTable2.awk(858714496))
            Next
            sb.Append(StringTable2.awk(858714233))
        Next
        sb.Append(StringTable2.awk(858472593))
        sb.Append(StringTable2.awk(858473312))
        sb.Append(StringTable2.awk(858301934))
        result = sb.ToString()
        Return result
    End Function

End Module
