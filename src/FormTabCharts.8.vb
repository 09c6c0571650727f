' Draws a radial profile of up to twenty terms for one report code on the PesgoControl graph,
' reading its data from spreadsheet files whose paths are built from wrd pieces and the code.
' BuildChart first picks the code from AppState.ReportCodes and probes a first file. Only when
' that probe reports rows does it remap the code through a lookup table, load the term table,
' place each term on a circle and configure the chart. The resolved code is written back into
' AppState.ReportCodes(4), which then feeds both chart titles. AppState.curva,
' AppState.oggetti_chiave and the button labels are updated at the end.
Imports GalleFen.MyProc
Imports GalleFen.MyImage
Imports GalleFen.ExcelManagement
Imports GalleFen.MyStatistic
Imports GalleFen.MyDocument
Imports Nevron.Chart
Partial Public Class FormTabCharts
    Inherits System.Windows.Forms.Form

#Region "grafici_EX; profili lessicali degli EX"
    ''' <summary>
    ''' Recalculates everything on each call from shared AppState values and writes the results into
    ''' PesgoControl's graph properties and annotations; nothing is drawn when the first probe
    ''' reports zero rows.
    ''' </summary>
    Private Sub BuildChart()
        Dim i As Integer
        Dim passo As Integer

        ' The control's size is read before any chart work so the later x correction can use
        ' height/width; for example 600/800 = 0.75 shrinks every horizontal offset by a quarter.
        Dim dim_dialoghi As Double = PesgoControl.Width
        Dim altezza_dialoghi As Double = PesgoControl.Height

        Dim max_x As Single
        Dim max_y As Single

        ' testo holds the term labels from index 1, matching x_mm and y_mm; the code below leaves
        ' index 0 unused.
        Dim testo(300) As String

        Dim LL As Integer
        Dim max_parole As Integer


        ' In the zero-row branch nothing after this runs, so PegoControl stays hidden and this
        ' method does not reset the wait cursor it sets here.
        PegoControl.Visible = False
        Cursor.Current = Cursors.WaitCursor

        ' ReadMode 622 selects the alternate code in ReportCodes(10) for this one call only, since
        ' ReadMode is set back to 0 at once and the next call uses ReportCodes(4) again.
        Dim idex As String = AppState.ReportCodes(4)
        If AppState.ReadMode = 622 Then
            idex = AppState.ReportCodes(10)
            AppState.ReadMode = 0
        End If

        ' posso usarla se ho un solo EX caricato
        AppState.ProbePath = String.Concat(wrd(90), idex, wrd(92))
        Dim nrighe1 As Double = 0
        ' nrighe1 is handed to leggoexcel; the Select below treats 0 as nothing to draw and every
        ' other value as the go-ahead for the chart.
        AppState.leggoexcel(AppState.ProbePath, nrighe1)
        ' cercare il tabulato dell'approfonditmento
        Select Case nrighe1
            Case 0
            Case Else
                ' ReportCodes(4) is emptied so it can act as a not-found-yet flag during the
                ' lookup loop.
                AppState.ReportCodes(4) = String.Empty

                'controllo il nome del report tabulato
                AppState.ProbePath = wrd(93)

                Dim Clus As DataTable = AppState.leggoexcelComp(AppState.ProbePath)
                For kk As Int32 = 0 To Clus.Rows.Count - 1
                    ' Only the first row whose first column begins with the code counts, so row
                    ' text "AB12x" matches code "AB12"; it supplies the new code from column 4,
                    ' and later matches are ignored because ReportCodes(4) is no longer empty.
                    If Strings.Left(Clus.Rows(kk)(0), Len(idex)) = idex And AppState.ReportCodes(4) = String.Empty Then
                        idex = Clus.Rows(kk)(4)
                        AppState.ReportCodes(4) = idex
                    End If
                Next
                'se il report non era nella lista parto cmq con il codice euservo esterno
                If AppState.ReportCodes(4) = String.Empty Then AppState.ReportCodes(4) = idex

                ' When no row matched, the line above keeps the original code, so the paths here
                ' still use it. The probe path repeats the code between wrd pieces, and
                ' ProbeLength is set to 0 before checking so a stale length cannot carry over.
                AppState.ProbePath = String.Concat(wrd(3), idex, wrd(98), idex, wrd(100), idex, wrd(94), idex, wrd(91))
                AppState.ProbeLength = 0
                AppState.checking(AppState.ProbePath, AppState.ProbeLength)
                Dim max_rec As Integer = AppState.ProbeLength     ' max righe del campione

                ' Only slots 1 to max_parole are filled; with at most 20 terms the 51-slot arrays
                ' are large enough.
                Dim x_mm(50) As Double 'in realta sono double le colonnne
                Dim y_mm(50) As Double

                Dim Pepoint(300) As Double
                ' Turns the label slots into empty strings instead of Nothing before
                ' ConfigureChart receives the array.
                For i_g As Int32 = 1 To 300
                    testo(i_g) = String.Empty
                Next i_g

                Dim MyTabProfilo As DataTable
                AppState.ProbePath = String.Concat(wrd(3), idex, wrd(98), idex, wrd(99), idex, wrd(96), idex, wrd(97), idex, wrd(91))
                MyTabProfilo = AppState.leggoexcelComp(AppState.ProbePath)
                max_parole = MyTabProfilo.Rows.Count
                ' The cap of 20 pairs with the 18-degree step below, so a full set of terms covers
                ' exactly 360 degrees. The table needs at least one row, because Rows(0) is read
                ' next.
                If max_parole > 20 Then max_parole = 20
                ' ProfileBase is the second column of the first row and serves as the reference
                ' value for every radius.
                AppState.ProfileBase = MyTabProfilo.Rows(0)(1)
                For i3 As Int32 = 0 To max_parole - 1
                    testo(i3 + 1) = MyTabProfilo.Rows(i3)(0)
                    ' The radius is ProfileBase squared divided by the term's value, so larger
                    ' values sit closer to the centre: with a base of 40, a value of 20 gives
                    ' 40*(40/20) = 80 and a value of 80 gives 20.
                    x_mm(i3 + 1) = AppState.ProfileBase * (AppState.ProfileBase / MyTabProfilo.Rows(i3)(1))
                    ' The first term is set to the base radius directly, which equals the formula
                    ' for a non-zero base and also avoids 0/0 when the base is zero.
                    If i3 = 0 Then x_mm(i3 + 1) = AppState.ProfileBase
                Next i3

                ' -----------------------------------------------------------------------------------------------------------------
                ' FORMA LA PARABOLA che includa tutti i punti
                'CERCO GLI ASSI MAGGIORE E MINORE maxima x e y
                max_x = -999999
                ' Both maxima start far below zero, so the first non-zero absolute value replaces
                ' them.
                max_y = -999999

                i = 1
                ' Term k goes at angle k*18 degrees, and its radius is split into x and y: term 5
                ' lands at 90 degrees (straight up), term 10 at 180 and term 20 at 360, on the
                ' positive x axis.
                For passo = 1 To max_parole
                    ' x_temp keeps the radius because x_mm(i) is overwritten with the cosine part
                    ' before the sine part is computed.
                    Dim x_temp As Single = x_mm(i)
                    x_mm(i) = x_mm(i) * Math.Cos(passo * 18 * Math.PI / 180)
                    y_mm(i) = x_temp * Math.Sin(passo * 18 * Math.PI / 180)

                    ' The maxima come from absolute values taken before the aspect correction, so
                    ' after normalising, y lies within -1..1 while x lies within -ratio..ratio.
                    If Not x_mm(i) = 0 Then If Math.Abs(x_mm(i)) > max_x Then max_x = Math.Abs(x_mm(i))
                    If Not Math.Abs(y_mm(i)) = 0 Then If Math.Abs(y_mm(i)) > max_y Then max_y = Math.Abs(y_mm(i))
                    ' Exact zeros are raised to 0.03 after the maxima are taken, so the nudge does
                    ' not change the scale.
                    If x_mm(i) = 0 Then x_mm(i) = 0.03
                    If y_mm(i) = 0 Then y_mm(i) = 0.03
                    ' Applies the height/width ratio captured at the start to the horizontal
                    ' coordinate only.
                    x_mm(i) = x_mm(i) * (altezza_dialoghi / dim_dialoghi)
                    i = i + 1
                Next passo

                ' Both sign branches divide by the same maximum, so every coordinate keeps its
                ' sign: with max_y at 80, a y of -40 becomes -0.5.
                For j As Integer = 1 To max_parole
                    If Not x_mm(j) = 0 Then
                        If x_mm(j) > 0 Then x_mm(j) = x_mm(j) / max_x
                        If x_mm(j) < 0 Then x_mm(j) = (Math.Abs(x_mm(j)) / Math.Abs(max_x)) * -1
                    End If
                    If Not y_mm(j) = 0 Then
                        If y_mm(j) > 0 Then y_mm(j) = y_mm(j) / max_y
                        If y_mm(j) < 0 Then y_mm(j) = (Math.Abs(y_mm(j)) / Math.Abs(max_y)) * -1
                    End If
                Next j

                ' The control is fully reset before InitializeGraph and ConfigureChart receive the
                ' labels and coordinates, with LL = max_parole points.
                PesgoControl.PeFunction.Reinitialize()
                PesgoControl.PeFunction.ReinitializeResetImage()

                PesgoControl.PeFunction.Reset()

                Dim curve_pos As Int16 = 1
                LL = max_parole
                Dim tipo_curva As String = wrd(103)

                Call AppState.InitializeGraph(PesgoControl)
                ChartConfigurator.ConfigureChart(PesgoControl, testo, x_mm, y_mm, Pepoint, LL, curve_pos, tipo_curva)

                ' Fixed limits of ±1.2 leave a margin around the normalised points, which reach at
                ' most 1 in y, so the view never rescales with the data.
                PesgoControl.PeGrid.Configure.ManualScaleControlX = Gigasoft.ProEssentials.Enums.ManualScaleControl.MinMax
                PesgoControl.PeGrid.Configure.ManualScaleControlY = Gigasoft.ProEssentials.Enums.ManualScaleControl.MinMax
                PesgoControl.PeGrid.Configure.ManualMaxX = 1.2
                PesgoControl.PeGrid.Configure.ManualMinX = -1.2
                PesgoControl.PeGrid.Configure.ManualMaxY = 1.2
                PesgoControl.PeGrid.Configure.ManualMinY = -1.2

                PesgoControl.PeGrid.Option.ShowRYAxis = 5
                PesgoControl.PeGrid.Option.ShowTXAxis = 5

                Dim colorare_num1 As String = UCase(AppState.Messages(1540))
                Dim colorare_num2 As String = UCase(AppState.Messages(1541))


                ' The main title is the code resolved by the lookup above, in upper case.
                PesgoControl.PeString.MainTitle = UCase(AppState.ReportCodes(4))

                ' The subtitle text depends on batch mode; active_text values 1 to 5 then append
                ' one more message, and any other value keeps the subtitle built here.
                If AppState.batch_attivo = 1 Then
                    PesgoControl.PeString.SubTitle = String.Concat(wrd(351), AppState.Messages(218), wrd(411), AppState.Messages(1115), wrd(411), UCase(AppState.Messages(801)))
                Else
                    PesgoControl.PeString.SubTitle = String.Concat(wrd(351), AppState.Messages(218), wrd(411), AppState.Messages(1314))
                End If

                Select Case AppState.active_text
                    Case 1 : PesgoControl.PeString.SubTitle = PesgoControl.PeString.SubTitle + wrd(370) + UCase(AppState.Messages(328)) + wrd(423)
                    Case 2 : PesgoControl.PeString.SubTitle = PesgoControl.PeString.SubTitle + wrd(370) + UCase(AppState.Messages(364)) + wrd(423)
                    Case 3 : PesgoControl.PeString.SubTitle = PesgoControl.PeString.SubTitle + wrd(370) + UCase(AppState.Messages(602)) + wrd(423)
                    Case 4 : PesgoControl.PeString.SubTitle = PesgoControl.PeString.SubTitle + wrd(370) + colorare_num1 + wrd(423)
                    Case 5 : PesgoControl.PeString.SubTitle = PesgoControl.PeString.SubTitle + wrd(370) + colorare_num2 + wrd(423)
                End Select

                PesgoControl.PeFont.SubTitle.Font = wrd(194)
                PesgoControl.PeFont.SubTitle.Bold = False
                PesgoControl.PeFont.MainTitle.Font = wrd(194)
                PesgoControl.PeFont.SizeTitleCntl = 0.8
                PesgoControl.PeFont.MainTitle.Bold = True

                PesgoControl.PeGrid.Option.ShowRYAxis = 5
                PesgoControl.PeGrid.Option.ShowTXAxis = 5

                ' Reinitialize runs again after the title, font and scale settings so they apply
                ' before the annotations are added.
                PesgoControl.PeFunction.Reinitialize()


                PesgoControl.PeFont.FontSize = 2

                PesgoControl.PeColor.BitmapGradientMode = True
                PesgoControl.PeColor.QuickStyle = Gigasoft.ProEssentials.Enums.QuickStyle.LightLine
                ' The same pale-yellow ARGB value is used for the graph background and the desk,
                ' so the plot area and its frame match.
                PesgoControl.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 224)
                PesgoControl.PeColor.Desk = Color.FromArgb(255, 255, 255, 224)

                PesgoControl.PeAnnotation.Show = True
                PesgoControl.PeFont.GraphAnnotationTextSize = 110
                PesgoControl.PeAnnotation.InFront = True

                PesgoControl.PeUserInterface.Menu.AnnotationControl = 1
                PesgoControl.Visible = True

                Dim punteggiatore As Int32 = 0
                ' Each term adds four annotations in a fixed order: a translucent blue marker
                ' behind the data, the bold black label over the data, a red marker behind the
                ' data, and one more at the origin. punteggiatore therefore grows by 4 per term,
                ' so 20 terms use indices 0 to 79.
                For kk As Int32 = 1 To max_parole
                    PesgoControl.PeAnnotation.Graph.X(punteggiatore) = x_mm(kk)
                    PesgoControl.PeAnnotation.Graph.Y(punteggiatore) = y_mm(kk)
                    PesgoControl.PeAnnotation.Graph.Type(punteggiatore) = 5
                    PesgoControl.PeAnnotation.Graph.Color(punteggiatore) = Color.FromArgb(100, 0, 0, 255)
                    PesgoControl.PeAnnotation.Graph.InFront(punteggiatore) = Gigasoft.ProEssentials.Enums.AnnotationInFront.BehindData


                    ' risi bellina
                    punteggiatore = punteggiatore + 1

                    'marker
                    PesgoControl.PeAnnotation.Graph.X(punteggiatore) = x_mm(kk)
                    PesgoControl.PeAnnotation.Graph.Y(punteggiatore) = y_mm(kk)
                    PesgoControl.PeAnnotation.Graph.Type(punteggiatore) = 37
                    PesgoControl.PeAnnotation.Graph.Color(punteggiatore) = Color.FromArgb(255, 0, 0, 0)
                    PesgoControl.PeAnnotation.Graph.Text(punteggiatore) = testo(kk)
                    PesgoControl.PeAnnotation.Graph.InFront(punteggiatore) = Gigasoft.ProEssentials.Enums.AnnotationInFront.OverData
                    PesgoControl.PeAnnotation.Graph.FontSize(punteggiatore) = 0.9
                    PesgoControl.PeAnnotation.Graph.Bold(punteggiatore) = True

                    ' un pallino di colore diverso per marcatore
                    ' risi anche bellina
                    punteggiatore = punteggiatore + 1
                    PesgoControl.PeAnnotation.Graph.X(punteggiatore) = x_mm(kk)
                    PesgoControl.PeAnnotation.Graph.Y(punteggiatore) = y_mm(kk)
                    PesgoControl.PeAnnotation.Graph.Type(punteggiatore) = 41
                    PesgoControl.PeAnnotation.Graph.Color(punteggiatore) = Color.FromArgb(200, 255, 0, 0)
                    PesgoControl.PeAnnotation.Graph.Text(punteggiatore) = String.Empty
                    PesgoControl.PeAnnotation.Graph.InFront(punteggiatore) = Gigasoft.ProEssentials.Enums.AnnotationInFront.BehindData


                    punteggiatore = punteggiatore + 1
                    ' This fourth annotation sits at (0, 0) for every term, not at the term's own
                    ' point.
                    PesgoControl.PeAnnotation.Graph.X(punteggiatore) = 0
                    PesgoControl.PeAnnotation.Graph.Y(punteggiatore) = 0
                    PesgoControl.PeAnnotation.Graph.Type(punteggiatore) = 184
                    PesgoControl.PeAnnotation.Graph.Color(punteggiatore) = Color.FromArgb(200, 255, 0, 0)
                    PesgoControl.PeAnnotation.Graph.Text(punteggiatore) = String.Empty
                    PesgoControl.PeAnnotation.Graph.InFront(punteggiatore) = Gigasoft.ProEssentials.Enums.AnnotationInFront.BehindData

                    PesgoControl.PeAnnotation.Show = True

                    PesgoControl.PePlot.Option.GraphDataLabels = False
                    punteggiatore = punteggiatore + 1
                Next kk

                ' ora il titolo all"interno
                PesgoControl.PeAnnotation.Graph.X(punteggiatore) = 0
                ' After the loop, punteggiatore is the first free slot, for example 80 with 20
                ' terms, and that slot holds the code as a title at the origin.
                PesgoControl.PeAnnotation.Graph.Y(punteggiatore) = 0
                PesgoControl.PeAnnotation.Graph.Type(punteggiatore) = 37
                PesgoControl.PeAnnotation.Graph.Color(punteggiatore) = Color.FromArgb(255, 0, 0, 255)
                PesgoControl.PeAnnotation.Graph.Text(punteggiatore) = UCase(AppState.ReportCodes(4))
                ' BackColor is set once on the annotation collection, not per index.
                PesgoControl.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)

                PesgoControl.PeAnnotation.Graph.FontSize(punteggiatore) = 1.3
                PesgoControl.PeAnnotation.Graph.InFront(punteggiatore) = Gigasoft.ProEssentials.Enums.AnnotationInFront.OverData

                PesgoControl.PeConfigure.BorderTypes = 2

                PesgoControl.PeColor.Text = Color.FromArgb(255, 0, 0, 0)
                PesgoControl.PeUserInterface.HotSpot.GraphAnnotation = True

                ' Annotations can be dragged, and annotations and data points both act as
                ' hotspots, while most context-menu items are switched off below.
                PesgoControl.PeAnnotation.Graph.Moveable = True
                PesgoControl.PeUserInterface.HotSpot.Data = True
                PesgoControl.PeFont.FontSize = 0

                PesgoControl.PeUserInterface.Menu.ShowAnnotations = 0

                PesgoControl.Visible = True

                PesgoControl.PeUserInterface.Dialog.PlotCustomization = False

                PesgoControl.PeUserInterface.Menu.DataShadow = 0
                PesgoControl.PeUserInterface.Menu.DataPrecision = 0
                PesgoControl.PeUserInterface.Menu.IncludeDataLabels = 0
                PesgoControl.PeUserInterface.Menu.MarkDataPoints = 0
                PesgoControl.PeUserInterface.Menu.ShowLegend = 0
                PesgoControl.PeUserInterface.Menu.GridLine = 0

                PesgoControl.PeUserInterface.Cursor.PromptTracking = False

                PesgoControl.PeGrid.Option.ShowXAxis = 5
                PesgoControl.PeGrid.Option.ShowYAxis = 5
                ' Only PesgoControl stays visible; the other two chart controls are hidden before
                ' the refresh.
                PegoControl.Visible = False
                PepcoControl.Visible = False
                PesgoControl.Refresh()
                PesgoControl.Visible = True

                Cursor.Current = Cursors.Default


                ' curva and oggetti_chiave are left at 99 and 1 for any code that reads AppState
                ' after this chart is built.
                AppState.curva = 99
                AppState.oggetti_chiave = 1

                ' NUOSO ADEGUAMENTO 16 marzo 2017
                Me.HistoButton.Text = AppState.Messages(595)
                ' Both chart-switch buttons get their captions from Messages and become visible
                ' only after a successful build.
                Me.PieButton.Text = AppState.Messages(363)
                Me.PieButton.Visible = True
                Me.HistoButton.Visible = True
                ' faccio apparire il pannello della triangolazione se è la pagina iniziale
                If Not AppState.batch_attivo = 1 Then
                    ' AggregaButton is shown only outside batch mode.
                    Me.AggregaButton.Visible = True
                Else
                    Me.AggregaButton.Visible = False
                End If


        End Select
    End Sub
#End Region

End Class
