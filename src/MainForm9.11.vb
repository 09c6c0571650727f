' Runs one analysis and plots its outcome as a map of labelled points on a chart. The handler may
' first show a modal dialog. It then loads a tab-delimited table into a numeric matrix, runs an
' AnalysisData engine on it for a set number of cycles and reads back two coordinates per row. If
' no result row holds a reserved marker value, it writes those coordinates with labels to a file,
' runs queries through AppState.ExecuteSql, reads the tables they lead to and draws each point as
' an annotation whose font size follows a per-point value. AppState carries the settings, file
' paths and flags between these steps.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums
Imports Microsoft.VisualBasic.CompilerServices

Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ResultsGraphic is True only while the optional dialog is up, because it is cleared on both
    ''' the cancel path and the normal path below.
    ''' </summary>
    Private Sub RunAnalysisClick(sender As Object, e As EventArgs)
        Dim Xmin, Xmax, Ymin, Ymax As Single
        AppState.ResultsGraphic = True
        AppState.TASW_HighBound = 10.0
        AppState.TASW_LowBound = 10.0
        ' These three values are read from AppState again only after the dialog returns, so
        ' whatever is left in AppState then is what the engine uses. Without the dialog, the
        ' engine gets bounds of 10 and 500 cycles.
        AppState.TASW_NumberOfCurves = 500

        If AppState.TemporalTemporalClicked Then
            ' ReadMode is cleared before the dialog so that a 3 afterwards can only come from this
            ' session. It is cleared again on the cancel path so later code starts from 0.
            AppState.ReadMode = 0
            FormHost.Forms.TemporalCoClustering.ShowDialog()
            FormHost.Forms.TemporalCoClustering.Close()
            If AppState.ReadMode = 3 Then
                '-------------------------------------------------------------------------- ESC
                AppState.ResultsGraphic = False
                AppState.ReadMode = 0
                Exit Sub
            End If

        End If

        AppState.ResultsGraphic = False
        ' The wait cursor covers the file read, the engine loop and the query steps below, which
        ' all run one after another inside this handler.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' INPUT FILE
        If Not AppState.FileExists(StringTable2.GetString(858405609)) Then
            ' Both branches only choose a path, and the table is read from whichever path is
            ' chosen.
            AppState.ProbePath = StringTable2.GetString(858416752)
        Else
            AppState.ProbePath = StringTable2.GetString(858416895)
        End If
        Dim TabDoc As DataTable = AppState.GetDataTableFromTabFile(AppState.ProbePath)
        Dim YRows As Integer = TabDoc.Rows.Count - 1
        Dim XRows As Integer = TabDoc.Columns.Count - 4
        Dim Lim1 As Int16 = 0
        ' Leading columns are not copied: three when TimeSwitch is on, otherwise two. YRows and
        ' XRows are upper bounds, not counts. With 10 columns and TimeSwitch on, XRows = 6 gives 7
        ' slots for columns 3..9. With it off, XRows = 7 gives 8 slots for columns 2..9.
        If AppState.TimeSwitch Then
            Lim1 = 3
        Else
            Lim1 = 2
            XRows += 1
        End If
        Dim DataMatrix(YRows, XRows) As Double

        For _rowIndex = 0 To TabDoc.Rows.Count - 1
            For ColumnIndex = Lim1 To TabDoc.Columns.Count - 1
                ' CDbl converts each copied cell, so every one must hold a number; an empty or
                ' text cell raises an exception and ends the handler.
                DataMatrix(_rowIndex, ColumnIndex - Lim1) = CDbl(TabDoc.Rows(_rowIndex)(ColumnIndex))
            Next
        Next

        REM ---------------------------------------------------------------------------

        Dim RowList As New List(Of Double())()
        ' Copies the rectangular matrix row by row into the jagged array that ReadSom is given;
        ' each row keeps every column of DataMatrix.
        _rowIndex = 0
        While _rowIndex < DataMatrix.GetLength(0)
            Dim Tmp As Double() = New Double(DataMatrix.GetLength(1) - 1) {}
            Dim J As Integer = 0
            While J < DataMatrix.GetLength(1)
                Tmp(J) = DataMatrix(_rowIndex, J)
                ' Interlocked.Increment advances J by one and the Math.Max result is discarded, so
                ' the line acts as J += 1.
                Math.Max(Threading.Interlocked.Increment(J), J - 1)
            End While
            RowList.Add(Tmp)
            Math.Max(Threading.Interlocked.Increment(_rowIndex), _rowIndex - 1)
        End While

        _documentMatrix = New Double(RowList.Count - 1)() {}
        For k As Integer = 0 To RowList.Count - 1
            _documentMatrix(k) = RowList(k)
        Next

        Dim a As Double = AppState.TASW_HighBound
        Dim b As Integer = 2
        Dim c As Double = AppState.TASW_LowBound

        ' Initialize SOM with initial data
        _analysisEngine = New AnalysisData(a, b, c)
        ' ReadSom with an argument loads the data, while the overload without one, called after
        ' the cycles, returns the result rows.
        _analysisEngine.ReadSom(_documentMatrix)

        ' The loop count comes only from TASW_NumberOfCurves, which is 500 unless AppState was
        ' changed.
        For i As Integer = 0 To AppState.TASW_NumberOfCurves - 1
            _analysisEngine.Cycle()
        Next

        ' Display Results
        _resultData = _analysisEngine.ReadSom()

        ' Str writes a period as the decimal separator and a leading space for non-negative
        ' numbers, which Trim removes, so the comparison is made against that text. Once set, the
        ' flag is never cleared, so one matching row anywhere blocks all output.
        Dim AlreadDone As Boolean = False
        For _rowIndex = 0 To _resultData.Length - 1
            Dim Word As String = Nothing
            Word = Trim(Str(_resultData(_rowIndex)(0)))
            If Word = StringTable2.GetString(858421572) Then
                AlreadDone = True
            End If
            If Not AlreadDone Then
                Word = Trim(Str(_resultData(_rowIndex)(1)))
                If Word = StringTable2.GetString(858421572) Then
                    AlreadDone = True
                End If
            End If
        Next

        If AlreadDone Then
            ' On a match the user only gets a message; nothing is written or plotted.
            MsgBox(StringTable2.GetString(858421586), MsgBoxStyle.OkOnly)
        Else
            ' The same file reset here is rewritten from ABZ_WORD_TO_MAP further down.
            AppState.ResetFile(StringTable2.GetString(858421562))
            AppState.ProbePath = StringTable2.GetString(858421513)
            AppState.ExecuteSql(AppState.ProbePath)

            Dim ABZ_WORD_TO_MAP As DataTable = New DataTable
            ABZ_WORD_TO_MAP.Columns.Add(StringTable2.GetString(858394103))
            ABZ_WORD_TO_MAP.Columns.Add(StringTable2.GetString(858395803))
            ABZ_WORD_TO_MAP.Columns.Add(StringTable2.GetString(858421684))
            ABZ_WORD_TO_MAP.Columns.Add(StringTable2.GetString(858421633))

            AppState.ProbePath = StringTable2.GetString(858421650)
            ' Rows of this table pair with result rows by position: result row k takes its label
            ' from row k here. This table therefore needs at least as many rows as _resultData.
            Dim ABZ_WORD_EXIST As DataTable = AppState.GetDataTableFromTabFile(AppState.ProbePath)

            For _rowIndex = 0 To _resultData.Length - 1
                Dim row As DataRow = ABZ_WORD_TO_MAP.NewRow()

                row(StringTable2.GetString(858394103)) = StringTable2.GetString(858390850)
                ' Calls a function of the Strings module chosen by name at run time through late
                ' binding, passing column 0 of the paired row.
                row(StringTable2.GetString(858395803)) = NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {ABZ_WORD_EXIST.Rows(_rowIndex)(0)}, Nothing, Nothing, Nothing)
                row(StringTable2.GetString(858421684)) = _resultData(_rowIndex)(0)
                row(StringTable2.GetString(858421633)) = _resultData(_rowIndex)(1)

                ABZ_WORD_TO_MAP.Rows.Add(row)
            Next

            Dim Filename As String = StringTable2.GetString(858421562)
            AppState.WriteDataTableTo_TXT_WOQUOTE_TF(ABZ_WORD_TO_MAP, Filename)
            ' The arrays hold indexes 0 to 300 and are filled from index 1, so index 0 stays
            ' unused and there is room for at most 300 rows.
            Dim XCOR(300) As Double
            Dim YCOR(300) As Double
            Dim WA(300) As String
            Dim WAO(300) As Double

            AppState.ProbePath = StringTable2.GetString(858421319)
            Dim ABZ_WORD_WA As DataTable = AppState.GetDataTableFromTabFile(AppState.ProbePath)

            RowCount = ABZ_WORD_WA.Rows.Count
            ThresholdIndex = 0

            For _rowIndex = 1 To RowCount
                WA(_rowIndex) = CStr(ABZ_WORD_WA.Rows(_rowIndex - 1)(1))
                XCOR(_rowIndex) = CDbl(ABZ_WORD_WA.Rows(_rowIndex - 1)(2))
                YCOR(_rowIndex) = CDbl(ABZ_WORD_WA.Rows(_rowIndex - 1)(3))
                ' Exact zeros become 0.001 only in these arrays; the axis bounds further down use
                ' the raw table values.
                If XCOR(_rowIndex) = 0 Then
                    XCOR(_rowIndex) = 0.001
                End If
                If YCOR(_rowIndex) = 0 Then
                    YCOR(_rowIndex) = 0.001
                End If
                ' ThresholdIndex keeps the 1-based position of the first row whose column 0 equals
                ' a marker string; later matches are ignored.
                If (ThresholdIndex = 0) And (ABZ_WORD_WA.Rows(_rowIndex - 1)(0) = StringTable2.GetString(858394050)) Then
                    ThresholdIndex = _rowIndex
                End If
            Next
            Dim ThisCurveNumber As Short = 1

            ' Only rows before the marker are plotted, so a marker at row 5 gives 4 points. A
            ' marker at row 1, or no marker, leaves ThresholdIndex at 1 or 0, and then all
            ' RowCount rows are plotted.
            If ThresholdIndex > 1 Then
                PointCount = ThresholdIndex - 1
            Else
                PointCount = RowCount
            End If

            PlotLabel = StringTable2.GetString(858409543)
            AnnotatedChart.PeUserInterface.Dialog.Modal = False
            AnnotatedChart.PeFunction.Reinitialize()
            AnnotatedChart.PeFunction.ReinitializeResetImage()
            AnnotatedChart.PeFunction.Reset()
            AppState.ModifiedDefaultSettings(AnnotatedChart)

            ' WAO is still all zeros at this call. It is filled from the table read further down
            ' and is then used by the font sizing loop.
            PlotResult = CShort(ChartConfigurator.ConfigureChart(AnnotatedChart, WA, XCOR, YCOR, WAO, PointCount, ThisCurveNumber, PlotLabel))

            AnnotatedChart.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinMax
            AnnotatedChart.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinMax

            ' Set X and Y boundaries
            AppState.ProbePath = StringTable2.GetString(858421319)
            ' Re-reads the coordinate table to find the axis bounds. The bounds start at 0, so the
            ' range always includes 0: X values from 0.2 to 0.8 give an axis from -0.05 to 0.85.
            Dim AL As DataTable = AppState.GetDataTableFromTabFile(AppState.ProbePath)

            For _rowIndex = 0 To AL.Rows.Count - 1
                If AL.Rows(_rowIndex)(2) > Xmax Then
                    Xmax = AL.Rows(_rowIndex)(2)
                End If
                If AL.Rows(_rowIndex)(2) < Xmin Then
                    Xmin = AL.Rows(_rowIndex)(2)
                End If
                If AL.Rows(_rowIndex)(3) > Ymax Then
                    Ymax = AL.Rows(_rowIndex)(3)
                End If
                If AL.Rows(_rowIndex)(3) < Ymin Then
                    Ymin = AL.Rows(_rowIndex)(3)
                End If
            Next
            AL.Dispose()
            ' Adds a margin of 0.05 on each side of the data range.
            AnnotatedChart.PeGrid.Configure.ManualMaxX = Xmax + 0.05
            AnnotatedChart.PeGrid.Configure.ManualMinX = Xmin - 0.05

            AnnotatedChart.PeGrid.Configure.ManualMaxY = Ymax + 0.05
            AnnotatedChart.PeGrid.Configure.ManualMinY = Ymin - 0.05

            AppState.ResetFile(StringTable2.GetString(858409556))
            AppState.ProbePath = StringTable2.GetString(858409627)
            ' The file is reset before ExecuteSql runs, and reset again once this table has been
            ' read.
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858410413)
            Dim ABZ_YEAR As DataTable = AppState.GetDataTableFromTabFile(AppState.ProbePath)

            ' With starting values of -99999 and 99999, the first value inside that range sets
            ' both extremes.
            Dim MaxDate As Double = -99999
            Dim MinDate As Double = 99999
            For _rowIndex = 0 To ABZ_YEAR.Rows.Count - 1
                ' WAO is filled from index 1, so row k-1 of this table pairs with plotted point k
                ' by position.
                WAO(_rowIndex + 1) = CDbl(ABZ_YEAR.Rows(_rowIndex)(1))
                Dim AVGY As Double = WAO(_rowIndex + 1)
                MinDate = Math.Min(MinDate, AVGY)
                MaxDate = Math.Max(MaxDate, AVGY)
            Next
            AppState.ResetFile(StringTable2.GetString(858409556))

            ' Write All Curves
            Dim atv As Integer = 0

            For _rowIndex = 1 To PointCount
                ' atv counts annotations from 0 while _rowIndex walks points from 1, so annotation
                ' i shows point i+1.
                AnnotatedChart.PeAnnotation.Graph.X(atv) = XCOR(_rowIndex)
                AnnotatedChart.PeAnnotation.Graph.Y(atv) = YCOR(_rowIndex)
                AnnotatedChart.PeAnnotation.Graph.Type(atv) = 37
                AnnotatedChart.PeAnnotation.Graph.Text(atv) = WA(_rowIndex).ToUpper
                ' Maps the term's average year linearly onto a font size from 1.2 to 5.0. Example:
                ' with years ranging from 2000 to 2010, a term at 2005 gets 0.5 * 3.8 + 1.2 = 3.1. If
                ' every year is equal, every term gets the smallest size, 1.2.
                Dim COEFF As Double = If(MaxDate <> MinDate, ((WAO(_rowIndex) - MinDate) / (MaxDate - MinDate)) * 3.8 + 1.2, 1.2)
                AnnotatedChart.PeAnnotation.Graph.InFront(atv) = CType(2, AnnotationInFront)
                AnnotatedChart.PeAnnotation.Graph.FontSize(atv) = CSng(COEFF)
                AnnotatedChart.PeAnnotation.Graph.Bold(atv) = True
                ' Show is set on each pass, so with a PointCount of 0 nothing is added and Show is
                ' not set here.
                AnnotatedChart.PeAnnotation.Show = True
                atv += 1
            Next

            AnnotatedChart.PePlot.Option.GraphDataLabels = False
            AnnotatedChart.PeUserInterface.Menu.AnnotationControl = True
            AnnotatedChart.PeUserInterface.HotSpot.Data = True
            AnnotatedChart.PeUserInterface.HotSpot.GraphAnnotation = True
            AnnotatedChart.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
            AnnotatedChart.PeAnnotation.Graph.Moveable = True
            AnnotatedChart.PeString.MainTitle = StringTable2.GetString(858421297)
            AnnotatedChart.PeString.SubTitle = StringTable2.GetString(858421487)
            AnnotatedChart.PeFont.SubTitle.Font = StringTable2.GetString(858395664)
            AnnotatedChart.PeFont.SubTitle.Bold = False
            AnnotatedChart.PeFont.FontSize = CType(1, Enums.FontSize)
            AnnotatedChart.PeFont.MainTitle.Font = StringTable2.GetString(858395664)
            AnnotatedChart.PeFont.MainTitle.Bold = False
            AnnotatedChart.PeUserInterface.Cursor.PromptTracking = False
            AnnotatedChart.PeUserInterface.Menu.DataShadow = CType(0, MenuControl)
            AnnotatedChart.PeUserInterface.Menu.DataPrecision = CType(0, MenuControl)
            AnnotatedChart.PeUserInterface.Menu.IncludeDataLabels = CType(0, MenuControl)
            AnnotatedChart.PeUserInterface.Menu.MarkDataPoints = CType(0, MenuControl)
            AnnotatedChart.PeUserInterface.Menu.ShowLegend = CType(0, MenuControl)
            AnnotatedChart.PeUserInterface.Menu.PlotMethod = CType(0, MenuControl)
            AnnotatedChart.PeColor.QuickStyle = CType(4, QuickStyle)
            ' Desk and GraphBackground are set again to white further down, and QuickStyle twice
            ' more. The last assignment to each property is the one left on the chart.
            AnnotatedChart.PeColor.Desk = Color.FromArgb(255, 255, 255, 204)
            AnnotatedChart.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 204)
            AnnotatedChart.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 0)
            AnnotatedChart.PeFont.Label.Font = StringTable2.GetString(858400784)

            AnnotatedChart.PePlot.Option.GraphDataLabels = False
            AnnotatedChart.PeUserInterface.Menu.AnnotationControl = True

            AnnotatedChart.PeColor.QuickStyle = CType(10, QuickStyle)
            AnnotatedChart.PeColor.QuickStyle = CType(1, QuickStyle)
            HideGridOptionsControl.Visible = False
            GridOptionsControl.Visible = False
            AnnotatedChart.PeColor.Desk = Color.White
            AnnotatedChart.PeColor.GraphBackground = Color.White
            AnnotatedChart.PeConfigure.BorderTypes = CType(2, TABorder)

            AnnotatedChart.Visible = True
            AnnotatedChart.Refresh()

            ' After a plot only Cancel is enabled; export and the primary button are turned off.
            CancelButton.Enabled = True
            ExportButton.Enabled = False
            SubtitleLabel.Visible = False
            ToggleProgressBar.Visible = False
            GetPrimaryButton.Enabled = False
        End If
    End Sub

End Class
