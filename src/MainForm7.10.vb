' Builds a text report from the query typed into QueryTextBox when WorkButton is clicked. The
' handler cleans the input and checks that working tables exist and hold enough rows. When the
' data is large it lets the user pick a mode through the shared options dialog, then asks for a
' save path and writes a header, keywords and up to 100 pivot entries with their context to that
' file. AppState is the shared channel: ProbePath carries each query text and ProbeLength carries
' the count that CountRows or CountPairs leaves behind, while ReadMode and SearchMode carry the
' chosen mode between the steps and the dialog. The same entries are also gathered into
' QueryTextBox, and the finished file is then opened.
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

#Region "Methods"

    ''' <summary>
    ''' Runs the whole pipeline in one pass. Checks, mode choice, statistics, save dialog and
    ''' writing follow in order, and each failed check returns early. Some early exits drop the two
    ''' working tables first and others leave them in place.
    ''' </summary>
    Private Sub GenerateReport() Handles WorkButton.Click
        Dim txt As String
        Dim ri As Integer
        Dim numText As Integer

        ' These two modes hold only while CleanText runs and are reset to 0 just after, so later
        ' steps start from ReadMode 0 and SearchMode 0.
        AppState.ReadMode = 877
        AppState.SearchMode = 2

        DataImportModule.CleanText(QueryTextBox.Text)

        AppState.SearchMode = 0
        AppState.ReadMode = 0
        ' The report header tests this flag: True writes the block that quotes the query, False
        ' writes the block built from ekz(9).
        AppState.UseRecordContext = True

        ' An empty query ends the handler before any table is queried or dropped.
        If QueryTextBox.Text = String.Empty Then Exit Sub
        Dim ok As Int16 = 0
        txt = StringTable2.GetString(858435327)
        ' ok becomes 1 only when CheckCondition passes for the looked-up name. The threshold test
        ' and the table rebuild below run only while ok stays 1.
        If AppState.CheckCondition(txt) Then ok = 1
        If ok = 1 Then
            '-------------------------------------------------------------
            ' THRESHOLD LIMIT
            '-------------------------------------------------------------
            AppState.ProbePath = StringTable2.GetString(858540947)
            ' ProbeLength is cleared before each count, and the result is read back from it after
            ' the call, so a stale value from an earlier probe cannot leak in.
            AppState.ProbeLength = 0
            AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
            Dim numRecord As Integer = CInt(AppState.ProbeLength)
            AppState.ProbePath = StringTable2.GetString(857869881)
            AppState.ProbeLength = 0
            AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
            numText = CInt(AppState.ProbeLength)
            ' Flooring numRecord at 1 keeps the ratio below from dividing by zero. With numText 3
            ' and numRecord 20, 3 / 20 * 100 = 15 is below 20, so the message shows and ok drops
            ' to 0. With numText 5 the ratio is 25 and the check passes.
            If numRecord < 1 Then numRecord = 1
            If (numText < 2) Or (numText / numRecord * 100 < 20) Then
                MsgBox(StringTable2.GetString(857869955))
                ok = 0
            End If
        End If

        If ok = 1 Then
            txt = StringTable2.GetString(858435247)
            ' The table is dropped before ExecuteQuery rebuilds it, so the counts below see only
            ' rows from this run.
            AppState.DropTable(txt)
            ' ekz(1) selects a fixed query or one assembled from ekz(2) and ekz(3). Single quotes
            ' in ekz(3) are doubled so an apostrophe stays inside the quoted literal.
            If AppState.ekz(1) <> StringTable2.GetString(858647247) Then
                AppState.ProbePath = StringTable2.GetString(858541485)
            Else
                AppState.ProbePath = StringTable2.GetString(857866583) & AppState.ekz(2) & StringTable2.GetString(858315267) & Replace(AppState.ekz(3), "'", "''") & StringTable2.GetString(857866272)
            End If
            AppState.ExecuteQuery(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858780187)
            AppState.ProbeLength = 0
            AppState.CountPairs(AppState.ProbePath, AppState.ProbeLength)
            ' Fewer than 2 pairs ends the run. UnitIndex 1 to 4 picks the message, any other value
            ' shows none, and both working tables are dropped before returning.
            If AppState.ProbeLength < 2 Then
                Select Case AppState.UnitIndex
                    Case 1 : MsgBox(StringTable2.GetString(858541080))
                    Case 2 : MsgBox(StringTable2.GetString(857866253))
                    Case 3 : MsgBox(StringTable2.GetString(857866455))
                    Case 4 : MsgBox(StringTable2.GetString(857866393))
                End Select
                txt = StringTable2.GetString(858435327) : AppState.DropTable(txt)
                txt = StringTable2.GetString(858435247) : AppState.DropTable(txt)
                Return
            End If
        Else
            ' This branch is reached when the first CheckCondition failed or the threshold test
            ' cleared ok. It hides the query box, disables HelpButton and shows a composed notice
            ' in InfoLabel, without dropping tables.
            QueryTextBox.Visible = True : QueryTextBox.Visible = False : HelpButton.Enabled = False
            InfoLabel.Text = UCase(AppState.Messages(1501)) & StringTable2.GetString(858410043) & UCase(AppState.Messages(1510)) & StringTable2.GetString(857867047) & AppState.Messages(1502) & StringTable2.GetString(858393109)
            Return
        End If

        If QueryTextBox.Text <> String.Empty Then
            Dim t1 As DataTable
            AppState.ProbePath = StringTable2.GetString(858745527)
            t1 = AppState.GetTable(AppState.ProbePath)
            ' The query is expected to return at least one row, because the second column of the
            ' first row is read directly.
            Dim kOrd As Integer = CInt(t1.Rows(0)(1))
            Dim product As Integer = t1.Rows.Count
            ' The dialog appears only when all three limits hold. For example, numText 30, kOrd
            ' 100 and product 40 show it. Otherwise ReadMode is forced to 1 with no prompt.
            If (numText > 20) And (kOrd < 400) And (product > 25) Then

                FormHost.Forms.OptionsDialog.Text = AppState.Messages(1062)
                FormHost.Forms.OptionsDialog.HeaderLabel.Visible = False
                FormHost.Forms.OptionsDialog.MessageLabel.Text = AppState.Messages(841)
                FormHost.Forms.OptionsDialog.MessageLabel.Visible = True
                FormHost.Forms.OptionsDialog.InfoLabel.Visible = False
                FormHost.Forms.OptionsDialog.FirstOption.Text = AppState.Messages(308)
                FormHost.Forms.OptionsDialog.SecondOption.Text = AppState.Messages(1360)
                FormHost.Forms.OptionsDialog.ThirdOption.Text = AppState.Messages(1255)
                FormHost.Forms.OptionsDialog.FirstOption.Visible = True
                FormHost.Forms.OptionsDialog.SecondOption.Visible = True
                FormHost.Forms.OptionsDialog.ThirdOption.Visible = True
                FormHost.Forms.OptionsDialog.OkButton.Visible = True
                FormHost.Forms.OptionsDialog.ProgressIndicator.Visible = False
                ' The user's choice is read from AppState.ReadMode after the dialog closes. A
                ' value of 3 ends the handler, 1 takes the first branch below, and any other value
                ' takes the second.
                FormHost.Forms.OptionsDialog.ShowDialog()
                If AppState.ReadMode = 3 Then FormHost.Forms.OptionsDialog.Close() : Exit Sub
                FormHost.Forms.OptionsDialog.Close()

            Else
                AppState.ReadMode = 1
            End If

            ' Mode 1 needs at least 2 rows and sets SearchMode 1, while the other mode needs at
            ' least 5 rows and sets SearchMode 2. SearchMode then picks the pivot query and which
            ' columns hold the values.
            If AppState.ReadMode = 1 Then
                AppState.ProbePath = StringTable2.GetString(858538251)
                AppState.ProbeLength = 0
                AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                If AppState.ProbeLength < 2 Then
                    Select Case AppState.UnitIndex
                        Case 1 : MsgBox(StringTable2.GetString(857867064))
                        Case 2 : MsgBox(StringTable2.GetString(857867246))
                        Case 3 : MsgBox(StringTable2.GetString(857867170))
                        Case 4 : MsgBox(StringTable2.GetString(857867161))
                    End Select
                    txt = StringTable2.GetString(858435327) : AppState.DropTable(txt)
                    txt = StringTable2.GetString(858435247) : AppState.DropTable(txt)
                    Exit Sub
                Else
                    AppState.SearchMode = 1
                    AppState.ReadMode = 0
                End If
            Else
                AppState.ProbePath = StringTable2.GetString(858538251)
                AppState.ProbeLength = 0
                AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                If AppState.ProbeLength < 5 Then
                    Select Case AppState.UnitIndex
                        Case 1 : MsgBox(StringTable2.GetString(857866836))
                        Case 2 : MsgBox(StringTable2.GetString(857866762))
                        Case 3 : MsgBox(StringTable2.GetString(857867006))
                        Case 4 : MsgBox(StringTable2.GetString(857866933))
                    End Select
                    txt = StringTable2.GetString(858435327) : AppState.DropTable(txt)
                    txt = StringTable2.GetString(858435247) : AppState.DropTable(txt)
                    Exit Sub
                Else
                    AppState.SearchMode = 2
                    AppState.ReadMode = 0
                End If
            End If
        End If

        ' _authorName keeps the query text for the header, because QueryTextBox is cleared and
        ' refilled with report entries further down.
        QueryTextBox.Visible = True : QueryTextBox.Visible = False
        _authorName = QueryTextBox.Text

        Dim keywords_used, ok_close_rec As Int16
        keywords_used = 0
        ' keywords_used controls whether each entry's structure line starts with its pivot value.
        txt = StringTable2.GetString(858468364) : If AppState.CheckCondition(txt) Then keywords_used = 1

        ok_close_rec = 0
        txt = StringTable2.GetString(858435247)
        If AppState.CheckCondition(txt) Then ok_close_rec = 1

        If ok_close_rec = 1 Then
            AppState.ProbePath = StringTable2.GetString(858780187)
            AppState.ProbeLength = 0
            AppState.CountPairs(AppState.ProbePath, AppState.ProbeLength)
            ri = CInt(AppState.ProbeLength)
        End If
        ' ri starts at 0, so a missing table or no pairs gives the first message and exactly one
        ' pair gives the second. Only 2 or more pairs reach PrepareStatistics.
        If (ri < 1) Or (ok_close_rec = 0) Then
            MsgBox(AppState.Messages(622) & StringTable2.GetString(858402043) & AppState.Messages(684))
            Exit Sub
        ElseIf ri < 2 Then
            MsgBox(AppState.Messages(812) & StringTable2.GetString(858402043) & AppState.Messages(353))
            Exit Sub
        Else
            PrepareStatistics()
        End If

        ' ReadMode 14 left after PrepareStatistics stops the run before the save dialog.
        If AppState.ReadMode = 14 Then Exit Sub

        Cursor.Current = Cursors.WaitCursor : WorkButton.Visible = False

        Dim savefile As String
        ' The suggested name is the upper-cased ProfileName, plus ekz(3) when ekz(1) matches, then
        ' the upper-cased ekz(9) and a suffix, with looked-up separators between the parts.
        If AppState.ekz(1) = StringTable2.GetString(858647247) Then
            ' ProfileName is the document name without its suffix, upper-cased whole.
            savefile = UCase(AppState.ProfileName)
            savefile = savefile & StringTable2.GetString(858392686) & AppState.ekz(3)
        Else
            savefile = UCase(AppState.ProfileName)
        End If
        Dim filenamePivot As String = savefile & StringTable2.GetString(858392686) & UCase(AppState.ekz(9)) & StringTable2.GetString(857869257)
        Dim saveaFileDialogg = New SaveFileDialog()
        saveaFileDialogg.FileName = filenamePivot
        saveaFileDialogg.Filter = StringTable2.GetString(858468505)
        saveaFileDialogg.Title = StringTable2.GetString(858469232)
        ' A cancelled dialog or an empty name restores WorkButton and exits, so no file is
        ' written.
        If ((saveaFileDialogg.ShowDialog() <> DialogResult.OK) Or (saveaFileDialogg.FileName = String.Empty)) Then
            WorkButton.Visible = True
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor

        Dim fileToRemove As String = saveaFileDialogg.FileName
        ' The writer opens in append mode, so deleting any existing file first makes the report
        ' start empty instead of growing onto an old one.
        AppState.DeleteFile(fileToRemove)

        Using writer As New System.IO.StreamWriter(saveaFileDialogg.FileName, True)

            writer.WriteLine(StringTable2.GetString(858472292))
            writer.WriteLine(StringTable2.GetString(857869219))

            writer.WriteLine(String.Empty)
            writer.WriteLine(String.Empty)
            ' Today and TimeOfDay give the local date and time of generation.
            writer.WriteLine(StringTable2.GetString(858471939) & Today() & StringTable2.GetString(858417031) & TimeOfDay())
            writer.WriteLine(StringTable2.GetString(858472173))
            If AppState.UseRecordContext = False Then
                writer.WriteLine(StringTable2.GetString(858472173))
                writer.WriteLine(StringTable2.GetString(857869212) & UCase(AppState.ekz(9)) & StringTable2.GetString(857868887))
                writer.WriteLine(StringTable2.GetString(858472173))
            End If
            writer.WriteLine(StringTable2.GetString(858472173))
            If AppState.UseRecordContext = True Then
                writer.WriteLine(StringTable2.GetString(857868843))
                writer.WriteLine(StringTable2.GetString(858332151) & _authorName & StringTable2.GetString(857869030))
            End If

            '-------------------------------------------------------------
            ' Extract keywords
            '-------------------------------------------------------------
            Dim keywords As String = Nothing
            keywords = StringTable2.GetString(857869052)
            AppState.ProbePath = StringTable2.GetString(857868972)
            Dim table1 As DataTable = AppState.GetTable(AppState.ProbePath)
            ' Each keyword row contributes its first column, wrapped between two looked-up strings
            ' and followed by a third, all gathered into one line.
            For ix As Integer = 0 To table1.Rows.Count - 1
                keywords = keywords + StringTable2.GetString(858332151) + table1.Rows(ix).Item(0) + StringTable2.GetString(858468785) + StringTable2.GetString(858364016)
            Next
            writer.WriteLine(keywords)
            _authorName = String.Empty
            '-------------------------------------------------------------

            writer.WriteLine(StringTable2.GetString(858472173))
            writer.WriteLine(StringTable2.GetString(858472173))
            writer.WriteLine(StringTable2.GetString(857868950))
            writer.WriteLine(StringTable2.GetString(858472173))

            writer.WriteLine(StringTable2.GetString(858472173))

            ' The pivot source table is dropped, rebuilt by ExecuteQuery and then queried.
            ' SearchMode and ekz(1) choose among four queries, and it is dropped again once its
            ' rows are loaded.
            txt = StringTable2.GetString(857867632)
            AppState.DropTable(txt)
            Dim t_pivot As DataTable
            AppState.ProbePath = StringTable2.GetString(857867585)
            AppState.ExecuteQuery(AppState.ProbePath)
            If AppState.SearchMode = 1 Then
                If AppState.ekz(1) <> StringTable2.GetString(858647247) Then
                    AppState.ProbePath = StringTable2.GetString(857867685)
                Else
                    AppState.ProbePath = StringTable2.GetString(857867292) & AppState.ekz(2) & StringTable2.GetString(858305804) & AppState.ekz(3) & StringTable2.GetString(857868064)
                End If
            Else
                If AppState.ekz(1) <> StringTable2.GetString(858647247) Then
                    AppState.ProbePath = StringTable2.GetString(857868052)
                Else
                    AppState.ProbePath = StringTable2.GetString(857867844) & AppState.ekz(2) & StringTable2.GetString(858315267) & Replace(AppState.ekz(3), "'", "''") & StringTable2.GetString(857867913)
                End If
            End If
            t_pivot = AppState.GetTable(AppState.ProbePath)
            ' Column 0 is always the pivot key. With SearchMode 1, column 1 is the from text,
            ' column 2 the formatted value and column 3 the to text. Otherwise column 1 is both
            ' the from text and the formatted value, and column 2 is the to text.
            Dim recPivot As Integer = t_pivot.Rows.Count

            txt = StringTable2.GetString(857867632)
            AppState.DropTable(txt)
            ' At most 100 entries are written. A pivot of 250 rows yields only its first 100.
            If recPivot > 100 Then recPivot = 100
            ' QueryTextBox is cleared so it can collect an on-screen copy of each entry.
            QueryTextBox.Text = String.Empty

            Dim p As Object
            For xy As Integer = 0 To recPivot - 1
                p = t_pivot.Rows(xy).Item(0)
                ' Each entry runs its own query, built by appending the pivot key. The rows it
                ' returns supply the structure text from the column named by the looked-up string.
                AppState.ProbePath = StringTable2.GetString(858468748) & p & String.Empty
                Dim table2 As DataTable = AppState.GetTable(AppState.ProbePath)
                Dim kg As Integer = table2.Rows.Count
                Dim struttura As String
                If keywords_used = 1 Then
                    struttura = StringTable2.GetString(858479238) & Trim(p)
                Else
                    struttura = String.Empty
                End If
                ' Every returned row appends its value with a looked-up separator, so the
                ' structure line lists all of them in row order.
                For _columnIndex = 0 To kg - 1
                    struttura = struttura & StringTable2.GetString(858515979) + table2.Rows(_columnIndex).Item(StringTable2.GetString(858444171))
                Next
                Dim entiFrom As String = CStr(t_pivot.Rows(xy).Item(1))
                Dim entiTo As String
                If AppState.SearchMode = 1 Then
                    entiTo = CStr(t_pivot.Rows(xy).Item(3))
                Else
                    entiTo = CStr(t_pivot.Rows(xy).Item(2))
                End If

                '-------------------------------------------------------------
                ' CONTEXT layout
                '-------------------------------------------------------------
                Dim stringa As String

                ' In SearchMode 2 an extra line holding the pivot key is written before the
                ' structure line. In SearchMode 1 only the structure line appears.
                If AppState.SearchMode = 1 Then
                    stringa = StringTable2.GetString(858479252) & struttura & StringTable2.GetString(858479994)
                Else
                    stringa = StringTable2.GetString(857872706) + t_pivot.Rows(xy).Item(0) + StringTable2.GetString(858479994)
                    writer.WriteLine(stringa)
                    writer.WriteLine(StringTable2.GetString(858472173))
                    stringa = StringTable2.GetString(858479252) & struttura & StringTable2.GetString(858479994)
                End If

                writer.WriteLine(stringa)
                writer.WriteLine(StringTable2.GetString(858472173))

                If AppState.SearchMode = 1 Then
                    ' The value is formatted with a looked-up pattern, then one looked-up
                    ' substring in the result is replaced by another before writing.
                    writer.WriteLine(StringTable2.GetString(857870296) _
                                                & Replace(Format(t_pivot.Rows(xy).Item(2), StringTable2.GetString(858459066)), StringTable2.GetString(858393101), StringTable2.GetString(858393109)) _
                                                & StringTable2.GetString(858447751) _
                                                )
                Else
                    writer.WriteLine(StringTable2.GetString(857870296) _
                                                & Replace(Format(t_pivot.Rows(xy).Item(1), StringTable2.GetString(858459066)), StringTable2.GetString(858393101), StringTable2.GetString(858393109)) _
                                                & StringTable2.GetString(857872683) _
                                                )
                End If
                writer.WriteLine(StringTable2.GetString(858472173))

                ' The on-screen copy mirrors the file layout of the current mode, including the
                ' extra pivot key line in SearchMode 2.
                If AppState.SearchMode = 1 Then
                    QueryTextBox.Text = QueryTextBox.Text & StringTable2.GetString(858282325) & struttura & StringTable2.GetString(858391109)
                    QueryTextBox.Text = QueryTextBox.Text & StringTable2.GetString(857870296) _
                                                & Replace(Format(t_pivot.Rows(xy).Item(2), StringTable2.GetString(858459066)), StringTable2.GetString(858393101), StringTable2.GetString(858393109)) _
                                                & StringTable2.GetString(857870248)
                Else
                    QueryTextBox.Text &= StringTable2.GetString(857872659) + t_pivot.Rows(xy).Item(0) + StringTable2.GetString(858391109)
                    QueryTextBox.Text = QueryTextBox.Text & StringTable2.GetString(858282325) & struttura & StringTable2.GetString(858391109)
                    QueryTextBox.Text = QueryTextBox.Text & StringTable2.GetString(857870296) _
                                                & Replace(Format(t_pivot.Rows(xy).Item(1), StringTable2.GetString(858459066)), StringTable2.GetString(858393101), StringTable2.GetString(858393109)) _
                                                & StringTable2.GetString(857872870)
                End If
                ' The to text goes into QueryTextBox before entity marking, so the on-screen copy
                ' keeps it unmarked.
                QueryTextBox.Text = QueryTextBox.Text & entiTo & StringTable2.GetString(858391109)

                ' Extract context entities
                AppState.ProbePath = StringTable2.GetString(857870263)
                Dim table3 As DataTable = AppState.GetTable(AppState.ProbePath)
                Dim ke As Integer = table3.Rows.Count - 1
                Dim z As Integer
                ' For each entity row, the inner loop finds every occurrence of the entity word in
                ' entiTo and wraps it in the same markers used for keywords. Both texts are padded
                ' with a delimiter so only whole tokens match. The search restarts at z + 1, and
                ' the loop ends when InStr returns 0.
                For _rowIndex = 0 To ke
                    z = 0
                    Do
                        Dim entityArgs As Object() = {table3.Rows(_rowIndex).Item(1)}
                        Dim copyBack As Boolean() = {True}
                        ' A member of Strings is called late-bound by a looked-up name on the
                        ' entity value. copyBack lets a by-reference parameter write the changed
                        ' value back into the row.
                        Dim entityWord As Object = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), entityArgs, Nothing, Nothing, copyBack)
                        If copyBack(0) Then table3.Rows(_rowIndex).Item(1) = entityArgs(0)
                        ' The search runs against upper-cased entiTo, so the entity word must
                        ' match in that case. Position z in the padded text is used as the token's
                        ' start in entiTo.
                        z = InStr(z + 1, StringTable2.GetString(858397869) & UCase(entiTo) & StringTable2.GetString(858397869), CStr(StringTable2.GetString(858397869) & entityWord & StringTable2.GetString(858397869)))
                        If z > 0 Then
                            ' The text before the match, the matched token and the rest are
                            ' rejoined with the markers around the token. entiTo grows on each
                            ' match before the next search.
                            entiTo = Strings.Left(entiTo, z - 1) & StringTable2.GetString(858332151) & Mid(entiTo, z, Len(table3.Rows(_rowIndex).Item(1))) & StringTable2.GetString(858468785) & Mid(entiTo, z + Len(table3.Rows(_rowIndex).Item(1)))
                        End If
                    Loop While z <> 0
                Next
                ' FormatEntities gets the marked text before it is written between the opening and
                ' closing lines.
                AppState.FormatEntities(entiTo)

                writer.WriteLine(StringTable2.GetString(858479704))
                writer.WriteLine(entiTo)
                writer.WriteLine(StringTable2.GetString(858468785))
                writer.WriteLine(StringTable2.GetString(858472173))
                writer.WriteLine(StringTable2.GetString(858472173))

            Next xy
            ' A closing line is written once, after all entries.
            writer.WriteLine(StringTable2.GetString(858473312))
            FileClose(3)
        End Using

        ' The saved file is opened, then the cursor and WorkButton are restored, OpenButton is
        ' disabled and ResultsPanel is hidden.
        System.Diagnostics.Process.Start(saveaFileDialogg.FileName)
        Cursor.Current = Cursors.Default : WorkButton.Visible = True : OpenButton.Enabled = False
        QueryTextBox.Visible = True : ResultsPanel.Visible = False

    End Sub

#End Region
End Class
