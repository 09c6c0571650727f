' Exports analysis tables to spreadsheet files when the export button is clicked, asking for a
' file name before each export and reporting success or failure after each save. The handler takes
' one of two paths on AppState._isLocked. When it is false, it exports up to two tables, after
' asking whether to include an extra column and choosing the source tables from file checks. When
' it is true, it first makes sure the analysis has run, through IsAnalysisDone and RunAnalysis2,
' then exports up to three other tables. Each export loads tables with AppState.LoadTable,
' reshapes them in memory and passes the result to AppState.SaveTableToExcel. AppState.ProbePath
' is overwritten before most loads and file actions, so at any step it holds the last path set.
Partial Class ChartForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every export follows the same pattern: it builds a default file name from two string-table
    ''' pieces, opens a SaveFileDialog in AppState.DefaultExportFolder, and continues only when the
    ''' user confirms and a file name remains. A cancel skips only that one export, and the exports
    ''' after it are still offered in turn.
    ''' </summary>
    Private Sub ExportButtonClick(ByVal e As System.Object, ByVal as1 As System.EventArgs) Handles ExportButton.Click

        Dim ready As Integer
        Dim addt, ti, id, i, k, j As Integer
        Dim risp As Object
        Dim nome As String
        Dim colName As Object
        Dim rowCount As Integer
        Dim getFlag As Short
        Dim nRows As Integer
        Dim ccc, x As Short
        Dim total As Integer
        Dim Nf As String
        Dim rigaold As Integer
        Dim r1, fileFlag, multi As Short
        Dim fff, fff1, fff2, fff3, fff4, fff5 As SaveFileDialog
        Dim msg, titolo2 As String
        Dim temp, tefia As DataTable
        Dim msg2, titolo3 As String
        Dim temp1, temp11, temp4, Temp111, temp5 As DataTable
        Dim msg4, titolo4 As String
        Dim finale As DataTable
        Dim temp6, temp33, temp44, temp555 As DataTable
        Dim righe As DataRow
        Dim msg1, titolo1 As String
        Dim temp8 As DataTable
        Dim msg5, titolo5 As String
        Dim temp9, temp99, finale1 As DataTable
        Dim vtemp As DataRow
        Dim msg6, titolo6 As String
        Dim tutto, temp200, temp201, temp202 As DataTable
        Dim row1, row2, row3 As DataRow
        Dim sq As String
        Dim vetr As Boolean

        ' The unlocked path offers the optional first export and then exactly one of two
        ' alternative second exports, chosen by fileFlag. The Else path at the end of the method
        ' makes sure the analysis results exist before it exports.
        If AppState._isLocked = False Then

            r1 = 0
            sq = StringTable2.GetString(858468364)
            If AppState.ItemExists(sq) = True Then
                r1 = 1
            End If

            Cursor.Current = Cursors.WaitCursor
            ' The first export is offered only when elr(13) is zero. The later exports do not
            ' depend on that setting.
            If AppState.elr(13) = 0 Then

                nome = StringTable2.GetString(858699106)
                nome = nome & StringTable2.GetString(858451720)

                fff = New SaveFileDialog
                fff.FileName = nome
                fff.Filter = StringTable2.GetString(858433792)
                fff.Title = StringTable2.GetString(858433819)
                fff.InitialDirectory = AppState.DefaultExportFolder

                ' And does not short-circuit, so FileName is read even after a cancel. The export
                ' runs only when the dialog returns OK and the name is not empty.
                If fff.ShowDialog() = DialogResult.OK And fff.FileName <> String.Empty Then

                    ' risp is an Object, so the loop bounds and Str calls below work on
                    ' DocumentCount through late binding. Later in the method the same variable
                    ' holds a column name.
                    risp = AppState.DocumentCount
                    Nf = StringTable2.GetString(858699131)

                    ' The query text grows by one fixed piece per document from the second to the
                    ' next-to-last. With DocumentCount 4 the loop adds pieces for 2 and 3, and the
                    ' line after it closes the text with 4. With DocumentCount 2 or less the loop
                    ' does not run, and only the closing piece is added.
                    For ti = 2 To risp - 1
                        Nf = Nf & StringTable2.GetString(858699103) & Trim(Str(ti)) & StringTable2.GetString(858397344)
                    Next

                    Nf = Nf & StringTable2.GetString(858699103) & Trim(Str(risp)) & StringTable2.GetString(858699061)

                    temp = AppState.LoadTable(Nf)

                    ' Column 0 gets a fixed name. Each later column gets a common prefix followed
                    ' by its index plus one, so column 1 ends in 2 and column 3 ends in 4.
                    temp.Columns(0).ColumnName = StringTable2.GetString(858699143)
                    For _rowIndex = 1 To temp.Columns.Count - 1
                        temp.Columns(_rowIndex).ColumnName = StringTable2.GetString(858699156) & Trim(Str(_rowIndex + 1)) ' PER LE VARIE ANALISI
                    Next

                    Cursor.Current = Cursors.WaitCursor

                    msg = StringTable2.GetString(858433538)
                    titolo2 = AppState.Messages(1744) & StringTable2.GetString(858433548)
                    ' SaveTableToExcel returns True on success. The failure message shown below is
                    ' the same text passed in as the title.
                    vetr = AppState.SaveTableToExcel(fff.FileName, temp, msg, titolo2)

                    If vetr = True Then
                        MsgBox(AppState.Messages(1709), , Nothing)
                    Else
                        MsgBox(AppState.Messages(1744) & StringTable2.GetString(858433548), , Nothing)
                    End If

                    Cursor.Current = Cursors.Default

                End If

            End If

            ' MsgBox returns 6 for Yes. Only a Yes sets addt, and addt then switches every later
            ' path and column layout to the variant with the extra column.
            x = MsgBox(AppState.Messages(1185), vbYesNo + vbQuestion)
            ' addt defaults to 0, so any answer other than Yes keeps the layout without the extra
            ' column.
            addt = 0
            If x = 6 Then
                ' AddRowZero() is left out: no file holds its body.
                addt = 1 ' AGGIUNTI
            End If

            If addt = 1 Then

                ' ProbePath is set first and then passed to LoadTable, so the shared field and the
                ' loaded table refer to the same path.
                AppState.ProbePath = StringTable2.GetString(858401446)
                tefia = AppState.LoadTable(AppState.ProbePath)
                ' rigaold holds a column count here. The later branch reuses it to hold a row
                ' count.
                rigaold = tefia.Columns.Count
                ccc = 0

                ' The scan does not stop at a match. ccc ends at 1 if any column name matches, and
                ' stays 0 only if none does.
                For i = 0 To rigaold - 1

                    If tefia.Columns(i).ColumnName = StringTable2.GetString(858698848) Then
                        ccc = 1
                    End If
                Next i

                ' The first file is shown only when the loaded table lacks the expected column.
                ' The second file below is shown whenever addt is 1.
                If ccc = 0 Then

                    AppState.ProbePath = StringTable2.GetString(858698863)
                    AppState.ShowFile(AppState.ProbePath)

                End If

                AppState.ProbePath = StringTable2.GetString(858698786)
                AppState.ShowFile(AppState.ProbePath)

            End If

            fileFlag = 0
            ' fileFlag decides which of the two second exports is offered. The same variable is
            ' set again later from a different item for the locked path.
            If AppState.ItemExists(_filePaths(1)) = True Then
                fileFlag = 1
            End If

            getFlag = 0
            sq = StringTable2.GetString(858425178)
            If AppState.ItemExists(sq) = True Then
                getFlag = 1
            End If

            If fileFlag = 1 Then

                nome = StringTable2.GetString(858698889)
                nome = nome & StringTable2.GetString(858451720)
                fff1 = New SaveFileDialog
                fff1.FileName = nome
                fff1.Filter = StringTable2.GetString(858433792)
                fff1.Title = StringTable2.GetString(858433819)
                fff1.InitialDirectory = AppState.DefaultExportFolder

                ' This is the inverse of the usual check. A cancel or an empty name only restores
                ' the cursor, and nothing is saved.
                If fff1.ShowDialog() <> DialogResult.OK Or fff1.FileName = String.Empty Then
                    Cursor.Current = Cursors.Default
                Else
                    multi = 0
                    Cursor.Current = Cursors.WaitCursor

                    AppState.ProbePath = StringTable2.GetString(858683430)
                    temp1 = AppState.LoadTable(AppState.ProbePath)
                    ' The name of column 1 decides which of two paths is counted next. Because
                    ' colName is an Object, the comparison with the string is late bound.
                    colName = temp1.Columns(1).ColumnName

                    If colName = StringTable2.GetString(858392344) Then
                        AppState.ProbePath = StringTable2.GetString(858699619)
                    Else
                        AppState.ProbePath = StringTable2.GetString(858699530)
                    End If

                    ' LastCount is cleared before CountRows, so a call that leaves it untouched
                    ' reads as zero rows.
                    AppState.LastCount = 0
                    AppState.CountRows(AppState.ProbePath, AppState.LastCount)
                    rigaold = CInt(AppState.LastCount)

                    ' More than one counted row selects the multi layouts below. A count of 0 or 1
                    ' selects the single layouts.
                    If rigaold > 1 Then
                        multi = 1
                    End If

                    AppState.ProbePath = StringTable2.GetString(858401446)
                    temp11 = AppState.LoadTable(AppState.ProbePath)
                    ' The name of column 2 of this table is placed between two fixed pieces of the
                    ' path. The four path variants below come from multi combined with addt.
                    risp = temp11.Columns(2).ColumnName

                    If multi = 1 Then
                        If addt <> 1 Then
                            AppState.ProbePath = StringTable2.GetString(858699707) + risp + StringTable2.GetString(858699510)
                        Else
                            AppState.ProbePath = StringTable2.GetString(858704214) + risp + StringTable2.GetString(858704260)
                        End If
                        AppState.LastCount = 0
                        AppState.CountRows(AppState.ProbePath, AppState.LastCount)
                        rowCount = CInt(AppState.LastCount)
                    Else
                        If addt <> 1 Then
                            AppState.ProbePath = StringTable2.GetString(858703891) + risp + StringTable2.GetString(858704716)
                        Else
                            AppState.ProbePath = StringTable2.GetString(858704857) + risp + StringTable2.GetString(858704716)
                        End If
                        AppState.LastCount = 0
                        AppState.CountRows(AppState.ProbePath, AppState.LastCount)
                        rowCount = CInt(AppState.LastCount)
                    End If

                    ' ProbePath still holds the path whose rows were just counted, so rowCount and
                    ' temp4 describe the same result.
                    temp4 = AppState.LoadTable(AppState.ProbePath)

                    If addt <> 1 Then
                        ' The two inserted columns shift every loaded column right by two, so the
                        ' first loaded column is now at index 2. That is why the renames start at
                        ' index 2.
                        temp4.Columns.Add(StringTable2.GetString(858417779)).SetOrdinal(0)
                        temp4.Columns.Add(StringTable2.GetString(858704403)).SetOrdinal(1)
                        temp4.Columns(2).ColumnName = StringTable2.GetString(858513094)
                        temp4.Columns(3).ColumnName = StringTable2.GetString(858292462)

                        AppState.ProbePath = StringTable2.GetString(858704412)
                        Temp111 = AppState.LoadTable(AppState.ProbePath)

                        ' The new leading columns are filled from the other table by row position.
                        ' That table must have at least rowCount rows, or indexing Rows throws.
                        For _rowIndex = 1 To rowCount
                            temp4.Rows(_rowIndex - 1)(0) = Temp111.Rows(_rowIndex - 1)(0)
                            temp4.Rows(_rowIndex - 1)(1) = Temp111.Rows(_rowIndex - 1)(1)
                        Next
                    Else
                        temp4.Columns.Add(StringTable2.GetString(858417779)).SetOrdinal(0)
                        temp4.Columns.Add(StringTable2.GetString(858704403)).SetOrdinal(1)
                        temp4.Columns(2).ColumnName = StringTable2.GetString(858513094)
                        ' With the extra column, three loaded columns sit at indexes 2 to 4 after
                        ' the insert and are renamed.
                        temp4.Columns(3).ColumnName = StringTable2.GetString(858491060)
                        temp4.Columns(4).ColumnName = StringTable2.GetString(858292462)

                        AppState.ProbePath = StringTable2.GetString(858704412)
                        temp5 = AppState.LoadTable(AppState.ProbePath)

                        For _rowIndex = 1 To rowCount
                            temp4.Rows(_rowIndex - 1)(0) = temp5.Rows(_rowIndex - 1)(0)
                            temp4.Rows(_rowIndex - 1)(1) = temp5.Rows(_rowIndex - 1)(1)
                        Next

                        ' Only the sixth column is dropped, so this keeps the layout at five
                        ' columns when the load returns one more.
                        If temp4.Columns.Count > 5 Then
                            temp4.Columns.RemoveAt(5)
                        End If
                    End If

                    Cursor.Current = Cursors.WaitCursor
                    msg2 = StringTable2.GetString(858433538)
                    titolo3 = AppState.Messages(1744) & StringTable2.GetString(858433548)
                    vetr = AppState.SaveTableToExcel(fff1.FileName, temp4, msg2, titolo3)

                    If vetr = True Then
                        MsgBox(AppState.Messages(1709), , Nothing)
                    Else
                        MsgBox(AppState.Messages(1744) & StringTable2.GetString(858433548), , Nothing)
                    End If

                    Cursor.Current = Cursors.Default
                End If

            Else

                nome = StringTable2.GetString(858698889)
                nome = nome & StringTable2.GetString(858451720)
                fff2 = New SaveFileDialog
                fff2.FileName = nome
                fff2.Filter = StringTable2.GetString(858433792)
                fff2.Title = StringTable2.GetString(858433819)
                fff2.InitialDirectory = AppState.DefaultExportFolder

                If fff2.ShowDialog() <> DialogResult.OK Or fff2.FileName = String.Empty Then
                    Cursor.Current = Cursors.Default
                Else
                    Cursor.Current = Cursors.WaitCursor
                    multi = 0

                    AppState.ProbePath = StringTable2.GetString(858401446)
                    temp33 = AppState.LoadTable(AppState.ProbePath)
                    ' As in the other branch, the name of column 2 is placed inside the path of
                    ' the table to export.
                    risp = temp33.Columns(2).ColumnName

                    If addt <> 1 Then
                        AppState.ProbePath = StringTable2.GetString(858705256) + risp + StringTable2.GetString(858705228)
                    Else
                        AppState.ProbePath = StringTable2.GetString(858705283) + risp + StringTable2.GetString(858704999)
                    End If

                    temp6 = AppState.LoadTable(AppState.ProbePath)
                    ' Here the row count comes from the loaded table itself, not from CountRows.
                    rowCount = temp6.Rows.Count
                    ' finale is filled only in the extra-column case. Otherwise temp6 is reshaped
                    ' in place and saved.
                    finale = New DataTable

                    If addt <> 1 Then
                        temp6.Columns.Add(StringTable2.GetString(858417779)).SetOrdinal(0)
                        temp6.Columns.Add(StringTable2.GetString(858704403)).SetOrdinal(1)
                        temp6.Columns(2).ColumnName = StringTable2.GetString(858513094)
                        temp6.Columns(3).ColumnName = StringTable2.GetString(858292462)

                        ' When eqt has more than one entry, the leading columns come from a
                        ' different table than in the single-entry case.
                        If AppState.eqt.Count > 1 Then
                            AppState.ProbePath = StringTable2.GetString(858705057)
                        Else
                            AppState.ProbePath = StringTable2.GetString(858704412)
                        End If
                        temp44 = AppState.LoadTable(AppState.ProbePath)

                        For _rowIndex = 1 To rowCount
                            temp6.Rows(_rowIndex - 1)(0) = temp44.Rows(_rowIndex - 1)(0)
                            temp6.Rows(_rowIndex - 1)(1) = temp44.Rows(_rowIndex - 1)(1)
                            ' Each value in column 2 is trimmed and given a fixed prefix, so a
                            ' stored " 7 " becomes the prefix followed by "7".
                            temp6.Rows(_rowIndex - 1)(2) = StringTable2.GetString(858287121) & Trim(temp6.Rows(_rowIndex - 1)(2).ToString())
                        Next

                        ' The column is removed by name first. RemoveAt(4) then uses the positions
                        ' that remain after that removal.
                        temp6.Columns.Remove(StringTable2.GetString(858468743))
                        temp6.Columns.RemoveAt(4)
                    Else
                        If AppState.eqt.Count > 1 Then
                            AppState.ProbePath = StringTable2.GetString(858705057)
                        Else
                            AppState.ProbePath = StringTable2.GetString(858704412)
                        End If
                        temp555 = AppState.LoadTable(AppState.ProbePath)

                        finale.Columns.Add(StringTable2.GetString(858417779))
                        finale.Columns.Add(StringTable2.GetString(858704403))
                        finale.Columns.Add(StringTable2.GetString(858513094))
                        ' This column is created with a type resolved from a string-table name.
                        ' The other columns take the default column type.
                        finale.Columns.Add(StringTable2.GetString(858491060), System.Type.GetType(StringTable2.GetString(858440778)))
                        finale.Columns.Add(StringTable2.GetString(858292462))

                        ' temp6 keeps its loaded layout in this branch, so its columns 0, 1 and 2
                        ' are read directly, while the leading values come from temp555 by the
                        ' same row position.
                        For _rowIndex = 1 To rowCount
                            righe = finale.NewRow()
                            righe(StringTable2.GetString(858417779)) = temp555.Rows(_rowIndex - 1)(0)
                            righe(StringTable2.GetString(858704403)) = temp555.Rows(_rowIndex - 1)(1)
                            righe(StringTable2.GetString(858513094)) = StringTable2.GetString(858287121) & Trim(temp6.Rows(_rowIndex - 1)(0).ToString())

                            ' FormatNumber with 4 gives four decimals, so 2.5 becomes "2.5000"
                            ' with the current culture's separators. An empty cell stores 0.
                            If temp6.Rows(_rowIndex - 1)(1).ToString() <> String.Empty Then
                                righe(StringTable2.GetString(858491060)) = FormatNumber(temp6.Rows(_rowIndex - 1)(1), 4)
                            Else
                                righe(StringTable2.GetString(858491060)) = 0
                            End If

                            righe(StringTable2.GetString(858292462)) = temp6.Rows(_rowIndex - 1)(2)
                            finale.Rows.Add(righe)
                        Next
                    End If

                    Cursor.Current = Cursors.WaitCursor
                    msg4 = StringTable2.GetString(858433538)
                    titolo4 = AppState.Messages(1744) & StringTable2.GetString(858433548)

                    ' The table saved matches the branch that built it: temp6 reshaped in place,
                    ' or the new finale table.
                    If addt <> 1 Then
                        vetr = AppState.SaveTableToExcel(fff2.FileName, temp6, msg4, titolo4)
                        If vetr = True Then
                            MsgBox(AppState.Messages(1709), , Nothing)
                        Else
                            MsgBox(AppState.Messages(1744) & StringTable2.GetString(858433548), , Nothing)
                        End If
                    Else
                        vetr = AppState.SaveTableToExcel(fff2.FileName, finale, msg4, titolo4)
                        If vetr = True Then
                            MsgBox(AppState.Messages(1709), , Nothing)
                        Else
                            MsgBox(AppState.Messages(1744) & StringTable2.GetString(858433548), , Nothing)
                        End If
                    End If

                    Cursor.Current = Cursors.Default
                End If
            End If

        Else

            ' ready starts at 0, so IsAnalysisDone returns 1 only when the result table exists.
            ' RunAnalysis2 runs only when it does not.
            ready = CInt(IsAnalysisDone(ready))
            If ready = 0 Then
                RunAnalysis2()
            End If

            ' This mirrors the first export of the unlocked path but starts from different
            ' string-table pieces and uses a different name for column 0.
            If AppState.elr(13) = 0 Then

                nome = StringTable2.GetString(858699106)
                nome = nome & StringTable2.GetString(858451720)
                fff5 = New SaveFileDialog
                fff5.FileName = nome
                fff5.Filter = StringTable2.GetString(858433792)
                fff5.Title = StringTable2.GetString(858433819)
                fff5.InitialDirectory = AppState.DefaultExportFolder

                If fff5.ShowDialog() = DialogResult.OK And fff5.FileName <> String.Empty Then

                    risp = AppState.DocumentCount
                    Nf = StringTable2.GetString(858381024)

                    ' The query is built the same way as in the unlocked path: one piece for each
                    ' document from 2 to DocumentCount minus 1, then a closing piece for the last
                    ' document.
                    For ti = 2 To risp - 1
                        Nf = Nf & StringTable2.GetString(858699103) & Trim(Str(ti)) & StringTable2.GetString(858397344)
                    Next

                    Nf = Nf & StringTable2.GetString(858699103) & Trim(Str(risp)) & StringTable2.GetString(858705693)

                    temp8 = AppState.LoadTable(Nf)

                    temp8.Columns(0).ColumnName = StringTable2.GetString(858705523)
                    For _rowIndex = 1 To temp8.Columns.Count - 1
                        temp8.Columns(_rowIndex).ColumnName = StringTable2.GetString(858699156) & Trim(Str(_rowIndex + 1)) ' PER LE VARIE ANALISI
                    Next

                    Cursor.Current = Cursors.WaitCursor

                    msg1 = StringTable2.GetString(858433538)
                    titolo1 = AppState.Messages(1744) & StringTable2.GetString(858433548)
                    vetr = AppState.SaveTableToExcel(fff5.FileName, temp8, msg1, titolo1)

                    If vetr = True Then
                        MsgBox(AppState.Messages(1709), , Nothing)
                    Else
                        MsgBox(AppState.Messages(1744) & StringTable2.GetString(858433548), , Nothing)
                    End If

                    Cursor.Current = Cursors.Default

                End If

            End If

            fileFlag = 0
            ' This fileFlag decides below how the last export is built.
            sq = StringTable2.GetString(858380373)
            If AppState.ItemExists(sq) = True Then
                fileFlag = 1
            End If

            nome = StringTable2.GetString(858705474)
            nome = nome & StringTable2.GetString(858451720)
            fff3 = New SaveFileDialog
            fff3.FileName = nome
            fff3.Filter = StringTable2.GetString(858433792)
            fff3.Title = StringTable2.GetString(858433819)
            fff3.InitialDirectory = AppState.DefaultExportFolder

            If fff3.ShowDialog() = DialogResult.OK And fff3.FileName <> String.Empty Then

                Cursor.Current = Cursors.WaitCursor

                AppState.ProbePath = StringTable2.GetString(858705443)
                ' temp9 supplies most values and the row filter, while temp99 supplies one column
                ' and the row count. Both are read by the same row index, so temp9 needs at least
                ' as many rows as temp99.
                temp9 = AppState.LoadTable(AppState.ProbePath)
                AppState.ProbePath = StringTable2.GetString(858705615)
                temp99 = AppState.LoadTable(AppState.ProbePath)
                nRows = temp99.Rows.Count

                finale1 = New DataTable
                ' The layout has five fixed columns, then one numbered column per group, then a
                ' final total column.
                finale1.Columns.Add(StringTable2.GetString(858417779))
                finale1.Columns.Add(StringTable2.GetString(858702127))
                finale1.Columns.Add(StringTable2.GetString(858702136))
                finale1.Columns.Add(StringTable2.GetString(858702092))
                finale1.Columns.Add(StringTable2.GetString(858702306))

                ' Group columns are numbered from 1. With GroupCount 3 they end in 1, 2 and 3, and
                ' with GroupCount 0 no group column is added.
                For k = 1 To AppState.GroupCount
                    finale1.Columns.Add(StringTable2.GetString(858702317) & Trim(Str(k)))
                Next

                finale1.Columns.Add(StringTable2.GetString(858702334))

                For _rowIndex = 1 To nRows

                    ' Rows whose column 2 holds zero are left out of the export entirely.
                    If temp9.Rows(_rowIndex - 1)(2) <> 0 Then

                        vtemp = finale1.NewRow()

                        ' With more than one entry in eqt, the stored position is replaced by the
                        ' text of that eqt entry. With a single entry or none, the raw value is
                        ' copied as it is.
                        If AppState.eqt.Count > 1 Then
                            ' Column 0 holds a 1-based position in eqt, hence the minus one;
                            ' a stored value of 1 reads eqt(0).
                            vtemp(StringTable2.GetString(858417779)) = AppState.eqt(temp9.Rows(_rowIndex - 1)(0) - 1).ToString()
                        Else
                            vtemp(StringTable2.GetString(858417779)) = temp9.Rows(_rowIndex - 1)(0)
                        End If

                        ' Only this column comes from temp99. It is paired with temp9 by row
                        ' position, not by a key.
                        vtemp(StringTable2.GetString(858702127)) = temp99.Rows(_rowIndex - 1)(1)
                        vtemp(StringTable2.GetString(858702136)) = temp9.Rows(_rowIndex - 1)(1)
                        vtemp(StringTable2.GetString(858702092)) = temp9.Rows(_rowIndex - 1)(2)

                        ' Columns 1 and 2 are compared through Str, so equal numbers give equal
                        ' text and the flag becomes 1. For example 3 and 3 both give " 3", while 3
                        ' and 4 give 0.
                        If Str(temp9.Rows(_rowIndex - 1)(1)) = Str(temp9.Rows(_rowIndex - 1)(2)) Then
                            vtemp(StringTable2.GetString(858702306)) = 1
                        Else
                            vtemp(StringTable2.GetString(858702306)) = 0
                        End If

                        ' Group j is read from temp9 column j + 2, so group 1 is column 3 and the
                        ' last group is column GroupCount + 2. The total is their sum, so values
                        ' 2, 5 and 1 give 8.
                        total = 0
                        For j = 1 To AppState.GroupCount
                            vtemp(StringTable2.GetString(858702317) & Trim(Str(j))) = temp9.Rows(_rowIndex - 1)(j + 2)
                            total = total + temp9.Rows(_rowIndex - 1)(j + 2)
                        Next

                        vtemp(StringTable2.GetString(858702334)) = total
                        finale1.Rows.Add(vtemp)

                    End If
                Next

                Cursor.Current = Cursors.WaitCursor
                msg5 = StringTable2.GetString(858433538)
                titolo5 = AppState.Messages(1744) & StringTable2.GetString(858433548)
                vetr = AppState.SaveTableToExcel(fff3.FileName, finale1, msg5, titolo5)

                If vetr = True Then
                    MsgBox(AppState.Messages(1709), , Nothing)
                Else
                    MsgBox(AppState.Messages(1744) & StringTable2.GetString(858433548), , Nothing)
                End If

                Cursor.Current = Cursors.Default
            End If

            nome = StringTable2.GetString(858702276)
            nome = nome & StringTable2.GetString(858451720)
            fff4 = New SaveFileDialog
            fff4.FileName = nome
            fff4.Filter = StringTable2.GetString(858433792)
            fff4.Title = StringTable2.GetString(858433819)
            fff4.InitialDirectory = AppState.DefaultExportFolder

            ' The analysis check is repeated after the dialog. ready keeps its earlier value, so a
            ' result already found still reads as done.
            If fff4.ShowDialog() = DialogResult.OK And fff4.FileName <> String.Empty Then

                tutto = New DataTable
                id = 0

                ready = CInt(IsAnalysisDone(ready))
                If ready = 0 Then
                    RunAnalysis2()
                End If

                id = 1

                If fileFlag = 1 Then

                    If id <> 1 Then

                        AppState.ProbePath = StringTable2.GetString(858702303) & Trim(Str(AppState.GroupCount)) & StringTable2.GetString(858701845)
                        temp200 = AppState.LoadTable(AppState.ProbePath)
                        rowCount = temp200.Rows.Count

                        tutto.Columns.Add(StringTable2.GetString(858513094))
                        tutto.Columns.Add(StringTable2.GetString(858705523))

                        For _rowIndex = 1 To rowCount
                            row1 = tutto.NewRow()
                            row1(StringTable2.GetString(858513094)) = temp200.Rows(_rowIndex - 1)(0)
                            row1(StringTable2.GetString(858705523)) = temp200.Rows(_rowIndex - 1)(1)
                            tutto.Rows.Add(row1)
                        Next

                    Else

                        ' The group count is inserted into the path as text, so GroupCount 4 adds
                        ' "4" between the two fixed pieces.
                        AppState.ProbePath = StringTable2.GetString(858702017) & Trim(Str(AppState.GroupCount)) & StringTable2.GetString(858702593)
                        temp201 = AppState.LoadTable(AppState.ProbePath)
                        rowCount = temp201.Rows.Count

                        tutto.Columns.Add(StringTable2.GetString(858513094))
                        tutto.Columns.Add(StringTable2.GetString(858491060))
                        tutto.Columns.Add(StringTable2.GetString(858705523))

                        ' The three source columns are copied by position into the three named
                        ' columns of tutto, one row per source row.
                        For _rowIndex = 1 To rowCount
                            row2 = tutto.NewRow()
                            row2(StringTable2.GetString(858513094)) = temp201.Rows(_rowIndex - 1)(0)
                            row2(StringTable2.GetString(858491060)) = temp201.Rows(_rowIndex - 1)(1)
                            row2(StringTable2.GetString(858705523)) = temp201.Rows(_rowIndex - 1)(2)
                            tutto.Rows.Add(row2)
                        Next

                    End If

                Else

                    ' This path contains the group count twice, each time as trimmed text between
                    ' fixed pieces.
                    AppState.ProbePath = StringTable2.GetString(858376944) & Trim(Str(AppState.GroupCount)) & StringTable2.GetString(858702814) & Trim(Str(AppState.GroupCount)) & StringTable2.GetString(858702374)
                    temp202 = AppState.LoadTable(AppState.ProbePath)
                    rowCount = temp202.Rows.Count

                    tutto.Columns.Add(StringTable2.GetString(858513094))
                    tutto.Columns.Add(StringTable2.GetString(858491060))
                    tutto.Columns.Add(StringTable2.GetString(858705523))

                    For _rowIndex = 1 To rowCount
                        row3 = tutto.NewRow()
                        ' The first column gets the same fixed prefix used for the earlier
                        ' exports, placed before the stored value.
                        row3(StringTable2.GetString(858513094)) = StringTable2.GetString(858287121) & temp202.Rows(_rowIndex - 1)(0)
                        row3(StringTable2.GetString(858491060)) = temp202.Rows(_rowIndex - 1)(1)

                        If AppState.eqt.Count > 1 Then
                            ' Column 2 holds a 1-based position in eqt, so a stored value of
                            ' 3 reads eqt(2).
                            row3(StringTable2.GetString(858705523)) = AppState.eqt(temp202.Rows(_rowIndex - 1)(2) - 1).ToString()
                        Else
                            row3(StringTable2.GetString(858705523)) = temp202.Rows(_rowIndex - 1)(2)
                        End If

                        tutto.Rows.Add(row3)
                    Next

                End If

                ' Every loop in this method counts with _rowIndex, which the method does not
                ' declare. This line leaves it at 1 once the last table is built.
                _rowIndex = 1

                Cursor.Current = Cursors.WaitCursor
                msg6 = StringTable2.GetString(858433538)
                titolo6 = AppState.Messages(1744) & StringTable2.GetString(858433548)
                vetr = AppState.SaveTableToExcel(fff4.FileName, tutto, msg6, titolo6)

                If vetr = True Then
                    MsgBox(AppState.Messages(1709), , Nothing)
                Else
                    MsgBox(AppState.Messages(1744) & StringTable2.GetString(858433548), , Nothing)
                End If

                Cursor.Current = Cursors.Default
            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns 1 once the result table that RunAnalysis2 writes exists; otherwise the value passed in.
    ''' </summary>
    Private Function IsAnalysisDone(ByVal ready As Integer) As Integer
        ' A missing table returns the argument unchanged. Passing 0 then gives 0, while passing 1
        ' gives 1 whether or not the table exists.
        If AppState.TableExists(StringTable2.GetText(858425307)) Then ready = 1
        Return ready
    End Function

End Class
