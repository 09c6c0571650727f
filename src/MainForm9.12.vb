' Builds and drives a gallery of shortcut items whose set, order and tooltips depend on two modes:
' AppState.bRSC, then AppState.emu equal to 10 or not. RebuildGalleryItems empties the panel and
' re-adds a mode-specific list, and OnGalleryItemSelectionChanged later maps a selected item's
' position in that list to a button handler or combo-box action using the same mode tests. Because
' dispatch goes by index rather than by item, the AddRange order and the index branches must be
' changed together. OnToggleImageClick flips the shared _flagE flag and its picture, and the
' form's Shown event marks GalleryItem01 as selected.
Imports Nevron.UI.WinForm.Controls

Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Manage buttons on the radgallery control
    ''' </summary>
    Private Sub RebuildGalleryItems()

        ' clean-up
        With GalleryPanel
            ' Every candidate item is removed first, so each call starts from an empty panel and
            ' the AddRange below sets the exact contents and positions instead of appending to
            ' items left from an earlier mode.
            .Items.Remove(GalleryItem01)
            .Items.Remove(GetGalleryItem02)
            .Items.Remove(GetGalleryItem03)
            .Items.Remove(GetGalleryItem04)
            .Items.Remove(GalleryItem05)
            .Items.Remove(GetGalleryItem06)
            .Items.Remove(GetGalleryItem07)
            .Items.Remove(GetGalleryItem08)
            .Items.Remove(GetGalleryItem09)
            .Items.Remove(GetGalleryItem10)
            .Items.Remove(GalleryItem11)
            .Items.Remove(GetGalleryItem12)
            .Items.Remove(GetGalleryItem13)
            .Items.Remove(GetGalleryItem14)
            .Items.Remove(GetGalleryItem15)
            .Items.Remove(GetGalleryItem16)
            .Items.Remove(GetGalleryItem17)
            .Items.Remove(GetGalleryItem18)
            .Items.Remove(GetGalleryItem19)
            .Items.Remove(GetGalleryItem20)
            .Items.Remove(GetGalleryItem21)
            .Items.Remove(GetGalleryItem22)
            .Items.Remove(GetGalleryItem23)
            .Items.Remove(GetGalleryItem24)
            .Items.Remove(GetGalleryItem25)
            .Items.Remove(GalleryItem26)
            .Items.Remove(GalleryItem27)
            .Items.Remove(GetGalleryItem28)
            .Items.Remove(GetGalleryItem29)
            .Items.Remove(GetGalleryItem30)
            .Items.Remove(GetGalleryItem31)
            .Items.Remove(GalleryItem32)
            .Items.Remove(GetGalleryItem33)
            .Items.Remove(GalleryItem34)
            .Items.Remove(GetGalleryItem35)
            .Items.Remove(GetGalleryItem36)
            .Items.Remove(GetGalleryItem37)
            .Items.Remove(GetGalleryItem38)
            .Items.Remove(GetGalleryItem39)
            .Items.Remove(GalleryItem40)
            .Items.Remove(GetGalleryItem41)
            .Items.Remove(GalleryItem42)
            .Items.Remove(GalleryItem43)
            .Items.Remove(GalleryItem44)
            .Items.Remove(GalleryItem45)
        End With

        ' These lists set the positions the selection handler depends on. Mode 10 (emu, as MainForm8.6's
        ' dataset step leaves it) adds eight items and every other mode adds nine, with GetGalleryItem09 last.
        If AppState.bRSC Then
            ' Positions here drive the bRSC branch of the selection handler, for example index 0
            ' (GetGalleryItem21) runs HandlePreviewClick and index 1 (GetGalleryItem37) runs
            ' LoadSortedGrid.
            With GalleryPanel.Items
                .AddRange(New NGalleryItem() {GetGalleryItem21, GetGalleryItem37, GalleryItem26, GetGalleryItem03, GalleryItem27, GetGalleryItem36, GetGalleryItem30, GetGalleryItem15})
            End With
        Else
            With GalleryPanel.Items
                Select Case AppState.emu
                    Case 10
                        ' In this order index 1 is GetGalleryItem04, which the handler maps to
                        ' applying AppState.Messages(1149), and index 3 is GetGalleryItem21,
                        ' mapped to HandlePreviewClick.
                        .AddRange(New NGalleryItem() {GetGalleryItem10, GetGalleryItem04, GetGalleryItem03, GetGalleryItem21, GetGalleryItem31, GalleryItem26, GalleryItem27, GetGalleryItem15})
                    Case Else
                        ' Here GetGalleryItem21 moves to index 1 and the handler runs
                        ' HandlePreviewClick for it; the ninth item, GetGalleryItem09 at index 8,
                        ' is the one whose action depends on AppState.ekz(11).
                        .AddRange(New NGalleryItem() {GetGalleryItem10, GetGalleryItem21, GetGalleryItem03, GetGalleryItem31, GalleryItem26, GalleryItem27, GetGalleryItem15, GetGalleryItem04, GetGalleryItem09})
                End Select
            End With
        End If

        ' Tooltips follow the same branch tests as the lists above, so each added item gets its
        ' label text; some items take a different string key per mode, such as GalleryItem26 with
        ' 858422110 under bRSC and 858421919 otherwise.
        If AppState.bRSC Then
            GetGalleryItem21.Label.TooltipText = StringTable2.GetString(858421402)
            GetGalleryItem37.Label.TooltipText = StringTable2.GetString(858422142)
            GalleryItem26.Label.TooltipText = StringTable2.GetString(858422110)
            GetGalleryItem03.Label.TooltipText = StringTable2.GetString(858422024)
            GalleryItem27.Label.TooltipText = StringTable2.GetString(858422266)
            GetGalleryItem36.Label.TooltipText = StringTable2.GetString(858422228)
            GetGalleryItem30.Label.TooltipText = StringTable2.GetString(858422159)
            GetGalleryItem15.Label.TooltipText = StringTable2.GetString(858421839)
        Else
            Select Case AppState.emu
                Case 10
                    GetGalleryItem10.Label.TooltipText = StringTable2.GetString(858421804)
                    GetGalleryItem04.Label.TooltipText = StringTable2.GetString(858421785)
                    GetGalleryItem03.Label.TooltipText = StringTable2.GetString(858421953)
                    GetGalleryItem21.Label.TooltipText = StringTable2.GetString(858421402)
                    GetGalleryItem31.Label.TooltipText = StringTable2.GetString(858421943)
                    GalleryItem26.Label.TooltipText = StringTable2.GetString(858421919)
                    GalleryItem27.Label.TooltipText = StringTable2.GetString(858422266)
                    GetGalleryItem15.Label.TooltipText = StringTable2.GetString(858421839)
                Case Else
                    GetGalleryItem10.Label.TooltipText = StringTable2.GetString(858421804)
                    GetGalleryItem21.Label.TooltipText = StringTable2.GetString(858421402)
                    GetGalleryItem03.Label.TooltipText = StringTable2.GetString(858421953)
                    GetGalleryItem31.Label.TooltipText = StringTable2.GetString(858421943)
                    GalleryItem26.Label.TooltipText = StringTable2.GetString(858421919)
                    GalleryItem27.Label.TooltipText = StringTable2.GetString(858422266)
                    GetGalleryItem15.Label.TooltipText = StringTable2.GetString(858421839)
                    GetGalleryItem04.Label.TooltipText = StringTable2.GetString(858421785)
                    GetGalleryItem09.Label.TooltipText = StringTable2.GetString(858422592)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Each click inverts _flagE and swaps the picture to match: red when it becomes False, green
    ''' when it becomes True.
    ''' </summary>
    Private Sub OnToggleImageClick(sender As Object, e As EventArgs) Handles GalleryPicture.Click
        Dim bOnOFF As Boolean = _flagE

        If bOnOFF Then
            GalleryPicture.Image = ImageResources.OffRed()
            _flagE = False
        Else
            GalleryPicture.Image = ImageResources.OnGreen()
            _flagE = True
        End If

        ' Runs after both the flag and the image have changed, passing the form itself as sender.
        Call SmartFindSetButtons(Me, New EventArgs)

    End Sub

    ''' <summary>
    ''' Acts only when an item becomes selected; other changes just set and restore the cursor. The
    ''' index is read against the list order RebuildGalleryItems built for the current mode, so the
    ''' branch tests here mirror the ones there.
    ''' </summary>
    Private Sub OnGalleryItemSelectionChanged(sender As Object, e As NGalleryItemSelectionChangedEventArgs) Handles GalleryPanel.SelectionChanged

        ' The wait cursor covers the synchronous handler call below and is put back to the default
        ' at the end of the method.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim ev As System.Windows.Forms.DataGridViewCellEventArgs

        If e.Change = GalleryItemSelectionChange.Selected Then

            ' On galleryItemSelected
            '-------------------------------------
            If AppState.bRSC Then
                ' A chain of index tests within each mode: at most one branch runs, and an index
                ' with an empty branch or no branch does nothing.
                If e.Item.Index = 0 Then
                    HandlePreviewClick(PreviewButton, New EventArgs)
                ElseIf e.Item.Index = 1 Then
                    LoadSortedGrid(HelpButton, New EventArgs)
                ElseIf e.Item.Index = 2 Then
                    ' Sets the combo-box text first and then calls ApplySelection with the combo
                    ' box as sender, so the selection step sees that text as the chosen entry.
                    SecondaryComboBox.Text = AppState.Messages(672)
                    ApplySelection(SecondaryComboBox, New EventArgs)
                ElseIf e.Item.Index = 3 Then
                    HandleActionClick(GetPrimaryButton, New EventArgs)
                ElseIf e.Item.Index = 4 Then
                    ' This position shows a message box with a fixed string-table text rather than
                    ' running a handler.
                    MsgBox(StringTable2.GetString(858422560))
                ElseIf e.Item.Index = 5 Then
                    LoadReportData(CloseButton, New EventArgs)
                ElseIf e.Item.Index = 6 Then
                    ' After loading report data, OnGridCellClicked is called with column 0 and row
                    ' 0, as if the first cell had been clicked.
                    LoadReportData(CloseButton, New EventArgs)
                    ev = New System.Windows.Forms.DataGridViewCellEventArgs(0, 0)
                    OnGridCellClicked(Me, ev)
                ElseIf e.Item.Index = 7 Then
                    BuildReportGrid(GetApplyButton, New EventArgs)
                ElseIf e.Item.Index = 8 Then
                ElseIf e.Item.Index = 9 Then
                ElseIf e.Item.Index = 10 Then
                End If

            Else

                ' Same dispatch idea for the emu 10 list, whose order differs from the general
                ' one, so the same item has a different index here.
                If AppState.emu = 10 Then
                    If e.Item.Index = 0 Then
                        ShowSetupDialog(GetComboBox, New EventArgs)
                    ElseIf e.Item.Index = 1 Then
                        SecondaryComboBox.Text = AppState.Messages(1149)
                        ApplySelection(SecondaryComboBox, New EventArgs)
                    ElseIf e.Item.Index = 2 Then
                        HandleActionClick(GetPrimaryButton, New EventArgs)
                    ElseIf e.Item.Index = 3 Then
                        HandlePreviewClick(PreviewButton, New EventArgs)
                    ElseIf e.Item.Index = 4 Then
                        HandleSubmitClick(GetSubmitButton, New EventArgs)
                    ElseIf e.Item.Index = 5 Then
                        SecondaryComboBox.Text = AppState.Messages(672)
                        ApplySelection(SecondaryComboBox, New EventArgs)
                    ElseIf e.Item.Index = 6 Then
                        MsgBox(StringTable2.GetString(858422560))
                    ElseIf e.Item.Index = 7 Then
                        HandlePrintClick(PrintButton, New EventArgs)
                    ElseIf e.Item.Index = 8 Then
                    ElseIf e.Item.Index = 9 Then
                    ElseIf e.Item.Index = 10 Then
                    End If

                Else

                    ' General-mode mapping; index 7 applies AppState.Messages(1247) through the
                    ' same combo-box-then-ApplySelection sequence.
                    If e.Item.Index = 0 Then
                        ShowSetupDialog(GetComboBox, New EventArgs)
                    ElseIf e.Item.Index = 1 Then
                        HandlePreviewClick(PreviewButton, New EventArgs)
                    ElseIf e.Item.Index = 2 Then
                        HandleActionClick(GetPrimaryButton, New EventArgs)
                    ElseIf e.Item.Index = 3 Then
                        HandleSubmitClick(GetSubmitButton, New EventArgs)
                    ElseIf e.Item.Index = 4 Then
                        SecondaryComboBox.Text = AppState.Messages(672)
                        ApplySelection(SecondaryComboBox, New EventArgs)
                    ElseIf e.Item.Index = 5 Then
                        MsgBox(StringTable2.GetString(858422560))
                    ElseIf e.Item.Index = 6 Then
                        HandlePrintClick(PrintButton, New EventArgs)
                    ElseIf e.Item.Index = 7 Then
                        SecondaryComboBox.Text = AppState.Messages(1247)
                        ApplySelection(SecondaryComboBox, New EventArgs)
                    ElseIf e.Item.Index = 8 Then
                        ' Only when AppState.ekz(11) equals this string-table value is
                        ' Messages(1360) applied; otherwise the same message box as index 5 is
                        ' shown.
                        If AppState.ekz(11) = StringTable2.GetString(858391274) Then
                            SecondaryComboBox.Text = AppState.Messages(1360)
                            ApplySelection(SecondaryComboBox, New EventArgs)
                        Else
                            MsgBox(StringTable2.GetString(858422560))
                        End If
                    ElseIf e.Item.Index = 9 Then
                    ElseIf e.Item.Index = 10 Then
                    End If

                End If

            End If

        End If

        ' Restore cursor
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Shown is raised once, the first time the form is displayed, and here it sets GalleryItem01's
    ''' Selected flag.
    ''' </summary>
    Private Sub SelectFirstGalleryItem(sender As Object, e As EventArgs) Handles Me.Shown
        Dim GP As NGalleryPanel = GalleryPanel
        GalleryItem01.Selected = True
    End Sub

End Class
