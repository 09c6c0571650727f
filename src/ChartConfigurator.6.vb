' Reads a coded sequence and its labels through AppState tables and, when one member of e holds a
' particular value, writes a transition report into the work folder. Control runs in this order:
' variable names go into ed, category labels into dm, and the sequence into fg and fz. Consecutive
' codes are then counted into ivett, and per subset into terra1 when ekz(11) is set. Each count
' matrix is written as raw counts, row proportions and class codes from
' ReportBuilder.StandardizeAndClassify. Label arrays ed1 and ed2 are filled and properties on
' members of e are set; results reach the caller only through ByRef arguments.
Imports System.IO

Partial Module ChartConfigurator

    ''' <summary>
    ''' All arrays are used from index 1. ed, dm and ed2 need room for their table row counts, fg
    ''' and fz for the sequence length, and ix1 for npts by npts. ixr's first dimension must cover
    ''' the subset count, and nLa and nLu give each subset an inclusive range of sequence positions.
    ''' e is late-bound: its members are reached only by name through CallByName, so a wrong name
    ''' fails at run time.
    ''' </summary>
    Function ExportMatrixReport(ByVal e As Object, ByRef ed() As String, ByRef dm() As String, ByRef fg() As Single, ByRef fz() As Single, ByRef ed1() As String,
                              ByRef ed2() As String, ByRef t As Single, ByRef mrStep As Boolean, ByRef er As Boolean, ByRef npts As Short,
                              ByRef max As Integer, ByRef min As Integer, ByRef min_max As Boolean, ByRef fx As Integer,
                              ByRef mtx(,) As Double, ByRef ig As Integer, ByRef ix1(,) As Integer, ByRef nLa() As Integer,
                              ByRef nLu() As Integer, ByRef ixr(,,) As Integer) As Object
        '#************************************************************/

        '/***************************************************************/
        '//function to compute matrixes mean and variance
        '//and the key matrixes for reordering lines and columns
        '/*****************************************************************/

        Dim terra1(,,) As Integer
        Dim i, i1, i4 As Integer
        Dim sum, mean As Double
        ' i3 works as a 0/1 flag telling whether the table named by terra exists; it selects how
        ' names and labels are produced.
        Dim ierr, i2, i3, ic, ilast As Short
        Dim String1 As String
        Dim filerow As String
        Dim rs1, rs2, rs3 As DataTable
        ' terra holds a table name taken from the string table; it is reused for a second name
        ' further down.
        Dim terra As String = StringTable2.GetString(858492177)

        Dim sum1 As Integer
        Dim cluster1() As Integer
        Dim ivett(,) As Double
        Dim fy(,) As Double
        Dim cr(), cd() As Double
        Dim cn(,) As Short
        Dim varianza As Object

        Dim dt9 As DataTable

        '/* *********** find variables names-----*/
        If AppState.TableExists(terra) Then i3 = 1
        ' When the table exists, names come from column 1 of its rows, so ed receives one entry
        ' per row rather than npts entries.
        If i3 = 1 Then
            AppState.ProbePath = StringTable2.GetString(858666504)
            rs2 = AppState.GetTable(AppState.ProbePath)
            For i = 1 To rs2.Rows.Count
                ed(i) = rs2.Rows(i - 1).Item(1)
            Next
        Else
            For i = 1 To npts
                ' Generated names are a fixed prefix plus the index; Trim removes the leading
                ' space Str gives positive numbers, so npts = 3 yields three names ending in 1, 2
                ' and 3.
                ed(i) = StringTable2.GetString(858482030) & Trim(Str(i))
            Next
        End If

        terra = StringTable2.GetString(858712943)
        ' The named table is dropped before the npts-dependent statement below is executed.
        AppState.DropTable(terra)

        ' The statement text embeds npts twice, each time as bare digits.
        AppState.ProbePath = StringTable2.GetString(857862666) & Trim(Str(npts)) & StringTable2.GetString(857862868) & Trim(Str(npts)) & StringTable2.GetString(857863674)
        AppState.ExecuteSql(AppState.ProbePath)

        AppState.ProbePath = StringTable2.GetString(858689585) & Trim(Str(npts)) & StringTable2.GetString(858689772)
        rs1 = AppState.GetTable(AppState.ProbePath)

        ' Here fx counts category rows and bounds dm; it is reassigned later to the sequence
        ' length.
        fx = rs1.Rows.Count

        For i = 1 To fx
            If Not IsDBNull(rs1.Rows(i - 1).Item(2)) Then
                ' Val reads the leading numeric part of column 2, so text that does not start with
                ' a number gives code 0.
                ic = CShort(Val(rs1.Rows(i - 1).Item(2)))
                ilast = ic
                If i3 = 1 Then
                    AppState.ProbePath = StringTable2.GetString(858679280) & CStr(ic) & StringTable2.GetString(858679194)
                    ' String1 is cleared on each pass so a label from an earlier row cannot carry
                    ' into dm(i) when the call leaves its ByRef argument untouched.
                    String1 = Nothing
                    AppState.ExecuteSql(AppState.ProbePath, String1)
                    dm(i) = String1
                Else
                    dm(i) = StringTable2.GetString(858482030) & Trim(rs1.Rows(i - 1).Item(2))
                End If
            Else
                ' A null code gives the row a fixed placeholder label instead of a lookup.
                dm(i) = StringTable2.GetString(858678911)
            End If
        Next i

        For i = 1 To npts
            For i1 = 1 To npts
                ' Only rows and columns 1 to npts of mtx are cleared; index 0 is left as the
                ' caller passed it.
                mtx(i, i1) = 0
            Next i1
        Next i

        ' Because t is ByRef, the caller also sees 200 when it passed 0.
        If t = 0 Then t = 200
        mrStep = False
        er = False
        ' The inner CallByName gets a member of e and the outer one sets a property on it; both
        ' names come from the string table.
        CallByName(CallByName(e, StringTable2.GetString(857863267), CallType.Get), StringTable2.GetString(857863276), CallType.Let, t)
        CallByName(CallByName(e, StringTable2.GetString(857863267), CallType.Get), StringTable2.GetString(858678297), CallType.Let, False)

        i3 = 0 '/* recognize file format */
        terra = StringTable2.GetString(858492177)
        ' The same existence test as above is repeated, so i3 again reflects the table's presence.
        If AppState.TableExists(terra) Then i3 = 1

        '/* list of file values*/
        AppState.ProbePath = StringTable2.GetString(858386847) & Trim(Str(npts)) & StringTable2.GetString(858386466) & Trim(Str(npts)) & StringTable2.GetString(858386432) & Trim(Str(npts)) & StringTable2.GetString(858386466) & Trim(Str(npts)) & StringTable2.GetString(858387308)

        ' The query text embeds npts four times and yields the sequence, one row per position.
        rs3 = AppState.GetTable(AppState.ProbePath)

        fx = rs3.Rows.Count

        ' fg and fz need indices up to fx.
        For i = 1 To fx
            ' fg(i) records the position and fz(i) the code from column 2, with zero or negative
            ' values stored as 0; column values 3, -1, 2 give fz = 3, 0, 2.
            fg(i) = i
            If rs3.Rows(i - 1).Item(2) > 0 Then
                fz(i) = rs3.Rows(i - 1).Item(2)
            Else
                fz(i) = 0
            End If
        Next i

        '/* read rows and clolumns list*/
        If CallByName(CallByName(e, StringTable2.GetString(858371897), CallType.Get), StringTable2.GetString(857865770), CallType.Get) = StringTable2.GetString(858402430) Then
            ' Subset tables are sized and filled only when ekz(11) is non-empty. GetCount
            ' returns the number of subsets in ierr, and terra1 is sized ierr by npts by npts.
            If AppState.ekz(11) <> String.Empty Then
                ' ekz(11) is inserted twice into the counting query.
                AppState.ProbePath = StringTable2.GetString(858684034) & AppState.ekz(11) & StringTable2.GetString(858672167) & AppState.ekz(11) & String.Empty
                ' ierr is zeroed first because GetCount reports the count through this ByRef
                ' argument.
                ierr = 0
                AppState.GetCount(AppState.ProbePath, ierr)
                ReDim terra1(ierr, npts, npts)
            End If

            ' A property on another member of e is set to True before counting starts.
            CallByName(CallByName(e, StringTable2.GetString(858371194), CallType.Get), StringTable2.GetString(858678297), CallType.Let, True)

            ' ReDim gives a fresh zeroed matrix indexed 0 to npts, so every fz code must lie in
            ' that range.
            ReDim ivett(npts, npts)

            If AppState.ekz(11) = String.Empty Then

                For i = 1 To fx - 1
                    ' Transitions are counted as row = code at position i, column = code at i+1.
                    ' For the sequence 2,3,2 this adds one to ivett(2,3) and one to ivett(3,2).
                    ' The last pass reads fz(fx). A code of 0 lands in row or column 0, which the
                    ' report loops never print. A code above npts is out of range.
                    ivett(fz(i), fz(i + 1)) = ivett(fz(i), fz(i + 1)) + 1
                Next i
            Else
                For i = 1 To fx - 1
                    ivett(fz(i), fz(i + 1)) = ivett(fz(i), fz(i + 1)) + 1
                    For i1 = 1 To ierr
                        ' A transition is credited by its starting position i, so a subset with
                        ' nLa = 1 and nLu = 3 counts the steps 1→2, 2→3 and 3→4. Ranges may
                        ' overlap, and a step is added to each subset whose range holds i.
                        If i >= nLa(i1) And i <= nLu(i1) Then
                            terra1(i1, fz(i), fz(i + 1)) = terra1(i1, fz(i), fz(i + 1)) + 1
                        End If
                    Next i1
                Next i
            End If

            ' The report file is the work folder path joined with a fixed file name.
            filerow = AppState.WorkFolder & StringTable2.GetString(858710314)

            String1 = filerow

            ' The file is removed first, as ChartConfigurator.7's twin does with its file of this
            ' name, so the appending writer holds this run's output only.
            AppState.DeleteFile(String1)

            ' The writer opens in append mode; Using closes the file even when a write throws.
            Using mySTREAM As New StreamWriter(filerow, True)
                mySTREAM.WriteLine(StringTable2.GetString(858472292))
                mySTREAM.WriteLine(StringTable2.GetString(858717822))
                mySTREAM.WriteLine(StringTable2.GetString(857863295))
                mySTREAM.WriteLine(StringTable2.GetString(858472173))
                mySTREAM.WriteLine(StringTable2.GetString(858717912))
                mySTREAM.WriteLine(StringTable2.GetString(858479573))
                mySTREAM.WriteLine(StringTable2.GetString(858714445))
                mySTREAM.WriteLine(StringTable2.GetString(858472173))
                mySTREAM.WriteLine(StringTable2.GetString(858714372))
                mySTREAM.WriteLine(StringTable2.GetString(858472173))
                mySTREAM.WriteLine(StringTable2.GetString(858714620))
                mySTREAM.WriteLine(StringTable2.GetString(858479573))
                mySTREAM.WriteLine(StringTable2.GetString(858476168))
                mySTREAM.WriteLine(StringTable2.GetString(858510537))
                mySTREAM.WriteLine(StringTable2.GetString(858714496))

                For i = 1 To npts
                    ' Each column heading is a variable name wrapped between two fixed strings.
                    mySTREAM.WriteLine(StringTable2.GetString(858714508) & ed(i) & StringTable2.GetString(858714523))
                Next i

                mySTREAM.WriteLine(StringTable2.GetString(858714212))
                mySTREAM.WriteLine(StringTable2.GetString(858714233))

                ReDim cluster1(npts)
                ' ig starts below any count, so after the loop it holds the largest cell in rows
                ' and columns 1 to npts; counts peaking at 5 give ig = 5.
                ig = -9999 ' matrix max
                For i = 1 To npts
                    mySTREAM.WriteLine(StringTable2.GetString(858714508) & ed(i) & StringTable2.GetString(858714523))
                    sum1 = 0
                    For i1 = 1 To npts
                        ' Str puts a leading space before non-negative numbers, so each cell line
                        ' carries it between the fixed strings.
                        mySTREAM.WriteLine(StringTable2.GetString(858330994) & Str(ivett(i, i1)) & StringTable2.GetString(858472557))
                        ' ix1 hands the overall count matrix back to the caller as integers.
                        ix1(i, i1) = ivett(i, i1)
                        sum1 = sum1 + ivett(i, i1)
                        If ivett(i, i1) > ig Then
                            ig = ivett(i, i1)
                        End If
                    Next i1
                    mySTREAM.WriteLine(StringTable2.GetString(858330994) & Str(sum1) & StringTable2.GetString(858472557))
                    mySTREAM.WriteLine(StringTable2.GetString(858714233))
                    cluster1(i) = sum1
                    ' sum builds the grand total of all cells; as a Double local it starts at 0.
                    ' It is later passed to StandardizeAndClassify.
                    sum = sum + cluster1(i)
                Next i

                mySTREAM.WriteLine(StringTable2.GetString(858472593))
                mySTREAM.WriteLine(StringTable2.GetString(858472173))

                mySTREAM.WriteLine(StringTable2.GetString(858714181))
                mySTREAM.WriteLine(StringTable2.GetString(858472173))
                mySTREAM.WriteLine(StringTable2.GetString(858476168))
                mySTREAM.WriteLine(StringTable2.GetString(858510537))
                mySTREAM.WriteLine(StringTable2.GetString(858714496))
                For i = 1 To npts
                    mySTREAM.WriteLine(StringTable2.GetString(858714508) & ed(i) & StringTable2.GetString(858714523))
                Next i
                mySTREAM.WriteLine(StringTable2.GetString(858714212))
                mySTREAM.WriteLine(StringTable2.GetString(858714233))

                '/******* rows *******/
                For i = 1 To npts
                    mySTREAM.WriteLine(StringTable2.GetString(858714508) & ed(i) & StringTable2.GetString(858714523))
                    For i1 = 1 To npts
                        If cluster1(i) > 0 Then
                            ' Each cell becomes its share of the row total, rounded through the
                            ' format string and then converted back to a number: counts 1 and 3
                            ' with total 4 print 0.25 and 0.75.
                            mySTREAM.WriteLine(StringTable2.GetString(858330994) & Str(CDbl(Format(ivett(i, i1) / cluster1(i), StringTable2.GetString(858393336)))) & StringTable2.GetString(858472557))
                        Else
                            ' A row whose total is zero prints its raw counts, which are all zero.
                            mySTREAM.WriteLine(StringTable2.GetString(858330994) & Str(CDbl(Format(ivett(i, i1), StringTable2.GetString(858393336)))) & StringTable2.GetString(858472557))
                        End If
                    Next i1
                    ' The closing cell of every row prints 1, including rows whose total is zero.
                    mySTREAM.WriteLine(StringTable2.GetString(858330994) & Str(1) & StringTable2.GetString(858472557))
                    mySTREAM.WriteLine(StringTable2.GetString(858714233))
                Next i
                mySTREAM.WriteLine(StringTable2.GetString(858472173))
                mySTREAM.WriteLine(StringTable2.GetString(858472593))
                mySTREAM.WriteLine(StringTable2.GetString(858472173))

                '/***************************************************************/
                '//computing and sorting matrix columns
                '/****************************************************************/

                mean = 0 '/* matrix mean */
                ReDim fy(npts, npts)
                ' i2 = 7 sets the number of classes; cr and cd get that size, and the cn codes 1
                ' to 7 map to seven fixed strings below.
                i2 = 7
                ReDim cr(i2)
                ReDim cd(i2)
                ReDim cn(npts, npts)
                ' Classification and the block after it are written only when there are at least
                ' three variables.
                If npts >= 3 Then
                    ' The arrays are reference types, so the class codes StandardizeAndClassify
                    ' writes into cn are read directly by the loop below.
                    varianza = ReportBuilder.StandardizeAndClassify(ivett, sum, fy, i2, cr, cd, cn, mean)
                    mySTREAM.WriteLine(StringTable2.GetString(858472173))
                    mySTREAM.WriteLine(StringTable2.GetString(858476168))
                    mySTREAM.WriteLine(StringTable2.GetString(858510537))
                    mySTREAM.WriteLine(StringTable2.GetString(858714496))
                    For i = 1 To npts
                        mySTREAM.WriteLine(StringTable2.GetString(858714508) & ed(i) & StringTable2.GetString(858714523))
                    Next i
                    mySTREAM.WriteLine(StringTable2.GetString(858714233))
                    For i = 1 To npts
                        mySTREAM.WriteLine(StringTable2.GetString(858714508) & ed(i) & StringTable2.GetString(858714523)) '/* name of row arranged streaming  */
                        For i1 = 1 To npts
                            ' Each code 1 to 7 prints its own fixed line; any other code prints
                            ' nothing, so that cell is absent from the row.
                            If cn(i, i1) = 1 Then mySTREAM.WriteLine(StringTable2.GetString(858714122))
                            If cn(i, i1) = 2 Then mySTREAM.WriteLine(StringTable2.GetString(858714319))
                            If cn(i, i1) = 3 Then mySTREAM.WriteLine(StringTable2.GetString(858714256))
                            If cn(i, i1) = 4 Then mySTREAM.WriteLine(StringTable2.GetString(858714965))
                            If cn(i, i1) = 5 Then mySTREAM.WriteLine(StringTable2.GetString(858714910))
                            If cn(i, i1) = 6 Then mySTREAM.WriteLine(StringTable2.GetString(858715043))
                            If cn(i, i1) = 7 Then mySTREAM.WriteLine(StringTable2.GetString(858714724))
                        Next i1
                        mySTREAM.WriteLine(StringTable2.GetString(858714233))
                    Next i
                    mySTREAM.WriteLine(StringTable2.GetString(858472173))
                End If

                If npts >= 3 Then
                    ' A further block of fixed lines follows, also written only when npts is at
                    ' least 3.
                    mySTREAM.WriteLine(StringTable2.GetString(858472173))

                    mySTREAM.WriteLine(StringTable2.GetString(858714670))
                    mySTREAM.WriteLine(StringTable2.GetString(858714640))
                    mySTREAM.WriteLine(StringTable2.GetString(858714640))

                    mySTREAM.WriteLine(StringTable2.GetString(858714863))
                    mySTREAM.WriteLine(StringTable2.GetString(858714863))

                    mySTREAM.WriteLine(StringTable2.GetString(858714863))
                    mySTREAM.WriteLine(StringTable2.GetString(858714863))
                    mySTREAM.WriteLine(StringTable2.GetString(858714863))
                    mySTREAM.WriteLine(StringTable2.GetString(858714863))
                    mySTREAM.WriteLine(StringTable2.GetString(858714863))
                    mySTREAM.WriteLine(StringTable2.GetString(858714827))

                    mySTREAM.WriteLine(StringTable2.GetString(858714795))

                    mySTREAM.WriteLine(StringTable2.GetString(858715501))
                    mySTREAM.WriteLine(StringTable2.GetString(858715447))
                    mySTREAM.WriteLine(StringTable2.GetString(858715641))
                    mySTREAM.WriteLine(StringTable2.GetString(858715523))
                    mySTREAM.WriteLine(StringTable2.GetString(858715205))
                    mySTREAM.WriteLine(StringTable2.GetString(858715151))
                    mySTREAM.WriteLine(StringTable2.GetString(858715350))
                    mySTREAM.WriteLine(StringTable2.GetString(858714233))
                    mySTREAM.WriteLine(StringTable2.GetString(858472173))
                    mySTREAM.WriteLine(StringTable2.GetString(858472593))
                End If

                '/*****  for each cluster   *****/
                If AppState.ekz(11) <> String.Empty Then
                    ' The subset list query again embeds ekz(11) twice.
                    AppState.ProbePath = StringTable2.GetString(858672231) & AppState.ekz(11) & StringTable2.GetString(858672167) & AppState.ekz(11) & StringTable2.GetString(858672141)
                    Dim dt10 As DataTable
                    dt10 = AppState.GetTable(AppState.ProbePath)
                    ' ierr now becomes the subset row count and drives the loop; it must match the
                    ' count from GetCount, which sized terra1, for terra1(i4, ...) and ixr(i4,
                    ' ...) to stay in range.
                    ierr = dt10.Rows.Count
                    For i4 = 1 To ierr
                        mySTREAM.WriteLine(StringTable2.GetString(858472173))
                        ' Each subset heading embeds ekz(11) and the subset's column 1 value.
                        mySTREAM.WriteLine(StringTable2.GetString(857863218) & AppState.ekz(11) & StringTable2.GetString(858392945) & dt10.Rows(i4 - 1).Item(1) & StringTable2.GetString(858395654))
                        mySTREAM.WriteLine(StringTable2.GetString(858479573))
                        mySTREAM.WriteLine(StringTable2.GetString(858476168))
                        mySTREAM.WriteLine(StringTable2.GetString(858510537))
                        mySTREAM.WriteLine(StringTable2.GetString(858714496))
                        For i = 1 To npts
                            mySTREAM.WriteLine(StringTable2.GetString(858714508) & ed(i) & StringTable2.GetString(858714523))
                        Next i
                        mySTREAM.WriteLine(StringTable2.GetString(858714212))
                        mySTREAM.WriteLine(StringTable2.GetString(858714233))
                        ' Row totals restart for each subset.
                        ReDim cluster1(npts)

                        ' ivett is overwritten with this subset's counts so the classification
                        ' below works on subset data; after the last pass ivett holds the last
                        ' subset, while ix1 still holds the overall counts.
                        sum = 0
                        mean = 0
                        For i = 1 To npts
                            For i1 = 1 To npts
                                ivett(i, i1) = terra1(i4, i, i1)
                                sum = sum + ivett(i, i1)
                            Next i1
                        Next i

                        mySTREAM.WriteLine(StringTable2.GetString(858714233))

                        For i = 1 To npts
                            mySTREAM.WriteLine(StringTable2.GetString(858714508) & ed(i) & StringTable2.GetString(858714523))
                            sum1 = 0
                            cluster1(i) = 0
                            For i1 = 1 To npts
                                mySTREAM.WriteLine(StringTable2.GetString(858330994) & Str(terra1(i4, i, i1)) & StringTable2.GetString(858472557))
                                sum1 = sum1 + terra1(i4, i, i1)
                                ' ixr hands each subset's count matrix back to the caller.
                                ixr(i4, i, i1) = terra1(i4, i, i1)
                            Next i1
                            cluster1(i) = sum1
                            mySTREAM.WriteLine(StringTable2.GetString(858330994) & Str(sum1) & StringTable2.GetString(858472557))
                            mySTREAM.WriteLine(StringTable2.GetString(858714233))
                        Next i

                        mySTREAM.WriteLine(StringTable2.GetString(858714233))

                        '/******* rows *******/
                        mySTREAM.WriteLine(StringTable2.GetString(858472593))
                        mySTREAM.WriteLine(StringTable2.GetString(858472173))
                        mySTREAM.WriteLine(StringTable2.GetString(858472173))

                        ' /* rows   */
                        mySTREAM.WriteLine(StringTable2.GetString(857863218) & AppState.ekz(11) & StringTable2.GetString(858392945) & dt10.Rows(i4 - 1).Item(1) & StringTable2.GetString(858395654))
                        mySTREAM.WriteLine(StringTable2.GetString(858479573))
                        mySTREAM.WriteLine(StringTable2.GetString(858476168))
                        mySTREAM.WriteLine(StringTable2.GetString(858510537))
                        mySTREAM.WriteLine(StringTable2.GetString(858714496))
                        For i = 1 To npts
                            mySTREAM.WriteLine(StringTable2.GetString(858714508) & ed(i) & StringTable2.GetString(858714523))
                        Next i
                        mySTREAM.WriteLine(StringTable2.GetString(858714212))
                        mySTREAM.WriteLine(StringTable2.GetString(858714233))

                        mySTREAM.WriteLine(StringTable2.GetString(858714233))
                        For i = 1 To npts
                            mySTREAM.WriteLine(StringTable2.GetString(858714508) & ed(i) & StringTable2.GetString(858714523))
                            For i1 = 1 To npts
                                If cluster1(i) > 0 Then
                                    ' Subset proportions follow the same rule as the overall ones:
                                    ' share of row total, or raw zeros when the total is zero.
                                    mySTREAM.WriteLine(StringTable2.GetString(858330994) & Str(CDbl(Format(terra1(i4, i, i1) / cluster1(i), StringTable2.GetString(858393336)))) & StringTable2.GetString(858472557))
                                Else
                                    mySTREAM.WriteLine(StringTable2.GetString(858330994) & Str(CDbl(Format(terra1(i4, i, i1), StringTable2.GetString(858393336)))) & StringTable2.GetString(858472557))
                                End If
                            Next i1
                            mySTREAM.WriteLine(StringTable2.GetString(858330994) & Str(1) & StringTable2.GetString(858472557))
                            mySTREAM.WriteLine(StringTable2.GetString(858714233))
                        Next i

                        mySTREAM.WriteLine(StringTable2.GetString(858714233))
                        mySTREAM.WriteLine(StringTable2.GetString(858472593))
                        mySTREAM.WriteLine(StringTable2.GetString(858472173))

                        '/* column */

                        mySTREAM.WriteLine(StringTable2.GetString(858714168))
                        ' cn is refilled from this subset's ivett and sum, replacing the codes of
                        ' the previous pass.
                        varianza = ReportBuilder.StandardizeAndClassify(ivett, sum, fy, i2, cr, cd, cn, mean)

                        mySTREAM.WriteLine(StringTable2.GetString(858476168))
                        mySTREAM.WriteLine(StringTable2.GetString(858510537))
                        mySTREAM.WriteLine(StringTable2.GetString(858714496))
                        For i = 1 To npts
                            mySTREAM.WriteLine(StringTable2.GetString(858714508) & ed(i) & StringTable2.GetString(858714523))
                        Next i

                        mySTREAM.WriteLine(StringTable2.GetString(858714233))
                        For i = 1 To npts
                            mySTREAM.WriteLine(StringTable2.GetString(858714508) & ed(i) & StringTable2.GetString(858714523))
                            sum1 = 0
                            For i1 = 1 To npts
                                If cn(i, i1) = 1 Then mySTREAM.WriteLine(StringTable2.GetString(858714122))
                                If cn(i, i1) = 2 Then mySTREAM.WriteLine(StringTable2.GetString(858714319))
                                If cn(i, i1) = 3 Then mySTREAM.WriteLine(StringTable2.GetString(858714256))
                                If cn(i, i1) = 4 Then mySTREAM.WriteLine(StringTable2.GetString(858714965))
                                If cn(i, i1) = 5 Then mySTREAM.WriteLine(StringTable2.GetString(858714910))
                                If cn(i, i1) = 6 Then mySTREAM.WriteLine(StringTable2.GetString(858715043))
                                If cn(i, i1) = 7 Then mySTREAM.WriteLine(StringTable2.GetString(858714724))
                                ' Within the loop, sum1 gathers the row total again but is not
                                ' written.
                                sum1 = sum1 + terra1(i4, i, i1)
                            Next i1
                            mySTREAM.WriteLine(StringTable2.GetString(858714233))
                        Next i

                        mySTREAM.WriteLine(StringTable2.GetString(858472593))
                        mySTREAM.WriteLine(StringTable2.GetString(858472173))
                    Next i4
                End If

                ' Closing fixed lines end the file inside the Using block, before the writer is
                ' disposed.
                mySTREAM.WriteLine(StringTable2.GetString(858472173))
                mySTREAM.WriteLine(StringTable2.GetString(858472173))
                mySTREAM.WriteLine(StringTable2.GetString(858473312))
            End Using

            ' The connection is closed only in this branch, after the file is complete.
            FormHost.Current().GetConnection().Close()
        End If

        AppState.ProbePath = StringTable2.GetString(857863406)
        ' fx now counts dt9 rows, which drive the grouping into ed1.
        dt9 = AppState.GetTable(AppState.ProbePath)
        fx = dt9.Rows.Count
        Dim var As String = String.Empty
        AppState.ProbePath = StringTable2.GetString(857863939)
        Dim dt0 As DataTable = AppState.GetTable(AppState.ProbePath)
        ' With fewer than two rows in dt0, var becomes a sentinel and every dt9 row simply fills
        ' the next ed1 slot with a fixed string.
        If dt0.Rows.Count < 2 Then
            var = StringTable2.GetString(857864173)
        Else
            ' A group key is column 0 plus column 1; with + on Object values, two strings join,
            ' while numeric values would add.
            var = dt9.Rows(0).Item(0) + dt9.Rows(0).Item(1)
        End If
        i1 = 0
        For i = 1 To fx
            If var <> StringTable2.GetString(857864173) Then
                ' Consecutive rows sharing a key append column 2 to the same slot. Keys A, A, B
                ' put rows 1 and 2 into ed1(1), onto whatever it already held, and row 3 into
                ' ed1(2).
                If dt9.Rows(i - 1).Item(0) + dt9.Rows(i - 1).Item(1) = var Then
                    ed1(i1 + 1) = ed1(i1 + 1) + dt9.Rows(i - 1).Item(2)
                Else
                    ' A new key moves to the next slot and starts it with this row's column 2.
                    i1 = i1 + 1
                    ed1(i1 + 1) = dt9.Rows(i - 1).Item(2)
                End If
                var = dt9.Rows(i - 1).Item(0) + dt9.Rows(i - 1).Item(1)
            Else
                i1 = i1 + 1
                ed1(i1) = StringTable2.GetString(857864185)
            End If
        Next i

        AppState.ProbePath = StringTable2.GetString(857864140)
        Dim dt8 As DataTable
        dt8 = AppState.GetTable(AppState.ProbePath)
        ' fx now becomes dt8's row count, which bounds both truncation and ed2.
        fx = dt8.Rows.Count

        For i = 1 To fx
            ' Only ed1 entries up to dt8's row count are cut to 100 characters; later entries keep
            ' their length.
            ed1(i) = Left(ed1(i), 100)
            ' ed2 takes column 1 of dt8, also limited to 100 characters.
            ed2(i) = Left(dt8.Rows(i - 1).Item(1), 100)
        Next i

        ' max and min are returned to the caller as 0.
        max = 0
        min = 0

        ' This property is set to True here, but the If below sets it again, so its final value
        ' equals min_max.
        CallByName(CallByName(e, StringTable2.GetString(857863267), CallType.Get), StringTable2.GetString(858678297), CallType.Let, True)

        max = 0
        min = 0

        If Not min_max Then
            CallByName(CallByName(e, StringTable2.GetString(857863267), CallType.Get), StringTable2.GetString(858678297), CallType.Let, False)
        Else
            CallByName(CallByName(e, StringTable2.GetString(857863267), CallType.Get), StringTable2.GetString(858678297), CallType.Let, True)
        End If

        ' Three further members of e end with this property set to True, False and True in turn.
        CallByName(CallByName(e, StringTable2.GetString(858402524), CallType.Get), StringTable2.GetString(858678297), CallType.Let, True)
        CallByName(CallByName(e, StringTable2.GetString(858399084), CallType.Get), StringTable2.GetString(858678297), CallType.Let, False)
        CallByName(CallByName(e, StringTable2.GetString(858371232), CallType.Get), StringTable2.GetString(858678297), CallType.Let, True)
    End Function

End Module
