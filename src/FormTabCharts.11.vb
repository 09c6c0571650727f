' Two routines fill the chart control returned by GetPepcoControl with one series of category
' shares, then give it a fixed style. PopulateChart picks a table path from AppState.Criterion0,
' Criterion1 and TableKind, loads it, and turns each category's count into a percentage of the
' total. ShowFilteredChart instead reads AppState.Frequencies and ItemLabels, and turns them into
' fractions of their sum. It calls RenderTargetChart when the input is rejected. Both hide the
' other chart controls, write point labels and values at zero-based indexes, and apply styling
' before the final ReinitializeResetImage.
Imports Gigasoft.ProEssentials.Enums

Partial Public Class FormTabCharts
    Inherits Form

    ''' <summary>
    '''   Histogram
    ''' </summary>
    Private Sub PopulateChart()
        ' The aggregate button is hidden because it has no role in this chart.
        GetAggregaButton().Visible = False
        ' A is indexed by the category code read from column 0, so every code must fall within
        ' 0..50. B holds the point labels and Y holds the plotted values, both 1-based.
        Dim A() As Double, B() As String
        Dim Y() As Single
        Dim K As Integer, RawW As Integer, i As Integer
        ReDim A(50) : ReDim B(50)
        Dim dt As DataTable, TotCases As Integer, rec As Integer
        ' When Criterion0 = 1, the same table is chosen whatever Criterion1 is. Otherwise
        ' TableKind selects the table, and a TableKind outside 1..4 leaves ProbePath at its
        ' previous value.
        If AppState.Criterion0 = 1 And AppState.Criterion1 = 1 Then AppState.ProbePath = StringLookup.GetText(858584974)
        If AppState.Criterion0 = 1 And AppState.Criterion1 <> 1 Then AppState.ProbePath = StringLookup.GetText(858584974)
        If AppState.Criterion0 <> 1 And AppState.Criterion1 = 1 Then
            If AppState.TableKind = 1 Then AppState.ProbePath = StringLookup.GetText(858588414)
            If AppState.TableKind = 2 Then AppState.ProbePath = StringLookup.GetText(858588951)
            If AppState.TableKind = 3 Then AppState.ProbePath = StringLookup.GetText(858290851)
            If AppState.TableKind = 4 Then AppState.ProbePath = StringLookup.GetText(858588748)
        End If
        If AppState.Criterion0 <> 1 And AppState.Criterion1 <> 1 Then
            If AppState.TableKind = 1 Or AppState.TableKind = 3 Then AppState.ProbePath = StringLookup.GetText(858589372)
            If AppState.TableKind = 2 Then AppState.ProbePath = StringLookup.GetText(858590153)
            If AppState.TableKind = 4 Then AppState.ProbePath = StringLookup.GetText(858589925)
        End If
        ' Column 0 of each row is read as a category code and column 1 as its count. Rows are
        ' walked up to AppState.RowCount, not dt.Rows.Count, so the two must agree.
        dt = AppState.LoadTable(AppState.ProbePath)
        ' - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - '
        K = 0
        ' K is the total count. Each Val result is rounded into the Integer as it is added, so K
        ' should be nonzero for the percentages that follow.
        For i = 1 To AppState.RowCount
            K += Val(dt.Rows(i - 1)(1))
        Next
        RawW = 0
        For i = 1 To AppState.RowCount
            RawW = Val(dt.Rows(i - 1)(1))
            ' Each count becomes a percentage of K, formatted with the looked-up pattern and
            ' converted back into the Double slot for its code. With counts 3 and 1, K = 4, so the
            ' code holding 3 gets 75 and the other gets 25.
            A(Val(dt.Rows(i - 1)(0))) = Format(RawW / K * 100, StringLookup.GetText(858393088))
        Next
        ReDim Y(50)
        ' Point i takes A(i), the value stored for category code i, not the value from row i. A
        ' code with no row plots 0, and a code above RowCount is not plotted.
        For i = 1 To AppState.RowCount
            ' Str(i) adds a leading space before the number, which separates it from the looked-up
            ' prefix.
            B(i) = StringLookup.GetText(858590523) & Str(i)
            Y(i) = A(i)
        Next
        ' When the loop ends, i is RowCount + 1, so TotCases equals RowCount.
        TotCases = i - 1
        ' The visibility toggles and the three reset calls clear the previous chart. Both controls
        ' stay hidden while the new points are written.
        GetPepcoControl().Visible = False : GetPegoControl().Visible = True
        GetPepcoControl().PeFunction.Reinitialize()
        GetPepcoControl().PeFunction.ReinitializeResetImage()
        GetPepcoControl().PeFunction.Reset()
        GetPegoControl().Visible = False : GetPepcoControl().Visible = False
        GetPepcoControl().PeData.Subsets = 0
        GetPepcoControl().PeData.Points = TotCases
        rec = 0
        ' rec maps the 1-based arrays onto the control's 0-based point indexes.
        For i = 1 To TotCases
            GetPepcoControl().PeString.PointLabels(rec) = B(i)
            GetPepcoControl().PeData.X(0, rec) = Y(i)
            rec = rec + 1
        Next
        ' - - -
        GetPepcoControl().PeColor.SubsetColors(0) = Color.FromArgb(255, 198, 0, 0)
        ' The fixed 16-colour palette uses indexes 0..15. ShowFilteredChart repeats the same
        ' palette.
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
        ' - - -
        GetPepcoControl().PeString.MainTitle = StringLookup.GetText(858590469)
        GetPepcoControl().PeFonts.MainTitle.Font = StringLookup.GetText(858395664)
        ' The subtitle is a looked-up prefix, then AppState.Messages(1396), then a looked-up
        ' suffix.
        GetPepcoControl().PeString.SubTitle = StringLookup.GetText(858416116) & AppState.Messages(1396) & StringLookup.GetText(858397353)
        GetPepcoControl().PeFonts.SubTitle.Font = StringLookup.GetText(858395664)
        GetPepcoControl().PeUserInterface.Allow.FocalRect = False
        ' One decimal place suits the percentage values.
        GetPepcoControl().PeData.Precision = DataPrecision.OneDecimal
        GetPepcoControl().PePlot.DataShadows = DataShadows.ThreeDimensional
        GetPepcoControl().PePlot.Show3DShadow = False
        GetPepcoControl().PeUserInterface.AutoExplode = AutoExplode.AllSubsets
        GetPepcoControl().PeConfigure.PrepareImages = True
        GetPepcoControl().PeConfigure.CacheBmp = True
        GetPepcoControl().PeFonts.FontSize = FontSize.Medium
        GetPepcoControl().PeFonts.Fixed = True
        GetPepcoControl().PeColor.BitmapGradientMode = True
        GetPepcoControl().PeColor.QuickStyle = QuickStyle.MediumInset
        GetPepcoControl().PeString.TextShadows = TextShadows.Shadows
        GetPepcoControl().PeFonts.MainTitle.Bold() = True
        GetPepcoControl().PeFonts.SubTitle.Bold() = True
        GetPepcoControl().PeFonts.Label.Bold() = True
        GetPepcoControl().PeFonts.FontSize = FontSize.Medium
        ' The image is drawn at 600 dpi in both directions.
        GetPepcoControl().PeSpecial.DpiX = 600
        GetPepcoControl().PeSpecial.DpiY = 600
        GetPepcoControl().PeConfigure.RenderEngine = RenderEngine.GdiPlus
        GetPepcoControl().PeConfigure.AntiAliasText = True
        GetPepcoControl().PeConfigure.AntiAliasGraphics = True
        ' This call redraws with the settings so far. The later settings are drawn by the call at
        ' the end, so where a property is set twice, such as BitmapGradientMode, the last value
        ' wins.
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
        ' The form background uses the same RGB as the chart's Desk and GraphBackground.
        Me.BackColor = ColorTranslator.FromOle(RGB(102, 153, 255))
        GetPepcoControl().PeFonts.SizeTitleCntl = 0.8
        ' FontSize is set to Medium twice above, and this Large setting is the one that stays.
        GetPepcoControl().PeFonts.FontSize = FontSize.Large
        GetPepcoControl().PeUserInterface.Dialog.ExportTypeDef = ExportTypeDef.Bmp
        Cursor.Current = Cursors.Default
        GetPepcoControl().Visible = True
        GetPepcoControl().PeFunction.ReinitializeResetImage()
        Text = StringLookup.GetText(858371720)
        ' ChartState = 1 records which chart is now shown.
        AppState.ChartState = 1
    End Sub

    Private Sub ShowFilteredChart()
        GetPegoControl().Visible = False
        GetPepcoControl().Visible = False
        GetPesgoControl().Visible = False
        Dim N, K, L, Ind As Integer, C As String
        ' For InputKind 2, when column option 2 matches Messages(1298) ignoring case, a message is
        ' shown and RenderTargetChart is drawn instead.
        If AppState.InputKind = 2 And UCase(AppState.ColumnOptions(2)) = UCase(AppState.Messages(1298)) Then
            MsgBox(StringLookup.GetText(858422560))
            GetPepcoControl().Visible = True
            RenderTargetChart()
            Exit Sub
        End If
        GetAggregaButton().Visible = False
        ShortHelp.Left = 280
        ' C supplies the main title and N is the number of items to plot.
        GetPegoControl().Visible = False : C = AppState.ConfigValues(7) : N = AppState.ValueCount : GetPepcoControl().PeData.Subsets = 0
        Ind = 0
        ' Ind sums the frequencies, and each Val result is rounded into the Integer at each step.
        ' The first negative frequency shows a message and falls back to RenderTargetChart.
        For L = 1 To N
            Ind += Val(AppState.Frequencies(L))
            If Val(AppState.Frequencies(L)) < 0 Then
                MsgBox(StringLookup.GetText(858422560))
                RenderTargetChart()
                Exit Sub
            End If
        Next
        ' A zero sum is rejected here, which also keeps the division below from dividing by zero.
        ' Small fractional frequencies can round to a zero sum.
        If Ind = 0 Then
            MsgBox(StringLookup.GetText(858422560))
            RenderTargetChart()
            Exit Sub
        End If
        ' The control gets one point for each item, from ItemLabels(i) and Frequencies(i).
        GetPepcoControl().PeData.Points = N
        K = 0
        ' - - -
        For i = 1 To N
            GetPepcoControl().PeString.PointLabels(K) = AppState.ItemLabels(i)
            ' Values are fractions, not percentages: frequencies 2 and 6 give Ind = 8, so 0.25 and
            ' 0.75.
            GetPepcoControl().PeData.X(0, K) = Val(AppState.Frequencies(i)) / Ind
            K = K + 1
        Next
        ' The control is reinitialized once the data is in place. The styling that follows takes
        ' effect at the closing ReinitializeResetImage.
        GetPepcoControl().PeFunction.Reinitialize()
        GetPepcoControl().PeFunction.ReinitializeResetImage()
        ' Hiding and then showing the control forces it to be redrawn.
        GetPepcoControl().Visible = False
        GetPepcoControl().Visible = True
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
        ' The main title is the configured text from ConfigValues(7) in upper case, and the
        ' subtitle's middle part is upper-cased too.
        GetPepcoControl().PeString.MainTitle = UCase(C)
        GetPepcoControl().PeFonts.MainTitle.Font = StringLookup.GetText(858395664)
        GetPepcoControl().PeString.SubTitle = StringLookup.GetText(858416116) & UCase(AppState.Messages(1396)) & StringLookup.GetText(858397353)
        GetPepcoControl().PeFonts.SubTitle.Font = StringLookup.GetText(858395664)
        GetPepcoControl().PeUserInterface.Allow.FocalRect = False
        GetPepcoControl().PeData.Precision = DataPrecision.OneDecimal
        GetPepcoControl().PePlot.DataShadows = DataShadows.ThreeDimensional
        GetPepcoControl().PePlot.Show3DShadow = False
        GetPepcoControl().PeUserInterface.AutoExplode = AutoExplode.AllSubsets
        GetPepcoControl().PeConfigure.PrepareImages = True
        GetPepcoControl().PeConfigure.CacheBmp = True
        GetPepcoControl().PeFonts.FontSize = FontSize.Medium
        GetPepcoControl().PeFonts.Fixed = True
        GetPepcoControl().PeColor.BitmapGradientMode = True
        GetPepcoControl().PeColor.QuickStyle = QuickStyle.MediumInset
        GetPepcoControl().PeString.TextShadows = TextShadows.Shadows
        GetPepcoControl().PeFonts.MainTitle.Bold() = True
        GetPepcoControl().PeFonts.SubTitle.Bold() = True
        GetPepcoControl().PeFonts.Label.Bold = True
        GetPepcoControl().PeFonts.FontSize = FontSize.Medium
        GetPepcoControl().PeSpecial.DpiX = 600
        GetPepcoControl().PeSpecial.DpiY = 600
        GetPepcoControl().PeConfigure.RenderEngine = RenderEngine.GdiPlus
        GetPepcoControl().PeConfigure.AntiAliasText = True
        GetPepcoControl().PeConfigure.AntiAliasGraphics = True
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
        GetPepcoControl().PeFonts.FontSize = FontSize.Large
        GetPepcoControl().PeUserInterface.Dialog.ExportTypeDef = ExportTypeDef.Bmp
        Cursor.Current = Cursors.Default
        GetPepcoControl().Visible = True
        GetPepcoControl().PeFunction.ReinitializeResetImage()
        ' The form background is matched to the chart's Desk colour, as PopulateChart does.
        Me.BackColor = ColorTranslator.FromOle(RGB(102, 153, 255))
    End Sub
End Class
