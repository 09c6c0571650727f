' Two button handlers rewrite the open corpus file, named by AppState.CorpusOpenFile plus
' AppState.CorpusOpenFileExt. Each reads the file line by line and writes a transformed copy to a
' side file whose name ends in a StringTable2 suffix. It then deletes the target path and moves
' the copy onto it. One handler removes a regex match and trailing spaces from every line. The
' other appends a separator to every line to join them into one text, and each disables its own
' button when done.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class MainForm3
    Inherits System.Windows.Forms.Form

    Private Sub StripTrailingWhitespace(ByVal sender As Object, ByVal e As System.EventArgs) Handles GetHyperlinkButton.Click

        Dim strInputFileName As String = AppState.CorpusOpenFile & AppState.CorpusOpenFileExt
        Dim strLine As String = String.Empty
        Dim strAdaptedline As String
        Dim srInputFile As New StreamReader(strInputFileName)
        ' Drops the last four characters, so the name must end in a four-character extension:
        ' "corpus.txt" becomes "corpus".
        strInputFileName = Strings.Left(strInputFileName, Len(strInputFileName) - 4)
        Dim strOutputFileName As String = strInputFileName & StringTable2.GetString(858774894)

        ' The writer below opens in append mode, so a leftover output file has to be deleted first
        ' or its old lines would come before the new ones.
        Try
            If IO.File.Exists(strOutputFileName) = True Then
                IO.File.Delete(strOutputFileName)
            End If
        Catch excp As Exception
            MessageBox.Show(excp.ToString)
        End Try
        Cursor.Current = Cursors.WaitCursor
        Try
            Using swOutputFile As StreamWriter = New StreamWriter(strOutputFileName, True, System.Text.Encoding.UTF8)
                While srInputFile.Peek() <> -1
                    strLine = String.Empty
                    strLine = srInputFile.ReadLine
                    ' The pattern match is removed first, then RTrim strips trailing spaces;
                    ' leading text and the order of lines are kept.
                    strAdaptedline = Regex.Replace(strLine, StringTable2.GetString(858774910), String.Empty)
                    strAdaptedline = RTrim(strAdaptedline)
                    swOutputFile.WriteLine(strAdaptedline)
                End While
                swOutputFile.Close()
                srInputFile.Close()
            End Using
            MessageBox.Show(AppState.Messages(1709))
        Catch excp As Exception
            MessageBox.Show(excp.Message)
            ' A failed read or write leaves the corpus as it was, not replaced by the partial output.
            srInputFile.Close()
            Cursor.Current = Cursors.Default
            Exit Sub
        End Try

        ' The destination is the stem plus a second StringTable2 suffix. It is deleted first
        ' because File.Move throws when the destination already exists.
        strInputFileName &= StringTable2.GetString(858469974)
        Try
            If IO.File.Exists(strInputFileName) = True Then
                IO.File.Delete(strInputFileName)
            End If
        Catch excp As Exception
            MessageBox.Show(excp.ToString)
        End Try
        File.Move(strOutputFileName, strInputFileName)

        GetHyperlinkButton.Enabled = False
        Cursor.Current = Cursors.Default

    End Sub
    Private Sub JoinWrappedLines(ByVal sender As Object, ByVal e As System.EventArgs) Handles GetOneTextButton.Click

        Dim strInputFileName As String = AppState.CorpusOpenFile & AppState.CorpusOpenFileExt
        ' The total is counted in a separate pass so the scan below can tell where the first
        ' over-long line falls.
        Dim intNumOfLines As Integer = File.ReadLines(strInputFileName).Count
        Dim strLine As String = String.Empty
        Dim srInputFile As New StreamReader(strInputFileName)
        Dim intLine As Integer = 0
        While (srInputFile.Peek() <> -1)
            strLine = srInputFile.ReadLine()
            If strLine.Length > 1995 Then
                Exit While
            End If
            intLine += 1
        End While
        srInputFile.Close()
        srInputFile.Dispose()
        ' Passes only when no line exceeds 1995 characters or the first such line is the last one.
        ' With 3 lines and the second too long, intLine is 1, and 1 < 2 aborts. If only the third
        ' is too long, intLine is 2 and the join goes ahead.
        If intLine < intNumOfLines - 1 Then
            MsgBox(StringTable2.GetString(858774863))
            GetOneTextButton.Enabled = False
            Exit Sub
        End If

        ' Unlike the trim handler, the suffix is appended to the full name, extension included.
        Dim strOutputFileName As String = strInputFileName & StringTable2.GetString(858774894)
        Try
            If IO.File.Exists(strOutputFileName) = True Then
                IO.File.Delete(strOutputFileName)
            End If
        Catch excp As Exception
            MessageBox.Show(excp.ToString)
        End Try
        Dim sbStringBuider As New StringBuilder()

        Dim srReader As New StreamReader(strInputFileName)
        While srReader.Peek() <> -1
            strLine = String.Empty
            strLine = srReader.ReadLine
            ' Every line, the last included, gets the StringTable2 separator in place of its line
            ' break, so the lines are concatenated with that separator between and after them.
            strLine &= StringTable2.GetString(858474918)
            sbStringBuider.Append(strLine)
        End While
        File.WriteAllText(strOutputFileName, sbStringBuider.ToString, System.Text.Encoding.UTF8)
        srReader.Close()
        srReader.Dispose()

        Try
            If IO.File.Exists(strInputFileName) = True Then
                IO.File.Delete(strInputFileName)
            End If
        Catch excp As Exception
            MessageBox.Show(excp.ToString)
        Finally
            ' This completion message is shown whether or not the delete succeeded.
            MessageBox.Show(AppState.Messages(1709))
        End Try
        File.Move(strOutputFileName, strInputFileName)
        ' After joining, the hyperlink step is disabled, the fourth option is unavailable and the
        ' fifth is selected.
        InfoLabel.Text = AppState.Messages(1292)
        GetHyperlinkButton.Enabled = False
        FourthOptionRadio.Enabled = False
        FifthOptionRadio.Checked = True

        GetOneTextButton.Enabled = False
    End Sub

End Class
