Partial Friend NotInheritable Class MainForm7
    Inherits System.Windows.Forms.Form

    ' Controls the code uses that no designer file of this form declared.
    Friend WithEvents AnalysisButton As System.Windows.Forms.Button
    Friend WithEvents BtnXLSDefaultDir As System.Windows.Forms.Button
    Friend WithEvents ContextUnitsButton As System.Windows.Forms.Button
    Friend WithEvents CreateDatabaseButton As System.Windows.Forms.Button
    Friend WithEvents LoadCorpusButton As System.Windows.Forms.Button
    Friend WithEvents TablesButton As System.Windows.Forms.Button
    Friend WithEvents VariablesButton As System.Windows.Forms.Button
    Friend WithEvents WorkButton As System.Windows.Forms.Button
    Friend WithEvents btnAnalisiTesti As System.Windows.Forms.Button
    Friend WithEvents btnBertin As System.Windows.Forms.Button
    Friend WithEvents btnCor As System.Windows.Forms.Button
    Friend WithEvents CValueComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox13 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents FilterVariableComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents TokensComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents VariablesComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents cobGroupsFile As System.Windows.Forms.ComboBox
    Friend WithEvents VariablesListBox As System.Windows.Forms.ListBox
    Friend WithEvents CheckBox14 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkCOR As System.Windows.Forms.CheckBox
    Friend WithEvents chkTeste As System.Windows.Forms.CheckBox
    Friend WithEvents TabRendererToggle As System.Windows.Forms.CheckBox
    Friend WithEvents ContextControl As System.Windows.Forms.Panel
    Friend WithEvents ResultsPanel As System.Windows.Forms.Panel
    Friend WithEvents actionPanel As System.Windows.Forms.Panel
    Friend WithEvents pnlContext As System.Windows.Forms.Panel
    Friend WithEvents WordFreqPanel As System.Windows.Forms.Panel
    Friend WithEvents Plugin_Form As System.Windows.Forms.Panel
    Friend WithEvents Panel8 As System.Windows.Forms.GroupBox
    Friend WithEvents grbTypeOfPrinting As System.Windows.Forms.GroupBox
    Friend WithEvents grpFramesTableElements As System.Windows.Forms.GroupBox
    Friend WithEvents grpProperty As System.Windows.Forms.GroupBox
    Friend WithEvents grpSelect As System.Windows.Forms.GroupBox
    Friend WithEvents CorpusInfoLabel As System.Windows.Forms.Label
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents GenderLabel As System.Windows.Forms.Label
    Friend WithEvents StopListLabel As System.Windows.Forms.Label
    Friend WithEvents WaitLabel As System.Windows.Forms.Label
    Friend WithEvents lblCases As System.Windows.Forms.Label
    Friend WithEvents lblContextHelp As System.Windows.Forms.Label
    Friend WithEvents lblDescriptor As System.Windows.Forms.Label
    Friend WithEvents lblFileHeader As System.Windows.Forms.Label
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents lblFramCaption As System.Windows.Forms.Label
    Friend WithEvents lblGroups As System.Windows.Forms.Label
    Friend WithEvents lblIDperiodi As System.Windows.Forms.Label
    Friend WithEvents lblTextReuters As System.Windows.Forms.Label
    Friend WithEvents GenderPicture As System.Windows.Forms.PictureBox
    Friend WithEvents StopListPicture As System.Windows.Forms.PictureBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents PrimaryOption As System.Windows.Forms.RadioButton
    Friend WithEvents SecondaryOptionRadio As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnCases As System.Windows.Forms.RadioButton
    Friend WithEvents FindTextBox As System.Windows.Forms.TextBox
    Friend WithEvents QueryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ReplaceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_cases As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_codification As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_codification_supplementary As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_favorites As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_new_section As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_section As System.Windows.Forms.TextBox
    Friend WithEvents textBox_supplementary As System.Windows.Forms.TextBox
    Friend WithEvents RichTextBox_preview_current As System.Windows.Forms.RichTextBox
    Friend WithEvents reportTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents DataGridView_codified_0 As System.Windows.Forms.DataGridView
    Friend WithEvents WordsGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ThresholdControl As System.Windows.Forms.NumericUpDown
    Friend WithEvents ResultsView As System.Windows.Forms.ListView
    Friend WithEvents cobModalities As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SingleWordsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CoOccurrenceMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextWordsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NeighborLemmaMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComputeDataMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnitMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VocabularyMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CategoriesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TimeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TypesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MultiwordMenuItem As System.Windows.Forms.ToolStripMenuItem

    ' Other names the code uses for controls declared in MainForm7.Designer.vb (set below).
    Friend cobText As Nevron.UI.WinForm.Controls.NTabControl
    Friend TabControl_Data As Nevron.UI.WinForm.Controls.NTabControl
    Friend ViewTabControl As Nevron.UI.WinForm.Controls.NTabControl
    Friend Data_PictureBox As Nevron.UI.WinForm.Controls.NTabPage
    Friend Cluster_PictureBox As Nevron.UI.WinForm.Controls.NTabPage
    Friend ToolStripMenuItem142 As System.Windows.Forms.ContextMenuStrip
    Friend SearchBar As System.Windows.Forms.ToolStripButton
    Friend DockPanel1 As System.Windows.Forms.ToolStripTextBox
    Friend SearchToolBox As System.Windows.Forms.ToolStripTextBox
    Friend OptionToolStripButton As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' The form's layout is not in the repository. This builds every control the code uses in
    ''' its plainest form: the tool strip with the search box and the mode items on top, the tab
    ''' control below it, whose first page lays the controls out one after another and whose
    ''' other two pages hold DataGridView2 and DataGridView3.
    ''' </summary>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Me.HelpToolTip = New System.Windows.Forms.ToolTip(Me._components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ExportTableInxlsFormatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportTableIncsvFormatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NTabContr = New Nevron.UI.WinForm.Controls.NTabControl()
        Me.NTabPage1 = New Nevron.UI.WinForm.Controls.NTabPage()
        Me.NTabPage2 = New Nevron.UI.WinForm.Controls.NTabPage()
        Me.NTabPage3 = New Nevron.UI.WinForm.Controls.NTabPage()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.MainPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.NameTextBox = New System.Windows.Forms.TextBox()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.ButtonsPanel = New System.Windows.Forms.Panel()
        Me.HelpButton = New System.Windows.Forms.Button()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.OpenButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me.FilterComboBox = New System.Windows.Forms.ComboBox()
        Me.ExportGroup = New System.Windows.Forms.GroupBox()
        Me.SortComboBox = New System.Windows.Forms.ComboBox()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.RemoveButton = New System.Windows.Forms.Button()
        Me.MoveDownButton = New System.Windows.Forms.Button()
        Me.RefreshButton = New System.Windows.Forms.Button()
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.PreviewButton = New System.Windows.Forms.Button()
        Me.StartButton = New System.Windows.Forms.Button()
        Me.StopButton = New System.Windows.Forms.Button()
        Me.LanguageComboBox = New System.Windows.Forms.ComboBox()
        Me.ProfileGroup = New System.Windows.Forms.GroupBox()
        Me.NextButton = New System.Windows.Forms.Button()
        Me.PreviousButton = New System.Windows.Forms.Button()
        Me.UndoButton = New System.Windows.Forms.Button()
        Me.EnabledRadio = New System.Windows.Forms.RadioButton()
        Me.DisabledRadio = New System.Windows.Forms.RadioButton()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.FooterLabel = New System.Windows.Forms.Label()
        Me.LeftPanel = New System.Windows.Forms.Panel()
        Me.RightPanel = New System.Windows.Forms.Panel()
        Me.ItemsList = New System.Windows.Forms.ListView()
        Me.FooterPanel = New System.Windows.Forms.Panel()
        Me.ResultsGrid = New System.Windows.Forms.DataGridView()
        Me.ProfileTextBox = New System.Windows.Forms.TextBox()
        Me.OptionRadio1 = New System.Windows.Forms.RadioButton()
        Me.OptionRadio2 = New System.Windows.Forms.RadioButton()
        Me.ProfileComboBox = New System.Windows.Forms.ComboBox()
        Me.GridButton = New System.Windows.Forms.Button()
        Me.ChartButton = New System.Windows.Forms.Button()
        Me.TableButton = New System.Windows.Forms.Button()
        Me.ReportButton = New System.Windows.Forms.Button()
        Me.InfoLabel = New System.Windows.Forms.Label()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.RemoveLastCheck = New System.Windows.Forms.CheckBox()
        Me.ConfirmButton = New System.Windows.Forms.Button()
        Me.itemsComboBox = New System.Windows.Forms.ComboBox()
        Me.AnalysisButton = New System.Windows.Forms.Button()
        Me.BtnXLSDefaultDir = New System.Windows.Forms.Button()
        Me.ContextUnitsButton = New System.Windows.Forms.Button()
        Me.CreateDatabaseButton = New System.Windows.Forms.Button()
        Me.LoadCorpusButton = New System.Windows.Forms.Button()
        Me.TablesButton = New System.Windows.Forms.Button()
        Me.VariablesButton = New System.Windows.Forms.Button()
        Me.WorkButton = New System.Windows.Forms.Button()
        Me.btnAnalisiTesti = New System.Windows.Forms.Button()
        Me.btnBertin = New System.Windows.Forms.Button()
        Me.btnCor = New System.Windows.Forms.Button()
        Me.CValueComboBox = New System.Windows.Forms.ComboBox()
        Me.ComboBox13 = New System.Windows.Forms.ComboBox()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.FilterVariableComboBox = New System.Windows.Forms.ComboBox()
        Me.TokensComboBox = New System.Windows.Forms.ComboBox()
        Me.VariablesComboBox = New System.Windows.Forms.ComboBox()
        Me.cobGroupsFile = New System.Windows.Forms.ComboBox()
        Me.VariablesListBox = New System.Windows.Forms.ListBox()
        Me.CheckBox14 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.chkCOR = New System.Windows.Forms.CheckBox()
        Me.chkTeste = New System.Windows.Forms.CheckBox()
        Me.TabRendererToggle = New System.Windows.Forms.CheckBox()
        Me.ContextControl = New System.Windows.Forms.Panel()
        Me.ResultsPanel = New System.Windows.Forms.Panel()
        Me.actionPanel = New System.Windows.Forms.Panel()
        Me.pnlContext = New System.Windows.Forms.Panel()
        Me.WordFreqPanel = New System.Windows.Forms.Panel()
        Me.Plugin_Form = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.GroupBox()
        Me.grbTypeOfPrinting = New System.Windows.Forms.GroupBox()
        Me.grpFramesTableElements = New System.Windows.Forms.GroupBox()
        Me.grpProperty = New System.Windows.Forms.GroupBox()
        Me.grpSelect = New System.Windows.Forms.GroupBox()
        Me.CorpusInfoLabel = New System.Windows.Forms.Label()
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.GenderLabel = New System.Windows.Forms.Label()
        Me.StopListLabel = New System.Windows.Forms.Label()
        Me.WaitLabel = New System.Windows.Forms.Label()
        Me.lblCases = New System.Windows.Forms.Label()
        Me.lblContextHelp = New System.Windows.Forms.Label()
        Me.lblDescriptor = New System.Windows.Forms.Label()
        Me.lblFileHeader = New System.Windows.Forms.Label()
        Me.lblFileName = New System.Windows.Forms.Label()
        Me.lblFramCaption = New System.Windows.Forms.Label()
        Me.lblGroups = New System.Windows.Forms.Label()
        Me.lblIDperiodi = New System.Windows.Forms.Label()
        Me.lblTextReuters = New System.Windows.Forms.Label()
        Me.GenderPicture = New System.Windows.Forms.PictureBox()
        Me.StopListPicture = New System.Windows.Forms.PictureBox()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.PrimaryOption = New System.Windows.Forms.RadioButton()
        Me.SecondaryOptionRadio = New System.Windows.Forms.RadioButton()
        Me.rbtnCases = New System.Windows.Forms.RadioButton()
        Me.FindTextBox = New System.Windows.Forms.TextBox()
        Me.QueryTextBox = New System.Windows.Forms.TextBox()
        Me.ReplaceTextBox = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox_cases = New System.Windows.Forms.TextBox()
        Me.TextBox_codification = New System.Windows.Forms.TextBox()
        Me.TextBox_codification_supplementary = New System.Windows.Forms.TextBox()
        Me.TextBox_favorites = New System.Windows.Forms.TextBox()
        Me.TextBox_new_section = New System.Windows.Forms.TextBox()
        Me.TextBox_section = New System.Windows.Forms.TextBox()
        Me.textBox_supplementary = New System.Windows.Forms.TextBox()
        Me.RichTextBox_preview_current = New System.Windows.Forms.RichTextBox()
        Me.reportTextBox = New System.Windows.Forms.RichTextBox()
        Me.DataGridView_codified_0 = New System.Windows.Forms.DataGridView()
        Me.WordsGrid = New System.Windows.Forms.DataGridView()
        Me.ThresholdControl = New System.Windows.Forms.NumericUpDown()
        Me.ResultsView = New System.Windows.Forms.ListView()
        Me.cobModalities = New System.Windows.Forms.ContextMenuStrip()
        Me.SingleWordsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CoOccurrenceMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextWordsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NeighborLemmaMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComputeDataMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnitMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VocabularyMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CategoriesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TypesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MultiwordMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btRun = New Nevron.UI.WinForm.Controls.NButton()
        Me.cobText = Me.NTabContr
        Me.TabControl_Data = Me.NTabContr
        Me.ViewTabControl = Me.NTabContr
        Me.Data_PictureBox = Me.NTabPage1
        Me.Cluster_PictureBox = Me.NTabPage2
        Me.ToolStripMenuItem142 = Me.ContextMenu1
        Me.SearchBar = Me.ToolStripButton1
        Me.DockPanel1 = Me.ToolStripTextBox1
        Me.SearchToolBox = Me.ToolStripTextBox1
        Me.OptionToolStripButton = Me.ToolStripButton2
        ' The tool strip: the two buttons, the search box and the word modes.
        Me.ToolStripButton2.CheckOnClick = True
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripTextBox1})
        Me.SingleWordsMenuItem.CheckOnClick = True
        Me.CoOccurrenceMenuItem.CheckOnClick = True
        Me.ContextWordsMenuItem.CheckOnClick = True
        Me.NeighborLemmaMenuItem.CheckOnClick = True
        Me.ComputeDataMenuItem.CheckOnClick = True
        Me.UnitMenuItem.CheckOnClick = True
        Me.VocabularyMenuItem.CheckOnClick = True
        Me.CategoriesMenuItem.CheckOnClick = True
        Me.TimeMenuItem.CheckOnClick = True
        Me.TypesMenuItem.CheckOnClick = True
        Me.MultiwordMenuItem.CheckOnClick = True
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SingleWordsMenuItem, Me.CoOccurrenceMenuItem, Me.ContextWordsMenuItem, Me.NeighborLemmaMenuItem, Me.ComputeDataMenuItem, Me.UnitMenuItem, Me.VocabularyMenuItem, Me.CategoriesMenuItem, Me.TimeMenuItem, Me.TypesMenuItem, Me.MultiwordMenuItem})
        Me.SingleWordsMenuItem.Checked = True
        ' The grids' export menu and the three work modes.
        Me.ContextMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportTableInxlsFormatToolStripMenuItem, Me.ExportTableIncsvFormatToolStripMenuItem})
        ' OnExportMenuItemClicked tells the two items apart by their text.
        Me.ExportTableInxlsFormatToolStripMenuItem.Text = "Export table in xls format"
        Me.ExportTableIncsvFormatToolStripMenuItem.Text = "Export table in csv format"
        Me.cobModalities.Items.AddRange(New System.Windows.Forms.ToolStripItem() {New System.Windows.Forms.ToolStripMenuItem(), New System.Windows.Forms.ToolStripMenuItem(), New System.Windows.Forms.ToolStripMenuItem()})
        Me.ResultsGrid.ContextMenuStrip = Me.ContextMenu1
        Me.DataGridView2.ContextMenuStrip = Me.ContextMenu1
        Me.DataGridView3.ContextMenuStrip = Me.ContextMenu1
        Me.DataGridView_codified_0.Columns.Add(String.Empty, String.Empty)
        Me.ItemsList.View = System.Windows.Forms.View.Details
        Me.Plugin_Form.Visible = False
        Me.ItemsList.Size = New System.Drawing.Size(420, 300)
        Me.ResultsGrid.Size = New System.Drawing.Size(600, 300)
        Me.ResultsGrid.AllowUserToAddRows = False
        Me.ResultsGrid.AllowUserToDeleteRows = False
        Me.ResultsGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView3.AllowUserToAddRows = False
        Me.WordsGrid.Size = New System.Drawing.Size(600, 300)
        Me.WordsGrid.AllowUserToAddRows = False
        Me.DataGridView_codified_0.Size = New System.Drawing.Size(300, 150)
        Me.reportTextBox.Size = New System.Drawing.Size(600, 300)
        Me.RichTextBox_preview_current.Size = New System.Drawing.Size(300, 150)
        Me.ResultsView.Size = New System.Drawing.Size(300, 150)
        Me.QueryTextBox.Size = New System.Drawing.Size(300, 60)
        Me.QueryTextBox.Multiline = True
        Me.MainPanel.AutoScroll = True
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.NameTextBox, Me.ApplyButton, Me.CancelButton, Me.ResetButton, Me.SaveButton, Me.CloseButton, Me.ButtonsPanel, Me.HelpButton, Me.BrowseButton, Me.OpenButton, Me.DeleteButton, Me.OptionsGroup, Me.FilterComboBox, Me.ExportGroup, Me.SortComboBox, Me.HeaderPanel, Me.RemoveButton, Me.MoveDownButton, Me.RefreshButton, Me.ExportButton, Me.PrintButton, Me.PreviewButton, Me.StartButton, Me.StopButton, Me.LanguageComboBox, Me.ProfileGroup, Me.NextButton, Me.PreviousButton, Me.UndoButton, Me.EnabledRadio, Me.DisabledRadio, Me.StatusLabel, Me.TitleLabel, Me.FooterLabel, Me.LeftPanel, Me.RightPanel, Me.ItemsList, Me.FooterPanel, Me.ResultsGrid, Me.ProfileTextBox, Me.OptionRadio1, Me.OptionRadio2, Me.ProfileComboBox, Me.GridButton, Me.ChartButton, Me.TableButton, Me.ReportButton, Me.InfoLabel, Me.HintLabel, Me.RemoveLastCheck, Me.ConfirmButton, Me.itemsComboBox, Me.AnalysisButton, Me.BtnXLSDefaultDir, Me.ContextUnitsButton, Me.CreateDatabaseButton, Me.LoadCorpusButton, Me.TablesButton, Me.VariablesButton, Me.WorkButton, Me.btnAnalisiTesti, Me.btnBertin, Me.btnCor, Me.CValueComboBox, Me.ComboBox13, Me.ComboBox4, Me.ComboBox5, Me.FilterVariableComboBox, Me.TokensComboBox, Me.VariablesComboBox, Me.cobGroupsFile, Me.VariablesListBox, Me.CheckBox14, Me.CheckBox2, Me.chkCOR, Me.chkTeste, Me.TabRendererToggle, Me.ContextControl, Me.ResultsPanel, Me.actionPanel, Me.pnlContext, Me.WordFreqPanel, Me.Plugin_Form, Me.Panel8, Me.grbTypeOfPrinting, Me.grpFramesTableElements, Me.grpProperty, Me.grpSelect, Me.CorpusInfoLabel, Me.CountLabel, Me.GenderLabel, Me.StopListLabel, Me.WaitLabel, Me.lblCases, Me.lblContextHelp, Me.lblDescriptor, Me.lblFileHeader, Me.lblFileName, Me.lblFramCaption, Me.lblGroups, Me.lblIDperiodi, Me.lblTextReuters, Me.GenderPicture, Me.StopListPicture, Me.RadioButton1, Me.RadioButton2, Me.PrimaryOption, Me.SecondaryOptionRadio, Me.rbtnCases, Me.FindTextBox, Me.QueryTextBox, Me.ReplaceTextBox, Me.TextBox13, Me.TextBox8, Me.TextBox_cases, Me.TextBox_codification, Me.TextBox_codification_supplementary, Me.TextBox_favorites, Me.TextBox_new_section, Me.TextBox_section, Me.textBox_supplementary, Me.RichTextBox_preview_current, Me.reportTextBox, Me.DataGridView_codified_0, Me.WordsGrid, Me.ThresholdControl, Me.ResultsView})
        Me.MainPanel.Controls.Add(Me.btRun)
        ' A radio clears every other radio of its container: each set the code reads as one choice
        ' (multi-select, the two list options, the two item options, the two result options) sits
        ' in a panel of its own.
        For Each radios As System.Windows.Forms.RadioButton() In New System.Windows.Forms.RadioButton()() {New System.Windows.Forms.RadioButton() {Me.EnabledRadio, Me.DisabledRadio}, New System.Windows.Forms.RadioButton() {Me.OptionRadio1, Me.OptionRadio2}, New System.Windows.Forms.RadioButton() {Me.RadioButton1, Me.RadioButton2}, New System.Windows.Forms.RadioButton() {Me.PrimaryOption, Me.SecondaryOptionRadio}}
            Dim group As New System.Windows.Forms.FlowLayoutPanel With {.AutoSize = True}
            group.Controls.AddRange(radios)
            Me.MainPanel.Controls.Add(group)
        Next
        Me.DataGridView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.NTabPage1.Controls.Add(Me.MainPanel)
        Me.NTabPage2.Controls.Add(Me.DataGridView2)
        Me.NTabPage3.Controls.Add(Me.DataGridView3)
        Me.NTabContr.TabPages.AddRange(New System.Windows.Forms.TabPage() {Me.NTabPage1, Me.NTabPage2, Me.NTabPage3})
        Me.NTabContr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Controls.Add(Me.NTabContr)
        Me.Controls.Add(Me.ToolStrip1)
        Me.ClientSize = New System.Drawing.Size(1604, 881)
    End Sub

End Class
