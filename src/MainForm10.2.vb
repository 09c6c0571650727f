' Owner-draws the items of two combo boxes and dispatches the choice committed in a third. The two
' DrawItem handlers follow the same drawing sequence. Each picks a marker color by comparing the
' item's text with upper-cased captions, then paints the background, a colored square, bold
' 8-point text beside it and finally the focus rectangle. HandleActionClick routes on cv.emn and
' CategoryCombo.Text. Many of its branches set members of cv just before a modal form is shown,
' then reset or inspect them once ShowDialog returns.
Option Strict Off
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Linq

Partial Friend NotInheritable Class MainForm10
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Paints only while cv.emn is 5. With any other value the handler returns without drawing the
    ''' item, and with emn 5 it also waits for ReportShown.
    ''' </summary>
    Private Sub DrawListItemHighlight(ByVal sender As Object, _
                        ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles FilterComboBox.DrawItem

        ' And does not short-circuit, so ReportShown is read even when emn is not 5. The guard
        ' leaves items unpainted until the report is shown.
        If cv.emn = 5 And Not ReportShown Then Return

        ' Non colorare nessuna riga:
        If e.Index < 0 Then Return

        If cv.emn = 5 Then
            ' The item is read twice: through CStr for drawing and through ToString for matching.
            ' The tests below are exact string equality against upper-cased captions, so an item
            ' only matches if it is stored in upper case.
            Dim itemText As String = CStr(FilterComboBox.Items((e.Index)))
            Dim itemColor As Color = Nothing
            Dim itemValue As String = FilterComboBox.Items((e.Index)).ToString
            Dim fontSize As Single
            Dim family As FontFamily
            ' Only the first two captions get OrangeRed. Every later branch, including Else,
            ' yields CornflowerBlue, and all branches use the same 8-point generic sans-serif
            ' family.
            If itemValue = UCase(cv.Messages(1009) & w.awk(858426080)) Then
                fontSize = 8 : itemColor = Color.OrangeRed : family = FontFamily.GenericSansSerif
            ElseIf itemValue = UCase(cv.Messages(315)) Then
                fontSize = 8 : itemColor = Color.OrangeRed : family = FontFamily.GenericSansSerif
            ElseIf itemValue = UCase(cv.Messages(1013)) Then
                fontSize = 8 : itemColor = Color.CornflowerBlue : family = FontFamily.GenericSansSerif
            ElseIf itemValue = UCase(w.awk(858426093)) Then
                fontSize = 8 : itemColor = Color.CornflowerBlue : family = FontFamily.GenericSansSerif
            ElseIf itemValue = UCase(StatusText) Then
                fontSize = 8 : itemColor = Color.CornflowerBlue : family = FontFamily.GenericSansSerif
            ElseIf itemValue = UCase(cv.Messages(672) & w.awk(858426048) & cv.Messages(1427)) Then
                fontSize = 8 : itemColor = Color.CornflowerBlue : family = FontFamily.GenericSansSerif
            ElseIf itemValue = UCase(cv.Messages(1654)) Then
                fontSize = 8 : itemColor = Color.CornflowerBlue : family = FontFamily.GenericSansSerif

            Else
                fontSize = 8 : itemColor = Color.CornflowerBlue : family = FontFamily.GenericSansSerif
            End If

            ' Inizio routine che disegna sfondo e Testo:

            e.DrawBackground()

            ' DrawBackground has already run, so the marker and the text paint over the selection
            ' highlight. For an item 16 px high whose top is 32, the marker covers x 2, y 34,
            ' width 16, height 12.
            Dim markerRect As New Rectangle(2, (e.Bounds.Top + 2), e.Bounds.Height, e.Bounds.Height - 4)
            ' The brush and the font are created for each item and disposed by Using when each
            ' block ends.
            Using markerBrush As New SolidBrush(itemColor)
                e.Graphics.FillRectangle(markerBrush, markerRect)
            End Using
            Using itemFont As New Font(family, fontSize, System.Drawing.FontStyle.Bold)
                ' Text starts after the marker plus a 5 px gap. With Bounds.X 0 and a 16 px marker
                ' it begins at x 21.
                e.Graphics.DrawString(itemText, itemFont, Brushes.Black, New RectangleF((e.Bounds.X + markerRect.Width + 5), e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
            End Using

            ' The focus rectangle is drawn last so it sits on top of the marker and the text.
            e.DrawFocusRectangle()

            ' Fine routine di disegno:

        End If

    End Sub

    ' COLORAZIONEDEL TESTO NELLA COMBO SORT:
    Private Sub DrawListItemStatus(ByVal sender As Object, _
                         ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles SortCombo.DrawItem


        ' Non colorare nessuna riga:
        If e.Index < 0 Then Return

        ' colorazione della combo sorting:
        If cv.emn = 3 Then
            ' Same drawing sequence as the filter combo, but active only when cv.emn is 3. Six
            ' captions, ButtonCaption among them, get OrangeRed and everything else gets
            ' CornflowerBlue.
            Dim itemText As String = CStr(SortCombo.Items((e.Index)))
            Dim itemColor As Color = Nothing
            Dim itemValue As String = SortCombo.Items((e.Index)).ToString
            Dim fontSize As Single
            Dim family As FontFamily
            If itemValue = UCase(_labels(1)) Then
                fontSize = 8 : itemColor = Color.OrangeRed : family = FontFamily.GenericSansSerif
            ElseIf itemValue = UCase(_labels(2)) Then
                fontSize = 8 : itemColor = Color.OrangeRed : family = FontFamily.GenericSansSerif
            ElseIf itemValue = UCase(ButtonCaption) Then
                fontSize = 8 : itemColor = Color.OrangeRed : family = FontFamily.GenericSansSerif
            ElseIf itemValue = UCase(_labels(13)) Then
                fontSize = 8 : itemColor = Color.OrangeRed : family = FontFamily.GenericSansSerif
            ElseIf itemValue = UCase(_labels(9)) Then
                fontSize = 8 : itemColor = Color.OrangeRed : family = FontFamily.GenericSansSerif
            ElseIf itemValue = UCase(_labels(16)) Then
                fontSize = 8 : itemColor = Color.OrangeRed : family = FontFamily.GenericSansSerif

            Else
                fontSize = 8 : itemColor = Color.CornflowerBlue : family = FontFamily.GenericSansSerif
            End If

            ' Esclude la colorazione di: cancella voci con TypeBox vuoti:
            If cv.gle(w.awk(858426062)) = False Then
                ' This override runs after the color chain. When gle returns False, the _labels(9)
                ' item turns Gray even though the chain just made it OrangeRed.
                If SortCombo.Items((e.Index)).ToString = UCase(_labels(9)) Then
                    fontSize = 8 : itemColor = Color.Gray : family = FontFamily.GenericSansSerif
                End If
            End If

            ' Inizio routine che disegna sfondo e Testo:

            e.DrawBackground()

            Dim markerRect As New Rectangle(2, (e.Bounds.Top + 2), e.Bounds.Height, e.Bounds.Height - 4)
            Using markerBrush As New SolidBrush(itemColor)
                e.Graphics.FillRectangle(markerBrush, markerRect)
            End Using
            Using itemFont As New Font(family, fontSize, System.Drawing.FontStyle.Bold)
                e.Graphics.DrawString(itemText, itemFont, Brushes.Black, New RectangleF((e.Bounds.X + markerRect.Width + 5), e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
            End Using

            e.DrawFocusRectangle()

            ' Fine routine di disegno:

        End If

    End Sub

    ''' <summary>
    ''' Handles SelectionChangeCommitted, which WinForms raises for a user's choice. Assigning
    ''' CategoryCombo.Text in code, as the chart branch does, does not raise it again.
    ''' </summary>
    Private Sub HandleActionClick(ByVal sender As Object, _
                        ByVal e As System.EventArgs) Handles CategoryCombo.SelectionChangeCommitted

        ' When DialogsEnabled is False the click does nothing, and the cursor is left unchanged.
        If cv.DialogsEnabled = False Then Return
        ' Set before any branching. The labels(11) branch and the end of the Select Case path are
        ' where Cursors.Default is set again.
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' The four emn 3 tests come first. An emn 3 selection that matches none of them skips the
        ' emn 2 test and reaches the final Else and its Select Case.
        If cv.emn = 3 And CategoryCombo.Text = UCase(_labels(11)) Then
            ' ScaleAmounts runs only when gle reports False for its key, and it runs before
            ' ekz(12) and ClusterCount are saved.
            If cv.gle(w.awk(858426018)) = False Then Call ScaleAmounts()

            ' ekz(12) and ClusterCount are changed only while the modal chart form is open. They are
            ' restored once ShowDialog returns.
            Dim savedEntry As String = cv.ekz(12)
            Dim savedCount As Integer = cv.ClusterCount

            ' avvia modulo per grafici di occorrenze:
            cv.ekz(12) = w.awk(858426035)
            cv.ProbePath = w.awk(858425990)
            cv.ProbeLength = 0
            cv.erq(cv.ProbePath, cv.ProbeLength)
            ' The whole probed length is copied, as ClusterCount is an Integer.
            cv.ClusterCount = CInt(cv.ProbeLength)

            ' ProbeLength is reset once it has been copied into ClusterCount, so a later probe starts from
            ' zero.
            cv.ProbeLength = 0
            Dim chartsForm As FormTabCharts
            chartsForm = New FormTabCharts

            chartsForm.ShowDialog()

            cv.ekz(12) = savedEntry
            cv.ClusterCount = CShort(savedCount)

            ' Puts the combo back on the Messages(1309) caption once the charts form closes.
            ' Because only user commits raise this event, this does not run the Messages(1309)
            ' branch below.
            Me.CategoryCombo.Text = cv.Messages(1309)
            Cursor.Current = System.Windows.Forms.Cursors.Default

        ElseIf cv.emn = 3 And CategoryCombo.Text = (cv.Messages(1309)) Then
            cv.ekz(20) = String.Empty
            cv.ProbePath = w.awk(858426728)
            ' ClusterCount gets the row count of the glf table and elp gets 335 just before
            ' OptionsDialog2 is shown. Afterwards, ReadMode and ekz(19) select the outcome.
            Dim dataTable As DataTable = cv.glf(cv.ProbePath)
            cv.ClusterCount = CShort(dataTable.Rows.Count)
            cv.elp = 335
            ' Recupera il nome del file di dati da cui prende la variabile selezionata:
            Dim optionsDialog As New OptionsDialog2
            optionsDialog.ShowDialog()

            ' When the dialog leaves ReadMode at 3, the action ends with elp and ClusterCount cleared and
            ' nothing is built.
            If cv.ReadMode = 3 Then
                cv.elp = 0
                cv.ClusterCount = 0
            ElseIf cv.ekz(19) <> String.Empty Then
                ' A non-empty ekz(19) leads to RunSammonMapping. An empty one sets LemmiNormalized
                ' and ekz(7), then calls BuildPlot. SpacerPanel is shown in both of these cases
                ' but not when ReadMode is 3.
                RunSammonMapping()
                Me.SpacerPanel.Visible = True

            Else
                cv.ClusterCount = 0
                cv.elp = 0
                cv.LemmiNormalized = True
                cv.ekz(7) = w.awk(858395886)
                BuildPlot()
                Me.SpacerPanel.Visible = True

            End If


        ElseIf cv.emn = 3 And CategoryCombo.Text = UCase(_labels(7)) Then

            ' Controlla se c'e' una biliografia attiva:
            cv.ProbePath = w.awk(858426660)
            cv.ProbeLength = 0
            cv.erq(cv.ProbePath, cv.ProbeLength)
            Dim isNoBibl As Boolean = False
            ' A probed length of 550 or less goes straight to RebuildTables(True) without showing
            ' any dialog. For example, 550 takes this path and 551 goes on to the project dialog
            ' with elp 332.
            If cv.ProbeLength <= 550 Then
                isNoBibl = True
                cv.ProbeLength = 0
                ReportBuilder.RebuildTables(isNoBibl)
            Else
                cv.ekz(20) = String.Empty
                cv.ProbePath = w.awk(858426728)
                Dim projectTable As DataTable = cv.glf(cv.ProbePath)
                'STABILISCE IL PROGETTO AL QUALE CONSEGNARE: crea nuovo o aggiunta ad uno esistente:
                cv.ClusterCount = CShort(projectTable.Rows.Count)
                cv.elp = 332
                ' Recupera il nome del file di dati da cui prende la variabile selezionata:
                Dim optionsDialog As New OptionsDialog2
                optionsDialog.ShowDialog()
                If cv.ReadMode = 3 Then
                    cv.elp = 0
                    cv.ClusterCount = 0
                Else
                    If cv.ekz(19) <> String.Empty Then
                        cv.ClusterCount = 0
                        isNoBibl = False
                        cv.ProbePath = w.awk(858426636) & cv.ekz(19) & w.awk(858426831)
                        Dim biblioTable As DataTable = cv.glf(cv.ProbePath)
                        ' Takes the first two characters of the first row's first cell, and elp
                        ' becomes their value minus one. A cell starting "12" gives Val 12 and elp
                        ' 11, while a non-numeric prefix gives Val 0 and elp -1.
                        Dim yearPrefix As String = Microsoft.VisualBasic.Left(CStr(biblioTable.Rows(0)(0)), 2)
                        cv.elp = CShort(Val(yearPrefix))
                        cv.elp = cv.elp - 1
                        ' ekz(19) is emptied after use, so it is blank the next time a dialog
                        ' outcome is checked.
                        cv.ekz(19) = String.Empty
                    Else
                        cv.ClusterCount = 0
                        isNoBibl = True
                    End If
                    ' RebuildTables runs whether or not a bibliography was chosen, with isNoBibl
                    ' telling which. Only ReadMode 3 skips it.
                    ReportBuilder.RebuildTables(isNoBibl)
                End If
            End If

        ElseIf cv.emn = 3 And CategoryCombo.Text = UCase(_labels(10)) Then
            ' recupera dati da bibliografia Base:

            ' Controlla se c'e' una biliografia attiva:
            cv.ProbePath = w.awk(858426660)
            cv.ProbeLength = 0
            ' The probed length is not tested in this branch, which always continues to the
            ' project dialog with elp 333.
            cv.erq(cv.ProbePath, cv.ProbeLength)
            ' NON SERVE COME CONDIZIONE PERCHE VIENE RICHIESTO IL NUOVO PROGETTO IN ogni CASO
            Dim isNoBibl As Boolean = False
            cv.ekz(20) = String.Empty
            cv.ProbePath = w.awk(858426728)
            Dim projectTable As DataTable = cv.glf(cv.ProbePath)
            'STABILISCE IL PROGETTO AL QUALE CONSEGNARE: crea nuovo o aggiunta ad uno esistente:
            cv.ClusterCount = CShort(projectTable.Rows.Count)
            cv.elp = 333
            ' Recupera il nome del file di dati da cui prende la variabile selezionata:
            Dim optionsDialog As New OptionsDialog2
            optionsDialog.ShowDialog()
            If cv.ReadMode = 3 Then
                cv.elp = 0
                cv.ClusterCount = 0
            Else
                If cv.ekz(19) <> String.Empty Then
                    cv.ClusterCount = 0
                    isNoBibl = False
                    cv.ProbePath = w.awk(858426636) & cv.ekz(19) & w.awk(858426831)
                    Dim biblioTable As DataTable = cv.glf(cv.ProbePath)
                    Dim yearPrefix As String = Microsoft.VisualBasic.Left(CStr(biblioTable.Rows(0)(0)), 2)
                    cv.elp = CShort(Val(yearPrefix))
                    cv.elp = cv.elp - 1
                    cv.ekz(19) = String.Empty
                Else
                    cv.ClusterCount = 0
                    isNoBibl = True
                End If
                ' Same flow after the dialog as the labels(7) branch, but it ends in ExportReport
                ' instead of RebuildTables.
                ReportBuilder.ExportReport(isNoBibl)
            End If

        ElseIf cv.emn = 2 Then
            ' In emn 2 nothing happens unless at least one of the two button captions is
            ' non-empty. Or evaluates both sides.
            If NewButton.Text <> String.Empty Or DeleteButton2.Text <> String.Empty Then

                If CategoryCombo.Text = w.awk(858426836) Then

                    ' The graph is built first only while PrimaryChart is hidden.
                    If PrimaryChart.Visible = False Then Call BuildGraph2()

                    ' visualizza le info relative a Framework e items/multi TextBox:
                    cv.ekz(30) = Me.NewButton.Text
                    ' The two captions stay in ekz(30) and ekz(31) only while the modal frmDualBar
                    ' is open and are cleared once it closes.
                    cv.ekz(31) = Me.DeleteButton2.Text
                    Dim dualBarForm As frmDualBar
                    dualBarForm = New frmDualBar
                    dualBarForm.ShowDialog()
                    cv.ekz(30) = String.Empty
                    cv.ekz(31) = String.Empty

                ElseIf CategoryCombo.Text = cv.Messages(595) Then
                    ' submenu di Cluster con THEME
                    Call LoadGraphData()

                Else
                    Call BuildGraph2()

                End If
            End If

        Else


            ' Cases are tested top to bottom and the first match wins. UCase(SortCombo.Text) is
            ' computed at selection time, so if it equals a later caption, that later case is
            ' never reached.
            Select Case CategoryCombo.Text

                Case cv.Messages(363)
                    _chartType = 1
                    LoadChartData()

                Case cv.Messages(363) & w.awk(858426793)
                    ' Lista EN, per cataloghi:
                    Call ExportRowsToFile()
                    ' This Return skips the cursor reset at the end of the method.
                    Return

                Case UCase(SortCombo.Text)
                    _chartType = 2
                    ReloadChart()

                Case UCase(cv.Messages(322))
                    _chartType = 3
                    ReloadChart()

                Case UCase(cv.Messages(796))
                    _loadStage = 1
                    RenderChart()

                Case UCase(cv.Messages(890))
                    _loadStage = 2
                    RenderChart()
                Case UCase(w.awk(858425909))
                    ' The BuildGraph and ExportToFile cases all call erw with the same key first.
                    ' The two BuildGraph cases differ only in SortAscending.
                    cv.erw(w.awk(858426811))
                    cv.SortAscending = True
                    Call BuildGraph()

                Case UCase(w.awk(858425867))
                    cv.erw(w.awk(858426811))
                    cv.SortAscending = True
                    Call ExportToFile()

                Case _labels(15)
                    cv.erw(w.awk(858426811))
                    cv.SortAscending = False
                    Call BuildGraph()

                Case cv.Messages(1309)
                    ' This case and the next one do their work only when cv.emn is 1. Otherwise
                    ' they reach the cursor reset without any other action.
                    If cv.emn = 1 Then
                        cv.erw(w.awk(858405609))
                        cv.ProbePath = w.awk(858426761)
                        cv.ProbeLength = 0
                        cv.ern(cv.ProbePath, cv.ProbeLength)

                        ' A count below 50 stops the action with a message that shows the number.
                        ' Str puts a leading space before a non-negative value, so 42 appears as "
                        ' 42" between the two message parts.
                        If cv.ProbeLength < 50 Then
                            MsgBox(w.awk(858426481) & Str(cv.ProbeLength) & w.awk(858426418), MsgBoxStyle.OkOnly, Nothing)
                            Return
                        End If

                        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


                        ' UseMap records which of the two variants last ran. Picking the other
                        ' variant calls erw first. RunAnalysis runs only when gle reports False,
                        ' and UseMap is updated just before it.
                        If cv.UseMap Then cv.erw(w.awk(858426429))
                        ' In a single-line If, statements joined by a colon all belong to Then, so
                        ' both the UseMap assignment and RunAnalysis depend on gle.
                        ' RefreshResultsGrid runs either way.
                        If cv.gle(w.awk(858426429)) = False Then cv.UseMap = False : ReportBuilder.RunAnalysis()
                        RefreshResultsGrid()

                        Cursor.Current = System.Windows.Forms.Cursors.Default

                    End If

                Case w.awk(858405485)
                    If cv.emn = 1 Then
                        cv.erw(w.awk(858405609))
                        cv.ProbePath = w.awk(858426761)
                        cv.ProbeLength = 0
                        cv.ern(cv.ProbePath, cv.ProbeLength)

                        If cv.ProbeLength < 50 Then
                            MsgBox(w.awk(858426481) & Str(cv.ProbeLength) & w.awk(858426418), MsgBoxStyle.OkOnly, Nothing)
                            Return
                        End If

                        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                        ' This branch mirrors the one above with UseMap inverted.
                        If Not cv.UseMap Then cv.erw(w.awk(858426429))
                        If cv.gle(w.awk(858426429)) = False Then cv.UseMap = True : ReportBuilder.RunAnalysis()
                        RefreshResultsGrid()

                        Cursor.Current = System.Windows.Forms.Cursors.Default

                    End If

                ' Any unmatched caption is handled like Messages(363): chart type 1 followed by
                ' LoadChartData.
                Case Else
                    _chartType = 1
                    LoadChartData()


            End Select

            Cursor.Current = System.Windows.Forms.Cursors.Default
        End If


    End Sub

End Class
