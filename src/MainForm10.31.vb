' Builds report tables for MainForm10 and writes a lemma frequency text file, all driven from the
' DeleteButton click. The click either reruns the report query, calling RefreshImportData first
' when ReadMode is 878, or confirms with the user, shows the gnt window as a progress panel and
' runs BuildReportTables synchronously. BuildReportTables passes a fixed order of StringTable2
' strings to AppState methods, builds and exports tables, and records its outcome in
' AppState.ekz(11), which picks the closing message. Members share state through AppState and the
' form fields outerIndex and innerIndex; CompilerServices supplies the NewLateBinding calls in
' ExportLemmaText.
Imports Microsoft.VisualBasic.CompilerServices

Partial Class MainForm10
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Form-level loop counters reused by the loops in BuildReportTables; the value left in
    ''' outerIndex after a finished loop is relied on when the column list is closed.
    ''' </summary>
    Private outerIndex, innerIndex As Int32

    ''' <summary>
    ''' Runs the whole report build in one synchronous pass, called from the DeleteButton handler
    ''' after the progress window is shown; it ends by closing that window and showing a summary
    ''' message.
    ''' </summary>
    Private Sub BuildReportTables()

        Dim limitCount As Integer
        Dim fileName As String
        Dim hasColumn As Int16
        Dim recordCount As Integer
        Dim found As Int16
        Dim exists As Int16
        Dim mode As Int16
        Dim answer As Int16
        Dim columnList As String
        Dim tab As DataTable
        Dim total As Integer
        Dim emptyText As String
        Dim proceed, inRange As Int16
        Dim rowCount As Integer
        Dim newTable As DataTable
        Dim tableName As String
        Dim source As DataTable
        Dim prefix As String
        Dim newRow As DataRow
        Dim columnsTable As DataTable

        Dim t2 As String

        ' These six erw calls run unconditionally and in this order before any table is queried.
        t2 = StringTable2.awk(858492238)
        AppState.erw(t2)
        t2 = StringTable2.awk(858491510)
        AppState.erw(t2)
        t2 = StringTable2.awk(858401371)
        AppState.erw(t2)
        t2 = StringTable2.awk(858492249)
        AppState.erw(t2)
        t2 = StringTable2.awk(858492209)
        AppState.erw(t2)
        t2 = StringTable2.awk(858492177)
        AppState.erw(t2)

        ' The stage below runs only when gle returns False for this entry; the same entry later
        ' names the exported table and is passed to erw again at the start of the next sequence.
        t2 = StringTable2.awk(858482952)
        If Not AppState.gle(t2) Then
            AppState.ProbePath = StringTable2.awk(858481562)
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(858481406)
            source = AppState.glf(AppState.ProbePath)
            ' The CStr then CInt round trip leaves the row count unchanged.
            rowCount = CInt(CStr(source.Rows.Count))
            newTable = New DataTable()
            newTable.Columns.Add(StringTable2.awk(858444171))
            newTable.Columns.Add(StringTable2.awk(858392344))
            ' The loop is 1-based so the index can serve as a row label; the matching source row
            ' is read at outerIndex - 1.
            For outerIndex = 1 To rowCount
                newRow = newTable.NewRow()
                ' Indices below 10 get an extra StringTable2 prefix and larger ones use the bare
                ' number; Str(7) gives " 7", which Trim turns into "7".
                If outerIndex < 10 Then
                    prefix = StringTable2.awk(858418117) & Format(Trim(Str(outerIndex)), String.Empty)
                Else
                    prefix = Format(Trim(Str(outerIndex)), String.Empty)
                End If
                newRow(StringTable2.awk(858444171)) = StringTable2.awk(858482030) & prefix
                ' Only the first column of each source row is copied, so a source with 12 rows
                ' yields 12 rows in newTable.
                newRow(StringTable2.awk(858392344)) = source.Rows(outerIndex - 1)(0)
                newTable.Rows.Add(newRow)
            Next
            AppState.ProbePath = StringTable2.awk(858482043)
            AppState.erv(AppState.ProbePath)
            tableName = StringTable2.awk(858482952)
            AppState.ExportTableToFile(newTable, tableName)
        End If

        AppState.ProbePath = StringTable2.awk(858492388)
        AppState.erv(AppState.ProbePath)
        t2 = StringTable2.awk(858428944)
        AppState.erw(t2)
        t2 = StringTable2.awk(858488044)
        AppState.erw(t2)
        AppState.ProbePath = StringTable2.awk(858492010)
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(858491924)
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(858492717)
        AppState.erv(AppState.ProbePath)
        t2 = StringTable2.awk(858482952)
        AppState.erw(t2)
        ' ClusterCount is formatted with Str and Trim, so 5 becomes "5" without Str's leading
        ' space, and is placed between two fixed strings.
        AppState.ProbePath = StringTable2.awk(858492811) & Trim(Str(AppState.ClusterCount)) & StringTable2.awk(858492483)
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(858492658)
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(858492571)
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(858489168)
        AppState.erv(AppState.ProbePath)

        ' exists is a 0/1 flag; when gle is True a single erv call is made, otherwise the longer
        ' sequence in the Else branch runs.
        exists = 0
        t2 = StringTable2.awk(858428975)
        If AppState.gle(t2) Then exists = 1
        If exists = 1 Then
            AppState.ProbePath = StringTable2.awk(858489096)
            AppState.erv(AppState.ProbePath)
        Else
            t2 = StringTable2.awk(858429027)
            AppState.erw(t2)
            t2 = StringTable2.awk(858429068)
            AppState.erw(t2)
            AppState.ProbePath = StringTable2.awk(858483933)
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(858484489)
            AppState.erv(AppState.ProbePath)
            ' Whether ekz(1) matches this entry picks which of two strings goes to erv; the same
            ' test gates the optional stage further down.
            If AppState.ekz(1) = StringTable2.awk(858430429) Then
                AppState.ProbePath = StringTable2.awk(858481016)
            Else
                AppState.ProbePath = StringTable2.awk(858481028)
            End If
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(858480667)
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(858489247)
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(858489722)
            AppState.erv(AppState.ProbePath)
        End If

        ' ProbeLength is zeroed before erq and read back afterwards as a count; a count below 3
        ' repeats three of the calls from the Else branch above.
        AppState.ProbePath = StringTable2.awk(858480803)
        AppState.ProbeLength = 0
        AppState.erq(AppState.ProbePath, AppState.ProbeLength)
        recordCount = CInt(AppState.ProbeLength)
        If recordCount < 3 Then
            t2 = StringTable2.awk(858429068)
            AppState.erw(t2)
            AppState.ProbePath = StringTable2.awk(858481028)
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(858480667)
            AppState.erv(AppState.ProbePath)
        End If

        AppState.ProbePath = StringTable2.awk(858489801)
        AppState.erv(AppState.ProbePath)
        t2 = StringTable2.awk(858435051)
        AppState.erw(t2)
        AppState.ProbePath = StringTable2.awk(858489564)
        AppState.erv(AppState.ProbePath)
        ' An empty string is passed with QueryText to erw before QueryText is run through glf to
        ' produce tab.
        emptyText = String.Empty
        AppState.erw(AppState.QueryText, emptyText)
        tab = AppState.glf(AppState.QueryText)
        t2 = StringTable2.awk(858435051)
        AppState.erw(t2)

        ' Every DBNull cell becomes 0 except in column 0, because innerIndex starts at 1.
        For outerIndex = 0 To tab.Rows.Count - 1
            For innerIndex = 1 To tab.Columns.Count - 1
                If IsDBNull(tab.Rows(outerIndex)(innerIndex)) Then
                    tab.Rows(outerIndex)(innerIndex) = 0
                End If
            Next
        Next

        ' Columns 1 to Count-2 each get the same closing string; after the loop outerIndex equals
        ' Count-1, so the last column is appended with a different closing string and column 0 is
        ' never listed. With 4 columns the loop adds 1 and 2 and the next line adds 3; with 2
        ' columns the loop body is skipped and column 1 is added alone.
        columnList = StringTable2.awk(858490299)
        For outerIndex = 1 To tab.Columns.Count - 2
            columnList = columnList & StringTable2.awk(858416124) & Trim(tab.Columns(outerIndex).ColumnName.ToString()) & StringTable2.awk(858441995)
        Next
        columnList = columnList & StringTable2.awk(858416124) & Trim(tab.Columns(outerIndex).ColumnName.ToString()) & StringTable2.awk(858392449)

        ' The same fileName is placed in ProbePath ahead of the column list and then used as the
        ' export name for tab.
        fileName = StringTable2.awk(858492209)
        AppState.ProbePath = StringTable2.awk(858392466) & fileName & columnList
        AppState.erv(AppState.ProbePath)
        AppState.ExportTableToFile(tab, fileName)

        ' ekz(11) gets a marker here; the final message checks whether it still holds this value
        ' or one of the two set after the user's Yes.
        AppState.ekz(11) = StringTable2.awk(858490267)
        AppState.ProbePath = StringTable2.awk(858489957)
        AppState.ProbeLength = 0
        AppState.erq(AppState.ProbePath, AppState.ProbeLength)
        recordCount = CInt(AppState.ProbeLength)
        ' Five or more gives ReadMode 45; a smaller count leaves ReadMode unchanged.
        If recordCount >= 5 Then
            AppState.ReadMode = 45
        End If

        ' The optional stage runs only when ekz(1) differs from the entry tested earlier and the
        ' count from erq lies in 20 to 30000 inclusive; 19 or 30001 skip it.
        If AppState.ekz(1) <> StringTable2.awk(858430429) Then
            AppState.ProbePath = StringTable2.awk(858489933)
            AppState.ProbeLength = 0
            AppState.erq(AppState.ProbePath, AppState.ProbeLength)
            limitCount = CInt(AppState.ProbeLength)
            inRange = 0
            If limitCount >= 20 And limitCount <= 30000 Then inRange = 1
            If inRange = 1 Then
                mode = 6
                If mode = 6 Then
                    proceed = 1
                    AppState.ProbePath = StringTable2.awk(858406822)
                    columnsTable = AppState.glf(AppState.ProbePath)
                    hasColumn = 0
                    ' hasColumn becomes 1 if any column of the glf result has exactly this name; a
                    ' match leads to a Yes/No prompt before the stage runs.
                    For outerIndex = 0 To columnsTable.Columns.Count - 1
                        If columnsTable.Columns(outerIndex).ColumnName.ToString() = StringTable2.awk(858392990) Then
                            hasColumn = 1
                        End If
                    Next
                    If hasColumn = 1 Then
                        ' gnt is closed before the prompt; 6 is MsgBox's Yes result, and any other
                        ' answer sets proceed to 0 and skips the block below.
                        FormHost.glu.gnt.Close()
                        answer = CShort(MsgBox(AppState.Messages(1133) & StringTable2.awk(858391109) & AppState.Messages(1209), MsgBoxStyle.YesNo Or MsgBoxStyle.Question))
                        If answer = 6 Then
                            AppState.ProbePath = StringTable2.awk(858489910)
                            AppState.erv(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.awk(858490064)
                            AppState.erv(AppState.ProbePath)
                            AppState.ProbePath = StringTable2.awk(858490720)
                            AppState.erv(AppState.ProbePath)
                            ' If ekz(11) still holds the marker set earlier it becomes the second
                            ' value; any other value is replaced by the first.
                            If AppState.ekz(11) <> StringTable2.awk(858490267) Then
                                AppState.ekz(11) = StringTable2.awk(858392990)
                            Else
                                AppState.ekz(11) = StringTable2.awk(858490710)
                            End If
                        Else
                            proceed = 0
                        End If
                    End If
                    ' proceed is 1 when no matching column was found or the user answered Yes.
                    If proceed = 1 Then
                        t2 = StringTable2.awk(858490659)
                        AppState.erw(t2)
                        AppState.ProbePath = StringTable2.awk(858490672)
                        AppState.erv(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.awk(858490856)
                        AppState.erv(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.awk(858490840)
                        AppState.erv(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.awk(858490761)
                        AppState.erv(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.awk(858490491)
                        AppState.erv(AppState.ProbePath)
                        t2 = StringTable2.awk(858429122)
                        AppState.erw(t2)
                        AppState.ProbePath = StringTable2.awk(858490419)
                        AppState.erv(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.awk(858490560)
                        AppState.erv(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.awk(858495260)
                        AppState.erv(AppState.ProbePath)
                        t2 = StringTable2.awk(858495364)
                        AppState.erw(t2)
                        t2 = StringTable2.awk(858495380)
                        AppState.erw(t2)
                        AppState.ProbePath = StringTable2.awk(858495080)
                        AppState.erv(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.awk(858495009)
                        AppState.erv(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.awk(858495166)
                        AppState.erv(AppState.ProbePath)
                        t2 = StringTable2.awk(858495861)
                        AppState.erw(t2)
                        t2 = StringTable2.awk(858490659)
                        AppState.erw(t2)
                        ' Unlike the earlier counts this one comes from err; total is later placed
                        ' between two strings in ProbePath.
                        AppState.ProbePath = StringTable2.awk(858495814)
                        AppState.ProbeLength = 0
                        AppState.err(AppState.ProbePath, AppState.ProbeLength)
                        total = CInt(AppState.ProbeLength)
                        found = 0
                        t2 = StringTable2.awk(858425178)
                        If AppState.gle(t2) Then found = 1
                        ' When gle is False, erv receives this entry once per block, twice in
                        ' total.
                        If found = 0 Then
                            AppState.ProbePath = StringTable2.awk(858495771)
                            AppState.erv(AppState.ProbePath)
                        End If
                        If found = 0 Then
                            AppState.ProbePath = StringTable2.awk(858495771)
                            AppState.erv(AppState.ProbePath)
                        End If
                        AppState.ProbePath = StringTable2.awk(858495905) & CStr(total) & StringTable2.awk(858397353)
                        AppState.erv(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.awk(858495598)
                        AppState.erv(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.awk(858495522)
                        AppState.erv(AppState.ProbePath)
                        AppState.ProbePath = StringTable2.awk(858495511)
                        AppState.erv(AppState.ProbePath)
                    End If
                End If
            End If
        End If

        ' Reached on every path, including proceed 0 and a skipped stage, so gnt is closed before
        ' the summary.
        FormHost.glu.gnt.Close()

        ' An empty ekz(11) shows no message; the marker value shows the short summary; any other
        ' value appends two more message parts.
        If AppState.ekz(11) <> String.Empty Then
            If AppState.ekz(11) = StringTable2.awk(858490267) Then
                MsgBox(AppState.Messages(415) & StringTable2.awk(858495685) & AppState.Messages(1438) & StringTable2.awk(858495649) & AppState.Messages(24), MsgBoxStyle.OkOnly)
            Else
                MsgBox(AppState.Messages(415) & StringTable2.awk(858495685) & AppState.Messages(1438) & StringTable2.awk(858495649) & AppState.Messages(24) & StringTable2.awk(858495660) & AppState.Messages(1438) & StringTable2.awk(858495649) & AppState.Messages(30), MsgBoxStyle.OkOnly)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Asks for a target file, then writes one tab-separated UTF-8 line per FREQDOTLEM row;
    ''' cancelling or an empty name leaves without writing.
    ''' </summary>
    Private Sub ExportLemmaText(sender As System.Object, e As System.EventArgs)

        ' The default name is ProfileName upper-cased with "_TEXT.TXT" appended, so "demo" gives
        ' "DEMO_TEXT.TXT".
        Dim a As String = UCase(AppState.ProfileName) & "_TEXT.TXT"
        Dim savePath As String
        Dim mj As Integer

        Dim SaveFileDialog1 As New SaveFileDialog()
        SaveFileDialog1.FileName = a
        SaveFileDialog1.Filter = "Text Files (*.txt)|*.txt"
        SaveFileDialog1.Title = "Save the file with a name..."
        SaveFileDialog1.InitialDirectory = AppState.DefaultExportFolder

        If SaveFileDialog1.ShowDialog() <> DialogResult.OK Or SaveFileDialog1.FileName = String.Empty Then
            Exit Sub
        End If

        savePath = SaveFileDialog1.FileName
        ' ers receives the chosen path before the writer opens it.
        AppState.ers(savePath)

        Try

            ' The second argument True opens the file for appending, after ers has removed an
            ' existing one. Encoding.UTF8 writes a byte order mark only
            ' when the file starts empty.
            Using writer As New System.IO.StreamWriter(SaveFileDialog1.FileName, True, System.Text.Encoding.UTF8)

                Dim tab As System.Data.DataTable
                Dim nr As Integer
                Dim vv As String

                AppState.ProbePath = "SELECT * FROM FREQDOTLEM"
                tab = AppState.glf(AppState.ProbePath)

                ' An empty result writes no lines but still reaches the completion message.
                nr = tab.Rows.Count : If nr > 0 Then
                    For mj = 0 To nr - 1

                        vv = Nothing
                        ' Columns 0 and 1 each go through a Strings method named by a StringTable2
                        ' entry, are trimmed and followed by a tab.
                        vv = Trim(CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.awk(858401983), New Object() {tab.Rows(mj)(0)}, Nothing, Nothing, Nothing))) & vbTab
                        vv = vv & Trim(CStr(NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.awk(858401983), New Object() {tab.Rows(mj)(1)}, Nothing, Nothing, Nothing))) & vbTab
                        ' Column 2 is multiplied by 1000 before a Math method named by a
                        ' StringTable2 entry, so 0.0425 enters that call as 42.5; Str and Trim
                        ' then format the result without a leading space.
                        vv = vv & Trim(Str(NewLateBinding.LateGet(Nothing, GetType(Math), StringTable2.awk(858496472), New Object() {tab.Rows(mj)(2) * 1000}, Nothing, Nothing, Nothing)))
                        writer.WriteLine(vv)

                    Next
                End If

                FileClose(1)

            End Using
            ' Shown after the Using block has disposed the writer; an exception from the query or
            ' the writes shows its message instead.
            MessageBox.Show(AppState.Messages(1709))

        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The button's text selects between rerunning the report query and a full rebuild through
    ''' BuildReportTables.
    ''' </summary>
    Private Sub RunReportQuery(sender As System.Object, e As System.EventArgs) Handles DeleteButton.Click

        Dim lastValue As Object
        Dim exists, answer As Int16
        Dim lastRow As Integer
        Dim dt3 As DataTable
        Dim t2 As String

        If DeleteButton.Text = AppState.Messages(1309) Then

            ' ReadMode 878 is reset to 0 before the refresh, so the refresh runs once. The next
            ' click only calls RunReportQuery.
            If AppState.ReadMode = 878 Then
                AppState.ReadMode = 0
                Windows.Forms.Cursor.Current = Cursors.WaitCursor
                RefreshImportData()
                RunReportQuery()
                Windows.Forms.Cursor.Current = Cursors.Default
            Else
                RunReportQuery()
            End If

        Else

            ' When gle is True the last row of the glf result decides which confirmation text is
            ' shown; 7 is MsgBox's No result and stops the rebuild.
            exists = 0
            t2 = StringTable2.awk(858401371)
            If AppState.gle(t2) Then exists = 1
            If exists = 1 Then
                AppState.ProbePath = StringTable2.awk(858491604)
                dt3 = AppState.glf(AppState.ProbePath)
                lastRow = dt3.Rows.Count - 1
                lastValue = dt3.Rows(lastRow)(0)
                If lastValue <> StringTable2.awk(858424489) Then
                    answer = CShort(MsgBox(AppState.Messages(297) & StringTable2.awk(858492224) & AppState.Messages(1086) & StringTable2.awk(858397353), MsgBoxStyle.YesNo))
                Else
                    answer = CShort(MsgBox(AppState.Messages(297) & StringTable2.awk(858492224) & AppState.Messages(1410) & StringTable2.awk(858397353), MsgBoxStyle.YesNo, AppState.Messages(446)))
                End If
                If answer = 7 Then
                    Exit Sub
                End If
            End If

            ' gnt is reset as a progress panel, with header, info, options and OK hidden and the
            ' message label and progress indicator shown; Refresh paints it before the long
            ' synchronous build starts.
            FormHost.glu.gnt.Close()
            FormHost.glu.gnt.Text = AppState.Messages(1410)
            FormHost.glu.gnt.HeaderLabel.Visible = False
            FormHost.glu.gnt.MessageLabel.Text = AppState.Messages(422)
            FormHost.glu.gnt.MessageLabel.Visible = True
            FormHost.glu.gnt.InfoLabel.Visible = False
            FormHost.glu.gnt.FirstOption.Visible = False
            FormHost.glu.gnt.SecondOption.Visible = False
            FormHost.glu.gnt.ThirdOption.Visible = False
            FormHost.glu.gnt.OkButton.Visible = False
            FormHost.glu.gnt.ProgressIndicator.Visible = True
            FormHost.glu.gnt.Show()
            FormHost.glu.gnt.Refresh()
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            BuildReportTables()
            ' After the build, elp is set to 98 and DeleteButton is disabled, so the same button
            ' cannot start a second build.
            AppState.elp = 98
            DeleteButton.Enabled = False
            Windows.Forms.Cursor.Current = Cursors.Default

        End If

    End Sub

    ''' <summary>
    ''' Passes the StringTable2 entry that the click handler compares with the last row to
    ''' DataImportModule.fgw.
    ''' </summary>
    Private Sub RefreshImportData()
        Dim e As String = StringTable2.awk(858424489)
        DataImportModule.fgw(e)
    End Sub

End Class
