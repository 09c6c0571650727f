Partial Friend NotInheritable Class MainForm3
    Inherits System.Windows.Forms.Form

    Public WithEvents twitterOption1 As System.Windows.Forms.RadioButton
    Public WithEvents twitterOption2 As System.Windows.Forms.RadioButton
    Public WithEvents twitterLabel1 As System.Windows.Forms.Label
    Public WithEvents twitterLabel2 As System.Windows.Forms.Label
    Public WithEvents keyWordsGroupBox As System.Windows.Forms.GroupBox
    Public WithEvents chiLabel As System.Windows.Forms.Label
    Public WithEvents criterionLabel As System.Windows.Forms.Label
    Friend WithEvents maxItemsNumericUpDown As System.Windows.Forms.NumericUpDown

    Public WithEvents maxItemsLabel As System.Windows.Forms.Label
    Public WithEvents occurrenceLabel As System.Windows.Forms.Label
    Public WithEvents keyOption2Radio As System.Windows.Forms.RadioButton
    Public WithEvents keyOption1Radio As System.Windows.Forms.RadioButton
    Public WithEvents tfLabel As System.Windows.Forms.Label
    Public WithEvents keyOption0Radio As System.Windows.Forms.RadioButton
    Public WithEvents lowerThresholdLabel As System.Windows.Forms.Label
    Public WithEvents showMoreButton As System.Windows.Forms.Button
    Public WithEvents helpTextLabel As System.Windows.Forms.Label
    Public WithEvents language1Label As System.Windows.Forms.Label
    Public WithEvents language1ValueLabel As System.Windows.Forms.Label
    Public WithEvents oneTextButton As System.Windows.Forms.Button
    Public WithEvents hyperlinkButton As System.Windows.Forms.Button

    Private Sub CleanUpOnClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim titoloExport As String
        ' ReadMode 999 is cleared to 0 and FREQ(10) left as is; any other mode restores FREQ(10)
        ' to 2.
        If AppState.ReadMode <> 999 Then AppState.FREQ(10) = 2 Else AppState.ReadMode = 0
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
    Private Sub ResetAndClose(ByVal sender As Object, ByVal e As System.EventArgs)
        AppState.FREQ(10) = 2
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
End Class
