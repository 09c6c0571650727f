' Handles the Click of RunButton. It resets the step counter, then takes one of two parallel
' branches depending on AppState._isLocked. Each branch chooses a ReadMode in one of three ways:
' from a choice dialog, from a message box, or directly as 1 when AskUser is off. It then runs a
' scripted series of commands through AppState. AppState.ProbePath holds the command or table path
' in use and is overwritten before every ExecuteCommand, GetTable or CountTableRows call.
' ProbeLength carries row counts back from CountTableRows. Immediate ExecuteCommand calls and
' queued AppendCommand calls are interleaved in a fixed order: a Select on ReadMode does the
' mode-specific work, then a common tail follows.
Option Explicit On

Partial Friend NotInheritable Class ChartForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both branches have the same shape. They derive tableState from an existing table, pick
    ''' ReadMode, branch on it, then queue a fixed tail of commands and check a seven-column table.
    ''' The unlocked branch probes _filePaths(1) and stops early when ClusterCount is 1 or less. The
    ''' locked branch probes a fixed table name and has no ClusterCount guard.
    ''' </summary>
    Private Sub RunWorkflow(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RunButton.Click
        ' StepIndex is reset before any check, so it is 0 even when the handler leaves early
        ' below.
        AppState.StepIndex = 0
        Dim answer As Short
        ' test starts as the negation of _isLocked and is later reused for table and column
        ' existence results. Only this first value decides which main branch runs.
        Dim test As Boolean = Not AppState._isLocked
        If test = True Then
            Dim tableState As Short
            tableState = 0
            ' tableState ends as 1 only when this table exists and the count below is at most 1. A
            ' missing table or a larger count leaves it 0, which later selects the full choice
            ' dialog. For example, a count of 3 resets tableState from 1 to 0.
            test = AppState.TableExists(_filePaths(1))
            If test = True Then tableState = 1
            If test = True Then
                Dim caption As String, oldTable As System.Data.DataTable
                ' ProbePath first names the table whose first-column caption is inspected. The
                ' caption then decides which of two targets is counted, so the same variable holds
                ' a table path and then a count target.
                AppState.ProbePath = StringTable2.GetString(858683430)
                oldTable = AppState.GetTable(AppState.ProbePath)
                ' Columns(0) is read without checking the column count, so GetTable must return a
                ' table with at least one column here.
                caption = oldTable.Columns(0).Caption
                If caption = StringTable2.GetString(858394088) Then
                    AppState.ProbePath = StringTable2.GetString(858707022)
                Else
                    AppState.ProbePath = StringTable2.GetString(858707183)
                End If
                ' ProbeLength is zeroed before the call. If CountTableRows leaves it untouched,
                ' rowTotal reads 0 and tableState stays 1.
                AppState.ProbeLength = 0
                AppState.CountTableRows(AppState.ProbePath, AppState.ProbeLength)
                Dim rowTotal As Integer
                rowTotal = AppState.ProbeLength
                If rowTotal > 1 Then tableState = 0
            End If
            ' Only the unlocked branch has this guard. With ClusterCount 0 or 1 it forces
            ' ClusterCount to 0, clears the selection and returns without setting ReadMode or
            ' closing the form. Past this point ClusterCount is at least 2.
            If AppState.ClusterCount <= 1 Then
                AppState.ClusterCount = 0
                ResetSelection()
                Exit Sub
            End If
            ' With AskUser off no prompt is shown, and the Else at the end of this block sets
            ' ReadMode to 1 directly.
            If AppState.AskUser = True Then
                Dim isFirstTime As Boolean = (tableState = 0)
                If isFirstTime = True Then
                    Dim title As String
                    title = UCase(AppState.Messages(1625))
                    ' Closing first ensures the dialog is not visible when ShowDialog is called
                    ' below; Form.ShowDialog raises an exception on a form that is already shown.
                    FormHost.Current.ChoiceDialog().Close()
                    FormHost.Current.ChoiceDialog().Text = AppState.Messages(1053)
                    ' The header joins message 119, a literal, the upper-cased message 1625 and
                    ' another literal. UCase applies only to the title part.
                    FormHost.Current.ChoiceDialog().HeaderLabel().Text = AppState.Messages(119) & StringTable2.GetString(858410043) & title & StringTable2.GetString(858397353)
                    FormHost.Current.ChoiceDialog().MessageLabel().Text = AppState.Messages(117)
                    FormHost.Current.ChoiceDialog().FirstOption().Text = AppState.Messages(112)
                    FormHost.Current.ChoiceDialog().SecondOption().Text = AppState.Messages(907)
                    FormHost.Current.ChoiceDialog().ThirdOption().Text = AppState.Messages(878)
                    FormHost.Current.ChoiceDialog().OkButton().Text = UCase(AppState.Messages(439))
                    ' These flags put the dialog in its choice layout: all three options and OK
                    ' are shown, and the info and progress controls are hidden. The progress
                    ' layout further down reverses these flags.
                    FormHost.Current.ChoiceDialog().FirstOption().Visible = True
                    FormHost.Current.ChoiceDialog().HeaderLabel().Visible = True
                    FormHost.Current.ChoiceDialog().MessageLabel().Visible = True
                    FormHost.Current.ChoiceDialog().SecondOption().Visible = True
                    FormHost.Current.ChoiceDialog().ThirdOption().Visible = True
                    FormHost.Current.ChoiceDialog().OkButton().Visible = True
                    FormHost.Current.ChoiceDialog().InfoLabel().Visible = False
                    FormHost.Current.ChoiceDialog().ProgressIndicator().Visible = False
                    ' ShowDialog blocks until the dialog is dismissed. ReadMode is tested right
                    ' after, and nothing in this method assigns it between the dialog opening and
                    ' that test.
                    FormHost.Current.ChoiceDialog().ShowDialog()
                    FormHost.Current.ChoiceDialog().Close()
                    ' VB And evaluates both comparisons. When ReadMode is 3 and ProductCode is
                    ' 1414, this branch only clears the selection and returns, skipping the
                    ' confirmation below and the final close.
                    Dim isValidated As Boolean = (AppState.ReadMode = 3 And AppState.ProductCode = 1414)
                    If isValidated = True Then
                        ResetSelection() : Exit Sub
                    End If
                    ' For ReadMode 3 without ProductCode 1414, the user confirms first;
                    ' DefaultButton2 makes No the default. Yes queues a command, keeps ReadMode at
                    ' 3 and hands over to BuildSessionTables. The handler then returns without
                    ' reaching the Select or closing the form.
                    Dim isCompare As Boolean = (AppState.ReadMode = 3)
                    If isCompare = True Then
                        answer = MsgBox(AppState.Messages(293) & StringTable2.GetString(858396798) & AppState.Messages(626) & Str(AppState.ClusterCount) & AppState.Messages(127), MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2)
                        ' 7 is the MsgBoxResult value for No.
                        If answer = 7 Then Exit Sub
                        AppState.AppendCommand(StringTable2.GetString(858663961))
                        AppState.ReadMode = 3
                        BuildSessionTables()
                        Exit Sub
                    End If
                    ' Any other ReadMode left by the dialog reaches this point. The same dialog is
                    ' reused as a modeless progress window, and Refresh forces it to paint before
                    ' the commands below run on the UI thread.
                    Cursor.Current = Cursors.WaitCursor
                    FormHost.Current.ChoiceDialog().Text = AppState.Messages(1053)
                    FormHost.Current.ChoiceDialog().HeaderLabel().Text = AppState.Messages(422)
                    FormHost.Current.ChoiceDialog().MessageLabel().Text = UCase(AppState.Messages(219))
                    FormHost.Current.ChoiceDialog().HeaderLabel().Visible = True
                    FormHost.Current.ChoiceDialog().MessageLabel().Visible = True
                    ' Options and OK are hidden and ProgressIndicator is shown, the reverse of the
                    ' choice layout above.
                    FormHost.Current.ChoiceDialog().FirstOption().Visible = False
                    FormHost.Current.ChoiceDialog().SecondOption().Visible = False
                    FormHost.Current.ChoiceDialog().ThirdOption().Visible = False
                    FormHost.Current.ChoiceDialog().OkButton().Visible = False
                    FormHost.Current.ChoiceDialog().InfoLabel().Visible = False
                    FormHost.Current.ChoiceDialog().ProgressIndicator().Visible = True
                    FormHost.Current.ChoiceDialog().Show()
                    FormHost.Current.ChoiceDialog().Refresh()
                Else
                    ' Reached when tableState is 1. Both arms build the same message text; only
                    ' the buttons differ.
                    Dim notValidated As Boolean = (AppState.ProductCode <> 1414)
                    If notValidated = True Then
                        ' OkCancel (1) Or AbortRetryIgnore (2) gives style value 3, the
                        ' Yes/No/Cancel set, so answer can be 6, 7 or 2. A 2 is Cancel and returns
                        ' at once.
                        answer = MsgBox(AppState.Messages(1211) & Str(AppState.ClusterCount) & StringTable2.GetString(858707090) & AppState.Messages(207) & StringTable2.GetString(858402043) & AppState.Messages(572), MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question)
                        If answer = 2 Then Exit Sub
                    Else
                        ' With ProductCode 1414 only Yes or No is offered, so this prompt cannot
                        ' be cancelled.
                        answer = MsgBox(AppState.Messages(1211) & Str(AppState.ClusterCount) & StringTable2.GetString(858707090) & AppState.Messages(207) & StringTable2.GetString(858402043) & AppState.Messages(572), MsgBoxStyle.Question Or MsgBoxStyle.YesNo)
                    End If
                    ' This command is queued whatever the answer, before ReadMode is chosen.
                    AppState.AppendCommand(StringTable2.GetString(858663961))
                    ' 6 is MsgBoxResult Yes and gives ReadMode 1. Any other answer, such as No
                    ' (7), gives ReadMode 3.
                    Dim isYes As Boolean = (answer = 6)
                    If isYes = True Then
                        ' yes
                        AppState.ReadMode = 1
                    Else
                        AppState.ReadMode = 3
                    End If
                End If
            Else
                AppState.ReadMode = 1
            End If
            ' tablePresent is recomputed rather than reusing tableState. tableState can be 0 for
            ' an existing table whose count exceeded 1, so only a table that is actually missing
            ' triggers the rebuild below.
            Dim tablePresent As Short
            tablePresent = 0
            If AppState.TableExists(_filePaths(1)) Then tablePresent = 1
            Dim needTable As Boolean = (tablePresent = 0)
            If needTable = True Then
                ' When the table is missing, one command runs, then a two-column table with one
                ' row per cluster is built in memory and exported under TableName. Both columns of
                ' a row get the same text.
                AppState.ProbePath = StringTable2.GetString(858707815)
                AppState.ExecuteCommand(AppState.ProbePath)
                Dim clusterTable As System.Data.DataTable
                clusterTable = New System.Data.DataTable
                clusterTable.Columns.Add(StringTable2.GetString(858444171))
                clusterTable.Columns.Add(StringTable2.GetString(858392344))
                Dim label As String
                Dim row As System.Data.DataRow
                ' _rowIndex is not declared in this method, so the loop writes a variable that
                ' outlives it; the dictionary loop further down reuses it. Because of the guard
                ' above, this loop runs at least twice.
                For _rowIndex = 1 To AppState.ClusterCount
                    label = Nothing
                    ' Str(3) gives " 3" with a sign space that Trim removes, and Format with an
                    ' empty format returns that text. Indexes 1 to 9 also get a literal prefix; 10
                    ' and above are used bare. For ClusterCount 12, rows 1 to 9 get the prefix and
                    ' rows 10, 11 and 12 do not.
                    If _rowIndex < 10 Then
                        label = StringTable2.GetString(858418117) & Format(Trim(Str(_rowIndex)), String.Empty)
                    Else
                        label = Format(Trim(Str(_rowIndex)), String.Empty)
                    End If
                    row = clusterTable.NewRow
                    row(StringTable2.GetString(858444171)) = StringTable2.GetString(858482030) & label
                    row(StringTable2.GetString(858392344)) = StringTable2.GetString(858482030) & label
                    clusterTable.Rows.Add(row)
                Next
                ' TableName is shared state. It is set just before ExportTableToFile receives it
                ' as the target name.
                AppState.TableName = StringTable2.GetString(858492177)
                AppState.ExportTableToFile(clusterTable, AppState.TableName)
            End If
            Cursor.Current = Cursors.WaitCursor
            ' ReadMode 2 can only come from the choice-dialog path, since the other paths set 1 or
            ' 3. Values outside 1 to 3 match no Case and go straight to the common tail.
            Select Case AppState.ReadMode
                Case 1
                    ' The progress dialog is closed before the optional notice, which appears only
                    ' when AskUser is on.
                    FormHost.Current.ChoiceDialog().Close()
                    Dim showNotice As Boolean = (AppState.AskUser = True)
                    If showNotice = True Then MsgBox(AppState.Messages(415) & StringTable2.GetString(858707760) & AppState.Messages(1438) & StringTable2.GetString(858433533) & AppState.Messages(166))
                    ' ReadMode is cleared to 0 before the commands run. The final assignment to
                    ' 2222 still happens at the end of the handler.
                    AppState.ReadMode = 0
                    AppState.ProbePath = StringTable2.GetString(858707726)
                    AppState.ExecuteCommand(AppState.ProbePath)
                    ' When elr(13) is 3, only the two fallback commands can run. Any other
                    ' value first runs the cluster-count command and queues more.
                    Dim isPreset As Boolean = (AppState.elr(13) = 3L)
                    If isPreset = True Then
                        Dim analysisFound As Short
                        analysisFound = 0
                        If AppState.TableExists(StringTable2.GetString(858492238)) Then analysisFound = 1
                        Dim notFound As Boolean = (analysisFound <> 1)
                        If notFound = True Then
                            AppState.ProbePath = StringTable2.GetString(858684193) : AppState.ExecuteCommand(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.GetString(858684358) : AppState.ExecuteCommand(AppState.ProbePath)
                        End If
                    Else
                        ' Trim strips the sign space Str adds, so ClusterCount 5 is spliced in as
                        ' "5", not " 5".
                        AppState.ProbePath = StringTable2.GetString(858684291) & Trim(Str(AppState.ClusterCount)) & _
                                   StringTable2.GetString(858684021) : AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.AppendCommand(StringTable2.GetString(858392515))
                        AppState.ProbePath = StringTable2.GetString(858683914) : AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.AppendCommand(StringTable2.GetString(858684073))
                        ' Both arms end with the same check. The two fallback commands run only
                        ' when this table is absent after the earlier commands.
                        Dim analysisFound As Short
                        analysisFound = 0
                        If AppState.TableExists(StringTable2.GetString(858492238)) Then analysisFound = 1
                        Dim notFound As Boolean = (analysisFound = 0)
                        If notFound = True Then
                            AppState.ProbePath = StringTable2.GetString(858684193) : AppState.ExecuteCommand(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.GetString(858684358) : AppState.ExecuteCommand(AppState.ProbePath)
                        End If
                    End If
                    Cursor.Current = Cursors.Default
                    AppState.AppendCommand(StringTable2.GetString(858678866))
                    ' ClusterCount is spliced in twice between three literals, with the same
                    ' trimmed text in both places.
                    AppState.ProbePath = StringTable2.GetString(858707880) & Trim(Str(AppState.ClusterCount)) & _
                                StringTable2.GetString(858707537) & Trim(Str(AppState.ClusterCount)) & StringTable2.GetString(858707692)
                    AppState.ExecuteCommand(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858683430)
                    Dim sourceTable As System.Data.DataTable
                    ' The first two column names of this table are read next. Columns(1) requires
                    ' the table to have at least two columns.
                    sourceTable = AppState.GetTable(AppState.ProbePath)
                    Dim firstColumn, secondColumn As String
                    firstColumn = sourceTable.Columns(0).ColumnName
                    secondColumn = sourceTable.Columns(1).ColumnName
                    ' Unlike the earlier Caption test, this compares ColumnName against the name
                    ' the cluster table above was built with. When it differs, both columns are
                    ' renamed by two commands, each built as literal, old name, literal, new name,
                    ' literal. The second column is renamed even if only the first differed.
                    Dim needsRename As Boolean = (firstColumn <> StringTable2.GetString(858444171))
                    If needsRename = True Then
                        Dim firstName, secondName As String
                        firstName = StringTable2.GetString(858444171) : secondName = StringTable2.GetString(858392344)
                        AppState.ProbePath = StringTable2.GetString(858712416) & firstColumn & StringTable2.GetString(858486132) & firstName & StringTable2.GetString(858712384)
                        AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858712416) & secondColumn & StringTable2.GetString(858486132) & secondName & StringTable2.GetString(858712384)
                        AppState.ExecuteCommand(AppState.ProbePath)
                    End If
                    AppState.ProbePath = StringTable2.GetString(858712406)
                    AppState.ExecuteCommand(AppState.ProbePath)
                    AppState.AppendCommand(StringTable2.GetString(858492249))
                    AppState.ProbePath = StringTable2.GetString(858683795)
                    AppState.ExecuteCommand(AppState.ProbePath)
                    AppState.AppendCommand(StringTable2.GetString(858678866))
                    AppState.ProbePath = StringTable2.GetString(858683430)
                    Dim dictionaryTable As System.Data.DataTable
                    ' dictionaryTable is read after the preceding commands, so it reflects their
                    ' output. Its row count drives both the column renaming and the command built
                    ' below.
                    dictionaryTable = AppState.GetTable(AppState.ProbePath)
                    Dim rowCount As Integer
                    rowCount = dictionaryTable.Rows.Count
                    AppState.ProbePath = StringTable2.GetString(858712454)
                    Dim resultTable As System.Data.DataTable
                    resultTable = AppState.GetTable(AppState.ProbePath)
                    ' Result columns from index 1 onward take their names from column 1 of
                    ' dictionaryTable, one row per column, while column 0 keeps its name. With 4
                    ' result columns, columns 1, 2 and 3 take rows 0, 1 and 2. dictionaryTable
                    ' therefore needs at least Columns.Count - 1 rows.
                    For columnIndex As Integer = 1 To resultTable.Columns.Count - 1
                        resultTable.Columns(columnIndex).ColumnName = dictionaryTable.Rows(columnIndex - 1).Item(1)
                    Next
                    AppState.AppendCommand(StringTable2.GetString(858492209))
                    AppState.ProbePath = StringTable2.GetString(858683521)
                    ' Every row but the last is appended as separator, name and one suffix; the
                    ' last row is appended separately with a different closing suffix. With
                    ' rowCount 3, rows 0 and 1 use the first suffix and row 2 the closing one.
                    ' With rowCount 1 the loop does not run. rowCount must be at least 1, since
                    ' the last-row step indexes rowCount - 1.
                    For _rowIndex = 0 To rowCount - 2
                        AppState.ProbePath = AppState.ProbePath & StringTable2.GetString(858416124) & dictionaryTable.Rows(_rowIndex).Item(1) & StringTable2.GetString(858684234)
                    Next
                    _rowIndex = (rowCount - 1) : AppState.ProbePath = AppState.ProbePath & StringTable2.GetString(858416124) & dictionaryTable.Rows(_rowIndex).Item(1) & StringTable2.GetString(858684244)
                    AppState.ExecuteCommand(AppState.ProbePath)
                    Dim resultName As String
                    ' resultTable is exported with the names set by the renaming loop, under the
                    ' same name that was queued just before the command was built.
                    resultName = StringTable2.GetString(858492209) : AppState.ExportTableToFile(resultTable, resultName)
                Case 2
                    Cursor.Current = Cursors.Default
                    ' ReadMode holds 27 only while RefreshData runs and is reset to 0 afterwards.
                    ' ViewMode and TableNames(9) are set first, so they are in place when
                    ' RefreshData is called.
                    AppState.ReadMode = 27
                    AppState.ViewMode = 1
                    FormHost.Current.ChoiceDialog().Close()
                    AppState.TableNames(9) = StringTable2.GetString(858712142)
                    RefreshData()
                    AppState.ReadMode = 0
                Case 3
                    ' Case 3 executes no commands. It only queues names, including _filePaths(1).
                    AppState.AppendCommand(StringTable2.GetString(858492238))
                    AppState.AppendCommand(StringTable2.GetString(858492249))
                    AppState.AppendCommand(StringTable2.GetString(858401371))
                    AppState.AppendCommand(StringTable2.GetString(858492209))
                    AppState.AppendCommand(_filePaths(1))
                    AppState.AppendCommand(StringTable2.GetString(858491510))
                    AppState.AppendCommand(StringTable2.GetString(858429369))
            End Select
            ' The dialog is closed again here because Case 3 and unmatched ReadMode values never
            ' closed it.
            FormHost.Current.ChoiceDialog().Close()
            ' The locked branch queues these same twelve entries in the same order at the start of
            ' its own tail; the entries after them differ.
            AppState.AppendCommand(StringTable2.GetString(858405609))
            AppState.AppendCommand(StringTable2.GetString(858712149))
            AppState.AppendCommand(StringTable2.GetString(858664115))
            AppState.AppendCommand(StringTable2.GetString(858392515))
            AppState.AppendCommand(StringTable2.GetString(858406757))
            AppState.AppendCommand(StringTable2.GetString(858653066))
            AppState.AppendCommand(StringTable2.GetString(858653576))
            AppState.AppendCommand(StringTable2.GetString(858653642))
            AppState.AppendCommand(StringTable2.GetString(858653611))
            AppState.AppendCommand(StringTable2.GetString(858664333))
            AppState.AppendCommand(StringTable2.GetString(858406782))
            AppState.AppendCommand(StringTable2.GetString(858712101))
            AppState.ProbePath = StringTable2.GetString(858712126)
            Dim contingencyTable As System.Data.DataTable
            ' The two extra commands run only when this table has exactly seven columns. Any other
            ' count skips them.
            contingencyTable = AppState.GetTable(AppState.ProbePath)
            If contingencyTable.Columns.Count = 7 Then
                AppState.ProbePath = StringTable2.GetString(858712314) : AppState.ExecuteCommand(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858712240) : AppState.ExecuteCommand(AppState.ProbePath)
            End If
            ' Three appends share one line; they still run left to right.
            AppState.AppendCommand(StringTable2.GetString(858393876)) : AppState.AppendCommand(StringTable2.GetString(858406051)) : AppState.AppendCommand(StringTable2.GetString(858406064))
            AppState.AppendCommand(StringTable2.GetString(858327171))
            AppState.AppendCommand(StringTable2.GetString(858307435))
            AppState.AppendCommand(StringTable2.GetString(858392192))
            AppState.AppendCommand(StringTable2.GetString(858405888))
            AppState.AppendCommand(StringTable2.GetString(858405910))
            AppState.AppendCommand(StringTable2.GetString(858406122))
            AppState.AppendCommand(StringTable2.GetString(858712943))
            AppState.AppendCommand(StringTable2.GetString(858712897))
            AppState.AppendCommand(StringTable2.GetString(858392180))
            AppState.AppendCommand(StringTable2.GetString(858429326))
            AppState.AppendCommand(StringTable2.GetString(858429023))
            Cursor.Current = Cursors.Default
        Else
            Dim tableState As Short
            tableState = 0
            ' The locked branch probes a fixed table name instead of _filePaths(1) and counts
            ' different caption-dependent targets. The rule for tableState is the same.
            test = AppState.TableExists(StringTable2.GetString(858380373))
            If test = True Then tableState = 1
            If test = True Then
                Dim caption As String, oldTable As System.Data.DataTable
                AppState.ProbePath = StringTable2.GetString(858685695)
                oldTable = AppState.GetTable(AppState.ProbePath)
                caption = oldTable.Columns(0).Caption
                If caption = StringTable2.GetString(858394088) Then
                    AppState.ProbePath = StringTable2.GetString(858712919)
                Else
                    AppState.ProbePath = StringTable2.GetString(858713086)
                End If
                AppState.ProbeLength = 0
                AppState.CountTableRows(AppState.ProbePath, AppState.ProbeLength)
                Dim rowTotal As Integer
                rowTotal = AppState.ProbeLength
                If rowTotal > 1 Then tableState = 0
            End If
            ' As above, AskUser off means ReadMode 1 with no prompt.
            If AppState.AskUser = True Then
                Dim isFirstTime As Boolean = (tableState = 0)
                If isFirstTime = True Then
                    ' This set-up mirrors the unlocked choice dialog with three differences. The
                    ' title uses message 1059, the header is message 119 alone, and the dialog is
                    ' not closed before being configured.
                    FormHost.Current.ChoiceDialog().Text = AppState.Messages(1059)
                    FormHost.Current.ChoiceDialog().HeaderLabel().Text = AppState.Messages(119)
                    FormHost.Current.ChoiceDialog().MessageLabel().Text = AppState.Messages(117)
                    FormHost.Current.ChoiceDialog().FirstOption().Text = AppState.Messages(112)
                    FormHost.Current.ChoiceDialog().SecondOption().Text = AppState.Messages(907)
                    FormHost.Current.ChoiceDialog().ThirdOption().Text = AppState.Messages(878)
                    FormHost.Current.ChoiceDialog().OkButton().Text = UCase(AppState.Messages(439))
                    FormHost.Current.ChoiceDialog().FirstOption().Visible = True
                    FormHost.Current.ChoiceDialog().HeaderLabel().Visible = True
                    FormHost.Current.ChoiceDialog().MessageLabel().Visible = True
                    FormHost.Current.ChoiceDialog().SecondOption().Visible = True
                    FormHost.Current.ChoiceDialog().ThirdOption().Visible = True
                    FormHost.Current.ChoiceDialog().OkButton().Visible = True
                    FormHost.Current.ChoiceDialog().InfoLabel().Visible = False
                    FormHost.Current.ChoiceDialog().ProgressIndicator().Visible = False
                    FormHost.Current.ChoiceDialog().ShowDialog()
                    FormHost.Current.ChoiceDialog().Close()
                    ' In the locked branch, the validated case queues a fixed list of commands,
                    ' runs the seven-column check and returns. Like every Exit Sub in this
                    ' handler, it leaves ReadMode as the dialog set it and the form open.
                    Dim isValidated As Boolean = (AppState.ReadMode = 3 And AppState.ProductCode = 1414)
                    If isValidated = True Then
                        AppState.AppendCommand(StringTable2.GetString(858406064))
                        AppState.AppendCommand(StringTable2.GetString(858393876))
                        AppState.AppendCommand(StringTable2.GetString(858406051))
                        AppState.AppendCommand(StringTable2.GetString(858664333))
                        AppState.AppendCommand(StringTable2.GetString(858664115))
                        AppState.AppendCommand(StringTable2.GetString(858406757))
                        AppState.AppendCommand(StringTable2.GetString(858405888))
                        AppState.AppendCommand(StringTable2.GetString(858405910))
                        AppState.AppendCommand(StringTable2.GetString(858406122))
                        AppState.AppendCommand(StringTable2.GetString(858405609))
                        AppState.AppendCommand(StringTable2.GetString(858380373))
                        AppState.AppendCommand(StringTable2.GetString(858392192))
                        AppState.AppendCommand(StringTable2.GetString(858389333))
                        AppState.AppendCommand(StringTable2.GetString(858392515))
                        AppState.AppendCommand(StringTable2.GetString(858382114))
                        AppState.AppendCommand(StringTable2.GetString(858406782))
                        AppState.AppendCommand(StringTable2.GetString(858712101))
                        AppState.AppendCommand(StringTable2.GetString(858327171))
                        AppState.AppendCommand(StringTable2.GetString(858307435))
                        AppState.AppendCommand(StringTable2.GetString(858382138))
                        AppState.AppendCommand(StringTable2.GetString(858653642))
                        AppState.AppendCommand(StringTable2.GetString(858653611))
                        AppState.AppendCommand(StringTable2.GetString(858382096))
                        AppState.AppendCommand(StringTable2.GetString(858653066))
                        AppState.AppendCommand(StringTable2.GetString(858712149))
                        AppState.AppendCommand(StringTable2.GetString(858653576))
                        ' This repeats the seven-column check from the common tail, because the
                        ' Exit Sub below skips that tail.
                        AppState.ProbePath = StringTable2.GetString(858712126)
                        Dim validatedTable As System.Data.DataTable
                        validatedTable = AppState.GetTable(AppState.ProbePath)
                        If validatedTable.Columns.Count = 7 Then
                            AppState.ProbePath = StringTable2.GetString(858712314) : AppState.ExecuteCommand(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.GetString(858712240) : AppState.ExecuteCommand(AppState.ProbePath)
                        End If
                        Exit Sub
                    End If
                    ' There is no Exit Sub in this branch. After BuildSessionTables returns,
                    ' execution continues into the progress dialog and the Select on ReadMode.
                    Dim isCompare As Boolean = (AppState.ReadMode = 3)
                    If isCompare = True Then
                        answer = MsgBox(AppState.Messages(293) & StringTable2.GetString(858396798) & AppState.Messages(626) & Str(AppState.ClusterCount) & AppState.Messages(127), MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2)
                        ' No (7) returns. Yes runs BuildSessionTables and then continues with
                        ' ReadMode 3.
                        If answer = 7 Then Exit Sub
                        AppState.ReadMode = 3
                        BuildSessionTables()
                    End If
                    ' When ReadMode is 3 here, the progress dialog is shown, Case 3 queues four
                    ' names, and the common tail closes the dialog again.
                    Cursor.Current = Cursors.WaitCursor
                    FormHost.Current.ChoiceDialog().Text = AppState.Messages(1059)
                    FormHost.Current.ChoiceDialog().HeaderLabel().Text = AppState.Messages(422)
                    FormHost.Current.ChoiceDialog().MessageLabel().Text = UCase(AppState.Messages(219))
                    FormHost.Current.ChoiceDialog().HeaderLabel().Visible = True
                    FormHost.Current.ChoiceDialog().MessageLabel().Visible = True
                    FormHost.Current.ChoiceDialog().FirstOption().Visible = False
                    FormHost.Current.ChoiceDialog().SecondOption().Visible = False
                    FormHost.Current.ChoiceDialog().ThirdOption().Visible = False
                    FormHost.Current.ChoiceDialog().OkButton().Visible = False
                    FormHost.Current.ChoiceDialog().InfoLabel().Visible = False
                    FormHost.Current.ChoiceDialog().ProgressIndicator().Visible = True
                    FormHost.Current.ChoiceDialog().Show()
                    FormHost.Current.ChoiceDialog().Refresh()
                Else
                    ' The prompt logic matches the unlocked branch but uses messages 1184, 273 and
                    ' 11. No command is queued before ReadMode is chosen.
                    Dim notValidated As Boolean = (AppState.ProductCode <> 1414)
                    If notValidated = True Then
                        answer = MsgBox(AppState.Messages(1184) & Str(AppState.ClusterCount) & StringTable2.GetString(858707090) & AppState.Messages(273) & StringTable2.GetString(858402043) & AppState.Messages(11), MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question)
                        If answer = 2 Then Exit Sub
                    Else
                        answer = MsgBox(AppState.Messages(1184) & Str(AppState.ClusterCount) & StringTable2.GetString(858707090) & AppState.Messages(273) & StringTable2.GetString(858402043) & AppState.Messages(11), MsgBoxStyle.Question Or MsgBoxStyle.YesNo)
                    End If
                    Dim isYes As Boolean = (answer = 6)
                    If isYes = True Then
                        ' yes
                        AppState.ReadMode = 1
                    Else
                        AppState.ReadMode = 3
                    End If
                End If
            Else
                AppState.ReadMode = 1
            End If
            ' Unlike the unlocked branch, there is no second existence check and no cluster table
            ' build before this Select.
            Select Case AppState.ReadMode
                Case 1
                    ' Case 1 checks for a column in a named dictionary table, and if it exists the
                    ' user confirms running three commands first. Answering No sets proceed to 0.
                    ' That skips the rest of Case 1 but, unlike Exit Sub, still runs the common
                    ' tail and closes the form.
                    Dim dictionaryName As String, columnKey As String
                    Dim proceed As Integer, hasColumn As Integer, reply As Short
                    proceed = 1 : dictionaryName = StringTable2.GetString(858495364) : columnKey = StringTable2.GetString(858392990)
                    hasColumn = 0 : test = AppState.ColumnExists(dictionaryName, columnKey)
                    If test = True Then hasColumn = 1
                    If hasColumn = 1 Then
                        reply = MsgBox(AppState.Messages(1133) & StringTable2.GetString(858391109) & AppState.Messages(1209), MsgBoxStyle.Question Or MsgBoxStyle.YesNo)
                        ' 6 is Yes; any other reply leaves proceed at 0.
                        If reply = 6 Then
                            AppState.ProbePath = StringTable2.GetString(858712679)
                            AppState.ExecuteCommand(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.GetString(858712628) : AppState.ExecuteCommand(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.GetString(858490720)
                            AppState.ExecuteCommand(AppState.ProbePath)
                        Else
                            proceed = 0
                        End If
                    End If
                    If proceed = 1 Then
                        AppState.AppendCommand(StringTable2.GetString(858490659))
                        AppState.ProbePath = StringTable2.GetString(858490672) : AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858490856) : AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858490840) : AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858490761) : AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858712830) : AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858696303)
                        Dim variableTable As System.Data.DataTable
                        variableTable = AppState.GetTable(AppState.ProbePath)
                        Dim columnName As Object
                        ' columnName is typed Object, so the + with the literals below is
                        ' late-bound; because ColumnName is a String, it concatenates. Case 1
                        ' takes the second column (index 1), and Case 2 takes the third (index 2).
                        columnName = variableTable.Columns(1).ColumnName
                        Dim tableFlag As Short
                        tableFlag = 0
                        ' Whether the fixed-name table probed at the top exists now decides the
                        ' next step. A missing table gets one command; an existing one gets a
                        ' different command plus a follow-up.
                        If AppState.TableExists(StringTable2.GetString(858380373)) Then tableFlag = 1
                        If tableFlag = 0 Then
                            AppState.ProbePath = StringTable2.GetString(858712759) + columnName + StringTable2.GetString(858713413)
                            AppState.ExecuteCommand(AppState.ProbePath)
                        Else
                            AppState.ProbePath = StringTable2.GetString(858713580) + columnName + StringTable2.GetString(858701845)
                            AppState.ExecuteCommand(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.GetString(858713144) : AppState.ExecuteCommand(AppState.ProbePath)
                        End If
                        AppState.ProbePath = StringTable2.GetString(858713954) : AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.AppendCommand(StringTable2.GetString(858495364))
                        AppState.AppendCommand(StringTable2.GetString(858495380))
                        AppState.ProbePath = StringTable2.GetString(858495080) : AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858495009) : AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858495166) : AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.AppendCommand(StringTable2.GetString(858495861))
                        AppState.AppendCommand(StringTable2.GetString(858490659))
                        ' ProbeLength is zeroed so that an unfilled count reads 0. entryCount then
                        ' goes into a command below.
                        AppState.ProbePath = StringTable2.GetString(858495814) : AppState.ProbeLength = 0
                        AppState.CountTableRows(AppState.ProbePath, AppState.ProbeLength)
                        Dim entryCount As Integer
                        entryCount = AppState.ProbeLength
                        Dim hasTable As Short
                        hasTable = 0
                        ' The creating command runs only when this table is missing.
                        If AppState.TableExists(StringTable2.GetString(858425178)) Then hasTable = 1
                        If hasTable = 0 Then
                            AppState.ProbePath = StringTable2.GetString(858495771) : AppState.ExecuteCommand(AppState.ProbePath)
                        End If
                        ' & converts entryCount without the sign space that Str would add, so a
                        ' count of 5 is spliced in as "5".
                        AppState.ProbePath = StringTable2.GetString(858495905) & entryCount & StringTable2.GetString(858397353)
                        AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858495598) : AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858495522) : AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858495511) : AppState.ExecuteCommand(AppState.ProbePath)
                    End If
                Case 2
                    ' ReadMode is 25 here, against 27 in the unlocked branch, and only while
                    ' RefreshData runs; it is then reset to 0. The dictionary work that follows
                    ' mirrors Case 1 with two differences. Its first and fifth commands differ,
                    ' and it has no table-existence choice.
                    AppState.ReadMode = 25
                    AppState.ViewMode = 1
                    FormHost.Current.ChoiceDialog().Close()
                    AppState.TableNames(9) = StringTable2.GetString(858712142)
                    RefreshData()
                    AppState.ReadMode = 0
                    Dim dictionaryName As String, columnKey As String
                    Dim proceed As Integer, hasColumn As Integer, reply As Short
                    proceed = 1 : dictionaryName = StringTable2.GetString(858495364) : columnKey = StringTable2.GetString(858392990)
                    hasColumn = 0 : test = AppState.ColumnExists(dictionaryName, columnKey)
                    If test = True Then hasColumn = 1
                    If hasColumn = 1 Then
                        reply = MsgBox(AppState.Messages(1133) & StringTable2.GetString(858391109) & AppState.Messages(1209), MsgBoxStyle.Question Or MsgBoxStyle.YesNo)
                        If reply = 6 Then
                            AppState.ProbePath = StringTable2.GetString(858713861)
                            AppState.ExecuteCommand(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.GetString(858712628) : AppState.ExecuteCommand(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.GetString(858490720)
                            AppState.ExecuteCommand(AppState.ProbePath)
                        Else
                            proceed = 0
                        End If
                    End If
                    ' ViewMode was set to 1 above, so this test passes unless a call made since
                    ' then has set it to 0. VB And evaluates both sides.
                    If proceed = 1 And AppState.ViewMode <> 0 Then
                        AppState.AppendCommand(StringTable2.GetString(858490659))
                        AppState.ProbePath = StringTable2.GetString(858490672) : AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858490856) : AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858490840) : AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858490761) : AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858490491) : AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858696303)
                        Dim variableTable As System.Data.DataTable
                        variableTable = AppState.GetTable(AppState.ProbePath)
                        Dim columnName As Object
                        ' Index 2 requires the variable table to have at least three columns.
                        columnName = variableTable.Columns(2).ColumnName
                        AppState.ProbePath = StringTable2.GetString(858714069) + columnName + StringTable2.GetString(858701845)
                        AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858713824) : AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858713954) : AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.AppendCommand(StringTable2.GetString(858495364))
                        AppState.AppendCommand(StringTable2.GetString(858495380))
                        AppState.ProbePath = StringTable2.GetString(858495080) : AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858495009) : AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858495166) : AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.AppendCommand(StringTable2.GetString(858495861))
                        AppState.AppendCommand(StringTable2.GetString(858490659))
                        AppState.ProbePath = StringTable2.GetString(858495814) : AppState.ProbeLength = 0
                        AppState.CountTableRows(AppState.ProbePath, AppState.ProbeLength)
                        Dim entryCount As Integer
                        entryCount = AppState.ProbeLength
                        AppState.ProbePath = StringTable2.GetString(858495905) & entryCount & StringTable2.GetString(858397353)
                        AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858495598) : AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858495522) : AppState.ExecuteCommand(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858495511) : AppState.ExecuteCommand(AppState.ProbePath)
                    End If
                ' Case 3 only queues four names, and the tail below queues the same four again.
                Case 3
                    AppState.AppendCommand(StringTable2.GetString(858382138))
                    AppState.AppendCommand(StringTable2.GetString(858382114))
                    AppState.AppendCommand(StringTable2.GetString(858382096))
                    AppState.AppendCommand(StringTable2.GetString(858380373))
            End Select
            ' In the locked-branch tail, the first twelve queued commands match the start of the
            ' unlocked tail. The entries after them differ and include the four names Case 3
            ' queued.
            FormHost.Current.ChoiceDialog().Close()
            AppState.AppendCommand(StringTable2.GetString(858405609))
            AppState.AppendCommand(StringTable2.GetString(858712149))
            AppState.AppendCommand(StringTable2.GetString(858664115))
            AppState.AppendCommand(StringTable2.GetString(858392515))
            AppState.AppendCommand(StringTable2.GetString(858406757))
            AppState.AppendCommand(StringTable2.GetString(858653066))
            AppState.AppendCommand(StringTable2.GetString(858653576))
            AppState.AppendCommand(StringTable2.GetString(858653642))
            AppState.AppendCommand(StringTable2.GetString(858653611))
            AppState.AppendCommand(StringTable2.GetString(858664333))
            AppState.AppendCommand(StringTable2.GetString(858406782))
            AppState.AppendCommand(StringTable2.GetString(858712101))
            AppState.AppendCommand(StringTable2.GetString(858712943))
            AppState.ProbePath = StringTable2.GetString(858712126)
            Dim contingencyTable As System.Data.DataTable
            contingencyTable = AppState.GetTable(AppState.ProbePath)
            ' The seven-column check is the same as in the unlocked tail.
            If contingencyTable.Columns.Count = 7 Then
                AppState.ProbePath = StringTable2.GetString(858712314) : AppState.ExecuteCommand(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858712240) : AppState.ExecuteCommand(AppState.ProbePath)
            End If
            AppState.AppendCommand(StringTable2.GetString(858393876)) : AppState.AppendCommand(StringTable2.GetString(858406051)) : AppState.AppendCommand(StringTable2.GetString(858406064))
            AppState.AppendCommand(StringTable2.GetString(858327171))
            AppState.AppendCommand(StringTable2.GetString(858307435))
            AppState.AppendCommand(StringTable2.GetString(858392192))
            AppState.AppendCommand(StringTable2.GetString(858382138))
            AppState.AppendCommand(StringTable2.GetString(858382114))
            AppState.AppendCommand(StringTable2.GetString(858382096))
            AppState.AppendCommand(StringTable2.GetString(858380373))
            AppState.AppendCommand(StringTable2.GetString(858389333))
            AppState.AppendCommand(StringTable2.GetString(858405888))
            AppState.AppendCommand(StringTable2.GetString(858405910))
            AppState.AppendCommand(StringTable2.GetString(858406122))
            AppState.AppendCommand(StringTable2.GetString(858712897))
        End If
        ' Only paths that reach this point set ReadMode to 2222 and close the form; every Exit Sub
        ' above skips both steps.
        Cursor.Current = Cursors.Default
        AppState.ReadMode = 2222
        ' dismiss this form
        Me.Close()
    End Sub

End Class
