' Handles clicks on the document grid's context menu. Every action works on the current grid row,
' where column 0 holds a name that gets a fixed suffix appended and column 1 holds a path. A click
' either deletes one document (database statement, files, index-file line and grid row), runs the
' bulk statement, makes the row the working document and refreshes the form, or copies the
' document's folder tree to a chosen folder. The copy uses copyAll, which recurses through the
' folder tree and clears matching destination files first. AppState.ResultText holds the working
' document path, and neither the delete nor the copy action may target it.
Option Explicit On
Imports System.Data.SqlClient
Imports System.IO
Imports System.IO.Path
Imports System.Drawing.Text
Imports System.Management

Partial Friend NotInheritable Class MainForm8
    Inherits Form

    ''' <summary>
    ''' The clicked item's text is compared against each case caption in turn, so a click that
    ''' matches no caption only hides the menu.
    ''' </summary>
    Private Sub OnDocumentMenuItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles ItemContextMenu.ItemClicked
        '
        ' menu CLICK sui DOCUMENTS
        '
        Dim confirmText As String = Nothing
        Dim docPath As String, rowIndex As Short = ResultsGrid.CurrentCell.RowIndex
        Dim menuText As String = e.ClickedItem.ToString
        ' Every case assigns docPath again before reading it, so this first value is only a
        ' starting value.
        docPath = ResultsGrid.CurrentRow.Cells(0).Value & StringTable2.awk(858363910)
        ItemContextMenu.Hide()
        '
        Select Case menuText
            '
            Case AppState.Messages(1715) ' MENU DEL
                ' Column 1 holds the full path, which is compared as a whole string with the
                ' working document path.
                docPath = ResultsGrid.CurrentRow.Cells(1).Value
                '
                ' VERIFICA se il documento è nel corpus
                '
                If docPath = AppState.ResultText Then
                    MsgBox(StringTable2.awk(858369374) & docPath & StringTable2.awk(858369343))
                    Exit Sub
                End If
                '
                Dim answer As Integer
                ' The prompt text depends on UnitIndex 1 to 4. For any other value confirmText
                ' stays Nothing and the prompt is empty.
                Select Case AppState.UnitIndex
                    Case 1
                        confirmText = StringTable2.awk(858369488)
                    Case 2
                        confirmText = StringTable2.awk(858369415)
                    Case 3
                        confirmText = StringTable2.awk(858369088)
                    Case 4
                        confirmText = StringTable2.awk(858369024)
                End Select
                ' DefaultButton2 makes No the default answer, so pressing Enter does not confirm
                ' the delete.
                answer = MsgBox(confirmText, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable2.awk(858396743))

                If answer = MsgBoxResult.No Then Exit Sub
                Cursor.Current = Cursors.WaitCursor
                '
                ' DELete dbTable
                '
                AppState.ExecuteSqlStatement(docPath)
                '
                ' DELete file textUnits
                '
                docPath = ResultsGrid.CurrentRow.Cells(1).Value
                ' ers removes the file at the column 1 path first, then the sibling path derived
                ' below.
                Dim fileToDelete As String = docPath
                AppState.ers(fileToDelete)
                ' The last four characters of the path are swapped for another suffix. For
                ' example, a 20-character path keeps its first 16 characters and gets the new
                ' suffix added.
                docPath = Strings.Left(docPath, Strings.Len(docPath) - 4) & StringTable2.awk(858362849)
                '
                ' DELete VarType (temp)
                '
                fileToDelete = docPath
                AppState.ers(fileToDelete)
                '
                ' DELete record from sms_infile  ( CLEAR )
                '
                docPath = ResultsGrid.CurrentRow.Cells(0).Value & StringTable2.awk(858363910)
                ' The index file sits in the user's Personal folder, and the record to drop is the
                ' line that begins with column 0 plus the suffix.
                Dim indexFilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & StringTable2.awk(858364742)  ' basefilePathnameDB
                Dim line As String = String.Empty
                Dim reader As New System.IO.StreamReader(indexFilePath)
                Dim lineIndex As Integer = 0, foundIndex As Integer = -1
                ' The scan stops at the first line whose prefix matches docPath. If the third line
                ' matches, foundIndex is 2. With no match it stays -1.
                Do While reader.Peek <> -1
                    line = reader.ReadLine
                    If Strings.Left(line, Strings.Len(docPath)) = docPath Then
                        foundIndex = lineIndex
                        Exit Do
                    End If
                    lineIndex += 1
                Loop
                reader.Close()
                reader.Dispose()
                ' The file is read a second time in full. Both reads keep line order, so
                ' foundIndex points to the same line here, and with no match the same lines are
                ' written back.
                Dim lines As New List(Of String)(File.ReadAllLines(indexFilePath))
                If foundIndex >= 0 Then lines.RemoveAt(foundIndex)
                File.WriteAllLines(indexFilePath, lines.ToArray)
                '
                ' DELETE RECORD from DataGridView
                '
                ResultsGrid.Rows.Remove(ResultsGrid.CurrentRow)
                '
                ReloadRecordGrid()
                '
                Cursor.Current = Cursors.Default
                Exit Sub
                '
            Case StringTable2.awk(858369278) ' DEL_ALL
                '
                If ItemContextMenu.Items(0).Text = (AppState.Messages(1718) & StringTable2.awk(858424601)) Then
                    MsgBox(AppState.Messages(1739))
                    Exit Sub
                End If
                ' Unlike the single delete, this branch only runs the statement on the column 1
                ' path. No files, index lines or grid rows are touched.
                docPath = ResultsGrid.CurrentRow.Cells(1).Value
                Dim answer As Integer = MsgBox(StringTable2.awk(858369233), MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, StringTable2.awk(858396743))
                If answer = MsgBoxResult.No Then Exit Sub
                AppState.ExecuteSqlStatement(docPath)
                Exit Sub
                '
            Case AppState.Messages(1721)  ' CURRENT DOCUMENT as working document
                '
                AppState.ResultText = ResultsGrid.CurrentRow.Cells(1).Value.ToString
                ' The name from column 0 is appended to ResultText only when the last four
                ' characters of ResultText differ from the suffix.
                Dim docFileName As String = ResultsGrid.CurrentRow.Cells(0).Value.ToString & StringTable2.awk(858363910)
                If Strings.Right(AppState.ResultText, 4) <> StringTable2.awk(858363910) Then AppState.ResultText += docFileName
                If AppState.ResultText.Contains(StringTable2.awk(858350940)) Then AppState.ResultText = AppState.ResultText.Replace(StringTable2.awk(858350940), StringTable2.awk(858350890))
                '                
                If Not System.IO.File.Exists(AppState.ResultText) Then
                    AppState.ResultText = String.Empty
                    MsgBox(StringTable2.awk(858369976))
                    Exit Sub
                End If
                '
                If Strings.Right(AppState.ResultText, 4) <> StringTable2.awk(858363910) Then Exit Sub
                '
                ' ok it is a document in the corpus 
                ' first of all open the connection
                '
                DataImportModule.fhv()
                ' The connection string is built from three parts, and the source part ends with
                ' the working document path.
                AppState.ConnectionProvider = StringTable2.awk(858350899)
                AppState.ConnectionOptions = StringTable2.awk(858350861)
                AppState.ConnectionSource = StringTable2.awk(858363917) & AppState.ResultText
                AppState.Connection = New SqlConnection(AppState.ConnectionProvider & AppState.ConnectionOptions & AppState.ConnectionSource)
                ' When HasError is set, gle decides whether to go on. If it fails, erv runs, the
                ' working path is cleared and message 516 is shown.
                If AppState.HasError Then
                    Dim checkName As String = StringTable2.awk(858364133) ' document
                    If Not AppState.gle(checkName) Then
                        AppState.erv()
                        AppState.ResultText = String.Empty
                        MsgBox(AppState.Messages(516))
                        Exit Sub
                    End If
                End If
                '
                Dim docBaseName As String = Strings.Left(docFileName, Strings.Len(docFileName) - 4)
                AppState.erq(docBaseName)
                ' ekz(20) holds this value only while the ern calls below run and is emptied again
                ' after the labels are set.
                AppState.ekz(20) = StringTable2.awk(858364145) ' document
                AppState.ern(AppState.ResultText, AppState.DataSourcePath, docFileName)
                ' ekw above 1 enables ActionLabel and disables HelpLabel, and any other value does
                ' the reverse.
                If AppState.ekw > 1 Then
                    Me.HelpLabel.Enabled = False
                    Me.ActionLabel.Enabled = True
                Else
                    Me.HelpLabel.Enabled = True
                    Me.ActionLabel.Enabled = False
                End If
                '
                Dim firstCount As Integer = 0, secondCount As Integer = 0
                ' Both counts start at 0, and the labels show whatever values they hold after this
                ' call.
                AppState.ern(firstCount, secondCount)
                ' Str adds a leading space for non-negative numbers, so Str(12) gives " 12". Both
                ' labels get the same count text.
                Me.VersionLabel.Text = UCase(AppState.Messages(1462)) & StringTable2.awk(858364007) & Str(firstCount) & StringTable2.awk(858364016) & _countSuffix & StringTable2.awk(858424601) & Str(secondCount) & StringTable2.awk(858397353)
                Me.GetLabel41.Text = _titleText & StringTable2.awk(858364007) & Str(firstCount) & StringTable2.awk(858364016) & _countSuffix & StringTable2.awk(858424601) & Str(secondCount) & StringTable2.awk(858397353)
                Me.VersionLabel.Refresh()
                Me.GetLabel41.Enabled = True
                AppState.ekz(20) = String.Empty
                '
                AppState.CurrentFolder = AppState.ResultText
                AppState.ProfileName = Strings.Left(docFileName, Strings.Len(docFileName) - 4) ' currentDocFilename
                AppState.ReadMode = 1111 '
                AppState.esa()
                '
                ' ***************************************************************
                GetProvvCorpusLabel.Text = StringTable2.awk(858364025) & UCase(AppState.ProfileName) & AppState.TitleSuffix  ' title short document name
                '
                Dim docDir As New DirectoryInfo(AppState.CurrentFolder)
                ' DirectoryInfo.Exists is False for a file path, so CurrentFolder falls back to the folder
                ' that holds the document.
                If Not docDir.Exists Then AppState.CurrentFolder = docDir.Parent.FullName & StringTable2.awk(858364798)
                ' erv runs only after the folder fallback above, whether or not CurrentFolder
                ' changed.
                AppState.erv()
                '
                Select Case AppState.UnitIndex
                    Case 1
                        MsgBox(StringTable2.awk(858364722))
                        '
                    Case 2
                        MsgBox(StringTable2.awk(858369210))
                    Case 3
                        MsgBox(StringTable2.awk(858369872))
                    Case 4
                        MsgBox(StringTable2.awk(858370025))
                End Select
                ' After the refresh, the details menu is hidden and the mode-two handler is called
                ' directly with empty event arguments.
                RefreshForm()
                '
                ' *********************
                ' ***  EA DETAILS  ****
                ' *********************
                '
                MENU_easyAccess_details.Visible = False
                '
                HandleModeTwoClick(Me, New EventArgs())
                '
                Exit Sub
                '
            Case AppState.TextFileCaption ' document of CORPUS
                ' Copying the working document is refused with a message that includes its path.
                docPath = ResultsGrid.CurrentRow.Cells(1).Value
                If docPath = AppState.ResultText Then
                    MsgBox(StringTable2.awk(858369635) & docPath)
                    Exit Sub
                End If
                '
                ' GET THE DESTINATION FOLDER
                '
                Dim targetPath As String
                ' Cancelling the folder dialog shows a message and ends the action, so targetPath
                ' is only used after OK.
                Dim folderDialog As New FolderBrowserDialog
                folderDialog.ShowNewFolderButton = True
                If folderDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    targetPath = folderDialog.SelectedPath
                Else
                    MsgBox(StringTable2.awk(858369606))
                    Exit Sub
                End If

                '
                '  copy base file
                '
                Dim sourceDir As String = System.IO.Path.GetDirectoryName(docPath)
                ' The whole folder that holds the document is copied, not just the file. Any
                ' exception from copyAll is shown and ends the action before the final message.
                Try
                    copyAll(sourceDir, targetPath)
                Catch ex As Exception
                    MsgBox(ex.Message)
                    Exit Sub
                End Try
                ' building new corpus
                '
                MsgBox(AppState.Messages(1709))

                Exit Sub
                '
        End Select
    End Sub

    ' copy folder
    Private Sub copyAll(ByVal sourcePath As String, ByVal destPath As String)
        ' Directory.CreateDirectory creates any missing parent folders and does nothing if the
        ' folder already exists.
        Dim sourceDir As New DirectoryInfo(sourcePath)
        '
        ' the new corpus   -   destination path
        '
        Directory.CreateDirectory(destPath)
        Dim fileItem As FileInfo
        Dim files As FileInfo()
        ' An unreadable source folder returns quietly and leaves the destination folder empty.
        Try
            files = sourceDir.GetFiles()
        Catch ex As UnauthorizedAccessException
            Return   ' path not accessible
        End Try
        '
        ' delete files already in the destination
        '
        Dim targetFile As String
        ' File.Copy below is called without overwrite and throws if the target exists, so matching
        ' destination files are removed first; any failure here is passed on to the caller.
        Try
            For Each fileItem In files
                ' The destination name is destPath, a separator string and the file's own name.
                targetFile = destPath & StringTable2.awk(858364798) & fileItem.Name
                If File.Exists(targetFile) Then
                    Dim fileToDelete As String = targetFile
                    AppState.ers(fileToDelete) ' destination file
                End If
            Next fileItem
        Catch ex As Exception
            Throw
        End Try
        '
        ' copy original file
        '
        For Each fileItem In files
            ' The destination uses the part of the full path after sourcePath, so "C:\a" with
            ' "C:\a\x.txt" leaves "\x.txt". No overwrite flag is passed.
            File.Copy(fileItem.FullName, destPath & StringTable2.awk(858364798) & fileItem.FullName.Substring(sourcePath.Length))
        Next
        Try
            ' Each subfolder is copied by recursion; an exception in any of them stops the
            ' remaining subfolders and is passed on to the caller.
            For Each subDir As DirectoryInfo In sourceDir.GetDirectories()
                ' Subfolder destinations are built the same way from the rest of the subfolder
                ' path, and the recursion goes as deep as the folders nest.
                copyAll(subDir.FullName, destPath & StringTable2.awk(858364798) & subDir.FullName.Substring(sourcePath.Length))
            Next
        Catch ex As Exception
            Throw
        End Try
    End Sub
End Class
