' Runs a multi-step category analysis and export from one event handler. Shared state flows
' through AppState: ProbePath, QueryText, ClusterCount, ekz and Messages. The code runs a fixed
' series of erw, erv and erq calls and reads DataTables back through glf. From those tables it
' builds a type-by-category score matrix and picks each type's top and second category. It stores
' profile tables through ern, then follows one of three paths: statement cleanup only, a
' prompt-driven pass over listed category labels, or up to two delimited files written through
' SaveFileDialog, followed by ExportReport5. Each glf read comes after the erw and erv calls
' issued before it in this sequence, so reordering the steps changes what is read.
Imports System.IO
Imports System.Text

Partial Friend NotInheritable Class MainForm10
    Inherits Form

    ''' <summary>
    ''' The only early exit is declining the first confirmation prompt. Every other path runs
    ''' through to End Sub, and none of them catches exceptions from the data calls or file writes.
    ''' </summary>
    Private Sub ExportReport(sender As Object, e As EventArgs)
        Dim maxColumn As Integer
        Dim TotalNumberOfWordsOfARow As Integer
        Dim maxColumns() As Short
        Dim matrix(,) As Double
        Dim id As Integer
        Dim s As String
        Dim dataTable001BASE As DataTable
        Dim dtProfilesTable As DataTable
        Dim dtSimpleProfiles As DataTable
        Dim defaultName As String
        Dim maxValue As Single
        Dim rowCount As Integer
        Dim totale As Integer
        Dim MaxJ As Double
        Dim MaxJ_2 As Double
        Dim firstCategoryName As Object
        Dim ArrayNameDataType() As Integer
        Dim ArrayType() As Integer
        Dim cellValue As Object
        Dim message As String
        Dim SumRows() As Double
        Dim MyTaskNames As String
        Dim MyTaskNames_2 As String
        Dim MyTaskNames_3 As String
        Dim TotalNumberOfDocuments As Integer
        Dim NumberOfTypes As Integer
        Dim Sum() As Double
        Dim flagOK_2 As Short
        ' Starts at 0 and becomes 1 only when gle returns True for the key loaded into swap just
        ' below.
        Dim flagOK_MESSAGE As Short = 0
        Dim ds As SaveFileDialog
        Dim result_MsgBox As Short
        Dim formula As String
        Dim mydata As DataTable
        Dim dtTotalNumberOfWordsOFaROW As DataTable
        Dim dtCategoryLabels As DataTable
        Dim dtProfilesWeighted As DataTable
        Dim dtColumnNames As DataTable
        Dim dtNameoftex As DataTable
        Dim dtMeanDataTable As DataTable
        Dim default_name_txt As String
        Dim emptyValue As String
        Dim Lunghezza As Integer
        Dim rowTitle As String
        Dim baseRow As DataRow
        Dim profileRow As DataRow
        Dim simpleRow As DataRow
        Dim dt_ABOUT_CSV As DataTable
        Dim name_about_csv As String
        Dim dsCSV As SaveFileDialog
        Dim default_name_csv As String
        Dim dtMaxTable As DataTable
        Dim dtColumnNames_2 As DataTable
        Dim csvRow As DataRow
        Dim path_csv As String
        Dim stringa_CSV As String
        Dim path As String
        Dim dtsimple As DataTable
        Dim line As String
        Dim swap As String = StringTable2.awk(858425307)

        If AppState.gle(swap) Then
            flagOK_MESSAGE = 1
        End If

        ' The prompt appears only when gle reported True and DeleteButton is enabled. Any answer
        ' other than Yes leaves before the progress form, the cursor or any data call is touched.
        If flagOK_MESSAGE = 1 And DeleteButton.Enabled Then
            result_MsgBox = CShort(MsgBox(AppState.Messages(983) & StringTable2.awk(858402043) & AppState.Messages(1210), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable2.awk(858396743)))
            If Not result_MsgBox = MsgBoxResult.Yes Then Exit Sub
        End If

        ' The progress form returned by FormHost.glu().gnt() is closed first, then reconfigured to
        ' show only the message label and progress indicator. Show and Refresh make it paint
        ' before the long synchronous work below blocks the UI thread.
        FormHost.glu().gnt().Close()
        FormHost.glu().gnt().Text = AppState.Messages(1410)
        FormHost.glu().gnt().HeaderLabel.Visible = False
        FormHost.glu().gnt().MessageLabel.Text = AppState.Messages(422)
        FormHost.glu().gnt().MessageLabel.Visible = True
        FormHost.glu().gnt().InfoLabel.Visible = False
        FormHost.glu().gnt().FirstOption.Visible = False
        FormHost.glu().gnt().SecondOption.Visible = False
        FormHost.glu().gnt().ThirdOption.Visible = False
        FormHost.glu().gnt().OkButton.Visible = False
        FormHost.glu().gnt().ProgressIndicator.Visible = True
        FormHost.glu().gnt().Show()
        FormHost.glu().gnt().Refresh()
        ' Reset to Default only in the label-prompt path and at the end of the export path.
        Cursor.Current = Cursors.WaitCursor

        swap = StringTable2.awk(858429027)
        AppState.erw(swap)

        AppState.ProbePath = StringTable2.awk(858483933)
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(858484489)
        AppState.erv(AppState.ProbePath)
        swap = StringTable2.awk(858435051)
        AppState.erw(swap)

        AppState.ProbePath = StringTable2.awk(858484681)
        AppState.erv(AppState.ProbePath)

        emptyValue = String.Empty
        ' QueryText is passed to erw with an empty value before glf reads it back as mydata. Each
        ' row of mydata is one document.
        AppState.erw(AppState.QueryText, emptyValue)

        mydata = AppState.glf(AppState.QueryText)
        TotalNumberOfDocuments = mydata.Rows.Count
        ' Column 0 of mydata is not a category, so categories are columns 1 to ClusterCount and every loop
        ' below runs from 1. CShort limits this to 32767 categories.
        AppState.ClusterCount = CShort(mydata.Columns.Count - 1)
        s = StringTable2.awk(858392175) & Trim(CStr(AppState.ClusterCount))

        AppState.ProbePath = StringTable2.awk(858484475)
        ' Loaded from the same string key that fills dtProfilesWeighted later. Row k-1, column 1
        ' supplies the divisor for category k in the loop that rescales mydata.
        dtTotalNumberOfWordsOFaROW = AppState.glf(AppState.ProbePath)

        swap = StringTable2.awk(858429027)
        AppState.erw(swap)
        swap = StringTable2.awk(858429068)
        AppState.erw(swap)

        AppState.ProbePath = StringTable2.awk(858483933)
        AppState.erv(AppState.ProbePath)
        AppState.ProbePath = StringTable2.awk(858484489)
        AppState.erv(AppState.ProbePath)

        ' The same comparison of ekz(1) against this fixed string also decides, near the end,
        ' whether the first delimited file can be offered.
        If AppState.ekz(1) = StringTable2.awk(858430429) Then
            AppState.ProbePath = StringTable2.awk(858481016)
        Else
            AppState.ProbePath = StringTable2.awk(858481028)
        End If

        AppState.erv(AppState.ProbePath)

        AppState.ProbePath = StringTable2.awk(858480667)
        AppState.erv(AppState.ProbePath)

        AppState.ProbePath = StringTable2.awk(858480803)
        ' ProbeLength is zeroed before the call, and NumberOfTypes is taken from it right after
        ' erq returns.
        AppState.ProbeLength = 0
        AppState.erq(AppState.ProbePath, AppState.ProbeLength)

        NumberOfTypes = CInt(AppState.ProbeLength)
        ' Arrays are sized by upper bound, so index 0 of Sum, matrix and the per-type arrays is
        ' never used. Types run 1..NumberOfTypes and categories run 1..ClusterCount.
        ReDim Sum(AppState.ClusterCount)
        ReDim matrix(NumberOfTypes, AppState.ClusterCount)

        AppState.ProbePath = StringTable2.awk(858484475)
        dtProfilesWeighted = AppState.glf(AppState.ProbePath)

        ' Needs at least ClusterCount rows in dtProfilesWeighted. Row k-1 holds the total for category k in
        ' column 1.
        For _rowIndex = 1 To AppState.ClusterCount
            TotalNumberOfWordsOfARow = TotalNumberOfWordsOfARow + dtProfilesWeighted.Rows(_rowIndex - 1).Item(1)
        Next

        For _rowIndex = 1 To AppState.ClusterCount
            ' Each category's share of the grand total. For example, totals of 300 and 100 give a
            ' grand total of 400, so Sum(1) = 0.75 and Sum(2) = 0.25.
            Sum(_rowIndex) = dtProfilesWeighted.Rows(_rowIndex - 1).Item(1) / TotalNumberOfWordsOfARow
        Next

        ' Rescales every non-null count in mydata in place to a fraction of its category's total.
        ' For example, 6 in a category whose total is 300 becomes 0.02. Null cells are left null,
        ' and the later multiplication handles them separately.
        For _rowIndex = 0 To TotalNumberOfDocuments - 1
            For _columnIndex = 1 To AppState.ClusterCount
                If mydata.Rows(_rowIndex).Item(_columnIndex) Is DBNull.Value Then
                Else
                    mydata.Rows(_rowIndex).Item(_columnIndex) = mydata.Rows(_rowIndex).Item(_columnIndex) / dtTotalNumberOfWordsOFaROW.Rows(_columnIndex - 1).Item(1)
                End If
            Next
        Next

        AppState.ProbePath = StringTable2.awk(858480784)
        dtMeanDataTable = AppState.glf(AppState.ProbePath)
        totale = dtMeanDataTable.Rows.Count

        ' Every type's row starts from the category shares in Sum, so a type with no rows in
        ' dtMeanDataTable keeps exactly those shares.
        For _rowIndex = 1 To NumberOfTypes
            For ReplaceIndex = 1 To AppState.ClusterCount
                matrix(_rowIndex, ReplaceIndex) = Sum(ReplaceIndex)
            Next
        Next

        ' Each dtMeanDataTable row names a type in column 0 and a 1-based document number in
        ' column 1. Every category cell of that type is multiplied by the document's rescaled
        ' value, or by 0.0001 when the value is null. For example, a start of 0.75 with documents
        ' at 0.02 and 0.1 ends at 0.75 × 0.02 × 0.1 = 0.0015. A type listed n times gets n
        ' factors.
        For _rowIndex = 0 To totale - 1
            For ReplaceIndex = 1 To AppState.ClusterCount
                If mydata.Rows(dtMeanDataTable.Rows(_rowIndex).Item(1) - 1).Item(ReplaceIndex) Is DBNull.Value Then
                    matrix(dtMeanDataTable.Rows(_rowIndex).Item(0), ReplaceIndex) = matrix(dtMeanDataTable.Rows(_rowIndex).Item(0), ReplaceIndex) * (0.0001)
                Else
                    matrix(dtMeanDataTable.Rows(_rowIndex).Item(0), ReplaceIndex) = matrix(dtMeanDataTable.Rows(_rowIndex).Item(0), ReplaceIndex) * mydata.Rows(dtMeanDataTable.Rows(_rowIndex).Item(1) - 1).Item(ReplaceIndex)
                End If
            Next
        Next

        ReDim ArrayNameDataType(NumberOfTypes)
        ReDim SumRows(NumberOfTypes)
        ReDim ArrayType(NumberOfTypes)
        ' SumRows collects each type's row total, and ArrayNameDataType gets the column of the
        ' largest value. Because the test is a strict >, ties keep the lower category, and a row
        ' with no positive value keeps 0. The second pass skips the winning column to find the
        ' runner-up in ArrayType, which also stays 0 if no other cell is positive.
        For _rowIndex = 1 To NumberOfTypes
            MaxJ = 0.0R
            MaxJ_2 = 0.0R
            For _columnIndex = 1 To AppState.ClusterCount
                SumRows(_rowIndex) = SumRows(_rowIndex) + matrix(_rowIndex, _columnIndex)
                If matrix(_rowIndex, _columnIndex) > MaxJ Then
                    MaxJ = matrix(_rowIndex, _columnIndex)
                    ArrayNameDataType(_rowIndex) = _columnIndex
                End If
            Next
            For _columnIndex = 1 To AppState.ClusterCount
                If Not _columnIndex = ArrayNameDataType(_rowIndex) And matrix(_rowIndex, _columnIndex) > MaxJ_2 Then
                    MaxJ_2 = matrix(_rowIndex, _columnIndex)
                    ArrayType(_rowIndex) = _columnIndex
                End If
            Next
        Next

        swap = StringTable2.awk(858425307)
        AppState.erw(swap)
        swap = StringTable2.awk(858428944)
        AppState.erw(swap)
        swap = StringTable2.awk(858482952)
        AppState.erw(swap)
        ' s is reused throughout as a string holding counts. Each loop that needs a count converts
        ' it back with CInt or CDbl.
        s = CStr(AppState.ClusterCount)
        AppState.ProbePath = StringTable2.awk(858481562)
        AppState.erv(AppState.ProbePath)

        AppState.ProbePath = StringTable2.awk(858481406)
        dtNameoftex = AppState.glf(AppState.ProbePath)

        s = CStr(dtNameoftex.Rows.Count)
        dataTable001BASE = New DataTable

        dataTable001BASE.Columns.Add(StringTable2.awk(858444171))
        dataTable001BASE.Columns.Add(StringTable2.awk(858392344))

        For _rowIndex = 1 To CInt(s)
            baseRow = dataTable001BASE.NewRow()
            ' Indices below 10 get an extra fixed prefix before the number, and larger indices are
            ' used as they are. The result is then prefixed again into the first column.
            If _rowIndex < 10 Then
                rowTitle = StringTable2.awk(858418117) & Format(Trim(Str(_rowIndex)), "")
            Else
                rowTitle = Format(Trim(Str(_rowIndex)), "")
            End If
            baseRow(StringTable2.awk(858444171)) = StringTable2.awk(858482030) & rowTitle
            ' The loop runs exactly dtNameoftex.Rows.Count times, so every name row is copied
            ' once, in order.
            baseRow(StringTable2.awk(858392344)) = dtNameoftex.Rows(_rowIndex - 1).Item(0)
            dataTable001BASE.Rows.Add(baseRow)
        Next
        AppState.ProbePath = StringTable2.awk(858482043)
        AppState.erv(AppState.ProbePath)

        MyTaskNames = StringTable2.awk(858482952)
        ' ern receives the finished table together with the name string used as its key.
        AppState.ern(dataTable001BASE, MyTaskNames)

        AppState.ProbePath = StringTable2.awk(858482009)
        AppState.erv(AppState.ProbePath)

        AppState.ProbePath = StringTable2.awk(858482108)
        dtColumnNames = AppState.glf(AppState.ProbePath)
        s = CStr(dtColumnNames.Rows.Count)

        ' Every name except the last is appended between a prefix and a separator. After the loop,
        ' id equals the row count (1 when there is one name), so the closing read takes the last
        ' name with a different suffix.
        formula = StringTable2.awk(858481677)
        For id = 1 To CDbl(s) - 1
            cellValue = dtColumnNames.Rows(id - 1).Item(0)
            formula = formula & StringTable2.awk(858416124) & cellValue & StringTable2.awk(858481863)
        Next
        cellValue = dtColumnNames.Rows(id - 1).Item(0)
        formula = formula & StringTable2.awk(858416124) & cellValue & StringTable2.awk(858481879)
        AppState.erv(formula)

        dtProfilesTable = New DataTable
        dtProfilesTable.Columns.Add(StringTable2.awk(858481830))
        dtProfilesTable.Columns.Add(StringTable2.awk(858481840))

        For _rowIndex = 1 To CDbl(s)
            cellValue = dtColumnNames.Rows(_rowIndex - 1).Item(0)
            ' Column keys are each name wrapped in the same prefix and suffix used when the cells
            ' are filled below. The two must stay identical, or the assignment fails on a missing
            ' column.
            dtProfilesTable.Columns.Add(StringTable2.awk(858416124) & cellValue & StringTable2.awk(858416017))
        Next

        ' Each profile row is the matrix row divided by its total, so its cells sum to 1. For
        ' example, 0.003 and 0.001 become 0.75 and 0.25. dtColumnNames must list at least ClusterCount
        ' names, in mydata's column order. A row whose total is 0 keeps only its index and
        ' category, with the share cells empty.
        For _rowIndex = 1 To NumberOfTypes
            profileRow = dtProfilesTable.NewRow()
            ' Val(CStr(index)) stores the type index as a Double rather than as text.
            profileRow(StringTable2.awk(858481830)) = Val(CStr(_rowIndex))
            profileRow(StringTable2.awk(858481840)) = ArrayNameDataType(_rowIndex)
            For _columnIndex = 1 To AppState.ClusterCount
                If Not SumRows(_rowIndex) = 0.0R Then
                    cellValue = dtColumnNames.Rows(_columnIndex - 1).Item(0)
                    profileRow(StringTable2.awk(858416124) & cellValue & StringTable2.awk(858416017)) = matrix(_rowIndex, _columnIndex) / SumRows(_rowIndex)
                End If
            Next
            dtProfilesTable.Rows.Add(profileRow)
        Next

        MyTaskNames_2 = StringTable2.awk(858425307)
        AppState.ern(dtProfilesTable, MyTaskNames_2)

        ' When erj is True, only cleanup runs: statements through erv and keys through erw.
        ' Nothing is exported, the buttons are not changed, and the progress form stays open.
        If AppState.erj Then
            AppState.ProbePath = StringTable2.awk(858481811)
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(858482499)
            AppState.erv(AppState.ProbePath)
            swap = StringTable2.awk(858429027)
            AppState.erw(swap)
            swap = StringTable2.awk(858435051)
            AppState.erw(swap)
            swap = StringTable2.awk(858429068)
            AppState.erw(swap)
            swap = StringTable2.awk(858428944)
            AppState.erw(swap)
        Else
            AppState.ProbePath = StringTable2.awk(858482443)
            AppState.erv(AppState.ProbePath)

            dtSimpleProfiles = New DataTable
            dtSimpleProfiles.Columns.Add(StringTable2.awk(858481830))
            dtSimpleProfiles.Columns.Add(StringTable2.awk(858481840))
            dtSimpleProfiles.Columns.Add(StringTable2.awk(858482636))

            ' Keeps the top category only when its share of the row total is at least 0.5,
            ' otherwise writes 999. For example, shares of 0.75 and 0.25 keep category 1 with
            ' 0.75, while 0.4, 0.35 and 0.25 give 999 with 0.4. A row whose total is 0 keeps only
            ' its index.
            For _rowIndex = 1 To NumberOfTypes
                simpleRow = dtSimpleProfiles.NewRow()
                simpleRow(StringTable2.awk(858481830)) = Val(CStr(_rowIndex))
                If Not SumRows(_rowIndex) = 0.0R Then
                    If matrix(_rowIndex, ArrayNameDataType(_rowIndex)) / SumRows(_rowIndex) < 0.5 Then
                        simpleRow(StringTable2.awk(858481840)) = 999
                    Else
                        simpleRow(StringTable2.awk(858481840)) = ArrayNameDataType(_rowIndex)
                    End If
                    simpleRow(StringTable2.awk(858482636)) = matrix(_rowIndex, ArrayNameDataType(_rowIndex)) / SumRows(_rowIndex)
                End If
                dtSimpleProfiles.Rows.Add(simpleRow)
            Next

            MyTaskNames_3 = StringTable2.awk(858428944)
            AppState.ern(dtSimpleProfiles, MyTaskNames_3)

            AppState.ProbePath = StringTable2.awk(858482649)
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(858482590)
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(858482252)
            AppState.erv(AppState.ProbePath)
            AppState.ProbePath = StringTable2.awk(858482191)
            AppState.erv(AppState.ProbePath)

            s = CStr(0)
            AppState.ProbePath = StringTable2.awk(858487142)
            dtCategoryLabels = AppState.glf(AppState.ProbePath)
            ' The label count is stored in s. Any listed label sends control to the prompt path,
            ' and an empty list sends it to the export path.
            s = CStr(dtCategoryLabels.Rows.Count)

            If dtCategoryLabels.Rows.Count > 1 Then
                firstCategoryName = dtCategoryLabels.Rows(0).Item(0)
            End If

            If CDbl(s) >= 1 Then
                FormHost.glu().gnt().Close()

                ' Builds one message with fixed text followed by each label on its own segment.
                ' The progress form is closed first, so the message box is not covered by it.
                message = AppState.Messages(1427) & StringTable2.awk(858397869) & AppState.Messages(276) & StringTable2.awk(858487275) & LCase(AppState.Messages(313)) & StringTable2.awk(858487285)
                For _rowIndex = 1 To CInt(s)
                    message = message & StringTable2.awk(858487285) & (StringTable2.awk(858474969) + dtCategoryLabels.Rows(_rowIndex - 1).Item(0))
                Next

                MsgBox(message)
                Cursor.Current = Cursors.Default

                ' The second prompt decides only whether the label loop runs. The erw calls after
                ' it run for either answer.
                result_MsgBox = CShort(MsgBox(AppState.Messages(1356) & StringTable2.awk(858397869) & AppState.Messages(1427) & StringTable2.awk(858397869) & AppState.Messages(276) & StringTable2.awk(858487275) & LCase(AppState.Messages(313)) & StringTable2.awk(858468951), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable2.awk(858396743)))
                If result_MsgBox = MsgBoxResult.Yes Then
                    ' Every listed label is passed through ekz(10) into three statements, each
                    ' built from that label, its apostrophes doubled, between fixed strings.
                    For _rowIndex = 1 To CInt(s)
                        AppState.ekz(10) = CStr(dtCategoryLabels.Rows(_rowIndex - 1).Item(0))

                        ' Doubling each apostrophe keeps a label such as it's inside a single
                        ' quoted literal, which is the standard way to escape a quote in SQL
                        ' string text.
                        AppState.ProbePath = StringTable2.awk(858487293) & Replace(AppState.ekz(10), "'", "''") & StringTable2.awk(858392976)
                        AppState.erv(AppState.ProbePath)

                        AppState.ProbePath = StringTable2.awk(858487168) & Replace(AppState.ekz(10), "'", "''") & StringTable2.awk(858392976)
                        AppState.erv(AppState.ProbePath)

                        AppState.ProbePath = StringTable2.awk(858486867) & Replace(AppState.ekz(10), "'", "''") & StringTable2.awk(858392976)
                        AppState.erv(AppState.ProbePath)
                    Next

                    ' Shown only after every label has been processed. This path ends without
                    ' calling ExportReport5 or re-enabling the buttons.
                    MsgBox(AppState.Messages(879) & StringTable2.awk(858405921) & AppState.Messages(1419) & StringTable2.awk(858447982))
                End If

                swap = StringTable2.awk(858429027)
                AppState.erw(swap)
                swap = StringTable2.awk(858429068)
                AppState.erw(swap)
                swap = StringTable2.awk(858482952)
                AppState.erw(swap)
                swap = StringTable2.awk(858425307)
                AppState.erw(swap)
                swap = StringTable2.awk(858428944)
                AppState.erw(swap)
            Else
                ' With no labels listed, the code runs this fixed erw and erv sequence, then sets
                ' flagOK_2 from gle on another key.
                swap = StringTable2.awk(858486805)
                AppState.erw(swap)
                swap = StringTable2.awk(858487012)
                AppState.erw(swap)

                AppState.ProbePath = StringTable2.awk(858487025)
                AppState.erv(AppState.ProbePath)
                AppState.ProbePath = StringTable2.awk(858487583)
                AppState.erv(AppState.ProbePath)

                swap = StringTable2.awk(858487012)
                AppState.erw(swap)

                AppState.ProbePath = StringTable2.awk(858487358)
                AppState.erv(AppState.ProbePath)
                AppState.ProbePath = StringTable2.awk(858487531)
                AppState.erv(AppState.ProbePath)

                swap = StringTable2.awk(858486805)
                AppState.erw(swap)

                flagOK_2 = 0
                swap = StringTable2.awk(858425178)
                If AppState.gle(swap) Then
                    flagOK_2 = 1
                End If

                ' The progress form closes before either save dialog opens.
                FormHost.glu().gnt().Close()

                ' The first file is offered only when flagOK_2 is 1 and ekz(1) differs from the
                ' string tested at the start. The second file is offered in either case.
                If flagOK_2 = 1 And Not AppState.ekz(1) = StringTable2.awk(858430429) Then
                    AppState.ProbePath = StringTable2.awk(858482108)
                    dtColumnNames_2 = AppState.glf(AppState.ProbePath)
                    s = CStr(dtColumnNames_2.Rows.Count)

                    ' Built like the earlier formula, except each name appears twice per segment,
                    ' and the last name again takes a closing suffix.
                    formula = StringTable2.awk(858488176)
                    For id = 1 To CDbl(s) - 1
                        cellValue = dtColumnNames_2.Rows(id - 1).Item(0)
                        formula = formula & StringTable2.awk(858488155) & cellValue & StringTable2.awk(858488111) & cellValue & StringTable2.awk(858488064)
                    Next
                    cellValue = dtColumnNames_2.Rows(id - 1).Item(0)
                    formula = formula & StringTable2.awk(858488155) & cellValue & StringTable2.awk(858488111) & cellValue & StringTable2.awk(858488078)

                    dtMaxTable = AppState.glf(formula)
                    rowCount = dtMaxTable.Rows.Count
                    ReDim maxColumns(rowCount)

                    ' For each row, this finds the column (1 to last) with the largest value.
                    ' Nulls are replaced by 0 in the table itself, so they are also written as 0
                    ' later. maxValue starts at -9999, and a strict > keeps the earliest of equal
                    ' values. For example, values 0.2, 0.5 and 0.5 give column 2.
                    For _rowIndex = 1 To dtMaxTable.Rows.Count
                        maxValue = -9999.0F
                        For _columnIndex = 1 To dtMaxTable.Columns.Count - 1
                            If IsDBNull(dtMaxTable.Rows(_rowIndex - 1).Item(_columnIndex)) Then
                                dtMaxTable.Rows(_rowIndex - 1).Item(_columnIndex) = 0
                            End If
                            If dtMaxTable.Rows(_rowIndex - 1).Item(_columnIndex) > maxValue Then
                                maxValue = CSng(dtMaxTable.Rows(_rowIndex - 1).Item(_columnIndex))
                                maxColumn = _columnIndex
                            End If
                        Next
                        ' maxColumns is 1-based, matching the row loop, and slot 0 is left unused.
                        maxColumns(_rowIndex) = CShort(maxColumn)
                    Next

                    swap = StringTable2.awk(858429122)
                    AppState.erw(swap)

                    AppState.ProbePath = StringTable2.awk(858488213)
                    AppState.erv(AppState.ProbePath)

                    dt_ABOUT_CSV = New DataTable
                    dt_ABOUT_CSV.Columns.Add(StringTable2.awk(858487880))
                    dt_ABOUT_CSV.Columns.Add(StringTable2.awk(858487894))

                    For _rowIndex = 1 To dtMaxTable.Rows.Count
                        csvRow = dt_ABOUT_CSV.NewRow()
                        ' Column 0 of dtMaxTable is copied as the row key, paired with its winning
                        ' column index.
                        csvRow(StringTable2.awk(858487880)) = dtMaxTable.Rows(_rowIndex - 1).Item(0)
                        csvRow(StringTable2.awk(858487894)) = maxColumns(_rowIndex)
                        dt_ABOUT_CSV.Rows.Add(csvRow)
                    Next

                    name_about_csv = StringTable2.awk(858429122)
                    AppState.ern(dt_ABOUT_CSV, name_about_csv)

                    defaultName = StringTable2.awk(858487901)
                    ' Both dialogs use the same filter and title strings. Only the base file name
                    ' differs.
                    default_name_csv = defaultName & StringTable2.awk(858451420)
                    dsCSV = New SaveFileDialog()
                    dsCSV.FileName = default_name_csv
                    dsCSV.Filter = StringTable2.awk(858451330)
                    dsCSV.Title = StringTable2.awk(858451351)
                    ' Because And is not short-circuiting, both tests are evaluated. Cancelling
                    ' the dialog or leaving the name empty skips the file.
                    If dsCSV.ShowDialog() = DialogResult.OK And Not dsCSV.FileName = String.Empty Then
                        path_csv = dsCSV.FileName
                        AppState.ers(path_csv)
                        ' The writer opens with append set to True, after ers has removed an
                        ' existing file.
                        Using objWriter As New StreamWriter(dsCSV.FileName, True, Encoding.UTF8)
                            stringa_CSV = StringTable2.awk(858487871)
                            For _rowIndex = 1 To dtMaxTable.Columns.Count - 1
                                ' Mid from position 8 drops the first seven characters of each
                                ' column name. A 12-character name keeps its last 5, and a name of
                                ' 7 characters or fewer becomes empty.
                                Lunghezza = Len(dtMaxTable.Columns(_rowIndex).ColumnName)
                                stringa_CSV = stringa_CSV & Mid(dtMaxTable.Columns(_rowIndex).ColumnName, 8, Lunghezza) & StringTable2.awk(858451712)
                            Next
                            objWriter.WriteLine(stringa_CSV)

                            For _rowIndex = 1 To dtMaxTable.Rows.Count
                                ' Str puts a leading space before non-negative numbers, so 7 is
                                ' written as " 7". Str always uses a period as the decimal
                                ' separator, whatever the culture.
                                stringa_CSV = Str(dtMaxTable.Rows(_rowIndex - 1).Item(0)) & StringTable2.awk(858451712)
                                stringa_CSV = stringa_CSV & Str(maxColumns(_rowIndex)) & StringTable2.awk(858451712)
                                For _columnIndex = 1 To dtMaxTable.Columns.Count - 1
                                    ' Each value goes through the same fixed format string. Nulls
                                    ' were already turned into 0 during the maximum search.
                                    stringa_CSV = stringa_CSV & Format(dtMaxTable.Rows(_rowIndex - 1).Item(_columnIndex), StringTable2.awk(858392567)) & StringTable2.awk(858451712)
                                Next
                                objWriter.WriteLine(stringa_CSV)
                            Next
                        End Using
                    End If
                End If

                ' Offered whether or not the first file was written.
                defaultName = StringTable2.awk(858487827)
                default_name_txt = defaultName & StringTable2.awk(858451420)
                ds = New SaveFileDialog()
                ds.FileName = default_name_txt
                ds.Filter = StringTable2.awk(858451330)
                ds.Title = StringTable2.awk(858451351)
                If ds.ShowDialog() = DialogResult.OK And Not ds.FileName = String.Empty Then
                    path = ds.FileName
                    AppState.ers(path)

                    ' This erw and erv pair runs only after a file has been chosen, and dtsimple
                    ' is read after both.
                    swap = StringTable2.awk(858488044)
                    AppState.erw(swap)

                    AppState.ProbePath = StringTable2.awk(858488062)
                    AppState.erv(AppState.ProbePath)

                    AppState.ProbePath = StringTable2.awk(858488607)
                    dtsimple = AppState.glf(AppState.ProbePath)

                    ' This writer also appends, after ers has removed an existing file.
                    Using objWriter2 As New StreamWriter(ds.FileName, True, Encoding.UTF8)
                        line = Nothing
                        ' The header joins every column name, each followed by the separator,
                        ' including a trailing one.
                        For _rowIndex = 0 To dtsimple.Columns.Count - 1
                            line = line & dtsimple.Columns(_rowIndex).ColumnName & StringTable2.awk(858451712)
                        Next
                        objWriter2.WriteLine(line)

                        For _rowIndex = 0 To dtsimple.Rows.Count - 1
                            line = Nothing
                            For _columnIndex = 0 To dtsimple.Columns.Count - 1
                                ' Case 0 starts a new line. Columns 0 and 1 go through Str,
                                ' columns 2 and 4 are written as they are, and column 3 has nulls
                                ' replaced by 0 before formatting. Any column past 4 matches no
                                ' Case and is left out.
                                Select Case _columnIndex
                                    Case 0
                                        line = Str(dtsimple.Rows(_rowIndex).Item(_columnIndex)) & StringTable2.awk(858451712)
                                    Case 1
                                        line = line & Str(dtsimple.Rows(_rowIndex).Item(_columnIndex)) & StringTable2.awk(858451712)
                                    Case 2
                                        line = line & dtsimple.Rows(_rowIndex).Item(_columnIndex) & StringTable2.awk(858451712)
                                    Case 3
                                        If IsDBNull(dtsimple.Rows(_rowIndex).Item(_columnIndex)) Then
                                            dtsimple.Rows(_rowIndex).Item(_columnIndex) = 0
                                        End If
                                        line = line & Format(dtsimple.Rows(_rowIndex).Item(_columnIndex), StringTable2.awk(858392567)) & StringTable2.awk(858451712)
                                    Case 4
                                        line = line & dtsimple.Rows(_rowIndex).Item(_columnIndex) & StringTable2.awk(858451712)
                                End Select
                            Next
                            objWriter2.WriteLine(line)
                        Next
                    End Using
                End If

                ' Called whether or not either file was saved.
                ExportReport5()

                ' The buttons are re-enabled only at the end of this export path.
                DeleteButton.Enabled = True
                EditButton.Enabled = True
                Cursor.Current = Cursors.Default
            End If
        End If
    End Sub

End Class
