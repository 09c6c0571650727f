' Builds a corpus file, and sometimes a CSV copy, from the checked rows of the gvExcel grid, using
' the role set for each column in the first row of gvSelCols. A validation pass over columns and
' rows collects every problem in g_sErrors and stops before any file is touched if one is found. A
' writing pass then appends one corpus line per checked row to disk, keeps the same text in a
' StringBuilder, and builds CSV records whose header is added afterwards. Row texts come from
' m_MyTextStrings, which is read by grid row index, not from the grid cells. Flags and limits in
' AppState, the working form and b_CancelWork are shared with the rest of the class. The corpus
' length and any oversized token then decide what txtOutput shows, which buttons come back on, and
' whether follow-up processing is offered.
Imports System.IO                                           ' Directory, File...
Imports System.Text                                         ' Encoding

Imports System.Runtime.InteropServices.Marshal

Imports System.Text.RegularExpressions                      ' Regex
Imports System.Math
Imports System.Windows.Forms.ToolStripStatusLabel

Imports org.pgdn.multidendrograms
Imports System.ComponentModel

Partial Public Class FormBuilder
    Inherits Form

    ''' <summary>
    ''' Runs its own checks and then the export, once ValidateColumns has passed. A run that passes
    ''' validation rewrites the corpus and CSV files next to the file chosen in OpenDialogTemplate.
    ''' </summary>
    Private Sub ExportCorpus()
        Dim fullTextMessage As String = Nothing
        Dim fullTextMessage2 As String = Nothing
        Dim hasErrors As Boolean
        Dim corpusText As StringBuilder
        Dim hasVariables As Boolean
        Dim csvPath As String
        Dim corpusPath As String
        Dim writeCsv As Boolean
        Dim hasLongText As Boolean
        Dim hasTextColumn As Boolean
        Dim textCount As Integer
        Dim textColumnIndex As Integer
        Dim varCount As Integer
        Dim doEventsCounter As Integer
        Dim selectedCount As Integer
        Dim baseLength As Byte
        Dim csvWritten As Boolean
        Dim checkCell As DataGridViewCheckBoxCell
        Dim hasOversizedToken As Boolean
        Dim textValue As String
        Dim corpusLine As String
        Dim csvLine As String
        Dim csvHeader As String
        Dim colIndex As Integer
        Dim varTable As DataTable
        Dim distinctTable As DataTable
        Dim newRow As DataRow
        Dim rowIndex As Integer
        Dim textArg As String
        Dim tokenArg As String
        Dim selColIndex As Integer
        Dim cellIndex As Integer
        Dim valueName As String
        Dim varName As String
        Dim quote As String
        Dim quotedText As String
        Dim csvContent As String
        Dim corpusLength As Long
        Dim extension As String
        Dim answer As Short

        ' Any exception raised below, including file I/O and conversion errors, goes to the Catch
        ' at the end, which reports ex.Message and re-enables the main controls.
        Try
            corpusText = New StringBuilder()
            ' These three buttons act on a finished corpus, so they stay off until a run with no
            ' errors turns them back on near the end.
            BtnTenth.Enabled = False
            BtnEleventh.Enabled = False
            btnScreening.Enabled = False
            lbModes.DataSource = Nothing
            lbVars.ClearSelected()
            gvSelCols.ClearSelection()
            gvExcel.ClearSelection()
            txtCorpusDetail.Text = String.Empty
            GetButtonSlot28().Visible = False
            txtOutput.ReadOnly = True
            txtOutput.Enabled = True
            txtOutput.Text = String.Empty
            hasErrors = False
            ' Every check appends to g_sErrors and sets hasErrors instead of stopping, so one run
            ' reports all problems together.
            g_sErrors = String.Empty

            ' With an empty grid nothing else happens, and the UI is left in the cleared state set
            ' above.
            If gvExcel.Rows.Count > 0 Then
                textCount = 0
                textColumnIndex = -1
                pbOutput.Maximum = gvExcel.RowCount
                pbOutput.Step = 1
                pbOutput.Value = 1
                hasTextColumn = False
                varCount = 0

                ' Column 0 holds the row check box (cast at the row pass), so roles are read for
                ' columns 1 and up. Because the walk goes from the last column down,
                ' textColumnIndex ends on the lowest-index column when several carry the text
                ' role.
                For colIndex = gvExcel.Columns.Count - 1 To 1 Step -1
                    ' A missing role, or a role text longer than 25 characters, is an error.
                    ' Otherwise the role cell's highlight is reset to white, clearing any colour
                    ' from an earlier run.
                    If gvSelCols.Rows(0).Cells(colIndex).Value Is Nothing OrElse gvSelCols.Rows(0).Cells(colIndex).Value.ToString().Length > 25 Then
                        g_sErrors = g_sErrors & DecodeText(StringLookup.GetString(858278718), StringLookup.GetString(858278683)) & StringLookup.GetString(858397869) & gvExcel.Columns(colIndex).Name & StringLookup.GetString(858474918)
                        hasErrors = True
                    Else
                        gvSelCols.Rows(0).Cells(colIndex).Style.BackColor = Color.White
                    End If

                    ' Each of the three role strings gets its own column colour. Only the text
                    ' role sets hasTextColumn, and later only this role may leave a cell empty
                    ' without an error.
                    If gvSelCols.Rows(0).Cells(colIndex).Value IsNot Nothing AndAlso gvSelCols.Rows(0).Cells(colIndex).Value.ToString() = StringLookup.GetString(858274867) Then
                        gvExcel.Columns(colIndex).DefaultCellStyle.BackColor = Color.LightYellow
                    End If

                    If gvSelCols.Rows(0).Cells(colIndex).Value IsNot Nothing AndAlso gvSelCols.Rows(0).Cells(colIndex).Value.ToString() = StringLookup.GetString(858274848) Then
                        gvExcel.Columns(colIndex).DefaultCellStyle.BackColor = Color.LightGreen
                        hasTextColumn = True
                        textColumnIndex = colIndex
                    End If

                    ' For a variable column, every grid value is copied into a one-column
                    ' DataTable, and ToTable(True, ...) keeps the distinct values. Values A, B, A,
                    ' C give 3 rows. The count must lie between 2 and AppState.MaxModalities. It
                    ' is taken over the raw cell values, before the trimming and upper-casing
                    ' applied when writing.
                    If gvSelCols.Rows(0).Cells(colIndex).Value IsNot Nothing AndAlso gvSelCols.Rows(0).Cells(colIndex).Value.ToString() = StringLookup.GetString(858274897) Then
                        If Not checkAsciiString(gvExcel.Columns(colIndex).Name) Then
                            g_sErrors = g_sErrors & DecodeText(StringLookup.GetString(858278718), StringLookup.GetString(858278910)) & StringLookup.GetString(858397869) & gvExcel.Columns(colIndex).Name & StringLookup.GetString(858397869) & DecodeText(StringLookup.GetString(858278857), StringLookup.GetString(858278831)) & StringLookup.GetString(858391109)
                            hasErrors = True
                        End If
                        gvExcel.Columns(colIndex).DefaultCellStyle.BackColor = Color.LightBlue
                        varCount += 1
                        varTable = New DataTable(gvExcel.Columns(colIndex).Name)
                        varTable.Columns.Add(gvExcel.Columns(colIndex).Name, GetType(String))
                        For Each row As DataGridViewRow In gvExcel.Rows
                            newRow = varTable.NewRow()
                            newRow(gvExcel.Columns(colIndex).Name) = row.Cells(gvExcel.Columns(colIndex).Name).Value
                            varTable.Rows.Add(newRow)
                        Next
                        distinctTable = varTable.DefaultView.ToTable(True, gvExcel.Columns(colIndex).Name)
                        If distinctTable.Rows.Count > AppState.MaxModalities Then
                            g_sErrors = g_sErrors & DecodeText(StringLookup.GetString(858278803), StringLookup.GetString(858278910)) & StringLookup.GetString(858397869) & gvExcel.Columns(colIndex).Name & StringLookup.GetString(858397869) & DecodeText(StringLookup.GetString(858278504), StringLookup.GetString(858278479)) & StringLookup.GetString(858391109)
                            hasErrors = True
                        ElseIf distinctTable.Rows.Count < 2 Then
                            g_sErrors = g_sErrors & DecodeText(StringLookup.GetString(858278803), StringLookup.GetString(858278910)) & StringLookup.GetString(858397869) & gvExcel.Columns(colIndex).Name & StringLookup.GetString(858397869) & DecodeText(StringLookup.GetString(858278445), StringLookup.GetString(858278418)) & StringLookup.GetString(858391109)
                            hasErrors = True
                        End If
                    End If

                    ' Variable column names are also limited to 25 characters, the same bound
                    ' applied to each written value.
                    If gvSelCols.Rows(0).Cells(colIndex).Value IsNot Nothing AndAlso gvSelCols.Rows(0).Cells(colIndex).Value.ToString() = StringLookup.GetString(858274897) AndAlso gvExcel.Columns(colIndex).Name.Length > 25 Then
                        g_sErrors = g_sErrors & DecodeText(StringLookup.GetString(858278642), StringLookup.GetString(858278611)) & StringLookup.GetString(858397869) & gvExcel.Columns(colIndex).Name & StringLookup.GetString(858397344) & DecodeText(StringLookup.GetString(858278572), StringLookup.GetString(858278550)) & StringLookup.GetString(858391109)
                        hasErrors = True
                    End If
                Next

                ' Without a text column, rows would have nothing to export, so the run stops at
                ' the error check below.
                If Not hasTextColumn Then
                    g_sErrors &= DecodeText(StringLookup.GetString(858279291), StringLookup.GetString(858279256))
                    hasErrors = True
                End If

                ' At most 50 variable columns are accepted.
                If varCount > 50 Then
                    g_sErrors = g_sErrors & DecodeText(StringLookup.GetString(858279230), StringLookup.GetString(858279189)) & StringLookup.GetString(858397869) & varCount.ToString() & StringLookup.GetString(858279385)
                    hasErrors = True
                End If

                checkCell = New DataGridViewCheckBoxCell()
                selectedCount = 0
                hasLongText = False
                writeCsv = True
                hasOversizedToken = False
                Cursor.Current = Cursors.WaitCursor

                ' The row pass sets three flags and counts the selected rows. It reads
                ' m_MyTextStrings for every row, even when no text column exists, so that array
                ' needs an entry for each grid row.
                For rowIndex = 0 To gvExcel.Rows.Count - 1
                    ' A single text over 2000 characters sets hasLongText, which lowers the limit
                    ' on selected rows from 99999 to 30000.
                    If Not hasLongText AndAlso hasTextColumn AndAlso m_MyTextStrings(rowIndex).Length > 2000 Then
                        hasLongText = True
                    End If
                    ' The CSV copy is dropped when any text exceeds 30000 characters or the grid
                    ' has fewer than 20 or more than 99999 rows. The row-count test gives the same
                    ' result on every pass.
                    If writeCsv AndAlso hasTextColumn AndAlso m_MyTextStrings(rowIndex).Length > 30000 Then
                        writeCsv = False
                    End If
                    If gvExcel.Rows.Count < 20 Or gvExcel.Rows.Count > 99999 Then
                        writeCsv = False
                    End If
                    ' Scanning stops after the first row for which FindOversizedToken sets the
                    ' flag, so later rows are not checked.
                    If Not hasOversizedToken Then
                        tokenArg = String.Empty
                        textArg = m_MyTextStrings(rowIndex)
                        DataBootstrap.FindOversizedToken(textArg, tokenArg, hasOversizedToken)
                    End If
                    checkCell = CType(gvExcel.Rows(rowIndex).Cells(0), DataGridViewCheckBoxCell)
                    ' A row counts as selected when its check box has a value whose text differs
                    ' from the lookup string. A Nothing value counts as unselected. The writing
                    ' pass uses the same test, so textCount there follows this count.
                    If checkCell.Value IsNot Nothing AndAlso checkCell.Value.ToString() <> StringLookup.GetString(858279335) Then
                        selectedCount += 1
                    End If
                Next

                ' With hasLongText, 30001 selected rows fail while 30000 pass. Without it, the
                ' bound is 99999.
                If (hasLongText AndAlso selectedCount > 30000L) OrElse (Not hasLongText AndAlso selectedCount > 99999) Then
                    If hasLongText Then
                        g_sErrors = g_sErrors & DecodeText(StringLookup.GetString(858279347), StringLookup.GetString(858279314) & Str(30000L) & StringLookup.GetString(858279327)) & StringLookup.GetString(858397869) & selectedCount.ToString() & StringLookup.GetString(858279385)
                    Else
                        g_sErrors = g_sErrors & DecodeText(StringLookup.GetString(858278965), StringLookup.GetString(858278932)) & StringLookup.GetString(858397869) & selectedCount.ToString() & StringLookup.GetString(858279385)
                    End If
                    hasErrors = True
                End If

                ' A corpus needs at least two selected rows.
                If selectedCount < 2 Then
                    g_sErrors = g_sErrors & DecodeText(StringLookup.GetString(858279123), StringLookup.GetString(858279086)) & StringLookup.GetString(858397869) & selectedCount.ToString() & StringLookup.GetString(858279385)
                    hasErrors = True
                End If

                ' Leaving here happens before any corpus or CSV file is created or deleted, so
                ' files from an earlier export stay as they were.
                If hasErrors Then
                    MessageBox.Show(DecodeText(StringLookup.GetString(858279779), StringLookup.GetString(858279804)), DecodeText(StringLookup.GetString(858279727), StringLookup.GetString(858279684)), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtOutput.ForeColor = Color.Red
                    txtOutput.Text = g_sErrors
                    GetSplitContainerSlot6().Panel2Collapsed = False
                    pbOutput.Visible = False
                    btnExportExcel.Enabled = True
                    Exit Sub
                End If

                ' The working form is shown without blocking, owned by this form. The start,
                ' export, sixth and variable-manager controls are disabled so the run cannot be
                ' restarted. Cancellation arrives through b_CancelWork, which is checked once per
                ' selected row.
                s_WorkType = StringLookup.GetString(858270062)
                _workingForm = New frmWorking(Me)
                _workingForm.Show(Me)
                GetStartControl().Enabled = False
                btnExportExcel.Enabled = False
                BtnSixth.Enabled = False
                btnVarManager.Enabled = False

                ' hasVariables decides whether each text gets labels from real variable columns or
                ' synthesized ones (see below). The role cells read here have already passed the
                ' non-empty check in the column pass.
                hasVariables = False
                For selColIndex = gvSelCols.Columns.Count - 1 To 1 Step -1
                    If gvSelCols.Rows(0).Cells(selColIndex).Value.ToString() = StringLookup.GetString(858274897) Then
                        hasVariables = True
                        Exit For
                    End If
                Next

                ' Starting at 1001 brings the first Application.DoEvents at the 3001st row (1001 +
                ' 3000 = 4001 > 4000). After the reset to 0, later calls come every 4002 rows.
                doEventsCounter = 1001
                ' The corpus path is the chosen file name with a suffix added. It is deleted and
                ' recreated empty because rows are appended to it one by one.
                corpusPath = OpenDialogTemplate().FileName & StringLookup.GetString(858279705)
                AppState.DeleteFileIfExists(corpusPath)
                File.Create(corpusPath).Close()
                ' The CSV name drops the last four characters, assuming a dot and a three-letter
                ' extension: a 10-character "C:\d\a.xls" keeps "C:\d\a" and gets the CSV suffix.
                ' Because baseLength is a Byte, a file name longer than 259 characters makes CByte
                ' throw, which lands in the Catch.
                baseLength = CByte(Len(OpenDialogTemplate().FileName) - 4)
                csvPath = Strings.Left(OpenDialogTemplate().FileName, baseLength) & StringLookup.GetString(858279912)
                AppState.DeleteFileIfExists(csvPath)
                ' When AppState.HasError is set, a CSV file is still created for grids under 21
                ' rows. For larger grids the CSV copy is switched off instead.
                If Not AppState.HasError Then
                    File.Create(csvPath).Close()
                Else
                    If gvExcel.Rows.Count < 21 Then
                        File.Create(csvPath).Close()
                    Else
                        writeCsv = False
                    End If
                End If

                corpusLine = Nothing
                csvLine = Nothing
                csvHeader = Nothing

                ' This is the writing pass. Each selected row produces one corpus line, written to
                ' disk at the end of the row and kept in corpusText for display and for the length
                ' limit check.
                For Each gridRow As DataGridViewRow In gvExcel.Rows
                    If doEventsCounter > 4000 Then
                        Application.DoEvents()
                        doEventsCounter = 0
                    Else
                        doEventsCounter += 1
                    End If

                    checkCell = CType(gridRow.Cells(0), DataGridViewCheckBoxCell)
                    If checkCell.Value IsNot Nothing AndAlso checkCell.Value.ToString() <> StringLookup.GetString(858279335) Then
                        ' On cancel the UI is restored and the method returns. Lines already
                        ' appended to the corpus and CSV files stay on disk. Row errors found so
                        ' far are still shown.
                        If b_CancelWork Then
                            b_CancelWork = False
                            _workingForm.Close()
                            _workingForm = Nothing
                            txtCorpusDetail.Text = String.Empty
                            txtOutput.Text = String.Empty
                            txtOutput.ForeColor = Color.Black
                            pbOutput.Value = 0
                            pbOutput.Visible = False
                            btnExportExcel.Enabled = True
                            GetStartControl().Enabled = True
                            BtnSixth.Enabled = True
                            btnVarManager.Enabled = True
                            If hasErrors Then
                                txtOutput.ForeColor = Color.Red
                                txtOutput.Text = g_sErrors
                                GetSplitContainerSlot6().Panel2Collapsed = False
                            End If
                            Exit Sub
                        End If

                        ' Each row begins with the same start string in corpusText and in
                        ' corpusLine, so the in-memory copy matches the file line for line.
                        corpusText.Append(StringLookup.GetString(858279931))
                        corpusLine = StringLookup.GetString(858279931)
                        textCount += 1
                        textValue = String.Empty
                        ' The CSV header is rebuilt for every row, and only the header left after
                        ' the last written row is used when the file is finished.
                        csvHeader = Nothing

                        ' With KeepRowIds, column 1's value becomes the row id. It starts the CSV
                        ' record and is added to AppState.RowIds once per written row. The id
                        ' check box is forced on, so the numbered marker below is always written
                        ' too.
                        If AppState.KeepRowIds Then
                            csvHeader = StringLookup.GetString(858279878)
                            GetCheckBoxSlot35().Checked = True
                            csvLine = gridRow.Cells(1).Value.ToString() & StringLookup.GetString(858451712)
                            AppState.RowIds.Add(gridRow.Cells(1).Value.ToString())
                        End If

                        If GetCheckBoxSlot35().Checked Then
                            corpusText.Append(StringLookup.GetString(858479238) & textCount.ToString(StringLookup.GetString(858279894)))
                            corpusLine = corpusLine & StringLookup.GetString(858479238) & textCount.ToString(StringLookup.GetString(858279894))
                            If writeCsv Then
                                ' With KeepRowIds, the numbered column follows the row-id column
                                ' in both the header and the record. Otherwise the number starts
                                ' the record.
                                If Not AppState.KeepRowIds Then
                                    csvHeader = StringLookup.GetString(858279842)
                                    csvLine = textCount.ToString(StringLookup.GetString(858279894)) & StringLookup.GetString(858451712)
                                Else
                                    csvHeader &= StringLookup.GetString(858279842)
                                    csvLine = csvLine & textCount.ToString(StringLookup.GetString(858279894)) & StringLookup.GetString(858451712)
                                End If
                            End If
                        End If

                        ' With no variable columns, one grouping is made up. Above MaxModalities
                        ' selected rows, the texts are split in two halves: for 9 rows, 9 \ 2 = 4,
                        ' so texts 1–4 get the first label and 5–9 the second. Otherwise each text
                        ' gets its own label from its number, which keeps the label count within
                        ' MaxModalities.
                        If Not hasVariables Then
                            If selectedCount > AppState.MaxModalities Then
                                If writeCsv Then
                                    csvHeader &= StringLookup.GetString(858279855)
                                End If
                                If textCount <= selectedCount \ 2 Then
                                    corpusText.Append(StringLookup.GetString(858279870))
                                    corpusLine &= StringLookup.GetString(858279870)
                                    If writeCsv Then
                                        csvLine &= StringLookup.GetString(858279826)
                                    End If
                                Else
                                    corpusText.Append(StringLookup.GetString(858279833))
                                    corpusLine &= StringLookup.GetString(858279833)
                                    If writeCsv Then
                                        csvLine &= StringLookup.GetString(858279533)
                                    End If
                                End If
                            Else
                                If writeCsv Then
                                    csvHeader &= StringLookup.GetString(858279544)
                                End If
                                corpusText.Append(StringLookup.GetString(858279492) & textCount.ToString(StringLookup.GetString(858265709)))
                                corpusLine = corpusLine & StringLookup.GetString(858279492) & textCount.ToString(StringLookup.GetString(858265709))
                                If writeCsv Then
                                    csvLine = csvLine & textCount.ToString(StringLookup.GetString(858265709)) & StringLookup.GetString(858451712)
                                End If
                            End If
                        End If

                        ' Cells are read by column name, and the role for each column comes from
                        ' gvSelCols at the same index.
                        For cellIndex = 1 To gvExcel.ColumnCount - 1
                            If gvExcel.Columns(cellIndex).Name <> String.Empty AndAlso gridRow.Cells(gvExcel.Columns(cellIndex).Name).Value IsNot Nothing Then
                                ' The text is taken from m_MyTextStrings by grid row index, not
                                ' from the cell. A blank text is reported, but the row is still
                                ' written.
                                If gvSelCols.Rows(0).Cells(cellIndex).Value.ToString() = StringLookup.GetString(858274848) Then
                                    textValue = m_MyTextStrings(gridRow.Index)
                                    If textValue.Trim().Length = 0 Then
                                        g_sErrors = g_sErrors & DecodeText(StringLookup.GetString(858279510), StringLookup.GetString(858279470)) & StringLookup.GetString(858397869) & (gridRow.Index + 1).ToString() & StringLookup.GetString(858397344) & DecodeText(StringLookup.GetString(858278803), StringLookup.GetString(858278910)) & gvExcel.Columns(cellIndex).Name & StringLookup.GetString(858397344) & DecodeText(StringLookup.GetString(858279481), StringLookup.GetString(858279445)) & StringLookup.GetString(858279385)
                                        hasErrors = True
                                    End If
                                ElseIf gvSelCols.Rows(0).Cells(cellIndex).Value.ToString() = StringLookup.GetString(858274897) Then
                                    ' Names and values are upper-cased with the invariant culture,
                                    ' and values are trimmed. Both lookup strings are then
                                    ' removed, so the string that joins name and value in the
                                    ' corpus cannot occur inside either part.
                                    varName = gvExcel.Columns(cellIndex).Name.ToUpperInvariant()
                                    valueName = gridRow.Cells(gvExcel.Columns(cellIndex).Name).Value.ToString().Trim().ToUpperInvariant()
                                    varName = varName.Replace(StringLookup.GetString(858392686), String.Empty)
                                    varName = varName.Replace(StringLookup.GetString(858397869), String.Empty)
                                    valueName = valueName.Replace(StringLookup.GetString(858392686), String.Empty)
                                    valueName = valueName.Replace(StringLookup.GetString(858397869), String.Empty)
                                    corpusText.Append(StringLookup.GetString(858457869) & varName & StringLookup.GetString(858392686) & valueName)
                                    corpusLine = corpusLine & StringLookup.GetString(858457869) & varName & StringLookup.GetString(858392686) & valueName
                                    If writeCsv Then
                                        ' A name or value holding the separator is quoted as the text field below is.
                                        quotedText = varName
                                        If quotedText.Contains(StringLookup.GetString(858451712)) Then quotedText = StringLookup.GetString(858437401) & quotedText & StringLookup.GetString(858437401)
                                        csvHeader = csvHeader & quotedText & StringLookup.GetString(858451712)
                                        quotedText = valueName
                                        If quotedText.Contains(StringLookup.GetString(858451712)) Then quotedText = StringLookup.GetString(858437401) & quotedText & StringLookup.GetString(858437401)
                                        csvLine = csvLine & quotedText & StringLookup.GetString(858451712)
                                    End If
                                    ' These checks run after the token has been written, so a bad
                                    ' value is reported while the line still reaches the files.
                                    If valueName.Length > 25 Then
                                        g_sErrors = g_sErrors & DecodeText(StringLookup.GetString(858279510), StringLookup.GetString(858279470)) & StringLookup.GetString(858397869) & (gridRow.Index + 1).ToString() & StringLookup.GetString(858397344) & DecodeText(StringLookup.GetString(858278803), StringLookup.GetString(858278910)) & gvExcel.Columns(cellIndex).Name & StringLookup.GetString(858397344) & DecodeText(StringLookup.GetString(858279663), StringLookup.GetString(858279628)) & StringLookup.GetString(858279385)
                                        hasErrors = True
                                    ElseIf valueName.Length = 0 Then
                                        g_sErrors = g_sErrors & DecodeText(StringLookup.GetString(858279510), StringLookup.GetString(858279470)) & StringLookup.GetString(858397869) & (gridRow.Index + 1).ToString() & StringLookup.GetString(858397344) & DecodeText(StringLookup.GetString(858278803), StringLookup.GetString(858278910)) & gvExcel.Columns(cellIndex).Name & StringLookup.GetString(858397344) & DecodeText(StringLookup.GetString(858279481), StringLookup.GetString(858279445)) & StringLookup.GetString(858279385)
                                        hasErrors = True
                                    ElseIf Not checkAsciiString(valueName) Then
                                        g_sErrors = g_sErrors & DecodeText(StringLookup.GetString(858279510), StringLookup.GetString(858279470)) & StringLookup.GetString(858397869) & (gridRow.Index + 1).ToString() & StringLookup.GetString(858397344) & DecodeText(StringLookup.GetString(858278803), StringLookup.GetString(858278910)) & gvExcel.Columns(cellIndex).Name & StringLookup.GetString(858397344) & DecodeText(StringLookup.GetString(858279599), StringLookup.GetString(858279561)) & StringLookup.GetString(858279385)
                                        hasErrors = True
                                    End If
                                End If
                            Else
                                ' An absent cell, or a column with an empty name, is allowed only
                                ' for the role coloured yellow in the column pass. Any other role
                                ' reports the row as missing a value.
                                If gvSelCols.Rows(0).Cells(cellIndex).Value.ToString() <> StringLookup.GetString(858274867) Then
                                    g_sErrors = g_sErrors & DecodeText(StringLookup.GetString(858279510), StringLookup.GetString(858279470)) & StringLookup.GetString(858397869) & (gridRow.Index + 1).ToString() & StringLookup.GetString(858397344) & DecodeText(StringLookup.GetString(858278803), StringLookup.GetString(858278910)) & gvExcel.Columns(cellIndex).Name & StringLookup.GetString(858397344) & DecodeText(StringLookup.GetString(858279481), StringLookup.GetString(858279445)) & StringLookup.GetString(858279385)
                                    hasErrors = True
                                End If
                            End If

                            ' This test is outside the presence check, so the text is written for
                            ' every selected row once the last column is reached, after all
                            ' variable tokens. textValue stays empty when no text cell was present
                            ' in the row.
                            If cellIndex = gvExcel.ColumnCount - 1 Then
                                ' Asterisks in the text become ampersands, in both the corpus and
                                ' the CSV.
                                textValue = textValue.Replace("*"c, "&"c)
                                corpusText.Append(StringLookup.GetString(858391109) & textValue & StringLookup.GetString(858391109))
                                corpusLine = corpusLine & StringLookup.GetString(858391109) & textValue & StringLookup.GetString(858391109)
                                If writeCsv Then
                                    ' The CSV text is escaped in a fixed order: the quote string
                                    ' is replaced first, then text containing the field delimiter
                                    ' or a line break is wrapped with the format string, and
                                    ' finally text still containing the delimiter is wrapped in
                                    ' quotes. Leading spaces are trimmed as the text is appended.
                                    If textValue.Contains(StringLookup.GetString(858437401)) Then
                                        textValue = textValue.Replace(StringLookup.GetString(858437401), StringLookup.GetString(858276214))
                                    End If
                                    If textValue.Contains(StringLookup.GetString(858451712)) Then
                                        textValue = String.Format(StringLookup.GetString(858276223), textValue)
                                    End If
                                    If textValue.Contains(Environment.NewLine) Then
                                        textValue = String.Format(StringLookup.GetString(858276223), textValue)
                                    End If
                                    quote = StringLookup.GetString(858437401)
                                    quotedText = textValue
                                    If quotedText.Contains(StringLookup.GetString(858451712)) Then
                                        quotedText = quote & quotedText & quote
                                    End If
                                    csvLine &= LTrim(quotedText)
                                End If
                                Exit For
                            End If
                        Next

                        corpusText.Append(StringLookup.GetString(858391109))
                        corpusLine &= StringLookup.GetString(858391109)
                        If writeCsv Then
                            ' Carriage returns, line feeds and tabs become spaces so each record
                            ' stays on one physical line. The regex replacement is applied after
                            ' that, and the record terminator is appended last.
                            csvLine = csvLine.Replace(ControlChars.Cr, " "c)
                            csvLine = csvLine.Replace(ControlChars.Lf, " "c)
                            csvLine = csvLine.Replace(ControlChars.Tab, " "c)
                            csvLine = Regex.Replace(csvLine, StringLookup.GetString(858276171), StringLookup.GetString(858397869))
                            csvLine &= StringLookup.GetString(858487285)
                        End If
                        AppendTextToFile(corpusLine, corpusPath)
                        corpusLine = String.Empty
                        If writeCsv Then
                            AppendTextToFile(csvLine, csvPath)
                            csvLine = String.Empty
                        End If
                        pbOutput.PerformStep()
                    End If
                Next

                ' The CSV header is only known after the rows are written, so the data is read
                ' back, the file is deleted, and it is rewritten with the header first.
                ' StreamWriter with Encoding.UTF8 writes a byte-order mark on the new file.
                csvWritten = False
                If Not writeCsv Then
                    AppState.DeleteFileIfExists(csvPath)
                Else
                    Using reader As New StreamReader(csvPath)
                        csvContent = reader.ReadToEnd()
                    End Using
                    File.Delete(csvPath)
                    ' One more heading, for the text field that ends every record, is appended
                    ' before trimming.
                    csvHeader &= StringLookup.GetString(858276177)
                    csvHeader = csvHeader.Trim()
                    Using writer As New StreamWriter(csvPath, True, Encoding.UTF8)
                        csvContent = csvHeader & Environment.NewLine & csvContent
                        writer.Write(csvContent)
                    End Using
                    csvWritten = True
                End If

                ' The working form may already have been closed by the cancel path, hence the
                ' Nothing check.
                If _workingForm IsNot Nothing Then
                    b_CancelWork = False
                    _workingForm.Close()
                    _workingForm = Nothing
                    GetStartControl().Enabled = True
                    BtnSixth.Enabled = True
                    btnVarManager.Enabled = True
                End If

                ' The CSV location is reported only when the CSV copy was kept.
                If writeCsv Then
                    MsgBox(AppState.Messages(395) & StringLookup.GetString(858402043) & csvPath & StringLookup.GetString(858276131), MsgBoxStyle.OkOnly)
                End If

                If textCount = 0 AndAlso Not hasErrors Then
                    hasErrors = True
                    g_sErrors = g_sErrors & DecodeText(StringLookup.GetString(858276112), StringLookup.GetString(858276339)) & StringLookup.GetString(858279385)
                End If

                GC.Collect()

                ' Errors found during the writing pass do not undo the files. The output pane
                ' shows the messages instead of the corpus, and the corpus buttons disabled at the
                ' start stay off.
                If hasErrors Then
                    txtOutput.Enabled = True
                    MessageBox.Show(DecodeText(StringLookup.GetString(858279779), StringLookup.GetString(858279804)), DecodeText(StringLookup.GetString(858279727), StringLookup.GetString(858279684)), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtOutput.ForeColor = Color.Red
                    txtOutput.Text = g_sErrors
                    GetSplitContainerSlot6().Panel2Collapsed = False
                Else
                    txtOutput.ForeColor = Color.Black
                    corpusLength = corpusText.Length
                    ' When this check fails, the method returns before the progress bar is reset at
                    ' the end; the export button comes back on, as at the export's other exits.
                    If Not AppState.CheckLengthLimit(corpusLength) Then
                        btnExportExcel.Enabled = True
                        Exit Sub
                    End If

                    ' Below 30,000,000 characters with no oversized token, the corpus itself is
                    ' shown, and screening is offered only below 10,000,000: a
                    ' 15,000,000-character corpus is shown with screening off. Larger corpora get
                    ' a message chosen by AppState.UnitIndex, and any index outside 1–4 leaves it
                    ' Nothing. In every branch, AppState.FilePaths(19) gets the same corpus path.
                    If corpusLength < 30000000L And Not hasOversizedToken Then
                        If corpusLength < 10000000L Then
                            btnScreening.Enabled = True
                        End If
                        AppState.FilePaths(19) = OpenDialogTemplate().FileName & StringLookup.GetString(858279705)
                        txtOutput.Text = corpusText.ToString()
                    Else
                        btnScreening.Enabled = False
                        Try
                            txtOutput.Text = Nothing
                        Catch ex As Exception
                            MessageBox.Show(StringLookup.GetString(858276314) & ex.Message)
                        End Try
                        AppState.FilePaths(19) = OpenDialogTemplate().FileName & StringLookup.GetString(858279705)
                        Select Case AppState.UnitIndex
                            Case 1
                                fullTextMessage = StringLookup.GetString(858276260)
                            Case 2
                                fullTextMessage = StringLookup.GetString(858275940)
                            Case 3
                                fullTextMessage = StringLookup.GetString(858275886)
                            Case 4
                                fullTextMessage = StringLookup.GetString(858276078)
                        End Select
                        If Not hasOversizedToken Then
                            txtOutput.Text = fullTextMessage
                        Else
                            txtOutput.Text = StringLookup.GetString(858276012) & AppState.LastOversizedToken & StringLookup.GetString(858276681) & UCase(BtnEleventh.Text) & StringLookup.GetString(858276702)
                        End If
                    End If

                    GetSplitContainerSlot6().Panel2Collapsed = False
                    BtnTenth.Enabled = True

                    ' With an oversized token, BtnEleventh stays off and the user is asked, with
                    ' No as the default. LastOversizedToken is cleared whatever the answer. Yes
                    ' repeats the display choice without the token condition, sets IgnoreOversized
                    ' and clears hasOversizedToken, which lets the follow-up prompt below appear.
                    If Not hasOversizedToken Then
                        BtnEleventh.Enabled = True
                    Else
                        BtnEleventh.Enabled = False
                        answer = CShort(MsgBox(StringLookup.GetString(858276012) & AppState.LastOversizedToken & StringLookup.GetString(858468985) & UCase(StringLookup.GetString(858276852)) & StringLookup.GetString(858276794), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2))
                        AppState.LastOversizedToken = String.Empty
                        If answer = MsgBoxResult.Yes Then
                            Cursor.Current = Cursors.WaitCursor
                            BtnEleventh.Enabled = True
                            Select Case AppState.UnitIndex
                                Case 1
                                    fullTextMessage2 = StringLookup.GetString(858276260)
                                Case 2
                                    fullTextMessage2 = StringLookup.GetString(858275940)
                                Case 3
                                    fullTextMessage2 = StringLookup.GetString(858275886)
                                Case 4
                                    fullTextMessage2 = StringLookup.GetString(858276078)
                            End Select
                            If corpusLength < 30000000L Then
                                If corpusLength < 10000000L Then
                                    btnScreening.Enabled = True
                                End If
                                AppState.FilePaths(19) = OpenDialogTemplate().FileName & StringLookup.GetString(858279705)
                                txtOutput.Text = corpusText.ToString()
                            Else
                                btnScreening.Enabled = False
                                AppState.FilePaths(19) = OpenDialogTemplate().FileName & StringLookup.GetString(858279705)
                                txtOutput.Text = fullTextMessage2
                            End If
                            AppState.IgnoreOversized = True
                            hasOversizedToken = False
                        End If
                    End If

                    ' Before setup is completed, follow-up is offered only when the extension
                    ' differs from the lookup string and no oversized token remains. After setup,
                    ' txtOutput is disabled, CheckSetup must succeed, and the token state is not
                    ' consulted.
                    If Not AppState._setupCompleted Then
                        extension = Path.GetExtension(OpenDialogTemplate().FileName)
                        If extension.ToUpper() <> StringLookup.GetString(858273490) Then
                            If Not hasOversizedToken Then
                                If MessageBox.Show(DecodeText(StringLookup.GetString(858276371), StringLookup.GetString(858276597)), DecodeText(StringLookup.GetString(858276530), StringLookup.GetString(858276493)), MessageBoxButtons.YesNo) = DialogResult.Yes Then
                                    ProcessFollowUp()
                                End If
                            End If
                        End If
                    Else
                        txtOutput.Enabled = False
                        If CheckSetup() Then
                            extension = Path.GetExtension(OpenDialogTemplate().FileName)
                            If extension.ToUpper() <> StringLookup.GetString(858273490) Then
                                If MessageBox.Show(DecodeText(StringLookup.GetString(858276371), StringLookup.GetString(858276597)), DecodeText(StringLookup.GetString(858276530), StringLookup.GetString(858276493)), MessageBoxButtons.YesNo) = DialogResult.Yes Then
                                    ProcessFollowUp()
                                End If
                            End If
                        End If
                    End If
                End If

                ' Reached after both the error report and a successful run. The CheckLengthLimit
                ' exit and the Catch return without resetting the progress bar.
                pbOutput.Value = 0
                pbOutput.Visible = False
                btnExportExcel.Enabled = True
            End If
        Catch ex As Exception
            ' The Catch restores the controls disabled for the run, but not the corpus buttons,
            ' which stay off until a later export succeeds.
            MessageBox.Show(DecodeText(StringLookup.GetString(858275668), StringLookup.GetString(858275643)), StringLookup.GetString(858274964), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtOutput.ForeColor = Color.Red
            txtOutput.Text = ex.Message
            GetSplitContainerSlot6().Panel2Collapsed = False
            If _workingForm IsNot Nothing Then _workingForm.Close()
            _workingForm = Nothing
            GetStartControl().Enabled = True
            BtnSixth.Enabled = True
            btnVarManager.Enabled = True
            btnExportExcel.Enabled = True
        End Try
    End Sub

End Class
