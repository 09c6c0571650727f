' LoadGraph turns the rows of the crpcusters table into a labelled 2D point map on the
' ProEssentials control SetPrimaryChart. It first rebuilds the helper tables indra, cor_to_su and
' clust_n through ExecuteSql, QueryTable and SaveTable, choosing the path by which tables
' TableExists reports. It then loads labels, coordinates and sizes into 1-based arrays, configures
' the chart, and fills annotation i-1 for array slot i, using one of three styles: palette
' bubbles, quadrant-coloured markers or sized text labels. ProbePath is reused for every SQL
' statement, and _rowIndex and _columnIndex are shared loop counters. The flags ekz(7) and ekz(11)
' are read throughout to pick the branch.
Imports Gigasoft.ProEssentials
Imports Gigasoft.ProEssentials.Enums

Partial Class MainForm10
    Inherits System.Windows.Forms.Form

    Public Sub LoadGraph()

        _isBusy = False

        ' Outside corpus scope this flag sends drawing to the sized-label branch. It also rules
        ' out clustering, bubble colours and the bubble plotting method, which all test
        ' ekz(7) <> "&ch.".
        If AnalysisScope <> 1 Then ekz(7) = "&ch."
        ' Holds 0 or 1 from TableExists("ExactMatch"). Zero takes the cor_to_su rebuild path below
        ' and one takes the clust_n numbering path.
        Dim exactMatch As Byte = 0
        If TableExists("ExactMatch") Then exactMatch = 1
        Dim tableFlag As Byte

        If exactMatch = 0 Then
            Dim secondName As String
            ' In corpus scope both names are full quoted literals. Otherwise each holds only an
            ' opening quote plus the numeric value of the combo text, and the closing quote is
            ' added inside the query. For example, a combo text of "12 abc" gives Val = 12, so the
            ' query reads names like '12'.
            If AnalysisScope = 1 Then
                SelectedNames = "'CORPUS'"
                secondName = "'CORPUS'"
            Else
                SelectedNames = "'" & Val(Trim(TypeCombo.Text))
                secondName = "'" & Val(Trim(StatusCombo.Text))
            End If

            ReleaseTable("cor_to_su")
            ' tableFlag is reused as a 0/1 copy of each TableExists result. The rebuild below runs
            ' only when no "yes" table exists, and otherwise cor_to_su is simply dropped.
            tableFlag = 0 : If TableExists("yes") Then tableFlag = 1
            If tableFlag <> 1 Then
                ' Creates indra with the column layout of concur, holding only the rows whose
                ' co_yn matches the pattern 'x'. The inserts further down append to this table.
                ProbePath = "Create table indra as select * from concur where co_yn like 'x'"
                ExecuteSql(ProbePath)
                ' These four columns are filled by position from columns 0 to 3 of the source, so
                ' their names need not match the source column names.
                Dim pasBS As New DataTable : pasBS.Columns.Add("coda") : pasBS.Columns.Add("sc") : pasBS.Columns.Add("context unit (cu)") : pasBS.Columns.Add("cu_n")
                If PairwiseMode = False Then
                    If AnalysisScope = 1 Then
                        ProbePath = "select * from cor_to_su where names like 'CORPUS'"
                    Else
                        ProbePath = "select * from cor_to_su where (names like " & SelectedNames & "' or names like " & secondName & "')"
                    End If
                    Dim y As DataTable = QueryTable(ProbePath)
                    ' Copies each selected cor_to_su row by column position. An empty result
                    ' leaves pasBS with no rows.
                    For _rowIndex = 0 To y.Rows.Count - 1
                        Dim nr As DataRow = pasBS.NewRow
                        nr("coda") = y.Rows(_rowIndex)(0)
                        nr("sc") = y.Rows(_rowIndex)(1)
                        nr("context unit (cu)") = y.Rows(_rowIndex)(2)
                        nr("cu_n") = y.Rows(_rowIndex)(3)
                        pasBS.Rows.Add(nr)
                    Next
                Else
                    ProbePath = "select * from cor_to_su "
                    Dim k As DataTable = QueryTable(ProbePath)
                    ' Loop length comes from _distances, but sc is read from row _rowIndex of k.
                    ' So cor_to_su must have at least as many rows as _distances has entries, and
                    ' each entry needs items 0 and 1.
                    For _rowIndex = 0 To _distances.Length - 1
                        Dim nr As DataRow = pasBS.NewRow
                        nr("coda") = "agg"
                        nr("sc") = UCase(k.Rows(_rowIndex)(0))
                        nr("context unit (cu)") = _distances(_rowIndex)(0)
                        nr("cu_n") = _distances(_rowIndex)(1)
                        pasBS.Rows.Add(nr)
                    Next
                End If
                ' The rows just built are passed to SaveTable under the name cor_to_su, which the
                ' distinct cu_n query below then reads.
                Dim unToJoin As String = "cor_to_su" : SaveTable(pasBS, unToJoin)

                ' Runs only when TableExists reports UniqueCU_n. Each distinct cu_n gets its own
                ' copy of the distinct empty_ling rows, so 3 names and 10 distinct rows add up to
                ' 30 rows to indra.
                tableFlag = 0 : If TableExists("UniqueCU_n") Then tableFlag = 1
                If tableFlag = 1 Then
                    ProbePath = "select distinct cu_n from cor_to_su"
                    Dim cuTable As DataTable = QueryTable(ProbePath)
                    If cuTable.Rows.Count >= 1 Then
                        For _rowIndex = 0 To cuTable.Rows.Count - 1
                            Dim cuName As String = UCase(cuTable.Rows(_rowIndex)(0))
                            ' Single quotes in the name are doubled so that a value like A'B
                            ' becomes the SQL literal 'A''B' and does not end the string early.
                            ProbePath = "insert into indra select distinct '" & Replace(UCase(cuName), "'", "''") & "', context, sc1, sc2, year from empty_ling"
                            ExecuteSql(ProbePath)
                        Next
                    End If
                End If

                ' Once indra is filled, cor_to_su is released and dropped, so the table lives only
                ' while indra is being built.
                ReleaseTable("cor_to_su") : ProbePath = "drop table cor_to_su" : ExecuteSql(ProbePath)
            Else
                ProbePath = "drop table cor_to_su"
                ExecuteSql(ProbePath)
            End If
        Else
            ' The ExactMatch path acts only when the "yes" table does exist, which is the opposite
            ' test to the other path.
            tableFlag = 0 : If TableExists("yes") Then tableFlag = 1
            If tableFlag = 1 Then
                ReleaseTable("cor_to_su") : ProbePath = "drop table cor_to_su" : ExecuteSql(ProbePath)
                If TableExists("cluster_n") Then
                    ReleaseTable("clust_n") : ProbePath = "drop table clust_n" : ExecuteSql(ProbePath)
                    ' Any failure while rebuilding clust_n or indra shows the message and drawing
                    ' continues. In that case indra keeps whatever rows were inserted before the
                    ' failure.
                    Try
                        ProbePath = "create table indra as select * from concur where co_yn like 'x'" : ExecuteSql(ProbePath)
                        Dim clusterTable As New DataTable : clusterTable.Columns.Add("cu_n") : clusterTable.Columns.Add("cluster_n")
                        ProbePath = "select distinct cu_n from empty_ling"
                        Dim cuTable As DataTable = QueryTable(ProbePath)
                        ' Numbers each distinct cu_n from 1 in the order the query returns them,
                        ' so names A, B and C get cluster numbers 1, 2 and 3.
                        For _rowIndex = 0 To cuTable.Rows.Count - 1
                            Dim nr As DataRow = clusterTable.NewRow
                            nr("cu_n") = cuTable.Rows(_rowIndex)(0)
                            nr("cluster_n") = _rowIndex + 1
                            clusterTable.Rows.Add(nr)
                        Next
                        Dim unToJoin As String = "clust_n" : SaveTable(clusterTable, unToJoin)
                        ' The join puts each row's cluster number into the first column of indra
                        ' in place of the name.
                        ProbePath = "insert into indra select distinct clust_n.cluster_n, context, sc1, sc2, year from empty_ling inner join clust_n on empty_ling.cu_n = clust_n.cu_n" : ExecuteSql(ProbePath)
                        ' Rows with a null cu_n are removed first, and the remaining cu_n values
                        ' are then upper-cased.
                        ProbePath = "delete from indra where cu_n is null" : ExecuteSql(ProbePath)
                        ProbePath = "update indra set cu_n = upper(cu_n)" : ExecuteSql(ProbePath)
                        ReleaseTable("clust_n")
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                End If
            End If
        End If

        Const maxPoints As Integer = 500
        ' Bounds of 500 give 501 slots. Slot 0 is never used and points occupy 1..500. When
        ' crpcusters returns more than 500 rows, the Try below raises these bounds to its row count.
        Dim xValues(maxPoints) As Double, yValues(maxPoints) As Double, labels(maxPoints) As String, sizes(maxPoints) As Double
        ' Clears the first 501 entries, so _pointLabels must already hold at least 501 elements on
        ' entry or Array.Clear throws.
        Array.Clear(_pointLabels, 0, 501)

        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' Get all the data for the graph into the respective arrays/variables. 

        Dim pairIndex As Integer = 0
        ' These text colour parts are only ever set to 0, so the annotation text they colour is
        ' opaque black.
        Dim textRed, textGreen, textBlue As Short
        Dim maxValue As Single
        Dim comparisons As Integer
        ' A failure anywhere in reading crpcusters shows the message and the chart is still drawn,
        ' using whatever slots were filled before the error.
        Try

            ' Both queries sort by inter_dist descending, so slot 1 holds the row with the largest
            ' inter_dist. Columns 1 to 4 are read by position as label, x, y and size, so the
            ' joined dis_agg columns must come first in that order.
            If DistanceMode = 0 Then
                ProbePath = "select * from crpcusters order by inter_dist desc"
            Else
                ProbePath = "select dis_agg.*,crpcusters.inter_dist from dis_agg,crpcusters where dis_agg.cu_n = crpcusters.agg order by crpcusters.inter_dist desc "
            End If

            Dim ary As DataTable = QueryTable(ProbePath)
            comparisons = ary.Rows.Count
            ' CShort overflows above 32767 rows. The exception is caught by the Try, which leaves
            ' the arrays unfilled.
            ComparisonCount = CShort(comparisons)
            ' ReDim without Preserve is safe here because nothing has been stored yet. Bound
            ' comparisons gives usable slots 1 to comparisons.
            If comparisons > maxPoints Then ReDim xValues(comparisons), yValues(comparisons), labels(comparisons), sizes(comparisons)
            ' Preserve keeps the cleared contents and grows _pointLabels until index comparisons
            ' fits.
            If _pointLabels.Length <= comparisons Then ReDim Preserve _pointLabels(comparisons)

            ' The start value is far below any expected column-4 value, so the first row replaces
            ' it. With zero rows it stays at -999999.
            maxValue = -999999
            For _rowIndex = 0 To comparisons - 1 ' find max value
                If ary.Rows(_rowIndex)(4) > maxValue Then maxValue = ary.Rows(_rowIndex)(4)
            Next

            ' Slot i is filled from row i-1, which matches the 1-based layout of the arrays.
            For _rowIndex = 1 To comparisons
                labels(_rowIndex) = UCase(ary.Rows(_rowIndex - 1)(1))
                _pointLabels(_rowIndex) = labels(_rowIndex)
                xValues(_rowIndex) = ary.Rows(_rowIndex - 1)(2)
                yValues(_rowIndex) = ary.Rows(_rowIndex - 1)(3)
                ' Lifting zeros to 0.001 keeps every point inside one of the four strict sign
                ' tests used for colouring. For example, (0, -2.5) becomes (0.001, -2.5) and lands
                ' in the x > 0, y < 0 case.
                If xValues(_rowIndex) = 0 Then xValues(_rowIndex) = 0.001
                If yValues(_rowIndex) = 0 Then yValues(_rowIndex) = 0.001

                ' Scales column 4 by 100, so a value of 0.37 gives a size of 37.
                sizes(_rowIndex) = ary.Rows(_rowIndex - 1)(4) * 100

                textRed = 0 : textGreen = 0 : textBlue = 0
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Dim chartMode As Short = 1
        ' Pairwise mode forces corpus scope after the data is loaded. The clustering, link, menu
        ' and title tests below then take their corpus-scope paths.
        If PairwiseMode = True Then AnalysisScope = 1
        _rowCount2 = comparisons


        ' The value picked here is only in place while PrepareChart runs, because it is set to
        ' Cluster 2D Map before ConfigureChart.
        If CategoryCombo.Text = Trim(UCase(Messages(21))) Then _statusText = "Tagcloud 2D Map" Else _statusText = "Cluster 2D Map"
        ' These calls clear the previous graph's settings and image before the new configuration
        ' is applied.
        SetPrimaryChart.PeFunction.Reinitialize()
        SetPrimaryChart.PeFunction.ReinitializeResetImage()
        SetPrimaryChart.PeFunction.Reset() : SetPrimaryChart.PeUserInterface.Dialog.Modal = False


        PrepareChart(SetPrimaryChart) : _statusText = "Cluster 2D Map"

        ChartConfigurator.ConfigureChart(SetPrimaryChart, labels, xValues, yValues, sizes, _rowCount2, chartMode, _statusText)
        SetPrimaryChart.PeColor.QuickStyle = QuickStyle.LightNoBorder

        ' The sentinels are replaced by the first real size. With zero points they stay unequal,
        ' so no adjustment happens.
        Dim maxSize, minSize As Single : maxSize = -9999 : minSize = 9999
        For _rowIndex = 1 To comparisons
            If sizes(_rowIndex) > maxSize Then maxSize = CSng(sizes(_rowIndex))
            If sizes(_rowIndex) < minSize Then minSize = CSng(sizes(_rowIndex))
        Next
        ' Keeps the divisor in the font-size formula below from being zero.
        If maxSize = minSize Then maxSize = maxSize + 5

        ' Calling Rnd with a negative argument and then Randomize with a fixed seed makes any
        ' later Rnd sequence the same on every call.
        Rnd(-1) : Randomize(0)
        ' Sized to comparisons + 1 so that slots 1 to comparisons match the label slots.
        ReDim _annotationTexts(comparisons)
        ' plA chooses the palette-bubble branch for annotations further down.
        Dim plA As Boolean = False

        If MapType = 3 Then
            ' Clustering needs corpus scope, DistanceMode 1 and ekz(7) not set to the flag value.
            If AnalysisScope = 1 And DistanceMode = 1 And ekz(7) <> "&ch." Then '''''''''''''''''''''''
                ProbePath = "select distinct cu_n from indra"
                ' CountRows stores the row count of the distinct cu_n query in ProbeLength. Fewer
                ' than 20 names skips clustering and leaves plA False.
                ProbeLength = 0 : CountRows(ProbePath, ProbeLength) : Dim n As Integer = CInt(ProbeLength)
                If n < 20 Then plA = False Else plA = True
                If plA = True Then
                    ' All matrices are used from index 1, so their bound equals n.
                    Dim similarity(n, n) As Double
                    Dim r As Integer = n : Dim name(r) As String
                    Dim df(n) As Integer : Dim uf(n, n) As Long
                    ' ProbePath still holds the distinct cu_n query. Row r fills uf(r+1, c) from
                    ' columns 1 through the second-to-last, and skips the diagonal where r+1
                    ' equals c.
                    Dim ye = QueryTable(ProbePath)
                    For _rowIndex = 0 To ye.Rows.Count - 1
                        For _columnIndex = 1 To ye.Columns.Count - 2
                            If (_rowIndex + 1 <> _columnIndex) Then uf(_rowIndex + 1, _columnIndex) = ye.Rows(_rowIndex)(_columnIndex)
                        Next
                    Next
                    ProbePath = "select * from mf1"
                    Dim yy = QueryTable(ProbePath)
                    ' df(i) takes column 1 of row i-1 of mf1.
                    For _rowIndex = 0 To yy.Rows.Count - 1
                        df(_rowIndex + 1) = yy.Rows(_rowIndex)(1)
                    Next
                    ' Reallocating gives a zero-filled matrix before the lower triangle is
                    ' written.
                    similarity = New Double(n, n) {}
                    ' Fills only pairs with column below row and stores them in row i-1. Each
                    ' value is uf divided by the product of the square roots of both df values, so
                    ' uf = 6 with df values 4 and 9 gives 6 / (2 * 3) = 1.
                    For _rowIndex = 2 To n
                        For _columnIndex = 1 To _rowIndex - 1
                            If _rowIndex = _columnIndex Then
                                similarity(_rowIndex - 1, _columnIndex) = 0
                            Else
                                similarity(_rowIndex - 1, _columnIndex) = uf(_rowIndex, _columnIndex) / (Math.Sqrt(df(_rowIndex)) * Math.Sqrt(df(_columnIndex)))
                            End If
                        Next
                    Next
                    ' Number of distinct pairs. For example, n = 20 gives 190.
                    Dim pairCount As Single = (n * (n - 1)) / 2
                    Dim firstIndex, slot As Single : firstIndex = 0 : slot = 1
                    Dim dist(CInt(pairCount)) As Double
                    ' Column c contributes rows c to n-1, which is n-c distances, starting at slot
                    ' 1. For n = 20 that is 19 + 18 + ... + 1 = 190 values, which exactly fills
                    ' slots 1 to pairCount.
                    For _columnIndex = 1 To n - 1
                        firstIndex = firstIndex + 1
                        For _rowIndex = CInt(firstIndex) To n - 1
                            dist(CInt(slot)) = 1 - (similarity(_rowIndex, _columnIndex)) : slot = slot + 1
                            If _rowIndex = n Then Exit For
                        Next
                        If _columnIndex = n Then Exit For
                    Next
                    Dim linkage As Integer = 11
                    ' ClusterSettings(15) and ClusterReady are set before RunClustering receives
                    ' n, the linkage code and the distance vector.
                    ClusterSettings(15) = 2 : ClusterReady = True : Clusterer.RunClustering(n, n, linkage, dist)
                    ' After clustering, a ReadMode of 77 turns the bubble branch off again.
                    If ReadMode = 77 Then plA = False Else plA = True
                End If
            End If
            ' Within MapType 3, pairwise mode forces the palette branch whatever the name count or
            ' scope.
            If PairwiseMode = True Then plA = True
            If plA = True Then
                ReleaseTable("select * from su_scpa")
                ' The dfrvgroup SQL table is only created here. Its existence is tested later to
                ' decide whether custom menu 3 is shown.
                ProbePath = "create table dfrvgroup (nr integer, col_one integer, col_two integer, col_three integer)"
                ExecuteSql(ProbePath)
                Dim dfrvgroup As New DataTable : dfrvgroup.Columns.Add("nr") : dfrvgroup.Columns.Add("col_one") : dfrvgroup.Columns.Add("col_two") : dfrvgroup.Columns.Add("col_three")
                ' Slot 0 is unused. The 12 palette entries are numbered 1 to 12 in column nr.
                Dim reds(12), greens(12), blues(12) As Short
                reds(1) = 255 'red
                greens(1) = 0
                blues(1) = 0
                reds(2) = 255 'coral
                greens(2) = 127
                blues(2) = 80
                reds(3) = 222 'burly wood
                greens(3) = 184
                blues(3) = 135
                reds(4) = 255 'Golden
                greens(4) = 215
                blues(4) = 0
                reds(5) = 255 'magenta
                greens(5) = 0
                blues(5) = 255
                reds(6) = 0 'dark green
                greens(6) = 100
                blues(6) = 0
                reds(7) = 124 'lawngreen
                greens(7) = 252
                blues(7) = 0
                reds(8) = 0 'deepskyblue
                greens(8) = 191
                blues(8) = 255
                reds(9) = 0 'aqua
                greens(9) = 255
                blues(9) = 255
                reds(10) = 0 ' blue
                greens(10) = 0
                blues(10) = 255
                reds(11) = 138 'blue violet
                greens(11) = 43
                blues(11) = 226
                reds(12) = 238 'violet
                greens(12) = 130
                blues(12) = 238
                For _rowIndex = 1 To 12
                    Dim nr = dfrvgroup.NewRow
                    nr("nr") = _rowIndex
                    nr("col_one") = reds(_rowIndex)
                    nr("col_two") = greens(_rowIndex)
                    nr("col_three") = blues(_rowIndex)
                    dfrvgroup.Rows.Add(nr)
                Next
                ' The palette rows are saved under the name su_scpa.
                Dim unToJoin As String = "su_scpa" : SaveTable(dfrvgroup, unToJoin)
            End If
        End If

        Dim prQ As Boolean = False
        ' prQ records whether TableExists reports the indra query.
        If TableExists("select * from indra") = True Then prQ = True
        ' Bubbles need the palette flag, the indra table and ekz(7) not set to the flag value. Any
        ' other combination falls to the marker or sized-label branch.
        If plA = True And prQ = True And ekz(7) <> "&ch." Then 'BUBBLES
            ' The source is chosen by whether TableExists reports [cluster 2D Map]. Both sources
            ' are sorted by active_words descending and then by euc_distance, and pairs is a table
            ' alias.
            If TableExists("select * from [cluster 2D Map]") = False Then
                ProbePath = "select * from indra pairs order by active_words desc, euc_distance"
            Else
                ReleaseTable("select * from su_scpa")
                ProbePath = "delete from indra where cu_n is null"
                ExecuteSql(ProbePath)
                ProbePath = "select * from [cluster 2D Map] pairs order by active_words desc, euc_distance"
            End If
            Dim orb = QueryTable(ProbePath)
            ' Math.Min stops at the shorter of the query rows and the points. Points beyond that
            ' get no annotation in this branch.
            For _rowIndex = 1 To Math.Min(orb.Rows.Count, comparisons)
                SetPrimaryChart.PeAnnotation.Graph.X(_rowIndex - 1) = xValues(_rowIndex)
                SetPrimaryChart.PeAnnotation.Graph.Y(_rowIndex - 1) = yValues(_rowIndex)
                SetPrimaryChart.PeAnnotation.Graph.Type(_rowIndex - 1) = 37

                ' Colour comes from columns 2, 3 and 4 of the query row as RGB with alpha 200, so
                ' these must fit 0 to 255 or FromArgb throws. All four cases set the same colour
                ' and differ only in the text prefix: one space when y > 0 and two when y < 0.
                If xValues(_rowIndex) > 0 And yValues(_rowIndex) > 0 Then ' ok ok
                    SetPrimaryChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, CInt(orb.Rows(_rowIndex - 1)(2)), CInt(orb.Rows(_rowIndex - 1)(3)), CInt(orb.Rows(_rowIndex - 1)(4)))
                    SetPrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = " " & labels(_rowIndex)
                End If
                If xValues(_rowIndex) > 0 And yValues(_rowIndex) < 0 Then ' ok no
                    SetPrimaryChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, CInt(orb.Rows(_rowIndex - 1)(2)), CInt(orb.Rows(_rowIndex - 1)(3)), CInt(orb.Rows(_rowIndex - 1)(4)))
                    SetPrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = "  " & labels(_rowIndex)
                End If
                If xValues(_rowIndex) < 0 And yValues(_rowIndex) > 0 Then 'no ok
                    SetPrimaryChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, CInt(orb.Rows(_rowIndex - 1)(2)), CInt(orb.Rows(_rowIndex - 1)(3)), CInt(orb.Rows(_rowIndex - 1)(4)))
                    SetPrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = " " & labels(_rowIndex)
                End If
                If xValues(_rowIndex) < 0 And yValues(_rowIndex) < 0 Then 'no no
                    SetPrimaryChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, CInt(orb.Rows(_rowIndex - 1)(2)), CInt(orb.Rows(_rowIndex - 1)(3)), CInt(orb.Rows(_rowIndex - 1)(4)))
                    SetPrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = "  " & labels(_rowIndex)
                End If
            Next

            ReleaseTable("select * from su_scpa")
        Else
            Dim labelRed, labelGreen, labelBlue As Short
            For _rowIndex = 1 To comparisons '''''''''' NO BUBBLES
                ' When ekz(7) is not set to the flag value, points become type-37 markers with
                ' black bold text. Otherwise they become coloured text labels sized by their size
                ' value.
                If ekz(7) <> "&ch." Then '''' NO BUBBLES YES CARBON
                    SetPrimaryChart.PeAnnotation.Graph.X(_rowIndex - 1) = xValues(_rowIndex)
                    SetPrimaryChart.PeAnnotation.Graph.Y(_rowIndex - 1) = yValues(_rowIndex)
                    SetPrimaryChart.PeAnnotation.Graph.Type(_rowIndex - 1) = 37
                    ' MapType 1 gives every marker the same grey. Any other map type colours by
                    ' quadrant with RGB 255,0,0 for x > 0 and y > 0, 65,105,225 for x > 0 and y <
                    ' 0, 124,252,0 for x < 0 and y > 0, and 255,165,0 for x < 0 and y < 0.
                    If MapType = 1 Then
                        SetPrimaryChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 169, 169, 169)
                        SetPrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = " " & labels(_rowIndex)
                    Else
                        If xValues(_rowIndex) > 0 And yValues(_rowIndex) > 0 Then 'prima
                            SetPrimaryChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 255, 0, 0)
                            SetPrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = " " & labels(_rowIndex)
                        End If
                        If xValues(_rowIndex) > 0 And yValues(_rowIndex) < 0 Then
                            SetPrimaryChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 65, 105, 225)
                            SetPrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = "  " & labels(_rowIndex)
                        End If
                        If xValues(_rowIndex) < 0 And yValues(_rowIndex) > 0 Then
                            SetPrimaryChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 124, 252, 0)
                            SetPrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = " " & labels(_rowIndex)
                        End If
                        If xValues(_rowIndex) < 0 And yValues(_rowIndex) < 0 Then
                            SetPrimaryChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(200, 255, 165, 0)
                            SetPrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = "  " & labels(_rowIndex)
                        End If
                    End If

                    textRed = 0 : textGreen = 0 : textBlue = 0
                    SetPrimaryChart.PeAnnotation.Graph.Color(_rowIndex - 1) = Color.FromArgb(255, CInt(textRed), CInt(textGreen), CInt(textBlue))
                    SetPrimaryChart.PeAnnotation.Graph.InFront(_rowIndex - 1) = AnnotationInFront.Outside
                    ' Set on every pass. The override block below replaces it with 90 when that
                    ' block runs.
                    SetPrimaryChart.PeFont.GraphAnnotationTextSize = 1
                    SetPrimaryChart.PeAnnotation.Graph.Bold(_rowIndex - 1) = True
                    ' Stores the bare label without the spacing prefix used for the annotation
                    ' text.
                    _annotationTexts(_rowIndex) = labels(_rowIndex)

                Else
                    SetPrimaryChart.PeAnnotation.Graph.X(_rowIndex - 1) = xValues(_rowIndex)
                    SetPrimaryChart.PeAnnotation.Graph.Y(_rowIndex - 1) = yValues(_rowIndex)

                    ' Maps the size range linearly onto font sizes 1.2 to 5.0. For example, min
                    ' 10, max 50 and size 30 give 0.5 * 3.8 + 1.2 = 3.1. If all sizes are equal,
                    ' max was raised by 5 above, so every label gets 1.2.
                    Dim fontSize As Single = CSng((sizes(_rowIndex) - minSize) / (maxSize - minSize) * 3.8 + 1.2)
                    SetPrimaryChart.PeAnnotation.Graph.Type(_rowIndex - 1) = 37
                    SetPrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = labels(_rowIndex).ToUpper
                    SetPrimaryChart.PeAnnotation.Graph.InFront(_rowIndex - 1) = AnnotationInFront.Outside
                    SetPrimaryChart.PeAnnotation.Graph.FontSize(_rowIndex - 1) = fontSize
                    SetPrimaryChart.PeAnnotation.Graph.Bold(_rowIndex - 1) = True
                    SetPrimaryChart.PeAnnotation.Show = True

                    ' Label text colour follows the quadrant, and a point with a nonzero x and y
                    ' matches exactly one of these four tests.
                    If xValues(_rowIndex) > 0 And yValues(_rowIndex) > 0 Then 'prima
                        labelRed = 255 : labelGreen = 0 : labelBlue = 0
                    End If
                    If xValues(_rowIndex) > 0 And yValues(_rowIndex) < 0 Then
                        labelRed = 65 : labelGreen = 105 : labelBlue = 225
                    End If
                    If xValues(_rowIndex) < 0 And yValues(_rowIndex) > 0 Then
                        labelRed = 0 : labelGreen = 102 : labelBlue = 0
                    End If
                    If xValues(_rowIndex) < 0 And yValues(_rowIndex) < 0 Then
                        labelRed = 204 : labelGreen = 102 : labelBlue = 0
                    End If


                    SetPrimaryChart.PeAnnotation.Graph.Color(_rowIndex - 1) = Color.FromArgb(255, CInt(labelRed), CInt(labelGreen), CInt(labelBlue))
                    ' The marker colour is white, the same as the graph background set below.
                    SetPrimaryChart.PeColor.PointColors(0, _rowIndex - 1) = Color.FromArgb(255, 255, 255, 255)
                    ' This False replaces the True set a few lines above, so sized labels end up
                    ' not bold.
                    SetPrimaryChart.PeAnnotation.Graph.Bold(_rowIndex - 1) = False
                    SetPrimaryChart.PeAnnotation.Graph.Font(_rowIndex - 1) = "Arial"

                End If
            Next
        End If

        ReleaseTable("select * from su_scpa")

        ' Links need ShowLinks, corpus scope and a su_scpa table reported by TableExists.
        If ShowLinks And AnalysisScope = 1 Then
            Dim bak As Boolean = TableExists("select * from su_scpa")
            If bak = True Then
                Dim pro As Integer = comparisons
                ' Selects indra rows whose cu_n equals the point count as text, so 42 points gives
                ' cu_n like '42'.
                ProbePath = "select * from indra where indra.cu_n like '" & CStr(pro) & "'"
                ' The index starts at comparisons - 1 and is raised before each use, so the first
                ' link goes right after the point annotations 0 to comparisons-1.
                Dim tyr = QueryTable(ProbePath) : _annotationIndex = comparisons - 1
                For _rowIndex = 0 To tyr.Rows.Count - 1

                    _annotationIndex = _annotationIndex + 1
                    ' Columns 0 and 1 are slot numbers into xValues and yValues for the two ends
                    ' of the link, and column 2 is the value that picks the start type.
                    SetPrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = xValues(tyr.Rows(_rowIndex)(0))
                    SetPrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = yValues(tyr.Rows(_rowIndex)(0))

                    ' Below level 5 the start type steps with the value: 0.6 and above gives 89,
                    ' 0.5 gives 44, 0.4 gives 43, 0.3 gives 87, 0.2 gives 38 and anything lower
                    ' gives 39, so 0.45 gives 43. At level 5 or above every link starts with 87.
                    If LinkLevel < 5 Then
                        If tyr.Rows(_rowIndex)(2) >= 0.6 Then
                            SetPrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 89

                        ElseIf tyr.Rows(_rowIndex)(2) < 0.6 And tyr.Rows(_rowIndex)(2) >= 0.5 Then
                            SetPrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 44


                        ElseIf tyr.Rows(_rowIndex)(2) < 0.5 And tyr.Rows(_rowIndex)(2) >= 0.4 Then
                            SetPrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 43


                        ElseIf tyr.Rows(_rowIndex)(2) < 0.4 And tyr.Rows(_rowIndex)(2) >= 0.3 Then
                            SetPrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 87


                        ElseIf tyr.Rows(_rowIndex)(2) < 0.3 And tyr.Rows(_rowIndex)(2) >= 0.2 Then
                            SetPrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 38


                        ElseIf tyr.Rows(_rowIndex)(2) < 0.2 Then
                            SetPrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 39
                        End If
                    Else
                        SetPrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 87

                    End If
                    SetPrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 100, 100, 100)

                    SetPrimaryChart.PeAnnotation.Graph.Text(_annotationIndex) = String.Empty
                    SetPrimaryChart.PeAnnotation.Graph.InFront(_annotationIndex) = AnnotationInFront.Inside

                    _annotationIndex = _annotationIndex + 1
                    SetPrimaryChart.PeAnnotation.Graph.X(_annotationIndex) = xValues(tyr.Rows(_rowIndex)(1))
                    SetPrimaryChart.PeAnnotation.Graph.Y(_annotationIndex) = yValues(tyr.Rows(_rowIndex)(1))
                    SetPrimaryChart.PeAnnotation.Graph.Type(_annotationIndex) = 45

                    SetPrimaryChart.PeAnnotation.Graph.Color(_annotationIndex) = Color.FromArgb(200, 100, 100, 100)
                    SetPrimaryChart.PeAnnotation.Graph.Text(_annotationIndex) = String.Empty
                    SetPrimaryChart.PeAnnotation.Graph.InFront(_annotationIndex) = AnnotationInFront.Inside

                    ' A third increment after each pair means each link uses three indices. With
                    ' 10 points the first link uses 10 and 11, and the next starts at 13.
                    _annotationIndex = _annotationIndex + 1
                Next
            End If

        End If

        ReleaseTable("select * from su_scpa")

        ' A white background and desk go with the white marker colour of the sized-label branch.
        SetPrimaryChart.PeColor.GraphBackground = Color.FromArgb(255, 255, 255, 255)
        SetPrimaryChart.PeColor.Desk = Color.FromArgb(255, 255, 255, 255)
        SetPrimaryChart.PePlot.Option.GraphDataLabels = False
        SetPrimaryChart.PeAnnotation.Show = True
        SetPrimaryChart.PeAnnotation.InFront = True
        SetPrimaryChart.PeUserInterface.Menu.AnnotationControl = True
        SetPrimaryChart.PePlot.Option.GraphDataLabels = False
        SetPrimaryChart.PeAnnotation.Graph.Moveable = True

        ' And binds tighter than Or, so this reads as ekz(7) <> "&ch." Or (ekz(11)
        ' = "&ch." And PairwiseMode). This block overwrites the text, colour and font settings
        ' that the branches above gave the first comparisons annotations.
        If ekz(7) <> "&ch." Or ekz(11) = "&ch." And PairwiseMode = True Then

            ' Only positions, type, text, text colour and boldness are rewritten here. Marker
            ' colours set by the branches above stay as they were.
            For _rowIndex = 1 To comparisons
                SetPrimaryChart.PeAnnotation.Graph.X(_rowIndex - 1) = xValues(_rowIndex)
                SetPrimaryChart.PeAnnotation.Graph.Y(_rowIndex - 1) = yValues(_rowIndex)
                SetPrimaryChart.PeAnnotation.Graph.Type(_rowIndex - 1) = 37

                If xValues(_rowIndex) > 0 And yValues(_rowIndex) > 0 Then
                    SetPrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = " " & labels(_rowIndex)
                End If
                If xValues(_rowIndex) > 0 And yValues(_rowIndex) < 0 Then
                    SetPrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = "  " & labels(_rowIndex)
                End If
                If xValues(_rowIndex) < 0 And yValues(_rowIndex) > 0 Then
                    SetPrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = " " & labels(_rowIndex)
                End If
                If xValues(_rowIndex) < 0 And yValues(_rowIndex) < 0 Then
                    SetPrimaryChart.PeAnnotation.Graph.Text(_rowIndex - 1) = "  " & labels(_rowIndex)
                End If

                textRed = 0 : textGreen = 0 : textBlue = 0
                SetPrimaryChart.PeAnnotation.Graph.Color(_rowIndex - 1) = Color.FromArgb(255, CInt(textRed), CInt(textGreen), CInt(textBlue))
                SetPrimaryChart.PeAnnotation.Graph.InFront(_rowIndex - 1) = AnnotationInFront.Outside
                SetPrimaryChart.PeAnnotation.Graph.Bold(_rowIndex - 1) = True
                SetPrimaryChart.PeFont.GraphAnnotationTextSize = 90
                _annotationTexts(_rowIndex) = labels(_rowIndex)
            Next
            ' The black foreground set right after this block replaces this blue.
            SetPrimaryChart.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 255)
            SetPrimaryChart.PeAnnotation.Graph.BackColor = Color.FromArgb(200, 255, 255, 255)
        End If


        ' Data hotspots are turned off here and turned on again further down, so the later True is
        ' the value that stays.
        SetPrimaryChart.PeUserInterface.HotSpot.Data = False
        SetPrimaryChart.PeFont.Label.Bold = True
        SetPrimaryChart.PeColor.GraphForeground = Color.FromArgb(255, 0, 0, 0)
        SetPrimaryChart.PeUserInterface.HotSpot.GraphAnnotation = True
        ' The default must be set before the test below, so an empty flag turns on bubble plotting
        ' unless ekz(7) is set.
        If ekz(11) = String.Empty Then ekz(11) = "&ch."
        ' Bubble plotting is used only when ekz(11) is set to the flag value and ekz(7) is not.
        If ekz(11) = "&ch." And ekz(7) <> "&ch." Then
            SetPrimaryChart.PePlot.Allow.Bubble = True
            SetPrimaryChart.PePlot.Method = SGraphPlottingMethod.Bubble
        End If
        ' Menu entries 0 and 1 are always set. Entries 2 to 4 are set only in corpus scope.
        Dim menuText0 As String = Messages(1444) & " - " & Messages(953) & " - " & Messages(744)
        SetPrimaryChart.PeUserInterface.Menu.CustomMenuText(0) = menuText0
        Dim menuText1 As Object = Messages(1445) & " - " & Messages(205) & " - " & Messages(174)
        SetPrimaryChart.PeUserInterface.Menu.CustomMenuText(1) = menuText1

        If AnalysisScope = 1 Then
            Dim menuText2 As Object = Messages(1455) & " - " & Messages(953) & " - " & Messages(744)
            SetPrimaryChart.PeUserInterface.Menu.CustomMenuText(2) = menuText2
            Dim energyLabel, amountLabel, rewardLabel, pollenLabel, damageLabel As String
            ' UnitIndex chooses five label strings for menu entries 3 and 4. Values other than 2,
            ' 3 and 4 fall back to the same text as case 1.
            Select Case UnitIndex
                Case 1
                    energyLabel = "bee energy expenditure"
                    amountLabel = "flowers needed to produce 1kcal"
                    rewardLabel = "calories produced by nectar of 1 flower"
                    pollenLabel = "calories produced by pollen of 1 flower"
                    damageLabel = "number of flowers needed to inflict wing damage over the foraging day"
                Case 2
                    energyLabel = "energy of single flight"
                    amountLabel = "nectar needed to compensate"
                    rewardLabel = "cal/g of sucrose"
                    pollenLabel = "average total caloric value of modal pollen grains"
                    damageLabel = "average number of flowers inflicting wing damage"
                Case 3
                    energyLabel = "energy overall single flight"
                    amountLabel = "total nectar collected"
                    rewardLabel = "cal/g of sucrose"
                    pollenLabel = "calories produced by pollen of 1 flower"
                    damageLabel = "average number of flowers inflicting wing damage"
                Case 4
                    energyLabel = "total energy overall flight"
                    amountLabel = "nectar collected overall flight"
                    rewardLabel = "cal/g of sucrose"
                    pollenLabel = "average number of caloric pollen"
                    damageLabel = "average time spent foraging"
                Case Else
                    energyLabel = "bee energy expenditure"
                    amountLabel = "flowers needed to produce 1kcal"
                    rewardLabel = "calories produced by nectar of 1 flower"
                    pollenLabel = "calories produced by pollen of 1 flower"
                    damageLabel = "number of flowers needed to inflict wing damage over the foraging day"
            End Select

            Dim menuText3 As Object = energyLabel & " - " & Messages(953) & " - " & Messages(744)
            SetPrimaryChart.PeUserInterface.Menu.CustomMenuText(3) = menuText3

            Dim menuText4 As Object = amountLabel & " - " & rewardLabel & " - " & pollenLabel & " - " & damageLabel

            SetPrimaryChart.PeUserInterface.Menu.CustomMenuText(4) = menuText4

            ' Both items of custom menu 3 are hidden unless TableExists reports dfrvgroup.
            If TableExists("select * from dfrvgroup") = False Then
                SetPrimaryChart.PeUserInterface.Menu.CustomMenu(3, 0) = CustomMenu.Hide
                SetPrimaryChart.PeUserInterface.Menu.CustomMenu(3, 1) = CustomMenu.Hide
            End If

            ' With DistanceMode 0 all three items of custom menu 4 are hidden.
            If DistanceMode = 0 Then
                SetPrimaryChart.PeUserInterface.Menu.CustomMenu(4, 0) = CustomMenu.Hide
                SetPrimaryChart.PeUserInterface.Menu.CustomMenu(4, 1) = CustomMenu.Hide
                SetPrimaryChart.PeUserInterface.Menu.CustomMenu(4, 2) = CustomMenu.Hide
            End If
        End If

        SetPrimaryChart.PeUserInterface.HotSpot.Data = True

        If AnalysisScope = 1 Then
            ' ThresholdValue is formatted with the given pattern, and then every period is
            ' replaced by a comma.
            SetPrimaryChart.PeString.MainTitle = Messages(701) & Replace(Format(ThresholdValue, "....."), ".", ",")
        Else
            SetPrimaryChart.PeString.MainTitle = Messages(771) + titleSuffix + " - " + Trim(TypeCombo.Text) + " - " + Trim(StatusCombo.Text) + "???"
        End If

        ' Pairwise mode replaces the title chosen above and also sets a subtitle.
        If PairwiseMode = True Then SetPrimaryChart.PeString.MainTitle = "pairwise combination" : SetPrimaryChart.PeString.SubTitle = "total corpus"


        SetPrimaryChart.PeFont.MainTitle.Font = "Arial Narrow"
        SetPrimaryChart.PeFont.SizeTitleCntl = 0.8F
        SetPrimaryChart.PeFont.MainTitle.Bold = True

        SetPrimaryChart.PeUserInterface.Menu.ShowLegend = Gigasoft.ProEssentials.Enums.MenuControl.Hide
        SetPrimaryChart.PeUserInterface.Menu.DataPrecision = Gigasoft.ProEssentials.Enums.MenuControl.Hide
        SetPrimaryChart.PeUserInterface.Dialog.PlotCustomization = False
        SetPrimaryChart.PeUserInterface.Menu.IncludeDataLabels = Gigasoft.ProEssentials.Enums.MenuControl.Hide
        SetPrimaryChart.PeUserInterface.Menu.DataShadow = Gigasoft.ProEssentials.Enums.MenuControl.Hide

        ' Each axis gets a 10 percent margin based on its current maximum, and the minimum uses
        ' the already enlarged maximum. For example, a Y range of -2 to 8 becomes a max of 8.8 and
        ' a min of -2 - 0.88 = -2.88.
        SetPrimaryChart.PeGrid.Configure.ManualScaleControlY = ManualScaleControl.MinAndMax ' Manual Y
        SetPrimaryChart.PeGrid.Configure.ManualMaxY = SetPrimaryChart.PeGrid.Configure.ManualMaxY + SetPrimaryChart.PeGrid.Configure.ManualMaxY * 1 / 10
        SetPrimaryChart.PeGrid.Configure.ManualMinY = SetPrimaryChart.PeGrid.Configure.ManualMinY - SetPrimaryChart.PeGrid.Configure.ManualMaxY * 1 / 10
        SetPrimaryChart.PeGrid.Configure.ManualScaleControlX = ManualScaleControl.MinAndMax ' Manual X
        SetPrimaryChart.PeGrid.Configure.ManualMaxX = SetPrimaryChart.PeGrid.Configure.ManualMaxX + SetPrimaryChart.PeGrid.Configure.ManualMaxX * 1 / 10
        SetPrimaryChart.PeGrid.Configure.ManualMinX = SetPrimaryChart.PeGrid.Configure.ManualMinX - SetPrimaryChart.PeGrid.Configure.ManualMaxX * 1 / 10

        SetPrimaryChart.PeUserInterface.Cursor.PromptTracking = False
        SetPrimaryChart.PeUserInterface.Allow.Maximization = True
        ' The form is maximized and HandleFormResize is then called directly, so the layout is
        ' applied before the chart is shown.
        Me.WindowState = FormWindowState.Maximized
        HandleFormResize(Me, New EventArgs()) ' Resizing

        SetPrimaryChart.Visible = True
        SetPrimaryChart.Refresh()


        ' Moving annotations is enabled again after the first refresh, and the chart is then
        ' refreshed a second time.
        SetPrimaryChart.PeAnnotation.Graph.Moveable = True
        MoveUpButton.Enabled = True
        ' ViewState is set to 3 once the map has been drawn and the move button has been enabled.
        ViewState = 3
        SetPrimaryChart.Refresh()

    End Sub

End Class
