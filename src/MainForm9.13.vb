Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    ' Other names of controls InitializeComponent creates (set there), and controls the code
    ' only hides, created there in their plainest form.
    Friend AlternateChart As Gigasoft.ProEssentials.Pego
    Friend SecondChart As Gigasoft.ProEssentials.Pego
    Friend GraphView As Gigasoft.ProEssentials.Pego
    Friend ChartGraph As Gigasoft.ProEssentials.Pego
    Friend OverlayChart As Gigasoft.ProEssentials.Pe3do
    Friend ThirdChart As Gigasoft.ProEssentials.Pe3do
    Friend PlotView As Gigasoft.ProEssentials.Pe3do
    Friend ChartDialog As Gigasoft.ProEssentials.Pe3do
    Friend SortComboBox As System.Windows.Forms.ComboBox
    Friend CaseLabel As System.Windows.Forms.GroupBox
    Friend PairingButton As System.Windows.Forms.Button
    Friend ReductionCaption As System.Windows.Forms.GroupBox
    Friend ReductionControl As System.Windows.Forms.Control
    Friend ClusteringControl As System.Windows.Forms.Control
    Friend ClusterInstructionsControl As System.Windows.Forms.Control
    Friend HideGridOptionsControl As System.Windows.Forms.Control
    Friend GridOptionsControl As System.Windows.Forms.Control
    Friend ToggleProgressBar As System.Windows.Forms.Control
    Friend MainTitleBox As System.Windows.Forms.Control

    ' StartSimulation's top factor (MainForm9.10): the last item of the number lists, _baseLimit,
    ' as its twin in MainForm9.6 tests 10, the open-mode _baseLimit.
    Private ReadOnly Property MaxLimit As Integer
        Get
            Return _baseLimit
        End Get
    End Property

    Private Function GetComboBox() As System.Windows.Forms.ComboBox
        Return ExtraComboBox
    End Function
    Private Function GetGroupBox() As System.Windows.Forms.GroupBox
        Return SettingsGroup
    End Function
    Private Function GetPrimaryButton() As Nevron.UI.WinForm.Controls.NButton
        Return PrimaryButton
    End Function
    Private Function GetSubmitButton() As System.Windows.Forms.Button
        Return SubmitButton
    End Function
    Private Function GetApplyButton() As System.Windows.Forms.Button
        Return PrintButton
    End Function
    Private Function GetSearchBox() As System.Windows.Forms.ToolStripTextBox
        Return SearchBox
    End Function
    Private Function GetToolbarButton() As System.Windows.Forms.ToolStripButton
        Return SecondToolbarButton
    End Function
    Private Function GetGalleryItem02() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem02
    End Function
    Private Function GetGalleryItem03() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem03
    End Function
    Private Function GetGalleryItem04() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem04
    End Function
    Private Function GetGalleryItem06() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem06
    End Function
    Private Function GetGalleryItem07() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem07
    End Function
    Private Function GetGalleryItem08() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem08
    End Function
    Private Function GetGalleryItem09() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem09
    End Function
    Private Function GetGalleryItem10() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem10
    End Function
    Private Function GetGalleryItem12() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem12
    End Function
    Private Function GetGalleryItem13() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem13
    End Function
    Private Function GetGalleryItem14() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem14
    End Function
    Private Function GetGalleryItem15() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem15
    End Function
    Private Function GetGalleryItem16() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem16
    End Function
    Private Function GetGalleryItem17() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem17
    End Function
    Private Function GetGalleryItem18() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem18
    End Function
    Private Function GetGalleryItem19() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem19
    End Function
    Private Function GetGalleryItem20() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem20
    End Function
    Private Function GetGalleryItem21() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem21
    End Function
    Private Function GetGalleryItem22() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem22
    End Function
    Private Function GetGalleryItem23() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem23
    End Function
    Private Function GetGalleryItem24() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem24
    End Function
    Private Function GetGalleryItem25() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem25
    End Function
    Private Function GetGalleryItem28() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem28
    End Function
    Private Function GetGalleryItem29() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem29
    End Function
    Private Function GetGalleryItem30() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem30
    End Function
    Private Function GetGalleryItem31() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem31
    End Function
    Private Function GetGalleryItem33() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem33
    End Function
    Private Function GetGalleryItem35() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem35
    End Function
    Private Function GetGalleryItem36() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem36
    End Function
    Private Function GetGalleryItem37() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem37
    End Function
    Private Function GetGalleryItem38() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem38
    End Function
    Private Function GetGalleryItem39() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem39
    End Function
    Private Function GetGalleryItem41() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return GalleryItem41
    End Function

    ''' <summary>
    ''' Draws the word map of the kind chosen in SecondaryComboBox (Messages(1247) the second map,
    ''' any other the first). Nothing is drawn while events are off.
    ''' </summary>
    Private Sub ApplySelection(ByVal sender As Object, ByVal e As EventArgs) Handles SecondaryComboBox.SelectionChangeCommitted
        If AppState.EventsEnabled = False Then Exit Sub
        If SecondaryComboBox.Text = AppState.Messages(1247) Then
            BuildChart2()
        Else
            BuildChart()
        End If
    End Sub

    Private Sub HandlePreviewClick(ByVal sender As Object, ByVal e As EventArgs) Handles PreviewButton.Click
        ApplySelection(sender, e)
    End Sub

    ''' <summary>The side panel's text button runs the same report grid as the icon ApplyButton; the gallery's report item calls this or BuildReportGrid.</summary>
    Private Sub HandlePrintClick(ByVal sender As Object, ByVal e As EventArgs) Handles PrintButton.Click
        BuildReportGrid(sender, e)
    End Sub

    ''' <summary>The first view once the window is loaded: the map of the kind chosen.</summary>
    Private Sub ShowOverview()
        ApplySelection(Me, EventArgs.Empty)
    End Sub

    ''' <summary>The footer's close button (the close ids, image and tooltip Messages(185) of ChartForm's ResizeButton
    ''' and MainForm10's CloseButton) closes the window, as theirs do and as its close box does.</summary>
    Private Sub FooterButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FooterButton.Click
        Me.Close()
    End Sub

    Private Sub OnFormActivated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        ResizeContent(sender, e)
    End Sub

    ''' <summary>
    ''' Lays the window out below the tool strip, whose height follows the search box: the gallery
    ''' at the right edge, the chart panel between the side panel and the gallery.
    ''' </summary>
    Private Sub ResizeContent(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        Dim top As Integer = MainToolStrip.Bottom + 3
        ContentPanel.SetBounds(ClientSize.Width - ContentPanel.Width, top, ContentPanel.Width, Math.Max(1, ClientSize.Height - top))
        MainPanel.SetBounds(SidePanel.Right + 10, top, Math.Max(1, ContentPanel.Left - SidePanel.Right - 20), Math.Max(1, ClientSize.Height - top))
    End Sub

    ''' <summary>The gallery's buttons work only while the toggle picture is on (_flagE).</summary>
    Private Sub SmartFindSetButtons(ByVal sender As Object, ByVal e As EventArgs)
        GalleryPanel.Enabled = _flagE
    End Sub

    ''' <summary>Loads the formulas of the two chosen groups when the map is not built from the top values.</summary>
    Private Sub CalculateFormula()
        AppState.ProbePath = StringTable2.GetString(858403376) + Trim(LayoutComboBox.Text) + StringTable2.GetString(858404164) + Trim(ModeComboBox.Text) + StringTable2.GetString(858404133)
        AppState.CaricaFormule(AppState.ProbePath)
    End Sub

    ''' <summary>Under ProfileLOK the words are filtered the way the constructed map filters them.</summary>
    Private Sub CorpusTextFilter()
        AppState.MultilanguageFilter(StringTable2.GetString(858406064))
    End Sub

    ''' <summary>Tells once that the map of this kind shows many points.</summary>
    Private Sub NotifyLargeSelection()
        MsgBox(AppState.Messages(1745) & StringTable2.GetString(858414259) & Str(PointCount) & StringTable2.GetString(858417019))
    End Sub

End Class
