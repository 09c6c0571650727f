' Exports whichever tables the form is showing when its save button is pressed, mostly as CSV
' files. The string in ekz(12) selects a branch. Within it, the selected tab, UnitType,
' AnalysisMode, elr(15) or ekz(49) decide which DataTables are taken, either from the grids'
' DataSource or from fresh GetDataTable queries. Each table goes through a SaveFileDialog rooted
' at DefaultExportFolder and then ExportDataToCSV, whose Boolean result picks the message shown;
' some cases hand the work to ExportToFile, GlossaryToCSV or ExportAlternateTables instead. One
' case writes a plain text file line by line, reusing the shared ProbePath, ProbeLength and
' _currentText fields as scratch state between queries.
Option Explicit On
Imports System
Imports System.IO
Imports System.Data
Imports System.Math
Imports System.Windows.Forms
Imports Nevron.Chart


Partial Public Class FormTabTables
    Inherits Form

    ''' <summary>
    ''' Handles the export button. ekz(12) picks the branch, then the selected tab,
    ''' UnitType, AnalysisMode or OptionValues(15) picks the tables. Each table gets its own save
    ''' dialog, so cancelling one skips only that file and any later dialog in the branch still
    ''' opens.
    ''' </summary>
    Private Sub ExportButtonClick(sender As Object, e As EventArgs) Handles TastoSalva.Click
        '   Export visualized tables to Comma Separated Values (CSV) file 
        If ekz(12) = alfa(449) Then
            ' Tab index 1 exports the single table bound to DataGridView4; every other tab falls
            ' through to the UnitType test.
            If TabControl1.SelectedIndex = 1 Then
                ' TryCast gives Nothing when DataSource is not a DataTable, and that Nothing is
                ' passed on to ExportDataToCSV unchanged.
                Dim DtSENTENCE As DataTable = TryCast(DataGridView4.DataSource, DataTable)
                Dim dlgExportToTxt = New SaveFileDialog With {.Filter = alfa(97), .Title = alfa(98), .FileName = ProfileName & alfa(450), .InitialDirectory = DefaultExportFolder}
                ' ShowDialog runs before the file name test; Cancel or closing the dialog skips
                ' this table without touching the cursor or showing a message.
                If dlgExportToTxt.ShowDialog = Windows.Forms.DialogResult.OK And dlgExportToTxt.FileName <> String.Empty Then
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    ' A True result shows Messages(1709); False shows Messages(1744) & alfa(96),
                    ' the same text passed in as the last argument. The wait cursor is set only
                    ' around this call and reset right after it.
                    If ExportDataToCSV(dlgExportToTxt.FileName, DtSENTENCE, alfa(95), Messages(1744) & alfa(96)) = True Then
                        MsgBox(Messages(1709))
                    Else
                        MsgBox(Messages(1744) & alfa(96))
                    End If
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                End If
            ElseIf UnitType = 1 Then
                ' With UnitType 1 a single file is written from DataGridView2 after its columns
                ' are renamed.
                Dim DtWORD As DataTable = TryCast(DataGridView2.DataSource, DataTable)
                ' The renames act on the DataTable bound to DataGridView2 itself, so the new
                ' column names remain after the export. The table needs at least five columns, and
                ' a Nothing from TryCast makes the first rename raise NullReferenceException.
                DtWORD.Columns.Item(0).ColumnName = alfa(451)
                DtWORD.Columns.Item(1).ColumnName = alfa(419)
                DtWORD.Columns.Item(2).ColumnName = alfa(429)
                DtWORD.Columns.Item(3).ColumnName = alfa(452)
                DtWORD.Columns.Item(4).ColumnName = alfa(308)
                Dim dlgExportToTxt = New SaveFileDialog With {.Filter = alfa(97), .Title = alfa(98), .FileName = ProfileName & alfa(453), .InitialDirectory = DefaultExportFolder}
                If dlgExportToTxt.ShowDialog = Windows.Forms.DialogResult.OK And dlgExportToTxt.FileName <> String.Empty Then
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    If ExportDataToCSV(dlgExportToTxt.FileName, DtWORD, alfa(95), Messages(1744) & alfa(96)) = True Then
                        MsgBox(Messages(1709))
                    Else
                        MsgBox(Messages(1744) & alfa(96))
                    End If
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                End If
            Else
                ' When neither tab 1 nor UnitType 1 applies, the forms table from DataGridView2
                ' and the variables table from DataGridView3 go to two separate files.
                Dim DtFORMS As DataTable = TryCast(DataGridView2.DataSource, DataTable)
                Dim DtVARIABLES As DataTable = TryCast(DataGridView3.DataSource, DataTable)
                ' Combo1.Text is joined untrimmed here, unlike the alfa(491) case, so any
                ' surrounding spaces reach the suggested file name.
                Dim dlgExportToTxt = New SaveFileDialog With {.Filter = alfa(97), .Title = alfa(98), .FileName = ProfileName & alfa(454) & Combo1.Text & alfa(455), .InitialDirectory = DefaultExportFolder}
                If dlgExportToTxt.ShowDialog = Windows.Forms.DialogResult.OK And dlgExportToTxt.FileName <> String.Empty Then
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    If ExportDataToCSV(dlgExportToTxt.FileName, DtFORMS, alfa(95), Messages(1744) & alfa(96)) = True Then
                        MsgBox(Messages(1709))
                    Else
                        MsgBox(Messages(1744) & alfa(96))
                    End If
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                End If
                ' Only the final piece differs from the first suggested name: alfa(456) instead of
                ' alfa(455).
                Dim dlgExportToTxt2 = New SaveFileDialog With {.Filter = alfa(97), .Title = alfa(98), .FileName = ProfileName & alfa(454) & Combo1.Text & alfa(456), .InitialDirectory = DefaultExportFolder}
                If dlgExportToTxt2.ShowDialog = Windows.Forms.DialogResult.OK And dlgExportToTxt2.FileName <> String.Empty Then
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    If ExportDataToCSV(dlgExportToTxt2.FileName, DtVARIABLES, alfa(95), Messages(1744) & alfa(96)) = True Then
                        MsgBox(Messages(1709))
                    Else
                        MsgBox(Messages(1744) & alfa(96))
                    End If
                    System.Windows.Forms.Cursor.Current = Cursors.Default
                End If
            End If
        ElseIf ekz(12) = alfa(457) And AnalysisMode = 4 Then
            ' In analysis mode 4 the two tables come from DataGridView4 and DataGridView5, and
            ' both dialogs use alfa(460) as title rather than alfa(98).
            Dim DtCRONOFORMS As DataTable = TryCast(DataGridView4.DataSource, DataTable)
            Dim DtCRONOVARIABLES As DataTable = TryCast(DataGridView5.DataSource, DataTable)
            Dim dlgExportToTxt = New SaveFileDialog With {.Filter = alfa(97), .Title = alfa(460), .FileName = ProfileName & alfa(458), .InitialDirectory = DefaultExportFolder}
            If dlgExportToTxt.ShowDialog = Windows.Forms.DialogResult.OK And dlgExportToTxt.FileName <> String.Empty Then
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                If ExportDataToCSV(dlgExportToTxt.FileName, DtCRONOFORMS, alfa(95), Messages(1744) & alfa(96)) = True Then
                    MsgBox(Messages(1709))
                Else
                    MsgBox(Messages(1744) & alfa(96))
                End If
                System.Windows.Forms.Cursor.Current = Cursors.Default
            End If
            Dim dlgExportToTxt2 = New SaveFileDialog With {.Filter = alfa(97), .Title = alfa(460), .FileName = ProfileName & alfa(459), .InitialDirectory = DefaultExportFolder}
            If dlgExportToTxt2.ShowDialog = Windows.Forms.DialogResult.OK And dlgExportToTxt2.FileName <> String.Empty Then
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                If ExportDataToCSV(dlgExportToTxt2.FileName, DtCRONOVARIABLES, alfa(95), Messages(1744) & alfa(96)) = True Then
                    MsgBox(Messages(1709))
                Else
                    MsgBox(Messages(1744) & alfa(96))
                End If
                System.Windows.Forms.Cursor.Current = Cursors.Default
            End If
        Else
            ' Cases are compared in order and only the first match runs; a value matching none of
            ' them exports nothing and shows no message. ekz(12) equal to alfa(449) never reaches
            ' this point because the first If has already taken it.
            Select Case ekz(12)
                Case alfa(461)
                    ' The glossary export runs entirely inside GlossaryToCSV; no dialog, cursor or
                    ' message is handled here.
                    GlossaryToCSV()
                Case alfa(462)
                    ' Tab 0 writes one file from DataGridView1; any other tab writes the sentence
                    ' and variable tables from DataGridView2 and DataGridView3 as two files.
                    If TabControl1.SelectedIndex = 0 Then
                        Dim Table1 As DataTable = TryCast(DataGridView1.DataSource, DataTable)
                        Dim dlgExportToTxt = New SaveFileDialog With {.Filter = alfa(97), .Title = alfa(98), .FileName = ProfileName & alfa(463), .InitialDirectory = DefaultExportFolder}
                        If dlgExportToTxt.ShowDialog = Windows.Forms.DialogResult.OK And dlgExportToTxt.FileName <> String.Empty Then
                            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                            If ExportDataToCSV(dlgExportToTxt.FileName, Table1, alfa(95), Messages(1744) & alfa(96)) = True Then
                                MsgBox(Messages(1709))
                            Else
                                MsgBox(Messages(1744) & alfa(96))
                            End If
                            System.Windows.Forms.Cursor.Current = Cursors.Default
                        End If
                    Else
                        Dim DtSENTENCE As DataTable = TryCast(DataGridView2.DataSource, DataTable)
                        Dim DtVARIABLES As DataTable = TryCast(DataGridView3.DataSource, DataTable)
                        ' These names use alfa(464) and alfa(465) after ProfileName, with no
                        ' Combo1 text, unlike the two-file branch under alfa(449).
                        Dim dlgExportToTxt = New SaveFileDialog With {.Filter = alfa(97), .Title = alfa(98), .FileName = ProfileName & alfa(464), .InitialDirectory = DefaultExportFolder}
                        If dlgExportToTxt.ShowDialog = Windows.Forms.DialogResult.OK And dlgExportToTxt.FileName <> String.Empty Then
                            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                            If ExportDataToCSV(dlgExportToTxt.FileName, DtSENTENCE, alfa(95), Messages(1744) & alfa(96)) = True Then
                                MsgBox(Messages(1709))
                            Else
                                MsgBox(Messages(1744) & alfa(96))
                            End If
                            System.Windows.Forms.Cursor.Current = Cursors.Default
                        End If
                        Dim dlgExportToTxt2 = New SaveFileDialog With {.Filter = alfa(97), .Title = alfa(98), .FileName = ProfileName & alfa(465), .InitialDirectory = DefaultExportFolder}
                        If dlgExportToTxt2.ShowDialog = Windows.Forms.DialogResult.OK And dlgExportToTxt2.FileName <> String.Empty Then
                            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                            If ExportDataToCSV(dlgExportToTxt2.FileName, DtVARIABLES, alfa(95), Messages(1744) & alfa(96)) = True Then
                                MsgBox(Messages(1709))
                            Else
                                MsgBox(Messages(1744) & alfa(96))
                            End If
                            System.Windows.Forms.Cursor.Current = Cursors.Default
                        End If
                    End If
                Case alfa(496)
                    ' ExportAlternateTables does the whole export for this case.
                    ExportAlternateTables()
                Case alfa(491)
                    Dim strQUERY As String = Nothing
                    ' This case runs only when the first tab's caption equals Messages(1479) in
                    ' upper case or the second tab's caption equals Messages(807); otherwise it
                    ' does nothing. Or does not short-circuit, so both captions are read and the
                    ' control needs at least two tab pages.
                    If TabControl1.TabPages.Item(0).Text = UCase(Messages(1479)) Or TabControl1.TabPages.Item(1).Text = Messages(807) Then
                        DataGridView1.Refresh()
                        ' XTable starts as DataGridView1 but is only used in the tab 2 block,
                        ' which points it at DataGridView4 first.
                        Dim XTable As DataGridView = DataGridView1
                        ' The three SelectedIndex blocks are separate Ifs, but a tab control has
                        ' one selected index, so at most one of them runs.
                        If TabControl1.SelectedIndex = 0 Then
                            Dim DtWORDS As DataTable = TryCast(DataGridView1.DataSource, DataTable)
                            ' Six columns are renamed here, one more than in the UnitType 1
                            ' branch: alfa(227) goes first and the other five names follow in the
                            ' same order.
                            DtWORDS.Columns.Item(0).ColumnName = alfa(227)
                            DtWORDS.Columns.Item(1).ColumnName = alfa(451)
                            DtWORDS.Columns.Item(2).ColumnName = alfa(419)
                            DtWORDS.Columns.Item(3).ColumnName = alfa(429)
                            DtWORDS.Columns.Item(4).ColumnName = alfa(452)
                            DtWORDS.Columns.Item(5).ColumnName = alfa(308)
                            ' The suggested name and folder are set after construction, and the
                            ' name carries no ProfileName prefix.
                            Dim dlgExportToTxt = New SaveFileDialog With {.Filter = alfa(97), .Title = alfa(98)}
                            ' The suggested name joins alfa(466), alfa(467), the trimmed
                            ' Combo1.Text and alfa(402); strQUERY only carries that file name.
                            strQUERY = alfa(466)
                            strQUERY += alfa(467) & Trim(Combo1.Text) & alfa(402)
                            dlgExportToTxt.FileName = strQUERY
                            dlgExportToTxt.InitialDirectory = DefaultExportFolder
                            If dlgExportToTxt.ShowDialog = Windows.Forms.DialogResult.OK And dlgExportToTxt.FileName <> String.Empty Then
                                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                                If ExportDataToCSV(dlgExportToTxt.FileName, DtWORDS, alfa(95), Messages(1744) & alfa(96)) = True Then
                                    MsgBox(Messages(1709))
                                Else
                                    MsgBox(Messages(1744) & alfa(96))
                                End If
                                System.Windows.Forms.Cursor.Current = Cursors.Default
                            End If
                            ' The follow-up prompt depends only on _isLocked, not on whether the
                            ' CSV above was saved or cancelled, and it names the trimmed
                            ' Combo1.Text.
                            If _isLocked = False Then
                                Dim answer As Integer = MsgBox(Messages(1196) & alfa(468) & Trim(Combo1.Text) & alfa(469), MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                                If answer = vbYes Then
                                    ' CDbl requires Combo1.Text to be numeric; otherwise
                                    ' InvalidCastException is raised. Str puts a leading space
                                    ' before a non-negative number, which Trim removes: for "3"
                                    ' the name becomes alfa(470) & "3" & alfa(401).
                                    Dim dlgExportToTxt2 = New SaveFileDialog With {.FileName = alfa(470) & Trim(Str(CDbl(Combo1.Text))) & alfa(401), .Filter = alfa(497), .Title = alfa(498), .InitialDirectory = DefaultExportFolder}
                                    If dlgExportToTxt2.ShowDialog = Windows.Forms.DialogResult.OK And dlgExportToTxt2.FileName <> String.Empty Then
                                        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                                        ' exportFile is the same path as dlgExportToTxt2.FileName,
                                        ' so LTrimFile acts on the file the writer then opens.
                                        Dim exportFile As String = dlgExportToTxt2.FileName
                                        LTrimFile(exportFile)
                                        ' True opens the file for appending, after LTrimFile has
                                        ' removed an existing one.
                                        Using sw As New StreamWriter(dlgExportToTxt2.FileName, True)
                                            Dim cronw As String = Trim(Combo1.Text)
                                            ' The query text embeds DbPrefix twice and the trimmed
                                            ' Combo1.Text value. ProbePath is a shared field, so
                                            ' each later query in this loop overwrites it.
                                            ProbePath = alfa(499) & DbPrefix & alfa(500) & DbPrefix & alfa(501) & cronw & alfa(502)
                                            Dim dtCronCateg As DataTable = GetDataTable(ProbePath)
                                            ' lastcronw starts at 2. A first row whose column 0 is
                                            ' 2 therefore does not count as a change and gets no
                                            ' category header, while any other first value does.
                                            Dim lastcronw As Integer = 2
                                            ' Rows are read in the order the query returns them,
                                            ' and a header can appear only where column 0 differs
                                            ' from the previous row, so that order decides where
                                            ' headers fall. Example: column 0 values 2, 2, 5, 5
                                            ' give segnale1 values 0, 0, 1, 0, and only the third
                                            ' row may get a header.
                                            For _rowIndex = 0 To dtCronCateg.Rows.Count - 1
                                                Dim cronw_i As Integer = CInt(dtCronCateg.Rows(_rowIndex).Item(0))
                                                Dim segnale1 As Int16 = 0
                                                If cronw_i <> lastcronw Then
                                                    segnale1 = 1
                                                End If
                                                Dim frq As Integer = CInt(dtCronCateg.Rows(_rowIndex).Item(1))
                                                ' This category query runs for every row, though its
                                                ' rows are only read when segnale1 is 1.
                                                ProbePath = alfa(503) & cronw_i & ""
                                                Dim dtCategCRFrq As DataTable = GetDataTable(ProbePath)
                                                Dim rowsCronF As Integer = dtCategCRFrq.Rows.Count
                                                ProbePath = alfa(504)
                                                ' ProbeLength is reset to 0 before CountersTable
                                                ' receives it with alfa(504), and whatever value it
                                                ' holds afterwards becomes categ_i. A value left at
                                                ' 0 or 1 fails the categ_i > 1 test and suppresses
                                                ' the header.
                                                ProbeLength = 0
                                                CountersTable(ProbePath, ProbeLength)
                                                Dim categ_i As Integer = CInt(ProbeLength)
                                                Dim strCATEGCRONO As String = Nothing
                                                If segnale1 = 1 Then
                                                    If categ_i > 1 Then
                                                        ' The header is the literal "CATEGORIES: " followed,
                                                        ' for each row of dtCategCRFrq, by alfa(505), the
                                                        ' trimmed LABEL value and "; ". With no category
                                                        ' rows it is just "CATEGORIES: ", which is still
                                                        ' written.
                                                        strCATEGCRONO = "CATEGORIES: "
                                                        For _currentRow = 0 To rowsCronF - 1
                                                            strCATEGCRONO &= alfa(505) & Trim(dtCategCRFrq.Rows(_currentRow).Item("LABEL")) & "; "
                                                        Next
                                                    End If
                                                End If
                                                ' strCATEGCRONO stays Nothing when no header was
                                                ' built. VB compares Nothing as an empty string, so
                                                ' the test is False and no line is written.
                                                If strCATEGCRONO > String.Empty Then
                                                    sw.WriteLine(strCATEGCRONO)
                                                End If
                                                ' Column 3 of the current row is stored in the
                                                ' shared _currentText field and passed to
                                                ' CreateCHAINCRONO. The field's value after that
                                                ' call is written, followed by an empty line that
                                                ' separates entries.
                                                _currentText = dtCronCateg.Rows(_rowIndex).Item(3)
                                                CreateCHAINCRONO(_currentText)
                                                sw.WriteLine(_currentText)
                                                sw.WriteLine(String.Empty)
                                                ' Recording this row's column 0 value makes the next
                                                ' row's change test compare against it.
                                                lastcronw = cronw_i
                                            Next
                                            ' The success message appears while the writer is
                                            ' still open; End Using then flushes and closes the
                                            ' file.
                                            MsgBox(Messages(1709))
                                        End Using
                                        System.Windows.Forms.Cursor.Current = Cursors.Default
                                    End If
                                End If
                            End If
                        End If
                        If TabControl1.SelectedIndex = 1 Then
                            ' Tab 1 renames the six columns of DataGridView2's bound table in
                            ' place and suggests alfa(276), without ProfileName, as the file name.
                            strQUERY = alfa(276)
                            Dim DtSENTENCES As DataTable = TryCast(DataGridView2.DataSource, DataTable)
                            DtSENTENCES.Columns.Item(0).ColumnName = alfa(277)
                            DtSENTENCES.Columns.Item(1).ColumnName = alfa(267)
                            DtSENTENCES.Columns.Item(2).ColumnName = alfa(268)
                            DtSENTENCES.Columns.Item(3).ColumnName = alfa(492)
                            DtSENTENCES.Columns.Item(4).ColumnName = alfa(278)
                            DtSENTENCES.Columns.Item(5).ColumnName = alfa(279)
                            Dim dlgExportToTxt = New SaveFileDialog With {.Filter = alfa(97), .Title = alfa(98)}
                            strQUERY = alfa(276)
                            dlgExportToTxt.FileName = strQUERY
                            dlgExportToTxt.InitialDirectory = DefaultExportFolder
                            If dlgExportToTxt.ShowDialog = Windows.Forms.DialogResult.OK And dlgExportToTxt.FileName <> String.Empty Then
                                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                                If ExportDataToCSV(dlgExportToTxt.FileName, DtSENTENCES, alfa(95), Messages(1744) & alfa(96)) = True Then
                                    MsgBox(Messages(1709))
                                Else
                                    MsgBox(Messages(1744) & alfa(96))
                                End If
                                System.Windows.Forms.Cursor.Current = Cursors.Default
                            End If
                        End If
                        If TabControl1.SelectedIndex = 2 Then
                            strQUERY = alfa(280)
                            ' Str puts a leading space before a non-negative CollocationSpan,
                            ' which Trim removes: a span of 5 gives alfa(280) & alfa(471) & "5" &
                            ' alfa(402).
                            strQUERY = strQUERY + alfa(471) + Trim(Str(CollocationSpan)) + alfa(402)
                            XTable = DataGridView4
                            ' This tab hands the grid itself, not its DataTable, to ExportToFile
                            ' together with the suggested name; no dialog is opened here.
                            ExportToFile(XTable, strQUERY)
                        End If
                    End If
                ' This case is reached only when AnalysisMode is not 4, since the first ElseIf
                ' takes alfa(457) with mode 4. Both tables are fetched by query for group elr(16)
                ' rather than read from the grids, then merged into one file.
                Case alfa(457)
                    Dim DtFORMS As New DataTable
                    Dim DtVARIABLES As New DataTable
                    ' Int16, so an elr(16) value outside -32768 to 32767 raises
                    ' OverflowException on assignment.
                    Dim GROUPNUMBER As Int16
                    ' elr(15) = 1 selects the alfa(472) and alfa(476) queries with the group
                    ' number three times each; otherwise the alfa(479) and alfa(481) queries use
                    ' it once. LTrim(Str(7)) gives "7", and joining the Int16 directly also gives
                    ' "7", so both forms put the same digits in the query.
                    If elr(15) = 1 Then
                        GROUPNUMBER = elr(16)
                        ProbePath = alfa(472) & LTrim(Str(GROUPNUMBER)) & alfa(473) & LTrim(Str(GROUPNUMBER)) & alfa(474) & LTrim(Str(GROUPNUMBER)) & alfa(475)
                        DtFORMS = GetDataTable(ProbePath)
                        ProbePath = alfa(476) & LTrim(Str(GROUPNUMBER)) & alfa(473) & LTrim(Str(GROUPNUMBER)) & alfa(477) & LTrim(Str(GROUPNUMBER)) & alfa(478)
                        DtVARIABLES = GetDataTable(ProbePath)
                    Else
                        GROUPNUMBER = elr(16)
                        ProbePath = alfa(479) & GROUPNUMBER & alfa(480)
                        DtFORMS = GetDataTable(ProbePath)
                        ProbePath = alfa(481) & GROUPNUMBER & alfa(482)
                        DtVARIABLES = GetDataTable(ProbePath)
                    End If
                    Dim newrow As DataRow
                    ' A blank row and then a header row of alfa(227) and alfa(495) are appended to
                    ' the forms table, separating it from the variable rows copied below. Both
                    ' rows set column 2 to 0, so the table needs at least three columns and column
                    ' 2 must accept a number.
                    newrow = DtFORMS.NewRow()
                    newrow(0) = String.Empty
                    newrow(1) = String.Empty
                    newrow(2) = 0
                    DtFORMS.Rows.Add(newrow)
                    newrow = DtFORMS.NewRow()
                    newrow(0) = alfa(227)
                    newrow(1) = alfa(495)
                    newrow(2) = 0
                    DtFORMS.Rows.Add(newrow)
                    ' The loop stops at Count - 2, so the last row of DtVARIABLES is never copied.
                    ' With 4 rows, indices 0 to 2 are appended; with 0 or 1 rows nothing is.
                    For _rowIndex = 0 To DtVARIABLES.Rows.Count - 2
                        Dim DRFORMS As DataRow
                        DRFORMS = DtFORMS.NewRow()
                        DRFORMS(0) = DtVARIABLES.Rows(_rowIndex).Item(0)
                        DRFORMS(1) = DtVARIABLES.Rows(_rowIndex).Item(1)
                        DRFORMS(2) = DtVARIABLES.Rows(_rowIndex).Item(2)
                        DtFORMS.Rows.Add(DRFORMS)
                    Next
                    Dim dlgExportToTxt = New SaveFileDialog With {.Filter = alfa(97), .Title = alfa(98)}
                    If elr(15) = 1 Then
                        ' Str(GROUPNUMBER) is not trimmed, so a non-negative group number is
                        ' preceded by a space: group 7 suggests alfa(483) & " 7".
                        dlgExportToTxt.FileName = alfa(483) & Str(GROUPNUMBER)
                    Else
                        dlgExportToTxt.FileName = alfa(484) & Str(GROUPNUMBER)
                    End If
                    dlgExportToTxt.InitialDirectory = DefaultExportFolder
                    If dlgExportToTxt.ShowDialog = Windows.Forms.DialogResult.OK And dlgExportToTxt.FileName <> String.Empty Then
                        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                        ' The merged table is written as one CSV: forms rows, then the separator
                        ' and header rows, then the variable rows.
                        If ExportDataToCSV(dlgExportToTxt.FileName, DtFORMS, alfa(95), Messages(1744) & alfa(96)) = True Then
                            MsgBox(Messages(1709))
                        Else
                            MsgBox(Messages(1744) & alfa(96))
                        End If
                        System.Windows.Forms.Cursor.Current = Cursors.Default
                    End If
                Case alfa(493)
                    ' elr(15) = 1 reads DataGridView4 and, unless the ekz(49) test exits early,
                    ' DataGridView5; otherwise DataGridView2 and DataGridView3 are both offered.
                    If elr(15) = 1 Then
                        Dim DtFORMS As DataTable = TryCast(DataGridView4.DataSource, DataTable)
                        Dim dlgExportToTxt = New SaveFileDialog With {.Filter = alfa(97), .Title = alfa(98)}
                        ' The suggested name ends with ekz(3) or Tokens(1), depending
                        ' on ekz(49).
                        If ekz(49) = alfa(485) Then
                            dlgExportToTxt.FileName = ProfileName & alfa(486) & ekz(3)
                        Else
                            dlgExportToTxt.FileName = ProfileName & alfa(486) & Tokens(1)
                        End If
                        dlgExportToTxt.InitialDirectory = DefaultExportFolder
                        If dlgExportToTxt.ShowDialog = Windows.Forms.DialogResult.OK And dlgExportToTxt.FileName <> String.Empty Then
                            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                            If ExportDataToCSV(dlgExportToTxt.FileName, DtFORMS, alfa(95), Messages(1744) & alfa(96)) = True Then
                                MsgBox(Messages(1709))
                            Else
                                MsgBox(Messages(1744) & alfa(96))
                            End If
                            System.Windows.Forms.Cursor.Current = Cursors.Default
                        End If
                        ' When ekz(49) equals alfa(485), only the first file is offered.
                        If ekz(49) = alfa(485) Then Exit Sub
                        ' The second token's table is on DataGridView5, as the Else branch takes
                        ' it from DataGridView3.
                        Dim DtIND_FOR As DataTable = TryCast(DataGridView5.DataSource, DataTable)
                        Dim dlgExportToTxt2 = New SaveFileDialog With {.Filter = alfa(97), .Title = alfa(98)}
                        ' The second name always uses alfa(487) and Tokens(2), since the ekz(49) =
                        ' alfa(485) case has already exited.
                        dlgExportToTxt2.FileName = ProfileName & alfa(487) & Tokens(2)
                        dlgExportToTxt2.InitialDirectory = DefaultExportFolder
                        If dlgExportToTxt2.ShowDialog = Windows.Forms.DialogResult.OK And dlgExportToTxt2.FileName <> String.Empty Then
                            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                            If ExportDataToCSV(dlgExportToTxt2.FileName, DtIND_FOR, alfa(95), Messages(1744) & alfa(96)) = True Then
                                MsgBox(Messages(1709))
                            Else
                                MsgBox(Messages(1744) & alfa(96))
                            End If
                            System.Windows.Forms.Cursor.Current = Cursors.Default
                        End If
                    Else
                        Dim DtSENTENCE As DataTable = TryCast(DataGridView2.DataSource, DataTable)
                        Dim DtVARIABLES As DataTable = TryCast(DataGridView3.DataSource, DataTable)
                        Dim dlgExportToTxt = New SaveFileDialog With {.Filter = alfa(97), .Title = alfa(98)}
                        ' With ekz(49) equal to alfa(485), both names end in ekz(3) and differ
                        ' only by alfa(488) versus alfa(489). Otherwise both use alfa(487) and
                        ' differ by Tokens(1) versus Tokens(2).
                        If ekz(49) = alfa(485) Then
                            dlgExportToTxt.FileName = ProfileName & alfa(488) & ekz(3)
                        Else
                            dlgExportToTxt.FileName = ProfileName & alfa(487) & Tokens(1)
                        End If
                        dlgExportToTxt.InitialDirectory = DefaultExportFolder
                        If dlgExportToTxt.ShowDialog = Windows.Forms.DialogResult.OK And dlgExportToTxt.FileName <> String.Empty Then
                            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                            If ExportDataToCSV(dlgExportToTxt.FileName, DtSENTENCE, alfa(95), Messages(1744) & alfa(96)) = True Then
                                MsgBox(Messages(1709))
                            Else
                                MsgBox(Messages(1744) & alfa(96))
                            End If
                            System.Windows.Forms.Cursor.Current = Cursors.Default
                        End If
                        Dim dlgExportToTxt2 = New SaveFileDialog With {.Filter = alfa(97), .Title = alfa(98)}
                        If ekz(49) = alfa(485) Then
                            dlgExportToTxt2.FileName = ProfileName & alfa(489) & ekz(3)
                        Else
                            dlgExportToTxt2.FileName = ProfileName & alfa(487) & Tokens(2)
                        End If
                        dlgExportToTxt2.InitialDirectory = DefaultExportFolder
                        If dlgExportToTxt2.ShowDialog = Windows.Forms.DialogResult.OK And dlgExportToTxt2.FileName <> String.Empty Then
                            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                            If ExportDataToCSV(dlgExportToTxt2.FileName, DtVARIABLES, alfa(95), Messages(1744) & alfa(96)) = True Then
                                MsgBox(Messages(1709))
                            Else
                                MsgBox(Messages(1744) & alfa(96))
                            End If
                            System.Windows.Forms.Cursor.Current = Cursors.Default
                        End If
                    End If
                Case alfa(494)
                    ' The suggested name joins alfa(490), ekz(5) and alfa(402); ExportToFile
                    ' receives DataGridView1 itself and handles the rest.
                    Dim strQUERY As String = alfa(490) & ekz(5) & alfa(402)
                    ExportToFile(DataGridView1, strQUERY)
            End Select
        End If
    End Sub

End Class
