' The layout of MainForm5, which its constructor builds through InitializeComponent, with the
' controls MainForm5.4.vb reaches through its GetX() accessors, and the grid and list loaders
' that code calls.
Partial Friend NotInheritable Class MainForm5

    Friend WithEvents LockCheckBox As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._componentContainer = New System.ComponentModel.Container()
        Me.MainTabControl = New System.Windows.Forms.TabControl()
        Me.FirstTabPage = New System.Windows.Forms.TabPage()
        Me.SecondTabPage = New System.Windows.Forms.TabPage()
        Me.ThirdTabPage = New System.Windows.Forms.TabPage()
        Me.FirstDataGrid = New System.Windows.Forms.DataGridView()
        Me.SecondDataGrid = New System.Windows.Forms.DataGridView()
        Me.FirstPanel = New System.Windows.Forms.Panel()
        Me.SecondPanel = New System.Windows.Forms.Panel()
        Me.ThirdPanel = New System.Windows.Forms.Panel()
        Me.ChangeList = New System.Windows.Forms.ListBox()
        Me.FilterBox = New System.Windows.Forms.TextBox()
        Me.LockCheckBox = New System.Windows.Forms.CheckBox()
        Me.ThirdGroupBox = New System.Windows.Forms.GroupBox()
        Me.FifthGroupBox = New System.Windows.Forms.GroupBox()
        Me.CorpusRadio = New System.Windows.Forms.RadioButton()
        Me.SubsetsRadio = New System.Windows.Forms.RadioButton()
        Me.FirstActionButton = New System.Windows.Forms.Button()
        Me.ThirdActionButton = New System.Windows.Forms.Button()
        Me.NinthActionButton = New System.Windows.Forms.Button()
        Me.ExportCorpusButton = New System.Windows.Forms.Button()
        Me.FirstLabel = New System.Windows.Forms.Label()
        Me.ListContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._componentContainer)
        Me.KwicMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FirstMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FourthContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._componentContainer)
        Me.FourthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FifthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SixthMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveTableAsXlsxMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveTableAsCsvMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThirdContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._componentContainer)
        Me.SecondMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThirdMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsListFileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SuspendLayout()
        Me.MainTabControl.TabPages.AddRange(New System.Windows.Forms.TabPage() {Me.FirstTabPage, Me.SecondTabPage, Me.ThirdTabPage})
        Me.MainTabControl.Location = New System.Drawing.Point(8, 8)
        Me.MainTabControl.Size = New System.Drawing.Size(760, 250)
        Me.FirstTabPage.Controls.Add(Me.FirstDataGrid)
        Me.FirstDataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FirstPanel.Controls.Add(Me.SecondDataGrid)
        Me.FirstPanel.Location = New System.Drawing.Point(8, 264)
        Me.FirstPanel.Size = New System.Drawing.Size(560, 280)
        Me.SecondDataGrid.ContextMenuStrip = Me.FourthContextMenu
        Me.SecondDataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SecondDataGrid.AllowUserToAddRows = False
        Me.SecondPanel.Location = New System.Drawing.Point(8, 264)
        Me.SecondPanel.Size = New System.Drawing.Size(560, 280)
        Me.SecondPanel.Visible = False
        Me.ThirdPanel.Controls.Add(Me.FilterBox)
        Me.ThirdPanel.Controls.Add(Me.ThirdActionButton)
        Me.ThirdPanel.Controls.Add(Me.NinthActionButton)
        Me.ThirdPanel.Location = New System.Drawing.Point(576, 264)
        Me.ThirdPanel.Size = New System.Drawing.Size(192, 280)
        Me.ChangeList.ContextMenuStrip = Me.ListContextMenu
        Me.ChangeList.Location = New System.Drawing.Point(576, 264)
        Me.ChangeList.Size = New System.Drawing.Size(192, 180)
        Me.FilterBox.Location = New System.Drawing.Point(0, 188)
        Me.FilterBox.Size = New System.Drawing.Size(192, 20)
        Me.ThirdActionButton.Location = New System.Drawing.Point(0, 216)
        Me.ThirdActionButton.Size = New System.Drawing.Size(92, 24)
        Me.NinthActionButton.Location = New System.Drawing.Point(100, 216)
        Me.NinthActionButton.Size = New System.Drawing.Size(92, 24)
        Me.ThirdGroupBox.Controls.Add(Me.FirstActionButton)
        Me.Controls.Add(Me.LockCheckBox)
        Me.ThirdGroupBox.Location = New System.Drawing.Point(8, 552)
        Me.ThirdGroupBox.Size = New System.Drawing.Size(280, 56)
        Me.FirstActionButton.Location = New System.Drawing.Point(8, 20)
        Me.FirstActionButton.Size = New System.Drawing.Size(120, 24)
        Me.LockCheckBox.Location = New System.Drawing.Point(576, 590)
        Me.LockCheckBox.Size = New System.Drawing.Size(130, 20)
        Me.FifthGroupBox.Controls.Add(Me.CorpusRadio)
        Me.FifthGroupBox.Controls.Add(Me.SubsetsRadio)
        Me.FifthGroupBox.Location = New System.Drawing.Point(296, 552)
        Me.FifthGroupBox.Size = New System.Drawing.Size(272, 56)
        Me.CorpusRadio.Location = New System.Drawing.Point(8, 20)
        Me.CorpusRadio.Size = New System.Drawing.Size(120, 20)
        Me.SubsetsRadio.Location = New System.Drawing.Point(136, 20)
        Me.SubsetsRadio.Size = New System.Drawing.Size(120, 20)
        Me.ExportCorpusButton.Location = New System.Drawing.Point(576, 560)
        Me.ExportCorpusButton.Size = New System.Drawing.Size(192, 24)
        Me.FirstLabel.Location = New System.Drawing.Point(8, 616)
        Me.FirstLabel.Size = New System.Drawing.Size(760, 20)
        Me.ListContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KwicMenuItem, Me.RemoveMenuItem, Me.FirstMenuItem})
        Me.KwicMenuItem.Text = AppState.Messages(1719)
        Me.RemoveMenuItem.Text = AppState.Messages(1724)
        Me.FirstMenuItem.Text = AppState.Messages(1722)
        Me.FourthContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FourthMenuItem, Me.FifthMenuItem, Me.SixthMenuItem, Me.SaveTableAsXlsxMenuItem, Me.SaveTableAsCsvMenuItem})
        Me.ThirdContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SecondMenuItem, Me.ThirdMenuItem, Me.SaveAsListFileMenuItem})
        Me.ClientSize = New System.Drawing.Size(776, 644)
        Me.Controls.Add(Me.MainTabControl)
        Me.Controls.Add(Me.FirstPanel)
        Me.Controls.Add(Me.SecondPanel)
        Me.Controls.Add(Me.ChangeList)
        Me.Controls.Add(Me.ThirdPanel)
        Me.Controls.Add(Me.ThirdGroupBox)
        Me.Controls.Add(Me.FifthGroupBox)
        Me.Controls.Add(Me.ExportCorpusButton)
        Me.Controls.Add(Me.FirstLabel)
        Me.ResumeLayout(False)
    End Sub

    Private Function GetMainTabs() As System.Windows.Forms.TabControl
        Return MainTabControl
    End Function

    Private Function GetResultGrid() As System.Windows.Forms.DataGridView
        Return FirstDataGrid
    End Function

    Private Function GetSecondaryGrid() As System.Windows.Forms.DataGridView
        Return SecondDataGrid
    End Function

    Private Function GetMainPanel() As System.Windows.Forms.Panel
        Return FirstPanel
    End Function

    Private Function GetSidePanel() As System.Windows.Forms.Panel
        Return SecondPanel
    End Function

    Private Function GetPanelThree() As System.Windows.Forms.Panel
        Return ThirdPanel
    End Function

    Private Function GetFileListBox() As System.Windows.Forms.ListBox
        Return ChangeList
    End Function

    Private Function GetSearchTextBox() As System.Windows.Forms.TextBox
        Return FilterBox
    End Function

    Private Function GetLockCheckBox() As System.Windows.Forms.CheckBox
        Return LockCheckBox
    End Function

    Private Function GetPathGroup() As System.Windows.Forms.GroupBox
        Return ThirdGroupBox
    End Function

    Private Function GetFilterGroup() As System.Windows.Forms.GroupBox
        Return FifthGroupBox
    End Function

    Private Function GetFirstOptionRadio() As System.Windows.Forms.RadioButton
        Return CorpusRadio
    End Function

    Private Function GetSecondOptionRadio() As System.Windows.Forms.RadioButton
        Return SubsetsRadio
    End Function

    Private Function GetButtonOne() As System.Windows.Forms.Button
        Return FirstActionButton
    End Function

    Private Function GetNextButton() As System.Windows.Forms.Button
        Return ThirdActionButton
    End Function

    Private Function GetSearchButton() As System.Windows.Forms.Button
        Return NinthActionButton
    End Function

    Private Function GetExportCorpusButton() As System.Windows.Forms.Button
        Return ExportCorpusButton
    End Function

    Private Function GetStatusLabel() As System.Windows.Forms.Label
        Return FirstLabel
    End Function

    Private Function GetContextMenu() As System.Windows.Forms.ContextMenuStrip
        Return ListContextMenu
    End Function

    Private Function GetGridContextMenu() As System.Windows.Forms.ContextMenuStrip
        Return FourthContextMenu
    End Function

    Private Function GetTreeContextMenu() As System.Windows.Forms.ContextMenuStrip
        Return ThirdContextMenu
    End Function

    ''' <summary>Both openers create the window minimized (MainForm8.9, MainForm8.10); it maximizes
    ''' itself on load, as the other windows they open minimized do, and sets up the tab it opens on,
    ''' which raises no tab change (as MainForm.3:508 runs its chart type handler in its load).</summary>
    Private Sub MainForm5_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        WindowState = FormWindowState.Maximized
        OnModeChanged(Me, New EventArgs)
    End Sub

    ''' <summary>Loads the records grid again, keeping the sort order last chosen.</summary>
    Private Sub LoadRecordsGrid()
        ReloadGrid(String.Empty)
    End Sub

    ''' <summary>Lists the records again after a change was confirmed or dropped.</summary>
    Private Sub ListVerifiedRecords()
        LoadRecordsGrid()
    End Sub

    ''' <summary>Sorts the records grid by the column and direction SortByColumn recorded.</summary>
    Private Sub ApplyGridSort()
        If _fontSizeStep < 1 Then Exit Sub
        GetSecondaryGrid().Sort(GetSecondaryGrid().Columns((_fontSizeStep - 1) \ 2), If(_fontSizeStep Mod 2 = 1, System.ComponentModel.ListSortDirection.Ascending, System.ComponentModel.ListSortDirection.Descending))
    End Sub

    ''' <summary>Fills the criteria list with the title and author of every record.</summary>
    Private Sub LoadCriteriaList()
        For Each row As System.Windows.Forms.DataGridViewRow In GetSecondaryGrid().Rows
            If Not row.IsNewRow Then GetFileListBox().Items.Add(row.Cells(0).Value & StringTable2.GetString(858559468) & row.Cells(1).Value)
        Next
    End Sub

End Class
