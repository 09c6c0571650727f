' Exports one selected report to a text file the user picks. The name comes from an
' export-selection slot, and the user must confirm it first. It loads two word lists (cx and cy)
' and a set of text rows. Each text row has words from the lists wrapped in marker strings, is
' optionally preceded by position lines from a per-row query, is passed through
' AppState.ProcessText, and is then written out. Every query follows the same shared-state order:
' set AppState.ProbePath, zero ProbeLength, call CountRows, read ProbeLength back, then LoadTable
' on the same path.
Imports System.IO
Partial Public Class FormTabTables
    Inherits Form
    Private Sub ExportReport(ByRef e As String) ' ESPORTA IL SELEZIONATO
        ' An empty slot 3 means nothing is pending, so the method returns and leaves e unchanged.
        If AppState.ExportSelection(3) = String.Empty Then
            Exit Sub
        ElseIf AppState.ExportSelection(3) = StringLookup.GetString(858716596) Then
            e = AppState.ExportSelection(1)
        Else
            e = AppState.ExportSelection(2)
        End If
        ' Clearing slot 3 consumes the selection, so a repeat call without a new selection exits
        ' at the first check.
        AppState.ExportSelection(3) = String.Empty
        AppState.ReadMode = 0
        Cursor.Current = Cursors.WaitCursor
        Dim azz As String = AppState.ekz(4)
        Dim gc As String = e
        ' The prompt combines Messages entries with the uppercased ekz(4) and e. Any answer other
        ' than Yes leaves without touching files.
        Dim errMSG As MsgBoxResult = MsgBox(AppState.Messages(1207) & StringLookup.GetString(858391109) & AppState.Messages(507) & StringLookup.GetString(858468877) & UCase(AppState.ekz(4)) & StringLookup.GetString(858468889) & AppState.Messages(1254) & StringLookup.GetString(858468877) & e & StringLookup.GetString(858468889) & AppState.Messages(969), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
        If errMSG = MsgBoxResult.Yes Then
        Else
            Exit Sub
        End If
        Dim max, max_riga, max_x, max_y As Integer
        Dim ii As Integer
        Dim pos As Integer
        Dim showId As Short = 0
        Dim ID As String
        ' CREA il DOCUMENTO DI SALVATAGGIO 
        _reportKey = UCase(azz) & StringLookup.GetString(858392686) & UCase(gc)
        ' apre CONTEXT/AZIONE
        AppState.ProbePath = StringLookup.GetString(858471548) & AppState.ekz(4) & StringLookup.GetString(858471587)
        ' ProbeLength is zeroed and read back after CountRows, which is how the row count for
        ' ProbePath reaches max_x.
        AppState.ProbeLength = 0
        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
        max_x = CInt(AppState.ProbeLength)
        ' The loop over cx reads rows 0 to max_x - 1, so the counted length and the loaded table
        ' must agree.
        Dim cx As DataTable = AppState.LoadTable(AppState.ProbePath)
        ' apre COLLOCATION/ELEMENTI
        AppState.ProbePath = StringLookup.GetString(858471548) & gc & StringLookup.GetString(858471587)
        AppState.ProbeLength = 0
        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
        max_y = CInt(AppState.ProbeLength)
        Dim cy As DataTable = AppState.LoadTable(AppState.ProbePath)
        ' _caption becomes both the default file name and the title inside the header.
        _caption = _reportKey & StringLookup.GetString(858471576)
        ' CREA SaveFileDialog   
        Dim sf As New SaveFileDialog()
        sf.FileName = _caption
        sf.Filter = StringLookup.GetString(858468505)
        sf.Title = StringLookup.GetString(858469232)
        sf.InitialDirectory = AppState.DefaultExportFolder
        ' A cancelled dialog or an empty file name returns before any file is deleted or created.
        If sf.ShowDialog <> Windows.Forms.DialogResult.OK Or sf.FileName = String.Empty Then
            Return
        End If
        Try
            ' cancella file preesistenti
            Dim oldFile As String = sf.FileName
            ' The writer below opens in append mode, so deleting first makes it start from an
            ' empty file.
            AppState.DeleteFile(oldFile)
            Using sw As StreamWriter = New StreamWriter(sf.FileName, True)
                sw.WriteLine(StringLookup.GetString(858472292))
                sw.WriteLine(StringLookup.GetString(858605331) & _caption & StringLookup.GetString(858469192))
                sw.WriteLine(String.Empty)
                sw.WriteLine(String.Empty)
                ' Today and TimeOfDay are written in their default string forms for the current
                ' culture.
                sw.WriteLine(StringLookup.GetString(858471939) & Today & StringLookup.GetString(858417031) & TimeOfDay)
                sw.WriteLine(StringLookup.GetString(858472173))
                sw.WriteLine(StringLookup.GetString(858605559) & UCase(azz) & StringLookup.GetString(858468705) & UCase(gc) & StringLookup.GetString(858477358))
                sw.WriteLine(StringLookup.GetString(858472173))
                sw.WriteLine(StringLookup.GetString(858472173))
                sw.WriteLine(New String("-"c, 80))
                sw.WriteLine(StringLookup.GetString(858472173))
                ' One of three query paths is chosen from ekz(1) and ekz(2), each built around azz
                ' and gc.
                If AppState.ekz(1) <> StringLookup.GetString(858424813) Then
                    AppState.ProbePath = StringLookup.GetString(858605471) & azz & StringLookup.GetString(858609955) & gc & StringLookup.GetString(858426831)
                ElseIf AppState.ekz(2) <> StringLookup.GetString(858392959) Then
                    AppState.ProbePath = StringLookup.GetString(858609920) & azz & StringLookup.GetString(858609867) & gc & StringLookup.GetString(858392976)
                Else
                    AppState.ProbePath = StringLookup.GetString(858609832) & azz & StringLookup.GetString(858609867) & gc & StringLookup.GetString(858392976)
                End If
                AppState.ProbeLength = 0
                AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                max_riga = CInt(AppState.ProbeLength)
                Dim tm_txt As DataTable = AppState.LoadTable(AppState.ProbePath)
                ' The end value is read once, so reassigning max_riga inside the loop does not
                ' change how many segments are written.
                For _currentRow = 0 To max_riga - 1
                    ' _currentText is a form field, so the last processed row's text remains on
                    ' the form after the export.
                    _currentText = CStr(tm_txt.Rows(_currentRow)(StringLookup.GetString(858468806)))
                    sw.WriteLine(StringLookup.GetString(858472173))
                    For _currentRecord = 0 To max_x - 1
                        ' Both the text and the term are uppercased and padded with the same
                        ' delimiter, so a match is case-insensitive and only on whole delimited
                        ' tokens. The leading delimiter cancels out, so if the term starts at
                        ' character 7 of the text, pos is also 7.
                        pos = InStr(1, StringLookup.GetString(858397869) & UCase(_currentText) & StringLookup.GetString(858397869), StringLookup.GetString(858397869) & UCase(cx.Rows(_currentRecord)(0)) & StringLookup.GetString(858397869), CompareMethod.Binary)
                        ' Only the first occurrence of each term is marked. The rebuilt text keeps
                        ' the original casing between the two markers, and later terms are
                        ' searched in this longer text.
                        If pos > 0 Then _currentText = Strings.Left(_currentText, pos - 1) & StringLookup.GetString(858468817) & Mid(_currentText, pos, Len(cx.Rows(_currentRecord)(0))) & StringLookup.GetString(858468785) & Mid(_currentText, pos + Len(cx.Rows(_currentRecord)(0)))
                    Next
                    ' Terms from cy are marked after all terms from cx, on the text already
                    ' changed by them.
                    For ii = 0 To max_y - 1
                        pos = InStr(1, StringLookup.GetString(858397869) & UCase(_currentText) & StringLookup.GetString(858397869), StringLookup.GetString(858397869) & UCase(cy.Rows(ii)(0)) & StringLookup.GetString(858397869), CompareMethod.Binary)
                        If pos > 0 Then _currentText = Strings.Left(_currentText, pos - 1) & StringLookup.GetString(858468817) & Mid(_currentText, pos, Len(cy.Rows(ii)(0))) & StringLookup.GetString(858468785) & Mid(_currentText, pos + Len(cy.Rows(ii)(0)))
                    Next
                    ' The row's ID goes into the path of the per-row position query below.
                    ID = CStr(tm_txt.Rows(_currentRow)(StringLookup.GetString(858468743)))
                    ' PREPARA POSIZIONE DOCUMENTO 
                    AppState.ProbePath = StringLookup.GetString(858610282) & ID & StringLookup.GetString(858460403)
                    AppState.ProbeLength = 0
                    AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                    max = CInt(AppState.ProbeLength)
                    ' This second count reuses ProbeLength without resetting it; the rows read
                    ' from tx are bounded by tx itself.
                    AppState.ProbePath = StringLookup.GetString(858610266)
                    AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                    max_riga = CInt(AppState.ProbeLength)
                    Dim tx As DataTable = AppState.LoadTable(AppState.ProbePath)
                    'POSIZIONA SUL DOCUMENTO:
                    If max_riga > 1 Then
                        sw.WriteLine(StringLookup.GetString(858468391))
                        If showId = 1 Then
                            sw.WriteLine(StringLookup.GetString(858468376) & Trim(ID) & StringLookup.GetString(858468556))
                        End If
                        For ii = 0 To tx.Rows.Count - 1
                            sw.WriteLine(StringLookup.GetString(858468575) & Trim(CStr(tx.Rows(ii)(StringLookup.GetString(858444171)))) & StringLookup.GetString(858468556))
                        Next
                    End If
                    ' ELABORA TESTO
                    AppState.ProcessText(_currentText)
                    ' GENERA DOCUMENTO
                    sw.WriteLine(StringLookup.GetString(858472173))
                    ' The text is written as ProcessText left it.
                    sw.WriteLine(_currentText)
                    sw.WriteLine(StringLookup.GetString(858472173))
                Next
                ' Leaving the Using block disposes the writer, which flushes it before
                ' Process.Start opens the file.
                sw.WriteLine(StringLookup.GetString(858472173))
            End Using
            ' This runs only when the file was written without an error, so the message appears
            ' and the finished file opens.
            MessageBox.Show(AppState.Messages(1709))
            ' Process.Start on a file path opens it with the application associated with its
            ' extension.
            Process.Start(sf.FileName)
        Catch e2 As Exception
            ' A failure in the delete, the write or the opening step is reported as a message
            ' instead of propagating. A partly written file may remain.
            MessageBox.Show(e2.Message)
        End Try
        ' This line runs after both a finished export and a caught exception.
        Cursor.Current = Cursors.Default
    End Sub
End Class
