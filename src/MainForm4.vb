' Hosts a form that lists items in a grid with a check box per row, mirrors each check into a
' hidden grid column and into AppState through erv commands, and offers analysis, export, clear
' and restore actions. Load must run first: it picks VariabileChiave from AppState.eng, fills a
' three-column list table from the table returned by glf, hands it to ern, then calls LoadGrid.
' Every data step follows one pattern: put a StringTable2.awk string into AppState.ProbePath, then
' pass it to erv, glf, erq or err. The analysis, restore and exit actions set AppState.elm to 3
' before closing the form.
Partial Friend NotInheritable Class MainForm4

#Region "Variabili"

    '------------------------------------
    ' Variabili private di questo modulo
    '------------------------------------
    Dim SW As Integer
    ''' <summary>
    ''' Receives MsgBox results converted to Short, so they can be compared with MsgBoxResult.Yes or
    ''' No.
    ''' </summary>
    Dim MenuKey As Short
    ''' <summary>
    ''' Default file name offered by the export dialogs, except in the emu 77 branch, which uses its
    ''' own name.
    ''' </summary>
    Dim NomeCaricato As String
    Dim Wdimension As Integer
    ''' <summary>
    ''' Inner column counter for the export reshaping loops; like SW it lives on the form, not in
    ''' the method.
    ''' </summary>
    Dim I As Integer
    ''' <summary>
    ''' Chosen in Load from AppState.eng and reused by the analysis, restore and check-box handlers,
    ''' so those handlers assume Load has already run.
    ''' </summary>
    Dim VariabileChiave As String
#End Region

    Public Sub New()
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Runs a length probe and stops with a message at 298 or more; otherwise it issues erw and erv
    ''' commands and takes a count from erq. It then either closes the form or asks the user whether
    ''' to close, depending on that count and on whether gle found VariabileChiave.
    ''' </summary>
    Private Sub AnalysisButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AnalysisButton.Click
        AppState.ProbePath = StringTable2.awk(858528601)
        ' ProbeLength is reset before err, so the value tested next is whatever is left after that
        ' call.
        AppState.ProbeLength = 0
        AppState.err(AppState.ProbePath, AppState.ProbeLength)
        Dim count As Integer
        Dim found As Short
        If AppState.ProbeLength >= 298 Then
            MsgBox(StringTable2.awk(858528531))
        Else
            found = 0
            ' found is a local Short, which starts at 0, so it becomes 1 only when gle succeeds.
            If AppState.gle(VariabileChiave) Then
                found = 1
            End If
            If found = 1 And AppState.emu = 51 And AppState.ProbeLength > 3 Then
                AppState.erw(StringTable2.awk(858405609))
                AppState.ProbePath = StringTable2.awk(858528752)
                AppState.erv(AppState.ProbePath)
            End If
            ' Matching this key turns AppState.eng off for the rest of the application, so the
            ' branch below then takes the Not eng path.
            If VariabileChiave = StringTable2.awk(858405609) Then
                AppState.eng = False
            End If
            ' When eng is still True and found is 0, neither branch runs, count stays 0, and the
            ' prompt below is shown.
            If Not AppState.eng Then
                count = 0
                AppState.erw(StringTable2.awk(858528661))
                AppState.ProbePath = StringTable2.awk(858528361)
                AppState.erv(AppState.ProbePath)
                AppState.erw(StringTable2.awk(858405609))
                AppState.ProbePath = StringTable2.awk(858528317)
                AppState.erv(AppState.ProbePath)
                AppState.erw(StringTable2.awk(858528661))
                AppState.ProbePath = StringTable2.awk(858762268)
                AppState.ProbeLength = 0
                AppState.erq(AppState.ProbePath, AppState.ProbeLength)
                ' count is read back from ProbeLength after erq; for example, a result of 5 with
                ' found = 1 skips the prompt and closes the form directly.
                count = CInt(AppState.ProbeLength)
            ElseIf found = 1 Then
                AppState.erw(StringTable2.awk(858528465))
                AppState.ProbePath = StringTable2.awk(858528421)
                AppState.erv(AppState.ProbePath)
                AppState.erw(StringTable2.awk(858405888))
                AppState.ProbePath = StringTable2.awk(858529095)
                AppState.erv(AppState.ProbePath)
                AppState.erw(StringTable2.awk(858528465))
                count = 0
                AppState.ProbePath = StringTable2.awk(858529253)
                AppState.ProbeLength = 0
                AppState.erq(AppState.ProbePath, AppState.ProbeLength)
                count = CInt(AppState.ProbeLength)
            End If
            ' Asks only when nothing was counted or the key was not found; answering Yes leaves
            ' the form open, and answering No calls erw and closes it.
            If count < 1 Or found = 0 Then
                MenuKey = CShort(MsgBox(AppState.Messages(629) & StringTable2.awk(858402043) & AppState.Messages(1201), MsgBoxStyle.YesNo Or MsgBoxStyle.Question))
                If MenuKey = MsgBoxResult.No Then
                    AppState.erw(VariabileChiave)
                    AppState.elm = 3
                    Close()
                End If
            Else
                AppState.elm = 3
                Close()
            End If
        End If
    End Sub

    Private Sub AnalysisButton_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles AnalysisButton.MouseMove
        ' Moving the mouse over a button sets its highlight colour; MainForm4_MouseMove restores
        ' all four buttons when the pointer returns to the form.
        AnalysisButton.BackColor = System.Drawing.ColorTranslator.FromOle(15130800)
    End Sub

    ''' <summary>
    ''' Exports a table to a file the user picks, with the source query chosen by emu and eng. The
    ''' emu 51 and eng branches rebuild the table before saving and must be kept in step with each
    ''' other. ern's Boolean result selects which message is shown.
    ''' </summary>
    Private Sub CoordinateButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CoordinateButton.Click
        Dim tableFound As Short
        Dim listFound As Short
        Dim fileName As String
        Dim saveDialog As SaveFileDialog
        Dim sourceTable As DataTable
        Dim exportTable As DataTable
        Dim newRow As DataRow

        ' This branch exports the queried table unchanged, without a confirmation prompt, and
        ' names the file from ekz(4) rather than NomeCaricato.
        If AppState.emu = 77 Then
            fileName = AppState.ekz(4) & StringTable2.awk(858451732)
            AppState.ProbePath = StringTable2.awk(858529228)
            sourceTable = AppState.glf(AppState.ProbePath)
            NomeCaricato = StringTable2.awk(858528827)
            saveDialog = New SaveFileDialog()
            saveDialog.FileName = fileName
            saveDialog.Filter = StringTable2.awk(858433792)
            saveDialog.Title = StringTable2.awk(858433819)
            saveDialog.InitialDirectory = AppState.DefaultExportFolder
            ' Or evaluates both sides; either a cancelled dialog or an empty file name ends the
            ' export before any table is written.
            If saveDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Or saveDialog.FileName = "" Then
                Exit Sub
            End If
            If AppState.ern(saveDialog.FileName, sourceTable, StringTable2.awk(858433538), AppState.Messages(1744) & StringTable2.awk(858433548)) Then
                MsgBox(AppState.Messages(1709))
            Else
                MsgBox(AppState.Messages(1744) & StringTable2.awk(858433548))
            End If
        ElseIf AppState.emu = 51 Then
            MenuKey = CShort(MsgBox(AppState.Messages(1366), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable2.awk(858396743)))
            If MenuKey <> MsgBoxResult.Yes Then
                Exit Sub
            End If
            NomeCaricato = StringTable2.awk(858528827)
            saveDialog = New SaveFileDialog()
            saveDialog.FileName = NomeCaricato
            saveDialog.Filter = StringTable2.awk(858433792)
            saveDialog.Title = StringTable2.awk(858433819)
            saveDialog.InitialDirectory = AppState.DefaultExportFolder
            If saveDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Or saveDialog.FileName = "" Then
                Exit Sub
            End If
            AppState.ProbePath = StringTable2.awk(858528785)
            sourceTable = AppState.glf(AppState.ProbePath)
            ' Reshapes the table: the new first column gets source column 0, then source columns 2
            ' through Count-2 are copied by name. For example, a 6-column source yields the new
            ' column plus columns 2, 3 and 4, dropping 1 and 5. With 3 or fewer columns the inner
            ' loops do not run.
            exportTable = New DataTable()
            exportTable.Columns.Add(StringTable2.awk(858395803))
            For SW = 2 To sourceTable.Columns.Count - 2
                exportTable.Columns.Add(sourceTable.Columns(SW).ColumnName)
            Next
            For SW = 0 To sourceTable.Rows.Count - 1
                newRow = exportTable.NewRow()
                newRow(StringTable2.awk(858395803)) = sourceTable.Rows(SW)(0)
                For I = 2 To sourceTable.Columns.Count - 2
                    newRow(sourceTable.Columns(I).ColumnName) = sourceTable.Rows(SW)(I)
                Next
                exportTable.Rows.Add(newRow)
            Next
            If AppState.ern(saveDialog.FileName, exportTable, StringTable2.awk(858433538), AppState.Messages(1744) & StringTable2.awk(858433548)) Then
                MsgBox(AppState.Messages(1709))
            Else
                MsgBox(AppState.Messages(1744) & StringTable2.awk(858433548))
            End If
        ElseIf AppState.eng Then
            ' tableFound starts at 0, so the export goes ahead only when gle reports the item.
            If AppState.gle(StringTable2.awk(858393876)) Then
                tableFound = 1
            End If
            If tableFound = 0 Then
                Exit Sub
            End If
            MenuKey = CShort(MsgBox(AppState.Messages(1366), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable2.awk(858396743)))
            If MenuKey <> MsgBoxResult.Yes Then
                Exit Sub
            End If
            NomeCaricato = StringTable2.awk(858528827)
            saveDialog = New SaveFileDialog()
            saveDialog.FileName = NomeCaricato
            saveDialog.Filter = StringTable2.awk(858433792)
            saveDialog.Title = StringTable2.awk(858433819)
            saveDialog.InitialDirectory = AppState.DefaultExportFolder
            If saveDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Or saveDialog.FileName = "" Then
                Exit Sub
            End If
            AppState.ProbePath = StringTable2.awk(858528978)
            sourceTable = AppState.glf(AppState.ProbePath)
            exportTable = New DataTable()
            exportTable.Columns.Add(StringTable2.awk(858395803))
            For SW = 2 To sourceTable.Columns.Count - 2
                exportTable.Columns.Add(sourceTable.Columns(SW).ColumnName)
            Next
            For SW = 0 To sourceTable.Rows.Count - 1
                newRow = exportTable.NewRow()
                newRow(StringTable2.awk(858395803)) = sourceTable.Rows(SW)(0)
                For I = 2 To sourceTable.Columns.Count - 2
                    newRow(sourceTable.Columns(I).ColumnName) = sourceTable.Rows(SW)(I)
                Next
                exportTable.Rows.Add(newRow)
            Next
            If AppState.ern(saveDialog.FileName, exportTable, StringTable2.awk(858433538), AppState.Messages(1744) & StringTable2.awk(858433548)) Then
                MsgBox(AppState.Messages(1709))
            Else
                MsgBox(AppState.Messages(1744) & StringTable2.awk(858433548))
            End If
        Else
            ' Same existence guard as above for the remaining case, followed by an unchanged
            ' export.
            If AppState.gle(StringTable2.awk(858406051)) Then
                listFound = 1
            End If
            If listFound = 0 Then
                Exit Sub
            End If
            MenuKey = CShort(MsgBox(AppState.Messages(1366), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable2.awk(858396743)))
            If MenuKey <> MsgBoxResult.Yes Then
                Exit Sub
            End If
            NomeCaricato = StringTable2.awk(858528827)
            saveDialog = New SaveFileDialog()
            saveDialog.FileName = NomeCaricato
            saveDialog.Filter = StringTable2.awk(858433792)
            saveDialog.Title = StringTable2.awk(858433819)
            saveDialog.InitialDirectory = AppState.DefaultExportFolder
            If saveDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Or saveDialog.FileName = "" Then
                Exit Sub
            End If
            AppState.ProbePath = StringTable2.awk(858409975)
            sourceTable = AppState.glf(AppState.ProbePath)
            If AppState.ern(saveDialog.FileName, sourceTable, StringTable2.awk(858433538), AppState.Messages(1744) & StringTable2.awk(858433548)) Then
                MsgBox(AppState.Messages(1709))
            Else
                MsgBox(AppState.Messages(1744) & StringTable2.awk(858433548))
            End If
        End If
    End Sub

    Private Sub CoordinateButton_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CoordinateButton.MouseMove
        CoordinateButton.BackColor = System.Drawing.ColorTranslator.FromOle(15130800)
    End Sub

    Private Sub ClearButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClearButton.Click
        ' Sends one erv command, then reloads the grid with the first row selected.
        AppState.ProbePath = StringTable2.awk(858529645)
        AppState.erv(AppState.ProbePath)
        Me.LoadGrid(0)
    End Sub

    Private Sub ClearButton_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ClearButton.MouseMove
        ClearButton.BackColor = System.Drawing.ColorTranslator.FromOle(15130800)
    End Sub

    ''' <summary>
    ''' Closes the form after calling erw with the current key. Only when eng stays on does it first
    ''' run an existence check through gle and, on success, extra commands chosen by
    ''' LemmiNormalized. Esci_Click reuses this handler, so exiting behaves the same way.
    ''' </summary>
    Private Sub RestoreButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RestoreButton.Click
        AppState.erw(VariabileChiave)
        Dim found As Short
        ' Same key test as in the analysis handler; it can switch eng off before the branch below.
        If VariabileChiave = StringTable2.awk(858405609) Then
            AppState.eng = False
        End If
        If AppState.eng Then
            If AppState.LemmiNormalized Then
                If AppState.gle(StringTable2.awk(858405910)) Then
                    found = 1
                End If
                If found = 1 Then
                    AppState.erw(StringTable2.awk(858405888))
                    AppState.ProbePath = StringTable2.awk(858411312)
                    AppState.erv(AppState.ProbePath)
                End If
            Else
                If AppState.gle(StringTable2.awk(858406122)) Then
                    found = 1
                End If
                If found = 1 Then
                    AppState.ProbePath = StringTable2.awk(858411505)
                    AppState.erv(AppState.ProbePath)
                End If
            End If
        End If
        AppState.elm = 3
        Close()
    End Sub

    Private Sub RestoreButton_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RestoreButton.MouseMove
        RestoreButton.BackColor = System.Drawing.ColorTranslator.FromOle(15130800)
    End Sub

    Private Sub Esci_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Esci.Click
        ' The exit control routes through the restore logic, so both paths set elm to 3 and run
        ' the same commands.
        RestoreButton_Click(RestoreButton, New System.EventArgs())
    End Sub

    Private Sub MainForm4_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Releases the form's resources as soon as it has closed.
        Dispose()
    End Sub

    Private Sub MainForm4_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    ''' <summary>
    ''' Localises captions and tooltips from AppState.Messages, chooses a source query, and copies
    ''' its rows into a three-column list table passed to ern. It then sends follow-up erv commands
    ''' and fills the grid. A wait cursor is shown throughout.
    ''' </summary>
    Private Sub MainForm4_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim selectedRow As Short
        Dim listTable As DataTable
        Dim sourceTable As DataTable
        Dim newRow As DataRow

        If Not AppState.eng Then
            VariabileChiave = StringTable2.awk(858405609)
        Else
            VariabileChiave = StringTable2.awk(858405888)
        End If
        Me.Text = AppState.Messages(1101)
        ToolTipHelper.SetToolTip(RestoreButton, AppState.Messages(171))
        ToolTipHelper.SetToolTip(AnalysisButton, AppState.Messages(180))
        AnalysisButton.Text = AppState.Messages(181)
        ClearButton.Text = AppState.Messages(227)
        InstructionsLabel.Text = AppState.Messages(1470)
        ToolTipHelper.SetToolTip(ClearButton, AppState.Messages(428))
        RestoreButton.Text = AppState.Messages(438)
        ToolTipHelper.SetToolTip(Esci, AppState.Messages(439))
        CoordinateButton.Text = UCase(AppState.Messages(1375))
        ToolTipHelper.SetToolTip(CoordinateButton, AppState.Messages(906))
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        If AppState.eng Then
            ' With eng on, emu is ignored; otherwise each listed emu value picks a string, with 1,
            ' 3, 8 and 10 sharing one. An unlisted emu keeps the previous ProbePath.
            AppState.ProbePath = StringTable2.awk(858529568)
        Else
            Select Case AppState.emu
                Case 1
                    AppState.ProbePath = StringTable2.awk(858529672)
                Case 3
                    AppState.ProbePath = StringTable2.awk(858529672)
                Case 2
                    AppState.ProbePath = StringTable2.awk(858529368)
                Case 4
                    AppState.ProbePath = StringTable2.awk(858529525)
                Case 8
                    AppState.ProbePath = StringTable2.awk(858529672)
                Case 21
                    AppState.ProbePath = StringTable2.awk(858529417)
                Case 22
                    AppState.ProbePath = StringTable2.awk(858526179)
                Case 10
                    AppState.ProbePath = StringTable2.awk(858529672)
                Case 13
                    AppState.ProbePath = StringTable2.awk(858525765)
                Case 14
                    AppState.ProbePath = StringTable2.awk(858525870)
                Case 15
                    AppState.ProbePath = StringTable2.awk(858526509)
                Case 51
                    AppState.ProbePath = StringTable2.awk(858526646)
                Case 77
                    ' Cases 77 and 78 build the text around ekz(4), and 78 also inserts ekz(5).
                    AppState.ProbePath = StringTable2.awk(858526314) & AppState.ekz(4) & StringTable2.awk(858526240)
                Case 78
                    AppState.ProbePath = StringTable2.awk(858526264) & AppState.ekz(4) & StringTable2.awk(858526450) & AppState.ekz(5) & StringTable2.awk(858526240)
            End Select
        End If
        ' epv overrides every choice made above.
        If AppState.epv Then
            AppState.ProbePath = StringTable2.awk(858526408)
        End If
        sourceTable = AppState.glf(AppState.ProbePath)
        AppState.erw(StringTable2.awk(858306762))
        AppState.ProbePath = StringTable2.awk(858526338)
        AppState.erv(AppState.ProbePath)
        listTable = New DataTable()
        listTable.Columns.Add(StringTable2.awk(858481796))
        listTable.Columns.Add(StringTable2.awk(858456159))
        listTable.Columns.Add(StringTable2.awk(858527054))
        For SW = 0 To sourceTable.Rows.Count - 1
            newRow = listTable.NewRow()
            newRow(StringTable2.awk(858481796)) = sourceTable.Rows(SW)(0)
            ' The second column is a 1-based sequence (row 0 gets 1) for eng, emu 51 or epv, 0 for
            ' emu 77 or 78, and source column 1 otherwise. The third column always starts at 0.
            If AppState.eng Or AppState.emu = 51 Or AppState.epv Then
                newRow(StringTable2.awk(858456159)) = SW + 1
            ElseIf AppState.emu = 77 Or AppState.emu = 78 Then
                newRow(StringTable2.awk(858456159)) = 0
            Else
                newRow(StringTable2.awk(858456159)) = sourceTable.Rows(SW)(1)
            End If
            newRow(StringTable2.awk(858527054)) = 0
            listTable.Rows.Add(newRow)
        Next
        AppState.ern(listTable, StringTable2.awk(858306762))
        If Not AppState.eng Then
            If AppState.emu = 51 Then
                If Not AppState.gle(StringTable2.awk(858405609)) Then
                    AppState.ProbePath = StringTable2.awk(858527066)
                    AppState.erv(AppState.ProbePath)
                End If
            Else
                AppState.erw(StringTable2.awk(858405609))
                AppState.ProbePath = StringTable2.awk(858527192)
                AppState.erv(AppState.ProbePath)
            End If
        End If
        ' VariabileChiave is placed twice into this text, so the key chosen above shapes the
        ' command.
        AppState.ProbePath = StringTable2.awk(858526781) & VariabileChiave & StringTable2.awk(858526971) & VariabileChiave & StringTable2.awk(858526892)
        AppState.erv(AppState.ProbePath)
        ' selectedRow is never assigned, and a Short local defaults to 0, so the first row is
        ' selected.
        Me.LoadGrid(selectedRow)
        AppState.ApplyTheme(Me)
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from glf, or, when emn is 3 and fewer than 2 rows come back, shows a
    ''' message and sets elp to 53 without touching the grid. selectedRow is highlighted only when
    ''' it is below the row count.
    ''' </summary>
    Private Sub LoadGrid(ByRef selectedRow As Short)
        Dim checkColumn As DataGridViewCheckBoxColumn
        Dim gridTable As DataTable
        Dim rowIndex As Integer

        If AppState.eng Then
            AppState.ProbePath = StringTable2.awk(858526910)
        Else
            AppState.ProbePath = StringTable2.awk(858527610)
        End If
        gridTable = AppState.glf(AppState.ProbePath)
        If AppState.emn = 3 And gridTable.Rows.Count < 2 Then
            MsgBox(StringTable2.awk(858506254))
            AppState.elp = 53
        Else
            ' Unbinding first is required because DataGridView refuses Rows.Clear while it is
            ' data-bound.
            DataGrid.DataSource = Nothing
            DataGrid.Rows.Clear()
            DataGrid.Columns.Clear()
            ' The check column is added before binding so it sits at index 0, and the bound
            ' columns follow at 1, 2 and 3.
            checkColumn = New DataGridViewCheckBoxColumn()
            DataGrid.Columns.Add(checkColumn)
            checkColumn.HeaderText = String.Empty
            checkColumn.Name = StringTable2.awk(858527543)
            DataGrid.Columns(0).Resizable = DataGridViewTriState.False
            DataGrid.DataSource = gridTable
            For rowIndex = 0 To DataGrid.Rows.Count - 1
                ' Check boxes are not bound; each is set True only where the hidden column 3 holds
                ' 1.
                If DataGrid.Rows(rowIndex).Cells(3).Value = 1 Then
                    DataGrid.Rows(rowIndex).Cells(0).Value = True
                End If
            Next
            ' Only the check box and column 1 stay visible. On a 600-pixel grid their widths are
            ' 30 and 480.
            DataGrid.Columns(0).Visible = True
            DataGrid.Columns(1).Visible = True
            DataGrid.Columns(2).Visible = False
            DataGrid.Columns(3).Visible = False
            DataGrid.Columns(0).Width = CInt(DataGrid.Width * 5 / 100)
            DataGrid.Columns(1).Width = CInt(DataGrid.Width * 80 / 100)
            DataGrid.Refresh()
            If selectedRow < DataGrid.Rows.Count Then
                DataGrid.Rows(selectedRow).Selected = True
            End If
        End If
    End Sub

    Private Sub MainForm4_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        ' Restores the normal colour of all four buttons when the pointer moves over the form
        ' background.
        AnalysisButton.BackColor = System.Drawing.ColorTranslator.FromOle(16777215)
        CoordinateButton.BackColor = System.Drawing.ColorTranslator.FromOle(16777215)
        ClearButton.BackColor = System.Drawing.ColorTranslator.FromOle(16777215)
        RestoreButton.BackColor = System.Drawing.ColorTranslator.FromOle(16777215)
    End Sub

    ''' <summary>
    ''' Handles clicks on the check-box column of data rows only; header clicks arrive with RowIndex
    ''' -1 and are ignored. Depending on the check cell's value at that moment, it sends two erv
    ''' commands built from the row's column-1 text and VariabileChiave, then records 1 or 0 in
    ''' hidden column 3.
    ''' </summary>
    Private Sub DataGrid_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGrid.CellClick
        Dim itemText As String
        If e.RowIndex < 0 Then
            Exit Sub
        End If
        If e.ColumnIndex = 0 Then
            itemText = CStr(DataGrid.Rows(e.RowIndex).Cells(1).Value)
            If DataGrid.Rows(e.RowIndex).Cells(0).Value = True Then
                AppState.ProbePath = StringTable2.awk(858527549) & itemText & StringTable2.awk(858460403)
                AppState.erv(AppState.ProbePath)
                AppState.ProbePath = StringTable2.awk(858523210) & VariabileChiave & StringTable2.awk(858527693) & itemText & StringTable2.awk(858426831)
                AppState.erv(AppState.ProbePath)
                ' Keeping column 3 in step lets LoadGrid and DataGrid_Sorted rebuild the check
                ' marks later.
                DataGrid.Rows(e.RowIndex).Cells(3).Value = 1
            Else
                AppState.ProbePath = StringTable2.awk(858527659) & itemText & StringTable2.awk(858460403)
                AppState.erv(AppState.ProbePath)
                AppState.ProbePath = StringTable2.awk(858524438) & VariabileChiave & StringTable2.awk(858527355) & itemText & StringTable2.awk(858426831)
                AppState.erv(AppState.ProbePath)
                DataGrid.Rows(e.RowIndex).Cells(3).Value = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sorting reorders the bound rows, so each check box is recomputed from hidden column 3 (True
    ''' where it equals 1).
    ''' </summary>
    Private Sub DataGrid_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid.Sorted
        Dim rowIndex As Integer
        For rowIndex = 0 To DataGrid.Rows.Count - 1
            DataGrid.Rows(rowIndex).Cells(0).Value = (DataGrid.Rows(rowIndex).Cells(3).Value = 1)
        Next
    End Sub

End Class
