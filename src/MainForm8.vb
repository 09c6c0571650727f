Partial Friend NotInheritable Class MainForm8
    Inherits System.Windows.Forms.Form

    Friend WithEvents RenewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents InterfaceLabel, ProvvCorpusLabel As System.Windows.Forms.Label
    Private WithEvents LabMenu4Button, LabMenu3Button, LabMenu2Button, LabMenu1Button As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents WordEmbeddingsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeyContextsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WizardSupervisedMenuItem As System.Windows.Forms.ToolStripMenuItem

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' Compositing paints the whole window and its child controls in one pass, which keeps
            ' the repaint on each resize from flickering.
            cp.ExStyle = cp.ExStyle Or &H2000000 'WS_EX_COMPOSITED 
            Return cp
        End Get
    End Property

    Private Sub OnFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Never runs after a cancelled close.
        Me.Dispose()
    End Sub

    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cleared first so a cancel from an earlier attempt doesn't carry over; only a No answer
        ' sets it and keeps the window open.
        AppState.CloseCancelled = False
        If MessageBox.Show(AppState.Messages(1291), StringTable2.Tradotto(858351966), MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
        Else
            AppState.CloseCancelled = True : e.Cancel = True
        End If
    End Sub

    Private Sub RefreshForm() Handles Me.Resize
        Me.Refresh()
    End Sub

End Class
