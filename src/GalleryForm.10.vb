' Builds a text report of marked passages from working database tables, all inside one click
' handler. When RadioSlot05 is checked the handler only calls CompareMeansWrite. Otherwise it
' fills a DataTable from a query and stores it, then runs a fixed series of SQL statements through
' AppState. It checks a row count and a variance before it asks for a file name. It then writes a
' header and one block per group with matching terms wrapped in markers, and, unless RadioSlot04
' is checked, repeats the pipeline for the other token in AppState.Tokens, appending to the same
' file. Every SQL text passes through the shared AppState.ProbePath, and scalar results come back
' in AppState.ProbeLength and AppState.ProbeValue, so each must be read before the next query
' overwrites it.
#Region " Imports "

Imports System.IO
Imports Microsoft.VisualBasic.CompilerServices

#End Region

Partial Friend NotInheritable Class GalleryForm
    Inherits Form

#Region " Export"
    ''' <summary>
    ''' Handles CancelButton.Click, and its failure paths for too few rows and for no groups set
    ''' that same button's Enabled to False.
    ''' </summary>
    Private Sub ExportClick(sender As Object, e As EventArgs) Handles CancelButton.Click

        ' All locals are declared up front. The second pass reuses t_star, hasGroups, valueLabel
        ' and the loop counters from the first pass, but gets its own table variables.
        Dim profile As String
        Dim valueLabel As String
        Dim resultTable As DataTable
        Dim fileName As String
        Dim valoreSoglia_t As Single
        Dim i As Integer
        Dim formatted As Object
        Dim baseName As String
        Dim lineCounter As Short
        Dim tableName As String
        Dim recordCount, totalCount As Integer
        Dim t_star As Single
        Dim saveDialog As SaveFileDialog
        Dim passage As String
        Dim sourceTable As DataTable
        Dim defaultFileName As String
        Dim variance As Double
        Dim newRow As DataRow
        Dim position, k, termCount As Integer
        Dim groupKey As Object
        Dim labelCount As Integer
        Dim header As String
        Dim groupsTable As DataTable
        Dim hasGroups As Short
        Dim groupId, textId As Object
        Dim labelsTable, termsTable, secondTable As DataTable
        Dim secondTableName As String
        Dim secondSource As DataTable
        Dim secondRow As DataRow
        Dim secondGroups, secondLabels, secondTerms As DataTable
        ' scrivo is read once, so the export below never runs while RadioSlot05 is checked.
        Dim scrivo As Boolean = GetRadioSlot05().Checked

        If scrivo Then

            CompareMeansWrite()

        Else

            ' Cursor.Current goes back to Default after each pass and before the variance message.
            Cursor.Current = Cursors.WaitCursor
            ' t_star is the cut-off that later picks a term's opening marker: 3.84 when
            ' RadioSlot02 is checked, 1.96 otherwise. RadioSlot02 also picks between two query
            ' texts further down.
            If GetRadioSlot02().Checked Then
                t_star = 3.84F
            Else
                t_star = 1.96F
            End If
            ' valoreSoglia_t holds the negated cut-off, for example -1.96 when t_star is 1.96.
            valoreSoglia_t = t_star * -1.0F

            ' This is the same name that resultTable is stored under below, and that name is
            ' dropped again on both failure paths and at the end of each pass.
            AppState.DropTable(StringTable2.GetString(858307435))
            valueLabel = StringTable2.GetString(858418117)
            AppState.DropTable(StringTable2.GetString(858327171))
            ' ProbePath keeps the last SQL text assigned to it until the next assignment, and
            ' ExecuteSql receives that text as its argument.
            AppState.ProbePath = StringTable2.GetString(858327189)
            AppState.ExecuteSql(AppState.ProbePath)

            ' resultTable gets six columns keyed by name, and secondTable in the second pass gets
            ' the same six names.
            resultTable = New DataTable
            resultTable.Columns.Add(StringTable2.GetString(858327829))
            resultTable.Columns.Add(StringTable2.GetString(858444171))
            resultTable.Columns.Add(StringTable2.GetString(858328033))
            resultTable.Columns.Add(StringTable2.GetString(858328041))
            resultTable.Columns.Add(StringTable2.GetString(858284688))
            resultTable.Columns.Add(StringTable2.GetString(858261368))

            If GetRadioSlot02().Checked Then
                ' ekz(10) is spliced in four times. The two variants share their first pieces and
                ' differ only in the last two.
                AppState.ProbePath = StringTable2.GetString(858328049) & AppState.ekz(10) & StringTable2.GetString(858327983) & AppState.ekz(10) & StringTable2.GetString(858327944) & AppState.ekz(10) & StringTable2.GetString(858327766) & AppState.ekz(10) & StringTable2.GetString(858327732)
            Else
                AppState.ProbePath = StringTable2.GetString(858328049) & AppState.ekz(10) & StringTable2.GetString(858327983) & AppState.ekz(10) & StringTable2.GetString(858327944) & AppState.ekz(10) & StringTable2.GetString(858327706) & AppState.ekz(10) & StringTable2.GetString(858328440)
            End If
            sourceTable = AppState.GetDataTable(AppState.ProbePath)

            ' Builds one result row per source row. Source columns 0 and 3 are copied, columns 1
            ' and 2 go through a Math method chosen by name, and the last column is column 2
            ' divided by column 3.
            For CurrentIndex = 0 To sourceTable.Rows.Count - 1
                newRow = resultTable.NewRow()
                ' Every row's first column gets the same text: a fixed prefix plus valueLabel put
                ' into a format string.
                newRow(StringTable2.GetString(858327829)) = StringTable2.GetString(858287121) + String.Format(StringTable2.GetString(858328414), valueLabel)
                newRow(StringTable2.GetString(858444171)) = sourceTable.Rows(CurrentIndex)(0)
                ' LateGet with a Nothing instance and GetType(Math) calls a shared Math method by
                ' name. The cell is passed as an Object, so the overload is resolved at run time.
                newRow(StringTable2.GetString(858328033)) = NewLateBinding.LateGet(Nothing, GetType(Math), StringTable2.GetString(858411175), New Object() {sourceTable.Rows(CurrentIndex)(1)}, Nothing, Nothing, Nothing)
                newRow(StringTable2.GetString(858328041)) = NewLateBinding.LateGet(Nothing, GetType(Math), StringTable2.GetString(858411175), New Object() {sourceTable.Rows(CurrentIndex)(2)}, Nothing, Nothing, Nothing)
                newRow(StringTable2.GetString(858284688)) = sourceTable.Rows(CurrentIndex)(3)
                ' Late-bound / converts both cells to numbers and yields a Double, for example 6
                ' and 4 give 1.5. A cell that does not convert throws here.
                newRow(StringTable2.GetString(858261368)) = sourceTable.Rows(CurrentIndex)(2) / sourceTable.Rows(CurrentIndex)(3)
                resultTable.Rows.Add(newRow)
            Next

            tableName = StringTable2.GetString(858307435)
            ' The DataTable is stored under the name dropped at the start, before the SQL that
            ' follows runs.
            AppState.StoreTable(resultTable, tableName)
            formatted = Format(valueLabel, StringTable2.GetString(858499814))
            ' Format returns a String, which is held in the Object formatted, so + between it and
            ' the string pieces concatenates.
            AppState.ProbePath = StringTable2.GetString(858328357) + formatted + StringTable2.GetString(858460403)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.DropTable(StringTable2.GetString(858429027))

            If GetRadioSlot02().Checked Then
                ' The two variants share the text before ekz(10) and differ only in the piece
                ' after it.
                AppState.ProbePath = StringTable2.GetString(858328552) + AppState.ekz(10) + StringTable2.GetString(858328458)
            Else
                AppState.ProbePath = StringTable2.GetString(858328552) + AppState.ekz(10) + StringTable2.GetString(858328137)
            End If
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858484489)
            AppState.ExecuteSql(AppState.ProbePath)
            ' ProbeLength is zeroed, then filled by CountRows. Fewer than 3 rows stops the export
            ' with a message, while the second pass needs only 1.
            AppState.ProbePath = StringTable2.GetString(858328076)
            AppState.ProbeLength = 0
            AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)

            If AppState.ProbeLength < 3 Then
                MsgBox(StringTable2.GetString(858328308), MsgBoxStyle.OkOnly)
                AppState.DropTable(StringTable2.GetString(858307435))
                AppState.DropTable(StringTable2.GetString(858327171))
                AppState.DropTable(StringTable2.GetString(858429027))
                ' On this path no file dialog is shown and no file is written.
                CancelButton().Enabled = False
            Else
                AppState.DropTable(StringTable2.GetString(858435256))
                ' When ekz(1) equals the fixed string, the queries below are restricted by ekz(2)
                ' and ekz(3). Any other value runs fixed query texts with nothing spliced in.
                If AppState.ekz(1) <> StringTable2.GetString(858307832) Then
                    AppState.ProbePath = StringTable2.GetString(858328227)
                Else
                    ' ekz(2) and ekz(3) are set on this branch for the queries that read
                    ' them. The second pass sets ekz(3) again to its switched ekz(10).
                    AppState.ekz(2) = ThemeComboBox().Text
                    AppState.ekz(3) = AppState.ekz(10)
                    ' Single quotes in ekz(3) are doubled so the value fits inside a quoted SQL
                    ' literal, for example it's becomes it''s. ekz(2) comes from the combo box and
                    ' is inserted as typed.
                    AppState.ProbePath = StringTable2.GetString(858328702) & AppState.ekz(2) & StringTable2.GetString(858315267) & Replace(AppState.ekz(3), "'", "''") & StringTable2.GetString(858325478)
                End If
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.DropTable(StringTable2.GetString(858306750))
                ' These four statements have no values spliced in and run in this fixed order. The
                ' second pass runs the same four in the same order.
                AppState.ProbePath = StringTable2.GetString(858325395)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858325018)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858325195)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858325178)
                AppState.ExecuteSql(AppState.ProbePath)

                If AppState.ekz(1) <> StringTable2.GetString(858307832) Then
                    AppState.ProbePath = StringTable2.GetString(858425573)
                Else
                    ' This branch uses the same ekz(2) and escaped ekz(3) as the restricted query
                    ' above, wrapped in different text pieces.
                    AppState.ProbePath = StringTable2.GetString(858325986) & AppState.ekz(2) & StringTable2.GetString(858315267) & Replace(AppState.ekz(3), "'", "''") & StringTable2.GetString(858325600)
                End If
                AppState.ProbeLength = 0
                ' QueryLong writes its scalar into ProbeLength. That value is copied to totalCount
                ' and spliced into the next SQL as digits, for example 250 becomes the text 250.
                AppState.QueryLong(AppState.ProbePath, AppState.ProbeLength)
                totalCount = CInt(AppState.ProbeLength)
                AppState.ProbePath = StringTable2.GetString(858325580) & totalCount & ""
                AppState.ExecuteSql(AppState.ProbePath)
                ' Six more fixed statements run in order before the single-value query that yields
                ' the variance.
                AppState.ProbePath = StringTable2.GetString(858325511)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858325751)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858326398)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858326319)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858326509)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858326434)
                AppState.ProbeValue = 0.0F
                ' QuerySingle fills ProbeValue, a Single, which is widened into the Double
                ' variance.
                AppState.QuerySingle(AppState.ProbePath, AppState.ProbeValue)
                variance = AppState.ProbeValue

                ' A value below 1.0 ends the export before any file dialog, after dropping the
                ' working tables. For example, 0.5 stops here while 4.0 goes on.
                If variance < 1.0 Then
                    AppState.DropTable(StringTable2.GetString(858307435))
                    AppState.DropTable(StringTable2.GetString(858326121))
                    AppState.DropTable(StringTable2.GetString(858326082))
                    AppState.DropTable(StringTable2.GetString(858435256))
                    AppState.DropTable(StringTable2.GetString(858306750))
                    Cursor.Current = Cursors.Default
                    MsgBox(StringTable2.GetString(858326102), MsgBoxStyle.OkOnly)
                Else
                    ' The square root is spliced in with Str, which always writes a period as the
                    ' decimal separator and a leading space for non-negative values. For example,
                    ' 2.25 becomes 1.5 and the text " 1.5".
                    variance = Math.Sqrt(variance)
                    AppState.ProbePath = StringTable2.GetString(858326062) & Str(variance) & ""
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858326241)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858326230)
                    AppState.ExecuteSql(AppState.ProbePath)
                    AppState.DropTable(StringTable2.GetString(858306706))
                    AppState.ProbePath = StringTable2.GetString(858326905)
                    AppState.ExecuteSql(AppState.ProbePath)
                    ' The row count read here is stored in recordCount.
                    AppState.ProbePath = StringTable2.GetString(858328076)
                    AppState.ProbeLength = 0
                    AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                    recordCount = CInt(AppState.ProbeLength)

                    ' The suggested file name is the profile name, a fixed piece and the current
                    ' token from ekz(10), then a fixed suffix.
                    baseName = AppState.ProfileName & StringTable2.GetString(858392686) & AppState.ekz(10)
                    defaultFileName = baseName & StringTable2.GetString(858326944)
                    saveDialog = New SaveFileDialog
                    saveDialog.FileName = defaultFileName
                    saveDialog.Filter = StringTable2.GetString(858468505)
                    saveDialog.Title = StringTable2.GetString(858469232)
                    saveDialog.InitialDirectory = AppState.DefaultExportFolder
                    ' Or evaluates both tests. The method returns with no file written when the
                    ' dialog is not OK or the name is empty.
                    If saveDialog.ShowDialog() <> DialogResult.OK Or saveDialog.FileName = String.Empty Then
                        Exit Sub
                    End If
                    fileName = saveDialog.FileName
                    ' PrepareOutputFile receives the chosen path before the writer opens it.
                    AppState.PrepareOutputFile(fileName)

                    ' The writer appends, after PrepareOutputFile has removed an existing file.
                    Using writer As New StreamWriter(saveDialog.FileName, True)
                        ' The header is fixed text apart from the profile name, ekz(10) and the
                        ' current date and time. The second pass writes the same block again for
                        ' the other token.
                        writer.WriteLine(StringTable2.GetString(858472292))
                        writer.WriteLine(StringTable2.GetString(858326971))
                        profile = AppState.ProfileName
                        writer.WriteLine(StringTable2.GetString(858510381) & profile & StringTable2.GetString(858405921) & AppState.ekz(10) & StringTable2.GetString(858326607))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        writer.WriteLine(StringTable2.GetString(858479573))
                        ' Today and TimeOfDay are read at write time, so the two passes' headers
                        ' can show different times.
                        writer.WriteLine(StringTable2.GetString(858471939) & Today & StringTable2.GetString(858417031) & TimeOfDay)
                        writer.WriteLine(StringTable2.GetString(858510537))
                        writer.WriteLine(StringTable2.GetString(858479573))
                        writer.WriteLine(StringTable2.GetString(858326576))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        writer.WriteLine(StringTable2.GetString(858479224))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        writer.WriteLine(StringTable2.GetString(858479109))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        writer.WriteLine(StringTable2.GetString(858472173))
                        lineCounter = 1
                        ' hasGroups is 1 only when the named table exists. It is read when headers
                        ' are built in both passes.
                        hasGroups = 0
                        If AppState.TableExists(StringTable2.GetString(858468364)) Then
                            hasGroups = 1
                        End If

                        AppState.DropTable(StringTable2.GetString(858326723))
                        ' The group query uses the trimmed combo text and ekz(10), with quotes
                        ' doubled only in ekz(10).
                        AppState.ProbePath = StringTable2.GetString(858326738) & Trim(ThemeComboBox().Text) & StringTable2.GetString(858315267) & Replace(AppState.ekz(10), "'", "''") & StringTable2.GetString(858331624)
                        AppState.ExecuteSql(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.GetString(858331541)
                        ' The rows are copied into groupsTable, so dropping the working table
                        ' right after leaves them usable.
                        groupsTable = AppState.GetDataTable(AppState.ProbePath)
                        AppState.DropTable(StringTable2.GetString(858326723))

                        ' With no groups the file keeps only its header. Exit Sub inside Using
                        ' still disposes the writer, and the report is not opened.
                        If groupsTable.Rows.Count < 1 Then
                            MsgBox(StringTable2.GetString(858328308), MsgBoxStyle.OkOnly)
                            AppState.DropTable(StringTable2.GetString(858307435))
                            AppState.DropTable(StringTable2.GetString(858327171))
                            AppState.DropTable(StringTable2.GetString(858429027))
                            CancelButton().Enabled = False
                            Exit Sub
                        End If

                        ' Each group row gives a value for the block heading in column 0, a group
                        ' id in column 1, a text id in column 2 and the passage in column 3.
                        For CurrentIndex = 0 To groupsTable.Rows.Count - 1
                            groupId = groupsTable.Rows(CurrentIndex)(1)
                            ' groupId is appended as text to the label query.
                            AppState.ProbePath = StringTable2.GetString(858468748) & groupId & ""
                            labelsTable = AppState.GetDataTable(AppState.ProbePath)
                            labelCount = labelsTable.Rows.Count
                            ' Group ids are treated as 1-based when indexing eqt: id 1
                            ' reads eqt(0). Labels are used only when there are more than
                            ' one of them. The second pass uses them the same way.
                            If AppState.eqt.Count > 1 Then
                                header = StringTable2.GetString(858479284) & Trim(AppState.eqt(CInt(groupId - 1)).ToString())
                            ElseIf hasGroups = 1 Then
                                header = StringTable2.GetString(858479238) & Trim(CStr(groupId))
                            Else
                                header = String.Empty
                            End If
                            ' Each label row appends a fixed separator and its value from the
                            ' named column. Zero rows leave the header as built above.
                            For i = 0 To labelCount - 1
                                header = header & (StringTable2.GetString(858515979) + labelsTable.Rows(i)(StringTable2.GetString(858444171)))
                            Next
                            textId = groupsTable.Rows(CurrentIndex)(2)
                            ' CStr on column 3 throws if the passage cell is DBNull.
                            passage = CStr(groupsTable.Rows(CurrentIndex)(3))
                            writer.WriteLine(StringTable2.GetString(858479252) & header & StringTable2.GetString(858479994))
                            writer.WriteLine(StringTable2.GetString(858472173))
                            ' Column 0 is formatted with a fixed format string, then one fixed
                            ' piece of that text is replaced by another before it is written.
                            writer.WriteLine(StringTable2.GetString(858479941) & Replace(Format(groupsTable.Rows(CurrentIndex)(0), StringTable2.GetString(858459066)), StringTable2.GetString(858393101), StringTable2.GetString(858393109)) & StringTable2.GetString(858447751))
                            writer.WriteLine(StringTable2.GetString(858472173))
                            writer.WriteLine(StringTable2.GetString(858472173))
                            groupKey = textId
                            ' The terms for this text id come back with the term in column 0 and,
                            ' in column 1, the value compared with t_star.
                            AppState.ProbePath = StringTable2.GetString(858331385) & groupKey & StringTable2.GetString(858516809)
                            termsTable = AppState.GetDataTable(AppState.ProbePath)
                            termCount = termsTable.Rows.Count
                            ' A group with no term rows gets only its header lines. When term rows
                            ' exist, the passage is written even if none of the terms occurs in
                            ' it.
                            If termCount > 0 Then
                                For k = 0 To termCount - 1
                                    ' Each term is searched from the start again. Haystack and
                                    ' needle are both wrapped in the same fixed piece, so only
                                    ' matches bounded by it count, and the ends of the passage act
                                    ' as bounds.
                                    position = 0
                                    Do
                                        ' The haystack is rebuilt from the current passage on
                                        ' every turn, so it includes markers added earlier. InStr
                                        ' starts one past the last hit and returns 0 when nothing
                                        ' is found, which ends the loop.
                                        position = InStr(position + 1, StringTable2.GetString(858397869) & UCase(passage) & StringTable2.GetString(858397869), StringTable2.GetString(858397869) & NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {termsTable.Rows(k)(0)}, Nothing, Nothing, Nothing) & StringTable2.GetString(858397869))
                                        If position > 0 Then
                                            ' Terms whose column 1 value is at least t_star get
                                            ' the first opening marker, the others get the second,
                                            ' and both use the same closing marker. With t_star
                                            ' 1.96, a value of 2.4 takes the first marker and 1.2
                                            ' takes the second.
                                            If termsTable.Rows(k)(1) >= t_star Then
                                                ' The match position is used directly as an index
                                                ' into passage. The matched text keeps its original
                                                ' case, and the term's Len gives its span.
                                                passage = Strings.Left(passage, position - 1) & StringTable2.GetString(858468817) & Mid(passage, position, Len(termsTable.Rows(k)(0))) & StringTable2.GetString(858468785) & Mid(passage, position + Len(termsTable.Rows(k)(0)))
                                            Else
                                                passage = Strings.Left(passage, position - 1) & StringTable2.GetString(858332151) & Mid(passage, position, Len(termsTable.Rows(k)(0))) & StringTable2.GetString(858468785) & Mid(passage, position + Len(termsTable.Rows(k)(0)))
                                            End If
                                        End If
                                    Loop While position <> 0
                                Next
                                ' FormatPassage gets the marked passage, which is then written
                                ' between a fixed opening line and the closing marker.
                                AppState.FormatPassage(passage)
                                writer.WriteLine(StringTable2.GetString(858479704))
                                writer.WriteLine(passage)
                                writer.WriteLine(StringTable2.GetString(858468785))
                                writer.WriteLine(StringTable2.GetString(858472173))
                                writer.WriteLine(StringTable2.GetString(858472173))
                            End If
                        Next

                        ' This pass's working tables are dropped before the second pass recreates
                        ' them under the same names.
                        AppState.DropTable(StringTable2.GetString(858307435))
                        AppState.DropTable(StringTable2.GetString(858326121))
                        AppState.DropTable(StringTable2.GetString(858326082))
                        AppState.DropTable(StringTable2.GetString(858435256))
                        Cursor.Current = Cursors.Default

                        ' Unless RadioSlot04 is checked, the export runs a second time for the
                        ' other token. ekz(10), and in the theme-restricted mode ekz(3), stay
                        ' switched after this method returns.
                        If Not GetRadioSlot04().Checked Then
                            ' If ekz(10) is neither token, it becomes Tokens(1).
                            If AppState.ekz(10) = AppState.Tokens(1) Then
                                AppState.ekz(10) = AppState.Tokens(2)
                            Else
                                AppState.ekz(10) = AppState.Tokens(1)
                            End If

                            ' From here the first pass's pipeline repeats for the switched
                            ' ekz(10), with everything appended to the still-open writer.
                            AppState.DropTable(StringTable2.GetString(858307435))
                            valueLabel = StringTable2.GetString(858418117)
                            AppState.DropTable(StringTable2.GetString(858327171))
                            AppState.ProbePath = StringTable2.GetString(858327189)
                            AppState.ExecuteSql(AppState.ProbePath)

                            secondTable = New DataTable
                            secondTable.Columns.Add(StringTable2.GetString(858327829))
                            secondTable.Columns.Add(StringTable2.GetString(858444171))
                            secondTable.Columns.Add(StringTable2.GetString(858328033))
                            secondTable.Columns.Add(StringTable2.GetString(858328041))
                            secondTable.Columns.Add(StringTable2.GetString(858284688))
                            secondTable.Columns.Add(StringTable2.GetString(858261368))

                            If GetRadioSlot02().Checked Then
                                AppState.ProbePath = StringTable2.GetString(858328049) & AppState.ekz(10) & StringTable2.GetString(858327983) & AppState.ekz(10) & StringTable2.GetString(858327944) & AppState.ekz(10) & StringTable2.GetString(858327766) & AppState.ekz(10) & StringTable2.GetString(858327732)
                            Else
                                AppState.ProbePath = StringTable2.GetString(858328049) & AppState.ekz(10) & StringTable2.GetString(858327983) & AppState.ekz(10) & StringTable2.GetString(858327944) & AppState.ekz(10) & StringTable2.GetString(858327706) & AppState.ekz(10) & StringTable2.GetString(858328440)
                            End If
                            ' The source query is built exactly as in the first pass, now with the
                            ' switched token.
                            secondSource = AppState.GetDataTable(AppState.ProbePath)

                            For CurrentIndex = 0 To secondSource.Rows.Count - 1
                                secondRow = secondTable.NewRow()
                                secondRow(StringTable2.GetString(858327829)) = StringTable2.GetString(858287121) + String.Format(StringTable2.GetString(858328414), valueLabel)
                                secondRow(StringTable2.GetString(858444171)) = secondSource.Rows(CurrentIndex)(0)
                                secondRow(StringTable2.GetString(858328033)) = NewLateBinding.LateGet(Nothing, GetType(Math), StringTable2.GetString(858411175), New Object() {secondSource.Rows(CurrentIndex)(1)}, Nothing, Nothing, Nothing)
                                secondRow(StringTable2.GetString(858328041)) = NewLateBinding.LateGet(Nothing, GetType(Math), StringTable2.GetString(858411175), New Object() {secondSource.Rows(CurrentIndex)(2)}, Nothing, Nothing, Nothing)
                                secondRow(StringTable2.GetString(858284688)) = secondSource.Rows(CurrentIndex)(3)
                                ' The same late-bound division applies, so the same conversion
                                ' rules hold for these cells.
                                secondRow(StringTable2.GetString(858261368)) = secondSource.Rows(CurrentIndex)(2) / secondSource.Rows(CurrentIndex)(3)
                                secondTable.Rows.Add(secondRow)
                            Next

                            secondTableName = StringTable2.GetString(858307435)
                            ' secondTable is stored under the same name as resultTable was, since
                            ' that name was dropped just above.
                            AppState.StoreTable(secondTable, secondTableName)
                            formatted = Format(valueLabel, StringTable2.GetString(858499814))
                            AppState.ProbePath = StringTable2.GetString(858328357) + formatted + StringTable2.GetString(858460403)
                            AppState.ExecuteSql(AppState.ProbePath)
                            AppState.DropTable(StringTable2.GetString(858429027))

                            If GetRadioSlot02().Checked Then
                                AppState.ProbePath = StringTable2.GetString(858328552) + AppState.ekz(10) + StringTable2.GetString(858328458)
                            Else
                                AppState.ProbePath = StringTable2.GetString(858328552) + AppState.ekz(10) + StringTable2.GetString(858328137)
                            End If
                            AppState.ExecuteSql(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.GetString(858484489)
                            AppState.ExecuteSql(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.GetString(858328076)
                            AppState.ProbeLength = 0
                            AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)

                            ' The second pass needs only one row, not three. With none, nothing is
                            ' added for this token, and the closing lines are still written.
                            If AppState.ProbeLength >= 1 Then
                                AppState.DropTable(StringTable2.GetString(858435256))
                                ' ekz(2) is not set again here, so the restricted query reuses the
                                ' combo text read in the first pass. Its text pieces differ from
                                ' those of the first pass's restricted query.
                                If AppState.ekz(1) <> StringTable2.GetString(858307832) Then
                                    AppState.ProbePath = StringTable2.GetString(858328227)
                                Else
                                    AppState.ekz(3) = AppState.ekz(10)
                                    AppState.ProbePath = StringTable2.GetString(858332119) & AppState.ekz(2) & StringTable2.GetString(858315267) & Replace(AppState.ekz(3), "'", "''") & StringTable2.GetString(858332522)
                                End If
                                AppState.ExecuteSql(AppState.ProbePath)
                                AppState.DropTable(StringTable2.GetString(858306750))
                                AppState.ProbePath = StringTable2.GetString(858325395)
                                AppState.ExecuteSql(AppState.ProbePath)
                                AppState.ProbePath = StringTable2.GetString(858325018)
                                AppState.ExecuteSql(AppState.ProbePath)
                                AppState.ProbePath = StringTable2.GetString(858325195)
                                AppState.ExecuteSql(AppState.ProbePath)
                                AppState.ProbePath = StringTable2.GetString(858325178)
                                AppState.ExecuteSql(AppState.ProbePath)

                                If AppState.ekz(1) <> StringTable2.GetString(858307832) Then
                                    AppState.ProbePath = StringTable2.GetString(858425573)
                                Else
                                    ' The count query reuses the first pass's pieces with the
                                    ' reassigned ekz(3).
                                    AppState.ProbePath = StringTable2.GetString(858325986) & AppState.ekz(2) & StringTable2.GetString(858315267) & Replace(AppState.ekz(3), "'", "''") & StringTable2.GetString(858325600)
                                End If
                                AppState.ProbeLength = 0
                                AppState.QueryLong(AppState.ProbePath, AppState.ProbeLength)
                                totalCount = CInt(AppState.ProbeLength)
                                AppState.ProbePath = StringTable2.GetString(858325580) & totalCount & ""
                                AppState.ExecuteSql(AppState.ProbePath)
                                AppState.ProbePath = StringTable2.GetString(858325511)
                                AppState.ExecuteSql(AppState.ProbePath)
                                AppState.ProbePath = StringTable2.GetString(858325751)
                                AppState.ExecuteSql(AppState.ProbePath)
                                AppState.ProbePath = StringTable2.GetString(858326398)
                                AppState.ExecuteSql(AppState.ProbePath)
                                AppState.ProbePath = StringTable2.GetString(858326319)
                                AppState.ExecuteSql(AppState.ProbePath)
                                AppState.ProbePath = StringTable2.GetString(858326509)
                                AppState.ExecuteSql(AppState.ProbePath)
                                AppState.ProbePath = StringTable2.GetString(858326434)
                                AppState.ProbeValue = 0.0F
                                AppState.QuerySingle(AppState.ProbePath, AppState.ProbeValue)
                                variance = AppState.ProbeValue

                                ' A variance below 1.0 here exits inside the Using. The writer is
                                ' disposed with the first pass already in the file, no closing
                                ' lines are written, and the report is not opened.
                                If variance < 1.0 Then
                                    AppState.DropTable(StringTable2.GetString(858307435))
                                    AppState.DropTable(StringTable2.GetString(858326121))
                                    AppState.DropTable(StringTable2.GetString(858326082))
                                    AppState.DropTable(StringTable2.GetString(858435256))
                                    AppState.DropTable(StringTable2.GetString(858306750))
                                    Cursor.Current = Cursors.Default
                                    MsgBox(StringTable2.GetString(858326102), MsgBoxStyle.OkOnly)
                                    Exit Sub
                                End If

                                ' The square root is spliced in with Str, the same as in the first
                                ' pass.
                                variance = Math.Sqrt(variance)
                                AppState.ProbePath = StringTable2.GetString(858326062) & Str(variance) & ""
                                AppState.ExecuteSql(AppState.ProbePath)
                                AppState.ProbePath = StringTable2.GetString(858326241)
                                AppState.ExecuteSql(AppState.ProbePath)
                                AppState.ProbePath = StringTable2.GetString(858326230)
                                AppState.ExecuteSql(AppState.ProbePath)
                                AppState.DropTable(StringTable2.GetString(858306706))
                                AppState.ProbePath = StringTable2.GetString(858326905)
                                AppState.ExecuteSql(AppState.ProbePath)
                                AppState.ProbePath = StringTable2.GetString(858328076)
                                AppState.ProbeLength = 0
                                AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                                recordCount = CInt(AppState.ProbeLength)

                                profile = AppState.ProfileName
                                ' The header for the second token repeats the first pass's lines,
                                ' including a fresh date and time.
                                writer.WriteLine(StringTable2.GetString(858510381) & profile & StringTable2.GetString(858405921) & AppState.ekz(10) & StringTable2.GetString(858326607))
                                writer.WriteLine(StringTable2.GetString(858472173))
                                writer.WriteLine(StringTable2.GetString(858479573))
                                writer.WriteLine(StringTable2.GetString(858471939) & Today & StringTable2.GetString(858417031) & TimeOfDay)
                                writer.WriteLine(StringTable2.GetString(858510537))
                                writer.WriteLine(StringTable2.GetString(858479573))
                                writer.WriteLine(StringTable2.GetString(858326576))
                                writer.WriteLine(StringTable2.GetString(858472173))
                                writer.WriteLine(StringTable2.GetString(858479224))
                                writer.WriteLine(StringTable2.GetString(858472173))
                                writer.WriteLine(StringTable2.GetString(858479109))
                                writer.WriteLine(StringTable2.GetString(858472173))
                                writer.WriteLine(StringTable2.GetString(858472173))
                                lineCounter = 1

                                AppState.DropTable(StringTable2.GetString(858326723))
                                ' The group query takes the combo text again, so a change in the
                                ' combo between passes would be seen here.
                                AppState.ProbePath = StringTable2.GetString(858326738) & Trim(ThemeComboBox().Text) & StringTable2.GetString(858315267) & Replace(AppState.ekz(10), "'", "''") & StringTable2.GetString(858331624)
                                AppState.ExecuteSql(AppState.ProbePath)
                                AppState.ProbePath = StringTable2.GetString(858331541)
                                secondGroups = AppState.GetDataTable(AppState.ProbePath)
                                AppState.DropTable(StringTable2.GetString(858326723))

                                ' With no groups for the second token, two lines are written here
                                ' and the loop below runs zero times. The closing lines after the
                                ' pass are still added.
                                If secondGroups.Rows.Count < 1 Then
                                    writer.WriteLine(StringTable2.GetString(858479573))
                                    writer.WriteLine(StringTable2.GetString(858479672))
                                End If

                                For CurrentIndex = 0 To secondGroups.Rows.Count - 1
                                    groupId = secondGroups.Rows(CurrentIndex)(1)
                                    AppState.ProbePath = StringTable2.GetString(858468748) & groupId & ""
                                    secondLabels = AppState.GetDataTable(AppState.ProbePath)
                                    labelCount = secondLabels.Rows.Count
                                    ' Headers as in the first pass: eqt labels, else hasGroups.
                                    If AppState.eqt.Count > 1 Then
                                        header = StringTable2.GetString(858479284) & Trim(AppState.eqt(CInt(groupId - 1)).ToString())
                                    ElseIf hasGroups = 1 Then
                                        header = StringTable2.GetString(858479238) & Trim(CStr(groupId))
                                    Else
                                        header = String.Empty
                                    End If
                                    For i = 0 To labelCount - 1
                                        header = header & (StringTable2.GetString(858515979) + secondLabels.Rows(i)(StringTable2.GetString(858444171)))
                                    Next
                                    textId = secondGroups.Rows(CurrentIndex)(2)
                                    ' CStr on the passage cell behaves as in the first pass.
                                    passage = CStr(secondGroups.Rows(CurrentIndex)(3))
                                    writer.WriteLine(StringTable2.GetString(858479252) & header & StringTable2.GetString(858479994))
                                    writer.WriteLine(StringTable2.GetString(858472173))
                                    writer.WriteLine(StringTable2.GetString(858479941) & Replace(Format(secondGroups.Rows(CurrentIndex)(0), StringTable2.GetString(858459066)), StringTable2.GetString(858393101), StringTable2.GetString(858393109)) & StringTable2.GetString(858447751))
                                    writer.WriteLine(StringTable2.GetString(858472173))
                                    writer.WriteLine(StringTable2.GetString(858472173))
                                    groupKey = textId
                                    AppState.ProbePath = StringTable2.GetString(858331385) & groupKey & StringTable2.GetString(858516809)
                                    secondTerms = AppState.GetDataTable(AppState.ProbePath)
                                    termCount = secondTerms.Rows.Count
                                    If termCount > 0 Then
                                        ' Terms are marked with the first pass's rules and the
                                        ' same t_star.
                                        For k = 0 To termCount - 1
                                            position = 0
                                            Do
                                                position = InStr(position + 1, StringTable2.GetString(858397869) & UCase(passage) & StringTable2.GetString(858397869), StringTable2.GetString(858397869) & NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {secondTerms.Rows(k)(0)}, Nothing, Nothing, Nothing) & StringTable2.GetString(858397869))
                                                If position > 0 Then
                                                    If secondTerms.Rows(k)(1) >= t_star Then
                                                        passage = Strings.Left(passage, position - 1) & StringTable2.GetString(858468817) & Mid(passage, position, Len(secondTerms.Rows(k)(0))) & StringTable2.GetString(858468785) & Mid(passage, position + Len(secondTerms.Rows(k)(0)))
                                                    Else
                                                        passage = Strings.Left(passage, position - 1) & StringTable2.GetString(858332151) & Mid(passage, position, Len(secondTerms.Rows(k)(0))) & StringTable2.GetString(858468785) & Mid(passage, position + Len(secondTerms.Rows(k)(0)))
                                                    End If
                                                End If
                                            Loop While position <> 0
                                        Next
                                        ' FormatPassage is applied before writing, as in the first
                                        ' pass.
                                        AppState.FormatPassage(passage)
                                        writer.WriteLine(StringTable2.GetString(858479704))
                                        writer.WriteLine(passage)
                                        writer.WriteLine(StringTable2.GetString(858468785))
                                        writer.WriteLine(StringTable2.GetString(858472173))
                                        writer.WriteLine(StringTable2.GetString(858472173))
                                    End If
                                Next

                                ' These drops match the first pass's end-of-pass drops.
                                AppState.DropTable(StringTable2.GetString(858307435))
                                AppState.DropTable(StringTable2.GetString(858326121))
                                AppState.DropTable(StringTable2.GetString(858326082))
                                AppState.DropTable(StringTable2.GetString(858435256))
                            End If
                            ' The cursor is reset here whether or not the second pass found rows.
                            Cursor.Current = Cursors.Default
                        End If

                        ' These closing lines are written once, after one pass or both.
                        writer.WriteLine(StringTable2.GetString(858479573))
                        writer.WriteLine(StringTable2.GetString(858479672))
                        ' Opens the report with the program associated with its extension, once the
                        ' writer is closed.
                        writer.Close()
                        Process.Start(saveDialog.FileName)
                    End Using
                End If
            End If

        End If

    End Sub
#End Region

End Class
