' Sets up a chart window whose content is chosen by AppState.ekz(12). The Load handler first sets
' the toolbar buttons' state and captions, then runs one chart builder for that value, sizes the
' form from the screen and lays it out. The Resize handler stacks the three chart controls under
' the tool strip and sets their colours. MenuLocked is set at load and cleared again on close.
' BuildChartData turns per-unit counts from a loaded table into percentage bars on the Pego
' control.
Option Explicit On
Option Strict Off
Partial Public Class FormTabCharts
    Inherits Form

    Private Sub ApplyTabSelection(sender As Object, e As EventArgs) Handles MyBase.Load
        ' And evaluates both operands, so the button is enabled only when AnalysisMode is 4 and
        ' AnalysisStep is 0 together; every other combination disables it.
        If AppState.AnalysisMode = 4 And AppState.AnalysisStep = 0 Then
            GetAggregaButton().Enabled = True
        Else
            GetAggregaButton().Enabled = False
        End If
        Me.Icon = My.Forms.MainForm.Icon

        ' This ekz(12) value is the same one matched by the second Case below, so that chart opens
        ' without the histogram, pie and short-help items.
        If AppState.ekz(12) = StringLookup.GetString(858474778) Then
            GetHistoButton().Visible = False
            GetPieButton().Visible = False
            ShortHelp.Visible = False
        End If
        GetHistoButton().Text = AppState.Messages(595)
        GetPieButton().Text = AppState.Messages(1443)
        GetExportButton().Text = AppState.Messages(1478)
        ' ShortHelp takes the same message text as the export button.
        ShortHelp.Text = AppState.Messages(1478)
        GetSaveButton().Text = AppState.Messages(907)
        ' Stays locked until OnFormClosed resets it.
        AppState.MenuLocked = True
        ' Each Case compares strings for equality and the first match wins; an ekz(12) value
        ' matching no Case leaves the form with only the button setup and sizing below.
        Select Case AppState.ekz(12)
            Case StringLookup.GetString(858419018)
                Me.Text = AppState.Messages(1056)
                BuildChartData()
            Case StringLookup.GetString(858474778)
                If AppState.elr(16) = 2 Then
                    GetAggregaButton().Text = StringLookup.GetString(858370232)
                    GetAggregaButton().Visible = True
                End If
                Me.Text = UCase(Trim(AppState.Messages(36)))
                BuildChart()
            Case StringLookup.GetString(858302063)
                Me.Text = UCase(Trim(AppState.Messages(23)))
                LoadSignificanceChart()
            Case StringLookup.GetString(858424489)
                Me.Text = AppState.Messages(1410) & StringLookup.GetString(858584837)
                RenderDataChart()
            Case StringLookup.GetString(858380341)
                GetHistoButton().Text = UCase(AppState.Messages(785))
                GetPieButton().Text = AppState.Messages(1298)
                Me.Text = UCase(AppState.Messages(241))
                RenderColoredChart()
            ' These four cases keep whatever title the form already has.
            Case StringLookup.GetString(858679650)
                LoadDetailChart()
            Case StringLookup.GetString(858426035)
                BuildPointChart()
            Case StringLookup.GetString(858280660)
                BuildAnnotatedChart()
            Case StringLookup.GetString(858296025)
                PopulateChart()
            Case StringLookup.GetString(858406864)
                BuildSummaryChart()
            Case StringLookup.GetString(858445591)
                Me.Text = UCase(Trim(AppState.Messages(34)))
                LoadSummaryChart()
            Case StringLookup.GetString(858400443)
                Me.Text = StringLookup.GetString(858584861)
                ' Each of these two ReadMode values builds its chart, resets ReadMode to 0 so the
                ' next load takes the Else branch, and then leaves the Sub. The aggregate button
                ' check, the screen sizing and ResizeGraphs below are therefore skipped.
                If AppState.ReadMode = 8979 Then
                    BuildComparisonChart()
                    AppState.ReadMode = 0
                    Exit Sub
                ElseIf AppState.ReadMode = 8976 Then
                    DispatchChartCommand(Me, New System.EventArgs)
                    AppState.ReadMode = 0
                    Exit Sub
                Else
                    RenderTargetChart()
                End If
            ' Only the title is set for this value; no builder runs.
            Case StringLookup.GetString(858583682)
                Me.Text = StringLookup.GetString(858584861)
            Case StringLookup.GetString(858583695)
                Me.Text = StringLookup.GetString(858585082)
                BuildPercentageChart()
            Case StringLookup.GetString(858585050)
                If AppState.ele = False Then
                    Me.Text = StringLookup.GetString(858584996) & UCase(AppState.ekz(4)) & StringLookup.GetString(858405935)
                Else
                    Me.Text = StringLookup.GetString(858585082)
                End If
                BuildChart3()

            Case StringLookup.GetString(858493390)
                ReloadCharts()
        End Select
        ' This decides the aggregate button's final visibility and overrides anything set above or
        ' by a builder, such as the Visible = False in BuildChartData.
        If AppState.ekz(12) = StringLookup.GetString(858474778) And AppState.elr(16) = 2 Then
            GetAggregaButton().Visible = True
        Else
            GetAggregaButton().Visible = False
        End If

        Dim r2 = My.Computer.Screen.Bounds
        Dim Hvideo As Integer = r2.Height
        r2 = My.Computer.Screen.Bounds
        Dim Wvideo As Integer = r2.Width

        ' Int truncates the scaled size. On a 1920x1080 screen the width is Int(902.4) = 902 and
        ' the height is Int(637.2) = 637.
        Me.Width = Int(Wvideo * 47 / 100)
        Me.Height = Int(Hvideo * 59 / 100)

        ' Called directly so the chart layout runs once the size is set, whichever chart was
        ' built.
        ResizeGraphs(Me, New System.EventArgs)
    End Sub

    Private Sub ResizeGraphs(sender As Object, e As EventArgs) Handles Me.Resize
        ' The white backgrounds are applied only when dark mode is on. The Pesgo control also gets
        ' BorderTypes 2, and all three controls redraw.
        If AppState.DarkModeEnabled = True Then
            GetPegoControl().PeColor.Desk = Color.White
            GetPegoControl().PeColor.GraphBackground = Color.White
            GetPepcoControl().PeColor.Desk = Color.White
            GetPepcoControl().PeColor.GraphBackground = Color.White
            GetPesgoControl().PeColor.Desk = Color.White
            GetPesgoControl().PeColor.GraphBackground = Color.White
            GetPesgoControl().PeConfigure.BorderTypes = 2
            GetPesgoControl().Refresh()
            GetPepcoControl().Refresh()
            GetPegoControl().Refresh()
        End If

        GetPepcoControl().Width = Me.Width
        GetPegoControl().Width = Me.Width
        GetPesgoControl().Width = Me.Width

        GetPepcoControl().Top = GetToolStrip().Height
        GetPegoControl().Top = GetToolStrip().Height
        GetPesgoControl().Top = GetToolStrip().Height

        ' Leaves room for twice the tool strip height. A 637-pixel form with a 25-pixel strip
        ' gives charts 587 pixels high.
        GetPepcoControl().Height = Me.Height - GetToolStrip().Height * 2
        GetPegoControl().Height = Me.Height - GetToolStrip().Height * 2
        GetPesgoControl().Height = Me.Height - GetToolStrip().Height * 2
        ' This runs after the dark-mode block, so these pie colours replace the white it applies, at the
        ' load and on every resize.
        If GetPepcoControl().Visible = True And GetPieButton().Enabled = True Then
            GetPepcoControl().PeColor.Desk = Color.FromArgb(255, 102, 153, 255)
            GetPepcoControl().PeColor.GraphBackground = Color.FromArgb(255, 102, 153, 255)
            GetPepcoControl().PeColor.GraphForeground = Color.FromArgb(255, 255, 255, 255)
            GetPepcoControl().Refresh()
        End If

    End Sub

    Private Overloads Sub OnFormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' ekz(7) is cleared and the menu unlocked before the form is disposed.
        AppState.ekz(7) = String.Empty
        AppState.MenuLocked = False

        Me.Dispose()
    End Sub


    Private Sub BuildChartData()
        ' Hidden here; the check after the Select in the Load handler sets the final state.
        GetAggregaButton().Visible = False
        Dim P, NU, WF, NT, NL As Integer
        Dim Yus(50) As Double
        Dim Xval(50) As String
        Dim UniT As System.Data.DataTable

        ' When DictionaryType is 1 the same table is used whatever EnvironmentType is. Otherwise
        ' LemmaMode picks the table, and an unmatched LemmaMode leaves ProbePath as it was.
        If AppState.DictionaryType = 1 And AppState.EnvironmentType = 1 Then AppState.ProbePath = StringLookup.GetString(858584974)
        If AppState.DictionaryType = 1 And (Not (AppState.EnvironmentType = 1)) Then AppState.ProbePath = StringLookup.GetString(858584974)
        If (Not (AppState.DictionaryType = 1)) And AppState.EnvironmentType = 1 Then
            If AppState.LemmaMode = 1 Then AppState.ProbePath = StringLookup.GetString(858584599)
            If AppState.LemmaMode = 2 Then AppState.ProbePath = StringLookup.GetString(858589534)
            If AppState.LemmaMode = 4 Then AppState.ProbePath = StringLookup.GetString(858589296)
        End If
        If (Not (AppState.DictionaryType = 1)) And (Not (AppState.EnvironmentType = 1)) Then
            ' LemmaMode 3 has a table only in this non-1 environment branch.
            If AppState.LemmaMode = 1 Or AppState.LemmaMode = 3 Then AppState.ProbePath = StringLookup.GetString(858589372)
            If AppState.LemmaMode = 2 Then AppState.ProbePath = StringLookup.GetString(858590153)
            If AppState.LemmaMode = 4 Then AppState.ProbePath = StringLookup.GetString(858589925)
        End If
        UniT = AppState.LoadTable(AppState.ProbePath)

        ' NT is the total of column 1 over the first UnitCount rows, and every percentage below
        ' divides by it. The table needs at least UnitCount rows.
        NT = 0
        For NU = 1 To AppState.UnitCount                            ' NUMERO DI UNITA DA ANALIZZARE
            NT = NT + Val(UniT.Rows(NU - 1)(1))                     ' NUMERO TOTALE DI UNITÀ
        Next NU
        WF = 0
        For NU = 1 To AppState.UnitCount                            ' NUMERO DI UNITA DA ANALIZZARE
            WF = Val(UniT.Rows(NU - 1)(1))                          ' NUMERO DI UNITÀ
            ' Column 0 holds the unit number and indexes Yus, so it must lie within 0..50. The
            ' percentage is formatted as a string and converted back to Double under Option Strict
            ' Off. WF = 30 with NT = 120 gives 25.
            Yus(Val(UniT.Rows(NU - 1)(0))) = Format(CDbl(WF) / CDbl(NT) * 100, StringLookup.GetString(858393088))
        Next NU
        Dim Local_dato(50) As Single
        ' Labels and values are 1-based. Str puts a leading space before a positive number. A unit
        ' whose column-0 number lies outside 1..UnitCount is never read here.
        For NU = 1 To AppState.UnitCount                            ' NUMERO DI UNITA DA ANALIZZARE
            Xval(NU) = StringLookup.GetString(858590523) & Str(NU)

            Local_dato(NU) = CSng(Yus(NU))
        Next NU
        ' After the loop NU is UnitCount + 1, so NL equals UnitCount, and it is 0 when UnitCount
        ' is 0.
        NL = NU - 1
        GetPegoControl().Visible = False
        ' The Pego control is cleared and hidden, and the pie control is hidden, before new data
        ' is loaded.
        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PeFunction.ReinitializeResetImage()
        GetPegoControl().PeFunction.Reset()
        GetPepcoControl().Visible = False
        GetPegoControl().Visible = False
        GetPegoControl().PeData.Subsets = 0

        ' Chart points are 0-based, so point P reads array slot P + 1.
        GetPegoControl().PeData.Points = NL
        For P = 0 To NL - 1
            GetPegoControl().PeString.PointLabels(P) = Xval(P + 1)
            GetPegoControl().PeData.Y(0, P) = Local_dato(P + 1)
        Next P

        ' The style routine receives the control as Object, and the result is stored back through
        ' SetPegoControl before the defaults are applied.
        Dim PeChart As Object = GetPegoControl()
        AppState.ApplyChartStyle(PeChart)
        SetPegoControl(PeChart)
        ChartConfigurator.ApplyChartDefaults(GetPegoControl())
        ' Re-initialised after the defaults so the plot settings below are applied on top of them.
        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PePlot.Method = 6
        GetPegoControl().PeLegend.Style = 1
        GetPegoControl().PeLegend.Location = 0
        GetPegoControl().PeConfigure.ImageAdjustBottom = 50
        GetPegoControl().PeColor.QuickStyle = 4
        GetPegoControl().PeGrid.LineControl = 3
        GetPegoControl().PeGrid.InFront = False
        GetPegoControl().PeFunction.ReinitializeResetImage()
        GetPegoControl().PeUserInterface.HotSpot.Point = True
        GetPegoControl().PeString.MainTitle = StringLookup.GetString(858590469)
        GetPegoControl().PeFont.MainTitle.Font = StringLookup.GetString(858395664)
        GetPegoControl().PeString.SubTitle = StringLookup.GetString(858416116) & AppState.Messages(1396) & StringLookup.GetString(858397353)
        GetPegoControl().PeFont.SubTitle.Font = StringLookup.GetString(858395664)
        GetPegoControl().PePlot.Option.GradientBars = 15
        GetPegoControl().PePlot.DataShadows = 2
        ' These repeat the font settings made a few lines above.
        GetPegoControl().PeFont.MainTitle.Font = StringLookup.GetString(858395664)
        GetPegoControl().PeFont.SubTitle.Font = StringLookup.GetString(858395664)
        GetPegoControl().PeFont.SizeTitleCntl = 0.8
        GetPegoControl().PeFont.MainTitle.Bold = True
        GetPegoControl().PeUserInterface.Dialog.PlotCustomization = True
        GetPegoControl().PeUserInterface.Menu.DataPrecision = 0
        GetPegoControl().PeUserInterface.Menu.MarkDataPoints = 0
        GetPegoControl().PeUserInterface.Menu.ShowLegend = 0
        GetPegoControl().PeUserInterface.Menu.GraphPlusTable = 0
        GetPegoControl().PeString.SubsetLabels(0) = ""
        GetPegoControl().PeString.XAxisLabel = ""
        GetPegoControl().PeString.YAxisLabel = ""
        GetPegoControl().Visible = True
        Cursor.Current = Cursors.Default
        GetPegoControl().Visible = True
        ' The image is rebuilt again after the control is made visible.
        GetPegoControl().PeFunction.ReinitializeResetImage()

        ' Runs after the title set in the Load handler's Case, so this title is the one shown.
        Me.Text = StringLookup.GetString(858371720)
        Me.BackColor = System.Drawing.ColorTranslator.FromOle(RGB(255, 255, 255))
        GetPegoControl().PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        GetPegoControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)

    End Sub

End Class
