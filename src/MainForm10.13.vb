' Fills the results grid and routes chart clicks for MainForm10. RefreshResultsGrid builds a term
' similarity matrix from two pair tables and packs it for Calculator.ComputeFactors. When no data
' exists under its key, it exports a four-factor table; it then always binds a stored table to
' RecordsGrid. ShowFormattedGrid binds another stored table the same way. OnCustomMenuClick and
' OnHotSpotClick branch on AppState.ViewMode, the combo text and the menu indexes, and pass
' selections through AppState.ekz slots to plot, graph and dialog routines. ActionCode is set to
' 88 before a BuildPlot or OnTitleEdit call and reset to 0 afterwards; after InputDialog, the
' follow-up step runs only when ReadMode is 622.
Option Explicit On
Imports Gigasoft.ProEssentials.Enums
Imports Gigasoft.ProEssentials
Imports Microsoft.Win32
Imports System.IO

Partial Friend NotInheritable Class MainForm10
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Point labels read by OnHotSpotClick at PointIndex + 1, so chart point 0 maps to slot 1 and
    ''' only points 0 to 499 fit the 501 slots (0 to 500); slot 0 is not read here.
    ''' </summary>
    Private _pointLabels(500) As String

    ''' <summary>
    ''' Builds the factor table only when DataExists reports nothing under the key, then loads a
    ''' stored table and binds it to RecordsGrid on every call. The build fills a square matrix from
    ''' two pair tables, packs its positive cells row by row and hands them to
    ''' Calculator.ComputeFactors for four factors. It then writes one row per term with that term's
    ''' label and its four rounded factor values.
    ''' </summary>
    Private Sub RefreshResultsGrid()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim colh As Long
        Dim collg As Long
        Dim x() As Integer
        Dim eigen() As Double
        Dim f(,) As Double
        Dim id As Integer
        Dim i As Integer
        Dim cats() As String
        Dim sim(,) As Double
        Dim AA As String
        Dim col As Integer
        Dim kk As Integer

        Dim value() As Integer
        Dim valuel() As Double
        Dim ta() As Single
        Dim tr() As Single
        Dim rowtot() As Single
        Dim k As Long
        Dim columns As Integer
        Dim tc As Long
        Dim righe As Integer
        Dim larg As Integer


        'costruisce macro 0/1 per indicare cooccorrenze forti vs deboli
        '======================================================
        AA = StringTable2.GetString(858431740)
        ' Everything up to the matching End If is skipped when data already exists under this key;
        ' the same key is cleared and then written by ExportTableToFile at the end of the block.
        If Not AppState.DataExists(AA) Then
            '---appoggio in data.bin
            AppState.ProbePath = (StringTable2.GetString(858447756))
            AppState.ProbeLength = (0)
            ' larg, the number of terms, is taken from ProbeLength after ReadProbe; terms are then
            ' addressed 1 to larg.
            AppState.ReadProbe(AppState.ProbePath, AppState.ProbeLength)


            larg = CInt(AppState.ProbeLength)


            ' Bounds are 0 to larg in both dimensions, so row and column 0 stay unused and terms
            ' keep their 1-based numbers. Each term's value with itself is fixed at 1000, so every
            ' row has at least one positive cell unless a table row overwrites its diagonal.
            sim = New Double(larg, larg) {}
            For _rowIndex = 1 To larg
                For _columnIndex = 1 To larg
                    If _rowIndex = _columnIndex Then sim(_rowIndex, _columnIndex) = 1000
                Next
            Next

            'legge file binario thesbinarytmp.dbt
            'contenete coppia di termini forti: t1 t2
            '======================================================
            AppState.ProbeLength = (0)
            AppState.ProbePath = (StringTable2.GetString(858447449))
            ' Each row supplies two term numbers and a value in its first three columns, which
            ' index and fill one matrix cell.
            Dim dtassocstr As DataTable = AppState.LoadTable(AppState.ProbePath)
            For _rowIndex = 0 To dtassocstr.Rows.Count - 1
                ' The cell gets (1 - value) * 1000: a value of 0.25 stores 750, and a value of 1
                ' stores 0, which later counts as no link.
                sim(CInt(dtassocstr.Rows(_rowIndex)(0)), CInt(dtassocstr.Rows(_rowIndex)(1))) = (1 - dtassocstr.Rows(_rowIndex)(2)) * 1000
            Next

            AppState.ProbePath = (StringTable2.GetString(858447603))
            ' This table is applied after the first one, so for a pair present in both, its value
            ' overwrites the earlier one; the same (1 - value) * 1000 scaling holds.
            Dim dtassocdeb As DataTable = AppState.LoadTable(AppState.ProbePath)
            For _rowIndex = 0 To dtassocdeb.Rows.Count - 1
                sim(CInt(dtassocdeb.Rows(_rowIndex)(0)), CInt(dtassocdeb.Rows(_rowIndex)(1))) = (1 - dtassocdeb.Rows(_rowIndex)(2)) * 1000
            Next


            'costruisce macro 0/1 per address
            '======================================================
            col = 4
            kk = 4
            ' k counts every non-zero cell over terms 1 to larg and sizes the packed arrays below.
            k = 0
            For i = 1 To larg
                For id = 1 To larg
                    If (sim(i, id) <> 0) Then k += 1
                Next
            Next
            'legge file temporaneo Thesaxtmp.dbt
            '======================================================
            ReDim ta(k)
            ReDim tr(k)
            ' rowtot holds, for each term row, the 1-based position of its first stored cell, plus
            ' one slot at larg + 1 for the end marker.
            ReDim rowtot(larg + 1)
            FileClose(2)
            colh = 0
            collg = 0
            tc = 0
            ' Walks the matrix row by row and column by column, appending each positive cell: ta
            ' keeps its column number and tr its value, both indexed 1-based by tc. A row whose
            ' cells are all zero or negative keeps a rowtot of 0.
            For colh = 1 To larg
                For collg = 1 To larg
                    If (sim(colh, collg) > 0) Then
                        tc += 1
                        ' The start is written only while it is still 0, so only the first
                        ' positive cell of a row sets it.
                        If (rowtot(colh) = 0) Then rowtot(colh) = tc
                        If (rowtot(colh) = 0) Then
                            rowtot(colh) = rowtot(colh)
                        End If
                        ta(tc) = collg
                        tr(tc) = CSng(sim(colh, collg))
                    End If
                Next
            Next
            ' End marker, one past the last stored cell, so the cells of term n run from rowtot(n)
            ' to rowtot(n + 1) - 1.
            rowtot(larg + 1) = (tc + 1)

            'riempie matrici x e f in ordine Y
            '================================
            AppState.FactorCount = (col)
            ReDim value(larg)
            ReDim x(0 To k - 1)
            ReDim valuel(0 To k - 1)
            righe = 0
            ' Shifts the packed cells to 0-based form. With larg = 2 and cells (1,1)=1000,
            ' (1,2)=750 and (2,2)=1000, tc runs from 1 to 3 and rowtot is 1, 3, 4. That gives x =
            ' 0, 1, 1, valuel = 1000, 750, 1000 and value = 0, 2, 3. This is compressed sparse row
            ' layout, where value(larg) is the cell count.
            For _rowIndex = 0 To k - 1
                x(_rowIndex) = CInt(ta(_rowIndex + 1) - 1)
                'f(i,k)in ordine Y
                valuel(_rowIndex) = tr(_rowIndex + 1)
            Next
            For _rowIndex = 0 To larg
                value(_rowIndex) = CInt(rowtot(_rowIndex + 1) - 1)
            Next
            columns = larg
            ReDim eigen(0 To AppState.FactorCount)
            ReDim f(0 To AppState.FactorCount - 1, 0 To columns)
            ' Receives the term count as both rows and columns, the cell count and the three
            ' packed arrays; eigen and f are passed in pre-sized, and f is read afterwards as
            ' f(factor, term) with terms numbered from 0.
            Calculator.ComputeFactors(columns, columns, k, x, value, valuel, eigen, f)

            'caricare qui cats con hte labels
            AppState.ProbePath = (StringTable2.GetString(858447495))
            ' Labels are taken from the first column in row order, so row r labels term r + 1 of
            ' the matrix, matching column r of f.
            Dim dtcats As DataTable = AppState.LoadTable(AppState.ProbePath)
            ReDim cats(0 To larg)
            For _rowIndex = 0 To dtcats.Rows.Count - 1
                cats(_rowIndex) = (dtcats.Rows(_rowIndex)(0))
            Next _rowIndex

            AA = StringTable2.GetString(858431740)
            ' Data under the result key is cleared before the new table is exported under the same
            ' key.
            AppState.ClearData(AA)

            AppState.ProbePath = (StringTable2.GetString(858444097))
            AppState.ProbePath = StringTable2.GetString(858444061)

            AppState.ClearFile(AppState.ProbePath)


            'costruisce matrice dati
            '==================================
            Dim dataview As New System.Data.DataTable
            Dim row As System.Data.DataRow
            dataview.Columns.Add(StringTable2.GetString(858444171), Type.GetType(StringTable2.GetString(858415303)))
            dataview.Columns.Add(StringTable2.GetString(858444183), Type.GetType(StringTable2.GetString(858440778)))
            dataview.Columns.Add(StringTable2.GetString(858421684), Type.GetType(StringTable2.GetString(858440778)))
            dataview.Columns.Add(StringTable2.GetString(858421633), Type.GetType(StringTable2.GetString(858440778)))
            dataview.Columns.Add(StringTable2.GetString(858443875), Type.GetType(StringTable2.GetString(858440778)))
            Dim matrixview(columns, col - 1) As Double

            ' One row per term, for terms 0 to larg - 1. Each loading is rounded to 5 decimals, so
            ' 0.1234567 becomes 0.12346.
            For _columnIndex = 0 To columns - 1
                For _rowIndex = 0 To col - 1
                    matrixview(_columnIndex, _rowIndex) = Math.Round((f(_rowIndex, _columnIndex)), 5)
                Next
                row = dataview.NewRow
                row(StringTable2.GetString(858444171)) = cats(_columnIndex)
                row(StringTable2.GetString(858444183)) = matrixview(_columnIndex, 0)
                row(StringTable2.GetString(858421684)) = matrixview(_columnIndex, 1)
                row(StringTable2.GetString(858421633)) = matrixview(_columnIndex, 2)
                row(StringTable2.GetString(858443875)) = matrixview(_columnIndex, 3)
                dataview.Rows.Add(row)
            Next
            AA = StringTable2.GetString(858431740)
            AppState.ExportTableToFile(dataview, AA)
        End If


        '------------------------------------------------------------------------------
        '---CONTESTI ASSOCIAZIONE
        '------------------------------------------------------------------------------
        AppState.ProbePath = (StringTable2.GetString(858443884))
        ' This load runs on every call, whether or not the factor table was just rebuilt.
        Dim dssoc As DataTable = AppState.LoadTable(AppState.ProbePath)

        'reinizializzazione tabella
        '====================================
        RecordsGrid.DataSource = Nothing
        RecordsGrid.Rows.Clear()
        RecordsGrid.Refresh()
        PrimaryChart.Visible = False
        SpacerPanel.Visible = True

        'mostrare questa cosa sola==================
        RecordsGrid.DataSource = dssoc
        ' The width and alignment settings index columns 0 to 4, so the loaded table must have at
        ' least five columns; the four numeric columns are right-aligned.
        RecordsGrid.Columns(0).Width = 150
        RecordsGrid.Columns(1).Width = 100
        RecordsGrid.Columns(2).Width = 100
        RecordsGrid.Columns(3).Width = 100
        RecordsGrid.Columns(4).Width = 100
        RecordsGrid.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        RecordsGrid.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        RecordsGrid.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        RecordsGrid.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight


        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub
    ''' <summary>
    ''' Shows a second stored table in RecordsGrid, or shows a message box when no data exists under
    ''' its key. Column 2 is reformatted in place with Format before binding, so the grid displays
    ''' the formatted text.
    ''' </summary>
    Private Sub ShowFormattedGrid()
        Dim AA As String
        Dim dsvalenz As DataTable
        '------------------------------------------------------------------------------
        '---CONTESTI VALENZA
        '------------------------------------------------------------------------------
        AA = StringTable2.GetString(858426062)
        If Not AppState.DataExists(AA) Then
            MsgBox(StringTable2.GetString(858444017))
        Else
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            AppState.ProbePath = (StringTable2.GetString(858443906))
            dsvalenz = AppState.LoadTable(AppState.ProbePath)
            For _rowIndex = 0 To dsvalenz.Rows.Count - 1
                ' The formatted string is written back into the same cell, so column 2 must accept
                ' a string value.
                dsvalenz.Rows(_rowIndex)(2) = Format(dsvalenz.Rows(_rowIndex)(2), StringTable2.GetString(858392567))
            Next

            'reinizializzazione tabella
            '====================================
            RecordsGrid.DataSource = Nothing
            RecordsGrid.Rows.Clear()
            RecordsGrid.Refresh()
            PrimaryChart.Visible = False
            SpacerPanel.Visible = True

            'mostrare questa cosa sola==================


            RecordsGrid.DataSource = dsvalenz
            ' These settings index columns 0 to 2, so the table needs at least three columns.
            RecordsGrid.Columns(0).Width = 150
            RecordsGrid.Columns(1).Width = 50
            RecordsGrid.Columns(2).Width = 100
            RecordsGrid.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            RecordsGrid.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End If
    End Sub


    ''' <summary>
    ''' Reacts to a title change or to a forwarded point click. It does nothing in view modes 2 and
    ''' 3. Otherwise it may rerender the chart for two combo choices, and it goes further only when
    ''' ActionCode is 88.
    ''' </summary>
    Private Sub OnTitleEdit(ByVal e As Object, ByVal [as] As System.EventArgs)
        Dim co8 As String
        If AppState.ViewMode = 3 Then Exit Sub

        If AppState.ViewMode = 2 Then Exit Sub

        co8 = CategoryCombo.Text
        ' The combo text is compared with upper-cased message strings; only the first choice also
        ' resets _loadStage to 1 before rendering.
        Select Case co8
            Case UCase(AppState.Messages(796))
                Me._loadStage = 1
                Me.RenderChart()
            Case UCase(AppState.Messages(890))
                Me.RenderChart()
        End Select

        ' Without ActionCode 88 the method stops here, so an ordinary title edit only rerenders
        ' the chart.
        If AppState.ActionCode <> 88 Then
            Exit Sub
        End If

        ' There is nothing to do when the selected label already equals the chart title, ignoring
        ' case.
        If UCase(AppState.ekz(4)) = UCase(PrimaryChart.PeString.MainTitle) Then
            Exit Sub
        End If
        'seleziona
        If AppState.ekz(4) = String.Empty Then
            AppState.ekz(4) = UCase(PrimaryChart.PeString.MainTitle)
        Else
            Me.LoadData(AppState.ekz(4))
            UpdateChartView()
        End If

    End Sub

    ''' <summary>
    ''' Dispatches custom menu picks from either chart. The checks run in order and each matched
    ''' branch exits, so the view 3 combo matches are served before the menu range limits and before
    ''' the view 1, other-view and view 4 routing below. Branches that plot set ActionCode to 88
    ''' around BuildPlot and reset it to 0 afterwards.
    ''' </summary>
    Private Sub OnCustomMenuClick(ByVal e As Object, ByVal [as] As Gigasoft.ProEssentials.EventArg.CustomMenuEventArgs) Handles PrimaryChart.PeCustomMenu, SecondaryChart.PeCustomMenu
        Dim AA As String

        If [as].MenuIndex = 0 And AppState.ViewMode = 3 And CategoryCombo.Text = AppState.Messages(1309) Then


            If [as].SubmenuIndex = 1 Then
                '--detail relazione contentTA
                AppState.DetailFlag = True
                AppState.ActionCode = 88
                Me.BuildPlot()
            Else
                '--detail relazione contexts
                AppState.DetailFlag = False
                AppState.ActionCode = 88
                Me.BuildPlot()
            End If
            AppState.ActionCode = 0
            Exit Sub
        End If
        If [as].MenuIndex = 1 And AppState.ViewMode = 3 And CategoryCombo.Text = AppState.Messages(1309) Then
            If [as].SubmenuIndex >= 1 Then
                '--detail elements of exstracted contexts

                AppState.ekz(11) = StringTable2.GetString(858444732)
                ' SubmenuIndex picks the file name directly, so submenu n reads _fileNames(n).
                AppState.ekz(4) = Me._fileNames([as].SubmenuIndex)

                AppState.ekz(8) = StringTable2.GetString(858444732)
                AppState.ekz(10) = AppState.ekz(4)
                ' An empty name stops before the dialog and leaves ActionCode as it was.
                If AppState.ekz(10) = String.Empty Then
                    Exit Sub
                Else
                    Dim bx As New InputDialog
                    bx.ShowDialog()

                    ' After the modal InputDialog closes, ReadMode 622 is the only result that
                    ' plots, and ReadMode is reset to 0 before plotting.
                    If AppState.ReadMode = 622 Then
                        AppState.ActionCode = 88
                        AppState.ReadMode = 0
                        BuildPlot()
                    Else
                        Exit Sub
                    End If

                End If
                AppState.ActionCode = 0
            End If
            Exit Sub

        End If

        If [as].MenuIndex = 2 And AppState.ViewMode = 3 And CategoryCombo.Text = AppState.Messages(1309) Then


            If [as].SubmenuIndex = 1 Then
                '--equivalence classes
                AppState.ekz(7) = StringTable2.GetString(858391784)
                AppState.DetailFlag = False
                AppState.ActionCode = 88
                Me.BuildPlot()
            Else
                '--co.occurences
                AppState.ekz(7) = StringTable2.GetString(858395886)
                AppState.ActionCode = 88
                Me.BuildPlot()
            End If
            AppState.ActionCode = 0

            Exit Sub
        End If

        '---relabel clusters
        If [as].MenuIndex = 0 And AppState.ViewMode = 2 Then
            If [as].SubmenuIndex = 1 Then
                ApplySearchFilter()
            Else
                AA = StringTable2.GetString(858405609)
                AppState.ClearData(AA)
                BuildGraph2()
            End If
            Exit Sub
        End If

        ' The combo matches either a fixed string or _labels(15); the same test guards the next
        ' two branches.
        If [as].MenuIndex = 0 And AppState.ViewMode = 3 And (CategoryCombo.Text = StringTable2.GetString(858425909) Or CategoryCombo.Text = _labels(15)) Then

            If [as].SubmenuIndex = 1 Then
                '--identificativi originali
                AppState.ekz(11) = StringTable2.GetString(858391784)
                BuildGraph()
            Else

                AppState.ekz(11) = StringTable2.GetString(858395886)
                BuildGraph()
                '---new numbers
            End If
            Exit Sub
        End If

        If [as].MenuIndex = 1 And AppState.ViewMode = 3 And (CategoryCombo.Text = StringTable2.GetString(858425909) Or CategoryCombo.Text = _labels(15)) Then
            If [as].SubmenuIndex = 1 Then
                '--show records
                Me.CheckSelectionAndShowDialog()
            Else

                AA = StringTable2.GetString(858405609)
                ' This clears the same key as the view 2 branch above before BuildGraph runs.
                AppState.ClearData(AA)
                Me.BuildGraph()
                '---new numbers
            End If
            Exit Sub
        End If

        If [as].MenuIndex = 2 And AppState.ViewMode = 3 And (CategoryCombo.Text = StringTable2.GetString(858425909) Or CategoryCombo.Text = _labels(15)) Then

            If [as].SubmenuIndex = 1 Then
                '--assigned contexts
                AppState.ekz(7) = StringTable2.GetString(858391784)
                BuildGraph()
            Else
                '--co.occurences
                AppState.ekz(7) = StringTable2.GetString(858395886)
                BuildGraph()
            End If
            Exit Sub
        End If

        ' Menu limits: indexes up to 4 are handled when AnalysisType is 1 and up to 2 otherwise;
        ' higher indexes do nothing.
        If [as].MenuIndex > 4 And AppState.AnalysisType = 1 Then
            Exit Sub
        End If
        If [as].MenuIndex > 2 And AppState.AnalysisType <> 1 Then
            Exit Sub
        End If

        If AppState.ViewMode = 1 And [as].MenuIndex = 0 And CategoryCombo.Text = AppState.Messages(1309) Then
            Me.ShowRecordDialog()
            Exit Sub
        End If

        '==================================================
        '        CAMBIARE MENU ITEMS IN POPUP SE NECESSARIO
        '=================================================
        If Not (AppState.ViewMode = 4) Then
            If [as].MenuIndex = 0 Then
                '--  set identifications
                AppState.ekz(8) = _itemLabels([as].SubmenuIndex)
                Me.ConfirmCurrentAction()
            End If
            If [as].MenuIndex = 1 Then
                '--  active variables
                AppState.ProbePath = StringTable2.GetString(858433443)
                AppState.ProbeLength = 0
                AppState.ReadProbe(AppState.ProbePath, AppState.ProbeLength)
                Me.PageOffset = CInt(AppState.ProbeLength)
                ' The probe length offsets the submenu into the label list. An offset of 10 with
                ' submenu 1 reads _itemLabels(11).
                AppState.ekz(8) = _itemLabels(Me.PageOffset + [as].SubmenuIndex)
                Me.ConfirmCurrentActionAlt()

            End If
            If [as].MenuIndex = 2 Then

                ' Both choices clear stored files and record the choice in EigenOptions(1), as 1
                ' or 2, before LoadChartData redraws; the second choice clears more keys and
                ' files.
                If [as].SubmenuIndex = 1 Then
                    'scelta tipo eigen  tondi-quadri
                    AppState.ProbePath = StringTable2.GetString(858444680)
                    AppState.ClearFile(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858444344)
                    AppState.ClearFile(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858444462)
                    AppState.ClearFile(AppState.ProbePath)
                    AppState.EigenOptions(1) = 1
                Else
                    'piccoli-grandi
                    AA = StringTable2.GetString(858445151)
                    AppState.ClearData(AA)
                    AppState.ProbePath = StringTable2.GetString(858445097)
                    AppState.ClearFile(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858445085)
                    AppState.ClearFile(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.GetString(858445199)
                    AppState.ClearFile(AppState.ProbePath)
                    AA = StringTable2.GetString(858418200)
                    AppState.ClearData(AA)
                    AppState.ProbePath = StringTable2.GetString(858444924)
                    AppState.ClearFile(AppState.ProbePath)
                    AA = StringTable2.GetString(858445151)
                    AppState.ClearData(AA)
                    AppState.EigenOptions(1) = 2
                End If
                Me.LoadChartData()
            End If
        Else
            ' PlotKind follows submenus 1 to 3; any other submenu keeps the previous kind but
            ' still reloads the graph.
            If [as].MenuIndex = 4 And AppState.CooccurrenceMode = 1 Then
                If [as].SubmenuIndex = 1 Then
                    AppState.PlotKind = 1
                Else
                    If [as].SubmenuIndex = 2 Then
                        AppState.PlotKind = 2

                    Else
                        If [as].SubmenuIndex = 3 Then
                            AppState.PlotKind = 3
                        End If
                    End If
                End If
                Me.LoadGraph()
            Else
                If [as].MenuIndex = 2 And AppState.AnalysisType = 1 Then
                    If [as].SubmenuIndex = 1 Then
                        '--detail
                        AppState.ekz(7) = StringTable2.GetString(858391784)
                        Me.LoadGraph()
                    Else
                        '--riden
                        AppState.ekz(7) = StringTable2.GetString(858395886)
                        Me.LoadGraph()
                    End If
                Else
                    If [as].MenuIndex = 3 And AppState.AnalysisType = 1 Then
                        '-detail unzipped 
                        If [as].SubmenuIndex = 1 Then
                            AppState.ShowUnzipped = True
                            Me.LoadGraph()
                            '---qui occorre ritriangolare prima di un refresh 
                            PrimaryChart.Refresh()
                        Else
                            '--data.dbt
                            AppState.ShowUnzipped = False
                            Me.LoadGraph()
                            '---qui occorre ritriangolare prima di un refresh 
                            PrimaryChart.Refresh()
                        End If
                    Else
                        'multidimensional scaling 
                        If [as].MenuIndex = 0 And Not (Strings.Left(PrimaryChart.PeString.MainTitle, 2) = StringTable2.GetString(858444820)) Then
                            'origlable
                            If [as].SubmenuIndex = 1 Then
                                AppState.ekz(11) = StringTable2.GetString(858391784)
                                AppState.ekz(7) = StringTable2.GetString(858395886)
                                Me.LoadGraph()
                            Else
                                'number
                                AppState.ekz(11) = StringTable2.GetString(858395886)
                                AppState.ekz(7) = StringTable2.GetString(858395886)
                                Me.LoadGraph()
                            End If
                        End If
                        If [as].MenuIndex = 0 And Strings.Left(PrimaryChart.PeString.MainTitle, 2) = StringTable2.GetString(858444820) Then
                            'origlable
                            If [as].SubmenuIndex = 1 Then
                                AppState.ekz(11) = StringTable2.GetString(858391784)
                                AppState.ekz(7) = StringTable2.GetString(858395886)
                                Me.BuildChart2()
                            Else
                                'number
                                AppState.ekz(11) = StringTable2.GetString(858395886)
                                AppState.ekz(7) = StringTable2.GetString(858395886)
                                Me.BuildChart2()
                            End If
                        End If
                        ' Only submenu 1 opens the settings dialog; any other submenu returns.
                        If [as].MenuIndex = 1 Then

                            If [as].SubmenuIndex = 1 Then
                                'display dissimilarity.dbt
                                ShowSettingsDialog()
                            Else
                                Exit Sub
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' DialogMode is 22 only while the shared dialog is open and goes back to 0 after it closes;
    ''' GraphMode 3 is set before the graph reloads.
    ''' </summary>
    Private Sub ShowSettingsDialog()

        AppState.DialogMode = 22
        FormHost.Forms.DialogForm.ShowDialog()
        AppState.GraphMode = 3
        AppState.DialogMode = 0

        LoadGraph()

    End Sub

    ''' <summary>
    ''' Follows the same open-then-reset pattern as ShowSettingsDialog but with mode 51, and its
    ''' follow-up step is RunSammonMapping instead of LoadGraph.
    ''' </summary>
    Private Sub ShowRecordDialog()
        'dissimilarity dbt

        AppState.DialogMode = 51
        ' eng, which MainForm4 reads, is cleared before opening (as GalleryForm.8 does), so the
        ' dialog starts from false.
        AppState.eng = False
        FormHost.Forms.DialogForm.ShowDialog()
        AppState.DialogMode = 0
        RunSammonMapping()

    End Sub

    ''' <summary>
    ''' Routes a click on a chart data point by ViewMode after storing the point's label in ekz(4).
    ''' View modes below 3 forward to OnTitleEdit, view 3 rebuilds or opens InputDialog, and view 4
    ''' loads a second chart or a detail table in EntryGrid.
    ''' </summary>
    Private Sub OnHotSpotClick(ByVal e As Object, ByVal [as] As Gigasoft.ProEssentials.EventArg.DataHotSpotEventArgs) Handles PrimaryChart.PeDataHotSpot
        Dim myForm As InputDialog
        Dim myForm0 As InputDialog
        Dim dstmp As DataTable
        Dim AA As String

        If AppState.ViewMode = 2 Then
            Exit Sub
        End If

        ' PointIndex is 0-based while labels start at slot 1, so point 0 reads _pointLabels(1).
        AppState.ekz(4) = _pointLabels([as].PointIndex + 1)

        Select Case AppState.ViewMode
            Case Is < 3
                '---rileva coordinate
                'if doc is word then double click riconosce il termine
                AppState.ActionCode = 88
                Me.OnTitleEdit(Me, New System.EventArgs())
                AppState.ActionCode = 0


            Case 3

                'seleziona contesto da cooccorrenze cum spazio
                If CategoryCombo.Text = StringTable2.GetString(858425909) Or CategoryCombo.Text = _labels(15) Then
                    ' ekz(11) is emptied and data under two keys is cleared before BuildGraph
                    ' runs.
                    AppState.ekz(11) = String.Empty
                    AA = StringTable2.GetString(858426811)
                    AppState.ClearData(AA)
                    AA = StringTable2.GetString(858405609)
                    AppState.ClearData(AA)


                    'rendo numerico indicator sui contesti
                    'se contesti non effettuata la dicotomizzazione
                    BuildGraph()
                ElseIf CategoryCombo.Text = UCase(AppState.Messages(796)) Or CategoryCombo.Text = UCase(AppState.Messages(890)) Then
                    'seleziona il contesto
                    RenderChart()
                    Me.RenderChart()

                ElseIf Me._hasPendingSelection Then
                    '---contesti assegnati dbt
                    AppState.ekz(11) = StringTable2.GetString(858444732)
                    ' With a pending selection the label comes from _annotationTexts at the same
                    ' PointIndex + 1 offset, replacing the _pointLabels value.
                    AppState.ekz(4) = Me._annotationTexts([as].PointIndex + 1)

                    AppState.ekz(8) = StringTable2.GetString(858444732)
                    AppState.ekz(10) = AppState.ekz(4)
                    If AppState.ekz(10) = String.Empty Then
                        Exit Sub
                    Else
                        myForm0 = New InputDialog
                        myForm0.ShowDialog()
                        ' This is the same ReadMode 622 check as the menu path, and ActionCode is
                        ' reset to 0 right after BuildPlot.
                        If AppState.ReadMode = 622 Then
                            AppState.ActionCode = 88
                            AppState.ReadMode = 0
                            BuildPlot()
                            AppState.ActionCode = 0
                        Else
                            Exit Sub
                        End If

                    End If

                End If
            Case 4

                '---details of co.occurences
                If AppState.CooccurrenceMode = 1 Then
                    LoadChart2()
                    Exit Sub
                Else

                    '----details of parole piene a vuoto
                    'seleziona documento
                    AppState.ekz(8) = StringTable2.GetString(858444829)
                    ' ekz(10) carries the clicked label into InputDialog; an empty label returns
                    ' before the dialog opens.
                    AppState.ekz(10) = AppState.ekz(4)
                    If AppState.ekz(10) = String.Empty Then
                        Exit Sub
                    Else
                        myForm = New InputDialog
                        myForm.ShowDialog()
                        If AppState.ReadMode = 622 Then
                            AppState.ProbePath = StringTable2.GetString(858445033)
                            dstmp = AppState.LoadTable(AppState.ProbePath)
                            EntryGrid.DataSource = Nothing
                            EntryGrid.Rows.Clear()
                            EntryGrid.DataSource = dstmp
                            ' The columns take 75% and 20% of the grid width, so a 400-pixel grid
                            ' gives 300 and 80.
                            EntryGrid.Columns(0).Width = EntryGrid.Width * 75 / 100
                            EntryGrid.Columns(1).Width = EntryGrid.Width * 20 / 100
                            EntryGrid.Columns(0).ReadOnly = True
                            EntryGrid.Columns(1).ReadOnly = True
                            EntryGrid.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                            EntryGrid.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                            EntryGrid.Cursor = Cursors.Hand
                            ' ekz(6) is copied from ekz(12) before ekz(12) is
                            ' cleared below. Reversing that order would lose the value.
                            AppState.ekz(6) = AppState.ekz(12)
                            HandleActionClick2(CategoryCombo, New System.EventArgs())

                        End If
                        ' These resets run whatever ReadMode the dialog left, so ekz(6) ends with
                        ' the ekz(12) value and slots 8, 10, 11 and 12 end empty.
                        AppState.ekz(10) = String.Empty
                        AppState.ekz(6) = AppState.ekz(12)
                        AppState.ekz(12) = String.Empty
                        AppState.ekz(11) = String.Empty
                        AppState.ekz(8) = String.Empty
                    End If

                End If

        End Select


    End Sub



End Class
