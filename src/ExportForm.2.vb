' Exports a weighted graph of vertices and edges to a file the user picks, in one of six text
' layouts chosen by radio button. The Click handler first checks a row count, then prepares vertex
' and edge tables through AppState queries on one of two paths selected by AppState.epb, and
' derives an edge weight threshold from the trackbar position. It then builds a default file name
' from AppState.eku and AppState.elj and asks for a path. For five layouts it assembles the whole
' output in one string; for the sixth it writes a labelled matrix line by line. Many AppState
' flags are read and reset along the way, so the result depends on state left by earlier steps of
' the program.
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class ExportForm
    Inherits Form

    ''' <summary>
    ''' Every step runs inside this one handler. Several locals, such as tableFound, countValue and
    ''' formatIndex, rely on their default of zero when no branch assigns them.
    ''' </summary>
    Private Sub ExportData(sender As Object, e As EventArgs) Handles primaryButton.Click
        Dim countValue As Integer
        Dim extension As String
        Dim fileName As String
        Dim basePath As String
        Dim formatIndex As Short
        Dim tableFound As Short
        Dim similarity(,) As Single
        Dim padding, nodeCount, edgeCount, labelLength, labelWidth As Integer
        Dim widthText, weightText As String
        Dim threshold As Single
        Dim labels() As String
        Dim vertexCount, listCount As Integer
        Dim itemNames() As String
        Dim output, sql As String
        Dim vertexTable, edgeTable As DataTable
        Dim saveDialog As SaveFileDialog
        Dim weights() As Double
        Dim lastIndex, percent, cutIndex, level As Integer
        Dim weightTable As DataTable
        Dim listTable As DataTable
        Dim exportFlag As Boolean
        Dim copiedTable, pairTable As DataTable
        Dim matrixTable As DataTable
        Dim column As Integer
        Dim pairRow As DataRow
        Dim dendroForm As GalleFen.ExportForm
        Dim similarityTable, unitTable As DataTable
        Dim values() As Single
        Dim distances(,) As Double
        Dim valueCount, valuePercent, valueIndex As Integer
        Dim unitCount, valueLevel As Integer
        Dim levelText As String
        Dim valueTable, unitRows, unitCountTable As DataTable
        Dim unitRow As DataRow
        Dim otherIndex As Integer
        Dim similarityRow As DataRow
        Dim nodeTable, linkTable As DataTable
        Dim matrix(,) As Double
        Dim cellValue As Double
        Dim matrixPath As String
        Dim col As Integer
        Dim outputPath As String

        ' With emn at 5, forcing elj to 0 makes the later elj < 3 branches run, so the list step
        ' and the emn = 5 similarity step below are taken.
        If AppState.emn = 5 Then
            AppState.elj = 0
        End If
        ' formatIndex (0 to 5) drives both the save dialog and the Select Case that builds the
        ' output. If no button is checked, it stays 0 and extension stays Nothing.
        If fifthRadioButton.Checked Then
            formatIndex = 0
            extension = StringTable2.awk(858386891)
        End If
        If fourthRadioButton.Checked Then
            formatIndex = 1
            extension = StringTable2.awk(858386897)
        End If
        If thirdRadioButton.Checked Then
            formatIndex = 2
            extension = StringTable2.awk(858750053)
        End If
        If secondRadioButton.Checked Then
            formatIndex = 3
            extension = StringTable2.awk(858386908)
        End If
        If firstRadioButton.Checked Then
            formatIndex = 4
            extension = StringTable2.awk(858386859)
        End If
        If sixthRadioButton.Checked Then
            formatIndex = 5
            extension = StringTable2.awk(858275139)
        End If
        ' tableFound stays 0 unless gle returns True, and in that case countValue also stays 0, so
        ' both outcomes lead to the prompt below.
        If AppState.gle(StringTable2.awk(858405609)) Then
            tableFound = 1
        End If
        If tableFound = 1 Then
            AppState.ProbeLength = 0
            ' ProbeLength is reset to 0, handed to CountRows, and then read back as the row count.
            AppState.CountRows(StringTable2.awk(858750068), AppState.ProbeLength)
            countValue = CInt(AppState.ProbeLength)
        End If
        output = Nothing
        ' The Yes/No answer is kept in _chartKind. No calls erw, sets elm to 3 and closes the
        ' form; Yes simply ends the handler with nothing exported.
        If countValue < 1 Or tableFound = 0 Then
            _chartKind = MsgBox(AppState.Messages(629) & StringTable2.awk(858402043) & AppState.Messages(1201), MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
            If _chartKind = MsgBoxResult.No Then
                AppState.erw(StringTable2.awk(858405609))
                AppState.elm = 3
                Close()
            End If
        Else
            ' Any epb other than 4 builds the graph from item lists and a weight table. epb = 4
            ' builds it from units at level ela with computed similarities.
            If AppState.epb <> 4 Then
                AppState.erw(StringTable2.awk(858454272))
                AppState.erw(StringTable2.awk(858449131))
                AppState.erv(StringTable2.awk(858749982))
                AppState.erv(StringTable2.awk(858750085))
                ' At elj of 3 or more only one erv call runs; below 3, erw and three erv calls
                ' run, followed by the list and pair steps.
                If AppState.elj >= 3 Then
                    AppState.erv(StringTable2.awk(858750834))
                Else
                    AppState.erw(StringTable2.awk(858750934))
                    AppState.erv(StringTable2.awk(858750880))
                    AppState.erv(StringTable2.awk(858750532))
                    AppState.erv(StringTable2.awk(858750525))
                End If
                If AppState.elj < 3 Then
                    listCount = countValue
                    ' itemNames is sized from the earlier count but filled from index 1 using the
                    ' row count of listTable, so slot 0 is left empty.
                    ReDim itemNames(listCount)
                    listTable = AppState.glf(StringTable2.awk(858750643))
                    listCount = listTable.Rows.Count
                    For _currentIndex = 0 To listCount - 1
                        itemNames(_currentIndex + 1) = CStr(listTable.Rows(_currentIndex)(0))
                    Next
                    ' exportFlag is True only for the duration of the ExportSimilarities call, and
                    ' only when gle reports that the name is absent.
                    If AppState.emn = 5 Then
                        If Not AppState.gle(StringTable2.awk(858434236)) Then
                            exportFlag = True
                            ReportBuilder.ExportSimilarities(exportFlag)
                            exportFlag = False
                        End If
                    Else
                        AppState.erw(StringTable2.awk(858434236))
                        AppState.erv(StringTable2.awk(858747203))
                        ' When elg(17) is 12, the queried table is exported as it is; otherwise
                        ' pairs are derived from the matrix table.
                        If AppState.elg(17) = 12 Then
                            copiedTable = AppState.glf(StringTable2.awk(858747154))
                            AppState.ExportTableToFile(copiedTable, StringTable2.awk(858434236))
                        Else
                            matrixTable = AppState.glf(StringTable2.awk(858448342))
                            pairTable = New DataTable()
                            pairTable.Columns.Add(StringTable2.awk(858747108))
                            pairTable.Columns.Add(StringTable2.awk(858747120))
                            pairTable.Columns.Add(StringTable2.awk(858747074))
                            ' Column 0 is skipped, so column c belongs to item c and row r to item
                            ' r + 1; the diagonal is where column equals row index + 1.
                            For _currentIndex = 0 To matrixTable.Rows.Count - 1
                                For column = 1 To matrixTable.Columns.Count - 1
                                    If column <> _currentIndex + 1 Then
                                        ' IsDBNull is tested first so that the late-bound
                                        ' comparison never sees a null cell. Only positive values
                                        ' become pairs; for example, row 0, column 3 holding 0.4
                                        ' gives the pair (1, 3, 0.4).
                                        If Not IsDBNull(matrixTable.Rows(_currentIndex)(column)) Then
                                            If matrixTable.Rows(_currentIndex)(column) > 0 Then
                                                pairRow = pairTable.NewRow()
                                                pairRow(StringTable2.awk(858747108)) = _currentIndex + 1
                                                pairRow(StringTable2.awk(858747120)) = column
                                                pairRow(StringTable2.awk(858747074)) = matrixTable.Rows(_currentIndex)(column)
                                                pairTable.Rows.Add(pairRow)
                                            End If
                                        End If
                                    End If
                                Next
                            Next
                            AppState.ExportTableToFile(pairTable, StringTable2.awk(858434236))
                        End If
                    End If
                End If
                ' Weights come from the first column in the row order the query returns, and the
                ' threshold below is picked by position in that order.
                weightTable = AppState.glf(StringTable2.awk(858747087))
                lastIndex = weightTable.Rows.Count - 1
                ReDim weights(lastIndex)
                For _currentIndex = 0 To lastIndex
                    weights(_currentIndex) = CDbl(weightTable.Rows(_currentIndex)(0))
                Next
                ' For example, trackbar at 7 gives level 3 and 30 percent; with lastIndex 99,
                ' cutIndex = Int(29.7) = 29. Trackbar at 0 gives level 10, which is capped at 80
                ' percent.
                level = 10 - volumeTrackBar.Value
                percent = level * 10
                If level > 7 Then
                    percent = 80
                End If
                ' Int truncates before CInt, so the index is rounded down and stays within
                ' 0..lastIndex while percent is between 0 and 80.
                cutIndex = CInt(Int(percent * lastIndex / 100))
                threshold = CSng(weights(cutIndex))
                AppState.erw(StringTable2.awk(858449141))
                AppState.erv(StringTable2.awk(858747660))
                AppState.ekl = 0
                AppState.ern(StringTable2.awk(858747635), AppState.ekl)
                countValue = CInt(AppState.ekl)
                ' With fewer than 2 counted rows, the handler shows an error, runs the close
                ' button's handler and returns. It skips the final erw calls.
                If countValue < 2 Then
                    MsgBox(AppState.Messages(738) & StringTable2.awk(858402043) & AppState.Messages(686), MsgBoxStyle.Critical, StringTable2.awk(858396743))
                    CloseButton_Click(GetCloseButton(), New EventArgs())
                    Exit Sub
                End If
                AppState.erv(StringTable2.awk(858747610))
                AppState.erv(StringTable2.awk(858747531))
                AppState.erv(StringTable2.awk(858748217))
                AppState.erw(StringTable2.awk(858748342))
                AppState.erv(StringTable2.awk(858748288))
                AppState.erv(StringTable2.awk(858747952))
                AppState.erv(StringTable2.awk(858748137))
                AppState.erw(StringTable2.awk(858748342))
                ' When eor is 3, another ExportForm dialog is shown instead of writing a file. eor
                ' and ela are set back to 0 before returning.
                If AppState.eor = 3 Then
                    dendroForm = New GalleFen.ExportForm()
                    dendroForm.ShowDialog()
                    AppState.eor = 0
                    AppState.ela = 0
                    Exit Sub
                End If
                vertexTable = AppState.glf(StringTable2.awk(858748063))
                vertexCount = vertexTable.Rows.Count
                ' Str always uses a period as the decimal separator and gives positive numbers a
                ' leading space, which becomes part of the query text.
                edgeTable = AppState.glf(StringTable2.awk(858748689) & Str(threshold) & StringTable2.awk(858748453))
                edgeCount = edgeTable.Rows.Count
            Else
                ' In this unit path the level text comes from ela through Str, with Trim removing
                ' the leading space that Str adds.
                AppState.erw(StringTable2.awk(858431883))
                AppState.erv(StringTable2.awk(858748650))
                unitTable = New DataTable()
                unitTable.Columns.Add(StringTable2.awk(858417556))
                levelText = Trim(Str(AppState.ela))
                ' _isLocked only changes the middle fragment of the query; the level is inserted
                ' three times either way.
                If Not AppState._isLocked Then
                    sql = StringTable2.awk(858748605) & Trim(levelText) & StringTable2.awk(858753402) & Trim(levelText) & StringTable2.awk(858753518) & Trim(levelText) & StringTable2.awk(858418169)
                Else
                    sql = StringTable2.awk(858748605) & Trim(levelText) & StringTable2.awk(858753495) & Trim(levelText) & StringTable2.awk(858753518) & Trim(levelText) & StringTable2.awk(858418169)
                End If
                unitRows = AppState.glf(sql)
                ' Only the first column of each result row is copied into the single-column
                ' unitTable before that table is exported.
                For _currentIndex = 0 To unitRows.Rows.Count - 1
                    unitRow = unitTable.NewRow()
                    unitRow(StringTable2.awk(858417556)) = unitRows.Rows(_currentIndex)(0)
                    unitTable.Rows.Add(unitRow)
                Next
                AppState.ExportTableToFile(unitTable, StringTable2.awk(858431883))
                unitCountTable = AppState.glf(StringTable2.awk(858753105) & Trim(levelText) & StringTable2.awk(858753262))
                unitCount = unitCountTable.Rows.Count
                If Not AppState.gle(StringTable2.awk(858493521)) Then
                    ReportBuilder.BuildPairCounts()
                End If
                ' VB array bounds are upper bounds, so the array is (unitCount + 1) by (unitCount
                ' + 1). Row 0 and column 0 are unused because the loops run from 1 to unitCount.
                distances = New Double(unitCount, unitCount) {}
                ReportBuilder.ComputeCosineSimilarity(distances, similarity)
                vertexTable = AppState.glf(StringTable2.awk(858753870))
                vertexCount = vertexTable.Rows.Count
                AppState.erw(StringTable2.awk(858434236))
                AppState.erv(StringTable2.awk(858747203))
                similarityTable = New DataTable()
                similarityTable.Columns.Add(StringTable2.awk(858747108))
                similarityTable.Columns.Add(StringTable2.awk(858747120))
                similarityTable.Columns.Add(StringTable2.awk(858747074))
                ' Every positive off-diagonal cell becomes a row, so a symmetric pair is written
                ' twice, once as (i, j) and once as (j, i).
                For _currentIndex = 1 To unitCount
                    For otherIndex = 1 To unitCount
                        If _currentIndex <> otherIndex And distances(_currentIndex, otherIndex) > 0 Then
                            similarityRow = similarityTable.NewRow()
                            similarityRow(StringTable2.awk(858747108)) = _currentIndex
                            similarityRow(StringTable2.awk(858747120)) = otherIndex
                            similarityRow(StringTable2.awk(858747074)) = distances(_currentIndex, otherIndex)
                            similarityTable.Rows.Add(similarityRow)
                        End If
                    Next
                Next
                AppState.ExportTableToFile(similarityTable, StringTable2.awk(858434236))
                valueTable = AppState.glf(StringTable2.awk(858753803))
                valueCount = valueTable.Rows.Count
                ' Values come from column 2. The array has one slot more than there are rows, so
                ' the top index valueCount is still valid.
                ReDim values(valueTable.Rows.Count)
                For _currentIndex = 0 To valueTable.Rows.Count - 1
                    values(_currentIndex) = CSng(valueTable.Rows(_currentIndex)(2))
                Next
                valueLevel = 10 - volumeTrackBar.Value
                valuePercent = valueLevel * 10
                If valueLevel > 7 Then
                    valuePercent = 80
                End If
                ' This path scales by the row count rather than the last index. For example, 50
                ' rows with trackbar 4 give level 6, 60 percent and index 30; at the 80 percent
                ' cap the index stays below the count.
                valueIndex = CInt(Int(valuePercent * valueCount / 100))
                threshold = values(valueIndex)
                edgeTable = AppState.glf(StringTable2.awk(858754009) & Str(threshold) & StringTable2.awk(858753736))
                edgeCount = edgeTable.Rows.Count
            End If

            AppState.eku = StringTable2.awk(858753722)
            ' elj decides how the default name is built. Values 0 to 3 share one rule, 4 appends a
            ' separator and Trim(ekz(3)), 5 uses a fixed name, 6 appends a fixed suffix, and any
            ' other value leaves fileName as Nothing.
            Select Case AppState.elj
                Case Is <= 3
                    ' Up to eight uppercased characters of eku are taken, starting after
                    ' Len(basePath) characters. If the separator string appears at position 6, the
                    ' first 5 characters are kept before the extension; otherwise all of them are
                    ' kept.
                    _exportFolder = UCase(Mid(AppState.eku, Len(basePath) + 1, 8))
                    If InStr(1, _exportFolder, StringTable2.awk(858393109)) > 0 Then
                        fileName = Strings.Left(_exportFolder, InStr(1, _exportFolder, StringTable2.awk(858393109)) - 1) & extension
                    Else
                        fileName = Strings.Left(_exportFolder, 8) & extension
                    End If
                Case 4
                    _exportFolder = UCase(Mid(AppState.eku, Len(basePath) + 1, 8))
                    If InStr(1, _exportFolder, StringTable2.awk(858393109)) > 0 Then
                        fileName = Strings.Left(_exportFolder, InStr(1, _exportFolder, StringTable2.awk(858393109)) - 1) & StringTable2.awk(858392686) & Trim(AppState.ekz(3)) & extension
                    Else
                        fileName = Strings.Left(_exportFolder, 8) & StringTable2.awk(858392686) & Trim(AppState.ekz(3)) & extension
                    End If
                Case 5
                    fileName = StringTable2.awk(858753673) & extension
                Case 6
                    _exportFolder = UCase(Mid(AppState.eku, Len(basePath) + 1, 8))
                    If InStr(1, _exportFolder, StringTable2.awk(858393109)) > 0 Then
                        fileName = Strings.Left(_exportFolder, InStr(1, _exportFolder, StringTable2.awk(858393109)) - 1) & StringTable2.awk(858753693) & extension
                    Else
                        fileName = Strings.Left(_exportFolder, 8) & StringTable2.awk(858753693) & extension
                    End If
            End Select

            saveDialog = New SaveFileDialog()
            ' Layout 5 uses its own fixed default name and filter. The other layouts use the
            ' derived name and a filter ending in their extension.
            If formatIndex = 5 Then
                saveDialog.FileName = StringTable2.awk(858451906)
                saveDialog.Filter = StringTable2.awk(858754415)
            Else
                saveDialog.FileName = fileName
                saveDialog.Filter = StringTable2.awk(858387288) & extension
            End If
            saveDialog.Title = StringTable2.awk(858503179)
            saveDialog.InitialDirectory = AppState.DefaultExportFolder
            ' Or evaluates both sides. Cancelling or leaving the name blank returns without
            ' writing, and the final erw calls do not run.
            If saveDialog.ShowDialog() <> DialogResult.OK Or saveDialog.FileName = "" Then
                Exit Sub
            End If
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            Select Case formatIndex
                Case 0
                    ' Layout 0 writes a header holding the vertex count, then each vertex label
                    ' through a Strings function chosen by name at run time, closed by a
                    ' double-quote character.
                    output = StringTable2.awk(858387247) & Str(vertexCount) & StringTable2.awk(858387256)
                    output &= StringTable2.awk(858387222)
                    For _currentIndex = 0 To vertexCount - 1
                        ' Every vertex except the last is followed by a separator string, so the
                        ' list has no trailing separator.
                        If _currentIndex < vertexCount - 1 Then
                            output = output & StringTable2.awk(858437401) & NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.awk(858401983), New Object() {vertexTable.Rows(_currentIndex)(0)}, Nothing, Nothing, Nothing) & """"c & StringTable2.awk(858397344)
                        Else
                            output = output & StringTable2.awk(858437401) & NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.awk(858401983), New Object() {vertexTable.Rows(_currentIndex)(0)}, Nothing, Nothing, Nothing) & """"c
                        End If
                    Next
                    output &= StringTable2.awk(858387442)
                    For _currentIndex = 0 To edgeCount - 1
                        ' Concatenating "" adds nothing; the fields are separated only by the
                        ' leading space Str gives non-negative numbers from columns 1, 3 and 4.
                        output = output & "" & Str(edgeTable.Rows(_currentIndex)(1))
                        output = output & "" & Str(edgeTable.Rows(_currentIndex)(3))
                        output = output & "" & Str(edgeTable.Rows(_currentIndex)(4)) & StringTable2.awk(858391109)
                    Next
                Case 1
                    output = StringTable2.awk(858387394)
                    output &= StringTable2.awk(858387412)
                    output &= StringTable2.awk(858387366)
                    ' Vertex ids are the zero-based row positions from Str(_currentIndex).
                    For _currentIndex = 0 To vertexCount - 1
                        output &= StringTable2.awk(858387372)
                        output &= StringTable2.awk(858387391)
                        output = output & StringTable2.awk(858387339) & Str(_currentIndex)
                        output = output & StringTable2.awk(858391109) & StringTable2.awk(858754369) & StringTable2.awk(858437401) & NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.awk(858401983), New Object() {vertexTable.Rows(_currentIndex)(0)}, Nothing, Nothing, Nothing) & """"c
                        output &= StringTable2.awk(858387054)
                    Next
                    For _currentIndex = 0 To edgeCount - 1
                        output &= StringTable2.awk(858387066)
                        output &= StringTable2.awk(858387391)
                        ' Endpoints from columns 1 and 3 are reduced by 1 to match the zero-based
                        ' vertex ids; for example, 1 and 4 become 0 and 3.
                        output = output & StringTable2.awk(858387013) & Str(edgeTable.Rows(_currentIndex)(1) - 1)
                        output = output & StringTable2.awk(858754390) & Str(edgeTable.Rows(_currentIndex)(3) - 1)
                        output = output & StringTable2.awk(858386985) & Str(edgeTable.Rows(_currentIndex)(4))
                        output &= StringTable2.awk(858387054)
                    Next
                    output &= StringTable2.awk(858386954)
                Case 2
                    output = StringTable2.awk(858454621)
                    output &= StringTable2.awk(858455332)
                    output &= StringTable2.awk(858455206)
                    output &= StringTable2.awk(858455907)
                    output &= StringTable2.awk(858455900)
                    ' Layout 2 reads its own node query, taking the id from column 1 and the label
                    ' from column 0, rather than using vertexTable.
                    nodeTable = AppState.glf(StringTable2.awk(858754341))
                    nodeCount = nodeTable.Rows.Count
                    For _currentIndex = 0 To nodeCount - 1
                        output = output & StringTable2.awk(858458560) & Trim(Str(nodeTable.Rows(_currentIndex)(1))) & StringTable2.awk(858458619)
                        output &= StringTable2.awk(858452130)
                        output &= StringTable2.awk(858452152)
                        ' Labels of up to 7 characters get a fixed fragment. Longer labels get
                        ' width 70 + 10 per extra character; for example, a 10-character label
                        ' gives padding -3 and width 100.
                        labelLength = Len(nodeTable.Rows(_currentIndex)(0))
                        padding = 7 - labelLength
                        If padding >= 0 Then
                            output &= StringTable2.awk(858754472)
                        Else
                            labelWidth = 70 + Math.Abs(padding) * 10
                            widthText = Trim(Str(labelWidth))
                            output = output & StringTable2.awk(858754461) & widthText & StringTable2.awk(858754173)
                        End If
                        ' The node whose label equals ekz(1) gets a different style fragment, and
                        ' further down it gets one extra fragment as well.
                        If nodeTable.Rows(_currentIndex)(0) = AppState.ekz(1) Then
                            output &= StringTable2.awk(858452560)
                            output &= StringTable2.awk(858452494)
                        Else
                            output &= StringTable2.awk(858458509)
                            output &= StringTable2.awk(858452494)
                        End If
                        ' The converted label is stored in _listFilePath and passed to ery before
                        ' it is written into the node entry.
                        _listFilePath = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.awk(858401983), New Object() {nodeTable.Rows(_currentIndex)(0)}, Nothing, Nothing, Nothing))
                        AppState.ery(_listFilePath)
                        output = output & StringTable2.awk(858453475) & _listFilePath & StringTable2.awk(858452651)
                        output &= StringTable2.awk(858453497)
                        If nodeTable.Rows(_currentIndex)(0) = AppState.ekz(1) Then
                            output &= StringTable2.awk(858453409)
                        End If
                        output &= StringTable2.awk(858453097)
                        output &= StringTable2.awk(858453063)
                        output &= StringTable2.awk(858453077)
                    Next
                    ' The link query also embeds the threshold. nodeCount is reused here to hold
                    ' the link count.
                    linkTable = AppState.glf(StringTable2.awk(858754139) & Str(threshold) & StringTable2.awk(858754926))
                    nodeCount = linkTable.Rows.Count
                    For _currentIndex = 0 To nodeCount - 1
                        ' The weight is formatted with a pattern, parsed back with CDbl and turned
                        ' into text with Str; LTrim then removes Str's leading space.
                        weightText = LTrim(Str(CDbl(Format(linkTable.Rows(_currentIndex)(StringTable2.awk(858494283)), StringTable2.awk(858393336)))))
                        ' Link ids are zero-based positions, while source and target are taken
                        ' from columns 1 and 3 unchanged, matching the node ids from column 1.
                        output = output & StringTable2.awk(858459595) & Trim(Str(_currentIndex)) & StringTable2.awk(858459031) & Trim(CStr(linkTable.Rows(_currentIndex)(1))) & StringTable2.awk(858458725) & Trim(CStr(linkTable.Rows(_currentIndex)(3))) & StringTable2.awk(858458619)
                        output &= StringTable2.awk(858459615)
                        output &= StringTable2.awk(858459573)
                        output &= StringTable2.awk(858459542)
                        output &= StringTable2.awk(858459215)
                        output &= StringTable2.awk(858459154)
                        output = output & StringTable2.awk(858754892) & weightText & StringTable2.awk(858459478)
                        output &= StringTable2.awk(858459265)
                        output &= StringTable2.awk(858460012)
                        output &= StringTable2.awk(858459976)
                        output &= StringTable2.awk(858459993)
                    Next
                    output &= StringTable2.awk(858459913)
                    output &= StringTable2.awk(858459934)
                Case 3
                    ' Layout 3 numbers vertices from 1, so the edge columns are written without
                    ' adjustment, just as in layout 0.
                    output = StringTable2.awk(858386960) & Str(vertexCount)
                    For _currentIndex = 0 To vertexCount - 1
                        output = output & StringTable2.awk(858391109) & Str(_currentIndex + 1)
                        output = output & StringTable2.awk(858397869) & StringTable2.awk(858437401) & NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.awk(858401983), New Object() {vertexTable.Rows(_currentIndex)(0)}, Nothing, Nothing, Nothing) & """"c
                    Next
                    output &= StringTable2.awk(858754825)
                    For _currentIndex = 0 To edgeCount - 1
                        output = output & "" & Str(edgeTable.Rows(_currentIndex)(1))
                        output = output & "" & Str(edgeTable.Rows(_currentIndex)(3))
                        output = output & "" & Str(edgeTable.Rows(_currentIndex)(4)) & StringTable2.awk(858391109)
                    Next
                Case 4
                    ' Labels here are zero-based by row position, so each edge looks up
                    ' labels(column - 1); an edge from 1 to 4 uses labels(0) and labels(3).
                    ReDim labels(vertexCount)
                    output = StringTable2.awk(858754841)
                    For _currentIndex = 0 To vertexCount - 1
                        labels(_currentIndex) = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.awk(858401983), New Object() {vertexTable.Rows(_currentIndex)(0)}, Nothing, Nothing, Nothing))
                    Next
                    For _currentIndex = 0 To edgeCount - 1
                        output = output & StringTable2.awk(858755049) & labels(edgeTable.Rows(_currentIndex)(1) - 1) & StringTable2.awk(858437401)
                        output = output & StringTable2.awk(858387136) & labels(edgeTable.Rows(_currentIndex)(3) - 1) & StringTable2.awk(858437401)
                        output &= Str(edgeTable.Rows(_currentIndex)(4))
                    Next
                Case 5
                    ' Layout 5 indexes labels by column 1 of vertexTable, not by row position. The
                    ' loops below read indices 1 to vertexCount, and matrix cells with no edge
                    ' keep the value 0.
                    ReDim labels(vertexCount)
                    matrix = New Double(vertexCount, vertexCount) {}
                    For _currentIndex = 0 To vertexCount - 1
                        labels(vertexTable.Rows(_currentIndex)(1)) = CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.awk(858401983), New Object() {vertexTable.Rows(_currentIndex)(0)}, Nothing, Nothing, Nothing))
                    Next
                    For _currentIndex = 0 To edgeTable.Rows.Count - 1
                        ' The weight is formatted with a pattern and parsed back, and then stored
                        ' at the cell [column 1, column 3]. A later duplicate pair overwrites an
                        ' earlier one.
                        cellValue = CDbl(Format(edgeTable.Rows(_currentIndex)(4), StringTable2.awk(858392567)))
                        matrix(edgeTable.Rows(_currentIndex)(1), edgeTable.Rows(_currentIndex)(3)) = cellValue
                    Next
                    Try
                        matrixPath = saveDialog.FileName
                        AppState.ers(matrixPath)
                        ' Opened for append, with a UTF-8 byte order mark, after ers has removed
                        ' an existing file.
                        Using matrixWriter As New StreamWriter(saveDialog.FileName, True, Encoding.UTF8)
                            ' The header row starts with one separator, leaving the corner cell
                            ' empty, and then lists the uppercased labels without a trailing
                            ' separator.
                            output = StringTable2.awk(858451712)
                            For _currentIndex = 1 To vertexCount
                                If _currentIndex = vertexCount Then
                                    output &= UCase(labels(_currentIndex))
                                Else
                                    output = output & UCase(labels(_currentIndex)) & StringTable2.awk(858451712)
                                End If
                            Next
                            matrixWriter.WriteLine(output)
                            ' Each data row begins with its uppercased label and a separator,
                            ' followed by that row's cells written with Str.
                            For _currentIndex = 1 To vertexCount
                                output = UCase(labels(_currentIndex)) & StringTable2.awk(858451712)
                                For col = 1 To vertexCount
                                    If col = vertexCount Then
                                        output &= Str(matrix(_currentIndex, col))
                                    Else
                                        output = output & Str(matrix(_currentIndex, col)) & StringTable2.awk(858451712)
                                    End If
                                Next
                                matrixWriter.WriteLine(output)
                            Next
                            matrixWriter.Close()
                        End Using
                        ' The success message sits inside the Try, so it appears only if every
                        ' write succeeded. Any exception shows only its message, and the cleanup
                        ' below still runs.
                        MessageBox.Show(AppState.Messages(1709))
                    Catch matrixError As Exception
                        MessageBox.Show(matrixError.Message)
                    End Try
            End Select

            ' Layout 5 has already written its file above, so only the other layouts reach this
            ' writer.
            If formatIndex <> 5 Then
                Try
                    outputPath = saveDialog.FileName
                    AppState.ers(outputPath)
                    ' StreamWriter(path, True) appends using UTF-8 without a byte order mark,
                    ' unlike the layout 5 writer. The single WriteLine also ends the file with a
                    ' line break.
                    Using writer As New StreamWriter(saveDialog.FileName, True)
                        writer.WriteLine(output)
                        writer.Close()
                    End Using
                    MessageBox.Show(AppState.Messages(1709))
                Catch writeError As Exception
                    MessageBox.Show(writeError.Message)
                End Try
            End If
            ' This cleanup runs after any save attempt, including a failed write, but not after
            ' the earlier Exit Sub returns.
            AppState.erw(StringTable2.awk(858454272))
            AppState.erw(StringTable2.awk(858449131))
            AppState.erw(StringTable2.awk(858449141))
            ' And evaluates both conditions. The two extra names get erw only when elj is below 3
            ' and emn is not 5.
            If AppState.elj < 3 And AppState.emn <> 5 Then
                AppState.erw(StringTable2.awk(858434236))
                AppState.erw(StringTable2.awk(858750934))
            End If
        End If
    End Sub

End Class
