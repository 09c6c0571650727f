' Switches the chart window between its views, re-runs the current view and exports its results.
' AppState holds the flags and scratch values the handlers share. TablesToolClick is the hub: the
' situation combo's text picks a graph, chart or table loader after a file reset and an optional
' SQL run, and the restart, refresh, grouping and matrix handlers all route back into it.
' AppState._isLocked decides which buttons are disabled and which string-table paths and captions
' are used. AppState.ProbePath and ProbeLength act as scratch: a path or query text is stored
' there and passed to an AppState call, and a count is read back from ProbeLength.
Imports System.IO
Imports System.Reflection
Imports System.Text

Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    'array che contiene alcuni dei file creati da CTables

    Private Sub TablesToolClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_UPDATER_Situation.SelectionChangeCommitted
        ' Runs on a committed situation choice and is also called directly by the restart,
        ' refresh, matrix and grouping handlers. It always reads the choice from
        ' CB_UPDATER_Situation.Text, not from its sender. TablesActive is set before the project
        ' check, so it stays True even when no project is open; only the two chart cases clear it
        ' again.
        Dim lineCount As Integer
        Dim tablesCaption As String
        Dim found As Short
        Dim selectedType As String
        Dim filePath As String
        AppState.TablesActive = True


        'toolbar di CTables
        If Not AppState.ProjectOpen Then
            Exit Sub
        End If

        'disabilitare tutti i bottoni utili a recupare contesto modificabile
        If Not AppState._isLocked Then
            ' In the unlocked state the refresh timer is stopped and ekz(7) cleared before any
            ' view is built; when ModeValues(13) is 3 the save, file and color buttons are also
            ' turned off.
            Me.RefreshTimer.Enabled = False
            AppState.ekz(7) = String.Empty
            If AppState.ModeValues(13) = 3 Then
                Me.SaveButton.Enabled = False
                Me.Btn_Files_Select.Enabled = False
                Me.ColorButton.Enabled = False
            End If
        End If

        'nel caso di successive / change context
        If AppState.ModeValues(13) = 3 Then
            ' With ModeValues(13) equal to 3 the tables window is closed whatever the lock state,
            ' unlike the button changes around it, which apply only when unlocked.
            FormHost.Forms().TablesForm().Close()
        End If

        If Not AppState._isLocked Then
            Me.ResetColorButton.Enabled = False
            Me.ColorButton.Enabled = False
            Me.FontButton.Enabled = False
            Me.ResetColorButton.Enabled = False
            Me.DefaultsButton.Enabled = False
            Me.UndoButton.Enabled = False
            Me.ExportPdfButton.Enabled = False
            Me.ApplyButton.Enabled = False
            Me.ApplyButton.Enabled = False

        End If

        If Not AppState._isLocked Then
            ' The table caption depends on the lock state so that the Case tablesCaption branch
            ' below matches whichever caption applies in that state.
            tablesCaption = AppState.Messages(308)
        Else
            tablesCaption = AppState.Messages(1360)

        End If
        ' Both the text and grid views are hidden up front, so every branch starts with neither
        ' shown; the table branch hides them again just before loading.
        Me.GetRichTextBox.Visible = False
        Me.GetGridView.Visible = False

        selectedType = Me.CB_UPDATER_Situation.Text
        Select Case selectedType

            Case AppState.Messages(266)

                ' Both graph cases follow the same order: set UseOldCoWord, record whether a
                ' case-specific file exists, reset a shared file, run the SQL file only if the
                ' earlier check found the file, then build the graph. The flag test in the
                ' condition always passes here because the flag was set just above.
                AppState.UseOldCoWord = True
                found = 0
                filePath = StringTable2.GetText(858405910)

                ' The existence check runs before ResetFile, so its result reflects the state
                ' before this choice's reset.
                If AppState.FileExists(filePath) Then
                    found = 1
                End If

                filePath = StringTable2.GetText(858405888)

                AppState.ResetFile(filePath)

                If found = 1 And AppState.UseOldCoWord Then
                    AppState.ProbePath = StringTable2.GetText(858411312)
                    AppState.ExecuteSql(AppState.ProbePath)
                End If

                BuildGraph()

            Case AppState.Messages(1223)

                ' Mirrors the case above with UseOldCoWord False and different file and SQL paths.
                AppState.UseOldCoWord = False
                found = 0
                filePath = StringTable2.GetText(858406122)

                If AppState.FileExists(filePath) Then
                    found = 1
                End If

                filePath = StringTable2.GetText(858405888)

                AppState.ResetFile(filePath)

                If found = 1 And AppState.UseOldCoWord = False Then
                    AppState.ProbePath = StringTable2.GetText(858411505)
                    AppState.ExecuteSql(AppState.ProbePath)
                End If

                BuildGraph()

            Case AppState.Messages(1248)
                ' Both chart views clear TablesActive, which was set at the top of the method.
                AppState.TablesActive = False
                BuildChart()

            Case AppState.Messages(672)
                AppState.TablesActive = False
                BuildChart()

            ' Select Case tests the cases in order, so this branch is reached only if the text
            ' matched none of the message captions before it.
            Case tablesCaption

                If Not AppState._isLocked Then
                    AppState.ProbePath = StringTable2.GetText(858710405)
                Else
                    AppState.ProbePath = StringTable2.GetText(858710069)

                End If

                ' ProbeLength is zeroed and passed with the path to CountLines, and the line count
                ' is read back from it afterwards.
                AppState.ProbeLength = 0
                AppState.CountLines(AppState.ProbePath, AppState.ProbeLength)

                lineCount = AppState.ProbeLength

                ' Anything over 3000 lines is refused: 3001 shows the message with the count and
                ' leaves without loading, while exactly 3000 goes on. Str adds a leading space for
                ' positive numbers, so Str(3001) gives " 3001".
                If lineCount > 3000 Then
                    MsgBox(StringTable2.GetText(858710202) & Str(lineCount) & StringTable2.GetText(858710169))
                    Exit Sub
                End If

                ' Only when unlocked are the 3D, ready and complete flags reset and the export and
                ' apply buttons disabled before loading.
                If Not AppState._isLocked Then
                    Is3dEnabled = False
                    IsReady = False
                    IsComplete = True
                    AppState.ReadMode = 9998
                    AppState.ReadMode = 0  'pezza
                    Me.ExportPdfButton.Enabled = False
                    Me.ApplyButton.Enabled = False
                End If
                Me.GetRichTextBox.Visible = False
                Me.GetGridView.Visible = False
                LoadChartData()

        End Select


    End Sub


    ''' <summary>
    ''' Re-runs the current view after resetting a file, with the same steps as RefreshToolClick
    ''' below.
    ''' </summary>
    Private Sub RestartToolClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SeventhMenuItem.Click

        'toolbar di CTables

        If Not AppState.ProjectOpen Then
            Exit Sub
        End If

        If Not AppState._isLocked Then
            Me.ResetColorButton.Enabled = False
            Me.ColorButton.Enabled = False
            Me.FontButton.Enabled = False
            Me.ApplyButton.Enabled = False
            Me.ResetColorButton.Enabled = False
            Me.DefaultsButton.Enabled = False
            Me.UndoButton.Enabled = False
            Me.ApplyButton.Enabled = False

            ' When the legend group shows, its combo text is put back to a fixed string-table
            ' value.
            If Me.LegendGroup.Visible Then
                Me.LegendCombo.Text = StringTable2.GetText(858402430)
            End If

        End If

        ' Each visible view resets the same file and rebuilds. LineStyleComboChanged itself calls
        ' TablesToolClick, so with both MainGraph and GraphControl visible the file is reset and
        ' TablesToolClick runs twice.
        If Me.MainGraph.Visible Then
            Dim resetPath As String
            resetPath = StringTable2.GetText(858405609)
            AppState.ResetFile(resetPath)
            TablesToolClick(Me.CB_UPDATER_Situation, New System.EventArgs()) 'apre CTables
        End If
        If Me.GraphControl.Visible Then
            Dim resetPath As String
            resetPath = StringTable2.GetText(858405609)
            AppState.ResetFile(resetPath)
            LineStyleComboChanged(Me.LineStyleCombo, New System.EventArgs()) ' apre Groupings
        End If


    End Sub

    ''' <summary>
    ''' Same steps as RestartToolClick, bound to a different menu item.
    ''' </summary>
    Private Sub RefreshToolClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EighthMenuItem.Click

        'toolbar di CTables

        If Not AppState.ProjectOpen Then
            Exit Sub
        End If
        If Not AppState._isLocked Then

            Me.ResetColorButton.Enabled = False
            Me.ColorButton.Enabled = False
            Me.FontButton.Enabled = False
            Me.ResetColorButton.Enabled = False
            Me.DefaultsButton.Enabled = False
            Me.UndoButton.Enabled = False
            Me.ApplyButton.Enabled = False
            If Me.LegendGroup.Visible Then
                Me.LegendCombo.Text = StringTable2.GetText(858402430)
            End If
            Me.ApplyButton.Enabled = False
        End If

        If Me.MainGraph.Visible Then
            Dim resetPath As String
            resetPath = StringTable2.GetText(858405609)
            AppState.ResetFile(resetPath)
            TablesToolClick(Me.CB_UPDATER_Situation, New System.EventArgs()) 'apre CTables
        End If
        If Me.GraphControl.Visible Then
            Dim resetPath As String
            resetPath = StringTable2.GetText(858405609)
            AppState.ResetFile(resetPath)
            LineStyleComboChanged(Me.LineStyleCombo, New System.EventArgs()) ' apre Groupings
        End If


    End Sub


    ''' <summary>
    ''' Has no Handles clause and forwards to DrawMatrix with the quinary combo as sender, so it
    ''' draws only when that combo holds text.
    ''' </summary>
    Private Sub DrawMatrixToolClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Not AppState.ProjectOpen Then
            Exit Sub
        End If

        DrawMatrix(Me.GetQuinaryComboBox, New System.EventArgs())

    End Sub

    ''' <summary>
    ''' Sets elr(15), elr(16), elr(17), ekz(12) and IsDrawing, then shows the matrix window modally.
    ''' Both early exits happen before any of these is touched.
    ''' </summary>
    Private Sub DrawMatrix(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuinaryComboBox.SelectionChangeCommitted
        Dim found As Short
        Dim filePath As String

        If Not AppState.ProjectOpen Then
            Exit Sub
        End If

        If (Me.GetQuinaryComboBox.Text = String.Empty) Then
            Exit Sub
        End If

        found = 0
        filePath = StringTable2.GetText(858393876)
        If AppState.FileExists(filePath) Then
            found = 1
        End If

        ' If a particular file is missing, TablesToolClick runs first with the situation combo's
        ' current choice. The matrix is still drawn afterwards, whatever that run did.
        If found <> 1 Then
            TablesToolClick(Me.CB_UPDATER_Situation, New System.EventArgs())
        End If


        AppState.elr(17) = AppState.ClusterCount
        ' elr(15) is 2 when the theme combo shows a particular string-table text, and 1 for
        ' anything else, including empty text.
        If Me.ThemeCombo.Text = StringTable2.GetText(858405392) Then
            AppState.elr(15) = 2
        Else
            AppState.elr(15) = 1
        End If

        AppState.IsDrawing = True
        ' Val reads the leading number of the combo text: "12" gives 12, "12 x" also gives 12, and
        ' text with no leading digits gives 0.
        AppState.elr(16) = Val(Me.GetQuinaryComboBox.Text)
        AppState.ekz(12) = StringTable2.GetText(858405404)

        ' ShowDialog blocks until the matrix window closes. So ekz(12) and IsDrawing are set
        ' only for that window's lifetime, and ModuleNumber is set after it.
        FormHost.Forms().MatrixForm().ShowDialog()
        AppState.ModuleNumber = 3

        AppState.ekz(12) = String.Empty
        AppState.IsDrawing = False

    End Sub

    ''' <summary>
    ''' Writes up to two files: first a result file whose layout depends on whether _filePaths(1)
    ''' exists, then a dictionary file. Each has its own save dialog. Cancelling the first writes
    ''' nothing; cancelling the second keeps the result file already written.
    ''' </summary>
    Private Sub ExportThemesClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColorButton.Click

        Dim resetPath As String
        Dim indexText As String
        Dim rowCount As Integer
        Dim frequency As Integer
        Dim found As Short

        Dim saveDialog As SaveFileDialog
        Dim dictionaryDialog As SaveFileDialog

        Dim dictionaryTable As DataTable
        Dim themesTable As DataTable
        Dim outputPath As String
        Dim exportPath As String

        Dim writer As StreamWriter
        Dim frequencyTable As DataTable
        Dim indexPrefix, line As String
        Dim newRow As DataRow


        Dim writeError As Exception
        Dim pairsTable As DataTable
        Dim themeList As DataTable
        Dim fileName As String
        Dim pairsPath As String
        Dim pairsWriter As StreamWriter
        Dim pairsFrequencyTable As DataTable
        Dim pairLine As String
        Dim pairRow As DataRow

        Dim pairsError As Exception
        Dim dictionaryPath As String
        Dim dictionaryWriter As StreamWriter
        Dim dictionaryError As Exception

        Dim themeIndex As Integer
        Dim rowIndex As Integer

        AppState.ProbePath = StringTable2.GetText(858383214)
        AppState.ProbeLength = 0
        ' The record count lands in ProbeLength and is used only for the unlocked file name;
        ' locked mode uses ItemCount instead. Trim(Str(42)) gives "42" without Str's leading
        ' space.
        AppState.CountRecords(AppState.ProbePath, AppState.ProbeLength)

        If Not AppState._isLocked Then
            fileName = UCase(AppState.ProfileName)
            fileName = fileName & StringTable2.GetText(858392686) & Trim(Str(AppState.ProbeLength)) & StringTable2.GetText(858710893)
        Else
            fileName = UCase(AppState.ProfileName)
            fileName = fileName & StringTable2.GetText(858392686) & Trim(Str(AppState.ItemCount)) & StringTable2.GetText(858710909)

        End If

        saveDialog = New SaveFileDialog()
        saveDialog.FileName = fileName
        saveDialog.Filter = StringTable2.GetText(858495627)
        saveDialog.Title = StringTable2.GetText(858496358)
        saveDialog.InitialDirectory = AppState.DefaultExportFolder
        ' Cancel or an empty name leaves before any file is reset or any SQL is run.
        If saveDialog.ShowDialog() <> DialogResult.OK Or saveDialog.FileName = String.Empty Then
            Exit Sub
        End If

        found = 0
        ' Whether _filePaths(1) exists is recorded before the reset and SQL steps below, and that
        ' result picks the export layout.
        If AppState.FileExists(_filePaths(1)) Then
            found = 1
        End If

        resetPath = StringTable2.GetText(858712897)
        ' The reset and SQL run happen in both branches; the reset path is the same one the
        ' one-way branch later fills through SaveTable.
        AppState.ResetFile(resetPath)
        AppState.ProbePath = StringTable2.GetText(858710861)
        AppState.ExecuteSql(AppState.ProbePath)

        'sono qui solo se tab 1 way

        If found <> 1 Then
            ' themesTable gets one row per written line, holding that line's column-0 text.
            themesTable = New DataTable()
            themesTable.Columns.Add(StringTable2.GetText(858475724))
            Try
                outputPath = saveDialog.FileName
                ' The target is deleted first because the writer opens in append mode; without the
                ' delete, a re-export would add to the old file. Encoding.UTF8 makes the writer
                ' emit a byte order mark.
                AppState.DeleteIfExists(outputPath)

                writer = New StreamWriter(saveDialog.FileName, True, System.Text.Encoding.UTF8)
                Using writer

                    ' Indexes run from 1 to ItemCount; with ItemCount 0 the file is left empty but
                    ' the success message is still shown.
                    For themeIndex = 1 To AppState.ItemCount

                        indexText = Str(themeIndex)

                        If Not AppState._isLocked Then
                            ' The trimmed index is spliced six times into query text built from
                            ' string-table pieces; locked mode swaps the middle four pieces.
                            AppState.ProbePath = StringTable2.GetText(858669537) & Trim(indexText) & StringTable2.GetText(858669520) & Trim(indexText) & StringTable2.GetText(858669492) & Trim(indexText) & StringTable2.GetText(858669520) & Trim(indexText) & StringTable2.GetText(858669118) & Trim(indexText) & StringTable2.GetText(858669288)
                        Else
                            AppState.ProbePath = StringTable2.GetText(858669537) & Trim(indexText) & StringTable2.GetText(858669264) & Trim(indexText) & StringTable2.GetText(858669242) & Trim(indexText) & StringTable2.GetText(858669264) & Trim(indexText) & StringTable2.GetText(858669827) & Trim(indexText) & StringTable2.GetText(858669288)
                        End If


                        frequencyTable = AppState.LoadTable(AppState.ProbePath)

                        rowCount = frequencyTable.Rows.Count
                        If rowCount > 0 Then
                            For rowIndex = 0 To rowCount - 1
                                ' A row is written only when column 1 is at least 3.84 and column
                                ' 2 is above 0; Val turns non-numeric text into 0, so such rows
                                ' fail the test.
                                If Val(frequencyTable.Rows(rowIndex).Item(1)) >= 3.84 And Val(frequencyTable.Rows(rowIndex).Item(2)) > 0 Then

                                    line = Nothing
                                    indexPrefix = Nothing

                                    ' Indexes below 10 get an extra string-table piece in front of
                                    ' their digits, while 10 and up use the digits alone; Trim
                                    ' drops Str's leading space.
                                    If themeIndex < 10 Then
                                        indexPrefix = StringTable2.GetText(858418117) & Format(Trim(Str(themeIndex)), String.Empty)
                                    Else
                                        indexPrefix = Format(Trim(Str(themeIndex)), String.Empty)

                                    End If

                                    ' The line is built from a fixed piece, the index prefix, a
                                    ' separator, the column-0 text passed through
                                    ' ApplyTextFunction, the same separator again, and then the
                                    ' frequency.
                                    line = StringTable2.GetText(858482030) & indexPrefix & StringTable2.GetText(858451712)

                                    line = line & Trim(ApplyTextFunction(frequencyTable.Rows(rowIndex).Item(0))) & StringTable2.GetText(858451712)

                                    If Int(Math.Round(Val(frequencyTable.Rows(rowIndex).Item(1)))) > 999 Then
                                        frequency = 999
                                    Else
                                        ' Math.Round rounds halves to even, and the next line
                                        ' raises such halves: 4.5 rounds to 4 and the 0.5
                                        ' difference adds 1 to give 5, while 5.5 rounds to 6 and
                                        ' the -0.5 difference leaves 6. Values above 999 after
                                        ' rounding, such as 1234.6, are capped at 999.
                                        frequency = Int(Math.Round(Val(frequencyTable.Rows(rowIndex).Item(1))))
                                        If Val(frequencyTable.Rows(rowIndex).Item(1)) - frequency >= 0.5 Then frequency += 1
                                    End If

                                    line = line & Trim(Str(frequency))

                                    writer.WriteLine(line)


                                    newRow = themesTable.NewRow()
                                    newRow(StringTable2.GetText(858475724)) = Trim(ApplyTextFunction(frequencyTable.Rows(rowIndex).Item(0)))
                                    themesTable.Rows.Add(newRow)

                                End If
                            Next

                        Else
                            ' When a theme's query returns no rows, Exit For ends the outer loop,
                            ' so later themes are not read at all.
                            Exit For
                        End If

                    Next

                End Using
                ' The success message appears after the writer is closed. Any exception from
                ' opening, querying or writing is shown instead, and the rest of the method still
                ' runs.
                MessageBox.Show(AppState.Messages(1709))

            Catch writeError
                MessageBox.Show(writeError.Message)
            End Try

            exportPath = StringTable2.GetText(858712897)
            ' themesTable is saved to the path reset earlier, even after a write error, holding
            ' the rows collected up to that point.
            AppState.SaveTable(themesTable, exportPath)

        Else

            'sono qui solo se tab 2 way

            pairsTable = New DataTable()
            ' In this layout each line starts with the theme's text from themeList instead of the
            ' numbered prefix.
            pairsTable.Columns.Add(StringTable2.GetText(858475724))
            If Not AppState._isLocked Then
                AppState.ProbePath = StringTable2.GetText(858670067)
            Else
                AppState.ProbePath = StringTable2.GetText(858669637)
            End If
            ' themeList is loaded once, and row themeIndex - 1 serves theme themeIndex, so it must
            ' hold at least ItemCount rows; its column 1 supplies the theme's text.
            themeList = AppState.LoadTable(AppState.ProbePath)
            Try
                pairsPath = saveDialog.FileName
                AppState.DeleteIfExists(pairsPath)

                pairsWriter = New StreamWriter(saveDialog.FileName, True, System.Text.Encoding.UTF8)
                Using pairsWriter

                    For themeIndex = 1 To AppState.ItemCount

                        indexText = Str(themeIndex)

                        If Not AppState._isLocked Then

                            AppState.ProbePath = StringTable2.GetText(858669537) & Trim(indexText) & StringTable2.GetText(858669520) & Trim(indexText) & StringTable2.GetText(858669492) & Trim(indexText) & StringTable2.GetText(858669520) & Trim(indexText) & StringTable2.GetText(858669118) & Trim(indexText) & StringTable2.GetText(858669288)
                        Else
                            AppState.ProbePath = StringTable2.GetText(858669537) & Trim(indexText) & StringTable2.GetText(858669264) & Trim(indexText) & StringTable2.GetText(858669242) & Trim(indexText) & StringTable2.GetText(858669264) & Trim(indexText) & StringTable2.GetText(858669827) & Trim(indexText) & StringTable2.GetText(858669288)
                        End If


                        pairsFrequencyTable = AppState.LoadTable(AppState.ProbePath)

                        rowCount = pairsFrequencyTable.Rows.Count
                        If rowCount > 0 Then
                            For rowIndex = 0 To rowCount - 1
                                ' Same threshold as the one-way branch, but column 2 is compared
                                ' directly rather than through Val.
                                If Val(pairsFrequencyTable.Rows(rowIndex).Item(1)) >= 3.84 And pairsFrequencyTable.Rows(rowIndex).Item(2) > 0 Then

                                    pairLine = Nothing
                                    pairLine = Trim(ApplyTextFunction(themeList.Rows(themeIndex - 1).Item(1))) & StringTable2.GetText(858451712)

                                    pairLine = pairLine & Trim(ApplyTextFunction(pairsFrequencyTable.Rows(rowIndex).Item(0))) & StringTable2.GetText(858451712)

                                    ' Here the value is only rounded and capped, with no half
                                    ' correction: 4.5 gives 4, 5.5 gives 6 and 1500 gives 999.
                                    If Int(Math.Round(Val(pairsFrequencyTable.Rows(rowIndex).Item(1)))) > 999 Then
                                        frequency = 999
                                    Else
                                        frequency = Int(Math.Round(Val(pairsFrequencyTable.Rows(rowIndex).Item(1))))
                                    End If

                                    pairLine = pairLine & Trim(Str(frequency))

                                    pairsWriter.WriteLine(pairLine)

                                    pairRow = pairsTable.NewRow()
                                    pairRow(StringTable2.GetText(858475724)) = Trim(ApplyTextFunction(pairsFrequencyTable.Rows(rowIndex).Item(0)))
                                    pairsTable.Rows.Add(pairRow)

                                End If
                            Next

                        Else
                            ' As in the one-way branch, an empty result for a theme ends the loop.
                            Exit For
                        End If

                    Next

                End Using
                MessageBox.Show(AppState.Messages(1709))

            Catch pairsError
                MessageBox.Show(pairsError.Message)
            End Try

        End If

        ' The dictionary export runs after either branch, even if writing the result file failed.
        fileName = StringTable2.GetText(858338058)
        fileName = fileName & StringTable2.GetText(858710788)
        dictionaryDialog = New SaveFileDialog()
        dictionaryDialog.FileName = fileName
        dictionaryDialog.Filter = StringTable2.GetText(858710803)
        dictionaryDialog.Title = StringTable2.GetText(858711012)
        dictionaryDialog.InitialDirectory = AppState.DefaultExportFolder
        If dictionaryDialog.ShowDialog() <> DialogResult.OK Or dictionaryDialog.FileName = String.Empty Then
            Exit Sub
        End If

        AppState.ProbePath = StringTable2.GetText(858711039)
        ' Each dictionary row's column 0 becomes one line, passed through ApplyTextFunction and
        ' trimmed; an empty table gives an empty file.
        dictionaryTable = AppState.LoadTable(AppState.ProbePath)

        rowCount = dictionaryTable.Rows.Count
        Try
            dictionaryPath = dictionaryDialog.FileName
            AppState.DeleteIfExists(dictionaryPath)
            ' Unlike the result file, this writer uses the StreamWriter default UTF-8 encoding,
            ' which writes no byte order mark.
            dictionaryWriter = New StreamWriter(dictionaryDialog.FileName, True)
            Using dictionaryWriter

                For rowIndex = 0 To rowCount - 1
                    dictionaryWriter.WriteLine(Trim(ApplyTextFunction(dictionaryTable.Rows(rowIndex).Item(0))))
                Next

            End Using
            MessageBox.Show(AppState.Messages(1709))

        Catch dictionaryError
            MessageBox.Show(dictionaryError.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Uses reflection to call the public shared method of the VB Strings module whose name comes
    ''' from the string table, with value as its single argument, and returns the result untyped. If
    ''' the name is missing or the argument doesn't fit, InvokeMember throws; every call site sits
    ''' inside an export Try block, which shows the message.
    ''' </summary>
    Private Shared Function ApplyTextFunction(ByVal value As Object) As Object
        Return GetType(Strings).InvokeMember(StringTable2.GetText(858401983), BindingFlags.InvokeMethod Or BindingFlags.Public Or BindingFlags.Static, Nothing, Nothing, New Object() {value})
    End Function

    ''' <summary>
    ''' Clears results, sets ReadMode to 2222 and closes the form. The close raises FormClosing, so
    ''' HandleFormClosing still stops the timer and restores the start form.
    ''' </summary>
    Private Sub ExitFromToolbar() Handles ResizeButton.Click

        'da toolbar, esce saltando TUTTO
        AppState.ClearResults() 'ripulire
        AppState.ReadMode = 2222
        Me.Close()

    End Sub

    ''' <summary>
    ''' Every close (the toolbar exit, Run, the title bar) stops the slideshow, which would go on ticking in the kept
    ''' window, and puts the start form, taken off the taskbar by the load, back, as MainForm7, MainForm9 and MainForm10 do.
    ''' </summary>
    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.RefreshTimer.Enabled = False
        FormHost.Forms.StartForm.ShowInTaskbar = True
    End Sub

    ''' <summary>
    ''' A new grouping choice redraws the current view, as the toolbar restart and refresh do.
    ''' </summary>
    Private Sub LineStyleComboChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LineStyleCombo.SelectionChangeCommitted
        ' The grouping combo's own sender is dropped. TablesToolClick reads the situation combo's
        ' text, so the redraw follows that combo's current choice.
        TablesToolClick(CB_UPDATER_Situation, e)
    End Sub

End Class
