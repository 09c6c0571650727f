' Draws a two-axis scatter map of labelled terms on SecondaryChart, where each term's horizontal
' and vertical positions come from two user-chosen periods. PlotResults first validates the mode
' and the two period numbers, then picks a source table from AlternateTables, whether tbzd exists
' and the analysis type, and fills 1-based arrays of labels, x and y values. For one analysis type
' it also turns a frequency column into percentage shares, and then hands every array to
' ChartConfigurator.ConfigureChart. Afterwards it adds one bold, movable annotation per point,
' colored by quadrant, and sets titles, fonts, menus and the plot method before showing the chart.
' AppState.ProbePath is reused as scratch for every query, and the form fields CurrentIndex,
' PointCount and AnnotationIndex carry loop state between steps.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Math
Imports System.Windows.Forms
Imports Gigasoft.ProEssentials.Enums
Imports Gigasoft.ProEssentials

Partial Friend NotInheritable Class GalleryForm
    Inherits System.Windows.Forms.Form

    ' I colori delle note sono anche legati al quadrante di appartenenza


    Public Sub PlotResults()

        ' MAPPA DELLE PAROLE

        ' Inizializzaione

        Me.NotesTextBox.Visible = False

        ' Outside custom mode, a run with no selections is refused unless the analysis type is
        ' Messages(1149); the combo is switched to that type and nothing is drawn.
        If AppState.CustomModeEnabled = False Then
            If Me.AnalysisTypeComboBox.Text <> AppState.Messages(1149) And AppState.SelectionCount = 0 Then
                MsgBox(AppState.Messages(768))
                Me.AnalysisTypeComboBox.Text = AppState.Messages(1149)
                Exit Sub
            End If
        End If


        ' Due termini in orizzontale e verticale
        Me.MaxValue = AppState.FactorCount
        ' MaxValue is the upper bound for both period checks below, so it must be set from
        ' FactorCount before they run.
        ReportBuilder.LoadTopValues()
        ' Val returns 0 for non-numeric text, so an empty or non-numeric entry fails the "< 1"
        ' test. Both periods must lie between 1 and FactorCount, which the subtitle lookup below
        ' depends on.
        If Val(Trim(Me.LegendComboBox.Text)) < 1 _
            Or Val(Trim(Me.LegendComboBox.Text)) > Me.MaxValue Then
            MsgBox(AppState.Messages(835))
            Me.LegendComboBox.Focus()
            ' File number 2 is closed on both early exits so no handle stays open when validation
            ' fails.
            FileClose(2)
            Exit Sub
        ElseIf Val(Trim(Me.MarkerComboBox.Text)) < 1 _
            Or Val(Trim(Me.MarkerComboBox.Text)) > Me.MaxValue Then
            MsgBox(AppState.Messages(919))
            Me.MarkerComboBox.Focus()
            FileClose(2)
            Exit Sub

        End If
        ' All three charts stay hidden while SecondaryChart is rebuilt; only SecondaryChart is
        ' made visible again at the end.
        Me.SecondaryChart.Visible = False
        Me.ChartControl.Visible = False
        Me.PrimaryChart.Visible = False


        ' These arrays hold indices 0 to 300, and are enlarged below when a table has more rows.
        ' Slot 0 is never filled, so row k of the table goes to slot k.
        Dim px(300) As Double
        Dim py(300) As Double
        Dim l1(300) As String
        Dim pc(300) As Double

        ' PRIMO CICLO (fase prima)
        ' Zero Day
        ' Definizione dei numeri di riferimento x e y

        If AppState.CustomModeEnabled = False Then


            ' For the Messages(1247) analysis type, tbzd must already have rows; an empty table
            ' stops the run with the same message as the selection check above.
            If Me.AnalysisTypeComboBox.Text = AppState.Messages(1247) Then

                AppState.ProbePath = "SELECT * FROM tbzd"
                AppState.ProbeLength = 0
                AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                Me.CurrentIndex = AppState.ProbeLength
                If Me.CurrentIndex < 1 Then
                    MsgBox(AppState.Messages(768))
                    Me.AnalysisTypeComboBox.Text = AppState.Messages(1149)
                    Exit Sub
                End If
                ' CurrentIndex held only the row count here; it is cleared because the loops below
                ' reuse it as their counter.
                Me.CurrentIndex = 0

            End If

        End If


        ' zeroDayTable is 1 exactly when tbzd exists, and that flag steers both the source-table
        ' choice and the custom frequency queries.
        Dim zeroDayTable As Int16 = 0
        Dim tableName As String = "tbzd"
        Dim tableFound As Boolean = AppState.TableExists(tableName)
        If tableFound = True Then zeroDayTable = 1


        ' Six source tables are possible: the AlternateTables flag chooses the family, the tbzd
        ' flag chooses the variant, and without tbzd the Messages(1149) type picks a third table.
        If AppState.AlternateTables = True Then
            If zeroDayTable <> 1 Then
                If Me.AnalysisTypeComboBox.Text = AppState.Messages(1149) Then
                    AppState.ProbePath = "SELECT * FROM tbzodil"
                Else
                    AppState.ProbePath = "SELECT * FROM tbzod"
                End If
            Else
                AppState.ProbePath = "SELECT * FROM tbzodl"
            End If

        Else

            If zeroDayTable <> 1 Then
                If Me.AnalysisTypeComboBox.Text = AppState.Messages(1149) Then
                    AppState.ProbePath = "SELECT * FROM tbud"
                Else
                    AppState.ProbePath = "SELECT * FROM tbd"
                End If
            Else

                AppState.ProbePath = "SELECT * FROM tbudl"
            End If



        End If

        Dim periodTable As DataTable = AppState.GetTable(AppState.ProbePath)
        ' ReDim without Preserve is enough here because nothing has been stored yet; the arrays
        ' are sized to Rows.Count so slot Rows.Count is valid.
        If periodTable.Rows.Count > 300 Then ReDim px(periodTable.Rows.Count), py(periodTable.Rows.Count), l1(periodTable.Rows.Count), pc(periodTable.Rows.Count)

        With Me
            For .CurrentIndex = 1 To periodTable.Rows.Count
                ' Column 0 holds the label, so period n sits in column n+1; for example, period 3
                ' is read from column 4.
                Dim xColumn As Int16 = Val(Trim(LegendComboBox.Text)) + 1
                Dim yColumn As Int16 = Val(Trim(MarkerComboBox.Text)) + 1
                px(.CurrentIndex) = periodTable.Rows(.CurrentIndex - 1).Item(xColumn)
                py(.CurrentIndex) = periodTable.Rows(.CurrentIndex - 1).Item(yColumn)
                l1(.CurrentIndex) = periodTable.Rows(.CurrentIndex - 1).Item(0)

                ' A zero coordinate is nudged to 0.001 because the quadrant colouring below only
                ' tests strict signs, so a zero would match no colour rule.
                If px(.CurrentIndex) = 0 Then px(.CurrentIndex) = 0.001
                If py(.CurrentIndex) = 0 Then py(.CurrentIndex) = 0.001

            Next
        End With

        ' A VB For loop exits with its counter one past the end, so 5 rows leave CurrentIndex at 6
        ' and PointCount at 5; an empty table gives PointCount 0.
        Me.PointCount = Me.CurrentIndex - 1


        ' frequenze termini


        AppState.RunStatement(AppState.Tokens(7))
        ' Custom mode builds the query from ReportBuilder.QueryParts pieces joined by Tokens(11);
        ' otherwise a fixed token query is used.
        If AppState.CustomModeEnabled = True Then
            AppState.ProbePath = ReportBuilder.QueryParts(4) + AppState.Tokens(11) + ReportBuilder.QueryParts(11) + AppState.Tokens(11) + ReportBuilder.QueryParts(5)
        Else
            AppState.ProbePath = AppState.Tokens(13)
        End If
        Dim scalarResult As String = String.Empty
        AppState.ReadScalar(AppState.ProbePath, scalarResult)
        Dim prefix As String = Strings.Left(scalarResult, 3)

        ' This statement is executed before any frequency query is chosen; if SelectedMode below
        ' matches no case, ProbePath still holds it and GetTable reads it.
        AppState.ProbePath = ReportBuilder.QueryParts(2) + AppState.Tokens(11) + AppState.Tokens(2) + AppState.Tokens(11) + AppState.Tokens(15)
        AppState.ExecuteSql(AppState.ProbePath)

        ' Percentage shares are computed only for the Messages(1149) analysis type; for other
        ' types pc keeps the zeros it was created with when passed to ConfigureChart.
        If Me.AnalysisTypeComboBox.Text = AppState.Messages(1149) Then

            If AppState.CustomModeEnabled = True Then

                ' In custom mode there are four query shapes, chosen by whether Tokens(1) is
                ' "anoval" and by the tbzd flag.
                If AppState.Tokens(1) <> "anoval" Then
                    If zeroDayTable <> 1 Then

                        AppState.ProbePath = ReportBuilder.QueryParts(4) + _
                            AppState.Tokens(11) + ReportBuilder.QueryParts(8) + AppState.Tokens(11) + ReportBuilder.QueryParts(18) + AppState.Tokens(11) _
                            + ReportBuilder.QueryParts(7) + AppState.Tokens(11) + ReportBuilder.QueryParts(5)
                    Else

                        AppState.ProbePath = ReportBuilder.QueryParts(4) + _
                            AppState.Tokens(11) + ReportBuilder.QueryParts(9) + AppState.Tokens(11) + ReportBuilder.QueryParts(10) + AppState.Tokens(11) _
                            + AppState.Tokens(5) + AppState.Tokens(11) + AppState.Tokens(15)
                    End If

                Else
                    If zeroDayTable <> 1 Then

                        AppState.ProbePath = ReportBuilder.QueryParts(4) + _
                            AppState.Tokens(11) + AppState.Tokens(4) + AppState.Tokens(2) + AppState.Tokens(3) + AppState.Tokens(3) + ReportBuilder.QueryParts(16) + AppState.Tokens(11) _
                            + ReportBuilder.QueryParts(8) + AppState.Tokens(11) + AppState.Tokens(15)
                    Else
                        AppState.ProbePath = ReportBuilder.QueryParts(4) + _
                            AppState.Tokens(11) + AppState.Tokens(6) + AppState.Tokens(11) + AppState.Tokens(14) + AppState.Tokens(2) + AppState.Tokens(3) + AppState.Tokens(3) + AppState.Tokens(17) + AppState.Tokens(11) _
                            + ReportBuilder.QueryParts(16) + AppState.Tokens(11) + AppState.Tokens(15)
                    End If

                End If
            Else


                ' Outside custom mode only SelectedMode values 13, 14 and 15 get their own query.
                Select Case AppState.SelectedMode

                    Case 15

                        AppState.ProbePath = ReportBuilder.QueryParts(4) + _
                            AppState.Tokens(2) + AppState.Tokens(20) + AppState.Tokens(2) + ReportBuilder.QueryParts(11)
                    Case 13

                        AppState.ProbePath = ReportBuilder.QueryParts(4) + _
                            AppState.Tokens(2) + AppState.Tokens(4) + AppState.Tokens(2) + AppState.Tokens(3) + AppState.Tokens(11) + AppState.Tokens(5) + AppState.Tokens(11) + AppState.Tokens(15)

                    Case 14


                        AppState.ProbePath = ReportBuilder.QueryParts(4) + _
                            AppState.Tokens(2) + AppState.Tokens(4) + AppState.Tokens(2) + AppState.Tokens(3) + AppState.Tokens(11) + AppState.Tokens(17) + AppState.Tokens(11) + ReportBuilder.QueryParts(16) + AppState.Tokens(11) + AppState.Tokens(15)

                End Select

            End If

            ' Column 1 of this table is read as the frequency of each row.
            Dim freqTable As DataTable = AppState.GetTable(AppState.ProbePath)

            Me.RowCount = freqTable.Rows.Count


            Me.TotalValue = 0

            With Me
                ' The first pass sums all frequencies so that the second pass can express each one
                ' as a share of the total.
                For .CurrentIndex = 0 To .RowCount - 1
                    .TotalValue = .TotalValue + freqTable.Rows(.CurrentIndex).Item(1)
                Next

                ' ReDim Preserve keeps shares already set while growing pc so that slot RowCount
                ' exists.
                If .RowCount > UBound(pc) Then ReDim Preserve pc(.RowCount)
                For .CurrentIndex = 1 To .RowCount
                    ' The shares sum to 100; for example, frequencies 2, 3 and 5 give a total of
                    ' 10 and shares 20, 30 and 50 in slots 1 to 3.
                    pc(.CurrentIndex) = (freqTable.Rows(.CurrentIndex - 1).Item(1) / .TotalValue) * 100
                Next


            End With

        End If

        ' Tokens(7) is run again here, after the frequency queries, as it was before them.
        AppState.RunStatement(AppState.Tokens(7))

        ' CORE

        Me.SecondaryChart.PeFunction.Reinitialize()
        Me.SecondaryChart.PeFunction.ReinitializeResetImage()
        Me.SecondaryChart.PeFunction.Reset()

        ' GraphMode and ChartLabel are stored on the form and passed to ConfigureChart with the
        ' arrays and PointCount.
        Me.GraphMode = 1
        Me.ChartLabel = AppState.Tokens(83)

        Me.SecondaryChart.PeAnnotation.Show = False
        AppState.ApplyChartTheme(Me.SecondaryChart)
        ChartConfigurator.ConfigureChart(Me.SecondaryChart, l1, px, py, pc, Me.PointCount, Me.GraphMode, Me.ChartLabel)

        ' Annotation slots start at 0 while point slots start at 1, so point k is drawn as
        ' annotation k-1.
        Me.AnnotationIndex = 0

        ' MinMax manual scaling is set on all three axes after ConfigureChart has filled the data.
        Me.SecondaryChart.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax

        Me.SecondaryChart.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax
        Me.SecondaryChart.PeGrid.Configure.ManualScaleControlZ = ManualScaleControl.MinMax

        With Me
            For .CurrentIndex = 1 To .PointCount
                ' Because of the earlier zero nudge, every point has non-zero coordinates and
                ' matches exactly one of these four sign rules, one colour per quadrant.
                If px(.CurrentIndex) > 0 And py(.CurrentIndex) > 0 Then Me.SecondaryChart.PeColor.PointColors(0, Me.AnnotationIndex) = Color.FromArgb(200, 0, 0, 200)

                If px(.CurrentIndex) < 0 And py(.CurrentIndex) < 0 Then Me.SecondaryChart.PeColor.PointColors(0, Me.AnnotationIndex) = Color.FromArgb(200, 200, 0, 200)
                If px(.CurrentIndex) < 0 And py(.CurrentIndex) > 0 Then Me.SecondaryChart.PeColor.PointColors(0, Me.AnnotationIndex) = Color.FromArgb(200, 200, 0, 0)
                If px(.CurrentIndex) > 0 And py(.CurrentIndex) < 0 Then Me.SecondaryChart.PeColor.PointColors(0, Me.AnnotationIndex) = Color.FromArgb(200, 0, 200, 200)
                Me.SecondaryChart.PeAnnotation.Graph.X(Me.AnnotationIndex) = px(.CurrentIndex)
                Me.SecondaryChart.PeAnnotation.Graph.Y(Me.AnnotationIndex) = py(.CurrentIndex)
                Me.SecondaryChart.PeAnnotation.Graph.Type(Me.AnnotationIndex) = 37
                Me.SecondaryChart.PeAnnotation.Graph.Text(Me.AnnotationIndex) = l1(.CurrentIndex)
                Me.SecondaryChart.PeAnnotation.Graph.InFront(Me.AnnotationIndex) = CType(2, AnnotationInFront)
                Me.SecondaryChart.PeFont.GraphAnnotationTextSize = 80
                Me.SecondaryChart.PeAnnotation.Graph.Bold(Me.AnnotationIndex) = True
                ' Annotations were turned off before configuration, so they become visible only if
                ' at least one point is drawn.
                Me.SecondaryChart.PeAnnotation.Show = True
                Me.AnnotationIndex += 1

            Next
        End With
        Me.SecondaryChart.PePlot.Option.GraphDataLabels = False

        ' Annotation hot spots are on while data hot spots are off, so clicks and drags act on the
        ' term labels rather than the plotted points.
        Me.SecondaryChart.PeAnnotation.Graph.Moveable = True

        Me.SecondaryChart.PeUserInterface.HotSpot.Data = False


        Me.SecondaryChart.PeUserInterface.HotSpot.GraphAnnotation = True
        Me.SecondaryChart.PeFont.FontSize = Enums.FontSize.Medium
        Me.SecondaryChart.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)

        Dim periodPair As String = Trim(Me.LegendComboBox.Text) + AppState.Tokens(15) + Trim(Me.MarkerComboBox.Text)
        Me.SecondaryChart.PeString.MainTitle = Me.AnalysisTypeComboBox.Text


        ' periodi parola orizzontale
        If AppState.[end] IsNot Nothing Then


            ' Both combo values were already checked to lie in 1..FactorCount, so they serve
            ' directly as indices into [end].
            Me.SecondaryChart.PeString.SubTitle = "Horizontal Time Period: " + Str(CDbl(Me.LegendComboBox.Text)) + AppState.Tokens(15) + String.Format(AppState.Tokens(945), AppState.[end](CInt(CDbl(Me.LegendComboBox.Text)))) + "   Vertical Time Period: " + Str(CDbl(Me.MarkerComboBox.Text)) + AppState.Tokens(15) + String.Format(AppState.Tokens(945), AppState.[end](CInt(CDbl(Me.MarkerComboBox.Text)))) + " "
        End If


        ' Both titles share the Tokens(18) font and are not bold.
        Me.SecondaryChart.PeFont.SubTitle.Font = AppState.Tokens(18)
        Me.SecondaryChart.PeFont.SubTitle.Bold = False
        Me.SecondaryChart.PeFont.MainTitle.Font = AppState.Tokens(18)
        Me.SecondaryChart.PeFont.MainTitle.Bold = False
        Me.SecondaryChart.PeUserInterface.Cursor.PromptTracking = False
        Me.SecondaryChart.PeUserInterface.Menu.DataShadow = MenuControl.Show
        Me.SecondaryChart.PeUserInterface.Menu.DataPrecision = MenuControl.Show
        Me.SecondaryChart.PeUserInterface.Menu.IncludeDataLabels = MenuControl.Show
        Me.SecondaryChart.PeUserInterface.Menu.MarkDataPoints = MenuControl.Show


        Me.SecondaryChart.PeUserInterface.Menu.ShowLegend = MenuControl.Show
        Me.SecondaryChart.PeUserInterface.Menu.PlotMethod = MenuControl.Show
        Me.SecondaryChart.PeColor.Desk = Color.FromArgb(255, 255, 255, 255)


        Me.SecondaryChart.PePlot.Allow.Bubble = True
        ' Custom menu entry 0 is always set; entries 1 and 2 and plot method 7 apply to every
        ' analysis type except Messages(1247), which uses plain points.
        Me.FirstMenuText = AppState.Messages(1445) + AppState.Tokens(16) + AppState.Messages(205) + AppState.Tokens(16) + AppState.Messages(174)
        Me.SecondaryChart.PeUserInterface.Menu.CustomMenuText(0) = Me.FirstMenuText
        If Me.AnalysisTypeComboBox.Text <> AppState.Messages(1247) Then
            Me.FirstMenuText = AppState.Tokens(16) + AppState.Messages(953) + AppState.Tokens(16) + AppState.Messages(744)
            Me.SecondaryChart.PeUserInterface.Menu.CustomMenuText(1) = Me.FirstMenuText
            Me.SecondMenuText = AppState.Messages(1444) + AppState.Tokens(16) + AppState.Messages(953) + AppState.Tokens(16) + AppState.Messages(744)
            Me.SecondaryChart.PeUserInterface.Menu.CustomMenuText(2) = Me.SecondMenuText

            Me.SecondaryChart.PePlot.Method = CType(7, SGraphPlottingMethod)


        Else
            Me.SecondaryChart.PePlot.Method = SGraphPlottingMethod.Point

        End If


        ' Custom menu entries (1,1) and (1,2) are hidden when the horizontal period is not before
        ' the vertical one, when the vertical period is the last, or when there are 50 or more
        ' points; for example, periods 4 and 2 hide them.
        If Val(Trim(LegendComboBox.Text)) >= Val(Trim(MarkerComboBox.Text)) Or Me.MarkerComboBox.Text = AppState.FactorCount Or PointCount >= 50 Then
            Me.SecondaryChart.PeUserInterface.Menu.CustomMenu(1, 1) = Enums.CustomMenu.Hide
            Me.SecondaryChart.PeUserInterface.Menu.CustomMenu(1, 2) = Enums.CustomMenu.Hide

        End If

        ' Matrice speciale in sequenza
        If AppState.ReadMode = 2 Then
            ' ReadMode 2 forces the point method, and this only works because it runs after the
            ' method chosen above and overrides it.
            Me.SecondaryChart.PePlot.Method = SGraphPlottingMethod.Point

        End If
        ' Dark mode sets a white desk and background and removes the border.
        If AppState.DarkModeEnabled = True Then
            Me.SecondaryChart.PeColor.Desk = Color.White
            Me.SecondaryChart.PeColor.GraphBackground = Color.White
            Me.SecondaryChart.PeConfigure.BorderTypes = TABorder.NoBorder
        End If

        Me.SecondaryChart.Visible = True
        Me.PrimaryChart.Visible = False
        Me.ChartOptionsButton.Enabled = True
        ' Export is disabled while options and reset stay available for this chart.
        Me.ExportButton.Enabled = False
        Me.GalleryResetButton.Enabled = True
        ' The follow-up opens at most once per form, and only for analysis types other than
        ' Messages(1149) with more than 20 points; IsFollowUpShown is set before the call.
        If Me.AnalysisTypeComboBox.Text <> AppState.Messages(1149) And PointCount > 20 Then
            If Me.IsFollowUpShown = False Then
                Me.IsFollowUpShown = True

                Me.ShowFollowUp()
            End If
        End If


    End Sub



End Class
