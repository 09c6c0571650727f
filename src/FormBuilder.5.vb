Partial Public Class FormBuilder
    Inherits Form

    Private Function GetLabelSlot37() As Label
        Return LabelSlot37
    End Function

    Private Function GetLabelSlot41() As Label
        Return LabelSlot41
    End Function

    Private Function GetComboBoxSlot42() As ComboBox
        Return ComboBoxSlot42
    End Function

    Private Function GetPanelSlot30() As Panel
        Return PanelSlot30
    End Function

    Private Function GetButtonSlot28() As Button
        Return ButtonSlot28
    End Function

    Private Function GetButtonSlot40() As Button
        Return ButtonSlot40
    End Function

    Private Function GetCheckBoxSlot35() As CheckBox
        Return CheckBoxSlot35
    End Function

    Private Function GetCheckBoxSlot36() As CheckBox
        Return CheckBoxSlot36
    End Function

    Private Function GetSplitContainerSlot6() As SplitContainer
        Return SplitContainerSlot6
    End Function

    ''' <summary>The open button stays disabled while a corpus is written.</summary>
    Private Function GetStartControl() As Control
        Return BtnPrimary
    End Function

    ''' <summary>True when another program holds the file, so it cannot be opened.</summary>
    Private Function IsFileLocked(ByVal file As System.IO.FileInfo) As Boolean
        Try
            Using stream As System.IO.FileStream = file.Open(System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.None)
            End Using
            Return False
        Catch ex As System.IO.IOException
            Return True
        End Try
    End Function

    ''' <summary>Variable names and values may hold ASCII characters only.</summary>
    Public Function checkAsciiString(ByVal text As String) As Boolean
        Return text.All(Function(c) AscW(c) < 128)
    End Function

    Private Sub AppendTextToFile(ByVal text As String, ByVal path As String)
        System.IO.File.AppendAllText(path, text, System.Text.Encoding.UTF8)
    End Sub

    ''' <summary>Empties the grids and lists and lets go of the tables of the previous file.</summary>
    Private Sub RemoveExcelData()
        gvExcel.DataSource = Nothing
        gvExcel.Columns.Clear()
        gvSelCols.Columns.Clear()
        gvSelNameCol.Columns.Clear()
        lbModes.DataSource = Nothing
        lbVars.Items.Clear()
        m_ExcelTable = Nothing
        m_ExcelTableVariables = Nothing
        m_MyModesTable = Nothing
        m_MyTextStrings = Nothing
        m_iTextColIndex = -1
        txtCorpusDetail.Text = String.Empty
        btnExportExcel.Enabled = False
        btnScreening.Enabled = False
        btnVarManager.Enabled = False
    End Sub

    ''' <summary>
    ''' Reads the opened file into m_ExcelTable: a TXT file one text per line, a CSV file with the
    ''' separator picked in the list and its first row as column names, any other file the sheet or
    ''' table picked in the list. gvExcel shows it behind a tick column; gvSelCols gets one role cell
    ''' per column, still holding the "not chosen" marker, and gvSelNameCol the column names.
    ''' </summary>
    Private Sub LoadSelectedTable(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSixth.Click
        Dim ext As String = System.IO.Path.GetExtension(_currentFilePath).ToUpper
        Dim table As New DataTable
        Try
            If ext = ".TXT" Then
                table.Columns.Add(System.IO.Path.GetFileNameWithoutExtension(_currentFilePath))
                For Each line As String In System.IO.File.ReadAllLines(_currentFilePath)
                    If line.Trim <> String.Empty Then table.Rows.Add(line)
                Next
            ElseIf ext = ".CSV" Then
                Using parser As New FileIO.TextFieldParser(_currentFilePath)
                    parser.SetDelimiters((",;" & ControlChars.Tab & "|:.").Substring(Math.Max(GetComboBoxSlot42().SelectedIndex, 0), 1))
                    For Each name As String In parser.ReadFields()
                        table.Columns.Add(name)
                    Next
                    While Not parser.EndOfData
                        table.Rows.Add(parser.ReadFields())
                    End While
                End Using
            Else
                ' The same providers as GetSheetNames.
                Dim source As String = If(ext = ".XLS", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=", "Provider=Microsoft.Ace.OLEDB.12.0;Data Source=") & _currentFilePath
                If ext <> ".XLS" AndAlso ext <> ".MDB" Then source &= ";Extended Properties=dBase IV"
                Using adapter As New OleDb.OleDbDataAdapter("SELECT * FROM [" & GetComboBoxSlot42().Text & "]", source)
                    adapter.Fill(table)
                End Using
            End If
        Catch fileException As Exception
            RemoveExcelData()
            MessageBox.Show(DecodeText(StringLookup.awk(858278113), StringLookup.awk(858278081)))
            Return
        End Try

        RemoveExcelData()
        m_ExcelTable = table
        m_ExcelTableVariables = New DataTable
        m_MyTextStrings = New List(Of String)
        gvExcel.DataSource = m_ExcelTable
        gvExcel.Columns.Insert(0, New DataGridViewCheckBoxColumn)
        gvExcel.Columns(0).HeaderText = StringLookup.awk(858274891)
        For Each column As DataGridViewColumn In gvExcel.Columns
            column.SortMode = DataGridViewColumnSortMode.NotSortable
            Dim roles As New DataGridViewComboBoxColumn
            roles.Items.AddRange(StringLookup.awk(858274828), StringLookup.awk(858274897), StringLookup.awk(858274848), StringLookup.awk(858274867), StringLookup.awk(858274877))
            roles.Width = column.Width
            gvSelCols.Columns.Add(roles)
            gvSelNameCol.Columns.Add(New DataGridViewTextBoxColumn With {.Width = column.Width})
        Next
        gvSelCols.Rows.Add()
        gvSelNameCol.Rows.Add()
        For n As Integer = 1 To gvExcel.ColumnCount - 1
            gvSelCols.Rows(0).Cells(n).Value = StringLookup.awk(858274828)
            gvSelNameCol.Rows(0).Cells(n).Value = gvExcel.Columns(n).Name
        Next
        For Each row As DataGridViewRow In gvExcel.Rows
            row.Cells(0).Value = True
        Next
        btnExportExcel.Enabled = True
        btnVarManager.Enabled = True
    End Sub

    ''' <summary>
    ''' Takes the role picked for a column: the text column of lowest index gives the texts to
    ''' export (as ExportCorpus keeps it), variable columns fill lbVars and m_ExcelTableVariables.
    ''' Nothing happens while the variable manager rebuilds the grids and they do not have the same
    ''' columns.
    ''' </summary>
    Private Sub OnColumnRoleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles gvSelCols.CellContentClick, gvSelCols.CellValueChanged
        If e.RowIndex <> 0 OrElse e.ColumnIndex < 1 OrElse m_ExcelTable Is Nothing OrElse gvSelCols.ColumnCount <> gvExcel.ColumnCount Then Return
        gvSelCols.CommitEdit(DataGridViewDataErrorContexts.Commit)
        m_iTextColIndex = -1
        For n As Integer = gvSelCols.ColumnCount - 1 To 1 Step -1
            If Convert.ToString(gvSelCols.Rows(0).Cells(n).Value) = StringLookup.awk(858274848) Then m_iTextColIndex = n
        Next
        m_MyTextStrings = If(m_iTextColIndex < 1, New List(Of String), (From row As DataGridViewRow In gvExcel.Rows Select Convert.ToString(row.Cells(m_iTextColIndex).Value)).ToList())
        _lastSelectedIndex = CShort(e.ColumnIndex)
        lbModes.DataSource = Nothing
        txtCorpusDetail.Text = String.Empty
        lbVars.Items.Clear()
        For n As Integer = 1 To gvSelCols.ColumnCount - 1
            If Convert.ToString(gvSelCols.Rows(0).Cells(n).Value) = StringLookup.awk(858274897) Then lbVars.Items.Add(gvExcel.Columns(n).Name)
        Next
        ' One row per value of a variable, holding that variable only, as the variable manager's scheme
        ' loaders and its add-value button keep them (its delete takes out one row per click).
        m_ExcelTableVariables = New DataTable
        For Each name As String In lbVars.Items
            m_ExcelTableVariables.Merge(m_ExcelTable.DefaultView.ToTable(True, name))
        Next
    End Sub

    ''' <summary>Lists the distinct values (modes) of the chosen variable.</summary>
    Private Sub lbVars_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lbVars.SelectedIndexChanged
        If lbVars.SelectedIndex < 0 OrElse m_ExcelTableVariables Is Nothing OrElse Not m_ExcelTableVariables.Columns.Contains(lbVars.Text) Then Return
        Try
            m_MyModesTable = m_ExcelTableVariables.DefaultView.ToTable(True, lbVars.Text)
            ' Rows that hold values of other variables are blank here: they are dropped, as the variable
            ' manager's list drops them.
            Dim values = m_MyModesTable.AsEnumerable().Where(Function(line) Convert.ToString(line(0)).Trim <> String.Empty)
            If values.Any() Then m_MyModesTable = values.CopyToDataTable()
            m_MyModesTable.DefaultView.Sort = lbVars.Text
            lbModes.DataSource = Nothing
            lbModes.DisplayMember = lbVars.Text
            lbModes.DataSource = m_MyModesTable
        Catch ex As Exception
            lbModes.DataSource = Nothing
            MessageBox.Show(StringLookup.awk(857894322) & ex.Message)
        End Try
    End Sub

    ''' <summary>Shows the texts of the rows whose chosen variable has the chosen mode.</summary>
    Private Sub lbModes_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lbModes.SelectedIndexChanged
        If lbModes.SelectedIndex < 0 OrElse lbVars.SelectedIndex < 0 OrElse m_iTextColIndex < 1 Then Return
        Dim mode As String = lbModes.GetItemText(lbModes.SelectedItem)
        txtCorpusDetail.Text = String.Join(Environment.NewLine, From row As DataGridViewRow In gvExcel.Rows Where Convert.ToString(row.Cells(lbVars.Text).Value) = mode Select Convert.ToString(row.Cells(m_iTextColIndex).Value))
        SplitContainerSlot6.Panel2Collapsed = False
    End Sub

    ''' <summary>The role and name grids above gvExcel keep its column widths and scroll position.</summary>
    Private Sub gvExcel_ColumnWidthChanged(ByVal sender As Object, ByVal e As DataGridViewColumnEventArgs) Handles gvExcel.ColumnWidthChanged
        If e.Column.Index < gvSelCols.ColumnCount Then gvSelCols.Columns(e.Column.Index).Width = e.Column.Width
        If e.Column.Index < gvSelNameCol.ColumnCount Then gvSelNameCol.Columns(e.Column.Index).Width = e.Column.Width
    End Sub

    Private Sub gvExcel_Scroll(ByVal sender As Object, ByVal e As ScrollEventArgs) Handles gvExcel.Scroll
        If e.ScrollOrientation = ScrollOrientation.HorizontalScroll Then
            gvSelCols.HorizontalScrollingOffset = e.NewValue
            gvSelNameCol.HorizontalScrollingOffset = e.NewValue
        End If
    End Sub

    Private Sub btnVarManager_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnVarManager.Click
        _textWorker = New VariableManagerForm(Me)
        _textWorker.ShowDialog(Me)
    End Sub

    ''' <summary>Opens the written corpus file.</summary>
    Private Sub TastoCorpusDis_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TastoCorpusDis.Click
        If System.IO.File.Exists(AppState.FilePaths(19)) Then Process.Start(AppState.FilePaths(19))
    End Sub

    ''' <summary>Hands the written corpus to the main window for screening, under the same rule as the prompt after the export.</summary>
    Private Sub btnScreening_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnScreening.Click
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\GALLEFEN")
            key.SetValue("Screening", AppState.FilePaths(19))
        End Using
        If Not AppState._setupCompleted OrElse CheckSetup() Then ProcessFollowUp()
    End Sub

    ''' <summary>
    ''' Copies the corpus into the work folder where the main window looks for it
    ''' (ekz(20)\name\name), names it in TlFname and its folder in ekz(20) and closes with
    ''' ReadMode 999, which makes the main window import it.
    ''' </summary>
    Private Sub ProcessFollowUp()
        AppState.TlFname = System.IO.Path.GetFileName(AppState.FilePaths(19))
        AppState.ekz(20) = System.IO.Path.GetDirectoryName(AppState.FilePaths(19))
        Dim folder As String = AppState.ekz(20) & StringLookup.GetString(858364798) & Strings.Left(AppState.TlFname, Len(AppState.TlFname) - 4) & StringLookup.GetString(858364798)
        System.IO.Directory.CreateDirectory(folder)
        System.IO.File.Copy(AppState.FilePaths(19), folder & AppState.TlFname, True)
        AppState.ReadMode = 999
        Me.Close()
    End Sub

    ''' <summary>In a demo copy the corpus goes on to the main window only once the copy is registered.</summary>
    Private Function CheckSetup() As Boolean
        Return AppState.IsRegistered
    End Function

    Private Sub FormBuilder_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\GALLEFEN")
            If IsNumeric(key.GetValue("SizeX")) AndAlso IsNumeric(key.GetValue("SizeY")) Then Me.Size = New Size(CInt(key.GetValue("SizeX")), CInt(key.GetValue("SizeY")))
        End Using
        GetSplitContainerSlot6().Panel2Collapsed = True
    End Sub

    Private Sub FormBuilder_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        Me.pnlMinHeight.Top = Me.topCenter.Height
        Me.pnlMaxHeight.Height = Me.topCenter.Height
    End Sub

    ''' <summary>A running export stops at its next row; the window size is kept for the next start.</summary>
    Private Sub FormBuilder_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If _workingForm IsNot Nothing Then b_CancelWork = True
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\GALLEFEN")
            key.SetValue("SizeX", Me.RestoreBounds.Width)
            key.SetValue("SizeY", Me.RestoreBounds.Height)
        End Using
    End Sub

    Private Sub FormBuilder_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        RemoveExcelData()
    End Sub

End Class
