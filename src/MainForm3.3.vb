Partial Friend NotInheritable Class MainForm3
    Inherits System.Windows.Forms.Form

    Public WithEvents GetTwitterOption1 As System.Windows.Forms.RadioButton
    Public WithEvents GetTwitterOption2 As System.Windows.Forms.RadioButton
    Public WithEvents GetTwitterLabel1 As System.Windows.Forms.Label
    Public WithEvents GetTwitterLabel2 As System.Windows.Forms.Label
    Public WithEvents GetKeywordsGroup As System.Windows.Forms.GroupBox
    Public WithEvents GetChiLabel As System.Windows.Forms.Label
    Public WithEvents GetCriterionLabel As System.Windows.Forms.Label
    Friend WithEvents GetMaxItemsUpDown As System.Windows.Forms.NumericUpDown

    Public WithEvents GetMaxItemsLabel As System.Windows.Forms.Label
    Public WithEvents GetOccurrenceLabel As System.Windows.Forms.Label
    Public WithEvents GetOptionKey2 As System.Windows.Forms.RadioButton
    Public WithEvents GetOptionKey1 As System.Windows.Forms.RadioButton
    Public WithEvents GetTfLabel As System.Windows.Forms.Label
    Public WithEvents GetOptionKey0 As System.Windows.Forms.RadioButton
    Public WithEvents GetLowerThresholdLabel As System.Windows.Forms.Label
    Public WithEvents GetShowMoreButton As System.Windows.Forms.Button
    Public WithEvents ExtraCaptionLabel As System.Windows.Forms.Label
    Public WithEvents GetLanguage1Label As System.Windows.Forms.Label
    Public WithEvents GetLanguage1ValueLabel As System.Windows.Forms.Label
    Public WithEvents GetOneTextButton As System.Windows.Forms.Button
    Public WithEvents GetHyperlinkButton As System.Windows.Forms.Button

    Private Sub CleanUpOnClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim titoloExport As String
        ' ReadMode 999 is cleared to 0 and Counters(10) left as is; any other mode restores Counters(10)
        ' to 2.
        If AppState.ReadMode <> 999 Then AppState.Counters(10) = 2 Else AppState.ReadMode = 0
        _pendingFilePath = AppState.ResultText
        If titoloExport <> System.String.Empty Then Kill(_pendingFilePath)
    End Sub

    Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
    End Sub

    ''' <summary>
    ''' Once disposed, this instance cannot be shown again; a new MainForm3 is needed.
    ''' </summary>
    Private Sub DisposeOnClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Resets the shared analysis state before closing, so CleanUpOnClosing and DisposeOnClosed
    ''' still run through Close.
    ''' </summary>
    Private Sub ResetAndClose(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetButton.Click
        AppState.Counters(10) = 2
        AppState.LineeEM = 0 : AppState.LineeET = 0
        AppState.CondizioniLemEsc = Nothing
        _pendingFilePath = AppState.ResultText
        Dim titoloExport As String

        If titoloExport <> System.String.Empty Then Kill(_pendingFilePath)
        Me.Close()

        ' These lines run after Close, by which time the form may already be closed and disposed
        ' by DisposeOnClosed, so only shared AppState is touched here.
        AppState.test = False : AppState.FiltroAvanzato.Clear()
    End Sub

    ''' <summary>
    ''' OK: ReadMode 999 makes CleanUpOnClosing leave Counters(10) as is, so the import goes on.
    ''' Counters(6) hands the import its cut mode from the segment radios, each beside its label
    ''' (the first commit's LabSentences, LabChuncks, LabParagraphs): 2 sentences, 1 chunks of
    ''' 200 to 400 characters, 3 paragraphs of 1600 to 2000. Counters(5) is the lemma choice
    ''' (1 yes, 2 no, as the load records No) and Counters(11) the keyword criterion (2 for the
    ''' chi-square and occurrence keys, which ValidateSetup takes, as the load records key 2; 1
    ''' for the tf key, which builds the IDF table). Counters(7) is 3 for the multiword No, which
    ''' PatchDatabaseScript takes to skip the word table and the load forces above 30000 KB; base
    ''' and advanced leave it 0, as no reader tells them apart.
    ''' </summary>
    Private Sub AcceptAndClose(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        AppState.ReadMode = 999
        If ThirdOptionRadio.Checked Then AppState.Counters(6) = 2 Else If FifthOptionRadio.Checked Then AppState.Counters(6) = 3 Else AppState.Counters(6) = 1
        If TwelfthOptionRadio.Checked Then AppState.Counters(5) = 2 Else AppState.Counters(5) = 1
        If GetOptionKey0.Checked Then AppState.Counters(11) = 1 Else AppState.Counters(11) = 2
        If NinthOptionRadio.Checked Then AppState.Counters(7) = 3
        Me.Close()
    End Sub

    ''' <summary>The close button (ApplyButton: the first commit's TastoHelp, the close slot's font and
    ''' tooltip Messages(185) of ChartForm's ResizeButton) closes the dialog as its close box does,
    ''' so CleanUpOnClosing stops the import.</summary>
    Private Sub ApplyButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ApplyButton.Click
        Me.Close()
    End Sub
End Class
