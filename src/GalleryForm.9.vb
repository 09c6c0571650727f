' Handles the gallery form's context menus, list check boxes and buttons, turning the user's picks
' into entries in the shared AppState and from there into grids, reports, a dialog or a text file.
' The context-menu handler swaps the grid between the AppState.ChiSquared tables for the paths
' "Chi-Squared" and "T", and toggles the expanded display; the first menu item's text records
' which table is showing. The list handlers share AppState.ItemCheckEnabled: code that unticks
' items sets it False before each change, and OnListItemChecked consumes that setting once and
' ignores the event. Ticking items fills AppState.Tokens and AppState.ekz, then runs either a
' filter check or a two-item report before FormTabTables opens; EnableSelection resets the list
' afterwards. ExportToTextFile writes each cell of the "T" table that reaches a threshold as one
' line of a chosen text file.
Imports System.IO
Imports System.Text

Partial Friend NotInheritable Class GalleryForm
    Inherits System.Windows.Forms.Form

    Private Sub OnMenuItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ItemContextMenu.ItemClicked, RowContextMenu.ItemClicked

        ItemContextMenu.Hide()

        ' IsGeneralView is rebuilt from this text on every click. A switch to the non-general
        ' table sets the first item to the upper-cased label of the checked radio button, so
        ' finding that label means the non-general table is showing.
        Dim firstItemText As String = ItemContextMenu.Items(0).Text

        If GetRadioSlot02.Checked = True Then
            If firstItemText.Contains(UCase(GetRadioSlot02.Text)) Then
                AppState.IsGeneralView = False
            Else
                AppState.IsGeneralView = True
            End If
        Else
            If firstItemText.Contains(UCase(GetRadioSlot01.Text)) Then
                AppState.IsGeneralView = False
            Else
                AppState.IsGeneralView = True
            End If
        End If

        Dim clickedText As String = e.ClickedItem.ToString
        Dim gDvw As DataGridView = DataGrid
        Dim SD_Save As New SaveFileDialog
        Dim MsgHead As String = String.Empty

        ' Case expressions are tested in order and the first match wins, so the bracketed labels
        ' take precedence over the first item's text.
        Select Case clickedText

            Case "[ " & AppState.Messages(744) & " ]"
                ' Item 1 toggles between the two bracketed labels, so the label always names the
                ' action the next click performs.
                ItemContextMenu.Items(1).Text = "[ " & AppState.Messages(953) & " ]"
                AppState.ExpandedView = False
                ApplyDisplayMode(Me, New System.EventArgs)

            Case "[ " & AppState.Messages(953) & " ]"

                ' The expanded display is refused while the general table is showing.
                If AppState.IsGeneralView = True Then
                    MsgBox("" & AppState.Messages(1743) & "")
                    Exit Sub
                Else
                    ItemContextMenu.Items(1).Text = "[ " & AppState.Messages(744) & " ]"
                    AppState.ExpandedView = True
                    ApplyDisplayMode(Me, New System.EventArgs)
                End If

            Case ItemContextMenu.Items(0).Text

                ' With NofCllsSpred at 1 the table switch does nothing.
                If AppState.NofCllsSpred = 1 Then Exit Sub

                If AppState.IsGeneralView = True Then
                    AppState.ProbePath = "Chi-Squared"
                    AppState.IsGeneralView = False

                    Dim StrXY As String = String.Empty

                    If GetRadioSlot02.Checked = True Then
                        StrXY = UCase(GetRadioSlot02.Text)
                    Else
                        StrXY = UCase(GetRadioSlot01.Text)
                    End If

                    ' Every UnitIndex from 1 to 4 gives the same label; any other value leaves the
                    ' first item's text unchanged.
                    Select Case AppState.UnitIndex
                        Case 4
                            ItemContextMenu.Items(0).Text = "" & StrXY
                        Case 3
                            ItemContextMenu.Items(0).Text = "" & StrXY
                        Case 2
                            ItemContextMenu.Items(0).Text = "" & StrXY
                        Case 1
                            ItemContextMenu.Items(0).Text = "" & StrXY & ""
                    End Select

                Else
                    AppState.ProbePath = "T"
                    AppState.IsGeneralView = True

                    Select Case AppState.UnitIndex
                        Case 4
                            ItemContextMenu.Items(0).Text = ""
                        Case 3
                            ItemContextMenu.Items(0).Text = ""
                        Case 2
                            ItemContextMenu.Items(0).Text = ""
                        Case 1
                            ItemContextMenu.Items(0).Text = ""
                    End Select

                End If

                '-----------------

                Dim dtTstByVar As DataTable = AppState.ChiSquared(AppState.ProbePath)

                ' The old source is detached and its rows cleared before the new table is bound.
                DataGrid.DataSource = Nothing
                DataGrid.Rows.Clear()

                DataGrid.DataSource = dtTstByVar

                ' Column 0 holds the row labels, so formatting starts at 1; the general table
                ' shows two decimals and the other shows five.
                For CurrentIndex = 1 To DataGrid.Columns.Count - 1
                    If AppState.IsGeneralView = True Then
                        DataGrid.Columns(CurrentIndex).DefaultCellStyle.Format = "0.00"
                    Else
                        DataGrid.Columns(CurrentIndex).DefaultCellStyle.Format = "0.00000"
                    End If
                Next

                ' Example: a 500-pixel grid gives the label column 500 × 1.5 / 5 = 150 pixels, 30%
                ' of the width.
                DataGrid.Columns(0).Width = DataGrid.Width * 1.5 / 5

                For j As Integer = 1 To DataGrid.Columns.Count - 1
                    DataGrid.Columns(j).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Next

                ' Freezing keeps the row labels visible when the grid scrolls sideways.
                DataGrid.Columns(0).Frozen = True

                ' Sorts by the first data column, highest first; at least two columns are needed.
                ' The cells are coloured after the sort, which rebuilds the bound rows.
                DataGrid.Sort(DataGrid.Columns(DataGrid.Columns(1).Name),
                ComponentModel.ListSortDirection.Descending)
                AppState.ColorizeZScoreCells(DataGrid)

                DataGrid.Refresh()
                DataGrid.Show()
                Return

            Case AppState.Messages(1735)

                ' The copied text gets a header line only when _fileNameOverride is set; otherwise
                ' MsgHead stays empty.
                If _fileNameOverride Then MsgHead = "BIC (X2/N) * DF" & vbCrLf & vbTab
                AppState.CopyToClipboard(gDvw, MsgHead)

            Case AppState.Messages(1734)

                AppState.SaveAsExcelFile(gDvw, "")

        End Select

    End Sub

    ''' <summary>
    ''' Clears both tokens and the selection level, unticks every item and locks the list; it does
    ''' nothing while ItemCheckEnabled is already False.
    ''' </summary>
    Private Sub DisableSelection(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelButton2.Click

        If AppState.ItemCheckEnabled = False Then Exit Sub

        AppState.Tokens(1) = String.Empty
        AppState.Tokens(2) = String.Empty
        AppState.SelectionLevel = 0

        For Each li As Object In ItemsView.Items

            ' Set before each untick so that OnListItemChecked swallows the resulting event
            ' instead of acting on it.
            AppState.ItemCheckEnabled = False

            li.Checked = False

        Next

        ItemsView.Enabled = False
        ' Set True after the loop, so the next tick by the user is handled whatever the last
        ' untick left the flag at.
        AppState.ItemCheckEnabled = True
        CancelButton.Enabled = False

    End Sub

    ''' <summary>
    ''' Writes every cell of the "T" table that reaches a threshold to a chosen file, or delegates
    ''' to CompareMeansWrite when the fifth radio option is checked.
    ''' </summary>
    Private Sub ExportToTextFile(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExportButton.Click, ApplyButton.Click

        If GetRadioSlot05.Checked Then
            CompareMeansWrite()
            Exit Sub
        End If

        Dim tableFlag As Short = 0

        If AppState.TableExists("") Then
            tableFlag = 1
        End If

        ' Nothing is exported unless AppState.TableExists reports a table.
        If tableFlag = 0 Then Exit Sub

        Dim outName As String = UCase(AppState.ProfileName) & ""

        Dim SD As New SaveFileDialog
        SD.FileName = outName
        SD.Filter = ""
        SD.Title = ""
        SD.InitialDirectory = AppState.DefaultExportFolder

        ' Not binds to the whole comparison, so the export stops when the dialog is not confirmed
        ' or when it returns an empty name.
        If Not SD.ShowDialog() = DialogResult.OK Or SD.FileName = String.Empty Then Exit Sub

        Dim fName As String = SD.FileName
        AppState.PrepareOutputFile(fName)

        ' The file is opened in UTF-8 for appending, so lines go after any content already in it
        ' once PrepareOutputFile has run.
        Using sw As New StreamWriter(SD.FileName, True, Encoding.UTF8)

            ' Closes legacy VB file number 1 if it is open.
            FileClose(1)

            Dim threshold As Single

            ' The threshold depends on the checked radio button, and only cells at or above it are
            ' written.
            If GetRadioSlot02.Checked Then
                threshold = 3.84F
            Else
                threshold = 1.96F
            End If

            ' ProbePath is overwritten with "T", so afterwards the shared state names this table,
            ' whatever the grid shows.
            AppState.ProbePath = "T"
            Dim dtExp As DataTable = AppState.ChiSquared(AppState.ProbePath)

            For CurrentIndex = 1 To dtExp.Columns.Count - 1

                For rowIndex As Integer = 0 To dtExp.Rows.Count - 1

                    If Not IsDBNull(dtExp.Rows(rowIndex)(CurrentIndex)) Then

                        If Val(dtExp.Rows(rowIndex)(CurrentIndex)) >= threshold Then

                            Dim lineText As String = Nothing
                            ' Mid from position 4 drops the first three characters of the column
                            ' name, so "abcWeight" becomes "WEIGHT"; the row label from column 0
                            ' follows with no separator.
                            lineText = Trim(UCase(Mid(dtExp.Columns(CurrentIndex).ColumnName, 4, Len(dtExp.Columns(CurrentIndex).ColumnName)))) & ""
                            lineText = lineText & Trim(UCase(dtExp.Rows(rowIndex)(0))) & ""

                            Dim roundedValue As Short

                            If Int(Math.Round(Val(dtExp.Rows(rowIndex)(CurrentIndex)))) > 999 Then
                                roundedValue = 999
                            Else
                                roundedValue = CShort(Int(Math.Round(Val(dtExp.Rows(rowIndex)(CurrentIndex)))))
                            End If

                            ' Math.Round sends halves to the even neighbour, so the difference
                            ' reaches 0.5 only for a half that was rounded down. Example: 4.5
                            ' rounds to 4, 4.5 − 4 = 0.5, and 5 is written.
                            If dtExp.Rows(rowIndex)(CurrentIndex) - roundedValue >= 0.5 Then
                                roundedValue += 1
                            End If

                            ' Str puts a leading space before a positive number, and Trim removes
                            ' it.
                            lineText &= Trim(Str(roundedValue))
                            sw.WriteLine(lineText)

                        End If

                    End If

                Next

            Next

        End Using

        ' The message appears only after the Using block has closed the file.
        MsgBox(AppState.Messages(1709))

    End Sub

    ''' <summary>
    ''' Unticks every list item under the suppression flag and enables the list again. Both tokens
    ''' and the selection level are reset when the fourth radio option is checked, or when no
    ''' selection is active.
    ''' </summary>
    Private Sub EnableSelection(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkButton.Click

        If CancelButton.Enabled = False And AppState.Tokens(1) = String.Empty And AppState.Tokens(2) = String.Empty Then
            AppState.Tokens(1) = String.Empty
            AppState.Tokens(2) = String.Empty
            AppState.SelectionLevel = 0
        End If

        If GetRadioSlot04.Checked = True Then

            AppState.Tokens(1) = String.Empty
            AppState.Tokens(2) = String.Empty
            AppState.SelectionLevel = 0
            ' Only this branch also clears SelectionFlags(1).
            AppState.SelectionFlags(1) = 0

        End If

        For Each li As Object In ItemsView.Items

            AppState.ItemCheckEnabled = False

            li.Checked = False

        Next

        ItemsView.Enabled = True
        AppState.ItemCheckEnabled = True

    End Sub

    ''' <summary>
    ''' Draws each list header on a white fill in bold, underlined Tahoma: green normally and orange
    ''' in dark mode. The font is created and disposed on each call.
    ''' </summary>
    Private Sub DrawColumnHeader(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles ItemsView.DrawColumnHeader

        Dim gdg As New StringFormat()

        If e.Header.TextAlign = HorizontalAlignment.Center Then
            gdg.Alignment = StringAlignment.Center
        ElseIf e.Header.TextAlign = HorizontalAlignment.Right Then
            gdg.Alignment = StringAlignment.Far
        End If
        gdg.Alignment = StringAlignment.Center

        e.DrawBackground()
        e.Graphics.FillRectangle(Brushes.White, e.Bounds)

        Dim BioLabelsFont As New Font("Tahoma", 8.0!, FontStyle.Bold Or FontStyle.Underline)

        If AppState.DarkModeEnabled = False Then
            e.Graphics.DrawString(e.Header.Text, BioLabelsFont, Brushes.Green, e.Bounds, gdg)
        Else
            e.Graphics.DrawString(e.Header.Text, BioLabelsFont, Brushes.Orange, e.Bounds, gdg)
        End If
        BioLabelsFont.Dispose()

    End Sub

    Private Sub DrawListItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewItemEventArgs) Handles ItemsView.DrawItem
        ' Items keep the system drawing; only the headers are custom-drawn.
        e.DrawDefault = True
    End Sub

    ''' <summary>
    ''' Reacts to a tick by the user: either it checks a filter built from the ticked item, or it
    ''' collects two items, runs the report, and then shows FormTabTables modally before resetting
    ''' the list.
    ''' </summary>
    Private Sub OnListItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles ItemsView.ItemChecked

        ' Consumes one suppressed event: a False flag is set back to True and the event is
        ' ignored.
        If AppState.ItemCheckEnabled = False Then
            AppState.ItemCheckEnabled = True
            Exit Sub
        End If

        Dim LabWSource As String
        Dim Xt As Integer = 0

        ' LabWSource ends as the text of the last ticked item in list order, which need not be the
        ' item just clicked; Xt counts the ticked items.
        For CurrentIndex = 0 To ItemsView.Items.Count - 1
            If ItemsView.Items(CurrentIndex).Checked Then
                LabWSource = ItemsView.Items(CurrentIndex).Text
                Xt += 1
            End If
        Next

        ' With nothing ticked, LabWSource is Nothing, which VB compares equal to String.Empty, so
        ' the handler exits.
        If LabWSource = String.Empty Then Exit Sub

        If GetRadioSlot03.Checked = True Then
            If Xt = 1 Then
                AppState.Tokens(1) = String.Empty
                AppState.Tokens(2) = String.Empty
                CancelButton.Enabled = False
            End If
        End If

        If GetRadioSlot02.Checked = True Then
            AppState.ReportLabels(2) = UCase(GetRadioSlot02.Text)
        Else
            AppState.ReportLabels(2) = UCase(GetRadioSlot01.Text)
        End If

        PreviewPictureBox.Visible = False
        AppState.ekz(10) = LabWSource
        AppState.ekz(2) = Trim(ThemeComboBox.Text)
        AppState.ekz(3) = AppState.ekz(10)

        If GetRadioSlot04.Checked = True Then

            Cursor.Current = Cursors.WaitCursor
            ' The query reads SELECT * FROM <theme combo text> WHERE <ticked item text>, so the
            ' item's text serves as the whole filter condition.
            AppState.ProbePath = "SELECT *" & vbCr & " FROM " & AppState.ekz(2) & vbCr & " WHERE " & AppState.ekz(3) & ""
            ' Zeroed before the call, so ProbeLength is 0 at the check below unless ChkXYNumerical
            ' changes it.
            AppState.ProbeLength = 0
            AppState.ChkXYNumerical(AppState.ProbePath, AppState.ProbeLength)

            ' With fewer than 3 matching cases, the query parts are cleared, the list is unticked as
            ' at the other exits (EnableSelection) and no table opens.
            If AppState.ProbeLength < 3 Then

                ' Style 48 is MsgBoxStyle.Exclamation.
                MsgBox("No case satisfies the filter " & UCase(AppState.ekz(3)) & vbCr & AppState.Messages(672) & " n° = " & (Str(AppState.ProbeLength) + " " + AppState.Messages(542)), 48, "")

                AppState.ekz(2) = String.Empty
                AppState.ekz(3) = String.Empty
                EnableSelection(Me, New System.EventArgs())

                Return
            End If

            AppState.TableOptions(15) = 2
            AppState.ReportLabels(49) = ""
            AppState.Tokens(1) = LabWSource

            CancelButton.Enabled = True
            ' The Cancel caption shows at most the first 10 characters of the filter.
            CancelButton.Text = AppState.Messages(316) & " " & Strings.Left(AppState.ekz(10), 10) & " )   "

            AppState.SelectionFlags(1) = 2

        Else

            Cursor.Current = Cursors.WaitCursor

            ' The first pick fills Tokens(1) and the second fills Tokens(2).
            If AppState.Tokens(1) = String.Empty Then
                AppState.Tokens(1) = LabWSource
            Else
                AppState.Tokens(2) = LabWSource
            End If

            CurrentIndex = 0

            For Each li As Object In ItemsView.Items

                If li.Checked = True Then
                    CurrentIndex += 1
                End If

            Next

            If CurrentIndex = 2 Then

                ' Equal tokens come from list order: tick B, then A above it, and LabWSource is B
                ' both times. The tokens are then rebuilt top-down from the ticked items, giving A
                ' then B.
                If AppState.Tokens(1) = AppState.Tokens(2) Then
                    AppState.Tokens(1) = String.Empty
                    AppState.Tokens(1) = String.Empty

                    For Each li As ListViewItem In ItemsView.Items

                        If li.Checked Then

                            If AppState.Tokens(1) = String.Empty Then
                                AppState.Tokens(1) = li.Text
                            Else
                                AppState.Tokens(2) = li.Text
                                Exit For
                            End If

                        End If

                    Next

                End If

            End If

            ' A report needs at least two ticked items; with fewer, the handler returns and waits
            ' for the next tick.
            If CurrentIndex >= 2 Then

                ItemsView.Enabled = False
                CancelButton.Enabled = True
                CancelButton.Text = UCase(AppState.Messages(1530))
                ExportButton.Enabled = True

                AppState.SelectionLevel = 3
                AppState.SelectionFlags(1) = 2
                AppState.ViewMode = 2

                RunReport()

                If DataGrid.Columns.Count < 4 Then
                    GetButtonSlot01.Text = ""
                Else
                    GetButtonSlot01.Text = UCase(AppState.Messages(1539) + " (" + AppState.Messages(328) + ")")
                End If

                ' ReadMode 589 is reset and the handler returns before the dialog, leaving the
                ' list locked with the report shown.
                If AppState.ReadMode = 589 Then
                    AppState.ReadMode = 0
                    Return
                End If

            Else
                Return
            End If

            AppState.ReportLabels(49) = ""

        End If

        If GetRadioSlot02.Checked Then
            AppState.ReportLabels(50) = "Pearson's coefficient"
        Else
            AppState.ReportLabels(50) = "Friedman test"
        End If

        ItemsView.Refresh()

        Cursor.Current = Cursors.WaitCursor
        ItemsView.Refresh()

        AppState.ekz(12) = "Some values"

        If GetRadioSlot02.Checked = True Then
            AppState.ekz(20) = UCase(GetRadioSlot02.Text)
        Else
            AppState.ekz(20) = UCase(GetRadioSlot01.Text)
        End If

        AppState.ReportLabels(1) = LabWSource
        AppState.TableOptions(15) = 2

        ' ShowDialog blocks, so the cleanup below runs only after the table window closes.
        Dim v As New FormTabTables

        v.ShowDialog()

        AppState.ReportLabels(49) = String.Empty
        AppState.ReportLabels(50) = String.Empty

        Cursor.Current = Cursors.Default

        ' Each untick is suppressed one at a time through the flag.
        For Each li As ListViewItem In ItemsView.CheckedItems

            AppState.ItemCheckEnabled = False
            li.Checked = False

        Next
        ItemsView.Enabled = True
        AppState.ItemCheckEnabled = False

        ' EnableSelection unticks every item again under the same flag and leaves ItemCheckEnabled
        ' True.
        EnableSelection(Me, New System.EventArgs)

        ' Str gives the row count a leading space in the caption.
        GetGroupSlot03.Text = AppState.Messages(601) + " [Meta] " + Str(DataGrid.Rows.Count) + " ]"

    End Sub
End Class
