' Builds two output files for the entry keyed by AppState.ekz(4). It first checks two probed
' counts, then fills intermediate DataTables and hands them to AppState.ExportTableToFile. Next it
' asks for a file name and writes one file line by line, while gathering a second copy of the
' content in the html string. Along the way it turns a value column of two tables into point sets:
' spread by angle, scaled to a unit range, then scaled by a factor read from AppState.ekn. Almost
' all literal text comes from StringTable2.awk by numeric key, and the html copy is written only
' after the first file closes and a second dialog is confirmed.
Imports System.IO

Partial Friend Class MainForm10

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in a fixed order: count check, pair export, list export, first save dialog, report
    ''' writing with the coordinate tables, then the second save dialog. It leaves early at three
    ''' points: when either count is below 1, when the first dialog is cancelled or blank, and when
    ''' the second one is. Exports done before an exit stay done, so cancelling the first dialog
    ''' still leaves the pair and list tables exported.
    ''' </summary>
    Private Sub ExportReport()


        Dim id, exportName, tableName, reportPath, htmlPath, html, widthText As String
        Dim firstTable, secondTable, pairTable, listTable, listExport, innerTable, outerTable As DataTable
        Dim keyTable, valueTable, itemTable, itemTable2, weightTable As DataTable
        Dim newRow As DataRow
        Dim baseValue, baseValue2, divisor, scale As Single
        Dim oldX As Object
        Dim innerExport, outerExport, label, keyValue, valueText, weightText As String
        Dim firstCount, secondCount, firstRows, secondRows, counter, nameLength, padding, cellWidth As Integer
        Dim innerCount, outerCount As Short
        ' posX and posY are reused for both point sets. Each ReDim discards the previous values,
        ' which by then are already stored back into innerTable.
        Dim posX(), posY() As Single
        Dim saveDialog As SaveFileDialog

        ' id is upper-cased here and reused as the key inside the probe paths, table rows, labels
        ' and default file names below.
        id = UCase(AppState.ekz(4))

        AppState.ProbePath = StringTable2.awk(858448775) & id & StringTable2.awk(858448551)
        ' ProbeLength is set to 0 before each err call, so a value left from an earlier probe
        ' cannot carry into the count if the call does not assign it. The count is read from
        ' ProbeLength right after.
        AppState.ProbeLength = 0 : AppState.err(AppState.ProbePath, AppState.ProbeLength)
        firstCount = AppState.ProbeLength

        AppState.ProbePath = StringTable2.awk(858449189) & id & StringTable2.awk(858448952)
        AppState.ProbeLength = 0 : AppState.err(AppState.ProbePath, AppState.ProbeLength)
        secondCount = AppState.ProbeLength

        ' Both counts must be at least 1. With either at 0 or below, the method shows
        ' Messages(345) and leaves before any table is exported or any dialog opens.
        If firstCount < 1 Or secondCount < 1 Then
            MsgBox(AppState.Messages(345), MsgBoxStyle.Exclamation, StringTable2.awk(858396743))
            Exit Sub
        End If

        tableName = StringTable2.awk(858449131) : AppState.erw(tableName)
        tableName = StringTable2.awk(858449141) : AppState.erw(tableName)
        AppState.ProbePath = StringTable2.awk(858449099) : AppState.erv(AppState.ProbePath)

        id = UCase(AppState.ekz(4))

        AppState.ProbePath = StringTable2.awk(858449770) & id & StringTable2.awk(858448551)
        firstTable = AppState.glf(AppState.ProbePath)
        ' Only the first 10 rows of each source reach pairTable. A source with 25 rows contributes
        ' 10 and one with 3 contributes all 3, so pairTable holds at most 20 rows.
        firstRows = firstTable.Rows.Count
        If firstRows > 10 Then firstRows = 10

        pairTable = New DataTable

        pairTable.Columns.Add(StringTable2.awk(858449805))
        pairTable.Columns.Add(StringTable2.awk(858449819))
        pairTable.Columns.Add(StringTable2.awk(858392315))

        ' Rows from the first source put the source's second column in the first field, id in the
        ' second field and the source's first column in the third. An empty source runs no
        ' iterations, since For 0 To -1 does nothing.
        For _rowIndex = 0 To firstRows - 1

            newRow = pairTable.NewRow
            newRow(StringTable2.awk(858449805)) = firstTable.Rows(_rowIndex).Item(1)
            newRow(StringTable2.awk(858449819)) = id
            newRow(StringTable2.awk(858392315)) = firstTable.Rows(_rowIndex).Item(0)
            pairTable.Rows.Add(newRow)

        Next

        AppState.ProbePath = StringTable2.awk(858449512) & id & StringTable2.awk(858448952)
        secondTable = AppState.glf(AppState.ProbePath)
        secondRows = secondTable.Rows.Count
        If secondRows > 10 Then secondRows = 10

        ' Mirror of the first loop: id moves to the first field and the source's first column to
        ' the second, while the third field takes the source's second column.
        For _rowIndex = 0 To secondRows - 1

            newRow = pairTable.NewRow
            newRow(StringTable2.awk(858449805)) = id
            newRow(StringTable2.awk(858449819)) = secondTable.Rows(_rowIndex).Item(0)
            newRow(StringTable2.awk(858392315)) = secondTable.Rows(_rowIndex).Item(1)
            pairTable.Rows.Add(newRow)

        Next

        ' pairTable is exported under the same name passed to erw before it was built, and that
        ' name goes to erw again after the report is written.
        exportName = StringTable2.awk(858449141)
        AppState.ExportTableToFile(pairTable, exportName)


        AppState.ProbePath = StringTable2.awk(858454343) : AppState.erv(AppState.ProbePath)
        tableName = StringTable2.awk(858454272) : AppState.erw(tableName)
        AppState.ProbePath = StringTable2.awk(858454284) : AppState.erv(AppState.ProbePath)

        AppState.ProbePath = StringTable2.awk(858454443)
        listTable = AppState.glf(AppState.ProbePath)

        ' listExport copies only the first column of listTable, one row per source row, with no
        ' row cap.
        listExport = New DataTable
        listExport.Columns.Add(StringTable2.awk(858444171))

        For _rowIndex = 0 To listTable.Rows.Count - 1

            newRow = listExport.NewRow
            newRow(StringTable2.awk(858444171)) = listTable.Rows(_rowIndex).Item(0)
            listExport.Rows.Add(newRow)

        Next

        exportName = StringTable2.awk(858454272)
        AppState.ExportTableToFile(listExport, exportName)


        AppState.ProbePath = StringTable2.awk(858454085) : AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(858454240) : AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(858454233) : AppState.erv(AppState.ProbePath)

        AppState.ProbePath = StringTable2.awk(858454820) : AppState.erv(AppState.ProbePath)


        ' Both default names share the profile name, the same separator text and id, and differ
        ' only in the suffix key.
        Dim fn1 = AppState.ProfileName & StringTable2.awk(858392686) & id & StringTable2.awk(858454968)
        Dim fn2 = AppState.ProfileName & StringTable2.awk(858392686) & id & StringTable2.awk(858454924)


        saveDialog = New SaveFileDialog
        saveDialog.FileName = fn1
        saveDialog.Filter = StringTable2.awk(858454629)
        saveDialog.Title = StringTable2.awk(858454598)
        saveDialog.InitialDirectory = AppState.DefaultExportFolder

        ' A cancelled dialog or an empty name ends the method here, after the pair and list
        ' exports, with neither output file written.
        If saveDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK _
        Or saveDialog.FileName = String.Empty Then Exit Sub

        reportPath = saveDialog.FileName
        AppState.ers(reportPath)

        ' The writer appends, after ers has removed an existing file.
        Using oWrite = New StreamWriter(saveDialog.FileName, True)

            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            oWrite.WriteLine(StringTable2.awk(858454621))
            html = StringTable2.awk(858454621)
            oWrite.WriteLine(StringTable2.awk(858454542))
            html = html & StringTable2.awk(858455332)
            oWrite.WriteLine(StringTable2.awk(858455104))
            oWrite.WriteLine(StringTable2.awk(858455103))
            oWrite.WriteLine(StringTable2.awk(858455290))
            html = html & StringTable2.awk(858455206)
            html = html & StringTable2.awk(858455907)
            html = html & StringTable2.awk(858455900)

            AppState.ProbePath = StringTable2.awk(858455822) : AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(858456030) & id & StringTable2.awk(858392976) : AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(858455673) & id & StringTable2.awk(858392976) : AppState.erv(AppState.ProbePath)

            AppState.ProbePath = StringTable2.awk(858455580)
            innerTable = AppState.glf(AppState.ProbePath)

            ' innerCount is a Short, so a row count above 32767 raises an OverflowException on
            ' assignment. ReDim gives indexes 0 to innerCount; index 0 stays unused and table row
            ' r maps to index r + 1.
            innerCount = innerTable.Rows.Count
            ReDim posX(innerCount) : ReDim posY(innerCount)

            ' Row 0's value is the reference for every later row, so innerTable must hold at least
            ' one row or Rows(0) throws.
            baseValue = innerTable.Rows(0).Item(StringTable2.awk(858392315))
            posX(1) = baseValue

            ' Each later row becomes baseValue squared divided by its own value: with baseValue 4
            ' and a row value of 2, posX holds 4 * (4 / 2) = 8. A row value of 0 is skipped and
            ' keeps the 0 left by ReDim. Because every point is later divided by the largest
            ' magnitude, the baseValue squared factor cancels and only the relative size of 1 /
            ' value shapes the result.
            For _rowIndex = 1 To innerCount - 1
                If innerTable.Rows(_rowIndex).Item(StringTable2.awk(858392315)) <> 0 Then
                    posX(_rowIndex + 1) = baseValue * (baseValue / innerTable.Rows(_rowIndex).Item(StringTable2.awk(858392315)))
                End If
            Next

            ' The -999999 start values lie below any absolute value, so the first point always
            ' replaces them.
            _maxScaleX = -999999 : _maxScaleY = -999999

            ' Each point is turned by an angle of index * 9 radians, since Math.Cos and Math.Sin
            ' take radians. oldX keeps the unrotated length, so posY is computed from it rather
            ' than from the already rotated posX. Signs are forced non-positive for this set.
            For _columnIndex = 1 To innerCount
                oldX = posX(_columnIndex)
                posX(_columnIndex) = posX(_columnIndex) * Math.Cos(_columnIndex * 9) : If posX(_columnIndex) > 0 Then posX(_columnIndex) = posX(_columnIndex) * -1
                posY(_columnIndex) = oldX * Math.Sin(_columnIndex * 9) : If posY(_columnIndex) > 0 Then posY(_columnIndex) = posY(_columnIndex) * -1
                If Math.Abs(posX(_columnIndex)) > _maxScaleX Then _maxScaleX = Math.Abs(posX(_columnIndex))
                If Math.Abs(posY(_columnIndex)) > _maxScaleY Then _maxScaleY = Math.Abs(posY(_columnIndex))
            Next

            ' Dividing by the largest magnitude per axis puts every inner point in the range -1 to
            ' 0, and the farthest point on each axis lands exactly at -1.
            For _rowIndex = 1 To innerCount
                posX(_rowIndex) = 1.0F * Math.Abs(posX(_rowIndex)) / _maxScaleX * -1
                posY(_rowIndex) = 1.0F * Math.Abs(posY(_rowIndex)) / _maxScaleY * -1
            Next

            ' ekn is zeroed before the ern call, so scale stays 0 unless the call sets it, and a
            ' zero scale leads to the undivided branch below.
            AppState.ProbePath = StringTable2.awk(858452304) : AppState.ekn = 0 : AppState.ern(AppState.ProbePath, AppState.ekn)
            scale = AppState.ekn

            ' The divisor depends on which band scale falls in: above 0.1 it is scale * 50, above
            ' 0.05 it is scale * 25, otherwise scale * 10. For scale 0.2 the divisor is 10, so a
            ' point at -1 is stored as -1 * 1000 / 10 = -100. For scale 0.08 the divisor is 2 and
            ' the same point becomes -500.
            If scale > 0.1F Then divisor = AppState.ekn * 100 / 2 _
            Else If scale > 0.05F Then divisor = AppState.ekn * 50 / 2 _
            Else divisor = AppState.ekn * 20 / 2

            ' Results go back into two columns of innerTable, row r taking point r + 1. When the
            ' divisor is 0 the values are only multiplied by 1000, so a point at -1 becomes -1000.
            For _rowIndex = 0 To innerCount - 1
                If divisor <> 0 Then
                    innerTable.Rows(_rowIndex).Item(StringTable2.awk(858452249)) = posX(_rowIndex + 1) * 1000 / divisor
                    innerTable.Rows(_rowIndex).Item(StringTable2.awk(858452453)) = posY(_rowIndex + 1) * 1000 / divisor
                Else
                    innerTable.Rows(_rowIndex).Item(StringTable2.awk(858452249)) = posX(_rowIndex + 1) * 1000
                    innerTable.Rows(_rowIndex).Item(StringTable2.awk(858452453)) = posY(_rowIndex + 1) * 1000
                End If
            Next

            AppState.ProbePath = StringTable2.awk(858452465)
            outerTable = AppState.glf(AppState.ProbePath)

            ' outerCount is also a Short. Unlike the inner set, every outer row, row 0 included,
            ' goes through the ratio formula. baseValue2 reuses the inner reference value, so both
            ' sets use the same base.
            outerCount = outerTable.Rows.Count
            ReDim posX(outerCount) : ReDim posY(outerCount)
            baseValue2 = baseValue

            For _rowIndex = 0 To outerCount - 1
                If outerTable.Rows(_rowIndex).Item(StringTable2.awk(858392315)) <> 0 Then
                    posX(_rowIndex + 1) = baseValue2 * (baseValue2 / outerTable.Rows(_rowIndex).Item(StringTable2.awk(858392315)))
                End If
            Next

            ' The maxima are reset so the outer set is scaled against its own largest values, not
            ' the inner set's.
            _maxScaleX = -999999 : _maxScaleY = -999999

            ' The rotation is the same as for the inner set, but negative results are flipped to
            ' positive. After scaling, the outer points lie in 0 to 1 on both axes while the inner
            ' ones lie in -1 to 0, which puts the two sets in opposite quadrants.
            For _columnIndex = 1 To outerCount
                oldX = posX(_columnIndex)
                posX(_columnIndex) = posX(_columnIndex) * Math.Cos(_columnIndex * 9) : If posX(_columnIndex) < 0 Then posX(_columnIndex) = posX(_columnIndex) * -1
                posY(_columnIndex) = oldX * Math.Sin(_columnIndex * 9) : If posY(_columnIndex) < 0 Then posY(_columnIndex) = posY(_columnIndex) * -1
                If Math.Abs(posX(_columnIndex)) > _maxScaleX Then _maxScaleX = Math.Abs(posX(_columnIndex))
                If Math.Abs(posY(_columnIndex)) > _maxScaleY Then _maxScaleY = Math.Abs(posY(_columnIndex))
            Next

            For _rowIndex = 1 To outerCount
                posX(_rowIndex) = 1.0F * Math.Abs(posX(_rowIndex)) / _maxScaleX
                posY(_rowIndex) = 1.0F * Math.Abs(posY(_rowIndex)) / _maxScaleY
            Next

            ' scale is read again from ekn without a new ern call, so the outer set gets the
            ' divisor band picked from that same value.
            scale = AppState.ekn

            If scale > 0.1F Then divisor = AppState.ekn * 100 / 2 _
            Else If scale > 0.05F Then divisor = AppState.ekn * 50 / 2 _
            Else divisor = AppState.ekn * 20 / 2

            For _rowIndex = 0 To outerCount - 1
                If divisor <> 0 Then
                    outerTable.Rows(_rowIndex).Item(StringTable2.awk(858452249)) = posX(_rowIndex + 1) * 1000 / divisor
                    outerTable.Rows(_rowIndex).Item(StringTable2.awk(858452453)) = posY(_rowIndex + 1) * 1000 / divisor
                Else
                    outerTable.Rows(_rowIndex).Item(StringTable2.awk(858452249)) = posX(_rowIndex + 1) * 1000
                    outerTable.Rows(_rowIndex).Item(StringTable2.awk(858452453)) = posY(_rowIndex + 1) * 1000
                End If
            Next

            AppState.ProbePath = StringTable2.awk(858452007) : AppState.erv(AppState.ProbePath)

            ' Both coordinate tables are exported only after their columns are filled, under the
            ' same name used for pairTable.
            innerExport = StringTable2.awk(858449141) : AppState.ExportTableToFile(innerTable, innerExport)
            outerExport = StringTable2.awk(858449141) : AppState.ExportTableToFile(outerTable, outerExport)

            oWrite.WriteLine(StringTable2.awk(858451969))
            oWrite.WriteLine(StringTable2.awk(858451995))
            oWrite.WriteLine(StringTable2.awk(858452211))
            html = html & StringTable2.awk(858452170)
            html = html & StringTable2.awk(858452130)
            html = html & StringTable2.awk(858452152)

            ' Length of id picks the cell form. Seven characters or fewer use the short form; each
            ' extra character widens the cell.
            nameLength = Len(id) : padding = 7 - nameLength
            ' In the short form, Str(0) writes both numbers as " 0", leading space included.
            If padding >= 0 Then
                oWrite.WriteLine(StringTable2.awk(858452113) & _
                Str(0) & StringTable2.awk(858452847) & Str(0) & StringTable2.awk(858452859))
                html = html & StringTable2.awk(858452828) & _
                Str(0) & StringTable2.awk(858452847) & Str(0) & StringTable2.awk(858452859)
            Else
                ' Width grows by 10 per character beyond 7: a 10-character id gives padding -3 and
                ' width 70 + 3 * 10 = 100. Trim removes the leading space Str puts before a
                ' positive number.
                cellWidth = 70 + (Math.Abs(padding) * 10)
                widthText = Trim(Str(cellWidth))
                oWrite.WriteLine(StringTable2.awk(858452113) & Str(0) & StringTable2.awk(858437401) & StringTable2.awk(858452792) & StringTable2.awk(858437401) & Str(0) & _
                StringTable2.awk(858437401) & StringTable2.awk(858452742) & Chr(34) & widthText & StringTable2.awk(858452752) & _
                Chr(34) & StringTable2.awk(858452761) & Chr(34) & StringTable2.awk(858452968) & Chr(34) & StringTable2.awk(858452983))
                html = html & StringTable2.awk(858391109) & StringTable2.awk(858452988) & StringTable2.awk(858437401) & Str(0) & StringTable2.awk(858437401) & StringTable2.awk(858452792) & StringTable2.awk(858437401) & Str(0) & _
                StringTable2.awk(858437401) & StringTable2.awk(858452742) & Chr(34) & widthText & StringTable2.awk(858452752) & _
                Chr(34) & StringTable2.awk(858452761) & Chr(34) & StringTable2.awk(858452968) & Chr(34) & StringTable2.awk(858452983)
            End If

            oWrite.WriteLine(StringTable2.awk(858452949))
            oWrite.WriteLine(StringTable2.awk(858452877))
            html = html & StringTable2.awk(858452560)
            html = html & StringTable2.awk(858452494)

            ' The label is passed to AppState.ery before it is written into both the file line and
            ' the html text.
            label = UCase(id) : AppState.ery(label)

            oWrite.WriteLine(StringTable2.awk(858452691) & label & StringTable2.awk(858452651))
            oWrite.WriteLine(StringTable2.awk(858452668))
            oWrite.WriteLine(StringTable2.awk(858453350))
            oWrite.WriteLine(StringTable2.awk(858453288))
            oWrite.WriteLine(StringTable2.awk(858453248))
            oWrite.WriteLine(StringTable2.awk(858453264))
            html = html & StringTable2.awk(858453475) & label & StringTable2.awk(858452651)
            html = html & StringTable2.awk(858453497)
            html = html & StringTable2.awk(858453409)
            html = html & StringTable2.awk(858453097)
            html = html & StringTable2.awk(858453063)
            html = html & StringTable2.awk(858453077)


            AppState.ProbePath = StringTable2.awk(858453034) & id & StringTable2.awk(858392976) : AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(858453187) & id & StringTable2.awk(858392976) : AppState.erv(AppState.ProbePath)
            ' counter starts at 0 and keeps running across both the key and value loops. With 3
            ' key rows and 2 value rows, the paths carry 1, 2, 3 and then 4, 5.
            counter = 0

            AppState.ProbePath = StringTable2.awk(858453139)
            keyTable = AppState.glf(AppState.ProbePath)

            For _rowIndex = 0 To keyTable.Rows.Count - 1
                counter = counter + 1
                ' Key paths take the first column of each key row, while the value loop below
                ' takes the second column of its rows.
                keyValue = keyTable.Rows(_rowIndex).Item(0)
                AppState.ProbePath = StringTable2.awk(858453999) & counter & StringTable2.awk(858453981) & keyValue & StringTable2.awk(858392976)
                AppState.erv(AppState.ProbePath)
            Next

            AppState.ProbePath = StringTable2.awk(858453889)
            valueTable = AppState.glf(AppState.ProbePath)

            For _rowIndex = 0 To valueTable.Rows.Count - 1
                counter = counter + 1
                valueText = valueTable.Rows(_rowIndex).Item(1)
                AppState.ProbePath = StringTable2.awk(858453739) & counter & StringTable2.awk(858453727) & valueText & StringTable2.awk(858392976)
                AppState.erv(AppState.ProbePath)
            Next

            AppState.ProbePath = StringTable2.awk(858453642)
            itemTable = AppState.glf(AppState.ProbePath)

            ' Each item row writes one block: Item(1) goes into the heading, Item(3) and Item(4)
            ' into the position cell, and Item(0) sets both the cell width and the upper-cased
            ' label. The width follows the same 7-character rule as the id block, measured on
            ' Item(0).
            For _rowIndex = 0 To itemTable.Rows.Count - 1


                oWrite.WriteLine(StringTable2.awk(858458596) & _
                Trim(Str(itemTable.Rows(_rowIndex).Item(1))) & StringTable2.awk(858458619))

                oWrite.WriteLine(StringTable2.awk(858451995))
                oWrite.WriteLine(StringTable2.awk(858452211))
                html = html & StringTable2.awk(858458560) & _
                Trim(Str(itemTable.Rows(_rowIndex).Item(1))) & StringTable2.awk(858458619)

                html = html & StringTable2.awk(858452130)
                html = html & StringTable2.awk(858452152)

                nameLength = Len(itemTable.Rows(_rowIndex).Item(0)) : padding = 7 - nameLength
                If padding >= 0 Then
                    oWrite.WriteLine(StringTable2.awk(858452113) & _
                    Str(itemTable.Rows(_rowIndex).Item(3)) & StringTable2.awk(858452847) & Str(itemTable.Rows(_rowIndex).Item(4)) & StringTable2.awk(858452859))
                    html = html & StringTable2.awk(858452828) & _
                    Str(itemTable.Rows(_rowIndex).Item(3)) & StringTable2.awk(858452847) & Str(itemTable.Rows(_rowIndex).Item(4)) & StringTable2.awk(858452859)
                Else
                    cellWidth = 70 + (Math.Abs(padding) * 10)
                    widthText = Trim(Str(cellWidth))
                    oWrite.WriteLine(StringTable2.awk(858452113) & _
                    Str(itemTable.Rows(_rowIndex).Item(3)) & StringTable2.awk(858437401) & StringTable2.awk(858452792) & StringTable2.awk(858437401) & _
                    Str(itemTable.Rows(_rowIndex).Item(4)) & StringTable2.awk(858437401) & StringTable2.awk(858452742) & Chr(34) & widthText & StringTable2.awk(858452752) & _
                    Chr(34) & StringTable2.awk(858452761) & Chr(34) & StringTable2.awk(858452968) & Chr(34) & StringTable2.awk(858452983))
                    html = html & StringTable2.awk(858391109) & StringTable2.awk(858452988) & StringTable2.awk(858437401) & _
                    Str(itemTable.Rows(_rowIndex).Item(3)) & StringTable2.awk(858437401) & StringTable2.awk(858452792) & StringTable2.awk(858437401) & _
                    Str(itemTable.Rows(_rowIndex).Item(4)) & StringTable2.awk(858437401) & StringTable2.awk(858452742) & Chr(34) & widthText & StringTable2.awk(858452752) & _
                    Chr(34) & StringTable2.awk(858452761) & Chr(34) & StringTable2.awk(858452968) & Chr(34) & StringTable2.awk(858452983)
                End If

                oWrite.WriteLine(StringTable2.awk(858458581))
                oWrite.WriteLine(StringTable2.awk(858452877))
                html = html & StringTable2.awk(858458509)
                html = html & StringTable2.awk(858452494)

                label = UCase(itemTable.Rows(_rowIndex).Item(0))
                AppState.ery(label)

                oWrite.WriteLine(StringTable2.awk(858452691) & label & StringTable2.awk(858452651))
                oWrite.WriteLine(StringTable2.awk(858452668))

                oWrite.WriteLine(StringTable2.awk(858453288))
                oWrite.WriteLine(StringTable2.awk(858453248))
                oWrite.WriteLine(StringTable2.awk(858453264))
                html = html & StringTable2.awk(858453475) & label & StringTable2.awk(858452651)
                html = html & StringTable2.awk(858453497)
                html = html & StringTable2.awk(858453097)
                html = html & StringTable2.awk(858453063)
                html = html & StringTable2.awk(858453077)

            Next

            AppState.ProbePath = StringTable2.awk(858458187)
            itemTable2 = AppState.glf(AppState.ProbePath)

            ' Same block layout as the itemTable loop. The only differences are the fixed strings
            ' written right after the position cell.
            For _rowIndex = 0 To itemTable2.Rows.Count - 1


                oWrite.WriteLine(StringTable2.awk(858458596) & _
                Trim(Str(itemTable2.Rows(_rowIndex).Item(1))) & StringTable2.awk(858458619))
                oWrite.WriteLine(StringTable2.awk(858451995))
                oWrite.WriteLine(StringTable2.awk(858452211))
                html = html & StringTable2.awk(858458560) & _
                Trim(Str(itemTable2.Rows(_rowIndex).Item(1))) & StringTable2.awk(858458619)
                html = html & StringTable2.awk(858452130)
                html = html & StringTable2.awk(858452152)

                nameLength = Len(itemTable2.Rows(_rowIndex).Item(0)) : padding = 7 - nameLength
                If padding >= 0 Then
                    oWrite.WriteLine(StringTable2.awk(858452113) & _
                    Str(itemTable2.Rows(_rowIndex).Item(3)) & StringTable2.awk(858452847) & Str(itemTable2.Rows(_rowIndex).Item(4)) & StringTable2.awk(858452859))
                    html = html & StringTable2.awk(858452828) & _
                    Str(itemTable2.Rows(_rowIndex).Item(3)) & StringTable2.awk(858452847) & Str(itemTable2.Rows(_rowIndex).Item(4)) & StringTable2.awk(858452859)
                Else
                    cellWidth = 70 + (Math.Abs(padding) * 10)
                    widthText = Trim(Str(cellWidth))
                    oWrite.WriteLine(StringTable2.awk(858452113) & _
                    Str(itemTable2.Rows(_rowIndex).Item(3)) & StringTable2.awk(858437401) & StringTable2.awk(858452792) & StringTable2.awk(858437401) & _
                    Str(itemTable2.Rows(_rowIndex).Item(4)) & StringTable2.awk(858437401) & StringTable2.awk(858452742) & Chr(34) & widthText & StringTable2.awk(858452752) & _
                    Chr(34) & StringTable2.awk(858452761) & Chr(34) & StringTable2.awk(858452968) & Chr(34) & StringTable2.awk(858452983))
                    html = html & StringTable2.awk(858391109) & StringTable2.awk(858452988) & StringTable2.awk(858437401) & _
                    Str(itemTable2.Rows(_rowIndex).Item(3)) & StringTable2.awk(858437401) & StringTable2.awk(858452792) & StringTable2.awk(858437401) & _
                    Str(itemTable2.Rows(_rowIndex).Item(4)) & StringTable2.awk(858437401) & StringTable2.awk(858452742) & Chr(34) & widthText & StringTable2.awk(858452752) & _
                    Chr(34) & StringTable2.awk(858452761) & Chr(34) & StringTable2.awk(858452968) & Chr(34) & StringTable2.awk(858452983)

                End If

                oWrite.WriteLine(StringTable2.awk(858458291))
                oWrite.WriteLine(StringTable2.awk(858452877))
                html = html & StringTable2.awk(858458987)
                html = html & StringTable2.awk(858452494)

                label = UCase(itemTable2.Rows(_rowIndex).Item(0)) : AppState.ery(label)
                oWrite.WriteLine(StringTable2.awk(858452691) & label & StringTable2.awk(858452651))
                oWrite.WriteLine(StringTable2.awk(858452668))
                oWrite.WriteLine(StringTable2.awk(858453288))
                oWrite.WriteLine(StringTable2.awk(858453248))
                oWrite.WriteLine(StringTable2.awk(858453264))
                html = html & StringTable2.awk(858453475) & label & StringTable2.awk(858452651)
                html = html & StringTable2.awk(858453497)
                html = html & StringTable2.awk(858453097)
                html = html & StringTable2.awk(858453063)
                html = html & StringTable2.awk(858453077)

            Next

            AppState.ProbePath = StringTable2.awk(858458913)
            weightTable = AppState.glf(AppState.ProbePath)

            For _rowIndex = 0 To weightTable.Rows.Count - 1

                ' The value is formatted with a pattern, parsed back with CDbl, and turned into
                ' text with Str, which always uses a period as the decimal separator. LTrim then
                ' removes the leading space Str adds to non-negative numbers.
                weightText = Format(weightTable.Rows(_rowIndex).Item(StringTable2.awk(858392315)), StringTable2.awk(858459066))
                weightText = Str(CDbl(weightText))
                weightText = LTrim(weightText)

                ' Each weight block is numbered by the zero-based row index. Its heading carries
                ' the row's second and fourth columns, both trimmed.
                oWrite.WriteLine(StringTable2.awk(858459009) & Trim(Str(_rowIndex)) & StringTable2.awk(858459031) & Trim(weightTable.Rows(_rowIndex).Item(1)) & StringTable2.awk(858458725) & Trim(weightTable.Rows(_rowIndex).Item(3)) & StringTable2.awk(858458619))

                oWrite.WriteLine(StringTable2.awk(858458747))
                oWrite.WriteLine(StringTable2.awk(858458707))
                oWrite.WriteLine(StringTable2.awk(858458670))
                oWrite.WriteLine(StringTable2.awk(858458849))
                oWrite.WriteLine(StringTable2.awk(858458790))
                oWrite.WriteLine(StringTable2.awk(858458779) & weightText & StringTable2.awk(858459478))
                oWrite.WriteLine(StringTable2.awk(858459435))
                oWrite.WriteLine(StringTable2.awk(858459408))
                oWrite.WriteLine(StringTable2.awk(858459630))
                oWrite.WriteLine(StringTable2.awk(858459641))
                html = html & StringTable2.awk(858459595) & Trim(Str(_rowIndex)) & StringTable2.awk(858459031) & Trim(weightTable.Rows(_rowIndex).Item(1)) & StringTable2.awk(858458725) & Trim(weightTable.Rows(_rowIndex).Item(3)) & StringTable2.awk(858458619)
                html = html & StringTable2.awk(858459615)
                html = html & StringTable2.awk(858459573)
                html = html & StringTable2.awk(858459542)
                html = html & StringTable2.awk(858459215)
                html = html & StringTable2.awk(858459154)
                html = html & StringTable2.awk(858459333) & weightText & StringTable2.awk(858459478)
                html = html & StringTable2.awk(858459265)
                html = html & StringTable2.awk(858460012)
                html = html & StringTable2.awk(858459976)
                html = html & StringTable2.awk(858459993)

            Next

            ' The footer lines come only after all loops, so they close the report whatever the
            ' row counts were.
            oWrite.WriteLine(StringTable2.awk(858459945))
            oWrite.WriteLine(StringTable2.awk(858459960))

            html = html & StringTable2.awk(858459913)
            html = html & StringTable2.awk(858459934)

            FileClose(1) : FileClose(2)

            ' The same three names given to erw before the exports are passed to erw again once
            ' the report is complete.
            tableName = StringTable2.awk(858454272) : AppState.erw(tableName)
            tableName = StringTable2.awk(858449131) : AppState.erw(tableName)
            tableName = StringTable2.awk(858449141) : AppState.erw(tableName)

            Windows.Forms.Cursor.Current = Cursors.Default
        End Using

        ' The second dialog opens only after the first file is closed. Cancelling it keeps the
        ' report file but drops the html text gathered in memory.
        Dim saveDialog2 = New SaveFileDialog
        saveDialog2.FileName = fn2
        saveDialog2.Filter = StringTable2.awk(858454629)
        saveDialog2.Title = StringTable2.awk(858454598)
        saveDialog2.InitialDirectory = AppState.DefaultExportFolder
        If saveDialog2.ShowDialog() <> System.Windows.Forms.DialogResult.OK _
        Or saveDialog2.FileName = String.Empty Then Exit Sub

        htmlPath = saveDialog2.FileName
        AppState.ers(htmlPath)

        ' This writer also appends, after ers has removed an existing file.
        Using nWrite = New StreamWriter(saveDialog2.FileName, True)

            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' The whole html string, built alongside the report, goes out in a single WriteLine.
            nWrite.WriteLine(html)
            Windows.Forms.Cursor.Current = Cursors.Default

        End Using


    End Sub


End Class
