Option Strict Off
Imports Nevron
Imports System.Globalization

Partial Friend NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

    Private Sub HandleFormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' These flags are cleared before the confirmation, so they stay cleared even when the
        ' close is cancelled.
        IsBusy = False
        IsRunning = False
        If Not ContextualMode Then
            ' When no pending changes are reported, none of the release actions in this block run.
            ' Only the shared resets after the branch still apply.
            If HasPendingChanges(StringTable2.GetText(858435292)) Then
                ' ReadMode is 986 only while ShowStepMessage(9) runs. It is back to 0 before the
                ' answer is checked, so a cancelled close leaves it at 0.
                ReadMode = 986 ' Salva modifiche di unità di testo
                ShowStepMessage(9)
                ReadMode = 0
                ' Closing goes on only when _dialogResult holds 6, the value of MsgBoxResult.Yes.
                ' Any other value cancels the close and skips every release step and the shared
                ' resets below.
                If _dialogResult <> 6 Then
                    e.Cancel = True

                    Exit Sub
                End If
                PendingCount = 0
                LoadedCount = 0 ' rilascia memoria
                ExecuteAction(StringTable2.GetText(858389350))
                ExecuteAction(StringTable2.GetText(858377844))
                ExecuteAction(StringTable2.GetText(858388616))
                ExecuteAction(StringTable2.GetText(858425307))
                ExecuteAction(StringTable2.GetText(858624273))
                ExecuteAction(StringTable2.GetText(858429116))
                ExecuteAction(StringTable2.GetText(858435051))
                ExecuteAction(StringTable2.GetText(858435081))
                ExecuteAction(StringTable2.GetText(858435303))
                ExecuteAction(StringTable2.GetText(858435327))
                ExecuteAction(StringTable2.GetText(858435273))
                ExecuteAction(StringTable2.GetText(858435292))
                ExecuteAction(StringTable2.GetText(858435247))
                ExecuteAction(StringTable2.GetText(858435256))
                ExecuteAction(StringTable2.GetText(858406747))
                ExecuteAction(StringTable2.GetText(858435212))
                ExecuteAction(StringTable2.GetText(858431841))
                ExecuteAction(StringTable2.GetText(858431865))
                ExecuteAction(StringTable2.GetText(858431817))
                ExecuteAction(StringTable2.GetText(858431776))
                ExecuteAction(StringTable2.GetText(858431807))
                ExecuteAction(StringTable2.GetText(858431775))
                ExecuteAction(StringTable2.GetText(858406782))
                ExecuteAction(StringTable2.GetText(858431994))
            End If

        Else
            ' in contextual analysis non ci sono dati da salvare
            ExecuteAction(StringTable2.GetText(858435247))

            ' in modalità Analisi contestuale
            ExecuteAction(StringTable2.GetText(858523532))

            ' declassa tutto verso categoria originale 
            ExecuteAction(StringTable2.GetText(858624487))
            ExecuteAction(StringTable2.GetText(858624509))
            ExecuteAction(StringTable2.GetText(858624457))
            ExecuteAction(StringTable2.GetText(858624418))

            ' rilascia i dizionari 
            ExecuteAction(StringTable2.GetText(858434495))

        End If
        ' These resets run in both modes and also when nothing was pending. They are skipped only
        ' when the close is cancelled.
        StepIndex = 0 ' va rimesso a zero anche in caso di ritorno indietro
        ReadMode = 0 ' serve per messaggio uscita in doc
        PropertiesMode = False ' variabile per le proprietà
        ClearScreenFlag = 0 ' forza pulizia schermo
        ' Only entries 1 to 11 are cleared, and entry 0 is left as it was.
        For i As Integer = 1 To 11 ' reset finestra thesauro
            WindowTexts(i) = String.Empty
        Next
        ' The start form, taken off the taskbar by the load, is put back, as MainForm9 and MainForm10 do on closing.
        FormHost.Forms.StartForm.ShowInTaskbar = True
        ' ContextualMode is cleared last, after it has chosen which release branch ran.
        ContextualMode = False ' elimina modalita' contestuale
    End Sub

    Private Sub HandleFormLoad(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim textinfo As TextInfo
        Dim tempModalita, tempDelimiter As String
        ' tutto cio' che segue deve andare qui perché se è dopo laganalysis outputs non subisce' modifiche
        Dim license As New NLicense(StringTable2.GetText(858395768))
        NLicenseManager.Instance.SetLicense(license)
        NLicenseManager.Instance.LockLicense = True

        If DarkModeEnabled Then
            ApplyAlternateColors(Me, PanelColor, AlternateForeColor)
        End If

        ' pone textbox su zero e elimina riga selezione 
        DockPanel1.TextBox.Multiline = True
        ' The text box keeps its X position and moves to the top edge.
        DockPanel1.TextBox.Location = New Point(DockPanel1.TextBox.Location.X, 0)
        tempDelimiter = StringTable2.GetText(858624439)
        tempModalita = String.Empty

        ' tempModalita starts empty before the read, and the text box shows its uppercased value.
        ReadSettingValue(tempDelimiter, tempModalita, SettingsPath)
        DockPanel1.TextBox.Text = UCase(tempModalita)

        ' identifica la finestra
        Me.Icon = FormHost.Forms.StartForm.Icon
        ' cobModalities needs at least three items, because indexing past its count throws.
        cobModalities.Items.Item(0).Text = Messages(1735) ' classificazione morfosintattica
        cobModalities.Items.Item(1).Text = Messages(1734) ' relazione tra caratteristiche dei testi
        cobModalities.Items.Item(2).Text = Messages(1713) ' analisi di contesto
        ' IsReady stays False while the form is set up. RefreshListView sets it True again before
        ' the end of this load.
        IsReady = False
        ' The cluster tab waits for this window's own cluster run (MainForm7.11 ToggleTabRenderer).
        ClusterDone = False


        VerifyInstallation()

        ' assegna opzioni di stile

        Select Case UnitIndex
            ' Any UnitIndex outside 1 to 4 falls back to the tooltip of unit 1.
            Case 1
                HelpToolTip.SetToolTip(chkTeste, StringTable2.GetText(858424224))
            Case 2
                HelpToolTip.SetToolTip(chkTeste, StringTable2.GetText(858423882))
            Case 3
                HelpToolTip.SetToolTip(chkTeste, StringTable2.GetText(858424059))
            Case 4
                HelpToolTip.SetToolTip(chkTeste, StringTable2.GetText(858424683))
            Case Else
                HelpToolTip.SetToolTip(chkTeste, StringTable2.GetText(858424224))
        End Select


        ' dichiara inizio in menu principale

        If Not ContextualMode Then ' se non è modalita' contestuale
            ' identifica unita' di testo
            cobText.Visible = True
            cobText.SelectedIndex = 0
            PropertiesMode = False ' variabile per le proprieta' dei testi e contesti
            tempModalita = StringTable2.GetText(858428997)
            ExecuteAction(tempModalita)
            WindowTexts(3) = String.Empty
            ' Metto il nome del file di dati in testa alla form
            Me.Text = StringTable2.GetText(858624391) & UCase(Messages(1528))
            ' cambia il testo delle etichette archivio per reuters
            lblTextReuters.Text = Messages(1501)
            ' uniforma testi bottoni modalita'

            Select Case UnitIndex
                ' There is no Case Else, so for a UnitIndex outside 1 to 4 these buttons keep
                ' their designer text. The same holds for ExportButton below.
                Case 1
                    btnCor.Text = StringTable2.GetText(858624400)
                    btnAnalisiTesti.Text = StringTable2.GetText(858624112)
                    btnBertin.Text = StringTable2.GetText(858627685)

                Case 2
                    btnCor.Text = StringTable2.GetText(858624051)
                    btnAnalisiTesti.Text = StringTable2.GetText(858624023)
                    ' Units 2 and 3 share the same btnBertin text.
                    btnBertin.Text = StringTable2.GetText(858624202)

                Case 3
                    btnCor.Text = StringTable2.GetText(858624166)
                    btnAnalisiTesti.Text = StringTable2.GetText(858624134)
                    btnBertin.Text = StringTable2.GetText(858624202)

                Case 4
                    btnCor.Text = StringTable2.GetText(858624835)
                    btnAnalisiTesti.Text = StringTable2.GetText(858624805)
                    btnBertin.Text = StringTable2.GetText(858624992)

            End Select


            ' metti caption in grpProperty
            grpProperty.Text = Messages(1378) ' proprietà dei testi
            ' assegna titoli a finestra stampa risultati trematico, classificazione
            rbtnCases.Text = Messages(1523) ' contesti
            ' Titolo della finestra "periodi"
            lblIDperiodi.Text = LCase(Messages(1587)) ' Periodi
            ' ToTitleCase leaves all-uppercase words unchanged, which is why the text is
            ' lowercased first: "PERIODI" becomes "periodi", then "Periodi".
            textinfo = (New System.Globalization.CultureInfo(StringTable2.GetText(858625022), False)).TextInfo
            lblIDperiodi.Text = textinfo.ToTitleCase(lblIDperiodi.Text)
            StartButton.Text = Messages(1309) ' stop list     
            ShowStepMessage(27)
            ShowStepMessage(17)
            ShowStepMessage(18)
            grpSelect.Text = StringTable2.GetText(858624970) & Messages(1377) & StringTable2.GetText(858624976) ' selezionare nella tabella gli elementi d'interesse e nella lista le colonne da considerare 
            If UnitIndex <> 4 Then
                PrintButton.Text = UCase(Messages(1521)) ' periodi
            Else
                PrintButton.Text = StringTable2.GetText(858624990) '   Periodi
            End If
            SaveButton.Text = UCase(Messages(177)) ' correlazioni
            Select Case UnitIndex
                Case 1
                    ExportButton.Text = StringTable2.GetText(858624942)
                Case 2
                    ExportButton.Text = StringTable2.GetText(858627385)
                Case 3
                    ExportButton.Text = StringTable2.GetText(858624904)
                Case 4
                    ExportButton.Text = StringTable2.GetText(858624613)
            End Select

            CloseButton.Text = Messages(907) & StringTable2.GetText(858397869) & Messages(631) ' unita di frequenza - classificazione
            ' In both modes RefreshListView runs later in this load and replaces this caption with
            ' the file count.
            lblFramCaption.Text = UCase(Messages(1520)) & StringTable2.GetText(858392945) & UCase(Messages(1427)) ' prefisso numerico - corrispondenze
            PreviewButton.Text = UCase(Messages(1412)) & StringTable2.GetText(858397869) & UCase(Messages(1134)) ' Scelta risposte multple - Prefisso Categoria
            PreviewButton.BackColor = Color.Gold
            If UnitIndex <> 4 Then
                RefreshButton.Text = Messages(878) & StringTable2.GetText(858397869) & UCase(Messages(1520)) ' Elementi nella Forma - Prefisso Numerico Lettigrama 
            Else
                RefreshButton.Text = StringTable2.GetText(858624583) '  Elementi nella Forma 
            End If
            NameTextBox.Text = UCase(CorpusTitle) ' Forma della selezione 
            lblCases.Text = UCase(Messages(1527)) & StringTable2.GetText(858410043) & UCase(Messages(1523)) & StringTable2.GetText(858397353) ' CONTESTI combinati in variabili testuali 
            UndoButton.Text = UCase(Messages(1527)) & StringTable2.GetText(858624546) ' outline 
            ' The last character of the message is dropped before trimming. An empty message makes
            ' the length -1, and Strings.Left throws ArgumentException.
            PreviousButton.Text = Trim(Strings.Left(Messages(1160), Len(Messages(1160)) - 1)) & StringTable2.GetText(858417031) & UCase(Messages(1520)) ' "PERCENTUALE RISPETTO A FORME" 
            If UnitIndex <> 4 Then
                grpFramesTableElements.Text = UCase(Messages(1412)) & StringTable2.GetText(858397869) & UCase(Messages(1522)) & StringTable2.GetText(858397869) & UCase(Messages(1508)) ' ELEMENTI NEI lettigrammi - OCCORRENZE 
            Else
                grpFramesTableElements.Text = StringTable2.GetText(858624562) & UCase(Messages(1522)) & StringTable2.GetText(858397869) & UCase(Messages(1508))
            End If

            ShowStepMessage(25)
            ShowStepMessage(28)

            ' The caption is trimmed, uppercased and then cut to its first 22 characters.
            ProfileGroup.Text = Strings.Left(Trim(UCase(Messages(50))), 22) '"PROTOCOLLO"
            'INDICAZIONI GENERALI
            lblContextHelp.Text = Messages(485)
            StopButton.Text = UCase(Messages(1520)) & StringTable2.GetText(858624513) ' Numero di contesti in 
            ShowStepMessage(26)
            LanguageComboBox.Text = String.Empty
            ShowStepMessage(22)
            ShowStepMessage(23)

            FooterLabel.Text = Messages(953)
            TitleLabel.Text = Messages(744)
            NextButton.Text = UCase(Messages(714))

            ' ripulisci le variabili di 
            ExecuteAction(StringTable2.GetText(858431817))
            ' RefreshListView overwrites ProbePath later in this load, so this value serves only
            ' LoadProbeFile.
            ProbePath = StringTable2.GetText(858513106)
            LoadProbeFile(ProbePath)
            ExecuteAction(StringTable2.GetText(858435292))
            cobGroupsFile.Items.Clear()
            lblFileName.Text = StringTable2.GetText(858624529) & ProfileName & StringTable2.GetText(858463844)
            lblFileName.Visible = True
            ' carica lista files
            RefreshListView()

            ' _buffer must hold at least 51 elements. Slot 0 is not cleared, and 50 matches
            ' MaxItems below.
            For for1 As Integer = 1 To 50
                _buffer(for1) = String.Empty
            Next for1
            _groupCount = 0
            _groupIndex = 0
            SelectedCount = 0
            MaxItems = 50
            Me.Text = StringTable2.GetText(858745649) & UCase(Messages(1528)) & StringTable2.GetText(858405973) & UCase(Messages(324)) & StringTable2.GetText(858405921) & UCase(ProfileName) & StringTable2.GetText(858405935)
            LoadedCount = 0
            _isDirty = False

        Else
            ' modalita Analisi delle corrispondenze
            pnlContext.Visible = True
            cobText.Visible = False
            lblDescriptor.Text = UCase(Messages(1006)) ' var. complementari
            Me.Text = Messages(1088) & StringTable2.GetText(858405973) & UCase(Messages(324)) & StringTable2.GetText(858405921) & UCase(ProfileName) & StringTable2.GetText(858405935)
            HelpToolTip.SetToolTip(CancelButton, Messages(185))
            HelpToolTip.SetToolTip(ResetButton, Messages(891))
            BtnXLSDefaultDir.Text = Messages(677)
            OptionsGroup.Text = Messages(317)
            ExportGroup.Text = UCase(Messages(1508))
            lblGroups.Text = UCase(Messages(1412)) & StringTable2.GetText(858433533) & Messages(317) & StringTable2.GetText(858624737) & UCase(Messages(979)) & StringTable2.GetText(858624753) & UCase(Messages(1508)) & StringTable2.GetText(858410043) & UCase(Messages(1380)) & StringTable2.GetText(858624764) & UCase(Messages(1292)) & StringTable2.GetText(858397353)
            grbTypeOfPrinting.Text = UCase(Messages(597)) ' "TIPO DI STAMPA"
            chkCOR.Text = Messages(1010) ' Togli righe senza lemmi
            Me.OpenButton.Text = UCase(Messages(455))
            BrowseButton.Text = Messages(1509)
            ' cambia testo a text reuters 
            HelpButton.Text = Messages(907) & StringTable2.GetText(858397869) & Messages(316) ' "unità di testo" [file o reuters]
            NameTextBox.Text = UCase(CorpusTitle) ' testo delle forme - descrittori reuters - 
            DeleteButton.Text = Messages(1525) ' Variabili e Corrispondenti Sottocategorie qualitative

            CorrespondenceMode = True
            FileKind = 0
            FileKind = 1 ' file delle corrispondenze
            ' WindowTexts(3) is cleared in standard mode, so only the contextual branch can reach
            ' the title built from it.
            If WindowTexts(3) = String.Empty Then
                Me.Text = Messages(1088) & StringTable2.GetText(858405973) & UCase(Messages(324)) & StringTable2.GetText(858405921) & UCase(ProfileName) & StringTable2.GetText(858405935)
            Else
                Me.Text = Messages(1237) & UCase(WindowTexts(3)) & StringTable2.GetText(858405935)
            End If

            HelpToolTip.SetToolTip(CancelButton, Messages(185))
            FilterComboBox.Items.Clear()
            FilterComboBox.Items.Add(StringTable2.GetText(858402430))
            FilterComboBox.Items.Add(UCase(Messages(979)))
            FilterComboBox.Text = StringTable2.GetText(858402430)
            SortComboBox.Items.Clear()
            SortComboBox.Items.Add(UCase(Messages(1380)))
            SortComboBox.Items.Add(UCase(Messages(1292)))
            SortComboBox.Text = UCase(Messages(1380))
            StepIndex = 0
            ReadMode = 0
            ClearScreenFlag = 0
            ExecuteAction(StringTable2.GetText(858624714)) ' compari
            ExecuteAction(StringTable2.GetText(858624457)) 'memoria
            Cursor.Current = Cursors.WaitCursor
            RefreshListView()
            ExecuteAction(StringTable2.GetText(858435247)) ' visualizza
            ' Only contextual mode keeps this window above other windows.
            Me.TopMost = True
            Cursor.Current = Cursors.Default
            WindowTexts(6) = String.Empty ' dichiara che la prima volta semrbra che sia andato bene
        End If
        HelpToolTip.SetToolTip(ResetButton, Messages(891))
        HelpToolTip.SetToolTip(ApplyButton, Messages(1112))
        HelpToolTip.SetToolTip(CancelButton, Messages(185))

        ' The start form stays open but is minimized and removed from the taskbar while this
        ' window is used.
        FormHost.Forms.StartForm.WindowState = System.Windows.Forms.FormWindowState.Minimized
        FormHost.Forms.StartForm.ShowInTaskbar = False
        IsReady = True

        Me.Visible = True ' va messo per ottimizzare la finestra data in load
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Visible = True
        ' Visibility is set again after both branches, so the final state follows ContextualMode
        ' as it stands at the end of load.
        If ContextualMode = True Then
            pnlContext.Visible = True
            cobText.Visible = False
        Else
            pnlContext.Visible = False
            cobText.Visible = True
        End If
        ' The renderer is created last, once cobText has its final visibility and selection.
        CustomRenderer = New CorpusState(cobText)
    End Sub

    Private Sub RefreshListView()

        IsReady = False
        ListReady = False
        If Not ContextualMode Then
            ProbePath = StringTable2.GetText(858624732)
        Else
            ProbePath = StringTable2.GetText(858625474)
        End If
        ItemsList.Clear()
        Dim dtaWriteTextInList As New ColumnLoader()
        Dim wrkstr As String = String.Empty
        dtaWriteTextInList.FillListView(ItemsList, ProbePath, wrkstr)

        ' setta primera colonna come lunga lista e seconda come codice

        ItemsList.Columns.Item(0).Width = CInt(ItemsList.Width * 70 / 100)
        ItemsList.Columns.Item(1).Width = CInt(ItemsList.Width * 20 / 100)
        _columnIndex = 0

        ' _columnIndex counts items, not columns, and follows the For Each order. After the loop
        ' it equals the item count that is shown at 374.
        For Each lvi As ListViewItem In ItemsList.Items
            If Not ContextualMode Then
                ' Items are checked in standard mode and unchecked in contextual mode. This
                ' happens before CheckBoxes is switched, and checkboxes are shown only in
                ' contextual mode.
                ItemsList.Items.Item(_columnIndex).Checked = True
            Else
                ItemsList.Items.Item(_columnIndex).Checked = False
            End If
            ItemsList.Items.Item(_columnIndex).ForeColor = Color.Black
            _columnIndex += 1
        Next lvi
        ItemsList.Refresh()
        ' ReadMode is left at 315 after listing, and closing the form resets it to 0.
        ReadMode = 315
        If ContextualMode Then
            ItemsList.CheckBoxes = True
        Else
            ItemsList.CheckBoxes = False
        End If
        cobGroupsFile.Enabled = False
        ' Str puts a leading space before non-negative numbers, so 12 items display as " 12".
        lblFileHeader.Text = StringTable2.GetText(858464935) & Str(ItemsList.Items.Count) & StringTable2.GetText(858405935)

        ' Strings.Left with Len - 1 drops the last character, so a 10-character message keeps 9.
        ' An empty message gives length -1, which Strings.Left rejects with ArgumentException.
        lblFramCaption.Text = UCase(Strings.Left(Messages(597), Len(Messages(597)) - 1)) & StringTable2.GetText(858410043) & Messages(672) & StringTable2.GetText(858625434) & Str(_columnIndex)
        ItemsList.Enabled = True
        CloseButton.Enabled = True

        ListReady = True
        IsReady = True
    End Sub


End Class
