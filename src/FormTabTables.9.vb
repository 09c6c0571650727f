' Handles a button click that exports a report for the number picked in Combo1 to a file the user
' names, then opens that file with the program associated with it. The work runs in one of two
' closely parallel branches chosen by AppState._isLocked, and both show the progress form
' FormHost.glu.gnt, build a seven-column table from query results and pass it to AppState.ern,
' prepare class tables when ReadMode is not 45, and write lines of looked-up text mixed with cells
' from DataTables returned by AppState.glf. Queries travel through the shared field
' AppState.ProbePath and counts come back through AppState.ProbeLength, so every call must come
' after the assignment of its own path and the reset of the length. The first branch gates its
' tables on a value of at least 3.84 and, when eme is 5, adds a per-class section where matched
' terms in each document's text are wrapped in markers.
Imports GalleFen.ModEnum

Imports System.IO
Imports System.Drawing.Printing
Imports System.Reflection

Partial Public Class FormTabTables
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both branches follow the same order: set up and show the progress form, ask for a file name,
    ''' call ers with that name, rebuild the working tables, write the report body, then close the
    ''' progress form and launch the saved file. A cancelled dialog closes the progress form and
    ''' leaves through Exit Sub before any file work starts.
    ''' </summary>
    Private Sub ExportReport(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHTML.Click
        ' The whole export is skipped, with no progress form and no dialog, unless element 12 of
        ' AppState.ekz equals this looked-up string under a plain <> comparison.
        If AppState.ekz(12) <> StringLookup.awk(858380341) Then
            Exit Sub
        End If

        ' Val reads the leading number in the combo text and gives 0 when the text has none; for
        ' example "7" gives 7 and an empty box gives 0, and this value becomes the single number
        ' every loop below works on.
        Dim ParoleOggetto As Short = Val(Combo1.Text)
        Dim typeOk As Short = 0
        ' typeOk only matters at the document section of the first branch, where a value of 1
        ' makes each document line start with a prefix and the row key.
        If AppState.gle(StringLookup.awk(858468364)) = True Then
            typeOk = 1
        End If

        Dim IndiceTesto, nFileTesto, MyString As String
        Dim NS As Integer
        Dim NSTesto As Object
        Dim Suffisso As Object
        Dim IndiceRicerc As Object
        Dim NumeroTesto, NumClassi, NumCasi, NumCasi2, FlagCasi, NumParole, NumLista, Contatore As Integer
        Dim ValoreSoglia As Object
        Dim HasClassi As Short
        Dim IndiceColonna As String
        Dim NumRighe, NumRighe2, I, J As Integer
        Dim RigaDoc, NumDoc, NumCooc, K, Posizione As Integer
        Dim ValoreRiga, ValoreCampo, ValoreQuery As Object
        Dim Testo, Documenti, Prefisso As String

        ' The first branch handles the case where _isLocked is False and writes the fuller report,
        ' including the threshold checks and the optional per-class document section; the second
        ' branch writes a shorter report whose default file name is based on ClusterCount.
        If AppState._isLocked = False Then
            ' The wait cursor is set here and put back to the default only after the writer block
            ' ends.
            Cursor.Current = Cursors.WaitCursor
            FormHost.glu.gnt.Text = AppState.Messages(1055)
            FormHost.glu.gnt().HeaderLabel.Text = AppState.Messages(422)
            FormHost.glu.gnt().MessageLabel.Text = UCase(AppState.Messages(219))
            FormHost.glu.gnt().HeaderLabel.Visible = True
            FormHost.glu.gnt().MessageLabel.Visible = True
            ' Only the header, the message and the progress indicator stay visible; the info
            ' label, the three options and the OK button are hidden so the form cannot take input
            ' while the export runs.
            FormHost.glu.gnt().InfoLabel.Visible = False
            FormHost.glu.gnt().FirstOption.Visible = False
            FormHost.glu.gnt().SecondOption.Visible = False
            FormHost.glu.gnt().ThirdOption.Visible = False
            FormHost.glu.gnt().OkButton.Visible = False
            FormHost.glu.gnt().ProgressIndicator.Visible = True

            ' Refresh right after Show forces the form to paint now, since the export runs on the
            ' UI thread and the form would otherwise stay unpainted until the handler returns.
            FormHost.glu.gnt.Show()
            FormHost.glu.gnt.Refresh()

            Dim myFileName1 As String = AppState.ProfileName
            IndiceTesto = AppState.ProfileName
            ' The suggested name is the profile name, a looked-up piece, the selected number and
            ' another piece; Str gives " 7" for 7, and Trim removes the leading space so the name
            ' holds "7".
            nFileTesto = myFileName1 + StringLookup.awk(858682463) + Trim(Str(ParoleOggetto)) + StringLookup.awk(858478742)

            MyString = nFileTesto
            ' The second assignment replaces the first, so the dialog is offered nTileTesto
            ' followed by one more looked-up piece.
            MyString = nFileTesto + StringLookup.awk(858471576)

            Dim saveFileDialog1 As New SaveFileDialog()

            saveFileDialog1.FileName = MyString
            saveFileDialog1.Filter = StringLookup.awk(858468505)
            saveFileDialog1.Title = StringLookup.awk(858469232)
            ' The dialog opens in AppState.DefaultExportFolder, with its filter and title taken
            ' from looked-up strings.
            saveFileDialog1.InitialDirectory = AppState.DefaultExportFolder

            ' Or evaluates both tests; a cancelled dialog or a blank file name closes the progress
            ' form and ends the handler with nothing written.
            If saveFileDialog1.ShowDialog <> DialogResult.OK Or saveFileDialog1.FileName = String.Empty Then
                FormHost.glu.gnt.Close()
                Exit Sub
            End If

            Dim sNomeFile As String = saveFileDialog1.FileName
            Call AppState.ers(sNomeFile)

            ' The second argument True opens the file for appending, after ers has removed an
            ' existing one. Using disposes the writer
            ' even if an exception is thrown.
            Using outputFile As New StreamWriter(saveFileDialog1.FileName, True)

                ' ProbePath is set before erv because erv is passed that shared field; the same
                ' assign-then-call pattern repeats for every query below.
                AppState.erw(StringLookup.awk(858307435))
                AppState.ProbePath = StringLookup.awk(858377942)
                Call AppState.erv(AppState.ProbePath)

                ' Seven columns, named by looked-up strings; each row takes a constant label, a
                ' constant second value, four cells from the query result and a ratio computed
                ' from two of them.
                Dim Elenco_Parole As New System.Data.DataTable
                Elenco_Parole.Columns.Add(StringLookup.awk(858327829))
                Elenco_Parole.Columns.Add(StringLookup.awk(858374437))
                Elenco_Parole.Columns.Add(StringLookup.awk(858444171))
                Elenco_Parole.Columns.Add(StringLookup.awk(858328033))
                Elenco_Parole.Columns.Add(StringLookup.awk(858328041))
                Elenco_Parole.Columns.Add(StringLookup.awk(858284688))
                Elenco_Parole.Columns.Add(StringLookup.awk(858261368))

                ' The loop bounds are equal, so the body runs exactly once, with NS equal to the
                ' selected number.
                For NS = ParoleOggetto To ParoleOggetto
                    NSTesto = Trim(Str(NS))
                    ' The trimmed number is embedded four times in the query text, so every part
                    ' of the query refers to the same number.
                    AppState.ProbePath = StringLookup.awk(858374451) + NSTesto + StringLookup.awk(858374632) + NSTesto + StringLookup.awk(858374615) + NSTesto + StringLookup.awk(858374157) + NSTesto + StringLookup.awk(858465387)
                    ' Each row read from this table must have at least four columns, because
                    ' columns 0 through 3 are copied below.
                    Dim ListaTesti_DataTable As System.Data.DataTable = AppState.glf(AppState.ProbePath)

                    Dim RowNew As DataRow
                    For _rowIndex = 0 To ListaTesti_DataTable.Rows.Count - 1
                        RowNew = Elenco_Parole.NewRow

                        ' NSTesto is an Object holding the trimmed text, so this is a late-bound
                        ' numeric comparison with 10; for example "3" takes the first prefix and
                        ' "12" takes the second.
                        If NSTesto < 10 Then
                            RowNew(StringLookup.awk(858327829)) = StringLookup.awk(858374393) + String.Format(StringLookup.awk(858328414), NSTesto)
                        Else
                            RowNew(StringLookup.awk(858327829)) = StringLookup.awk(858287121) + String.Format(StringLookup.awk(858328414), NSTesto)
                        End If
                        ' The second column gets the same looked-up value on every row.
                        RowNew(StringLookup.awk(858374437)) = StringLookup.awk(858293968)
                        RowNew(StringLookup.awk(858444171)) = ListaTesti_DataTable.Rows(_rowIndex)(0)
                        RowNew(StringLookup.awk(858328033)) = ListaTesti_DataTable.Rows(_rowIndex)(1)
                        RowNew(StringLookup.awk(858328041)) = ListaTesti_DataTable.Rows(_rowIndex)(2)
                        RowNew(StringLookup.awk(858284688)) = ListaTesti_DataTable.Rows(_rowIndex)(3)
                        ' The last column is the third source cell divided by the fourth; for
                        ' example 6 and 3 give 2.
                        RowNew(StringLookup.awk(858261368)) = ListaTesti_DataTable.Rows(_rowIndex)(2) / ListaTesti_DataTable.Rows(_rowIndex)(3)

                        Elenco_Parole.Rows.Add(RowNew)
                    Next
                Next

                Dim MServ As String = StringLookup.awk(858307435)
                ' The finished table is handed to ern together with the same looked-up name that
                ' erw received at the start of this block.
                AppState.ern(Elenco_Parole, MServ)

                AppState.ProbePath = StringLookup.awk(858681642)
                AppState.erv(AppState.ProbePath)

                AppState.ProbePath = StringLookup.awk(858681825)
                Call AppState.erv(AppState.ProbePath)

                ' ReadMode 45 skips the whole class-table step, including the counts taken with
                ' CountRows, so NumCasi and FlagCasi keep their default of 0.
                If AppState.ReadMode <> 45 Then
                    AppState.erw(StringLookup.awk(858492177))
                    AppState.ProbePath = StringLookup.awk(858681383)
                    Call AppState.erv(AppState.ProbePath)

                    ' Two columns are used: a class label built from a fixed piece and the padded
                    ' class number, and a value read through eru for that class.
                    Dim TabellaClassi As New System.Data.DataTable
                    TabellaClassi.Columns.Add(StringLookup.awk(858394088))
                    TabellaClassi.Columns.Add(StringLookup.awk(858681589))

                    Dim RowClasse As DataRow
                    Dim EtichettaClasse As String
                    ' One row is added per class from 1 to ClusterCount. When ClusterCount is 0, the table stays
                    ' empty. Numbers below 10 get a prefix so one-digit and two-digit class
                    ' numbers are built alike; for example, 3 gets the prefix and 12 does not.
                    For _rowIndex = 1 To AppState.ClusterCount
                        RowClasse = TabellaClassi.NewRow
                        If _rowIndex < 10 Then
                            Suffisso = StringLookup.awk(858418117) + Format(Trim(Str(_rowIndex)))
                        Else
                            Suffisso = Format(Trim(Str(_rowIndex)))
                        End If
                        RowClasse(StringLookup.awk(858394088)) = StringLookup.awk(858482030) & Suffisso
                        AppState.ProbePath = StringLookup.awk(858681544) + Suffisso + StringLookup.awk(858392976)
                        ' EtichettaClasse is emptied before each eru call, so the row holds
                        ' whatever eru leaves for this class and nothing carries over from the
                        ' previous class.
                        EtichettaClasse = ""
                        AppState.eru(AppState.ProbePath, EtichettaClasse)
                        RowClasse(StringLookup.awk(858681589)) = EtichettaClasse
                        TabellaClassi.Rows.Add(RowClasse)
                    Next

                    Dim NomeTabellaClassi As String = StringLookup.awk(858492177)
                    ' The class table is passed to ern under the same looked-up name that erw
                    ' received at the start of this block.
                    AppState.ern(TabellaClassi, NomeTabellaClassi)

                    AppState.ProbePath = StringLookup.awk(858489957)
                    AppState.ProbeLength = 0
                    AppState.erq(AppState.ProbePath, AppState.ProbeLength)
                    ' ProbeLength is reset to 0 before erq, so NumClassi is 0 unless erq sets it.
                    NumClassi = AppState.ProbeLength

                    ' When erq reports fewer classes than ClusterCount, the table is rebuilt from
                    ' a second query form; for example with ClusterCount 5 and NumClassi 3 the
                    ' rebuild runs, and with 5 and 5 it does not.
                    If NumClassi < AppState.ClusterCount Then
                        AppState.erw(StringLookup.awk(858492177))
                        AppState.ProbePath = StringLookup.awk(858681383)
                        Call AppState.erv(AppState.ProbePath)

                        Dim TabellaClassi2 As New System.Data.DataTable
                        TabellaClassi2.Columns.Add(StringLookup.awk(858394088))
                        TabellaClassi2.Columns.Add(StringLookup.awk(858681589))

                        Dim RowClasse2 As DataRow
                        Dim EtichettaClasse2 As String
                        For _rowIndex = 1 To AppState.ClusterCount
                            RowClasse2 = TabellaClassi2.NewRow
                            If _rowIndex < 10 Then
                                Suffisso = StringLookup.awk(858418117) + Format(Trim(Str(_rowIndex)))
                            Else
                                Suffisso = Format(Trim(Str(_rowIndex)))
                            End If
                            RowClasse2(StringLookup.awk(858394088)) = StringLookup.awk(858482030) & Suffisso
                            ' This path differs from the one in the first loop only in its leading
                            ' looked-up piece; the suffix and the closing piece are the same.
                            AppState.ProbePath = StringLookup.awk(858682337) + Suffisso + StringLookup.awk(858392976)
                            EtichettaClasse2 = ""
                            AppState.eru(AppState.ProbePath, EtichettaClasse2)
                            RowClasse2(StringLookup.awk(858681589)) = EtichettaClasse2
                            TabellaClassi2.Rows.Add(RowClasse2)
                        Next

                        ' The rebuilt table goes to ern under the same name as the first attempt.
                        AppState.ern(TabellaClassi2, NomeTabellaClassi)
                    End If

                    AppState.ProbePath = StringLookup.awk(858681938)
                    AppState.ProbeLength = 0
                    AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                    NumCasi = AppState.ProbeLength
                    ' The second count is taken only when the first is positive, and FlagCasi
                    ' records that it was taken.
                    If NumCasi > 0 Then
                        AppState.ProbePath = StringLookup.awk(858683430)
                        AppState.ProbeLength = 0
                        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                        NumCasi2 = AppState.ProbeLength
                        FlagCasi = 1
                    End If
                End If

                AppState.ProbePath = StringLookup.awk(858682039)
                AppState.erv(AppState.ProbePath)

                AppState.ProbePath = StringLookup.awk(858496420)
                AppState.ProbeLength = 0
                AppState.erq(AppState.ProbePath, AppState.ProbeLength)
                NumParole = AppState.ProbeLength

                ' ClusterCount is placed four times in this query, and the row count of the result
                ' becomes NumLista.
                AppState.ProbePath = StringLookup.awk(858682652) + Trim(Str(AppState.ClusterCount)) + StringLookup.awk(858682818) + Trim(Str(AppState.ClusterCount)) + StringLookup.awk(858682785) + Trim(Str(AppState.ClusterCount)) + StringLookup.awk(858682814) + Trim(Str(AppState.ClusterCount)) + ""
                Dim TabellaCSV As System.Data.DataTable = AppState.glf(AppState.ProbePath)
                NumLista = TabellaCSV.Rows.Count

                AppState.ProbePath = StringLookup.awk(858506473)
                Contatore = 0
                AppState.erq(AppState.ProbePath, Contatore)

                ' As with NS above, this loop runs once, for the selected number.
                For _rowIndex = ParoleOggetto To ParoleOggetto
                    NumeroTesto = _rowIndex
                    AppState.ProbePath = StringLookup.awk(858683049) + CStr(NumeroTesto) + StringLookup.awk(858440087)
                    AppState.ProbeLength = 0
                    ' ProbeLength is reset before erp so the value tested against 3.84 below comes
                    ' from erp and not from an earlier call.
                    AppState.erp(AppState.ProbePath, AppState.ProbeLength)
                    ValoreSoglia = AppState.ProbeLength

                    HasClassi = 0
                    ' The class lookup runs only when gle reports the table name used for the
                    ' class table above.
                    If AppState.gle(StringLookup.awk(858492177)) Then
                        HasClassi = 1
                    End If

                    If HasClassi = 1 Then
                        AppState.ProbePath = StringLookup.awk(858683430)
                        Dim TabellaClassiEstratte As System.Data.DataTable = AppState.glf(AppState.ProbePath)
                        ' The caption of the first column decides which of two query forms is used
                        ' next, since the padded suffix is placed differently in each.
                        IndiceColonna = TabellaClassiEstratte.Columns(0).Caption

                        If _rowIndex < 10 Then
                            Suffisso = StringLookup.awk(858418117) + Format(Trim(Str(_rowIndex)))
                        Else
                            Suffisso = Format(Trim(Str(_rowIndex)))
                        End If

                        If IndiceColonna = StringLookup.awk(858394088) Then
                            AppState.ProbePath = StringLookup.awk(858687813) + Suffisso + StringLookup.awk(858687970)
                        Else
                            AppState.ProbePath = StringLookup.awk(858687943) + Suffisso + StringLookup.awk(858392824)
                        End If

                        Dim TabellaFiltrata As System.Data.DataTable = AppState.glf(AppState.ProbePath)
                        Dim IndRicerca As Long = TabellaFiltrata.Rows.Count - 1
                        ' The second cell of the last row is taken, so the query is expected to
                        ' return at least one row; Count minus 1 is the index of that row.
                        IndiceRicerc = TabellaFiltrata.Rows(IndRicerca)(1)
                    End If

                    ' These header lines are written whatever the threshold result is, so each
                    ' number always gets its title line.
                    outputFile.WriteLine(StringLookup.awk(858472292))
                    outputFile.WriteLine(StringLookup.awk(858617506))
                    outputFile.WriteLine(StringLookup.awk(858472173))
                    ' Str gives the number a leading space, and a public static member of
                    ' Microsoft.VisualBasic.Strings, named by a looked-up string, is invoked on
                    ' IndiceRicerc by reflection; when no class lookup ran, IndiceRicerc is still
                    ' Nothing from its declaration.
                    outputFile.WriteLine(StringLookup.awk(858687901) + Str(_rowIndex) + StringLookup.awk(858687562) & GetType(Strings).InvokeMember(StringLookup.awk(858401983), BindingFlags.InvokeMethod Or BindingFlags.Public Or BindingFlags.Static, Nothing, Nothing, New Object() {IndiceRicerc}) & StringLookup.awk(858687529))
                    outputFile.WriteLine(StringLookup.awk(858479573))

                    ' The two tables are written only when the value from erp is at least 3.84;
                    ' for example 3.84 passes and 3.83 does not, and a lower value writes the
                    ' single line in the Else part instead.
                    If ValoreSoglia >= 3.84 Then
                        outputFile.WriteLine(StringLookup.awk(858476168))
                        outputFile.WriteLine(StringLookup.awk(858687494))
                        outputFile.WriteLine(StringLookup.awk(858477703))

                        If _rowIndex < 10 Then
                            Suffisso = StringLookup.awk(858418117) + Format(Trim(Str(_rowIndex)))
                        Else
                            Suffisso = Format(Trim(Str(_rowIndex)))
                        End If

                        AppState.ProbePath = StringLookup.awk(858687673) + Suffisso + StringLookup.awk(858688265)
                        Dim TabellaParole As System.Data.DataTable = AppState.glf(AppState.ProbePath)
                        NumRighe = TabellaParole.Rows.Count

                        For I = 1 To NumRighe
                            For J = 2 To 5
                                ' A cell that contains the looked-up marker is parsed by CDbl
                                ' under the current culture and rewritten by Str, which always
                                ' uses a period and adds a leading space to non-negative numbers;
                                ' any other cell is written trimmed as it is.
                                If InStr(1, CStr(TabellaParole.Rows(I - 1)(J)), StringLookup.awk(858393101)) > 0 Then
                                    outputFile.WriteLine(StringLookup.awk(858483066) + Str(CDbl(Trim(CStr(TabellaParole.Rows(I - 1)(J))))) + StringLookup.awk(858472557))
                                Else
                                    outputFile.WriteLine(StringLookup.awk(858483066) + Trim(CStr(TabellaParole.Rows(I - 1)(J))) + StringLookup.awk(858472557))
                                End If
                            Next
                            ' This line closes each row after its four cells.
                            outputFile.WriteLine(StringLookup.awk(858482987))
                        Next

                        outputFile.WriteLine(StringLookup.awk(858483003))
                        outputFile.WriteLine(StringLookup.awk(858472593))
                        ' The same looked-up line is written twice here, after the table is
                        ' closed.
                        outputFile.WriteLine(StringLookup.awk(858479573))
                        outputFile.WriteLine(StringLookup.awk(858479573))

                        If _rowIndex < 10 Then
                            Suffisso = StringLookup.awk(858418117) + Format(Trim(Str(_rowIndex)))
                        Else
                            Suffisso = Format(Trim(Str(_rowIndex)))
                        End If

                        ' The query combines the padded suffix, ClusterCount twice, and the unpadded row
                        ' number.
                        AppState.ProbePath = StringLookup.awk(858688500) + Suffisso + StringLookup.awk(858688211) + Trim(Str(AppState.ClusterCount)) + StringLookup.awk(858688891) + Trim(Str(AppState.ClusterCount)) + StringLookup.awk(858374746) + Trim(Str(_rowIndex)) + StringLookup.awk(858688861)
                        ' Columns 0 through 3 of this result are written with the same marker test
                        ' used for the first table.
                        Dim TabellaCooc As System.Data.DataTable = AppState.glf(AppState.ProbePath)
                        NumRighe2 = TabellaCooc.Rows.Count

                        outputFile.WriteLine(StringLookup.awk(858476168))
                        outputFile.WriteLine(StringLookup.awk(858688779))
                        outputFile.WriteLine(StringLookup.awk(858477703))

                        For I = 1 To NumRighe2
                            For J = 0 To 3
                                If InStr(1, CStr(TabellaCooc.Rows(I - 1)(J)), StringLookup.awk(858393101)) > 0 Then
                                    outputFile.WriteLine(StringLookup.awk(858483066) + Str(CDbl(Trim(CStr(TabellaCooc.Rows(I - 1)(J))))) + StringLookup.awk(858472557))
                                Else
                                    outputFile.WriteLine(StringLookup.awk(858483066) + Trim(CStr(TabellaCooc.Rows(I - 1)(J))) + StringLookup.awk(858472557))
                                End If
                            Next
                            outputFile.WriteLine(StringLookup.awk(858482987))
                        Next

                        outputFile.WriteLine(StringLookup.awk(858483003))
                        outputFile.WriteLine(StringLookup.awk(858472593))
                        outputFile.WriteLine(StringLookup.awk(858479573))
                    Else
                        ' When the threshold is not reached, this single line takes the place of
                        ' both tables.
                        outputFile.WriteLine(StringLookup.awk(858688614))
                        outputFile.WriteLine(StringLookup.awk(858479573))
                    End If
                Next

                ' The per-class document section is written only when eme is 5, and it exists in
                ' this branch alone.
                If AppState.eme = 5 Then
                    outputFile.WriteLine(StringLookup.awk(858472173))
                    outputFile.WriteLine(StringLookup.awk(858688530))
                    outputFile.WriteLine(StringLookup.awk(858479573))
                    outputFile.WriteLine(StringLookup.awk(858688714))
                    outputFile.WriteLine(StringLookup.awk(858472173))
                    outputFile.WriteLine(StringLookup.awk(858479224))
                    outputFile.WriteLine(StringLookup.awk(858472173))
                    outputFile.WriteLine(StringLookup.awk(858479109))
                    outputFile.WriteLine(StringLookup.awk(858472173))

                    ' This loop covers every class from 1 to ClusterCount, not just the selected number.
                    For _rowIndex = 1 To AppState.ClusterCount
                        outputFile.WriteLine(StringLookup.awk(858472173))
                        ' Str leaves a leading space before the class number, as in the title line
                        ' above.
                        outputFile.WriteLine(StringLookup.awk(858687901) + Str(_rowIndex) + StringLookup.awk(858395654))
                        outputFile.WriteLine(StringLookup.awk(858479573))

                        NumeroTesto = _rowIndex
                        AppState.ProbePath = StringLookup.awk(858689390) + CStr(NumeroTesto) + StringLookup.awk(858397353)
                        AppState.ekn = 0
                        ' ekn is set to 0 before this ern call and read right after it, so the
                        ' threshold test below uses the value ern leaves in ekn for this class.
                        Call AppState.ern(AppState.ProbePath, AppState.ekn)
                        ValoreSoglia = AppState.ekn

                        If ValoreSoglia >= 3.84 Then
                            ' The class number goes in unpadded next to ClusterCount twice; each
                            ' resulting row is one document with its key, its co-occurrence key
                            ' and its text.
                            AppState.ProbePath = StringLookup.awk(858689372) + Trim(Str(AppState.ClusterCount)) + StringLookup.awk(858689492) + Trim(Str(AppState.ClusterCount)) + StringLookup.awk(858374746) + Trim(Str(_rowIndex)) + StringLookup.awk(858689114)
                            Dim TabellaDocumenti As System.Data.DataTable = AppState.glf(AppState.ProbePath)

                            For RigaDoc = 0 To TabellaDocumenti.Rows.Count - 1
                                ' Column 1 of a document row serves as the key for the text lookup
                                ' and, when typeOk is 1, as part of the document line.
                                ValoreRiga = TabellaDocumenti.Rows(RigaDoc)(1)
                                AppState.ProbePath = StringLookup.awk(858468748) & ValoreRiga & ""
                                Dim TabellaTesti As System.Data.DataTable = AppState.glf(AppState.ProbePath)
                                NumDoc = TabellaTesti.Rows.Count

                                If typeOk = 1 Then
                                    Documenti = StringLookup.awk(858479238) + Trim(CStr(ValoreRiga))
                                Else
                                    Documenti = ""
                                End If

                                ' Each text row adds the separator and its named field; for
                                ' example with typeOk 1, key 12 and rows "A" and "B", the line is
                                ' prefix, "12", separator, "A", separator, "B", and with typeOk 0
                                ' it starts directly with a separator.
                                For J = 1 To NumDoc
                                    Documenti = Documenti + StringLookup.awk(858457869) + TabellaTesti.Rows(J - 1)(StringLookup.awk(858444171)).ToString()
                                Next

                                ValoreCampo = TabellaDocumenti.Rows(RigaDoc)(2)
                                ' Column 2 keys the co-occurrence query below and column 3 holds
                                ' the text that gets marked.
                                Testo = CStr(TabellaDocumenti.Rows(RigaDoc)(3))

                                outputFile.WriteLine(StringLookup.awk(858479252) + Documenti + StringLookup.awk(858479994))
                                outputFile.WriteLine(StringLookup.awk(858472173))
                                ' Column 0 is formatted with a looked-up format string, then one
                                ' looked-up substring in the result is replaced with another.
                                outputFile.WriteLine(StringLookup.awk(858479941) + Replace(Format(TabellaDocumenti.Rows(RigaDoc)(0), StringLookup.awk(858459066)), StringLookup.awk(858393101), StringLookup.awk(858393109)) + StringLookup.awk(858447751))
                                outputFile.WriteLine(StringLookup.awk(858472173))
                                outputFile.WriteLine(StringLookup.awk(858472173))

                                ValoreQuery = ValoreCampo
                                ' Prefisso pads one-digit class numbers the same way Suffisso
                                ' does, but without the extra Format call.
                                If _rowIndex < 10 Then
                                    Prefisso = StringLookup.awk(858418117) + Trim(Str(_rowIndex))
                                Else
                                    Prefisso = Trim(Str(_rowIndex))
                                End If

                                ' & converts the Object ValoreQuery to text inside the query.
                                AppState.ProbePath = StringLookup.awk(858689033) + Prefisso + StringLookup.awk(858685731) & ValoreQuery & StringLookup.awk(858516809)
                                Dim TabellaCooc2 As System.Data.DataTable = AppState.glf(AppState.ProbePath)
                                NumCooc = TabellaCooc2.Rows.Count

                                For K = 1 To NumCooc
                                    Posizione = 0
                                    Do
                                        ' The text is uppercased and wrapped in the delimiter, and
                                        ' the term is sought with a delimiter on both sides;
                                        ' because one delimiter sits in front of the text, the
                                        ' match position equals the term's own position in Testo,
                                        ' so for a one-character delimiter a term at position 3 of
                                        ' Testo matches at position 3 of the padded copy.
                                        Posizione = InStr(Posizione + 1, StringLookup.awk(858397869) + UCase(Testo) + StringLookup.awk(858397869), StringLookup.awk(858397869) & GetType(Strings).InvokeMember(StringLookup.awk(858401983), BindingFlags.InvokeMethod Or BindingFlags.Public Or BindingFlags.Static, Nothing, Nothing, New Object() {TabellaCooc2.Rows(K - 1)(0)}) & StringLookup.awk(858397869))
                                        If Posizione > 0 Then
                                            ' A term whose second cell is at least 3.84 gets one
                                            ' opening marker and any other term gets a different
                                            ' one; both are closed with the same closing string.
                                            If TabellaCooc2.Rows(K - 1)(1) >= 3.84 Then
                                                ' Mid copies the term from Testo itself, so its
                                                ' original casing is kept; for example at position 3
                                                ' with a three-letter term the result is the first 2
                                                ' characters, the opening marker, characters 3 to 5,
                                                ' the closing marker, and the rest from character 6.
                                                Testo = Strings.Left(Testo, Posizione - 1) + StringLookup.awk(858468817) + Mid(Testo, Posizione, Len(TabellaCooc2.Rows(K - 1)(0))) + StringLookup.awk(858468785) + Mid(Testo, Posizione + Len(TabellaCooc2.Rows(K - 1)(0)))
                                            Else
                                                Testo = Strings.Left(Testo, Posizione - 1) + StringLookup.awk(858332151) + Mid(Testo, Posizione, Len(TabellaCooc2.Rows(K - 1)(0))) + StringLookup.awk(858468785) + Mid(Testo, Posizione + Len(TabellaCooc2.Rows(K - 1)(0)))
                                            End If
                                        End If
                                    Loop Until Posizione = 0
                                Next

                                ' The two per-document tables are disposed as soon as this
                                ' document is written, while TabellaDocumenti lives until all its
                                ' rows are done.
                                TabellaTesti.Dispose()
                                TabellaCooc2.Dispose()

                                ' Testo goes to erx before it is written, and the text is then
                                ' wrapped in the looked-up opening line and the same closing
                                ' string used for the markers.
                                AppState.erx(Testo)
                                outputFile.WriteLine(StringLookup.awk(858479704))
                                outputFile.WriteLine(Testo)
                                outputFile.WriteLine(StringLookup.awk(858468785))
                                outputFile.WriteLine(StringLookup.awk(858472173))
                                outputFile.WriteLine(StringLookup.awk(858472173))
                            Next

                            TabellaDocumenti.Dispose()
                        End If
                    Next

                    ' After the section, erw receives the same name that was used for the word
                    ' table at the start.
                    AppState.erw(StringLookup.awk(858307435))
                End If

                outputFile.WriteLine(StringLookup.awk(858479573))
                outputFile.WriteLine(StringLookup.awk(858479672))

                ' FileClose acts on Visual Basic file number 3 opened with FileOpen; it does not
                ' touch outputFile, which the Using block closes.
                FileClose(3)
                FormHost.glu.gnt.Close()

                ' Flush pushes buffered text to disk before the file is opened, because here the
                ' writer is still open when Process.Start runs.
                outputFile.Flush()
                ' Process.Start with a file path opens that file in the program associated with
                ' its type.
                System.Diagnostics.Process.Start(saveFileDialog1.FileName)
            End Using

            Cursor.Current = Cursors.Default

        Else
            ' This branch repeats the progress-form setup with a different title message and no
            ' Refresh call.
            Cursor.Current = Cursors.WaitCursor
            FormHost.glu.gnt.Text = AppState.Messages(1059)
            FormHost.glu.gnt().HeaderLabel.Text = AppState.Messages(422)
            FormHost.glu.gnt().MessageLabel.Text = UCase(AppState.Messages(219))
            FormHost.glu.gnt().HeaderLabel.Visible = True
            FormHost.glu.gnt().MessageLabel.Visible = True
            FormHost.glu.gnt().InfoLabel.Visible = False
            FormHost.glu.gnt().FirstOption.Visible = False
            FormHost.glu.gnt().SecondOption.Visible = False
            FormHost.glu.gnt().ThirdOption.Visible = False
            FormHost.glu.gnt().OkButton.Visible = False
            FormHost.glu.gnt().ProgressIndicator.Visible = True

            FormHost.glu.gnt.Show()

            IndiceTesto = AppState.ProfileName
            Dim myFileName1 As String = AppState.ProfileName
            ' Here the file name uses ClusterCount, the class count, rather than the selected number.
            nFileTesto = myFileName1 + StringLookup.awk(858617497) + Trim(Str(AppState.ClusterCount)) + StringLookup.awk(858478742)
            ' As in the first branch, one more looked-up piece is appended to form the name the
            ' dialog offers.
            MyString = nFileTesto + StringLookup.awk(858471576)

            Dim saveFileDialog1 As New SaveFileDialog()
            saveFileDialog1.FileName = MyString
            saveFileDialog1.Filter = StringLookup.awk(858468505)
            saveFileDialog1.Title = StringLookup.awk(858469232)
            saveFileDialog1.InitialDirectory = AppState.DefaultExportFolder

            ' A cancelled dialog or a blank name closes the progress form and ends the handler, as
            ' in the first branch.
            If saveFileDialog1.ShowDialog <> DialogResult.OK Or saveFileDialog1.FileName = String.Empty Then
                FormHost.glu.gnt.Close()
                Exit Sub
            End If

            Dim sNomeFile As String = saveFileDialog1.FileName
            Call AppState.ers(sNomeFile)

            ' The file is opened for appending here too, after ers has been given the chosen path.
            Using outputFile As New StreamWriter(saveFileDialog1.FileName, True)

                AppState.erw(StringLookup.awk(858307435))
                AppState.ProbePath = StringLookup.awk(858377942)
                Call AppState.erv(AppState.ProbePath)

                Dim Elenco_Parole As New System.Data.DataTable
                Elenco_Parole.Columns.Add(StringLookup.awk(858327829))
                Elenco_Parole.Columns.Add(StringLookup.awk(858374437))
                Elenco_Parole.Columns.Add(StringLookup.awk(858444171))
                Elenco_Parole.Columns.Add(StringLookup.awk(858328033))
                Elenco_Parole.Columns.Add(StringLookup.awk(858328041))
                Elenco_Parole.Columns.Add(StringLookup.awk(858284688))
                Elenco_Parole.Columns.Add(StringLookup.awk(858261368))

                For NS = ParoleOggetto To ParoleOggetto
                    NSTesto = Trim(Str(NS))
                    AppState.ProbePath = StringLookup.awk(858374451) + NSTesto + StringLookup.awk(858374632) + NSTesto + StringLookup.awk(858374615) + NSTesto + StringLookup.awk(858374157) + NSTesto + StringLookup.awk(858465387)
                    Dim ListaTesti_DataTable As System.Data.DataTable = AppState.glf(AppState.ProbePath)

                    Dim RowNew As DataRow
                    For _rowIndex = 0 To ListaTesti_DataTable.Rows.Count - 1
                        RowNew = Elenco_Parole.NewRow

                        ' NSTesto is compared numerically with 10 through late binding, as in the
                        ' first branch.
                        If NSTesto < 10 Then
                            RowNew(StringLookup.awk(858327829)) = StringLookup.awk(858374393) + String.Format(StringLookup.awk(858328414), NSTesto)
                        Else
                            RowNew(StringLookup.awk(858327829)) = StringLookup.awk(858287121) + String.Format(StringLookup.awk(858328414), NSTesto)
                        End If
                        RowNew(StringLookup.awk(858374437)) = StringLookup.awk(858293968)
                        RowNew(StringLookup.awk(858444171)) = ListaTesti_DataTable.Rows(_rowIndex)(0)
                        RowNew(StringLookup.awk(858328033)) = ListaTesti_DataTable.Rows(_rowIndex)(1)
                        RowNew(StringLookup.awk(858328041)) = ListaTesti_DataTable.Rows(_rowIndex)(2)
                        RowNew(StringLookup.awk(858284688)) = ListaTesti_DataTable.Rows(_rowIndex)(3)
                        ' The ratio column is computed as in the first branch; for example 6 and 3
                        ' give 2.
                        RowNew(StringLookup.awk(858261368)) = ListaTesti_DataTable.Rows(_rowIndex)(2) / ListaTesti_DataTable.Rows(_rowIndex)(3)

                        Elenco_Parole.Rows.Add(RowNew)
                    Next
                Next

                Dim MServ As String = StringLookup.awk(858307435)
                AppState.ern(Elenco_Parole, MServ)

                ' This branch uses a different table name from the first branch, and erw receives
                ' it both here and again just below when ReadMode is not 45.
                If AppState.ReadMode <> 45 Then
                    AppState.erw(StringLookup.awk(858380373))
                End If

                AppState.ProbePath = StringLookup.awk(858681642)
                AppState.erv(AppState.ProbePath)

                AppState.ProbePath = StringLookup.awk(858681825)
                Call AppState.erv(AppState.ProbePath)

                If AppState.ReadMode <> 45 Then
                    AppState.erw(StringLookup.awk(858380373))
                    ' The class table is built as in the first branch, but under its own path and
                    ' name.
                    AppState.ProbePath = StringLookup.awk(858685716)
                    Call AppState.erv(AppState.ProbePath)

                    Dim TabellaClassi As New System.Data.DataTable
                    TabellaClassi.Columns.Add(StringLookup.awk(858394088))
                    TabellaClassi.Columns.Add(StringLookup.awk(858681589))

                    Dim RowClasse As DataRow
                    Dim EtichettaClasse As String
                    For _rowIndex = 1 To AppState.ClusterCount
                        RowClasse = TabellaClassi.NewRow
                        If _rowIndex < 10 Then
                            Suffisso = StringLookup.awk(858418117) + Format(Trim(Str(_rowIndex)))
                        Else
                            Suffisso = Format(Trim(Str(_rowIndex)))
                        End If
                        RowClasse(StringLookup.awk(858394088)) = StringLookup.awk(858482030) & Suffisso
                        AppState.ProbePath = StringLookup.awk(858681544) + Suffisso + StringLookup.awk(858392976)
                        EtichettaClasse = ""
                        AppState.eru(AppState.ProbePath, EtichettaClasse)
                        RowClasse(StringLookup.awk(858681589)) = EtichettaClasse
                        TabellaClassi.Rows.Add(RowClasse)
                    Next

                    Dim NomeTabellaClassi As String = StringLookup.awk(858380373)
                    AppState.ern(TabellaClassi, NomeTabellaClassi)

                    AppState.ProbePath = StringLookup.awk(858685864)
                    AppState.ProbeLength = 0
                    AppState.erq(AppState.ProbePath, AppState.ProbeLength)
                    NumClassi = AppState.ProbeLength

                    ' The same fallback applies: fewer classes than ClusterCount makes the table
                    ' be rebuilt from the alternate path and passed to ern again under the same
                    ' name.
                    If NumClassi < AppState.ClusterCount Then
                        AppState.erw(StringLookup.awk(858380373))
                        AppState.ProbePath = StringLookup.awk(858685716)
                        Call AppState.erv(AppState.ProbePath)

                        Dim TabellaClassi2 As New System.Data.DataTable
                        TabellaClassi2.Columns.Add(StringLookup.awk(858394088))
                        TabellaClassi2.Columns.Add(StringLookup.awk(858681589))

                        Dim RowClasse2 As DataRow
                        Dim EtichettaClasse2 As String
                        For _rowIndex = 1 To AppState.ClusterCount
                            RowClasse2 = TabellaClassi2.NewRow
                            If _rowIndex < 10 Then
                                Suffisso = StringLookup.awk(858418117) + Format(Trim(Str(_rowIndex)))
                            Else
                                Suffisso = Format(Trim(Str(_rowIndex)))
                            End If
                            RowClasse2(StringLookup.awk(858394088)) = StringLookup.awk(858482030) & Suffisso
                            AppState.ProbePath = StringLookup.awk(858682337) + Suffisso + StringLookup.awk(858392976)
                            EtichettaClasse2 = ""
                            AppState.eru(AppState.ProbePath, EtichettaClasse2)
                            RowClasse2(StringLookup.awk(858681589)) = EtichettaClasse2
                            TabellaClassi2.Rows.Add(RowClasse2)
                        Next

                        AppState.ern(TabellaClassi2, NomeTabellaClassi)
                    End If

                    AppState.ProbePath = StringLookup.awk(858685846)
                    AppState.ProbeLength = 0
                    AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                    NumCasi = AppState.ProbeLength
                    If NumCasi > 0 Then
                        AppState.ProbePath = StringLookup.awk(858685695)
                        AppState.ProbeLength = 0
                        AppState.CountRows(AppState.ProbePath, AppState.ProbeLength)
                        NumCasi2 = AppState.ProbeLength
                        FlagCasi = 1
                    End If
                End If

                AppState.ProbePath = StringLookup.awk(858682039)
                AppState.erv(AppState.ProbePath)

                AppState.ProbePath = StringLookup.awk(858377461)
                AppState.ProbeLength = 0
                AppState.erq(AppState.ProbePath, AppState.ProbeLength)
                NumParole = AppState.ProbeLength

                ' ClusterCount is again placed four times, here between looked-up pieces that
                ' differ from the first branch.
                AppState.ProbePath = StringLookup.awk(858376944) + Trim(Str(AppState.ClusterCount)) + StringLookup.awk(858685613) + Trim(Str(AppState.ClusterCount)) + StringLookup.awk(858682785) + Trim(Str(AppState.ClusterCount)) + StringLookup.awk(858685590) + Trim(Str(AppState.ClusterCount)) + ""
                Dim TabellaCSV As System.Data.DataTable = AppState.glf(AppState.ProbePath)
                NumLista = TabellaCSV.Rows.Count

                outputFile.WriteLine(StringLookup.awk(858472292))
                outputFile.WriteLine(StringLookup.awk(858686294))
                outputFile.WriteLine(StringLookup.awk(858472173))
                ' CStr formats the current date and the current time with the culture's settings.
                outputFile.WriteLine(StringLookup.awk(858471939) + CStr(Today) + StringLookup.awk(858417031) + CStr(TimeOfDay))
                outputFile.WriteLine(StringLookup.awk(858479573))
                ' IndiceTesto holds the profile name, which is written into the header.
                outputFile.WriteLine(StringLookup.awk(858510381) + IndiceTesto + StringLookup.awk(858682410))
                outputFile.WriteLine(StringLookup.awk(858479573))

                ' HasClassi is set here and then set again inside the loop from a different name,
                ' and the value set in the loop decides whether the class lookup runs.
                HasClassi = 0
                If AppState.gle(StringLookup.awk(858392192)) Then
                    HasClassi = 1
                End If

                ' The bounds are equal, so this body runs once, for the selected number.
                For _rowIndex = ParoleOggetto To ParoleOggetto
                    outputFile.WriteLine(StringLookup.awk(858472173))

                    HasClassi = 0
                    If AppState.gle(StringLookup.awk(858380373)) Then
                        HasClassi = 1
                    End If

                    If HasClassi = 1 Then
                        AppState.ProbePath = StringLookup.awk(858685695)
                        Dim TabellaClassiEstratte As System.Data.DataTable = AppState.glf(AppState.ProbePath)
                        IndiceColonna = TabellaClassiEstratte.Columns(0).Caption

                        If _rowIndex < 10 Then
                            Suffisso = StringLookup.awk(858418117) + Format(Trim(Str(_rowIndex)))
                        Else
                            Suffisso = Format(Trim(Str(_rowIndex)))
                        End If

                        If IndiceColonna = StringLookup.awk(858394088) Then
                            AppState.ProbePath = StringLookup.awk(858685999) + Suffisso + StringLookup.awk(858686158)
                        Else
                            AppState.ProbePath = StringLookup.awk(858686129) + Suffisso + StringLookup.awk(858686801)
                        End If

                        Dim TabellaFiltrata As System.Data.DataTable = AppState.glf(AppState.ProbePath)
                        Dim IndRicerca As Long = TabellaFiltrata.Rows.Count - 1
                        ' As in the first branch, the second cell of the last row is used, so at
                        ' least one row is expected.
                        IndiceRicerc = TabellaFiltrata.Rows(IndRicerca)(1)
                    End If

                    ' The title line uses the same reflective Strings call as in the first branch;
                    ' IndiceRicerc stays Nothing if no lookup ran.
                    outputFile.WriteLine(StringLookup.awk(858687901) + Str(_rowIndex) + StringLookup.awk(858687562) & GetType(Strings).InvokeMember(StringLookup.awk(858401983), BindingFlags.InvokeMethod Or BindingFlags.Public Or BindingFlags.Static, Nothing, Nothing, New Object() {IndiceRicerc}) & StringLookup.awk(858687529))
                    outputFile.WriteLine(StringLookup.awk(858479573))
                    ' This branch writes the word table with no 3.84 threshold test before it.
                    outputFile.WriteLine(StringLookup.awk(858476168))
                    outputFile.WriteLine(StringLookup.awk(858687494))
                    outputFile.WriteLine(StringLookup.awk(858477703))

                    If _rowIndex < 10 Then
                        Suffisso = StringLookup.awk(858418117) + Format(Trim(Str(_rowIndex)))
                    Else
                        Suffisso = Format(Trim(Str(_rowIndex)))
                    End If

                    AppState.ProbePath = StringLookup.awk(858687673) + Suffisso + StringLookup.awk(858688265)
                    Dim TabellaParole As System.Data.DataTable = AppState.glf(AppState.ProbePath)
                    NumRighe = TabellaParole.Rows.Count

                    For I = 1 To NumRighe
                        For J = 2 To 5
                            ' A cell that contains the marker is parsed with CDbl and rewritten
                            ' with Str; any other cell is written trimmed, as in the first branch.
                            If InStr(1, CStr(TabellaParole.Rows(I - 1)(J)), StringLookup.awk(858393101)) > 0 Then
                                outputFile.WriteLine(StringLookup.awk(858483066) + Str(CDbl(Trim(CStr(TabellaParole.Rows(I - 1)(J))))) + StringLookup.awk(858472557))
                            Else
                                outputFile.WriteLine(StringLookup.awk(858483066) + Trim(CStr(TabellaParole.Rows(I - 1)(J))) + StringLookup.awk(858472557))
                            End If
                        Next
                        outputFile.WriteLine(StringLookup.awk(858482987))
                    Next

                    outputFile.WriteLine(StringLookup.awk(858483003))
                    outputFile.WriteLine(StringLookup.awk(858472593))
                    outputFile.WriteLine(StringLookup.awk(858479573))

                    If _rowIndex < 10 Then
                        Suffisso = StringLookup.awk(858418117) + Format(Trim(Str(_rowIndex)))
                    Else
                        Suffisso = Format(Trim(Str(_rowIndex)))
                    End If

                    ' The query combines the padded suffix, ClusterCount twice, and the unpadded row
                    ' number, as in the first branch.
                    AppState.ProbePath = StringLookup.awk(858686777) + Suffisso + StringLookup.awk(858686489) + Trim(Str(AppState.ClusterCount)) + StringLookup.awk(858686599) + Trim(Str(AppState.ClusterCount)) + StringLookup.awk(858374746) + Trim(Str(_rowIndex)) + StringLookup.awk(858688861)
                    Dim TabellaCooc As System.Data.DataTable = AppState.glf(AppState.ProbePath)
                    NumRighe2 = TabellaCooc.Rows.Count

                    outputFile.WriteLine(StringLookup.awk(858476168))
                    outputFile.WriteLine(StringLookup.awk(858688779))
                    outputFile.WriteLine(StringLookup.awk(858477703))

                    For I = 1 To NumRighe2
                        ' Four cells per row are written from columns 0 through 3.
                        For J = 0 To 3
                            If InStr(1, CStr(TabellaCooc.Rows(I - 1)(J)), StringLookup.awk(858393101)) > 0 Then
                                outputFile.WriteLine(StringLookup.awk(858483066) + Str(CDbl(Trim(CStr(TabellaCooc.Rows(I - 1)(J))))) + StringLookup.awk(858472557))
                            Else
                                outputFile.WriteLine(StringLookup.awk(858483066) + Trim(CStr(TabellaCooc.Rows(I - 1)(J))) + StringLookup.awk(858472557))
                            End If
                        Next
                        outputFile.WriteLine(StringLookup.awk(858482987))
                    Next

                    outputFile.WriteLine(StringLookup.awk(858483003))
                    outputFile.WriteLine(StringLookup.awk(858472593))
                    outputFile.WriteLine(StringLookup.awk(858479573))
                Next

                ' A single closing line ends the file; this branch writes no per-class document
                ' section.
                outputFile.WriteLine(StringLookup.awk(858479672))

                ' Here the cursor is reset inside the writer block, before the file is closed.
                Cursor.Current = Cursors.Default
            End Using

            ' The progress form is closed only after the Using block has disposed the writer.
            FormHost.glu.gnt.Close()

            ' The file is launched after the Using block, so the writer has already closed it.
            System.Diagnostics.Process.Start(saveFileDialog1.FileName)
        End If

    End Sub

End Class
