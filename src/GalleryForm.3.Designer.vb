Partial Friend NotInheritable Class GalleryForm
    Inherits System.Windows.Forms.Form

    Public WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents ItemsView As System.Windows.Forms.ListView
    Friend WithEvents ItemContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents EditToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CancelButton2 As System.Windows.Forms.Button
    Public WithEvents ActionButton As System.Windows.Forms.Button
    Friend WithEvents ViewMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PreviewGroup As System.Windows.Forms.GroupBox
    Public WithEvents btnVtest As System.Windows.Forms.Button
    Public WithEvents PreviousButton As System.Windows.Forms.Button
    Public WithEvents RefreshButton As System.Windows.Forms.Button
    Friend WithEvents MainToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents AddButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitActionButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Protected WithEvents SearchBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents RemoveButton As System.Windows.Forms.ToolStripButton
    Private WithEvents GalleryButton As Nevron.UI.WinForm.Controls.NButton
    Private WithEvents GalleryResetButton As Nevron.UI.WinForm.Controls.NButton
    Friend WithEvents StatusLabel2 As System.Windows.Forms.Label
    Friend WithEvents ThumbnailBox As System.Windows.Forms.PictureBox
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend WithEvents ThumbnailImages As System.Windows.Forms.ImageList
    Friend WithEvents GalleryItemOne As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItemTwo As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItemThree As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItemFour As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItemFive As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItemSix As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItemSeven As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItemEight As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItemNine As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItemTen As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItemEleven As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItemTwelve As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItemThirteen As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItemFourteen As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItemFifteen As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItemSixteen As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItemSeventeen As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItemEighteen As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItemNineteen As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItemTwenty As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GalleryItemTwentyOne As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GetItemSlot01, GetItemSlot02, GetItemSlot03, GetItemSlot04, GetItemSlot05, GetItemSlot06, GetItemSlot07, GetItemSlot08, GetItemSlot09, GetItemSlot10, GetItemSlot11, GetItemSlot12, GetItemSlot13, GetItemSlot14, GetItemSlot15, GetItemSlot16, GetItemSlot17, GetItemSlot18, GetItemSlot19, GetItemSlot20, GetItemSlot21, GetItemSlot22, GetItemSlot23, GetItemSlot24, GetItemSlot25, GetItemSlot26 As Nevron.UI.WinForm.Controls.NGalleryItem
    Friend WithEvents GetGalleryPanel As Nevron.UI.WinForm.Controls.NGalleryPanel
    Friend WithEvents GetRadioSlot01, GetRadioSlot02, GetRadioSlot03, GetRadioSlot04, GetRadioSlot05, GetRadioSlot06, GetRadioSlot07, GetRadioSlot08 As System.Windows.Forms.RadioButton
    Friend WithEvents GetGroupSlot01, GetGroupSlot02, GetGroupSlot03, GetGroupSlot04 As System.Windows.Forms.GroupBox
    Friend WithEvents GetButtonSlot01, ApplyButton2, ClearButton, DiscardButton, SelectButton As System.Windows.Forms.Button
    Friend WithEvents FormatComboBox, ModeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ShowItemsMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
