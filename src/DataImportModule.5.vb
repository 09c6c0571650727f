' Runs one import-and-analysis pass over module state shared through ekz, elr, ReadMode,
' TableMode, ProbePath and ProbeLength. RunStartup shows a progress-only MainForm2, clears tables,
' runs queries and takes two counts, then builds tables in one of two ways: BuildNumberedTable
' before MatrixAnalysis.RunAnalysis, or report tables plus BuildSimilarityTables before it and
' BuildGroupedTable after it. The route hangs on the keyword count against MaxItems and on
' TableMode. ReadMode = 999 is the abandon signal: RunStartup sets it on too few keywords and
' checks it after RunWorkflow and BuildSimilarityTables, returning early. Every table name and
' query text is fetched by numeric id from StringTable2 and chained through DropTable, RunQuery,
' GetDataTable and SaveTable.
Partial Module DataImportModule

    Public Sub RunStartup()
        ' XY and range are only declared here; they are handed to ReportBuilder.BuildReportTables
        ' in the large-keyword branch, and XY then goes on to BuildSimilarityTables.
        Dim XY(,) As Int64
        Dim range As Int64

        ' The form serves only as a progress window: its options and OK button are hidden, and
        ' Show plus Refresh paint it before the blocking work below starts.
        Dim frmSetVariableCluster As New MainForm2
        frmSetVariableCluster.Text = Messages(1065)
        frmSetVariableCluster.HeaderLabel.Visible = False

        frmSetVariableCluster.MessageLabel.Text = Messages(424)
        frmSetVariableCluster.MessageLabel.Visible = True
        frmSetVariableCluster.InfoLabel.Visible = False
        frmSetVariableCluster.FirstOption.Visible = False
        frmSetVariableCluster.SecondOption.Visible = False
        frmSetVariableCluster.ThirdOption.Visible = False
        frmSetVariableCluster.OkButton.Visible = False

        frmSetVariableCluster.ProgressIndicator.Visible = True

        frmSetVariableCluster.Show()
        frmSetVariableCluster.Refresh()

        ' Clears tables from an earlier run; some of these names are rebuilt later by SaveTable,
        ' at the end of BuildNumberedTable and inside BuildGroupedTable.
        Dim selString As String
        selString = StringTable2.GetString(858393557)
        DropTable(selString)
        selString = StringTable2.GetString(858393876)
        DropTable(selString)
        selString = StringTable2.GetString(858394068)
        DropTable(selString)
        selString = StringTable2.GetString(858435039)
        DropTable(selString)
        selString = StringTable2.GetString(858426811)
        DropTable(selString)
        selString = StringTable2.GetString(858434992)
        DropTable(selString)
        selString = StringTable2.GetString(858394165)
        DropTable(selString)
        selString = StringTable2.GetString(858434954)
        DropTable(selString)
        selString = StringTable2.GetString(858434659)
        DropTable(selString)
        selString = StringTable2.GetString(858434676)
        DropTable(selString)
        selString = StringTable2.GetString(858406051)
        DropTable(selString)
        selString = StringTable2.GetString(858434639)
        DropTable(selString)
        selString = StringTable2.GetString(858434598)
        DropTable(selString)
        selString = StringTable2.GetString(858434623)
        DropTable(selString)
        selString = StringTable2.GetString(858434577)
        DropTable(selString)
        selString = StringTable2.GetString(858434795)
        DropTable(selString)
        selString = StringTable2.GetString(858434763)
        DropTable(selString)
        selString = StringTable2.GetString(858434729)
        DropTable(selString)
        selString = StringTable2.GetString(858405609)
        DropTable(selString)
        ' ResultsReady is cleared before any rebuilding and is not set again in this sub, so it
        ' stays False on every early exit.
        ResultsReady = False


        ekz(11) = StringTable2.GetString(858391784)
        AnalysisType = 1
        Dim choro As String = 0
        Dim ListOfVarStruc As String
        ListOfVarStruc = StringTable2.GetString(858428997)
        DropTable(ListOfVarStruc)


        ' ekz(1) is compared against one language value throughout this file; the result picks
        ' which of two versions of each query is run.
        If ekz(1) <> StringTable2.GetString(858431215) Then
            ProbePath = StringTable2.GetString(858313944)
        Else
            ProbePath = StringTable2.GetString(857812283)
        End If

        ' ProbeLength is zeroed before each CountRecords call, and the count is read back from it
        ' afterwards.
        ProbeLength = 0
        CountRecords(ProbePath, ProbeLength)
        Dim totalrow As Integer = CInt(ProbeLength)
        ' Too many rows with elr(16) = 1 hands over to RunWorkflow and closes the form first.
        ' A ReadMode of 999 afterwards means that run was abandoned, so nothing further is built.
        If elr(16) = 1 And totalrow > MaxItems Then
            frmSetVariableCluster.Close()

            RunWorkflow()

            If ReadMode = 999 Then
                Exit Sub
            End If
        Else
            If ekz(1) <> StringTable2.GetString(858431215) Then
                ProbePath = StringTable2.GetString(857812462)
            Else
                ProbePath = StringTable2.GetString(857812065)
            End If
            RunQuery(ProbePath)

            ' An elr(16) of 2 skips this rebuild; the two helper tables are dropped both before
            ' and after the queries, so they live only inside this block.
            If elr(16) <> 2 Then
                ListOfVarStruc = StringTable2.GetString(858435247)
                DropTable(ListOfVarStruc)

                selString = StringTable2.GetString(858333860)
                DropTable(selString)
                ProbePath = StringTable2.GetString(857812196)
                RunQuery(ProbePath)

                ListOfVarStruc = StringTable2.GetString(858428997)
                DropTable(ListOfVarStruc)

                If ekz(1) <> StringTable2.GetString(858431215) Then
                    ProbePath = StringTable2.GetString(857812820)
                Else
                    ProbePath = StringTable2.GetString(857812881)
                End If
                RunQuery(ProbePath)
                selString = StringTable2.GetString(858333860)
                DropTable(selString)
                ListOfVarStruc = StringTable2.GetString(858435247)
                DropTable(ListOfVarStruc)
            End If
        End If
        ' LineStartWord is a flag set only when the table named by this string exists; it gates
        ' the extra query below.
        Dim LineStartWord As Short = 0
        selString = StringTable2.GetString(858434333)
        If TableExists(selString) = True Then LineStartWord = 1


        ' Skipped when elr(16) is 1, whatever the row count was.
        If LineStartWord = 1 And Not elr(16) = 1 And ekz(1) = StringTable2.GetString(858431215) Then 'ENG
            ListOfVarStruc = StringTable2.GetString(858428997)
            DropTable(ListOfVarStruc)


            ProbePath = StringTable2.GetString(857812065)
            RunQuery(ProbePath)
        End If


        ' totalCol is a second count, taken from a different query than totalrow, and it alone
        ' decides between the numbered and the similarity route.
        ProbePath = StringTable2.GetString(857741070)
        ProbeLength = 0
        CountRecords(ProbePath, ProbeLength)

        Dim totalCol As Integer = CInt(ProbeLength)
        If ekz(1) = StringTable2.GetString(858431215) Then
            ' Fewer than 10 keywords is rejected only when ekz(1) matches this language
            ' value; other languages go on with any count.
            If totalCol < 10 Then
                MsgBox(Messages(542), MsgBoxStyle.Exclamation, StringTable2.GetString(858396743))
                frmSetVariableCluster.Dispose()
                ReadMode = 999
                Exit Sub
            End If
        End If

        ' Large keyword sets take the similarity route: report tables with this prefix, then
        ' BuildSimilarityTables; TableMode = 0 here lets the grouped step at the end run.
        If totalCol > MaxItems Then


            Dim ss As String
            Dim Al As String
            Al = ekz(2)
            ss = ekz(3)
            Dim Rh As String = StringTable2.GetString(858428997)
            Dim prffix As String
            selString = StringTable2.GetString(858434705)
            DropTable(selString)

            prffix = StringTable2.GetString(858494920)
            ReportBuilder.BuildReportTables(Al, ss, Rh, XY, range, prffix)
            TableMode = 0
            BuildSimilarityTables(XY)

            If ReadMode = 999 Then
                frmSetVariableCluster.Dispose()
                Exit Sub
            End If
        End If

        If ekz(1) = StringTable2.GetString(858431215) Then 'ENG
            If totalCol < 10 Then
                ' The message lists the column name from ekz(3) and the actual count, which
                ' Str prints with a leading space.
                MsgBox(Messages(548) & ekz(3) & StringTable2.GetString(858445477) & Messages(320) & Str(totalCol) & Messages(666) & StringTable2.GetString(858402043) & Messages(640), MsgBoxStyle.Exclamation, StringTable2.GetString(858396743))
                ReadMode = 999
                Exit Sub
            End If
        End If

        ' Counts at or below MaxItems take the numbered route instead; BuildNumberedTable sets
        ' TableMode to 1, which skips the grouped step after the analysis.
        If totalCol <= MaxItems Then
            BuildNumberedTable()

        End If

        ' The wait cursor is shown only around the analysis call and reset to the default right
        ' after it.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        selString = StringTable2.GetString(858464302)
        MatrixAnalysis.RunAnalysis(selString)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        ' The table dropped on both sides of the two queries is scratch space for them only.
        If TableMode <> 1 Then
            BuildGroupedTable()

            selString = StringTable2.GetString(857812678)
            DropTable(selString)
            ProbePath = StringTable2.GetString(857812690)
            RunQuery(ProbePath)
            selString = StringTable2.GetString(858434795)
            DropTable(selString)
            ProbePath = StringTable2.GetString(857809226)
            RunQuery(ProbePath)
            selString = StringTable2.GetString(857812678)
            DropTable(selString)

        End If

        frmSetVariableCluster.Close()
    End Sub


    ''' <summary>
    ''' Builds the grouped tables: a fixed chain of queries, then a pass that joins column-1 values
    ''' per code into MyCode_DataTable, then a set of queries for each row of a name/code list.
    ''' </summary>
    Public Sub BuildGroupedTable()


        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim rowSum As Long
        Dim choroX As String
        Dim sumChoro As Object
        Dim prevVarcode As Object = Nothing

        Dim MyNameVarCodeDataTable As DataTable  'DataTable object

        Dim b As Integer
        Dim j As Integer

        Dim selString As String

        ' These two tables are dropped before and after the query chain, so they exist only while
        ' it runs.
        selString = StringTable2.GetString(857809183)
        DropTable(selString)

        selString = StringTable2.GetString(857809389)
        DropTable(selString)


        ProbePath = StringTable2.GetString(857809344)
        RunQuery(ProbePath)


        ProbePath = StringTable2.GetString(857809340)
        RunQuery(ProbePath)

        ProbePath = StringTable2.GetString(857809017)
        RunQuery(ProbePath)


        ProbePath = StringTable2.GetString(857809075)
        RunQuery(ProbePath)


        ProbePath = StringTable2.GetString(857809893)
        RunQuery(ProbePath)

        ProbePath = StringTable2.GetString(857809492)
        RunQuery(ProbePath)


        ProbePath = StringTable2.GetString(857809569)
        RunQuery(ProbePath)


        ProbePath = StringTable2.GetString(857810188)
        RunQuery(ProbePath)

        selString = StringTable2.GetString(857809183)
        DropTable(selString)

        selString = StringTable2.GetString(857809389)
        DropTable(selString)


        selString = StringTable2.GetString(857810304)
        DropTable(selString)

        ProbePath = StringTable2.GetString(857810325)
        RunQuery(ProbePath)

        ProbePath = StringTable2.GetString(857810086)
        RunQuery(ProbePath)

        Dim MyCode_DataTable, objDataTable As DataTable  'DataTable object

        ProbePath = StringTable2.GetString(857810072)
        MyCode_DataTable = GetDataTable(ProbePath)

        Dim vCode As Object = String.Empty
        Dim vq As Object = String.Empty

        ProbePath = StringTable2.GetString(857810921)
        objDataTable = GetDataTable(ProbePath)

        ' Row 0 is read unconditionally, so this query must return at least one row; equal codes
        ' in column 0 must come in adjacent rows, since only consecutive rows are merged.
        vCode = objDataTable.Rows(0)(0)
        vq = objDataTable.Rows(0)(1)

        rowSum = 0
        ' rowSum is the index of the current group and must match the row order of
        ' MyCode_DataTable. E.g. rows (A,x),(A,y),(B,z): at b=1 the code is still A, so vq becomes
        ' x, separator, y and is written to row 0; at b=2 group B starts with vq=z and rowSum=1,
        ' and with no further B row, row 1 is never written.
        For b = 1 To objDataTable.Rows.Count - 1
            ' Both sides are Object, so this comparison is resolved at run time by late binding.
            If objDataTable.Rows(b)(0) = vCode Then
                vq = vq + StringTable2.GetString(858364016) + objDataTable.Rows(b)(1)

                MyCode_DataTable.Rows(CInt(rowSum)).Item(StringTable2.GetString(858475959)) = vq
            Else
                vCode = objDataTable.Rows(b)(0)
                vq = objDataTable.Rows(b)(1)
                rowSum += 1
            End If
        Next b

        ProbePath = StringTable2.GetString(857810541)
        RunQuery(ProbePath)

        ' The merged table is saved under a name that RunStartup dropped at its start.
        choroX = StringTable2.GetString(858434954)
        SaveTable(MyCode_DataTable, choroX)

        selString = StringTable2.GetString(857810304)
        DropTable(selString)

        selString = StringTable2.GetString(858434676)
        DropTable(selString)


        ProbePath = StringTable2.GetString(857810518)
        RunQuery(ProbePath)

        ProbePath = StringTable2.GetString(857815398)
        RunQuery(ProbePath)

        ProbePath = StringTable2.GetString(857815513)
        RunQuery(ProbePath)


        ProbePath = StringTable2.GetString(858460575)
        MyNameVarCodeDataTable = GetDataTable(ProbePath)

        If MyNameVarCodeDataTable.Rows.Count >= 1 Then


            ' Column 0 and column 1 of each row are spliced into query text; six queries use
            ' column 0 and two use column 1.
            For j = 0 To MyNameVarCodeDataTable.Rows.Count - 1

                sumChoro = (MyNameVarCodeDataTable.Rows(j).Item(0))


                ProbePath = StringTable2.GetString(857815105) & Trim(sumChoro) & StringTable2.GetString(858460403)

                RunQuery(ProbePath)

                ProbePath = StringTable2.GetString(857815047) & Trim(sumChoro) & StringTable2.GetString(858460403)

                RunQuery(ProbePath)


                ProbePath = StringTable2.GetString(857815247) & Trim(sumChoro) & StringTable2.GetString(858460403)

                RunQuery(ProbePath)


                ProbePath = StringTable2.GetString(857815187) & Trim(sumChoro) & StringTable2.GetString(857815899)

                RunQuery(ProbePath)

                ' These two queries join sumChoro with + and without Trim, unlike the four above.
                ProbePath = StringTable2.GetString(857815837) + sumChoro + StringTable2.GetString(858416017)

                RunQuery(ProbePath)

                ProbePath = StringTable2.GetString(857816014) + sumChoro + StringTable2.GetString(858416017)

                RunQuery(ProbePath)

                prevVarcode = (MyNameVarCodeDataTable.Rows(j).Item(1))

                ProbePath = StringTable2.GetString(857815998) & Trim(prevVarcode) & StringTable2.GetString(858392976)

                RunQuery(ProbePath)


                ProbePath = StringTable2.GetString(857815627) & Trim(prevVarcode) & StringTable2.GetString(858392976)

                RunQuery(ProbePath)

            Next j
        End If

        ' After the loop, sumChoro holds column 0 of the last row, so this query uses that row's
        ' value only; with an empty list it is still Nothing.
        ProbePath = StringTable2.GetString(857815568) & Trim(sumChoro) & StringTable2.GetString(858460403)
        RunQuery(ProbePath)


    End Sub


    ''' <summary>
    ''' Builds the numbered tables when there are at most MaxItems keywords: clears tables, builds
    ''' report tables with its own prefix, then saves a two-column table that numbers each row of a
    ''' query result from 1.
    ''' </summary>
    Public Sub BuildNumberedTable()
        Dim XY(,) As Int64
        Dim range As Int64


        ' Set first, so that RunStartup skips BuildGroupedTable after the analysis.
        TableMode = 1
        Dim selString As String '
        Dim ss, al As String
        Dim Rh As String
        Dim prefx As String
        selString = StringTable2.GetString(858434795)

        DropTable(selString)

        selString = StringTable2.GetString(858434577)
        DropTable(selString)
        selString = StringTable2.GetString(858434729)
        DropTable(selString)
        selString = StringTable2.GetString(858434690)
        DropTable(selString)

        If ekz(1) = StringTable2.GetString(858431215) Then 'ENG
            selString = StringTable2.GetString(858434598)
            DropTable(selString)

            selString = StringTable2.GetString(858712149)
            DropTable(selString)

            selString = StringTable2.GetString(858434639)
            DropTable(selString)

            selString = StringTable2.GetString(858428975)
            DropTable(selString)

        End If
        Dim nCases As Integer

        ' For the other language, a result with fewer than 6 columns triggers two extra queries;
        ' nCases counts columns, not rows.
        If ekz(1) <> StringTable2.GetString(858431215) Then 'ita
            ProbePath = StringTable2.GetString(858498013)
            Dim e As DataTable
            e = GetDataTable(ProbePath)

            nCases = e.Columns.Count

            If nCases < 6 Then
                ProbePath = StringTable2.GetString(857815714)
                RunQuery(ProbePath)

                ProbePath = StringTable2.GetString(857815705)

                RunQuery(ProbePath)
            End If

        End If
        al = ekz(2)
        ss = ekz(3)
        Rh = StringTable2.GetString(858428997)

        selString = StringTable2.GetString(858434705)
        DropTable(selString)
        ' This prefix differs from the one RunStartup passes in its large-keyword branch; that
        ' other string is used below as the name of the numbering column.
        prefx = StringTable2.GetString(858292892)
        ReportBuilder.BuildReportTables(al, ss, Rh, XY, range, prefx)


        selString = StringTable2.GetString(857816396) '
        DropTable(selString)

        ProbePath = StringTable2.GetString(857816360)
        RunQuery(ProbePath)


        Dim MyData, mydata1 As DataTable
        mydata1 = New DataTable

        mydata1.Columns.Add(StringTable2.GetString(858444171))
        mydata1.Columns.Add(StringTable2.GetString(858494920))


        ' The same query as the column check above; each of its rows gets a running number.
        ProbePath = StringTable2.GetString(858498013)
        MyData = GetDataTable(ProbePath)
        Dim i As Integer
        For i = 0 To MyData.Rows.Count - 1
            Dim newrow5 As DataRow
            newrow5 = mydata1.NewRow
            newrow5.Item(StringTable2.GetString(858444171)) = MyData.Rows(i).Item(0)
            ' Str gives a leading space for positive numbers, so Trim(Str(i + 1)) turns row 0 into
            ' "1" and row 4 into "5".
            newrow5.Item(StringTable2.GetString(858494920)) = Trim(Str(i + 1))

            mydata1.Rows.Add(newrow5)
        Next i

        ' Saved under a name that is dropped at the start of this sub and of RunStartup, so it is
        ' rebuilt on each run.
        selString = StringTable2.GetString(858434729)
        SaveTable(mydata1, selString)

    End Sub
End Module
