' Builds a keyword-transition report. It reads keyword names from one table and coded text entries
' from another, both fetched through AppState.glf. It counts how often one entry's code is
' followed by the next entry's code, and mirrors those counts into AppState.epu. It writes the
' counts, row totals and row proportions to a text file. When there are at least three keywords
' and the first source is used, it adds a section classified by
' ReportBuilder.StandardizeAndClassify. Finally it opens the file and closes the form reached
' through FormHost.glu().gnt().
Imports System.IO

Partial Module ChartConfigurator

    ''' <summary>
    ''' The caller's arrays are used from index 1. keywords must cover every row of the first table,
    ''' and texts, positions and codes every row of the second. counts must reach keywordCount in
    ''' both dimensions. keywordCount is an input and is not taken from the table. textCount,
    ''' maxCount, keywords, texts, positions, codes, matrix and counts are filled for the caller
    ''' through ByRef.
    ''' </summary>
    Public Function ExportMatrixReport(ByRef useSecondSource As Boolean, ByRef keywords() As String, ByRef texts() As String, ByRef positions() As Single, ByRef codes() As Single, ByRef keywordCount As Short, ByRef textCount As Integer, ByRef matrix(,) As Double, ByRef maxCount As Integer, ByRef counts(,) As Integer, ByRef totals() As Integer, ByRef cube(,,) As Integer)

        Dim _DB As DataTable
        Dim _DB2 As DataTable
        Dim _report As StreamWriter
        Dim _analysis As Object
        ' Grand total of all transition counts, summed row by row and later passed to
        ' StandardizeAndClassify; it starts at zero as a Double default.
        Dim _co As Double

        Dim _textKeywords As String
        Dim _reportFile As String

        ' The wait cursor stays on through loading and writing, and is reset just before the
        ' report is opened.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' The flag picks which pair of table keys is loaded; the same flag later drops some report
        ' lines and the classification section.
        If useSecondSource = False Then
            AppState.ProbePath = StringTable2.awk(857863727)
        Else
            AppState.ProbePath = StringTable2.awk(857863878)
        End If
        _DB = AppState.glf(AppState.ProbePath)

        Dim i As Integer
        ' DataTable rows start at 0 while the arrays start at 1, hence the i - 1; an empty table
        ' leaves keywords unchanged.
        For i = 1 To _DB.Rows.Count
            keywords(i) = CStr(_DB.Rows(i - 1).Item(0))
        Next

        If useSecondSource = False Then
            AppState.ProbePath = StringTable2.awk(857863871)
        Else
            AppState.ProbePath = StringTable2.awk(858130764)
        End If
        _DB2 = AppState.glf(AppState.ProbePath)
        textCount = _DB2.Rows.Count

        Dim j As Integer
        For j = 1 To textCount
            texts(j) = CStr(_DB2.Rows(j - 1).Item(0))
        Next

        ' Only the keywordCount by keywordCount block of matrix is cleared, and nothing below
        ' writes to it again.
        For i = 1 To keywordCount
            For j = 1 To keywordCount
                matrix(i, j) = 0
            Next

        Next

        Dim p As Integer
        For p = 1 To textCount
            positions(p) = p
            ' The code is the value of the last two characters of the second column: "A12" gives
            ' 12, while "X7" gives 0 because Val stops at the first non-digit.
            codes(p) = CSng(Val(Right(CStr(_DB2.Rows(p - 1).Item(1)), 2)))
        Next

        Dim co(,) As Double
        ' Codes index co directly, so each code must lie between 0 and keywordCount + 1.
        ReDim co(keywordCount + 1, keywordCount + 1)

        Dim p1 As Integer
        ' Each code is paired with the next one, so the sequence 2, 3, 2 adds one to co(2,3) and
        ' one to co(3,2). The last pass reads codes(textCount).
        For p1 = 1 To textCount - 1
            co(CInt(codes(p1)), CInt(codes(p1 + 1))) = co(CInt(codes(p1)), CInt(codes(p1 + 1))) + 1
            ' epu gets the running count after every increment, so it ends with the final count
            ' for each pair that occurs; pairs never seen keep their earlier epu value.
            AppState.epu(CInt(codes(p1)), CInt(codes(p1 + 1))) = co(CInt(codes(p1)), CInt(codes(p1 + 1)))
        Next


        ' The report path is the current folder joined to a fixed file name.
        _textKeywords = AppState.CurrentFolder + StringTable2.awk(858710314)

        _reportFile = _textKeywords
        AppState.ers(_reportFile)

        ' The second argument opens the file for appending; ers has removed the old one.
        _report = New StreamWriter(_textKeywords, True)

        ' Finally disposes the writer even if a write throws, so whatever was written is flushed
        ' and the file handle is released.
        Try

            _report.WriteLine(StringTable2.awk(858472292))
            _report.WriteLine(StringTable2.awk(858717822))
            _report.WriteLine(StringTable2.awk(857863295))

            _report.WriteLine(StringTable2.awk(858472173))
            If useSecondSource = False Then
                _report.WriteLine(StringTable2.awk(858717912))
                _report.WriteLine(StringTable2.awk(858479573))
            End If

            _report.WriteLine(StringTable2.awk(858714445))

            _report.WriteLine(StringTable2.awk(858472173))
            _report.WriteLine(StringTable2.awk(858714372))
            _report.WriteLine(StringTable2.awk(858472173))

            If useSecondSource = False Then
                _report.WriteLine(StringTable2.awk(858714620))
            End If
            _report.WriteLine(StringTable2.awk(858479573))

            ' Co-occurrence counts, keyword by keyword
            _report.WriteLine(StringTable2.awk(858476168))
            _report.WriteLine(StringTable2.awk(858510537))
            _report.WriteLine(StringTable2.awk(858714496))
            ' Header row: every keyword name wrapped in the same prefix and suffix strings.
            For i = 1 To keywordCount
                _report.WriteLine(StringTable2.awk(858714508) + keywords(i) + StringTable2.awk(858714523))
            Next
            _report.WriteLine(StringTable2.awk(858714212))
            _report.WriteLine(StringTable2.awk(858714233))

            Dim co_() As Integer
            ReDim co_(keywordCount)

            ' Starting far below zero lets the first cell replace it; with keywordCount 0 it stays
            ' -9999.
            maxCount = -9999

            Dim item, j1 As Integer
            ' For each row, every cell is written and copied into counts. Then the row sum is
            ' written, so a row of 2, 0, 1 ends with a total of 3.
            For item = 1 To keywordCount
                _report.WriteLine(StringTable2.awk(858714508) + keywords(item) + StringTable2.awk(858714523))

                Dim y As Integer = 0
                For j1 = 1 To keywordCount
                    _report.WriteLine(StringTable2.awk(858330994) + Str(co(item, j1)) + StringTable2.awk(858472557))
                    counts(item, j1) = CInt(co(item, j1))
                    y = CInt(y + co(item, j1))

                    If co(item, j1) > maxCount Then
                        maxCount = CInt(co(item, j1))
                    End If
                Next
                _report.WriteLine(StringTable2.awk(858330994) + Str(y) + StringTable2.awk(858472557))

                _report.WriteLine(StringTable2.awk(858714233))
                ' Row totals are kept so the proportion table below can divide by them.
                co_(item) = y
                _co += co_(item)
            Next

            _report.WriteLine(StringTable2.awk(858472593))
            _report.WriteLine(StringTable2.awk(858472173))
            _report.WriteLine(StringTable2.awk(858714181))
            _report.WriteLine(StringTable2.awk(858472173))
            _report.WriteLine(StringTable2.awk(858476168))
            _report.WriteLine(StringTable2.awk(858510537))
            _report.WriteLine(StringTable2.awk(858714496))
            For i = 1 To keywordCount
                _report.WriteLine(StringTable2.awk(858714508) + keywords(i) + StringTable2.awk(858714523))
            Next
            _report.WriteLine(StringTable2.awk(858714212))
            _report.WriteLine(StringTable2.awk(858714233))

            ' Row percentages
            For item = 1 To keywordCount
                _report.WriteLine(StringTable2.awk(858714508) + keywords(item) + StringTable2.awk(858714523))

                For j1 = 1 To keywordCount
                    ' Each cell is divided by its row total and passed through Format, then CDbl,
                    ' so 1 of 4 gives 0.25. A row with a zero total writes its raw counts instead,
                    ' avoiding division by zero.
                    If co_(item) > 0 Then
                        _report.WriteLine(StringTable2.awk(858330994) + Str(CDbl(Format(co(item, j1) / co_(item), StringTable2.awk(858393336)))) + StringTable2.awk(858472557))
                    Else
                        _report.WriteLine(StringTable2.awk(858330994) + Str(CDbl(Format(co(item, j1), StringTable2.awk(858393336)))) + StringTable2.awk(858472557))
                    End If
                Next

                ' The last column is written as 1 for every row, including rows whose total is
                ' zero.
                _report.WriteLine(StringTable2.awk(858330994) + Str(1) + StringTable2.awk(858472557))
                _report.WriteLine(StringTable2.awk(858714233))

            Next
            _report.WriteLine(StringTable2.awk(858472173))
            _report.WriteLine(StringTable2.awk(858472593))
            _report.WriteLine(StringTable2.awk(858472173))

            Dim _strain As Double = 0
            Dim _NewMatrix_(,) As Double
            ' Seven classes match the seven out_ values tested below; tinf_ and tsup_ have slots 0
            ' to 7.
            Dim n As Short = 7
            Dim tinf_(7) As Double
            Dim tsup_(7) As Double
            Dim out_(,) As Short
            ReDim _NewMatrix_(keywordCount, keywordCount)
            ReDim out_(keywordCount, keywordCount)

            ' Classification needs at least three keywords and runs only for the first source.
            If keywordCount >= 3 And useSecondSource = False Then
                ' co and the grand total go in; out_ comes back with one class per cell, along
                ' with the other ByRef arrays and _strain.
                _analysis = ReportBuilder.StandardizeAndClassify(co, _co, _NewMatrix_, n, tinf_, tsup_, out_, _strain)
                _report.WriteLine(StringTable2.awk(858472173))
                _report.WriteLine(StringTable2.awk(858476168))
                _report.WriteLine(StringTable2.awk(858510537))
                _report.WriteLine(StringTable2.awk(858714496))
                For i = 1 To keywordCount
                    _report.WriteLine(StringTable2.awk(858714508) + keywords(i) + StringTable2.awk(858714523))
                Next
                _report.WriteLine(StringTable2.awk(858714233))

                For item = 1 To keywordCount
                    _report.WriteLine(StringTable2.awk(858714508) + keywords(item) + StringTable2.awk(858714523))
                    For j1 = 1 To keywordCount
                        ' Each cell with class 1 to 7 writes one fixed line; any other value,
                        ' including the default 0, writes nothing for that cell.
                        If out_(item, j1) = 1 Then
                            _report.WriteLine(StringTable2.awk(858714122))
                        End If

                        If out_(item, j1) = 2 Then
                            _report.WriteLine(StringTable2.awk(858714319))
                        End If

                        If out_(item, j1) = 3 Then
                            _report.WriteLine(StringTable2.awk(858714256))
                        End If

                        If out_(item, j1) = 4 Then
                            _report.WriteLine(StringTable2.awk(858714965))
                        End If

                        If out_(item, j1) = 5 Then
                            _report.WriteLine(StringTable2.awk(858714910))
                        End If

                        If out_(item, j1) = 6 Then
                            _report.WriteLine(StringTable2.awk(858715043))
                        End If

                        If out_(item, j1) = 7 Then
                            _report.WriteLine(StringTable2.awk(858714724))
                        End If
                    Next
                    _report.WriteLine(StringTable2.awk(858714233))
                Next
                _report.WriteLine(StringTable2.awk(858472173))
            End If

            ' The legend section uses the same condition, so it appears only when the classified
            ' table was written.
            If keywordCount >= 3 And useSecondSource = False Then
                _report.WriteLine(StringTable2.awk(858472173))
                _report.WriteLine(StringTable2.awk(858714670))
                _report.WriteLine(StringTable2.awk(858714640))
                _report.WriteLine(StringTable2.awk(858714640))
                _report.WriteLine(StringTable2.awk(858714863))
                _report.WriteLine(StringTable2.awk(858714863))
                _report.WriteLine(StringTable2.awk(858714863))
                _report.WriteLine(StringTable2.awk(858714863))
                _report.WriteLine(StringTable2.awk(858714863))
                _report.WriteLine(StringTable2.awk(858714863))
                _report.WriteLine(StringTable2.awk(858714863))
                _report.WriteLine(StringTable2.awk(858714827))
                _report.WriteLine(StringTable2.awk(858714795))
                _report.WriteLine(StringTable2.awk(858715501))
                _report.WriteLine(StringTable2.awk(858715447))
                _report.WriteLine(StringTable2.awk(858715641))
                _report.WriteLine(StringTable2.awk(858715523))
                _report.WriteLine(StringTable2.awk(858715205))
                _report.WriteLine(StringTable2.awk(858715151))
                _report.WriteLine(StringTable2.awk(858715350))
                _report.WriteLine(StringTable2.awk(858714233))
                _report.WriteLine(StringTable2.awk(858472173))
                _report.WriteLine(StringTable2.awk(858472593))

            End If

            _report.WriteLine(StringTable2.awk(858472173))
            _report.WriteLine(StringTable2.awk(858472173))
            _report.WriteLine(StringTable2.awk(858473312))

        Finally
            ' The writer is created before Try, so this test only guards against it being unset.
            If Not _report Is Nothing Then
                CType(_report, IDisposable).Dispose()
            End If
        End Try

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' The file is opened with its associated application only after the writer is disposed, so
        ' the full content is on disk.
        Process.Start(_textKeywords)
        ' Closes the form reached through FormHost.glu().gnt() once the report is shown.
        FormHost.glu().gnt().Close()

    End Function

End Module
