' Responds to four buttons on a Windows form and drives reporting, charting and import work
' through the shared AppState object, whose ekz array, ReadMode, ProbePath and ProbeLength carry
' values between this code and the modal forms it opens. Most paths build named database tables
' with ExecuteSql, QueryTable and SaveTable, show a modal form, and then drop those tables once it
' closes, so the tables exist only while that form is open. Modal dialogs report their choice by
' setting AppState.ReadMode, which the caller reads right after ShowDialog returns. ProbePath is
' reused as a buffer for each SQL statement or query text before the call that takes it. Text for
' messages, table names and SQL comes from StringTable2.GetText and AppState.Messages by number.
Partial Friend NotInheritable Class MainForm10
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Exits at once unless AppState.IsReady is set. It then takes one of three routes: ViewMode 3
    ''' picks an action from ThemeComboBox.Text; a theme equal to a composed message builds a chart;
    ''' anything else loads query data, builds a matrix and opens a gallery or chart form.
    ''' </summary>
    Private Sub OnRunClick(ByVal e As Object, ByVal [as] As System.EventArgs) Handles ApplyButton.Click

        If AppState.IsReady = False Then
            Exit Sub
        End If

        '-----------------------------------------------------------------------------------------------------------------------
        If AppState.ViewMode = 3 Then
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Dim selection As String = ThemeComboBox.Text

            If selection = AppState.Messages(363) Then
                ' _chartType is assigned before the load call. Values 2 and 3 both go to
                ' ReloadChart and differ only in this field.
                _chartType = 1
                LoadChartData()

            ElseIf selection = UCase(SortCombo.Text) Then
                _chartType = 2
                ReloadChart()

            ElseIf selection = UCase(AppState.Messages(322)) Then
                _chartType = 3
                ReloadChart()

            ElseIf selection = UCase(AppState.Messages(796)) Then
                ' _loadStage is assigned before the call. The two RenderChart branches differ only
                ' in this value, 1 or 2.
                _loadStage = 1
                RenderChart()

            ElseIf selection = UCase(AppState.Messages(890)) Then
                _loadStage = 2
                RenderChart()

            ElseIf selection = UCase(StringTable2.GetText(858425909)) Then
                ' This branch and the next two drop the same table and then set SortAscending
                ' before building. They differ only in the flag (True, True, False) and in calling
                ' BuildGraph or ExportToFile.
                Dim tableName As String = StringTable2.GetText(858426811)
                AppState.DropTable(tableName)
                AppState.SortAscending = True
                BuildGraph()

            ElseIf selection = UCase(StringTable2.GetText(858425867)) Then
                Dim tableName As String = StringTable2.GetText(858426811)
                AppState.DropTable(tableName)
                AppState.SortAscending = True
                ExportToFile()

            ElseIf selection = _labels(15) Then
                Dim tableName As String = StringTable2.GetText(858426811)
                AppState.DropTable(tableName)
                AppState.SortAscending = False
                BuildGraph()

            ElseIf selection = AppState.Messages(1309) Then
                If AppState.ViewMode = 3 Then
                    Dim tableName As String = StringTable2.GetText(858405609)
                    AppState.DropTable(tableName)
                    AppState.ProbePath = StringTable2.GetText(858426761)
                    ' ProbeLength is reset to 0 before CountRows, and the value read afterwards
                    ' decides whether to go on. For example, a count of 49 shows the message with
                    ' Str(49), which is " 49" with a leading space, and the handler exits. Exiting
                    ' there leaves the wait cursor and SpacerPanel as they were.
                    AppState.ProbeLength = 0
                    AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)

                    If AppState.ProbeLength < 50 Then
                        MsgBox(StringTable2.GetText(858426481) & Str(AppState.ProbeLength) & StringTable2.GetText(858426418))
                        Exit Sub
                    End If

                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    tableName = StringTable2.GetText(858426429)
                    ' RunAnalysis runs only when the named table is missing. An existing table is
                    ' used as it stands by RefreshResultsGrid.
                    If Not AppState.TableExists(tableName) Then
                        ReportBuilder.RunAnalysis()
                    End If

                    RefreshResultsGrid()

                    System.Windows.Forms.Cursor.Current = Cursors.Default
                End If
            Else
                _chartType = 1
                LoadChartData()

            End If

            ' Reached by every ViewMode 3 branch that does not exit early: the spacer is shown and
            ' the cursor restored.
            SpacerPanel.Visible = True

            System.Windows.Forms.Cursor.Current = Cursors.Default

            '-----------------------------------------------------------------------------------------------------------------------
        ElseIf Not AppState.IsReady Then
            Exit Sub

        ElseIf ThemeComboBox.Text = AppState.Messages(595) & StringTable2.GetText(858426080) Then

            ' Taken when the theme text equals Messages(595) joined to a string table entry. The
            ' chart is built and the records grid is hidden.
            BuildChart()
            RecordsGrid.Visible = False
            SpacerPanel.Visible = True

            '-----------------------------------------------------------------------------------------------------------------------
        Else
            ' These locals are handed to DataProcessor.BuildMatrix together with flag. values
            ' starts as a one-element array.
            Dim matrix(,) As Single
            Dim rowLabels() As String
            Dim count As Integer
            Dim values(0) As Single
            ' ValueLabel gets the same string table entry that is later passed to BuildMatrix as
            ' its table name.
            AppState.ValueLabel = StringTable2.GetText(858493794)
            Dim flag As Boolean = False
            Dim cancelled As Boolean = False
            Dim header As String = String.Empty
            Dim tableName As String

            ' Reads the header of the first grid column. The DataGridView column collection throws
            ' if the grid has no columns.
            header = RecordsGrid.Columns(0).HeaderText.ToString

            ' The Yes/No confirmation is asked only when the grid is visible with that header and
            ' the two combo conditions hold. Answering No leaves before any table or AppState
            ' value is changed.
            If RecordsGrid.Visible And header = StringTable2.GetText(858474244) Then
                If FilterComboBox.Text = StatusText And SortComboBox.Text <> AppState.Messages(1309) Then
                    Dim answer As Short = MsgBox(StringTable2.GetText(858493800) & AppState.ekz(2) & StringTable2.GetText(858493713), MsgBoxStyle.YesNo, StringTable2.GetText(858396743))
                    If answer = MsgBoxResult.No Then
                        cancelled = True
                        Exit Sub
                    End If
                End If
            End If

            ' Chooses between the two matrix paths. This one needs TypeComboBox to show StatusText
            ' and a theme other than Messages(1309). Every other case, including a theme equal to
            ' Messages(1309), goes to the Else path.
            If TypeComboBox.Text = StatusText And ThemeComboBox.Text <> AppState.Messages(1309) And Not cancelled Then
                ' ekz(2) is saved here and restored only at the end of this branch. The early
                ' exits below leave whatever InputForm or BuildRowNumberedGrid put there.
                Dim savedFilter As String = AppState.ekz(2)
                Dim contextTable As String = StringTable2.GetText(858435051)
                ' The input steps run only when the context table does not exist. InputForm is
                ' shown only if ekz(2) is empty and the grid is hidden. If ekz(2) is still empty
                ' afterwards, ReadMode is cleared and the handler stops.
                If Not AppState.TableExists(contextTable) Then

                    If AppState.ekz(2) = String.Empty And Not RecordsGrid.Visible Then
                        Dim input As New InputForm
                        input.ShowDialog()
                    End If

                    If AppState.ekz(2) = String.Empty Then
                        AppState.ReadMode = 0
                        Exit Sub
                    End If

                    BuildRowNumberedGrid()

                End If

                Dim queryResult As String = Nothing
                ' PrepareTable is given QueryText before QueryTable reads the same text, so the
                ' preparation runs before the query.
                AppState.PrepareTable(AppState.QueryText, queryResult)

                Dim elw As System.Data.DataTable
                elw = AppState.QueryTable(AppState.QueryText)

                ' The matrix needs at least four columns in the query result. A result with three
                ' or fewer stops here with a message.
                If elw.Columns.Count < 4 Then
                    MsgBox(StringTable2.GetText(858493724), MsgBoxStyle.OkOnly)
                    Exit Sub
                End If

                ' Every DBNull cell from column 1 onward becomes 0. Column 0 is left as it is. For
                ' example, a row holding (label, DBNull, 3) becomes (label, 0, 3). The loop
                ' counters are class fields, so they keep their last values after the loop.
                For _rowIndex = 0 To elw.Rows.Count - 1
                    For _columnIndex = 1 To elw.Columns.Count - 1
                        If IsDBNull(elw.Rows(_rowIndex).Item(_columnIndex)) Then
                            elw.Rows(_rowIndex).Item(_columnIndex) = 0
                        End If
                    Next _columnIndex
                Next _rowIndex

                '-----------------------------------------------------------------------------------------
                Dim elz As System.Data.DataTable
                elz = New System.Data.DataTable
                ' elz is a copy of the zero-filled table, and that copy is what BuildMatrix
                ' receives.
                elz = elw.Copy()

                AppState.ProbePath = StringTable2.GetText(858493836)
                Dim ema As System.Data.DataTable = AppState.QueryTable(AppState.ProbePath)

                ' ColumnNames is sized to the column count of the second query, but only indices 1
                ' and up are filled. With 5 columns, slots 1 to 4 get names and slot 0 stays
                ' unset.
                ReDim AppState.ColumnNames(ema.Columns.Count - 1)
                For _rowIndex = 1 To ema.Columns.Count - 1
                    AppState.ColumnNames(_rowIndex) = ema.Columns(_rowIndex).ColumnName
                Next

                '-----------------------------------------------------------------------------------------
                AppState.DropTable(StringTable2.GetText(858431817))
                ' The table named by 858431817 was just dropped. A statement runs, a query reads
                ' rows, and SaveTable stores those rows under that same name.
                AppState.ProbePath = StringTable2.GetText(858496606)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetText(858496719)
                Dim elx As System.Data.DataTable = AppState.QueryTable(AppState.ProbePath)
                Dim eme As String = StringTable2.GetText(858431817)
                AppState.SaveTable(elx, eme)

                AppState.ProbePath = StringTable2.GetText(858496664)
                Dim elm As System.Data.DataTable = AppState.QueryTable(AppState.ProbePath)

                ' Each of the three following pairs drops a table and then runs the statement that
                ' goes with it. The same three tables and 858431817 are dropped again after the
                ' gallery closes, so they live only while it is open.
                tableName = StringTable2.GetText(858435292)
                AppState.DropTable(tableName)

                AppState.ProbePath = StringTable2.GetText(858493406)
                AppState.ExecuteSql(AppState.ProbePath)

                tableName = StringTable2.GetText(858493047)
                AppState.DropTable(tableName)

                AppState.ProbePath = StringTable2.GetText(858493001)
                AppState.ExecuteSql(AppState.ProbePath)

                tableName = StringTable2.GetText(858493158)
                AppState.DropTable(tableName)

                AppState.ProbePath = StringTable2.GetText(858493130)
                AppState.ExecuteSql(AppState.ProbePath)
                '-----------------------------------------------------------------------------------------
                Dim rowCount As Integer = elm.Rows.Count
                ' BinCount and GroupMode are set only for BuildMatrix and the gallery, and both
                ' are reset once the gallery closes. Assigning Nothing gives the default value of
                ' the field's type.
                AppState.BinCount = 13
                AppState.GroupMode = True
                tableName = StringTable2.GetText(858493794)
                DataProcessor.BuildMatrix(elz, matrix, rowLabels, count, values, tableName, flag)
                AppState.IsFiltered = False
                '------------------------------------------------------------------------------------------
                Dim gallery As New GalleryForm
                gallery.ShowDialog()
                ' ViewMode is copied from ReportType only after the modal gallery returns.
                AppState.ViewMode = AppState.ReportType
                AppState.BinCount = Nothing
                AppState.IsReady = True
                AppState.GroupMode = False
                tableName = StringTable2.GetText(858431817)
                AppState.DropTable(tableName)

                tableName = StringTable2.GetText(858435292)
                AppState.DropTable(tableName)

                tableName = StringTable2.GetText(858493047)
                AppState.DropTable(tableName)

                tableName = StringTable2.GetText(858493158)
                AppState.DropTable(tableName)

                '-----------------------------------------------------------------------------------------
                AppState.ekz(2) = savedFilter
                '-----------------------------------------------------------------------------------------
            Else
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

                AppState.DropTable(StringTable2.GetText(858431817))
                AppState.ProbePath = StringTable2.GetText(858496606)
                AppState.ExecuteSql(AppState.ProbePath)

                AppState.ProbePath = StringTable2.GetText(858496719)
                Dim elx As System.Data.DataTable = AppState.QueryTable(AppState.ProbePath)
                Dim eme As String = StringTable2.GetText(858431817)
                AppState.SaveTable(elx, eme)

                AppState.ProbePath = StringTable2.GetText(858496664)
                Dim elm As System.Data.DataTable = AppState.QueryTable(AppState.ProbePath)

                Dim rowCount As Integer = elm.Rows.Count

                ' Drops the context table checked by the first path, then runs a statement before
                ' the query is prepared.
                AppState.DropTable(StringTable2.GetText(858435051))
                AppState.ProbePath = StringTable2.GetText(858493267)
                AppState.ExecuteSql(AppState.ProbePath)

                Dim queryResult As String = Nothing
                AppState.PrepareTable(AppState.QueryText, queryResult)
                Dim elw As System.Data.DataTable
                elw = AppState.QueryTable(AppState.QueryText)

                ' Convert.ToString returns an empty string for DBNull as well as for empty text,
                ' so this test zero-fills both kinds of cell, from column 1 onward.
                For _rowIndex = 0 To elw.Rows.Count - 1
                    For _columnIndex = 1 To elw.Columns.Count - 1
                        If Convert.ToString(elw.Rows(_rowIndex).Item(_columnIndex)) = String.Empty Then
                            elw.Rows(_rowIndex).Item(_columnIndex) = 0
                        End If
                    Next _columnIndex
                Next _rowIndex

                ' With this theme the matrix and gallery are skipped. Every route through this
                ' block ends in Exit Sub.
                If ThemeComboBox.Text = AppState.Messages(1309) Then
                    ' A non-empty _selectedName overrides ekz(4). If ekz(4) is still
                    ' empty, the options dialog is skipped and the charts open directly.
                    If Not _selectedName = String.Empty Then
                        AppState.ekz(4) = _selectedName
                    End If

                    If Not AppState.ekz(4) = String.Empty Then
                        ' ReadMode is set to 544 before OptionsDialog2 opens, and the dialog's
                        ' choice comes back in it: 3 closes the dialog, 1 opens the
                        ' dendrogram, 2 opens the charts. Any other value just leaves.
                        AppState.ReadMode = 544
                        Dim options As New OptionsDialog2
                        options.ShowDialog()

                        If AppState.ReadMode = 3 Then
                            AppState.ReadMode = 0
                            ' My.Forms.OptionsDialog2 is the form's default instance, not the
                            ' local options object that was shown.
                            My.Forms.OptionsDialog2.Close()
                            Exit Sub

                        ElseIf AppState.ReadMode = 1 Then
                            ' ReadMode is cleared and then set to 341 while ExportForm is open,
                            ' together with DendroMode, ekz(7) and DendroLevel 4. All four are
                            ' reset once the form closes.
                            AppState.ReadMode = 0
                            AppState.DendroMode = True
                            AppState.ekz(7) = StringTable2.GetText(858391784)
                            AppState.ReadMode = 341
                            AppState.DendroLevel = 4
                            tableName = StringTable2.GetText(858405609)
                            AppState.DropTable(tableName)
                            Dim dendro As GalleFen.ExportForm = New GalleFen.ExportForm()
                            dendro.ShowDialog()
                            AppState.DendroLevel = 0
                            AppState.ekz(7) = String.Empty
                            AppState.DendroMode = False
                            AppState.ReadMode = 0

                            ' After the dendrogram closes, three tables are dropped and ekz(19) is
                            ' cleared before FinishAnalysis runs.
                            tableName = StringTable2.GetText(858405609)
                            AppState.DropTable(tableName)
                            tableName = StringTable2.GetText(858493521)
                            AppState.DropTable(tableName)
                            tableName = StringTable2.GetText(858429046)
                            AppState.DropTable(tableName)
                            AppState.ekz(19) = String.Empty

                            ReportBuilder.FinishAnalysis()

                        ElseIf AppState.ReadMode = 2 Then
                            AppState.ReadMode = 0
                            ' ekz(12) is set before FormTabCharts opens. After it closes,
                            ' ChartIndex returns to 0, two tables are dropped and IsReady is set
                            ' again.
                            AppState.ekz(12) = StringTable2.GetText(858493390)
                            Dim charts As GalleFen.FormTabCharts = New GalleFen.FormTabCharts()
                            charts.ShowDialog()
                            AppState.ChartIndex = 0

                            tableName = StringTable2.GetText(858435051)
                            AppState.DropTable(tableName)
                            tableName = StringTable2.GetText(858406051)
                            AppState.DropTable(tableName)
                            AppState.IsReady = True
                        End If

                        ' Every ReadMode outcome ends the handler here, including values other
                        ' than 1, 2 and 3.
                        Exit Sub
                    End If

                    ' Runs the same chart sequence as the ReadMode 2 branch when no name is in
                    ' ekz(4).
                    AppState.ekz(12) = StringTable2.GetText(858493390)
                    Dim chartForm As GalleFen.FormTabCharts = New GalleFen.FormTabCharts()
                    chartForm.ShowDialog()
                    AppState.ChartIndex = 0

                    tableName = StringTable2.GetText(858435051)
                    AppState.DropTable(tableName)
                    tableName = StringTable2.GetText(858406051)
                    AppState.DropTable(tableName)

                    AppState.IsReady = True

                    Exit Sub
                End If

                ' These are the same three drop-and-execute pairs as in the first path, followed
                ' by dropping the context table after elw has been loaded.
                AppState.DropTable(StringTable2.GetText(858435292))
                AppState.ProbePath = StringTable2.GetText(858493406)
                AppState.ExecuteSql(AppState.ProbePath)

                AppState.DropTable(StringTable2.GetText(858493047))
                AppState.ProbePath = StringTable2.GetText(858493001)
                AppState.ExecuteSql(AppState.ProbePath)

                AppState.DropTable(StringTable2.GetText(858493158))
                AppState.ProbePath = StringTable2.GetText(858493130)
                AppState.ExecuteSql(AppState.ProbePath)

                AppState.DropTable(StringTable2.GetText(858435051))

                ' This path takes the column names from elw, the data table itself, and again
                ' fills only indices 1 and up.
                ReDim AppState.ColumnNames(elw.Columns.Count - 1)
                For _rowIndex = 1 To elw.Columns.Count - 1
                    AppState.ColumnNames(_rowIndex) = elw.Columns(_rowIndex).ColumnName
                Next

                '--------------------------------------------------------------------------------------------------------
                AppState.BinCount = 13
                Dim elz As System.Data.DataTable
                elz = New System.Data.DataTable
                elz = elw.Copy()
                '-----------------------------------------------------------------------------------------
                AppState.elr(16) = 1
                tableName = StringTable2.GetText(858493794)
                DataProcessor.BuildMatrix(elz, matrix, rowLabels, count, values, tableName, flag)
                AppState.elr(16) = 0
                AppState.IsFiltered = False
                Dim gallery As New GalleryForm
                gallery.ShowDialog()
                AppState.ViewMode = AppState.ReportType
                AppState.BinCount = Nothing
                ' Drops the four working tables after the gallery closes. The context table was
                ' already dropped before the matrix was built.
                AppState.DropTable(StringTable2.GetText(858431817))
                AppState.DropTable(StringTable2.GetText(858435292))
                AppState.DropTable(StringTable2.GetText(858493047))
                AppState.DropTable(StringTable2.GetText(858493158))

                AppState.IsReady = True

            End If
        End If
    End Sub

    '------------------------------------------------------------------------------   Print
    Private Sub ShowReportDialog(ByVal e As Object, ByVal [as] As System.EventArgs) Handles PrintButton.Click
        '------------------------------------------------------------------------------------------
        If GetSecondRadio.Checked Then
            AppState.ekz(1) = AppState.ekz(1)
            If AppState.ekz(1) = String.Empty Then
                ' PrintTitle is built before the print form opens, from ekz(4) when
                ' ekz(1) is empty and otherwise from ekz(3).
                AppState.PrintTitle = StringTable2.GetText(858457331) & UCase(AppState.ProfileName) & StringTable2.GetText(858458087) & AppState.ekz(4)
            Else
                AppState.PrintTitle = StringTable2.GetText(858457331) & UCase(AppState.ProfileName) & StringTable2.GetText(858392945) & AppState.ekz(3) _
                            & StringTable2.GetText(858458087) & AppState.ekz(3)
            End If

            ' ekz(20) is cleared both before and after the print form. PrintState is set to 3
            ' once the form closes.
            AppState.ekz(20) = String.Empty
            FormHost.Forms().PrintForm().ShowDialog()
            AppState.PrintState = 3
            AppState.ekz(20) = String.Empty
        Else
            ShowTableReport(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' If the named table already exists, a message is shown and NextButton is disabled, and this
    ''' handler does not enable it again. Otherwise EditSelectedEntry runs.
    ''' </summary>
    Private Sub OnValidateClick(ByVal e As Object, ByVal [as] As System.EventArgs) Handles NextButton.Click
        '-----------------------------------------------------------------------------------------------
        Dim tableName As String = StringTable2.GetText(858434198)
        If AppState.TableExists(tableName) Then
            MsgBox(StringTable2.GetText(858521477), MsgBoxStyle.OkOnly)
            NextButton.Enabled = False
        Else
            EditSelectedEntry(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Builds a three-option dialog whose first two labels depend on UnitIndex, then either imports
    ''' data or exports, according to the ReadMode the dialog leaves.
    ''' </summary>
    Private Sub ShowResultsDialog(ByVal e As Object, ByVal [as] As System.EventArgs) Handles BackButton.Click

        '------------------------------------------------------------------------------------------
        Dim unitLabel As String = Nothing
        Dim unitTitle As String = Nothing
        '------------------------------------------------------------------------------------------
        Dim unit As Short = AppState.UnitIndex - 1
        Select Case unit
            '------------------------------------------------------------------------------------------
            Case 0
                unitLabel = StringTable2.GetText(858521183)
                unitTitle = StringTable2.GetText(858521128)
                '------------------------------------------------------------------------------------------
            Case 1
                unitLabel = StringTable2.GetText(858521141)
                unitTitle = StringTable2.GetText(858521093)
                '------------------------------------------------------------------------------------------
            Case 2
                unitLabel = StringTable2.GetText(858521109)
                unitTitle = StringTable2.GetText(858521316)
                '------------------------------------------------------------------------------------------
            Case 3
                unitLabel = StringTable2.GetText(858521335)
                unitTitle = StringTable2.GetText(858521286)
                '------------------------------------------------------------------------------------------
        End Select

        ' A new MainForm2 is set up with its header and progress indicator hidden and three
        ' options and OK shown. It opens modally with this form as owner.
        Dim dialog As MainForm2 = New MainForm2
        dialog.Text = UCase(BackButton.Text)
        dialog.HeaderLabel.Visible = False

        dialog.MessageLabel.Text = AppState.Messages(274)
        dialog.MessageLabel.Visible = True
        dialog.InfoLabel.Visible = False

        dialog.FirstOption.Text = UCase(unitLabel)
        dialog.SecondOption.Text = UCase(unitTitle)
        dialog.ThirdOption.Text = AppState.Messages(1255)
        dialog.FirstOption.Visible = True
        dialog.SecondOption.Visible = True
        dialog.ThirdOption.Visible = True
        dialog.OkButton.Visible = True
        dialog.ProgressIndicator.Visible = False
        dialog.ShowDialog(Me)

        ' The dialog reports its choice through ReadMode. 3 closes the dialog, 1 runs the
        ' import below, and any other value goes to the export.
        If AppState.ReadMode = 3 Then
            ' Closes the MainForm2 returned by FormHost, not the local dialog, which has already
            ' closed.
            FormHost.Forms().MainForm2().Close()
        ElseIf AppState.ReadMode = 1 Then
            ' The three working tables are dropped before ImportCsvFile runs. A ValidationCode of
            ' 99 after the import is cleared and ends the handler.
            AppState.DropTable(StringTable2.GetText(858431865))
            AppState.DropTable(StringTable2.GetText(858521297))
            AppState.DropTable(StringTable2.GetText(858521252))
            DataImportModule.ImportCsvFile()
            If AppState.ValidationCode = 99 Then
                AppState.ValidationCode = 0
                Exit Sub
            End If

            '------------------------------------------------------------------------
            AppState.ProbePath = StringTable2.GetText(858521274)
            AppState.ProbeLength = 0
            AppState.ReadScalar(AppState.ProbePath, AppState.ProbeLength)
            Dim recordCount As Short = 0
            AppState.ProbePath = StringTable2.GetText(858517867)
            AppState.ReadCount(AppState.ProbePath, recordCount)
            ' Two counts read after the import must agree. For example, 120 against 118 shows both
            ' numbers in one message, with leading spaces from Str, and drops the import table.
            If AppState.ProbeLength <> recordCount Then
                MsgBox(StringTable2.GetText(858517846) & Str(AppState.ProbeLength) & StringTable2.GetText(858517813) & Str(recordCount) & StringTable2.GetText(858517993), MsgBoxStyle.OkOnly)
                AppState.DropTable(StringTable2.GetText(858431865))
                Exit Sub
            End If

            '------------------------------------------------------------------------
            AppState.ProbePath = StringTable2.GetText(858496380)
            Dim source As System.Data.DataTable = AppState.QueryTable(AppState.ProbePath)

            AppState.DropTable(StringTable2.GetText(858521297))
            AppState.ProbePath = StringTable2.GetText(858517939)
            AppState.ExecuteSql(AppState.ProbePath)
            Dim target As New System.Data.DataTable
            ' Columns added by name only are String columns, so all three values are stored as
            ' text.
            target.Columns.Add(StringTable2.GetText(858424489))
            target.Columns.Add(StringTable2.GetText(858475724))
            target.Columns.Add(StringTable2.GetText(858456159))
            Dim newRow As System.Data.DataRow
            For _rowIndex = 0 To source.Rows.Count - 1
                newRow = target.NewRow
                newRow(StringTable2.GetText(858424489)) = source.Rows(_rowIndex).Item(0)
                newRow(StringTable2.GetText(858475724)) = source.Rows(_rowIndex).Item(1)
                ' The third value is column 2 of the source times 1000, passed to a Math method
                ' whose name comes from the string table and is called by late binding. For
                ' example, 0.25 is passed as 250.
                newRow(StringTable2.GetText(858456159)) = Microsoft.VisualBasic.CompilerServices.NewLateBinding.LateGet(Nothing, GetType(Math), StringTable2.GetText(858496472), New Object() {source.Rows(_rowIndex).Item(2) * 1000}, Nothing, Nothing, Nothing)
                target.Rows.Add(newRow)
            Next _rowIndex
            Dim targetName As String = StringTable2.GetText(858521297)
            ' The rows are saved under the same name that was dropped just before the statement
            ' ran.
            AppState.SaveTable(target, targetName)

            '------------------------------------------------------------------------
            AppState.ProbePath = StringTable2.GetText(858517578)
            AppState.ProbeLength = 0
            AppState.ReadCount(AppState.ProbePath, AppState.ProbeLength)
            recordCount = 0
            AppState.ProbePath = StringTable2.GetText(858517556)
            AppState.ReadCount(AppState.ProbePath, recordCount)
            ' A second pair of counts must match, and then the scalar read below must be 0. Either
            ' failure shows the same message and ends the handler.
            If AppState.ProbeLength <> recordCount Then
                MsgBox(StringTable2.GetText(858517733), MsgBoxStyle.OkOnly)
                AppState.DropTable(StringTable2.GetText(858431865))
                AppState.DropTable(StringTable2.GetText(858431865))
                Exit Sub
            End If

            AppState.ProbePath = StringTable2.GetText(858518358)
            recordCount = 0
            AppState.ReadScalar(AppState.ProbePath, recordCount)
            If recordCount > 0 Then
                MsgBox(StringTable2.GetText(858517733), MsgBoxStyle.OkOnly)
                AppState.DropTable(StringTable2.GetText(858431865))
                AppState.DropTable(StringTable2.GetText(858431865))
                Exit Sub
            End If
            '------------------------------------------------------------------------
            AppState.ProbePath = StringTable2.GetText(858518486)
            AppState.ExecuteSql(AppState.ProbePath)
            '------------------------------------------------------------------------
            AppState.ProbePath = StringTable2.GetText(858518415)
            AppState.ExecuteSql(AppState.ProbePath)
            '------------------------------------------------------------------------
            AppState.DropTable(StringTable2.GetText(858521252))
            AppState.ProbePath = StringTable2.GetText(858518266)
            AppState.ExecuteSql(AppState.ProbePath)
            '------------------------------------------------------------------------
            AppState.ProbePath = StringTable2.GetText(858518852)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetText(858518838)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetText(858518970)
            AppState.ExecuteSql(AppState.ProbePath)

            '------------------------------------------------------------------------------------------
            Dim tempCount As Short = 0
            AppState.ProbePath = StringTable2.GetText(858518602)
            AppState.ReadCount(AppState.ProbePath, tempCount)
            ' If the count is 0, all three working tables are dropped before the handler exits.
            If tempCount = 0 Then
                MsgBox(StringTable2.GetText(858518573), MsgBoxStyle.OkOnly)
                AppState.DropTable(StringTable2.GetText(858431865))
                AppState.DropTable(StringTable2.GetText(858521297))
                AppState.DropTable(StringTable2.GetText(858521252))
                Exit Sub
            End If

            '-------------------------------------------------------------------------------------------
            AppState.ProbePath = StringTable2.GetText(858518743)
            Dim pairs As System.Data.DataTable = AppState.QueryTable(AppState.ProbePath)
            Dim lemma As String
            Dim label As String
            ' Each row gives two values that are quote-doubled by SqlText, upper-cased and placed
            ' into six statements. The first five put the label before the lemma and the last puts
            ' the lemma first. CStr throws on a DBNull cell.
            For _rowIndex = 0 To pairs.Rows.Count - 1
                lemma = SqlText(CStr(pairs.Rows(_rowIndex).Item(0)))
                label = SqlText(CStr(pairs.Rows(_rowIndex).Item(1)))

                AppState.ProbePath = StringTable2.GetText(858518719)
                AppState.ProbePath = AppState.ProbePath & UCase(label)
                AppState.ProbePath = AppState.ProbePath & StringTable2.GetText(858519407)
                AppState.ProbePath = AppState.ProbePath & UCase(lemma)
                AppState.ProbePath = AppState.ProbePath & StringTable2.GetText(858392976)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetText(858519376)
                AppState.ProbePath = AppState.ProbePath & UCase(label)
                AppState.ProbePath = AppState.ProbePath & StringTable2.GetText(858519304)
                AppState.ProbePath = AppState.ProbePath & UCase(lemma)
                AppState.ProbePath = AppState.ProbePath & StringTable2.GetText(858392976)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetText(858519537)
                AppState.ProbePath = AppState.ProbePath & UCase(label)
                AppState.ProbePath = AppState.ProbePath & StringTable2.GetText(858519463)
                AppState.ProbePath = AppState.ProbePath & UCase(lemma)
                AppState.ProbePath = AppState.ProbePath & StringTable2.GetText(858392976)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetText(858485453)
                AppState.ProbePath = AppState.ProbePath & UCase(label)
                AppState.ProbePath = AppState.ProbePath & StringTable2.GetText(858485436)
                AppState.ProbePath = AppState.ProbePath & UCase(lemma)
                AppState.ProbePath = AppState.ProbePath & StringTable2.GetText(858460403)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetText(858519433)
                AppState.ProbePath = AppState.ProbePath & UCase(label)
                AppState.ProbePath = AppState.ProbePath & StringTable2.GetText(858485436)
                AppState.ProbePath = AppState.ProbePath & UCase(lemma)
                AppState.ProbePath = AppState.ProbePath & StringTable2.GetText(858460403)
                AppState.ExecuteSql(AppState.ProbePath)

                AppState.ProbePath = StringTable2.GetText(858485401)
                AppState.ProbePath = AppState.ProbePath & UCase(lemma)
                AppState.ProbePath = AppState.ProbePath & StringTable2.GetText(858486132)
                AppState.ProbePath = AppState.ProbePath & UCase(label)
                AppState.ProbePath = AppState.ProbePath & StringTable2.GetText(858486080)
                AppState.ExecuteSql(AppState.ProbePath)
            Next _rowIndex

            '-------------------------------------------------------------------------------------------
            AppState.DropTable(StringTable2.GetText(858431865))
            AppState.DropTable(StringTable2.GetText(858521297))
            AppState.DropTable(StringTable2.GetText(858521252))
            '---------------------------------------------------------------------------------
            FillResultsGrid()

            '-------------------------------------------------------------------------------
            StyleGrid()
            '------------------------------------------------------------------------------------------
        Else
            ' Any ReadMode other than 1 or 3 goes to the export.
            ExportLemmaText(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Doubles each single quote so that the value can sit inside a single-quoted SQL literal. For
    ''' example, O'Neil becomes O''Neil, and UCase later gives O''NEIL. Nothing is returned
    ''' unchanged.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("'", "''")
    End Function

End Class
