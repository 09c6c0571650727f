' Helpers shared through the AppState module: detecting a file's text encoding from its leading
' bytes, rescaling arrays of numbers, tinting grid cells by z-score band, loading delimited or
' space-separated text files into DataTables, turning a DataTable into JSON, and exporting a
' two-column table to a file the user picks. The module-level fields CsvBuffer and
' DefaultExportFolder, the global ReadMode flag and a progress bar on the host form are the state
' these routines share. ReadMode is read by ReadDelimitedTable and set back to 0 there, so its
' special header handling applies to one call only.
Imports System.Text
Imports System.IO
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
Imports System.Globalization
Imports Syncfusion.XlsIO
Imports System.Web
Imports Microsoft.VisualBasic.CompilerServices


Partial Module AppState

    ''' <summary>
    ''' Accumulates the per-row entries while ExportTableToPage builds its output, and is emptied
    ''' again once they are appended.
    ''' </summary>
    Public CsvBuffer As String
    ''' <summary>
    ''' Starting folder for the save dialog in ExportTableToPage.
    ''' </summary>
    Public DefaultExportFolder As String

    ''' <summary>
    ''' Reads the first five bytes and matches them against byte-order-mark patterns, falling back
    ''' to Encoding.Default when none matches. FileMode.Open throws if the file is missing. A file
    ''' shorter than five bytes leaves the unread entries of bom at zero.
    ''' </summary>
    Function DetectFileEncoding(ByVal fileName As String) As System.Text.Encoding
        Dim result As Text.Encoding = Text.Encoding.Default
        Dim bom(4) As Byte
        Dim stream As New FileStream(fileName, FileMode.Open)
        stream.Read(bom, 0, 5)
        stream.Close()
        ' Each nested test runs only when the previous byte matched, so a partial match such as EF
        ' BB without BF keeps Encoding.Default.
        If bom(0) = &HEF Then
            If bom(1) = &HBB Then
                If bom(2) = &HBF Then
                    result = Text.Encoding.UTF8
                End If
            End If
        ElseIf bom(0) = &HFE Then
            If bom(1) = &HFF Then
                result = Text.Encoding.BigEndianUnicode
            End If
        ElseIf bom(0) = 0 Then
            If bom(1) = 0 Then
                If bom(2) = &HFE Then
                    If bom(3) = &HFF Then
                        ' The arguments ask for big-endian byte order and for a byte-order mark to
                        ' be emitted when encoding.
                        result = New Text.UTF32Encoding(True, True)
                    End If
                End If
            End If
        ElseIf bom(0) = &H2B Then
            If bom(1) = &H2F Then
                If bom(2) = &H76 Then
                    result = Text.Encoding.UTF7
                End If
            End If
        ElseIf bom(0) = &HFE Then
            If bom(1) = &HFF Then
                result = Text.Encoding.GetEncoding(1201)
            End If
        ElseIf bom(0) = &HFF Then
            If bom(1) = &HFE Then
                result = Text.Encoding.GetEncoding(1200)
            End If
        End If
        Return result
    End Function

    ''' <summary>
    ''' Walks the installed encodings in the order GetEncodings returns them and returns the first
    ''' one whose non-empty preamble is a prefix of bytes, or Nothing when none is. Encodings with
    ''' no preamble never match, and neither does a preamble longer than the input. Because the
    ''' first match wins, when one preamble begins with another the result depends on that
    ''' enumeration order.
    ''' </summary>
    Public Function FindEncodingByPreamble(ByVal bytes As Byte()) As System.Text.Encoding
        Dim result As System.Text.Encoding = Nothing
        For Each info As System.Text.EncodingInfo In System.Text.Encoding.GetEncodings
            Dim candidate As System.Text.Encoding = info.GetEncoding()
            Dim preamble As Byte() = candidate.GetPreamble()
            Dim matches As Boolean = True
            If ((preamble.Length > 0) _
                        And (preamble.Length <= bytes.Length)) Then
                For i As Integer = 0 To (preamble.Length - 1)
                    If (preamble(i) <> bytes(i)) Then
                        matches = False
                        Exit For
                    End If
                Next
            Else
                matches = False
            End If
            If matches Then
                result = candidate
                Exit For
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Steps the wait progress bar by 10 and wraps back to 10 once it reaches 100, so from 0 the
    ''' values run 10, 20 … 100, 10. Refresh repaints at once, so the bar updates even while the
    ''' caller keeps the UI thread busy.
    ''' </summary>
    Sub AdvanceProgressBar()
        If FormHost.glu().gny.WaitProgressBar.Value < 100 Then
            FormHost.glu().gny.WaitProgressBar.Value += 10
        Else
            FormHost.glu().gny.WaitProgressBar.Value = 10
        End If
        FormHost.glu().gny.WaitProgressBar.Refresh()
    End Sub

    ''' <summary>
    ''' Rescales values(0) to values(count - 1) in place so the smallest becomes lower and the
    ''' largest becomes upper. For example, 2, 4, 6 with lower 0 and upper 1 gives scale 1/4 and
    ''' results 0, 0.5, 1. Only values is changed, although every argument is ByRef.
    ''' </summary>
    Sub NormalizeToRange(ByRef count As Integer, ByRef upper As Double, ByRef lower As Double, ByRef values() As Double)
        Dim maxValue As Double = -999999
        Dim minValue As Double = 999999
        Dim i As Integer
        For i = 0 To (count - 1)
            If (values(i) > maxValue) Then
                maxValue = values(i)
            End If
            If (values(i) < minValue) Then
                minValue = values(i)
            End If
        Next
        ' When every value is equal the divisor is 0, scale becomes infinite, and each result is
        ' lower plus 0 times infinity, which is NaN.
        Dim scale As Double = ((upper - lower) / (maxValue - minValue))
        Dim j As Integer
        For j = 0 To (count - 1)
            values(j) = (lower + ((values(j) - minValue) * scale))
        Next
    End Sub

    ''' <summary>
    ''' Same rescaling as NormalizeToRange, but over indices 1 to count, so values needs count + 1
    ''' elements and values(0) is neither read nor changed.
    ''' </summary>
    Sub NormalizeToRangeOneBased(ByRef count As Integer, ByRef upper As Double, ByRef lower As Double, ByRef values() As Double)
        Dim maxValue As Double = -999999
        Dim minValue As Double = 999999
        Dim i As Integer
        For i = 1 To count
            If (values(i) > maxValue) Then
                maxValue = values(i)
            End If
            If (values(i) < minValue) Then
                minValue = values(i)
            End If
        Next
        Dim scale As Double = ((upper - lower) / (maxValue - minValue))
        Dim j As Integer
        For j = 1 To count
            values(j) = (lower + ((values(j) - minValue) * scale))
        Next
    End Sub


    ''' <summary>
    ''' Treats every cell right of column 0 as one population, converts each to a z-score, splits
    ''' the z-score range into seven equal bands and gives positive cells a blue background that
    ''' deepens with the band.
    ''' </summary>
    Sub ColorizeZScoreCells(ByRef grid As DataGridView)
        ' Early exits on a particular first column header or on marker text in a sample cell leave
        ' the grid's colors unchanged.
        If grid.Columns(0).HeaderCell.Value = StringTable2.awk(858716596) Then
            Return
        End If

        ' The sample comes from Rows(1), so the grid needs at least two rows.
        Dim sample As String = grid.Rows(1).Cells(1).Value.ToString()
        If sample.Contains(StringTable2.awk(858393101)) Then
            Return
        End If
        If sample.Contains(StringTable2.awk(858393109)) Then
            Return
        End If

        Dim cell As Integer
        Dim r As Integer
        Dim c As Integer
        Dim rows As Integer = grid.RowCount
        Dim cols As Integer = (grid.ColumnCount - 1)
        Dim s As Double = 0.0
        ' One slot per data cell, filled row by row; column 0 is skipped. The array holds one
        ' spare element, since VB bounds are inclusive.
        Dim x() As Double = New Double((rows * cols)) {}
        cell = 0

        For r = 0 To (rows - 1)
            For c = 1 To cols
                ' DBNull and negative cells count as 0 and still enter the mean. The less-than
                ' test on an Object value relies on late binding.
                If (IsDBNull(grid.Rows(r).Cells(c).Value) OrElse (grid.Rows(r).Cells(c).Value < 0)) Then
                    x(cell) = 0.0
                Else
                    x(cell) = CType(grid.Rows(r).Cells(c).Value, Double)
                End If
                s = (s + x(cell))
                cell = (cell + 1)
            Next
        Next

        ' The mean is over every cell, including those zeroed above.
        Dim m As Double = (s / cell)
        Dim n As Integer = cell
        Dim num(n) As Double
        Dim mx As Short = 7
        Dim q(mx) As Double
        Dim z(mx) As Double
        Dim p(n) As Integer
        Dim i As Integer
        Dim dev_s As Double = 0.0

        For i = 0 To (n - 1)
            dev_s = (dev_s + Math.Pow((x(i) - m), 2.0))
        Next

        ' Dividing by n gives the population standard deviation.
        dev_s = (dev_s / n)
        dev_s = Math.Sqrt(dev_s)

        ' When all cells are equal, dev_s is 0 and every z-score is 0/0, which is NaN. No band
        ' test below then succeeds, p stays 0, and nothing is colored.
        For i = 0 To (n - 1)
            num(i) = ((x(i) - m) / dev_s)
        Next

        Dim mx_v As Double = -999999
        Dim mn_v As Double = 999999

        For i = 0 To (n - 1)
            If (num(i) > mx_v) Then
                mx_v = num(i)
            End If
            If (num(i) < mn_v) Then
                mn_v = num(i)
            End If
        Next

        ' Z-scores always straddle zero, so |min| + |max| equals max − min and i_v is one seventh
        ' of the span. For example, min −1.5 and max 2.0 give i_v 0.5, with bands starting at
        ' −1.5, −1.0 … 1.5 and q(7) = 2.0.
        Dim m_v As Double = (Math.Abs(mn_v) + Math.Abs(mx_v))
        Dim i_v As Double = (m_v / mx)
        z(1) = mn_v
        q(1) = (mn_v + i_v)
        z(2) = (z(1) + i_v)
        q(2) = (q(1) + i_v)
        z(3) = (z(2) + i_v)
        q(3) = (q(2) + i_v)
        z(4) = (z(3) + i_v)
        q(4) = (q(3) + i_v)
        z(5) = (z(4) + i_v)
        q(5) = (q(4) + i_v)
        z(6) = (z(5) + i_v)
        q(6) = (q(5) + i_v)
        z(7) = (z(6) + i_v)
        q(7) = mx_v
        Dim c1 As Integer

        ' The tests run from band 7 down to band 1 and later matches overwrite earlier ones, so a
        ' value on a shared edge gets the lower band. With the example above, −1.0 ends in band 1.
        For c1 = 0 To (n - 1)
            If ((num(c1) <= mx_v) And
                        (num(c1) >= z(7))) Then
                p(c1) = 7
            End If
            If ((num(c1) <= q(6)) And
                        (num(c1) >= z(6))) Then
                p(c1) = 6
            End If
            If ((num(c1) <= q(5)) And
                        (num(c1) >= z(5))) Then
                p(c1) = 5
            End If
            If ((num(c1) <= q(4)) And
                        (num(c1) >= z(4))) Then
                p(c1) = 4
            End If
            If ((num(c1) <= q(3)) And
                        (num(c1) >= z(3))) Then
                p(c1) = 3
            End If
            If ((num(c1) <= q(2)) And
                        (num(c1) >= z(2))) Then
                p(c1) = 2
            End If
            If ((num(c1) <= q(1)) And
                        (num(c1) >= z(1))) Then
                p(c1) = 1
            End If
        Next

        cell = 0
        Dim r1 As Integer
        Dim c2 As Integer

        For r1 = 0 To (rows - 1)
            For c2 = 1 To cols
                ' Only cells whose original value was above 0 are tinted, and bands 1 and 0 get no
                ' color, so those cells keep their existing background.
                If (x(cell) > 0) Then
                    If (p(cell) = 7) Then
                        grid.Rows(r1).Cells(c2).Style.BackColor = Color.RoyalBlue
                    ElseIf (p(cell) = 6) Then
                        grid.Rows(r1).Cells(c2).Style.BackColor = Color.DodgerBlue
                    ElseIf (p(cell) = 5) Then
                        grid.Rows(r1).Cells(c2).Style.BackColor = Color.DeepSkyBlue
                    ElseIf (p(cell) = 4) Then
                        grid.Rows(r1).Cells(c2).Style.BackColor = Color.LightSkyBlue
                    ElseIf (p(cell) = 3) Then
                        grid.Rows(r1).Cells(c2).Style.BackColor = Color.PaleTurquoise
                    ElseIf (p(cell) = 2) Then
                        grid.Rows(r1).Cells(c2).Style.BackColor = Color.FromArgb(217, 247, 247)
                    End If
                End If
                cell = (cell + 1)
            Next
        Next
    End Sub

    Function RichTextPlainText(ByVal box As RichTextBox) As String

    End Function

    ''' <summary>
    ''' Columns added with an empty name are given default names by DataTable (Column1, Column2 and
    ''' so on). Passing True to LoadDataRow leaves the row in the Unchanged state.
    ''' </summary>
    Public Function CreateDataTableFromValues(ByVal values() As Object) As DataTable
        Dim table As New DataTable()
        ' One untyped column for each value, so the row takes the values as they are.
        For Each value As Object In values
            table.Columns.Add(String.Empty, GetType(Object))
        Next
        table.LoadDataRow(values, True)
        Return table
    End Function

    ''' <summary>
    ''' Each row becomes a dictionary keyed by its trimmed column name, and the list is serialized
    ''' as a JSON array of objects. Two names that are equal after trimming make Dictionary.Add
    ''' throw.
    ''' </summary>
    Public Function DataTableToJson(ByVal table As DataTable) As String
        Dim serializer As New Web.Script.Serialization.JavaScriptSerializer
        Dim rowList As New List(Of Dictionary(Of String, Object))()
        Dim rowValues As Dictionary(Of String, Object) = Nothing
        For Each row As DataRow In table.Rows
            rowValues = New Dictionary(Of String, Object)()
            For Each column As DataColumn In table.Columns
                rowValues.Add(column.ColumnName.Trim(), row(column))
            Next
            rowList.Add(rowValues)
        Next
        Return serializer.Serialize(rowList)
    End Function

    ''' <summary>
    ''' Reads the first line as column names and each later line as one row of string fields.
    ''' </summary>
    Public Function ReadDelimitedTable(ByVal fileName As String, ByVal separator As String) As DataTable
        Dim headerIndex As Integer = 0
        Dim reader As New StreamReader(fileName)
        Dim separatorText As String = Nothing
        Dim headers() As String = Nothing
        separatorText = (separator + StringTable2.awk(857909082))

        ' In this mode a second reader takes the header line, so the main reader has not consumed
        ' it and the first line is loaded again as a data row. Non-empty header entries are
        ' replaced by a prefix plus their position.
        If (ReadMode = 2032) Then
            Dim headerReader As New StreamReader(fileName)
            If separator = StringTable2.awk(858270948) Then
                headers = headerReader.ReadLine().Split(New Char() {vbTab})
            Else
                ' Converting the string to Char keeps only its first character.
                headers = headerReader.ReadLine().Split(New Char() {CType(separatorText, Char)})
            End If
            headerReader.Close()
            For Each header As String In headers
                If (headers(headerIndex) <> String.Empty) Then
                    headers(headerIndex) = (StringTable2.awk(857909026) _
                                & Trim(Str(headerIndex)))
                    headerIndex = (headerIndex + 1)
                End If
            Next
            ReadMode = 0
        ElseIf (separator = StringTable2.awk(858270948)) Then
            headers = reader.ReadLine().Split(New Char() {vbTab})
        Else
            headers = reader.ReadLine().Split(New Char() {CType(separatorText, Char)})
        End If

        Dim index As Integer = 0
        Do While index < headers.Length
            ' Replace removes every occurrence of that text in the entry, not just the leading
            ' one.
            If (Left(headers(index), 1) = StringTable2.awk(858437401)) Then
                headers(index) = headers(index) _
                    .Replace(StringTable2.awk(858437401), String.Empty)
            End If
            ' Only the increment matters; the Math.Max result is discarded.
            Math.Max(Threading.Interlocked.Increment(index), (index - 1))
        Loop

        Dim table As New DataTable()
        headerIndex = 0
        For Each columnName As String In headers
            ' A repeated header name makes Columns.Add throw.
            table.Columns.Add(columnName)
        Next

        Do While Not reader.EndOfStream
            Dim fields() As String = Nothing
            If (separator <> StringTable2.awk(858270948)) Then
                ' Regex.Split treats the separator as part of a pattern, so characters with
                ' special meaning in regular expressions change the split.
                fields = Regex.Split(reader.ReadLine(), (separator + StringTable2.awk(857909039)))
            Else
                fields = Regex.Split(reader.ReadLine(), StringTable2.awk(857909005))
            End If
            index = 0
            Do While index < fields.Length
                If (Left(fields(index), 1) = StringTable2.awk(858437401)) Then
                    fields(index) = fields(index) _
                            .Replace(StringTable2.awk(858437401), String.Empty)
                End If
                Math.Max(Threading.Interlocked.Increment(index), (index - 1))
            Loop
            Dim row As DataRow = table.NewRow()
            Dim fieldIndex As Integer = 0
            ' Only as many fields as there are headers are copied. Extra fields are dropped, and a
            ' line with fewer fields throws IndexOutOfRangeException.
            Do While fieldIndex < headers.Length
                row(fieldIndex) = fields(fieldIndex)
                Math.Max(Threading.Interlocked.Increment(fieldIndex), (fieldIndex - 1))
            Loop
            table.Rows.Add(row)
        Loop

        Return table
    End Function

    ''' <summary>
    ''' Loads a file laid out as one label column followed by twenty numeric columns, skipping its
    ''' first two lines.
    ''' </summary>
    Public Function ReadSpaceSeparatedTable(ByVal fileName As String) As DataTable
        Dim columnCount As Integer = (10 * 2)
        Dim reader As New StreamReader(fileName)
        Dim line As String = Nothing
        Dim columnNames() As String = Nothing
        ' ReDim with upper bound 20 gives 21 names: index 0 for the label and 1 to 20 for the
        ' numbers.
        ReDim columnNames(columnCount)
        columnNames(0) = StringTable2.awk(858417556)

        Dim index As Integer
        For index = 1 To columnCount
            columnNames(index) = (StringTable2.awk(857909232) _
                        & Trim(Str(index)))
        Next

        Dim table As New DataTable()
        index = 0
        For Each columnName As String In columnNames
            If (index = 0) Then
                table.Columns.Add(columnName)
                index = (index + 1)
            Else
                ' Each numeric column takes the type resolved from a name string, so row values
                ' must convert to that type.
                table.Columns.Add(columnName, _
                                Type.GetType(StringTable2.awk(858440778)))
            End If
        Next

        reader.ReadLine()
        reader.ReadLine()

        Do While Not reader.EndOfStream
            Dim fields As String() = Nothing
            fields = Regex.Split(reader.ReadLine(), StringTable2.awk(858397869))
            Dim row As DataRow = table.NewRow()
            Dim fieldIndex As Integer = 0
            Do While (fieldIndex < columnNames.Length)
                If (fieldIndex = 0) Then
                    row(fieldIndex) = fields(fieldIndex)
                Else
                    fields(fieldIndex) = Replace(fields(fieldIndex), _
                                        StringTable2.awk(858393109), _
                                        StringTable2.awk(858393109))
                    ' InvariantCulture fixes the decimal separator as a period whatever the
                    ' machine's locale. A line with fewer than 21 fields throws.
                    row(fieldIndex) = _
                        Double.Parse(fields(fieldIndex), _
                                     CultureInfo.InvariantCulture)
                End If
                Math.Max(Threading.Interlocked.Increment(fieldIndex), (fieldIndex - 1))
            Loop
            table.Rows.Add(row)
        Loop

        Return table
    End Function


    ''' <summary>
    ''' Builds a text file in memory from fixed fragments, a header and footer taken from
    ''' ImageResources, and one entry per table row, then writes it to the path chosen in a save
    ''' dialog and opens it.
    ''' </summary>
    Sub ExportTableToPage(ByRef table As DataTable, ByRef baseName As String)
        Dim rowIndex As Integer
        Dim header As String
        Dim dataFolder As String
        Dim content As String
        Dim footer As String
        Dim fileName As String = (Trim(baseName) _
                    & StringTable2.awk(857909247))
        Dim dialog As New SaveFileDialog
        dialog.FileName = fileName
        dialog.Filter = StringTable2.awk(857909206)
        dialog.Title = StringTable2.awk(858503179)
        dialog.InitialDirectory = DefaultExportFolder

        ' When the dialog is cancelled or returns an empty name, the cursor is reset and nothing
        ' is written.
        If ((dialog.ShowDialog() <> Windows.Forms.DialogResult.OK) _
                    Or (dialog.FileName = String.Empty)) Then
            Windows.Forms.Cursor.Current = Cursors.Default
            Exit Sub

        Else
            content = Nothing
            ' The path under the machine-wide application data folder is placed into the page
            ' content.
            dataFolder = (Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) _
                        & StringTable2.awk(858498995))
            content = StringTable2.awk(858498957)
            content = (content + StringTable2.awk(857909167))
            content = (content + StringTable2.awk(857909182))
            content = (content + StringTable2.awk(858498663))
            content = (content + (StringTable2.awk(858498630) _
                            & (dataFolder + StringTable2.awk(858498648))))
            content = (content + StringTable2.awk(858498606))
            content = (content + StringTable2.awk(857909148))
            content = (content + StringTable2.awk(857908856))
            content = (content + StringTable2.awk(858764762))
            header = ImageResources.ezf()
            content = (content + (StringTable2.awk(858391109) _
                            & (header + StringTable2.awk(858391109))))
            CsvBuffer = StringTable2.awk(857908797)

            ' The loop stops before the last row, which is emitted below with a different closing
            ' string. After the loop rowIndex is Rows.Count - 1. An empty table gets no entries.
            For rowIndex = 0 To (table.Rows.Count - 2)
                Dim labelArgs() As Object = {table.Rows(rowIndex)(0)}
                Dim labelCopyBack() As Boolean = {True}
                ' The row's first column goes through a late-bound Strings function. Because the
                ' argument is passed by reference, any value the function writes back is stored
                ' into the table cell.
                Dim label As Object = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.awk(858401983), labelArgs, Nothing, Nothing, labelCopyBack)
                If labelCopyBack(0) Then
                    table.Rows(rowIndex)(0) = labelArgs(0)
                End If
                CsvBuffer = (CsvBuffer + _
                       (StringTable2.awk(857908752) _
                            & (label _
                            & (Chr(34) _
                            & (StringTable2.awk(858503272) _
                            & (Str(table.Rows(rowIndex)(1)) _
                            & (StringTable2.awk(858503646) _
                            & StringTable2.awk(858391109))))))))
            Next

            If table.Rows.Count > 0 Then
                Dim lastArgs() As Object = {table.Rows(rowIndex)(0)}
                Dim lastCopyBack() As Boolean = {True}
                Dim lastLabel As Object = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.awk(858401983), lastArgs, Nothing, Nothing, lastCopyBack)
                If lastCopyBack(0) Then
                    table.Rows(rowIndex)(0) = lastArgs(0)
                End If
                CsvBuffer = (CsvBuffer + _
                       (StringTable2.awk(857908752) _
                            & (lastLabel _
                            & (Chr(34) _
                            & (StringTable2.awk(858503272) _
                            & (Str(table.Rows(rowIndex)(1)) _
                            & (StringTable2.awk(857908963) _
                            & StringTable2.awk(858391109))))))))
            End If
            ' CsvBuffer is cleared after use so that a later export starts from its own initial
            ' fragment.
            content = (content + CsvBuffer)
            CsvBuffer = String.Empty
            footer = ImageResources.gmr()
            content = (content + (StringTable2.awk(858391109) _
                            & footer))
            Try
                Dim targetFile As String = dialog.FileName
                ers(targetFile)
                ' ers has removed an existing file, so the appending writer starts it anew.
                Using writer As New StreamWriter(dialog.FileName, True)
                    writer.WriteLine(content)
                    writer.Close()
                    Windows.Forms.Cursor.Current = Cursors.Default
                    ' Opens the written file with the program associated with its extension.
                    Process.Start(dialog.FileName)
                End Using
            Catch ex As Exception
                ' Any failure while writing or opening the file is reported in a message box, and
                ' no exception is rethrown.
                MessageBox.Show(ex.Message)
            Finally

            End Try
        End If
    End Sub

End Module
