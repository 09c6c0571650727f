' Counts the words of the text in RichTextBox1 and lists them in DataGridView1, either as single
' words with their frequencies or as phrases of two to five consecutive words that occur at least
' three times, and exports results to text files. ConfigForm_Load fills the RichTextBox from
' AppState.CsvBuffer and splits it into the _selectedFiles word list that both counts read, then
' sets AppState.ctrlsOK, which the counts and the match export check before doing anything.
' Button16 chooses the count by RadioButton5. Button19 takes the word in the grid's current row,
' finds its regex contexts in the text and writes them; Button15 writes DataGrid1's rows between
' fixed header and footer lines. Both exports pass the chosen path to AppState.PrepareOutputFile
' before appending to it, and share the _saveName and _lastIndex fields.
Option Explicit On

Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class ConfigForm
    Inherits Form

    ''' <summary>
    ''' Builds every run of NGramsSize consecutive words from _selectedFiles and counts equal runs
    ''' together. It then binds the runs seen three or more times to DataGridView1, one row per
    ''' phrase with its count. RefreshResults calls it when RadioButton5 is checked.
    ''' </summary>
    Private Sub ShowRepeatedPhrases(ByVal sender As Object, ByVal e As System.EventArgs)

        ' ctrlsOK is first set by ConfigForm_Load once _selectedFiles is filled; an empty text box
        ' means there are no words to count.
        If AppState.ctrlsOK = False Then Exit Sub
        If GetRichTextBox1().Text = String.Empty Then Exit Sub

        ' The up-down value is taken as a whole number; the branches below build phrases only for
        ' sizes 2, 3, 4 and 5.
        Dim NGramsSize As Int16 = Convert.ToInt16(GetNGramSizeUpDown().Value)

        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' at first load the contexts where the word "word" occurs as NGrams 
        Dim CONTEXTS = New Dictionary(Of String(), Integer)(New AppState.ArrayComparer(Of String)(StringComparer.OrdinalIgnoreCase))

        ' The last start index is Length - NGramsSize, so the final phrase ends on the last word:
        ' with 8 words and size 3, t runs 0 to 5, giving 6 phrases. With fewer words than the size
        ' the bound is negative, the loop does not run and the grid is left empty.
        For t = 0 To _selectedFiles.Length - NGramsSize

            Dim NGrams() As String

            If NGramsSize = 2 Then
                NGrams = New String() {_selectedFiles(t), _selectedFiles(t + 1)}
            ElseIf NGramsSize = 3 Then
                NGrams = New String() {_selectedFiles(t), _selectedFiles(t + 1), _selectedFiles(t + 2)}
            ElseIf NGramsSize = 4 Then
                NGrams = New String() {_selectedFiles(t), _selectedFiles(t + 1), _selectedFiles(t + 2), _selectedFiles(t + 3)}
            ElseIf NGramsSize = 5 Then
                NGrams = New String() {_selectedFiles(t), _selectedFiles(t + 1), _selectedFiles(t + 2), _selectedFiles(t + 3), _selectedFiles(t + 4)}
            End If

            Dim value As Integer = 0

            ' TryGetValue leaves value at 0 for an unseen phrase, so the indexer stores 1 the
            ' first time and adds one on each repeat. Keys are matched through
            ' AppState.ArrayComparer given an ordinal, case-insensitive string comparer.
            CONTEXTS.TryGetValue(NGrams, value)
            CONTEXTS(NGrams) = value + 1

        Next

        Dim table As New DataTable("NgramsTable")
        table.Columns.Add(StringTable2.GetString(858303139), GetType(String))
        table.Columns.Add("frequency", GetType(Integer))

        For Each ngrams As KeyValuePair(Of String(), Integer) In CONTEXTS
            ' Only phrases seen at least three times get a row. For the words a b c a b c a b with
            ' size 2, the counts are "a b" 3, "b c" 2 and "c a" 2, so only "a b" is listed.
            If ngrams.Value >= 3 Then

                Dim tabler As System.Data.DataRow = table.NewRow

                If NGramsSize = 2 Then
                    ' The phrase cell joins the key's words with single spaces, using the spelling
                    ' stored when the phrase was first added.
                    tabler(StringTable2.GetString(858303139)) = ngrams.Key(0) & " " & ngrams.Key(1)
                ElseIf NGramsSize = 3 Then
                    tabler(StringTable2.GetString(858303139)) = ngrams.Key(0) & " " & ngrams.Key(1) & " " & ngrams.Key(2)
                ElseIf NGramsSize = 4 Then
                    tabler(StringTable2.GetString(858303139)) = ngrams.Key(0) & " " & ngrams.Key(1) & " " & ngrams.Key(2) & " " & ngrams.Key(3)
                ElseIf NGramsSize = 5 Then
                    tabler(StringTable2.GetString(858303139)) = ngrams.Key(0) & " " & ngrams.Key(1) & " " & ngrams.Key(2) & " " & ngrams.Key(3) & " " & ngrams.Key(4)
                End If
                tabler("frequency") = ngrams.Value
                table.Rows.Add(tabler)
            End If
        Next

        ' The binding is removed before Rows.Clear, because a DataGridView throws on Rows.Clear
        ' while it is bound to a data source; the new table is then bound in its place.
        GetDataGridView1().DataSource = Nothing
        GetDataGridView1().Rows.Clear()
        GetDataGridView1().DataSource = table
        GetDataGridView1().Refresh()

        table.Dispose()

        ' Column widths are 80 and 15 percent of the grid's width, so a 500-pixel grid gives 400
        ' and 75 pixels; the division yields a Double that is rounded when stored.
        GetDataGridView1().Columns(0).Width = (GetDataGridView1().Width * 80 / 100)
        GetDataGridView1().Columns(1).Width = (GetDataGridView1().Width * 15 / 100)

        GetDataGridView1().Columns(0).Width = (GetDataGridView1().Width * 80 / 100)
        GetDataGridView1().Columns(1).Width = (GetDataGridView1().Width * 15 / 100)
        GetDataGridView1().Columns(0).ReadOnly = True
        GetDataGridView1().Columns(1).ReadOnly = True
        GetDataGridView1().Columns(0).DefaultCellStyle.Alignment = windows.Forms.DataGridViewContentAlignment.MiddleLeft
        GetDataGridView1().Columns(1).DefaultCellStyle.Alignment = windows.Forms.DataGridViewContentAlignment.MiddleRight
        ' The phrase column is headed by RadioButton5's caption in capitals; ShowWordFrequencies
        ' uses RadioButton6's caption for its word column.
        GetDataGridView1().Columns(0).HeaderCell.Value = UCase(GetRadioButton5().Text)
        GetDataGridView1().Columns(1).HeaderCell.Value = StringTable2.GetString(858456159)

        GetDataGridView1().Cursor = windows.Forms.Cursors.Hand

        ' ctrlsOK is left True so later refreshes and the match export keep working.
        AppState.ctrlsOK = True

        windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    Private Sub RefreshResults(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button16.Click

        ' RadioButton5 selects the phrase count; any other state falls to the single-word count.
        ' Each branch shows the wait cursor only while its call runs.
        If GetRadioButton5().Checked = True Then
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ShowRepeatedPhrases(Me, New System.EventArgs)
            Windows.Forms.Cursor.Current = Cursors.Default
        Else
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ShowWordFrequencies(Me, New System.EventArgs)
            Windows.Forms.Cursor.Current = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Counts how often each word of _selectedFiles occurs and binds every distinct word with its
    ''' count to DataGridView1, with no minimum count. ExportMatchesToFile reads its word and its
    ''' count from this list.
    ''' </summary>
    Private Sub ShowWordFrequencies(ByVal sender As Object, ByVal e As System.EventArgs)

        If AppState.ctrlsOK = False Then Exit Sub
        If GetRichTextBox1().Text = String.Empty Then Exit Sub

        ' Words are compared ignoring case, and the indexer below updates a count without
        ' replacing the stored key. So "The" followed by "the" gives one row spelled "The" with
        ' count 2.
        Dim wordd As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

        ' If counting fails, the message is shown and the counts gathered so far are still listed.
        Try

            For t As Int64 = 0 To _selectedFiles.Length - 1
                Dim current_context As String = _selectedFiles(t)
                Dim value As Integer = 0
                wordd.TryGetValue(current_context, value)
                wordd(current_context) = value + 1
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Dim table As New DataTable("Single_words_table")
        table.Columns.Add(StringTable2.GetString(858303423), GetType(String))
        table.Columns.Add(StringTable2.GetString(858303370), GetType(Integer))

        ' Rows follow the dictionary's enumeration order; no sorting is done here.
        For Each wordName_Freq As KeyValuePair(Of String, Integer) In wordd
            Dim ParolaS As String = wordName_Freq.Key.ToString
            Dim FreqS As Integer = wordName_Freq.Value
            Dim tableR As System.Data.DataRow = table.NewRow
            tableR(StringTable2.GetString(858303423)) = ParolaS
            tableR(StringTable2.GetString(858303370)) = FreqS
            table.Rows.Add(tableR)
        Next


        GetDataGridView1().DataSource = Nothing
        GetDataGridView1().Rows.Clear()
        GetDataGridView1().DataSource = table
        GetDataGridView1().Refresh()

        table.Dispose()

        GetDataGridView1().Columns(0).Width = (GetDataGridView1().Width * 80 / 100)
        GetDataGridView1().Columns(1).Width = (GetDataGridView1().Width * 15 / 100)

        GetDataGridView1().Columns(0).Width = (GetDataGridView1().Width * 80 / 100)
        GetDataGridView1().Columns(1).Width = (GetDataGridView1().Width * 15 / 100)
        GetDataGridView1().Columns(0).DefaultCellStyle.Alignment = windows.Forms.DataGridViewContentAlignment.MiddleLeft
        GetDataGridView1().Columns(1).DefaultCellStyle.Alignment = windows.Forms.DataGridViewContentAlignment.MiddleRight
        GetDataGridView1().Columns(0).ReadOnly = True
        GetDataGridView1().Columns(1).ReadOnly = True

        GetDataGridView1().Columns(0).HeaderCell.Value = UCase(GetRadioButton6().Text)
        GetDataGridView1().Columns(1).HeaderCell.Value = StringTable2.GetString(858456159)

        GetDataGridView1().Cursor = windows.Forms.Cursors.Hand

        AppState.ctrlsOK = True

        windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Writes every regex match around the word in the grid's current row to a chosen text file,
    ''' with the word marked inside each written match. It runs only when RadioButton5 is unchecked
    ''' and expects the single-word list in the grid; otherwise a message is shown.
    ''' </summary>
    Private Sub ExportMatchesToFile(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button19.Click

        If AppState.ctrlsOK And Not (GetRichTextBox1().Text = String.Empty) Then

            If GetRadioButton5().Checked = False Then

                ' Cell 0 of the current row is the word; cell 1, read further down, is its count.
                Dim NewContext As String = GetDataGridView1().CurrentRow.Cells(0).Value.ToString
                If NewContext = String.Empty Then
                    MsgBox(StringTable2.GetString(858303148), MsgBoxStyle.OkOnly)
                    Exit Sub
                End If

                Dim sourceText As String = GetRichTextBox1().Text

                Dim fine As Integer = Convert.ToInt32(GetRightSpinEdit().Value)
                Dim inizio As Integer = Convert.ToInt32(GetLeftSpinEdit().Value)

                Windows.Forms.Cursor.Current = Cursors.WaitCursor

                ' The suggested file name is the word followed by a fixed suffix, and the same
                ' _saveName is written into the file's heading.
                _saveName = NewContext & StringTable2.GetString(858303115)
                Dim fi As New SaveFileDialog()
                ' Destination file name
                fi.FileName = _saveName
                fi.Filter = (StringTable2.GetString(858468505))
                fi.Title = (StringTable2.GetString(858469232))
                fi.InitialDirectory = AppState.DefaultExportFolder
                ' Cancelling the dialog or leaving the name empty ends the export before anything
                ' is written.
                If fi.ShowDialog() <> DialogResult.OK Or fi.FileName = String.Empty Then
                    Exit Sub
                End If


                Dim preambolo_sinistra As String = Nothing
                Dim preambolo_destra As String = Nothing
                Dim intermedio As Integer


                ' fine, the right spin value, picks the piece placed before the word in the
                ' pattern; 0 and 1 pick the same entry, and values outside 0 to 10 match no case.
                Select Case fine
                    Case 0
                        preambolo_sinistra = StringTable2.GetString(858303845)
                    Case 1
                        preambolo_sinistra = StringTable2.GetString(858303845)
                    Case 2
                        preambolo_sinistra = StringTable2.GetString(858303824)
                    Case 3
                        preambolo_sinistra = StringTable2.GetString(858303807)
                    Case 4
                        preambolo_sinistra = StringTable2.GetString(858303978)
                    Case 5
                        preambolo_sinistra = StringTable2.GetString(858303953)
                    Case 6
                        preambolo_sinistra = StringTable2.GetString(858303932)
                    Case 7
                        preambolo_sinistra = StringTable2.GetString(858303595)
                    Case 8
                        preambolo_sinistra = StringTable2.GetString(858303574)
                    Case 9
                        preambolo_sinistra = StringTable2.GetString(858303549)
                    Case 10
                        preambolo_sinistra = StringTable2.GetString(858303720)
                End Select

                ' inizio, the left spin value, picks the piece placed after the word in the
                ' pattern.
                Select Case inizio
                    Case 0
                        preambolo_destra = StringTable2.GetString(858303700)
                    Case 1
                        preambolo_destra = StringTable2.GetString(858303619)
                    Case 2
                        preambolo_destra = StringTable2.GetString(858304366)
                    Case 3
                        preambolo_destra = StringTable2.GetString(858304341)
                    Case 4
                        preambolo_destra = StringTable2.GetString(858304256)
                    Case 5
                        preambolo_destra = StringTable2.GetString(858304495)
                    Case 6
                        preambolo_destra = StringTable2.GetString(858304474)
                    Case 7
                        preambolo_destra = StringTable2.GetString(858304385)
                    Case 8
                        preambolo_destra = StringTable2.GetString(858304108)
                    Case 9
                        preambolo_destra = StringTable2.GetString(858304091)
                    Case 10
                        preambolo_destra = StringTable2.GetString(858304006)
                End Select
                preambolo_sinistra += StringTable2.GetString(858304242)

                ' The pattern is built in order: the before-piece with its fixed tail, a fixed
                ' string, the word, another fixed string, then the after-piece. The word came from
                ' a \w+ match, so it holds only word characters.
                Dim Final_Options As String = preambolo_sinistra & StringTable2.GetString(858416116) & NewContext & StringTable2.GetString(858397353) & preambolo_destra
                Dim delivery_matches As MatchCollection = Regex.Matches(sourceText, Final_Options)

                ' The array size is the word's count plus a third of it, truncated. A count of 9
                ' gives 9 + 3 = 12, so frase has 13 slots, indexes 0 to 12, one per match stored
                ' below.
                intermedio = CInt(GetDataGridView1().CurrentRow.Cells(1).Value)
                intermedio = CInt(intermedio + Int(intermedio / 3))
                Dim frase(intermedio) As String

                Windows.Forms.Cursor.Current = Cursors.WaitCursor

                Try

                    Dim targetFile As String = fi.FileName
                    ' AppState.PrepareOutputFile gets the path before the StreamWriter opens it in
                    ' append mode.
                    AppState.PrepareOutputFile(targetFile)
                    Using SW As New IO.StreamWriter(fi.FileName, True)

                        SW.WriteLine((StringTable2.GetString(858472292)))
                        SW.WriteLine((StringTable2.GetString(858304249)) & _saveName & (StringTable2.GetString(858469192)))
                        SW.WriteLine(String.Empty)
                        SW.WriteLine(String.Empty)
                        ' The heading records today's date and the time of day, each in its CStr
                        ' form.
                        SW.WriteLine((StringTable2.GetString(858471939)) & CStr(Today) & (StringTable2.GetString(858417031)) & CStr(TimeOfDay))
                        SW.WriteLine((StringTable2.GetString(858472173)))

                        SW.WriteLine((StringTable2.GetString(858304161)) & UCase(NewContext) & (StringTable2.GetString(858468721)))

                        SW.WriteLine((StringTable2.GetString(858472173)))
                        ' _lastIndex is a form field, reused as the match index here and as the
                        ' row index in ExportReport.
                        _lastIndex = 0
                        ' The regex is run again here; each match is stored in frase at the
                        ' running index before it is examined.
                        For Each Match As Match In Regex.Matches(sourceText, Final_Options)
                            frase(_lastIndex) = Match.Value
                            Dim SpacetoDash As String = Trim(frase(_lastIndex))
                            ' InStr returns 0 when a string is absent, so lx stays below 1 only
                            ' when neither string-table entry occurs in the upper-cased match.
                            ' Only such matches are written.
                            Dim lx As Integer = InStr(1, UCase(SpacetoDash), (StringTable2.GetString(858300745)))
                            lx += InStr(1, UCase(SpacetoDash), (StringTable2.GetString(858299677)))
                            If lx < 1 Then
                                SW.WriteLine((StringTable2.GetString(858472173)))
                                ' The word's first position is found by comparing both sides in
                                ' capitals, so a match that spells it in different case is still
                                ' marked.
                                lx = InStr(1, UCase(SpacetoDash), UCase(NewContext))
                                ' A match is written whenever the word occurs in it, including
                                ' a match that begins with the word.
                                If lx >= 1 Then

                                    ' The word is wrapped between two string-table markers,
                                    ' keeping the case used in the match. For "big red dog" and
                                    ' the word "red", lx is 5, giving "big " + marker + "red" +
                                    ' marker + " dog".
                                    SpacetoDash = Strings.Left(SpacetoDash, lx - 1) & (StringTable2.GetString(858468817)) & Mid(SpacetoDash, lx, Len(NewContext)) & (StringTable2.GetString(858468785)) & Mid(SpacetoDash, lx + Len(NewContext))
                                    SW.WriteLine(SpacetoDash)
                                End If
                            End If
                            _lastIndex += 1
                        Next

                        Windows.Forms.Cursor.Current = Cursors.Default

                        SW.Close()

                    End Using

                    ' After the file is closed, a completion message is shown and the file is
                    ' passed to Process.Start. Any failure while writing or opening is shown as a
                    ' message instead.
                    MessageBox.Show(AppState.Messages(1709))
                    Process.Start(fi.FileName)

                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

            Else

                MsgBox(StringTable2.GetString(858300759), MsgBoxStyle.OkOnly)

            End If

        End If

        Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Writes each row of DataGrid1 as three joined cells between fixed header and footer lines. It
    ''' needs RadioButton4 checked and refuses grids of more than 500 rows, showing a message in
    ''' either case.
    ''' </summary>
    Private Sub ExportReport(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button15.Click

        If GetRadioButton4().Checked = False Then
            MsgBox(StringTable2.GetString(858300676), MsgBoxStyle.OkOnly)
        Else
            Dim rowCount As Integer = GetDataGrid1().RowCount
            ' Exactly 500 rows are still exported; 501 are refused.
            If rowCount > 500 Then
                MsgBox(StringTable2.GetString(858300891), MsgBoxStyle.OkOnly)
            Else
                Windows.Forms.Cursor.Current = Cursors.WaitCursor
                ' The report title comes from AppState.ekz(10) and is used both in the suggested
                ' file name and in a footer line.
                _reportTitle = AppState.ekz(10)
                ' FileClose(3) closes VB file number 3 before the export; it is called again after
                ' the rows are written.
                FileClose(3)
                _saveName = StringTable2.GetString(858300856) & _reportTitle & StringTable2.GetString(858471576)
                Dim dlg As New SaveFileDialog()
                dlg.FileName = _saveName
                dlg.Filter = StringTable2.GetString(858468505)
                dlg.Title = StringTable2.GetString(858469232)
                dlg.InitialDirectory = AppState.DefaultExportFolder
                If dlg.ShowDialog() <> DialogResult.OK Or dlg.FileName = String.Empty Then
                    Exit Sub
                End If

                ' TopMost is switched off before the file is written and opened.
                TopMost = False

                Try

                    Dim targetFile As String = dlg.FileName
                    AppState.PrepareOutputFile(targetFile)
                    Using writer As New IO.StreamWriter(dlg.FileName, True)

                        writer.WriteLine(StringTable2.GetString(858300809))
                        writer.WriteLine(StringTable2.GetString(858300826))
                        writer.WriteLine(StringTable2.GetString(858300519))
                        writer.WriteLine(StringTable2.GetString(858298908) & _saveName & StringTable2.GetString(858300480))
                        writer.WriteLine(StringTable2.GetString(858300496))
                        writer.WriteLine(StringTable2.GetString(858300658))
                        writer.WriteLine(StringTable2.GetString(858300555))
                        writer.WriteLine(StringTable2.GetString(858301293))
                        writer.WriteLine(StringTable2.GetString(858301231))
                        writer.WriteLine(StringTable2.GetString(858301419))
                        writer.WriteLine(StringTable2.GetString(858301394))
                        writer.WriteLine(StringTable2.GetString(858301322))

                        ' Cells 0, 1 and 2 are joined with nothing between them, and each must
                        ' hold a value, since ToString is called on it.
                        For _lastIndex = 0 To GetDataGrid1().RowCount - 1
                            _outputText = GetDataGrid1().Rows(_lastIndex).Cells(0).Value.ToString
                            _outputText += GetDataGrid1().Rows(_lastIndex).Cells(1).Value.ToString
                            _outputText += GetDataGrid1().Rows(_lastIndex).Cells(2).Value.ToString
                            ' The joined text goes through AppState.CleanText; then one
                            ' string-table entry is replaced by another, and the line is wrapped
                            ' in a fixed prefix and suffix.
                            AppState.CleanText(_outputText)
                            _outputText = Replace(_outputText, StringTable2.GetString(858460403), StringTable2.GetString(858397869))
                            _outputText = StringTable2.GetString(858301343) & _outputText & StringTable2.GetString(858301028)
                            writer.WriteLine(_outputText)
                        Next

                        writer.WriteLine(StringTable2.GetString(858416017))
                        writer.WriteLine(StringTable2.GetString(858301043))
                        writer.WriteLine(StringTable2.GetString(858301048))
                        writer.WriteLine(StringTable2.GetString(858301010))
                        writer.WriteLine(StringTable2.GetString(858300960))
                        writer.WriteLine(StringTable2.GetString(858300990))
                        writer.WriteLine(StringTable2.GetString(858300944) & _reportTitle & StringTable2.GetString(858301154))
                        writer.WriteLine(StringTable2.GetString(858397945))
                        writer.WriteLine(StringTable2.GetString(858301163))
                        writer.WriteLine(StringTable2.GetString(858301168))
                        writer.WriteLine(StringTable2.GetString(858301073))
                        writer.WriteLine(StringTable2.GetString(858397945))
                        writer.WriteLine(StringTable2.GetString(858301814))
                        writer.WriteLine(StringTable2.GetString(858301766))
                        writer.WriteLine(StringTable2.GetString(858301776))
                        writer.WriteLine(StringTable2.GetString(858301789))
                        writer.WriteLine(StringTable2.GetString(858473312))
                        writer.WriteLine(StringTable2.GetString(858301934))
                        FileClose(3)
                        writer.Close()

                    End Using

                    MessageBox.Show(AppState.Messages(1709))
                    Process.Start(dlg.FileName)

                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If
        End If

    End Sub

    ''' <summary>The close button (Button2: the close slot's name and image of ChartForm's ResizeButton) closes the
    ''' window, as MainForm10's CloseButton does and as its close box does.</summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub TogglePanel(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton2.Click

        ' Heights below 30 mean collapsed, since CollapsePanel sets 20 and ExpandPanel 60. Each
        ' click therefore flips the state and swaps the button image to match.
        If GetTopPanel().Height < 30 Then
            ExpandPanel(Me, New EventArgs)
            GetExpandCollapseButton().Image = ImageResources._Collapse
        Else
            CollapsePanel(Me, New EventArgs)
            GetExpandCollapseButton().Image = ImageResources._Expand
        End If

    End Sub

    ''' <summary>
    ''' Shrinks and hides the top panel, emptying its text box and RichTextBox2.
    ''' </summary>
    Private Sub CollapsePanel(ByVal sender As Object, ByVal e As System.EventArgs)

        GetTopPanel().Height = 20
        GetMainTextBox().TextBox.Text = String.Empty
        GetTopPanel().Visible = False
        ClearTextView(Me, New EventArgs)

    End Sub

    ''' <summary>
    ''' Shows the top panel at height 60 and maximizes the window. It then clears RichTextBox2 and
    ''' fills the text box, now multiline, with a context text from AppState.Recontextualize.
    ''' </summary>
    Private Sub ExpandPanel(ByVal sender As Object, ByVal e As EventArgs)

        GetTopPanel().Height = 60
        GetTopPanel().Visible = True
        Me.WindowState = FormWindowState.Maximized
        ClearTextView(Me, New EventArgs)
        GetMainTextBox().TextBox.Multiline = True
        ' The text box keeps its X position and moves to the top edge of its container.
        GetMainTextBox().TextBox.Location = New Point(GetMainTextBox().TextBox.Location.X, 0)
        Dim theWord As String = StringTable2.GetString(858293998)
        Dim thecontext As String = String.Empty
        ' Recontextualize receives a string-table word, an empty context and
        ' AppState.CurrentLabel; whatever thecontext holds after the call is shown in capitals.
        AppState.Recontextualize(theWord, thecontext, AppState.CurrentLabel)
        GetMainTextBox().TextBox.Text = UCase(thecontext)

    End Sub

    ''' <summary>
    ''' Returns True when value does not begin with a fixed string-table prefix. String.StartsWith
    ''' with one argument compares by the current culture, and a Nothing value throws.
    ''' </summary>
    Private Shared Function HasNoPrefix(ByVal value As String) As Boolean

        Return Not value.StartsWith(StringTable2.GetString(858301944))

    End Function

    ''' <summary>
    ''' The text its caller leaves in AppState.CsvBuffer is shown and split into the word list
    ''' that the counts read; then the controls are marked ready and the window is maximized (two
    ''' openers create it minimized, as they do the windows that maximize themselves on load).
    ''' </summary>
    Private Sub ConfigForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        GetRichTextBox1().Text = AppState.CsvBuffer
        ' \w+ keeps runs of letters, digits and underscores and drops everything else, so "It's a
        ' dog-day" becomes It, s, a, dog, day. Both counts read this array, and ctrlsOK is only
        ' set after it is filled.
        _selectedFiles = (From m As Match In Regex.Matches(GetRichTextBox1().Text, "\w+") Select m.Value).ToArray()
        AppState.ctrlsOK = True
        Me.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub ClearTextView(ByVal sender As Object, ByVal e As EventArgs)
        ' Only RichTextBox2 is cleared; the source text in RichTextBox1 and the word list stay as
        ' they are.
        RichTextBox2.Clear()
    End Sub

End Class
