' Handles the AddButton click in one of two ways, chosen by AppState.emn. With the value 3 it
' builds a set of analysis tables, but only while a checked table is absent. It then loads a
' display table, renames its columns from a lookup query, and binds it to RecordsGrid with
' per-column styling. With any other value it shows the DbManaCo progress form and stages
' temporary tables. It then builds a row/column/weight table, either from ProfileMatrix products
' or through ReportBuilder.call_ji, exports it, opens p20_3 modally, and drops the temporary
' tables afterwards. Each query or command text comes from StringTable2 by numeric id and is
' stored in AppState.ProbePath, then passed to an AppState helper such as ExecuteCommand,
' QueryTable, GetScalar or DropTable.
Imports System.Data.SqlClient
Imports System.Math
Imports Microsoft.VisualBasic
Imports System.Drawing.Drawing2D
Imports System.Text
Imports System.Data.OleDb
Imports Syncfusion
Imports Syncfusion.Licensing
Imports Syncfusion.XlsIO
Imports System.Web.Script.Serialization

Partial Friend NotInheritable Class MainForm10
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The drops, commands and exports below run strictly in sequence, so the order of the steps is
    ''' the order in which the database objects they name are removed and created. Many locals are
    ''' reused for unrelated values along the way, notably k, buf, key and AppState.ProbeLength.
    ''' </summary>
    Private Sub LoadAnalysis(ByVal sender As Object, ByVal e As EventArgs) Handles AddButton.Click
        Dim k, buf As Integer
        Dim key As String
        Dim gco As Integer
        Dim fname As String
        Dim s As String
        Dim table, table3, table4, table5, table4b, table211, tabv As System.Data.DataTable
        Dim xmacro, lek, lek31, lek31_no, lek312b, lek312b_no, lek2, lek41, lek5, lek6, lek3, lek32 As System.Data.DataTable
        Dim row1, row4, row3, row5, row6, rowty4b, rowty4 As System.Data.DataRow
        Dim supp(), supp2(), dispari() As Integer
        Dim enne() As String
        Dim verb, verboso, verbo As String
        Dim rowoggetto1() As String
        Dim col(), vet() As String
        Dim bit As Integer
        Dim val(,) As String
        Dim gin(,) As Double
        Dim mon As String
        Dim da As System.Data.SqlClient.SqlDataAdapter
        Dim dimtabl As Integer
        Dim indstring() As Integer
        Dim supp3_0(,) As Double
        Dim tredim As Integer
        Dim quad4() As Double
        Dim supp3(,) As Double
        Dim titolo11 As String
        Dim MatrDimen As Single
        Dim RifDimen As Object


        ' The wait cursor set here is only reset to Default after the grid has been filled and
        ' styled further down.
        If AppState.emn = 3 Then

            Cursor.Current = Cursors.WaitCursor

            s = StringTable2.GetString(858428890)
            fname = StringTable2.GetString(858428841)

            buf = 0

            key = StringTable2.GetString(858428896)

            ' The build runs only while the table named by this key is missing, so a later click
            ' goes straight to loading and showing the results. The same key is dropped inside the
            ' build and checked again before the sort options are offered.
            If Not AppState.TableExists(key) Then

                k = 0

                AppState.ProbePath = StringTable2.GetString(858493583)
                xmacro = AppState.QueryTable(AppState.ProbePath)

                ' Merges the rows of two queries into one three-column table by copying the first
                ' three fields of each row by position. Both queries therefore have to return at
                ' least three fields in the same order.
                table = New System.Data.DataTable
                table.Columns.Add(StringTable2.GetString(858417453))
                table.Columns.Add(StringTable2.GetString(858417465))
                table.Columns.Add(StringTable2.GetString(858494283))

                For k = 0 To xmacro.Rows.Count - 1
                    row1 = table.NewRow()
                    row1(StringTable2.GetString(858417453)) = xmacro.Rows(k).Item(0)
                    row1(StringTable2.GetString(858417465)) = xmacro.Rows(k).Item(1)
                    row1(StringTable2.GetString(858494283)) = xmacro.Rows(k).Item(2)
                    table.Rows.Add(row1)
                Next

                AppState.ProbePath = StringTable2.GetString(858494294)
                lek = AppState.QueryTable(AppState.ProbePath)

                For k = 0 To lek.Rows.Count - 1
                    row4 = table.NewRow()
                    row4(StringTable2.GetString(858417453)) = lek.Rows(k).Item(0)
                    row4(StringTable2.GetString(858417465)) = lek.Rows(k).Item(1)
                    row4(StringTable2.GetString(858494283)) = lek.Rows(k).Item(2)
                    table.Rows.Add(row4)
                Next

                ' The merged table is passed to DetectCommunities and disposed straight
                ' afterwards, so nothing later in this method reads it again.
                ReportBuilder.DetectCommunities(table)

                table.Dispose()


                key = StringTable2.GetString(858428896)
                AppState.DropTable(key)

                AppState.ProbePath = StringTable2.GetString(858494220)
                AppState.ExecuteCommand(AppState.ProbePath)

                AppState.ProbePath = StringTable2.GetString(858494413)
                AppState.ExecuteCommand(AppState.ProbePath)

                AppState.ProbePath = StringTable2.GetString(858494007)
                AppState.ExecuteCommand(AppState.ProbePath)

                key = StringTable2.GetString(858431491)
                AppState.DropTable(key)

                AppState.ProbePath = StringTable2.GetString(858494111)
                AppState.ExecuteCommand(AppState.ProbePath)


                ' table3 gets one row per index from 1 to buf. Each row holds the index, supp,
                ' supp2, a weighted score, dispari, and a zero in the last column.
                table3 = New System.Data.DataTable
                table3.Columns.Add(StringTable2.GetString(858397675))
                table3.Columns.Add(StringTable2.GetString(858494736))
                table3.Columns.Add(StringTable2.GetString(858494946))
                table3.Columns.Add(StringTable2.GetString(858494956))
                table3.Columns.Add(StringTable2.GetString(858494969))
                table3.Columns.Add(StringTable2.GetString(858494920))

                AppState.ProbeLength = 0

                AppState.ProbePath = StringTable2.GetString(858494938)
                ' ProbeLength is reset before the scalar read, and its value then serves as the
                ' numerator inside the logarithm of the score.
                AppState.GetScalar(AppState.ProbePath, AppState.ProbeLength)

                buf = 0
                AppState.ProbePath = StringTable2.GetString(858426660)
                ' buf is the highest index the next queries may return in their first field. The
                ' arrays are sized buf, so slots 0 to buf are valid, and slot 0 is never copied
                ' into table3.
                AppState.GetMaxValue(AppState.ProbePath, buf)

                ReDim supp(buf)
                ReDim supp2(buf)
                ReDim dispari(buf)

                AppState.ProbePath = StringTable2.GetString(858494865)
                lek31 = AppState.QueryTable(AppState.ProbePath)

                ' In each row, field 0 is the index and field 3 the amount. The amount always adds
                ' to supp2, and adds to supp only when fields 1 and 2 are equal. Example: rows
                ' (4,a,a,2) and (4,a,b,5) give supp(4)=2 and supp2(4)=7.
                For k = 0 To lek31.Rows.Count - 1

                    If lek31.Rows(k).Item(1) = lek31.Rows(k).Item(2) Then
                        supp(lek31.Rows(k).Item(0)) += lek31.Rows(k).Item(3)
                    End If

                    supp2(lek31.Rows(k).Item(0)) += lek31.Rows(k).Item(3)

                Next

                AppState.ProbePath = StringTable2.GetString(858494522)
                lek31_no = AppState.QueryTable(AppState.ProbePath)

                ' Repeats the same accumulation over a second query, so supp and supp2 hold the
                ' totals of both sources.
                For k = 0 To lek31_no.Rows.Count - 1

                    If lek31_no.Rows(k).Item(1) = lek31_no.Rows(k).Item(2) Then
                        supp(lek31_no.Rows(k).Item(0)) += lek31_no.Rows(k).Item(3)
                    End If

                    supp2(lek31_no.Rows(k).Item(0)) += lek31_no.Rows(k).Item(3)

                Next

                AppState.ProbePath = StringTable2.GetString(858494624)
                lek312b = AppState.QueryTable(AppState.ProbePath)

                ' dispari counts rows per index across two queries, adding one per row whatever
                ' its other fields hold.
                For k = 0 To lek312b.Rows.Count - 1
                    dispari(lek312b.Rows(k).Item(0)) += 1
                Next

                AppState.ProbePath = StringTable2.GetString(858499447)
                lek312b_no = AppState.QueryTable(AppState.ProbePath)

                For k = 0 To lek312b_no.Rows.Count - 1
                    dispari(lek312b_no.Rows(k).Item(0)) += 1
                Next


                For k = 1 To buf
                    row3 = table3.NewRow()
                    row3(StringTable2.GetString(858397675)) = k
                    row3(StringTable2.GetString(858494736)) = supp(k)
                    row3(StringTable2.GetString(858494946)) = supp2(k)
                    If supp(k) > 0 Then
                        ' The score is supp times the natural logarithm (System.Math.Log) of
                        ' ProbeLength divided by dispari. Example: supp=3, ProbeLength=100 and
                        ' dispari=10 give 3*ln(10), about 6.91. When supp is 0, both the score and
                        ' the count are stored as 0 instead.
                        row3(StringTable2.GetString(858494956)) = (supp(k) * Log(AppState.ProbeLength / dispari(k)))
                        row3(StringTable2.GetString(858494969)) = dispari(k)
                    Else
                        row3(StringTable2.GetString(858494956)) = 0
                        row3(StringTable2.GetString(858494969)) = 0
                    End If
                    row3(StringTable2.GetString(858494920)) = 0
                    table3.Rows.Add(row3)
                Next

                key = StringTable2.GetString(858431491)
                AppState.ExportTableToFile(table3, key)

                key = StringTable2.GetString(858435158)
                AppState.DropTable(key)

                AppState.ProbePath = StringTable2.GetString(858499340)
                AppState.ExecuteCommand(AppState.ProbePath)

                key = StringTable2.GetString(858431491)
                AppState.DropTable(key)

                AppState.ProbePath = StringTable2.GetString(858499118)
                AppState.ExecuteCommand(AppState.ProbePath)

                key = StringTable2.GetString(858431723)
                AppState.DropTable(key)

                key = StringTable2.GetString(858415177)
                AppState.DropTable(key)

                AppState.ProbePath = StringTable2.GetString(858499951)
                AppState.ExecuteCommand(AppState.ProbePath)

                AppState.ProbePath = StringTable2.GetString(858458049)
                AppState.ProbeLength = 0
                ' ProbeLength is reused here for a second count, which sizes enne and bounds the
                ' label loop.
                AppState.GetScalar(AppState.ProbePath, AppState.ProbeLength)

                key = StringTable2.GetString(858431586)
                AppState.DropTable(key)

                AppState.ProbePath = StringTable2.GetString(858499895)
                AppState.ExecuteCommand(AppState.ProbePath)

                ' enne is filled from slot 1: row k of lek2 goes to slot k+1 and slot 0 stays
                ' empty. lek2 therefore needs no more rows than ProbeLength.
                ReDim enne(AppState.ProbeLength)

                AppState.ProbePath = StringTable2.GetString(858500054)
                lek2 = AppState.QueryTable(AppState.ProbePath)

                For k = 0 To lek2.Rows.Count - 1
                    enne(k + 1) = lek2.Rows(k).Item(0)
                Next


                table4 = New System.Data.DataTable
                table4.Columns.Add(StringTable2.GetString(858415348))
                table4.Columns.Add(StringTable2.GetString(858494920))


                verb = String.Empty

                ' Builds one label per item from a prefix chosen by the number of digits, the
                ' number itself, a separator and the upper-cased enne name.
                For k = 1 To AppState.ProbeLength

                    ' The prefix depends on whether the total reaches 100. Below 100, numbers
                    ' under 10 take the first prefix and 10 to 99 take none. At 100 or more,
                    ' numbers under 10 take the second prefix, 10 to 99 the first, and 100 and up
                    ' none. Example with 250 items: 7, 42 and 150 get the second, the first and no
                    ' prefix. Trim removes the leading space that Str gives positive numbers.
                    If AppState.ProbeLength < 100 Then

                        If k < 10 Then
                            verb = StringTable2.GetString(858418117) & Format(Trim(Str(k)), "")
                        Else
                            verb = Format(Trim(Str(k)), "")
                        End If
                    Else

                        If k < 10 Then
                            verb = StringTable2.GetString(858499814) & Format(Trim(Str(k)), "")
                        ElseIf k >= 10 And k < 100 Then
                            verb = StringTable2.GetString(858418117) & Format(Trim(Str(k)), "")
                        ElseIf k >= 100 Then
                            verb = Format(Trim(Str(k)), "")
                        End If

                    End If

                    row5 = table4.NewRow()
                    row5(StringTable2.GetString(858415348)) = verb & StringTable2.GetString(858392686) & UCase(Trim(enne(k)))
                    ' The second column stores the zero-based position, k-1.
                    row5(StringTable2.GetString(858494920)) = k - 1

                    table4.Rows.Add(row5)

                Next

                key = StringTable2.GetString(858415177)
                AppState.ExportTableToFile(table4, key)

                key = StringTable2.GetString(858406908)
                AppState.DropTable(key)


                AppState.ProbePath = StringTable2.GetString(858415913)
                lek41 = AppState.QueryTable(AppState.ProbePath)

                verboso = StringTable2.GetString(858416116)

                ' Appends one segment for each row of lek41 except the last. Each segment is the
                ' trimmed name and its zero-based index placed between fixed strings. The last row
                ' needs a different closing string, so it is handled after the loop.
                For k = 0 To lek41.Rows.Count - 2

                    ReDim rowoggetto1(5)
                    rowoggetto1(0) = verboso
                    rowoggetto1(1) = StringTable2.GetString(858416124)
                    rowoggetto1(2) = Trim(lek41.Rows(k).Item(0))
                    rowoggetto1(3) = StringTable2.GetString(858416068)
                    rowoggetto1(4) = Str(k)
                    rowoggetto1(5) = StringTable2.GetString(858416039)
                    verboso = String.Concat(rowoggetto1)

                Next

                ' After the For loop, VB leaves k one past the last value looped over, which is
                ' Rows.Count-1, so this step uses the last row and its index. Example: with 3 rows
                ' the loop runs for k=0 and 1 and ends with k=2.
                ReDim rowoggetto1(5)
                rowoggetto1(0) = verboso
                rowoggetto1(1) = StringTable2.GetString(858416124)
                rowoggetto1(2) = Trim(lek41.Rows(k).Item(0))
                rowoggetto1(3) = StringTable2.GetString(858416068)
                rowoggetto1(4) = Str(k)
                rowoggetto1(5) = StringTable2.GetString(858416052)
                verboso = String.Concat(rowoggetto1)


                key = StringTable2.GetString(858431534)
                AppState.DropTable(key)

                AppState.ProbePath = StringTable2.GetString(858499823)
                AppState.ExecuteCommand(AppState.ProbePath)

                verbo = StringTable2.GetString(858406908)
                ' The command is a fixed prefix, the key held in verbo and the accumulated segment
                ' list, executed as a single statement.
                AppState.ProbePath = StringTable2.GetString(858392466) & verbo & verboso
                AppState.ExecuteCommand(AppState.ProbePath)

                key = StringTable2.GetString(858435051)
                AppState.DropTable(key)

                AppState.ProbePath = StringTable2.GetString(858499722)
                AppState.ExecuteCommand(AppState.ProbePath)


                ' table5 gets two columns per lek41 row: the trimmed name itself and a generated
                ' name numbered from 1. col keeps the plain names so that rows can be filled by
                ' column name.
                table5 = New System.Data.DataTable
                ReDim col(lek41.Rows.Count - 1)
                For k = 0 To lek41.Rows.Count - 1
                    table5.Columns.Add(Trim(lek41.Rows(k).Item(0)))
                    table5.Columns.Add(StringTable2.GetString(858416004) & Str(k + 1) & StringTable2.GetString(858416017))
                    col(k) = Trim(lek41.Rows(k).Item(0))
                Next

                AppState.ProbePath = StringTable2.GetString(858415913)
                lek5 = AppState.QueryTable(AppState.ProbePath)

                ' lek5 comes from the same query id as lek41, so its rows line up with the column
                ' pairs of table5.
                ReDim vet(lek5.Rows.Count - 1)

                ' val and gin can hold up to bit+1 = 5001 values for each source row.
                bit = 5000

                ReDim val(lek5.Rows.Count - 1, bit)
                ReDim gin(lek5.Rows.Count - 1, bit)

                For k = 0 To lek5.Rows.Count - 1
                    vet(k) = lek5.Rows(k).Item(0)
                    ' Runs one query per lek5 row, built by splicing vet(k) between fixed strings.
                    ' Field 0 of each result goes through a late-bound call to a Strings method
                    ' whose name comes from the string table, and field 1 goes to gin.
                    AppState.ProbePath = StringTable2.GetString(858500534) & vet(k) & StringTable2.GetString(858500208)
                    lek = AppState.QueryTable(AppState.ProbePath)
                    For _columnIndex = 0 To lek.Rows.Count - 1
                        val(k, _columnIndex) = Microsoft.VisualBasic.CompilerServices.NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {lek.Rows(_columnIndex).Item(0)}, Nothing, Nothing, Nothing)
                        gin(k, _columnIndex) = lek.Rows(_columnIndex).Item(1)
                    Next
                Next


                ' Transposes the first 50 values of each source into 50 rows: row k takes value k
                ' of every source, placed in that source's column pair. Slots the queries did not
                ' fill keep their array defaults.
                For k = 0 To 49
                    row6 = table5.NewRow()
                    For _columnIndex = 0 To lek5.Rows.Count - 1
                        row6(col(_columnIndex)) = val(_columnIndex, k)
                        row6(StringTable2.GetString(858416004) & Str(_columnIndex + 1) & StringTable2.GetString(858416017)) = gin(_columnIndex, k)
                    Next
                    table5.Rows.Add(row6)
                Next

                key = StringTable2.GetString(858406908)
                AppState.ExportTableToFile(table5, key)


                key = StringTable2.GetString(858428896)
                AppState.DropTable(key)

                AppState.ProbePath = StringTable2.GetString(858500175)
                AppState.ExecuteCommand(AppState.ProbePath)

                AppState.ProbePath = StringTable2.GetString(858500344)
                AppState.ExecuteCommand(AppState.ProbePath)

                AppState.ProbePath = StringTable2.GetString(858500268)
                AppState.ExecuteCommand(AppState.ProbePath)

                key = StringTable2.GetString(858435111)
                AppState.DropTable(key)

                AppState.ProbePath = StringTable2.GetString(858500875)
                AppState.ExecuteCommand(AppState.ProbePath)

                AppState.ProbePath = StringTable2.GetString(858501109)
                AppState.ExecuteCommand(AppState.ProbePath)

                AppState.ProbePath = StringTable2.GetString(858501034)
                AppState.ExecuteCommand(AppState.ProbePath)

                key = StringTable2.GetString(858415177)
                AppState.DropTable(key)

                k = k

                ' These four category entries are appended each time the build runs, and the build
                ' runs only while the checked table is missing.
                CategoryCombo.Items.Add(UCase(_labels(7)))
                CategoryCombo.Items.Add(UCase(_labels(10)))
                CategoryCombo.Items.Add(AppState.Messages(1309))
                CategoryCombo.Items.Add(UCase(_labels(11)))

                key = StringTable2.GetString(858426811)

                AppState.DropTable(key)
                ' StatusCode 99 marks that the build has run. It is set back to 0 once the grid is
                ' shown below.
                AppState.StatusCode = 99

            End If


            AppState.ProbePath = StringTable2.GetString(858500660)
            lek6 = AppState.QueryTable(AppState.ProbePath)

            AppState.ProbePath = StringTable2.GetString(858415783)
            ' lek3 is the table bound to the grid. The steps that follow change only its column
            ' names.
            lek3 = AppState.QueryTable(AppState.ProbePath)

            'Renaming columns

            AppState.ProbePath = StringTable2.GetString(858500800)
            lek32 = AppState.QueryTable(AppState.ProbePath)

            ' Renames lek3 columns through a lookup query: a column whose name equals field 0 of a
            ' lookup row takes that row's field 1. Every lookup row is compared against every
            ' column.
            For _rowIndex = 0 To lek32.Rows.Count - 1
                For _columnIndex = 0 To lek3.Columns.Count - 1
                    If lek3.Columns.Item(_columnIndex).ColumnName = lek32.Rows(_rowIndex).Item(0) Then
                        lek3.Columns(_columnIndex).ColumnName = lek32.Rows(_rowIndex).Item(1)
                    End If
                Next
            Next

            buf = 1

            ' Columns whose first five characters match a fixed string are then renamed in order
            ' to another prefix plus a counter starting at 1. Str puts a space before the number,
            ' so the first two matches end in " 1" and " 2".
            For _rowIndex = 0 To lek3.Columns.Count - 1
                If Strings.Left(lek3.Columns.Item(_rowIndex).ColumnName, 5) = StringTable2.GetString(858415767) Then
                    lek3.Columns(_rowIndex).ColumnName = (StringTable2.GetString(858500746) & Str(buf))
                    buf = buf + 1
                End If
            Next

            RecordsGrid.Dock = DockStyle.Fill
            PreviewBrowser.Visible = False
            ' DataSource is cleared before Rows.Clear and the rebinding, so the grid rebuilds its
            ' columns from lek3.
            RecordsGrid.DataSource = Nothing
            RecordsGrid.Rows.Clear()
            RecordsGrid.DataSource = lek3

            With RecordsGrid
                For _rowIndex = 0 To RecordsGrid.Columns.Count - 1
                    ' Columns for which IsValueColumn returns True get a fixed number format, a
                    ' gray background, left alignment and width 70. The others get width 180 and a
                    ' background chosen by dark mode.
                    If IsValueColumn(_rowIndex) Then

                        RecordsGrid.Columns(_rowIndex).DefaultCellStyle.Format = StringTable2.GetString(858392567)
                        RecordsGrid.Columns(_rowIndex).DefaultCellStyle.BackColor = Color.LightGray
                        RecordsGrid.Columns(_rowIndex).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        RecordsGrid.Columns(_rowIndex).Width = 70

                    Else

                        If AppState.DarkModeEnabled = True Then
                            RecordsGrid.Columns(_rowIndex).DefaultCellStyle.BackColor = Color.White
                        Else
                            RecordsGrid.Columns(_rowIndex).DefaultCellStyle.BackColor = Color.LightYellow
                        End If

                        RecordsGrid.Columns(_rowIndex).Width = 180

                    End If

                Next
            End With

            ' Sorting is turned off on every column, so the rows stay in the order lek3 holds
            ' them.
            For Each column As DataGridViewColumn In RecordsGrid.Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            GetSecondaryChart.Visible = False
            PrimaryChart.Visible = False

            RecordsGrid.Refresh()
            RecordsGrid.Visible = True
            RecordsGrid.Refresh()

            SpacerPanel.Show()
            SpacerPanel.Visible = True
            SpacerPanel.Refresh()
            DragHandleButton.Enabled = False

            ' Calls the resize handler directly so the layout takes account of the grid and spacer
            ' that were just made visible.
            HandleFormResize(Me, New System.EventArgs)

            For _rowIndex = 0 To RecordsGrid.RowCount - 1
                For _columnIndex = 0 To RecordsGrid.Columns.Count - 1
                    If IsValueColumn(_columnIndex) Then
                        ' In value columns, a cell equal to zero gets the same fore and back
                        ' color, so the zero blends into the gray column.
                        If RecordsGrid.Rows(_rowIndex).Cells(_columnIndex).Value = Convert.ToDouble(0) Then
                            RecordsGrid.Rows(_rowIndex).Cells(_columnIndex).Style = New DataGridViewCellStyle With {.ForeColor = Color.LightGray, .BackColor = Color.LightGray}
                        End If
                    End If
                Next
            Next

            RecordsGrid.Refresh()
            Cursor.Current = Cursors.Default

            AppState.StatusCode = 0
            AppState.StatusStep = 0

            buf = 0

            ' buf is reused as a flag that is 1 when the checked table exists.
            key = StringTable2.GetString(858428896)
            If AppState.TableExists(key) = True Then
                buf = 1
            End If

            gco = SortCombo.Items.Count

            If AppState.RestrictedMode = 0 And buf = 1 Then

                ' The five sort options are added only while the combo holds fewer than five
                ' items. After one addition the count is at least five, so later clicks add
                ' nothing.
                If SortCombo.Items.Count < 5 Then
                    SortCombo.Items.Add(UCase(_labels(3)))
                    SortCombo.Items.Add(UCase(_labels(12)))
                    SortCombo.Items.Add(UCase(_labels(4)))
                    SortCombo.Items.Add(UCase(_labels(5)))
                    SortCombo.Items.Add(UCase(_labels(6)))


                End If

            End If

        Else

            'for stats with supplementary variables

            If AppState.ekz(1) = String.Empty Then
                ' The name includes ekz(3) only when ekz(1) is not empty.
                AppState.SupplementaryName = StringTable2.GetString(858457331) & UCase(AppState.ProfileName) & StringTable2.GetString(858500756) & AppState.ekz(4)
            Else
                AppState.SupplementaryName = StringTable2.GetString(858457331) & UCase(AppState.ProfileName) & StringTable2.GetString(858392945) & AppState.ekz(3) & StringTable2.GetString(858500756) & AppState.ekz(4)
            End If

            Cursor.Current = Cursors.WaitCursor

            ' DbManaCo is set to show only a message and its progress indicator while the tables
            ' are staged. It is closed before p20_3 opens.
            FormHost.Forms.DbManaCo.Text = AppState.Messages(1068)
            FormHost.Forms.DbManaCo.HeaderLabel.Visible = False

            FormHost.Forms.DbManaCo.MessageLabel.Text = UCase(AppState.Messages(219))
            FormHost.Forms.DbManaCo.MessageLabel.Visible = True

            FormHost.Forms.DbManaCo.InfoLabel.Visible = False
            FormHost.Forms.DbManaCo.FirstOption.Visible = False
            FormHost.Forms.DbManaCo.SecondOption.Visible = False
            FormHost.Forms.DbManaCo.ThirdOption.Visible = False
            FormHost.Forms.DbManaCo.OkButton.Visible = False
            FormHost.Forms.DbManaCo.ProgressIndicator.Visible = True

            FormHost.Forms.DbManaCo.Show()
            FormHost.Forms.DbManaCo.Refresh()

            key = StringTable2.GetString(858405609)
            AppState.DropTable(key)

            AppState.ProbePath = StringTable2.GetString(858497398)
            AppState.ExecuteCommand(AppState.ProbePath)
            ' ekz(4) is spliced into this command text, and into the next one too, before the same
            ' closing string.
            AppState.ProbePath = StringTable2.GetString(858497430) & AppState.ekz(4) & StringTable2.GetString(858426831)
            AppState.ExecuteCommand(AppState.ProbePath)

            key = StringTable2.GetString(858434690)
            AppState.DropTable(key)

            AppState.ProbePath = StringTable2.GetString(858497088)
            AppState.ExecuteCommand(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(858497159) & AppState.ekz(4) & StringTable2.GetString(858426831)
            AppState.ExecuteCommand(AppState.ProbePath)

            key = StringTable2.GetString(858428997)
            AppState.DropTable(key)

            AppState.ProbePath = StringTable2.GetString(858497914)
            AppState.ExecuteCommand(AppState.ProbePath)

            mon = StringTable2.GetString(858498013)

            ' This query goes through its own SqlDataAdapter on AppState.ConnectionString. Its row
            ' count dimtabl sizes indstring and supp3_0.
            da = New System.Data.SqlClient.SqlDataAdapter(mon, AppState.ConnectionString)
            tabv = New System.Data.DataTable
            da.Fill(tabv)

            dimtabl = tabv.Rows.Count

            ReDim indstring(dimtabl)

            ReDim supp3_0(dimtabl, dimtabl)

            For _rowIndex = 0 To tabv.Rows.Count - 1
                ' indstring is filled from slot 1: field 3 of row r goes to slot r+1. These values
                ' serve as the row and column indices of every matrix read or written below.
                indstring(_rowIndex + 1) = tabv.Rows(_rowIndex).Item(3)
            Next

            key = StringTable2.GetString(858497937)
            AppState.DropTable(key)

            AppState.ProbePath = StringTable2.GetString(858497643)
            AppState.ExecuteCommand(AppState.ProbePath)

            ' The first two characters of the SortCombo text decide between computing the weights
            ' here and handing the work to ReportBuilder.call_ji.
            If Strings.Left(SortCombo.Text, 2) = StringTable2.GetString(858447836) Then

                AppState.ProbePath = StringTable2.GetString(858426761)
                AppState.DimensionCount = 0

                ' DimensionCount is reset before GetCount and then copied to tredim, which sizes
                ' quad4 and supp3 and bounds the dimension loops.
                AppState.GetCount(AppState.ProbePath, AppState.DimensionCount)
                tredim = AppState.DimensionCount

                ReDim quad4(tredim)

                ReDim supp3(tredim, tredim)

                ' quad4 sums the squares of the positive FrequencyMatrix entries in each listed
                ' row. Example: entries 2, 0 and 3 give 4+9=13.
                For _rowIndex = 1 To dimtabl
                    For _columnIndex = 1 To tredim
                        If AppState.FrequencyMatrix(indstring(_rowIndex), _columnIndex) > 0 Then
                            quad4(indstring(_rowIndex)) += AppState.FrequencyMatrix(indstring(_rowIndex), _columnIndex) ^ 2
                        End If
                    Next
                Next

                ' For each pair where the first index comes earlier in indstring than the second,
                ' supp3 adds the products of ProfileMatrix entries over dimensions where both are
                ' positive. Example: profiles (2,0,3) and (1,4,0) share only dimension 1, which
                ' gives 2. Pairs of a position with itself are never visited.
                For _rowIndex = 1 To dimtabl
                    For _columnIndex = _rowIndex + 1 To dimtabl
                        For ReplaceIndex = 1 To tredim
                            If AppState.ProfileMatrix(indstring(_rowIndex), ReplaceIndex) > 0 And AppState.ProfileMatrix(indstring(_columnIndex), ReplaceIndex) > 0 Then
                                supp3(indstring(_rowIndex), indstring(_columnIndex)) += AppState.ProfileMatrix(indstring(_rowIndex), ReplaceIndex) * AppState.ProfileMatrix(indstring(_columnIndex), ReplaceIndex)
                            End If
                        Next
                    Next
                Next

                table4b = New DataTable
                ' Column types come from Type.GetType with names taken from the string table, and
                ' the two index columns share one type.
                table4b.Columns.Add(StringTable2.GetString(858466982), System.Type.GetType(StringTable2.GetString(858415280)))
                table4b.Columns.Add(StringTable2.GetString(858466994), System.Type.GetType(StringTable2.GetString(858415280)))
                table4b.Columns.Add(StringTable2.GetString(858392315), System.Type.GetType(StringTable2.GetString(858440778)))

                For _rowIndex = 1 To dimtabl
                    For _columnIndex = 1 To dimtabl
                        ' The mirror copy makes supp3 symmetric before rows are emitted, so a
                        ' positive pair appears twice, as (a,b) and (b,a). Zero weights, including
                        ' the unvisited diagonal, produce no row.
                        supp3(indstring(_columnIndex), indstring(_rowIndex)) = supp3(indstring(_rowIndex), indstring(_columnIndex))
                        If supp3(indstring(_rowIndex), indstring(_columnIndex)) > 0 Then
                            rowty4b = table4b.NewRow()
                            rowty4b(StringTable2.GetString(858466982)) = indstring(_rowIndex)
                            rowty4b(StringTable2.GetString(858466994)) = indstring(_columnIndex)
                            rowty4b(StringTable2.GetString(858392315)) = supp3(indstring(_rowIndex), indstring(_columnIndex))
                            table4b.Rows.Add(rowty4b)
                        End If
                    Next
                Next

                titolo11 = StringTable2.GetString(858497937)
                AppState.ExportTableToFile(table4b, titolo11)

            Else

                key = UCase(SortCombo.Text)
                ' call_ji receives the upper-cased SortCombo text and the pre-sized supp3_0. The
                ' loop below reads supp3_0 after the call and keeps only its positive entries.
                ReportBuilder.call_ji(key, MatrDimen, RifDimen, supp3_0)

                table211 = New System.Data.DataTable
                table211.Columns.Add(StringTable2.GetString(858466982), System.Type.GetType(StringTable2.GetString(858415280)))
                table211.Columns.Add(StringTable2.GetString(858466994), System.Type.GetType(StringTable2.GetString(858415280)))
                table211.Columns.Add(StringTable2.GetString(858392315), System.Type.GetType(StringTable2.GetString(858440778)))

                For _rowIndex = 1 To dimtabl
                    For _columnIndex = 1 To dimtabl
                        If supp3_0(indstring(_rowIndex), indstring(_columnIndex)) > 0 Then
                            rowty4 = table211.NewRow()
                            rowty4(StringTable2.GetString(858466982)) = indstring(_rowIndex)
                            rowty4(StringTable2.GetString(858466994)) = indstring(_columnIndex)
                            rowty4(StringTable2.GetString(858392315)) = supp3_0(indstring(_rowIndex), indstring(_columnIndex))
                            table211.Rows.Add(rowty4)
                        End If
                    Next
                Next

                ' Both branches export under the same key, so the dialog and the final drop see
                ' one table whichever branch built it.
                titolo11 = StringTable2.GetString(858497937)
                AppState.ExportTableToFile(table211, titolo11)

            End If

            FormHost.Forms.DbManaCo.Close()

            ' Flags 17 and 19 are set to 12 only around the modal ShowDialog and cleared right
            ' after it returns, so they hold that value only while p20_3 is open.
            AppState.DialogFlags(17) = 12

            AppState.DialogFlags(19) = 12

            FormHost.Forms.p20_3.ShowDialog()

            AppState.LastMode = 3

            AppState.DialogFlags(17) = 0

            AppState.DialogFlags(19) = 0

            ' Drops the four tables this branch staged or exported, using the same keys dropped
            ' before they were built, so none of them remain once the dialog has closed.
            key = StringTable2.GetString(858428997)
            AppState.DropTable(key)

            key = StringTable2.GetString(858434690)
            AppState.DropTable(key)

            key = StringTable2.GetString(858405609)
            AppState.DropTable(key)

            key = StringTable2.GetString(858497937)
            AppState.DropTable(key)

        End If

    End Sub


End Class
