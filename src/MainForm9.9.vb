' Handles two button clicks on this form. The apply handler loads a table and asks for a column
' selection in a modal dialog. It then shows a progress window while
' DataImportModule.RunClusterAnalysis runs, opens a MainForm modally and afterwards restores this
' form. Its steps pass values through shared AppState fields such as ProbePath, ProbeLength, eqh,
' ReadMode, ele and eos, so each must be set before the call that reads it. The primary button
' handler branches on SecondaryComboBox's text to a message box, a simulation run or a bubble
' chart check.
Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    Private Sub BuildReportGrid(ByVal e As Object, ByVal as1 As System.EventArgs) Handles ApplyButton.Click
        AppState.ProbePath = StringTable2.awk(858412758)
        Dim pdtFreqTotalFixed As DataTable = AppState.glf(AppState.ProbePath)
        Dim PRows As Integer = pdtFreqTotalFixed.Rows.Count
        Dim PCols As Integer = pdtFreqTotalFixed.Columns.Count
        AppState.eqb = PCols
        Dim pColOffset As Integer
        Dim pSelectedCols As Integer
        ' When erh is False, err is called with ProbeLength 0, and whatever ProbeLength holds
        ' afterwards becomes the offset. Otherwise the offset is fixed at 6, so emr becomes 6.
        If AppState.erh = False Then
            AppState.ProbePath = StringTable2.awk(858419029)
            AppState.ProbeLength = 0
            AppState.err(AppState.ProbePath, AppState.ProbeLength)
        Else
            AppState.ProbeLength = 6
        End If

        pColOffset = CInt(AppState.ProbeLength)
        AppState.emr = CShort(pColOffset)
        AppState.ProbeLength = 0
        ' Clearing eqh and ReadMode first means the checks below only see values set during this
        ' dialog.
        AppState.eqh = 0
        AppState.ReadMode = 0
        FormHost.glu.gpb.ShowDialog()
        FormHost.glu.gpb.Close()
        ' A ReadMode of 3 after the dialog closes ends the routine before any progress window or
        ' analysis.
        If AppState.ReadMode = 3 Then
            Exit Sub
        Else
            ' eqh, read after the dialog, is the selected column count that is copied into enj and
            ' emr below.
            pColOffset = AppState.eqh
            pSelectedCols = AppState.eqh
            AppState.erw(StringTable2.awk(858394068))
            AppState.ProbePath = StringTable2.awk(858418959)
            AppState.erv(AppState.ProbePath)
            AppState.emu = 3
            AppState.ens = 2
            AppState.ene = 2
            AppState.enj = CShort(pSelectedCols)
            AppState.emr = CShort(pSelectedCols)
            AppState.enx = False
            ' gnt is reused as a progress window with only the message label and progress
            ' indicator visible. Show is non-modal so the code below keeps running, and Refresh
            ' paints the window before the long work starts.
            FormHost.glu.gnt.Text = AppState.Messages(1082)
            FormHost.glu.gnt.HeaderLabel.Visible = False
            FormHost.glu.gnt.MessageLabel.Text = AppState.Messages(424)
            FormHost.glu.gnt.MessageLabel.Visible = True
            FormHost.glu.gnt.InfoLabel.Visible = False
            FormHost.glu.gnt.FirstOption.Visible = False
            FormHost.glu.gnt.SecondOption.Visible = False
            FormHost.glu.gnt.ThirdOption.Visible = False
            FormHost.glu.gnt.OkButton.Visible = False
            FormHost.glu.gnt.ProgressIndicator.Visible = True
            FormHost.glu.gnt.Show()
            FormHost.glu.gnt.Refresh()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            AppState.erw(StringTable2.awk(858411594))
            AppState.emu = 3
            If AppState.erh = False Then
                AppState.ProbePath = StringTable2.awk(858419151)
            Else
                AppState.ProbePath = StringTable2.awk(858412318)
            End If
            AppState.erv(AppState.ProbePath)
            ' ReDim without Preserve gives enk 51 fresh elements, indexes 0 to 50, dropping any
            ' earlier contents.
            ReDim AppState.enk(50)
            AppState.ele = True
            DataImportModule.RunClusterAnalysis()
            ' ele is set True just before the analysis. If it comes back False, the routine stops
            ' (RunClusterAnalysis has closed gnt) and no results window is shown.
            If AppState.ele = False Then Exit Sub
            FormHost.glu.gnt.Close()
            AppState.DialogsEnabled = False
            ' eos is set True before the modal MainForm. If it is still True when that window
            ' closes, this form is maximized again and eos is reset; otherwise erv is called with
            ' no arguments.
            AppState.eos = True
            Dim T_LABterg15 As New MainForm
            T_LABterg15.ShowDialog()
            AppState.ProbePath = StringTable2.awk(858418702)
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(858418880)
            AppState.erv(AppState.ProbePath)
            AppState.DialogsEnabled = True
            If AppState.eos = False Then
                AppState.erv()
            Else
                Me.Visible = True
                Me.WindowState = FormWindowState.Maximized
                AppState.eos = False
            End If
        End If
    End Sub

    Private Sub HandleActionClick(ByVal e As Object, ByVal as2 As System.EventArgs) Handles PrimaryButton.Click

        ' A match on either message only shows a message box, and nothing else runs.
        If SecondaryComboBox.Text = AppState.Messages(667) Or SecondaryComboBox.Text = AppState.Messages(1360) Then
            MsgBox(StringTable2.awk(858416494))
        ElseIf SecondaryComboBox.Text = AppState.Messages(672) Then
            ' ekz(60) holds this value only while StartSimulation runs and is emptied once it
            ' returns.
            AppState.ekz(60) = StringTable2.awk(858391784)
            Call StartSimulation()
            AppState.ekz(60) = String.Empty
        Else
            Call ValidateAndShowBubbleChart()
        End If

    End Sub

End Class
