' Two button handlers reshape the table bound to ResultsGrid for modal chart dialogs.
' BuildSummaryTable turns each value cell into its own row of key, column name and value, exports
' that list, then opens FormTabCharts. RunCalculation_Click gathers labels, numbering and pair
' values into tables and arrays, may add one to every value cell to avoid zeros, passes it all to
' DataProcessor.fc and shows GalleryForm. Any shift is undone after the dialog closes. Flags on
' AppState set before a ShowDialog are cleared only after it returns, because ShowDialog blocks.
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The same string key is cleared first, exported to at the end, and cleared again after the
    ''' chart dialog closes.
    ''' </summary>
    Private Sub BuildSummaryTable(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChartButton.Click
        Try
            AppState.erw(StringTable2.awk(858435051))
            AppState.ProbePath = StringTable2.awk(858634237)
            AppState.erv(AppState.ProbePath)

            Dim ds As New System.Data.DataSet

            ' TABLE - get data of the relational table
            Dim dt As New System.Data.DataTable
            ' CType throws if the grid is not bound to a DataTable. The Catch then shows only the
            ' message, and the chart dialog below still opens.
            dt = CType(ResultsGrid.DataSource, DataTable)

            ' Tables above 9999 rows are refused: 9999 passes, but 10000 shows the message, resets
            ' _rowIndex and leaves before anything is exported.
            If dt.Rows.Count > 9999 Then
                _rowIndex = 0 : MsgBox(AppState.Messages(640)) : AppState.erw(StringTable2.awk(858435051))
                Exit Sub
            End If

            ' HORIZONTAL LIST *******************

            Dim dtList As New DataTable
            dtList.Columns.Add(StringTable2.awk(858444171))
            dtList.Columns.Add(StringTable2.awk(858634139))
            dtList.Columns.Add(StringTable2.awk(858456159))

            ' Wide to long. Column 0 is the row key, and every other column yields one row holding
            ' that key, the column name and the cell. For example, 3 rows by 4 columns give 3 × 3
            ' = 9 list rows.
            For ou As Integer = 0 To dt.Rows.Count - 1
                For _columnIndex = 1 To dt.Columns.Count - 1
                    Dim dr As DataRow = dtList.NewRow
                    dr.Item(StringTable2.awk(858444171)) = dt.Rows(ou).Item(0)
                    dr.Item(StringTable2.awk(858634139)) = dt.Columns(_columnIndex).ColumnName.ToString()
                    dr.Item(StringTable2.awk(858456159)) = dt.Rows(ou).Item(_columnIndex)
                    dtList.Rows.Add(dr)
                Next
            Next

            AppState.ExportTableToFile(dtList, StringTable2.awk(858435051))

        Catch ex As Exception : MessageBox.Show(ex.Message)
        End Try

        ' Placed after End Try, so the radio reset and the chart dialog run even when building the
        ' list failed.
        DisabledRadio.Checked = True

        ' CHART PIE
        AppState.ekz(12) = StringTable2.awk(858493390) : Dim FCp As New GalleFen.FormTabCharts : FCp.ShowDialog() : AppState.elp = 0
        AppState.erw(StringTable2.awk(858435051)) : AppState.erw(StringTable2.awk(858426018)) : AppState.erw(StringTable2.awk(858406051))
        AppState.DialogsEnabled = True

    End Sub


    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Runs only when ShowRangeWarning leaves nMax other than 99999. It builds the corpus list, the
    ''' optional group and pair data, then calls DataProcessor.fc and shows GalleryForm.
    ''' </summary>
    Private Sub RunCalculation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TableButton.Click
        Dim m As Integer
        Dim t As Integer
        Dim ys() As String = Nothing
        Dim pairMatrix(,) As Single = Nothing
        Dim XTergoDendrogr As Integer

        DataImportModule.ShowRangeWarning()

        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '  I. ABSOLUTE FREQUENCY of WORDS or PoS
        '     Distribution of FREQUENCIES of words --> Dendrogramma
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        If DataImportModule.nMax = 99999 Then DataImportModule.nMax = 0 : Exit Sub

        ' nMax is cleared on every path, so each click starts again from 0.
        DataImportModule.nMax = 0 : AppState.emu = 13

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim CorpusHasChanged As Short = 0 ' corpus has remained unchanged
        ' The flag set here can still be forced back to 0 by the header check below, whatever gle
        ' returned.
        If AppState.gle(StringTable2.awk(858425178)) Then CorpusHasChanged = 1 ' corpus changed after the last model run

        ' corpus has remained unchanged after the last model run
        Dim Dt As New DataTable : Dt = TryCast(ResultsGrid.DataSource, DataTable)
        ' If column 0's header equals Messages(1160) minus its last character, a fixed piece and
        ' the upper-cased Messages(1520), the corpus is treated as unchanged.
        If Dt.Columns.Item(0).ColumnName = Strings.Left(AppState.Messages(1160), Len(AppState.Messages(1160)) - 1) + StringTable2.awk(858417031) + UCase(AppState.Messages(1520)) Then
            CorpusHasChanged = 0
        End If

        ' (1) SINGLE DENDROGRAM
        If AppState.elj = 0 Then
            ' Single mode: every value cell gets 1 added so no frequency is zero. The same loop
            ' subtracting 1 after the display restores the grid's values.
            For m = 0 To Dt.Rows.Count - 1
                For _columnIndex = 1 To Dt.Columns.Count - 1
                    Dt.Rows(m).Item(_columnIndex) += 1 ' dt must be adapted because of the 0 frequencies
                Next
            Next
        End If

        '***********************************************************************************************
        '            (2) MULTIPLE DENDROGRAMS 
        '***********************************************************************************************
        If AppState.elj > 0 Then

            ' Group data are rebuilt only when the corpus changed and elj is not 10. A second gle
            ' check must also report a change.
            If CorpusHasChanged = 1 And AppState.elj <> 10 Then

                CorpusHasChanged = 0

                If AppState.gle(StringTable2.awk(858431776)) Then CorpusHasChanged = 1

                If CorpusHasChanged = 1 Then

                    AppState.erw(StringTable2.awk(858316219))
                    AppState.ProbePath = StringTable2.awk(858633831)
                    AppState.erv(AppState.ProbePath)
                    AppState.erw(StringTable2.awk(858314236))
                    AppState.erw(StringTable2.awk(858314201))
                    AppState.erw(StringTable2.awk(858314201))
                    AppState.ProbePath = StringTable2.awk(858314166)
                    AppState.erv(AppState.ProbePath)
                    AppState.ProbePath = StringTable2.awk(858313799)
                    Dim dtGroup As DataTable : dtGroup = AppState.glf(AppState.ProbePath)

                    Dim i As Integer

                    ' t is the group row count and sizes ys as 0..t. Labels are stored from index
                    ' 1, so 3 group rows fill ys(1) to ys(3), numbered 1, 2, 3 in DtCharStat.
                    t = dtGroup.Rows.Count ' limit iniziale
                    ReDim ys(t)
                    i = t - 1

                    ' metto gli innerloop in un dt che uso per fare ys alla fine
                    Dim DtCharStat As New DataTable
                    DtCharStat.Columns.Add(StringTable2.awk(858444171)) : DtCharStat.Columns.Add(StringTable2.awk(858313929))
                    Dim dcLoop As DataRow

                    ' sintesi dell'INNER LOOP
                    For o As Integer = 0 To i
                        dcLoop = DtCharStat.NewRow : dcLoop.Item(StringTable2.awk(858444171)) = dtGroup.Rows(o).Item(0) : dcLoop.Item(StringTable2.awk(858313929)) = o + 1
                        ys(o + 1) = dtGroup.Rows(o).Item(0) : DtCharStat.Rows.Add(dcLoop)
                    Next

                    AppState.ExportTableToFile(DtCharStat, StringTable2.awk(858314236))
                End If

            End If

        End If

        '***********************************************************************************************

        Dim areSdom(t) As Single
        AppState.erw(StringTable2.awk(858493047))
        AppState.ProbePath = StringTable2.awk(858638712)
        AppState.erv(AppState.ProbePath)

        ' GRAFICO DEL CORPUS: *************************************************
        Dim dtSdom As New DataTable
        dtSdom.Columns.Add(StringTable2.awk(858444171)) : dtSdom.Columns.Add(StringTable2.awk(858420900))
        AppState.ProbePath = StringTable2.awk(858638594)
        Dim tab As DataTable : tab = AppState.glf(AppState.ProbePath)
        For i As Integer = 0 To tab.Rows.Count - 1
            Dim dr As DataRow = dtSdom.NewRow
            Dim cellArgs As Object() = {tab.Rows(i).Item(0)}
            Dim cellCopyBack As Boolean() = {True}
            ' Calls, by name, a member of Microsoft.VisualBasic.Strings with the cell as its
            ' argument. Copy-back writes any ByRef change to the argument into the source cell,
            ' and the return value becomes the label.
            Dim cellText As Object = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.awk(858401983), cellArgs, Nothing, Nothing, cellCopyBack)
            If cellCopyBack(0) Then tab.Rows(i).Item(0) = cellArgs(0)
            dr.Item(StringTable2.awk(858444171)) = cellText
            ' Corpus rows are numbered from 1 in the order read.
            dr.Item(StringTable2.awk(858420900)) = (i + 1)
            dtSdom.Rows.Add(dr)
        Next
        AppState.ExportTableToFile(dtSdom, StringTable2.awk(858493047))

        ' FINE del CORPUS *****************************************************

        Dim ge As Integer = Dt.Rows.Count

        AppState.eoo = StringTable2.awk(858493794)
        ' emy mirrors the value column names at indexes 1..n. Index 0 stays empty, like column 0
        ' being the row key.
        ReDim AppState.emy(Dt.Columns.Count - 1)
        For k As Integer = 1 To Dt.Columns.Count - 1
            AppState.emy(k) = Dt.Columns(k).ColumnName
        Next

        '****************************************************************************************************************************
        ' stemming
        If AppState.elj > 0 Then
            If CorpusHasChanged = 1 And AppState.elj <> 10 Then

                ' Lettura della tabella COMB dal DB
                If AppState.elj = 1 Then AppState.ProbePath = StringTable2.awk(858638846) Else AppState.ProbePath = StringTable2.awk(858639201)

                Dim dt48 As DataTable
                dt48 = AppState.glf(AppState.ProbePath)
                Dim i, r As Integer
                r = dt48.Rows.Count
                ' Each dt48 row sets pairMatrix(col0, col1) = col2. Indexes must lie within 0..ge
                ' and 0..t, and a repeated pair keeps the last value read. For example, a row (2,
                ' 1, 0.5) stores 0.5 at (2, 1).
                ReDim pairMatrix(0 To ge, 0 To (t))

                ' r=tot.righe della tbella delle COLL
                ' ge = limite iniziale nr.righe
                i = r - 1 ' tot.righe della tbella delle COLL
                Dim ir As Integer
                ' leggo le coppie [T,C]
                For ir = 0 To i

                    Dim TargerGrid, PatterGrid As Integer
                    TargerGrid = dt48.Rows(ir).Item(0)
                    PatterGrid = dt48.Rows(ir).Item(1)

                    pairMatrix(TargerGrid, PatterGrid) = dt48.Rows(ir).Item(2)

                Next
                ' ProbeLength is zeroed, passed to err, and whatever it holds afterwards becomes
                ' XTergoDendrogr.
                AppState.ProbePath = StringTable2.awk(858638865) : AppState.ProbeLength = 0 : AppState.err(AppState.ProbePath, AppState.ProbeLength) : XTergoDendrogr = CInt(AppState.ProbeLength)

                ' A fresh zero-filled array of t+1 elements is handed to fdw.
                ReDim areSdom(t)

                ReportBuilder.fdw(t, ge, areSdom, pairMatrix, XTergoDendrogr)

                AppState.erw(StringTable2.awk(858314236))
                AppState.erw(StringTable2.awk(858314201))
                AppState.erw(StringTable2.awk(858314201))

            End If

        End If


        '****************************************************************************************************************************

        AppState.erw(StringTable2.awk(858493158)) : AppState.ProbePath = StringTable2.awk(858493130) : AppState.erv(AppState.ProbePath)
        Dim enz As Integer
        Dim xy As Integer
        Dim opazity As Boolean = False
        ' ricerca di tutte le Df =0: se sono piu' della meta' della matrice, tutte le celle vengono aumentate di 1
        If Dt.Rows.Count = Dt.Columns.Count - 1 Then
            Dim nrZEROsDF As Integer = 0
            For xy = 0 To Dt.Rows.Count - 1
                For _columnIndex = 1 To Dt.Columns.Count - 1
                    If Dt.Rows(xy).Item(_columnIndex) = 0 Then
                        nrZEROsDF = nrZEROsDF + 1
                    End If
                Next
            Next

            ' The half is compared as a real number. A 4×4 table (16 cells) needs 9 zeros, and a
            ' 3×3 table (9 cells) needs 5 zeros, since 4.5 is the bound. opazity records the shift
            ' so it can be undone later.
            If nrZEROsDF > (Dt.Rows.Count * (Dt.Columns.Count - 1)) / 2 Then
                For enz = 0 To Dt.Rows.Count - 1
                    For _columnIndex = 1 To Dt.Columns.Count - 1
                        Dt.Rows(enz).Item(_columnIndex) += 1
                    Next
                Next
                opazity = True
            End If

        End If

        ''''''''''''''''''''''' DENDROGRAM ***********************************************
        DataProcessor.fc(Dt, pairMatrix, ys, 1, areSdom, StringTable2.awk(858493794), False)
        AppState.enf = False

        ' elj is an Integer used as a condition, so any nonzero mode sets emd for the dialog.
        If AppState.elj Then AppState.emd = True
        AppState.ImportState = 0

        ' DISPLAY *******************************************
        Dim FDn_OPP As New GalleryForm : FDn_OPP.ShowDialog() ' displays

        ' emd and ImportState are reset only after GalleryForm closes, because ShowDialog blocks
        ' until then.
        AppState.emd = False
        AppState.ImportState = 0

        ' If the host's form is visible, it is minimized and hidden from the taskbar. This form is
        ' then shown again and re-laid out.
        If FormHost.glu().gny().Visible = True Then
            FormHost.glu().gny().WindowState = FormWindowState.Minimized : FormHost.glu().gny().ShowInTaskbar = False : Me.Visible = True
            LayoutControls(Me, New EventArgs)
        End If


        ' Undoes the +1 from the single-mode or zero-heavy shift, so the grid's DataTable returns
        ' to the values it had before the shift.
        If AppState.elj = 0 Or opazity = True Then
            For enz = 0 To Dt.Rows.Count - 1
                For _columnIndex = 1 To Dt.Columns.Count - 1
                    Dt.Rows(enz).Item(_columnIndex) -= 1
                Next
            Next
        End If

        ' The corpus list exported above is cleared again only in single mode.
        If AppState.elj = 0 Then
            AppState.erw(StringTable2.awk(858493047))
        End If

        AppState.erw(StringTable2.awk(858493158))
        ' Re-enabled last, after every dialog of this run has closed.
        AppState.DialogsEnabled = True

    End Sub

End Class
