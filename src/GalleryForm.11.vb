' This partial class code drives the form's item gallery: it fills the gallery panel with a
' mode-dependent set of items and tooltips, and turns a selection in that panel into an action.
' RebuildGalleryItems and HandleGalleryItemSelection must stay in step, because the handler picks
' its action from the selected item's position, and that position comes from the order of the
' AddRange array chosen by AppState.CorpusMode. Both methods and the selection branches read and
' write shared AppState fields such as CorpusMode, ProbePath, ReportTitle, IsNewCorpus and
' EditionLevel. Several branches reuse one grid-binding sequence on DataGrid, and others forward
' to other handlers of the form with a button as sender. A thumbnail click flips an arrow image
' and a flag, and the form's Shown event marks GalleryItemOne as selected.
Option Explicit On
Option Strict Off
Imports Nevron.UI.WinForm.Controls

Partial Friend NotInheritable Class GalleryForm
    Inherits System.Windows.Forms.Form

#Region "Tools and Options"

    ''' <summary>
    ''' Removes every gallery item this method knows of, then adds back only the set for the current
    ''' mode, so that repeated calls do not stack duplicates. The order in each AddRange array sets
    ''' the Item.Index values that HandleGalleryItemSelection tests, so reordering an array changes
    ''' which action an item triggers.
    ''' </summary>
    Private Sub RebuildGalleryItems()

        Me.GetGalleryPanel.Items.Remove(Me.GalleryItemOne)
        Me.GetGalleryPanel.Items.Remove(Me.GalleryItemTwo)
        Me.GetGalleryPanel.Items.Remove(Me.GalleryItemThree)
        Me.GetGalleryPanel.Items.Remove(Me.GalleryItemFour)
        Me.GetGalleryPanel.Items.Remove(Me.GalleryItemFive)
        Me.GetGalleryPanel.Items.Remove(Me.GalleryItemSix)
        Me.GetGalleryPanel.Items.Remove(Me.GalleryItemSeven)
        Me.GetGalleryPanel.Items.Remove(Me.GalleryItemEight)
        Me.GetGalleryPanel.Items.Remove(Me.GalleryItemNine)
        Me.GetGalleryPanel.Items.Remove(Me.GalleryItemTen)
        Me.GetGalleryPanel.Items.Remove(Me.GalleryItemEleven)
        Me.GetGalleryPanel.Items.Remove(Me.GalleryItemTwelve)
        Me.GetGalleryPanel.Items.Remove(Me.GalleryItemThirteen)
        Me.GetGalleryPanel.Items.Remove(Me.GalleryItemFourteen)
        Me.GetGalleryPanel.Items.Remove(Me.GalleryItemFifteen)
        Me.GetGalleryPanel.Items.Remove(Me.GalleryItemSixteen)
        Me.GetGalleryPanel.Items.Remove(Me.GalleryItemSeventeen)
        Me.GetGalleryPanel.Items.Remove(Me.GalleryItemEighteen)
        Me.GetGalleryPanel.Items.Remove(Me.GalleryItemNineteen)
        Me.GetGalleryPanel.Items.Remove(Me.GalleryItemTwenty)
        Me.GetGalleryPanel.Items.Remove(Me.GalleryItemTwentyOne)
        Me.GetGalleryPanel.Items.Remove(Me.GetItemSlot01)
        Me.GetGalleryPanel.Items.Remove(Me.GetItemSlot02)
        Me.GetGalleryPanel.Items.Remove(Me.GetItemSlot03)
        Me.GetGalleryPanel.Items.Remove(Me.GetItemSlot04)
        Me.GetGalleryPanel.Items.Remove(Me.GetItemSlot05)
        Me.GetGalleryPanel.Items.Remove(Me.GetItemSlot06)
        Me.GetGalleryPanel.Items.Remove(Me.GetItemSlot07)
        Me.GetGalleryPanel.Items.Remove(Me.GetItemSlot08)
        Me.GetGalleryPanel.Items.Remove(Me.GetItemSlot09)
        Me.GetGalleryPanel.Items.Remove(Me.GetItemSlot10)
        Me.GetGalleryPanel.Items.Remove(Me.GetItemSlot11)
        Me.GetGalleryPanel.Items.Remove(Me.GetItemSlot12)
        Me.GetGalleryPanel.Items.Remove(Me.GetItemSlot13)
        Me.GetGalleryPanel.Items.Remove(Me.GetItemSlot14)
        Me.GetGalleryPanel.Items.Remove(Me.GetItemSlot15)
        Me.GetGalleryPanel.Items.Remove(Me.GetItemSlot16)
        Me.GetGalleryPanel.Items.Remove(Me.GetItemSlot17)
        Me.GetGalleryPanel.Items.Remove(Me.GetItemSlot18)
        Me.GetGalleryPanel.Items.Remove(Me.GetItemSlot19)
        Me.GetGalleryPanel.Items.Remove(Me.GetItemSlot20)
        Me.GetGalleryPanel.Items.Remove(Me.GetItemSlot21)
        Me.GetGalleryPanel.Items.Remove(Me.GetItemSlot22)
        Me.GetGalleryPanel.Items.Remove(Me.GetItemSlot23)
        Me.GetGalleryPanel.Items.Remove(Me.GetItemSlot24)
        Me.GetGalleryPanel.Items.Remove(Me.GetItemSlot25)
        Me.GetGalleryPanel.Items.Remove(Me.GetItemSlot26)

        ' Mode 2 adds nine items and any other mode adds eleven. For example, GetItemSlot25 sits
        ' at position 1 in mode 2 and so runs the index-1 grid-reload branch, while in the other
        ' mode it sits at position 10 and runs the guarded import branch.
        If AppState.CorpusMode = 2 Then
            Me.GetGalleryPanel.Items.AddRange(New NGalleryItem() {Me.GalleryItemTen, Me.GetItemSlot25, Me.GetItemSlot26, Me.GetItemSlot23, Me.GalleryItemTwelve, Me.GetItemSlot24, Me.GetItemSlot21, Me.GetItemSlot17, Me.GetItemSlot02})

        Else
            Me.GetGalleryPanel.Items.AddRange(New NGalleryItem() {Me.GalleryItemOne, Me.GetItemSlot17, Me.GalleryItemTwo, Me.GalleryItemTen, Me.GalleryItemTwentyOne, Me.GetItemSlot05, Me.GetItemSlot23, Me.GetItemSlot10, Me.GalleryItemTwelve, Me.GalleryItemSixteen, Me.GetItemSlot25})
        End If

        ' The tooltips follow the same mode split as the item set. Some items, such as
        ' GalleryItemTen and GalleryItemTwelve, get a different string ID in each mode.
        ' GetItemSlot17 and GetItemSlot23 get the same ID in both.
        If AppState.CorpusMode = 2 Then
            Me.GalleryItemTen.Label.TooltipText = StringTable2.GetString(858333079)
            Me.GetItemSlot25.Label.TooltipText = StringTable2.GetString(858332750)
            Me.GetItemSlot26.Label.TooltipText = StringTable2.GetString(858332733)
            Me.GetItemSlot23.Label.TooltipText = StringTable2.GetString(858332912)
            Me.GalleryItemTwelve.Label.TooltipText = StringTable2.GetString(858332835)
            Me.GetItemSlot24.Label.TooltipText = StringTable2.GetString(858332801)
            Me.GetItemSlot21.Label.TooltipText = StringTable2.GetString(858329470)
            Me.GetItemSlot17.Label.TooltipText = StringTable2.GetString(858329389)
            Me.GetItemSlot02.Label.TooltipText = StringTable2.GetString(858329375)

        Else
            Me.GalleryItemOne.Label.TooltipText = StringTable2.GetString(858329555)
            Me.GetItemSlot17.Label.TooltipText = StringTable2.GetString(858329389)
            Me.GalleryItemTwo.Label.TooltipText = StringTable2.GetString(858421953)
            Me.GalleryItemTen.Label.TooltipText = StringTable2.GetString(858262689)
            Me.GalleryItemTwentyOne.Label.TooltipText = StringTable2.GetString(858421402)
            Me.GetItemSlot05.Label.TooltipText = StringTable2.GetString(858329473)
            Me.GetItemSlot23.Label.TooltipText = StringTable2.GetString(858332912)
            Me.GetItemSlot10.Label.TooltipText = StringTable2.GetString(858421943)
            Me.GalleryItemTwelve.Label.TooltipText = StringTable2.GetString(858329197)
            Me.GalleryItemSixteen.Label.TooltipText = StringTable2.GetString(858421839)
            Me.GetItemSlot25.Label.TooltipText = StringTable2.GetString(858329170)
        End If
    End Sub

    ''' <summary>
    ''' Each click alternates between the two arrow images and inverts _isInitialized in step.
    ''' UpdatePanelLayout is then called with the form as sender, after the flag has already
    ''' flipped.
    ''' </summary>
    Private Sub ToggleImage(ByVal e As System.Object, ByVal s As System.EventArgs) Handles ThumbnailBox.Click
        If Me._isInitialized Then
            Me.ThumbnailBox.Image = ImageResources.DownRightArrow
            Me._isInitialized = False
        Else
            Me.ThumbnailBox.Image = ImageResources.DownLeftArrow
            Me._isInitialized = True
        End If

        Me.UpdatePanelLayout(Me, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' Dispatches on the mode first and then on the selected item's position in
    ''' GetGalleryPanel.Items, so the branch numbers refer to the AddRange order in
    ''' RebuildGalleryItems, not to fixed items.
    ''' </summary>
    Private Sub HandleGalleryItemSelection(ByVal e As System.Object, ByVal s As Nevron.UI.WinForm.Controls.NGalleryItemSelectionChangedEventArgs) Handles GetGalleryPanel.SelectionChanged
        Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim columnIndex, reportKind As Integer

        ' Only additions to the selection run an action; any other kind of change skips straight
        ' to restoring the default cursor. The argument is cast to NGalleryItemEventArgs in each
        ' test to reach the item and its Index.
        If s.Change = Nevron.UI.WinForm.Controls.GalleryItemSelectionChange.ItemAdded Then

            If AppState.CorpusMode = 2 Then

                ' In mode 2, position 0 holds GalleryItemTen, and selecting it checks the first
                ' entry of ItemsView.
                If CType(s, Nevron.UI.WinForm.Controls.NGalleryItemEventArgs).Item.Index = 0 Then
                    Me.ItemsView.Items(0).Checked = True

                ElseIf CType(s, Nevron.UI.WinForm.Controls.NGalleryItemEventArgs).Item.Index = 1 Then
                    '     RESET AREA
                    AppState.ProbePath = StringTable2.GetString(858322485)
                    ' The table is loaded from the path just stored in AppState.ProbePath, so the
                    ' stored path and the grid contents stay in agreement.
                    Dim resetTable As DataTable = AppState.LoadTable(AppState.ProbePath)

                    ' The grid is unbound before Rows.Clear, because a DataGridView that is bound
                    ' to a data source does not allow its rows to be cleared directly.
                    DataGrid.DataSource = Nothing
                    Me.DataGrid.Rows.Clear()
                    DataGrid.DataSource = resetTable

                    ' The number format is applied from column 1 onward only, so the first column
                    ' keeps its text as is.
                    For CurrentIndex = 1 To DataGrid.Columns.Count - 1
                        DataGrid.Columns(CurrentIndex).DefaultCellStyle.Format = StringTable2.GetString(858327331)
                    Next

                    ' The first column takes 1.5/5, or 30 percent, of the grid width. For example,
                    ' an 800-pixel grid gives CInt(800 * 1.5 / 5) = 240 pixels.
                    DataGrid.Columns(0).Width = CInt(DataGrid.Width * 1.5 / 5)
                    For columnIndex = 1 To DataGrid.Columns.Count - 1
                        DataGrid.Columns(columnIndex).DefaultCellStyle.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight
                    Next
                    ' Freezing column 0 keeps it in view while the right-aligned value columns
                    ' scroll horizontally. Colouring and the cell-state handler then run on the
                    ' freshly bound data.
                    DataGrid.Columns(0).Frozen = True
                    Call AppState.ColorizeZScoreCells(DataGrid)
                    Call DataGrid_CellStateChanged(Me, New System.EventArgs)
                    DataGrid.Refresh()
                    DataGrid.Show()
                    ' A click on cell (0,0) is simulated so the form reacts as if the user had
                    ' picked the first cell of the new data.
                    Dim ek3 As New DataGridViewCellEventArgs(0, 0)
                    Me.DataGrid_CellClick(Me, ek3)

                ElseIf CType(s, Nevron.UI.WinForm.Controls.NGalleryItemEventArgs).Item.Index = 2 Then
                    'NEW IMPORT

                    Call Me.ImportNewCorpus()

                ElseIf CType(s, Nevron.UI.WinForm.Controls.NGalleryItemEventArgs).Item.Index = 3 Then
                    '   DEFAULT CATEGORIES
                    AppState.IsNewCorpus = False
                    ' When ekz(1) is empty, the title leaves out the ekz(3) segment
                    ' and its separator. The profile name is always upper-cased.
                    If AppState.ekz(1) = String.Empty Then
                        ' The title is set before ExportReport, so it must be assigned in every
                        ' branch that reaches the export call.
                        AppState.ReportTitle = StringTable2.GetString(858457331) + UCase(AppState.ProfileName) + StringTable2.GetString(858392945) + Me.ThemeComboBox.Text
                    Else
                        AppState.ReportTitle = StringTable2.GetString(858457331) + UCase(AppState.ProfileName) + StringTable2.GetString(858392945) + AppState.ekz(3) + StringTable2.GetString(858392945) + Me.ThemeComboBox.Text
                    End If
                    ' Branches 3 and 8 both export with kind 1. They differ only in the
                    ' IsNewCorpus value that is in effect during the call.
                    reportKind = 1
                    Call DataImportModule.ExportReport(reportKind)

                ElseIf CType(s, Nevron.UI.WinForm.Controls.NGalleryItemEventArgs).Item.Index = 4 Then

                    ' TXT EDITOR
                    AppState.ProbePath = StringTable2.GetString(858322657)
                    ' The same binding sequence as branch 1 is used here, but with a different
                    ' table path and number format, and without the closing simulated cell click.
                    Dim editorTable As DataTable = AppState.LoadTable(AppState.ProbePath)

                    DataGrid.DataSource = Nothing
                    Me.DataGrid.Rows.Clear()
                    DataGrid.DataSource = editorTable

                    For CurrentIndex = 1 To DataGrid.Columns.Count - 1
                        DataGrid.Columns(CurrentIndex).DefaultCellStyle.Format = StringTable2.GetString(858393088)
                    Next

                    DataGrid.Columns(0).Width = CInt(DataGrid.Width * 1.5 / 5)
                    For columnIndex = 1 To DataGrid.Columns.Count - 1
                        DataGrid.Columns(columnIndex).DefaultCellStyle.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight
                    Next
                    DataGrid.Columns(0).Frozen = True
                    Call AppState.ColorizeZScoreCells(DataGrid)

                    Call DataGrid_CellStateChanged(Me, New System.EventArgs)

                    DataGrid.Refresh()
                    DataGrid.Show()


                ElseIf CType(s, Nevron.UI.WinForm.Controls.NGalleryItemEventArgs).Item.Index = 5 Then
                    'separate corpuses
                    AppState.ProbePath = StringTable2.GetString(858322657)
                    ' The table path and number format match branch 4, but this branch ends with
                    ' the simulated click on cell (0,0), as branch 1 does.
                    Dim separateTable As DataTable = AppState.LoadTable(AppState.ProbePath)

                    DataGrid.DataSource = Nothing
                    Me.DataGrid.Rows.Clear()
                    DataGrid.DataSource = separateTable

                    For CurrentIndex = 1 To DataGrid.Columns.Count - 1
                        DataGrid.Columns(CurrentIndex).DefaultCellStyle.Format = StringTable2.GetString(858393088)
                    Next

                    DataGrid.Columns(0).Width = CInt(DataGrid.Width * 1.5 / 5)
                    For columnIndex = 1 To DataGrid.Columns.Count - 1
                        DataGrid.Columns(columnIndex).DefaultCellStyle.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight
                    Next
                    DataGrid.Columns(0).Frozen = True
                    Call AppState.ColorizeZScoreCells(DataGrid)
                    Call DataGrid_CellStateChanged(Me, New System.EventArgs)
                    DataGrid.Refresh()
                    DataGrid.Show()
                    Dim ek3 As New DataGridViewCellEventArgs(0, 0)
                    Me.DataGrid_CellClick(Me, ek3)


                ElseIf CType(s, Nevron.UI.WinForm.Controls.NGalleryItemEventArgs).Item.Index = 6 Then
                    ' The action runs only while CancelButton is enabled. Otherwise a message is
                    ' shown and nothing else happens.
                    If Me.CancelButton.Enabled = False Then
                        MsgBox(StringTable2.GetString(858329143))
                    Else
                        Me.ExportClick(Me.CancelButton, New System.EventArgs)
                    End If

                ElseIf CType(s, Nevron.UI.WinForm.Controls.NGalleryItemEventArgs).Item.Index = 7 Then
                    ' INFO
                    AppState.ProbePath = StringTable2.GetString(858322485)
                    ' The table path and number format match branch 1, but no cell click follows
                    ' the binding.
                    Dim infoTable As DataTable = AppState.LoadTable(AppState.ProbePath)

                    DataGrid.DataSource = Nothing
                    Me.DataGrid.Rows.Clear()
                    DataGrid.DataSource = infoTable

                    For CurrentIndex = 1 To DataGrid.Columns.Count - 1
                        DataGrid.Columns(CurrentIndex).DefaultCellStyle.Format = StringTable2.GetString(858327331)
                    Next

                    DataGrid.Columns(0).Width = CInt(DataGrid.Width * 1.5 / 5)
                    For columnIndex = 1 To DataGrid.Columns.Count - 1
                        DataGrid.Columns(columnIndex).DefaultCellStyle.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight
                    Next
                    DataGrid.Columns(0).Frozen = True
                    Call AppState.ColorizeZScoreCells(DataGrid)
                    Call DataGrid_CellStateChanged(Me, New System.EventArgs)
                    DataGrid.Refresh()
                    DataGrid.Show()

                ElseIf CType(s, Nevron.UI.WinForm.Controls.NGalleryItemEventArgs).Item.Index = 8 Then
                    ' NEW CORPUS
                    AppState.IsNewCorpus = True
                    ' Because IsNewCorpus is set True just before this point, ExportReport sees
                    ' the new-corpus state. The flag is put back to False once the call returns.
                    If AppState.ekz(1) = String.Empty Then
                        AppState.ReportTitle = StringTable2.GetString(858457331) + UCase(AppState.ProfileName) + StringTable2.GetString(858392945) + Me.ThemeComboBox.Text

                    Else
                        AppState.ReportTitle = StringTable2.GetString(858457331) + UCase(AppState.ProfileName) + StringTable2.GetString(858392945) + AppState.ekz(3) + StringTable2.GetString(858392945) + Me.ThemeComboBox.Text

                    End If
                    reportKind = 1
                    Call DataImportModule.ExportReport(reportKind)
                    AppState.IsNewCorpus = False
                ElseIf CType(s, Nevron.UI.WinForm.Controls.NGalleryItemEventArgs).Item.Index = 9 Then

                End If

            Else 'CORPUS ANALYSIS

                ' In the non-2 mode, any selection made while GalleryButton is enabled only shows
                ' a message and leaves the handler before any index is tested.
                If Me.GalleryButton.Enabled = True Then
                    MsgBox(StringTable2.GetString(858329104))
                    Exit Sub

                ElseIf CType(s, Nevron.UI.WinForm.Controls.NGalleryItemEventArgs).Item.Index = 0 Then
                    ' The button caption is set before OnViewChanged is called with that button as
                    ' sender. Branch 5 follows the same pattern with message 672 instead of 1149.
                    Me.CorpusViewButton.Text = AppState.Messages(1149)
                    Me.OnViewChanged(Me.CorpusViewButton, New System.EventArgs)

                ElseIf CType(s, Nevron.UI.WinForm.Controls.NGalleryItemEventArgs).Item.Index = 1 Then
                    'IMPORT 
                    If AppState.EditionLevel >= 4 Then
                        ' An EditionLevel of 4 or more blocks this branch. The same guard protects
                        ' branches 8, 9 and 10.
                        MsgBox(StringTable2.GetString(858329338))
                        Exit Sub
                    End If

                    ' The import button's caption is set to upper-cased message 1477 before its
                    ' click handler runs.
                    Me.NButtonImportTxtFromExt.Text = UCase(AppState.Messages(1477))
                    Me.NButtonImportTxtFromExt_Click(Me.NButtonImportTxtFromExt, New System.EventArgs)


                ElseIf CType(s, Nevron.UI.WinForm.Controls.NGalleryItemEventArgs).Item.Index = 2 Then
                    'code frames and tree nodes 
                    Call Me.GalleryResetButton_Click(Me.GalleryResetButton, New System.EventArgs)

                ElseIf CType(s, Nevron.UI.WinForm.Controls.NGalleryItemEventArgs).Item.Index = 3 Then
                    '      SEE DICTIONARY
                    Call Me.NButtonSeeDictionary_Click(Me.NButtonSeeDictionary, New System.EventArgs)

                ElseIf CType(s, Nevron.UI.WinForm.Controls.NGalleryItemEventArgs).Item.Index = 4 Then
                    ' EDIT A WORD
                    Call Me.NButtonEditWord_Click(Me.NButtonEditWord, New System.EventArgs)

                ElseIf CType(s, Nevron.UI.WinForm.Controls.NGalleryItemEventArgs).Item.Index = 5 Then
                    ' SHOW CORPUS

                    Me.CorpusViewButton.Text = AppState.Messages(672)
                    Me.OnViewChanged(Me.CorpusViewButton, New System.EventArgs)

                ElseIf CType(s, Nevron.UI.WinForm.Controls.NGalleryItemEventArgs).Item.Index = 6 Then
                    'SAVE

                    If AppState.ekz(1) = String.Empty Then
                        ' Unlike the mode-2 titles, this title ends with PaletteComboBox text, and
                        ' the export uses kind 6.
                        AppState.ReportTitle = StringTable2.GetString(858457331) + UCase(AppState.ProfileName) + StringTable2.GetString(858392945) + Me.PaletteComboBox.Text

                    Else
                        AppState.ReportTitle = StringTable2.GetString(858457331) + UCase(AppState.ProfileName) + StringTable2.GetString(858392945) + AppState.ekz(3) + StringTable2.GetString(858392945) + Me.PaletteComboBox.Text

                    End If

                    reportKind = 6
                    Call DataImportModule.ExportReport(reportKind)

                ElseIf CType(s, Nevron.UI.WinForm.Controls.NGalleryItemEventArgs).Item.Index = 7 Then
                    ' The grid and all three charts are hidden so that only the text box shows the
                    ' corpus. ExportButton is enabled and NButtonCorpusSave is disabled while this
                    ' view is shown.
                    Me.DataGrid.Visible = False
                    Me.SecondaryChart.Visible = False
                    Me.ChartControl.Visible = False
                    Me.PrimaryChart.Visible = False

                    Me.ExportButton.Enabled = True
                    Me.NButtonCorpusSave.Enabled = False

                    ' The file at AppState.CorpusFilePath is read as plain text, so no rich-text
                    ' formatting is read from it.
                    Me.NotesTextBox.LoadFile(AppState.CorpusFilePath, RichTextBoxStreamType.PlainText)
                    Me.NotesTextBox.Visible = True

                ElseIf CType(s, Nevron.UI.WinForm.Controls.NGalleryItemEventArgs).Item.Index = 8 Then
                    'Export

                    If AppState.EditionLevel >= 4 Then
                        MsgBox(StringTable2.GetString(858329338))
                        Exit Sub
                    End If

                    Call Me.PreviousButton_Click(Me.PreviousButton, New System.EventArgs)

                ElseIf CType(s, Nevron.UI.WinForm.Controls.NGalleryItemEventArgs).Item.Index = 9 Then

                    If AppState.EditionLevel >= 4 Then
                        MsgBox(StringTable2.GetString(858329338))
                        Exit Sub
                    End If

                    ' The export is forwarded with ApplyButton as the sender.
                    Call Me.ExportToTextFile(Me.ApplyButton, New System.EventArgs)

                ElseIf CType(s, Nevron.UI.WinForm.Controls.NGalleryItemEventArgs).Item.Index = 10 Then
                    'IMPORT

                    If AppState.EditionLevel >= 4 Then
                        MsgBox(StringTable2.GetString(858329338))
                        Exit Sub
                    End If

                    Me.NButtonImportTxtFromExt.Text = UCase(AppState.Messages(1477))
                    Me.NButtonImportTxtFromExt_Click(Me.NButtonImportTxtFromExt, New System.EventArgs)

                    ' After the import, a click on cell (0,0) is simulated so the grid's
                    ' first-cell handling runs on the data now shown.
                    Dim ek3 As New DataGridViewCellEventArgs(0, 0)
                    Me.DataGrid_CellClick(Me, ek3)

                End If
            End If
        End If

        ' The default cursor is restored after any branch that runs to the end of the handler.
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' When the form is first shown, GalleryItemOne is marked selected. In the non-2 mode that item
    ''' is at position 0 of the panel.
    ''' </summary>
    Private Sub SelectDefaultItem(ByVal e As System.Object, ByVal s As System.EventArgs) Handles Me.Shown
        Dim panel As Nevron.UI.WinForm.Controls.NGalleryPanel = Me.GetGalleryPanel
        Me.GalleryItemOne.Selected = True

    End Sub


#End Region


End Class
