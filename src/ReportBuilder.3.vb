' Runs a database setup sequence through AppState and also provides a helper that cuts an integer
' list into fixed-size pieces. RunSetupWorkflow branches on AppState.elj. When elj is 1 it gates
' on two counts, may ask the user to confirm, then drops, recreates and fills working tables with
' DropTable, ExecuteSql and WriteTable while a progress form is shown. Otherwise it checks that a
' record count lies in a range and runs a fixed chain of SQL scripts. SQL text, table names and
' messages come from StringTable2.GetString and AppState.Messages, and intermediate values pass
' through shared AppState fields such as ProbePath, ProbeLength, TopicCount and ekz.
Partial Module ReportBuilder

    ''' <summary>
    ''' Step 1 checks the record counts, asks before overwriting earlier results, then drops and
    ''' rebuilds the working tables and views. Any other step runs the word-table repair.
    ''' elj 99 on return means the run stopped.
    ''' </summary>
    Sub RunSetupWorkflow()

        Dim unitText As String = Nothing
        ' proceed is set to 1 only on the non-step-1 branch, once the count is in range, and is
        ' cleared again if the user declines. While it stays 0, no script runs and no completion
        ' message is shown.
        Dim proceed As Short = 0
        Dim recordCount As Integer
        Dim i As Integer
        ' value is an Object so it can hold both numeric counts and the text read from a table
        ' cell. The comparisons with 50, 10 and a string are therefore late bound.
        Dim value As Object
        ' These Shorts are used as 0/1 flags or to hold MsgBox results, which are compared with 6
        ' (Yes) and 7 (No).
        Dim exists, found, hasMerge, answer, reply As Short
        Dim maxId As Integer
        Dim inRange As Short
        Dim viewName As String
        Dim topicTable, columnsTable As DataTable
        Dim targetName, script As String
        Dim wordsTable, sourceTable, checkTable As DataTable
        Dim extra As String
        Dim lastTable As DataTable
        Dim contextColumn As String
        Dim newRow, firstRow, secondRow As DataRow
        Dim insertText, mergeTable As String
        Dim name As String

        If AppState.elj = 1 Then

            ' When ekz(1) differs from the tested value, a fixed query is used; otherwise
            ' ekz(2) and ekz(3) are spliced into it. The same split recurs below.
            If AppState.ekz(1) <> StringTable2.GetString(858377767) Then
                AppState.ProbePath = StringTable2.GetString(857974673)
            Else
                ' Single quotes in ekz(3) are doubled so the value can sit inside a quoted SQL
                ' literal; for example it's becomes it''s.
                AppState.ProbePath = StringTable2.GetString(857974310) & _
                 AppState.ekz(2) & _
                StringTable2.GetString(858315267) & _
                 Replace(AppState.ekz(3), "'", "''") & _
                StringTable2.GetString(858392976)
            End If

            ' ProbeLength is reset to 0 before the call and read back afterwards as the record
            ' count that gates the run.
            AppState.ProbeLength = 0
            AppState.CountRecords(AppState.ProbePath, AppState.ProbeLength)
            value = AppState.ProbeLength

            ' Below 50, the user sees a critical message chosen by UnitIndex 1 to 4, and elj is
            ' set to 99. No tables are touched, because all the remaining work sits in the Else
            ' branch.
            If value < 50 Then

                Select Case AppState.UnitIndex
                    Case 1 : MsgBox(StringTable2.GetString(857974405) & Str(value) & StringTable2.GetString(857974417), MsgBoxStyle.Critical)
                    Case 2 : MsgBox(StringTable2.GetString(857979192) & Str(value) & StringTable2.GetString(857979140), MsgBoxStyle.Critical)
                    Case 3 : MsgBox(StringTable2.GetString(857979323) & Str(value) & StringTable2.GetString(857979272), MsgBoxStyle.Critical)
                    Case 4 : MsgBox(StringTable2.GetString(857978929) & Str(value) & StringTable2.GetString(857978941), MsgBoxStyle.Critical)
                End Select

                AppState.elj = 99 ' errore interrompe
            Else

                value = 0

                If AppState.ekz(1) <> StringTable2.GetString(858377767) Then
                    AppState.ProbePath = StringTable2.GetString(857979058)
                Else
                    AppState.ProbePath = StringTable2.GetString(858590221) & _
                     AppState.ekz(2) & _
                     StringTable2.GetString(858315267) & _
                     Replace(AppState.ekz(3), "'", "''") & _
                    StringTable2.GetString(857979672)
                End If

                ' The second column of the first result row is the value tested against 10. The
                ' first column is echoed in the message along with it.
                checkTable = AppState.QueryTable(AppState.ProbePath)
                ' This assumes the query returns at least one row, because Rows(0) is read
                ' directly.
                value = checkTable.Rows(0).Item(1)

                ' Like the first gate, a value under 10 stops the run with elj = 99 before any
                ' table is dropped. For example, a count of 9 stops it and a count of 10 passes.
                If value < 10 Then

                    Select Case AppState.UnitIndex
                        Case 1 : MsgBox(StringTable2.GetString(857979813) & _
                                        StringTable2.GetString(857979497) + checkTable.Rows(0).Item(0) + StringTable2.GetString(858431201) + Str(checkTable.Rows(0).Item(1)) + StringTable2.GetString(858487285) + StringTable2.GetString(858487285) + StringTable2.GetString(857979509), MsgBoxStyle.Critical)
                        Case 2 : MsgBox(StringTable2.GetString(857979486) & _
                                        StringTable2.GetString(857979497) + checkTable.Rows(0).Item(0) + StringTable2.GetString(858431201) + Str(checkTable.Rows(0).Item(1)) + StringTable2.GetString(858487285) + StringTable2.GetString(858487285) + StringTable2.GetString(857979421), MsgBoxStyle.Critical)
                        Case 3 : MsgBox(StringTable2.GetString(857979595) & _
                                        StringTable2.GetString(857979497) + checkTable.Rows(0).Item(0) + StringTable2.GetString(858431201) + Str(checkTable.Rows(0).Item(1)) + StringTable2.GetString(858487285) + StringTable2.GetString(858487285) + StringTable2.GetString(857979534), MsgBoxStyle.Critical)
                        Case 4 : MsgBox(StringTable2.GetString(857980282) & _
                                        StringTable2.GetString(857979497) + checkTable.Rows(0).Item(0) + StringTable2.GetString(858431201) + Str(checkTable.Rows(0).Item(1)) + StringTable2.GetString(858487285) + StringTable2.GetString(858487285) + StringTable2.GetString(857980165), MsgBoxStyle.Critical)

                    End Select

                    AppState.elj = 99 ' errore interrompe

                Else

                    value = 0

                    hasMerge = 0
                    name = StringTable2.GetString(858401371)
                    If AppState.TableExists(name) Then hasMerge = 1

                    If hasMerge = 1 Then

                        AppState.ProbePath = StringTable2.GetString(858491604)
                        lastTable = AppState.QueryTable(AppState.ProbePath)

                        ' Rows.Count - 1 picks the last row of lastTable, so only that row's first
                        ' column decides which prompt text is shown.
                        i = lastTable.Rows.Count - 1

                        value = lastTable.Rows(i).Item(0)

                        ' The string compared here is the same text later written into the second
                        ' row of columnsTable. When it matches, prompt 1410 is used with title
                        ' 446; otherwise prompt 1086 is used with no title.
                        If value <> StringTable2.GetString(858424489) Then

                            answer = MsgBox(AppState.Messages(297) & StringTable2.GetString(858492224) & AppState.Messages(1086) & StringTable2.GetString(858397353), MsgBoxStyle.YesNo)

                        Else

                            answer = MsgBox(AppState.Messages(297) & StringTable2.GetString(858492224) & AppState.Messages(1410) & StringTable2.GetString(858397353), MsgBoxStyle.YesNo, AppState.Messages(446))

                        End If

                        ' A No answer (7) sets elj to 99 and jumps to the end of the method. This
                        ' skips the progress form and every drop, so existing tables are left as
                        ' they are.
                        If answer = 7 Then
                            AppState.elj = 99
                            GoTo fine
                        End If

                    End If

                    ' The progress form is closed first, then reconfigured as a wait display: only
                    ' the message label and the progress indicator stay visible, and the form is
                    ' shown and refreshed before the long work starts.
                    FormHost.MainForm.ProgressForm.Close()

                    FormHost.MainForm.ProgressForm.Text = AppState.Messages(1410)
                    FormHost.MainForm.ProgressForm.HeaderLabel.Visible = False
                    FormHost.MainForm.ProgressForm.MessageLabel.Text = AppState.Messages(422)
                    FormHost.MainForm.ProgressForm.MessageLabel.Visible = True
                    FormHost.MainForm.ProgressForm.InfoLabel.Visible = False
                    FormHost.MainForm.ProgressForm.FirstOption.Visible = False
                    FormHost.MainForm.ProgressForm.SecondOption.Visible = False
                    FormHost.MainForm.ProgressForm.ThirdOption.Visible = False
                    FormHost.MainForm.ProgressForm.OkButton.Visible = False
                    FormHost.MainForm.ProgressForm.ProgressIndicator.Visible = True

                    FormHost.MainForm.ProgressForm.Show()
                    FormHost.MainForm.ProgressForm.Refresh()
                    Cursor.Current = Cursors.WaitCursor

                    name = StringTable2.GetString(858492238)
                    AppState.DropTable(name)
                    name = StringTable2.GetString(858491510)
                    AppState.DropTable(name)
                    name = StringTable2.GetString(858401371)
                    AppState.DropTable(name)

                    name = StringTable2.GetString(858492249)
                    AppState.DropTable(name)
                    name = StringTable2.GetString(858492209)
                    AppState.DropTable(name)
                    name = StringTable2.GetString(858492177)

                    AppState.DropTable(name)

                    ' In AnalysisMode 2, a fixed set of seven scripts runs. The two tables dropped
                    ' around it are cleared both before and after, so they only live while those
                    ' scripts run.
                    If AppState.AnalysisMode = 2 Then

                        name = StringTable2.GetString(858467105)
                        AppState.DropTable(name)
                        name = StringTable2.GetString(857980397)
                        AppState.DropTable(name)

                        AppState.ProbePath = StringTable2.GetString(857980353)
                        AppState.ExecuteSql(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(857980298)
                        AppState.ExecuteSql(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(857980149)
                        AppState.ExecuteSql(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(857980796)
                        AppState.ExecuteSql(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(857980902)
                        AppState.ExecuteSql(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(857980658)
                        AppState.ExecuteSql(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(857977261)
                        AppState.ExecuteSql(AppState.ProbePath)

                        name = StringTable2.GetString(858467105)
                        AppState.DropTable(name)

                        name = StringTable2.GetString(857980397)
                        AppState.DropTable(name)
                    Else
                        contextColumn = String.Empty
                        If AppState.ContextLevel = 1 Then
                            contextColumn = StringTable2.GetString(858304818)
                        Else
                            contextColumn = StringTable2.GetString(858304829)
                        End If

                        If AppState.ekz(1) <> StringTable2.GetString(858377767) Then
                            AppState.ProbePath = StringTable2.GetString(857976882) & _
                            contextColumn & _
                            StringTable2.GetString(857977673) & _
                            contextColumn & _
                            StringTable2.GetString(857977641)
                            AppState.ExecuteSql(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.GetString(857977622)
                            AppState.ExecuteSql(AppState.ProbePath)
                        Else
                            AppState.ProbePath = StringTable2.GetString(857977584) & _
                             AppState.ekz(2) & _
                            StringTable2.GetString(858305804) & _
                            AppState.ekz(3) & _
                            StringTable2.GetString(857978355) & _
                             contextColumn & _
                            StringTable2.GetString(857978316)
                            AppState.ExecuteSql(AppState.ProbePath)

                            AppState.ProbePath = StringTable2.GetString(857977956) & _
                             AppState.ekz(2) & _
                            StringTable2.GetString(858315267) & _
                             Replace(AppState.ekz(3), "'", "''") & _
                            StringTable2.GetString(857978711)
                            AppState.ExecuteSql(AppState.ProbePath)

                        End If
                    End If

                    name = StringTable2.GetString(858655264)
                    AppState.DropTable(name)

                    AppState.ProbePath = StringTable2.GetString(857978797)
                    AppState.ExecuteSql(AppState.ProbePath)

                    extra = Nothing
                    ' PrepareQuery is passed AppState.QueryText and an empty extra argument. The
                    ' QueryText it leaves behind is then run to give sourceTable, whose columns
                    ' define the structure built below.
                    AppState.PrepareQuery(AppState.QueryText, extra)
                    sourceTable = AppState.QueryTable(AppState.QueryText)
                    name = StringTable2.GetString(858435051)
                    AppState.DropTable(name)
                    script = Nothing
                    script = StringTable2.GetString(858490299)

                    For i = 1 To sourceTable.Columns.Count - 2
                        script = script & StringTable2.GetString(858416124) & Trim(sourceTable.Columns(i).ColumnName.ToString) & StringTable2.GetString(858441995)
                    Next

                    script = script & StringTable2.GetString(858416124) & Trim(sourceTable.Columns(i).ColumnName.ToString) & StringTable2.GetString(858392449)
                    viewName = StringTable2.GetString(858655264)
                    AppState.ProbePath = StringTable2.GetString(858392466) & viewName & script
                    AppState.ExecuteSql(AppState.ProbePath)

                    AppState.WriteTable(sourceTable, viewName)

                    AppState.ProbePath = StringTable2.GetString(858655995)
                    AppState.ExecuteSql(AppState.ProbePath)

                    name = StringTable2.GetString(858655264)
                    AppState.DropTable(name)
                    If AppState.AnalysisMode = 2 Then

                        AppState.TopicCount = 3

                    Else

                        AppState.ProbePath = StringTable2.GetString(857978581)
                        AppState.ProbeLength = 0
                        AppState.ReadCount(AppState.ProbePath, AppState.ProbeLength)
                        AppState.TopicCount = AppState.ProbeLength

                    End If

                    If AppState.AnalysisMode = 2 Then

                        AppState.ProbePath = StringTable2.GetString(857983292)
                    Else

                        AppState.ProbePath = StringTable2.GetString(857983381)
                    End If

                    AppState.ExecuteSql(AppState.ProbePath)

                    name = StringTable2.GetString(858492238)
                    AppState.DropTable(name)

                    ' Trim is needed because Str puts a leading space before positive numbers; for
                    ' example Str(3) is " 3". Without Trim, that space would land inside the SQL
                    ' text.
                    AppState.ProbePath = StringTable2.GetString(857983193) & Trim(Str(AppState.TopicCount)) & StringTable2.GetString(857983111)
                    AppState.ExecuteSql(AppState.ProbePath)

                    topicTable = New DataTable
                    topicTable.Columns.Add(StringTable2.GetString(858392166))
                    topicTable.Columns.Add(StringTable2.GetString(858392175) & Trim(Str(AppState.TopicCount)) & String.Empty)
                    topicTable.Columns.Add(StringTable2.GetString(858481830))

                    AppState.ProbePath = StringTable2.GetString(857983842)

                    wordsTable = AppState.QueryTable(AppState.ProbePath)

                    ' For each row of wordsTable, column 0 goes into both the first and third
                    ' columns. The last two characters of column 1 become a number through Val.
                    ' For example, "ab07" gives 7, and text with no leading digits gives 0.
                    For i = 0 To wordsTable.Rows.Count - 1
                        newRow = topicTable.NewRow()
                        newRow(StringTable2.GetString(858392166)) = wordsTable.Rows(i).Item(0)
                        newRow(StringTable2.GetString(858392175) & Trim(Str(AppState.TopicCount)) & String.Empty) = Val(Right(wordsTable.Rows(i).Item(1), 2))
                        newRow(StringTable2.GetString(858481830)) = wordsTable.Rows(i).Item(0)
                        topicTable.Rows.Add(newRow)
                    Next

                    AppState.TableName = StringTable2.GetString(858492238)
                    AppState.WriteTable(topicTable, AppState.TableName)

                    name = StringTable2.GetString(858491510)
                    AppState.DropTable(name)
                    AppState.ProbePath = StringTable2.GetString(858492658)
                    AppState.ExecuteSql(AppState.ProbePath)

                    columnsTable = New DataTable
                    columnsTable.Columns.Add(StringTable2.GetString(857983978))
                    columnsTable.Columns.Add(StringTable2.GetString(858308413))
                    columnsTable.Columns.Add(StringTable2.GetString(857983988))

                    ' The first row carries ekz(2) and ekz(3) only when ekz(1) matches
                    ' the tested value.
                    If AppState.ekz(1) <> StringTable2.GetString(858377767) Then

                        firstRow = columnsTable.NewRow()
                        firstRow(StringTable2.GetString(857983978)) = StringTable2.GetString(858402430)
                        columnsTable.Rows.Add(firstRow)

                        secondRow = columnsTable.NewRow()
                        secondRow(StringTable2.GetString(857983978)) = StringTable2.GetString(858424489)
                        columnsTable.Rows.Add(secondRow)

                    Else

                        firstRow = columnsTable.NewRow()
                        firstRow(StringTable2.GetString(857983978)) = StringTable2.GetString(858401493)
                        firstRow(StringTable2.GetString(858308413)) = AppState.ekz(2)
                        firstRow(StringTable2.GetString(857983988)) = AppState.ekz(3)
                        columnsTable.Rows.Add(firstRow)

                        secondRow = columnsTable.NewRow()
                        secondRow(StringTable2.GetString(857983978)) = StringTable2.GetString(858424489)
                        columnsTable.Rows.Add(secondRow)

                    End If

                    targetName = StringTable2.GetString(858491510)
                    AppState.WriteTable(columnsTable, targetName)

                    name = StringTable2.GetString(858401780)

                    AppState.DropTable(name)

                    found = 0
                    name = StringTable2.GetString(858425178)
                    If AppState.TableExists(name) Then found = 1

                    If found = 1 Then

                        AppState.ProbePath = StringTable2.GetString(858358516)
                        AppState.ExecuteSql(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(857983943)
                        AppState.ExecuteSql(AppState.ProbePath)
                    End If

                    FormHost.MainForm.ProgressForm.Close()

                    ' unitText is picked by UnitIndex 1 to 4 and stays Nothing for any other
                    ' value. It appears only in the mode-2 completion message.
                    Select Case AppState.UnitIndex
                        Case 1 : unitText = StringTable2.GetString(857983876)
                        Case 2 : unitText = StringTable2.GetString(857983578)
                        Case 3 : unitText = StringTable2.GetString(857983728)
                        Case 4 : unitText = StringTable2.GetString(857983628)
                    End Select

                    ' A completion message is shown only when ValidationCode is 99. The text
                    ' differs between AnalysisMode 2 and other modes.
                    If AppState.ValidationCode = 99 Then
                        If AppState.AnalysisMode <> 2 Then
                            MsgBox(AppState.Messages(415) & StringTable2.GetString(857984296) & AppState.Messages(1438) & StringTable2.GetString(857984257) & UCase(Trim(AppState.Messages(24))) & StringTable2.GetString(857984272) & Trim(AppState.Messages(166)))
                        Else
                            MsgBox(AppState.Messages(415) & StringTable2.GetString(857984285) & Trim(AppState.Messages(166)) & StringTable2.GetString(858396798) & unitText)
                        End If
                    End If

                    Cursor.Current = Cursors.Default

                End If
            End If
        Else

            ' On this branch the count comes from QueryCount, again through ProbeLength reset to
            ' 0, and it must lie between 100 and 30000 inclusive. For example, 99 or 30001 does
            ' nothing, while 100 or 30000 proceeds.
            AppState.ProbePath = StringTable2.GetString(858489933)

            AppState.ProbeLength = 0
            AppState.QueryCount(AppState.ProbePath, AppState.ProbeLength)
            recordCount = AppState.ProbeLength

            inRange = 0

            ' And evaluates both comparisons, which is harmless here because both are plain
            ' integer tests.
            If recordCount >= 100 And recordCount <= 30000 Then
                inRange = 1
            End If

            If inRange = 1 Then

                answer = 6

                If answer = 6 Then
                    proceed = 1

                    mergeTable = StringTable2.GetString(858495364)
                    insertText = StringTable2.GetString(858392990)

                    exists = 0

                    ' If the looked-up row exists, the user is asked before continuing. Yes runs
                    ' three scripts and stores the looked-up text in ekz(11). No clears proceed,
                    ' which skips the rebuild and the final message. If the row is absent, proceed
                    ' stays 1 and no question is asked.
                    If AppState.RowExists(mergeTable, insertText) Then

                        exists = 1

                    End If

                    If exists = 1 Then
                        FormHost.MainForm.ProgressForm.Close()

                        reply = MsgBox(AppState.Messages(1133) & StringTable2.GetString(858391109) & AppState.Messages(1209), MsgBoxStyle.YesNo + MsgBoxStyle.Question)

                        If reply = 6 Then

                            AppState.ProbePath = StringTable2.GetString(857984510)
                            AppState.ExecuteSql(AppState.ProbePath)

                            AppState.ProbePath = StringTable2.GetString(858712628)
                            AppState.ExecuteSql(AppState.ProbePath)

                            AppState.ProbePath = StringTable2.GetString(858490720)
                            AppState.ExecuteSql(AppState.ProbePath)

                            ' ekz(11) receives the same value that was looked up in
                            ' mergeTable.
                            AppState.ekz(11) = StringTable2.GetString(858392990)

                        Else
                            proceed = 0
                        End If
                    End If


                    If proceed = 1 Then

                        name = StringTable2.GetString(858490659)
                        AppState.DropTable(name)

                        AppState.ProbePath = StringTable2.GetString(858490672)
                        AppState.ExecuteSql(AppState.ProbePath)

                        AppState.ProbePath = StringTable2.GetString(858490856)
                        AppState.ExecuteSql(AppState.ProbePath)

                        AppState.ProbePath = StringTable2.GetString(858490840)
                        AppState.ExecuteSql(AppState.ProbePath)

                        AppState.ProbePath = StringTable2.GetString(858490761)
                        AppState.ExecuteSql(AppState.ProbePath)

                        AppState.ProbePath = StringTable2.GetString(857984396)
                        AppState.ExecuteSql(AppState.ProbePath)

                        AppState.ProbePath = StringTable2.GetString(857984068)
                        AppState.ExecuteSql(AppState.ProbePath)

                        AppState.ProbePath = StringTable2.GetString(858713954)
                        AppState.ExecuteSql(AppState.ProbePath)

                        name = StringTable2.GetString(858495364)
                        AppState.DropTable(name)
                        name = StringTable2.GetString(858495380)
                        AppState.DropTable(name)

                        AppState.ProbePath = StringTable2.GetString(858495080)
                        AppState.ExecuteSql(AppState.ProbePath)

                        AppState.ProbePath = StringTable2.GetString(858495009)
                        AppState.ExecuteSql(AppState.ProbePath)

                        AppState.ProbePath = StringTable2.GetString(858495166)
                        AppState.ExecuteSql(AppState.ProbePath)

                        name = StringTable2.GetString(858495861)
                        AppState.DropTable(name)

                        name = StringTable2.GetString(858490659)
                        AppState.DropTable(name)

                        AppState.ProbePath = StringTable2.GetString(858495814)
                        AppState.ProbeLength = 0
                        AppState.ReadCount(AppState.ProbePath, AppState.ProbeLength)
                        maxId = AppState.ProbeLength

                        found = 0
                        name = StringTable2.GetString(858425178)
                        If AppState.TableExists(name) Then found = 1
                        If found = 0 Then
                            AppState.ProbePath = StringTable2.GetString(858495771)
                            AppState.ExecuteSql(AppState.ProbePath)
                        End If

                        ' Concatenating the Integer with & converts it without the leading space
                        ' that Str would add; for example 250 becomes "250".
                        AppState.ProbePath = StringTable2.GetString(857984172) & maxId & StringTable2.GetString(858397353)
                        AppState.ExecuteSql(AppState.ProbePath)

                        AppState.ProbePath = StringTable2.GetString(858495598)
                        AppState.ExecuteSql(AppState.ProbePath)

                        AppState.ProbePath = StringTable2.GetString(858495522)
                        AppState.ExecuteSql(AppState.ProbePath)

                        AppState.ProbePath = StringTable2.GetString(858495511)
                        AppState.ExecuteSql(AppState.ProbePath)
                    End If

                End If
            End If

            ' The progress form is closed on every path through this branch, including when the
            ' count is out of range or the user declined.
            FormHost.MainForm.ProgressForm.Close()

            ' The final message needs both a completed rebuild (proceed = 1) and ValidationCode
            ' 99. The cursor is reset only inside this If.
            If proceed = 1 And AppState.ValidationCode = 99 Then

                Dim mess1 As String = AppState.Messages(415) & StringTable2.GetString(857984885) & AppState.Messages(1438) & StringTable2.GetString(858495649) & AppState.Messages(30)

                MsgBox(mess1)

                Cursor.Current = Cursors.Default

            End If
        End If
fine:

    End Sub

    ''' <summary>
    ''' Returns consecutive slices of items in their original order, each holding up to size
    ''' elements.
    ''' </summary>
    Public Function SplitIntoChunks(ByVal size As Integer, ByVal items As List(Of Integer)) As List(Of List(Of Integer))

        Dim chunks As New List(Of List(Of Integer))()

        ' Integer division gives the number of whole slices. A size of 0 makes \ throw a
        ' DivideByZeroException before any list is built.
        Dim chunkCount As Integer = items.Count \ size

        Dim first = 0

        ' The loop runs from 0 to chunkCount inclusive. Skip and Take return shorter lists once
        ' they pass the end. For example, 10 items with size 3 gives chunkCount 3 and indexes 0 to
        ' 3, which produce slices of 3, 3, 3 and 1 items.
        For index As Integer = first To chunkCount
            Dim chunk = items.Skip(index * size).Take(size).ToList()
            chunks.Add(chunk)
        Next

        Return chunks

    End Function

End Module
