' Splits a file into numbered pieces of a fixed size, and runs a chain of steps that take
' DataTables from AppState, build sums per index and hand the results back to AppState. SplitFile
' uses the two FileInfo helpers to get the input's size and bare name, then copies ChunkSize bytes
' at a time into new files, with one shorter file for any remainder. ValidateSetup,
' ComputeWeights, BuildIdfTable and WriteSummary share no state but AppState. AppState.ProbePath
' is overwritten with a new string before each call that receives it, and AppState.Nrec is set to
' zero before each RC or CountRecords call and read afterwards. ValidateSetup calls ComputeWeights
' only when the count from its first RC call is neither 1 nor above 500.
Imports System.IO
Imports System.Math
Imports System.Runtime.CompilerServices

Partial Module DataBootstrap

    ''' <summary>
    ''' Return the file size of a (given) file 
    ''' </summary>
    ''' <param name="filespec">full name of a (given) file</param>
    ''' <returns></returns>
    Public Function GetFileLength(ByVal filespec As String) As Long

        ' FileInfo.Length throws FileNotFoundException when the file does not exist, so callers
        ' get an exception rather than a zero size.
        Dim objInfo As New FileInfo(filespec)
        Dim fileSize As Long = objInfo.Length
        Return fileSize

    End Function
    ''' <summary>
    ''' Return the name of a given file, with extension
    ''' </summary>
    ''' <param name="filespec">full name of a (given) file</param>
    ''' <returns></returns>
    Private Function GetFileName(ByVal filespec As String) As String
        ' FileInfo.Name is only the last part of the path, with its extension and without any
        ' directory; SplitFile uses it as the base name of each chunk file.
        Dim objInfo As New FileInfo(filespec)
        Dim fileName As String = objInfo.Name
        Return fileName
    End Function
    ''' <summary>
    ''' Split large file in sub-files of a given maximum size
    ''' </summary>
    ''' <param name="inputFile">Long file to be split</param>
    ''' <param name="outPutPath">The new sub-files will be saved here</param>
    ''' <param name="ChunkSize">Maximum size of each sub-file</param>
    Public Sub SplitFile(ByRef inputFile As String, ByRef outPutPath As String, ByRef ChunkSize As Integer, ByRef NumberOfChunks As Int16)

        ' Every parameter is ByRef: outPutPath may be replaced below and NumberOfChunks is set
        ' here, and the caller sees both changes.
        Dim inputBuffer() As Byte = New Byte() {}
        Dim inputFileStream As FileStream
        Dim inputBinaryReader As BinaryReader
        Dim outPutFileStream As FileStream
        Dim outPutBinaryWriter As BinaryWriter

        Dim CurrentChunk As Long
        Dim chunkFileName As String
        Dim ErrMessage As String = String.Empty

        Dim InputFileSizeBytes As Long
        Dim FileBaseName As String
        Dim ProgressStep As Double
        Dim ChunkCount As Short
        Dim ante As Short
        Try

            Dim p As String = inputFile
            ' The input is opened before its existence is checked, so a missing file raises an
            ' exception here and is handled by the Catch block, not by the ErrMessage path.
            inputFileStream = New FileStream(inputFile, FileMode.Open)
            inputBinaryReader = New BinaryReader(inputFileStream)
            InputFileSizeBytes = GetFileLength(p)
            FileBaseName = GetFileName(p)
            If Not IO.File.Exists(p) Then ErrMessage = StringTable2.GetString(857799128) + inputFile + StringTable2.GetString(857799076)
            ' A file smaller than ChunkSize is not split. ErrMessage becomes non-empty, no chunk
            ' is written and NumberOfChunks keeps its value.
            If InputFileSizeBytes < ChunkSize Then
                ErrMessage = p & StringTable2.GetString(857799097) & InputFileSizeBytes & StringTable2.GetString(857799050) & ChunkSize & StringTable2.GetString(858397353)
            End If
            If ErrMessage = String.Empty Then
                ' this file is to big, let's split it !
                ChunkCount = CShort(Int(InputFileSizeBytes / ChunkSize))
                ' Int truncates, so only whole chunks are counted here. For example, a 2500-byte
                ' file with ChunkSize 1000 gives 2.5, truncated to 2.
                NumberOfChunks = ChunkCount
                ProgressStep = 100.0 / ChunkCount
                ' This holds the bytes left after the whole chunks. For 2500 bytes and ChunkSize
                ' 1000 it is 2500 - 2*1000 = 500; for exactly 2000 bytes it is 0, and no extra
                ' chunk is written.
                Dim FinalChunkLength As Int64 = InputFileSizeBytes - (CLng(ChunkCount) * ChunkSize)
                ' An empty output path falls back to the input file's parent directory. Because
                ' outPutPath is ByRef, the caller's variable ends up holding that directory.
                If outPutPath = String.Empty Then outPutPath = IO.Directory.GetParent(p).ToString()
                If Not Directory.Exists(outPutPath) Then Directory.CreateDirectory(outPutPath)


                ' work out how many chunk files to make
                inputBinaryReader.BaseStream.Seek(0, SeekOrigin.Begin)
                ' Each pass reads the next ChunkSize bytes in order and writes them to a new file
                ' whose name ends in the chunk number, formatted by the string-table pattern.
                For ante = 1 To ChunkCount
                    chunkFileName = outPutPath & StringTable2.GetString(858364798) & FileBaseName & StringTable2.GetString(858393109) & Format(ante, StringTable2.GetString(858265709))
                    ' The buffer is re-created at full chunk size on every pass, and the whole
                    ' buffer is written, so each full chunk file is exactly ChunkSize bytes.
                    ReDim inputBuffer(0 To (ChunkSize - 1))
                    inputBinaryReader.Read(inputBuffer, 0, ChunkSize)
                    CurrentChunk = inputBinaryReader.BaseStream.Seek(0, SeekOrigin.Current)
                    ' A chunk file left from an earlier run is deleted before it is re-created, so
                    ' stale data is never mixed in.
                    If System.IO.File.Exists(chunkFileName) Then System.IO.File.Delete(chunkFileName)
                    outPutFileStream = New FileStream(chunkFileName, FileMode.Create)
                    outPutBinaryWriter = New BinaryWriter(outPutFileStream)
                    outPutBinaryWriter.Write(inputBuffer)
                    outPutFileStream.Flush()
                    outPutBinaryWriter.Close()
                    outPutFileStream.Close()
                Next
                ' When the loop ends, ante equals ChunkCount + 1, so the remainder file takes the
                ' next number. In the 2500-byte example, files 1 and 2 hold 1000 bytes each, file
                ' 3 holds 500 bytes, and NumberOfChunks ends at 3.
                If FinalChunkLength > 0 Then
                    NumberOfChunks += 1
                    chunkFileName = outPutPath & StringTable2.GetString(858364798) & FileBaseName & StringTable2.GetString(858393109) & Format(ante, StringTable2.GetString(858265709))
                    ReDim inputBuffer(0 To (FinalChunkLength - 1))
                    inputBinaryReader.Read(inputBuffer, 0, FinalChunkLength)
                    If File.Exists(chunkFileName) Then File.Delete(chunkFileName)
                    outPutFileStream = New FileStream(chunkFileName, FileMode.Create)
                    outPutBinaryWriter = New BinaryWriter(outPutFileStream)
                    outPutBinaryWriter.Write(inputBuffer)
                    outPutFileStream.Flush()
                    outPutBinaryWriter.Close()
                    outPutFileStream.Close()
                End If
                inputFileStream.Close()
                inputBinaryReader.Close()
            End If

        Catch exx As Exception
            ' Any exception is shown in a message box and the Sub returns, but the Finally block
            ' still runs first and closes whatever streams are open.
            MsgBox(exx.ToString) : Exit Sub
        Finally
            ' Closing here covers the exception path as well, where the explicit Close calls in
            ' the Try block were skipped.
            If outPutFileStream IsNot Nothing Then outPutFileStream.Close()
            If inputFileStream IsNot Nothing Then inputFileStream.Close()
            outPutBinaryWriter = Nothing
            outPutFileStream = Nothing
            inputBinaryReader = Nothing
            inputFileStream = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' ValidateSetup sends fixed string-table messages through AppState and branches on the record
    ''' count from AppState.RC. It always ends with the progress steps, the corpus path check and
    ''' the closing messages, whichever branch runs.
    ''' </summary>
    Public Sub ValidateSetup()
        Dim Msg As String = StringTable2.GetString(857798767)
        AppState.WR(Msg)
        Msg = StringTable2.GetString(857798776)
        AppState.WR(Msg)

        AppState.ProbePath = StringTable2.GetString(858659946)
        AppState.Nrec = 0
        AppState.RC(AppState.ProbePath, AppState.Nrec)
        ' A count of exactly 1, or a count above 500, takes this branch and skips ComputeWeights.
        ' VB Or evaluates both comparisons.
        If AppState.Nrec = 1 Or AppState.Nrec > 500 Then
            AppState.ProbePath = StringTable2.GetString(858457804) & AppState.TotRighe & StringTable2.GetString(857798742) & AppState.TotColonne & StringTable2.GetString(857798845)
            AppState.WL(AppState.ProbePath)
            ' The row total minus 20 is inserted as a number into the text built on the line after
            ' next.
            Dim funct As Integer = AppState.TotRighe - 20
            AppState.ProbePath = StringTable2.GetString(857799484)
            AppState.WL(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(857799672) & funct & StringTable2.GetString(858440087)
            AppState.WL(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(857799554)
            AppState.WL(AppState.ProbePath)
            Msg = StringTable2.GetString(857799169)
            AppState.WR(Msg)
        Else
            ' Only this branch calls ComputeWeights, and it advances the progress bar once before
            ' doing so.
            AppState.AdvanceProgressBar()
            ComputeWeights()
        End If
        AppState.AdvanceProgressBar()
        AppState.ProbePath = StringTable2.GetString(857799184)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857799374)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857799356)
        AppState.WL(AppState.ProbePath)
        AppState.AdvanceProgressBar()
        Msg = StringTable2.GetString(858428890)
        ' The Boolean result decides whether the three extra WL calls below are made; the rest of
        ' the method runs either way.
        Dim VFC As Boolean = AppState.VerificaPathFileCorpus(Msg)

        If VFC = False Then
            AppState.ProbePath = StringTable2.GetString(857800042)
            AppState.WL(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(857799955)
            AppState.WL(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(857800153)
            AppState.WL(AppState.ProbePath)
        End If

        AppState.ProbePath = StringTable2.GetString(858550688) & AppState.TotColonne & StringTable2.GetString(858550290)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857800089)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(858555813)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857799715)
        AppState.WL(AppState.ProbePath)

    End Sub
    ''' <summary>
    ''' These flags keep the JIT from inlining or optimizing ComputeWeights, so it runs as its own
    ''' unoptimized stack frame.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)>
    Public Sub ComputeWeights()

        AppState.ProbePath = StringTable2.GetString(857799841) & AppState.TotColonne & StringTable2.GetString(857800620)
        ' Column 1 of this table is used as an array index, and columns 2 and 3 as numbers. Using
        ' Object items this way relies on late binding.
        Dim DT As DataTable = AppState.Scri(AppState.ProbePath)
        Dim nrorw As Int64 = DT.Rows.Count()
        AppState.ProbePath = StringTable2.GetString(858659946)
        AppState.Nrec = 0
        AppState.RC(AppState.ProbePath, AppState.Nrec)
        ' The count from RC becomes coltot, the divisor for every expected value below.
        Dim coltot As Int64 = AppState.Nrec
        AppState.ProbePath = StringTable2.GetString(857800410) & AppState.TotColonne & StringTable2.GetString(857797093)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857796686)
        AppState.ProbeLength = 0
        AppState.RN(AppState.ProbePath, AppState.ProbeLength)
        Dim nNcol As Int64 = AppState.ProbeLength
        ' VB array bounds are upper bounds, so both arrays have nNcol + 1 slots. Every index in
        ' column 1 must lie between 0 and nNcol.
        Dim sumdf() As Double = New Double(nNcol) {}
        Dim countdoc() As Single = New Single(nNcol) {}
        For j As Int64 = 0 To nrorw - 1
            ' Each row adds a term (O - E)^2 / E to its index, with O the column-2 value and E the
            ' column-3 value divided by coltot, the shape of a Pearson chi-square term. countdoc
            ' counts the rows seen for each index.
            sumdf(DT.Rows(j).Item(1)) += (DT.Rows(j).Item(2) - DT.Rows(j).Item(3) / coltot) ^ 2 / (DT.Rows(j).Item(3) / coltot)
            countdoc(DT.Rows(j).Item(1)) += 1
        Next
        ' A row with O = 0 would add (0 - E)^2 / E = E. This second pass adds E once for each of
        ' the coltot positions an index has no row for, treating them as zeros.
        For j As Int64 = 0 To nrorw - 1
            If countdoc(DT.Rows(j).Item(1)) > 0 And countdoc(DT.Rows(j).Item(1)) < coltot Then
                ' The loop stops at i = coltot, so it adds E exactly coltot - countdoc times. For
                ' coltot 5, two rows for an index and a column-3 value of 10, E = 2, and 2 is
                ' added three times, for 6.
                For i As Integer = CInt(countdoc(DT.Rows(j).Item(1))) To coltot
                    If i = coltot Then Exit For
                    sumdf(DT.Rows(j).Item(1)) += DT.Rows(j).Item(3) / coltot
                Next
                ' Setting the count to coltot marks the index as done, so later rows with the same
                ' index fail the test and add nothing. E therefore comes from the first row found
                ' for each index.
                countdoc(DT.Rows(j).Item(1)) = coltot
            End If
        Next
        AppState.AdvanceProgressBar()
        AppState.ProbePath = StringTable2.GetString(857796840)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857796827)
        Dim dtt As DataTable
        dtt = AppState.Scri(AppState.ProbePath)
        For k As Int32 = 0 To dtt.Rows.Count() - 1
            ' Column 2 of each returned row is overwritten with the sum for the index in its
            ' column 1, before the table is passed to the Scri overload that takes a DataTable.
            dtt.Rows(k).Item(2) = sumdf(dtt.Rows(k).Item(1))
        Next
        AppState.ProbePath = StringTable2.GetString(857797463)
        AppState.WL(AppState.ProbePath)
        Dim te As String = StringTable2.GetString(857797431)
        AppState.Scri(dtt, te)
        AppState.ProbePath = StringTable2.GetString(857797387)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857797220)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857800153)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857797164)
        AppState.Nrec = 0
        AppState.RC(AppState.ProbePath, AppState.Nrec)
        Dim XExc As Int32 = AppState.Nrec
        ' With fewer than 10 records, a message is shown and End stops the whole program at once,
        ' so none of the later steps run.
        If XExc < 10 Then
            MsgBox(AppState.Messages(515) + StringTable2.GetString(858391109) + AppState.Messages(1239))
            End
        End If
        AppState.ProbePath = StringTable2.GetString(858457804) & AppState.TotRighe & StringTable2.GetString(857797141)
        AppState.WL(AppState.ProbePath)
        Dim Msg As String = StringTable2.GetString(857797431)
        AppState.WR(Msg)
        AppState.AdvanceProgressBar()
        AppState.ProbePath = StringTable2.GetString(857797959)
        AppState.WL(AppState.ProbePath)
        Dim funct As Integer = AppState.TotRighe - 20
        AppState.ProbePath = StringTable2.GetString(857798116)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857798058) & funct & StringTable2.GetString(858440087)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857797698)
        AppState.WL(AppState.ProbePath)
        Msg = StringTable2.GetString(857797769)
        AppState.WR(Msg)
        Msg = StringTable2.GetString(857797785)
        AppState.WR(Msg)
        Msg = StringTable2.GetString(857798510)
        AppState.WR(Msg)
        Msg = StringTable2.GetString(857798466)
        AppState.WR(Msg)

    End Sub
    ''' <summary>
    ''' BuildIdfTable weights each row's column-2 value by the log of a total count over the number
    ''' of rows sharing its index, sums these per index, and passes the non-zero sums to
    ''' AppState.Scri as a new two-column table.
    ''' </summary>
    Public Sub BuildIdfTable()
        AppState.ProbePath = StringTable2.GetString(857798487) & AppState.TotColonne & StringTable2.GetString(857798227)
        Dim DT As DataTable = AppState.Scri(AppState.ProbePath)
        Dim nrorw As Integer = DT.Rows.Count()
        AppState.ProbePath = StringTable2.GetString(857798340)
        AppState.Nrec = 0
        AppState.CountRecords(AppState.ProbePath, AppState.Nrec)
        Dim coltot As Integer = AppState.Nrec
        ' The array is sized from the CountRecords result, so every index in column 1 must be
        ' between 0 and coltot.
        Dim countword() As Integer = New Integer(coltot) {}
        For j As Integer = 0 To nrorw - 1
            ' countword holds how many rows carry each index. It is filled completely before the
            ' weighting loop, which needs the final counts.
            countword(DT.Rows(j).Item(1)) += 1
        Next
        AppState.ProbePath = StringTable2.GetString(858659946)
        AppState.Nrec = 0
        AppState.RC(AppState.ProbePath, AppState.Nrec)
        Dim docctot As Integer = AppState.Nrec
        Dim snidf() As Double = New Double(coltot) {}
        For j As Integer = 0 To nrorw - 1
            ' Log is the natural logarithm. For docctot 100 and an index found in 4 rows, Log(25)
            ' ≈ 3.219, and column-2 values 1, 1, 1 and 1 sum to about 12.88. The divisor is never
            ' zero, because every index reached here was counted above.
            snidf(DT.Rows(j).Item(1)) += DT.Rows(j).Item(2) * Log(docctot / countword(DT.Rows(j).Item(1)))
        Next
        AppState.ProbePath = StringTable2.GetString(857798292)
        AppState.WL(AppState.ProbePath)
        Dim DTSIDF As New DataTable
        DTSIDF.Columns.Add(StringTable2.GetString(858551580))
        DTSIDF.Columns.Add(StringTable2.GetString(857803085))
        For i As Integer = 1 To coltot
            ' Only indexes 1 to coltot are considered, so slot 0 is never written. Zero sums are
            ' dropped, including any index found in docctot rows, where Log(1) = 0.
            If snidf(i) <> 0 Then
                Dim dr As DataRow
                dr = DTSIDF.NewRow
                dr(StringTable2.GetString(858551580)) = i
                dr(StringTable2.GetString(857803085)) = snidf(i)
                DTSIDF.Rows.Add(dr)
            End If
        Next
        Dim Tes As String = StringTable2.GetString(857803097)

        ' The new table reaches AppState only through this call, by the Scri overload that takes a
        ' DataTable and a string from the string table.
        AppState.Scri(DTSIDF, Tes)
        AppState.ProbePath = StringTable2.GetString(857803048)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857797220)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857800153)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857802829)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(858457804) & AppState.TotRighe & StringTable2.GetString(857803569)
        AppState.WL(AppState.ProbePath)
        Dim Msg As String = StringTable2.GetString(857797431)
        AppState.WR(Msg)
        AppState.ProbePath = StringTable2.GetString(857797959)
        AppState.WL(AppState.ProbePath)
        Dim funct As Integer = AppState.TotRighe - 20
        AppState.ProbePath = StringTable2.GetString(857798116)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857798058) & funct & StringTable2.GetString(858440087)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857797698)
        AppState.WL(AppState.ProbePath)
        Msg = StringTable2.GetString(857797769)
        AppState.WR(Msg)
        Msg = StringTable2.GetString(857797785)
        AppState.WR(Msg)
        Msg = StringTable2.GetString(857798510)
        AppState.WR(Msg)
        Msg = StringTable2.GetString(857798466)
        AppState.WR(Msg)
        Msg = StringTable2.GetString(857803097)
        AppState.WR(Msg)
        AppState.AdvanceProgressBar()
        AppState.ProbePath = StringTable2.GetString(857799184)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857799374)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857799356)
        AppState.WL(AppState.ProbePath)
        AppState.AdvanceProgressBar()
        ' flagcoll is cleared here, after the Scri call and the progress steps.
        AppState.flagcoll = False
        AppState.ProbePath = StringTable2.GetString(858550688) & AppState.TotColonne & StringTable2.GetString(858550290)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857800089)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(858555813)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857799715)
        AppState.WL(AppState.ProbePath)

    End Sub
    ''' <summary>
    ''' WriteSummary sends a fixed series of string-table texts through WR and WL and advances the
    ''' progress bar five times. The only branch is on ElabCharts.
    ''' </summary>
    Public Sub WriteSummary()
        Dim pat As String = AppState.AnalisiCorrentePathFile
        Dim pati As String = AppState.ResultText

        Dim Lin As String = StringTable2.GetString(857764626)
        AppState.WR(Lin)
        AppState.ProbePath = StringTable2.GetString(857764838)
        AppState.WL(AppState.ProbePath)
        ' When ElabCharts is False, one text is sent; otherwise four others are sent in its place.
        ' The texts after End If are the same in both cases.
        If Not AppState.ElabCharts Then
            AppState.ProbePath = StringTable2.GetString(857764438)
            AppState.WL(AppState.ProbePath)
        Else
            AppState.ProbePath = StringTable2.GetString(857764591)
            AppState.WL(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(857764542)
            AppState.WL(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(857765206)
            AppState.WL(AppState.ProbePath)
            AppState.ProbePath = StringTable2.GetString(857765149)
            AppState.WL(AppState.ProbePath)

        End If
        AppState.ProbePath = StringTable2.GetString(857765326)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857765304)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857764909)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857803694)
        AppState.WL(AppState.ProbePath)
        ' From here, the progress bar advances once after each one or two WL calls, ending with a
        ' final advance.
        AppState.AdvanceProgressBar()
        AppState.ProbePath = StringTable2.GetString(857803424)
        AppState.WL(AppState.ProbePath)
        AppState.AdvanceProgressBar()
        AppState.ProbePath = StringTable2.GetString(857804230)
        AppState.WL(AppState.ProbePath)
        AppState.ProbePath = StringTable2.GetString(857804028)
        AppState.WL(AppState.ProbePath)
        AppState.AdvanceProgressBar()
        AppState.ProbePath = StringTable2.GetString(857804776)
        AppState.WL(AppState.ProbePath)
        AppState.AdvanceProgressBar()
        AppState.ProbePath = StringTable2.GetString(857804309)
        AppState.WL(AppState.ProbePath)
        AppState.AdvanceProgressBar()
    End Sub
End Module
