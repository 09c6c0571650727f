Partial Friend NotInheritable Class ChartForm

    ' The code reads its controls through Get<Name>() accessors: each returns the designer field.
    Private Function GetGridView() As DataGridView
        Return GridView
    End Function
    Private Function GetQuaternaryComboBox() As ComboBox
        Return QuaternaryComboBox
    End Function
    Private Function GetTertiaryComboBox() As ComboBox
        Return TertiaryComboBox
    End Function
    Private Function GetQuinaryComboBox() As ComboBox
        Return QuinaryComboBox
    End Function
    Private Function GetRichTextBox() As RichTextBox
        Return RichTextBox
    End Function
    Private Function GetFirstRadioButton() As RadioButton
        Return FirstRadioButton
    End Function
    Private Function GetSecondRadioButton() As RadioButton
        Return SecondRadioButton
    End Function
    Private Function GetSecondButton() As Button
        Return SecondButton
    End Function
    Private Function GetFirstButton() As Button
        Return FirstButton
    End Function
    Private Function GetChartControl() As Gigasoft.ProEssentials.Pepco
        Return ChartControl
    End Function
    Private Function GetFirstLabel() As Label
        Return FirstLabel
    End Function
    Private Function GetSecondLabel() As Label
        Return SecondLabel
    End Function
    Private Function GetThirdLabel() As Label
        Return ThirdLabel
    End Function
    Private Function GetFourthLabel() As Label
        Return FourthLabel
    End Function
    Private Function GetFifthLabel() As Label
        Return FifthLabel
    End Function
    Private Function GetSixthLabel() As Label
        Return SixthLabel
    End Function
    Private Function GetToolStripTextBox() As ToolStripTextBox
        Return ToolStripTextBox
    End Function
    Private Function GetFirstToolStripButton() As ToolStripButton
        Return FirstToolStripButton
    End Function
    Private Function GetSecondToolStripButton() As ToolStripButton
        Return SecondToolStripButton
    End Function
    Private Function GetFirstContextMenu() As ContextMenuStrip
        Return FirstContextMenu
    End Function
    Private Function GetSecondContextMenu() As ContextMenuStrip
        Return SecondContextMenu
    End Function
    Private Function GetFirstPanel() As Panel
        Return FirstPanel
    End Function
    Private Function GetThirdPanel() As Panel
        Return ThirdPanel
    End Function
    Private Function GetFourthPanel() As Panel
        Return FourthPanel
    End Function
    Private Function GetFirstGroupBox() As GroupBox
        Return FirstGroupBox
    End Function
    Private Function GetSecondGroupBox() As GroupBox
        Return SecondGroupBox
    End Function
    Private Function GetFourthGroupBox() As GroupBox
        Return FourthGroupBox
    End Function
    Private Function GetFirstPictureBox() As PictureBox
        Return FirstPictureBox
    End Function
    Private Function GetPictGallery() As PictureBox
        Return PictGallery
    End Function
    Private Function GetNButton() As Nevron.UI.WinForm.Controls.NButton
        Return NButton
    End Function
    Private Function GetGalleryPanel1() As Nevron.UI.WinForm.Controls.NGalleryPanel
        Return GalleryPanel1
    End Function
    Private Function GetFirstGalleryItem() As Nevron.UI.WinForm.Controls.NGalleryItem
        Return FirstGalleryItem
    End Function
    ' Accessors whose name differs from the control they read (same role: the view combo, the
    ' status picture and panel, the Bayes button).
    Private Function GetModeComboBox() As ComboBox
        Return CB_UPDATER_Situation
    End Function
    Private Function GetFacetGrid() As ComboBox
        Return CB_UPDATER_Situation
    End Function
    Private Function GetSummaryControl() As PictureBox
        Return SecondPictureBox
    End Function
    Private Function GetFinalControl() As Panel
        Return SecondPanel
    End Function
    Private Function GetActionButton() As Button
        Return Btn_Files_Select
    End Function

End Class
