' Builds a stacked-percent bar chart of cluster profiles and handles one custom menu on the Pesgo
' chart. BuildChart3 loads a table from glf(ena), replaces blank frequencies with 0, refuses more
' than 30 rows, and sums each row and column into arrays. When ele is False it also copies the
' frequencies into a 1-based matrix, runs fdw under a temporary ReadMode, and passes a per-cell
' statistics table to ern before setting ReadMode to 888. It then resets the Pego control and
' plots each cell as its share of the row total. HandleCustomMenu sets LemmiNormalized and redraws
' through BuildChart2.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums
Imports System.Math

Partial Public Class FormTabCharts
    Inherits System.Windows.Forms.Form

#Region " Grafici "

#Region " Cluster Profiles "

    Private Sub BuildChart3()
        Dim unitLabel As String
        Dim unusedIndex As Integer
        Dim unitPrefix As String = ekz(4)

        Dim share As Double
        Dim rowIndex, colIndex, prefixLength, labelLength As Integer
        Dim rowTotals As Integer()

        prefixLength = Len(unitPrefix)
        Dim isSquare As Boolean
        Dim selectedIndex As Integer
        Dim exponent As Double
        Dim chartKey As String
        Dim columnNames As String()
        Dim zScores As Single(,)
        Dim plotBottom, plotLeft, plotRight, plotTop As Short
        Dim termCount, sampleCount As Integer
        Dim piValue As Double
        Dim columnCount, rowCount As Integer
        Dim plotRect As Rectangle
        Dim profileTable As System.Data.DataTable
        Dim savedReadMode As Short
        Dim pathArgument As String
        Dim columnTotals As Integer()
        Dim frequencies As Integer(,)
        Dim statsTable As System.Data.DataTable
        Dim statsKey As String
        Dim statsRow As DataRow
        Dim statusKey As String

        'Genera messaggio se carico cluster su righe o colonne
        statusKey = awk(858435051) : erw(statusKey)
        ' ProbePath takes one of three forms: a fixed string when elj is not 10 and either ele is
        ' True or ReadMode is 577; otherwise the same outer pieces around unitPrefix with a middle
        ' piece that depends on whether elj is 10.
        If elj <> 10 Then
            If ele = False And ReadMode <> 577 Then
                ProbePath = awk(858587913) & unitPrefix & awk(858588142) & unitPrefix & awk(858587734)
            Else
                ProbePath = awk(858587703)
            End If
        Else
            ProbePath = awk(858587913) & unitPrefix & awk(858588527) & unitPrefix & awk(858587734)
        End If
        erv(ProbePath)

        ' pathArgument is cleared before the call so erw receives Nothing together with ena; the
        ' table is then read from ena through glf.
        pathArgument = Nothing
        Call erw(ena, pathArgument)
        profileTable = glf(ena)

        'Mette 0 al posto delle frequenze non valide
        For rowIndex = 0 To profileTable.Rows.Count - 1
            ' Column 0 holds the sample name and is skipped. Convert.ToString turns DBNull into
            ' String.Empty, so null cells are zeroed too, and the numeric comparisons and
            ' divisions below never meet a blank.
            For colIndex = 1 To profileTable.Columns.Count - 1
                If Convert.ToString(profileTable.Rows(rowIndex).Item(colIndex)) = String.Empty Then
                    profileTable.Rows(rowIndex).Item(colIndex) = 0
                End If
            Next
        Next

        statusKey = awk(858435051) : erw(statusKey)
        rowCount = profileTable.Rows.Count
        columnCount = profileTable.Columns.Count

        'Limita a 30 il numero di campioni per non avere grafici troppo piccoli
        If rowCount > 30 Then
            ' The check comes before any chart is touched, so the previous chart stays as it was.
            ' Str puts a leading space before the positive count.
            MsgBox(Messages(647) & UCase(unitPrefix) & Messages(146) & Str(rowCount) & awk(858284677) & Messages(527))
            Exit Sub
        End If

        ' rowTotals has rowCount+1 slots and only 0 to rowCount-1 are filled. Index 0 of
        ' columnTotals and of the first dimension of frequencies stays 0 because data columns
        ' start at 1.
        ReDim rowTotals(rowCount)
        ReDim columnTotals(columnCount - 1), frequencies(columnCount - 1, rowCount)
        For rowIndex = 0 To rowCount - 1
            For colIndex = 1 To columnCount - 1
                ' Only positive cells add to the totals and to frequencies, so zero or negative
                ' values leave both at 0.
                If profileTable.Rows(rowIndex).Item(colIndex) > 0 Then
                    rowTotals(rowIndex) = rowTotals(rowIndex) + profileTable.Rows(rowIndex).Item(colIndex) 'rowTotals() = totale freq. source i
                    frequencies(colIndex, rowIndex) = profileTable.Rows(rowIndex).Item(colIndex)
                    columnTotals(colIndex) = columnTotals(colIndex) + profileTable.Rows(rowIndex).Item(colIndex) 'columnTotals() = totale freq. termine s
                End If
            Next
        Next rowIndex

        'Se NON è mappa metti copia di matrice in un'altra e ridimensiona
        '------------------------------------------------------------------
        If ele = False Then
            ' termCount leaves out the name column. With 3 samples and 5 table columns,
            ' sampleCount is 3 and termCount is 4.
            sampleCount = rowCount : termCount = columnCount - 1 : isSquare = False

            ' ReadMode is saved and set to 1911 only for the fdw call, then restored, so code
            ' after the call sees the caller's mode again.
            savedReadMode = ReadMode
            ReadMode = 1911
            ReDim zScores(termCount, sampleCount)

            For rowIndex = 1 To termCount
                For colIndex = 0 To sampleCount - 1
                    ' The sample index is shifted by one, making zScores 1-based on both axes:
                    ' frequencies(2,0) lands in zScores(2,1), and zScores(2,0) stays 0.
                    zScores(rowIndex, colIndex + 1) = frequencies(rowIndex, colIndex)
                Next colIndex
            Next rowIndex

            fdw(columnTotals, zScores, sampleCount, termCount, isSquare) 'passa riassunto marginali s e matrice, esegue varie statistiche
            ReadMode = savedReadMode

            '------------------------------------------------------------------
            statusKey = awk(858431994) : erw(statusKey)
            piValue = 3.14159265358979
            ProbePath = awk(858588617)
            erv(ProbePath)

            '------------------------------------------------------------------
            'Costruisce un datatable con le statistiche ...
            statsTable = New System.Data.DataTable
            ' The five column names come from awk and are reused as row keys below, so each Add
            ' and each later lookup must use the same id.
            statsTable.Columns.Add(awk(858481796))
            statsTable.Columns.Add(awk(858588224))
            statsTable.Columns.Add(awk(858456159))
            statsTable.Columns.Add(awk(858588243))
            statsTable.Columns.Add(awk(858588254))
            ReDim columnNames(columnCount - 1)
            For rowIndex = 1 To profileTable.Columns.Count - 1
                columnNames(rowIndex) = profileTable.Columns(rowIndex).ColumnName.ToString()
            Next
            ' One stats row per sample and term pair: 3 samples and 4 terms give 12 rows,
            ' sample-major.
            For rowIndex = 0 To sampleCount - 1
                For colIndex = 1 To columnCount - 1
                    statsRow = statsTable.NewRow
                    statsRow(awk(858481796)) = profileTable.Rows(rowIndex).Item(0) 'Nome Campione 
                    statsRow(awk(858588224)) = columnNames(colIndex) 'Nome variabile
                    statsRow(awk(858456159)) = profileTable.Rows(rowIndex).Item(colIndex) 'Frequenza
                    statsRow(awk(858588243)) = zScores(colIndex, rowIndex + 1)
                    ' The exponent is minus half the square of the zScores value, taken with the
                    ' same shifted sample index used in the copy above.
                    exponent = -1 * ((zScores(colIndex, rowIndex + 1)) ^ 2) / 2
                    ' The result is Exp(exponent)/(2·pi), scaled by 2.15. For a value of 0 it is
                    ' 0.159155 × 2.15 ≈ 0.3422; for 1 it is 0.159155 × 0.606531 × 2.15 ≈ 0.2075.
                    statsRow(awk(858588254)) = (1 / (2 * piValue)) * (Exp(exponent)) * 2.15
                    statsTable.Rows.Add(statsRow)
                Next colIndex
            Next rowIndex

            statsKey = awk(858431994) : ern(statsTable, statsKey)
            ' ReadMode 888 is set only on this branch; when ele is True, ReadMode keeps its
            ' earlier value.
            ReadMode = 888
        End If

        '------------------------------------------------------------------
        'Costruisce grafico
        GetPegoControl().Visible = False
        ' All three chart controls are hidden while Pego is rebuilt. Pego is shown again only at
        ' the end of the method.
        GetPepcoControl().Visible = False
        GetPesgoControl().Visible = False

        'Settaggio del grafico
        GetPegoControl().PeFunction.Reset()
        ResizeGraphs(Me, New EventArgs())

        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PeFunction.ReinitializeResetImage()
        GetPegoControl().PeFunction.Reset()
        ' One subset per data column and one point per sample. Y is indexed as (subset, point),
        ' matching colIndex - 1 and rowIndex below.
        GetPegoControl().PeData.Subsets = columnCount - 1
        GetPegoControl().PeData.Points = rowCount

        For colIndex = 1 To columnCount - 1
            For rowIndex = 0 To rowCount - 1
                labelLength = Len(profileTable.Rows(rowIndex).Item(0)) 'per lunghezza labels
                GetPegoControl().PeString.PointLabels(rowIndex) = Mid(profileTable.Rows(rowIndex).Item(0), prefixLength + 2, labelLength)
                ' This assignment overwrites the trimmed label set on the previous line, so the
                ' full sample name is the point label.
                GetPegoControl().PeString.PointLabels(rowIndex) = profileTable.Rows(rowIndex).Item(0)
                ' A row with frequencies 3 and 1 has a total of 4, giving shares 0.75 and 0.25;
                ' the percent stacking then fills each bar to 100%.
                share = (profileTable.Rows(rowIndex).Item(colIndex)) / (rowTotals(rowIndex)) 'Calcolo del valore normale delle frequenze ...
                GetPegoControl().PeData.Y(colIndex - 1, rowIndex) = share
            Next rowIndex
            GetPegoControl().PeString.SubsetLabels(colIndex - 1) = profileTable.Columns(colIndex).ColumnName.ToString()
        Next colIndex

        '----------------------------------------------------------------------------------
        selectedIndex = unusedIndex
        chartKey = awk(858433483)
        Dim chartControl As Object = GetPegoControl()
        erp(chartControl)
        ' chartControl is cast back to Pego and stored, so after erp it must still hold a Pego or
        ' the CType throws InvalidCastException.
        SetPegoControl(CType(chartControl, Pego))
        ' Defaults are applied before the settings below, so every property set after this line
        ' overrides the default.
        ChartConfigurator.ApplyChartDefaults(GetPegoControl())
        GetPegoControl().PeFunction.Reinitialize()

        'NORMAL CHART
        GetPegoControl().PePlot.Method = GraphPlottingMethod.BarStackedPercent
        'Assegnazione dei colori
        GetPegoControl().PeColor.SubsetColors(0) = Color.FromArgb(255, 255, 0, 0)
        GetPegoControl().PeColor.SubsetColors(1) = Color.FromArgb(255, 0, 255, 0)
        GetPegoControl().PeColor.SubsetColors(2) = Color.FromArgb(255, 255, 255, 0)
        GetPegoControl().PeColor.SubsetColors(3) = Color.FromArgb(255, 0, 0, 255)
        GetPegoControl().PeColor.SubsetColors(4) = Color.FromArgb(255, 255, 0, 255)
        GetPegoControl().PeColor.SubsetColors(5) = Color.FromArgb(255, 0, 255, 255)
        GetPegoControl().PeColor.SubsetColors(6) = Color.FromArgb(255, 192, 192, 192)
        GetPegoControl().PeColor.SubsetColors(7) = Color.FromArgb(255, 148, 0, 0)
        GetPegoControl().PeColor.SubsetColors(8) = Color.FromArgb(255, 0, 148, 0)
        GetPegoControl().PeColor.SubsetColors(9) = Color.FromArgb(255, 148, 148, 0)
        GetPegoControl().PeColor.SubsetColors(10) = Color.FromArgb(255, 0, 148, 148)
        GetPegoControl().PeColor.SubsetColors(11) = Color.FromArgb(255, 0, 122, 122)
        GetPegoControl().PeColor.SubsetColors(12) = Color.FromArgb(255, 0, 100, 0)
        GetPegoControl().PeColor.SubsetColors(13) = Color.FromArgb(255, 139, 0, 139)
        GetPegoControl().PeColor.SubsetColors(14) = Color.FromArgb(255, 75, 0, 130)
        GetPegoControl().PeColor.SubsetColors(15) = Color.FromArgb(255, 255, 215, 0)

        'OTHER SETTINGS....
        GetPegoControl().PeLegend.Style = LegendStyle.OneLine
        GetPegoControl().PeLegend.Location = LegendLocation.Top
        GetPegoControl().PeConfigure.ImageAdjustBottom = 50

        'Mostra le labels sui due assi del grafico
        GetPegoControl().PeString.XAxisLabel = awk(858397869)
        GetPegoControl().PeString.YAxisLabel = awk(858397869)

        'Modifica colore
        GetPegoControl().PeColor.QuickStyle = QuickStyle.LightNoBorder
        '.........................................................................

        GetPegoControl().PeGrid.LineControl = GridLineControl.None

        'Disattivazione del suggerimento
        GetPesgoControl().PeUserInterface.Cursor.PromptTracking = False

        GetPegoControl().PeGrid.InFront = False 'Disattivazione della griglia in primo piano

        'Variabili per la gestione del grafico
        GetPegoControl().PeFunction.ReinitializeResetImage()
        ' The plot rectangle is read after ReinitializeResetImage so it reflects the layout just
        ' configured. Its coordinates are narrowed into Short variables.
        plotRect = GetPegoControl().PeFunction.GetRectGraph()
        plotTop = plotRect.Top : plotLeft = plotRect.Left : plotRight = plotRect.Right : plotBottom = plotRect.Bottom

        'Gestione della tabella di annotazione
        GetPegoControl().PeAnnotation.Table.X = plotRight - 150
        GetPegoControl().PeAnnotation.Table.Y = plotTop + 25

        If ele = False Then
            ' Only UnitIndex values 1 to 4 set a title; any other value assigns none here.
            Select Case UnitIndex
                Case 1 : GetPegoControl().PeString.MainTitle = awk(858587413) & Messages(1474) & awk(858426793)
                Case 2 : GetPegoControl().PeString.MainTitle = awk(858588203) & Messages(1474) & awk(858426793)
                Case 3 : GetPegoControl().PeString.MainTitle = awk(858588163) & Messages(1474) & awk(858426793)
                Case 4 : GetPegoControl().PeString.MainTitle = awk(858588191) & Messages(1474) & awk(858426793)
            End Select
            GetPegoControl().PeFont.MainTitle.Underline = True
            GetPegoControl().PeUserInterface.HotSpot.Title = True
        Else
            ' With ele True the title is cleared rather than taken from UnitIndex.
            GetPegoControl().PeString.MainTitle = String.Empty
        End If

        'OTHER SETTINGS...
        GetPegoControl().PePlot.Option.GradientBars = 8

        GetPegoControl().PePlot.DataShadows = DataShadows.ThreeDimensional

        'Proprietà del titolo
        GetPegoControl().PeFont.MainTitle.Font = awk(858395664)
        GetPegoControl().PeFont.SizeTitleCntl = 0.8F
        GetPegoControl().PeFont.MainTitle.Bold = True
        GetPegoControl().PeUserInterface.Dialog.PlotCustomization = True

        'Gestione del Menù
        GetPegoControl().PeUserInterface.Menu.DataPrecision = MenuControl.Show
        GetPegoControl().PeUserInterface.Menu.MarkDataPoints = MenuControl.Show
        GetPegoControl().PeUserInterface.Menu.ShowLegend = MenuControl.Show
        GetPegoControl().PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide
        GetPegoControl().PeTable.Show = GraphPlusTable.Graph

        ' Pepco, Pesgo and the histogram, pie and aggregate buttons are hidden so only the Pego
        ' chart is left visible.
        GetPepcoControl().Visible = False
        GetPesgoControl().Visible = False
        GetHistoButton().Visible = False
        GetPieButton().Visible = False
        GetAggregaButton().Visible = False
        Me.ShortHelp.Left = 1

        ' Pego is made visible last, after every property has been applied.
        GetPegoControl().Visible = True
        '..........................................................

    End Sub

    ''' <summary>
    ''' The Handles clause wires this to Pesgo1's custom menu, so it runs for menu picks on the
    ''' Pesgo control, not on the Pego chart built by BuildChart3.
    ''' </summary>
    Private Sub HandleCustomMenu(ByVal sender As Object, ByVal e As Gigasoft.ProEssentials.EventArg.CustomMenuEventArgs) Handles Pesgo1.PeCustomMenu

        ' Acts only on menu 0, and only while the first two characters of the Pesgo title differ
        ' from the given string. Submenu 1 sets LemmiNormalized True and every other entry sets it False, then
        ' BuildChart2 redraws.
        If e.MenuIndex = 0 And Strings.Left(GetPesgoControl().PeString.MainTitle, 2) <> awk(858444820) Then 'EXTRA MENU
            Select Case e.SubmenuIndex
                Case 1 : LemmiNormalized = True : BuildChart2()
                Case Else : LemmiNormalized = False : BuildChart2()
            End Select
        End If

    End Sub

#End Region

#End Region

End Class
