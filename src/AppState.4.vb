' Exports the first two columns of a DataTable to a file the user picks, measures text, recolours
' WinForms control trees, and compares arrays element by element. The export builds a document
' from string-table pieces, a chart header, one entry per row and a chart footer, stages the row
' entries in the shared CsvBuffer, then writes the file and opens it. ComputeEntropy and
' ComputeLogRatio split text on the same string-table separator set. ApplyTheme picks colours from
' DarkModeEnabled and ThemeIndex and passes them to ApplyControlColors, which walks child controls
' recursively; ApplyAlternateColors walks them with its own ThemeIndex rules.
Imports System.IO
Imports Microsoft.VisualBasic.CompilerServices

Partial Module AppState

    ''' <summary>
    ''' Builds the whole document in memory before anything is written. Neither ByRef parameter is
    ''' reassigned here, but row values in table can be rewritten by the late-bound call below.
    ''' </summary>
    Public Sub ExportTableToCsv(ByRef table As DataTable, ByRef title As String)
        Dim i As Integer
        Dim footer, header, dataFolder As String
        Dim defaultName As String = Trim(title) + StringTable2.GetString(857909247)
        Dim html As String
        Dim dialog As New SaveFileDialog()
        dialog.FileName = defaultName
        dialog.Filter = StringTable2.GetString(857909206)
        dialog.Title = StringTable2.GetString(858503179)
        dialog.InitialDirectory = DefaultExportFolder
        Dim fileName As String
        Dim writer As StreamWriter
        Dim lastIndex As Integer
        Dim row As DataRow
        Dim args As Object()
        Dim copyBack As Boolean()
        Dim value As Object
        ' Or evaluates both sides, but ShowDialog still runs only once; a cancelled dialog or an
        ' empty name ends the export without touching any file.
        If dialog.ShowDialog() <> DialogResult.OK Or dialog.FileName = String.Empty Then
            Cursor.Current = Cursors.Default
        Else
            html = Nothing
            ' The shared application-data path plus a table suffix is spliced into the document
            ' header a few steps further on.
            dataFolder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + StringTable2.GetString(858498995)
            html = StringTable2.GetString(858498957)
            html += StringTable2.GetString(857909167)
            html += StringTable2.GetString(857909182)
            html += StringTable2.GetString(858498663)
            html = html + StringTable2.GetString(858498630) + dataFolder + StringTable2.GetString(858498648)
            html += StringTable2.GetString(858498606)
            html += StringTable2.GetString(857957067)
            html += StringTable2.GetString(857957028)
            html += StringTable2.GetString(858764762)
            header = ImageResources.GetChartHeader()
            html = html + StringTable2.GetString(858391109) + header + StringTable2.GetString(858391109)
            ' CsvBuffer is shared module state: it is reset here, gathers one entry per row, and
            ' is cleared again once copied into html, so no rows carry over between exports.
            CsvBuffer = StringTable2.GetString(857957702)
            ' Every row but the last gets one closing piece. The last row gets a different one
            ' after the loop, where i has reached Count - 1. An empty table gets no entries.
            lastIndex = table.Rows.Count - 2
            For i = 0 To lastIndex
                row = table.Rows(i)
                args = New Object() {row(0)}
                copyBack = New Boolean() {True}
                ' Calls a Strings member named by a string-table entry, late bound, on the first
                ' column value; copyBack asks for any change the member makes to its ByRef
                ' argument to be reported back.
                value = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), args, Nothing, Nothing, copyBack)
                If copyBack(0) Then
                    ' Writes that changed argument back into the row, so exporting can alter the
                    ' caller's DataTable.
                    row(0) = args(0)
                End If
                ' Str puts a leading space before a non-negative number, so a second-column value
                ' of 5 is written as " 5".
                CsvBuffer += StringTable2.GetString(857957722) & value & StringTable2.GetString(857957668) & Str(table.Rows(i)(1)) & StringTable2.GetString(858503646) & StringTable2.GetString(858391109)
            Next
            If table.Rows.Count > 0 Then
                ' Here i already equals Count - 1: with three rows the loop handled rows 0 and 1
                ' and left i at 2; with one row the loop never ran and i stayed 0.
                row = table.Rows(i)
                args = New Object() {row(0)}
                copyBack = New Boolean() {True}
                value = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), args, Nothing, Nothing, copyBack)
                If copyBack(0) Then
                    row(0) = args(0)
                End If
                ' Matches the loop body except for the closing piece before the line break.
                CsvBuffer += StringTable2.GetString(857957722) & value & StringTable2.GetString(857957668) & Str(table.Rows(i)(1)) & StringTable2.GetString(857908963) & StringTable2.GetString(858391109)
            End If
            html += CsvBuffer
            CsvBuffer = String.Empty
            footer = ImageResources.GetChartFooter()
            html = html + StringTable2.GetString(858391109) + footer
            Try
                fileName = dialog.FileName
                PrepareOutputFile(fileName)
                ' Opened in append mode, so whatever the file still holds after PrepareOutputFile
                ' stays in front of the new text.
                writer = New StreamWriter(dialog.FileName, True)
                Using writer
                    writer.WriteLine(html)
                    writer.Close()
                    Cursor.Current = Cursors.Default
                    ' The writer is closed before Process.Start opens the finished file.
                    Process.Start(dialog.FileName)
                End Using
                Return
            Catch ex As Exception
                ' A failure while preparing, writing or opening the file is shown to the user and
                ' the export ends; the built text is discarded.
                MessageBox.Show(ex.Message)
                Return
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns the Shannon entropy, in bits, of word frequencies: for the words a, a, b the
    ''' probabilities are 2/3 and 1/3, giving about 0.918. Text with no words yields 0 because the
    ''' summing loop never runs.
    ''' </summary>
    Public Function ComputeEntropy(ByVal text As String) As Double
        Dim words As String() = text.Split(StringTable2.GetString(857883449).ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
        ' Ordinal comparison makes counting case-sensitive, so "A" and "a" are counted as
        ' different words.
        Dim counts As New Dictionary(Of String, Integer)(StringComparer.Ordinal)
        Dim i As Long = 0
        Dim total As Integer
        Dim entropy, result As Double
        Try
            For i = 0 To words.Length - 1
                Dim word As String = words(i)
                Dim count As Integer = 0
                ' TryGetValue leaves count at 0 for a new word, so one assignment handles both the
                ' first sighting and repeats.
                counts.TryGetValue(word, count)
                counts(word) = count + 1
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        entropy = 0
        total = words.Length
        For Each pair As KeyValuePair(Of String, Integer) In counts
            Dim probability As Double = pair.Value / total
            ' Dividing natural logs by ln 2 converts to base 2; every stored word occurs at least
            ' once, so no probability is 0.
            entropy -= probability * (Math.Log(probability) / Math.Log(2))
        Next
        result = entropy
        Return result
    End Function

    ''' <summary>
    ''' Does nothing unless DarkModeEnabled is set. ThemeIndex 0 uses system colours, 1 a fixed RGB
    ''' background with black text, 2 dim gray with white text; any other index leaves both colours
    ''' at Color's default value before they are passed on.
    ''' </summary>
    Public Sub ApplyTheme(ByVal targetForm As Form)
        Dim backColor As Color
        Dim foreColor As Color
        If DarkModeEnabled Then
            If ThemeIndex = 1 Then
                backColor = Color.FromArgb(240, 248, 255)
                foreColor = Color.Black
            ElseIf ThemeIndex = 0 Then
                backColor = SystemColors.Control
                foreColor = SystemColors.ControlText
            ElseIf ThemeIndex = 2 Then
                backColor = Color.FromArgb(105, 105, 105)
                foreColor = Color.White
            End If
            ApplyControlColors(targetForm, backColor, foreColor)
        End If
    End Sub

    ''' <summary>
    ''' Colours target, then recurses into every child. Nested Forms and unlisted types inherit the
    ''' passed colours; the listed input and list controls get white with black text, and since the
    ''' recursion passes those on, everything inside them gets the same.
    ''' </summary>
    Public Sub ApplyControlColors(ByVal target As Control, ByVal backColor As Color, ByVal foreColor As Color)
        target.BackColor = backColor
        target.ForeColor = foreColor
        Dim lightBack As Color = Color.White
        Dim darkFore As Color = Color.Black
        For Each child As Control In target.Controls
            If TypeOf child Is Form Then
                ApplyControlColors(child, backColor, foreColor)
            ElseIf TypeOf child Is TextBox Then
                ApplyControlColors(child, lightBack, darkFore)
            ElseIf TypeOf child Is ListBox Then
                ApplyControlColors(child, lightBack, darkFore)
            ElseIf TypeOf child Is RichTextBox Then
                ApplyControlColors(child, lightBack, darkFore)
            ElseIf TypeOf child Is ToolStrip Then
                ApplyControlColors(child, lightBack, darkFore)
            ElseIf TypeOf child Is ListView Then
                ApplyControlColors(child, lightBack, darkFore)
            ElseIf TypeOf child Is ComboBox Then
                ApplyControlColors(child, lightBack, darkFore)
            ElseIf TypeOf child Is DataGridView Then
                ApplyControlColors(child, lightBack, darkFore)
            ElseIf TypeOf child Is Button Then
                ApplyControlColors(child, lightBack, darkFore)
            Else
                ApplyControlColors(child, backColor, foreColor)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The target always takes the passed colours; only its children are remapped, and every
    ''' recursive call reapplies the ThemeIndex mapping one level down.
    ''' </summary>
    Public Sub ApplyAlternateColors(ByVal target As Control, ByVal backColor As Color, ByVal foreColor As Color)
        target.BackColor = backColor
        target.ForeColor = foreColor
        Dim lightBack As Color = Color.White
        Dim darkFore As Color = Color.DarkSlateGray
        If ThemeIndex = 2 Then
            ' From here foreColor is White for this call's children: ToolStrips and nested Forms
            ' get white text on white, and unlisted controls get white text on the passed
            ' background.
            foreColor = Color.White
            darkFore = Color.Black
            For Each child As Control In target.Controls
                If TypeOf child Is Button Then
                    ApplyAlternateColors(child, lightBack, darkFore)
                ElseIf TypeOf child Is TextBox Then
                    ApplyAlternateColors(child, lightBack, darkFore)
                ElseIf TypeOf child Is ListBox Then
                    ApplyAlternateColors(child, lightBack, darkFore)
                ElseIf TypeOf child Is RichTextBox Then
                    ApplyAlternateColors(child, lightBack, darkFore)
                ElseIf TypeOf child Is ToolStrip Then
                    ApplyAlternateColors(child, lightBack, foreColor)
                ElseIf TypeOf child Is ListView Then
                    ApplyAlternateColors(child, lightBack, darkFore)
                ElseIf TypeOf child Is ComboBox Then
                    ApplyAlternateColors(child, lightBack, darkFore)
                ElseIf TypeOf child Is DataGridView Then
                    ApplyAlternateColors(child, lightBack, darkFore)
                ElseIf TypeOf child Is Form Then
                    ApplyAlternateColors(child, lightBack, foreColor)
                Else
                    ApplyAlternateColors(child, backColor, foreColor)
                End If
            Next
        Else
            ' Outside theme 2, nested Forms have no branch of their own and fall to the last case,
            ' keeping the passed colours.
            darkFore = Color.Black
            For Each child As Control In target.Controls
                If TypeOf child Is Button Then
                    ApplyAlternateColors(child, lightBack, darkFore)
                ElseIf TypeOf child Is TextBox Then
                    ApplyAlternateColors(child, lightBack, darkFore)
                ElseIf TypeOf child Is ListBox Then
                    ApplyAlternateColors(child, lightBack, darkFore)
                ElseIf TypeOf child Is RichTextBox Then
                    ApplyAlternateColors(child, lightBack, darkFore)
                ElseIf TypeOf child Is ToolStrip Then
                    ApplyAlternateColors(child, lightBack, darkFore)
                ElseIf TypeOf child Is DataGridView Then
                    ApplyAlternateColors(child, lightBack, darkFore)
                ElseIf TypeOf child Is ListView Then
                    ApplyAlternateColors(child, lightBack, darkFore)
                ElseIf TypeOf child Is ComboBox Then
                    ApplyAlternateColors(child, lightBack, darkFore)
                Else
                    ApplyAlternateColors(child, backColor, foreColor)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reads tokens as numbers with Val, where text not starting with a number reads as 0, and
    ''' returns the natural log of how often runs of two values fall within 1 of each other relative
    ''' to runs of three.
    ''' </summary>
    Public Function ComputeLogRatio(ByVal text As String) As Double
        Dim values As String() = text.Split(StringTable2.GetString(857883449).ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
        Dim upper As Integer = values.Length - 1
        Dim pairs(upper, 2) As Double
        Dim triples(upper, 3) As Double
        ' Rows start at 1, so values(0) is never read; row i of pairs holds values i and i+1, and
        ' row i of triples holds values i to i+2.
        For i As Integer = 1 To values.Length - 2
            pairs(i, 1) = Val(values(i))
            pairs(i, 2) = Val(values(i + 1))
        Next
        For i As Integer = 1 To values.Length - 3
            triples(i, 1) = Val(values(i))
            triples(i, 2) = Val(values(i + 1))
            triples(i, 3) = Val(values(i + 2))
        Next
        Dim k As Long = 0
        Dim pairCount As Integer = upper - 1
        Dim tripleCount As Integer = upper - 2
        Dim pairHits(pairCount) As Double
        Dim tripleHits(tripleCount) As Double
        ' A pair matches another when both coordinates differ by at most 1; each pair matches
        ' itself, so every count is at least 1.
        For i As Integer = 1 To upper - 1
            For k = 1 To upper - 1
                If Math.Abs(pairs(i, 1) - pairs(k, 1)) <= 1 And Math.Abs(pairs(i, 2) - pairs(k, 2)) <= 1 Then
                    pairHits(i) += 1
                End If
            Next
        Next
        For i As Integer = 1 To upper - 2
            For k = 1 To upper - 2
                If Math.Abs(triples(i, 1) - triples(k, 1)) <= 1 And Math.Abs(triples(i, 2) - triples(k, 2)) <= 1 And Math.Abs(triples(i, 3) - triples(k, 3)) <= 1 Then
                    tripleHits(i) += 1
                End If
            Next
        Next
        ' Tallies how many pairs or triples share each hit count; CStr followed by CInt is exact
        ' because the counts are whole numbers.
        Dim pairFrequencies As New Dictionary(Of Integer, Integer)
        Dim tripleFrequencies As New Dictionary(Of Integer, Integer)
        For i As Integer = 1 To upper - 1
            Dim key As String = CStr(pairHits(i))
            Dim count As Integer = 0
            pairFrequencies.TryGetValue(CInt(key), count)
            pairFrequencies(CInt(key)) = count + 1
        Next
        For i As Integer = 1 To upper - 2
            Dim key As String = CStr(tripleHits(i))
            Dim count As Integer = 0
            tripleFrequencies.TryGetValue(CInt(key), count)
            tripleFrequencies(CInt(key)) = count + 1
        Next
        Dim pairMean As Double = 0
        Dim tripleMean As Double = 0
        ' Frequency times key sums to the total of all hit counts, so after the later division
        ' pairMean equals total pair hits over (upper - 1) squared, and tripleMean uses (upper -
        ' 2).
        For Each pair As KeyValuePair(Of Integer, Integer) In pairFrequencies
            pairMean += pair.Value * (pair.Key / (upper - 1))
        Next
        For Each triple As KeyValuePair(Of Integer, Integer) In tripleFrequencies
            tripleMean += triple.Value * (triple.Key / (upper - 2))
        Next
        pairMean /= upper - 1
        tripleMean /= upper - 2
        Dim result As Double = 0
        ' For the tokens 0 1 2 3 4, upper is 4; pairs (1,2), (2,3), (3,4) get 2, 3 and 2 hits, so
        ' pairMean is 7/9; both triples match each other, so tripleMean is 4/4 = 1 and the result
        ' is ln(7/9), about -0.251.
        result = Math.Log(pairMean / tripleMean)
        Return result
    End Function

    Partial Public NotInheritable Class ArrayComparer(Of T)
        Implements IEqualityComparer(Of T())

        ''' <summary>
        ''' Supplies element equality and element hashes to both Equals and GetHashCode, which keeps
        ''' the two consistent.
        ''' </summary>
        Private ReadOnly ElementComparer As IEqualityComparer(Of T)

        ''' <summary>
        ''' Uses the default comparer for T, which relies on T's own Equals and GetHashCode.
        ''' </summary>
        Public Sub New()
            Me.New(EqualityComparer(Of T).Default)
        End Sub

        Public Sub New(ByVal comparer As IEqualityComparer(Of T))
            ElementComparer = comparer
        End Sub

        ''' <summary>
        ''' Folds element hashes in order, so equal arrays hash alike and an empty array hashes to
        ''' 17. A Nothing array throws inside the Try; the message goes to the console and 17 is
        ''' returned.
        ''' </summary>
        Public Overloads Function GetHashCode(ByVal items As T()) As Integer Implements IEqualityComparer(Of T()).GetHashCode
            Dim hash As Integer = 17
            Try
                For Each item As T In items
                    hash = ((hash << 5) - 1) Xor ElementComparer.GetHashCode(item)
                Next
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try
            Return hash
        End Function

        Public Overloads Function Equals(ByVal x As T(), ByVal y As T()) As Boolean Implements IEqualityComparer(Of T()).Equals
            ' The reference check also makes two Nothing arrays equal; after it, a single Nothing
            ' side or a length mismatch decides inequality before any element is compared.
            If x Is y Then Return True
            If x Is Nothing OrElse y Is Nothing OrElse x.Length <> y.Length Then Return False
            For i As Integer = 0 To x.Length - 1
                If Not ElementComparer.Equals(x(i), y(i)) Then Return False
            Next
            Return True
        End Function

    End Class

End Module
