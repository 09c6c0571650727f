' Drives this form's file-based workflow: opening a chosen file as the data source and building a
' SqlClient connection string from its path, refilling a two-column grid from a delimited text
' file in the user's documents folder, checking a file's size before import, running the
' multi-step import, and a timer that re-checks a licence file and licence state. The methods
' share data through the AppState module rather than through return values. ReadMode doubles as an
' outcome flag: rejection and failure paths set it to fixed values such as 999, 3 or 7115 and
' return early. The import runs its DataBootstrap and AppState steps in a fixed order and, after
' each stage that can fail, shows the header and grid again in place of the toolbar.
Imports System.IO

Partial Friend NotInheritable Class MainForm8
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Two controls share this handler. The chosen path is used only when its last four characters
    ''' equal one fixed string; an empty result from SelectFile, or any other ending, returns
    ''' without a message. The path is stored in ResultText, which later methods and the connection
    ''' string both read.
    ''' </summary>
    Private Sub OnOpenFileClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles GetButton13.Click, GetPictureBox45.Click

        Dim lKey As String = StringTable2.GetString(858367304)
        Dim lSecond As String = StringTable2.GetString(858367268)
        Dim gFile As String = AppState.SelectFile(lKey, lSecond)
        If gFile <> String.Empty Then
            If Strings.Right(gFile, 4) = StringTable2.GetString(858363910) Then

                AppState.ResultText = gFile

                ' --- dati di connessione
                AppState.ConnectionProvider = StringTable2.GetString(858350899)
                AppState.ConnectionOptions = StringTable2.GetString(858350861)
                AppState.ConnectionSource = StringTable2.GetString(858363917) & AppState.ResultText
                ' The three parts and the file path are joined with no separator inserted here, so
                ' any delimiters must already be inside the fetched strings.
                AppState.Connection = New System.Data.SqlClient.SqlConnection(AppState.ConnectionProvider & AppState.ConnectionOptions & AppState.ConnectionSource)

                ' The label name keeps only the file name, without folder or extension; for
                ' example, C:\data\corpus1.ext gives corpus1.
                Dim gLabelName As String = Path.GetFileNameWithoutExtension(AppState.ResultText)


                ' LoadProfileFiles is given the path and name as arguments because CurrentFolder
                ' and ProfileName are only updated on the next two lines.
                AppState.LoadProfileFiles(AppState.ResultText, AppState.DataFolder, gLabelName)
                AppState.CurrentFolder = AppState.ResultText
                AppState.ProfileName = gLabelName


                ' RefreshState runs after ProfileName is set, so the label built next shows the
                ' new profile in upper case.
                AppState.RefreshState()

                ' --- aggiornare eventuale label con nome file visualizzato
                Me.GetProvvCorpusLabel.Text = StringTable2.GetString(858364025) & UCase(AppState.ProfileName) & AppState.TitleSuffix

                ' CurrentFolder holds the full file path at this point. DirectoryInfo.Exists is
                ' true only for a directory, so an existing file makes the fallback below run:
                ' CurrentFolder becomes the parent folder plus a fixed trailing string.
                Dim gTempo As New System.IO.DirectoryInfo(AppState.CurrentFolder)

                If gTempo.Exists = False Then
                    ' --- questo potrebbe succedere se si digita un nome directory non esistente
                    ' --- in questa caso si carica la directory superiore 
                    AppState.CurrentFolder = gTempo.Parent.FullName & StringTable2.GetString(858364798)
                End If

                ' The confirmation message appears whether or not the fallback ran.
                MsgBox(AppState.Messages(1709), MsgBoxStyle.OkOnly)

            End If
        End If

    End Sub

    ''' <summary>
    ''' CellClick also fires for header cells. The menu opens at the pointer, converted to this
    ''' form's client coordinates, and it ignores which cell was clicked.
    ''' </summary>
    Private Sub OnGridContextMenu(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ResultsGrid.CellClick
        Me.ItemContextMenu.Show(Me, Me.PointToClient(Control.MousePosition))
    End Sub

    ''' <summary>
    ''' Each non-empty line of a fixed file under the user's documents folder becomes one grid row,
    ''' split on a fixed delimiter. The first field loses its last four characters, and the rows are
    ''' then sorted and the grid's height fitted. If the file yields no rows it is deleted and the
    ''' grid hidden. If the file is missing, a message is shown and ReadMode becomes 7115, unless
    ''' ReadMode is already 23.
    ''' </summary>
    Private Sub ReloadRecordGrid()

        Dim gLingua As String
        Dim gCategorie As String

        ' --- qui si cancella la griglia e le righe di eventuale altro file txt precedentemente letto
        Me.ResultsGrid.DataSource = Nothing
        ' DataSource is cleared first because a DataGridView refuses Rows.Clear while it is
        ' data-bound.
        Me.ResultsGrid.Rows.Clear()

        ' ---- costruire path per carimento file
        Dim fullPath As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal) & StringTable2.GetString(858364742)

        Dim gFields() As String
        Dim gLetto As String = String.Empty
        Dim gRiga As Integer
        If File.Exists(fullPath) = True Then

            ' ----- scelta stringhe in base al tipo di lingua
            Select Case AppState.UnitIndex
                ' Only UnitIndex 1 to 4 set the captions; for any other value both strings stay
                ' Nothing and the headers are set to Nothing.
                Case 1
                    gLingua = StringTable2.GetString(858367233)
                    gCategorie = StringTable2.GetString(858367251)
                Case 2
                    gLingua = StringTable2.GetString(858367262)
                    gCategorie = StringTable2.GetString(858367465)
                Case 3
                    gLingua = StringTable2.GetString(858367233)
                    gCategorie = StringTable2.GetString(858367480)
                Case 4
                    gLingua = StringTable2.GetString(858367429)
                    gCategorie = StringTable2.GetString(858367444)
            End Select

            ' --- va qui in quanto si puo cambiare lingua senza riloadare la maschera
            If Me.ResultsGrid.Columns.Count < 2 Then
                ' Columns are added only on the first load, but the headers are reassigned on
                ' every call so that a language change shows up without recreating the columns.
                Me.ResultsGrid.Columns.Add(StringTable2.GetString(858367396), gLingua)
                Me.ResultsGrid.Columns.Add(StringTable2.GetString(858417465), gCategorie)
            End If
            Me.ResultsGrid.Columns(0).HeaderCell.Value = gLingua
            Me.ResultsGrid.Columns(1).HeaderCell.Value = gCategorie

            ' ----- leggi il file
            Using sr As New System.IO.StreamReader(fullPath)
            gRiga = 0
            While sr.Peek() <> -1
                gLetto = sr.ReadLine()
                If gLetto <> String.Empty Then
                    ' Every occurrence of one fixed string is replaced by another before
                    ' splitting, so the split works on the replaced text.
                    If gLetto.Contains(StringTable2.GetString(858350940)) Then gLetto = gLetto.Replace(StringTable2.GetString(858350940), StringTable2.GetString(858350890))
                    gFields = Split(gLetto, StringTable2.GetString(858451712))
                    ' Field 0 fills the first column and field 1 the second.
                    Me.ResultsGrid.Rows.Add(gFields)
                    ' --- taglio gli ultimi quattro caratteri
                    Dim gTemp As String = CStr(ResultsGrid.Rows(gRiga).Cells(0).Value)
                    ' The row index gRiga stays in step with the added rows because sorting
                    ' happens only after the loop. For example, a first field of report.ext
                    ' becomes report. A first field shorter than four characters gives a negative
                    ' length, which Strings.Left rejects with an ArgumentException.
                    ResultsGrid.Rows(gRiga).Cells(0).Value = Strings.Left(gTemp, Len(gTemp) - 4)
                    gRiga = gRiga + 1
                End If
            End While

            ' --- adatto le larghe delle due colonne 
            Me.ResultsGrid.Columns(0).Width = CInt(Me.ResultsGrid.Width * 24 / 100)
            Me.ResultsGrid.Columns(1).Width = CInt(Me.ResultsGrid.Width * 68 / 100)

            ' --- qualcosa e andato storto 
            If gRiga = 0 Then
                Select Case AppState.UnitIndex
                    Case 1
                        MsgBox(StringTable2.GetString(858367411), MsgBoxStyle.OkOnly)
                    Case 2
                        MsgBox(StringTable2.GetString(858367375), MsgBoxStyle.OkOnly)
                    Case 3
                        MsgBox(StringTable2.GetString(858367089), MsgBoxStyle.OkOnly)
                    Case 4
                        MsgBox(StringTable2.GetString(858367060), MsgBoxStyle.OkOnly)
                End Select
                sr.Close()
                sr.Dispose()
                Me.CategoryCaption.Visible = False
                Me.ResultsGrid.Visible = False
                Me.GridPanel.Visible = False
                ' The empty file is removed, so the next call takes the missing-file branch.
                Call AppState.RemoveFile(fullPath)
            Else

                Me.GridPanel.Visible = True
                Me.GridPanel.Refresh()

                ' --- porportiono le due colonne 
                Me.ResultsGrid.Columns(0).Width = CInt(Me.ResultsGrid.Width * 24 / 100)
                Me.ResultsGrid.Columns(1).Width = CInt(Me.ResultsGrid.Width * 68 / 100)

                ' --- ordina per colonna 0
                Me.ResultsGrid.Sort(Me.ResultsGrid.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

                '--- regolare altezza display 
                Dim gNumeroRighe As Integer = ResultsGrid.RowCount + 1 ' perchè c'è la riga intestazione
                ' For example, with 5 rows, a row height of 22 and a header height of 23:
                ' (6*22)+23 = 155, which is at most 200, so the height is 155. With 10 rows the
                ' result is 265, so the height is capped at 260. A computed value between 201 and
                ' 259 also yields 260.
                Dim gHeight As Integer = (gNumeroRighe * ResultsGrid.RowTemplate.Height) + Me.ResultsGrid.ColumnHeadersHeight
                If gHeight <= 200 Then
                    Me.ResultsGrid.Height = gHeight
                Else
                    Me.ResultsGrid.Height = 260
                End If

                Me.CategoryCaption.Visible = True
                Me.ResultsGrid.Refresh()
                Me.ResultsGrid.Visible = True
                Me.GridPanel.Visible = True
                Me.GridPanel.Refresh()
                sr.Close()
                sr.Dispose()
            End If
            End Using
        Else
            ' When ReadMode is 23 a missing file is silently accepted and the grid's visibility is
            ' left unchanged.
            If AppState.ReadMode <> 23 Then

                Select Case AppState.UnitIndex
                    Case 1
                        MsgBox(StringTable2.GetString(858367411), MsgBoxStyle.OkOnly)
                    Case 2
                        MsgBox(StringTable2.GetString(858367375), MsgBoxStyle.OkOnly)
                    Case 3
                        MsgBox(StringTable2.GetString(858367089), MsgBoxStyle.OkOnly)
                    Case 4
                        MsgBox(StringTable2.GetString(858367060), MsgBoxStyle.OkOnly)
                End Select

                Me.CategoryCaption.Visible = False
                Me.ResultsGrid.Visible = False
                Me.GridPanel.Visible = False

                AppState.ReadMode = 7115
            End If
        End If

    End Sub

    ''' <summary>
    ''' The size comes from AppState.FilePath, not from fileName, which is used only in the
    ''' zero-size message. The method reports rejection only by setting ReadMode to 999; it never
    ''' changes its ByRef arguments.
    ''' </summary>
    Private Sub ValidateFileSize(ByRef fileName As String, ByRef folderPath As String)
        Dim gFILE As New System.IO.FileInfo(AppState.FilePath)
        Dim gTemp As Single
        Dim gLungtot As Int64
        gLungtot = gFILE.Length
        Dim gRisposta As Integer
        If AppState.ImportMode = 55 Then

            AppState.CurrentFolder = folderPath

        Else
            ' Outside ImportMode 55, the fixed suffix is added only when the last character
            ' differs from it, so a folder that already ends with it is not given a second one.
            If Strings.Right(folderPath, 1) <> StringTable2.GetString(858364798) Then
                AppState.CurrentFolder = folderPath & StringTable2.GetString(858364798)
            Else
                AppState.CurrentFolder = folderPath
            End If
        End If
        ' --- dimensione del file in migliaia di byte
        gTemp = CSng(gLungtot / 1000)

        Dim gi As Integer
        ' Counters 1 to 10 are reset here. RunImportPipeline later reads Counters(10) and
        ' Counters(5), so this reset clears values left from an earlier run.
        For gi = 1 To 10
            AppState.Counters(gi) = 0
        Next

        AppState.Counters(1) = CLng(Int(gTemp))
        If gTemp = 0 Then
            MsgBox(StringTable2.GetString(858367033) & fileName & StringTable2.GetString(858367002), MsgBoxStyle.OkOnly)
            AppState.ReadMode = 999
        Else
            If gTemp < 5 Then

                ' Adding DefaultButton2 makes No the default answer, so pressing Enter rejects the
                ' small file.
                gRisposta = MsgBox(AppState.Messages(515) & StringTable2.GetString(858396798) & AppState.Messages(711) & StringTable2.GetString(858396798) & AppState.Messages(1189), CType(MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), StringTable2.GetString(858396743))

                If gRisposta = MsgBoxResult.No Then
                    AppState.ReadMode = 999
                    Exit Sub
                End If

            End If

            ' CheckFileSize runs for every non-empty file, including small ones the user
            ' confirmed.
            If AppState.CheckFileSize(AppState.FilePath) = False Then
                AppState.ReadMode = 999
                Exit Sub
            End If

        End If

    End Sub

    ''' <summary>
    ''' Runs the import in a fixed order: PrepareImport, the MainForm3 dialog, loading profile
    ''' files, PatchDatabaseScript, ImportFile, RunSetup, then profile preparation and registration,
    ''' the result message, saving rows and restoring the layout. Any early exit sets ReadMode (999
    ''' or 3) or resets it from 991 to 0, and restores the cursor on the dialog and 991 paths.
    ''' </summary>
    Private Sub RunImportPipeline(ByRef fileName As String, ByRef folderPath As String)

        Dim gLingua As String

        AppState.Tokens(3) = UCase(fileName)
        AppState.IsProcessed = False

        ' --- passo gli argomenti per riferimento
        Dim sRitorno As String = DataBootstrap.PrepareImport(AppState.FilePath, fileName, folderPath)
        If sRitorno <> StringTable2.GetString(858354606) Then
            AppState.ReadMode = 999
            Exit Sub
        End If

        ' --- apro la maschera primo caricamento del file -------------
        Dim gForm As New MainForm3
        gForm.ShowDialog(Me)
        ' A value of 2 in Counters(10) after the dialog closes stops the import with ReadMode 3.
        ' It is reset to 0 first so a later run does not see it again.
        If AppState.Counters(10) = 2 Then
            AppState.Counters(10) = 0
            AppState.ReadMode = 3
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Exit Sub
        End If

        Me.ThumbnailPictureBox.Image = ImageResources.GetDefaultImage()
        Me.ThumbnailPictureBox.Refresh()

        ' StepIndex is stored before SetStep so the shared state and the step display agree; it is
        ' set to 3 later, before ImportFile.
        AppState.StepIndex = 1
        AppState.SetStep(AppState.StepIndex)
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        AppState.LoadProfileFiles(AppState.ResultText, AppState.DataFolder, AppState.ProfileName)
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor


        ' Refresh repaints each control immediately, so the busy layout with only the toolbar is
        ' drawn before the long calls that follow run on this same thread.
        Me.ContentPanel.Visible = False
        Me.ToolbarPanel.Visible = True

        Me.HeaderPanel.Visible = False
        Me.GetPanel27.Visible = False
        Me.FramePanel.Visible = False
        Me.TimeLabel.Refresh()
        Me.SummaryLabel.Refresh()
        Me.RateLabel.Refresh()
        Me.UserLabel.Refresh()
        Me.GroupLabel.Refresh()
        Me.StepLabel.Refresh()
        Me.OwnerLabel.Refresh()
        Me.StepPictureBox1.Refresh()
        Me.StepPictureBox2.Refresh()
        Me.StepLabel.Refresh()
        Me.StepPictureBox3.Refresh()
        Me.StepPictureBox5.Refresh()
        Me.ThumbnailPictureBox.Refresh()
        Me.LimitLabel.Refresh()
        Me.SearchTextBox.Refresh()
        Me.SizeLabel.Refresh()
        Me.FilterTextBox.Refresh()
        Me.TotalLabel.Refresh()
        Me.InputTextBox.Refresh()
        Me.DateLabel.Refresh()
        Me.PathTextBox.Refresh()
        Me.ProgressLabel.Refresh()
        Me.NameTextBox.Refresh()
        Me.PathLabel.Refresh()
        Me.CommentTextBox.Refresh()

        Me.CategoryCaption.Visible = False
        Me.ResultsGrid.Visible = False
        Me.GridPanel.Visible = False

        Me.ToolbarPanel.Refresh()
        Me.ResultsGrid.Refresh()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' The database script is patched and the step set to 3 before ImportFile, which relies on
        ' that order.
        DataBootstrap.PatchDatabaseScript()
        AppState.StepIndex = 3
        AppState.SetStep(AppState.StepIndex)
        DataBootstrap.ImportFile()

        ' ReadMode 991 after the import is reset to 0, and the step header and the grid are shown
        ' again in place of the toolbar, as after a failed setup below.
        If AppState.ReadMode = 991 Then
            AppState.ReadMode = 0
            Dim gClose As New MainForm3
            gClose.Close()
            Me.ToolbarPanel.Visible = False
            Me.HeaderPanel.Visible = True
            Me.GetPanel27.Visible = True
            Me.FramePanel.Visible = True
            Me.ContentPanel.Visible = True
            Me.CategoryCaption.Visible = True
            Me.ResultsGrid.Visible = True
            Me.GridPanel.Visible = True
            Me.ToolbarPanel.Refresh()
            Me.ResultsGrid.Refresh()
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        DataBootstrap.RunSetup()

        ' Unlike the import-failure path above, a failed setup also calls RefreshForm and clears
        ' both the profile label and ResultText, so no file stays selected.
        If AppState.ReadMode = 991 Then
            Dim gSetupForm As New MainForm3
            gSetupForm.Close()
            AppState.ReadMode = 0
            Me.ToolbarPanel.Visible = False
            Me.ContentPanel.Visible = True
            Me.CategoryCaption.Visible = True
            Me.ResultsGrid.Visible = True
            Me.GridPanel.Visible = True
            Me.ToolbarPanel.Refresh()
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Me.HeaderPanel.Visible = True
            Me.GetPanel27.Visible = True
            Me.FramePanel.Visible = True
            RefreshForm()
            Me.GetProvvCorpusLabel.Text = String.Empty
            AppState.ResultText = String.Empty
            Exit Sub
        End If

        Me.StepPictureBox5.Visible = True
        Me.StepPictureBox5.Refresh()

        AppState.PrepareProfile(AppState.ProfileName)
        AppState.ExecuteRegistrationScript(AppState.ProfileName)
        AppState.IsProcessed = False

        ' LanguageIndex 1 to 6 pick a suffix only when Counters(5) is 1; otherwise the default
        ' suffix is used for a new import. For a reimport with no match, gLingua stays Nothing,
        ' which VB concatenation treats as an empty string.
        If AppState.Counters(5) = 1 Then
            Select Case AppState.LanguageIndex
                Case 1
                    gLingua = UCase(AppState.Messages(662)) & StringTable2.GetString(858367208)
                Case 2
                    gLingua = UCase(AppState.Messages(662)) & StringTable2.GetString(858367228)
                Case 3
                    gLingua = UCase(AppState.Messages(662)) & StringTable2.GetString(858367184)
                Case 4
                    gLingua = UCase(AppState.Messages(662)) & StringTable2.GetString(858367140)
                Case 5
                    gLingua = UCase(AppState.Messages(662)) & StringTable2.GetString(858367163)
                Case 6
                    gLingua = UCase(AppState.Messages(662)) & StringTable2.GetString(858367116)
                Case Else
                    If AppState.IsReimport = False Then
                        gLingua = UCase(AppState.Messages(662)) & StringTable2.GetString(858367843)
                    End If
            End Select
        Else
            If AppState.IsReimport = False Then
                gLingua = UCase(AppState.Messages(662)) & StringTable2.GetString(858367843)
            End If
        End If

        If AppState.UseProbe = True Then
            AppState.ProbePath = StringTable2.GetString(858367853)
            AppState.CheckProbe(AppState.ProbePath)
        End If

        ' The progress bar's Maximum must be at least 100, or setting Value raises
        ' ArgumentOutOfRangeException.
        Me.WaitProgressBar.Value = 100

        ' Three messages are possible: a plain one, a reimport variant that also clears
        ' IsReimport, and a new-import variant. Each branch leaves ShowImportNote False.
        If AppState.ShowImportNote = False Then

            MsgBox(AppState.Messages(615) & StringTable2.GetString(858402043) & gLingua, MsgBoxStyle.Information)

        Else
            If AppState.IsReimport = True Then
                MsgBox(AppState.Messages(615) & StringTable2.GetString(858402043) & gLingua & StringTable2.GetString(858367831), MsgBoxStyle.Information)
                AppState.IsReimport = False
                AppState.ShowImportNote = False
            Else
                MsgBox(AppState.Messages(615) & StringTable2.GetString(858402043) & gLingua & StringTable2.GetString(858367799), MsgBoxStyle.Information)
                AppState.ShowImportNote = False
            End If
        End If

        ' --- pulizia memoria 
        AppState.CachedData = Nothing
        ' SaveTableRows runs after the cached data is released.
        DataBootstrap.SaveTableRows()

        AppState.RunCounter = 0

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Me.ToolbarPanel.Visible = False
        Me.HeaderPanel.Visible = True
        Me.GetPanel27.Visible = True
        Me.FramePanel.Visible = True

        Me.CategoryCaption.Visible = False
        Me.ResultsGrid.Visible = True
        Me.GridPanel.Visible = True

        Me.ToolbarPanel.Refresh()
        Me.ResultsGrid.Refresh()
        Me.ContentPanel.Visible = True

        AppState.IsDirty = False
        ' All six text boxes are reset to the same fixed string, and IsDirty is cleared just
        ' before so the reset does not count as an edit.
        Me.SearchTextBox.Text = StringTable2.GetString(858418117)
        Me.FilterTextBox.Text = StringTable2.GetString(858418117)
        Me.InputTextBox.Text = StringTable2.GetString(858418117)
        Me.PathTextBox.Text = StringTable2.GetString(858418117)
        Me.NameTextBox.Text = StringTable2.GetString(858418117)
        Me.CommentTextBox.Text = StringTable2.GetString(858418117)

        ' Both branches build the two range labels the same way, differing only in prefix. Str
        ' adds a leading space for positive numbers, so 12 appears as " 12". The modal branch
        ' shows MainForm5 minimized and maximizes this form after it closes. The other branch
        ' prepares the tables and clears earlier results first.
        If AppState.UseModalView = True Then
            Dim fwModal As New MainForm5
            fwModal.WindowState = FormWindowState.Minimized
            fwModal.ShowDialog(Me)
            Me.WindowState = FormWindowState.Maximized
            Dim fromWord As Integer = 0
            Dim toWord As Integer = 0
            AppState.GetRowRange(fromWord, toWord)
            Me.VersionLabel.Text = UCase(AppState.Messages(1462)) & StringTable2.GetString(858364007) & Str(fromWord) & StringTable2.GetString(858364016) & _countSuffix & StringTable2.GetString(858424601) & Str(toWord) & StringTable2.GetString(858397353)
            Me.GetLabel41.Text = _titleText & StringTable2.GetString(858364007) & Str(fromWord) & StringTable2.GetString(858364016) & _countSuffix & StringTable2.GetString(858424601) & Str(toWord) & StringTable2.GetString(858397353)
            Me.VersionLabel.Refresh()
        Else

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            AppState.PrepareTables()
            AppState.ClearResults()

            Me.HelpLabel.Enabled = True
            Me.ActionLabel.Enabled = False

            Dim fromWord As Integer = 0
            Dim toWord As Integer = 0
            AppState.GetRowRange(fromWord, toWord)
            Me.VersionLabel.Text = UCase(AppState.Messages(1462)) & StringTable2.GetString(858364007) & Str(fromWord) & StringTable2.GetString(858364016) & _countSuffix & StringTable2.GetString(858424601) & Str(toWord) & StringTable2.GetString(858397353)
            Me.GetLabel41.Text = _titleText & StringTable2.GetString(858364007) & Str(fromWord) & StringTable2.GetString(858364016) & _countSuffix & StringTable2.GetString(858424601) & Str(toWord) & StringTable2.GetString(858397353)
            Me.VersionLabel.Refresh()
            Me.GetLabel41.Enabled = True

        End If

        ' RefreshState runs again so the profile label reflects the completed import.
        AppState.RefreshState()
        Me.GetProvvCorpusLabel.Text = StringTable2.GetString(858364025) & UCase(AppState.ProfileName) & AppState.TitleSuffix

        System.Windows.Forms.Cursor.Current = Cursors.Default

        AppState.RefreshView()

        If AppState.UseModalView = False Then
            ' In the non-modal path, the mode-two handler is called directly with this form as
            ' sender, once the views are refreshed.
            Me.HandleModeTwoClick(Me, New System.EventArgs)
        End If

    End Sub

    Private Sub OnShowAboutClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles SetMenuItem09.Click

        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
        ' explicitly here.
        Dim tsdictionary As New AboutForm
        tsdictionary.ShowDialog(Me)
        tsdictionary.Dispose()

    End Sub

    ''' <summary>
    ''' The timer is disabled on entry so no tick overlaps a running one. It is re-enabled at the
    ''' end of a normal run, on the early exit for elapsed time and in the error handler. The
    ''' missing-file and pending-notice exits leave it off, which stops further ticks.
    ''' </summary>
    Private Sub OnRefreshTimerTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick
        Try
            Me.RefreshTimer.Enabled = False
            Dim gF As String
            gF = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable2.GetString(858265601)

            If System.IO.File.Exists(gF) = False Then

                Me.GetLabel21.Text = StringTable2.GetString(858367762)
                Me.SetPictureBox19.Image = Me.IconImageList.Images.Item(0)
                AppState.IsLicensed = False
                Exit Sub
            End If

            ' The pending-notice path marks the state as an error and unlicensed, and shows notice
            ' text for UnitIndex 1 to 4; other values leave the notice labels unchanged.
            If _hasPendingNotice = True Then

                Me.GetLabel21.Text = StringTable2.GetString(858367978)
                AppState.HasError = True
                Me.SetPictureBox19.Image = Me.IconImageList.Images.Item(0)
                AppState.IsLicensed = False

                Select Case AppState.UnitIndex
                    Case 1

                        Me.NoticeLabel.Text = UCase(StringTable2.GetString(858367996))
                        Me.GetLabel43.Text = StringTable2.GetString(858367964)

                    Case 2

                        Me.NoticeLabel.Text = UCase(StringTable2.GetString(858367934))
                        Me.GetLabel43.Text = StringTable2.GetString(858367902)

                    Case 3

                        Me.NoticeLabel.Text = UCase(StringTable2.GetString(858367610))
                        Me.GetLabel43.Text = StringTable2.GetString(858367572)

                    Case 4

                        Me.NoticeLabel.Text = UCase(StringTable2.GetString(858367542))
                        Me.GetLabel43.Text = StringTable2.GetString(858367504)

                End Select

                AppState.PendingCheck = False
                Me.LicenseInfoLabel.Text = AppState.Messages(1177)
                Me.NoticeLabel.Visible = True
                Me.NoticeLabel.Refresh()
                Exit Sub
            End If

            If _hasPendingUpdate = True Then

                ' The counter advances by 2 on each tick that has a pending update. It is encoded
                ' with TextHelper before storage, while the three KeyParts are written as held.
                ' Flush follows each write.
                _currentItem = _currentItem + 2

                Dim gF3 As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable2.GetString(858265601)
                Dim gTxtStream As New CacheFile(gF3)
                Dim aa As String = TextHelper.EncodeText(CStr(_currentItem), StringTable2.GetString(858354594))
                gTxtStream.WriteValue(StringTable2.GetString(858499814), StringTable2.GetString(858265709), AppState.KeyParts(0))
                gTxtStream.Flush()
                gTxtStream.WriteValue(StringTable2.GetString(858265723), StringTable2.GetString(858265664), AppState.KeyParts(1))
                gTxtStream.Flush()
                gTxtStream.WriteValue(StringTable2.GetString(858265678), StringTable2.GetString(858265687), AppState.KeyParts(2))
                gTxtStream.Flush()
                gTxtStream.WriteValue(StringTable2.GetString(858265693), StringTable2.GetString(858265642), aa)
                gTxtStream.Flush()

            End If


            ' Or evaluates both operands; either condition alone triggers the failure handling.
            If AppState.IsLicensed = False Or _hasPendingUpdate = True Then

                HandleLicenseFailure()
            End If

            Dim gUscita As Integer = 0
            If AppState.PendingCheck = True Then

                ' Hours is the hours component of the elapsed TimeSpan, not the total: after 1 day
                ' and 2 hours it reads 2. When the status label matches the fixed text and Hours
                ' is below 5, the tick re-arms and skips the check.
                Dim gEndTime = _runClock.Elapsed
                If Me.GetLabel21.Text = StringTable2.GetString(858354339) And Val(gEndTime.Hours) < 5 Then

                    Me.RefreshTimer.Enabled = True
                    Exit Sub
                End If

                gUscita = 0
                ' Each failed RunCheck adds 2 to gUscita, and the loop stops once it exceeds 10.
                ' Failures give 2, 4, 6, 8, 10 and 12, so there are at most six calls before
                ' giving up.
                Do
                    If AppState.RunCheck() = True Then

                        AppState.CheckResult = StringTable2.GetString(858354606)
                        Exit Do
                    Else
                        AppState.CheckResult = String.Empty

                        gUscita = gUscita + 1

                        gUscita = gUscita + 1

                    End If

                Loop Until gUscita > 10


                gUscita = 0
                ' An empty CheckResult after the loop sends control to the same failure handling
                ' used for an unlicensed state.
                If AppState.CheckResult <> StringTable2.GetString(858354606) Then
                    HandleLicenseFailure()
                End If

            End If
            Me.RefreshTimer.Enabled = True


        Catch ex As Exception
            ' Any exception shows its full text, marks the application unlicensed and re-arms the
            ' timer, so the check is attempted again on the next tick.
            System.Windows.Forms.MessageBox.Show(ex.ToString)

            AppState.IsLicensed = False
            Me.SetPictureBox19.Image = Me.IconImageList.Images.Item(0)
            Me.RefreshTimer.Enabled = True

        End Try
    End Sub

End Class
