' Builds a word map on the primary chart for the two words typed into NewButton and DeleteButton2.
' When a cached table is missing, it first rebuilds a chain of database tables through SQL text
' held in StringTable2, and seeds a point table with positions from
' ReportBuilder.ComputeEllipsePoints. It then reads word rows with coordinates and weights and
' pins the two entered words to opposite horizontal sides. Words become labelled annotations sized
' by weight, and link rows become pairs of annotations whose symbol and colour follow the
' percentile rank of link strength. The method also updates form state: _pointLabels,
' _annotationTexts, _rowCount2, _annotationIndex, _statusText and AppState.ItemCount.
Partial Friend NotInheritable Class MainForm10
    Inherits Form

    ''' <summary>
    ''' Runs as one long sequence with no return value. Every ExecuteSql, DropTable and SaveTable
    ''' call works on tables named by StringTable2 entries, so the order of drops, saves and
    ''' statements decides which tables exist when each statement runs.
    ''' </summary>
    Public Sub BuildGraph2()

        ' Both captions are reset on every build, so RowContextMenu needs at least two items.
        RowContextMenu.Items(0).Text = StringTable2.GetString(858451223)
        RowContextMenu.Items(1).Text = StringTable2.GetString(858451441)

        ' The secondary chart is hidden so that only the primary chart shows the result.
        SecondaryChart.Visible = False

        Dim word1Index As Integer
        Dim word2Index As Integer
        Dim itemCount As Integer

        Dim dataFolder As String
        Dim maxValue As Single
        Dim labelsReady As Boolean
        Dim linkCount As Integer
        Dim columnName As String
        Dim minValue As Single
        Dim word1 As String
        Dim word2 As String
        Dim linkStrength() As Single
        Dim rawStrength() As Single
        Dim red As Short
        Dim green As Short
        Dim blue As Short
        Dim tableName As String
        Dim chartMode As Short
        Dim selectedCount As Integer
        Dim words() As String
        Dim maxWeight As Single
        Dim axisMargin As Single
        Dim menuText As String
        Dim linkTable As DataTable
        Dim xCoords() As Double
        Dim yCoords() As Double
        Dim weights() As Double
        Dim wordTable As DataTable
        Dim pointTable As DataTable
        Dim sampleSize As Short
        Dim pointSource As DataTable
        Dim sourceTable1 As DataTable
        Dim sourceTable2 As DataTable
        Dim pointCount As Short
        Dim newRow As DataRow
        Dim newRow2 As DataRow
        Dim pointRow As DataRow
        Dim resultTable As DataTable
        Dim weight As Double
        Dim fontSize As Double

        ' Uses Or, so both text boxes are always checked. If either is empty, only the message box
        ' is shown and nothing below runs.
        If NewButton.Text = "" Or DeleteButton2.Text = "" Then
            MsgBox(StringTable2.GetString(858509052), MsgBoxStyle.OkOnly)
        Else
            ' Both words are upper-cased here, and the matching loop upper-cases again on both
            ' sides, so a typed "Cat" matches a stored "cat".
            word1 = UCase(NewButton.Text)
            word2 = UCase(DeleteButton2.Text)
            dataFolder = AppState.ConfigValues(4)
            ' Coordinate arrays cover slots 0 to 500, and every loop below uses them from slot 1.
            ' Slot 0 is only written when an entered word is not found.
            ReDim xCoords(500)
            ReDim yCoords(500)

            ' The whole rebuild block runs only while this table is absent. Its last step drops
            ' the same table name and runs one final statement.
            If Not AppState.TableExists(StringTable2.GetString(858426811)) Then
                AppState.DropTable(StringTable2.GetString(858434843))
                AppState.DropTable(StringTable2.GetString(858503961))
                AppState.DropTable(StringTable2.GetString(858434198))

                ' sampleSize is 20 when IsInitialized is set and 50 otherwise. It is spliced as
                ' text between two string-table fragments to form one SQL statement.
                sampleSize = 0
                If IsInitialized Then
                    sampleSize = 20
                Else
                    sampleSize = 50
                End If

                AppState.ProbePath = StringTable2.GetString(858508966)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858457804) & CStr(sampleSize) & StringTable2.GetString(858505652)
                AppState.ExecuteSql(AppState.ProbePath)

                AppState.DropTable(StringTable2.GetString(858504209))
                AppState.ProbePath = StringTable2.GetString(858504417)
                AppState.ExecuteSql(AppState.ProbePath)

                ' The single-column word table collects the first column of two queries,
                ' lower-cased, and is saved under the name dropped just before. That same name is
                ' dropped again after two more statements.
                wordTable = New DataTable()
                wordTable.Columns.Add(StringTable2.GetString(858444171))

                AppState.ProbePath = StringTable2.GetString(858504405)
                sourceTable1 = AppState.QueryTable(AppState.ProbePath)
                ' Rows from the first query are added before rows from the second, so the saved
                ' table keeps that order.
                For _rowIndex = 0 To sourceTable1.Rows.Count - 1
                    newRow = wordTable.NewRow()
                    newRow(StringTable2.GetString(858444171)) = LCase(sourceTable1.Rows(_rowIndex)(0))
                    wordTable.Rows.Add(newRow)
                Next

                AppState.ProbePath = StringTable2.GetString(858504342)
                sourceTable2 = AppState.QueryTable(AppState.ProbePath)
                For _rowIndex = 0 To sourceTable2.Rows.Count - 1
                    newRow2 = wordTable.NewRow()
                    newRow2(StringTable2.GetString(858444171)) = LCase(sourceTable2.Rows(_rowIndex)(0))
                    wordTable.Rows.Add(newRow2)
                Next

                AppState.SaveTable(wordTable, StringTable2.GetString(858504209))

                AppState.DropTable(StringTable2.GetString(858435022))
                AppState.ProbePath = StringTable2.GetString(858505043)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.DropTable(StringTable2.GetString(858504209))
                AppState.ProbePath = StringTable2.GetString(858505187)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858505426)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.DropTable(StringTable2.GetString(858434219))
                AppState.ProbePath = StringTable2.GetString(858506077)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.DropTable(StringTable2.GetString(858435068))
                AppState.DropTable(StringTable2.GetString(858406051))

                ' The row count of this query sizes the ellipse layout. CShort throws
                ' OverflowException above 32767, and only slots up to 500 exist in the coordinate
                ' arrays.
                pointCount = 0
                AppState.ProbePath = StringTable2.GetString(858498855)
                AppState.ProbeLength = 0
                AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                pointCount = CShort(AppState.ProbeLength)
                ' xCoords and yCoords are passed in and read back by the loop below from slot 1
                ' upward.
                ReportBuilder.ComputeEllipsePoints(pointCount, xCoords, yCoords)

                AppState.DropTable(StringTable2.GetString(858502610))
                AppState.ProbePath = StringTable2.GetString(858463812)
                AppState.ExecuteSql(AppState.ProbePath)

                ' Four text columns are created. Every row gets the same fixed first value, then
                ' the lower-cased word, then x and y.
                pointTable = New DataTable()
                pointTable.Columns.Add(StringTable2.GetString(858394103))
                pointTable.Columns.Add(StringTable2.GetString(858395803))
                pointTable.Columns.Add(StringTable2.GetString(858421684))
                pointTable.Columns.Add(StringTable2.GetString(858421633))

                ' This runs the same query that was counted above, so source row k takes
                ' coordinates from slot k+1, matching the 1-based fill.
                AppState.ProbePath = StringTable2.GetString(858498855)
                pointSource = AppState.QueryTable(AppState.ProbePath)
                For _rowIndex = 0 To pointSource.Rows.Count - 1
                    pointRow = pointTable.NewRow()
                    pointRow(StringTable2.GetString(858394103)) = StringTable2.GetString(858390850)
                    pointRow(StringTable2.GetString(858395803)) = LCase(pointSource.Rows(_rowIndex)(0))
                    pointRow(StringTable2.GetString(858421684)) = xCoords(_rowIndex + 1)
                    pointRow(StringTable2.GetString(858421633)) = yCoords(_rowIndex + 1)
                    pointTable.Rows.Add(pointRow)
                Next

                ' Saved under the name dropped just before the block's end. The statement that
                ' follows the next drop runs while this point table still exists.
                AppState.SaveTable(pointTable, StringTable2.GetString(858406051))

                AppState.DropTable(StringTable2.GetString(858426811))
                AppState.ProbePath = StringTable2.GetString(858505736)
                AppState.ExecuteSql(AppState.ProbePath)
            End If

            ' The point table is dropped here whether or not the rebuild block ran, so it never
            ' outlives this call.
            AppState.DropTable(StringTable2.GetString(858406051))

            ' Exactly one of two statements runs, chosen by whether this table already exists.
            If Not AppState.TableExists(StringTable2.GetString(858405609)) Then
                AppState.ProbePath = StringTable2.GetString(858505942)
                AppState.ExecuteSql(AppState.ProbePath)
            Else
                AppState.ProbePath = StringTable2.GetString(858505884)
                AppState.ExecuteSql(AppState.ProbePath)
            End If

            ' words and weights use the same 1-based slots as the coordinates, so word k, its x, y
            ' and weight all share index k.
            ReDim words(500)
            ReDim weights(500)
            ' _pointLabels must hold at least 501 elements, or Array.Clear throws.
            Array.Clear(_pointLabels, 0, 501)
            selectedCount = 0

            ' These sentinels assume x values lie within plus or minus 9999. The first real value
            ' replaces each sentinel.
            maxValue = -9999
            minValue = 9999

            ' The Try covers only the word query and coordinate setup. After an exception the
            ' message is shown and drawing continues with whatever was filled; itemCount stays 0
            ' if the query itself failed.
            Try
                AppState.ProbePath = StringTable2.GetString(858506702)
                resultTable = AppState.QueryTable(AppState.ProbePath)
                itemCount = resultTable.Rows.Count
                AppState.ItemCount = CShort(itemCount)

                maxWeight = -999999
                For _rowIndex = 0 To itemCount - 1
                    If resultTable.Rows(_rowIndex)(4) > maxWeight Then
                        maxWeight = CSng(resultTable.Rows(_rowIndex)(4))
                    End If
                Next

                ' Result columns are read by position: 1 is the word, 2 is x, 3 is y and 4 is the
                ' weight. Result row k-1 fills slot k.
                For _rowIndex = 1 To itemCount
                    words(_rowIndex) = LCase(resultTable.Rows(_rowIndex - 1)(1))
                    _pointLabels(_rowIndex) = words(_rowIndex)
                    xCoords(_rowIndex) = CDbl(resultTable.Rows(_rowIndex - 1)(2))
                    yCoords(_rowIndex) = CDbl(resultTable.Rows(_rowIndex - 1)(3))
                    ' A zero coordinate is nudged to 0.001. The label-placement tests later use
                    ' strict greater-than and less-than, so a nudged point counts as positive.
                    If xCoords(_rowIndex) = 0 Then
                        xCoords(_rowIndex) = 0.001
                    End If
                    If yCoords(_rowIndex) = 0 Then
                        yCoords(_rowIndex) = 0.001
                    End If
                    ' The weight is scaled by 100, so a stored 0.37 becomes 37 for the size and
                    ' range steps below.
                    weights(_rowIndex) = CDbl(resultTable.Rows(_rowIndex - 1)(4) * 100)
                    red = 0
                    green = 0
                    blue = 0
                Next

                ' Because of ElseIf, a word equal to both entries sets only word1Index. An entry
                ' with no match leaves its index at 0, so the pinning below then writes to the
                ' unused slot 0.
                For _rowIndex = 1 To itemCount
                    If UCase(words(_rowIndex)) = UCase(word1) Then
                        word1Index = _rowIndex
                    ElseIf UCase(words(_rowIndex)) = UCase(word2) Then
                        word2Index = _rowIndex
                    End If
                    ' The x range found here is used only to place the two pinned words.
                    If xCoords(_rowIndex) > maxValue Then
                        maxValue = CSng(xCoords(_rowIndex))
                    End If
                    If xCoords(_rowIndex) < minValue Then
                        minValue = CSng(xCoords(_rowIndex))
                    End If
                Next

                ' Both entered words are put on the horizontal axis at 60 percent of the extreme x
                ' values. With max 50 and min -20, word1 goes to x 30 and word2 to x -12.
                yCoords(word1Index) = 0
                yCoords(word2Index) = 0
                xCoords(word1Index) = maxValue - maxValue * 40 / 100
                xCoords(word2Index) = minValue - minValue * 40 / 100
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

            ' chartMode, _rowCount2 and _statusText are passed to ChartConfigurator.ConfigureChart
            ' together with the four data arrays.
            chartMode = 1
            _rowCount2 = itemCount
            _statusText = StringTable2.GetString(858463382)

            ' The chart is reinitialized and reset before configuration, so settings from an
            ' earlier build do not carry over.
            PrimaryChart.PeFunction.Reinitialize()
            PrimaryChart.PeFunction.ReinitializeResetImage()
            PrimaryChart.PeFunction.Reset()
            PrimaryChart.PeUserInterface.Dialog.Modal = False

            AppState.ResetChart(PrimaryChart)

            _statusText = StringTable2.GetString(858463382)
            ChartConfigurator.ConfigureChart(PrimaryChart, words, xCoords, yCoords, weights, _rowCount2, chartMode, _statusText)

            PrimaryChart.PeColor.QuickStyle = Gigasoft.ProEssentials.Enums.QuickStyle.LightNoBorder

            ' The min and max are reused here for the weight range, which scales label font sizes
            ' later. Equal weights get max raised by 5, so the later division never divides by
            ' zero.
            maxValue = -9999
            minValue = 9999
            For _rowIndex = 1 To itemCount
                If weights(_rowIndex) > maxValue Then
                    maxValue = CSng(weights(_rowIndex))
                End If
                If weights(_rowIndex) < minValue Then
                    minValue = CSng(weights(_rowIndex))
                End If
            Next
            If maxValue = minValue Then maxValue = maxValue + 5

            ' Rnd with a negative argument followed by Randomize with a fixed seed resets the
            ' Visual Basic random generator to a repeatable sequence for any later Rnd calls.
            Rnd(-1)
            Randomize(0)

            ' The array is sized itemCount + 1 so that it can be indexed by the 1-based word slot.
            _annotationTexts = New String(itemCount) {}
            labelsReady = False

            ' Word k goes to annotation slot k-1, so word annotations fill slots 0 to itemCount-1
            ' ahead of the link annotations.
            For _rowIndex = 1 To itemCount
                PrimaryChart.PeAnnotation.Graph.X(_rowIndex - 1) = xCoords(_rowIndex)
                PrimaryChart.PeAnnotation.Graph.Y(_rowIndex - 1) = yCoords(_rowIndex)
                PrimaryChart.PeAnnotation.Graph.Type(_rowIndex - 1) = 37
                ' word1 is drawn in red and every other word in gold. The text prefix differs
                ' between the two cases.
                If _rowIndex = word1Index Then
                    PrimaryChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 255, 0, 0)
                    PrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable2.GetString(858464113) & words(_rowIndex)
                Else
                    PrimaryChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 255, 215, 0)
                    PrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable2.GetString(858464126) & words(_rowIndex)
                End If
                red = 0
                green = 0
                blue = 0
                PrimaryChart.PeAnnotation.Graph.Color(_rowIndex - 1) = Color.FromArgb(255, red, green, blue)
                PrimaryChart.PeAnnotation.Graph.InFront(_rowIndex - 1) = CType(2, Gigasoft.ProEssentials.Enums.AnnotationInFront)
                PrimaryChart.PeFont.GraphAnnotationTextSize = 1
                PrimaryChart.PeAnnotation.Graph.Bold(_rowIndex - 1) = True
                _annotationTexts(_rowIndex) = words(_rowIndex)
            Next

            ' From here on itemCount holds the value QueryCount returns, not the word row count.
            ' It is spliced into two statements below, sets the first link annotation slot, and
            ' bounds the two later word loops.
            itemCount = 0
            AppState.ProbePath = StringTable2.GetString(858507347)
            AppState.QueryCount(AppState.ProbePath, itemCount)
            linkCount = itemCount

            AppState.ProbePath = StringTable2.GetString(858507317)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858507514)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858508106)
            AppState.ExecuteSql(AppState.ProbePath)

            tableName = StringTable2.GetString(858434219)
            columnName = StringTable2.GetString(858508248)
            ' The column is added only when missing, so repeated builds do not run the add
            ' statement against a column that already exists.
            If Not AppState.ColumnExists(tableName, columnName) Then
                AppState.ProbePath = StringTable2.GetString(858508196)
                AppState.ExecuteSql(AppState.ProbePath)
            End If

            AppState.ProbePath = StringTable2.GetString(858508184)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858507803)
            AppState.ExecuteSql(AppState.ProbePath)
            ' The count is placed as text between two string-table fragments, and the same
            ' trailing fragment is used in the next statement too.
            AppState.ProbePath = StringTable2.GetString(858507928) & CStr(itemCount) & StringTable2.GetString(858397353)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858508630) & CStr(itemCount) & StringTable2.GetString(858397353)
            AppState.ExecuteSql(AppState.ProbePath)

            ' Runs only when the table checked earlier exists. It drops the same working table
            ' both before and after its three statements.
            If AppState.TableExists(StringTable2.GetString(858405609)) Then
                AppState.DropTable(StringTable2.GetString(858508556))
                AppState.ProbePath = StringTable2.GetString(858508573)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858508378)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858508501)
                AppState.ExecuteSql(AppState.ProbePath)
                AppState.DropTable(StringTable2.GetString(858508556))
            End If

            ' Each link row holds two word slot numbers in columns 0 and 1, which index xCoords
            ' and yCoords directly, and a strength in column 2. With no rows, ReDim to -1 gives an
            ' empty array and the loops skip.
            AppState.ProbePath = StringTable2.GetString(858509269)
            linkTable = AppState.QueryTable(AppState.ProbePath)
            ReDim linkStrength(linkTable.Rows.Count - 1)
            For _rowIndex = 0 To linkTable.Rows.Count - 1
                linkStrength(_rowIndex) = CSng(linkTable.Rows(_rowIndex)(2))
            Next

            ' The clone keeps the raw strengths stable while linkStrength is overwritten in place.
            ' Without it, later ranks would be computed against values already replaced by ranks.
            rawStrength = CType(linkStrength.Clone(), Single())
            For _rowIndex = 0 To linkTable.Rows.Count - 1
                ' The bands below treat the rank as a 0 to 100 value.
                linkStrength(_rowIndex) = Convert.ToSingle(ReportBuilder.PercentileRank(rawStrength, rawStrength(_rowIndex)))
            Next

            ' The index starts one below itemCount and is raised three times per link, so link
            ' slots skip one between pairs. With itemCount 10, link 0 uses slots 10 and 11 and
            ' link 1 uses 13 and 14.
            _annotationIndex = itemCount - 1
            For _rowIndex = 0 To linkTable.Rows.Count - 1
                _annotationIndex = _annotationIndex + 1
                PrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = xCoords(CInt(linkTable.Rows(_rowIndex)(0)))
                PrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = yCoords(CInt(linkTable.Rows(_rowIndex)(0)))

                ' A link touching word1 at either end is drawn orange, and all other links blue.
                ' The strength bands pick the same type codes in both branches, so only the colour
                ' differs.
                If linkTable.Rows(_rowIndex)(0) = word1Index Or linkTable.Rows(_rowIndex)(1) = word1Index Then
                    ' Bands are 95 and up, 85 to 95, 75 to 85, 65 to 75, 50 to 65 and below 50.
                    ' Each lower bound is inclusive, so a rank of exactly 85 falls in the second
                    ' band.
                    If linkStrength(_rowIndex) >= 95 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 89
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    ElseIf linkStrength(_rowIndex) < 95 And linkStrength(_rowIndex) >= 85 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 44
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    ElseIf linkStrength(_rowIndex) < 85 And linkStrength(_rowIndex) >= 75 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 43
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    ElseIf linkStrength(_rowIndex) < 75 And linkStrength(_rowIndex) >= 65 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 87
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    ElseIf linkStrength(_rowIndex) < 65 And linkStrength(_rowIndex) >= 50 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 38
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    ElseIf linkStrength(_rowIndex) < 50 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 39
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 255, 140, 0)
                    End If
                Else
                    If linkStrength(_rowIndex) >= 95 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 89
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    ElseIf linkStrength(_rowIndex) < 95 And linkStrength(_rowIndex) >= 85 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 44
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    ElseIf linkStrength(_rowIndex) < 85 And linkStrength(_rowIndex) >= 75 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 43
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    ElseIf linkStrength(_rowIndex) < 75 And linkStrength(_rowIndex) >= 65 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 87
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    ElseIf linkStrength(_rowIndex) < 65 And linkStrength(_rowIndex) >= 50 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 38
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    ElseIf linkStrength(_rowIndex) < 50 Then
                        PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 39
                        PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 0, 0, 205)
                    End If
                End If

                ' The start-point annotation carries no text and gets in-front value 1, below the
                ' word labels, which get 2.
                PrimaryChart.PeAnnotation.Graph.Text(_annotationIndex) = ""
                PrimaryChart.PeAnnotation.Graph.InFront(_annotationIndex) = CType(1, Gigasoft.ProEssentials.Enums.AnnotationInFront)

                ' The end point of each link always uses type 45 in grey, whatever the strength.
                _annotationIndex = _annotationIndex + 1
                PrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = xCoords(CInt(linkTable.Rows(_rowIndex)(1)))
                PrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = yCoords(CInt(linkTable.Rows(_rowIndex)(1)))
                PrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 45
                PrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 170, 170, 170)
                PrimaryChart.PeAnnotation.Graph.Text(_annotationIndex) = ""
                PrimaryChart.PeAnnotation.Graph.InFront(_annotationIndex) = CType(1, Gigasoft.ProEssentials.Enums.AnnotationInFront)
                _annotationIndex = _annotationIndex + 1
            Next

            ' Drops a working table once link drawing is finished.
            AppState.DropTable(StringTable2.GetString(858467105))

            PrimaryChart.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
            PrimaryChart.PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
            PrimaryChart.PePlot.Option.GraphDataLabels = False
            PrimaryChart.PeAnnotation.Show = True
            PrimaryChart.PeAnnotation.InFront = True
            PrimaryChart.PeUserInterface.Menu.AnnotationControl = True
            PrimaryChart.PePlot.Option.GraphDataLabels = False
            PrimaryChart.PeAnnotation.Graph.Moveable = True

            ' The bounds still hold the weight range and the +5 bump from earlier. Math.Min and
            ' Math.Max can only widen that range, never narrow it.
            For _rowIndex = 1 To itemCount
                weight = weights(_rowIndex)
                minValue = CSng(Math.Min(minValue, weight))
                maxValue = CSng(Math.Max(maxValue, weight))
            Next

            ' The second pass rewrites position, size, text and colour for each word annotation,
            ' so its values replace those from the first pass.
            For _rowIndex = 1 To itemCount
                PrimaryChart.PeAnnotation.Graph.X(_rowIndex - 1) = xCoords(_rowIndex)
                PrimaryChart.PeAnnotation.Graph.Y(_rowIndex - 1) = yCoords(_rowIndex)
                PrimaryChart.PeAnnotation.Graph.Type(_rowIndex - 1) = 37

                ' This maps the weight range onto font sizes from 1.2 to 3.0. With min 10, max 50
                ' and weight 30: 0.5 × 1.8 + 1.2 = 2.1. If all weights are equal, max was raised
                ' by 5 above, so every label gets 1.2.
                fontSize = (weights(_rowIndex) - minValue) / (maxValue - minValue) * 1.8 + 1.2
                PrimaryChart.PeAnnotation.Graph.FontSize(_rowIndex - 1) = CSng(fontSize)

                ' The text prefix follows the sign of y only: positive y gets one prefix and
                ' negative y the other. The pinned words have y of exactly 0, so none of these
                ' tests match and they keep the first-pass text.
                If xCoords(_rowIndex) > 0 And yCoords(_rowIndex) > 0 Then
                    PrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable2.GetString(858464113) & words(_rowIndex)
                End If
                If xCoords(_rowIndex) > 0 And yCoords(_rowIndex) < 0 Then
                    PrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable2.GetString(858464126) & words(_rowIndex)
                End If
                If xCoords(_rowIndex) < 0 And yCoords(_rowIndex) > 0 Then
                    PrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable2.GetString(858464113) & words(_rowIndex)
                End If
                If xCoords(_rowIndex) < 0 And yCoords(_rowIndex) < 0 Then
                    PrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = StringTable2.GetString(858464126) & words(_rowIndex)
                End If

                ' In this pass word1 turns red and every other word turns navy, replacing the gold
                ' from the first pass.
                If word1Index = _rowIndex Then
                    red = 255
                    green = 0
                    blue = 0
                Else
                    red = 0
                    green = 0
                    blue = 128
                End If

                PrimaryChart.PeAnnotation.Graph.Color(_rowIndex - 1) = Color.FromArgb(255, red, green, blue)
                PrimaryChart.PeAnnotation.Graph.InFront(_rowIndex - 1) = CType(2, Gigasoft.ProEssentials.Enums.AnnotationInFront)
                PrimaryChart.PeFont.GraphAnnotationTextSize = 1
                PrimaryChart.PeAnnotation.Graph.Bold(_rowIndex - 1) = True
                _annotationTexts(_rowIndex) = words(_rowIndex)
            Next

            ' This assignment comes after both loops set the value to 1, so 90 is the size that
            ' takes effect.
            PrimaryChart.PeFont.GraphAnnotationTextSize = 90
            PrimaryChart.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 255)
            PrimaryChart.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
            PrimaryChart.PeUserInterface.HotSpot.Data = False
            PrimaryChart.PeFont.Label.Bold = True
            PrimaryChart.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 0)
            PrimaryChart.PeUserInterface.HotSpot.GraphAnnotation = True
            PrimaryChart.PeFont.Label.Font = StringTable2.GetString(858464099)

            ' Both messages are normalized before being joined, with the same separator, to
            ' message 883. The result becomes custom menu entry 0.
            AppState.NormalizeMessage(AppState.Messages(599))
            AppState.NormalizeMessage(AppState.Messages(235))
            menuText = AppState.Messages(599) & StringTable2.GetString(858410145) & AppState.Messages(235) & StringTable2.GetString(858410145) & AppState.Messages(883)
            PrimaryChart.PeUserInterface.Menu.CustomMenuText(0) = menuText

            PrimaryChart.PeUserInterface.HotSpot.Data = True
            ' The title puts the DeleteButton2 word first, then a separator, then the NewButton
            ' word, both upper-cased.
            PrimaryChart.PeString.MainTitle = UCase(DeleteButton2.Text) & StringTable2.GetString(858392945) & UCase(NewButton.Text)
            PrimaryChart.PeFont.MainTitle.Font = StringTable2.GetString(858395664)
            PrimaryChart.PeFont.SizeTitleCntl = 0.8F
            PrimaryChart.PeFont.MainTitle.Bold = True
            PrimaryChart.PeUserInterface.Menu.ShowLegend = Gigasoft.ProEssentials.Enums.MenuControl.Hide
            PrimaryChart.PeUserInterface.Menu.DataPrecision = Gigasoft.ProEssentials.Enums.MenuControl.Hide
            PrimaryChart.PeUserInterface.Dialog.PlotCustomization = False
            PrimaryChart.PeUserInterface.Menu.IncludeDataLabels = Gigasoft.ProEssentials.Enums.MenuControl.Hide
            PrimaryChart.PeUserInterface.Menu.DataShadow = Gigasoft.ProEssentials.Enums.MenuControl.Hide
            PrimaryChart.PeFont.FontSize = Gigasoft.ProEssentials.Enums.FontSize.Large

            ' Widens the chart's current manual Y and X ranges by 40 on each side. It adds to
            ' whatever ranges the chart holds after ConfigureChart, so changing that step shifts
            ' these bounds too.
            axisMargin = 40
            PrimaryChart.PeGrid.Configure.ManualScaleControlY = Gigasoft.ProEssentials.Enums.ManualScaleControl.MinMax
            PrimaryChart.PeGrid.Configure.ManualMaxY = PrimaryChart.PeGrid.Configure.ManualMaxY + axisMargin
            PrimaryChart.PeGrid.Configure.ManualMinY = PrimaryChart.PeGrid.Configure.ManualMinY - axisMargin
            PrimaryChart.PeGrid.Configure.ManualScaleControlX = Gigasoft.ProEssentials.Enums.ManualScaleControl.MinMax
            PrimaryChart.PeGrid.Configure.ManualMaxX = PrimaryChart.PeGrid.Configure.ManualMaxX + axisMargin
            PrimaryChart.PeGrid.Configure.ManualMinX = PrimaryChart.PeGrid.Configure.ManualMinX - axisMargin

            PrimaryChart.PeUserInterface.Cursor.PromptTracking = False
            PrimaryChart.PeUserInterface.Allow.Maximization = True
            ' ShowXAxis and ShowYAxis are each set twice to the same value, which leaves the same
            ' result.
            PrimaryChart.PeGrid.Option.ShowXAxis = Gigasoft.ProEssentials.Enums.ShowAxis.Empty
            PrimaryChart.PeGrid.Option.ShowYAxis = Gigasoft.ProEssentials.Enums.ShowAxis.Empty
            PrimaryChart.PeGrid.Option.ShowXAxis = Gigasoft.ProEssentials.Enums.ShowAxis.Empty
            PrimaryChart.PeGrid.Option.ShowYAxis = Gigasoft.ProEssentials.Enums.ShowAxis.Empty
            PrimaryChart.PeGrid.Option.ShowRYAxis = Gigasoft.ProEssentials.Enums.ShowAxis.Empty
            PrimaryChart.PeGrid.Option.ShowTXAxis = Gigasoft.ProEssentials.Enums.ShowAxis.Empty
            PrimaryChart.PeConfigure.BorderTypes = Gigasoft.ProEssentials.Enums.TABorder.DropShadow
            PrimaryChart.PeUserInterface.Allow.Zooming = Gigasoft.ProEssentials.Enums.AllowZooming.HorzAndVert
            PrimaryChart.PeUserInterface.Scrollbar.ScrollingVertZoom = True

            ' The chart is refreshed and shown before the move and drag buttons are enabled, and
            ' then refreshed once more with its image reset.
            PrimaryChart.Refresh()
            PrimaryChart.Visible = True
            PrimaryChart.PeAnnotation.Graph.Moveable = True
            MoveUpButton.Enabled = True
            PrimaryChart.Refresh()
            PrimaryChart.Visible = True
            PrimaryChart.PeFunction.ReinitializeResetImage()

            Me.Visible = True
            Me.Refresh()
            DragHandleButton.Enabled = True
        End If

    End Sub

End Class
