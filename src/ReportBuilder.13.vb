' Builds one long text report from database working tables, asks the user where to save it, writes
' it and opens it, then drops the working tables it made. ExportReport moves through fixed stages:
' rebuild tables, count rows, optionally shrink the data, query a nodes table and a links table,
' then join each row's values into the string nome between header and footer pieces from
' ImageResources. The stages share AppState.ProbePath and AppState.ProbeLength as scratch slots:
' each command is put in ProbePath before the AppState call, and ProbeLength is cleared around
' each count. ApplyStringFunction formats every row value before it is appended.
Option Explicit On
Imports System.IO
Imports System.Text
Imports System.Environment
Imports Microsoft.VisualBasic.CompilerServices

Partial Module ReportBuilder

    ''' <summary>
    ''' When e is True, the prepared tables are rebuilt with fixed commands and may be shrunk if
    ''' they hold over 500 rows. When e is False, the commands are built column by column from the
    ''' current table's width and the threshold. Both paths then share the same report output and
    ''' cleanup.
    ''' </summary>
    Public Sub ExportReport(ByRef e As Boolean)
        Dim tableName As String
        Dim nodesTable As DataTable
        Dim linksTable As DataTable
        Dim columnsTable As DataTable
        Dim rowCount As Integer = 0
        Dim reduced As Boolean
        Dim j As Integer
        Dim ins1 As String
        ' The threshold must be read before it is reset to zero on the next lines. Only the e =
        ' False branch uses nfc, which places it as text in the command built there.
        Dim nfc As Integer = AppState.SelectedThreshold
        Dim nfs As Integer
        AppState.SelectedThreshold = 0
        reduced = False
        If e = True Then
            tableName = StringTable2.GetString(857735840)
            AppState.DropTable(tableName)
            AppState.ProbePath = StringTable2.GetString(857735861)
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(857736565)
            Dim firstTable As DataTable = AppState.QueryTable(AppState.ProbePath)
            ' The column count minus three gives the highest numbered data column; for example, 8
            ' columns give nfs = 5.
            nfs = firstTable.Columns.Count - 3
            AppState.ProbePath = StringTable2.GetString(858426660)
            AppState.ProbeLength = 0
            ' rowCount is taken from ProbeLength after this call. ProbeLength is then cleared so
            ' the next count starts from zero.
            AppState.QueryCount(AppState.ProbePath, AppState.ProbeLength)
            rowCount = AppState.ProbeLength
            AppState.ProbeLength = 0
        Else
            AppState.ProbePath = StringTable2.GetString(857736565)
            Dim sourceTable As DataTable = AppState.QueryTable(AppState.ProbePath)
            nfs = sourceTable.Columns.Count - 3

            Dim ins As String = String.Empty
            ' This lists the names for columns nfs-1 down to 0, each followed by a separator. For
            ' nfs = 5 the order is 4, 3, 2, 1, 0, and ins1 then names column 5. Str gives
            ' non-negative numbers a leading space, which Trim removes. CShort throws
            ' OverflowException if nfs - 1 is more than 32767.
            For j = CShort(nfs - 1) To 0 Step -1
                ins = ins & StringTable2.GetString(858459893) & Trim(Str(j)) & StringTable2.GetString(858393101)
            Next
            ins1 = StringTable2.GetString(858459893) & Trim(Str(nfs))

            tableName = StringTable2.GetString(857735840)
            AppState.DropTable(tableName)

            Dim wb1 As String() = New String(6) {}
            wb1(0) = StringTable2.GetString(857892119)
            wb1(1) = ins
            wb1(2) = StringTable2.GetString(857736481)
            wb1(3) = ins1
            wb1(4) = StringTable2.GetString(858431201)
            wb1(5) = CStr(nfc)
            wb1(6) = StringTable2.GetString(858545617)
            ' The seven pieces join the fixed text, the column list, the last column name and the
            ' threshold into one command.
            AppState.ProbePath = String.Concat(wb1)
            AppState.ExecuteSql(AppState.ProbePath)

            AppState.ProbePath = StringTable2.GetString(857736682)
            AppState.ProbeLength = 0
            AppState.QueryCount(AppState.ProbePath, AppState.ProbeLength)
            rowCount = AppState.ProbeLength
            AppState.ProbeLength = 0

            AppState.ProbePath = StringTable2.GetString(857736656)
            Dim resultTable As DataTable = AppState.QueryTable(AppState.ProbePath)
            ' nfs is counted again from the rebuilt table. The loops below therefore cover columns
            ' nfs down to 0 inclusive, one more than the list above; 9 columns give nfs = 6 and
            ' seven passes.
            nfs = resultTable.Columns.Count - 3
            tableName = StringTable2.GetString(857736582)
            ' The levels table is dropped and recreated here before the loop fills levelsTable.
            ' StoreTable then writes the rows under that same name, so this order must hold.
            AppState.DropTable(tableName)
            AppState.ProbePath = StringTable2.GetString(857736598)
            AppState.ExecuteSql(AppState.ProbePath)
            Dim levelsTable As DataTable
            levelsTable = New DataTable()
            levelsTable.Columns.Add(StringTable2.GetString(858494920))
            levelsTable.Columns.Add(StringTable2.GetString(857736232))
            levelsTable.Columns.Add(StringTable2.GetString(857736251))

            Dim wb20 As String
            Dim wb21 As String
            Dim wb22 As String
            Dim trid As DataTable
            Dim wb2 As String()
            For j = nfs To 0 Step -1
                wb20 = String.Concat(StringTable2.GetString(858459893), Trim(Str(j)))
                wb2 = New String(6) {}
                wb2(0) = StringTable2.GetString(857892119)
                wb2(1) = wb20
                wb2(2) = StringTable2.GetString(857736202)
                wb2(3) = wb20
                wb2(4) = StringTable2.GetString(857736429)
                wb2(5) = wb20
                wb2(6) = StringTable2.GetString(858397869)
                AppState.ProbePath = String.Concat(wb2)
                ' The command uses the column name three times. Each row it returns adds one
                ' level: the column name, the row's first value, and ky, its zero-based position
                ' in the result.
                trid = AppState.QueryTable(AppState.ProbePath)
                For ky = 0 To trid.Rows.Count - 1
                    Dim dtrw As DataRow = levelsTable.NewRow()
                    dtrw(StringTable2.GetString(858494920)) = wb20
                    dtrw(StringTable2.GetString(857736232)) = trid.Rows(ky)(0)
                    dtrw(StringTable2.GetString(857736251)) = ky
                    levelsTable.Rows.Add(dtrw)
                Next
            Next
            wb21 = StringTable2.GetString(857736582)
            AppState.StoreTable(levelsTable, wb21)

            For j = nfs To 0 Step -1
                wb22 = String.Concat(StringTable2.GetString(858459893), Trim(Str(j)))
                wb2 = New String(4) {}
                wb2(0) = StringTable2.GetString(857736386)
                wb2(1) = wb22
                wb2(2) = StringTable2.GetString(857736355)
                wb2(3) = wb22
                wb2(4) = String.Empty
                AppState.ProbePath = String.Concat(wb2)
                ' After the levels are stored, one command per column is run, built from five
                ' pieces that use the column name twice.
                AppState.ExecuteSql(AppState.ProbePath)
            Next
        End If
        ' The plain And evaluates both sides. The data is shrunk only for e = True with more than
        ' 500 rows; exactly 500 rows are left as they are.
        If e = True And rowCount > 500 Then
            Dim col11 As String = String.Concat(StringTable2.GetString(858459893), Trim(Str(nfs)))
            Dim qt As Integer

            '=======================================================================
            Dim wb3 As String() = New String(6) {}
            wb3(0) = StringTable2.GetString(857892119)
            wb3(1) = col11
            wb3(2) = StringTable2.GetString(857737186)
            wb3(3) = col11
            wb3(4) = StringTable2.GetString(858513665)
            wb3(5) = Trim(Str(nfs))
            wb3(6) = String.Empty
            AppState.ProbePath = String.Concat(wb3)
            qt = 0
            ' qt holds the result of QueryMaximum and starts at zero. The loop below runs for
            ' 0..qt inclusive, so it runs once even when qt stays 0.
            AppState.QueryMaximum(AppState.ProbePath, qt)
            tableName = StringTable2.GetString(857737159)
            AppState.DropTable(tableName)
            AppState.ProbePath = StringTable2.GetString(857737179)
            AppState.ExecuteSql(AppState.ProbePath)

            Dim dtsg As DataTable
            Dim trid As DataTable
            Dim sn As Integer
            Dim wb23 As String
            dtsg = New DataTable()
            dtsg.Columns.Add(StringTable2.GetString(857737107))
            ' Each pass inserts nfs three times and the pass number sn once. Every first-column
            ' value returned is gathered into the single-column dtsg, which is stored under the
            ' table name that was dropped and recreated just above.
            For j = 0 To qt
                sn = j
                Dim wb33 As String() = New String(10) {}
                wb33(0) = StringTable2.GetString(857742715)
                wb33(1) = Trim(Str(nfs))
                wb33(2) = StringTable2.GetString(857736780)
                wb33(3) = Trim(Str(nfs))
                wb33(4) = StringTable2.GetString(857736872)
                wb33(5) = Trim(Str(nfs))
                wb33(6) = StringTable2.GetString(858431201)
                wb33(7) = CStr(sn)
                wb33(8) = StringTable2.GetString(857741666)
                wb33(9) = Trim(Str(nfs))
                wb33(10) = StringTable2.GetString(857741643)
                AppState.ProbePath = String.Concat(wb33)
                trid = AppState.QueryTable(AppState.ProbePath)
                For ky = 0 To trid.Rows.Count - 1
                    Dim dtrwf As DataRow = dtsg.NewRow()
                    dtrwf(StringTable2.GetString(857737107)) = trid.Rows(ky)(0)
                    dtsg.Rows.Add(dtrwf)
                Next
            Next
            wb23 = StringTable2.GetString(857737159)
            AppState.StoreTable(dtsg, wb23)
            tableName = StringTable2.GetString(858431921)
            AppState.DropTable(tableName)
            AppState.ProbePath = StringTable2.GetString(857741606)
            AppState.ExecuteSql(AppState.ProbePath)
            '=======================================================================

            AppState.ProbePath = String.Concat(StringTable2.GetString(857741744), Trim(Str(nfs)), StringTable2.GetString(857741434))
            ' Two commands follow that use the last column index nfs and the one before it, nfs -
            ' 1.
            AppState.ExecuteSql(AppState.ProbePath)
            AppState.ProbePath = String.Concat(StringTable2.GetString(857741341), Trim(Str(nfs - 1)), StringTable2.GetString(857741434))
            AppState.ExecuteSql(AppState.ProbePath)

            ' The drop and rebuild of the two working tables runs twice. The last drop in this run
            ' has no rebuild after it.
            tableName = StringTable2.GetString(857735840)
            AppState.DropTable(tableName)
            AppState.ProbePath = StringTable2.GetString(857741479)
            AppState.ExecuteSql(AppState.ProbePath)
            tableName = StringTable2.GetString(858431921)
            AppState.DropTable(tableName)
            AppState.ProbePath = StringTable2.GetString(857742188)
            AppState.ExecuteSql(AppState.ProbePath)
            tableName = StringTable2.GetString(857735840)
            AppState.DropTable(tableName)
            AppState.ProbePath = StringTable2.GetString(857741479)
            AppState.ExecuteSql(AppState.ProbePath)
            tableName = StringTable2.GetString(858431921)
            AppState.DropTable(tableName)

            tableName = StringTable2.GetString(857737159)
            ' The gathered dtsg table is dropped once the shrink has been applied.
            AppState.DropTable(tableName)

            AppState.ProbePath = StringTable2.GetString(857736682)
            AppState.ProbeLength = 0
            AppState.QueryCount(AppState.ProbePath, AppState.ProbeLength)
            ' A new count of the rebuilt table is stored plus one. The reduced flag then changes
            ' which column the report reads below.
            rowCount = AppState.ProbeLength + 1
            AppState.ProbeLength = 0
            nfs = 1
            reduced = True
        End If

        '----------------------------------------------------------------
        AppState.ProbePath = StringTable2.GetString(857742246)
        AppState.ExecuteSql(AppState.ProbePath)

        nodesTable = New DataTable()
        linksTable = New DataTable()
        AppState.ProbePath = StringTable2.GetString(857736656)
        columnsTable = AppState.QueryTable(AppState.ProbePath)
        Dim colF As Short = columnsTable.Columns.Count
        Dim col0 As String = String.Empty
        If e = True And reduced = True Then
            ' Shrunk data reads its column one place lower. With 10 columns, the name uses index 5
            ' when reduced and 6 otherwise.
            col0 = String.Concat(StringTable2.GetString(858459893), Trim(Str(colF - 5)))
        Else
            col0 = String.Concat(StringTable2.GetString(858459893), Trim(Str(colF - 4)))
        End If

        AppState.ProbePath = String.Concat(StringTable2.GetString(857742647), col0, StringTable2.GetString(857742608))
        nodesTable = AppState.QueryTable(AppState.ProbePath)
        ' rsgq, the node count, limits the node loop and is also placed as text in the command
        ' that builds the links.
        Dim rsgq As Integer = nodesTable.Rows.Count
        tableName = StringTable2.GetString(857742788)
        AppState.DropTable(tableName)
        AppState.ProbePath = StringTable2.GetString(857742800)
        AppState.ExecuteSql(AppState.ProbePath)
        tableName = StringTable2.GetString(857742558)
        AppState.DropTable(tableName)
        AppState.ProbePath = StringTable2.GetString(857742506)
        AppState.ExecuteSql(AppState.ProbePath)

        AppState.ProbePath = StringTable2.GetString(857743129)
        AppState.ExecuteSql(AppState.ProbePath)

        AppState.ProbePath = StringTable2.GetString(857742947)
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857743073)
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.ProbePath = String.Concat(StringTable2.GetString(857743012), CStr(rsgq), StringTable2.GetString(858397353))
        AppState.ExecuteSql(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857742989)
        linksTable = AppState.QueryTable(AppState.ProbePath)
        Dim rsgm As Integer = linksTable.Rows.Count
        Dim fnml As String
        ' The common application data folder path is joined to a fixed suffix and inserted into
        ' the report text.
        fnml = String.Concat(Environment.GetFolderPath(SpecialFolder.CommonApplicationData), StringTable2.GetString(858498995))
        Dim nome As String
        nome = StringTable2.GetString(858498957)

        nome = nome + StringTable2.GetString(858498663)

        nome = String.Concat(nome, StringTable2.GetString(858498630), fnml, StringTable2.GetString(858498648))
        nome = nome + StringTable2.GetString(858498606)
        nome = nome + StringTable2.GetString(858765988)
        nome = String.Concat(nome, StringTable2.GetString(858498770), AppState.ReportCaption, StringTable2.GetString(858498736))
        nome = nome + StringTable2.GetString(858498694)

        nome = nome + StringTable2.GetString(858503496)
        Dim idstr As String
        idstr = ImageResources.HeaderScript()

        ' The header script sits between two copies of the same piece, which also ends each node
        ' row and precedes the footer.
        nome = String.Concat(nome, StringTable2.GetString(858391109), idstr, StringTable2.GetString(858391109))
        nome = nome + StringTable2.GetString(858503428)

        nome = nome + StringTable2.GetString(858503454)
        Dim intxt3 As String

        ' Stops at rsgq - 2 so the last row can take a different closing string. After the loop j
        ' equals rsgq - 1. An empty result skips the final row below.
        For j = 0 To rsgq - 2
            If e = True Then
                nome = String.Concat(nome, StringTable2.GetString(858503666))
                nome = String.Concat(nome, StringTable2.GetString(858437401))
                ' With e = True each node writes columns 0, 2 and 3. The other branch writes only
                ' columns 0 and 3. Each value is formatted and wrapped in double quotes (Chr(34)).
                intxt3 = ApplyStringFunction(nodesTable.Rows(j)(0))
                nome = nome & intxt3 & Chr(34) & StringTable2.GetString(857739629) & Chr(34)
                intxt3 = ApplyStringFunction(nodesTable.Rows(j)(2))
                nome = nome & intxt3 & Chr(34) & StringTable2.GetString(857739645) & Chr(34)
                intxt3 = ApplyStringFunction(nodesTable.Rows(j)(3))
                nome = nome & intxt3 & Chr(34) & StringTable2.GetString(858503646) & StringTable2.GetString(858391109)
            Else
                nome = String.Concat(nome, StringTable2.GetString(858503666))
                nome = String.Concat(nome, StringTable2.GetString(858437401))
                intxt3 = ApplyStringFunction(nodesTable.Rows(j)(0))
                nome = nome & intxt3 & Chr(34) & StringTable2.GetString(858503617) & Chr(34)
                intxt3 = ApplyStringFunction(nodesTable.Rows(j)(3))
                nome = nome & intxt3 & Chr(34) & StringTable2.GetString(858503646) & StringTable2.GetString(858391109)
            End If
        Next
        If rsgq > 0 And e = True Then
            nome = String.Concat(nome, StringTable2.GetString(858503666))
            nome = String.Concat(nome, StringTable2.GetString(858437401))
            ' For rsgq = 3 the loop writes rows 0 and 1 and leaves j = 2, so row 2 is written
            ' here. For rsgq = 1 the loop does not run, j stays 0 and row 0 is written here.
            intxt3 = ApplyStringFunction(nodesTable.Rows(j)(0))
            nome = nome & intxt3 & Chr(34) & StringTable2.GetString(857739629) & Chr(34)
            intxt3 = ApplyStringFunction(nodesTable.Rows(j)(2))
            nome = nome & intxt3 & Chr(34) & StringTable2.GetString(857739645) & Chr(34)
            intxt3 = ApplyStringFunction(nodesTable.Rows(j)(3))
            nome = nome & intxt3 & Chr(34) & StringTable2.GetString(858397945) & StringTable2.GetString(858391109)
        ElseIf rsgq > 0 Then
            nome = String.Concat(nome, StringTable2.GetString(858503666))
            nome = String.Concat(nome, StringTable2.GetString(858437401))
            intxt3 = ApplyStringFunction(nodesTable.Rows(j)(0))
            nome = nome & intxt3 & Chr(34) & StringTable2.GetString(858503617) & Chr(34)
            intxt3 = ApplyStringFunction(nodesTable.Rows(j)(3))
            nome = nome & intxt3 & Chr(34) & StringTable2.GetString(858397945) & StringTable2.GetString(858391109)
        End If


        nome = nome + StringTable2.GetString(858503591)


        nome = nome + StringTable2.GetString(858503602)
        ' Same pattern as the nodes: the last link is written after the loop, and only when there
        ' is at least one link row.
        For j = 0 To rsgm - 2
            ' One is subtracted from columns 1 and 3 through late binding on Object before
            ' formatting. Values 1 and 3 are written as Str(0) and Str(2), which is " 0" and " 2"
            ' with the leading space Str adds. Column 4 is written unchanged.
            nome = String.Concat(nome, StringTable2.GetString(858503558), Str(ApplyStringFunction(linksTable.Rows(j)(1) - 1)) _
                                 , StringTable2.GetString(858503579), Str(ApplyStringFunction(linksTable.Rows(j)(3) - 1)) _
                                 , StringTable2.GetString(858503272), Str(ApplyStringFunction(linksTable.Rows(j)(4))), StringTable2.GetString(858503288))
        Next


        If rsgm > 0 Then
            ' The final link ends with its own closing piece instead of the piece used between
            ' links.
            nome = String.Concat(nome, StringTable2.GetString(858503558), Str(ApplyStringFunction(linksTable.Rows(j)(1) - 1)) _
                                 , StringTable2.GetString(858503579), Str(ApplyStringFunction(linksTable.Rows(j)(3) - 1)) _
                                 , StringTable2.GetString(858503272), Str(ApplyStringFunction(linksTable.Rows(j)(4))), StringTable2.GetString(858472033))
        End If

        nome = nome + StringTable2.GetString(858503239)

        Dim wbg22 As String
        wbg22 = ImageResources.FooterScript()
        ' The footer script comes after the shared piece, which completes the report text in nome.
        nome = nome & StringTable2.GetString(858391109) & wbg22

        Dim save As New SaveFileDialog()

        Dim wbfl2 As String
        wbfl2 = StringTable2.GetString(857739596)
        save.FileName = wbfl2

        save.Filter = StringTable2.GetString(858503223)
        save.Title = StringTable2.GetString(858503179)
        save.InitialDirectory = AppState.DefaultExportFolder
        ' Or evaluates both tests. If the dialog is cancelled or no name is given, the method
        ' returns here, and the working tables dropped at the end of the method are left in place.
        If save.ShowDialog <> DialogResult.OK Or save.FileName = String.Empty Then

            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        Try

            Dim csn2 As String
            csn2 = save.FileName
            ' PrepareOutputFile receives the chosen path before anything is written.
            AppState.PrepareOutputFile(csn2)

            ' The writer opens in append mode after PrepareOutputFile has removed an existing file.
            Using outf As System.IO.StreamWriter = New System.IO.StreamWriter(save.FileName, True)
                ' The whole report goes out in one WriteLine, so a line terminator follows the
                ' text.
                outf.WriteLine(nome)
                outf.Close()
                Cursor.Current = Cursors.Default

                ' The saved path is passed to Process.Start only after the writer is closed, so
                ' the file is complete when it opens.
                System.Diagnostics.Process.Start(save.FileName)
            End Using
        Catch ex As Exception
            ' Any failure while preparing, writing or opening the file is shown as a message box.
            ' The cleanup below still runs afterwards.
            MessageBox.Show(ex.Message)
        Finally
        End Try


        '=======================================================================
        tableName = StringTable2.GetString(857742788)
        ' These drops run after both a successful save and a failed one.
        AppState.DropTable(tableName)

        tableName = StringTable2.GetString(857742558)
        AppState.DropTable(tableName)

        tableName = StringTable2.GetString(857735840)
        AppState.DropTable(tableName)

    End Sub

    ''' <summary>
    ''' This calls, by name and at run time, a shared member of Microsoft.VisualBasic.Strings whose
    ''' name comes from StringTable2, passing value as its only argument and returning the result as
    ''' Object. If no member with that name or a matching signature exists, the call throws when it
    ''' runs.
    ''' </summary>
    Private Function ApplyStringFunction(ByVal value As Object) As Object
        Return NewLateBinding.LateGet(Nothing, GetType(Strings), StringTable2.GetString(858401983), New Object() {value}, Nothing, Nothing, Nothing)
    End Function

End Module
