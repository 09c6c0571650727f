Partial Friend NotInheritable Class MainForm9
    Inherits System.Windows.Forms.Form

    Public WithEvents InputBox As System.Windows.Forms.TextBox
    Public WithEvents HelpTooltip As System.Windows.Forms.ToolTip
    Public WithEvents ApplyButton As System.Windows.Forms.Button
    Public WithEvents HelpInfoButton As System.Windows.Forms.Button
    Public WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents ChartControl As Gigasoft.ProEssentials.Pego
    Friend WithEvents SecondaryChart As Gigasoft.ProEssentials.Pe3do
    Friend WithEvents AnnotatedChart As Gigasoft.ProEssentials.Pesgo
    Public WithEvents IconList As System.Windows.Forms.ImageList
    Public WithEvents StatusLabel As System.Windows.Forms.Label
    Public WithEvents PrintDialogBox As System.Windows.Forms.PrintDialog
    Public WithEvents ColorPicker As System.Windows.Forms.ColorDialog
    Public WithEvents RefreshTimer As System.Windows.Forms.Timer
    Public WithEvents ScaleComboBox As System.Windows.Forms.ComboBox
    Public WithEvents OpenFileDialogBox As System.Windows.Forms.OpenFileDialog
    Public WithEvents SaveFileDialogBox As System.Windows.Forms.SaveFileDialog
    Public WithEvents FontPicker As System.Windows.Forms.FontDialog
    Public WithEvents SecondaryComboBox As System.Windows.Forms.ComboBox
    Public WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Public WithEvents LayoutComboBox As System.Windows.Forms.ComboBox
    Public WithEvents ThemeGroup As System.Windows.Forms.GroupBox
    Public WithEvents ModeComboBox As System.Windows.Forms.ComboBox
    Public WithEvents ExportGroup As System.Windows.Forms.GroupBox
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents ToolsPanel As System.Windows.Forms.Panel
    Friend WithEvents FooterPanel As System.Windows.Forms.Panel
    Public WithEvents TitleLabel As System.Windows.Forms.Label
    Public WithEvents SubtitleLabel As System.Windows.Forms.Label
    Public WithEvents ExportButton As System.Windows.Forms.Button
    Public WithEvents PreviewButton As System.Windows.Forms.Button
    Public WithEvents NotesBox As System.Windows.Forms.RichTextBox
    Public WithEvents LogoImage As System.Windows.Forms.PictureBox
    Public WithEvents CaptionLabel As System.Windows.Forms.Label
    Public WithEvents PreviewImage As System.Windows.Forms.PictureBox
    Public WithEvents PrintButton As System.Windows.Forms.Button
    Public WithEvents ThumbnailImage As System.Windows.Forms.PictureBox
    Friend WithEvents ResultsGrid As System.Windows.Forms.DataGridView
    Public WithEvents FilterGroup As System.Windows.Forms.GroupBox
    Public WithEvents CloseButton As System.Windows.Forms.Button
    Public WithEvents SvdDocumentsButton As System.Windows.Forms.Button
    Public WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents RowContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ViewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolbarButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolbarSplitButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents FileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FooterButton As System.Windows.Forms.Button
    Friend WithEvents ExtraComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend GalleryItem01 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem02 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem03 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem04 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem05 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem06 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem07 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem08 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem09 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem10 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem11 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem12 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem13 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem14 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem15 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem16 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem17 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem18 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem19 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem20 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem21 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem22 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem23 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem24 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem25 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem26 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem27 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem28 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem29 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem30 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem31 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem32 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem33 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem34 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem35 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem36 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem37 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem38 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem39 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend GalleryItem40 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents PrimaryButton As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents SidePanel As System.Windows.Forms.Panel
    Friend WithEvents SettingsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SubmitButton As System.Windows.Forms.Button
    Friend WithEvents FilterComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ExtraButton As System.Windows.Forms.Button
    Friend WithEvents SecondToolbarButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SearchBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents SecondApplyButton As System.Windows.Forms.Button
    Friend WithEvents SecondCancelButton As System.Windows.Forms.Button
End Class
