' Rebuilds a set of session tables for ChartForm and then hands off to ReportBuilder. Two parallel
' command sets are chosen by AppState._isLocked. BuildSessionTables drops and recreates tables
' through AppState.DropTable and AppState.ExecuteCommand, then walks groups 1 to
' AppState.GroupCount, querying each one and collecting the qualifying rows into a three-column
' table that is exported. A file-existence check made at the start decides whether group labels
' come from a queried label table or are built from the group number. After RunCalculation, a
' count comparison is shown in a Yes/No box, and the answer decides between ResetSession alone and
' a longer path that reloads through LoadAndReport and refills the mode combo box.
' AppState.ProbePath carries every command and query, so each assignment must come just before the
' call that reads it.
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class ChartForm
    Inherits Form

    ''' <summary>
    ''' Returns nothing; all results are side effects on AppState tables and files and on the form's
    ''' controls. cappedValue and answer are shared by both lock branches.
    ''' </summary>
    Private Sub BuildSessionTables()

        ' Only ever 0 or 1. It is set to 0 in both branches and raised to 1 when the checked file
        ' exists. A value of 1 selects the label-table path and skips building the pair table.
        Dim tableSource As Short
        Dim cappedValue As Integer
        Dim answer As Object

        If AppState._isLocked = False Then

            ' Unlocked set: drops first, then commands, then two more drops and a final command.
            ' The locked branch follows the same drop-then-execute order with a shorter, partly
            ' different set of names.
            AppState.DropTable(StringTable2.GetText(858672375))
            AppState.DropTable(StringTable2.GetText(858672339))
            AppState.DropTable(StringTable2.GetText(858672302))
            AppState.DropTable(StringTable2.GetText(858672261))

            AppState.ProbePath = StringTable2.GetText(858672998) : AppState.ExecuteCommand(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetText(858672951) : AppState.ExecuteCommand(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetText(858673089) : AppState.ExecuteCommand(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetText(858673043) : AppState.ExecuteCommand(AppState.ProbePath)

            AppState.DropTable(StringTable2.GetText(858401371))
            ' This name is the same one the resultTable export writes to after the group loop, so
            ' that table is rebuilt from this run's rows on both lock paths.
            AppState.DropTable(StringTable2.GetText(858435292))

            AppState.ProbePath = StringTable2.GetText(858672679) : AppState.ExecuteCommand(AppState.ProbePath)

            tableSource = 0

            ' When unlocked, the existence of _filePaths(1) decides the label source. When locked,
            ' a fixed string-table path is checked instead.
            If AppState.FileExists(_filePaths(1)) = True Then tableSource = 1

        Else

            AppState.DropTable(StringTable2.GetText(858672375))
            AppState.DropTable(StringTable2.GetText(858672891))
            AppState.DropTable(StringTable2.GetText(858672852))

            AppState.ProbePath = StringTable2.GetText(858672998) : AppState.ExecuteCommand(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetText(858672823) : AppState.ExecuteCommand(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetText(858669387) : AppState.ExecuteCommand(AppState.ProbePath)

            AppState.DropTable(StringTable2.GetText(858382114))
            AppState.DropTable(StringTable2.GetText(858435292))

            AppState.ProbePath = StringTable2.GetText(858672679) : AppState.ExecuteCommand(AppState.ProbePath)

            tableSource = 0

            ' This string-table entry is the same one the locked branch later uses as the export
            ' target for pairTable.
            If AppState.FileExists(StringTable2.GetText(858380373)) = True Then tableSource = 1

        End If

        ' The three column names are reused as keys when rows are filled, so the same GetText
        ' entries must be used in both places.
        Dim resultTable As New System.Data.DataTable

        resultTable.Columns.Add(StringTable2.GetText(858513094))
        resultTable.Columns.Add(StringTable2.GetText(858475724))
        resultTable.Columns.Add(StringTable2.GetText(858456159))

        ' With tableSource 0, the first column is built from a fixed prefix and the group label.
        ' With 1, it comes from a label table queried before the loop.
        If (tableSource <> 1) Then

            Dim indexText As String

            For index As Integer = 1 To AppState.GroupCount
                ' Str puts a leading space before non-negative numbers, so Trim is needed before
                ' the number goes into the query text. For example, Str(7) gives " 7" and Trim
                ' gives "7".
                indexText = Trim(Str(index))
                If AppState._isLocked = False Then
                    ' The group number is inserted four times into one query. The middle pieces
                    ' differ between the unlocked and locked sets, while the opening and closing
                    ' pieces are shared.
                    AppState.ProbePath = StringTable2.GetText(858669537) & Trim(indexText) & StringTable2.GetText(858669520) & Trim(indexText) & _
                        StringTable2.GetText(858669492) & Trim(indexText) & StringTable2.GetText(858669520) & Trim(indexText) & _
                        StringTable2.GetText(858669118) & Trim(indexText) & StringTable2.GetText(858669288)
                Else
                    AppState.ProbePath = StringTable2.GetText(858669537) & Trim(indexText) & StringTable2.GetText(858669264) & Trim(indexText) & _
                        StringTable2.GetText(858669242) & Trim(indexText) & StringTable2.GetText(858669264) & Trim(indexText) & _
                        StringTable2.GetText(858669827) & Trim(indexText) & StringTable2.GetText(858669288)
                End If

                Dim queryTable As System.Data.DataTable
                Dim indexLabel As String

                ' The result is read by column position: column 0 becomes the item text, column 1
                ' is the score, and column 2 must be positive.
                queryTable = AppState.QueryTable(AppState.ProbePath)

                Dim rowCount As Integer

                rowCount = queryTable.Rows.Count
                ' Groups 1 to 9 get a string-table prefix in front of the number. From 10 on the
                ' bare number is used, so one-digit and two-digit labels are built differently.
                If index < 10 Then
                    indexLabel = StringTable2.GetText(858418117) & Format(Trim(Str(index)), "")
                Else
                    indexLabel = Format(Trim(Str(index)), "")
                End If

                If rowCount > 0 Then

                    Dim newRow As System.Data.DataRow

                    For rowIndex As Integer = 0 To rowCount - 1

                        ' A row is kept when Val of column 1 is at least 2 * 1.92 = 3.84 and
                        ' column 2 is above zero. For example, 3.9 with 5 is kept, while 3.8 with
                        ' 5 or 4.0 with 0 is dropped. Val reads only leading numeric text, so a
                        ' non-numeric score counts as 0 and fails.
                        If (Val(queryTable.Rows(rowIndex).Item(1)) >= 2 * 1.92) And queryTable.Rows(rowIndex).Item(2) > 0 Then

                            newRow = resultTable.NewRow
                            newRow.Item(StringTable2.GetText(858513094)) = StringTable2.GetText(858482030) & indexLabel
                            ' Column 0 goes through a Strings function chosen by name at run time
                            ' through NewLateBinding.LateGet, with the cell passed as its single
                            ' argument.
                            newRow.Item(StringTable2.GetText(858475724)) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetText(858401983), New Object() {queryTable.Rows(rowIndex).Item(0)}, Nothing, Nothing, Nothing)

                            ' The score is rounded and capped at 999. For example, 1234.6 rounds
                            ' to 1235 and is stored as 999. Math.Round rounds halves to even by
                            ' default, so 45.5 becomes 46 and 44.5 becomes 44.
                            If Int(Math.Round(Val(queryTable.Rows(rowIndex).Item(1)))) > 999 Then
                                cappedValue = 999
                            Else
                                cappedValue = Int(Math.Round(Val(queryTable.Rows(rowIndex).Item(1))))
                            End If

                            newRow.Item(StringTable2.GetText(858456159)) = cappedValue

                            resultTable.Rows.Add(newRow)

                        End If

                    Next
                Else
                    ' A group that returns no rows stops the whole loop, so later groups are never
                    ' queried, even if they would return rows.
                    Exit For
                End If

            Next

        Else

            Dim labelTable As System.Data.DataTable
            Dim extraText As String

            If AppState._isLocked = False Then
                AppState.ProbePath = StringTable2.GetText(858670067)
            Else
                AppState.ProbePath = StringTable2.GetText(858669637)
            End If

            extraText = String.Empty
            ' The same text is first executed and then queried, and the result becomes the label
            ' table read by group index below.
            AppState.ExecuteCommand(AppState.ProbePath, extraText)
            ' labelTable is read at row index - 1, so it is expected to hold one row per group in
            ' group order, with the label in column 1.
            labelTable = AppState.QueryTable(AppState.ProbePath)

            Dim indexText As String

            For index As Integer = 1 To AppState.GroupCount

                indexText = Trim(Str(index))
                If AppState._isLocked = False Then
                    AppState.ProbePath = StringTable2.GetText(858669537) & Trim(indexText) & StringTable2.GetText(858669520) & Trim(indexText) & _
                        StringTable2.GetText(858669492) & Trim(indexText) & StringTable2.GetText(858669520) & Trim(indexText) & _
                        StringTable2.GetText(858669118) & Trim(indexText) & StringTable2.GetText(858669288)
                Else
                    AppState.ProbePath = StringTable2.GetText(858669537) & Trim(indexText) & StringTable2.GetText(858669264) & Trim(indexText) & _
                        StringTable2.GetText(858669242) & Trim(indexText) & StringTable2.GetText(858669264) & Trim(indexText) & _
                        StringTable2.GetText(858669827) & Trim(indexText) & StringTable2.GetText(858669288)
                End If

                Dim rowCount As Integer
                Dim itemTable As System.Data.DataTable
                Dim itemLabel As String

                itemTable = AppState.QueryTable(AppState.ProbePath)

                rowCount = itemTable.Rows.Count

                If index < 10 Then
                    itemLabel = StringTable2.GetText(858418117) & Format(Trim(Str(index)), "")
                Else
                    itemLabel = Format(Trim(Str(index)), "")
                End If

                If rowCount > 0 Then

                    Dim itemRow As System.Data.DataRow

                    ' This loop uses the same filter and cap as the other branch. It runs 1 to
                    ' rowCount and reads rowIndex - 1, so it visits the same rows as the 0-based
                    ' loop.
                    For rowIndex As Integer = 1 To rowCount

                        If (Val(itemTable.Rows(rowIndex - 1).Item(1)) >= 2 * 1.92) And itemTable.Rows(rowIndex - 1).Item(2) > 0 Then

                            itemRow = resultTable.NewRow
                            ' The label row is read only when a row passes the filter, so a group
                            ' with no kept rows never touches its labelTable row.
                            itemRow.Item(StringTable2.GetText(858513094)) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetText(858401983), New Object() {labelTable.Rows(index - 1).Item(1)}, Nothing, Nothing, Nothing)
                            itemRow.Item(StringTable2.GetText(858475724)) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetText(858401983), New Object() {itemTable.Rows(rowIndex - 1).Item(0)}, Nothing, Nothing, Nothing)

                            If Int(Math.Round(Val(itemTable.Rows(rowIndex - 1).Item(1)))) > 999 Then
                                cappedValue = 999
                            Else
                                cappedValue = Int(Math.Round(Val(itemTable.Rows(rowIndex - 1).Item(1))))
                            End If

                            itemRow.Item(StringTable2.GetText(858456159)) = cappedValue

                            resultTable.Rows.Add(itemRow)

                        End If

                    Next

                Else
                    Exit For
                End If

            Next

        End If

        ' The export runs whatever the tableSource. If group 1 returns nothing, the loop ends at
        ' once and only the empty three-column table is written.
        AppState.ExportTableToFile(resultTable, StringTable2.GetText(858435292))

        ' The pair table is produced only on the tableSource 0 path; when the checked file exists
        ' this step is skipped.
        If (tableSource <> 1) Then

            If AppState._isLocked = False Then
                AppState.ProbePath = StringTable2.GetText(858661717)
            Else
                AppState.ProbePath = StringTable2.GetText(858661860)
            End If

            AppState.ExecuteCommand(AppState.ProbePath)
            Dim pairTable As New System.Data.DataTable

            pairTable.Columns.Add(StringTable2.GetText(858444171))
            pairTable.Columns.Add(StringTable2.GetText(858392344))

            ' Builds one row per group from 1 to GroupCount, with both columns holding the same
            ' prefix and label. For example, group 3 gives the prefix followed by the group-3
            ' label in both columns. Unlike the result loop, there is no early exit.
            For index As Integer = 1 To AppState.GroupCount

                Dim pairLabel As String

                If index < 10 Then
                    pairLabel = StringTable2.GetText(858418117) & Format(Trim(Str(index)), "")
                Else
                    pairLabel = Format(Trim(Str(index)), "")
                End If

                Dim pairRow As System.Data.DataRow

                pairRow = pairTable.NewRow
                pairRow.Item(StringTable2.GetText(858444171)) = StringTable2.GetText(858482030) & pairLabel
                pairRow.Item(StringTable2.GetText(858392344)) = StringTable2.GetText(858482030) & pairLabel

                pairTable.Rows.Add(pairRow)

            Next

            ' The export target depends on the lock state; the locked target is the same entry
            ' checked by FileExists at the start of the locked branch.
            If AppState._isLocked = False Then
                AppState.ExportTableToFile(pairTable, StringTable2.GetText(858492177))
            Else
                AppState.ExportTableToFile(pairTable, StringTable2.GetText(858380373))
            End If

        End If

        ' This name is dropped here and written again by the listTable export from the query that
        ' follows.
        AppState.DropTable(StringTable2.GetText(858431817))

        AppState.ProbePath = StringTable2.GetText(858513106) : AppState.ExecuteCommand(AppState.ProbePath)

        Dim sourceTable As System.Data.DataTable

        If AppState._isLocked = False Then
            AppState.ProbePath = StringTable2.GetText(858669777)
        Else
            AppState.ProbePath = StringTable2.GetText(858669698)
        End If

        ' sourceTable is read at rows 0 to GroupCount - 1 with no row-count check, so it must hold
        ' at least GroupCount rows.
        sourceTable = AppState.QueryTable(AppState.ProbePath)

        Dim limitCount As Integer

        Dim listTable As New System.Data.DataTable
        Dim listRow As System.Data.DataRow

        listTable.Columns.Add(StringTable2.GetText(858444171))
        listTable.Columns.Add(StringTable2.GetText(858392344))
        listTable.Columns.Add(StringTable2.GetText(858509676))

        ' The first two list columns copy columns 0 and 1 of the matching source row, and the
        ' third stores the 1-based group number; for example, the fifth source row gets 5.
        For index As Integer = 1 To AppState.GroupCount

            listRow = listTable.NewRow

            listRow.Item(StringTable2.GetText(858444171)) = sourceTable.Rows(index - 1).Item(0)
            listRow.Item(StringTable2.GetText(858392344)) = sourceTable.Rows(index - 1).Item(1)
            listRow.Item(StringTable2.GetText(858509676)) = index

            listTable.Rows.Add(listRow)

        Next

        AppState.ExportTableToFile(listTable, StringTable2.GetText(858431817))

        ' These values are in place before RunCalculation. Both later reset paths return
        ' ValidationCode, ReadMode and elj to 0.
        AppState.ValidationCode = 2
        AppState.Tokens(1) = String.Empty
        AppState.ReadMode = 2

        If AppState._isLocked = False Then
            AppState.elj = 1
        Else
            AppState.elj = 2
        End If

        Dim savedOption As Short

        ' elr(16) is put back after the calculation, so the value in effect beforehand is the
        ' one left afterwards.
        savedOption = AppState.elr(16)
        ReportBuilder.RunCalculation()
        AppState.elr(16) = savedOption
        savedOption = 0

        ' After the calculation, the same two tables are dropped in either lock state. Then a
        ' lock-specific set runs whose last command embeds GroupCount; for example, 12 is inserted
        ' as "12" after Trim.
        AppState.DropTable(StringTable2.GetText(858435212))
        AppState.DropTable(StringTable2.GetText(858431841))

        If AppState._isLocked = False Then

            AppState.ProbePath = StringTable2.GetText(858670451) : AppState.ExecuteCommand(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetText(858670082) : AppState.ExecuteCommand(AppState.ProbePath)
            AppState.DropTable(StringTable2.GetText(858392515))
            AppState.ProbePath = StringTable2.GetText(858671080) & Trim(Str(AppState.GroupCount)) & StringTable2.GetText(858671025) : AppState.ExecuteCommand(AppState.ProbePath)

        Else

            AppState.ProbePath = StringTable2.GetText(858670829) : AppState.ExecuteCommand(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetText(858675586) : AppState.ExecuteCommand(AppState.ProbePath)
            AppState.DropTable(StringTable2.GetText(858392515))
            AppState.ProbePath = StringTable2.GetText(858676073) & Trim(Str(AppState.GroupCount)) & StringTable2.GetText(858676017) : AppState.ExecuteCommand(AppState.ProbePath)

        End If

        Dim firstCount, secondCount As Integer

        ' ProbeLength is set to 0 before each ReadCount so a value from an earlier probe is not
        ' carried over. Each count is copied out at once because the same field is reused for the
        ' next read.
        AppState.ProbePath = StringTable2.GetText(858383214) : AppState.ProbeLength = 0 : AppState.ReadCount(AppState.ProbePath, AppState.ProbeLength) : firstCount = AppState.ProbeLength
        AppState.ProbePath = StringTable2.GetText(858675821) : AppState.ProbeLength = 0 : AppState.ReadCount(AppState.ProbePath, AppState.ProbeLength) : secondCount = AppState.ProbeLength

        If AppState._isLocked = False Then
            ' The message shows |secondCount - firstCount|, secondCount, and the difference as a
            ' fraction of secondCount. For example, firstCount 80 and secondCount 100 give 20 and
            ' 0.2 before the format and Replace. No calls only ResetSession.
            answer = MsgBox(Str(Math.Abs(secondCount - firstCount)) & StringTable2.GetText(858378138) & Str(secondCount) & StringTable2.GetText(858410043) & Replace(Format((Math.Abs(secondCount - firstCount) / secondCount), StringTable2.GetText(858377827)), StringTable2.GetText(858393101), StringTable2.GetText(858393109)) & StringTable2.GetText(858377839) & LCase(AppState.Messages(313)) & StringTable2.GetText(858397869) & AppState.Messages(1373) & StringTable2.GetText(858402043) & AppState.Messages(1519) & StringTable2.GetText(858431201) & Str(firstCount) & StringTable2.GetText(858402043) & AppState.Messages(920) & StringTable2.GetText(858402043) & AppState.Messages(1371), MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
            If answer = MsgBoxResult.No Then
                ResetSession()
            Else

                ' Yes path: drops, then a command with GroupCount inserted twice, more drops and
                ' commands, then RunSetupWorkflow. The two names dropped first are dropped again
                ' just before the workflow runs.
                AppState.DropTable(StringTable2.GetText(858377844))
                AppState.DropTable(StringTable2.GetText(858675746))
                AppState.DropTable(StringTable2.GetText(858675769))

                AppState.ProbePath = StringTable2.GetText(858675731) & Trim(Str(AppState.GroupCount)) & StringTable2.GetText(858675890) & Trim(Str(AppState.GroupCount)) & StringTable2.GetText(858676499) : AppState.ExecuteCommand(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetText(858676716) : AppState.ExecuteCommand(AppState.ProbePath)

                AppState.DropTable(StringTable2.GetText(858492249))
                AppState.DropTable(StringTable2.GetText(858435273))

                AppState.ProbePath = StringTable2.GetText(858676312) : AppState.ExecuteCommand(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetText(858676461) : AppState.ExecuteCommand(AppState.ProbePath)

                AppState.DropTable(StringTable2.GetText(858675746))
                AppState.DropTable(StringTable2.GetText(858675769))

                ReportBuilder.RunSetupWorkflow()

                ' RunSetupWorkflow leaving elj at 99 is treated as a cancel.
                If AppState.elj = 99 Then
                    ResetSession()
                Else

                    ' ResetSession is called on both outcomes of the workflow. The continue branch
                    ' then runs more commands and drops from that reset state.
                    ResetSession()

                    AppState.ProbePath = StringTable2.GetText(858676407) : AppState.ExecuteCommand(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetText(858676996) : AppState.ExecuteCommand(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetText(858677192) : AppState.ExecuteCommand(AppState.ProbePath)

                    AppState.DropTable(StringTable2.GetText(858401371))
                    AppState.DropTable(StringTable2.GetText(858492209))
                    AppState.DropTable(StringTable2.GetText(858492249))

                    ' State goes back to 0 and elr(13) is set to 3 before LoadAndReport runs.
                    AppState.ValidationCode = 0
                    AppState.Tokens(1) = String.Empty
                    AppState.ReadMode = 0
                    AppState.elj = 0
                    AppState.elr(13) = 3

                    LoadAndReport()
                    ' The action and color buttons are disabled only after LoadAndReport returns.
                    GetActionButton().Enabled = False
                    ColorButton.Enabled = False
                    ' ComboReady stays False while the mode list and radio buttons are rebuilt, and
                    ' becomes True only once they are set.
                    AppState.ComboReady = False

                    ' The combo is cleared and refilled with four fixed entries; a fifth is added
                    ' only when the count test that follows passes.
                    GetModeComboBox().Items.Clear()
                    GetModeComboBox().Items.Add(AppState.Messages(266))
                    GetModeComboBox().Items.Add(AppState.Messages(1223))
                    GetModeComboBox().Items.Add(AppState.Messages(672))
                    GetModeComboBox().Items.Add(AppState.Messages(1248))

                    AppState.DropTable(StringTable2.GetText(858377806))

                    If AppState._isLocked = False Then
                        AppState.ProbePath = StringTable2.GetText(858506473) : AppState.ProbeLength = 0 : AppState.ReadCount(AppState.ProbePath, AppState.ProbeLength) : limitCount = AppState.ProbeLength
                        ' When unlocked, the extra entry is added when the count read is at most
                        ' 3000 and ekz(1) differs from a string-table value. For example, 3000
                        ' adds it and 3001 does not. The locked test uses CountRows into
                        ' ProbeValue and has no ekz check.
                        If (limitCount <= 3000) And (AppState.ekz(1) <> StringTable2.GetText(858377767)) Then GetModeComboBox().Items.Add(AppState.Messages(308))
                    Else
                        AppState.ProbePath = StringTable2.GetText(858377782) : AppState.ProbeValue = 0 : AppState.CountRows(AppState.ProbePath, AppState.ProbeValue)
                        If AppState.ProbeValue <= 3000 Then GetModeComboBox().Items.Add(AppState.Messages(1360))
                    End If

                    ' The shown text is set to the first fixed entry whether or not the fifth
                    ' entry was added.
                    GetModeComboBox().Text = AppState.Messages(266)
                    GetSecondRadioButton().ForeColor = Color.White
                    GetFirstRadioButton().ForeColor = Color.Yellow
                    GetFirstRadioButton().Checked = True
                    AppState.ComboReady = True

                End If

            End If
        Else
            ' Locked variant of the prompt: the counts and ratio are the same, but different
            ' Messages entries make up the text.
            answer = MsgBox(Str(Math.Abs(secondCount - firstCount)) & StringTable2.GetText(858378138) & Str(secondCount) & StringTable2.GetText(858410043) & Replace(Format((Math.Abs(secondCount - firstCount) / secondCount), StringTable2.GetText(858377827)), StringTable2.GetText(858393101), StringTable2.GetText(858393109)) & StringTable2.GetText(858377839) & LCase(AppState.Messages(1360)) & StringTable2.GetText(858397869) & AppState.Messages(1373) & StringTable2.GetText(858402043) & AppState.Messages(1587) & StringTable2.GetText(858431201) & Str(firstCount) & StringTable2.GetText(858402043) & AppState.Messages(920) & StringTable2.GetText(858402043) & AppState.Messages(1371), MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
            If answer = MsgBoxResult.No Then

                ' No in the locked branch cleans up before resetting. It drops tables, runs three
                ' commands, then drops names created by the locked set at the start, and
                ' ResetSession comes last.
                AppState.DropTable(StringTable2.GetText(858392515))
                AppState.DropTable(StringTable2.GetText(858382114))
                AppState.DropTable(StringTable2.GetText(858382138))

                AppState.ProbePath = StringTable2.GetText(858676776) : AppState.ExecuteCommand(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetText(858676930) : AppState.ExecuteCommand(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetText(858676891) : AppState.ExecuteCommand(AppState.ProbePath)

                AppState.DropTable(StringTable2.GetText(858406782))

                AppState.DropTable(StringTable2.GetText(858672375))
                AppState.DropTable(StringTable2.GetText(858672891))
                AppState.DropTable(StringTable2.GetText(858672852))

                ResetSession()

            Else

                AppState.DropTable(StringTable2.GetText(858377844))
                ' Yes in the locked branch: ResetSession runs before StepCode and ValidationCode
                ' are assigned, so the values set afterward are what this path leaves behind.
                ResetSession()
                AppState.DropTable(StringTable2.GetText(858406747))

                ' ValidationCode is 99 only while the next commands and drops run, and is set back
                ' to 0 further down. StepCode stays at 8.
                AppState.StepCode = 8
                AppState.ValidationCode = 99
                AppState.DropTable(StringTable2.GetText(858406757))
                AppState.DropTable(StringTable2.GetText(858406747))

                AppState.ProbePath = StringTable2.GetText(858673466) : AppState.ExecuteCommand(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetText(858676996) : AppState.ExecuteCommand(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetText(858673551) : AppState.ExecuteCommand(AppState.ProbePath)

                AppState.DropTable(StringTable2.GetText(858382114))
                AppState.DropTable(StringTable2.GetText(858382096))
                AppState.DropTable(StringTable2.GetText(858382138))

                AppState.ValidationCode = 0
                AppState.Tokens(1) = String.Empty
                AppState.ReadMode = 0
                AppState.elj = 0
                AppState.elr(13) = 3
                ' ViewCode is assigned only on this locked path; the unlocked continue path leaves
                ' it unchanged.
                AppState.ViewCode = 987
                AppState.ComboReady = False

                GetModeComboBox().Items.Clear()
                GetModeComboBox().Items.Add(AppState.Messages(266))
                GetModeComboBox().Items.Add(AppState.Messages(1223))
                GetModeComboBox().Items.Add(AppState.Messages(672))
                GetModeComboBox().Items.Add(AppState.Messages(1248))

                AppState.DropTable(StringTable2.GetText(858377806))

                If AppState._isLocked = False Then
                    AppState.ProbePath = StringTable2.GetText(858506473) : AppState.ProbeLength = 0 : AppState.ReadCount(AppState.ProbePath, AppState.ProbeLength) : limitCount = AppState.ProbeLength
                    If (limitCount <= 3000) And (AppState.ekz(1) <> StringTable2.GetText(858377767)) Then GetModeComboBox().Items.Add(AppState.Messages(308))
                Else
                    ' Same mode-list test as on the unlocked path; for example, a ProbeValue of
                    ' 2500 adds the extra entry.
                    AppState.ProbePath = StringTable2.GetText(858377782) : AppState.ProbeValue = 0 : AppState.CountRows(AppState.ProbePath, AppState.ProbeValue)
                    If AppState.ProbeValue <= 3000 Then GetModeComboBox().Items.Add(AppState.Messages(1360))
                End If

                GetModeComboBox().Text = AppState.Messages(266)
                GetSecondRadioButton().ForeColor = Color.White
                GetFirstRadioButton().ForeColor = Color.Yellow
                GetFirstRadioButton().Checked = True
                AppState.ComboReady = True

                ' Here LoadAndReport runs after the mode list is rebuilt and ComboReady is True. On
                ' the unlocked path it runs before the rebuild.
                LoadAndReport()
                ' As on the unlocked path, both buttons are disabled right after LoadAndReport.
                GetActionButton().Enabled = False
                ColorButton.Enabled = False

            End If

        End If

    End Sub

End Class
