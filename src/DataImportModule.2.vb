' Builds a frequency report from one of six source layouts chosen by caso. Rows of (label, form,
' value) are collected into a three-column DataTable and displayed through AppState.ShowTable.
' AppState.ProbePath carries every table name or SQL text: it is assigned just before GetTable,
' CountColumns, CountVariables or ShowStatus reads it, so each assignment must stay directly
' before its call. AppState.RawValuesMode sets the type of the value column and chooses the second
' stage. In raw mode a per-form document table is built and shown; otherwise a markup report is
' assembled in AppState.CsvBuffer, wrapped in a header and footer, written to a file the user
' picks, and opened.
Option Strict Off
Option Explicit On
Imports System.IO

Partial Module DataImportModule
    ''' <summary>
    ''' caso picks the source: 1 reads a word-by-column selection matrix, 2 reads per-document
    ''' maximum FF, 3 reads a prepared selection table, 4 reads DOC_wrd rows, 5 reads best-coupling
    ''' frequencies and 6 reads single-criteria frequencies. Any other value adds no rows, but the
    ''' empty table is still shown and the second stage still runs.
    ''' </summary>
    Sub ExportReport2(ByVal caso As Integer)
        'Questo report fornisce le frequenze delle forme semplici lemmatizzate e non lemmatizzate

        '---------------------------------------------------------------------------------------------
        Dim valore As String = "calc_Ff_report"
        ' The procedure name is traced on entry. Each early Return below traces it again before
        ' its message box, and every path through the final stage traces it when done.
        AppState.TraceProcedure(valore)
        '---------------------------------------------------------------------------------------------

        If Not AppState.RawValuesMode Then
            AppState.ProbePath = "SEMPLICI"
        Else
            AppState.ProbePath = "SEMPLICI-VALIDATED"
        End If
        ' This caption only reflects the mode; ProbePath is overwritten by the first table lookup
        ' of the chosen case.
        AppState.ShowStatus(AppState.ProbePath)
        '-----------------------------------------------------------------------------
        Dim escludi As String
        Dim ris As Integer
        ' c1 holds the column or document label, c2 holds the form, and c3 holds the value.
        Dim tb_ress As New DataTable
        tb_ress.Columns.Add("c1", Type.GetType("System.String"))
        tb_ress.Columns.Add("c2", Type.GetType("System.String"))
        ' c3 holds rounded integer frequencies in normal mode and unrounded values in raw mode,
        ' matching the two conversion paths used by the cases below.
        If Not AppState.RawValuesMode Then
            tb_ress.Columns.Add("c3", Type.GetType("System.Int32"))
        Else
            tb_ress.Columns.Add("c3", Type.GetType("System.Double"))
        End If

        Select Case caso
            Case 1
                Dim user_min_fr As Short = 0
                valore = "exp.WRD_all_Selection_Xpos_Ypos"
                ' Without the selection matrix the procedure stops before anything is shown.
                If AppState.TableExists(valore) Then user_min_fr = 1
                If user_min_fr = 0 Then
                    valore = "calc_Ff_report"
                    AppState.TraceProcedure(valore)
                    MsgBox("Unknown table", MsgBoxStyle.OkOnly)
                    Return
                End If
                '-------------------------------------------------------------------------

                '-------------------------------------------------------------------------
                Dim min_fr As Single
                ' Only cells at or above min_fr become report rows, so the checkbox decides how
                ' many values survive.
                If FormHost.MainForm.OptionsForm.HighThresholdCheckBox.Checked = True Then
                    min_fr = 3.84
                Else
                    min_fr = 1.96
                End If  ' nodo che stabilisce la minima Ff considerata significativa
                '-------------------------------------------------------------------------
                AppState.ProbePath = "exp.WRD_all_Selection_Xpos_Ypos"
                Dim dtsel As DataTable = AppState.GetTable(AppState.ProbePath)
                ' Column 0 holds the word, so Count - 1 is the number of value columns; more than
                ' 50 aborts with a message.
                If dtsel.Columns.Count - 1 > 50 Then
                    valore = "calc_Ff_report"
                    AppState.TraceProcedure(valore)
                    MsgBox("This procedure fails when words > 50, sorry!", MsgBoxStyle.OkOnly)
                    Return
                End If

                ' The matrix is scanned column by column from column 1, so the output is grouped
                ' by column and keeps row order within each column.
                For j As Integer = 1 To dtsel.Columns.Count - 1
                    For k As Integer = 0 To dtsel.Rows.Count - 1
                        If Val(dtsel.Rows(k).Item(j)) >= min_fr Then
                            Dim newFF As Double
                            If Not AppState.RawValuesMode Then
                                ' Math.Round sends midpoints to the even neighbour, and the check
                                ' below turns that into round-half-up. For example, 4.5 rounds to
                                ' 4, then 4.5 - 4 = 0.5 adds 1 and gives 5, while 5.5 rounds to 6
                                ' and stays 6. Values whose rounding exceeds 999 are capped at 999
                                ' and never incremented.
                                If Int(Math.Round(Val(dtsel.Rows(k).Item(j)))) > 999 Then
                                    newFF = 999
                                Else
                                    newFF = Int(Math.Round(Val(dtsel.Rows(k).Item(j))))
                                End If
                                If dtsel.Rows(k).Item(j) - newFF >= 0.5 And newFF < 999 Then newFF += 1
                            Else
                                ' Raw mode stores the cell as it is, with no cap or rounding.
                                newFF = dtsel.Rows(k).Item(j)
                            End If

                            Dim rw As DataRow = tb_ress.NewRow
                            ' The first three characters of the column name are dropped and the
                            ' rest is upper-cased, so a column named abcTREE gives the label TREE.
                            rw("c1") = Trim(UCase(Mid(dtsel.Columns(j).ColumnName, 4, Len(dtsel.Columns(j).ColumnName))))
                            rw("c2") = Trim(UCase(dtsel.Rows(k)(0)))   ' word
                            rw("c3") = newFF
                            tb_ress.Rows.Add(rw)
                        End If
                    Next
                Next

            Case 2             'reports Ff and Ff%DOC for the forms fo each document
                AppState.ProbePath = "exp.DOC_Words_Form_Fmax"
                AppState.ProbeLength = 0
                AppState.CountColumns(AppState.ProbePath, AppState.ProbeLength)
                Dim rip As Short = 0
                ' rip becomes 1 when the checked table exists: DOC_wrd_accepted when unlocked,
                ' DOC_wrd when locked. rip 1 labels rows with document names from a list;
                ' otherwise rows are labelled TEXTnn.
                If Not AppState._isLocked Then
                    valore = "DOC_wrd_accepted"
                    If AppState.TableExists(valore) Then rip = 1
                Else
                    valore = "DOC_wrd"
                    If AppState.TableExists(valore) Then rip = 1
                End If

                If rip <> 1 Then
                    Try
                        ' Documents are numbered 1 to DocumentCount, and Str gives positive
                        ' numbers a leading space, hence the Trim. The unlocked query reads
                        ' exp.DOC_n and the locked one reads exp.DOC_wrd_acceptedn; both group by
                        ' word and DOC and keep the maximum FF.
                        For s As Integer = 1 To AppState.DocumentCount
                            Dim S1 As String = Str(s)
                            If Not AppState._isLocked Then
                                AppState.ProbePath = "SELECT exp.DOC_" + Trim(S1) + ".word, " + "max(exp.DOC_" + Trim(S1) + ".FF) AS Ff, " + "exp.DOC_" + Trim(S1) + ".DOC FROM exp.DOC_" + Trim(S1) + " GROUP BY exp.DOC_" + Trim(S1) + ".word, DOC;"
                            Else
                                AppState.ProbePath = "SELECT exp.DOC_wrd_accepted" + Trim(S1) + ".word, " + "max(exp.DOC_wrd_accepted" + Trim(S1) + ".FF) AS Ff, " + "exp.DOC_wrd_accepted" + Trim(S1) + ".DOC FROM exp.DOC_wrd_accepted" + Trim(S1) + " GROUP BY exp.DOC_wrd_accepted" + Trim(S1) + ".word, DOC;"
                            End If
                            ' The result columns follow the SELECT order: 0 is word, 1 is Ff and 2
                            ' is DOC.
                            Dim fles As DataTable = AppState.GetTable(AppState.ProbePath)
                            ris = fles.Rows.Count
                            ' The first document whose query returns no rows ends the scan, so
                            ' later documents are not read even if they hold data.
                            If ris > 0 Then
                                For q As Integer = 0 To ris - 1
                                    ' A row is reported only when its maximum FF is at least 3.84
                                    ' and its DOC is greater than 0.
                                    If Val(fles.Rows(q)(1)) >= 3.84 And Val(fles.Rows(q)(2)) > 0 Then  ' ok doc number 0 is not selected
                                        Dim day As String = Nothing
                                        Dim Ff As Double
                                        ' The document number is padded to two digits: s = 7 gives
                                        ' TEXT07 and s = 12 gives TEXT12.
                                        If s < 10 Then
                                            day = "0" + Format(Trim(Str(s)), "")
                                        Else
                                            day = Format(Trim(Str(s)), "")
                                        End If

                                        ' This uses the same half-up correction as case 1. A
                                        ' corrected value cannot pass 999, because a midpoint such
                                        ' as 998.5 first rounds to the even 998 and then becomes
                                        ' 999, while 999.5 rounds to 1000 and is capped.
                                        If Not AppState.RawValuesMode Then
                                            If Int(Math.Round(Val(fles.Rows(q)(1)))) > 999 Then
                                                Ff = 999
                                            Else
                                                Ff = Int(Math.Round(Val(fles.Rows(q)(1))))
                                                If Val(fles.Rows(q)(1)) - Ff >= 0.5 Then Ff += 1
                                            End If
                                        Else
                                            ' In raw mode the maximum FF is copied unrounded.
                                            Ff = fles.Rows(q)(1)
                                        End If
                                        Dim rw As DataRow = tb_ress.NewRow
                                        rw("c1") = "TEXT" + day
                                        rw("c2") = Trim(UCase(fles.Rows(q)(0)))  ' form
                                        rw("c3") = Ff
                                        tb_ress.Rows.Add(rw)

                                    End If
                                Next
                            Else
                                Exit For
                            End If
                        Next
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                Else
                    If Not AppState._isLocked Then
                        AppState.ProbePath = "exp.DOC_list"
                    Else
                        AppState.ProbePath = "exp.DOC_list_accepted"
                    End If
                    ' The label for document s is read from row s - 1, column 1 of this list, so
                    ' the list needs one row per document in document-number order.
                    Dim doc_names As DataTable = AppState.GetTable(AppState.ProbePath)
                    Try
                        For s As Integer = 1 To AppState.DocumentCount
                            Dim S1 As String = Str(s)
                            If Not AppState._isLocked Then
                                AppState.ProbePath = "SELECT exp.DOC_" + Trim(S1) + ".word, " + "max(exp.DOC_" + Trim(S1) + ".FF) AS Ff, " + "exp.DOC_" + Trim(S1) + ".DOC FROM exp.DOC_" + Trim(S1) + " GROUP BY exp.DOC_" + Trim(S1) + ".word, DOC;"
                            Else
                                AppState.ProbePath = "SELECT exp.DOC_wrd_accepted" + Trim(S1) + ".word, " + "max(exp.DOC_wrd_accepted" + Trim(S1) + ".FF) AS Ff, " + "exp.DOC_wrd_accepted" + Trim(S1) + ".DOC FROM exp.DOC_wrd_accepted" + Trim(S1) + " GROUP BY exp.DOC_wrd_accepted" + Trim(S1) + ".word, DOC;"
                            End If
                            Dim fles As DataTable = AppState.GetTable(AppState.ProbePath)
                            ris = fles.Rows.Count
                            If ris > 0 Then
                                For q As Integer = 0 To ris - 1
                                    ' Unlike the other branch, DOC is compared without Val and
                                    ' relies on Option Strict Off late binding.
                                    If Val(fles.Rows(q)(1)) >= 3.84 And fles.Rows(q)(2) > 0 Then
                                        Dim Ff As Double
                                        ' Only Math.Round is applied here, so midpoints go to the
                                        ' even neighbour: 4.5 gives 4 and 5.5 gives 6.
                                        If Not AppState.RawValuesMode Then
                                            If Int(Math.Round(Val(fles.Rows(q)(1)))) > 999 Then
                                                Ff = 999
                                            Else
                                                Ff = Int(Math.Round(Val(fles.Rows(q)(1))))
                                            End If
                                        Else
                                            Ff = fles.Rows(q)(1)
                                        End If
                                        Dim rw As DataRow = tb_ress.NewRow
                                        rw("c1") = Trim(UCase(doc_names.Rows(s - 1)(1)))
                                        rw("c2") = Trim(UCase(fles.Rows(q)(0)))  ' form
                                        rw("c3") = Ff
                                        tb_ress.Rows.Add(rw)
                                    End If
                                Next
                            Else
                                Exit For
                            End If
                        Next
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                End If

            Case 3
                Dim user_ok As Short = 0
                valore = "exp.WRD_sel_freq"
                If AppState.TableExists(valore) Then user_ok = 1
                If user_ok = 0 Then
                    valore = "calc_Ff_report"
                    AppState.TraceProcedure(valore)
                    MsgBox("Unknown table", MsgBoxStyle.OkOnly)
                    Return
                End If
                AppState.ProbePath = "exp.WRD_sel_freq"
                Dim tb_sel As DataTable = AppState.GetTable(AppState.ProbePath)
                ' A table with no columns or no rows is reported as unknown, like a missing one.
                If tb_sel.Columns.Count = 0 Or tb_sel.Rows.Count = 0 Then
                    valore = "calc_Ff_report"
                    AppState.TraceProcedure(valore)
                    MsgBox("Unknown table", MsgBoxStyle.OkOnly)
                    Return
                End If
                Dim n_rows As Integer = tb_sel.Rows.Count
                Dim n_cols As Integer = tb_sel.Columns.Count
                ' Here the limit applies to the total column count, not to Count - 1 as in case 1.
                If n_cols > 50 Then
                    valore = "calc_Ff_report"
                    AppState.TraceProcedure(valore)
                    MsgBox("This procedure fails when words > 50, sorry!", MsgBoxStyle.OkOnly)
                    Return
                End If
                Try
                    ' Because the loop counter is a Short, 32768 or more rows raise an
                    ' OverflowException. The Catch shows it, and the rows already copied remain.
                    For rr As Short = 0 To CShort(n_rows - 1)
                        Dim rw As DataRow = tb_ress.NewRow
                        rw("c1") = Trim(UCase(tb_sel.Rows(rr)(0)))
                        rw("c2") = Trim(UCase(tb_sel.Rows(rr)(1)))
                        ' Str turns the value into text with a leading space for non-negative
                        ' numbers, and Trim removes it. Assigning the text to the typed c3 column
                        ' lets the DataRow convert it back to Int32 or Double.
                        rw("c3") = Trim(UCase(Str(tb_sel.Rows(rr)(2))))
                        tb_ress.Rows.Add(rw)
                    Next
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

            Case 4
                Dim tb_Ffpr As DataTable
                ' CorpusMode 2 reads the accepted table and, outside raw mode, multiplies column 2
                ' by 10 before rounding; any other mode reads exp.DOC_wrd unscaled.
                If AppState.CorpusMode = 2 Then
                    AppState.ProbePath = "exp.DOC_wrd_accepted"
                Else
                    AppState.ProbePath = "exp.DOC_wrd"
                End If
                ' The columns are used by position: 0 is the document number, 1 is the form and 2
                ' is the value.
                tb_Ffpr = AppState.GetTable(AppState.ProbePath)

                For i As Integer = 0 To tb_Ffpr.Rows.Count - 1
                    Dim day As String = Nothing
                    ' Document numbers below 10 get a leading zero, so 3 gives TEXT03.
                    If tb_Ffpr.Rows(i)(0) < 10 Then
                        day = "0" + Format(Trim(tb_Ffpr.Rows(i)(0)), "")
                    Else
                        day = Format(Trim(tb_Ffpr.Rows(i)(0)), "")
                    End If
                    Dim Ffp As Double
                    If Not AppState.RawValuesMode Then
                        Dim ffp1 As Single
                        If AppState.CorpusMode = 2 Then
                            ffp1 = tb_Ffpr.Rows(i)(2) * 10
                        Else
                            ffp1 = tb_Ffpr.Rows(i)(2)
                        End If
                        If Int(Math.Round(Val(ffp1))) > 999 Then
                            Ffp = 999
                        Else
                            Ffp = Int(Math.Round(Val(ffp1)))
                        End If
                        ' This is the capped half-up correction of case 1. In a mode other than 2,
                        ' a stored 2.5 rounds to the even 2 and then becomes 3.
                        If Val(ffp1) - Ffp >= 0.5 And Ffp < 999 Then Ffp += 1
                    Else
                        Ffp = tb_Ffpr.Rows(i)(2)
                    End If
                    Dim rw As DataRow = tb_ress.NewRow
                    rw("c1") = "TEXT" + Trim(day)
                    ' Unlike the other cases, the form is upper-cased but not trimmed.
                    rw("c2") = UCase(tb_Ffpr.Rows(i)(1))
                    rw("c3") = Ffp
                    tb_ress.Rows.Add(rw)
                Next


            Case 5  'sbc frequency from the bestcoupling table
                AppState.ProbePath = "exp.bestcoupling"
                AppState.ProbeLength = 0
                AppState.CountColumns(AppState.ProbePath, AppState.ProbeLength)
                ' ProbeLength is zeroed before CountColumns and is read back here as the value
                ' compared with 50.
                If AppState.ProbeLength > 50 Then
                    valore = "calc_Ff_report"
                    AppState.TraceProcedure(valore)
                    MsgBox("This procedure fails when variables > 50, sorry!", MsgBoxStyle.OkOnly)
                    Return
                End If

                AppState.ProbePath = "exp.bestcoupling_freq"
                Dim distab As DataTable = AppState.GetTable(AppState.ProbePath)

                ' The loop starts at row 1, so the first row of exp.bestcoupling_freq is never
                ' reported.
                For i As Integer = 1 To distab.Rows.Count - 1
                    Dim new_freq As Single = distab.Rows(i)(2)
                    ' Outside raw mode the frequency is scaled by 10 and rounded to an integer
                    ' with midpoints going to even; for example, 0.37 gives 3.7 and then 4.
                    If Not AppState.RawValuesMode Then new_freq = Int(Math.Round(Val(new_freq * 10)))

                    Dim rw As DataRow = tb_ress.NewRow
                    rw("c1") = Trim(UCase(distab.Rows(i)(0)))
                    rw("c2") = Trim(UCase(distab.Rows(i)(1)))
                    rw("c3") = new_freq
                    tb_ress.Rows.Add(rw)
                Next

            Case 6   ' report for frequency analysis of singles criteria by criteria
                valore = "exp.TR_single_criteria"
                If AppState.TableExists(valore) = False Then
                    escludi = "calc_Ff_report"
                    AppState.TraceProcedure(escludi)
                    MsgBox("Unknown table", MsgBoxStyle.OkOnly)
                    Return
                End If
                AppState.ProbePath = "exp.TR_single_criteria"
                AppState.ProbeLength = 0
                ' The limit here comes from CountVariables rather than CountColumns.
                AppState.CountVariables(AppState.ProbePath, AppState.ProbeLength)
                If AppState.ProbeLength > 50 Then
                    escludi = "calc_Ff_report"
                    AppState.TraceProcedure(escludi)
                    MsgBox("This procedure fails when words > 50, sorry!", MsgBoxStyle.OkOnly)
                    Return
                End If

                AppState.ProbePath = "exp.TR_single_criteria_freq"
                Dim sg_distab As DataTable = AppState.GetTable(AppState.ProbePath)

                ' Row 0 is skipped as in case 5. The frequency is copied without rounding in
                ' either mode, and the typed c3 column converts it.
                For i As Integer = 1 To sg_distab.Rows.Count - 1
                    Dim rw As DataRow = tb_ress.NewRow
                    rw("c1") = Trim(UCase(sg_distab.Rows(i)(0)))
                    rw("c2") = Trim(UCase(sg_distab.Rows(i)(1)))
                    rw("c3") = sg_distab.Rows(i)(2)   ' freq
                    tb_ress.Rows.Add(rw)
                Next

        End Select
        '---------------------------------------------------------------------------------------------

        escludi = "calc_Ff_report"
        ' The collected rows are shown under the name calc_Ff_report for every caso, even when no
        ' rows were added.
        AppState.ShowTable(tb_ress, escludi)

        If AppState.RawValuesMode = True Then
            valore = "Forms report"
            AppState.TraceProcedure(valore)
            AppState.ProbePath = "exp.DOC_freq_Words_Form_Fmax"
            Dim Ff_Fp As DataTable = AppState.GetTable(AppState.ProbePath)
            ' The loop builds a status string that lists each form with its index. Rows A and B
            ' give IDREP= A|IDREP= 0| B|IDREP= 1|END=, with Str adding the space before each
            ' index.
            Dim Line As String = "IDREP="
            Dim ii As Integer = 0
            For ii = 0 To Ff_Fp.Rows.Count - 2
                Line = Line + " " + Trim(Ff_Fp.Rows(ii)(0)) + "|IDREP=" + Str(ii) + "|"
            Next
            ' After the loop ii equals Count - 1, so the last form is appended here with the END=
            ' terminator. With a single form the loop body never runs and ii stays 0.
            Line = Line + " " + Trim(Ff_Fp.Rows(ii)(0)) + "|IDREP=" + Str(ii) + "|END="
            Dim sheet_name As String = "Forms report"
            AppState.ProbePath = "Forms " + sheet_name + Line
            AppState.ShowStatus(AppState.ProbePath)

            '  ______________________
            ' DOCs FREQ FORMA PER FORMA
            '========================
            Dim tb_Fper As New DataTable
            ' Each form adds two untyped columns: its own name and Fp n_, where Str gives n a
            ' leading space, as in Fp 1_. DataTable column names must be unique ignoring case, so
            ' two equal form names raise an exception.
            Dim FormVar(Ff_Fp.Rows.Count - 1) As String
            For nt As Integer = 0 To Ff_Fp.Rows.Count - 1
                tb_Fper.Columns.Add(Trim(Ff_Fp.Rows(nt)(0)))
                tb_Fper.Columns.Add("Fp" + Str(nt + 1) + "_")
                FormVar(nt) = Trim(Ff_Fp.Rows(nt)(0))
            Next
            ' seleziono la tabella Freq
            AppState.ProbePath = "exp.DOC_freq_Words_Form_Fmax"
            Dim tb_FF As DataTable = AppState.GetTable(AppState.ProbePath)
            ' Each form keeps up to 51 entries, indexed by form and by position in that form's
            ' document list; only positions 0 to 49 reach the rows below.
            Dim formvalue(tb_FF.Rows.Count - 1) As String
            Dim Ff_value(tb_FF.Rows.Count - 1, 50) As String
            Dim Fpr_value(tb_FF.Rows.Count - 1, 50) As Double

            ''''''''''''''''''''''''''
            '   INIZIO CICLO GRANDE
            ''''''''''''''''''''''''''
            If caso = 5 Then
                For st1 As Integer = 0 To tb_FF.Rows.Count - 1
                    formvalue(st1) = tb_FF.Rows(st1)(0)  ' word
                    ' With caso 5 each form's documents are the exp.DOC_wrd rows for that word,
                    ' with single quotes doubled so the SQL literal stays intact; column 0 is DOC
                    ' and column 4 is freq.
                    AppState.ProbePath = "SELECT exp.DOC_wrd.DOC, exp.DOC_wrd.word, exp.DOC_wrd.IDVar, exp.DOC_wrd.FF, exp.DOC_wrd.freq FROM exp.DOC_wrd WHERE word='" + Replace(formvalue(st1), "'", "''") + "';"
                    Dim docs As DataTable = AppState.GetTable(AppState.ProbePath)
                    For st2 As Integer = 0 To docs.Rows.Count - 1
                        Ff_value(st1, st2) = UCase(docs.Rows(st2)(0))
                        Fpr_value(st1, st2) = docs.Rows(st2)(4)   ' freq
                    Next
                Next
                ''''''''''''''''''''''''''
            Else
                For st1 As Integer = 0 To tb_FF.Rows.Count - 1
                    formvalue(st1) = tb_FF.Rows(st1)(0)
                    ' For any other caso, a table named exp.DOC_ followed by the form text is read
                    ' for word and FF.
                    AppState.ProbePath = "SELECT word, FF FROM exp.DOC_" + formvalue(st1) + ";"

                    Dim docs As DataTable = AppState.GetTable(AppState.ProbePath)
                    For st2 As Integer = 0 To docs.Rows.Count - 1
                        Ff_value(st1, st2) = UCase(docs.Rows(st2)(0))
                        Fpr_value(st1, st2) = docs.Rows(st2)(1)  ' Ff
                    Next
                Next
            End If
            ''''''''''''''''''''''''''

            ''''''''''''''''''''''''''
            '   FINE CICLO GRANDE
            '''''''''''''''''''''''''''
            '=========================


            For i As Integer = 0 To 49
                ' Exactly 50 rows are produced whatever the number of documents. Row i holds each
                ' form's i-th document and value, and positions a form does not reach keep the
                ' array defaults.
                Dim rw As DataRow = tb_Fper.NewRow
                For j As Integer = 0 To tb_FF.Rows.Count - 1
                    rw(FormVar(j)) = Ff_value(j, i)
                    rw("Fp" + Str(j + 1) + "_") = Fpr_value(j, i)
                Next
                tb_Fper.Rows.Add(rw)
            Next
            Dim sys_name0 As String = "Forms report"
            AppState.ShowTable(tb_Fper, sys_name0)

            valore = "calc_Ff_report"
            AppState.TraceProcedure(valore)

        Else
            ' Outside raw mode the second stage writes a report file. The suggested name ends in
            ' short.xls, and the dialog filter lists only files ending that way.
            valore = "short.xls"
            Dim user_file1 As String
            If Not AppState.IsExample Then
                user_file1 = "Forms_" + valore
            Else
                user_file1 = "Forms_example_" + valore
            End If
            Dim otp1 As New SaveFileDialog
            otp1.FileName = user_file1
            otp1.Filter = "Excel files|*" + valore
            otp1.Title = "  Write an Excel filename to save forms analysis results"
            otp1.InitialDirectory = AppState.DefaultExportFolder
            ' Cancelling, or confirming an empty name, ends the procedure without writing
            ' anything.
            If otp1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Or otp1.FileName = String.Empty Then
                Windows.Forms.Cursor.Current = Cursors.Default
                valore = "calc_Ff_report"
                AppState.TraceProcedure(valore)
            Else
                Windows.Forms.Cursor.Current = Cursors.WaitCursor

                ' The shared buffer is reset and seeded with three line breaks before the form
                ' sections are added.
                AppState.CsvBuffer = String.Empty
                AppState.CsvBuffer = vbNewLine
                AppState.CsvBuffer += vbNewLine
                AppState.CsvBuffer += vbNewLine
                '-------------------------
                AppState.ProbePath = "exp.DOC_freq_Words_Form_Fmax"
                Dim dtvoci As DataTable = AppState.GetTable(AppState.ProbePath)   ' dt per calcolo Words_Form_FMAX
                Dim voci(dtvoci.Rows.Count - 1) As String
                ' Each form gets an h3 heading followed by one brace entry per row of the table
                ' FormVar_ plus the form, using columns fp and docNum. An entry looks like {"fp":
                ' "X", "doc": " 3"}, where Str puts a space before the document number.
                For k As Integer = 0 To dtvoci.Rows.Count - 1
                    voci(k) = dtvoci.Rows(k)(0)
                    AppState.CsvBuffer += vbNewLine
                    AppState.CsvBuffer = AppState.CsvBuffer + "<h3>" + UCase(voci(k)) + "</h3>"
                    AppState.CsvBuffer += vbNewLine
                    AppState.ProbePath = "SELECT IdRep, fp, docNum FROM FormVar_" + voci(k) + ";"

                    Dim IDREP_Fp_DOC As DataTable = AppState.GetTable(AppState.ProbePath)
                    Dim cc As Integer = 0
                    ' Every row except the last ends with a comma. After the loop cc equals Count
                    ' - 1, and that last row is written separately without the comma; with a
                    ' single row the loop is skipped and cc stays 0.
                    For q As Integer = 0 To IDREP_Fp_DOC.Rows.Count - 2
                        AppState.CsvBuffer = AppState.CsvBuffer + "{" + """fp"": """ & UCase(IDREP_Fp_DOC.Rows(q)(1)) & """"c & ", ""doc"": " & """"c & Str(IDREP_Fp_DOC.Rows(q)(2)) & """"c & "}," & vbNewLine
                        cc = cc + 1
                    Next
                    AppState.CsvBuffer = AppState.CsvBuffer + "{" + """fp"": """ & UCase(IDREP_Fp_DOC.Rows(cc)(1)) & """"c & ", ""doc"": " & """"c & Str(IDREP_Fp_DOC.Rows(cc)(2)) & """"c & "}" & vbNewLine
                    AppState.CsvBuffer += vbNewLine
                    AppState.CsvBuffer += vbNewLine
                    ' <br> separates form sections but is not added after the last one.
                    If k < dtvoci.Rows.Count - 1 Then
                        AppState.CsvBuffer += "<br>"
                    End If
                Next
                AppState.CsvBuffer += vbNewLine
                AppState.CsvBuffer += vbNewLine

                ' The temp folder under the common application data directory is recorded in the
                ' dir_temp element of the info block.
                Dim path_temp As String = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\temp"
                Dim xml As String = Nothing
                xml = "<softwareINFO>"
                xml = xml + "<SystemINFO>" + vbNewLine
                xml = xml + "<dir_temp>" + path_temp + "</dir_temp>"
                xml = xml + "<program>GALLEFEN</program>"
                If Not AppState.IsExample Then
                    xml = xml + vbNewLine + "<IsItExample>FALSE</IsItExample>" + vbNewLine + "<title>Forms analysis</title>"
                    xml = xml + vbNewLine + "<corpus_language>" + AppState.CorpusLanguage + "</corpus_language>"
                Else
                    xml = xml + vbNewLine + "<IsItExample>TRUE</IsItExample>" + vbNewLine + "<title>Forms analysis</title>"
                    xml = xml + vbNewLine + "<corpus_language>" + AppState.CorpusLanguage + "</corpus_language>"
                End If

                ' Non-example reports get empty cod, doc and mycak elements; examples get only
                ' cod.
                If Not AppState.IsExample Then
                    xml = xml + vbNewLine + "<cod></cod>"
                    xml = xml + vbNewLine + "<doc></doc>"
                    xml = xml + vbNewLine + "<mycak></mycak>"
                Else
                    xml = xml + vbNewLine + "<cod></cod>"
                End If

                ' The graph element is 0 for cases 1, 2 and 4, 16 for case 3, and 15 for cases 5
                ' and 6; any other caso writes no graph element.
                Select Case caso
                    Case 1
                        xml = xml + vbNewLine + "<graph>0</graph>"
                    Case 2
                        xml = xml + vbNewLine + "<graph>0</graph>"
                    Case 3
                        xml = xml + vbNewLine + "<graph>16</graph>"
                    Case 4
                        xml = xml + vbNewLine + "<graph>0</graph>"
                    Case 5
                        xml = xml + vbNewLine + "<graph>15</graph>"
                    Case 6
                        xml = xml + vbNewLine + "<graph>15</graph>"
                End Select

                xml = xml + vbNewLine + "</SystemINFO>"
                ' The file is laid out as info block, header, form sections and footer. The buffer
                ' is cleared right after being copied, so its text does not stay in shared state.
                Dim header As String
                If Not AppState.IsExample Then
                    header = ImageResources.ReportHeader()
                Else
                    header = ImageResources.ExampleReportHeader()
                End If
                xml = xml + vbNewLine + header + vbNewLine
                xml = xml + AppState.CsvBuffer
                AppState.CsvBuffer = String.Empty
                Dim footer As String
                If Not AppState.IsExample Then
                    footer = ImageResources.ReportFooter()
                Else
                    footer = ImageResources.ExampleReportFooter()
                End If
                xml = xml + vbNewLine + footer

                Try
                    Dim valx As String = otp1.FileName
                    ' The chosen file name is prepared first, before any writing starts.
                    AppState.PrepareOutputFile(valx)
                    ' The second argument True opens the file in append mode, after
                    ' PrepareOutputFile has removed an existing file.
                    Using sw As New System.IO.StreamWriter(otp1.FileName, True)
                        sw.WriteLine(xml)
                        sw.Close()
                        Windows.Forms.Cursor.Current = Cursors.Default
                        ' The writer is closed before the file is started, so the whole text is on
                        ' disk when the program associated with the file opens it.
                        System.Diagnostics.Process.Start(otp1.FileName)
                    End Using
                    '==========================================================================================
                Catch excp As Exception
                    ' A failure while preparing, writing or opening the file is shown in a message
                    ' box, and the procedure still traces its end.
                    MessageBox.Show(excp.Message)

                End Try
                valore = "calc_Ff_report"
                AppState.TraceProcedure(valore)
            End If

        End If
    End Sub

End Module
