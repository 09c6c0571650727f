' Builds the window's stacked or plain bar chart and assigns each data row to its nearest
' reference row, working through fields shared across the MainForm partial class. The chart
' handler picks one of two data paths from the export combo's text, fills ChartControl's subsets
' and points, styles it, and shows it in place of the other three chart controls. ComputeClusters
' reads NumModo, numeroRighe, NumMatrici and SM, works out the nearest reference row for every
' row, stores the result as a table, then runs a fixed series of table drops and SQL steps before
' LoadDataAndExport. The chart's custom menu sets ReadMode and reruns the chart handler.
Imports Gigasoft.ProEssentials.Enums
Imports Gigasoft.ProEssentials.EventArg
Imports Gigasoft.ProEssentials
Imports System.Drawing.Printing

Partial Friend NotInheritable Class MainForm
    Inherits Form

    ''' <summary>
    ''' Rebuilds ChartControl from scratch each time either combo changes. When the export combo's
    ''' text is not Messages(720) from its fourth character on, it loads one table and plots each
    ''' row's column values as shares of that row's positive total. Otherwise it plots the square
    ''' roots of the first NumModo value columns of another table. Every path but the early exits
    ''' ends with ChartControl shown, OctonaryButton enabled, PrintButton disabled and
    ''' CurrentChartType set to 3.
    ''' </summary>
    Private Sub ChartTypeComboBox_SelectedIndexChanged(ByVal e As Object, ByVal [as] As System.EventArgs) Handles ChartTypeComboBox.SelectedIndexChanged, ExportFormatComboBox.SelectionChangeCommitted
        Dim Long1 As Integer
        Dim jk() As Integer
        Dim MColonne, MRighe As Integer
        ' Until the window's load sets Flag_Excel (as it does around its own direct call), nothing
        ' is read and no control changes.
        If Flag_Excel = False Then GoTo fin
        '=======================================================================================
        Dim rdt As New DataTable
        If ExportFormatComboBox.Text <> Mid$(Messages(720), 4, Len(Messages(720))) Then
            Dim Da As String = Txt(858392686) & ExportFormatComboBox.Text
            Long1 = Len(Da)
            ' Mid$ with length Len(Da) runs past the end, so NomeDB is all of Da except its first
            ' character.
            Dim NomeDB = Mid$(Da, 2, Long1)
            ProbePath = Txt(858284942) & NomeDB & Txt(858284647)
            Dim vDati_TDM As DataTable = CaricaT(ProbePath)
            Dim cols = vDati_TDM.Rows.Count - 1
            ' The first three characters of column 0 in the last row decide whether Long1 and Da
            ' are overridden. An empty table would make cols -1 and fail here.
            Dim Tipo = Strings.Left(vDati_TDM.Rows(cols).Item(0), 3)
            If Tipo = Txt(858284670) Then
                Long1 = 3
                Da = Txt(858284612)
            End If
            If Da = Txt(858284626) Then
                Da = Txt(858284579)
                Long1 = Len(Da)
            End If
            ' The second query is built from Long1 and Da, so the overrides above change both
            ' which rows are read and how their labels are cut.
            ProbePath = Txt(858284590) & Str(Long1) & Txt(858284754) & Da & Txt(858284766)
            rdt = CaricaT(ProbePath)
            cols = rdt.Rows.Count - 1
            MRighe = rdt.Rows.Count
            MColonne = rdt.Columns.Count
            ' With more than 30 rows the routine stops before any control is hidden or reset, so
            ' the chart already on show stays as it was.
            If MRighe > 30 Then
                MsgBox(Messages(647) & UCase(NomeDB) & Messages(146) & Str(MRighe) & Txt(858284677) & Messages(527), 0)
                Exit Sub
            End If
            ' The last column is checked first, then the new last column. Either or both trailing
            ' columns with these names are left out of the totals and the subsets.
            If rdt.Columns.Item(MColonne - 1).ColumnName = Txt(858284688) Then MColonne = MColonne - 1
            If rdt.Columns.Item(MColonne - 1).ColumnName = Txt(858284701) Then MColonne = MColonne - 1
            ' jk has MRighe+1 slots, and slot 0 is unused. jk(r+1) sums only the positive values
            ' of row r over columns 1 to MColonne-1, because column 0 holds the label.
            jk = New Integer(MRighe) {}
            For _rowIndex = 0 To MRighe - 1
                For col = 1 To MColonne - 1
                    If rdt.Rows(_rowIndex).Item(col) > 0 Then
                        jk(_rowIndex + 1) += rdt.Rows(_rowIndex).Item(col)
                    End If
                Next
            Next
        End If
        '*********************************************************************************
        ' UltraPanel10.Visible = False is left out: no control of this window is that panel (the
        ' bottom panel holds the buttons Load shows, which this routine sets below).
        ChartControl.Visible = False
        PlotControl.Visible = False
        GraphControl.Visible = False
        ThreeDChartControl.Visible = False
        ChartControl.PeFunction.Reset()
        ResizeLayout(Me, New EventArgs)
        ChartControl.PeFunction.Reinitialize()
        ChartControl.PeFunction.ReinitializeResetImage()
        ChartControl.PeFunction.Reset()
        If ExportFormatComboBox.Text <> Mid$(Messages(720), 4, Len(Messages(720))) Then
            ' There is one subset per kept value column, which is one fewer than MColonne because
            ' column 0 is the label.
            ChartControl.PeData.Subsets = MColonne - 1
            ChartControl.PeData.Points = MRighe
            For _rowIndex = 1 To MColonne - 1
                For rwID = 0 To MRighe - 1
                    Dim LunghezzaStringa As Integer = Len(rdt.Rows(rwID).Item(0))
                    ' The label is column 0 from character Long1+2 on, which skips the prefix and
                    ' one more character. For example, with Long1 = 3, "ABC_12" becomes "12".
                    ChartControl.PeString.PointLabels(rwID) = Mid$(rdt.Rows(rwID).Item(0), Long1 + 2, LunghezzaStringa)
                    ' Each value is divided by its row's positive total. Row values 2, 3 and 5
                    ' give 0.2, 0.3 and 0.5, which the percent-stacked bars show as shares. A
                    ' negative value is still divided but adds nothing to the total.
                    _threshold = rdt.Rows(rwID).Item(_rowIndex) / jk(rwID + 1)
                    ChartControl.PeData.Y(_rowIndex - 1, rwID) = _threshold
                Next
            Next
            For col = 0 To MColonne - 2
                ChartControl.PeString.SubsetLabels(col) = Txt(858287121) & Str(col + 1)
            Next
        Else
            ' In this path there are NumModo subsets and numeroRighe points, and the point labels
            ' are the prefix plus the 1-based row number.
            ChartControl.PeData.Subsets = CInt(NumModo)
            ChartControl.PeData.Points = CInt(numeroRighe)
            For _rowIndex = 1 To numeroRighe
                ChartControl.PeString.PointLabels(_rowIndex - 1) = Txt(858287121) & Trim(Str(CDbl(Trim(_rowIndex))))
            Next
            ProbePath = Txt(858285417)
            Dim rdv As DataTable = CaricaT(ProbePath)
            For _rowIndex = 0 To (numeroRighe - 1)
                For col = 2 To (NumModo + 1)
                    ' Columns 2 to NumModo+1 map to subsets 0 to NumModo-1, and each value is
                    ' plotted as its square root. A stored 16, for example, plots as 4.
                    _threshold = CSng(Math.Sqrt(rdv.Rows(_rowIndex).Item(col)))
                    ChartControl.PeData.Y(col - 2, _rowIndex) = _threshold
                Next
            Next
            ' MColonne is reused so that the subset-label loop covers all NumModo subsets.
            MColonne = NumModo
            For col = 0 To MColonne - 1
                ChartControl.PeString.SubsetLabels(col) = Txt(858285331) & Str(col + 1)
            Next
        End If
        ' Shared plot state is cleared before PrepareChart and ApplyChartDefaults, and the
        ' settings below then override those defaults.
        DataPointCount = 0
        PlotLabel = Txt(858433483)
        PrepareChart(ChartControl)
        ChartConfigurator.ApplyChartDefaults(ChartControl) : ChartControl.PeFunction.Reinitialize()
        If ExportFormatComboBox.Text <> Mid$(Messages(720), 4, Len(Messages(720))) Then
            ' The percent-stacked method is used only for the row-share data. The square-root path
            ' uses plain bars.
            ChartControl.PePlot.Method = GraphPlottingMethod.BarStackedPercent
        Else
            ChartControl.PePlot.Method = GraphPlottingMethod.Bar
        End If
        ' Only subsets 0 to 15 are given a colour here.
        ChartControl.PeColor.SubsetColors(0) = Color.FromArgb(255, 255, 0, 0)
        ChartControl.PeColor.SubsetColors(1) = Color.FromArgb(255, 0, 255, 0)
        ChartControl.PeColor.SubsetColors(2) = Color.FromArgb(255, 255, 255, 0)
        ChartControl.PeColor.SubsetColors(3) = Color.FromArgb(255, 0, 0, 255)
        ChartControl.PeColor.SubsetColors(4) = Color.FromArgb(255, 255, 0, 255)
        ChartControl.PeColor.SubsetColors(5) = Color.FromArgb(255, 0, 255, 255)
        ChartControl.PeColor.SubsetColors(6) = Color.FromArgb(255, 192, 192, 192)
        ChartControl.PeColor.SubsetColors(7) = Color.FromArgb(255, 148, 0, 0)
        ChartControl.PeColor.SubsetColors(8) = Color.FromArgb(255, 0, 148, 0)
        ChartControl.PeColor.SubsetColors(9) = Color.FromArgb(255, 148, 148, 0)
        ChartControl.PeColor.SubsetColors(10) = Color.FromArgb(255, 0, 148, 148)
        ChartControl.PeColor.SubsetColors(11) = Color.FromArgb(255, 0, 122, 122)
        ChartControl.PeColor.SubsetColors(12) = Color.FromArgb(255, 0, 100, 0)
        ChartControl.PeColor.SubsetColors(13) = Color.FromArgb(255, 139, 0, 139)
        ChartControl.PeColor.SubsetColors(14) = Color.FromArgb(255, 75, 0, 130)
        ChartControl.PeColor.SubsetColors(15) = Color.FromArgb(255, 255, 215, 0)
        ChartControl.PeLegend.Style = LegendStyle.OneLine
        ChartControl.PeLegend.Location = LegendLocation.Top
        ChartControl.PeConfigure.ImageAdjustBottom = 50
        ChartControl.PeString.XAxisLabel = Txt(858397869)
        ChartControl.PeString.YAxisLabel = Txt(858397869)
        ChartControl.PeColor.QuickStyle = QuickStyle.LightNoBorder
        ChartControl.PeGrid.LineControl = GridLineControl.None
        GraphControl.PeUserInterface.Cursor.PromptTracking = False
        ChartControl.PeGrid.InFront = False
        ChartControl.PeTable.Show = GraphPlusTable.Both
        ChartControl.PeFunction.ReinitializeResetImage()
        ' The graph rectangle is read after ReinitializeResetImage so that it matches the current
        ' layout. The annotation table is then placed 150 units left of its right edge and 25
        ' below its top.
        Dim rectt As Rectangle = ChartControl.PeFunction.GetRectGraph()
        Dim sNy1 As Short = CShort(rectt.Top)
        Dim sNx1 As Short = CShort(rectt.Left)
        Dim sNx2 As Short = CShort(rectt.Right)
        Dim sNy2 As Short = CShort(rectt.Bottom)
        ChartControl.PeAnnotation.Table.X = sNx2 - 150
        ChartControl.PeAnnotation.Table.Y = sNy1 + 25
        If ExportFormatComboBox.Text <> Mid$(Messages(720), 4, Len(Messages(720))) Then
            ChartControl.PeString.MainTitle = Messages(1154) & UCase(ExportFormatComboBox.Text) & Txt(858405935)
        Else
            ChartControl.PeString.MainTitle = Messages(266) & Txt(858426048) & Mid$(Messages(720), 4, Len(Messages(720))) & Txt(858285343)
        End If
        ChartControl.PePlot.Option.GradientBars = 8
        ChartControl.PePlot.DataShadows = DataShadows.ThreeDimensional
        ChartControl.PeFont.MainTitle.Font = Txt(858395664)
        ChartControl.PeFont.SizeTitleCntl = 0.8!
        ChartControl.PeFont.MainTitle.Bold = True
        ChartControl.PeUserInterface.Dialog.PlotCustomization = True
        ChartControl.PeUserInterface.Menu.DataPrecision = MenuControl.Hide
        ChartControl.PeUserInterface.Menu.MarkDataPoints = MenuControl.Hide
        ChartControl.PeUserInterface.Menu.ShowLegend = MenuControl.Hide
        ChartControl.PeUserInterface.Menu.GraphPlusTable = MenuControl.Hide
        PlotControl.Visible = False
        GraphControl.Visible = False
        ThreeDChartControl.Visible = False
        ' In dark mode the desk and graph background are forced to white.
        If DarkModeEnabled = True Then
            ChartControl.PeColor.Desk = Color.White
            ChartControl.PeColor.GraphBackground = Color.White
        End If
        ChartControl.Visible = True
        OctonaryButton.Enabled = True
        PrintButton.Enabled = False
        CurrentChartType = 3
fin:
    End Sub
    '****************************************************************************************
    Private Sub ComputeClusters(ByVal e As Object, ByVal [as] As System.EventArgs) Handles QuinaryButton.Click
        Cursor.Current = Cursors.WaitCursor
        ProcessingActive = False
        ' Modo and Righe take NumModo and numeroRighe here, and they size MatRef. Rows and columns
        ' from 1 are used, so index 0 stays zero.
        Modo = NumModo
        Righe = numeroRighe
        Dim MatRef(CInt(Righe), CInt(Modo)) As Double
        DataProcessor2.BuildReferenceMatrix(numeroRighe, MatRef)
        Dim PrimoFile As String = Txt(858285559)
        DropTable(PrimoFile)
        ProbePath = Txt(858285513)
        ExecuteSql(ProbePath)
        Dim MATRIX(CInt(numeroRighe), CInt(Modo)) As Double
        Dim JJ(CInt(numeroRighe)) As Short
        '*********************************************************************************
        If NumMatrici = 2 Then
            ' Each SM value from 1 to 4 loads the same query.
            If SM = 1 Or SM = 3 Then ProbePath = Txt(858285059)
            If SM = 2 Then ProbePath = Txt(858285059)
            If SM = 4 Then ProbePath = Txt(858285059)
            Dim rdr As DataTable = CaricaT(ProbePath)
            For _rowIndex = 0 To rdr.Rows.Count - 1
                For V = 4 To Modo + 3
                    MATRIX(CInt(Val(rdr.Rows(_rowIndex).Item(1))), V - 3) += rdr.Rows(_rowIndex).Item(V)
                Next
                JJ(CInt(rdr.Rows(_rowIndex).Item(1))) += CShort(1)
            Next
            For _rowIndex = 1 To numeroRighe
                For V = 1 To Modo
                    MATRIX(_rowIndex, V) /= JJ(_rowIndex)
                Next
            Next
            '*********************************************************************************
        Else
            ' In this path the table's rows, in order, fill MATRIX rows 1 and up, and columns 2 to
            ' Modo+1 become columns 1 to Modo.
            ProbePath = Txt(858285903)
            Dim rd As DataTable = CaricaT(ProbePath)
            For _rowIndex = 0 To rd.Rows.Count - 1
                For V = 2 To Modo + 1
                    MATRIX(_rowIndex + 1, V - 1) = CDbl(rd.Rows(_rowIndex).Item(V))
                Next
            Next
        End If
        ' The table dropped here is the one SaveTable recreates under the same name further down.
        PrimoFile = Txt(858281075)
        DropTable(PrimoFile)
        '======================================================================================
        ProbePath = Txt(858286076)
        ExecuteSql(ProbePath)
        Dim trov(CInt(numeroRighe)) As Short
        ' For row i, SOMMA(j) is its squared distance to reference row j. Row (1,2) against
        ' references (1,3) and (4,2) gives 1 and 9, so trov(i) = 1.
        For _rowIndex = 1 To numeroRighe
            Dim SOMMA((CInt(numeroRighe))) As Double
            For j = 1 To numeroRighe
                For K = 1 To Modo
                    SOMMA(j) += (MATRIX(_rowIndex, K) - MatRef(j, K)) ^ 2
                Next
            Next
            ' Because the comparison is strict, a tie keeps the lower reference number. A row
            ' whose distances are all at least 999999 keeps trov = 0.
            Dim min As Double = 999999
            For z = 1 To numeroRighe
                If SOMMA(z) < min Then
                    min = SOMMA(z)
                    trov(_rowIndex) = CShort(z)
                End If
            Next z
        Next _rowIndex
        '======================================================================================
        Dim rd_temp As New DataTable
        ' Each row of rd_temp pairs a row number with the number of its nearest reference row.
        rd_temp.Columns.Add(Txt(858285960))
        rd_temp.Columns.Add(Txt(858285972))
        For _rowIndex = 1 To numeroRighe
            Dim row As DataRow = rd_temp.NewRow
            row(Txt(858285960)) = _rowIndex
            row(Txt(858285972)) = trov(_rowIndex)
            rd_temp.Rows.Add(row)
        Next
        Dim NomeTabella As String = Txt(858281075)
        SaveTable(rd_temp, NomeTabella)
        _rowIndex = 0
        ProbePath = Txt(858285665)
        ProbeLength = 0
        ' If the count query returns fewer than numeroRighe records, the routine stops: it shows a
        ' message, disables RowsButton, drops both work tables and restores the cursor.
        CountRecords(ProbePath, ProbeLength)
        _rowIndex = CInt(ProbeLength)
        If _rowIndex < numeroRighe Then
            Dim MsgFrase As String
            MsgFrase = Messages(1561) & Txt(858285617) & Messages(1562) & Txt(858474924) & Messages(1563) & Txt(858393109)
            MsgBox(MsgFrase)
            _rowIndex = 0
            RowsButton.Enabled = False
            PrimoFile = Txt(858281075)
            DropTable(PrimoFile)
            PrimoFile = Txt(858285559)
            DropTable(PrimoFile)
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        '======================================================================================
        _rowIndex = 0
        ' Once the check has passed, tables are dropped and rebuilt in this order. When NumMatrici
        ' is 1, extra tables are built, and they are dropped again after LoadDataAndExport.
        PrimoFile = Txt(858281366)
        DropTable(PrimoFile)
        ProbePath = Txt(858285629)
        ExecuteSql(ProbePath)
        ProbePath = Txt(858290467)
        ExecuteSql(ProbePath)
        ProbePath = Txt(858290448)
        ExecuteSql(ProbePath)
        ProbePath = Txt(858290268)
        ExecuteSql(ProbePath)
        If NumMatrici = 1 Then
            PrimoFile = Txt(858281030)
            DropTable(PrimoFile)
            PrimoFile = Txt(858290383)
            DropTable(PrimoFile)
            ProbePath = Txt(858290337)
            ExecuteSql(ProbePath)
            ProbePath = Txt(858291191)
            ExecuteSql(ProbePath)
            PrimoFile = Txt(858406747)
            DropTable(PrimoFile)
            ProbePath = Txt(858290786)
            ExecuteSql(ProbePath)
        End If
        ' ProcessingActive stays False through all the SQL steps and becomes True just before
        ' LoadDataAndExport.
        ProcessingActive = True
        LoadDataAndExport()
        If NumMatrici = 1 Then
            PrimoFile = Txt(858406747)
            DropTable(PrimoFile)
            ProbePath = Txt(858290740)
            ExecuteSql(ProbePath)
            PrimoFile = Txt(858290383)
            DropTable(PrimoFile)
        End If
        MsgBox(Messages(1564) & Txt(858393109))
        ' After the completion message, SecondaryButton's click handler is run directly, and
        ' RowsButton ends up disabled on this path too.
        HandleActionClick(SecondaryButton, New System.EventArgs())
        Cursor.Current = Cursors.Default
        RowsButton.Enabled = False
    End Sub
    '****************************************************************************************
    Private Sub HandleCustomMenu(ByVal e As Object, ByVal [as] As Gigasoft.ProEssentials.EventArg.CustomMenuEventArgs) Handles ChartControl.PeCustomMenu
        ' Only menu index 0 has any effect. Submenu 1 sets ReadMode to 0, any other submenu sets
        ' it to 75, and then the chart is rebuilt through its handler, which still does nothing
        ' while Flag_Excel is False.
        If [as].MenuIndex = (0) Then
            If [as].SubmenuIndex = (1) Then
                ReadMode = 0
                ChartTypeComboBox_SelectedIndexChanged(ChartTypeComboBox, New System.EventArgs())
            Else
                ReadMode = 75
                ChartTypeComboBox_SelectedIndexChanged(ChartTypeComboBox, New System.EventArgs())
            End If
        End If
    End Sub
End Class
