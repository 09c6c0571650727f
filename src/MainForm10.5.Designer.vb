Partial Friend NotInheritable Class MainForm10
    Inherits System.Windows.Forms.Form

    Public WithEvents cbChartRQA As System.Windows.Forms.ComboBox
    Public WithEvents image1 As System.Windows.Forms.PictureBox
    Friend WithEvents galleryItem30 As Nevron.UI.WinForm.Controls.NGalleryItem
End Class
