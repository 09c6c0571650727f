' Runs a word-search screen whose radio buttons (scope, format, mode) decide which inputs are
' usable and which report runs. HandleSearchClick reacts to a control whose Boolean property is
' true: it resets AppState flags, clears the combos, fills TargetCombo from a LIKE query on the
' typed word, and calls UpdateControlStates before and after so control states follow the final
' radio choice. GenerateReport checks those same enabled states. Under ScopeRadioTwo it shows a
' LoadTable result. Otherwise it turns the count matrix from BuildCoMatrix into a square DataTable
' and either shows it or exports it to a file. Shared state lives in AppState: IsLoaded, ReadMode,
' ProbePath, ekz and Messages.
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class MainForm6
    Inherits Form

    ''' <summary>
    ''' Does nothing until AppState.IsLoaded is set. The sender's Boolean property is read by
    ''' late-bound name, so any control exposing that property can call this handler; if the sender
    ''' lacks it, CallByName throws at run time.
    ''' </summary>
    Private Sub HandleSearchClick(sender As Object, e As EventArgs)

        If AppState.IsLoaded = False Then Exit Sub
        If CBool(CallByName(sender, StringTable2.GetString(858260624), CallType.Get)) Then
            ' Clears the read mode and pending-update flag before the controls are rebuilt.
            AppState.ReadMode = 0
            AppState.PendingUpdate = False
            If AppState.ReadMode = 1645 Then
                AppState.ReadMode = 0
                Exit Sub
            End If
            ' The numDocInt threshold, later used to zero small matrix cells in GenerateReport,
            ' can be edited only under ScopeRadioOne; MinColLabel stays enabled either way.
            If Me.ScopeRadioOne.Checked Then
                Me.numDocInt.Enabled = True
                Me.MinColLabel.Enabled = True
            Else
                Me.numDocInt.Enabled = False
                Me.MinColLabel.Enabled = True
            End If
            Me.ErrorLabel.Enabled = False
            Me.TargetCombo.Enabled = False
            Me.CaptionLabel.Enabled = False
            Me.SourceCombo.Enabled = False
            Me.TargetCombo.Enabled = False
            Me.SourceCombo.Enabled = False
            Me.TargetCombo.Text = String.Empty
            Me.SourceCombo.Text = String.Empty
            ' Sets the baseline enabled and visible states; the branches below override parts of
            ' them and may leave early.
            UpdateControlStates()
            ' VB's And does not short-circuit, so all three tests run. With a font of 20 points or
            ' more, FormatRadioOne and ScopeRadioTwo are refused: three messages joined by blank
            ' lines are shown, and scope is forced back to ScopeRadioOne with ScopeRadioTwo
            ' disabled.
            If Me.FormatRadioOne.Checked And Me.CancelButton.Font.SizeInPoints >= 20 And Me.ScopeRadioTwo.Checked Then
                Dim srs As String() = {AppState.Messages(285), vbCrLf & vbCrLf, AppState.Messages(390), vbCrLf & vbCrLf, AppState.Messages(962)}
                MsgBox(String.Concat(srs), MsgBoxStyle.Information)
                Me.ScopeRadioTwo.Checked = False
                Me.ScopeRadioTwo.Enabled = False
                Me.ScopeRadioOne.Checked = True
                Exit Sub
            End If
            Me.SourceCombo.Items.Clear()
            Me.SourceCombo.Enabled = False
            ' Both ScopeRadioOne branches that have a format checked return here, so TargetCombo
            ' keeps its items and the word filter below never runs for them.
            If Me.FormatRadioTwo.Checked And Me.ScopeRadioOne.Checked Then
                Me.TbxWordSel.Text = String.Empty
                ' Val returns 0 if FormCountBox holds non-numeric text, like the Val checks in
                ' UpdateControlStates.
                If Me.ModeRadioOne.Checked And Val(Me.FormCountBox.Text) > 5000 Then
                    ' Str puts a leading space before a positive number, so 6000 shows as " 6000"
                    ' inside the brackets.
                    MsgBox("N.word filtering must be < or = than 5000 [here " + Str(Val(Me.FormCountBox.Text)) + " ]")
                    Me.ModeRadioOne.Checked = False
                    Me.ModeRadioTwo.Checked = True
                    Exit Sub
                Else
                    Me.TbxWordSel.Text = String.Empty
                    If AppState.ReadMode = 759 Then
                        Exit Sub
                    End If
                End If
                Exit Sub

            ElseIf Me.FormatRadioOne.Checked And Me.ScopeRadioOne.Checked Then
                Me.TbxWordSel.Text = String.Empty
                ' Same 5000 limit as above, but here mode is switched to ModeRadioTwo without a
                ' message.
                If Me.ModeRadioOne.Checked And Val(Me.FormCountBox.Text) > 5000 Then
                    Me.ModeRadioOne.Checked = False
                    Me.ModeRadioTwo.Checked = True
                End If
                Me.CaptionLabel.Enabled = False
                Me.SourceCombo.Enabled = False
                Exit Sub
            ElseIf Me.ScopeRadioOne.Checked Then
                If Me.FormatRadioTwo.Checked Then
                    Me.TbxWordSel.Enabled = False
                End If
                Me.TargetCombo.Items.Clear()
                Me.TargetCombo.Enabled = False
            End If
            Me.TbxWordSel.Enabled = True
            If Me.TbxWordSel.Text <> String.Empty Then
                Me.TargetCombo.Items.Clear()
                ' Trims the word and doubles single quotes, so text such as o'neil can sit inside
                ' the SQL string literals built next.
                Dim words As String = Trim(Me.TbxWordSel.Text).Replace("'", "''")
                ' Matches a word that starts with the text, or a phrase with a later word starting
                ' with it. With "cat", "catalog" and "big cat" match, but "bobcat" does not.
                AppState.ProbePath = "(a.word LIKE '" + words + "%') OR (a.word LIKE '% " + words + "%')"
                With AppState.QueryTable(AppState.ProbePath)
                    ' Each row's first column becomes one TargetCombo item, in the order the query
                    ' returns them.
                    For _rowIndex = 0 To .Rows.Count - 1
                        ' The first column is converted implicitly to String on assignment.
                        Dim y As String = .Rows(_rowIndex).Item(0)
                        Me.TargetCombo.Items.Add(y)
                    Next _rowIndex
                End With
                ' Refreshes suggestions as if TbxWordSel had raised the event itself, with empty
                ' event data.
                UpdateSuggestions(Me.TbxWordSel, New EventArgs)
            End If
            Me.StemPanel.Enabled = False
            Me.StemmingCBtn.Enabled = False
            Me.SourceCombo.Items.Clear()
        End If
        ' Runs whether or not the sender's property was true, but the early Exit Sub paths above
        ' skip it.
        Me.StemPanel.Enabled = False
        Me.StemmingCBtn.Enabled = False
        UpdateControlStates()
    End Sub

    ''' <summary>
    ''' Sets enabled, visible and text states from the radio buttons. The blocks run in order, so a
    ''' later block can override an earlier one. Example: with FormatRadioOne and ScopeRadioTwo and
    ''' a ValidationCode other than 3, ScopeRadioOne becomes checked; the FormatRadioOne plus
    ''' ScopeRadioOne block then runs in the same pass, and FilterGroup gets Messages(875).
    ''' </summary>
    Private Sub UpdateControlStates()
        ' Whichever count box is active must hold at most 5000 under ScopeRadioOne; otherwise only
        ' a message is shown and no state changes. Val reads non-numeric text as 0, so such text
        ' passes.
        If Me.ScopeRadioOne.Checked And Me.ModeRadioTwo.Checked And Val(Me.LemmaCountBox.Text) > 5000 Then
            MsgBox(StringTable2.GetString(858601869))
        ElseIf Me.ScopeRadioOne.Checked And Me.ModeRadioOne.Checked And Val(Me.FormCountBox.Text) > 5000 Then
            MsgBox(StringTable2.GetString(858601869))
        Else
            ' For FormatRadioTwo with ScopeRadioOne, the word box and both combos end disabled and
            ' the stemming controls enabled. GenerateReport requires exactly this all-disabled
            ' state for that combination.
            If Me.FormatRadioTwo.Checked And Me.ScopeRadioOne.Checked Then
                Me.WarningLabel.Visible = True
                Me.TbxWordSel.Visible = True
                Me.ErrorLabel.Enabled = True
                Me.TargetCombo.Enabled = True

                Me.TargetCombo.Enabled = False
                Me.CaptionLabel.Enabled = False
                Me.SourceCombo.Enabled = False
                Me.TbxWordSel.Enabled = False

                Me.StemPanel.Enabled = True
                Me.StemmingCBtn.Enabled = True
            End If
            If Me.FormatRadioTwo.Checked And Me.ScopeRadioTwo.Checked Then
                Me.WarningLabel.Visible = True
                Me.TbxWordSel.Visible = True
                Me.TbxWordSel.Enabled = True
                Me.WarningLabel.Text = AppState.Messages(1152)
                Me.ErrorLabel.Enabled = False
                Me.TargetCombo.Enabled = False
                Me.TargetCombo.Enabled = False

                Me.CaptionLabel.Enabled = False
                Me.SourceCombo.Enabled = False
            End If

            If Me.FormatRadioOne.Checked And Me.ScopeRadioTwo.Checked Then
                ' The FormatRadioOne with ScopeRadioTwo layout is allowed only when ValidationCode
                ' is 3; otherwise scope falls back to ScopeRadioOne.
                If AppState.ValidationCode = 3 Then
                    Me.WarningLabel.Visible = True
                    Me.TbxWordSel.Visible = True
                    Me.TbxWordSel.Enabled = True

                    Me.ErrorLabel.Enabled = True
                    Me.TargetCombo.Enabled = True
                    Me.CaptionLabel.Enabled = True
                    Me.SourceCombo.Enabled = True

                    Me.WarningLabel.Text = AppState.Messages(1159)
                    Me.ErrorLabel.Text = UCase(AppState.Messages(979))
                    Me.CaptionLabel.Text = AppState.Messages(1152)
                    Me.TargetCombo.Enabled = False
                    Me.SourceCombo.Enabled = False
                Else
                    Me.ScopeRadioOne.Checked = True
                End If
            End If


            If Me.FormatRadioOne.Checked And Me.ScopeRadioOne.Checked Then
                Me.WarningLabel.Visible = True
                Me.TbxWordSel.Visible = True
                Me.TbxWordSel.Enabled = True
                Me.CaptionLabel.Enabled = False
                Me.SourceCombo.Enabled = False

                Me.WarningLabel.Text = AppState.Messages(1159)
                Me.ErrorLabel.Text = UCase(AppState.Messages(979))

                Me.ErrorLabel.Enabled = True
                Me.TargetCombo.Enabled = True
            End If

            If Me.ScopeRadioOne.Checked Then
                Me.FilterGroup.Text = AppState.Messages(875)
            Else
                Me.FilterGroup.Text = AppState.Messages(877)
            End If

            ' The mode decides which of the two count boxes can be edited, and the other is
            ' locked.
            If Me.ModeRadioOne.Checked Then
                Me.LemmaCountBox.Enabled = False
                Me.FormCountBox.Enabled = True
            Else
                Me.LemmaCountBox.Enabled = True
                Me.FormCountBox.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both the toolbar button and ExecuteButton run this. Each branch validates inputs against the
    ''' states UpdateControlStates set, picks a dotType from format and mode, stores the query
    ''' context in AppState.ekz, and then builds a report.
    ''' </summary>
    Private Sub GenerateReport(sender As Object, e As EventArgs) Handles ExecuteButton.Click, ToolStripButton1.Click
        Dim coMatrix(,) As Long
        Dim pairCount As Long
        Dim dotType As String = Nothing
        Dim wordTable As New DataTable

        If Me.ScopeRadioTwo.Checked Then

            If Me.FormatRadioTwo.Checked Then
                ' VB's Or does not short-circuit; the report needs the word box enabled and not
                ' empty.
                If Not Me.TbxWordSel.Enabled Or Me.TbxWordSel.Text = String.Empty Then
                    MsgBox(StringTable2.GetString(858601595))
                    Me.StemPanel.Enabled = False
                    Me.StemmingCBtn.Enabled = False
                    Exit Sub
                End If
                If Me.ModeRadioTwo.Checked Then
                    dotType = StringTable2.GetString(858328033)
                Else
                    dotType = StringTable2.GetString(858328041)
                End If
                ' Word-only reports clear ekz(1); the branch below instead fills ekz(1) to ekz(3)
                ' with a fixed tag, the word and the target.
                AppState.ekz(1) = String.Empty
            Else
                If Not Me.TbxWordSel.Enabled Or Not Me.TargetCombo.Enabled Or Not Me.SourceCombo.Enabled Then
                    MsgBox(StringTable2.GetString(858601595))
                    Me.StemPanel.Enabled = False
                    Me.StemmingCBtn.Enabled = False
                    Exit Sub
                End If
                If Me.TbxWordSel.Text = String.Empty Or Me.TargetCombo.Text = String.Empty Or Me.SourceCombo.Text = String.Empty Then
                    MsgBox(StringTable2.GetString(858601595))
                    Me.StemPanel.Enabled = False
                    Me.StemmingCBtn.Enabled = False
                    Exit Sub
                End If
                If Me.ModeRadioTwo.Checked Then
                    dotType = StringTable2.GetString(858261368)
                Else
                    dotType = StringTable2.GetString(858601531)
                End If
                AppState.ekz(1) = StringTable2.GetString(858601475)
                AppState.ekz(2) = Me.TbxWordSel.Text
                AppState.ekz(3) = Me.TargetCombo.Text
            End If

            Dim wordText As String = Me.TbxWordSel.Text
            Dim srtType As String = Me.TargetCombo.Text
            Dim addType As String = Me.SourceCombo.Text
            ' LoadTable receives the word, target and source selections plus the chosen dotType.
            Dim resultTable As DataTable = Me.LoadTable(wordText, srtType, addType, dotType)
            ' A bound DataGridView refuses Rows.Clear, so the source is unbound first. The grid
            ' stays hidden while columns are rebuilt.
            Me.ResultsGrid.DataSource = Nothing
            Me.ResultsGrid.Rows.Clear()
            Me.ResultsGrid.Visible = False
            Me.ResultsGrid.DataSource = resultTable
            Me.ResultsGrid.Columns(0).HeaderCell.Value = StringTable2.GetString(858601491)
            Me.ResultsGrid.Columns(0).Width = 250
            Dim columnIndex As Integer
            ' Column 0 holds the wide, frozen label column that stays visible when scrolling
            ' sideways; the other columns are right-aligned.
            For columnIndex = 1 To Me.ResultsGrid.Columns.Count - 1
                Me.ResultsGrid.Columns(columnIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Next
            Me.ResultsGrid.Columns(0).Frozen = True
            AppState.ColorizeZScoreCells(Me.ResultsGrid)
            Me.ResultsGrid.Visible = True
            Me.ResultsGrid.Refresh()
            ' Both dotTypes tested here come from ModeRadioOne, so that mode writes the row count
            ' to FormCountBox and ModeRadioTwo writes it to LemmaCountBox.
            If dotType = StringTable2.GetString(858328041) Or dotType = StringTable2.GetString(858601531) Then
                Me.FormCountBox.Text = CStr(Me.ResultsGrid.Rows.Count)
            Else
                Me.LemmaCountBox.Text = CStr(Me.ResultsGrid.Rows.Count)
            End If
            ' Selects the first cell automatically only when data is loaded and the grid has fewer
            ' than 25 columns.
            If AppState.IsLoaded And Me.ResultsGrid.Columns.Count < 25 Then
                Dim cellArgs As New DataGridViewCellEventArgs(0, 0)
                Me.HandleGridCellClick(Me, cellArgs)
            End If

        Else
            If Me.FormatRadioTwo.Checked Then
                ' Unlike the other checks, this one proceeds only when all three inputs are
                ' disabled, which is the layout UpdateControlStates sets for FormatRadioTwo with
                ' ScopeRadioOne.
                If Me.TbxWordSel.Enabled Or Me.TargetCombo.Enabled Or Me.SourceCombo.Enabled Then
                    MsgBox(StringTable2.GetString(858601595))
                    Me.StemPanel.Enabled = False
                    Me.StemmingCBtn.Enabled = False
                    Exit Sub
                End If
                If Me.ModeRadioTwo.Checked Then
                    dotType = StringTable2.GetString(858601500)
                Else
                    dotType = StringTable2.GetString(858668133)
                End If
                AppState.ekz(1) = String.Empty
            Else
                If Not Me.TbxWordSel.Enabled Or Not Me.TargetCombo.Enabled Then
                    MsgBox(StringTable2.GetString(858601595))
                    Me.StemPanel.Enabled = False
                    Exit Sub
                End If
                If Me.TbxWordSel.Text = String.Empty Or Me.TargetCombo.Text = String.Empty Then
                    MsgBox(StringTable2.GetString(858601595))
                    Me.StemPanel.Enabled = False
                    Me.StemmingCBtn.Enabled = False
                    Exit Sub
                End If
                If Me.ModeRadioTwo.Checked Then
                    dotType = StringTable2.GetString(858601700)
                Else
                    dotType = StringTable2.GetString(858601708)
                End If
                AppState.ekz(1) = StringTable2.GetString(858601475)
                AppState.ekz(2) = Me.TbxWordSel.Text
                AppState.ekz(3) = Me.TargetCombo.Text
            End If

            Dim x As String = Me.TbxWordSel.Text
            Dim y As String = Me.TargetCombo.Text
            ' The step is recorded before the matrix is built.
            Dim stepName As String = StringTable2.GetString(858434705)
            AppState.RecordStep(stepName)
            ' coMatrix and pairCount are declared without values here and read below. The matrix
            ' is read from index 1, one row and one column per wordTable row.
            Me.BuildCoMatrix(x, y, dotType, coMatrix, pairCount)
            ' The ModeRadioOne dotTypes choose one label query and the ModeRadioTwo dotTypes
            ' choose the other.
            If dotType = StringTable2.GetString(858668133) Or dotType = StringTable2.GetString(858601708) Then
                AppState.ProbePath = StringTable2.GetString(858601716)
            Else
                AppState.ProbePath = StringTable2.GetString(858602286)
            End If

            wordTable = AppState.QueryTable(AppState.ProbePath)
            ' A VB array bound is its upper index, so this holds Rows.Count + 1 slots and the last
            ' stays Nothing. Label i matches matrix index i + 1.
            Dim elenco(wordTable.Rows.Count) As String
            For _rowIndex = 0 To wordTable.Rows.Count - 1
                ' DataTable column names must be distinct. A label already in the list gets a
                ' fixed suffix, so a second row labelled "red" becomes "red" plus that suffix.
                If elenco.Contains(CStr(LabelOf(wordTable.Rows(_rowIndex)(0)))) Then
                    elenco(_rowIndex) = CStr(LabelOf(wordTable.Rows(_rowIndex)(0)) + StringTable2.GetString(858602054))
                Else
                    elenco(_rowIndex) = CStr(LabelOf(wordTable.Rows(_rowIndex)(0)))
                End If
            Next

            Dim dataTB As New DataTable
            Dim dttColumn As DataColumn
            Dim dttRow As DataRow
            ' The label column's name is the same string used as the header in the LoadTable path.
            dataTB.Columns.Add(StringTable2.GetString(858601491))
            For _rowIndex = 0 To wordTable.Rows.Count - 1
                dttColumn = New DataColumn
                dttColumn.ColumnName = elenco(_rowIndex)
                dataTB.Columns.Add(dttColumn)
            Next
            For _rowIndex = 0 To wordTable.Rows.Count - 1
                dttRow = dataTB.NewRow
                dttRow(StringTable2.GetString(858601491)) = elenco(_rowIndex)
                For _colIndex = 0 To wordTable.Rows.Count - 1
                    ' Cells below the numDocInt threshold are stored as 0. With a threshold of 3,
                    ' a count of 2 shows 0 and a count of 5 shows 5.
                    If coMatrix(_rowIndex + 1, _colIndex + 1) >= Me.numDocInt.Value Then
                        dttRow(elenco(_colIndex)) = coMatrix(_rowIndex + 1, _colIndex + 1)
                    Else
                        dttRow(elenco(_colIndex)) = 0
                    End If
                Next
                dataTB.Rows.Add(dttRow)
            Next

            ' Above 300 pairs the matrix is not shown; the user is asked to export it, and
            ' answering No ends the report with nothing displayed.
            If pairCount > 300 Then
                Dim srs As String() = {StringTable2.GetString(858602063), Str(pairCount), StringTable2.GetString(858602035), Str(Me.numDocInt.Value), StringTable2.GetString(858602156)}
                ' MsgBox returns a MsgBoxResult, kept here as a Short and compared with Yes.
                Dim answer As Short = MsgBox(String.Concat(srs), MsgBoxStyle.YesNo Or MsgBoxStyle.Information)
                If Not answer = MsgBoxResult.Yes Then
                    Exit Sub
                End If
                ' Using disposes the dialog on every exit path, including the early Exit Sub.
                Using saveDialog As New SaveFileDialog
                Dim defaultName As String = StringTable2.GetString(858412929)
                saveDialog.FileName = defaultName
                saveDialog.Filter = StringTable2.GetString(858602135)
                saveDialog.Title = StringTable2.GetString(858602863)
                saveDialog.InitialDirectory = AppState.DefaultExportFolder
                ' Cancelling the dialog, or confirming an empty file name, ends the report without
                ' writing.
                If Not saveDialog.ShowDialog() = DialogResult.OK Or saveDialog.FileName = String.Empty Then
                    Exit Sub
                End If
                ' Only the header, message and progress indicator are shown. Refresh paints the
                ' form before the write starts on the same thread.
                FormHost.Forms.ProgressForm.Text = AppState.Messages(1110)
                FormHost.Forms.ProgressForm.InfoLabel.Visible = False
                FormHost.Forms.ProgressForm.HeaderLabel.Text = UCase(AppState.Messages(1531))
                FormHost.Forms.ProgressForm.MessageLabel.Text = UCase(AppState.Messages(219))
                FormHost.Forms.ProgressForm.HeaderLabel.Visible = True
                FormHost.Forms.ProgressForm.MessageLabel.Visible = True
                FormHost.Forms.ProgressForm.FirstOption.Visible = False
                FormHost.Forms.ProgressForm.SecondOption.Visible = False
                FormHost.Forms.ProgressForm.ThirdOption.Visible = False
                FormHost.Forms.ProgressForm.OkButton.Visible = False
                FormHost.Forms.ProgressForm.ProgressIndicator.Visible = True
                FormHost.Forms.ProgressForm.Show()
                FormHost.Forms.ProgressForm.Refresh()
                Dim sheetName As String = StringTable2.GetString(858433538)
                Dim errorText As String = AppState.Messages(1744) + StringTable2.GetString(858433548)
                ' The progress form is closed on both outcomes; on failure the same text passed as
                ' errorText is shown.
                If AppState.WriteTableToFile(saveDialog.FileName, dataTB, sheetName, errorText) Then
                    FormHost.Forms.ProgressForm.Close()
                    MsgBox(AppState.Messages(1709))
                Else
                    FormHost.Forms.ProgressForm.Close()
                    MsgBox(AppState.Messages(1744) + StringTable2.GetString(858433548))
                End If
                End Using
            Else
                ' At 300 pairs or fewer the matrix is shown in the grid, again unbinding before
                ' Rows.Clear.
                Me.ResultsGrid.DataSource = Nothing
                Me.ResultsGrid.Rows.Clear()
                Me.ResultsGrid.Visible = False
                Me.ResultsGrid.DataSource = dataTB
                Me.ResultsGrid.Columns(0).Width = 250
                Dim gridColumn As Integer
                For gridColumn = 1 To Me.ResultsGrid.Columns.Count - 1
                    Me.ResultsGrid.Columns(gridColumn).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Next
                Me.ResultsGrid.Columns(0).Frozen = True
                Me.ResultsGrid.Visible = True
                Me.ResultsGrid.Refresh()
                ' As above, the ModeRadioOne dotTypes write the row count to FormCountBox and the
                ' others to LemmaCountBox.
                If dotType = StringTable2.GetString(858668133) Or dotType = StringTable2.GetString(858601708) Then
                    Me.FormCountBox.Text = CStr(Me.ResultsGrid.Rows.Count)
                Else
                    Me.LemmaCountBox.Text = CStr(Me.ResultsGrid.Rows.Count)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Calls a shared member of Strings, found by the name in StringTable2, with value as its only
    ''' argument. The call target is Nothing because the member is shared, and the result comes back
    ''' untyped.
    ''' </summary>
    Private Function LabelOf(value As Object) As Object
        Return NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {value}, Nothing, Nothing, Nothing)
    End Function

End Class
