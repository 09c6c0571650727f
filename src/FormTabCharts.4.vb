' Builds two ProEssentials Pego charts on the form from database query results.
' BuildAnnotatedChart fills a fixed 20-point chart with invisible bars of one common height. It
' then draws the joins between documents as graph annotations: each pair from the contents table
' becomes a bracket over the two documents' positions, later pairs attach at the midpoint of
' earlier ones, and a horizontal line marks a computed height. BuildSummaryChart plots one value
' per query row as a bar chart. Both reset the shared Pego control, resize it through AppState,
' apply ChartConfigurator defaults and then override style and menus, so the order of these calls
' decides which settings win.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

Partial Public Class FormTabCharts
    Inherits Form

#Region "Diversità tra document"

    ''' <summary>
    ''' Sets AppState.mCntDoc to 20 and, at the end, rewrites AppState.ListIdxDoc_Uniq(1), so
    ''' callers see changed shared state afterwards. Arrays here are used from index 1 and leave
    ''' index 0 empty.
    ''' </summary>
    Private Sub BuildAnnotatedChart()
        Dim i As Integer

        GetHistoButton().Visible = False
        GetPieButton().Visible = False
        GetAggregaButton().Visible = False
        ShortHelp.Visible = False

        Dim w As Integer
        Dim wtra(25) As String

        GetPepcoControl().Visible = False
        ChartConfigurator.BuildLinkTables()
        ' Reinitialize, the image reset and Reset clear the control's previous state before the
        ' new data is loaded.
        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PeFunction.ReinitializeResetImage()
        GetPegoControl().PeFunction.Reset()
        GetPegoControl().Visible = False
        GetPegoControl().PeData.Subsets = 1
        ' The point count is fixed at 20 and not taken from the data, so ListIdxDoc_Uniq must hold
        ' entries 1 to 20; the label numbering further down also counts from 20.
        AppState.mCntDoc = 20
        GetPegoControl().PeData.Points = AppState.mCntDoc

        ' wRapp holds, per join, the height at which its left leg starts; it stays 0 until an
        ' earlier join reassigns it in the bracket loop below.
        Dim wRapp(AppState.mCntDoc) As Double
        For i = 1 To AppState.mCntDoc
            wRapp(i) = 0
        Next

        GetPegoControl().PeString.SubsetLabels(0) = ""

        AppState.ProbePath = StringLookup.GetString(858584486)
        Dim tb As DataTable = AppState.SQLreadDBL(AppState.ProbePath)
        ' wMax is the sum of the first row's two columns. It becomes every bar's height and
        ' the Y-axis maximum.
        Dim wMax As Object = Nothing
        If tb.Rows.Count > 0 Then wMax = tb.Rows(0)(0) + tb.Rows(0)(1)
        tb.Dispose()

        AppState.ProbePath = StringLookup.GetString(858584128)
        Dim Tb1 As DataTable = AppState.SQLreadDBL(AppState.ProbePath)
        ' wMax2 is the number of joins; wMax1(i) is the height of join i, read from the first
        ' column of row i-1.
        Dim wMax2 As Integer = Tb1.Rows.Count
        Dim wMax1(wMax2) As Double
        For i = 1 To wMax2
            wMax1(i) = CDbl(Tb1.Rows(i - 1)(0))
        Next
        ' The annotations below address documents by their 1-based position i in this list.
        For i = 1 To AppState.mCntDoc
            wtra(i) = "" & Trim(Str(AppState.ListIdxDoc_Uniq(i)))
            GetPegoControl().PeString.PointLabels(i - 1) = "" & Trim(Str(AppState.ListIdxDoc_Uniq(i)))
            GetPegoControl().PeData.Y(0, i - 1) = CSng(wMax)

        Next i

        ' The control passes through an Object variable for ResizeNormalGrafico and is stored back
        ' with SetPegoControl, so later GetPegoControl calls use what that variable holds
        ' afterwards.
        Dim PeGrafico1 As Object = GetPegoControl()
        Call AppState.ResizeNormalGrafico(PeGrafico1)
        SetPegoControl(CType(PeGrafico1, Pego))
        Call ChartConfigurator.ApplyChartDefaults(GetPegoControl())
        GetPegoControl().Visible = True
        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PePlot.Method = CType(18, GraphPlottingMethod)
        GetPegoControl().PeLegend.Style = CType(1, LegendStyle)
        GetPegoControl().PeLegend.Location = LegendLocation.Top

        GetPegoControl().PeConfigure.ImageAdjustBottom = 50
        GetPegoControl().PeString.XAxisLabel = ""
        GetPegoControl().PeString.YAxisLabel = ""
        GetPegoControl().PeColor.QuickStyle = CType(4, QuickStyle)
        GetPegoControl().PeConfigure.BorderTypes = CType(4, TABorder)
        ' Alpha 0 makes the single subset fully transparent, so the bars take up space but are not
        ' seen; only the annotations show.
        GetPegoControl().PeColor.SubsetColors(0) = Color.FromArgb(0, 0, 0, 0)
        ' wMax stays Nothing when the first query returns no rows, and then no manual Y maximum is
        ' set.
        If wMax IsNot Nothing Then GetPegoControl().PeGrid.Configure.ManualMaxY = CDbl(wMax)

        Cursor.Current = Cursors.Default
        ' Annotation
        Dim wVet(wMax2, 2) As Integer
        AppState.ProbePath = "SELECT DOC, UNI " & _
               "FROM " & gTb_Contents & " " & _
               "ORDER BY UNI"
        ' Rows are ordered by UNI and copied in reverse, so wVet(1) holds the row with the largest
        ' UNI. wVet has wMax2 rows, so this query must return no more rows than the second one.
        Dim TbX As DataTable = AppState.SQLreadDBL(AppState.ProbePath)
        Dim wRows As Integer = TbX.Rows.Count
        Dim wRow As Integer = wRows - 1

        For i = 1 To wRows
            wVet(i, 1) = CInt(TbX.Rows(wRow)(0))
            wVet(i, 2) = CInt(TbX.Rows(wRow)(1))
            wRow = wRow - 1
        Next i
        ' The last pair is then forced to document ids 1 and 2, whatever the query put there.
        wVet(wMax2, 1) = 1
        wVet(wMax2, 2) = 2
        Dim wVetDoc(wMax2, 2) As Double
        Dim i2 As Integer
        Dim i1 As Integer
        Dim u As Integer
        i2 = 0
        i1 = 0
        u = 0
        Dim wdif As Boolean
        ' Translates each document id in wVet into its position in ListIdxDoc_Uniq. An id that is
        ' not found leaves 0, and if an id appears twice the later position wins. Example: if
        ' ListIdxDoc_Uniq(7) = 12 and wVet(3,1) = 12, then wVetDoc(3,1) = 7.
        For i2 = 1 To AppState.mCntDoc
            For i1 = 1 To wMax2 Step 1
                For u = 1 To 2
                    wdif = AppState.ListIdxDoc_Uniq(i2) = wVet(i1, u)
                    If wdif = True Then
                        wVetDoc(i1, u) = i2
                    End If
                Next u
            Next i1
        Next i2

        Dim wRappD(AppState.mCntDoc) As Double
        For i = 1 To AppState.mCntDoc
            wRappD(i) = 0
        Next

        w = 0
        ' Each join writes four annotation points in order: left position at its start height
        ' wRapp, left position at the join height, right position at the join height, and right
        ' position at its start height wRappD. The first point uses type 43 and the other three
        ' type 45. w advances once per point, so join i2 uses indices 4*(i2-1) to 4*(i2-1)+3.
        For i2 = 1 To wMax2
            GetPegoControl().PeAnnotation.Graph.X(w) = wVetDoc(i2, 1)
            GetPegoControl().PeAnnotation.Graph.Y(w) = wRapp(i2)
            GetPegoControl().PeAnnotation.Graph.Type(w) = 43
            GetPegoControl().PeAnnotation.Graph.Color(w) = Color.FromArgb(255, 0, 0, 255)
            w = w + 1
            GetPegoControl().PeAnnotation.Graph.Show = True
            GetPegoControl().PeAnnotation.Graph.X(w) = wVetDoc(i2, 1)
            GetPegoControl().PeAnnotation.Graph.Y(w) = wMax1(i2)
            GetPegoControl().PeAnnotation.Graph.Type(w) = 45
            GetPegoControl().PeAnnotation.Graph.Color(w) = Color.FromArgb(255, 0, 0, 255)
            GetPegoControl().PeAnnotation.Graph.Show = True
            w = w + 1
            GetPegoControl().PeAnnotation.Graph.Show = True
            GetPegoControl().PeAnnotation.Graph.X(w) = wVetDoc(i2, 2)
            GetPegoControl().PeAnnotation.Graph.Y(w) = wMax1(i2)
            GetPegoControl().PeAnnotation.Graph.Type(w) = 45
            GetPegoControl().PeAnnotation.Graph.Color(w) = Color.FromArgb(255, 0, 0, 255)
            GetPegoControl().PeAnnotation.Graph.Show = True
            w = w + 1
            GetPegoControl().PeAnnotation.Graph.Show = True
            GetPegoControl().PeAnnotation.Graph.X(w) = wVetDoc(i2, 2)
            GetPegoControl().PeAnnotation.Graph.Y(w) = wRappD(i2)
            GetPegoControl().PeAnnotation.Graph.Type(w) = 45
            GetPegoControl().PeAnnotation.Graph.Color(w) = Color.FromArgb(255, 0, 0, 255)
            GetPegoControl().PeAnnotation.Graph.Show = True
            w = w + 1
            GetPegoControl().PeAnnotation.Graph.Show = True
            GetPegoControl().PeAnnotation.InFront = True
            ' wX1 is this join's left position before any change. Only this value is compared, so
            ' later joins that reference this join's right-hand document are not moved.
            Dim wX1 As Single = CSng(wVetDoc(i2, 1))
            ' A later join that starts from the same position is moved to the midpoint of this
            ' join and starts at this join's height. Example: join 2 spans positions 3 and 7 at
            ' height 0.4; a later join with left position 3 becomes 5 with wRapp = 0.4, so its leg
            ' rises from the top of join 2.
            For u = i2 + 1 To wMax2
                wdif = (wVetDoc(u, 1) = wX1)
                If wdif = True Then
                    wVetDoc(u, 1) = (wVetDoc(i2, 1) + wVetDoc(i2, 2)) / 2
                    wRapp(u) = wMax1(i2)
                End If
                wdif = (wVetDoc(u, 2) = wX1)
                If wdif = True Then
                    wVetDoc(u, 2) = (wVetDoc(i2, 1) + wVetDoc(i2, 2)) / 2
                    wRappD(u) = wMax1(i2)
                End If
            Next u
        Next i2
        ' Adds one red text label per join at that join's height. The label is centred between the
        ' join's two positions, except for the last join, which uses its left position. w is
        ' incremented before use, so these labels start one index after the last bracket point.
        For i2 = 1 To wMax2
            w = w + 1
            GetPegoControl().PeAnnotation.Graph.Show = True
            If i2 <> wMax2 Then
                GetPegoControl().PeAnnotation.Graph.X(w) = (wVetDoc(i2, 1) + wVetDoc(i2, 2)) / 2
            Else
                GetPegoControl().PeAnnotation.Graph.X(w) = wVetDoc(i2, 1)
            End If
            GetPegoControl().PeAnnotation.Graph.Y(w) = wMax1(i2)
            GetPegoControl().PeAnnotation.Graph.Type(w) = 4
            GetPegoControl().PeAnnotation.Graph.Color(w) = Color.FromArgb(255, 255, 0, 0)
            ' Str puts a leading space before positive numbers, and numbering runs down from 20:
            ' the first join gets "D 20", the second "D 19".
            GetPegoControl().PeAnnotation.Graph.Text(w) = "D" & Str(20 - i2 + 1)
            GetPegoControl().PeAnnotation.Graph.InFront(w) = CType(2, AnnotationInFront)
            GetPegoControl().PeAnnotation.Graph.FontSize(w) = 1.4F
            GetPegoControl().PeAnnotation.Graph.Font(w) = "Times New Roman"
            GetPegoControl().PeAnnotation.Graph.Show = True
        Next i2

        GetPegoControl().PeAnnotation.Graph.Show = True
        GetPegoControl().PeAnnotation.InFront = True

        GetPegoControl().PeGrid.LineControl = CType(3, GridLineControl)
        GetPegoControl().PePlot.DataShadows = DataShadows.None
        GetPegoControl().PeString.MainTitle = ""
        Me.Text = AppState.Messages(350)

        ' Whenever column 2 matches the looked-up text, that row's columns 0 and 1 are remembered.
        ' Any row whose column 1 is one more than the remembered value then sets GetDoc to the
        ' mean of both column 0 values. Example: a matched row (0.6, 5) followed by a row (0.8, 6)
        ' gives 0.7. The last such assignment wins, GetDoc stays 0 if none occurs, and because w7
        ' starts at 0 a row with column 1 = 1 before any match averages with 0.
        AppState.ProbePath = StringLookup.GetString(858584310)
        Dim TbW As DataTable = AppState.SQLreadDBL(AppState.ProbePath)
        Dim w7 As Object
        Dim w5 As Object
        w7 = 0
        w5 = 0
        Dim GetDoc As Double
        Try
            For i2 = 0 To TbW.Rows.Count - 1 Step 1
                If TbW.Rows(i2)(2) = StringLookup.GetString(858584205) Then
                    w5 = TbW.Rows(i2)(0)
                    w7 = TbW.Rows(i2)(1)
                End If
                If TbW.Rows(i2)(1) = w7 + 1 Then
                    GetDoc = (w5 + (TbW.Rows(i2)(0))) / 2
                End If
            Next i2
        Catch sys_err_local As System.Exception
            MessageBox.Show(sys_err_local.ToString)
        End Try
        ' Two red points at height GetDoc, from X = 0 to half a position past the last document,
        ' using types 110 and then 45.
        w = w + 1
        GetPegoControl().PeAnnotation.Graph.X(w) = 0
        GetPegoControl().PeAnnotation.Graph.Y(w) = GetDoc
        GetPegoControl().PeAnnotation.Graph.Type(w) = 110
        GetPegoControl().PeAnnotation.Graph.Color(w) = Color.FromArgb(255, 255, 0, 0)
        w = w + 1
        GetPegoControl().PeAnnotation.Graph.X(w) = AppState.mCntDoc + 0.5
        GetPegoControl().PeAnnotation.Graph.Y(w) = GetDoc
        GetPegoControl().PeAnnotation.Graph.Type(w) = 45
        GetPegoControl().PeAnnotation.Graph.Color(w) = Color.FromArgb(255, 255, 0, 0)
        GetPegoControl().PeAnnotation.Graph.Text(w) = ""
        GetPegoControl().PeAnnotation.Graph.Show = True
        GetPegoControl().PeAnnotation.InFront = True


        GetPegoControl().PeColor.Text = Color.FromArgb(255, 0, 0, 255)

        GetPegoControl().PeFont.FontSize = CType(1, FontSize)
        GetPegoControl().PeFont.Label.Bold = False
        GetPegoControl().PeFont.Label.Italic = False
        GetPegoControl().PeFont.Label.Font = "Times New Roman"

        GetPegoControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
        ' The chart is made non-editable for the user: the customization dialog, several menus and
        ' zooming are turned off.
        GetPegoControl().PeUserInterface.Dialog.PlotCustomization = False
        GetPegoControl().PeUserInterface.Menu.DataShadow = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide

        GetPegoControl().PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.GridLine = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.QuickStyle = MenuControl.Hide
        GetPegoControl().PeUserInterface.Allow.Zooming = CType(0, AllowZooming)
        GetPegoControl().PeUserInterface.Allow.Customization = False
        GetPegoControl().PeUserInterface.Menu.ViewingStyle = MenuControl.Hide
        GetPieButton().Visible = False
        GetHistoButton().Visible = False
        ShortHelp.Visible = False
        ' After the chart is built, ListIdxDoc_Uniq(1) is set to 6, and then reset to 0 unless
        ' SelectedClick is below 8 or exactly 10.
        AppState.ListIdxDoc_Uniq(1) = 6
        If AppState.SelectedClick < 8 Or AppState.SelectedClick = 10 Then
        Else
            AppState.ListIdxDoc_Uniq(1) = 0
        End If

        Me.BackColor = ColorTranslator.FromOle(RGB(255, 255, 255))
        GetPegoControl().PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        GetPegoControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)

    End Sub

    ''' <summary>
    ''' Reads one query and plots the second column of each row as one bar, labelled by row order
    ''' rather than by any value from the data.
    ''' </summary>
    Private Sub BuildSummaryChart()

        GetHistoButton().Visible = False
        GetPieButton().Visible = False
        ShortHelp.Visible = False


        If AppState.NoTitle = False Then
            Me.Text = UCase(Trim(AppState.Messages(21)))
        Else
            Me.Text = ""
        End If

        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PeFunction.ReinitializeResetImage()


        GetPepcoControl().Visible = False
        GetPesgoControl().Visible = False
        GetAggregaButton().Visible = False

        Dim ii As Integer
        Dim w As Integer
        Dim wtra() As String

        GetPegoControl().PeFunction.Reset()


        AppState.ProbePath = StringLookup.GetString(858584899)
        Dim TbU As DataTable = AppState.SQLreadDBL(AppState.ProbePath)

        ' Arrays are sized Rows.Count + 1 and filled from index 1, matching the 1-based reads in
        ' the plotting loop.
        wtra = New String(TbU.Rows.Count) {}

        Dim wFrequenze() As Single = New Single(TbU.Rows.Count) {}
        For ii = 0 To TbU.Rows.Count - 1 Step 1
            wFrequenze(ii + 1) = CSng(TbU.Rows(ii)(1))
            ' Str adds a leading space, so the labels read "Cod_ 1", "Cod_ 2" and so on.
            wtra(ii + 1) = "Cod_" & Str(ii + 1)
        Next ii

        GetPegoControl().PeFunction.Reinitialize()

        Dim wVetOut As Integer
        ' When the For loop ends, ii equals Rows.Count, so the point count equals the row count;
        ' with no rows it is 0.
        wVetOut = ii
        GetPegoControl().PeData.Points = wVetOut
        For w = 1 To wVetOut Step 1
            GetPegoControl().PeData.Y(0, w - 1) = wFrequenze(w)
            GetPegoControl().PeString.PointLabels(w - 1) = wtra(w)

        Next w

        Dim PeGrafico1 As Object = GetPegoControl()
        Call AppState.ResizeNormalGrafico(PeGrafico1)
        SetPegoControl(CType(PeGrafico1, Pego))
        ' Defaults are applied first, and every setting after this call overrides them, including
        ' plotting method 21, which is set again further down.
        Call ChartConfigurator.ApplyChartDefaults(GetPegoControl())
        GetPegoControl().PePlot.Method = CType(21, GraphPlottingMethod)

        Me.BackColor = ColorTranslator.FromOle(RGB(255, 255, 255))
        GetPegoControl().PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        GetPegoControl().PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
        GetPegoControl().PeColor.QuickStyle = CType(4, QuickStyle)
        GetPegoControl().PeColor.SubsetColors(0) = Color.FromArgb(255, 255, 0, 0)
        GetPegoControl().PeConfigure.ImageAdjustBottom = 50
        GetPegoControl().PeFont.MainTitle.Bold = True
        GetPegoControl().PeFont.MainTitle.Font = "Times New Roman"
        GetPegoControl().PeFont.SizeTitleCntl = 0.8F
        GetPegoControl().PeFont.SubTitle.Font = "Times New Roman"
        GetPegoControl().PeFunction.Reinitialize()
        GetPegoControl().PeGrid.InFront = False
        GetPegoControl().PeGrid.LineControl = CType(3, GridLineControl)
        GetPegoControl().PeLegend.Location = LegendLocation.Top
        GetPegoControl().PeLegend.Style = CType(1, LegendStyle)
        GetPegoControl().PePlot.DataShadows = CType(2, DataShadows)

        GetPegoControl().PePlot.Method = CType(21, GraphPlottingMethod)
        GetPegoControl().PePlot.Option.GradientBars = 15

        GetPegoControl().PeString.MainTitle = AppState.Messages(486)
        GetPegoControl().PeString.SubTitle = "(" & UCase(AppState.Messages(1396)) & ")"
        GetPegoControl().PeString.SubsetLabels(0) = AppState.Messages(1396)
        GetPegoControl().PeString.XAxisLabel = ""
        GetPegoControl().PeString.YAxisLabel = ""

        ' Personalizzazione delle icone
        GetPegoControl().PeUserInterface.Dialog.PlotCustomization = True
        GetPegoControl().PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
        GetPegoControl().PeUserInterface.Menu.ShowLegend = MenuControl.Hide

        GetPegoControl().Visible = True
        Cursor.Current = Cursors.Default
        GetPegoControl().Visible = True
        ' Rebuilds the image after all properties are set, so the visible chart reflects the final
        ' settings.
        GetPegoControl().PeFunction.ReinitializeResetImage()

    End Sub

#End Region

End Class
