' Sizes and places the main form's panels and charts whenever it is resized, rebuilds the chart
' gallery, and runs two analysis steps that share state held in AppState. Both analysis steps
' follow the same pattern: assign a key string to AppState.ProbePath, then pass it to SavePath or
' LoadTable, so ProbePath must be set before each of those calls. RunUpdateCheck picks stored
' paths from two switches, shows a modal info dialog, and checks a loaded table before it calls
' RefreshGraph. LoadDataAndExport fills a numeric matrix from either a fixed-width text file or a
' table, saves paths chosen by the analysis settings, and writes a report from that matrix. It
' then redraws through the chart-type handler.
Partial Friend NotInheritable Class MainForm
    Inherits Form

    ''' <summary>
    ''' Runs on every resize. Panel tops come from the toolstrip height, widths from the form width
    ''' and heights from the form height, and the input box, status panel and side panel are placed
    ''' relative to MainPanel, so MainPanel must be set first.
    ''' </summary>
    Private Sub ResizeLayout(sender As Object, e As EventArgs) Handles Me.Resize
        ' ----------------------------------------------------------------------

        If AppState.Flag_Excel Then

            ' The width test is exclusive on both ends: 500 and 1300 do not hide the button, while
            ' 501 to 1299 do. With And, both comparisons are always evaluated.
            If Me.Width > 500 And Me.Width < 1300 Then
                ToolbarButton.Height = 20
                ToolbarTextBox.TextBox.Text = String.Empty
                ToolbarButton.Visible = False
            End If

        End If
        ' ----------------------------------------------------------------------
        ToolPanel.Top = MainToolStrip.Height + 10
        ' Both panels share the same top, 10 pixels below the toolstrip. For example, a toolstrip
        ' height of 24 gives a top of 34.
        MainPanel.Top = MainToolStrip.Height + 10

        ' --------------------------------------------------------------------------
        If Me.Width > 350 Then
            Dim x As Integer = Me.Width
            If _compactMode Then
                ' The Double result is rounded to even when stored in the Integer width. For
                ' example, a width of 1001 in compact mode gives 800.8, stored as 801, and in
                ' normal mode gives 850.85, stored as 851.
                MainPanel.Width = x * 80 / 100
            Else
                MainPanel.Width = x * 85 / 100
            End If

            ' All four chart controls take the panel's width so that whichever one is shown fills
            ' MainPanel. The input box instead spans the whole form.
            Me.GraphControl.Width = MainPanel.Width
            ChartControl.Width = MainPanel.Width
            ThreeDChartControl.Width = MainPanel.Width
            PlotControl.Width = MainPanel.Width

            InputTextBox.Width = Me.Width

        End If

        ' Below 121 pixels of form height the panel and chart heights are left unchanged, but the
        ' input box is still repositioned below them.
        If Me.Height > 120 Then

            ' The Double result is rounded to even when it is stored in the Integer height. For
            ' example, Height 600 and a MainToolStrip height of 24 give 484.5, which is stored as 484.
            MainPanel.Height = Me.Height - 91.5 - MainToolStrip.Height
            GraphControl.Height = MainPanel.Height
            ChartControl.Height = MainPanel.Height
            ThreeDChartControl.Height = MainPanel.Height
            PlotControl.Height = MainPanel.Height
            InputTextBox.Top = Me.Height - 24

        End If
        ' This placement is the one that stays, because it runs after the height block. With
        ' Height 600 and a toolstrip of 24, the top is 34 + 484 + 12 = 530.
        InputTextBox.Top = MainPanel.Top + MainPanel.Height + 12
        InputTextBox.Left = 0
        InputTextBox.Width = Me.Width

        ' The status panel sits 40 pixels above the input box, for example at 490 when the input
        ' box top is 530.
        StatusPanel.Top = InputTextBox.Top - 40

        ' The input box text is rewritten from AppState.ResultText in upper case on every resize,
        ' so any edits typed into it are replaced.
        InputTextBox.Text = UCase(AppState.ResultText)
        InputTextBox.Refresh()
        InputTextBox.Visible = True
        ' In compact mode MainPanel is narrower (80 instead of 85 percent), which leaves room for
        ' HostPanel to its right. The caption and preview image are stacked just above HostPanel.
        If _compactMode Then
            HostPanel.Top = MainPanel.Top + 15
            HostPanel.Height = MainPanel.Height - 10
            HostPanel.Left = MainPanel.Left + MainPanel.Width + 10
            HostPanel.BackColor = Me.BackColor
            GalleryPanel.BackColor = Me.BackColor
            CaptionLabel.Top = HostPanel.Top - 15
            CaptionLabel.Left = HostPanel.Left
            PreviewPicture.Top = CaptionLabel.Top - 3
            PreviewPicture.Left = CaptionLabel.Left + CaptionLabel.Width + 10
            CaptionLabel.Visible = True
            HostPanel.Visible = True
            Me.PreviewPicture.Image = ImageResources.SmartUpImage()
        Else
            ' The preview image is still positioned from the caption's coordinates even though the
            ' caption is hidden, so it keeps the place it would have in compact mode.
            HostPanel.Visible = False
            CaptionLabel.Visible = False
            PreviewPicture.Top = CaptionLabel.Top - 3
            PreviewPicture.Left = CaptionLabel.Left + CaptionLabel.Width + 10
            PreviewPicture.Image = ImageResources.SmartDownImage()
        End If

    End Sub

    ''' <summary>
    ''' Leaves the gallery holding exactly nine of the forty-five gallery items, in a fixed display
    ''' order, each with a tooltip from StringTable2.
    ''' </summary>
    Private Sub PopulateGallery()
        ' ----------------------------------------------------------------------
        GalleryPanel.Items.Remove(GalleryItem01)
        GalleryPanel.Items.Remove(GalleryItem02)
        GalleryPanel.Items.Remove(GalleryItem03)
        GalleryPanel.Items.Remove(GalleryItem04)
        GalleryPanel.Items.Remove(GalleryItem05)
        GalleryPanel.Items.Remove(GalleryItem06)
        GalleryPanel.Items.Remove(GalleryItem07)
        GalleryPanel.Items.Remove(GalleryItem08)
        GalleryPanel.Items.Remove(GalleryItem09)
        GalleryPanel.Items.Remove(GalleryItem10)
        GalleryPanel.Items.Remove(GalleryItem11)
        GalleryPanel.Items.Remove(GalleryItem12)
        GalleryPanel.Items.Remove(GalleryItem13)
        GalleryPanel.Items.Remove(GalleryItem14)
        GalleryPanel.Items.Remove(GalleryItem15)
        GalleryPanel.Items.Remove(GalleryItem16)
        GalleryPanel.Items.Remove(GalleryItem17)
        GalleryPanel.Items.Remove(GalleryItem18)
        GalleryPanel.Items.Remove(GalleryItem19)
        GalleryPanel.Items.Remove(GalleryItem20)
        GalleryPanel.Items.Remove(GalleryItem21)
        GalleryPanel.Items.Remove(GalleryItem22)
        GalleryPanel.Items.Remove(GalleryItem23)
        GalleryPanel.Items.Remove(GalleryItem24)
        GalleryPanel.Items.Remove(GalleryItem25)
        GalleryPanel.Items.Remove(GalleryItem26)
        GalleryPanel.Items.Remove(GalleryItem27)
        GalleryPanel.Items.Remove(GalleryItem28)
        GalleryPanel.Items.Remove(GalleryItem29)
        GalleryPanel.Items.Remove(GalleryItem30)
        GalleryPanel.Items.Remove(GalleryItem31)
        GalleryPanel.Items.Remove(GalleryItem32)
        GalleryPanel.Items.Remove(GalleryItem33)
        GalleryPanel.Items.Remove(GalleryItem34)
        GalleryPanel.Items.Remove(GalleryItem35)
        GalleryPanel.Items.Remove(GalleryItem36)
        GalleryPanel.Items.Remove(GalleryItem37)
        GalleryPanel.Items.Remove(GalleryItem38)
        GalleryPanel.Items.Remove(GalleryItem39)
        GalleryPanel.Items.Remove(GalleryItem40)
        GalleryPanel.Items.Remove(GalleryItem41)
        GalleryPanel.Items.Remove(GalleryItem42)
        GalleryPanel.Items.Remove(GalleryItem43)
        GalleryPanel.Items.Remove(GalleryItem44)
        GalleryPanel.Items.Remove(GalleryItem45)
        '------------------------------------------------------------ 

        GalleryPanel.Items.AddRange(New Nevron.UI.WinForm.Controls.NGalleryItem() _
                 {GalleryItem15, GalleryItem10, GalleryItem29, GalleryItem24, _
                  GalleryItem22, GalleryItem02, GalleryItem08, GalleryItem44, _
                  GalleryItem03})

        ' Tooltips are set only on the nine items that were added back. The other thirty-six keep
        ' whatever label text they already had.
        GalleryItem15.Label.TooltipText = StringTable2.GetString(858281561)
        GalleryItem10.Label.TooltipText = StringTable2.GetString(858281526)
        GalleryItem29.Label.TooltipText = StringTable2.GetString(858281708)
        GalleryItem24.Label.TooltipText = StringTable2.GetString(858281672)
        GalleryItem22.Label.TooltipText = StringTable2.GetString(858261773)
        GalleryItem02.Label.TooltipText = StringTable2.GetString(858281645)

        GalleryItem08.Label.TooltipText = StringTable2.GetString(858286434)
        GalleryItem44.Label.TooltipText = StringTable2.GetString(858286419)
        GalleryItem03.Label.TooltipText = StringTable2.GetString(858286378)

    End Sub

    ''' <summary>
    ''' Saves one of eight paths chosen by AppState.TypeTxt, the ekz(7) comparison and a chart's
    ''' checked state, and sets LemmiNormalized to match. It then shows a modal dialog and refreshes
    ''' the graph only if a second chart is checked and a loaded table contains a matching row.
    ''' </summary>
    Private Sub RunUpdateCheck()

        Dim risp, AnalysisMenu As Short
        Dim DtbLemmi As DataTable
        ' This same key is used again after the dialog to decide whether the rest of the routine
        ' runs at all.
        Dim SelectedAnalysis As String = StringTable2.GetString(858405888)
        ' ----------------------------------------------------------------------

        AppState.SetFolder(SelectedAnalysis)

        ' In all four branches, LemmiNormalized is True whenever ekz(7) differs from the
        ' compared string. The checked state of the chart only picks which path is saved.
        If AppState.TypeTxt Then
            ' The ekz(7) test decides both the chart key checked next and the LemmiNormalized
            ' value, which the final block reads to choose its folder and path.
            If (Not (AppState.ekz(7) = StringTable2.GetString(858286351))) Then
                AnalysisMenu = 0
                SelectedAnalysis = StringTable2.GetString(858405910)
                If AppState.ChartIsChecked(SelectedAnalysis) Then
                    AnalysisMenu = 1
                End If
                If (AnalysisMenu = 0) Then
                    AppState.ProbePath = StringTable2.GetString(858286360)
                    AppState.LemmiNormalized = True
                Else
                    AppState.ProbePath = StringTable2.GetString(858286494)
                    AppState.LemmiNormalized = True
                End If
                AppState.SavePath(AppState.ProbePath)
            Else
                AnalysisMenu = 0
                SelectedAnalysis = StringTable2.GetString(858406122)
                If AppState.ChartIsChecked(SelectedAnalysis) Then
                    AnalysisMenu = 1
                End If
                If (AnalysisMenu = 0) Then
                    AppState.ProbePath = StringTable2.GetString(858286332)
                    AppState.LemmiNormalized = False
                Else
                    AppState.ProbePath = StringTable2.GetString(858286937)
                    AppState.LemmiNormalized = False
                End If
                AppState.SavePath(AppState.ProbePath)
            End If
        Else
            If (Not (AppState.ekz(7) = StringTable2.GetString(858286351))) Then
                AnalysisMenu = 0
                SelectedAnalysis = StringTable2.GetString(858405910)
                If AppState.ChartIsChecked(SelectedAnalysis) Then
                    AnalysisMenu = 1
                End If
                If (AnalysisMenu = 0) Then
                    AppState.ProbePath = StringTable2.GetString(858287039)
                    AppState.LemmiNormalized = True

                Else
                    AppState.ProbePath = StringTable2.GetString(858286601)
                    AppState.LemmiNormalized = True

                End If
                AppState.SavePath(AppState.ProbePath)
            Else
                AnalysisMenu = 0
                SelectedAnalysis = StringTable2.GetString(858406122)
                If AppState.ChartIsChecked(SelectedAnalysis) Then
                    AnalysisMenu = 1
                End If
                If (AnalysisMenu = 0) Then
                    AppState.ProbePath = StringTable2.GetString(858287483)
                    AppState.LemmiNormalized = False
                Else
                    AppState.ProbePath = StringTable2.GetString(858287527)
                    AppState.LemmiNormalized = False
                End If
                AppState.SavePath(AppState.ProbePath)

            End If
        End If

        ' FormIsOpen is True only while the modal InfoBoxForm is showing. ShowDialog blocks, so
        ' the lines after it run once the dialog is closed.
        AppState.FormIsOpen = True
        FormHost.Forms().InfoBoxForm().ShowDialog()

        ' AnalysisLevel is set to 3 on every path that reaches this point, whether or not the
        ' later checks succeed.
        AppState.AnalysisLevel = 3

        AnalysisMenu = 0
        AppState.FormIsOpen = False

        ' If this chart is unchecked, the routine returns without loading the table or calling
        ' RefreshGraph.
        SelectedAnalysis = StringTable2.GetString(858405888)
        If AppState.ChartIsChecked(SelectedAnalysis) Then
            AnalysisMenu = 1
        End If

        If (AnalysisMenu = 1) Then
            AnalysisMenu = 0
            AppState.ProbePath = StringTable2.GetString(858402940)
            DtbLemmi = AppState.LoadTable(AppState.ProbePath)
            ' The scan stops at the first row whose first column starts with the six-character
            ' key. An empty table leaves AnalysisMenu at 0 and leads to the question box.
            For _rowIndex = 0 To DtbLemmi.Rows.Count - 1
                If (Strings.Left(DtbLemmi.Rows(_rowIndex).Item(0), 6)) = StringTable2.GetString(858287121) Then
                    AnalysisMenu = 1
                    Exit For
                End If
            Next

            ' MsgBox returns 6 for Yes. A Yes answer runs the whole routine again, dialog
            ' included, and this call then returns without refreshing the graph.
            If (AnalysisMenu <> 1) Then
                risp = MsgBox(AppState.Messages(1748) & StringTable2.GetString(858287330) & AppState.Messages(1747), MsgBoxStyle.YesNo + MsgBoxStyle.Question)
                SelectedAnalysis = StringTable2.GetString(858405888)
                AppState.SetFolder(SelectedAnalysis)

                If risp = 6 Then
                    RunUpdateCheck()
                End If
                Return
            Else
                AnalysisMenu = 0
                SelectedAnalysis = StringTable2.GetString(858405888)
                If AppState.ChartIsChecked(SelectedAnalysis) Then
                    AnalysisMenu = 1
                End If
            End If
        Else
            Return
        End If
        ' At most one of these two blocks runs: when AnalysisMenu is 1, the Boolean
        ' LemmiNormalized selects exactly one folder and saved path.
        If AnalysisMenu = 1 And AppState.LemmiNormalized Then
            SelectedAnalysis = StringTable2.GetString(858405910)
            AppState.SetFolder(SelectedAnalysis)

            AppState.ProbePath = StringTable2.GetString(858403699)
            AppState.SavePath(AppState.ProbePath)
            AppState.LemmiNormalized = True

        End If
        If AnalysisMenu = 1 And Not AppState.LemmiNormalized Then
            SelectedAnalysis = StringTable2.GetString(858406122)
            AppState.SetFolder(SelectedAnalysis)

            AppState.ProbePath = StringTable2.GetString(858403634)
            AppState.SavePath(AppState.ProbePath)
            AppState.LemmiNormalized = False

        End If
        ' Reached only when the chart is checked and a matching row was found in the table.
        Call RefreshGraph()
    End Sub

    ''' <summary>
    ''' Fills a 1-based matrix of Doubles from a fixed-width text export or from a table, derives a
    ''' name from the selected word count, saves paths chosen by ProcessingActive,
    ''' topicmodeling_export, MatrixKind and AnalysisKind, and passes everything to
    ''' WriteAnalysisReport.
    ''' </summary>
    Private Sub LoadDataAndExport()

        Dim StrSplit As String
        Cursor.Current = Cursors.WaitCursor

        Dim CharVar, string_JpgLemmi As String
        ' Indices run from 0 to 10000 and 0 to 20. Both loading branches leave row 0 and column 0
        ' unused, so at most 10000 rows and 20 columns can be stored without going out of bounds.
        Dim matrix(10000, 20) As Double
        Dim ReportKind As String
        Dim AnalysisMenu As Short
        Dim i, x As Integer
        Dim temp As String
        Dim ILemma, C As Integer
        Dim DtbInput As DataTable
        Dim SelectedAnalysis As String

        ' The topic-model export flag, as RunClusterAnalysis reads this file and names its tables.
        If AppState.topicmodeling_export = 1 Then   ' apro il file d'input
            ' File number 2 is closed first because FileOpen fails if that number is still open.
            FileClose(2)
            FileOpen(2, AppState.DocumentPath, OpenMode.Input, OpenAccess.Default, OpenShare.Default)
            If AppState.topicmodeling_export = 1 Then
                StrSplit = StringTable2.GetString(858287342)
            End If
            ' The marker line must exist in the file, since LineInput past the end of the file
            ' throws.
            Do
                temp = LineInput(2)
            Loop Until Strings.Left(temp, Len(StrSplit)) = StrSplit
            ' The lines after the marker are read and passed over. Data rows begin after the line
            ' read just before the loop.
            temp = LineInput(2)
            temp = LineInput(2)
            temp = LineInput(2)
            x = InStr(1, temp, StringTable2.GetString(858287300), CompareMethod.Binary)
            Do
                i = InStr(x + 1, temp, StringTable2.GetString(858287300), CompareMethod.Binary)
                x = i
            Loop Until i = 0
            temp = LineInput(2)
            ILemma = 0
            _rowIndex = 1
            ' A line shorter than two characters, such as an empty line, ends the data. ILemma
            ' counts the rows read, and _rowIndex ends one past the last row.
            Do
                temp = LineInput(2)
                If Len(temp) < 2 Then
                    Exit Do
                End If
                For C = 1 To AppState.SimulationLimit
                    ' Each value is a 9-character field starting at 7 + C * 9. C = 1 reads
                    ' characters 16 to 24 and C = 2 reads 25 to 33. Val takes the leading number
                    ' in the field and gives 0 if there is none.
                    matrix(_rowIndex, C) = Val(Mid(temp, 7 + (C * 9), 9))
                Next
                ILemma = ILemma + 1
                _rowIndex = _rowIndex + 1
            Loop
            FileClose(2)   ' chiudo il file d'input

        Else

            ' apro il file d'input via BD  
            AppState.ProbePath = StringTable2.GetString(858287315)
            DtbInput = AppState.LoadTable(AppState.ProbePath)

            ' leggo gli elementi della BD mettendoli nella matrice 
            For _rowIndex = 0 To DtbInput.Rows.Count - 1
                ' Table column 2 goes to matrix column 1 and table row 0 to matrix row 1, which
                ' lines up with the text-file layout above.
                For C = 2 To DtbInput.Columns.Count - 1
                    matrix(_rowIndex + 1, C - 1) = CDbl(DtbInput.Rows(_rowIndex).Item(C))
                Next
            Next

        End If
        ' Str puts a leading space before non-negative numbers, so 50 becomes " 50". The
        ' Trim(Str(CDbl(...))) below turns that back into "50".
        CharVar = Str(AppState.SelectedWordCount)

        AppState.ProbePath = StringTable2.GetString(858287253)
        AppState.SavePath(AppState.ProbePath)
        ' The word count is converted to Integer here before it is concatenated, so a fractional
        ' count is rounded in this path.
        AppState.ProbePath = StringTable2.GetString(858287941) & CInt(AppState.SelectedWordCount) & String.Empty
        AppState.SavePath(AppState.ProbePath)

        If AppState.MatrixKind = 1 Then
            string_JpgLemmi = StringTable2.GetString(858392175) & Trim(Str(CDbl(CharVar)))
        Else
            string_JpgLemmi = StringTable2.GetString(858405189)
        End If

        ' When the derived name equals this key, the progress form and this form are closed and no
        ' report is written.
        If string_JpgLemmi = StringTable2.GetString(858287892) Then
            FormHost.Forms().ProgressForm().Close()
            Cursor.Current = Cursors.Default
            Close()
        Else
            ' These three folders are set in this order before any path below is saved.
            SelectedAnalysis = StringTable2.GetString(858281409)
            AppState.SetFolder(SelectedAnalysis)
            SelectedAnalysis = StringTable2.GetString(858281429)
            AppState.SetFolder(SelectedAnalysis)
            SelectedAnalysis = StringTable2.GetString(858281389)
            AppState.SetFolder(SelectedAnalysis)
            If AppState.MatrixKind = 1 Then
                AnalysisMenu = 0
                SelectedAnalysis = StringTable2.GetString(858281453)
                If AppState.ChartIsChecked(SelectedAnalysis) Then
                    AnalysisMenu = 1
                End If
            End If

            ' ProcessingActive decides which suffix key closes the path. Within each branch,
            ' AnalysisKind 1 to 4 all build the same path, and any other value saves nothing here.
            If Not ProcessingActive Then
                If AppState.topicmodeling_export = 1 Then
                    If AppState.MatrixKind = 1 Then
                        AppState.ProbePath = StringTable2.GetString(858288099) & string_JpgLemmi & StringTable2.GetString(858288052)
                    Else
                        AppState.ProbePath = StringTable2.GetString(858287674)
                    End If
                    AppState.SavePath(AppState.ProbePath)
                Else
                    If AppState.MatrixKind = 1 Then
                        If AppState.AnalysisKind = 1 Or AppState.AnalysisKind = 3 Then
                            AppState.ProbePath = StringTable2.GetString(858284401) & string_JpgLemmi & StringTable2.GetString(858284288)
                            AppState.SavePath(AppState.ProbePath)
                        End If
                        If AppState.AnalysisKind = 2 Then
                            AppState.ProbePath = StringTable2.GetString(858284401) & string_JpgLemmi & StringTable2.GetString(858284288)
                            AppState.SavePath(AppState.ProbePath)
                        End If
                        If AppState.AnalysisKind = 4 Then
                            AppState.ProbePath = StringTable2.GetString(858284401) & string_JpgLemmi & StringTable2.GetString(858284288)
                            AppState.SavePath(AppState.ProbePath)
                        End If
                    End If
                End If
            Else
                If AppState.topicmodeling_export = 1 Then
                    AppState.ProbePath = StringTable2.GetString(858284420) & string_JpgLemmi & StringTable2.GetString(858284126)
                    AppState.SavePath(AppState.ProbePath)
                Else
                    If AppState.MatrixKind = 1 Then
                        If AppState.AnalysisKind = 1 Or AppState.AnalysisKind = 3 Then
                            AppState.ProbePath = StringTable2.GetString(858284401) & string_JpgLemmi & StringTable2.GetString(858284866)
                            AppState.SavePath(AppState.ProbePath)
                        End If
                        If AppState.AnalysisKind = 2 Then
                            AppState.ProbePath = StringTable2.GetString(858284401) & string_JpgLemmi & StringTable2.GetString(858284866)
                            AppState.SavePath(AppState.ProbePath)
                        End If
                        If AppState.AnalysisKind = 4 Then
                            AppState.ProbePath = StringTable2.GetString(858284401) & string_JpgLemmi & StringTable2.GetString(858284866)
                            AppState.SavePath(AppState.ProbePath)
                        End If
                    End If
                End If
            End If

            ' The matrix is passed exactly as it was filled, with unused cells left at 0.
            ReportKind = StringTable2.GetString(858284931)
            DataImportModule.WriteAnalysisReport(ReportKind, string_JpgLemmi, CharVar, matrix)
            OctonaryButton.Enabled = True
            ' Calls the combo box handler directly so the chart is redrawn for the current chart
            ' type, as if the selection had just changed.
            ChartTypeComboBox_SelectedIndexChanged(ChartTypeComboBox, New EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' Only works for events whose arguments are HandledMouseEventArgs, such as a control's
    ''' MouseWheel event. Any other argument type makes the CType cast throw.
    ''' </summary>
    Private Sub MarkMouseEventHandled(sender As Object, e As MouseEventArgs)

        ' Setting Handled to True stops the control from doing its default handling of the event,
        ' such as scrolling on a wheel turn.
        CType(e, HandledMouseEventArgs).Handled = True

    End Sub

End Class
