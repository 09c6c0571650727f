' Fills one of two chart controls from the first row of a table loaded by AppState.glf, whose path
' puts AppState.ekz(7) between two StringLookup.awk pieces. LoadSignificanceChart plots each
' column's raw value as a bar on the Pego control. Outside the Messages(785) mode it also colors
' each bar green, red or gray against a ±3.84 or ±1.96 threshold, chosen by the mode in
' AppState.ekz(2). LoadPercentageChart turns the same kind of row into percentages of its total
' and shows them on the Pepco control. Both skip column 0, label points with column names minus
' their first three characters, and end by showing their own control and calling
' ReinitializeResetImage.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

Partial Public Class FormTabCharts
    Inherits Form

    '________________________________________________________________________________________________________________________________________________________
    Private Sub LoadSignificanceChart()

        GetAggregaButton().Visible = False
        ShortHelp.Left = 280

        ' The Pepco control is hidden here and LoadPercentageChart hides Pego, so only one chart
        ' shows at a time.
        GetPepcoControl().Visible = False
        GetPegoControl().Visible = True

        Dim j As Integer, Y As Single, y1 As Single
        Dim ParolaSelez As String
        Dim Selez As String = AppState.ekz(7)
        Dim i1 As Integer
        Dim Dv As DataTable
        Dim NumColonne As Integer
        Dim NumRighe As Integer
        Dim NumCommon As Integer
        Dim X As Single, Y2 As Single
        Dim p As Object

        ' The case-insensitive mode test picks the path prefix, and the same test below decides
        ' whether bars get significance colors.
        If UCase(AppState.ekz(2)) = UCase(AppState.Messages(785)) Then  ' Frquenze congrue 
            AppState.ProbePath = StringLookup.awk(858593857) & Selez & StringLookup.awk(858392976)
        Else
            AppState.ProbePath = StringLookup.awk(858593804) & Selez & StringLookup.awk(858392976)
        End If

        ' Only Rows(0) is read, so the table needs at least one row, and its cells must convert to
        ' numbers for the comparisons and sums below.
        Dv = AppState.glf(AppState.ProbePath)

        NumColonne = 0
        i1 = 0
        NumCommon = 0

        ' Starting j at 1 skips column 0. NumCommon counts the later columns whose value is above
        ' zero, and i1 adds them up.
        NumColonne = Dv.Columns.Count
        For j = 1 To NumColonne - 1
            If Dv.Rows(0).Item(j) > 0 Then
                NumCommon += 1
            End If
            i1 += Dv.Rows(0).Item(j)  ' Somma delle co-occorrenze 
        Next

        GetPegoControl().PeData.Subsets = 0
        ' One point per data column, meaning every column but the first: a table with 5 columns
        ' gives 4 bars.
        GetPegoControl().PeData.Points = NumColonne - 1

        If UCase(AppState.ekz(2)) = UCase(AppState.Messages(785)) Then

            j = 0
            NumRighe = 0
            ' Do...Loop Until tests after the body, so it reads Columns(1) at least once and the
            ' table needs two or more columns. NumRighe is the zero-based point index and stays at
            ' j minus one.
            Do
                j += 1
                ' Mid from position 4 with the full length returns the rest of the name, so a
                ' column named "X: casa" gives the label "casa".
                ParolaSelez = Mid(Dv.Columns(j).ColumnName, 4, Len(Dv.Columns(j).ColumnName))  ' identifica e toglie i tre caratteri iniziali che sono X: 
                GetPegoControl().PeString.PointLabels(NumRighe) = ParolaSelez
                ' The cell passes through the Single y1, so the value is narrowed to Single
                ' precision before it is plotted.
                y1 = Dv.Rows(0).Item(j)
                Y = y1
                GetPegoControl().PeData.Y(0, NumRighe) = Y

                NumRighe += 1
            Loop Until j = NumColonne - 1

        Else

            j = 0
            NumRighe = 0
            ' Same walk as the branch above, plus a color for each bar.
            Do
                j += 1
                ParolaSelez = Mid(Dv.Columns(j).ColumnName, 4, Len(Dv.Columns(j).ColumnName))  ' identifica e toglie i tre caratteri iniziali che sono X: 
                GetPegoControl().PeString.PointLabels(NumRighe) = ParolaSelez
                y1 = Dv.Rows(0).Item(j)
                Y = y1  ' sulla variabile output SINGLE non ci vuole la conversione mi pare
                GetPegoControl().PeData.Y(0, NumRighe) = Y

                ' Both sides are upper-cased, as for Messages(785) above. Any other value uses the
                ' 1.96 thresholds.
                If UCase(AppState.ekz(2)) = UCase(AppState.Messages(1298)) Then  ' TSCORE
                    X = Y
                    ' Example: 4.1 is green, -3.9 red and 2.5 gray here, although 2.5 would be
                    ' green under the 1.96 rule below.
                    If X >= 3.84F Then
                        GetPegoControl().PeColor.PointColors(0, NumRighe) = Color.FromArgb(255, 124, 252, 34)  ' verde significativo
                    ElseIf X <= -3.84F Then
                        GetPegoControl().PeColor.PointColors(0, NumRighe) = Color.FromArgb(255, 255, 0, 0)  ' rosso significativo
                    Else
                        GetPegoControl().PeColor.PointColors(0, NumRighe) = Color.FromArgb(255, 192, 192, 192)
                    End If
                Else  ' ZSCORE
                    Y2 = Y
                    ' Both tests are inclusive, so exactly 1.96 is green while 1.95 is gray.
                    If Y2 >= 1.96F Then
                        GetPegoControl().PeColor.PointColors(0, NumRighe) = Color.FromArgb(255, 124, 252, 34)  ' verde significativo
                    ElseIf Y2 <= -1.96F Then
                        GetPegoControl().PeColor.PointColors(0, NumRighe) = Color.FromArgb(255, 255, 0, 0)  ' rosso significativo
                    Else
                        GetPegoControl().PeColor.PointColors(0, NumRighe) = Color.FromArgb(255, 192, 192, 192)
                    End If
                End If

                NumRighe += 1
            Loop Until j = NumColonne - 1

        End If


        GetPegoControl().Visible = True
        ' The control is handed to erp as an Object, and whatever p then holds is stored back with
        ' SetPegoControl before any styling, so later GetPegoControl calls reach the stored
        ' control.
        p = GetPegoControl()
        AppState.erp(p)

        SetPegoControl(p)

        ' Defaults are applied before the settings below, so any property also set below takes the
        ' later value.
        ChartConfigurator.ApplyChartDefaults(GetPegoControl())

        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PePlot.Method = GraphPlottingMethod.BarStacked
        GetPegoControl().PeLegend.Style = LegendStyle.OneLine
        GetPegoControl().PeLegend.Location = LegendLocation.Top

        GetPegoControl().PeConfigure.ImageAdjustBottom = 50

        GetPegoControl().PeColor.QuickStyle = QuickStyle.MediumInset

        GetPegoControl().PeGrid.LineControl = GridLineControl.None
        GetPegoControl().PeGrid.InFront = False

        ' This reset renders the style set so far. The title, font, menu and label settings after
        ' it only appear at the final ReinitializeResetImage.
        GetPegoControl().PeFunction.ReinitializeResetImage()

        GetPegoControl().PeUserInterface.HotSpot.Point = True

        ' The main title is the uppercased selection that also named the file. The subtitle wraps
        ' the uppercased mode between two lookup strings.
        GetPegoControl().PeString.MainTitle = UCase(AppState.ekz(7))
        GetPegoControl().PeFont.MainTitle.Font = StringLookup.awk(858395664)
        GetPegoControl().PeString.SubTitle = StringLookup.awk(858416116) & UCase(AppState.ekz(2)) & StringLookup.awk(858397353)
        GetPegoControl().PeFont.SubTitle.Font = StringLookup.awk(858395664)

        GetPegoControl().PePlot.Option.GradientBars = 15

        GetPegoControl().PePlot.DataShadows = DataShadows.ThreeDimensional
        GetPegoControl().PeFont.MainTitle.Font = StringLookup.awk(858395664)
        GetPegoControl().PeFont.SubTitle.Font = StringLookup.awk(858395664)

        GetPegoControl().PeFont.SizeTitleCntl = 0.8

        GetPegoControl().PeFont.MainTitle.Bold = True

        GetPegoControl().PeUserInterface.Dialog.PlotCustomization = True
        GetPegoControl().PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide

        GetPegoControl().PeString.SubsetLabels(0) = String.Empty
        GetPegoControl().PeString.XAxisLabel = String.Empty
        GetPegoControl().PeString.YAxisLabel = String.Empty

        GetPegoControl().Visible = True

        Cursor.Current = Cursors.Default

        GetPegoControl().Visible = True

        GetPegoControl().PeFunction.ReinitializeResetImage()

        ' The form, desk and graph background are all white, so they match.
        Me.BackColor = ColorTranslator.FromOle(RGB(255, 255, 255))
        GetPegoControl().PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        GetPegoControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)

    End Sub
    '________________________________________________________________________________________________________________________________________________________
    Private Sub LoadPercentageChart()  ' Mappa delle frequenze sovra / sotto assenti dello spoglio di tutte le parole ordinato per frequenze alfabetiche 
        ' E' per il grafico nella funzione Tot per features delle Categorie delle Variabili 
        GetAggregaButton().Visible = False
        ShortHelp.Left = 280

        GetPegoControl().Visible = False

        Dim j As Integer, y1 As Single, y As Single
        Dim ParolaSelez As String
        Dim Selez As String = AppState.ekz(7)
        Dim i1 As Integer
        Dim Dv As DataTable
        Dim NumColonne As Integer
        Dim NumRighe As Integer
        Dim NumCommon As Integer

        ' Unlike the significance chart, the prefix here does not depend on ekz(2). It is always
        ' the one that method uses for the Messages(785) mode.
        AppState.ProbePath = StringLookup.awk(858593857) & Selez & StringLookup.awk(858392976)

        Dv = AppState.glf(AppState.ProbePath)

        NumColonne = 0
        i1 = 0
        NumCommon = 0

        ' i1 is the total the percentages divide by. Because it is an Integer, each partial sum is
        ' rounded to a whole number as it is stored.
        NumColonne = Dv.Columns.Count
        For j = 1 To NumColonne - 1
            If Dv.Rows(0).Item(j) > 0 Then
                NumCommon += 1
            End If
            i1 += Dv.Rows(0).Item(j)  ' Somma delle co-occorrenze 
        Next

        GetPepcoControl().Visible = False

        GetPepcoControl().PeData.Subsets = 0
        GetPepcoControl().PeData.Points = NumColonne - 1


        j = 0
        NumRighe = 0
        Do
            j += 1
            ParolaSelez = Mid(Dv.Columns(j).ColumnName, 4, Len(Dv.Columns(j).ColumnName))  ' identifica e toglie i tre caratteri iniziali che sono X: 
            GetPepcoControl().PeString.PointLabels(NumRighe) = ParolaSelez
            y1 = Dv.Rows(0).Item(j)
            ' Share of the row total: with values 2, 3 and 5, i1 is 10 and the points are 20, 30
            ' and 50. The division is floating-point, so a total of zero gives infinity or NaN
            ' rather than an error.
            Y = y1 / i1 * 100
            ' The values go into PeData.X here, where the significance chart wrote PeData.Y.
            GetPepcoControl().PeData.X(0, NumRighe) = Y

            NumRighe += 1
        Loop Until j = NumColonne - 1


        GetPepcoControl().Visible = True

        ' Sixteen fixed colors, at indexes 0 to 15, each get set explicitly.
        GetPepcoControl().PeColor.SubsetColors(0) = Color.FromArgb(255, 198, 0, 0)
        GetPepcoControl().PeColor.SubsetColors(1) = Color.FromArgb(255, 0, 198, 0)
        GetPepcoControl().PeColor.SubsetColors(2) = Color.FromArgb(255, 198, 198, 0)
        GetPepcoControl().PeColor.SubsetColors(3) = Color.FromArgb(255, 0, 0, 198)
        GetPepcoControl().PeColor.SubsetColors(4) = Color.FromArgb(255, 198, 0, 198)
        GetPepcoControl().PeColor.SubsetColors(5) = Color.FromArgb(255, 0, 198, 198)
        GetPepcoControl().PeColor.SubsetColors(6) = Color.FromArgb(255, 192, 192, 192)
        GetPepcoControl().PeColor.SubsetColors(7) = Color.FromArgb(255, 148, 0, 0)
        GetPepcoControl().PeColor.SubsetColors(8) = Color.FromArgb(255, 0, 148, 0)
        GetPepcoControl().PeColor.SubsetColors(9) = Color.FromArgb(255, 148, 148, 0)
        GetPepcoControl().PeColor.SubsetColors(10) = Color.FromArgb(255, 0, 148, 148)
        GetPepcoControl().PeColor.SubsetColors(11) = Color.FromArgb(255, 0, 122, 122)
        GetPepcoControl().PeColor.SubsetColors(12) = Color.FromArgb(255, 0, 100, 0)
        GetPepcoControl().PeColor.SubsetColors(13) = Color.FromArgb(255, 139, 0, 139)
        GetPepcoControl().PeColor.SubsetColors(14) = Color.FromArgb(255, 75, 0, 130)
        GetPepcoControl().PeColor.SubsetColors(15) = Color.FromArgb(255, 255, 215, 0)

        GetPepcoControl().PeString.MainTitle = UCase(Selez)
        GetPepcoControl().PeFonts.MainTitle.Font = StringLookup.awk(858395664)
        ' The subtitle text comes from Messages(1396), not from ekz(2), so it is the same in every
        ' mode.
        GetPepcoControl().PeString.SubTitle = StringLookup.awk(858416116) & UCase(AppState.Messages(1396)) & StringLookup.awk(858397353)
        GetPepcoControl().PeFonts.SubTitle.Font = StringLookup.awk(858395664)

        GetPepcoControl().PeUserInterface.Allow.FocalRect = False

        ' With one decimal place, a share of 33.333 shows as 33.3.
        GetPepcoControl().PeData.Precision = DataPrecision.OneDecimal
        GetPepcoControl().PePlot.DataShadows = DataShadows.ThreeDimensional
        GetPepcoControl().PePlot.Show3DShadow = False
        GetPepcoControl().PeUserInterface.AutoExplode = AutoExplode.AllSubsets

        GetPepcoControl().PeConfigure.PrepareImages = True
        GetPepcoControl().PeConfigure.CacheBmp = True
        GetPepcoControl().PeFonts.FontSize = FontSize.Medium
        GetPepcoControl().PeFonts.Fixed = True ' permette di cambiare il FONT SIZE senza cambiare il font name
        GetPepcoControl().PeColor.BitmapGradientMode = True

        GetPepcoControl().PeColor.QuickStyle = QuickStyle.MediumInset
        GetPepcoControl().PeString.TextShadows = TextShadows.ShadowedText

        GetPepcoControl().PeFonts.MainTitle.Bold = True
        GetPepcoControl().PeFonts.SubTitle.Bold = True
        GetPepcoControl().PeFonts.Label.Bold = True
        GetPepcoControl().PeFonts.FontSize = FontSize.Medium

        GetPepcoControl().PeSpecial.DpiX = 600
        GetPepcoControl().PeSpecial.DpiY = 600
        GetPepcoControl().PeConfigure.RenderEngine = RenderEngine.Hybrid
        GetPepcoControl().PeConfigure.AntiAliasText = True
        GetPepcoControl().PeConfigure.AntiAliasGraphics = True

        ' The first reset renders with BitmapGradientMode on. It is switched off right after, and
        ' the final ReinitializeResetImage applies that change along with the later margin, color
        ' and font settings.
        GetPepcoControl().PeFunction.ReinitializeResetImage()

        GetPepcoControl().PeColor.BitmapGradientMode = False

        GetPepcoControl().PeColor.QuickStyle = QuickStyle.MediumInset

        GetPepcoControl().PeConfigure.ImageAdjustLeft = 100
        GetPepcoControl().PeConfigure.ImageAdjustRight = 100
        GetPepcoControl().PeConfigure.ImageAdjustBottom = 100
        GetPepcoControl().PeColor.Desk = Color.FromArgb(255, 102, 153, 255)
        GetPepcoControl().PeColor.GraphBackground = Color.FromArgb(255, 102, 153, 255)
        GetPepcoControl().PeColor.GraphForeground = Color.FromArgb(255, 255, 255, 255)
        GetPepcoControl().PeColor.Text = Color.FromArgb(255, 255, 255, 255)

        GetPepcoControl().PeFonts.SizeTitleCntl = 0.8

        ' FontSize was set to Medium twice above, so this Large value is the one in force at the
        ' final reset.
        GetPepcoControl().PeFonts.FontSize = FontSize.Large

        GetPepcoControl().PeUserInterface.Dialog.ExportTypeDef = ExportTypeDef.Bmp

        Cursor.Current = Cursors.Default

        ' The graph control is hidden so that only this chart shows.
        GetPegoControl().Visible = False
        GetPepcoControl().Visible = True

        GetPepcoControl().PeFunction.ReinitializeResetImage()

        ' The form back color uses the same 102, 153, 255 blue as the chart desk and background.
        Me.BackColor = ColorTranslator.FromOle(RGB(102, 153, 255))

    End Sub
    '________________________________________________________________________________________________________________________________________________________

End Class
