' Prepares and launches a dictionary view chosen by AppState.emn: it stores a mode string in
' AppState.ekz(12) plus related values, then opens windows depending on the mode. Tables mode
' first shows a three-option modal dialog, then branches on AppState.ReadMode. The other modes
' open the tables window directly. AppState carries values between windows: ReturnToForm is 0
' while the tables window is open and 1 afterwards, and NextStep, ekz(12) and ReadMode are reset
' once it closes.
Partial Class MainForm10
    Inherits System.Windows.Forms.Form

    Private Sub HandleProceed(ByVal e As System.Object, ByVal R As System.EventArgs)
        Select Case AppState.emn
            Case 1
                _chartType = 4 : AppState.ekz(12) = "Dictionary(4,0,0)|Tables|Dictionary" ' tables
            Case 2
                AppState.ekz(12) = "Dictionary(4,1,0)|Scripts|Dictionary" ' script
                ' A threshold below 1 counts as unset, so both the first and second thresholds are
                ' reset together from the defaults.
                If AppState.ThresholdValues(1) < 1 Then AppState.ThresholdValues(1) = AppState.DefaultThresholds(1) : AppState.ThresholdValues(2) = AppState.DefaultThresholds(2)
                AppState.ekz(1) = NewButton.Text : AppState.ekz(2) = DeleteButton2.Text
                AppState.ekz(12) = "Dictionary(4,1,0)|Scripts|Dictionary"

            Case 3

                AppState.ekz(12) = "Dictionary(4,2,0)|Essay|Dictionary" ' essay
                ' With no current row, ekz(4) keeps whatever value it already had.
                If EntryGrid.CurrentRow IsNot Nothing Then AppState.ekz(4) = EntryGrid.CurrentRow.Cells(0).Value.ToString
        End Select

        ' Stops here when ekz(1) is "0" and ekz(2) is empty, leaving the mode string in ekz(12)
        ' set but opening no window.
        If AppState.ekz(1) = "0" And AppState.ekz(2) = String.Empty Then
            Exit Sub
        End If

        ' crea tabella

        If AppState.emn = 1 Then
            Dim ff As New MainForm2
            ff.Text = AppState.Messages(1056)
            ff.HeaderLabel.Text = AppState.Messages(1010) & StringTable2.GetString(858448802)

            ff.HeaderLabel.Visible = True
            ff.MessageLabel.Text = "FILE " & UCase(AppState.Messages(499)) & " '" & AppState.ekz(4) & "' " & UCase(AppState.Messages(1013))
            ff.MessageLabel.Visible = True
            ff.InfoLabel.Text = "FILE " & AppState.Messages(1489) & " " & UCase(AppState.Messages(322))
            ff.InfoLabel.Visible = True
            ' Only the first 15 characters of the name fit on the option.
            ff.FirstOption.Text = Microsoft.VisualBasic.Left(AppState.ekz(4), 15)
            ff.SecondOption.Text = AppState.Messages(1489)

            ff.ThirdOption.Text = AppState.Messages(1255)
            ff.FirstOption.Visible = True
            ff.SecondOption.Visible = True
            ff.ThirdOption.Visible = True
            ff.OkButton.Visible = False
            ff.ProgressIndicator.Visible = False
            ff.ShowDialog(Me)

            AppState.CurrentTable = "TABTABLES"
            ' ReadMode is read after the dialog closes, so a value set while the dialog was open
            ' decides the branch.
            If AppState.ReadMode = 3 Then
                FormHost.MainWindow.ResultsForm.Close()
            ElseIf AppState.ReadMode = 1 Then
                AppState.ReturnToForm = 0 'non va ora a tavola ma in LISCIA
                Dim f As New GalleFen.FormTabTables
                f.ShowDialog()
                AppState.ReturnToForm = 1 'torna a Form Voc
                ' Clearing ekz(12) here means the mode string lasts only while the tables
                ' window is open.
                AppState.NextStep = 9 : AppState.ekz(12) = String.Empty : AppState.ReadMode = 1111
            Else
                ' Any ReadMode other than 1 or 3 ends on the summary document without opening the
                ' tables window.
                ShowSummaryDocument()
                Exit Sub
            End If
        Else
            ' Every emn other than 1 lands here, including values with no case above.
            AppState.ReturnToForm = 0 'non va ora a tavola ma in LISCIA
            Dim f As New GalleFen.FormTabTables
            f.ShowDialog()
            AppState.ReturnToForm = 1 'torna a Form Voc
            AppState.NextStep = 9 : AppState.ekz(12) = String.Empty : AppState.ReadMode = 1111
            Exit Sub
        End If

    End Sub

    Private Sub OnCloseClicked(ByVal e As System.Object, ByVal R As System.EventArgs) Handles CloseButton.Click
        Me.Close()

    End Sub

End Class
