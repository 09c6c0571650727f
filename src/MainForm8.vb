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

    Friend Function GetLabMenu3Button() As Nevron.UI.WinForm.Controls.NButton
        Return LabMenu3Button
    End Function

    ''' <summary>
    ''' A loaded site licence stays usable only while its file is still in place.
    ''' </summary>
    Private Function IsConfigValid() As Boolean
        Return System.IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & StringTable2.GetString(858354474))
    End Function

    ''' <summary>
    ''' Puts the window in the unregistered state the licence timer found.
    ''' </summary>
    Private Sub HandleLicenseFailure()
        AppState.HasError = True
        AppState.IsLicensed = False
        Me.GetLabel21.Text = AppState.Messages(1177)
        Me.SetPictureBox19.Image = Me.IconImageList.Images.Item(0)
    End Sub

    ''' <summary>
    ''' First start: records it in the software key and makes the working folder under Personal.
    ''' </summary>
    Private Sub InitializeFirstRun()
        My.Computer.Registry.SetValue(StringTable2.GetString(858265822), StringTable2.GetString(858356011), CStr(Date.Now), Microsoft.Win32.RegistryValueKind.String)
        System.IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & StringTable2.GetString(858362245))
    End Sub

    Private Sub RefreshForm() Handles Me.Resize
        Me.Refresh()
    End Sub

End Class
